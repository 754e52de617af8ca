' Shows the outcome of an import or export as a log grid with an optional detail grid, and offers
' footer buttons to confirm or discard, save the grids to a spreadsheet, and open the changed or
' new/skipped items in separate table windows. Callers set LogType, HasTransaction and the
' datasets (or LogItems, which builds DatasetLogs) before the form is shown, because the Shown
' handler calls RefreshDesign once to derive the captions, buttons and grid layout from them. The
' DatasetChangedItems and DatasetInfoItems setters switch the OK and Extra footer buttons on or
' off. Apply closes with DialogResult.OK and Cancel with DialogResult.Cancel.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraLayout
Namespace Components.Forms.DevEx
Public Class frmShowLogs

#Region "    --------------------- Members ------------------------- "
    ''' <summary>
    ''' Section name under which the last save path is read and written in the registry by the save
    ''' handler.
    ''' </summary>
    Private Const cRegistryName As String = "Standardkomponenten.frmShowLogs"
    ''' <summary>
    ''' Backing field for Access, created on first use.
    ''' </summary>
    Private _Acc As clsAccess = Nothing
    Private _AppTitle As String = ""
    ''' <summary>
    ''' Backing list for LogItems; the setter turns it into DatasetLogs.
    ''' </summary>
    Private _Logs As New List(Of clsLogItem)
    Private _DatasetChangedItems As DataSet = Nothing
    Private _DatasetInfoItems As DataSet = Nothing
    Private _FileName As String
#End Region

#Region "    --------------------- Enum ------------------------- "
    ''' <summary>
    ''' Every caption, button set, grid width layout, default file name and export name in this form
    ''' is chosen by branching on these four values.
    ''' </summary>
    Public Enum eLogType As Integer
        Import_Logs = 1
        Import_Errors = 2
        Export_Errors = 3
        Export_Logs = 4
    End Enum
#End Region

