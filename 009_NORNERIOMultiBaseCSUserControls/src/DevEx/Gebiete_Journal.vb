' A user control that shows one kind of journal entry for a single Ort in a grid: hazards,
' conflicts or measures, chosen by ID_JournalTyp. It also lets the user add, view or edit, delete
' and export those entries. Setting Application stores the app, clears Ort and runs InitForm,
' which configures the grid, the context menu and the header buttons, so Ort must be assigned
' after Application and then RefreshGrid called to load data. Header buttons, context menu entries
' and double-click all lead to the same add, edit and delete routines, each guarded by CanEdit
' where it changes data. After a change the grid is reloaded from Ort and ItemAdded or ItemDeleted
' is raised. RefreshButtons recomputes which buttons are enabled whenever the selection, the row
' count or the loaded data change.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles.eIcons16
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.Utils.Menu

Namespace DevEx
Public Class Gebiete_Journal
    ''' <summary>
    ''' Key under which the grid stores its layout settings; ExportToXLSX also passes it to the save
    ''' dialog as the section for remembered file names.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.Gebiete_Journal"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Gefaehrung is the default, but Root.Text is only set when the ID_JournalTyp setter runs;
    ''' HinweiseSetzen reads this field directly and so already follows the default.
    ''' </summary>
    Private _ID_JournalTyp As clsEnums.eOrtJournalType = clsEnums.eOrtJournalType.Gefaehrung
    Private _IsToolbarVisible As Boolean = True

    ''' <summary>
    ''' String keys that identify the header buttons; they are used when creating, enabling and
    ''' captioning the buttons, and when dispatching clicks in Root_CustomButtonClick.
    ''' </summary>
    Private Const cKnopf_Add As String = "Hinzufuegen"
    Private Const cKnopf_Edit As String = "Bearbeiten"
    Private Const cKnopf_Delete As String = "Entfernen"
    Private Const cKnopf_Export As String = "Export"

    ''' <summary>
    ''' Owns the context menu entries; Eintrag(id) later looks them up by the numeric ids declared
    ''' below to change their state and caption.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New NORNERIO.Standard.DevEx.clsContextMenu
    Private _ContextMenu As DXPopupMenu = Nothing

    ''' <summary>
    ''' Wird ausgelöst, wenn ein neuer Eintrag hinzugefügt wurde.
    ''' </summary>
    Public Event ItemAdded()
    ''' <summary>
    ''' Wird ausgelöst, wenn ein Eintrag gelöscht wurde.
    ''' </summary>
    Public Event ItemDeleted()

    ''' <summary>
    ''' Numeric ids of the context menu entries; Menu_Clicked reads the id back from the clicked
    ''' entry and dispatches on these values.
    ''' </summary>
    Const cCMenu_AddNew As Int32 = 200001
    Const cCMenu_Edit As Int32 = 200002
    Const cCMenu_Delete As Int32 = 200003


    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Changing the type updates the caption, the button hints and the grid's RegistryType, so each
    ''' journal type keeps its own saved layout; the data is not reloaded until RefreshGrid is
    ''' called.
    ''' </summary>
    Public Property ID_JournalTyp As clsEnums.eOrtJournalType
        Get
            Return _ID_JournalTyp
        End Get
        Set(value As clsEnums.eOrtJournalType)
            _ID_JournalTyp = value
            ' A value outside these three cases leaves the previous caption unchanged.
            Select Case _ID_JournalTyp
                Case clsEnums.eOrtJournalType.Gefaehrung
                    Root.Text = "Gefährdungen"
                Case clsEnums.eOrtJournalType.Konflikt
                    Root.Text = "Konflikte"
                Case clsEnums.eOrtJournalType.Massnahme
                    Root.Text = "Maßnahmen"
            End Select
            HinweiseSetzen()
            DataGrid_Journal.RegistryType = ID_JournalTyp
        End Set
    End Property

    Public Property IsToolbarVisible As Boolean
        Get
            Return _IsToolbarVisible
        End Get
        Set(value As Boolean)
            _IsToolbarVisible = value
            ' Only the caption visibility of Root is switched here; button states are left to
            ' RefreshButtons.
            Root.TextVisible = value
        End Set
    End Property

    ''' <summary>
    ''' An Ort whose GUID is empty has not been saved yet, so it counts as not editable just like a
    ''' missing Ort; otherwise the decision is delegated to Ort.CanEdit with an empty argument.
    ''' </summary>
    Private ReadOnly Property CanEdit As Boolean
        Get
            If Ort Is Nothing Then
                Return False
            ElseIf GUID_Empty(Ort.GUID_Ort) Then
                Return False
            Else
                Return Ort.CanEdit("")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the GUID_GeometrieJournal of the first selected row, or "" when nothing is selected
    ''' or the cell is null.
    ''' </summary>
    Public Property Selected_GUID As String
        Get
            If DataGrid_Journal.AnzahlAusgewaehlt = 0 Then
                Return ""
            Else
                Return NZ(DataGrid_Journal.AusgewaehlterWert(0, "GUID_GeometrieJournal"), "").ToString
            End If
        End Get
        Set(value As String)
            Dim i As Integer
            ' A blank value is ignored. Otherwise the rows are scanned in order, comparing trimmed
            ' and lower-cased text, so " ABC " matches "abc", and the first match is selected.
            If value.Trim = "" Then Exit Property
            For i = 0 To DataGrid_Journal.AnzahlZeilen - 1
                If NZ(DataGrid_Journal.Wert(i, "GUID_GeometrieJournal"), "").ToString.Trim.ToLower = value.Trim.ToLower Then
                    DataGrid_Journal.ZeileAuswaehlen(i, False)
                    Exit Property
                End If
            Next i
            ' No row matched, so the first row is selected as a fallback.
            DataGrid_Journal.ZeileAuswaehlen(0, False)
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Ort is cleared because it belongs to the previous application; callers must set Ort
            ' again after this and then call RefreshGrid.
            _App = value
            Me.Ort = Nothing
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Setting Ort does not reload anything; RefreshGrid must be called afterwards.
    ''' </summary>
    Public Property Ort As clsOrt


    ''' <summary>
    ''' Reads icons from _App, so it may only run after _App has been set, which InitForm ensures.
    ''' The closing HinweiseSetzen call replaces the generic tooltips of add, edit and delete with
    ''' wording for the current type; the export tooltip stays generic.
    ''' </summary>
    Private Sub Kopfschaltflaechen_Init()
        Dim tRes As Standard.RessourcenFiles.clsRessourcen = _App.NetObjects.RessourcenFiles
        Kopfschaltflaechen.Anlegen(Root, tRes.GetImage(Add_16x16), "Neuen Eintrag hinzufügen", cKnopf_Add)
        Kopfschaltflaechen.Anlegen(Root, tRes.GetImage(Edit_16x16), "Ausgewählten Eintrag bearbeiten", cKnopf_Edit)
        Kopfschaltflaechen.Anlegen(Root, tRes.GetImage(Standard.RessourcenFiles.eIcons16.Delete), "Ausgewählte Einträge löschen", cKnopf_Delete)
        Kopfschaltflaechen.Anlegen(Root, tRes.GetImage(Standard.RessourcenFiles.eIcons16.Export), "Daten als Excel-Datei exportieren", cKnopf_Export)
        HinweiseSetzen()
    End Sub

    Private Sub HinweiseSetzen()
        Dim tEinschreibung As String
        Dim tEinschreibungMehrzahl As String
        ' Case Else covers Gefaehrung and any unexpected value, so the hints always get some
        ' wording.
        Select Case Me._ID_JournalTyp
            Case clsEnums.eOrtJournalType.Konflikt
                tEinschreibung = "Konflikt"
                tEinschreibungMehrzahl = "Konflikt(e)"
            Case clsEnums.eOrtJournalType.Massnahme
                tEinschreibung = "Maßnahme"
                tEinschreibungMehrzahl = "Maßnahme(n)"
            Case Else
                tEinschreibung = "Gefährdung"
                tEinschreibungMehrzahl = "Gefährdung(en)"
        End Select
        Kopfschaltflaechen.HinweisSetzen(Root, cKnopf_Add, tEinschreibung & " hinzufügen")
        Kopfschaltflaechen.HinweisSetzen(Root, cKnopf_Edit, tEinschreibung & " bearbeiten")
        Kopfschaltflaechen.HinweisSetzen(Root, cKnopf_Delete, tEinschreibungMehrzahl & " löschen")
    End Sub

    ''' <summary>
    ''' Add, edit and delete do nothing silently when CanEdit is false; export is not guarded,
    ''' because it only reads the grid.
    ''' </summary>
    Private Sub Root_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Add
                If CanEdit Then AddNewItem()
            Case cKnopf_Edit
                If CanEdit Then EditSelectedItem()
            Case cKnopf_Delete
                If CanEdit Then DeleteSelectedItems()
            Case cKnopf_Export
                ExportToXLSX()
        End Select
    End Sub


    ''' <summary>
    ''' Does nothing until an application is known; the grid settings, context menu and header
    ''' buttons all depend on _App.
    ''' </summary>
    Private Sub InitForm()
        If _App Is Nothing Then Exit Sub

        With DataGrid_Journal
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .RegistryType = ID_JournalTyp
            ' The grid itself is never editable; changes go through the frmEditJournalItem dialog.
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .BreiteAusfuellen = GridEx.eBreiteAusfuellen.Nie
            .AllowUserResizeRows = False
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .AlternatingRowColor = _App.System.AlternatingRowColor
            ' Key and id columns of the journal table are kept out of the visible columns.
            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("ID_JournalTyp")
            .ExcludeColumns.Add("ID_Status_Massnahme")
            .ExcludeColumns.Add("ID_DetailTyp")
            .ColumnCaptions_Set("Datum_Ende", "Datum (bis)")
            .ColumnCaptions_Set("Kosten_Massnahme", "Kosten der Maßnahme")
            .ColumnCaptions_Set("Status_Massnahme", "Status der Maßnahme")
            .ColumnCaptions_Set("Beschreibung", "Bezeichnung")
            .ColumnCaptions_Set("Detail-Typ", "Detail-Typ")
            .ColumnCaptions_Set("GUID_GeometrieJournal", "GUID_GeometrieJournal")
            .IsUseInternColumnSelection = True
            .IsUseInternColumnRemove = True
        End With
        ContextMenu_Init()
        Kopfschaltflaechen_Init()
    End Sub

    ''' <summary>
    ''' All three entries are routed to Menu_Clicked; their captions here are only initial values,
    ''' because ContextMenuOeffnet rewrites them for the current journal type each time the menu
    ''' opens.
    ''' </summary>
    Private Sub ContextMenu_Init()
        _ContextMenu = _MenuHelfer.MenueAnlegen(DataGrid_Journal)

        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_AddNew, "Eintrag hinzufügen", Nothing, "Eintrag hinzufügen...", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Edit, "Eintrag bearbeiten", Nothing, "Eintrag bearbeiten...", AddressOf Menu_Clicked)
        _MenuHelfer.EintragAnlegen(_ContextMenu, cCMenu_Delete, "Eintrag löschen", Nothing, "Eintrag löschen", AddressOf Menu_Clicked)
        DataGrid_Journal.ContextMenuDev = _ContextMenu
    End Sub


    ''' <summary>
    ''' Both selection changes and row count changes affect which buttons may be used.
    ''' </summary>
    Private Sub Gitter_AuswahlGeaendert() Handles DataGrid_Journal.SelectionChanged, DataGrid_Journal.ZeilenzahlGeaendert
        RefreshButtons()
    End Sub


    ''' <summary>
    ''' Add needs CanEdit, edit needs exactly one selected row, delete needs at least one, and
    ''' export needs only rows. For example, with an editable Ort and three rows selected, add,
    ''' delete and export are enabled but edit is not.
    ''' </summary>
    Public Sub RefreshButtons()
        Dim tCanEdit As Boolean = CanEdit

        Kopfschaltflaechen.Freigeben(Root, cKnopf_Add, tCanEdit)
        Kopfschaltflaechen.Freigeben(Root, cKnopf_Edit, tCanEdit AndAlso DataGrid_Journal.AnzahlAusgewaehlt = 1)
        Kopfschaltflaechen.Freigeben(Root, cKnopf_Delete, tCanEdit AndAlso DataGrid_Journal.AnzahlAusgewaehlt > 0)
        Kopfschaltflaechen.Freigeben(Root, cKnopf_Export, DataGrid_Journal.AnzahlZeilen > 0)
    End Sub


    ''' <summary>
    ''' Re-applies the user's display options on every reload, so option changes made elsewhere take
    ''' effect at the next RefreshGrid.
    ''' </summary>
    Private Sub SetGridOptions()
        If _App Is Nothing Then Exit Sub

        With DataGrid_Journal
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Without an Ort there is nothing to load. The data source is swapped between BeginUpdate and
    ''' EndUpdate, then the headers are made readable and the button states recomputed for the new
    ''' row count.
    ''' </summary>
    Public Sub RefreshGrid()
        If Ort Is Nothing Then Exit Sub

        SetGridOptions()
        With DataGrid_Journal
            .IsReadOnly = True
            .RegistryType = ID_JournalTyp
            .BeginUpdate()
        End With

        ' Each type loads the first table of the matching DataSet from Ort; for a type outside
        ' these cases the previous data stays in the grid.
        Select Case ID_JournalTyp
            Case clsEnums.eOrtJournalType.Gefaehrung
                DataGrid_Journal.SetDataSource(Ort.Gefaehrdungen(False).Tables(0), False, True)
            Case clsEnums.eOrtJournalType.Konflikt
                DataGrid_Journal.SetDataSource(Ort.Konflikte(False).Tables(0), False, True)
            Case clsEnums.eOrtJournalType.Massnahme
                DataGrid_Journal.SetDataSource(Ort.Massnahmen(False).Tables(0), False, True)
        End Select
        DataGrid_Journal.EndUpdate(True)
        DataGrid_Journal.Refresh()
        DataGrid_Journal.SpaltenkoepfeLesbarMachen()
        RefreshButtons()
    End Sub

    Public Sub AddNewItem()
        If Not CanEdit Then Exit Sub
        If GUID_Empty(Ort.GUID_Ort) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Ort noch nicht gespeichert", "Dieser Ort wurde noch nicht gespeichert." & vbNewLine &
                                           "Sie müssen den Ort zunächst speichern, bevor Sie Änderungen an dessen Einträgen vornehmen können.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' An empty GUID is passed for a new entry, while EditData passes an existing one. The
        ' dialog opens editable here, because CanEdit was already checked.
        Using frmEdit As New frmEditJournalItem(_App, "")
            With frmEdit
                .Application = _App
                .GUID_Ort = Ort.GUID_Ort
                .ID_JournalTyp = ID_JournalTyp
                .IsReadOnly = Not CanEdit
            End With
            ' A cancelled dialog leaves without reloading and without raising ItemAdded; the Using
            ' block still disposes the form.
            If Not frmEdit.ShowDialog(Me) = DialogResult.OK Then Exit Sub
            RefreshGrid()
            ' After the reload the new entry is selected by the GUID the dialog reports.
            Selected_GUID = frmEdit.GUID_GeometrieJournal
        End Using
        RaiseEvent ItemAdded()
    End Sub

    ''' <summary>
    ''' Opens the dialog for an existing entry and makes it read-only when CanEdit is false, so
    ''' double-click and the edit menu act as a viewer for locked Orts. The grid is reloaded only on
    ''' OK, and no event is raised.
    ''' </summary>
    Private Sub EditData(GUID_GeometrieJournal As String)
        Using frmEdit As New frmEditJournalItem(_App, GUID_GeometrieJournal)
            With frmEdit
                .Application = _App
                .GUID_Ort = Ort.GUID_Ort
                .ID_JournalTyp = ID_JournalTyp
                .IsReadOnly = Not CanEdit
                If .ShowDialog(Me) = DialogResult.OK Then RefreshGrid()
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Deletes one journal record and does not touch the grid; callers delete all selected rows
    ''' first and reload once afterwards.
    ''' </summary>
    Private Sub DeleteData(sGUID As String)
        If GUID_Empty(Ort.GUID_Ort) Then Exit Sub
        Dim tJournalData As New clsOrtJournalData(_App, sGUID)
        tJournalData.Delete()
    End Sub

    ''' <summary>
    ''' Non-numeric entry ids are ignored. The delete branch repeats the checks and confirmation of
    ''' DeleteSelectedItems, and the edit branch relies on the menu enabling edit only for exactly
    ''' one selected row.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim tMenuID As Object = Nothing
        Dim i As Integer
        Dim tGUID As String

        tMenuID = NORNERIO.Standard.DevEx.clsContextMenu.KennungVon(sender)
        If Not IsNumber(tMenuID) Then Exit Sub

        Select Case CInt(tMenuID)
            Case cCMenu_AddNew
                AddNewItem()
            Case cCMenu_Delete
                If Not CanEdit Then Exit Sub
                If DataGrid_Journal.AnzahlAusgewaehlt = 0 Then Exit Sub
                ' The confirmation text is singular for one selected row and plural for several.
                Select Case DataGrid_Journal.AnzahlAusgewaehlt
                    Case 1
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Eintrag löschen?", "Möchten Sie den markierten Eintrag löschen?",
                                                      _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
                    Case Else
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Einträge löschen?", "Möchten Sie alle markierten Einträge löschen?",
                                                      _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub
                End Select

                ' RefreshGrid runs only after this loop, so the selection read by index is not
                ' reloaded halfway through. Rows with a blank GUID are skipped, and ItemDeleted
                ' fires once however many rows were deleted.
                For i = 0 To DataGrid_Journal.AnzahlAusgewaehlt - 1
                    tGUID = NZ(DataGrid_Journal.AusgewaehlterWert(i, "GUID_GeometrieJournal"), "").ToString
                    If Not tGUID.Trim = "" Then DeleteData(tGUID)
                Next i

                RefreshGrid()
                RaiseEvent ItemDeleted()

            Case cCMenu_Edit
                tGUID = NZ(DataGrid_Journal.AusgewaehlterWert(0, "GUID_GeometrieJournal"), "").ToString
                If tGUID.Trim = "" Then Exit Sub
                EditData(tGUID)
        End Select
    End Sub

    ''' <summary>
    ''' Edits only the first selected row, even when several are selected.
    ''' </summary>
    Public Sub EditSelectedItem()
        Dim tGUID As String

        If DataGrid_Journal.AnzahlAusgewaehlt = 0 Then Exit Sub

        tGUID = NZ(DataGrid_Journal.AusgewaehlterWert(0, "GUID_GeometrieJournal"), "").ToString
        If tGUID.Trim = "" Then Exit Sub
        EditData(tGUID)
    End Sub

    ''' <summary>
    ''' Same flow as the delete menu entry. vbYes and DialogResult.Yes share the value 6, so the
    ''' comparison behaves the same as there.
    ''' </summary>
    Public Sub DeleteSelectedItems()
        Dim tGUID As String
        Dim i As Integer

        If Not CanEdit Then Exit Sub
        If DataGrid_Journal.AnzahlAusgewaehlt = 0 Then Exit Sub

        Select Case DataGrid_Journal.AnzahlAusgewaehlt
            Case 1
                If clsTaskDialog.ZeigeMeldung(Nothing, "Eintrag löschen?", "Möchten Sie den markierten Eintrag löschen?",
                                              _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> vbYes Then Exit Sub
            Case Else
                If clsTaskDialog.ZeigeMeldung(Nothing, "Einträge löschen?", "Möchten Sie alle markierten Einträge löschen?",
                                              _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> vbYes Then Exit Sub
        End Select

        For i = 0 To DataGrid_Journal.AnzahlAusgewaehlt - 1
            tGUID = NZ(DataGrid_Journal.AusgewaehlterWert(i, "GUID_GeometrieJournal"), "").ToString
            If Not tGUID.Trim = "" Then DeleteData(tGUID)
        Next i

        RefreshGrid()
        RaiseEvent ItemDeleted()
    End Sub


    ''' <summary>
    ''' Runs before the menu shows. Edit stays enabled for exactly one selected row even without
    ''' CanEdit, and its caption then says "anzeigen", because EditData opens the dialog read-only.
    ''' For a type outside the three cases the previous captions remain.
    ''' </summary>
    Private Sub DataGrid_Journal_ContextMenuOeffnet(sender As Object, e As ComponentModel.CancelEventArgs) Handles DataGrid_Journal.ContextMenuOeffnet
        _MenuHelfer.Eintrag(cCMenu_AddNew).Enabled = CanEdit
        _MenuHelfer.Eintrag(cCMenu_Edit).Enabled = DataGrid_Journal.AnzahlAusgewaehlt = 1
        _MenuHelfer.Eintrag(cCMenu_Delete).Enabled = CanEdit AndAlso DataGrid_Journal.AnzahlAusgewaehlt > 0
        Select Case ID_JournalTyp
            Case clsEnums.eOrtJournalType.Gefaehrung
                _MenuHelfer.Eintrag(cCMenu_AddNew).Caption = "Gefährdung hinzufügen"
                _MenuHelfer.Eintrag(cCMenu_Delete).Caption = "Gefährdung(en) löschen"

                If Not CanEdit Then
                    _MenuHelfer.Eintrag(cCMenu_Edit).Caption = "Gefährdung anzeigen"
                Else
                    _MenuHelfer.Eintrag(cCMenu_Edit).Caption = "Gefährdung bearbeiten"
                End If
            Case clsEnums.eOrtJournalType.Konflikt
                _MenuHelfer.Eintrag(cCMenu_AddNew).Caption = "Konflikt hinzufügen"
                _MenuHelfer.Eintrag(cCMenu_Delete).Caption = "Konflikt(e) löschen"

                If Not CanEdit Then
                    _MenuHelfer.Eintrag(cCMenu_Edit).Caption = "Konflikt anzeigen"
                Else
                    _MenuHelfer.Eintrag(cCMenu_Edit).Caption = "Konflikt bearbeiten"
                End If
            Case clsEnums.eOrtJournalType.Massnahme
                _MenuHelfer.Eintrag(cCMenu_AddNew).Caption = "Maßnahme hinzufügen"
                _MenuHelfer.Eintrag(cCMenu_Delete).Caption = "Maßnahme(n) löschen"
                If Not CanEdit Then
                    _MenuHelfer.Eintrag(cCMenu_Edit).Caption = "Maßnahme anzeigen"
                Else
                    _MenuHelfer.Eintrag(cCMenu_Edit).Caption = "Maßnahme bearbeiten"
                End If
        End Select
    End Sub


    ''' <summary>
    ''' Nothing is exported from an empty grid. Each journal type has its own registry value for the
    ''' last chosen file and its own default file name; filter index 1 preselects xlsx.
    ''' </summary>
    Public Sub ExportToXLSX()
        Dim tFilename As String = ""
        Dim tJournalName As String = ""
        If DataGrid_Journal.AnzahlZeilen = 0 Then Exit Sub

        Select Case ID_JournalTyp
            Case clsEnums.eOrtJournalType.Gefaehrung
                tJournalName = "Gefährdungen"
                tFilename = _App.ShowSaveFileDialog("Daten speichern", cRegistryName, "LastJournalExportXLSFileGefaehrdungen", "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods",
                                                    1, ".xlsx", "Gefährdungen.xlsx")
            Case clsEnums.eOrtJournalType.Konflikt
                tJournalName = "Konflikte"
                tFilename = _App.ShowSaveFileDialog("Daten speichern", cRegistryName, "LastJournalExportXLSFileKonflikte", "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods",
                                                    1, ".xlsx", "Konflikte.xlsx")
            Case clsEnums.eOrtJournalType.Massnahme
                tJournalName = "Maßnahmen"
                tFilename = _App.ShowSaveFileDialog("Daten speichern", cRegistryName, "LastJournalExportXLSFileMassnahmen", "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods",
                                                    1, ".xlsx", "Maßnahmen.xlsx")
        End Select
        ' The journal name is passed to the grid's export together with the chosen file name.
        DataGrid_Journal.ExportToXLSX(tFilename, tJournalName)
    End Sub


    Private Sub DataGrid_Journal_ZelleFormatieren(e As ZellFormatEventArgs) Handles DataGrid_Journal.ZelleFormatieren
        ' In a .NET custom format the "/" is the culture's date separator, so under de-DE a
        ' DateTime cell appears as day, month and four-digit year separated by dots.
        If e.Spaltentyp Is Type.GetType("System.DateTime") OrElse e.Spaltentyp Is Type.GetType("System.Date") Then e.Format = "dd/MM/yyyy"
    End Sub


    ''' <summary>
    ''' Opens the first selected row, not the row given by RowIndex.
    ''' </summary>
    Private Sub DataGrid_Journal_CellDoubleClick(Button As Windows.Forms.MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGrid_Journal.CellDoubleClick
        Dim tGUID As String
        If DataGrid_Journal.AnzahlAusgewaehlt = 0 Then Exit Sub

        tGUID = NZ(DataGrid_Journal.AusgewaehlterWert(0, "GUID_GeometrieJournal"), "").ToString
        If tGUID.Trim = "" Then Exit Sub
        EditData(tGUID)
    End Sub


    ''' <summary>
    ''' The column name is matched case-insensitively. The value is converted with CDbl_DE, with
    ''' null counted as 0. A positive cost of 1234.5 shows as "1234,50 €", with no thousands
    ''' separator because the pattern is "0.00"; zero or negative costs show as empty text.
    ''' </summary>
    Private Sub DataGrid_Journal_ZelltextFormatieren(e As ZelltextEventArgs) Handles DataGrid_Journal.ZelltextFormatieren
        Dim tWert As Double
        Select Case e.Spaltenname.Trim.ToLower
            Case "Kosten_Massnahme".ToLower
                tWert = CDbl_DE(NZ(e.Wert(e.Spaltenname), 0))
                If tWert > 0.0 Then
                    e.Anzeigetext = tWert.ToString("0.00", System.Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & " €"
                Else
                    e.Anzeigetext = ""
                End If
        End Select
    End Sub

    ''' <summary>
    ''' When the grid asks for a refresh, the data is reloaded from Ort through this control's
    ''' RefreshGrid, which also reapplies the grid options and button states.
    ''' </summary>
    Private Sub DataGrid_Journal_RefreshGrid() Handles DataGrid_Journal.RefreshGrid
        RefreshGrid()
    End Sub
End Class
End Namespace
