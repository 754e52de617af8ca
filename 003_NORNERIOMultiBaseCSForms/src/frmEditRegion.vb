' Provides a dialog for creating or editing one region record (clsRegion). Setting GUID_Region or
' oRegion runs LoadData, which fills the controls through ReadFromDatabase and CheckCombo and then
' locks or unlocks them in RefreshButtons according to the user's rights. OK and Apply both run
' CanStore and then Store, which compares every control with the region and writes back only when
' something differs. Apply then resets the form to an empty region under the same parent, so
' another one can be entered. The owner button sets or clears ID_Owner and saves at once through
' OffiziellSpeichern. _DialogResult remembers a successful save during this showing, so that
' Cancel can still report OK.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmEditRegion
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Declarations"

    Private Const cRegistryName As String = "Forms.frmEditRegion"
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditRegion"

    ''' <summary>
    ''' Cached region object. The oRegion getter rebuilds it whenever its GUID no longer matches
    ''' _GUID_Region.
    ''' </summary>
    Private _Region As clsRegion
    Private _App As clsApplication
    ''' <summary>
    ''' GUID that oRegion loads. An empty string means a new region, and CanStore uses that same
    ''' test to choose between the add right and the edit right.
    ''' </summary>
    Private _GUID_Region As String = ""
    ''' <summary>
    ''' Parent GUID stored next to the region's own GUID_Parent by the GUID_Parent setter.
    ''' </summary>
    Private _GUID_Parent As String = ""


    ''' <summary>
    ''' Refusal message left by CanEdit. CanEditText hands it out only while editing is refused.
    ''' </summary>
    Private _CanEditText As String = ""
    ''' <summary>
    ''' Starts as Cancel and becomes OK after any successful save by OK or Apply. Cancel closes the
    ''' form with this value, so Apply followed by Cancel still reports OK.
    ''' </summary>
    Private _DialogResult As DialogResult = Windows.Forms.DialogResult.Cancel
    ''' <summary>
    ''' True only while OffiziellSpeichern runs Store, so that a change made only to the owner is
    ''' not skipped as "no changes".
    ''' </summary>
    Private _OwnerGeaendert As Boolean = False

    ''' <summary>
    ''' Raised by Store after an existing region has been saved.
    ''' </summary>
    Public Event Region_Edit(ByVal GUID_Region As String)
    ''' <summary>
    ''' Raised by Store after a new region has been saved, carrying the GUID it received and its
    ''' parent.
    ''' </summary>
    Public Event Region_AddNew(ByVal GUID_Region As String, ByVal GUID_Parent As String)

#End Region

#Region "public Properties"

    ''' <summary>
    ''' The setter runs InitForm. The constructors call InitForm again afterwards, which only sets
    ''' the same image and texts a second time.
    ''' </summary>
    Public Property Application As clsApplication
        Set(value As clsApplication)
            _App = value
            InitForm()
        End Set
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' Reads CanEdit on every access, so _CanEditText is refreshed before it is returned. While
    ''' editing is allowed it returns an empty string.
    ''' </summary>
    Private ReadOnly Property CanEditText() As String
        Get
            If CanEdit Then
                Return ""
            Else
                Return _CanEditText
            End If
        End Get
    End Property
    ''' <summary>
    ''' With no region object loaded, the answer depends only on the user's add-new right. Otherwise
    ''' the region decides through its own CanEdit. This reads the field, not oRegion, so it never
    ''' creates a region, but it does require _App to be set.
    ''' </summary>
    Private ReadOnly Property CanEdit() As Boolean
        Get
            If _Region Is Nothing Then
                If _App.User.HasRights(clsEnums.eUserRights.eAddNew, "", , "") = False Then
                    Me._CanEditText = "Sie besitzen keine Rechte eine neue räumliche Einheit anzulegen."
                    Return False
                Else
                    Return True
                End If
            Else
                Return _Region.CanEdit(_CanEditText)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Lazily builds the region from _GUID_Region. For example, after Apply sets GUID_Region to "",
    ''' the next read creates clsRegion(_App, "") as an empty new record.
    ''' </summary>
    Public Property oRegion As clsRegion
        Get
            If _Region Is Nothing Then
                _Region = New clsRegion(_App, _GUID_Region)
            Else
                If Not GUID_Equal(_GUID_Region, _Region.GUID_Region) Then
                    _Region = New clsRegion(_App, _GUID_Region)
                End If
            End If
            Return _Region
        End Get
        Set(ByVal OberFlaeche As clsRegion)
            ' The value must not be Nothing, because its GUID is read at once. Its GUID becomes
            ' _GUID_Region, so the getter keeps this object instead of rebuilding it.
            _Region = OberFlaeche
            _GUID_Region = _Region.GUID_Region
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' While a region is loaded, its own GUID takes precedence over the field.
    ''' </summary>
    Public Property GUID_Region() As String
        Get
            If _Region Is Nothing Then
                Return _GUID_Region
            Else
                Return _Region.GUID_Region
            End If
        End Get
        Set(ByVal Value As String)
            ' The cached region is dropped only when the GUID really differs. The controls are
            ' reloaded in either case.
            If Not GUID_Equal(Value, GUID_Region) Then
                _GUID_Region = Value
                _Region = Nothing
            End If
            LoadData()
        End Set
    End Property
    ''' <summary>
    ''' The getter goes through oRegion, which creates the region if none exists yet, so it normally
    ''' returns the region's parent.
    ''' </summary>
    Public Property GUID_Parent() As String
        Get
            If oRegion Is Nothing Then
                Return _GUID_Parent
            Else
                Return oRegion.GUID_Parent
            End If
        End Get
        Set(ByVal Value As String)
            ' The trimmed value is stored both in the field and on the region. Inside Apply this
            ' puts the parent onto the freshly created empty region.
            _GUID_Parent = Value.Trim
            If Not oRegion Is Nothing Then
                oRegion.GUID_Parent = Value.Trim
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exposes the form's window handle as an Integer.
    ''' </summary>
    Public ReadOnly Property hWnd() As Integer
        Get
            hWnd = MyBase.Handle
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads no region. The controls stay as designed until GUID_Region or oRegion is set.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()
        Me.Application = Application
        InitForm()
    End Sub

    Public Sub New(Application As clsApplication, ByVal GUID_Region As String)
        InitializeComponent()
        ' Application must be set before GUID_Region, because that setter runs LoadData, which
        ' uses _App.
        Me.Application = Application
        Me.GUID_Region = GUID_Region
        InitForm()
    End Sub

    ''' <summary>
    ''' Prepares an unsaved region with the given parent and user and hands it to oRegion, which
    ''' loads it. Its empty GUID makes the header show the "add" text.
    ''' </summary>
    Public Sub New(Application As clsApplication, ByVal GUID_Parent As String, ByVal GUID_User As String)
        InitializeComponent()
        Me.Application = Application
        InitForm()

        Dim nFlaeche As New clsRegion(Application, "")
        nFlaeche.GUID_Parent = GUID_Parent
        nFlaeche.GUID_User = GUID_User
        Me.oRegion = nFlaeche

    End Sub

    ''' <summary>
    ''' Does nothing until an application is present. Otherwise it only sets the owner button's icon
    ''' and the footer button captions.
    ''' </summary>
    Private Sub InitForm()
        If _App Is Nothing Then Exit Sub

        cmdOffiziell.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.icon_Certificate_16)

        With FormFooter
            .ApplyButtonText = "Speichern und neu"
            .OKButtonText = "OK"
            .CancelButtonText = "Abbrechen"
        End With

    End Sub

    ''' <summary>
    ''' CanEdit is evaluated once and its result drives every field, the footer buttons and the
    ''' footer's message label.
    ''' </summary>
    Private Sub RefreshButtons()

        Dim flgCanEdit As Boolean
        flgCanEdit = CanEdit

        txtEuring.IsReadOnly = Not flgCanEdit
        txtZentrale.IsReadOnly = Not flgCanEdit
        txtKuerzel.IsReadOnly = Not flgCanEdit
        txtRegion.IsReadOnly = Not flgCanEdit
        txtRegionstyp.IsReadOnly = Not flgCanEdit
        txtRegion_English.IsReadOnly = Not flgCanEdit
        txtRegion_French.IsReadOnly = Not flgCanEdit
        txtRegion_German.IsReadOnly = Not flgCanEdit
        txtRegion_Spanish.IsReadOnly = Not flgCanEdit

        txtDatumStart.IsReadOnly = Not flgCanEdit

        ' The BatBase and BirdBase check boxes need both general edit permission and the matching
        ' special right.
        If _App.UserRights.AllowEditBatBaseOrte = True Then
            chkFlagBatBase.Enabled = flgCanEdit
        Else
            chkFlagBatBase.Enabled = False
        End If

        If _App.UserRights.AllowEditBirdBaseOrte = True Then
            chkFlagBirdBase.Enabled = flgCanEdit
        Else
            chkFlagBirdBase.Enabled = False
        End If

        chkFlagValid.Enabled = flgCanEdit
        chkIsVisible.Enabled = flgCanEdit

        FormFooter.OKButtonEnabled = flgCanEdit
        FormFooter.ApplyButtonEnabled = flgCanEdit

        If flgCanEdit = True Then
            FormFooter.LabelVisible = False
        Else
            FormFooter.LabelVisible = True
            FormFooter.LabelText = CanEditText
        End If

        cmdOffiziell.Visible = False
        cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked

        ' Uses _Region directly, so a region must already exist. LoadData guarantees this because
        ' ReadFromDatabase has already read oRegion. A positive ID_Owner shows the button as
        ' checked, with the owner's name looked up in German.
        If _Region.ID_Owner > 0 Then
            cmdOffiziell.Visible = True
            cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked

            ' The tooltip offers to switch the status off only when the user has the status right
            ' and belongs to the same owner. cmdOffiziell_Click applies the same rule.
            If _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, , , "") = True Then
                If _App.UserRights.ID_Owner = _Region.ID_Owner Then
                    cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(_Region.ID_Owner), clsEnums.eSprache.German) & "), hier klicken um den Status auszuschalten"
                Else
                    cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(_Region.ID_Owner), clsEnums.eSprache.German) & ")"
                End If
            Else
                cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(_Region.ID_Owner), clsEnums.eSprache.German) & ")"
            End If
        Else
            cmdOffiziell.Visible = False
            cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked

            ' An unowned region shows the button only to users who have an owner ID and the status
            ' right. Everyone else sees no button.
            If _App.UserRights.ID_Owner > 0 And _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, , , "") = True Then
                cmdOffiziell.ToolTipTitle = "Kein Offizielles Element, hier klicken um den Status einzuschalten"
                cmdOffiziell.Visible = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' Without a connection object, the controls are left untouched. A closed connection is opened
    ''' before the region is read through oRegion.
    ''' </summary>
    Private Sub ReadFromDatabase()
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then
            _App.Database.OLEDBConnection.Open()
        End If

        If oRegion Is Nothing Then Exit Sub

        With Me.oRegion

            txtEuring.Value = .Euring
            txtGUIDRegion.Value = .GUID_Region
            txtKuerzel.Value = .Kuerzel
            txtRegion.Value = .Region

            If .Datum_Start.HasValue = True Then
                ' The start date is shown as day.month.year. With no date the field is left empty,
                ' and Store reads an empty field as "no date".
                txtDatumStart.Value = .Datum_Start.Value.ToString("dd.MM.yyyy")
            Else
                txtDatumStart.Value = ""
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

        ' The region type is passed as text, so a region without a type selects "0".
        If Not Me.oRegion Is Nothing Then
            CheckCombo(txtRegionstyp, CStr(oRegion.ID_Regiontyp))
            CheckCombo(txtZentrale, oRegion.GUID_Zentrale)
        End If


    End Sub
    ''' <summary>
    ''' RefreshButtons must run after ReadFromDatabase, because it reads _Region, which only exists
    ''' once oRegion has been accessed. The header chooses the add or edit text by whether the GUID
    ''' is empty.
    ''' </summary>
    Private Sub LoadData()

        ReadFromDatabase()

        RefreshButtons()

        If Me.oRegion.GUID_Region.Trim = "" Then
            Header.Text = "Räumliche Einheit hinzufügen"
        Else
            Header.Text = "Räumliche Einheit bearbeiten"
        End If
    End Sub

    Private Sub frmEditRegion_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim ctr As Object
        Dim cbx As FilterTextBox

        ' The form is reused, so a save of this showing must not carry over to the next one.
        _DialogResult = Windows.Forms.DialogResult.Cancel

        ' Only controls directly in the form's Controls collection are visited, not those placed
        ' inside containers.
        For Each ctr In Controls
            If TypeOf ctr Is FilterTextBox Then
                cbx = ctr
                cbx.ClosePopup()
                cbx.ClearDataTable()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Handles just two controls, txtRegionstyp and txtZentrale; any other control is ignored. On
    ''' first use, or when the shared dataset is not cached, the list is bound to the standard
    ''' table. Otherwise the extra values added earlier are cleared. The requested value is then
    ''' added if it is missing, so the current record's value can always be selected.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim aFields As New List(Of String)

        If Control Is txtRegionstyp Then
            If txtRegionstyp.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.RegionTypen) = False Then
                aFields.Clear()
                aFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.RegionTypen))
                With txtRegionstyp
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.RegionTypen), _
                                 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.RegionTypen), _
                                 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.RegionTypen), _
                                 aFields)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtRegionstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.RegionTypen)
            End If
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRegionstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.RegionTypen, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtRegionstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.RegionTypen, sValue)
            End If
            If txtRegionstyp.MustRefresh = True Then
                txtRegionstyp.Refresh()
            End If
            txtRegionstyp.Value = sValue
        End If

        If Control Is txtZentrale Then
            ' An empty Zentrale GUID is replaced by the all-zero Guid text, so a region without
            ' one still matches an entry in the list.
            If Trim(sValue) = "" Then
                sValue = System.Guid.Empty.ToString
            End If
            If txtZentrale.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen) = False Then
                aFields.Clear()
                aFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen))
                With txtZentrale
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen), _
                                 _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen), _
                                 _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen), _
                                 aFields)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtZentrale.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen)
            End If
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtZentrale.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtZentrale.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen, sValue)
            End If
            If txtZentrale.MustRefresh = True Then
                txtZentrale.Refresh()
            End If
            txtZentrale.Value = sValue
        End If


    End Sub
    ''' <summary>
    ''' Returns False without saving when there is no region or the name is empty. A GUID that is
    ''' empty or equal to Guid.Empty marks the region as new.
    ''' </summary>
    Private Function Store() As Boolean
        Dim flgIsNew As Boolean
        Dim HasChanges As Boolean = False

        If oRegion Is Nothing Then Exit Function
        If txtRegion.Value.Trim = "" Then Exit Function

        If Trim(oRegion.GUID_Region) = "" Or Trim(oRegion.GUID_Region) = System.Guid.Empty.ToString Then
            flgIsNew = True
        End If

        If flgIsNew = True Then HasChanges = True
        ' A changed owner from the official button counts as a change.
        If _OwnerGeaendert Then HasChanges = True

        ' The comparisons stop at the first difference found. Text fields are compared after
        ' trimming, so leading or trailing spaces alone do not count as a change.
        If HasChanges = False Then
            If Trim(oRegion.Euring) <> Trim(txtEuring.Value) Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If GUID_Equal(Trim(txtZentrale.Value), oRegion.GUID_Zentrale) = False Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If Trim(oRegion.Kuerzel) <> Trim(txtKuerzel.Value) Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If Trim(oRegion.Region) <> Trim(txtRegion.Value) Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If Trim(CStr(oRegion.ID_Regiontyp)) <> Trim(txtRegionstyp.Value) Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If Trim(oRegion.Region_English) <> Trim(txtRegion_English.Value) Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If Trim(oRegion.Region_French) <> Trim(txtRegion_French.Value) Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If Trim(oRegion.Region_German) <> Trim(txtRegion_German.Value) Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If Trim(oRegion.Region_Spanish) <> Trim(txtRegion_Spanish.Value) Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If oRegion.Flag_BatBaseRegion <> chkFlagBatBase.Checked Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If oRegion.Flag_BirdBaseRegion <> chkFlagBirdBase.Checked Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If oRegion.Flag_Valid <> chkFlagValid.Checked Then
                HasChanges = True
            End If
        End If
        If HasChanges = False Then
            If oRegion.Flag_Visible <> chkIsVisible.Checked Then
                HasChanges = True
            End If
        End If


        ' A stored date with a non-date field counts as a change, meaning the date is to be
        ' cleared. A missing date with a valid field also counts. When both exist, only their
        ' values are compared.
        If HasChanges = False Then
            If oRegion.Datum_Start.HasValue = True Then
                If IsDate(txtDatumStart.Value) Then
                    If oRegion.Datum_Start.Value <> CDate(txtDatumStart.Value) Then
                        HasChanges = True
                    End If
                Else
                    HasChanges = True
                End If
            Else
                If IsDate(txtDatumStart.Value) = True Then
                    HasChanges = True
                End If
            End If
        End If

        ' Returns True without writing anything, so OK and Apply treat "nothing changed" as
        ' success.
        If HasChanges = False Then
            Return True
        End If


        With _Region
            .Euring = Trim(txtEuring.Value)
            .Kuerzel = Trim(txtKuerzel.Value)
            .Region = Trim(txtRegion.Value)
            .GUID_Zentrale = Trim(txtZentrale.Value)

            ' A non-numeric region type leaves the stored type unchanged.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Trim(txtRegionstyp.Value)) Then
                .ID_Regiontyp = CInt(Trim(txtRegionstyp.Value))
            End If

            .Region_English = Trim(txtRegion_English.Value)
            .Region_French = txtRegion_French.Value
            .Region_German = txtRegion_German.Value
            .Region_Spanish = txtRegion_Spanish.Value

            .Flag_BatBaseRegion = chkFlagBatBase.Checked
            .Flag_BirdBaseRegion = chkFlagBirdBase.Checked
            .Flag_Valid = chkFlagValid.Checked
            .Flag_Visible = chkIsVisible.Checked

            If IsDate(txtDatumStart.Value) = True Then
                .Datum_Start = CDate(txtDatumStart.Value)
            Else
                .Datum_Start = Nothing
            End If


            ' A failed save returns False, the default value, and skips the events and the
            ' refreshes.
            If .Store() = False Then Exit Function

            If flgIsNew = True Then
                ' Copies the newly assigned GUID into _GUID_Region. Without it, the next oRegion
                ' read would see a mismatch and replace the saved object with a blank one.
                _GUID_Region = _Region.GUID_Region
                RaiseEvent Region_AddNew(oRegion.GUID_Region, oRegion.GUID_Parent)
            Else
                RaiseEvent Region_Edit(oRegion.GUID_Region)
            End If

            RefreshButtons()
            Me.Text = "Räumliche Einheit bearbeiten"

            ' The shared Region list dataset is refreshed so that other lists pick up the saved
            ' region.
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Region)


        End With

        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()

        Return True

    End Function
    ''' <summary>
    ''' A new region (empty _GUID_Region) needs the add-new right. An existing one needs the edit
    ''' right checked against the user recorded for that region. Each refusal shows its message and
    ''' stops the save.
    ''' </summary>
    Private Function CanStore() As Boolean
        Dim Message As String = ""

        If _GUID_Region.Trim = "" Then
            If _App.User.HasRights(clsEnums.eUserRights.eAddNew, "", Message, "") = False Then
                MessageBox.Show(Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Else
            If _App.User.HasRights(clsEnums.eUserRights.eEdit, _App.User.GetGUID_User(_GUID_Region, clsUser.eTableType.Regionen), Message, "") = False Then
                MessageBox.Show(Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If

        ' The BatBase and BirdBase checks read the flags currently stored on the region, not the
        ' check boxes.
        If oRegion.Flag_BatBaseRegion = True Then
            If _App.UserRights.AllowEditBatBaseOrte = False Then
                MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

        End If
        If oRegion.Flag_BirdBaseRegion = True Then
            If _App.UserRights.AllowEditBirdBaseOrte = False Then
                MessageBox.Show("Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

        End If

        If Trim(txtRegion.Value) = "" Then
            MessageBox.Show("Bitte geben Sie eine Bezeichnung für die räumliche Einheit ein.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtRegion.Focus()
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Saves, then prepares the next entry under the same parent. The parent is read before
    ''' GUID_Region is cleared, because clearing it creates a new empty region whose parent getter
    ''' would return that empty region's value.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        Dim sGUID_Parent As String
        Dim i As Integer

        If CanStore() = False Then Exit Sub

        If Store() = False Then
            MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        sGUID_Parent = GUID_Parent
        ' A numeric type is carried over to the next entry. For example, a value of 3 gives i = 3.
        ' A non-numeric value leaves i at 0, so CheckCombo receives "0".
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Trim(Me.txtRegionstyp.Value)) Then i = CInt(Trim(Me.txtRegionstyp.Value))

        _DialogResult = Windows.Forms.DialogResult.OK
        GUID_Region = ""
        GUID_Parent = sGUID_Parent
        CheckCombo(txtRegionstyp, CStr(i))

    End Sub
    ''' <summary>
    ''' Returns OK if an earlier Apply in this showing saved successfully.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = _DialogResult
        Me.Close()
    End Sub
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If CanStore() = False Then Exit Sub
        If Store() = False Then
            MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        _DialogResult = Windows.Forms.DialogResult.OK
        Me.DialogResult = _DialogResult
        Me.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Owner assignment needs a region the user may edit. An unowned region is claimed for the
    ''' user's owner and the user's own owner is released. A region held by another owner stays
    ''' unchanged.
    ''' </summary>
    Private Sub cmdOffiziell_Click(sender As Object, e As EventArgs) Handles cmdOffiziell.Click
        Dim Message As String = ""

        If _Region Is Nothing Then Exit Sub
        If _Region.CanEdit(Message) = False Then
            MessageBox.Show(Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If _App.UserRights.ID_Owner > 0 And _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, , , "") = True Then
            If _Region.ID_Owner = 0 Then
                _Region.ID_Owner = _App.UserRights.ID_Owner
                ' If the save fails, the previous owner value is restored, so the region object
                ' does not keep an owner that was never stored.
                If Not OffiziellSpeichern() Then _Region.ID_Owner = 0
            Else
                If _Region.ID_Owner = _App.UserRights.ID_Owner Then
                    _Region.ID_Owner = 0
                    If Not OffiziellSpeichern() Then _Region.ID_Owner = _App.UserRights.ID_Owner
                End If
            End If
        End If


        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Sets _OwnerGeaendert around Store so that the owner change is written even when no field
    ''' differs. The Finally block clears the flag even if Store throws. On failure the user sees
    ''' the save-failed message and False is returned for the caller's rollback.
    ''' </summary>
    Private Function OffiziellSpeichern() As Boolean
        Dim Erfolg As Boolean
        _OwnerGeaendert = True
        Try
            Erfolg = Store()
        Finally
            _OwnerGeaendert = False
        End Try
        If Not Erfolg Then MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return Erfolg
    End Function


End Class
