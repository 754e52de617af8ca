' Shows a dialog for adding, editing or viewing one location journal entry of type Gefaehrung,
' Konflikt or Massnahme, together with its attached files. Setting Application loads the button
' icons and builds the two date context menus. Setting ID_JournalTyp switches the heading and
' which fields are shown. On Shown the form clears its inputs, fills the lookup combos, copies
' values from the lazily loaded clsOrtJournalData into the controls and applies the read-only
' state. OK runs SaveData, which writes the controls back into that same object and stores it.
' Application must be set before the form is shown, because InitForm and Shown dereference _App.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components.Forms

Public Class frmEditJournalItem

#Region "Members"

    ''' <summary>
    ''' Set only through the Application property; InitForm, CreateContextMenu, Shown and
    ''' CheckFileAdd all dereference it without a Nothing check.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' An empty string marks a new, unsaved entry; SaveData and CheckFileAdd test for it, and after
    ''' the first successful store SaveData replaces it with the stored entry's GUID.
    ''' </summary>
    Private _GUID_GeometrieJournal As String = ""
    ''' <summary>
    ''' Read only when a new entry is saved, where it is copied into the data object; existing
    ''' entries keep their stored location.
    ''' </summary>
    Private _GUID_Ort As String = ""
    ''' <summary>
    ''' Drives the heading, the visible fields and the detail-type dataset loaded in Shown; SaveData
    ''' copies it into the data object only for new entries.
    ''' </summary>
    Private _ID_JournalTyp As eOrtJournalType = eOrtJournalType.Gefaehrung
    ''' <summary>
    ''' Cache behind OrtJournalData. SaveData uses this field directly, so it relies on Shown having
    ''' created it through the property first.
    ''' </summary>
    Private _OrtJournalData As BaseClasses.clsOrtJournalData

    ''' <summary>
    ''' One menu per date box; CreateContextMenu clears and refills both each time InitForm runs.
    ''' </summary>
    Private WithEvents _ContextMenu_Datum As New ContextMenuStrip
    Private WithEvents _ContextMenu_DatumEnde As New ContextMenuStrip

    ' DateTime-Extras
    Private Const cMenu_Datum_Heute As Integer = 100001
    ''' <summary>
    ''' Command IDs that Menu_Clicked switches on: 1000xx for the start date and 2000xx for the end
    ''' date, so all six must stay distinct.
    ''' </summary>
    Private Const cMenu_Datum_Calender As Integer = 100002
    Private Const cMenu_Datum_Delete As Integer = 100003
    Private Const cMenu_DatumEnde_Heute As Integer = 200001
    Private Const cMenu_DatumEnde_Calender As Integer = 200002
    Private Const cMenu_DatumEnde_Delete As Integer = 200003

#End Region ' Members

