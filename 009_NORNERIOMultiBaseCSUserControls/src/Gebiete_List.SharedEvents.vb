' Formats the text shown in the Gebiete_List grid cells and declares the delegate signatures for
' the control's events. The QueryCellFormattedText handler resolves a cell's identity to a record
' row and a column name. It then replaces the text of the x and y columns with coordinates
' computed from the stored WGS84 fields, and the text of size columns with German-formatted metre
' values. Header cells, filter bar cells and cells that are not record fields keep the grid's
' default text. The delegates pass a single GUID_Ort or a list of them, together with edit, status
' or export parameters.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Globalization
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.ComponentModel

Partial Public Class Gebiete_List
    Inherits System.Windows.Forms.UserControl

#Region " Shared Events Handler "
    ''' <summary>
    ''' Runs each time the grid asks for a cell's display text, so the work here repeats on every
    ''' repaint of a visible cell. Setting e.Handled makes the grid use e.Text instead of its own
    ''' formatting. Any exception ends the handler silently, and whatever e.Text and e.Handled
    ''' already hold at that point stays in effect.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellFormattedText(sender As Object, e As GridCellTextEventArgs) Handles GridGroupingControl.QueryCellFormattedText
        Dim rowData As GridRecordRow = Nothing
        Dim styleInfoIDV As GridTableCellViewStyleInfoIdentity = Nothing
        Dim styleInfoID As GridTableCellStyleInfoIdentity = Nothing
        Dim sDB As String
        Dim sColumn As String = ""

        'RangeBreaks
        Try
            ' Both sides are lower-cased, so the cell type name matches regardless of case or
            ' surrounding spaces.
            If e.Style.CellType.Trim.ToLower = "ColumnHeaderCell".ToLower Then Exit Sub
            If e.Style.CellType.Trim.ToLower = "FilterBarCell".ToLower Then Exit Sub

            ' A cell identity is tested against both identity types. If both tests pass, the
            ' second block runs last, so its row and column are the ones used.
            If TypeOf e.Style.CellIdentity Is GridTableCellViewStyleInfoIdentity Then styleInfoIDV = CType(e.Style.CellIdentity, GridTableCellViewStyleInfoIdentity)
            If TypeOf e.Style.CellIdentity Is GridTableCellStyleInfoIdentity Then styleInfoID = CType(e.Style.CellIdentity, GridTableCellStyleInfoIdentity)


            If styleInfoIDV IsNot Nothing Then
                ' Only record field cells and alternate record field cells go on; captions,
                ' summaries and other cell types leave here.
                Select Case styleInfoIDV.TableCellType
                    Case GridTableCellType.RecordFieldCell, GridTableCellType.AlternateRecordFieldCell
                    Case Else : Exit Sub
                End Select

                ' The filter bar row is rejected by its type name before the CType below, which
                ' expects a GridRecordRow.
                If styleInfoIDV.DisplayElement.GetType.Name.Trim.ToLower = "GridFilterBarRow".ToLower Then Exit Sub
                rowData = CType(styleInfoIDV.DisplayElement, GridRecordRow)
                If styleInfoIDV.Column IsNot Nothing Then sColumn = styleInfoIDV.Column.Name.Trim
            End If


            If styleInfoID IsNot Nothing Then
                Select Case styleInfoID.TableCellType
                    Case GridTableCellType.RecordFieldCell, GridTableCellType.AlternateRecordFieldCell
                    Case Else : Exit Sub
                End Select

                If styleInfoID.DisplayElement.GetType.Name.Trim.ToLower = "GridFilterBarRow".ToLower Then Exit Sub
                rowData = CType(styleInfoID.DisplayElement, GridRecordRow)
                If styleInfoID.Column IsNot Nothing Then sColumn = styleInfoID.Column.Name.Trim
            End If
            ' rowData stays Nothing when neither identity type matched, so no record is available
            ' to read from.
            If rowData Is Nothing Then Exit Sub


            Dim dX As Double
            Dim dY As Double
            Dim dMeters As Double
            Dim Coords As BaseClasses.clsFunctions.udtCoords

            ' Column names are matched case-insensitively. When the identity has no column,
            ' sColumn is an empty string and no case applies.
            Select Case sColumn.ToLower
                Case "x".ToLower
                    ' Both the x and y columns read the same two stored fields through
                    ' Column_DataBaseFieldName and call GetCoords with them. Only the member of
                    ' the result that is copied into e.Text differs.
                    dX = CDbl_DE(NZ(rowData.ParentRecord(GridGroupingControl.Column_DataBaseFieldName("xWGS84")), 0))
                    dY = CDbl_DE(NZ(rowData.ParentRecord(GridGroupingControl.Column_DataBaseFieldName("yWGS84")), 0))
                    Coords = _App.NetObjects.Functions.GetCoords(_App, dX, dY)
                    e.Text = Coords.x
                    e.Handled = True
                Case "y".ToLower
                    dX = CDbl_DE(NZ(rowData.ParentRecord(GridGroupingControl.Column_DataBaseFieldName("xWGS84")), 0))
                    dY = CDbl_DE(NZ(rowData.ParentRecord(GridGroupingControl.Column_DataBaseFieldName("yWGS84")), 0))
                    Coords = _App.NetObjects.Functions.GetCoords(_App, dX, dY)
                    e.Text = Coords.y
                    e.Handled = True

                ' These columns read the record by sColumn itself, without going through
                ' Column_DataBaseFieldName, so the grid column name must equal the record field
                ' name.
                Case "Length".ToLower, "Width".ToLower, "Height".ToLower, "Perimeter".ToLower, "Hoehe".ToLower
                    dMeters = CDbl_DE(NZ(rowData.ParentRecord(sColumn), 0))
                    If dMeters > 0 Then
                        ' "#,###0" rounds to whole metres and de-DE groups with dots, so 1234.6
                        ' shows as "1.235 m".
                        e.Text = dMeters.ToString("#,###0", CultureInfo.CreateSpecificCulture("de-DE")) & " m"
                        e.Handled = True
                    Else
                        ' Zero or negative values still set Handled, so the grid shows a blank
                        ' cell instead of the raw number.
                        e.Text = ""
                        e.Handled = True
                    End If
                Case "Area".ToLower
                    dMeters = CDbl_DE(NZ(rowData.ParentRecord(sColumn), 0))
                    If dMeters > 0 Then
                        ' Area uses the same rounding and grouping as the length columns, so
                        ' 15000.4 shows as "15.000 m²".
                        e.Text = dMeters.ToString("#,###0", CultureInfo.CreateSpecificCulture("de-DE")) & " m²"
                        e.Handled = True
                    Else
                        e.Text = ""
                        e.Handled = True
                    End If
            End Select


            ' This read runs for every column that reaches this point, including the ones already
            ' formatted above. A missing value becomes an empty string.
            sDB = NZ(rowData.ParentRecord(sColumn), "").ToString
            If Include_Regionen Then
                ' The region marker is the fixed prefix followed by text that IsNumber must
                ' accept, for example "Ermittle Regionen: ID_Regionstyp: 3".
                If sDB.StartsWith("Ermittle Regionen: ID_Regionstyp: ") Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sDB.Replace("Ermittle Regionen: ID_Regionstyp: ", "")) Then
                        ' Recalculation happens inside text formatting, so it repeats each time
                        ' the grid asks for this cell's text while the marker stays in the field.
                        ' set aside: clsFunctions has no UpdateRegionen (region recalculation of a row) in this version: _App.NetObjects.Functions.UpdateRegionen(_App, rowData.ParentRecord)
                    End If
                End If
            End If

            ' For Ortstypen, only the prefix is checked; nothing after it is tested.
            If Include_Ortstypen Then
                If sDB.StartsWith("Ermittle Ortstypen") Then
                    ' set aside: clsFunctions has no UpdateOrtstypen (place-type recalculation of a row) in this version: _App.NetObjects.Functions.UpdateOrtstypen(_App, rowData.ParentRecord)
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region " Shared Events "
    ''' <summary>
    ''' Tritt ein, wenn die Liste mit Daten befüllt wurde
    ''' </summary>
    ''' <remarks></remarks>
    Public Delegate Sub ListLoadedEventHandler()


    ''' <summary>
    ''' Tritt ein, wenn auf eine Zelle geklickt wird
    ''' </summary>
    ''' <remarks></remarks>
    Public Delegate Sub CellClickEventHandler(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object)

    ''' <summary>
    ''' Tritt ein, wenn auf eine Zelle doppelgeklickt wird
    ''' </summary>
    ''' <remarks></remarks>
    Public Delegate Sub CellDoubleClickEventHandler(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object)


    ''' <summary>
    ''' Tritt ein, wenn in der Ansicht etwas selektiert wird
    ''' </summary>
    ''' <remarks></remarks>
    Public Delegate Sub SelectionChangedEventHandler()

    ''' <summary>
    ''' Tritt ein, wenn ein neuer Ort ausgewählt wurde
    ''' </summary>
    ''' <remarks></remarks>
    Public Delegate Sub OrtSelectedEventHandler(ByVal GUID_Ort As String)

    ''' <summary>
    ''' This delegate and the ones that follow it with a single GUID_Ort parameter refer to one
    ''' entry by its GUID string.
    ''' </summary>
    Public Delegate Sub ShowInMapEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub EditOrtEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub EditOrtstypenEventHandler(ByVal GUID_Ort As String)

    Public Delegate Sub ShowInTreeEventHandler(ByVal GUID_Ort As String)
    ''' <summary>
    ''' The status delegates take a list of GUIDs and one Boolean that is applied to all of them.
    ''' </summary>
    Public Delegate Sub SetOffiziellStatusEventHandler(ByVal GUIDs_Ort As List(Of String), ByVal NewOffiziellStatus As Boolean)
    Public Delegate Sub SetLockStatusEventHandler(ByVal GUIDs_Ort As List(Of String), ByVal NewLockStatus As Boolean)
    ''' <summary>
    ''' Only the GeoPackage and shape file exports carry a clsShapeFieldList. The KML, GPX and
    ''' generic file exports receive only the GUID list.
    ''' </summary>
    Public Delegate Sub ExportGeoPackageEventHandler(ByVal GUIDs_Ort As List(Of String), ByVal ShapeFileList As BaseClasses.clsShapeFieldList)
    Public Delegate Sub ExportShapeFileEventHandler(ByVal GUIDs_Ort As List(Of String), ByVal ShapeFileList As BaseClasses.clsShapeFieldList)
    Public Delegate Sub ExportKMLFileEventHandler(ByVal GUIDs_Ort As List(Of String))
    Public Delegate Sub ExportGPXFileEventHandler(ByVal GUIDs_Ort As List(Of String))
    Public Delegate Sub ExportFilesEventHandler(ByVal GUIDs_Ort As List(Of String))

    Public Delegate Sub SetNewGeometrieByDigitalisierenEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub SetNewGeometrieByShapeEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub SetNewGeometrieByGPXEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub SetNewGeometrieByKMLEventHandler(ByVal GUID_Ort As String)
    ''' <summary>
    ''' ShowWaitBar passes a caption, while CloseWaitBar takes no parameters.
    ''' </summary>
    Public Delegate Sub ShowWaitBarEventHandler(ByVal Caption As String)
    Public Delegate Sub CloseWaitBarEventHandler()

    ''' <summary>
    ''' EditItems combines a GUID list with an edit mode, a new value, a starting data field and a
    ''' flag named DisableFieldSelection.
    ''' </summary>
    Public Delegate Sub EditItemsEventHandler(ByVal GUIDs_Ort As List(Of String), ByVal EditMode As BaseClasses.clsEnums.eEditDataModeOrte, ByVal NewValue As String, ByVal InitDataField As BaseClasses.clsEnums.eEditDataFieldOrte, ByVal DisableFieldSelection As Boolean)
    Public Delegate Sub EditSpeciesEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub SearchBeobachtungenEventHandler(ByVal GUIDs_Ort As List(Of String))
    Public Delegate Sub DeleteOrtEventHandler(ByVal GUID_Ort As String)

    Public Delegate Sub OrtChangedEventHandler(ByVal GUID_Ort As String)

    Public Delegate Sub OrtRenamedEventHandler(ByVal GUID_Ort As String)

    ''' <summary>
    ''' The SQLStatement delegates pass the statement text only on save, and pass a short text and
    ''' tag object when a syntax entry is clicked.
    ''' </summary>
    Public Delegate Sub SQLStatement_ShowEventHandler()
    Public Delegate Sub SQLStatement_SaveEventHandler(ByVal SQLStatement As String)
    Public Delegate Sub SQLStatement_LoadEventHandler()
    Public Delegate Sub SQLStatement_SyntaxClickedEventHandler(ByVal ShortText As String, ByVal Tag As Object)

    ''' <summary>
    ''' Unlike the other Show delegates, this one passes an ItemsKey string instead of a GUID_Ort.
    ''' </summary>
    Public Delegate Sub ShowInGmapMapEventHandler(ByVal ItemsKey As String)
#End Region

End Class
