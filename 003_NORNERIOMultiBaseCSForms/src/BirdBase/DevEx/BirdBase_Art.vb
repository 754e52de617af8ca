' Edits or displays the species, age, sex and host-bird fields of one bird observation inside a
' layout group with its own header buttons. The host sets Application, Beobachtung, Beringung and
' CanEdit, then calls RefreshData. In edit mode RefreshData loads lookup tables through CheckCombo
' and selects IDs; in read-only mode it writes plain display text. It then refreshes host-bird
' visibility, required-field marks and header buttons. SaveData writes numeric field values back
' into the same Beobachtung object, and PruefePflichtfelder reports missing entries for
' reading-type observations. Header buttons and the context menu appear only once an Application
' is assigned, because building them needs its icon resources.
#Region "Imports"
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
#End Region
Namespace BirdBase.DevEx
''' <summary>
''' Holds four FilterTextBox fields; the host-bird field is shown only for one species, and all
''' lookups go through the application's ComboBoxDatasets.
''' </summary>
Public Class BirdBase_Art
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Eigenschaften"
    ''' <summary>
    ''' Passed as the module argument to every StdDataTable call in CheckCombo.
    ''' </summary>
    Private Const cID_Modul As Integer = 14
    ''' <summary>
    ''' Species ID that makes the host-bird field visible; RefreshWirtsvogel compares it with the
    ''' entered or stored species.
    ''' </summary>
    Private Const cID_Art_Kuckuck As Integer = 391

    ''' <summary>
    ''' Identifier of the only context-menu entry; Menu_Clicked matches the clicked entry's
    ''' identifier against it.
    ''' </summary>
    Private Const cMenu_ShowArtensteckbrief As Integer = 400002
    ''' <summary>
    ''' Created with the control and reused; it builds the context menu and looks entries up by
    ''' identifier in ShowMenu.
    ''' </summary>
    Private ReadOnly _MenuHelfer As NORNERIO.Standard.DevEx.clsContextMenu = New NORNERIO.Standard.DevEx.clsContextMenu
    Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Observation being edited; most methods exit early or skip work while it is Nothing.
    ''' </summary>
    Private _Beobachtung As BaseClasses.clsBirdBaseBeobachtung = Nothing
    ''' <summary>
    ''' Ringing record used only as a source: CopyArt copies from it and focus hints show its
    ''' values, but nothing here writes to it.
    ''' </summary>
    Private _Beringung As BaseClasses.clsBirdBaseBeobachtung = Nothing
    ''' <summary>
    ''' Besides the read-only flags, this decides whether RefreshData loads lookup tables or shows
    ''' plain text.
    ''' </summary>
    Private _CanEdit As Boolean = False
    Private _IsShowMenu As Boolean = False
    Private _ContextMenu As DevExpress.Utils.Menu.DXPopupMenu = Nothing
    ''' <summary>
    ''' Also serves as the marker that CreateHeaderButtons has already run.
    ''' </summary>
    Private _cmdKopieren As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    Private _cmdMenu As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing

    <ComponentModel.Browsable(False)>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            ' Buttons are built only for a non-Nothing application, since NeuerKopfknopf reads
            ' icons from it; later reassignments do not rebuild them because of the guard in
            ' CreateHeaderButtons.
            If _App Is Nothing = False Then CreateHeaderButtons()
        End Set
    End Property

    Public Property Beobachtung() As BaseClasses.clsBirdBaseBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set(value As BaseClasses.clsBirdBaseBeobachtung)
            _Beobachtung = value
        End Set
    End Property

    Public Property Beringung() As BaseClasses.clsBirdBaseBeobachtung
        Get
            Return _Beringung
        End Get
        Set(value As BaseClasses.clsBirdBaseBeobachtung)
            _Beringung = value
        End Set
    End Property

    Public Property CanEdit() As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value
            ' Updates read-only states and the copy button at once but does not reload values;
            ' RefreshData is needed to switch between lookup IDs and display text.
            RefreshEnabled()
        End Set
    End Property

    Public Property IsShowMenu() As Boolean
        Get
            Return _IsShowMenu
        End Get
        Set(value As Boolean)
            _IsShowMenu = value
            ' Only toggles the menu button's visibility; before the buttons exist the value is
            ' stored and applied when CreateHeaderButtons calls RefreshHeaderButtons.
            RefreshHeaderButtons()
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property ID_Art() As Integer
        Get
            ' In read-only mode txtArt holds the display name rather than an ID, so this returns 0
            ' there.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtArt.Value) Then
                Return Me.txtArt.Value
            Else
                Return 0
            End If
        End Get
    End Property
#End Region

#Region "Ereignisse"
    ''' <summary>
    ''' Raised on each focus of any of the four fields; Hilfetext is empty unless a ringing hint
    ''' applies.
    ''' </summary>
    Public Event FeldFokussiert(Sender As Object, Hilfetext As String)
    Public Event ArtChanged()
    ''' <summary>
    ''' Raised from the context menu with the current species ID, and only when that ID is positive.
    ''' </summary>
    Public Event ShowArtensteckbrief(ID_Art As Integer)
