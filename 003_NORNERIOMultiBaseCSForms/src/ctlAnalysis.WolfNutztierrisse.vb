' Two analysis routines of the ctlAnalysis user control each build a DataTable and show it in
' GridGroupingControl through FillGrid. The wolf livestock-kill analysis first collects the
' distinct reference texts for parameter 187. It then reads monitoring rows, either in batches of
' the selected GUIDs or across the whole wolf add-in, and sums each row's value into per-reference
' category counters. Finally it writes one row per reference plus a "Summe" total row. The
' range-list analysis hands the work to clsRangeList and then relabels, shows and sorts the
' returned columns. Both share the control's _GUIDs, _Progress and _WorkState fields, and both end
' with EndUpdate, Invalidate, selecting the first row and Refresh.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.Enums
Imports NORNERIO.Standard.Database
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsADOCollectionHelper
Imports NORNERIO.MultiBaseCS.BaseClasses.clsDisposables
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Forms.frmDataWizard
Imports NORNERIO.MultiBaseCS.Forms.frmDataWizard.ctlDataWizard
Imports NORNERIO.MultiBaseCS.Forms.frmDataWizard.ctlDataWizard.ctlCustomBehaviour
Imports NORNERIO.MultiBaseCS.Forms.frmDataWizard.ctlDataWizard.frmImportData.clsImportData
Imports NORNERIO.MultiBaseCS.Forms.frmDataWizard.ctlDataWizard.mdlGlobal
Imports NORNERIO.MultiBaseCS.Forms.frmDataWizard.ctlDataWizard.clsTaskData.clsColumnData
Imports NORNERIO.MultiBaseCS.Forms.frmDataWizard.ctlDataWizard.mdlGlobal.cImportMode
Imports NORNERIO.MultiBaseCS.Forms.frmMain
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports DotSpatial.Data
Imports GMap.NET.Entity
Imports Microsoft.SqlServer.Management.Smo
Imports MsgBox = NORNERIO.MultiBaseCS.Forms.General.frmMessageBox
Imports NTSGeo = NetTopologySuite.Geometries
Imports Syncfusion.Chart.Windows

Partial Public Class ctlAnalysis

   Inherits System.Windows.Forms.UserControl

#Region "01. Attributes"

   ' functional attributes for actions

#End Region

#Region "03. Constants"

#End Region

#Region "17. Functions an Analysis"

