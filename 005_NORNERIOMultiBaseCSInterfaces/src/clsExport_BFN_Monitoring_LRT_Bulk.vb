' Exports habitat-type monitoring data in bulk, writing one XML file per combination of habitat
' type, period end year, federal state and biogeographic region. StartExport queries the rating
' rows and groups place GUIDs by that key into _ExportData, then resets the counters and may open
' a progress window. DoExport makes two passes over the groups with one reused single-group
' exporter: a check pass that collects errors, then a pass that writes the files. Call StartExport
' first and DoExport only if it returned True. The progress window's cancel handler sets
' _WorkState, and both DoExport loops poll that value.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports NORNERIO.Standard.Components.Forms

Public Class clsExport_BFN_Monitoring_LRT_Bulk

#Region " Local constants"

    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."

#End Region

#Region " Private structures"

    ''' <summary>
    ''' One export group: the key parts plus every place GUID that falls into it.
    ''' </summary>
    Private Structure udtExportData
        Public Bundesland As Enums.eBundeslaender
        Public BioGeoReg As clsEnums.eBioGeogrRegion
        Public ID_LRT As Integer
        Public Jahr As Integer
        Public GUIDs_Ort As List(Of String)
    End Structure

#End Region

#Region " Private variables"

    Private _App As clsApplication = Nothing
    Private _Properties As clsExport_XML_BFN_Monitoring_LRT_Bulk_Properties = Nothing
    Private _Export_BFN_Monitoring_LRT As clsExport_BFN_Monitoring_LRT = Nothing

    ''' <summary>
    ''' Maps the text key "LRT-Jahr-Bundesland-BioGeoReg" to its group; only StartExport builds it.
    ''' </summary>
    Private _ExportData As Dictionary(Of String, udtExportData)

    Private _HasErrors As Boolean = False
    ''' <summary>
    ''' Goes NoWork to InProgress in DoExport, to CancelQuestioned in the cancel handler, and back
    ''' to NoWork when a run ends or is cancelled.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    ''' <summary>
    ''' Counts groups, not places or rows.
    ''' </summary>
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0

#End Region

#Region " Events"

    Public Event WorkDone()
    Public Event WorkCanceled()

#End Region

#Region " Private events"

    Private WithEvents _Progress As frmProgress

#End Region

#Region " Private properties"

    Private Property GUIDs_Ort_Errors As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Filled by DoExport's check pass with the errors from all groups of the last run.
    ''' </summary>
    Public ReadOnly Property FFHExportErrors As List(Of clsFunctions.udtCheckFFHItems) = New List(Of clsFunctions.udtCheckFFHItems)

#End Region

#Region " Public properties"

    ''' <summary>
    ''' Read only in StartExport, so it must be set before that call.
    ''' </summary>
    Public Property ShowProgress As Boolean = True

    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property Properties As clsExport_XML_BFN_Monitoring_LRT_Bulk_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal value As clsExport_XML_BFN_Monitoring_LRT_Bulk_Properties)
            _Properties = value
        End Set
    End Property

    ''' <summary>
    ''' The setter is public, so a caller can also cancel a running DoExport by setting
    ''' CancelQuestioned.
    ''' </summary>
    Public Property WorkState As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal value As clsEnums.eExportState)
            _WorkState = value
        End Set
    End Property

    Public ReadOnly Property HasErrors As Boolean
        Get
            Return _HasErrors
        End Get
    End Property

    Public ReadOnly Property NumToWork As Integer
        Get
            Return _NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

#End Region

#Region " Constructor/Dispose"

    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()
        _App = Application

    End Sub

#End Region

