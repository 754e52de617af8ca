' Exports FFH species monitoring data in bulk. StartExport queries the rated places in the
' reporting period of Properties.Jahr and groups them by species, period end year, federal state
' and biogeographic region into _ExportData, then opens the progress display. DoExport then makes
' two passes over these groups with one shared clsExport_BFN_Monitoring_Arten instance: the first
' checks every group and collects errors, the second writes one .xml file per group. DoExport
' reads _ExportData, which only StartExport fills, so it must follow a StartExport call that
' returned True. Cancelling from the progress form sets WorkState to CancelQuestioned, and both
' loops poll that state between groups; WorkDone or WorkCanceled signals the end.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsExport_BFN_Monitoring_Arten_Bulk
  Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

  ''' <summary>
  ''' Shown by StartExport when no group survives the filtering, unless the application is in a test
  ''' run.
  ''' </summary>
  Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."

  Private _App As clsApplication = Nothing
  Private _Properties As clsExport_XML_BFN_Monitoring_Art_Bulk_Properties = Nothing
  ''' <summary>
  ''' Created on the first DoExport and reused for every group of every run, so its Places and
  ''' Properties are overwritten per group.
  ''' </summary>
  Private _Export_BFN_Monitoring_Arten As clsExport_BFN_Monitoring_Arten = Nothing
  ''' <summary>
  ''' Key is "ID_Art-Jahr-Bundesland-BioGeoReg". It is rebuilt by each StartExport and read by both
  ''' passes of DoExport, and it stays Nothing until StartExport has run.
  ''' </summary>
  Private _ExportData As Generic.Dictionary(Of String, udtExportData)

  ''' <summary>
  ''' Set when the check pass finds errors or an existing target file cannot be deleted; reset by
  ''' StartExport.
  ''' </summary>
  Private _HasErrors As Boolean = False

  ''' <summary>
  ''' StartExport only proceeds from NoWork, DoExport sets InProgress, and the cancel handler sets
  ''' CancelQuestioned, which the DoExport loops turn back into NoWork.
  ''' </summary>
  Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
  ''' <summary>
  ''' NumToWork is the number of groups, not of database rows; NumWorkDone counts groups reached in
  ''' the write pass, including those skipped.
  ''' </summary>
  Private _NumToWork As Integer = 0
  Private _NumWorkDone As Integer = 0

  Public Event WorkDone()
  Public Event WorkCanceled()

  ''' <summary>
  ''' WithEvents routes the form's CancelClicked and Progress events to the handlers below; the form
  ''' only exists when ShowProgress is True at StartExport.
  ''' </summary>
  Private WithEvents _Progress As Forms.frmProgress
  Private _ShowProgress As Boolean = True

  Private Property GUIDs_Ort_Errors As New Generic.List(Of String)
  ''' <summary>
  ''' Cleared by StartExport and filled by DoExport with the check errors of all groups together.
  ''' </summary>
  Public ReadOnly Property FFHExportErrors As New Generic.List(Of clsFunctions.udtCheckFFHItems)

  ''' <summary>
  ''' One export group. GUIDs_Ort is a reference-type list, so reading the group back from the
  ''' dictionary (which copies the structure) still adds to the stored list.
  ''' </summary>
  Private Structure udtExportData
    Dim Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
    Dim BioGeoReg As BaseClasses.clsEnums.eBioGeogrRegion
    Dim ID_Art As Integer
    Dim Jahr As Integer
    Dim GUIDs_Ort As Generic.List(Of String)
  End Structure


  '#################################################################################################################################################
  ' Eigenschaften
  '#################################################################################################################################################

  Public Property ShowProgress As Boolean
    Get
      Return _ShowProgress
    End Get
    Set(value As Boolean)
      _ShowProgress = value
    End Set
  End Property

  ''' <summary>
  ''' Anwendung
  ''' </summary>
  Public ReadOnly Property Application As clsApplication
    Get
      Return _App
    End Get
  End Property

  ''' <summary>
  ''' Eigenschaften
  ''' </summary>
  Public Property Properties As clsExport_XML_BFN_Monitoring_Art_Bulk_Properties
    Get
      Return _Properties
    End Get
    Set(value As clsExport_XML_BFN_Monitoring_Art_Bulk_Properties)
      _Properties = value
    End Set
  End Property


  ''' <summary>
  ''' Status
  ''' </summary>
  Public Property WorkState As clsEnums.eExportState
    Get
      Return _WorkState
    End Get
    Set(value As clsEnums.eExportState)
      _WorkState = value
    End Set
  End Property

  ''' <summary>
  ''' true: Exportfehler sind aufgetreten
  ''' </summary>
  Public ReadOnly Property HasErrors As Boolean
    Get
      Return _HasErrors
    End Get
  End Property


  ''' <summary>
  ''' Anzahl zu exportierender Datensätze
  ''' </summary>
  Public ReadOnly Property NumToWork As Integer
    Get
      Return _NumToWork
    End Get
  End Property

  ''' <summary>
  ''' Anzahl exportiere Datensätze
  ''' </summary>
  Public ReadOnly Property NumWorkDone As Integer
    Get
      Return _NumWorkDone
    End Get
  End Property

  '#################################################################################################################################################
  ' Konstruktor
  '#################################################################################################################################################
  Public Sub New(ByVal Application As clsApplication)
    ' Eigenschaften
    _App = Application
  End Sub 'New

  '#################################################################################################################################################
  ' Export
  '#################################################################################################################################################

  ''' <summary>
  ''' Export starten
  ''' </summary>
  Public Function StartExport() As Boolean
    Dim strSQL As New Text.StringBuilder
    Dim dst As DataSet
    Dim DR As DataRow

    ' Status prüfen
    If _WorkState <> clsEnums.eExportState.NoWork Then Return False

    ' The bar stays indeterminate while the query runs and the groups are built.
    With Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance
      .SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Indeterminate, _App.System.MainWindow.Handle)
    End With

    ' 1. Alle GUIDs_Ort und ID_Orte_FFH_BfN eines "Gebiets suchen, die 
    ' - FFH-Überwachungsdaten haben und
    ' - im Bundesmonitoring sind und
    ' - in dem zu exportierenden Datenzeitraum liegen

    strSQL.Append("SELECT DISTINCT ID_Art AS ID_Art, tblFFHBewertung.GUID_Ort AS GUID_Ort, tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Jahr AS Jahr, tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84 ")
    strSQL.Append("FROM tblFFHBewertung ")
    strSQL.Append("INNER JOIN tblGeometrie ON tblFFHBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
    ' The LEFT JOIN restricted to Ortstyp 12, together with "NOT tblGeometrieOrtstypen.GUID_Ort IS
    ' NULL" in the WHERE clause, keeps only places that have that place type.
    strSQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
    ' These details rows with ID_Zusatzinfo 42 are only filtered on when OnlyBundesmonitoring adds
    ' the ID_Referenz condition.
    strSQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
    strSQL.Append("WHERE ")
    strSQL.Append("tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND ")
    If Properties.OnlyBundesmonitoring Then strSQL.Append("tblGeometrieDetails.ID_Referenz=1 AND ")
    ' The period flag column named by GetFFHDataPeriodNumberFlagField must be 1.
    strSQL.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Properties.Jahr) & "=1 AND ")
    ' Opens a parenthesis so that "year inside the period OR place flagged via detail 87" is one
    ' condition ANDed with the filters above; the closing parenthesis is appended before ORDER BY.
    strSQL.Append("(Jahr BETWEEN " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Properties.Jahr) & " AND " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Properties.Jahr) & " OR ")

    ' Wert is cast per DBMS before comparing with '1': VARCHAR(MAX) on SQL Server, VARCHAR on
    ' PostgreSQL, and no cast for any other DBMS.
    Select Case _App.Database.DBMS
      Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
        strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR(MAX))='1')")
      Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
        strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR)='1')")
      Case Else
        strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND Wert='1')")
    End Select

    ' Closes the OR group opened for the year condition.
    strSQL.Append(") ORDER BY ID_Art, ID_Ort_FFH_BfN, Jahr")

    'Datensätze holen
    dst = _App.Database.GetDataset(strSQL.ToString)

    'Exportdaten vorbereiten
    _ExportData = New Generic.Dictionary(Of String, udtExportData)
    For Each DR In dst.Tables(0).Rows
      Dim ID_Ort_FFH_BfN As String = NZ(DR.Item("ID_Ort_FFH_BFN"), "")
      ID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(ID_Ort_FFH_BfN)

      Dim ID_Art As Integer = NZ(DR.Item("ID_Art"), 0)

      Dim strGUID_Ort As String = NZ(DR.Item("GUID_Ort"), "").ToString
      ' GUIDs are brought into one standard format before being stored as permitted places.
      strGUID_Ort = clsGlobalFunctions.FormatGUID_Std(strGUID_Ort)

      Dim xWGS84 As Double = NZ(DR.Item("xWGS84"), 0)
      Dim yWGS84 As Double = NZ(DR.Item("yWGS84"), 0)
      ' The row's own year is ignored and the period end year is used, so all years of one period
      ' fall into the same group; rows from two different years for the same species, state and
      ' region share one key.
      Dim Jahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Properties.Jahr)

      'Biogeografische Region und Bundesland des Ortes holen
      Dim BioGeoReg As BaseClasses.clsEnums.eBioGeogrRegion = _App.NetObjects.Functions.GetFFHBioReg(ID_Ort_FFH_BfN)
      Dim Bundesland As Standard.BaseClasses.Enums.eBundeslaender = _App.NetObjects.Functions.GetBundeslandFromFFHCode(ID_Ort_FFH_BfN)

      ' Falls back to the coordinates when the region cannot be derived from the BfN place ID and
      ' at least one coordinate is non-zero.
      If BioGeoReg = 0 And (xWGS84 <> 0 Or yWGS84 <> 0) Then
        BioGeoReg = _App.NetObjects.Functions.GetFFHBioReg(xWGS84, yWGS84)
      End If

      ' Same coordinate fallback for the federal state, reading the point as WGS84
      ' longitude/latitude.
      If Bundesland = 0 And (xWGS84 <> 0 Or yWGS84 <> 0) Then
        Bundesland = _App.NetObjects.Bundesland.BundeslandFromPoint(New NetTopologySuite.Geometries.Coordinate(xWGS84, yWGS84), "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")
      End If

      ' Rows whose region or state is still 0 are dropped without notice and never count toward
      ' NumToWork.
      If BioGeoReg = 0 Or Bundesland = 0 Then
        Continue For
      End If

      'Schlüssel für die Exportdaten bilden: ID_Art+Jahr+Bundesland+BioGeoReg
      Dim Key As String = ID_Art & "-" & Jahr & "-" & Bundesland & "-" & BioGeoReg

      If Not _ExportData.ContainsKey(Key) Then
        'Exportdaten anlegen, wenn nicht vorhanden
        Dim DataToExport As New udtExportData
        DataToExport.BioGeoReg = BioGeoReg
        DataToExport.Bundesland = Bundesland
        DataToExport.ID_Art = ID_Art
        DataToExport.Jahr = Jahr
        DataToExport.GUIDs_Ort = New Generic.List(Of String)
        _ExportData.Add(Key, DataToExport)
      End If
      'GUIDs_Ort matched zum Schlüssel hinzufügen
      _ExportData(Key).GUIDs_Ort.Add(strGUID_Ort)
    Next DR

    ' Counters and errors are reset here, so each run starts from a clean state.
    _NumToWork = _ExportData.Count
    _NumWorkDone = 0
    _HasErrors = False
    FFHExportErrors.Clear()

    ' With no groups, the run ends here and WorkState stays NoWork, so StartExport can be called
    ' again.
    If NumToWork = 0 Then
      If Not _App.TestLauf Then MessageBox.Show(cMsgNoDataForExport, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      With Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance
        .SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
      End With
      Return False
    End If

    ' The form allows cancelling, and DoEvents lets it paint before the caller starts DoExport.
    If _ShowProgress Then
      _Progress = New Forms.frmProgress(False)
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
      System.Windows.Forms.Application.DoEvents()
    End If

    With Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance
      .SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
    End With

    ' True means DoExport may now be called; WorkState is still NoWork until then.
    Return True
  End Function

  ''' <summary>
  ''' Export durchführen
  ''' </summary>
  Public Function DoExport() As Boolean
    ' This local shadows the class property, which is why the bulk settings are read through
    ' Me.Properties.
    Dim Properties As clsExport_XML_BFN_Monitoring_Art_Properties
    Dim DataToExport As KeyValuePair(Of String, udtExportData)
    Dim FileName As New Text.StringBuilder

    Dim allErrors As New Generic.List(Of clsFunctions.udtCheckFFHItems)

    ' Becomes False when the error form is declined, which skips the whole write pass.
    Dim PrintExportProtocol As Boolean = True

    ' Status setzen
    _WorkState = clsEnums.eExportState.InProgress

    With Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance
      .SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
    End With

    If _Export_BFN_Monitoring_Arten Is Nothing Then _Export_BFN_Monitoring_Arten = New clsExport_BFN_Monitoring_Arten(_App)

    If _Progress IsNot Nothing Then
      _Progress.MinValue = 0
      _Progress.MaxValue = _ExportData.Count
      _Progress.Value = 0
      _Progress.Refresh()
      System.Windows.Forms.Application.DoEvents()
    End If

    '1. Prüfung der Daten
    For Each DataToExport In _ExportData
      With _Export_BFN_Monitoring_Arten
        'zugelassene Orte
        .Places.Clear()
        For Each GUID_Ort As String In DataToExport.Value.GUIDs_Ort
          .Places.Add(GUID_Ort)
        Next GUID_Ort

        ' Eigenschaften
        Properties = New clsExport_XML_BFN_Monitoring_Art_Properties
        With Properties
          .BioReg = DataToExport.Value.BioGeoReg
          .Bundesland = DataToExport.Value.Bundesland
          .ID_Art = DataToExport.Value.ID_Art
          .Jahr = DataToExport.Value.Jahr
          .GUID_Ort = ""
          .Personenkennzeichen = Me.Properties.Personenkennzeichen
          .IsTestExport = False
        End With

        .Properties = Properties

        ' Daten prüfen
        .CheckExportData()

        ' Errors of all groups are gathered so they can be shown together after the loop.
        allErrors.AddRange(.FFHExportErrors)

        ' The cancel handler runs during DoEvents, so the state is checked after each group's
        ' check; cancelling here returns False before any file is written.
        If _WorkState = clsEnums.eExportState.CancelQuestioned Then
          _WorkState = clsEnums.eExportState.NoWork
          If _Progress IsNot Nothing Then _Progress.Dispose()
          _Progress = Nothing
          Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
          RaiseEvent WorkCanceled()
          Return False
        End If
      End With ' _Export_BFN_Monitoring_Arten

      If _Progress IsNot Nothing Then
        _Progress.PerformStep()
        System.Windows.Forms.Application.DoEvents()
      End If
    Next DataToExport ' For Each kvp In _ExportData

    'Exportprotokoll neu generieren
    If allErrors.Count > 0 Then
      ' The combined errors are handed to the single-export object so its error form shows all
      ' groups at once.
      _Export_BFN_Monitoring_Arten.FFHExportErrors = allErrors
      _HasErrors = True
      FFHExportErrors.AddRange(allErrors)
      'gefundene Fehler ausgeben
      If _Export_BFN_Monitoring_Arten.ShowFFHExportErrorsForm(True) = False Then
        PrintExportProtocol = False
      End If
    End If

    '2. Export der Daten
    If PrintExportProtocol Then
      If _Progress IsNot Nothing Then
        _Progress.InfoText = "BFN-Monitoring Daten werden exportiert... Bitte warten..."
        _Progress.MinValue = 0
        _Progress.MaxValue = NumToWork
        _Progress.Value = 0
        _Progress.Refresh()
        System.Windows.Forms.Application.DoEvents()
      End If

      For Each DataToExport In _ExportData
        ' Checked before each file, so files written before a cancel remain on disk.
        If _WorkState = clsEnums.eExportState.CancelQuestioned Then
          _WorkState = clsEnums.eExportState.NoWork
          If _Progress IsNot Nothing Then _Progress.Dispose()
          _Progress = Nothing
          Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
          RaiseEvent WorkCanceled()
          Return False
        End If

        ' Fortschritt
        _NumWorkDone += 1
        If _Progress IsNot Nothing Then
          _Progress.PerformStep()
          System.Windows.Forms.Application.DoEvents()
        End If

        'Dateiname bilden
        FileName.Clear()
        ' The name is folder + "\" + today as yyyy-MM-dd + "_" + species code + "_" + region code
        ' + "_" + state code + "_" + Jahr + ".xml", e.g.
        ' "<folder>\<today>_<art>_KON_<land>_2018.xml".
        FileName.Append(Me.Properties.FolderPath)
        If Not FileName.ToString.EndsWith("\") Then FileName.Append("\")
        FileName.Append(Now.ToString("yyyy-MM-dd") & "_")
        FileName.Append(_App.NetObjects.Functions.GetFFHBFNArtCode(_App, DataToExport.Value.ID_Art) & "_")
        ' A region other than the three listed adds no region segment to the name.
        Select Case DataToExport.Value.BioGeoReg
          Case BaseClasses.clsEnums.eBioGeogrRegion.Alpin
            FileName.Append("ALP_")
          Case BaseClasses.clsEnums.eBioGeogrRegion.Atlantisch
            FileName.Append("ATL_")
          Case BaseClasses.clsEnums.eBioGeogrRegion.Kontinental
            FileName.Append("KON_")
        End Select
        FileName.Append(_App.NetObjects.Functions.GetFFHBundeslandCode(DataToExport.Value.Bundesland) & "_")
        FileName.Append(DataToExport.Value.Jahr)
        FileName.Append(".xml")

        'evtl. alle Dateien löschen, die die Daten eines
        'evtl. gelöschten Ortes enthalten (Behebung eines Bugs)
        If System.IO.File.Exists(FileName.ToString) Then
          ' An existing file is deleted so it is re-exported. If the delete fails, _HasErrors is
          ' set and the following Exists check skips this group.
          Try
            System.IO.File.Delete(FileName.ToString)
          Catch ex As Exception
            _HasErrors = True
          End Try
        End If

        'prüfen, ob Datei bereits existiert
        If System.IO.File.Exists(FileName.ToString) Then
          'wenn ja: überspringen
          Continue For
        Else
          'sonst: exportieren
          With _Export_BFN_Monitoring_Arten
            'Dateinamen zuweisen
            .FileName = FileName.ToString
            'zugelassene Orte
            .Places.Clear()
            ' Same place list and properties as in the check pass, so the file contains what was
            ' checked.
            For Each GUID_Ort As String In DataToExport.Value.GUIDs_Ort
              .Places.Add(GUID_Ort)
            Next GUID_Ort

            ' Eigenschaften
            Properties = New clsExport_XML_BFN_Monitoring_Art_Properties
            With Properties
              .BioReg = DataToExport.Value.BioGeoReg
              .Bundesland = DataToExport.Value.Bundesland
              .ID_Art = DataToExport.Value.ID_Art
              .Jahr = DataToExport.Value.Jahr
              .GUID_Ort = ""
              .Personenkennzeichen = Me.Properties.Personenkennzeichen
              .IsTestExport = False
            End With

            .Properties = Properties

            ' Export starten
            If .StartExport() Then
              ' Export durchführen
              .DoExport(False)
            End If
          End With
        End If
      Next

      ' The form is disposed here, including when the cancel handler has already closed it.
      If _Progress IsNot Nothing Then
        _Progress.CloseProgress()
        _Progress.Dispose()
      End If
      _Progress = Nothing

      ' Status setzen
      _WorkState = clsEnums.eExportState.NoWork

      ' WorkDone is raised only when the write pass completes.
      RaiseEvent WorkDone()
    Else
      'Exportprotokoll nicht drucken
      If _Progress IsNot Nothing Then
        _Progress.CloseProgress()
        _Progress.Dispose()
      End If
      _Progress = Nothing

      ' Status setzen
      _WorkState = clsEnums.eExportState.NoWork

      ' Reached when the error form was declined: no file is written and WorkCanceled is raised.
      RaiseEvent WorkCanceled()
    End If

    ' The taskbar is reset on both non-cancel paths; the cancel paths reset it before returning.
    With Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance
      .SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
    End With

    Return True
  End Function 'DoExport

  ''' <summary>
  ''' Fortschrittsformular - Abbrechen geklickt
  ''' </summary>
  Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
    'Taskleiste - Fortschritt
    With Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance
      ' The bar is shown as paused while the confirmation dialog is open.
      .SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Paused, _App.System.MainWindow.Handle)
    End With

    If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
      ' Only the flag is set here; the DoExport loop sees it at its next check and disposes the
      ' form.
      _WorkState = clsEnums.eExportState.CancelQuestioned

      _Progress.CloseProgress()

      'Taskleiste zurücksetzen
      With Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance
        .SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
      End With

      System.Windows.Forms.Application.DoEvents()

      ' === Abbruch
    Else
      'Taskleiste - Fortschritt
      With Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance
        ' When the user declines, the bar returns to normal and the export continues.
        .SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
      End With
    End If

  End Sub 'Progress_CancelClicked

  ''' <summary>
  ''' The progress value is forwarded to the taskbar as a value out of 100, and DoEvents keeps the
  ''' UI responsive.
  ''' </summary>
  Private Sub _Progress_Progress(value As Single) Handles _Progress.Progress
    With Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance
      .SetProgressValue(CInt(value), 100)
    End With

    System.Windows.Forms.Application.DoEvents()
  End Sub

End Class