#Region "Function: Analysis_Wolf_Nutztierrisse"
   ' F0095
   ' Analyse
   ''' <summary>Führt die Analyse von Wolf-Nutztierrissen durch, zählt Risse in verschiedene Kategorien und erstellt einen DataTable.</summary>
   ''' <returns><c>True</c> wenn die Analyse erfolgreich durchgeführt werden konnte sonst<c>False</c>.</returns>
   Private Function Analysis_Wolf_Nutztierrisse() As Boolean

      Dim mDataSet As DataSet
      Dim mStringBuilder As New Text.StringBuilder
      Dim mStringBuilder2 As New Text.StringBuilder
      ' Counters per trimmed reference text. Each counted row reads the entry, removes it, adds
      ' its value and adds it back, so the dictionary always holds the updated udtWolfData.
      Dim mUDTWolfData As New Dictionary(Of String, udtWolfData)
      Dim mUDTTmpWolfData As udtWolfData
      Dim mDT As DataTable
      Dim mDC As DataColumn
      Dim mDR As DataRow
      Dim mID_Qualitaet As Integer = 0
      Dim mID_Nachweissicherheit As Integer = 0
      Dim mGerisseneTiere As String = ""
      Dim mWert As String = ""
      ' Fixes which rows the result table gets and in what order (first-seen order from the
      ' reference query). A counted reference that is missing from this list never appears in the
      ' output.
      Dim mAllGerisseneTiere As New List(Of String)
      Dim mWhereZeiraum As String = ""
      Dim mWhere_GebietsID As String = ""
      Dim mSumC1 As Integer = 0
      Dim mSumC2 As Integer = 0
      Dim mSumC3 As Integer = 0
      Dim mSumNichtBewertet As Integer = 0
      Dim mSumFalsch As Integer = 0

      ' With no GUIDs, only DataBase mode may continue; it then takes the unfiltered
      ' whole-database branch further down.
      If _GUIDs.Count = 0 And _DataSourceMode <> eDataSourceMode.DataBase Then
         SetError("Es sind keine Daten für die Auswertung vorhanden.")
         Return False

      End If

      ' Reads every reference for parameter 187 regardless of the selection, so each known
      ' reference gets a row even when all its counts are zero.
      mDataSet = _App.Database.GetDataset("SELECT Referenz AS Referenz FROM tblMonitoringReferenz WHERE ID_Parameter=187")

      For Each row As DataRow In mDataSet.Tables(0).Rows

         ' Blank references are skipped so no empty row label is produced.
         If CStr(NZ(row.Item("Referenz"), "")).ToString().Trim() = "" Then
            Continue For
         End If

         ' Contains keeps the list free of duplicates; a reference repeated in the table is listed
         ' once.
         If mAllGerisseneTiere.Contains(CStr(NZ(row.Item("Referenz"), "")).ToString().Trim()) = True Then
            Continue For
         End If

         mAllGerisseneTiere.Add(CStr(NZ(row.Item("Referenz"), "")).ToString().Trim())

      Next

      ' Both helpers return a condition fragment; an empty or blank result means that filter is
      ' not applied in either branch.
      mWhereZeiraum = GetQuery_Wolf_Zeitraum()
      mWhere_GebietsID = GetQuery_Wolf_Territorium()


      If _GUIDs.Count > 0 Then

         ' In the GUID branch the bar counts GUIDs, one step per loop pass, so MaxValue is
         ' _GUIDs.Count.
         If _ShowProgress = True Then
            _Progress = New frmProgress(False)
            With _Progress
               .AllowCancel = True
               .Title = _App.Version.AppTitle
               .MinValue = 0
               .MaxValue = _GUIDs.Count
               .Value = 0
               .Increment = 1
               .InfoText = "Daten werden verarbeitet... Bitte warten..."
               .Show(_App.System.MainWindow)
               .Refresh()
            End With
         End If

         ' Cancellation is checked once per GUID; on cancel the progress window closes, the work
         ' state resets, and the partial counts are discarded by returning False.
         For i As Integer = 0 To _GUIDs.Count - 1
            ' Abbruch des Users 
            If _WorkState = eWorkState.CancelQuestioned Then
               ' ProgressBar schließen
               If Not _Progress Is Nothing Then
                  _Progress.CloseProgress()
                  _Progress = Nothing
               End If
               _WorkState = eWorkState.NoWork
               Return False
            End If
            ' Builds a comma-separated list of formatted GUIDs; the comma is only prefixed once
            ' the builder already holds text.
            If mStringBuilder.ToString() = "" Then
               mStringBuilder.Append(FormatGUID(_GUIDs.Item(i), _App.Database.OLEDBConnection, ",", True))
            Else
               mStringBuilder.Append(String.Concat(",", FormatGUID(_GUIDs.Item(i), _App.Database.OLEDBConnection, ",", True)))
            End If

            ' Mehrmals auf DB zugreifen. Die Abfrage sonst größer als 64k
            If mStringBuilder.ToString().Length > cDBQueryLength OrElse i = _GUIDs.Count - 1 Then

               ' Reached when the list exceeds cDBQueryLength or at the last GUID, so every GUID
               ' is queried exactly once. With 3 GUIDs and a short list, only the pass with i = 2
               ' runs the query, covering all three.
               mStringBuilder2.Clear()
               mStringBuilder2.Append("SELECT ID_Nachweissicherheit AS ID_Nachweissicherheit, ID_Qualitaet AS ID_Qualitaet, ")
               mStringBuilder2.Append("tblMonitoringDaten.Wert AS Wert, tblMonitoringReferenz.Referenz AS Referenz  ")
               mStringBuilder2.Append("FROM tblDaten ")
               mStringBuilder2.Append("INNER JOIN tblMonitoringDaten ON tblDaten.GUID_Daten = tblMonitoringDaten.GUID_Daten AND tblMonitoringDaten.ID_Parameter=187 ")
               mStringBuilder2.Append("INNER JOIN tblMonitoringReferenz ON tblMonitoringDaten.ID_Referenz = tblMonitoringReferenz.ID_Referenz ")

               ' Restricts the rows to wolf data and to the GUIDs of the current batch only.
               mStringBuilder2.Append("WHERE ID_AddIn=" & eAddInType.Wolf & " AND tblDaten.GUID_Daten IN (" & mStringBuilder.ToString() & ") ")

               ' Wenn ein Zeitraum angegeben wurde nach diesem filtern
               If mWhere_GebietsID.Trim() <> "" Then
                  mStringBuilder2.Append("AND " & mWhere_GebietsID)
               End If

               If mWhereZeiraum.Trim() <> "" Then
                  mStringBuilder2.Append("AND " & mWhereZeiraum)
               End If

               ' Emptied before the query so the next GUID starts a fresh batch.
               mStringBuilder.Clear()

               mDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, mStringBuilder2.ToString(), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

               ' A failed batch query adds nothing. Continue For also skips PerformStep for this
               ' GUID, so the bar does not advance for it.
               If mDataSet Is Nothing Then Continue For

               If Not (mDataSet.Tables(0).Rows.Count = 0) Then

                  For Each row As DataRow In mDataSet.Tables(0).Rows

                     ' Null IDs become 0, and an ID_Nachweissicherheit of 0 ends up in
                     ' NichtBewertet below.
                     mID_Qualitaet = CInt(NZ(row.Item("ID_Qualitaet"), 0))
                     mID_Nachweissicherheit = CInt(NZ(row.Item("ID_Nachweissicherheit"), 0))

                     mGerisseneTiere = CStr(NZ(row.Item("Referenz"), "")).ToString.Trim()
                     mWert = CStr(NZ(row.Item("Wert"), "")).ToString().Trim()

                     ' Rows without a reference text are dropped before they are counted in
                     ' _WorkedItems.
                     If mGerisseneTiere.Trim() = "" Then
                        Continue For
                     End If

                     ' A non-numeric or empty Wert counts as 0, so CInt below receives a numeric
                     ' string.
                     If IsNumber(mWert) = False Then
                        mWert = "0"
                     End If

                     ' Counts classified data rows, not GUIDs; it is a shared field and is not
                     ' reset here.
                     _WorkedItems += 1

                     ' Takes the existing counters for this reference or starts all five at zero.
                     If mUDTWolfData.ContainsKey(mGerisseneTiere) = True Then
                        mUDTTmpWolfData = mUDTWolfData(mGerisseneTiere)
                        mUDTWolfData.Remove(mGerisseneTiere)
                     Else
                        mUDTTmpWolfData = New udtWolfData With {
                           .C1 = 0,
                           .C2 = 0,
                           .C3 = 0,
                           .Falsch = 0,
                           .NichtBewertet = 0
                        }
                     End If

                     ' ID_Qualitaet 3 sends the value to Falsch whatever ID_Nachweissicherheit
                     ' says.
                     If mID_Qualitaet = 3 Then
                        mUDTTmpWolfData.Falsch += CInt(mWert)
                     Else

                        ' Each group of IDs feeds one counter. For example, ID_Qualitaet 2,
                        ' ID_Nachweissicherheit 1306 and Wert "4" add 4 to C2; ID 1614 goes to
                        ' Falsch.
                        Select Case mID_Nachweissicherheit
                           Case 264, 1308, 1309
                              mUDTTmpWolfData.C1 += CInt(mWert)
                           Case 265, 1306, 1307
                              mUDTTmpWolfData.C2 += CInt(mWert)
                           Case 266, 1304, 1305, 1612
                              mUDTTmpWolfData.C3 += CInt(mWert)
                           Case 1614
                              mUDTTmpWolfData.Falsch += CInt(mWert)

                           ' Any ID not listed above, including 0 from a null, is counted as
                           ' NichtBewertet.
                           Case Else
                              mUDTTmpWolfData.NichtBewertet += CInt(mWert)

                        End Select

                     End If

                     ' Puts the updated counters back under the same key after the earlier Remove.
                     mUDTWolfData.Add(mGerisseneTiere, mUDTTmpWolfData)

                  Next

               End If

            End If

            ' One step per GUID, whether or not this pass ran a query.
            If _Progress IsNot Nothing Then _Progress.PerformStep()
         Next
      Else

         ' Whole-database branch: the same query as the batched one, but without a GUID IN list.
         mStringBuilder2.Clear()
         mStringBuilder2.Append("SELECT ID_Nachweissicherheit AS ID_Nachweissicherheit, ID_Qualitaet AS ID_Qualitaet, ")
         mStringBuilder2.Append("tblMonitoringDaten.Wert AS Wert, tblMonitoringReferenz.Referenz AS Referenz  ")
         mStringBuilder2.Append("FROM tblDaten ")
         mStringBuilder2.Append("INNER JOIN tblMonitoringDaten ON tblDaten.GUID_Daten = tblMonitoringDaten.GUID_Daten AND tblMonitoringDaten.ID_Parameter=187 ")
         mStringBuilder2.Append("INNER JOIN tblMonitoringReferenz ON tblMonitoringDaten.ID_Referenz = tblMonitoringReferenz.ID_Referenz ")

         mStringBuilder2.Append("WHERE ID_AddIn=" & eAddInType.Wolf & " ")

         ' Wenn ein Zeitraum angegeben wurde nach diesem filtern
         If mWhere_GebietsID.Trim() <> "" Then
            mStringBuilder2.Append("AND " & mWhere_GebietsID)
         End If

         If mWhereZeiraum.Trim() <> "" Then
            mStringBuilder2.Append("AND " & mWhereZeiraum)
         End If

         mStringBuilder.Clear()

         mDataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, mStringBuilder2.ToString(), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)

         ' Unlike the batched branch, a failed query ends the analysis with False and sets no
         ' error text.
         If mDataSet Is Nothing Then Return False

         If Not (mDataSet.Tables(0).Rows.Count = 0) Then

            ' The bar is created only when rows exist, with one step per data row.
            If _ShowProgress = True Then
               _Progress = New frmProgress(False)
               With _Progress
                  .AllowCancel = True
                  .Title = _App.Version.AppTitle
                  .MinValue = 0
                  .MaxValue = mDataSet.Tables(0).Rows.Count
                  .Value = 0
                  .Increment = 1
                  .InfoText = "Daten werden verarbeitet... Bitte warten..."
                  .Show(_App.System.MainWindow)
                  .Refresh()
               End With
            End If

            ' Cancellation is checked per data row with the same cleanup as the GUID branch.
            For Each row As DataRow In mDataSet.Tables(0).Rows

               ' Abbruch des Users 
               If _WorkState = eWorkState.CancelQuestioned Then
                  ' ProgressBar schließen
                  If Not _Progress Is Nothing Then
                     _Progress.CloseProgress()
                     _Progress = Nothing
                  End If
                  _WorkState = eWorkState.NoWork
                  Return False
               End If

               ' Same reading, blank skip, numeric fallback and classification as the batched
               ' branch, row by row.
               mID_Qualitaet = CInt(NZ(row.Item("ID_Qualitaet"), 0))
               mID_Nachweissicherheit = CInt(NZ(row.Item("ID_Nachweissicherheit"), 0))

               mGerisseneTiere = CStr(NZ(row.Item("Referenz"), "")).ToString.Trim()
               mWert = CStr(NZ(row.Item("Wert"), "")).ToString().Trim()

               If mGerisseneTiere.Trim() = "" Then
                  Continue For
               End If

               If IsNumber(mWert) = False Then
                  mWert = "0"
               End If

               _WorkedItems += 1

               If mUDTWolfData.ContainsKey(mGerisseneTiere) = True Then
                  mUDTTmpWolfData = mUDTWolfData(mGerisseneTiere)
                  mUDTWolfData.Remove(mGerisseneTiere)
               Else
                  mUDTTmpWolfData = New udtWolfData With {
                     .C1 = 0,
                     .C2 = 0,
                     .C3 = 0,
                     .Falsch = 0,
                     .NichtBewertet = 0
                  }
               End If

               If mID_Qualitaet = 3 Then
                  mUDTTmpWolfData.Falsch += CInt(mWert)
               Else

                  Select Case mID_Nachweissicherheit
                     Case 264, 1308, 1309
                        mUDTTmpWolfData.C1 += CInt(mWert)
                     Case 265, 1306, 1307
                        mUDTTmpWolfData.C2 += CInt(mWert)
                     Case 266, 1304, 1305, 1612
                        mUDTTmpWolfData.C3 += CInt(mWert)
                     Case 1614
                        mUDTTmpWolfData.Falsch += CInt(mWert)

                     Case Else
                        mUDTTmpWolfData.NichtBewertet += CInt(mWert)

                  End Select

               End If

               mUDTWolfData.Add(mGerisseneTiere, mUDTTmpWolfData)

               ' One step per data row, including rows whose blank reference was skipped? No:
               ' Continue For jumps past this step for blank references.
               If _Progress IsNot Nothing Then _Progress.PerformStep()
            Next
         End If
      End If

      ' Closes the progress window before the table is built; _Progress is cleared so later checks
      ' see Nothing.
      If _Progress IsNot Nothing Then _Progress.CloseProgress()
      _Progress = Nothing

      ' Column layout of the result: the reference label, the five counters and their row total.
      mDT = New DataTable

      ' Spalten definieren
      mDC = New DataColumn("GerisseneTiere")
      mDC.DataType = GetType(String)
      mDT.Columns.Add(mDC)

      mDC = New DataColumn("C1")
      mDC.DataType = GetType(Integer)
      mDT.Columns.Add(mDC)

      mDC = New DataColumn("C2")
      mDC.DataType = GetType(Integer)
      mDT.Columns.Add(mDC)

      mDC = New DataColumn("C3")
      mDC.DataType = GetType(Integer)
      mDT.Columns.Add(mDC)

      mDC = New DataColumn("NichtBewertet")
      mDC.DataType = GetType(Integer)
      mDT.Columns.Add(mDC)

      mDC = New DataColumn("Falsch")
      mDC.DataType = GetType(Integer)
      mDT.Columns.Add(mDC)

      mDC = New DataColumn("Summe")
      mDC.DataType = GetType(Integer)
      mDT.Columns.Add(mDC)

      ' Walks the reference list, not the dictionary, so rows follow that order. References with
      ' no data get an all-zero entry first, so the lookups below always find a key.
      For Each mString As String In mAllGerisseneTiere

         If mUDTWolfData.ContainsKey(mString) = False Then
            mUDTTmpWolfData = New udtWolfData With {
               .C1 = 0,
               .C2 = 0,
               .C3 = 0,
               .Falsch = 0,
               .NichtBewertet = 0
            }
            mUDTWolfData.Add(mString, mUDTTmpWolfData)
         End If

         mDR = mDT.NewRow
         With mDR
            .Item("GerisseneTiere") = mString.Trim()
            .Item("C1") = mUDTWolfData(mString).C1
            .Item("C2") = mUDTWolfData(mString).C2
            .Item("C3") = mUDTWolfData(mString).C3
            .Item("NichtBewertet") = mUDTWolfData(mString).NichtBewertet
            .Item("Falsch") = mUDTWolfData(mString).Falsch
            ' Row total of the five counters. For example, C1 2, C2 1, C3 0, NichtBewertet 3 and
            ' Falsch 1 give 7.
            .Item("Summe") = mUDTWolfData(mString).C1 + mUDTWolfData(mString).C2 + mUDTWolfData(mString).C3 + mUDTWolfData(mString).NichtBewertet + mUDTWolfData(mString).Falsch
         End With
         mDT.Rows.Add(mDR)

         ' Grand totals across all reference rows, used for the closing total row.
         mSumC1 += mUDTWolfData(mString).C1
         mSumC2 += mUDTWolfData(mString).C2
         mSumC3 += mUDTWolfData(mString).C3
         mSumNichtBewertet += mUDTWolfData(mString).NichtBewertet
         mSumFalsch += mUDTWolfData(mString).Falsch

      Next

      ' The total row is appended last and labelled "Summe" in the reference column; its Summe
      ' cell is the sum of the five grand totals.
      mDR = mDT.NewRow

      With mDR
         .Item("GerisseneTiere") = "Summe"
         .Item("C1") = mSumC1
         .Item("C2") = mSumC2
         .Item("C3") = mSumC3
         .Item("NichtBewertet") = mSumNichtBewertet
         .Item("Falsch") = mSumFalsch
         .Item("Summe") = mSumC1 + mSumC2 + mSumC3 + mSumNichtBewertet + mSumFalsch
      End With
      mDT.Rows.Add(mDR)

      ' Binds the table to GridGroupingControl; the column descriptors used below come from this
      ' binding.
      FillGrid(mDT, False, False, Nothing)

      ' Gives two columns readable headers; every other column, counters included, gets width 100.
      For Each mGrid As Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor In Me.GridGroupingControl.TableDescriptor.Columns

         Select Case mGrid.Name

            Case "NichtBewertet"
               mGrid.HeaderText = "Nicht Bewertet"
               mGrid.Width = 100
            Case "GerisseneTiere"
               mGrid.HeaderText = "Gerissene Tiere"
               mGrid.Width = 200
            Case Else
               mGrid.Width = 100

         End Select

      Next

      ' _Progress was already set to Nothing above, so this has no effect on this path.
      If _Progress IsNot Nothing Then _Progress.CloseProgress()
      _Progress = Nothing

      ' EndUpdate(True), Invalidate and Refresh repaint the grid with the new data.
      Me.GridGroupingControl.EndUpdate(True)
      Me.GridGroupingControl.Invalidate()

      ' The first row is selected only when the grid model has rows.
      If Not Me.GridGroupingControl.TableModel.RowCount <= 0 Then
         Me.GridGroupingControl.SelectRow(0)
      End If

      Me.GridGroupingControl.Refresh()

      Return True

   End Function