#Region "Properties"

    ''' <summary>
    ''' Creates the data object when none exists or when its GUID no longer matches the field
    ''' (compared with GUID_Equal). After SaveData copies the new GUID into _GUID_GeometrieJournal,
    ''' both sides are equal, so the same instance is kept.
    ''' </summary>
    Private ReadOnly Property OrtJournalData As BaseClasses.clsOrtJournalData
        Get
            If _OrtJournalData Is Nothing Then
                _OrtJournalData = New BaseClasses.clsOrtJournalData(_App, _GUID_GeometrieJournal)
            Else
                If Not Standard.Components.clsGlobalFunctions.GUID_Equal(_OrtJournalData.GUID_GeometrieJournal, _GUID_GeometrieJournal) Then
                    _OrtJournalData = New BaseClasses.clsOrtJournalData(_App, _GUID_GeometrieJournal)
                End If
            End If
            Return _OrtJournalData
        End Get
    End Property

    ''' <summary>
    ''' Clears the cached data object, hands the application to FileViewer and reruns InitForm, so
    ''' the icons and menus are rebuilt each time it is assigned.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication
        Set(value As BaseClasses.clsApplication)
            _App = value
            _OrtJournalData = Nothing
            FileViewer.Application = _App
            InitForm()
        End Set
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' Trim is called on the value, so Nothing must not be passed. Setting it does not reset the
    ''' cache; the OrtJournalData getter detects the mismatch instead.
    ''' </summary>
    Public Property GUID_GeometrieJournal As String
        Set(value As String)
            _GUID_GeometrieJournal = value.Trim
        End Set
        Get
            Return _GUID_GeometrieJournal
        End Get
    End Property

    Public Property GUID_Ort As String
        Set(value As String)
            _GUID_Ort = value.Trim
        End Set
        Get
            Return _GUID_Ort
        End Get
    End Property

    ''' <summary>
    ''' Calls RefreshDesign at once so the layout follows the type; Shown later replaces the heading
    ''' with the add, edit or view variant.
    ''' </summary>
    Public Property ID_JournalTyp As eOrtJournalType
        Set(value As eOrtJournalType)
            _ID_JournalTyp = value
            RefreshDesign()
        End Set
        Get
            Return _ID_JournalTyp
        End Get
    End Property

    ''' <summary>
    ''' Overloads hides a base member of the same name. It must be set before Shown, which uses it
    ''' to lock the controls and pick the heading; Menu_Clicked and the file buttons check it as
    ''' well.
    ''' </summary>
    Public Overloads Property IsReadOnly As Boolean = False

#End Region ' Properties

#Region "Form Event Procedures"

    ''' <summary>
    ''' InitializeComponent must run first because the Application setter touches FileViewer, the
    ''' buttons and the date boxes. The GUID is assigned after Application, since that setter
    ''' discards the cached data object.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication, ByVal GUID_GeometrieJournal As String)

        InitializeComponent()

        Me.Application = Application
        Me.GUID_GeometrieJournal = GUID_GeometrieJournal
    End Sub

    ''' <summary>
    ''' Leaves Application unset, so the caller has to assign it before the form is shown.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region ' Form Event Procedures

#Region "Control Event Procedures"

#End Region ' Control Event Procedures

#Region "Methods"

    ''' <summary>
    ''' Besides the assignment inside CreateContextMenu, the menus also become the standard
    ''' right-click menus of the two date boxes.
    ''' </summary>
    Private Sub InitForm()

        cmdFiles_Add.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.AngelPlus)
        cmdFiles_SaveZip.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FileSave)
        cmdFiles_Select.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Magnifier)

        ' Kontextmenüs für Datum-Eingabe erzeugen
        CreateContextMenu()

        txtDatum.ContextMenuStrip = _ContextMenu_Datum
        txtDatumEnde.ContextMenuStrip = _ContextMenu_DatumEnde
    End Sub

    ''' <summary>
    ''' A Massnahme shows end date, status and cost, and places txtBemerkung at y=174 with height
    ''' 71. The other types hide those fields and start it at y=90 with height 155. Both layouts end
    ''' at y=245 (174+71 and 90+155).
    ''' </summary>
    Private Sub RefreshDesign()
        ' Überschrift anpassen
        Select Case ID_JournalTyp
            Case eOrtJournalType.Gefaehrung : KryptonHeaderMain.Values.Heading = "Gefährdung"
            Case eOrtJournalType.Konflikt : KryptonHeaderMain.Values.Heading = "Konflikt"
            Case eOrtJournalType.Massnahme : KryptonHeaderMain.Values.Heading = "Maßnahme"
        End Select

        Select Case ID_JournalTyp
            Case eOrtJournalType.Massnahme
                txtDatumEnde.Visible = True
                txtStatusMaßnahme.Visible = True
                txtKostenMaßnahme.Visible = True
                txtBemerkung.Location = New Point(6, 174)
                txtBemerkung.Size = New Size(542, 71)

            Case Else
                txtDatumEnde.Visible = False
                txtStatusMaßnahme.Visible = False
                txtKostenMaßnahme.Visible = False
                txtBemerkung.Location = New Point(6, 90)
                txtBemerkung.Size = New Size(542, 155)
        End Select

    End Sub

    ''' <summary>
    ''' Builds both date menus identically, with three items each. Each item gets its constant as
    ''' name text and as a numeric argument, and all items route their clicks to Menu_Clicked.
    ''' </summary>
    Private Sub CreateContextMenu()

        ' ############################################
        ' Datum
        ' ############################################

        With _ContextMenu_Datum

            ' Clearing first keeps repeated InitForm calls from adding duplicate items.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True

        End With

        ' Eintrag "Heute"
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' Eintrag "Kalender..."
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' Eintrag "Datum löschen..."
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum, cMenu_Datum_Delete.ToString, "Datum löschen", cMenu_Datum_Delete, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        txtDatum.ContextMenuInt = _ContextMenu_Datum

        ' ############################################
        ' Datum (bis)
        ' ############################################

        With _ContextMenu_DatumEnde

            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True

        End With

        ' Eintrag "Heute"
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DatumEnde, cMenu_DatumEnde_Heute.ToString, "Heute", cMenu_DatumEnde_Heute, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' Eintrag "Kalender..."
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DatumEnde, cMenu_DatumEnde_Calender.ToString, "Kalender", cMenu_DatumEnde_Calender, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' Eintrag "Datum löschen..."
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DatumEnde, cMenu_DatumEnde_Delete.ToString, "Datum löschen", cMenu_DatumEnde_Delete, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        txtDatumEnde.ContextMenuInt = _ContextMenu_DatumEnde

    End Sub

    ''' <summary>
    ''' Closes the dropdowns of the two filter combos. It is public so owners can call it, and
    ''' Menu_Clicked calls it before acting.
    ''' </summary>
    Public Sub CloseCombos()
        txtStatusMaßnahme.ClosePopup(False)
        txtDetailTyp.ClosePopup(False)
    End Sub

    ''' <summary>
    ''' Has two entry paths. On a click, sTag is blank and the ID comes from the clicked item's Tag;
    ''' otherwise sTag carries the ID as text. Non-numeric IDs end the handler. Example: clicking
    ''' Heute in the end-date menu gives tag 200001, and txtDatumEnde receives today's date as
    ''' dd.MM.yyyy.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs, Optional ByVal sTag As String = "")

        Dim oTag As Object = Nothing
        CloseCombos()

        If sTag.Trim = "" Then
            ' Menüpunkt wurde geklickt
            Dim sender_Item As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If Not sender_Item Is Nothing Then
                oTag = sender_Item.Tag
            End If
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) Then Exit Sub
        Else
            ' Menüpunkt wurde über Enter gedrückt
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            oTag = sTag
        End If

        ' Durchnummerierung muss sich mit Definitionen in CreateContextMenue() decken!!
        System.Windows.Forms.Application.DoEvents()
        ' Numbers outside the six constants fall through without any action; every branch also
        ' returns early in read-only mode.
        Select Case CInt(oTag)
            Case cMenu_Datum_Heute
                If IsReadOnly Then Exit Sub
                ' Uses the same dd.MM.yyyy text as the pickers and the loading code in Shown, so
                ' all paths produce identical strings.
                txtDatum.Value = Now.Date.ToString("dd.MM.yyyy")
            Case cMenu_Datum_Calender
                If IsReadOnly Then Exit Sub
                ShowDatePicker()
            Case cMenu_Datum_Delete
                If IsReadOnly Then Exit Sub
                txtDatum.Value = ""

            Case cMenu_DatumEnde_Heute
                If IsReadOnly Then Exit Sub
                txtDatumEnde.Value = Now.Date.ToString("dd.MM.yyyy")
            Case cMenu_DatumEnde_Calender
                If IsReadOnly Then Exit Sub
                ShowDatePickerEnde()
            Case cMenu_DatumEnde_Delete
                If IsReadOnly Then Exit Sub
                txtDatumEnde.Value = ""

        End Select

    End Sub

    ''' <summary>
    ''' Places the picker just below txtDatum by converting its location through the header to
    ''' screen coordinates, shifted 1 pixel left and height-1 pixels down. It pre-selects the
    ''' current value when that parses as a date and writes back only on OK. A form opened with
    ''' ShowDialog is not disposed on close, hence the explicit Dispose.
    ''' </summary>
    Private Sub ShowDatePicker()
        ' Datum-Picker initialisieren
        Dim frmDatum As New frmDatePicker

        ' Fensterposition anpassen
        Dim ptScreen As Point = KryptonHeaderMain.PointToScreen(txtDatum.Location)
        ptScreen.Offset(-1, txtDatum.Height - 1)

        With frmDatum
            .Location = ptScreen
            .Width = 200

            If IsDate(txtDatum.Value) Then
                .Datum = CDate(txtDatum.Value)
            End If

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtDatum.Value = frmDatum.Datum.ToString("dd.MM.yyyy")
            End If
        End With
        frmDatum.Dispose()
    End Sub

    ''' <summary>
    ''' Mirrors ShowDatePicker for txtDatumEnde; any change to one should be made in both.
    ''' </summary>
    Private Sub ShowDatePickerEnde()
        ' Datum-Picker initialisieren
        Dim frmDatum As New frmDatePicker

        ' Fensterposition anpassen
        Dim ptScreen As Point = KryptonHeaderMain.PointToScreen(txtDatumEnde.Location)
        ptScreen.Offset(-1, txtDatumEnde.Height - 1)

        With frmDatum
            .Location = ptScreen
            .Width = 200

            If IsDate(txtDatumEnde.Value) Then
                .Datum = CDate(txtDatumEnde.Value)
            End If

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtDatumEnde.Value = frmDatum.Datum.ToString("dd.MM.yyyy")
            End If
        End With
        frmDatum.Dispose()

    End Sub

    ''' <summary>
    ''' Only direct children of KryptonPanel are enumerated, so a FilterTextBox nested in a child
    ''' container is not closed or cleared here.
    ''' </summary>
    Private Sub frmEditJournalItem_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' FilterTextboxen aufräumen
        For Each element As Object In KryptonPanel.Controls
            If TypeOf element Is Standard.Controls.FilterTextBox Then
                Dim FilterTextBox As Standard.Controls.FilterTextBox = CType(element, Standard.Controls.FilterTextBox)

                FilterTextBox.ClosePopup(False)
                FilterTextBox.ClearDataTable()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs in this order: reset inputs, load combo data, copy the stored values, apply read-only
    ''' state, then bind the file list. The Fields list is reused and holds the single
    ''' display-member column for each combo.
    ''' </summary>
    Private Sub frmEditJournalItem_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim Fields As New List(Of String)

        ' Resetting first keeps optional values that are absent (Datum, Datum_Ende,
        ' Kosten_Massnahme) blank, since the copy below skips them.
        ClearData()

        ' Kombodaten laden
        Fields.Clear()
        Fields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_Maßnahme))

        With txtStatusMaßnahme
            .IsSorted = True
            ' The status combo is filled for every journal type, even when RefreshDesign has
            ' hidden it.
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_Maßnahme, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_Maßnahme), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Status_Maßnahme), Fields)
            .Refresh()
        End With

        Select Case ID_JournalTyp
            Case eOrtJournalType.Gefaehrung
                Fields.Clear()
                Fields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Gefaehrdung))

                With txtDetailTyp
                    .IsSorted = True
                    ' The detail combo is cleared before loading, so only the dataset matching the
                    ' current type is offered.
                    .ClearDataTable()
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Gefaehrdung, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Gefaehrdung), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Gefaehrdung), Fields)
                    .Refresh()
                End With

            Case eOrtJournalType.Konflikt
                Fields.Clear()
                Fields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Konflikt))

                With txtDetailTyp
                    .IsSorted = True
                    .ClearDataTable()
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Konflikt, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Konflikt), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Konflikt), Fields)
                    .Refresh()
                End With

            Case eOrtJournalType.Massnahme
                Fields.Clear()
                Fields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Massnahme))

                With txtDetailTyp
                    .IsSorted = True
                    .ClearDataTable()
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Massnahme, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Massnahme), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Journal_Massnahme), Fields)
                    .Refresh()
                End With
        End Select

        ' JournalData
        With OrtJournalData

            txtBemerkung.Value = .Bemerkung
            txtBeschreibung.Value = .Beschreibung
            ' Nullable values are written only when present; otherwise the blanks from ClearData
            ' remain.
            If .Datum.HasValue Then txtDatum.Value = .Datum.Value.ToString("dd.MM.yyyy")
            If .Datum_Ende.HasValue Then txtDatumEnde.Value = .Datum_Ende.Value.ToString("dd.MM.yyyy")
            ' IDs are passed to the combos as text to match their value member.
            txtStatusMaßnahme.Value = CStr(OrtJournalData.ID_Status_Massnahme)
            txtDetailTyp.Value = CStr(OrtJournalData.ID_DetailTyp)
            If .Kosten_Massnahme.HasValue Then txtKostenMaßnahme.Value = CStr(OrtJournalData.Kosten_Massnahme.Value)
        End With

        ' In edit mode the heading depends on whether the entry already has a GUID. Example: a new
        ' Konflikt with an empty GUID shows "Konflikt hinzufügen".
        If IsReadOnly = False Then

            FormFooter.OKButtonVisible = True

            If OrtJournalData.GUID_GeometrieJournal.Trim = "" Then
                Select Case ID_JournalTyp
                    Case eOrtJournalType.Gefaehrung : KryptonHeaderMain.Values.Heading = "Gefährdung hinzufügen"
                    Case eOrtJournalType.Konflikt : KryptonHeaderMain.Values.Heading = "Konflikt hinzufügen"
                    Case eOrtJournalType.Massnahme : KryptonHeaderMain.Values.Heading = "Maßnahme hinzufügen"
                End Select
            Else
                Select Case ID_JournalTyp
                    Case eOrtJournalType.Gefaehrung : KryptonHeaderMain.Values.Heading = "Gefährdung bearbeiten"
                    Case eOrtJournalType.Konflikt : KryptonHeaderMain.Values.Heading = "Konflikt bearbeiten"
                    Case eOrtJournalType.Massnahme : KryptonHeaderMain.Values.Heading = "Maßnahme bearbeiten"
                End Select
            End If

            txtBeschreibung.Focus()
        Else
            FormFooter.OKButtonVisible = False
            txtBeschreibung.Focus()

            Select Case ID_JournalTyp
                Case eOrtJournalType.Gefaehrung : KryptonHeaderMain.Values.Heading = "Gefährdung anzeigen"
                Case eOrtJournalType.Konflikt : KryptonHeaderMain.Values.Heading = "Konflikt anzeigen"
                Case eOrtJournalType.Massnahme : KryptonHeaderMain.Values.Heading = "Maßnahme anzeigen"
            End Select
        End If

        ' Text fields and combos are made read-only, while the two date boxes are disabled as a
        ' whole.
        txtBemerkung.IsReadOnly = IsReadOnly
        txtBeschreibung.IsReadOnly = IsReadOnly

        txtDatum.Enabled = Not IsReadOnly
        txtDatumEnde.Enabled = Not IsReadOnly

        txtKostenMaßnahme.IsReadOnly = IsReadOnly
        txtStatusMaßnahme.IsReadOnly = IsReadOnly
        txtDetailTyp.IsReadOnly = IsReadOnly

        ' Daten laden
        FileViewer.SetGUIDParent(_GUID_GeometrieJournal, Not IsReadOnly)
        ' Binds the file list to the entry GUID, with editing allowed only outside read-only mode;
        ' for a new entry the GUID stays empty until SaveData rebinds it.
        FileViewer.RefreshData()
    End Sub

#End Region ' Methods

#Region "Private Methods"

    ''' <summary>
    ''' Date boxes are reset to Nothing, the text fields to "" and the two combos to "0".
    ''' </summary>
    Private Sub ClearData()

        txtBemerkung.Value = ""
        txtBeschreibung.Value = ""
        txtDatum.Value = Nothing
        txtDatumEnde.Value = Nothing
        txtKostenMaßnahme.Value = ""
        txtStatusMaßnahme.Value = CStr(0)
        txtDetailTyp.Value = CStr(0)

    End Sub

    ''' <summary>
    ''' DialogResult is set before Close so the caller of ShowDialog receives Cancel.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Dialog abbrechen
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Closes only when SaveData succeeds; on a validation or store failure the dialog stays open
    ''' with the input intact.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Daten speichern und schließen
        If SaveData() Then
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Rejects a blank description. For a new entry it first assigns location and type, then copies
    ''' the control values. Returns True only when Store succeeds.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim bNew As Boolean = False

        ' Daten checken
        If txtBeschreibung.Value.Trim = "" Then
            Application.ShowMsgBox_Error("Bitte geben Sie eine Bezeichnung für den Eintrag an.")
            Return False
        End If

        ' Operates on the cached object that the OrtJournalData property filled during Shown.
        With _OrtJournalData

            ' GUID_Table setzen
            If _GUID_GeometrieJournal.Trim = "" Then
                .GUID_Ort = _GUID_Ort
                .ID_JournalTyp = _ID_JournalTyp
                bNew = True
            End If

            ' Werte zuweisen
            .Bemerkung = txtBemerkung.Value.Trim
            .Beschreibung = txtBeschreibung.Value.Trim
            If IsDate(txtDatum.Value) Then .Datum = CDate(txtDatum.Value) Else .Datum = Nothing
            ' Tests the data object's type: for an existing entry that is the stored type, for a
            ' new one the _ID_JournalTyp just assigned. End date, status and cost are written only
            ' for Massnahme; other types leave those properties as loaded.
            If _OrtJournalData.ID_JournalTyp = eOrtJournalType.Massnahme Then
                If IsDate(txtDatumEnde.Value) Then .Datum_Ende = CDate(txtDatumEnde.Value) Else .Datum_Ende = Nothing
            End If
            .ID_DetailTyp = CInt(txtDetailTyp.Value)
            If _OrtJournalData.ID_JournalTyp = eOrtJournalType.Massnahme Then
                .ID_Status_Massnahme = CInt(txtStatusMaßnahme.Value)
            End If
            If _OrtJournalData.ID_JournalTyp = eOrtJournalType.Massnahme Then
                ' Parses the cost with CDbl_DE when it is numeric; any other text, including
                ' blank, clears it.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtKostenMaßnahme.Value) Then
                    .Kosten_Massnahme = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(txtKostenMaßnahme.Value)
                Else
                    .Kosten_Massnahme = Nothing
                End If
            End If

            ' Daten speichern
            If .Store(True) Then
                ' Copying the stored GUID into the field means a second save no longer takes the
                ' new-entry branch and the OrtJournalData getter keeps the same instance. The file
                ' list is rebound so files can now be attached.
                If bNew Then
                    _GUID_GeometrieJournal = .GUID_GeometrieJournal

                    ' GUID neuen Ort bei Files hinterlegen
                    FileViewer.SetGUIDParent(_GUID_GeometrieJournal, Not IsReadOnly)
                    FileViewer.RefreshData()

                End If

                Return True
            Else
                Application.ShowMsgBox_Error("Die Daten konnten nicht gespeichert werden.")
                Return False
            End If

        End With

    End Function

    ''' <summary>
    ''' Prüft, ob Daten gespeichert werden müssen, bevor Dateien angefügt werden können
    ''' </summary>
    ''' <returns>Return=True -> Dateien anfügen</returns>
    Private Function CheckFileAdd() As Boolean
        ' Files need a saved parent entry. For an unsaved one the user is asked to save, the
        ' description is checked with its own warning and focus, and SaveData runs without closing
        ' the dialog. Returns True when the entry was already saved or the save succeeded.
        If _GUID_GeometrieJournal.Trim = "" Then
            ' Neue GeometrieSpalte wurde noch nicht gespeichert
            If MessageBox.Show("Der Eintrag muss zunächst gespeichert werden, um Dateien zuordnen zu können." & ControlChars.NewLine & ControlChars.NewLine & "Möchten Sie den Eintrag jetzt speichern?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Return False
            End If

            ' Daten checken
            If txtBeschreibung.Value.Trim = "" Then
                MessageBox.Show("Bitte geben Sie eine Bezeichnung für den Eintrag an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtBeschreibung.Focus()
                Return False
            End If

            ' Daten speichern
            If Not SaveData() Then Return False

        End If

        Return True

    End Function

#End Region ' Private Methods

#Region "Files"

    Private Sub FilesList_FileAdd(sender As Object, e As EventArgs) Handles cmdFiles_Add.Click
        ' _IsReadOnly is the compiler-generated backing field of the IsReadOnly auto-property, so
        ' it holds the same value.
        If _IsReadOnly Then Exit Sub
        If Not CheckFileAdd() Then Exit Sub

        FileViewer.AddFiles(Nothing)
    End Sub

    Private Sub cmdFiles_Select_Click(sender As Object, e As EventArgs) Handles cmdFiles_Select.Click
        If _IsReadOnly Then Exit Sub
        If Not CheckFileAdd() Then Exit Sub

        FileViewer.SelectFile()
    End Sub

    Private Sub cmdFiles_SaveZip_Click(sender As Object, e As EventArgs) Handles cmdFiles_SaveZip.Click
        ' Saving the files as a zip is not blocked in read-only mode, unlike adding or selecting
        ' files.
        FileViewer.SaveZip()
    End Sub

#End Region ' Files

#Region "Datum"

    Private Sub txtDatum_ButtonClick(ByVal Sender As Object) Handles txtDatum.ButtonClick
        ' The menu button opens the menu at the mouse cursor, while the keyboard handlers below
        ' use a fixed spot.
        _ContextMenu_Datum.Show(MousePosition)
    End Sub

    Private Sub txtDatumEnde_ButtonClick(ByVal Sender As Object) Handles txtDatumEnde.ButtonClick
        _ContextMenu_DatumEnde.Show(MousePosition)
    End Sub

    ''' <summary>
    ''' Enter, or Alt together with Down, opens the end-date menu at point (100, 21) in header
    ''' coordinates converted to screen.
    ''' </summary>
    Private Sub txtDatumEnde_ControlKeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatumEnde.ControlKeyDown
        Select Case e.KeyCode
            Case Keys.Return ' Enter
                _ContextMenu_DatumEnde.Show(KryptonHeaderMain.PointToScreen(New Point(100, 21)))

            Case Keys.Down ' Pfeil runter
                If e.Alt = True Then
                    _ContextMenu_DatumEnde.Show(KryptonHeaderMain.PointToScreen(New Point(100, 21)))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Same keys and the same fixed point as the end-date handler, but for the start-date menu.
    ''' </summary>
    Private Sub txtDatum_ControlKeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.ControlKeyDown
        Select Case e.KeyCode
            Case Keys.Return ' Enter
                _ContextMenu_Datum.Show(KryptonHeaderMain.PointToScreen(New Point(100, 21)))

            Case Keys.Down ' Pfeil runter
                If e.Alt = True Then
                    _ContextMenu_Datum.Show(KryptonHeaderMain.PointToScreen(New Point(100, 21)))
                End If
        End Select
    End Sub

#End Region ' Datum

End Class