#Region "    --------------------- Properties ------------------------- "
    ''' <summary>
    ''' These four display settings are only passed on to the grids of the frmShowTable windows
    ''' opened by the OK and Extra buttons.
    ''' </summary>
    Public Property ListItemFont As GridEx.eListItemFont = GridEx.eListItemFont.MicrosoftSansSerif
    Public Property ListItemSize As GridEx.eListItemSize = GridEx.eListItemSize.Medium
    Public Property IsShowGridLines As Boolean = True
    Public Property IsShowGrid2Farbig As Boolean = True
    ''' <summary>
    ''' Only Tables(0) is used, both for DataGrid_Logs and for the spreadsheet export.
    ''' </summary>
    Public Property DatasetLogs As DataSet = Nothing
    Public Property DatasetDetails As DataSet = Nothing
    ''' <summary>
    ''' Only read for Import_Logs, where True shows the "Import übernehmen" and "Import verwerfen"
    ''' buttons instead of a single OK.
    ''' </summary>
    Public Property HasTransaction As Boolean
    Public Property LogType As eLogType = eLogType.Import_Logs
    Private ReadOnly Property Access As clsAccess
        Get
            If _Acc Is Nothing Then
                _Acc = New clsAccess
            End If
            Return _Acc
        End Get
    End Property


    ''' <summary>
    ''' The setter rebuilds DatasetLogs right away, so items added to the list after assignment do
    ''' not reach the grid until the list is assigned again.
    ''' </summary>
    Public Property LogItems As List(Of clsLogItem)
        Get
            Return _Logs
        End Get
        Set(value As List(Of clsLogItem))
            _Logs = value
            DatasetLogs = LogItems_Dataset
        End Set
    End Property

    ''' <summary>
    ''' The OK button is visible whenever a dataset is set, even an empty one; its click handler
    ''' then returns without opening anything.
    ''' </summary>
    Public Property DatasetChangedItems As DataSet
        Get
            Return _DatasetChangedItems
        End Get
        Set(value As DataSet)
            _DatasetChangedItems = value
            FormFooter.OKButtonVisible = (_DatasetChangedItems IsNot Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as DatasetChangedItems, driving the Extra button.
    ''' </summary>
    Public Property DatasetInfoItems As DataSet
        Get
            Return _DatasetInfoItems
        End Get
        Set(value As DataSet)
            _DatasetInfoItems = value
            FormFooter.ExtraButtonVisible = (_DatasetInfoItems IsNot Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Builds a new single-table dataset on every read, with four string columns Zeile, Feld, Wert
    ''' and Fehler and one row per log item in list order.
    ''' </summary>
    Private ReadOnly Property LogItems_Dataset As DataSet
        Get
            Dim neueDS As New DataSet
            Dim TabDT As New DataTable
            Dim eineDR As DataRow
            Dim neueDC As DataColumn
            neueDC = New DataColumn("Zeile", Type.GetType("System.String"))
            TabDT.Columns.Add(neueDC)
            neueDC = New DataColumn("Feld", Type.GetType("System.String"))
            TabDT.Columns.Add(neueDC)
            neueDC = New DataColumn("Wert", Type.GetType("System.String"))
            TabDT.Columns.Add(neueDC)
            neueDC = New DataColumn("Fehler", Type.GetType("System.String"))
            TabDT.Columns.Add(neueDC)

            For Each eineZE As clsLogItem In LogItems
                eineDR = TabDT.Rows.Add()
                With eineDR
                    ' Zeile is first taken from RowKey when that is not blank; the RowNum check
                    ' below writes the same cell afterwards, so when both checks pass the row
                    ' number wins.
                    If NZ(eineZE.RowKey, "").ToString.Trim <> "" Then
                        .Item("Zeile") = eineZE.RowKey
                    End If
                    If NZ(eineZE.RowNum, "0").ToString.Trim <> "0" Then
                        .Item("Zeile") = eineZE.RowNum
                    End If

                    .Item("Feld") = eineZE.FieldCaption
                    .Item("Wert") = eineZE.FieldValue
                    .Item("Fehler") = eineZE.ErrorMsg
                End With
            Next
            neueDS.Tables.Add(TabDT)
            Return neueDS
        End Get
    End Property
    Public Property AppTitle As String
        Get
            Return _AppTitle
        End Get
        Set(value As String)
            ' Stored trimmed; used as the application name for registry settings, message dialogs
            ' and the child table windows.
            _AppTitle = value.Trim
        End Set
    End Property
    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = value.Trim
        End Set
    End Property
#End Region

#Region "    --------------------- Private ------------------------- "
    ''' <summary>
    ''' Applies LogType and HasTransaction to the title, footer and both grids; it runs from the
    ''' Shown handler, so it sees the property values set before the form was displayed.
    ''' </summary>
    Private Sub RefreshDesign()

        Select Case LogType
            Case eLogType.Export_Errors, eLogType.Export_Logs
                Me.Text = "Export"
            Case Else
                Me.Text = "Import"
        End Select
        ' Only the texts are set here; visibility of these two buttons comes from the
        ' DatasetChangedItems and DatasetInfoItems setters.
        FormFooter.OKButtonText = "Änderungsprotokoll"
        FormFooter.ExtraButtonText = "Neue oder übersprungene Elemente"

        Select Case LogType
            Case eLogType.Export_Logs
                Root.Text = "Exportzusammenfassung"
                lblStatus.Text = "Der Export wurde abgeschlossen."
                FormFooter.ApplyButtonText = "OK"
                FormFooter.HelpButtonText = "Als Excel-Datei speichern"
                FormFooter.CancelButtonVisible = False
                FormFooter.HelpButtonVisible = True
            Case eLogType.Export_Errors
                Root.Text = "Exportfehler"
                lblStatus.Text = "Der Export wurde abgeschlossen. Dabei wurden folgende Fehler festgestellt:"
                FormFooter.ApplyButtonText = "OK"
                FormFooter.HelpButtonText = "Als Excel-Datei speichern"
                FormFooter.CancelButtonVisible = False
                FormFooter.HelpButtonVisible = True
            Case eLogType.Import_Errors
                Root.Text = "Importfehler"
                lblStatus.Text = "Beim Import wurden folgende Fehler festgestellt:"
                FormFooter.ApplyButtonText = "OK"
                FormFooter.HelpButtonText = "Als Excel-Datei speichern"
                FormFooter.CancelButtonVisible = False
                FormFooter.HelpButtonVisible = True
            Case eLogType.Import_Logs
                ' With a transaction the user must choose between committing (Apply,
                ' DialogResult.OK) and discarding (Cancel, DialogResult.Cancel); without one only
                ' OK is offered.
                If HasTransaction Then
                    Root.Text = "Importzusammenfassung"
                    lblStatus.Text = "Der Import wurde abgeschlossen."
                    FormFooter.ApplyButtonText = "Import übernehmen"
                    FormFooter.HelpButtonText = "Als Excel-Datei speichern"
                    FormFooter.CancelButtonText = "Import verwerfen"

                    FormFooter.CancelButtonVisible = True
                    FormFooter.HelpButtonVisible = True
                Else
                    Root.Text = "Importzusammenfassung"
                    lblStatus.Text = "Der Import wurde abgeschlossen."
                    FormFooter.ApplyButtonText = "OK"
                    FormFooter.HelpButtonText = "Als Excel-Datei speichern"
                    FormFooter.CancelButtonText = "Import verwerfen"

                    FormFooter.CancelButtonVisible = False
                    FormFooter.HelpButtonVisible = True
                End If
        End Select
        ' Decides what the Escape key presses: Cancel when it is visible, otherwise Apply, so with
        ' no visible Cancel, Escape closes with DialogResult.OK.
        If FormFooter.CancelButtonVisible Then
            Me.CancelButton = FormFooter.CancelButton
        Else
            Me.CancelButton = FormFooter.ApplyButton
        End If

        ' The save button starts disabled and is enabled further down only once the log grid holds
        ' at least one row.
        FormFooter.HelpButtonEnabled = False

        If DatasetLogs IsNot Nothing Then
            With DataGrid_Logs
                .BreiteAusfuellen = GridEx.eBreiteAusfuellen.Immer
                .AllowUserEditColumnPositions = False
                .AllowUserResizeColumns = True
                .AllowUserResizeRows = False
                .ShowRowHeaders = False
                .IsReadOnly = True
                .IsCanEditCell = False
                .SetDataSource(DatasetLogs.Tables(0), False, False)

                ' The width array differs per log type in length and share; Import_Errors gives
                ' four shares, one per column of the LogItems layout.
                Select Case LogType
                    Case eLogType.Import_Errors
                        .ShowColumnHeaders = True
                        .BreitenVerteilen({10, 20, 20, 50})

                    Case eLogType.Import_Logs, eLogType.Export_Errors
                        .ShowColumnHeaders = False
                        .BreitenVerteilen({80, 20})

                    Case eLogType.Export_Logs
                        .ShowColumnHeaders = False
                        .BreitenVerteilen({60, 40})
                End Select
            End With
        End If

        ' The detail area is hidden first and only reappears when a details dataset exists and its
        ' grid has rows.
        DetailbereichAnzeigen(False)
        If DatasetDetails IsNot Nothing Then
            With DataGrid_Details
                .BreiteAusfuellen = GridEx.eBreiteAusfuellen.Immer
                .AllowUserEditColumnPositions = False
                .AllowUserResizeColumns = True
                .AllowUserResizeRows = False
                .ShowRowHeaders = False
                .IsReadOnly = True
                .IsCanEditCell = False
                .ShowColumnHeaders = True
                .SetDataSource(DatasetDetails.Tables(0), False, False)
                Select Case LogType
                    Case eLogType.Export_Errors
                        .BreitenVerteilen({40, 60})
                    Case Else
                        ' A single-column details table gets the full width; two or more columns
                        ' use a 30/70 split.
                        If .SpaltenNamen.Count > 1 Then
                            .BreitenVerteilen({30, 70})
                        Else
                            .BreitenVerteilen({100})
                        End If
                End Select
            End With

            If DataGrid_Details.AnzahlZeilen > 0 Then
                DetailbereichAnzeigen(True)
            End If
        End If
        If DataGrid_Logs.AnzahlZeilen > 0 Then
            FormFooter.HelpButtonEnabled = True
        End If

        ' The log grid height is only fitted to its content when the detail area is visible and
        ' shares the space.
        If IstDetailbereichSichtbar Then
            ProtokollhoeheAnpassen()
        End If
    End Sub
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves the log and detail tables into one spreadsheet file chosen by the user, remembering
    ''' the last path in the registry.
    ''' </summary>
    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        Dim eineFenster As New SaveFileDialog
        Dim FName As String
        Dim RegistryLetzterLogPfad As String
        Dim eineReg As New clsRegistry
        'wenn keine tabellen vorhanden sind...
        If (DatasetLogs Is Nothing And DatasetDetails Is Nothing) Then
            Exit Sub
        End If
        With eineFenster
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
            .FilterIndex = 1
            .DefaultExt = "*.xlsx"
            ' The registry holds the full path of the last saved file, so only its directory is
            ' used as the starting folder; an empty value leaves the dialog's own default.
            RegistryLetzterLogPfad = eineReg.Get34uFormSetting(_AppTitle, cRegistryName, "LastExportLogFile", "")
            If RegistryLetzterLogPfad <> "" Then
                Dim pfadinfo As New IO.FileInfo(RegistryLetzterLogPfad)
                RegistryLetzterLogPfad = pfadinfo.DirectoryName
            End If
            .InitialDirectory = RegistryLetzterLogPfad

            Select Case LogType
                Case eLogType.Export_Logs
                    .Title = "Exportzusammenfassung exportieren"
                    ' Default name is a type prefix plus the current day-month-year and
                    ' hour-minute, with dashes so the name contains no colons.
                    .FileName = "ExportLog_" & Now.ToString("dd-MM-yyyy_HH-mm") & ".xlsx"
                Case eLogType.Export_Errors
                    .Title = "Fehlermeldungen exportieren"
                    .FileName = "ExportErrors_" & Now.ToString("dd-MM-yyyy_HH-mm") & ".xlsx"
                Case eLogType.Import_Errors
                    .Title = "Fehlermeldungen exportieren"
                    .FileName = "ImportErrors_" & Now.ToString("dd-MM-yyyy_HH-mm") & ".xlsx"
                Case eLogType.Import_Logs
                    .Title = "Importzusammenfassung exportieren"
                    .FileName = "ImportLog_" & Now.ToString("dd-MM-yyyy_HH-mm") & ".xlsx"
            End Select

            .CheckPathExists = True
            .RestoreDirectory = True

            If .ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
            FName = .FileName
            If FName = "" Then
                Exit Sub
            End If
        End With
        ' The chosen path is remembered before anything is written, so it is kept even if writing
        ' fails.
        eineReg.Save34uFormSetting(_AppTitle, cRegistryName, "LastExportLogFile", FName)

        ' An existing file is deleted first; I/O and access errors are ignored here, and the
        ' existence check below turns a failed delete into a message and an early return.
        If IO.File.Exists(FName) Then
            Try
                IO.File.Delete(FName)
            Catch ex As IO.IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End If

        ' Prüfen, ob die Datei gelöscht wurde
        If IO.File.Exists(FName) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Excel-Datei nicht gespeichert", "Die Excel-Datei konnte nicht gespeichert werden, da die bereits vorhandene Excel-Datei nicht gelöscht werden konnte.",
                                                    _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If


        ' Logs and details are both written to the same FName, each with its own name argument, so
        ' one file can hold both tables.
        If DatasetLogs IsNot Nothing Then
            Select Case LogType
                Case eLogType.Export_Errors, eLogType.Import_Errors
                    Access.DataTableToExcelFile(DatasetLogs.Tables(0), FName, "Fehlermeldungen", Nothing)
                Case eLogType.Import_Logs
                    Access.DataTableToExcelFile(DatasetLogs.Tables(0), FName, "Import-Zusammenfassung", Nothing)
                Case eLogType.Export_Logs
                    Access.DataTableToExcelFile(DatasetLogs.Tables(0), FName, "Export-Zusammenfassung", Nothing)
            End Select
        End If

        ' Export log types use "Export-Details"; every other type falls through to
        ' "Import-Details".
        If DatasetDetails IsNot Nothing Then
            Select Case LogType
                Case eLogType.Export_Errors, eLogType.Export_Logs
                    Access.DataTableToExcelFile(DatasetDetails.Tables(0), FName, "Export-Details", Nothing)
                Case Else
                    Access.DataTableToExcelFile(DatasetDetails.Tables(0), FName, "Import-Details", Nothing)
            End Select
        End If

        ' Success is judged only by whether the file exists after the write calls.
        If IO.File.Exists(FName) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Excel-Datei gespeichert", "Die Excel-Datei wurde erfolgreich gespeichert.",
                                                _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Excel-Datei nicht gespeichert", "Die Excel-Datei konnte nicht gespeichert werden.",
                                                    _AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If


    End Sub
    ''' <summary>
    ''' True only for LayoutVisibility.Always; any other visibility counts as hidden.
    ''' </summary>
    Private ReadOnly Property IstDetailbereichSichtbar As Boolean
        Get
            Return itemDetails.Visibility = Utils.LayoutVisibility.Always
        End Get
    End Property

    ''' <summary>
    ''' Hiding also resets itemLogs to default size constraints, undoing a height fixed earlier by
    ''' ProtokollhoeheAnpassen.
    ''' </summary>
    Private Sub DetailbereichAnzeigen(Anzeigen As Boolean)
        itemDetails.Visibility = If(Anzeigen, Utils.LayoutVisibility.Always, Utils.LayoutVisibility.Never)
        If Not Anzeigen Then
            itemLogs.SizeConstraintsType = SizeConstraintsType.Default
        End If
    End Sub
    ''' <summary>
    ''' Sets the log item to the height the grid reports it needs; a value below 1 leaves the layout
    ''' unchanged.
    ''' </summary>
    Private Sub ProtokollhoeheAnpassen()
        Dim ReqH As Integer

        ReqH = DataGrid_Logs.BenoetigteHoehe
        If ReqH < 1 Then
            Exit Sub
        End If
        clsLayoutZeilen.SetItemHeight(itemLogs, ReqH)
    End Sub
#End Region

    ''' <summary>
    ''' RefreshDesign runs here, after the caller has set the properties; the detail area is then
    ''' shown or hidden again by row count alone.
    ''' </summary>
    Private Sub frmImportLog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        RefreshDesign()
        If DataGrid_Details.AnzahlZeilen = 0 Then
            DetailbereichAnzeigen(False)
        Else
            DetailbereichAnzeigen(True)
        End If
    End Sub

    ''' <summary>
    ''' Opens the changed items in a read-only table window; returns without a window when there is
    ''' no dataset, no table or no row.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If DatasetChangedItems Is Nothing Then
            Exit Sub
        End If
        If DatasetChangedItems.Tables.Count = 0 Then
            Exit Sub
        End If
        If DatasetChangedItems.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If
        Using eineListe As New Components.Forms.DevEx.frmShowTable
            With eineListe.GridGroupingEx
                .AppTitle = AppTitle
                .InternContextmenuOnHeaders_ShowColumnSelector = False
                .InternContextmenuOnHeaders_ShowRemoveColumn = False
                .InternContextmenuOnHeaders_Enabled = False
                .MultiSelect = True
                .IsUseAlternatingRowColor = IsShowGrid2Farbig
                .IsUseGridLines = IsShowGridLines
                .ListItemSize = ListItemSize
                .ListItemFont = ListItemFont
                .IsReadOnly = True
                ' The Schlüsselfeld column is excluded from display.
                .ExcludeColumns.Add("Schlüsselfeld")
                ' The data source is set between BeginUpdate and EndUpdate so the grid applies it
                ' in one refresh.
                .BeginUpdate()
                .SetDataSource(DatasetChangedItems.Tables(0), True, True)
                .EndUpdate(True)
                .Refresh()
            End With
            With eineListe
                .Text = "Änderungsprotokoll"
                .Heading = "Änderungen durch diesen Import"
                .AnzahlAnzeigen(DatasetChangedItems.Tables(0).Rows.Count)
                .Size = New Size(1000, 600)

                .ShowDialog(Me)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Opens the new or skipped items in a read-only table window, with the same three guards as
    ''' the OK button.
    ''' </summary>
    Private Sub FormFooter_ExtraButtonClick() Handles FormFooter.ExtraButtonClick
        If DatasetInfoItems Is Nothing Then
            Exit Sub
        End If
        If DatasetInfoItems.Tables.Count = 0 Then
            Exit Sub
        End If
        If DatasetInfoItems.Tables(0).Rows.Count = 0 Then
            Exit Sub
        End If
        Using eineListe As New Components.Forms.DevEx.frmShowTable
            With eineListe.GridGroupingEx
                .AppTitle = AppTitle
                .InternContextmenuOnHeaders_ShowColumnSelector = False
                .InternContextmenuOnHeaders_ShowRemoveColumn = False
                .InternContextmenuOnHeaders_Enabled = False
                .MultiSelect = True
                .IsUseAlternatingRowColor = IsShowGrid2Farbig
                .IsUseGridLines = IsShowGridLines
                .ListItemSize = ListItemSize
                .ListItemFont = ListItemFont
                .IsReadOnly = True
                .ExcludeColumns.Add("Schlüsselfeld")
                .BeginUpdate()
                .SetDataSource(DatasetInfoItems.Tables(0), True, True)
                ' Sorting is only requested for columns that exist: Tabelle first, then
                ' Bezeichnung.
                If DatasetInfoItems.Tables(0).Columns.Contains("Tabelle") Then
                    .SortierenNach("Tabelle", False, True)
                End If
                If DatasetInfoItems.Tables(0).Columns.Contains("Bezeichnung") Then
                    .SortierenNach("Bezeichnung", False, True)
                End If
                .EndUpdate(True)
                .Refresh()
            End With
            With eineListe
                .Text = "Neue oder übersprungene Elemente"
                .Heading = "Elemente aus diesem Import"
                .AnzahlAnzeigen(DatasetInfoItems.Tables(0).Rows.Count)
                .Size = New Size(1000, 600)

                .ShowDialog(Me)
            End With
        End Using
    End Sub
End Class
End Namespace
