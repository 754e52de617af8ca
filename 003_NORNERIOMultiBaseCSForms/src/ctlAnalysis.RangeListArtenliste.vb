' Runs two species analyses for ctlAnalysis and shows their results in the shared grouping grid,
' and maps a year to a period number. Each analysis method builds an analysis object from the
' control's fields (_App, the GUID set, _JoinSynonyme, raster settings), calls DoWork with
' ShowProgress, and reads its DataTable. It then hands the table to FillGrid and adjusts the
' grid's TableDescriptor: German headers, visible columns, sort order. All of these changes are
' made before EndUpdate(True), and the first row is selected afterwards. GetZeitraumRasterfrequenz
' reads only the four _StartZeitraum fields.
Option Explicit On

Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports Syncfusion.Grouping
Imports System.Data
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.BaseClasses

Partial Public Class ctlAnalysis
    Inherits UserControl

#Region "Fields"

#End Region

#Region "private Methods"

    ''' <summary>
    ''' The observations an analysis runs over: with "Gesamte Datenbank" all of tblDaten, otherwise
    ''' those handed to the page (the list's).
    ''' </summary>
    Private Function GUIDsOfDataSource() As clsGUIDCollection
        ' Outside DataBase mode the control's own _GUIDs collection is returned as is. Only
        ' DataBase mode queries every GUID_Daten in tblDaten and builds a new collection from it.
        If _DataSourceMode <> clsEnums.eDataSourceMode.DataBase Then Return _GUIDs
        Dim GUIDs As New clsGUIDCollection(_App)
        GUIDs.AddDataTable(_App.Database.GetDataset("SELECT GUID_Daten FROM tblDaten").Tables(0), "GUID_Daten")
        Return GUIDs
    End Function

    Private Function Analysis_RangeList() As Boolean
        Dim table As DataTable = Nothing

        ' The range list is given _GUIDs directly rather than GUIDsOfDataSource, so it always
        ' covers the handed-in observations whatever _DataSourceMode is.
        Dim analysis As New clsRangeList(_App)

        With analysis
            .Application = _App
            .GUIDsDaten = _GUIDs
            .IsShowJahre = False
            .RasterType = _RangeList_Raster
            .Genauigkeit = _RangeList_RasterGenauigkeit
            .Bundesland = _RangeList_Bundesland
            .JoinSynonyme = _JoinSynonyme

            ' The Boolean from DoWork is not read here; a missing DataTable is the only failure
            ' this method detects.
            .DoWork(ShowProgress)
        End With

        table = analysis.DataTable

        ' A Nothing table sets the error text and returns False before the grid is touched, so the
        ' grid keeps its previous content.
        If table Is Nothing Then
            SetError("Es konnten keine Daten ermittelt werden.")
            Return False
        Else
            Call FillGrid(table, False, False, Nothing)

            ' Every header rename is guarded by Contains, so a column the analysis did not produce
            ' is skipped instead of raising on the indexer.
            If GridGroupingControl.TableDescriptor.Columns.Contains("Art_Deutsch") = True Then
                GridGroupingControl.TableDescriptor.Columns("Art_Deutsch").HeaderText = "Art deutsch"
            End If
            If GridGroupingControl.TableDescriptor.Columns.Contains("Art_Wissenschaftlich") = True Then
                GridGroupingControl.TableDescriptor.Columns("Art_Wissenschaftlich").HeaderText = "Art wissenschaftlich"
            End If
            If GridGroupingControl.TableDescriptor.Columns.Contains("BfN_Code") = True Then
                GridGroupingControl.TableDescriptor.Columns("BfN_Code").HeaderText = "BfN-Kürzel"
            End If
            If GridGroupingControl.TableDescriptor.Columns.Contains("Letzter_Fund") = True Then
                GridGroupingControl.TableDescriptor.Columns("Letzter_Fund").HeaderText = "Letzter Fund"
            End If
            If GridGroupingControl.TableDescriptor.Columns.Contains("Letzter_Fund_Jahr") = True Then
                GridGroupingControl.TableDescriptor.Columns("Letzter_Fund_Jahr").HeaderText = "Letzter Fund Jahr"
            End If

            If GridGroupingControl.TableDescriptor.Columns.Contains("RasterName") = True Then
                GridGroupingControl.TableDescriptor.Columns("RasterName").HeaderText = "Raster Name"
            End If
            If GridGroupingControl.TableDescriptor.Columns.Contains("RasterElement") = True Then
                GridGroupingControl.TableDescriptor.Columns("RasterElement").HeaderText = "Raster Code"
            End If
            If GridGroupingControl.TableDescriptor.Columns.Contains("RasterWert") = True Then
                GridGroupingControl.TableDescriptor.Columns("RasterWert").HeaderText = "Rasterwert"
            End If

            If GridGroupingControl.TableDescriptor.Columns.Contains("Family") = True Then
                GridGroupingControl.TableDescriptor.Columns("Family").HeaderText = "Familie"
            End If

            If GridGroupingControl.TableDescriptor.Columns.Contains("SystemCode") = True Then
                GridGroupingControl.TableDescriptor.Columns("SystemCode").HeaderText = "System-Code"
            End If

            If GridGroupingControl.TableDescriptor.Columns.Contains("Anzahl_Beobachtungen") = True Then
                GridGroupingControl.TableDescriptor.Columns("Anzahl_Beobachtungen").HeaderText = "Anzahl Beobachtungen"
            End If

            If GridGroupingControl.TableDescriptor.Columns.Contains("Max_Reproduktion") = True Then
                GridGroupingControl.TableDescriptor.Columns("Max_Reproduktion").HeaderText = "Höchster Reproduktionsstatus"
            End If


            ' Columns are made visible in the DataTable's own column order, so the grid shows them
            ' in the order the analysis produced them. Only names the descriptor knows are added.
            For Each column As DataColumn In table.Columns
                If GridGroupingControl.TableDescriptor.Columns.Contains(column.ColumnName) = True Then
                    GridGroupingControl.TableDescriptor.VisibleColumns.Add(column.ColumnName)
                End If
            Next

            ' Clearing first drops any sort left over from an earlier analysis in the same grid.
            ' The order of the three keys follows: species name, then raster code, then raster
            ' value, e.g. all cells of one species listed together by code. These keys are added
            ' without the Contains check used for the headers.
            GridGroupingControl.TableDescriptor.SortedColumns.Clear()
            GridGroupingControl.TableDescriptor.SortedColumns.Add("Art_Deutsch", System.ComponentModel.ListSortDirection.Ascending)
            GridGroupingControl.TableDescriptor.SortedColumns.Add("RasterElement", System.ComponentModel.ListSortDirection.Ascending)
            GridGroupingControl.TableDescriptor.SortedColumns.Add("RasterWert", System.ComponentModel.ListSortDirection.Ascending)
            ' EndUpdate(True) follows all header, visibility and sort changes, and Invalidate then
            ' repaints with them.
            GridGroupingControl.EndUpdate(True)
            GridGroupingControl.Invalidate()

            ' The guard keeps an empty result from selecting a row that does not exist.
            If GridGroupingControl.TableModel.RowCount > 0 Then
                GridGroupingControl.SelectRow(0)
            End If

            GridGroupingControl.Refresh()

            Return True
        End If
    End Function

    Private Function Analysis_GruppierteArtenliste() As Boolean
        Dim Result As Boolean = False
        Dim table As DataTable = Nothing

        ' Unlike the range list, the grouped list takes its observations from GUIDsOfDataSource,
        ' so in DataBase mode it covers the whole tblDaten.
        Dim analysis As New clsGroupList(_App)

        With analysis
            .Application = _App
            .GUIDsDaten = GUIDsOfDataSource()
            .JoinSynonyme = _JoinSynonyme
        End With

        ' Here a False from DoWork is passed straight back, with no SetError call and no change to
        ' the grid.
        Result = analysis.DoWork(ShowProgress)

        If Result = False Then
            Return Result
        Else
            ' GroupListFields is assigned only after DoWork has succeeded and before DataTable is
            ' read; keep this order when changing the sequence.
            analysis.GroupListFields = _GroupListFields

            table = analysis.DataTable

            If table Is Nothing Then
                SetError("Es konnten keine Daten ermittelt werden.")
                Return False
            Else
                Call FillGrid(table, False, False, Nothing)

                ' Header names here differ from the range list for shared columns, e.g. "Letzter
                ' Fund (Jahr)" against "Letzter Fund Jahr", because each method sets its own.
                If GridGroupingControl.TableDescriptor.Columns.Contains("Art_Deutsch") = True Then
                    GridGroupingControl.TableDescriptor.Columns("Art_Deutsch").HeaderText = "Artbezeichnung (deutsch)"
                End If
                If GridGroupingControl.TableDescriptor.Columns.Contains("Art_Wissenschaftlich") = True Then
                    GridGroupingControl.TableDescriptor.Columns("Art_Wissenschaftlich").HeaderText = "Artbezeichnung (wissenschaftlich)"
                End If
                If GridGroupingControl.TableDescriptor.Columns.Contains("Rote_Liste") = True Then
                    GridGroupingControl.TableDescriptor.Columns("Rote_Liste").HeaderText = "Rote Liste"
                End If
                If GridGroupingControl.TableDescriptor.Columns.Contains("Rote_Liste_Deutschland") = True Then
                    GridGroupingControl.TableDescriptor.Columns("Rote_Liste_Deutschland").HeaderText = "Rote Liste (Deutschland)"
                End If
                If GridGroupingControl.TableDescriptor.Columns.Contains("FFH") = True Then
                    GridGroupingControl.TableDescriptor.Columns("FFH").HeaderText = "Natura 2000"
                End If

                If GridGroupingControl.TableDescriptor.Columns.Contains("Letzter_Fund") = True Then
                    GridGroupingControl.TableDescriptor.Columns("Letzter_Fund").HeaderText = "Letzter Fund"
                End If
                If GridGroupingControl.TableDescriptor.Columns.Contains("Letzter_Fund_Jahr") = True Then
                    GridGroupingControl.TableDescriptor.Columns("Letzter_Fund_Jahr").HeaderText = "Letzter Fund (Jahr)"
                End If
                If GridGroupingControl.TableDescriptor.Columns.Contains("wwSysCode") = True Then
                    GridGroupingControl.TableDescriptor.Columns("wwSysCode").HeaderText = "SysCode (weltweit)"
                End If
                If GridGroupingControl.TableDescriptor.Columns.Contains("BNatSchG") = True Then
                    GridGroupingControl.TableDescriptor.Columns("BNatSchG").HeaderText = "BNatSchG"
                End If
                If GridGroupingControl.TableDescriptor.Columns.Contains("AnzahlPullus") = True Then
                    GridGroupingControl.TableDescriptor.Columns("AnzahlPullus").HeaderText = "Anzahl (Pullus)"
                End If
                If GridGroupingControl.TableDescriptor.Columns.Contains("Family") = True Then
                    GridGroupingControl.TableDescriptor.Columns("Family").HeaderText = "Familie"
                End If
                If GridGroupingControl.TableDescriptor.Columns.Contains("SystemCode") = True Then
                    GridGroupingControl.TableDescriptor.Columns("SystemCode").HeaderText = "System-Code"
                End If

                For Each column As DataColumn In table.Columns
                    If GridGroupingControl.TableDescriptor.Columns.Contains(column.ColumnName) = True Then
                        GridGroupingControl.TableDescriptor.VisibleColumns.Add(column.ColumnName)
                    End If
                Next

                ' Only one sort key is set, so rows with the same German name keep the order the
                ' grid gives them.
                GridGroupingControl.TableDescriptor.SortedColumns.Clear()
                GridGroupingControl.TableDescriptor.SortedColumns.Add("Art_Deutsch", System.ComponentModel.ListSortDirection.Ascending)
                GridGroupingControl.EndUpdate(True)
                GridGroupingControl.Invalidate()

                If GridGroupingControl.TableModel.RowCount > 0 Then
                    GridGroupingControl.SelectRow(0)
                End If

                GridGroupingControl.Refresh()

                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns how many consecutive period starts, counted from _StartZeitraum1, are at or before
    ''' Jahr, giving 0 to 4. Example with starts 1980, 2000, 0, 0: Jahr 1975 gives 0, 1995 gives 1,
    ''' 2010 gives 2, because the zero third start ends the count.
    ''' </summary>
    Private Function GetZeitraumRasterfrequenz(Jahr As Integer) As Integer
        Dim Result As Integer = 0

        ' A year of 0 always yields 0, before any period start is looked at.
        If Jahr = 0 Then
            Return 0

        ElseIf _StartZeitraum1 = 0 Then
            Return Result

        ElseIf Jahr < _StartZeitraum1 Then
            Return Result

        Else
            ' The year has reached the first start. A zero start anywhere ends the count at the
            ' level reached, even if later starts are set.
            Result = 1
            If _StartZeitraum2 = 0 Then
                Return Result

            ElseIf Jahr < _StartZeitraum2 Then
                Return Result

            Else
                ' Each level compares only against the next start, so the result assumes the
                ' starts rise in order. With starts 2000 and 1990, Jahr 2005 gives 2.
                Result = 2
                If _StartZeitraum3 = 0 Then
                    Return Result

                ElseIf Jahr < _StartZeitraum3 Then
                    Return Result

                Else
                    Result = 3
                    If _StartZeitraum4 = 0 Then
                        Return Result

                    ElseIf Jahr < _StartZeitraum4 Then
                        Return Result

                    Else
                        ' Reaching the fourth start is the top level; no year gives more than 4.
                        Result = 4
                        Return Result
                    End If
                End If
            End If
        End If
    End Function

#End Region

End Class
