' Turns the rows of the control's grouping grid into lists of clsBeobachtungData, and exposes the
' filter state held by Beobachtungen. ListItems, FilterdListItems and SelectedListItems read all,
' filtered or selected records. Each of them rebuilds the shared _BeobachtungenData field from
' scratch, so whichever one ran last owns that field. The two _List properties run the filtered or
' selected reader again and turn its items into strings. The filter properties pass through to
' Beobachtungen, except that FilterModus reports the user SQL mode whenever _IsSQLQuery is set.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports System.Runtime.CompilerServices
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.MultiBaseCS.UserControls.clsGlobal
Imports NORNERIO.Standard.RessourcenFiles
Imports WinControls.ListView

Partial Public Class Beobachtungen_List
    Inherits UserControl

#Region "private"

#End Region

#Region "public"

    ''' <summary>
    ''' Gibt die Daten aller zeilen wieder
    ''' </summary>
    Public ReadOnly Property ListItems As List(Of clsBeobachtungData)
        Get
            ' The old instance is only dropped, so the list an earlier caller still holds keeps its
            ' items.
            If Not _BeobachtungenData Is Nothing Then
                _BeobachtungenData = Nothing
            End If

            ' The new list is stored in the field before any check, so every early return below
            ' hands back this same empty instance rather than Nothing.
            _BeobachtungenData = New List(Of clsBeobachtungData)

            ' All sixteen columns must exist in TableDescriptor.Columns, or the result is empty. A
            ' partial list is never built. For example, a grid holding 10 records but lacking the
            ' Art_Wissenschaftlich column yields 0 items. The test looks at the descriptor's
            ' columns, so the order of these checks does not matter. Adding a constructor argument
            ' for a new column needs a matching check here and in the other two readers.
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Daten") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Art") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Nachweissicherheit") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Qualitaet") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Jahr") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("xWGS84") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("yWGS84") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("MTB") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Raster") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("LAEACellCode") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("LAEARaster") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("LAEA1CellCode") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Toleranz") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Art_Deutsch") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Art_Wissenschaftlich") Then Return _BeobachtungenData

            ' Table.Records covers every record whatever the grid's current filter. With 10
            ' records of which 3 pass the filter, this loop adds 10 items.
            For i As Integer = 0 To GridGroupingControl.Table.Records.Count - 1
                With GridGroupingControl.Table.Records(i)

                    ' The arguments are positional and must follow the clsBeobachtungData
                    ' constructor. ID_Toleranz goes ninth, ahead of MTB, which is not where it
                    ' sits in the check list above. GUID_Daten is forced to a string. The two
                    ' coordinates are the only values passed through CDbl_DE.
                    _BeobachtungenData.Add(New clsBeobachtungData(
                                           NZ(.Item("ID_Daten"), 0),
                                           NZ(.Item("GUID_Daten"), "").ToString(),
                                           NZ(.Item("ID_Art"), 0),
                                           NZ(.Item("ID_Nachweissicherheit"), 0),
                                           NZ(.Item("ID_Qualitaet"), 0),
                                           NZ(.Item("Jahr"), 0),
                                           CDbl_DE(NZ(.Item("xWGS84"), 0)),
                                           CDbl_DE(NZ(.Item("yWGS84"), 0)),
                                           NZ(.Item("ID_Toleranz"), 0),
                                           NZ(.Item("MTB"), 0),
                                           NZ(.Item("Raster"), 0),
                                           NZ(.Item("LAEACellCode"), 0),
                                           NZ(.Item("LAEARaster"), 0),
                                           NZ(.Item("LAEA1CellCode"), 0),
                                           NZ(.Item("Art_Deutsch"), ""),
                                           NZ(.Item("Art_Wissenschaftlich"), "")
                                           ))

                End With
            Next

            ' The caller gets the very instance stored in the field. A later call to any of the
            ' three readers replaces the field but leaves this list as it is.
            Return _BeobachtungenData
        End Get
    End Property

    ''' <summary>
    ''' Gibt die ids der sichtbaren zeilen wieder
    ''' </summary>
    Public ReadOnly Property FilterdListItems_List As List(Of String)
        Get
            ' Each access rebuilds the filtered list through FilterdListItems, and so also
            ' replaces _BeobachtungenData. Every string is whatever clsBeobachtungData.ToString
            ' returns for that item.
            Return FilterdListItems.Select(Function(e) e.ToString()).ToList()
        End Get
    End Property

    ''' <summary>
    ''' Gibt die ids der sichtbaren zeilen wieder
    ''' </summary>
    Public ReadOnly Property FilterdListItems As List(Of clsBeobachtungData)
        Get
            ' Replacing the shared list leaves any result an earlier call to ListItems or
            ' SelectedListItems returned unchanged.
            If Not _BeobachtungenData Is Nothing Then
                _BeobachtungenData = Nothing
            End If

            ' Same pattern as ListItems: the field gets a fresh list first, and every early return
            ' hands back that empty instance.
            _BeobachtungenData = New List(Of clsBeobachtungData)

            ' Any of the sixteen columns missing from TableDescriptor.Columns empties the result,
            ' even when filtered records exist. The checks must stay in step with the column names
            ' read in the loop below.
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Daten") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Art") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Nachweissicherheit") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Qualitaet") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Jahr") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("xWGS84") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("yWGS84") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("MTB") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Raster") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("LAEACellCode") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("LAEARaster") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Toleranz") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("LAEA1CellCode") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Art_Deutsch") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Art_Wissenschaftlich") Then Return _BeobachtungenData

            ' FilteredRecords holds only the records that pass the grid's current filter. With 10
            ' records and a filter that shows 3, this yields 3 items. With no filter set it
            ' matches what ListItems returns.
            For i As Integer = 0 To GridGroupingControl.Table.FilteredRecords.Count - 1
                With GridGroupingControl.Table.FilteredRecords(i)

                    ' The argument order must match ListItems and the constructor, so that a row
                    ' gives the same clsBeobachtungData whichever reader built it.
                    _BeobachtungenData.Add(New clsBeobachtungData(
                                           NZ(.Item("ID_Daten"), 0),
                                           NZ(.Item("GUID_Daten"), "").ToString(),
                                           NZ(.Item("ID_Art"), 0),
                                           NZ(.Item("ID_Nachweissicherheit"), 0),
                                           NZ(.Item("ID_Qualitaet"), 0),
                                           NZ(.Item("Jahr"), 0),
                                           CDbl_DE(NZ(.Item("xWGS84"), 0)),
                                           CDbl_DE(NZ(.Item("yWGS84"), 0)),
                                           NZ(.Item("ID_Toleranz"), 0),
                                           NZ(.Item("MTB"), 0),
                                           NZ(.Item("Raster"), 0),
                                           NZ(.Item("LAEACellCode"), 0),
                                           NZ(.Item("LAEARaster"), 0),
                                           NZ(.Item("LAEA1CellCode"), 0),
                                           NZ(.Item("Art_Deutsch"), ""),
                                           NZ(.Item("Art_Wissenschaftlich"), "")
                                           ))

                End With
            Next

            ' Returns the instance now held in the field. An earlier ListItems result stays
            ' untouched, but the field no longer refers to it.
            Return _BeobachtungenData
        End Get
    End Property

    ''' <summary>
    ''' Gibt die ids der selektierten zeilen wieder
    ''' </summary>
    Public ReadOnly Property SelectedListItems_List As List(Of String)
        Get
            ' Goes through SelectedListItems, so with nothing selected this returns an empty
            ' string list. Each call also replaces _BeobachtungenData.
            Return SelectedListItems.Select(Function(e) e.ToString()).ToList()
        End Get
    End Property

    ''' <summary>
    ''' Gibt die ids der selektierten zeilen wieder
    ''' </summary>
    Public ReadOnly Property SelectedListItems As List(Of clsBeobachtungData)
        Get
            ' Replacing the shared list leaves any result an earlier call to ListItems or
            ' FilterdListItems returned unchanged.
            If Not _BeobachtungenData Is Nothing Then
                _BeobachtungenData = Nothing
            End If

            ' Built before any check, so a grid with no selection gets back an empty list rather
            ' than Nothing.
            _BeobachtungenData = New List(Of clsBeobachtungData)

            ' The selection count is tested before the column checks. With nothing selected the
            ' method returns at once, even if columns are missing.
            If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return _BeobachtungenData

            ' Once rows are selected, all sixteen columns must still be present, or the selection
            ' yields no items at all.
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Daten") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("GUID_Daten") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Art") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Nachweissicherheit") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Qualitaet") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Jahr") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("xWGS84") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("yWGS84") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("MTB") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Raster") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("LAEACellCode") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("LAEARaster") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("LAEA1CellCode") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("ID_Toleranz") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Art_Deutsch") Then Return _BeobachtungenData
            If Not GridGroupingControl.TableDescriptor.Columns.Contains("Art_Wissenschaftlich") Then Return _BeobachtungenData

            ' Iterates the selection in the order of the SelectedRecords collection. That order is
            ' not necessarily the order of the rows on screen.
            For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                ' GetData returns the record's underlying source object typed as Object. Every
                ' dc.Item call below is therefore resolved by late binding. This needs Option
                ' Strict Off, and it fails at run time if that object has no Item member taking a
                ' column name.
                Dim dc As Object = GridGroupingControl.Table.SelectedRecords(i).Record.GetData()
                ' The argument order must match the other two readers, so a selected row produces
                ' the same item as the same row read from Records.
                _BeobachtungenData.Add(New clsBeobachtungData(
                                           NZ(dc.Item("ID_Daten"), 0),
                                           NZ(dc.Item("GUID_Daten"), "").ToString(),
                                           NZ(dc.Item("ID_Art"), 0),
                                           NZ(dc.Item("ID_Nachweissicherheit"), 0),
                                           NZ(dc.Item("ID_Qualitaet"), 0),
                                           NZ(dc.Item("Jahr"), 0),
                                           CDbl_DE(NZ(dc.Item("xWGS84"), 0)),
                                           CDbl_DE(NZ(dc.Item("yWGS84"), 0)),
                                           NZ(dc.Item("ID_Toleranz"), 0),
                                           NZ(dc.Item("MTB"), 0),
                                           NZ(dc.Item("Raster"), 0),
                                           NZ(dc.Item("LAEACellCode"), 0),
                                           NZ(dc.Item("LAEARaster"), 0),
                                           NZ(dc.Item("LAEA1CellCode"), 0),
                                           NZ(dc.Item("Art_Deutsch"), ""),
                                           NZ(dc.Item("Art_Wissenschaftlich"), "")
                                           ))
            Next

            Return _BeobachtungenData
        End Get
    End Property

    ''' <summary>
    ''' When _IsSQLQuery is set, this reports BenutzerSQL whatever mode Beobachtungen holds.
    ''' Otherwise it passes Beobachtungen.FilterModus through unchanged.
    ''' </summary>
    Public ReadOnly Property FilterModus As clsBeobachtungenList.eFilterModus
        Get
            If _IsSQLQuery Then
                Return clsBeobachtungenList.eFilterModus.BenutzerSQL
            Else
                Return Beobachtungen.FilterModus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike FilterModus, this ignores _IsSQLQuery. In user SQL mode the description still comes
    ''' from Beobachtungen.
    ''' </summary>
    Public ReadOnly Property FilterDescription As String
        Get
            Return Beobachtungen.FilterDescription
        End Get
    End Property

    ''' <summary>
    ''' Also read straight from Beobachtungen regardless of _IsSQLQuery. A caller that must
    ''' distinguish the user SQL mode should check FilterModus first.
    ''' </summary>
    Public ReadOnly Property WhereClause As String
        Get
            Return Beobachtungen.WhereClause
        End Get
    End Property

#End Region

#Region "private"

    ''' <summary>
    ''' Read through _App on every access, with nothing cached here, so it always reflects the
    ''' options object _App currently holds.
    ''' </summary>
    Private ReadOnly Property Optionen As clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property

#End Region

End Class