#Region " Public functions"

    ''' <summary>
    ''' Returns False if a run is active or nothing matches; returns True with the groups built and
    ''' the taskbar set to Normal. _WorkState stays NoWork until DoExport runs.
    ''' </summary>
    Public Function StartExport() As Boolean
        Dim SQL As New StringBuilder
        Dim Dataset As DataSet
        Dim Exportdata As udtExportData
        Dim tmpBioGeoReg As clsEnums.eBioGeogrRegion = 0
        Dim tmpBundesland As Enums.eBundeslaender = 0
        Dim tmpKey As String = ""
        Dim tmpIDOrtBFN As String = ""
        Dim tmp_ID_LRT As Integer = 0
        Dim tmpJahr As Integer = 0
        Dim tmpGUID_Ort As String = ""
        Dim tmp_xWGS84 As Double = 0
        Dim tmp_yWGS84 As Double = 0

        If _WorkState <> clsEnums.eExportState.NoWork Then Return False
        ' The taskbar shows indeterminate progress while the query runs.
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Indeterminate, _App.System.MainWindow.Handle)

        SQL.Append("SELECT DISTINCT ID_LRT AS ID_LRT, tblFFHLRTBewertung.GUID_Ort AS GUID_Ort, tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Jahr AS Jahr, ")
        SQL.Append("tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84 ")
        SQL.Append("FROM tblFFHLRTBewertung ")
        SQL.Append("INNER JOIN tblGeometrie ON tblFFHLRTBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
        SQL.Append("WHERE ")
        ' The left join plus the NOT NULL test keeps only places that have an Ortstyp 12 row.
        SQL.Append("tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND ")
        ' This tests a column of the left-joined details row, so with the option on, places
        ' without an Zusatzinfo 42 row drop out.
        If Properties.OnlyBundesmonitoring Then SQL.Append("tblGeometrieDetails.ID_Referenz=1 AND ")
        SQL.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Properties.Jahr) & "=1 AND ")
        ' The opening parenthesis keeps the OR inside; without it, AND would bind tighter and the
        ' Zusatzinfo 87 alternative would bypass the period flag and the other filters. The
        ' matching ")" is appended before ORDER BY.
        SQL.Append("(Jahr BETWEEN " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Properties.Jahr) & " AND " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Properties.Jahr) & " OR ")
        ' Wert is cast before the '1' comparison on SQL Server and Oracle and compared as is on
        ' other systems.
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eSQLServer
                SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR(MAX))='1')")
            Case Enums.eDBMS.eOracle
                SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR)='1')")
            Case Else
                SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND Wert='1')")
        End Select
        SQL.Append(") ORDER BY ID_LRT, ID_Ort_FFH_BfN, Jahr")

        Dataset = _App.Database.GetDataset(SQL.ToString)

        _ExportData = New Dictionary(Of String, udtExportData)

        For Each Datarow As DataRow In Dataset.Tables(0).Rows
            ' DataRow name lookup ignores case here, so this matches the alias ID_Ort_FFH_BfN.
            tmpIDOrtBFN = CStr(NZ(Datarow("ID_Ort_FFH_BFN"), ""))

            ' The raw code is normalised before the region and state are derived from it.
            tmpIDOrtBFN = _App.NetObjects.Functions.GetFFHIDOrtBfN(tmpIDOrtBFN)

            tmp_ID_LRT = CInt(NZ(Datarow("ID_LRT"), 0))
            tmpGUID_Ort = FormatGUID_Std(NZ(Datarow("GUID_Ort"), "").ToString)
            tmp_xWGS84 = CDbl(NZ(Datarow("xWGS84"), 0))
            tmp_yWGS84 = CDbl(NZ(Datarow("yWGS84"), 0))

            ' The same for every row: the end year of the period containing Properties.Jahr, not
            ' the row's own Jahr. Rows of one place from different years therefore land in the
            ' same group.
            tmpJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Properties.Jahr)

            ' ohne BioGeoRegion oder Bundesland kein Export
            tmpBioGeoReg = _App.NetObjects.Functions.GetFFHBioReg(tmpIDOrtBFN)
            tmpBundesland = _App.NetObjects.Functions.GetBundeslandFromFFHCode(tmpIDOrtBFN)
            ' The coordinate fallbacks run only when the code gave 0 and at least one coordinate
            ' is non-zero. x is passed as longitude and y as latitude.
            If tmpBioGeoReg = 0 And (tmp_xWGS84 <> 0 Or tmp_yWGS84 <> 0) Then tmpBioGeoReg = _App.NetObjects.Functions.GetFFHBioReg(tmp_xWGS84, tmp_yWGS84)
            If tmpBundesland = 0 And (tmp_xWGS84 <> 0 Or tmp_yWGS84 <> 0) Then tmpBundesland = _App.NetObjects.Bundesland.BundeslandFromPoint(New NetTopologySuite.Geometries.Coordinate(tmp_xWGS84, tmp_yWGS84), "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")
            If tmpBioGeoReg = 0 Or tmpBundesland = 0 Then Continue For

            'Dictionary befüllen
            tmpKey = tmp_ID_LRT & "-" & tmpJahr & "-" & CInt(tmpBundesland) & "-" & CInt(tmpBioGeoReg)

            ' Example: LRT 5, end year J, state value 3 and region value 2 give the key "5-J-3-2";
            ' later rows with the same key reuse that entry.
            If Not _ExportData.ContainsKey(tmpKey) Then
                Exportdata = New udtExportData
                With Exportdata
                    .BioGeoReg = tmpBioGeoReg
                    .Bundesland = tmpBundesland
                    .ID_LRT = tmp_ID_LRT
                    .Jahr = tmpJahr
                    .GUIDs_Ort = New List(Of String)
                End With
                _ExportData.Add(tmpKey, Exportdata)
            End If
            ' The indexer returns a copy of the structure, but GUIDs_Ort is a shared List
            ' reference, so the add lands in the stored group. Nothing checks for duplicates, so
            ' one GUID can appear more than once.
            _ExportData(tmpKey).GUIDs_Ort.Add(tmpGUID_Ort)
        Next

        ' Counters are reset on every StartExport, so NumWorkDone from an earlier run is lost.
        _NumToWork = _ExportData.Count
        _NumWorkDone = 0
        _HasErrors = False

        ' On an empty result, the message is suppressed in test runs, the taskbar is cleared and
        ' _Progress is not created.
        If _NumToWork = 0 Then
            If _App.TestLauf Then
            Else
                MessageBox.Show(cMsgNoDataForExport, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            Return False
        End If

        ' Assigning the WithEvents field hooks up the CancelClicked and Progress handlers below.
        If _ShowProgress Then
            _Progress = New frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = NumToWork
                .Value = 0
                .Increment = 1
                .InfoText = "BFN-Monitoring Daten werden geprüft... Bitte warten..."
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
            ' Lets the window paint before control returns to the caller.
            System.Windows.Forms.Application.DoEvents()
        End If

        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
        Return True

    End Function

    ''' <summary>
    ''' Returns False only when cancelled through the progress window. It returns True both after
    ''' writing files and after the user stops at the error form, so callers should use the events
    ''' to tell these apart.
    ''' </summary>
    Public Function DoExport() As Boolean
        Dim Export_Prop As clsExport_XML_BFN_Monitoring_LRT_Properties
        Dim tmpFFHExportErrors As New List(Of clsFunctions.udtCheckFFHItems)
        Dim tmp_FullFilePath As New StringBuilder
        Dim DoExportFiles As Boolean = True
        Dim tmpFFHGUIDOrt As String = ""

        _WorkState = clsEnums.eExportState.InProgress
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
        ' One child exporter serves every group in both passes; its Places and Properties are
        ' overwritten for each group.
        If _Export_BFN_Monitoring_LRT Is Nothing Then _Export_BFN_Monitoring_LRT = New clsExport_BFN_Monitoring_LRT(_App)

        If _Progress IsNot Nothing Then
            _Progress.MinValue = 0
            _Progress.MaxValue = _ExportData.Count
            _Progress.Value = 0
            _Progress.Refresh()
            System.Windows.Forms.Application.DoEvents()
        End If

        'Pre-Check aller Datensätze
        For Each kvp As KeyValuePair(Of String, udtExportData) In _ExportData
            ' Cleared per group so places from the previous group are not carried over.
            _Export_BFN_Monitoring_LRT.Places.Clear()
            For Each tmpGUID_Ort As String In kvp.Value.GUIDs_Ort
                _Export_BFN_Monitoring_LRT.Places.Add(tmpGUID_Ort)
            Next

            Export_Prop = New clsExport_XML_BFN_Monitoring_LRT_Properties
            With Export_Prop
                .BioReg = kvp.Value.BioGeoReg
                .Bundesland = kvp.Value.Bundesland
                .ID_LRT = kvp.Value.ID_LRT
                .Jahr = kvp.Value.Jahr
                .GUID_Ort = ""
                .Personenkennzeichen = Properties.Personenkennzeichen
                .IsTestExport = False
            End With
            _Export_BFN_Monitoring_LRT.Properties = Export_Prop

            _Export_BFN_Monitoring_LRT.CheckExportData()
            tmpFFHExportErrors.AddRange(_Export_BFN_Monitoring_LRT.FFHExportErrors)

            ' Cancel is checked only after a group's check finishes, so a click during
            ' CheckExportData takes effect one group later.
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return False
            End If

            ' With Increment 1 from StartExport, the bar advances one step per group.
            If _Progress IsNot Nothing Then _Progress.PerformStep()
            System.Windows.Forms.Application.DoEvents()
        Next

        'Wenn Fehler in Fehlerdialog anzeigen und nachfragen ob weitergemacht werden soll
        FFHExportErrors.Clear()
        ' The errors from all groups are handed back to the child so a single form shows them
        ' together. If the form returns False, no file is written and the else branch raises
        ' WorkCanceled.
        If tmpFFHExportErrors.Count > 0 Then
            FFHExportErrors.AddRange(tmpFFHExportErrors)
            _HasErrors = True
            _Export_BFN_Monitoring_LRT.FFHExportErrors = tmpFFHExportErrors
            If Not _Export_BFN_Monitoring_LRT.ShowFFHExportErrorsForm(True) Then DoExportFiles = False
        End If


        'Export der einzelnen Dateien
        If DoExportFiles Then
            ' The bar is reset so the write pass starts again from zero.
            If _Progress IsNot Nothing Then
                _Progress.InfoText = "BFN-Monitoring Daten werden exportiert... Bitte warten..."
                _Progress.MinValue = 0
                _Progress.MaxValue = NumToWork
                _Progress.Value = 0
                _Progress.Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            For Each kvp As KeyValuePair(Of String, udtExportData) In _ExportData
                ' Checked before each group, so a cancel stops between files; files already
                ' written stay on disk.
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Return False
                End If

                ' Also counts groups that are then skipped because an old file could not be
                ' deleted.
                _NumWorkDone += 1

                If _Progress IsNot Nothing Then _Progress.PerformStep()
                System.Windows.Forms.Application.DoEvents()

                ' Example: folder "C:\out" becomes "C:\out\" + today's date as yyyy-MM-dd + "_" +
                ' LRT code + "_" + "KON_" + state code + "_" + Properties.Jahr + ".xml".
                ' Properties.Jahr is the chosen year, not the group's period end year.
                tmp_FullFilePath.Clear()
                tmp_FullFilePath.Append(Properties.FolderPath)
                If Not tmp_FullFilePath.ToString.EndsWith("\") Then tmp_FullFilePath.Append("\")
                tmp_FullFilePath.Append(Now.ToString("yyyy-MM-dd") & "_")
                tmp_FullFilePath.Append(_App.NetObjects.Functions.GetFFHBFNLRTCode(_App, kvp.Value.ID_LRT) & "_")
                ' Regions other than these three add no tag and no underscore.
                Select Case kvp.Value.BioGeoReg
                    Case clsEnums.eBioGeogrRegion.Alpin
                        tmp_FullFilePath.Append("ALP_")
                    Case clsEnums.eBioGeogrRegion.Atlantisch
                        tmp_FullFilePath.Append("ATL_")
                    Case clsEnums.eBioGeogrRegion.Kontinental
                        tmp_FullFilePath.Append("KON_")
                End Select
                tmp_FullFilePath.Append(_App.NetObjects.Functions.GetFFHBundeslandCode(kvp.Value.Bundesland) & "_")
                tmp_FullFilePath.Append(Properties.Jahr)
                tmp_FullFilePath.Append(".xml")

                ' A failed delete sets HasErrors. The next check then skips this group, so no file
                ' is written.
                If IO.File.Exists(tmp_FullFilePath.ToString) Then
                    Try
                        IO.File.Delete(tmp_FullFilePath.ToString)
                    Catch err As Exception
                        _HasErrors = True
                    End Try
                End If

                If IO.File.Exists(tmp_FullFilePath.ToString) Then
                    Continue For
                End If

                ' Set before StartExport so the child writes to this group's file.
                _Export_BFN_Monitoring_LRT.FileName = tmp_FullFilePath.ToString

                _Export_BFN_Monitoring_LRT.Places.Clear()
                For Each tmpGUID_Ort_Ok As String In kvp.Value.GUIDs_Ort
                    _Export_BFN_Monitoring_LRT.Places.Add(tmpGUID_Ort_Ok)
                Next

                Export_Prop = New clsExport_XML_BFN_Monitoring_LRT_Properties
                With Export_Prop
                    .BioReg = kvp.Value.BioGeoReg
                    .Bundesland = kvp.Value.Bundesland
                    .ID_LRT = kvp.Value.ID_LRT
                    .Jahr = kvp.Value.Jahr
                    .GUID_Ort = ""
                    .Personenkennzeichen = Properties.Personenkennzeichen
                    .IsTestExport = False
                End With
                _Export_BFN_Monitoring_LRT.Properties = Export_Prop

                ' The child's return values are not read, so its failures do not change HasErrors
                ' or the counters.
                If _Export_BFN_Monitoring_LRT.StartExport Then _Export_BFN_Monitoring_LRT.DoExport(False)
            Next

            ' The field is cleared so the next StartExport creates a fresh window.
            If _Progress IsNot Nothing Then _Progress.CloseProgress()
            If _Progress IsNot Nothing Then _Progress.Dispose()
            _Progress = Nothing

            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
        Else
            If _Progress IsNot Nothing Then _Progress.CloseProgress()
            If _Progress IsNot Nothing Then _Progress.Dispose()
            _Progress = Nothing
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkCanceled()
        End If

        ' Not reached on the cancel returns; the cancel handler has already cleared the taskbar
        ' there.
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)

        Return True

    End Function

#End Region

#Region " Private form events"

    ''' <summary>
    ''' Runs during DoExport's loops because they call DoEvents. The taskbar shows paused while the
    ''' question is open. Yes only sets the flag and closes the window; the loops do the actual
    ''' stop.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Paused, _App.System.MainWindow.Handle)
        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _WorkState = clsEnums.eExportState.CancelQuestioned
            _Progress.CloseProgress()
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            System.Windows.Forms.Application.DoEvents()
        Else
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
        End If
    End Sub

    ''' <summary>
    ''' The value is rounded to an integer percent of 100; for example 42.6 shows as 43.
    ''' </summary>
    Private Sub _Progress_Progress(ByVal value As Single) Handles _Progress.Progress
        TaskbarManager.Instance.SetProgressValue(CInt(value), 100)
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region

End Class
