' Dialog for creating and editing a single spatial unit (clsRegion). It loads the record's values
' into editor controls, enables them according to the user's rights, and writes them back on OK or
' "Speichern und neu". The record is held in _Region and resolved lazily from _GUID_Region by the
' oRegion getter, and both the oRegion and GUID_Region setters end in LoadData. LoadData fills the
' editors first and then recomputes rights and button states. Saving runs CanStore for the
' permission and name checks, then Store, which writes only when something differs and raises
' Region_AddNew or Region_Edit. A header check button toggles the record's owner ("official"
' status) and saves at once through the same Store path.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class frmEditRegion
#Region "Felder und Konstanten"
    Private Const cRegistryName As String = "Forms.frmEditRegion"
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditRegion"

    ''' <summary>
    ''' Current record, Nothing until the oRegion getter or setter fills it. It must match
    ''' _GUID_Region, or the oRegion getter replaces it with a record built from that key.
    ''' </summary>
    Private _Region As clsRegion = Nothing
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Key the oRegion getter builds the record from, empty for a record not yet stored. CanStore
    ''' uses it to choose between the add-new and the edit right.
    ''' </summary>
    Private _GUID_Region As String = ""
    Private _GUID_Parent As String = ""
    ''' <summary>
    ''' Reason text for a denied edit. CanEditText returns it only while CanEdit is False.
    ''' </summary>
    Private _CanEditText As String = ""
    ''' <summary>
    ''' Result reported when the dialog is cancelled. It stays Cancel until a save through
    ''' "Speichern und neu" or OK sets it to OK, so cancelling after a save-and-new still reports OK
    ''' to the caller.
    ''' </summary>
    Private _DialogResult As DialogResult = System.Windows.Forms.DialogResult.Cancel
    ''' <summary>
    ''' Header button that shows and toggles the official status. It is created once by
    ''' Kopfschaltflaeche_Init and stays Nothing while no application is set.
    ''' </summary>
    Private _cmdOffiziell As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
    ''' <summary>
    ''' Guard held while the code itself changes the header button's style or checked state. It
    ''' makes Kopfschaltflaeche_Click ignore any Checked/Unchecked events raised meanwhile instead
    ''' of treating them as user clicks.
    ''' </summary>
    Private _SetzeOffiziell As Boolean = False
    ''' <summary>
    ''' True only during OffiziellSpeichern, so that Store counts an owner change as a change even
    ''' when no editor value differs.
    ''' </summary>
    Private _OwnerGeaendert As Boolean = False
#End Region

#Region "Souveräne Ereignisse"
    ''' <summary>
    ''' Raised by Store after an existing record was written, with its key.
    ''' </summary>
    Public Event Region_Edit(ByVal GUID_Region As String)
    ''' <summary>
    ''' Raised by Store after a new record was written, with the key it has after storing and its
    ''' parent key.
    ''' </summary>
    Public Event Region_AddNew(ByVal GUID_Region As String, ByVal GUID_Parent As String)
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Setting the application also runs InitForm, which does nothing while the value is Nothing.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Evaluates CanEdit on every read, so the rights check runs again each time. Returns "" when
    ''' editing is allowed.
    ''' </summary>
    Private ReadOnly Property CanEditText As String
        Get
            If CanEdit() Then
                Return ""
            Else
                Return _CanEditText
            End If
        End Get
    End Property

    ' Abfragen, ob dieser Datensatz bearbeitet werden darf
    Private ReadOnly Property CanEdit As Boolean
        Get
            ' Without a record, the question is whether a new one may be created, and _CanEditText
            ' is set here only in the denied case. With a record, both the decision and the reason
            ' come from the record's own CanEdit.
            If _Region Is Nothing Then
                ' Keine Region ausgewählt => Rechte für das Anlegen einer neuen Region?
                If Not _App.User.HasRights(clsEnums.eUserRights.AddNewRegion, "", "", "") Then
                    _CanEditText = "Sie besitzen keine Rechte eine neue räumliche Einheit anzulegen."
                    Return False
                End If
            Else
                ' Region ist bereits vorhanden. 
                Return _Region.CanEdit(_CanEditText)
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The getter builds the record on demand. When none is held, or the held record's key no
    ''' longer matches _GUID_Region by GUID_Equal, a new clsRegion is created from _App and
    ''' _GUID_Region. Reading oRegion therefore never yields Nothing, but it can replace _Region.
    ''' </summary>
    Public Property oRegion() As clsRegion
        Get
            If _Region Is Nothing Then
                _Region = New clsRegion(_App, _GUID_Region)
            ElseIf Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Region, _Region.GUID_Region) Then
                _Region = New clsRegion(_App, _GUID_Region)
            End If
            Return _Region
        End Get
        Set(value As clsRegion)
            ' Adopts the record and copies its key, so the getter keeps this instance rather than
            ' rebuilding it, then reloads the editors.
            _Region = value
            _GUID_Region = _Region.GUID_Region
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' Prefers the held record's key, which after storing a new record is the key it received.
    ''' </summary>
    Public Property GUID_Region() As String
        Get
            If _Region Is Nothing Then
                Return _GUID_Region
            End If
            Return _Region.GUID_Region
        End Get
        Set(ByVal Value As String)
            ' Drops the held record, so LoadData's first read of oRegion builds a fresh record for
            ' this key. An empty key yields an empty record for a new entry, which "Speichern und
            ' neu" relies on.
            _GUID_Region = Value
            _Region = Nothing
            LoadData()
        End Set
    End Property


    Public Property GUID_Parent() As String
        Get
            If oRegion Is Nothing Then
                Return _GUID_Parent
            End If
            Return oRegion.GUID_Parent
        End Get
        Set(ByVal Value As String)
            ' The parent key is stored trimmed, both in the field and on the current record; going
            ' through oRegion builds that record first if none is held.
            _GUID_Parent = Value.Trim
            oRegion.GUID_Parent = Value.Trim
        End Set
    End Property

    Public ReadOnly Property hWnd() As Integer
        Get
            Return Handle
        End Get
    End Property
#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' No record is loaded here, so _Region stays Nothing until GUID_Region or oRegion is set.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.Application = Application
        ' InitForm has already run once through the Application setter. The guard in
        ' Kopfschaltflaeche_Init keeps this second run from adding the header button or its
        ' handlers twice.
        InitForm()
    End Sub

    ''' <summary>
    ''' Opens an existing record: setting GUID_Region loads it and fills the editors.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Region As String)
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.Application = Application
        Me.GUID_Region = GUID_Region
        InitForm()
    End Sub

    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Parent As String, ByVal GUID_User As String)
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Me.Application = Application
        InitForm()
        ' Prepares a new record under the given parent and user. Assigning it through oRegion
        ' stores it in _Region and triggers LoadData.
        Dim NeueRegion As New clsRegion(Application, "")
        NeueRegion.GUID_Parent = GUID_Parent
        NeueRegion.GUID_User = GUID_User
        oRegion = NeueRegion
    End Sub