#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' Runs RefreshWirtsvogel with no observation and CanEdit False, so the host-bird item starts
    ''' hidden.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        RefreshWirtsvogel()

    End Sub

    Public Sub Clear()
        ' Only the values are reset; the loaded lookup tables stay, so the next CheckCombo reuses
        ' them. ClearDataTables forces a reload instead.
        Me.txtArt.Value = ""
        Me.txtAlter.Value = ""
        Me.txtGeschlecht.Value = ""
        Me.txtWirtsvogel.Value = ""
    End Sub
#End Region

#Region "Öffentliche Funktionen"
    Public Sub ClearDataTables()
        ' With the tables set to Nothing, the next CheckCombo for each field rebuilds its table
        ' through AddDataTable.
        Me.txtArt.DataTable = Nothing
        Me.txtAlter.DataTable = Nothing
        Me.txtGeschlecht.DataTable = Nothing
        Me.txtWirtsvogel.DataTable = Nothing
    End Sub

    Public Sub ClosePopups()
        Me.txtArt.ClosePopup(False)
        Me.txtAlter.ClosePopup(False)
        Me.txtGeschlecht.ClosePopup(False)
        Me.txtWirtsvogel.ClosePopup(False)
    End Sub

    Public Sub RefreshData()

        ' Clearing first makes a Nothing observation leave all four fields empty instead of
        ' showing the previous record.
        Clear()
        If _Beobachtung Is Nothing Then Exit Sub

        ' Edit mode needs the lookup tables so the user can pick values. CheckCombo falls back to
        ' the observation's own ID when it is given an empty value.
        If _CanEdit Then
            CheckCombo(Me.txtArt, _Beobachtung.ID_Art)
            CheckCombo(Me.txtAlter, _Beobachtung.ID_Alter)
            CheckCombo(Me.txtGeschlecht, _Beobachtung.ID_Geschlecht)
            CheckCombo(Me.txtWirtsvogel, _Beobachtung.ID_Art_Wirtsvogel)
        Else
            ' Read-only mode writes display text directly, so ID_Art returns 0 afterwards and
            ' RefreshWirtsvogel has to use the stored ID.
            Me.txtAlter.Value = _Beobachtung.Alter
            Me.txtGeschlecht.Value = _Beobachtung.Geschlecht
            Me.txtArt.Value = Artname(_Beobachtung.ArtData)
            Me.txtWirtsvogel.Value = Artname(_Beobachtung.ArtDataWirtsvogel)
        End If

        ' These refreshes read the field values set above, so they must run after them.
        RefreshWirtsvogel()
        RefreshPflichtfelder()
        RefreshHeaderButtons()

    End Sub

    ''' <summary>
    ''' Writes only into the in-memory object held by Beobachtung; nothing in this method persists
    ''' it.
    ''' </summary>
    Public Sub SaveData()

        If _Beobachtung Is Nothing Then Exit Sub

        With _Beobachtung
            ' Each ID is written only when its field holds a number. An empty or non-numeric field
            ' leaves the observation's existing ID unchanged rather than clearing it.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtArt.Value) Then .ID_Art = Me.txtArt.Value
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtGeschlecht.Value) Then .ID_Geschlecht = Me.txtGeschlecht.Value
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtAlter.Value) Then .ID_Alter = Me.txtAlter.Value
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtWirtsvogel.Value) Then .ID_Art_Wirtsvogel = Me.txtWirtsvogel.Value
        End With

    End Sub

    Public Sub RefreshEnabled()

        ' Parsed as a comparison, so each field is read-only exactly when CanEdit is False. The
        ' host-bird field is handled in RefreshWirtsvogel because it also depends on the species.
        Me.txtArt.IsReadOnly = _CanEdit = False
        Me.txtArt.IsButtonEnabled = _CanEdit
        Me.txtAlter.IsReadOnly = _CanEdit = False
        Me.txtAlter.IsButtonEnabled = _CanEdit
        Me.txtGeschlecht.IsReadOnly = _CanEdit = False
        Me.txtGeschlecht.IsButtonEnabled = _CanEdit

        RefreshWirtsvogel()
        RefreshHeaderButtons()

    End Sub

    Public Sub RefreshWirtsvogel()

        ' Example: in edit mode with 391 chosen, ID_Art is 391 and the item shows. In read-only
        ' mode txtArt holds a name, so ID_Art is 0 and the stored _Beobachtung.ID_Art decides
        ' instead.
        Dim IsKuckuck As Boolean = ID_Art = cID_Art_Kuckuck OrElse (_CanEdit = False AndAlso _Beobachtung Is Nothing = False AndAlso _Beobachtung.ID_Art = cID_Art_Kuckuck)

        Me.itemWirtsvogel.Visibility = IIf(IsKuckuck, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never)
        ' The field is editable only when it is shown and editing is allowed; otherwise it is
        ' read-only and also skipped by Tab.
        Me.txtWirtsvogel.IsReadOnly = (IsKuckuck = False OrElse Me._CanEdit = False)
        Me.txtWirtsvogel.IsButtonEnabled = IsKuckuck AndAlso _CanEdit
        Me.txtWirtsvogel.TabStop = IsKuckuck

        ' Runs after the visibility change, so it sees the updated layout.
        MeldeInhaltshoehe()

    End Sub

    Public Sub RefreshPflichtfelder()

        If _App Is Nothing Then Exit Sub
        ' Marks appear only when the user option is on and the observation is a reading
        ' (Ablesung), the same case that PruefePflichtfelder checks.
        Dim DatenpflichtKennzeichnen As Boolean = _App.Optionen.ViewSettings.IsMarkRequiredControls AndAlso _Beobachtung Is Nothing = False AndAlso _Beobachtung.ID_FundTyp = clsEnums.eFundTyp.Ablesung

        NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtArt, DatenpflichtKennzeichnen)
        NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(Me.txtAlter, DatenpflichtKennzeichnen)

    End Sub

    ''' <summary>
    ''' Erstellt für die Befundgruppe die Kopfknöpfe.
    ''' </summary>
    Private Sub CreateHeaderButtons()
        ' Makes the method run once: a second Application assignment returns here without
        ' duplicating buttons or the click handler.
        If _cmdKopieren Is Nothing = False Then Exit Sub

        'Header-Items anlegen
        _cmdKopieren = NeuerKopfknopf("Angaben aus der Beringung übernehmen", Standard.RessourcenFiles.eIcons16.icon_Copy_16x16)
        _cmdMenu = NeuerKopfknopf("Weitere Funktionen", Standard.RessourcenFiles.eIcons16.Zahnrad_24x24)

        'Buttons in die Gruppe einfügen
        Me.Root.CustomHeaderButtons.Clear()
        Me.Root.CustomHeaderButtons.Add(_cmdKopieren)
        Me.Root.CustomHeaderButtons.Add(_cmdMenu)
        ' Attached only once because of the guard above; HeaderButton_Click tells the two buttons
        ' apart by reference.
        AddHandler Me.Root.CustomButtonClick, AddressOf HeaderButton_Click

        'Kontextmenü anlegen
        _ContextMenu = _MenuHelfer.MenueAnlegen(Me)
        ' The entry is registered under cMenu_ShowArtensteckbrief, which Menu_Clicked later reads
        ' back through KennungVon.
        _MenuHelfer.EintragAnlegen(Me._ContextMenu, cMenu_ShowArtensteckbrief, "Artensteckbrief", Nothing, "Artensteckbrief", AddressOf Menu_Clicked)

        'Sichtbarkeit und Aktivitätszustand der Kopfknöpfe aktualisieren
        RefreshHeaderButtons()

    End Sub

    ''' <summary>
    ''' Erstellt für die Befundgruppe einen neuen Kopfknopf und gibt diesen als Rückgabewert zurück.
    ''' </summary>
    Private Function NeuerKopfknopf(sToolTip As String, nIcon As Standard.RessourcenFiles.eIcons16) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        Dim lHeaderItem As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton

        With lHeaderItem
            .Caption = sToolTip
            ' Requires _App; this is reached only after the Application setter has checked it.
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
            .ToolTip = sToolTip
            ' The caption is set but hidden, so its text appears only as the tooltip on the icon.
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With

        Return lHeaderItem
    End Function

    Private Sub RefreshHeaderButtons()
        ' There is nothing to update before CreateHeaderButtons has run. Earlier IsShowMenu and
        ' CanEdit changes take effect when it calls this method.
        If _cmdKopieren Is Nothing = True Then Exit Sub

        'Kopieren aktivieren wenn Beobachtung und Beringung verfügbar sind und editiert werden darf
        _cmdKopieren.Enabled = _Beobachtung Is Nothing = False AndAlso _
            _Beringung Is Nothing = False AndAlso _
            _Beobachtung.ID_FundTyp <> 540 AndAlso _
            _CanEdit

        'Knopf mit Menü anzeigen
        _cmdMenu.Visible = _IsShowMenu
    End Sub

    Private Sub HeaderButton_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If e Is Nothing = True OrElse e.Button Is Nothing = True Then Exit Sub 'Nächste Schritte nur bei verfügbaren Buttons ausführen
        ' Compared by reference, so only the exact instances created in CreateHeaderButtons are
        ' recognised.
        If e.Button Is _cmdKopieren = True Then CopyArt()
        If e.Button Is _cmdMenu = True Then ShowMenu()
    End Sub

    ''' <summary>
    ''' Zeigt das Kontext Menü an den Knopfpositionen an
    ''' </summary>
    Private Sub ShowMenu()
        ' The menu exists only after CreateHeaderButtons. The entry below is enabled only when
        ' txtArt holds a positive numeric species ID.
        If _ContextMenu Is Nothing Then Exit Sub 'Nächste Schritte nur bei verfügbarem Kontext Menü ausführen

        'Menüeinträge anpassen
        _MenuHelfer.Eintrag(cMenu_ShowArtensteckbrief).Enabled = ID_Art > 0

        'Kontext Menü anzeigen
        Dim _MenuPos As Point = New Point(Me.Width - 5, 24)
        ' The position is relative to this control: 5 pixels left of its right edge and 24 pixels
        ' down, near the top-right corner.
        _ContextMenu.ShowPopup(Me, _MenuPos)

    End Sub
    ''' <summary>
    ''' Wird aufgerufen, wenn einer der Menüeinträge des Kontextmenüs angeklickt wurde
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As System.EventArgs)
        ' The identifier is the one given to EintragAnlegen; a non-numeric identifier ends the
        ' handler.
        Dim Kennung As Object = NORNERIO.Standard.DevEx.clsContextMenu.KennungVon(sender)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Kennung) = False Then Exit Sub
        Dim Index As Integer = Kennung

        Select Case Index
            Case cMenu_ShowArtensteckbrief
                ' Checked again because the species may have changed since the menu was opened;
                ' only positive IDs go to the host.
                If Not ID_Art <= 0 Then
                    RaiseEvent ShowArtensteckbrief(ID_Art)
                End If
        End Select
    End Sub

    ''' <summary>
    '''  Übernimmt die Werte aus der Beringung
    ''' </summary>
    Public Sub CopyArt()
        'Voraussetzungen zur Anwendung der Funktion prüfen und gegebenenfalls beenden
        If _CanEdit = False Then Exit Sub 'Daten können nicht bearbeitet werden
        If _Beobachtung Is Nothing Then Exit Sub 'Es ist keine Beobachtung verfügbar
        If _Beringung Is Nothing Then Exit Sub 'Es ist keine Beringung verfügbar
        ' Reading-type observations keep their own species and sex, so nothing is copied for them.
        If _Beobachtung.ID_FundTyp = clsEnums.eFundTyp.Ablesung Then Exit Sub 'Wenn die Beobachtung eine Ablesung ist, wird nicht kopiert

        ' Only species and sex are copied; age and host bird stay as they are. CheckCombo also
        ' loads the lookup tables if they are missing.
        CheckCombo(Me.txtArt, _Beringung.ID_Art)
        CheckCombo(Me.txtGeschlecht, _Beringung.ID_Geschlecht)
    End Sub

    ''' <summary>
    ''' Gibt die Art des Vogels entsprechend dem Artanzeigemodus zurück
    ''' </summary>
    Private Function Artname(oArt As BaseClasses.clsArtData) As String
        ' Returns an empty string when there is no species data or no application to read the
        ' display mode from.
        If oArt Is Nothing Then : Return ""
        ElseIf _App Is Nothing = True Then : Return ""
        ElseIf _App.Optionen.Options.ArtDisplayModus = BaseClasses.clsEnums.eArtDisplayModus.UserdefineName Or _
                _App.Optionen.Options.ArtDisplayModus = BaseClasses.clsEnums.eArtDisplayModus.DeutscherName Then
            Return oArt.Art_German
        Else
            Dim sArtname As String = oArt.Art_BirdBase
            ' Example: with a display mode other than the two German-name modes and a blank
            ' BirdBase name, this returns the scientific name with author.
            If sArtname.Trim = "" Then sArtname = oArt.Art_Wissenschaftlich_Autor
            Return sArtname
        End If
    End Function

    Private Sub CheckCombo(Control As Object, Optional sValue As String = "")
        ' Shared by all four branches; each branch clears it before filling it.
        Dim Columns As New List(Of String)

        ' Without an application or an observation no lookup table can be built and no default ID
        ' read, so the method does nothing.
        If _App Is Nothing Then Exit Sub
        If _Beobachtung Is Nothing Then Exit Sub

        '--------------------------------------------------------------------------------------
        '//// Art ////////////////////////////////////////////////////////////////////////////
        If (Control Is Me.txtArt) Then
            ' An empty value falls back to the observation's own ID. This branch trims first, so
            ' whitespace also counts as empty here, unlike in the other branches.
            If sValue.Trim = "" Then sValue = _Beobachtung.ID_Art

            ' The species table is rebuilt when it is absent or when the shared Standardarten
            ' dataset is no longer cached. Otherwise the existing table is kept and only its
            ' columns and added values are reset.
            If Me.txtArt.DataTable Is Nothing = True Or Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Standardarten) Then
                Columns.Clear()
                Columns.Add("Art_User_Display")

                With Me.txtArt
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.SmallTextbox
                    .OwnerForm = Me.ParentForm
                    ' Only species with a non-empty BirdBase code are offered, shown in the
                    ' Art_User_Display column.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Standardarten, True, 4, cID_Modul, "Art_Kuerzel_BirdBase <> ''", ""), "Art_User_Display", _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Standardarten), Columns)
                End With
            Else
                Columns.Clear()
                Columns.Add("Art_User_Display")
                Me.txtArt.VisibleColumns = Columns
                _App.NetObjects.ComboBoxDatasets.ClearValues(Me.txtArt.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Standardarten)
            End If
            ' Set on both paths so that a reused table also displays the user-name column.
            If Not Me.txtArt.DisplayMember = "Art_User_Display" Then Me.txtArt.DisplayMember = "Art_User_Display"

            ' If the selected ID is not among the table's rows, it is added before Value is set,
            ' so the field can hold IDs that fall outside the filter.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtArt.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Standardarten, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(Me.txtArt.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Standardarten, sValue)
            End If

            If Me.txtArt.MustRefresh Then Me.txtArt.Refresh()
            ' Value is set last, after the table contains the ID and has been refreshed.
            Me.txtArt.Value = sValue

            'Setzt die Suchparameter
            With Me.txtArt
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False
            End With
        End If

        '--------------------------------------------------------------------------------------
        '//// Alter //////////////////////////////////////////////////////////////////////////
        If (Control Is Me.txtAlter) Then
            ' Age and sex tables are built only when absent; unlike the species table, the cache
            ' state is not checked.
            If sValue = "" Then sValue = _Beobachtung.ID_Alter
            'Ermittelt den entsprechenden Wert für die Kategorien
            If Me.txtAlter.DataTable Is Nothing Then
                Columns.Clear()
                Columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Kategorien_Alter))

                With Me.txtAlter
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.SmallTextbox
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Kategorien_Alter, True, 0, cID_Modul, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Kategorien_Alter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Kategorien_Alter), Columns)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(Me.txtAlter.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorien_Alter)
            End If
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtAlter.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorien_Alter, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(Me.txtAlter.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Kategorien_Alter, sValue)
            End If

            If Me.txtAlter.MustRefresh Then Me.txtAlter.Refresh()
            Me.txtAlter.Value = sValue

            'Setzt die Suchparameter
            With Me.txtAlter
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False
                ' Keeps text searches off the ID column of the age table.
                .ExcludeSearchColumns.Add("ID_Alter")
            End With

        End If

        '--------------------------------------------------------------------------------------
        '//// Geschlecht /////////////////////////////////////////////////////////////////////
        If (Control Is Me.txtGeschlecht) Then
            If sValue = "" Then sValue = _Beobachtung.ID_Geschlecht
            'Ermittelt den entsprechenden Wert für die Kategorien
            If Me.txtGeschlecht.DataTable Is Nothing Then
                Columns.Clear()
                Columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht))

                With Me.txtGeschlecht
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.SmallTextbox
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht, True, 0, cID_Modul, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht), Columns)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(Me.txtGeschlecht.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Geschlecht)
            End If
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtGeschlecht.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Geschlecht, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(Me.txtGeschlecht.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Geschlecht, sValue)
            End If

            If Me.txtGeschlecht.MustRefresh Then Me.txtGeschlecht.Refresh()
            Me.txtGeschlecht.Value = sValue

            'Setzt die Suchparameter
            With Me.txtGeschlecht
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False
            End With

        End If

        '--------------------------------------------------------------------------------------
        '//// Wirtsvogel/////////////////////////////////////////////////////////////////////
        If (Control Is Me.txtWirtsvogel) Then
            ' Mirrors the species branch but uses its own table and a different row filter.
            If sValue = "" Then sValue = _Beobachtung.ID_Art_Wirtsvogel

            If Me.txtWirtsvogel.DataTable Is Nothing = True Or Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Standardarten) Then
                Columns.Clear()
                Columns.Add("Art_User_Display")

                With Me.txtWirtsvogel
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.SmallTextbox
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Standardarten, True, 4, cID_Modul, "ID_Art < 9999991", ""), "Art_User_Display", _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Standardarten), Columns)
                End With
            Else
                Columns.Clear()
                Columns.Add("Art_User_Display")
                Me.txtWirtsvogel.VisibleColumns = Columns
                _App.NetObjects.ComboBoxDatasets.ClearValues(Me.txtWirtsvogel.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Standardarten)
            End If
            If Not Me.txtWirtsvogel.DisplayMember = "Art_User_Display" Then Me.txtWirtsvogel.DisplayMember = "Art_User_Display"

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(Me.txtWirtsvogel.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Standardarten, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(Me.txtWirtsvogel.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Standardarten, sValue)
            End If

            If Me.txtWirtsvogel.MustRefresh Then Me.txtWirtsvogel.Refresh()
            Me.txtWirtsvogel.Value = sValue

            'Setzt die Suchparameter
            With Me.txtWirtsvogel
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False
            End With
        End If

    End Sub


    ''' <summary>
    ''' Keeps the host-bird row in step with the species before notifying the host.
    ''' </summary>
    Private Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
        RefreshWirtsvogel()
        RaiseEvent ArtChanged()
    End Sub

    Private Sub Eingabe_GotFocusEx(Sender As Object) Handles txtArt.GotFocusEx, txtAlter.GotFocusEx, txtGeschlecht.GotFocusEx, txtWirtsvogel.GotFocusEx
        Dim Hilfetext As New Text.StringBuilder
        Dim Wert As String = ""
        Dim ZeigeKeineAuswahl As Boolean = True

        ' Hints are built only for Brut and BirdTable observations that have a ringing record. In
        ' every other case the event still fires, with an empty text.
        If _Beobachtung Is Nothing = False Then
            Select Case _Beobachtung.ID_FundTyp
                Case clsEnums.eFundTyp.Brut, clsEnums.eFundTyp.BirdTable
                    If _Beringung Is Nothing = False Then

                        If Sender Is Me.txtArt Then
                            If _Beringung.ArtData Is Nothing Then
                                Wert = ""
                            Else
                                ' Uses the same fallback as Artname (BirdBase name, else
                                ' scientific name with author), but ignores the display mode.
                                Wert = IIf(_Beringung.ArtData.Art_BirdBase = "", _Beringung.ArtData.Art_Wissenschaftlich_Autor, _Beringung.ArtData.Art_BirdBase)
                            End If
                        End If
                        If Sender Is Me.txtAlter Then
                            Wert = _Beringung.Alter
                        End If
                        If Sender Is Me.txtGeschlecht Then
                            Wert = _Beringung.Geschlecht
                        End If
                        If Sender Is Me.txtWirtsvogel Then
                            If _Beringung.ArtDataWirtsvogel Is Nothing Then
                                Wert = ""
                            Else
                                Wert = IIf(_Beringung.ArtDataWirtsvogel.Art_BirdBase = "", _Beringung.ArtDataWirtsvogel.Art_Wissenschaftlich_Autor, _Beringung.ArtDataWirtsvogel.Art_BirdBase)
                            End If
                        End If

                        ' ZeigeKeineAuswahl is always True here, so an empty ringing value becomes
                        ' a placeholder and the hint in this branch is never empty.
                        If ZeigeKeineAuswahl And Wert.Trim = "" Then
                            Wert = "- keine Auswahl -"
                        End If
                        If Not Wert.Trim = "" Then
                            Hilfetext.Append("Wert bei Beringung: ")
                            Hilfetext.Append(Wert)
                        End If

                    End If
            End Select
        End If

        RaiseEvent FeldFokussiert(Sender, Hilfetext.ToString)
    End Sub

    Public Sub FokusArt()
        txtArt.Focus()
    End Sub

    Public Sub FokusAlter()
        txtAlter.Focus()
    End Sub

    ''' <summary>
    ''' HatFokus is ByRef so that several checks can share it: only the first failing field across
    ''' all of them receives focus.
    ''' </summary>
    Public Function PruefePflichtfelder(ByRef HatFokus As Boolean) As List(Of String)
        Dim Fehler As New List(Of String)

        If _Beobachtung Is Nothing Then Return Fehler
        ' Only reading observations are validated; for any other type an empty list is returned.
        If Not _Beobachtung.ID_FundTyp = clsEnums.eFundTyp.Ablesung Then Return Fehler

        'Prüft die Artangabe
        If Feldwert(txtArt) = "" OrElse _
                Feldwert(txtArt) = "0" Then
            ' Example: with both fields empty and HatFokus False, the result has two messages,
            ' species gets focus and HatFokus becomes True, so age does not take focus.
            Fehler.Add("Bitte geben Sie eine Vogelart an.")
            If HatFokus = False Then : FokusArt() : HatFokus = True : End If
        End If

        'Prüft die Altersfelder
        If Feldwert(txtAlter) = "" OrElse _
                Feldwert(txtAlter) = "0" Then
            Fehler.Add("Bitte geben Sie ein Alter an.")
            If HatFokus = False Then : FokusAlter() : HatFokus = True : End If
        End If

        Return Fehler
    End Function

    Private Function Feldwert(oFeld As NORNERIO.Standard.Controls.DevEx.FilterTextBox) As String
        ' Trimmed so that blank input counts as empty; callers treat "0" as empty separately.
        Return NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oFeld.Value, "").Trim
    End Function

#End Region

End Class
End Namespace