#End Region

#Region "Function: Analysis_RangeListJahr"
   ''' <summary>
   ''' Builds the year view of a range list. clsRangeList does the data work from the current
   ''' selection and the control's raster, accuracy, state and synonym settings, and this function
   ''' only formats the grid.
   ''' </summary>
   Private Function Analysis_RangeListJahr() As Boolean
      Dim cls As clsRangeList
      Dim mDataTable As DataTable = Nothing

      cls = New clsRangeList(_App)
      With cls
         .Application = _App
         .GUIDsDaten = _GUIDs
         .IsShowJahre = True
         .RasterType = _RangeList_Raster
         .Genauigkeit = _RangeList_RasterGenauigkeit
         .Bundesland = _RangeList_Bundesland
         .JoinSynonyme = _JoinSynonyme
         ' DoWork runs the evaluation with the ShowProgress property; DataTableJahre is read only
         ' afterwards.
         .DoWork(ShowProgress)
      End With

      mDataTable = cls.DataTableJahre

      ' No year table means no grid update, and the user gets an error message.
      If mDataTable Is Nothing Then SetError("Es konnten keine Daten ermittelt werden.") : Return False

      If Not mDataTable Is Nothing Then

         FillGrid(mDataTable, False, False, Nothing)

         ' Each header is renamed only when FillGrid created that column, so a table without it
         ' does not fail here.
         If Me.GridGroupingControl.TableDescriptor.Columns.Contains("Art_Deutsch") Then Me.GridGroupingControl.TableDescriptor.Columns.Item("Art_Deutsch").HeaderText = "Art deutsch"
         If Me.GridGroupingControl.TableDescriptor.Columns.Contains("Art_Wissenschaftlich") Then Me.GridGroupingControl.TableDescriptor.Columns.Item("Art_Wissenschaftlich").HeaderText = "Art wissenschaftlich"
         If Me.GridGroupingControl.TableDescriptor.Columns.Contains("BfN_Code") Then Me.GridGroupingControl.TableDescriptor.Columns.Item("BfN_Code").HeaderText = "BfN-Kürzel"
         If Me.GridGroupingControl.TableDescriptor.Columns.Contains("RasterName") Then Me.GridGroupingControl.TableDescriptor.Columns.Item("RasterName").HeaderText = "Raster Name"
         If Me.GridGroupingControl.TableDescriptor.Columns.Contains("Family") Then Me.GridGroupingControl.TableDescriptor.Columns.Item("Family").HeaderText = "Familie"
         If Me.GridGroupingControl.TableDescriptor.Columns.Contains("SystemCode") Then Me.GridGroupingControl.TableDescriptor.Columns.Item("SystemCode").HeaderText = "System-Code"
         If Me.GridGroupingControl.TableDescriptor.Columns.Contains("RasterElement") Then Me.GridGroupingControl.TableDescriptor.Columns.Item("RasterElement").HeaderText = "Raster Code"
         If Me.GridGroupingControl.TableDescriptor.Columns.Contains("RasterWert") Then Me.GridGroupingControl.TableDescriptor.Columns.Item("RasterWert").HeaderText = "Rasterwert"

         ' Adds every source column to VisibleColumns in table order. A caption starting with
         ' "Anzahl_" (case ignored in the test) gets a header such as "Anzahl (Gesamt)" from
         ' "Anzahl_Gesamt".
         For Each mCol As DataColumn In mDataTable.Columns
            If Me.GridGroupingControl.TableDescriptor.Columns.Contains(mCol.ColumnName) Then Me.GridGroupingControl.TableDescriptor.VisibleColumns.Add(mCol.ColumnName)
            If mCol.Caption.ToLower.StartsWith("Anzahl_".ToLower) Then
               Me.GridGroupingControl.TableDescriptor.Columns.Item(mCol.Caption).HeaderText = mCol.Caption.Trim.Replace("Anzahl_", "Anzahl (") + ")"
            End If
         Next

         ' Clears any earlier sort, then sorts by German species name, then raster code, then
         ' raster value.
         Me.GridGroupingControl.TableDescriptor.SortedColumns.Clear()
         Me.GridGroupingControl.TableDescriptor.SortedColumns.Add("Art_Deutsch", ListSortDirection.Ascending)
         Me.GridGroupingControl.TableDescriptor.SortedColumns.Add("RasterElement", ListSortDirection.Ascending)
         Me.GridGroupingControl.TableDescriptor.SortedColumns.Add("RasterWert", ListSortDirection.Ascending)

         ' Same closing sequence as the wolf analysis: end the update, repaint, select the first
         ' row if there is one, and refresh.
         Me.GridGroupingControl.EndUpdate(True)
         Me.GridGroupingControl.Invalidate()
         If Me.GridGroupingControl.TableModel.RowCount > 0 Then Me.GridGroupingControl.SelectRow(0)
         Me.GridGroupingControl.Refresh()

         Return True
      End If
   End Function

#End Region

#End Region

End Class
