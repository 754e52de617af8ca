' Exports FFH data as one PDF file per location. StartExport builds a query from
' Properties.ExportType (Arten or LRT) and Properties.ExportPDFType (Erfassungsbogen or
' Zusammenfassung), filters the rows by GUID, Properties.Bundesland and duplicates into _Orte, and
' opens the progress window. DoExport then walks _Orte, builds a file name for each location, has
' the matching generator class render the PDF, and saves it to Properties.FolderPath. Properties
' must be set first, and DoExport only makes sense after StartExport returned True. _WorkState is
' shared with the cancel handler, and the outcome is reported through WorkDone or WorkCanceled
' plus HasErrors.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Text
Imports System.Windows.Forms
Imports Microsoft.WindowsAPICodePack.Taskbar

Public Class clsExport_FFH_PDF

#Region "Declarations"

  Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
  Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."

  ''' <summary>
  ''' Values for one location, copied from one query row. Only one of ID_Art and ID_LRT is
  ''' meaningful, because each query selects a literal 0 for the other.
  ''' </summary>
  Private Structure udtOrtData

    Public Ortsbezeichnung As String
    Public Nummer As String
    Public Synonyme As String
    Public ID_Ort_FFH_BFN As String
    Public ID_Art As Integer
    Public ID_LRT As Integer

  End Structure

  Public Event WorkDone()
  Public Event WorkCanceled()

  ''' <summary>
  ''' Declared WithEvents so the CancelClicked and Progress handlers below are bound. It stays
  ''' Nothing when ShowProgress is False and is reset to Nothing by StopExport, so every use checks
  ''' for Nothing first.
  ''' </summary>
  Dim WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress
  Private _App As clsApplication = Nothing
  Private _Properties As clsExport_FFH_PDF_Properties = Nothing

  ''' <summary>
  ''' Keyed by the GUID after FormatGUID_Std. Two spellings of the same GUID therefore collapse to
  ''' one entry, and the first row read for a location wins.
  ''' </summary>
  Dim _Orte As New Dictionary(Of String, udtOrtData)

  ''' <summary>
  ''' Set to True in DoExport when a generator returns no document. No code in this class sets it
  ''' back to False.
  ''' </summary>
  Dim _HasErrors As Boolean = False
  Dim _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

  ''' <summary>
  ''' Progress counters. _NumWorkDone is also incremented for a location whose type combination
  ''' matched no generator case.
  ''' </summary>
  Dim _NumToWork As Integer = 0
  Dim _NumWorkDone As Integer = 0

  ''' <summary>
  ''' Read only in StartExport, so it must be set before that call to have any effect.
  ''' </summary>
  Dim _ShowProgress As Boolean = True


#End Region