#End Region

#Region "Private Eigenschaften"
    ''' <summary>
    ''' Exits while no application is set, since the header button's icon comes from _App. Otherwise
    ''' sets the footer captions and marks itemRegion as a required field.
    ''' </summary>
    Private Sub InitForm()
        If _App Is Nothing Then Exit Sub

        ' Kopfschaltfäche für Obejektart "Offiziell"
        Kopfschaltflaeche_Init()
        With FormFooter
            .ApplyButtonText = "Speichern und neu"
            .OKButtonText = "OK"
            .CancelButtonText = "Abbrechen"
        End With
        Pflichtfelder.Kennzeichnen(itemRegion, True)
    End Sub

    Private Sub frmEditRegion_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        txtRegion.FocusEditor()
    End Sub

    ''' <summary>
    ''' The button is created hidden, and RefreshButtons later decides its visibility, style and
    ''' caption. Checked and Unchecked both go to Kopfschaltflaeche_Click. Plain clicks go to
    ''' Kopfschaltflaeche_NurAnzeige, which only reacts while the button is a push button.
    ''' </summary>
    Private Sub Kopfschaltflaeche_Init()
        If _cmdOffiziell IsNot Nothing Then Exit Sub

        Me._cmdOffiziell = New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton()
        With Me._cmdOffiziell
            .Caption = "Offizielles Element"
            .ToolTip = "Offizielles Element"
            .UseCaption = False
            .UseImage = True
            .Visible = False
            .Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.BinocularCircle)
        End With

        Root.CustomHeaderButtons.Add(Me._cmdOffiziell)
        AddHandler Root.CustomButtonChecked, AddressOf Kopfschaltflaeche_Click
        AddHandler Root.CustomButtonUnchecked, AddressOf Kopfschaltflaeche_Click
        AddHandler Root.CustomButtonClick, AddressOf Kopfschaltflaeche_NurAnzeige
    End Sub

    ''' <summary>
    ''' Recomputes the whole edit state from the rights. When CanEdit is False, every editor becomes
    ''' read-only and OK/Apply are disabled. The BatBase and BirdBase flags additionally need the
    ''' matching application right. _Region must be set, which LoadData ensures by calling
    ''' ReadFromDatabase (through oRegion) first.
    ''' </summary>
    Private Sub RefreshButtons()
        Dim CanChange As Boolean = CanEdit()
        Dim OffiziellerDatensatz As Boolean

        txtEuring.IsReadOnly = Not CanChange
        txtZentrale.IsReadOnly = Not CanChange
        txtKuerzel.IsReadOnly = Not CanChange
        txtRegion.IsReadOnly = Not CanChange
        txtRegionstyp.IsReadOnly = Not CanChange
        txtRegion_English.IsReadOnly = Not CanChange
        txtRegion_French.IsReadOnly = Not CanChange
        txtRegion_German.IsReadOnly = Not CanChange
        txtRegion_Spanish.IsReadOnly = Not CanChange

        txtDatumStart.Properties.ReadOnly = Not CanChange

        If _App.UserRights.AllowEditBatBaseOrte Then
            chkFlagBatBase.Enabled = CanChange
        Else
            chkFlagBatBase.Enabled = False
        End If

        If _App.UserRights.AllowEditBirdBaseOrte Then
            chkFlagBirdBase.Enabled = CanChange
        Else
            chkFlagBirdBase.Enabled = False
        End If

        chkFlagValid.Enabled = CanChange
        chkIsVisible.Enabled = CanChange

        FormFooter.OKButtonEnabled = CanChange
        FormFooter.ApplyButtonEnabled = CanChange

        ' Passes the edit state, the specific reason and a fallback text to the base form's
        ' no-rights notice.
        KeinRechtAnzeigen(CanChange, CanEditText, "Sie besitzen keine Berechtigung, diese räumliche Einheit zu bearbeiten.", False)

        Dim strGrund As String = ""
        ' The button gets the toggle style only when OffiziellAenderbar allows a change. Otherwise
        ' it becomes a push button whose click explains why.
        KopfknopfUmschaltbar(Me._cmdOffiziell, OffiziellAenderbar(strGrund))
        OffiziellSetzen(False, False)
        ' For an owned record the button is shown pressed, with the owner's name looked up in
        ' German from the in-memory client holder list. Only a user with the dependent-official
        ' right and the same owner is told that a click switches the status off.
        If (_Region.ID_Owner > 0) Then
            OffiziellSetzen(True, True)
            If _App.User.HasRights(clsEnums.eUserRights.EditOfficialDependent, "", "", "") Then
                If (_App.UserRights.ID_Owner = _Region.ID_Owner) Then
                    OffiziellHinweis("Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.ClientHolder, CStr(_Region.ID_Owner), clsEnums.eSprache.German) & "), hier klicken, um den Status auszuschalten")
                Else
                    OffiziellHinweis("Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.ClientHolder, CStr(_Region.ID_Owner), clsEnums.eSprache.German) & ")")
                End If
            Else
                OffiziellHinweis("Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.ClientHolder, CStr(_Region.ID_Owner), clsEnums.eSprache.German) & ")")
            End If
        Else
            ' For an unowned record the button stays hidden unless the user belongs to an owner
            ' and holds the right. In that case it is shown unpressed with a hint to switch the
            ' status on.
            OffiziellSetzen(False, False)
            OffiziellerDatensatz = _App.UserRights.ID_Owner > 0
            If OffiziellerDatensatz And _App.User.HasRights(clsEnums.eUserRights.EditOfficialDependent, "", "", "") Then
                OffiziellHinweis("Kein Offizielles Element, hier klicken, um den Status einzuschalten")
                OffiziellSetzen(True, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changes the style under the _SetzeOffiziell guard, so the switch is not taken as a user
    ''' toggle.
    ''' </summary>
    Private Sub KopfknopfUmschaltbar(ByVal Knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, ByVal Umschaltbar As Boolean)
        If Knopf Is Nothing Then Exit Sub
        _SetzeOffiziell = True
        Knopf.Style = If(Umschaltbar, DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton)
        _SetzeOffiziell = False
    End Sub

    ''' <summary>
    ''' Returns whether the owner status may be toggled and otherwise fills Grund with the reason.
    ''' Example: a user with owner 5 and the right gets True for a region owner of 0 or 5, but False
    ''' with the no-rights text for owner 7. A user without an owner or the right also gets False
    ''' with that text. A record that cannot be edited passes on its own CanEdit reason.
    ''' </summary>
    Private Function OffiziellAenderbar(ByRef Grund As String) As Boolean
        Grund = ""
        If _Region Is Nothing Then Return False
        If Not _Region.CanEdit(Grund) Then Return False

        If _App.UserRights.ID_Owner <> 0 AndAlso _App.User.HasRights(clsEnums.eUserRights.EditOfficialDependent, "", "", "") Then
            If _Region.ID_Owner > 0 AndAlso _Region.ID_Owner <> _App.UserRights.ID_Owner Then
                Grund = "Sie besitzen keine Berechtigung, den Status als offizielles Element zu ändern."
                Return False
            End If
        Else
            Grund = "Sie besitzen keine Berechtigung, den Status als offizielles Element zu ändern."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Acts only on the header button while it is a push button, meaning toggling was found
    ''' impossible, and shows the reason again. In check-button style the Checked/Unchecked handler
    ''' does the work and this exits.
    ''' </summary>
    Private Sub Kopfschaltflaeche_NurAnzeige(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        Dim strGrund As String = ""

        If e Is Nothing Then Exit Sub
        If e.Button Is Nothing Then Exit Sub

        If e.Button Is Me._cmdOffiziell AndAlso _cmdOffiziell.Style = DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton Then
            OffiziellAenderbar(strGrund)
        Else
            Exit Sub
        End If
        ' An empty reason, as when no record is held, shows nothing.
        If strGrund <> "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden", strGrund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' Visible and Checked are set under the guard, so setting Checked here does not run the owner
    ''' toggle.
    ''' </summary>
    Private Sub OffiziellSetzen(ByVal Sichtbar As Boolean, ByVal Gedrueckt As Boolean)
        If _cmdOffiziell Is Nothing Then Exit Sub
        _SetzeOffiziell = True
        _cmdOffiziell.Visible = Sichtbar
        _cmdOffiziell.Checked = Gedrueckt
        _SetzeOffiziell = False
    End Sub

    Private Sub OffiziellHinweis(ByVal Hinweis As String)
        If _cmdOffiziell Is Nothing Then Exit Sub
        _cmdOffiziell.Caption = Hinweis
        _cmdOffiziell.ToolTip = Hinweis
    End Sub

    ''' <summary>
    ''' Opens the shared OLE DB connection if it is not open, then copies the record into the
    ''' editors. Without a connection object nothing is loaded.
    ''' </summary>
    Private Sub ReadFromDatabase()
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then
            _App.Database.OLEDBConnection.Open()
        End If
        If oRegion Is Nothing Then Exit Sub

        With oRegion
            txtEuring.Value = .Euring
            txtGUIDRegion.Value = .GUID_Region
            txtKuerzel.Value = .Kuerzel
            txtRegion.Value = .Region
            ' A missing start date clears the date editor, which HatDatumStart later reads as no
            ' date.
            If .Datum_Start.HasValue Then
                txtDatumStart.EditValue = .Datum_Start.Value
            Else
                txtDatumStart.EditValue = Nothing
            End If
            txtRegion_English.Value = .Region_English
            txtRegion_French.Value = .Region_French
            txtRegion_German.Value = .Region_German
            txtRegion_Spanish.Value = .Region_Spanish
            chkFlagBatBase.Checked = .Flag_BatBaseRegion
            chkFlagBirdBase.Checked = .Flag_BirdBaseRegion
            chkFlagValid.Checked = .Flag_Valid
            chkIsVisible.Checked = .Flag_Visible
        End With
        If oRegion IsNot Nothing Then
            ' The type id goes through CInt and then CStr, so the combo receives it as a string
            ' value.
            FuelleRegionstyp(CStr(CInt(oRegion.ID_Regiontyp)))
            FuelleZentrale(oRegion.GUID_Zentrale)
        End If

    End Sub

    ''' <summary>
    ''' The order matters: ReadFromDatabase creates _Region through oRegion before RefreshButtons
    ''' dereferences it. The title uses the new-entry form when the trimmed key is empty and
    ''' otherwise shows the region name.
    ''' </summary>
    Private Sub LoadData()
        ReadFromDatabase()
        RefreshButtons()
        If oRegion.GUID_Region.Trim = "" Then
            MyBase.BearbeitungTitelSetzen(Root,
                                          "Räumliche Einheit",
                                          "Neue räumliche Einheit",
                                          True,
                                          "")
        Else
            MyBase.BearbeitungTitelSetzen(Root,
                                          "Räumliche Einheit",
                                          "Neue räumliche Einheit",
                                          False,
                                          oRegion.Region)
        End If
    End Sub

    ''' <summary>
    ''' Closes the open popups of each FilterTextBox on the form and clears their data tables before
    ''' the form closes.
    ''' </summary>
    Private Sub frmEditRegion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        AuswahllistenSchliessen(Me)
    End Sub

    Private Sub AuswahllistenSchliessen(ByVal Bereich As Control)
        Dim Inhalt As FilterTextBox

        If Bereich Is Nothing Then Exit Sub

        ' Recursion enters only controls that are not FilterTextBox, so a FilterTextBox's own
        ' children are not visited.
        For Each ctlContol As Control In Bereich.Controls
            Inhalt = TryCast(ctlContol, FilterTextBox)
            If Inhalt IsNot Nothing Then
                Inhalt.ClosePopup(False)
                Inhalt.ClearDataTable()
            Else
                AuswahllistenSchliessen(ctlContol)
            End If
        Next
    End Sub

    ''' <summary>
    ''' When the list has no table or the region-type dataset is not cached, this builds the list
    ''' from that dataset, showing only its display column. Otherwise it calls ClearValues on the
    ''' existing table. The current value is added if ContainsValue reports it missing, so the final
    ''' assignment has a matching entry.
    ''' </summary>
    Private Sub FuelleRegionstyp(ByVal sValue As String)
        Dim ShowFields As List(Of String)

        ShowFields = New List(Of String)()
        ' "Or" evaluates both sides, so InCache is queried even when the table is Nothing.
        If txtRegionstyp.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.RegionTypes) Then
            ShowFields.Clear()
            ShowFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.RegionTypes))
            With txtRegionstyp
                .Type = FilterTextBox.eType.List
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.RegionTypes, True, 0, clsEnums.eAddInType.None, "", ""),
                              _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.RegionTypes),
                              _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.RegionTypes),
                              ShowFields)
            End With
        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtRegionstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.RegionTypes)
        End If
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRegionstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.RegionTypes, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtRegionstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.RegionTypes, sValue)
        End If
        If txtRegionstyp.MustRefresh Then
            txtRegionstyp.Refresh()
        End If
        txtRegionstyp.Value = sValue
    End Sub

    ''' <summary>
    ''' Follows the same steps as FuelleRegionstyp, for the Zentrale_Beringung list. A blank key is
    ''' replaced by the Guid.Empty string before any lookup, so a value is always assigned.
    ''' </summary>
    Private Sub FuelleZentrale(ByVal sValue As String)
        Dim ShowFields As List(Of String)

        If sValue.Trim() = "" Then
            sValue = Guid.Empty.ToString
        End If
        ShowFields = New List(Of String)()
        If txtZentrale.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Zentrale_Beringung) Then
            ShowFields.Clear()
            ShowFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Zentrale_Beringung))
            With txtZentrale
                .Type = FilterTextBox.eType.List
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Zentrale_Beringung, True, 0, clsEnums.eAddInType.None, "", ""),
                              _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Zentrale_Beringung),
                              _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Zentrale_Beringung),
                              ShowFields)
            End With
        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtZentrale.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Zentrale_Beringung)
        End If
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtZentrale.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Zentrale_Beringung, sValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtZentrale.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Zentrale_Beringung, sValue)
        End If
        If txtZentrale.MustRefresh Then
            txtZentrale.Refresh()
        End If
        txtZentrale.Value = sValue
    End Sub

#End Region

    ''' <summary>
    ''' True only when the date editor holds a value and its DateTime differs from the default
    ''' DateTime, which is what "= Nothing" compares against.
    ''' </summary>
    Private ReadOnly Property HatDatumStart As Boolean
        Get
            If txtDatumStart.EditValue Is Nothing Then Return False
            If txtDatumStart.DateTime = Nothing Then Return False
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Returns False when there is no record or the name is blank; CanStore normally catches the
    ''' blank name first and shows a message. Returns True without writing when nothing differs.
    ''' </summary>
    Private Function Store() As Boolean
        Dim NeuerDatensatz As Boolean
        Dim DatenzeilenChanged As Boolean = False

        If oRegion Is Nothing Then Return False
        If txtRegion.Value.Trim = "" Then Return False

        ' A key that is empty or equals the Guid.Empty text counts as new, and a new record is
        ' always written.
        NeuerDatensatz = oRegion.GUID_Region.Trim = "" Or oRegion.GUID_Region.Trim = Guid.Empty.ToString
        If NeuerDatensatz Then DatenzeilenChanged = True
        ' A changed owner from the header button counts as a change.
        If _OwnerGeaendert Then DatenzeilenChanged = True
        ' Prüfen, ob Datenänderungen vorhanden sind.
        If Not DatenzeilenChanged And oRegion.Euring.Trim <> txtEuring.Value.Trim Then DatenzeilenChanged = True
        ' The Zentrale key is compared with GUID_Equal, and a combo value of Nothing is read as
        ' empty text. Like every check in this chain, it runs only while no change has been found
        ' yet.
        If Not DatenzeilenChanged And Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(If(txtZentrale.Value?.ToString(), "").Trim, oRegion.GUID_Zentrale) Then DatenzeilenChanged = True
        ' Texts are compared trimmed, so " ABC " in the editor against a stored "ABC" is no
        ' change.
        If Not DatenzeilenChanged And oRegion.Kuerzel.Trim <> txtKuerzel.Value.Trim Then DatenzeilenChanged = True
        If Not DatenzeilenChanged And oRegion.Region.Trim <> txtRegion.Value.Trim Then DatenzeilenChanged = True
        If Not DatenzeilenChanged And oRegion.ID_Regiontyp.ToString.Trim <> If(txtRegionstyp.Value?.ToString(), "").Trim Then DatenzeilenChanged = True
        If Not DatenzeilenChanged And oRegion.Region_English.Trim <> txtRegion_English.Value.Trim Then DatenzeilenChanged = True
        If Not DatenzeilenChanged And oRegion.Region_French.ToString.Trim <> txtRegion_French.Value.Trim Then DatenzeilenChanged = True
        If Not DatenzeilenChanged And oRegion.Region_German.Trim <> txtRegion_German.Value.Trim Then DatenzeilenChanged = True
        If Not DatenzeilenChanged And oRegion.Region_Spanish.Trim <> txtRegion_Spanish.Value.Trim Then DatenzeilenChanged = True

        If Not DatenzeilenChanged And oRegion.Flag_BatBaseRegion <> chkFlagBatBase.Checked Then DatenzeilenChanged = True
        If Not DatenzeilenChanged And oRegion.Flag_BirdBaseRegion <> chkFlagBirdBase.Checked Then DatenzeilenChanged = True
        If Not DatenzeilenChanged And oRegion.Flag_Valid <> chkFlagValid.Checked Then DatenzeilenChanged = True
        If Not DatenzeilenChanged And oRegion.Flag_Visible <> chkIsVisible.Checked Then DatenzeilenChanged = True
        ' The start date counts as changed when only one side has a date, or when both have
        ' different values.
        If Not DatenzeilenChanged Then
            If oRegion.Datum_Start.HasValue Then
                If HatDatumStart Then
                    If oRegion.Datum_Start.Value <> txtDatumStart.DateTime Then DatenzeilenChanged = True
                Else
                    DatenzeilenChanged = True
                End If
            Else
                If HatDatumStart Then DatenzeilenChanged = True
            End If
        End If
        ' With no differences the record's own Store is not called, so OK simply closes.
        If Not DatenzeilenChanged Then Return True

        With _Region
            .Euring = txtEuring.Value.Trim
            .Kuerzel = txtKuerzel.Value.Trim
            .Region = txtRegion.Value.Trim
            .GUID_Zentrale = If(txtZentrale.Value?.ToString(), "").Trim
            ' The type is written only when the combo text is numeric; otherwise the record keeps
            ' its previous type.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(If(txtRegionstyp.Value?.ToString(), "").Trim) Then .ID_Regiontyp = CInt(If(txtRegionstyp.Value?.ToString(), "").Trim)
            .Region_English = txtRegion_English.Value.Trim
            .Region_French = txtRegion_French.Value
            .Region_German = txtRegion_German.Value
            .Region_Spanish = txtRegion_Spanish.Value
            .Flag_BatBaseRegion = chkFlagBatBase.Checked
            .Flag_BirdBaseRegion = chkFlagBirdBase.Checked
            .Flag_Valid = chkFlagValid.Checked
            .Flag_Visible = chkIsVisible.Checked
            If HatDatumStart Then
                .Datum_Start = txtDatumStart.DateTime
            Else
                .Datum_Start = Nothing
            End If

            ' A failed record Store returns False before any event is raised, and the editors keep
            ' their values.
            If Not .Store() Then
                Return False
            End If

            ' The key received on storing is copied into _GUID_Region. Without this, the next
            ' oRegion read would see a mismatch and replace the stored record with a fresh one
            ' built from the old empty key.
            If NeuerDatensatz Then
                _GUID_Region = _Region.GUID_Region
                RaiseEvent Region_AddNew(oRegion.GUID_Region, oRegion.GUID_Parent)
            Else
                RaiseEvent Region_Edit(oRegion.GUID_Region)
            End If

            RefreshButtons()
            Text = "Räumliche Einheit bearbeiten"
        End With
        ' Reloads the cached RegionFull combo dataset after a write.
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.RegionFull)
        ' Resets the cursor state and processes pending messages before reporting success.
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()
        Return True
    End Function

    ''' <summary>
    ''' Each failed check here shows a message and returns False. A blank _GUID_Region needs the
    ''' add-new right; otherwise the single-region edit right is checked for the user that
    ''' GetGUID_User returns for this key. The BatBase/BirdBase checks read the record's stored
    ''' flags, not the checkboxes. Last, a name is required.
    ''' </summary>
    Private Function CanStore() As Boolean
        Dim Grund As String = ""

        If _GUID_Region.Trim = "" Then
            If Not _App.User.HasRights(clsEnums.eUserRights.AddNewRegion, "", Grund, "") Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return False
            End If
        Else
            ' Einzelne Daten bearbeiten
            If Not _App.User.HasRights(clsEnums.eUserRights.EditSingleRegion, _App.User.GetGUID_User(_GUID_Region, clsUser.eTableType.Mitarbeiter), Grund, "") Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return False
            End If
        End If

        If oRegion.Flag_BatBaseRegion = True And Not _App.UserRights.AllowEditBatBaseOrte Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End If

        If oRegion.Flag_BirdBaseRegion = True And Not _App.UserRights.AllowEditBirdBaseOrte Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False
        End If

        If txtRegion.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Bezeichnung angegeben", "Bitte geben Sie eine Bezeichnung für die räumliche Einheit ein.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            txtRegion.FocusEditor()
            Return False
        End If

        Return True
    End Function

#Region "Formularfußleiste"
    ''' <summary>
    ''' Saves, then clears the form for another region under the same parent, preselecting the type
    ''' just used.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        Dim Region As String
        Dim Typ As Integer

        If Not CanStore() Then Exit Sub
        If Not Store() Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Else
            ' Parent and type are read before GUID_Region is cleared, because clearing replaces
            ' the record. A non-numeric type leaves Typ at 0, so "0" is preselected.
            Region = GUID_Parent
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(If(txtRegionstyp.Value?.ToString(), "").Trim) Then Typ = CInt(If(txtRegionstyp.Value?.ToString(), "").Trim)
            ' Marks that a save happened, so a later Cancel still returns OK.
            _DialogResult = System.Windows.Forms.DialogResult.OK
            ' The empty key makes the setter drop the record and LoadData build a fresh empty one,
            ' on which the remembered parent is then set.
            GUID_Region = ""
            GUID_Parent = Region
            FuelleRegionstyp(CStr(Typ))
        End If
    End Sub

    ''' <summary>
    ''' Returns Cancel, or OK if a save-and-new already succeeded.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = _DialogResult
        Close()
    End Sub

    ''' <summary>
    ''' Closes with OK only after CanStore and Store succeed. Store also succeeds without writing
    ''' when nothing changed.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If Not CanStore() Then Exit Sub
        If Not Store() Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Else
            _DialogResult = System.Windows.Forms.DialogResult.OK
            DialogResult = _DialogResult
            Close()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Handles both Checked and Unchecked. It ignores events raised while the code itself sets the
    ''' button, as well as any other header button. A user with an owner and the right flips the
    ''' record between unowned (0) and that owner and stores immediately. A failed store puts the
    ''' previous owner back. A record owned by another owner is left unchanged. Once past the first
    ''' checks, the button is always reset from the record's actual state.
    ''' </summary>
    Private Sub Kopfschaltflaeche_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        Dim Grund As String = ""

        If _SetzeOffiziell Then Exit Sub
        If e Is Nothing Then Exit Sub
        If Not e.Button Is Me._cmdOffiziell Then Exit Sub

        If _Region Is Nothing Then Exit Sub

        If Not _Region.CanEdit(Grund) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung nicht möglich", Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            KopfknoepfeNachKlickSetzen()
            Exit Sub
        End If

        If _App.UserRights.ID_Owner > 0 And _App.User.HasRights(clsEnums.eUserRights.EditOfficialDependent, "", "", "") Then
            If _Region.ID_Owner = 0 Then
                _Region.ID_Owner = _App.UserRights.ID_Owner
                If Not OffiziellSpeichern() Then _Region.ID_Owner = 0
            ElseIf _Region.ID_Owner = _App.UserRights.ID_Owner Then
                _Region.ID_Owner = 0
                If Not OffiziellSpeichern() Then _Region.ID_Owner = _App.UserRights.ID_Owner
            End If

        End If
        KopfknoepfeNachKlickSetzen()
    End Sub

    ''' <summary>
    ''' Saves immediately with _OwnerGeaendert set, so Store writes even when no field was edited.
    ''' Store also writes all current editor values along with the owner. Finally clears the flag
    ''' even if Store throws, and a failure is reported in a message.
    ''' </summary>
    Private Function OffiziellSpeichern() As Boolean
        Dim Erfolg As Boolean
        _OwnerGeaendert = True
        Try
            Erfolg = Store()
        Finally
            _OwnerGeaendert = False
        End Try
        If Not Erfolg Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
        Return Erfolg
    End Function

    ''' <summary>
    ''' Defers RefreshButtons through BeginInvoke, so it runs after the current Checked/Unchecked
    ''' event has finished and overrides the checked state the click left behind. It is skipped when
    ''' the form is disposed or has no handle, since BeginInvoke needs a window handle.
    ''' </summary>
    Private Sub KopfknoepfeNachKlickSetzen()
        If IsDisposed OrElse Not IsHandleCreated Then Return
        BeginInvoke(New MethodInvoker(AddressOf RefreshButtons))
    End Sub

End Class
End Namespace