#Region "Properties"

  Public Property ShowProgress As Boolean
    Get
      Return _ShowProgress
    End Get
    Set(ByVal value As Boolean)
      _ShowProgress = value
    End Set
  End Property

  Public ReadOnly Property Application As clsApplication
    Get
      Return _App
    End Get
  End Property

  Public Property Properties As clsExport_FFH_PDF_Properties
    Get
      Return _Properties
    End Get
    Set(ByVal value As clsExport_FFH_PDF_Properties)
      _Properties = value
    End Set
  End Property

  ''' <summary>
  ''' Also written by the cancel handler. Any value other than NoWork makes StartExport refuse.
  ''' CancelQuestioned makes DoExport stop before the next location.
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

#Region "Constructor"

  ''' <summary>
  ''' Only stores the application. Properties is dereferenced without a check in StartExport and
  ''' DoExport, so it must be assigned before either is called.
  ''' </summary>
  Public Sub New(Application As clsApplication)
    _App = Application
  End Sub

#End Region

#Region "Startup"

  ''' <summary>
  ''' Prepares a run without writing files. Returns False, after showing a message where applicable,
  ''' when a run is active, the folder is missing, or no usable rows remain. On True, _Orte, the
  ''' counters and the optional progress window are ready for DoExport.
  ''' </summary>
  Public Function StartExport() As Boolean

    Dim sbSQL As New StringBuilder
    Dim dt As DataTable
    Dim udtOrtData As udtOrtData

    ' Guards against starting while a run is in progress or a cancel is pending.
    If _WorkState <> clsEnums.eExportState.NoWork Then Return False

    ' Cleared so that locations from a previous run are not exported again.
    _Orte.Clear()

    If Not IO.Directory.Exists(Properties.FolderPath) Then
      MessageBox.Show("Das Ausgabeverzeichnis ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return False
    End If

    ' File paths are later built as FolderPath & name with no separator, so a trailing backslash
    ' is ensured. For example, "C:\Out " becomes "C:\Out\".
    If Not Properties.FolderPath.Trim.EndsWith("\") Then
      Properties.FolderPath = Properties.FolderPath.Trim & "\"
    End If

    ' Four query variants. Erfassungsbogen reads tblGeometrie and filters by a period flag column.
    ' Zusammenfassung joins the assessment table and filters its Jahr by a list of years. An ID
    ' above zero selects that single code, otherwise any positive code. If no case matches, sbSQL
    ' stays empty.
    Select Case Properties.ExportType

      Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportType.Arten

        Select Case Properties.ExportPDFType

          Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportPDFType.Erfassungsbogen
            sbSQL.Append("SELECT DISTINCT(tblGeometrie.GUID_Ort) AS GUID_Ort, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Nummer AS Nummer, Synonyme AS Synonyme, 0 AS ID_LRT, ID_Art_FFH_BfN AS ID_Art ")
            sbSQL.Append("FROM tblGeometrie ")
            sbSQL.Append("WHERE ")
            If Properties.ID_Art > 0 Then
              sbSQL.Append("tblGeometrie.ID_Art_FFH_BfN=" & Properties.ID_Art & " ")
            Else
              sbSQL.Append("tblGeometrie.ID_Art_FFH_BfN > 0 ")
            End If
            ' The column name is built from the period number. If GetFFHDataPeriodNumber returned
            ' 3, the filter would read Flag_FFHZeitraum_3=1.
            sbSQL.Append("AND tblGeometrie.Flag_FFHZeitraum_" & Application.NetObjects.Functions.GetFFHDataPeriodNumber(Properties.Jahr) & "=1 ")
            ' The mode limits locations to those whose GUID_Ort has one of the listed ID_Ortstyp
            ' values in tblGeometrieOrtstypen. Any other mode adds no restriction.
            Select Case Properties.ExportModus
              Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHManagement
                sbSQL.Append("AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (44)) ")
              Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
                sbSQL.Append("AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12,13,14)) ")
            End Select

          Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportPDFType.Zusammenfassung
            sbSQL.Append("SELECT DISTINCT(tblGeometrie.GUID_Ort) AS GUID_Ort, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Nummer AS Nummer, Synonyme AS Synonyme, 0 AS ID_LRT, ID_Art AS ID_Art ")
            sbSQL.Append("FROM tblFFHBewertung ")
            sbSQL.Append("INNER JOIN tblGeometrie ON tblFFHBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
            sbSQL.Append("WHERE ")
            If Properties.ID_Art > 0 Then
              sbSQL.Append("tblGeometrie.ID_Art_FFH_BfN=" & Properties.ID_Art & " ")
            Else
              sbSQL.Append("tblGeometrie.ID_Art_FFH_BfN > 0 ")
            End If
            ' GetFFHDataPeriodJahrInSQL supplies the contents of the IN list, so its result must
            ' be valid SQL list syntax.
            sbSQL.Append("AND tblFFHBewertung.Jahr IN (" & Application.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Properties.Jahr) & ") ")
            Select Case Properties.ExportModus
              Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHManagement
                sbSQL.Append("AND tblFFHBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (44)) ")
              Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
                sbSQL.Append("AND tblFFHBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12,13,14)) ")
            End Select

        End Select

      Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportType.LRT

        Select Case Properties.ExportPDFType

          Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportPDFType.Erfassungsbogen
            sbSQL.Append("SELECT DISTINCT(tblGeometrie.GUID_Ort) AS GUID_Ort, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Nummer AS Nummer, Synonyme AS Synonyme, ID_LRT_FFH_BfN AS ID_LRT, 0 AS ID_Art ")
            sbSQL.Append("FROM tblGeometrie ")
            sbSQL.Append("WHERE ")
            If Properties.ID_LRT > 0 Then
              sbSQL.Append("tblGeometrie.ID_LRT_FFH_BfN=" & Properties.ID_LRT & " ")
            Else
              sbSQL.Append("tblGeometrie.ID_LRT_FFH_BfN > 0 ")
            End If
            ' Same period flag filter as the species form, applied to the LRT code column.
            sbSQL.Append("AND tblGeometrie.Flag_FFHZeitraum_" & Application.NetObjects.Functions.GetFFHDataPeriodNumber(Properties.Jahr) & "=1 ")
            Select Case Properties.ExportModus
              Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHManagement
                sbSQL.Append("AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (44)) ")
              Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
                sbSQL.Append("AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12,13,14)) ")
            End Select

          Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportPDFType.Zusammenfassung
            sbSQL.Append("SELECT DISTINCT(tblGeometrie.GUID_Ort) AS GUID_Ort, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Nummer AS Nummer, Synonyme AS Synonyme, ID_LRT AS ID_LRT, 0 AS ID_Art ")
            sbSQL.Append("FROM tblFFHLRTBewertung ")
            sbSQL.Append("INNER JOIN tblGeometrie ON tblFFHLRTBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
            sbSQL.Append("WHERE ")
            If Properties.ID_LRT > 0 Then
              sbSQL.Append("tblGeometrie.ID_LRT_FFH_BfN=" & Properties.ID_LRT & " ")
            Else
              sbSQL.Append("tblGeometrie.ID_LRT_FFH_BfN > 0 ")
            End If
            sbSQL.Append("AND tblFFHLRTBewertung.Jahr IN (" & Application.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Properties.Jahr) & ") ")
            Select Case Properties.ExportModus
              Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHManagement
                sbSQL.Append("AND tblFFHLRTBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (44)) ")
              Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode.FFHMonitoring
                sbSQL.Append("AND tblFFHLRTBewertung.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12,13,14)) ")
            End Select

        End Select
    End Select

    ' Only the first table of the returned dataset is used.
    dt = Application.Database.GetDataset(sbSQL.ToString).Tables(0)

    If dt Is Nothing Then
      MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return False
    End If

    ' Rows with an empty GUID are skipped. A row with a non-blank ID_Ort_FFH_BfN is kept only when
    ' GetBundeslandFromFFHCode maps it to Properties.Bundesland. A row with a blank code passes
    ' the Bundesland filter unchecked.
    For Each dr As DataRow In dt.Rows

      If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(clsGlobalFunctions.NZ(dr.Item("GUID_Ort"), "").ToString) Then Continue For

      If clsGlobalFunctions.NZ(dr.Item("ID_Ort_FFH_BfN"), "").ToString.Trim <> "" Then
        If Application.NetObjects.Functions.GetBundeslandFromFFHCode(clsGlobalFunctions.NZ(dr.Item("ID_Ort_FFH_BfN"), "").ToString.Trim) <> Properties.Bundesland Then Continue For
      End If

      udtOrtData = New udtOrtData
      udtOrtData.ID_Ort_FFH_BFN = clsGlobalFunctions.NZ(dr.Item("ID_Ort_FFH_BfN"), "").ToString.Trim
      udtOrtData.Nummer = clsGlobalFunctions.NZ(dr.Item("Nummer"), "").ToString.Trim
      udtOrtData.Ortsbezeichnung = clsGlobalFunctions.NZ(dr.Item("Ortsbezeichnung"), "").ToString.Trim
      udtOrtData.Synonyme = clsGlobalFunctions.NZ(dr.Item("Synonyme"), "").ToString.Trim
      udtOrtData.ID_Art = CInt(clsGlobalFunctions.NZ(dr.Item("ID_Art"), 0))
      udtOrtData.ID_LRT = CInt(clsGlobalFunctions.NZ(dr.Item("ID_LRT"), 0))

      ' DISTINCT applies to the whole select list, so one location with two codes yields two rows.
      ' Only the first is kept, giving at most one PDF per location.
      If _Orte.ContainsKey(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(dr.Item("GUID_Ort"), "").ToString)) Then Continue For

      _Orte.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(dr.Item("GUID_Ort"), "").ToString), udtOrtData)

    Next

    _NumToWork = _Orte.Count
    _NumWorkDone = 0

    ' Reached when every row was filtered out or duplicated.
    If _NumToWork = 0 Then
      MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return False
    End If

    ' The taskbar shows an indeterminate state while the window opens, then switches to Normal.
    With TaskbarManager.Instance
      .SetProgressState(TaskbarProgressBarState.Indeterminate, _App.System.MainWindow.Handle)
    End With

    ' The maximum equals the location count, so each finished location advances the bar by one
    ' step. DoEvents lets the window paint before the long loop starts.
    If _ShowProgress Then
      _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)

      With _Progress
        .AllowCancel = True
        .Title = _App.Version.AppTitle
        .MinValue = 0
        .MaxValue = NumToWork
        .Value = 0
        .Increment = 1
        .InfoText = "Dokumente werden exportiert... Bitte warten..."
        .Show(_App.System.MainWindow)
        .Refresh()
      End With
      System.Windows.Forms.Application.DoEvents()
    End If

    With TaskbarManager.Instance
      .SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
    End With

    Return True

  End Function

  ''' <summary>
  ''' Runs synchronously on the calling thread. DoEvents calls inside the loop let the Cancel button
  ''' be handled mid-run. Returns True when finished or cancelled, and False when a generator
  ''' returned Nothing. The loop stops at the first such failure, and files saved before it remain.
  ''' </summary>
  Public Function DoExport() As Boolean

    Dim blnOK As Boolean = True

    Dim clsPDFDocER As clsFFHRegistrationFormPDF = Nothing
    Dim clsPDFDocSum As clsFFHSummaryPDF = Nothing

#If CONFIG = "SyncfusionAssemblies" Then ' clsFFHLRTRegistrationFormPDF (002) is built only in this configuration
    Dim clsPDFDocLRTER As clsFFHLRTRegistrationFormPDF = Nothing
#End If
    Dim clsPDFDocLRTSum As clsFFHLRTSummaryPDF = Nothing

    Dim pdfDoc As Syncfusion.Pdf.PdfDocument

    Dim sbFilename As New StringBuilder
    Dim strSpeciesName As String = ""
    Dim strObjectFilename As String = ""

    _WorkState = clsEnums.eExportState.InProgress

    With TaskbarManager.Instance
      .SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
    End With

    For Each x As KeyValuePair(Of String, udtOrtData) In _Orte

      ' Cancellation is checked only here, before a location starts, so the document being
      ' rendered finishes first. This path raises WorkCanceled, not WorkDone, and returns True.
      If _WorkState = clsEnums.eExportState.CancelQuestioned Then
        StopExport()
        _WorkState = clsEnums.eExportState.NoWork
        RaiseEvent WorkCanceled()
        Return True
      End If

      ' Name shown in the progress window: the FFH code if set, otherwise the location name.
      strObjectFilename = x.Value.ID_Ort_FFH_BFN

      If strObjectFilename.Trim = "" Then
        strObjectFilename = x.Value.Ortsbezeichnung
      End If

      If Not _Progress Is Nothing Then
        _Progress.InfoText = "Exportiere Ort: " & strObjectFilename
        _Progress.Refresh()
      End If

      ' The file name is "<FFH code>_<start>-<end>". Without a code it is "<species or LRT
      ' code>_<Ortsbezeichnung>_<start>-<end>". The suffix "_EB.pdf" or ".pdf" is added when
      ' saving.
      Select Case Properties.ExportType

        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportType.Arten
          sbFilename.Clear()
          If x.Value.ID_Ort_FFH_BFN.Trim <> "" Then
            sbFilename.Append(x.Value.ID_Ort_FFH_BFN.Trim & "_")
          Else
            sbFilename.Append(Application.NetObjects.ArtData.ArtData(x.Value.ID_Art).BfN_Code & "_")
            sbFilename.Append(x.Value.Ortsbezeichnung & "_")
          End If
          sbFilename.Append(Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Properties.Jahr) & "-")
          sbFilename.Append(Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Properties.Jahr))

          strObjectFilename = sbFilename.ToString

        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportType.LRT
          sbFilename.Clear()
          If x.Value.ID_Ort_FFH_BFN.Trim <> "" Then
            sbFilename.Append(x.Value.ID_Ort_FFH_BFN.Trim & "_")
          Else
            sbFilename.Append(Application.NetObjects.Functions.GetFFHBFNLRTCode(Application, x.Value.ID_LRT) & "_")
            sbFilename.Append(x.Value.Ortsbezeichnung & "_")
          End If
          sbFilename.Append(Application.NetObjects.Functions.GetFFHDataPeriodStartJahr(Properties.Jahr) & "-")
          sbFilename.Append(Application.NetObjects.Functions.GetFFHDataPeriodEndJahr(Properties.Jahr))

          strObjectFilename = sbFilename.ToString

      End Select

      ' Chooses the generator. Each one receives the location key, which is the formatted GUID,
      ' plus the codes and Jahr for the run.
      Select Case Properties.ExportType

        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportType.Arten

          Select Case Properties.ExportPDFType

            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportPDFType.Erfassungsbogen

              clsPDFDocER = New clsFFHRegistrationFormPDF(Application)
              With clsPDFDocER
                .Application = Application
                .ID_Art = x.Value.ID_Art
                .Jahr = Properties.Jahr
                .GUID_Ort = x.Key
              End With

              ' A Nothing result counts as a failure and ends the whole loop, not just this
              ' location.
              pdfDoc = clsPDFDocER.GetPDFDocumentEx
              If pdfDoc Is Nothing Then
                blnOK = False
                Exit For
              End If

              ' The "_EB" suffix keeps form files apart from summary files, so both kinds for one
              ' location can share the folder.
              pdfDoc.Save(Properties.FolderPath & strObjectFilename & "_EB.pdf")
              ' Each document is disposed right after saving, so only one is held at a time.
              pdfDoc.Dispose()
              pdfDoc = Nothing
              clsPDFDocER = Nothing

            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportPDFType.Zusammenfassung

              clsPDFDocSum = New clsFFHSummaryPDF
              With clsPDFDocSum
                .Application = Application
                .ID_Art = x.Value.ID_Art
                .Jahr = Properties.Jahr
                .GUID_Ort = x.Key
              End With

              pdfDoc = clsPDFDocSum.GetPDFDocumentEx
              If pdfDoc Is Nothing Then
                blnOK = False
                Exit For
              End If

              pdfDoc.Save(Properties.FolderPath & strObjectFilename & ".pdf")
              pdfDoc.Dispose()
              pdfDoc = Nothing
              clsPDFDocSum = Nothing

          End Select

        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportType.LRT

          Select Case Properties.ExportPDFType

#If CONFIG = "SyncfusionAssemblies" Then
            ' This case exists only when CONFIG is "SyncfusionAssemblies". Otherwise LRT
            ' Erfassungsbogen matches no case, nothing is saved, and the counter still advances.
            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportPDFType.Erfassungsbogen

              clsPDFDocLRTER = New clsFFHLRTRegistrationFormPDF(Application)
              With clsPDFDocLRTER
                .Application = Application
                .ID_LRT = x.Value.ID_LRT
                .Jahr = Properties.Jahr
                .GUID_Ort = x.Key
                ' Unlike the species generators, the LRT generators also receive
                ' Properties.Bundesland.
                .Bundesland = Properties.Bundesland
              End With

              pdfDoc = clsPDFDocLRTER.GetPDFDocumentEx
              If pdfDoc Is Nothing Then
                blnOK = False
                Exit For
              End If

              pdfDoc.Save(Properties.FolderPath & strObjectFilename & "_EB.pdf")
              pdfDoc.Dispose()
              pdfDoc = Nothing
              clsPDFDocER = Nothing

#End If
            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHExportPDFType.Zusammenfassung

              clsPDFDocLRTSum = New clsFFHLRTSummaryPDF
              With clsPDFDocLRTSum
                .Application = Application
                .ID_LRT = x.Value.ID_LRT
                .Jahr = Properties.Jahr
                .GUID_Ort = x.Key
                .Bundesland = Properties.Bundesland
              End With

              pdfDoc = clsPDFDocLRTSum.GetPDFDocumentEx
              If pdfDoc Is Nothing Then
                blnOK = False
                Exit For
              End If

              pdfDoc.Save(Properties.FolderPath & strObjectFilename & ".pdf")
              pdfDoc.Dispose()
              pdfDoc = Nothing
              clsPDFDocSum = Nothing

          End Select

      End Select


      ' Incremented after each location, whether or not a file was written. DoEvents lets the bar
      ' repaint and Cancel be processed.
      _NumWorkDone += 1
      If Not _Progress Is Nothing Then
        _Progress.Value = _NumWorkDone
        System.Windows.Forms.Application.DoEvents()
      End If
    Next

    ' Both outcomes close the window, return the state to NoWork so StartExport can run again, and
    ' raise WorkDone. Listeners tell them apart through HasErrors.
    If blnOK Then

      StopExport()
      _WorkState = clsEnums.eExportState.NoWork
      RaiseEvent WorkDone()

    Else

      StopExport()
      _WorkState = clsEnums.eExportState.NoWork
      _HasErrors = True
      RaiseEvent WorkDone()

    End If

    ' Clears the taskbar progress once the run is finished, on both the success and failure paths.
    With TaskbarManager.Instance
      .SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
    End With

    Return blnOK

  End Function

  ''' <summary>
  ''' Closes the window if it is open, drops the reference so the Nothing checks skip it, pumps
  ''' pending messages, and forces a collection. The result is True in every case.
  ''' </summary>
  Private Function StopExport() As Boolean

    If Not _Progress Is Nothing Then
      _Progress.CloseProgress()
    End If
    _Progress = Nothing
    System.Windows.Forms.Application.DoEvents()
    GC.Collect()

    Return True

  End Function

#End Region

#Region "Progress"

  ''' <summary>
  ''' The taskbar is paused while the question is shown. Yes only sets CancelQuestioned and closes
  ''' the window; DoExport performs the actual stop at its next check. With either answer the
  ''' taskbar ends in the Normal state.
  ''' </summary>
  Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
    With TaskbarManager.Instance
      .SetProgressState(TaskbarProgressBarState.Paused, _App.System.MainWindow.Handle)
    End With
    If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
      _WorkState = clsEnums.eExportState.CancelQuestioned
      _Progress.CloseProgress()
      With TaskbarManager.Instance
        .SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
      End With
      System.Windows.Forms.Application.DoEvents()
    End If
    With TaskbarManager.Instance
      .SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
    End With
  End Sub

  ''' <summary>
  ''' CInt rounds value to an integer, which is shown out of 100 on the taskbar.
  ''' </summary>
  Private Sub _Progress_Progress(value As Single) Handles _Progress.Progress
    With TaskbarManager.Instance
      .SetProgressValue(CInt(value), 100)
    End With
    System.Windows.Forms.Application.DoEvents()
  End Sub

#End Region

End Class
