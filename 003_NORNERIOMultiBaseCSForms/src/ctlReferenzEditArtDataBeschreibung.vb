''' <summary>
''' A Windows Forms user control that edits five HTML description texts of one species, either for
''' Germany or for one federal state, and for a state also four combos that hold a mode per text.
''' The host first assigns Application, which loads icons and fills the combos, then assigns
''' ReferenzEditor and ID_Bundesland, then passes a species to SetNewArtNode and calls RefreshData
''' to load the values. Every read, write, permission check and log query goes through the reference
''' editor. Store writes the fields back and runs on focus loss, after each HTML dialog, from the
''' save button and before the species is switched. RefreshButtonsIntern and Store apply the same
''' permission chain, and the host is notified through the three events.
''' </summary>
Public Class ctlReferenzEditArtDataBeschreibung
#Region "Declarations"
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtDataBeschreibung"

    ''' <summary>
    ''' Supplies the icons and the message box title; InitControl and RefreshData dereference it, so
    ''' Application must be assigned before the control is used.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Every data, permission and log call goes through this editor; only RefreshData checks it for
    ''' Nothing, while the other callers dereference it directly.
    ''' </summary>
    Private _RefEditor As NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor = Nothing
    ''' <summary>
    ''' Species whose texts are shown; it is replaced only through SetNewArtNode, which saves the
    ''' previous species first.
    ''' </summary>
    Private _ArtNode As NORNERIO.MultiBaseCS.BaseClasses.clsArtNodeData = Nothing
    ''' <summary>
    ''' Chooses between the Germany table tblArtenMemos and the state table tblArtenMemosBundesland
    ''' for permissions, storing and logs, and decides whether the mode combos are used.
    ''' </summary>
    Private _ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
    ''' <summary>
    ''' While True, Store returns True at once without writing anything, so focus-loss, dialog and
    ''' button saves all become no-ops.
    ''' </summary>
    Private _CancelSave As Boolean = False

#End Region

#Region "Construction and Destruction"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised by the log button with the change rows, a heading and the text to show when there are
    ''' no rows.
    ''' </summary>
    Public Event ShowLogs(Logs As DataTable, Heading As String, NoDataText As String)
    ''' <summary>
    ''' Raised only after the save button's Store succeeded and the data was reloaded.
    ''' </summary>
    Public Event DataStored()
    ''' <summary>
    ''' Raised at the end of Store, and only when changes were actually stored.
    ''' </summary>
    Public Event RefreshButtons()
#End Region

#Region "Properties"
    ''' <summary>
    ''' Setting this does not reload the fields, so call RefreshData afterwards; call Store before
    ''' changing it, because Store writes the current text boxes under whichever state is set at
    ''' that moment.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property ID_Bundesland() As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            Return Me._ID_Bundesland
        End Get
        Set(ByVal value As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
            Me._ID_Bundesland = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property CancelSave() As Boolean
        Get
            Return Me._CancelSave
        End Get
        Set(ByVal value As Boolean)
            Me._CancelSave = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ArtNode() As NORNERIO.MultiBaseCS.BaseClasses.clsArtNodeData
        Get
            Return Me._ArtNode
        End Get
    End Property 'Property ArtNode

    ''' <summary>
    ''' Assigning Nothing is ignored and skips InitControl; every non-null assignment reloads the
    ''' icons and rebuilds the combo items.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return Me._App
        End Get
        Set(Value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            If Value Is Nothing Then
                Exit Property
            Else
                Me._App = Value
            End If
            Me.InitControl()
        End Set
    End Property

    ''' <summary>
    ''' Nothing is ignored, so an editor once set cannot be cleared; assigning one does not trigger
    ''' a refresh.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public Property ReferenzEditor() As NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor
        Get
            Return Me._RefEditor
        End Get
        Set(Value As NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor)
            If Value Is Nothing Then
                Exit Property
            Else
                Me._RefEditor = Value
            End If
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Fills each of the four mode combos with the same three entries, using the enum's integer as
    ''' value and its description as text; Clear runs first so that repeated Application assignments
    ''' do not duplicate items.
    ''' </summary>
    Private Sub InitControl()
        Me.cmdShowLogs.Image = Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.clock_red)
        Me.cmdStore.Image = Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.save)

        Me.cboBemerkung.Clear()
        Me.cboBemerkung.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland), "", Nothing)
        Me.cboBemerkung.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurDeutschland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurDeutschland), "", Nothing)
        Me.cboBemerkung.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurBundesland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurBundesland), "", Nothing)

        Me.cboBiologie.Clear()
        Me.cboBiologie.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland), "", Nothing)
        Me.cboBiologie.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurDeutschland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurDeutschland), "", Nothing)
        Me.cboBiologie.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurBundesland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurBundesland), "", Nothing)

        Me.cboKennzeichen.Clear()
        Me.cboKennzeichen.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland), "", Nothing)
        Me.cboKennzeichen.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurDeutschland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurDeutschland), "", Nothing)
        Me.cboKennzeichen.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurBundesland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurBundesland), "", Nothing)

        Me.cboVerbreitung.Clear()
        Me.cboVerbreitung.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland), "", Nothing)
        Me.cboVerbreitung.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurDeutschland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurDeutschland), "", Nothing)
        Me.cboVerbreitung.AddItem(CInt(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurBundesland), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.NurBundesland), "", Nothing)
    End Sub 'InitControl

    ''' <summary>
    ''' Store must run before _ArtNode is replaced, because Store writes the text boxes for the
    ''' current species; in the other order the old texts would land on the new species. Store's
    ''' result is ignored, and on the first call it returns False since no species is set yet.
    ''' Nothing is loaded here; the caller follows with RefreshData.
    ''' </summary>
    Public Function SetNewArtNode(ByVal ArtNode As NORNERIO.MultiBaseCS.BaseClasses.clsArtNodeData) As Boolean
        Me.Store() ' Zuerst die letzte Art speichern...

        Me._ArtNode = ArtNode

        Return True
    End Function 'SetNewArtNode

    ''' <summary>
    ''' Returns False without touching the fields when the editor or species is missing or the
    ''' species cannot be selected, so the previous content stays visible.
    ''' </summary>
    Public Function RefreshData() As Boolean
        Dim ModusValue As String = ""

        If Me.ReferenzEditor Is Nothing Then Return False
        If Me.ArtNode Is Nothing Then Return False

        ' Positions the editor on this species; all following Arten_GetValue calls read from that
        ' selection.
        If Not Me.ReferenzEditor.Arten_SetItem(Me.ArtNode.ID_Art) Then Return False

        Me.txtBemerkung.Text = Me.ReferenzEditor.Arten_GetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "BemerkungTaxonomie", Me.ID_Bundesland)
        Me.txtBiologie.Text = Me.ReferenzEditor.Arten_GetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "BiologieOekologie", Me.ID_Bundesland)
        Me.txtKennzeichen.Text = Me.ReferenzEditor.Arten_GetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "Erscheinung", Me.ID_Bundesland)
        Me.txtVerbreitung.Text = Me.ReferenzEditor.Arten_GetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "VerbreitungHerkunft", Me.ID_Bundesland)
        Me.txtBeschreibung.Text = Me.ReferenzEditor.Arten_GetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "Bemerkung", Me.ID_Bundesland)

        ' The sync flag comes back as text: "0", "nein" or "False" clear the header image, and any
        ' other text shows the spinner icon.
        Select Case Me.ReferenzEditor.Arten_GetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "Flag_Sync", Me.ID_Bundesland)

            Case "0", "nein", "False"
                Me.Header.Values.Image = Nothing
            Case Else
                Me.Header.Values.Image = Me._App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.AnalyseSpinner)
        End Select

        ' For Germany the modes are not read from the data; all four combos are fixed to
        ' BundeslandNachDeutschland. For a state, each stored mode is read and converted.
        Select Case Me.ID_Bundesland
            Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
                Me.cboBemerkung.Value = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland
                Me.cboBiologie.Value = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland
                Me.cboKennzeichen.Value = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland
                Me.cboVerbreitung.Value = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eModusArtenMemoBundesland.BundeslandNachDeutschland

            Case Else
                ModusValue = Me.ReferenzEditor.Arten_GetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "ID_Modus_BemerkungTaxonomie", Me.ID_Bundesland)
                ' A blank or whitespace-only value becomes "0" so that CInt does not throw, for
                ' example "  " gives 0; any other non-numeric text would still make CInt throw.
                If ModusValue.Trim = "" Then ModusValue = "0"
                Me.cboBemerkung.Value = CInt(ModusValue)

                ModusValue = Me.ReferenzEditor.Arten_GetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "ID_Modus_BiologieOekologie", Me.ID_Bundesland)
                If ModusValue.Trim = "" Then ModusValue = "0"
                Me.cboBiologie.Value = CInt(ModusValue)

                ModusValue = Me.ReferenzEditor.Arten_GetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "ID_Modus_Erscheinung", Me.ID_Bundesland)
                If ModusValue.Trim = "" Then ModusValue = "0"
                Me.cboKennzeichen.Value = CInt(ModusValue)

                ModusValue = Me.ReferenzEditor.Arten_GetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "ID_Modus_VerbreitungHerkunft", Me.ID_Bundesland)
                If ModusValue.Trim = "" Then ModusValue = "0"
                Me.cboVerbreitung.Value = CInt(ModusValue)
        End Select

        ' Runs after loading so that editability matches the newly selected species and state.
        Me.RefreshButtonsIntern()

        Return True
    End Function 'RefreshData

    ''' <summary>
    ''' CanEdit is False without a species or for an invalid taxon; otherwise the species right, the
    ''' state right and then the table right are checked in turn, and each editor call runs only
    ''' while the earlier ones passed. Store uses the same chain in its early exits, so keep both in
    ''' step.
    ''' </summary>
    Private Sub RefreshButtonsIntern()
        Dim CanEdit As Boolean = True

        If Me.ArtNode Is Nothing Then
            CanEdit = False
        Else
            If Me.ArtNode.ID_TaxaStatus = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eTaxaStatus.TaxaUngueltig Then CanEdit = False

            If CanEdit Then CanEdit = Me.ReferenzEditor.Arten_CanEdit(Me.ArtNode, False)
            If CanEdit Then CanEdit = Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland)

            If CanEdit Then
                Select Case Me.ID_Bundesland
                    Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
                        CanEdit = Me.ReferenzEditor.Arten_CanEditTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArtenMemos)

                    Case Else
                        CanEdit = Me.ReferenzEditor.Arten_CanEditTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArtenMemosBundesland)
                End Select
            End If
        End If

        Me.cmdEditBemerkung.Enabled = CanEdit
        Me.cmdEditBiologie.Enabled = CanEdit
        Me.cmdEditKennzeichen.Enabled = CanEdit
        Me.cmdEditVerbreitung.Enabled = CanEdit

        Me.cmdEditBeschreibung.Enabled = CanEdit

        ' Text boxes become read-only exactly when CanEdit is False, so the text can still be read
        ' but not typed into.
        Me.txtBemerkung.ReadOnly = CanEdit = False
        Me.txtBeschreibung.ReadOnly = CanEdit = False
        Me.txtKennzeichen.ReadOnly = CanEdit = False
        Me.txtVerbreitung.ReadOnly = CanEdit = False
        Me.txtBiologie.ReadOnly = CanEdit = False

        ' The Krypton header buttons take the ButtonEnabled enum rather than a Boolean; the log
        ' button is disabled together with the save button.
        If CanEdit Then
            Me.cmdStore.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Me.cmdShowLogs.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            Me.cmdStore.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            Me.cmdShowLogs.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If

        ' For Germany the combos stay disabled even when editing is allowed, since their modes are
        ' only read and stored for states.
        Select Case Me.ID_Bundesland
            Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
                Me.cboBemerkung.Enabled = False
                Me.cboBiologie.Enabled = False
                Me.cboKennzeichen.Enabled = False
                Me.cboVerbreitung.Enabled = False

            Case Else
                Me.cboBemerkung.Enabled = CanEdit
                Me.cboBiologie.Enabled = CanEdit
                Me.cboKennzeichen.Enabled = CanEdit
                Me.cboVerbreitung.Enabled = CanEdit
        End Select

        ' The header shows the Beschreibung mode description followed by the state name in
        ' parentheses, e.g. "<description> (<state name>)".
        Me.Header.Text = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eReferenzArtEditMode.Beschreibung) & " (" & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(Me.ID_Bundesland) & ")"
    End Sub 'RefreshButtonsIntern

    ''' <summary>
    ''' True means either nothing had to be done or the store succeeded; False means no species, a
    ''' failed species selection, a failed recheck or a failed store. The permission exits return
    ''' True, so a read-only species produces no error message in cmdStore_Click. A species with
    ''' ID_Art 0 also returns True.
    ''' </summary>
    Public Function Store() As Boolean
        If Me.CancelSave Then Return True
        If Me._ArtNode Is Nothing Then Return False
        If Me._ArtNode.ID_Art = 0 Then Return True


        If Me._ArtNode.ID_TaxaStatus = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eTaxaStatus.TaxaUngueltig Then Return True

        If Not Me.ReferenzEditor.Arten_CanEdit(Me._ArtNode, False) Then Return True
        If Not Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) Then Return True

        Select Case Me.ID_Bundesland
            Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
                If Not Me.ReferenzEditor.Arten_CanEditTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArtenMemos) Then Return True

            Case Else
                If Not Me.ReferenzEditor.Arten_CanEditTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArtenMemosBundesland) Then Return True
        End Select

        ' The editor must point at this species before the values are written; a failed selection
        ' returns False.
        If Not Me.ReferenzEditor.Arten_SetItem(Me._ArtNode.ID_Art) Then Return False

        ' All five texts are written on every call; whether anything is saved is decided by the
        ' change check further down.
        Me.ReferenzEditor.Arten_SetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "BemerkungTaxonomie", Me.txtBemerkung.Text, Me.ID_Bundesland)
        Me.ReferenzEditor.Arten_SetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "BiologieOekologie", Me.txtBiologie.Text, Me.ID_Bundesland)
        Me.ReferenzEditor.Arten_SetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "Erscheinung", Me.txtKennzeichen.Text, Me.ID_Bundesland)
        Me.ReferenzEditor.Arten_SetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "VerbreitungHerkunft", Me.txtVerbreitung.Text, Me.ID_Bundesland)
        Me.ReferenzEditor.Arten_SetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "Bemerkung", Me.txtBeschreibung.Text, Me.ID_Bundesland)

        ' Mode values are written only for a state.
        Select Case Me.ID_Bundesland
            Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
                'Keinesfalls speichern; nur das Feld auf Lesezugriff setzen

            Case Else
                Me.ReferenzEditor.Arten_SetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "ID_Modus_BemerkungTaxonomie", Me.cboBemerkung.Value, Me.ID_Bundesland)
                Me.ReferenzEditor.Arten_SetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "ID_Modus_BiologieOekologie", Me.cboBiologie.Value, Me.ID_Bundesland)
                Me.ReferenzEditor.Arten_SetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "ID_Modus_Erscheinung", Me.cboKennzeichen.Value, Me.ID_Bundesland)
                Me.ReferenzEditor.Arten_SetValue(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, "ID_Modus_VerbreitungHerkunft", Me.cboVerbreitung.Value, Me.ID_Bundesland)
        End Select

        ' Germany checks and stores the ArtenMemoData change set, while a state checks and stores
        ' ArtenMemoDataBundesland. No changes returns True without storing or raising
        ' RefreshButtons, whereas a failed recheck here returns False, unlike the early exits.
        Select Case Me.ID_Bundesland
            Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
                If Not Me.ReferenzEditor.Arten_HasChanges(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData) Then Return True
                If Not Me.ReferenzEditor.Arten_CanEdit(Me._ArtNode, False) Then Return False
                If Not Me.ReferenzEditor.Arten_CanEditTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArtenMemos) Then Return False

                If Not Me.ReferenzEditor.Arten_Store(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoData, Me.ID_Bundesland) Then Return False

            Case Else
                If Not Me.ReferenzEditor.Arten_HasChanges(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland) Then Return True
                If Not Me.ReferenzEditor.Arten_CanEdit(Me._ArtNode, False) Then Return False
                If Not Me.ReferenzEditor.Arten_CanEditBundesland(Me.ID_Bundesland) Then Return False
                If Not Me.ReferenzEditor.Arten_CanEditTable(NORNERIO.MultiBaseCS.Tables.clsTables.eTables.tblArtenMemosBundesland) Then Return False

                If Not Me.ReferenzEditor.Arten_Store(NORNERIO.MultiBaseCS.BaseClasses.clsReferenzEditor.eArtenTables.ArtenMemoDataBundesland, Me.ID_Bundesland) Then Return False

        End Select

        ' Reached only after Arten_Store succeeded.
        RaiseEvent RefreshButtons()

        Return True
    End Function


#End Region

    ''' <summary>
    ''' Leaving the control as a whole also saves, in addition to the per-field handler below.
    ''' </summary>
    Private Sub ctlReferenzEditArtDataBeschreibung_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        Me.Store()
    End Sub

    ''' <summary>
    ''' The state query passes the state number as an integer, and the Germany query passes 0 in
    ''' that place; both filter by ID_Art of the current species. The heading uses the scientific
    ''' name with its author.
    ''' </summary>
    Private Sub cmdShowLogs_Click(sender As Object, e As EventArgs) Handles cmdShowLogs.Click
        Dim logData As DataTable

        If Me._ArtNode Is Nothing Then Exit Sub

        Select Case Me.ID_Bundesland
            Case NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland
                logData = Me.ReferenzEditor.Server_GetLogData("tblArtenMemos", "ID_Art", 0, 0, 0, Me._ArtNode.ID_Art)

            Case Else
                logData = Me.ReferenzEditor.Server_GetLogData("tblArtenMemosBundesland", "ID_Art", 0, 0, CInt(Me.ID_Bundesland), Me._ArtNode.ID_Art)
        End Select
        RaiseEvent ShowLogs(logData, "Änderungsprotokoll: " & Me._ArtNode.Art_Wissenschaftlich_Autor, "Für diese Art sind noch keine Änderungen von Beschreibungsdaten vorhanden.")
    End Sub

    ''' <summary>
    ''' On failure a warning appears with the application title; on success the fields, sync icon
    ''' and buttons are reloaded from the editor before DataStored is raised.
    ''' </summary>
    Private Sub cmdStore_Click(sender As Object, e As EventArgs) Handles cmdStore.Click
        If Not Me.Store() Then
            MessageBox.Show("Die Daten konnten nicht gespeichert werden.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Me.RefreshData()

            RaiseEvent DataStored()
        End If
    End Sub

    ''' <summary>
    ''' Edits txtBemerkung, which Store writes to BemerkungTaxonomie. The dialog starts with the
    ''' current text, only OK replaces it with the trimmed result, and Store runs either way while
    ''' the dialog object is still alive.
    ''' </summary>
    Private Sub cmdEditBemerkung_Click(sender As Object, e As EventArgs) Handles cmdEditBemerkung.Click
        Using Formular As New NORNERIO.Standard.Components.Forms.frmEditHTML
            With Formular
                .HTMLText = txtBemerkung.Text
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    txtBemerkung.Text = .HTMLText.Trim
                End If
            End With

            Me.Store()
        End Using
    End Sub

    ''' <summary>
    ''' Edits txtBeschreibung, which Store writes to the column Bemerkung, not BemerkungTaxonomie;
    ''' the same OK-only replacement and unconditional Store apply.
    ''' </summary>
    Private Sub cmdEditBeschreibung_Click(sender As Object, e As EventArgs) Handles cmdEditBeschreibung.Click
        Using Formular As New NORNERIO.Standard.Components.Forms.frmEditHTML
            With Formular
                .HTMLText = txtBeschreibung.Text
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    txtBeschreibung.Text = .HTMLText.Trim
                End If
            End With

            Me.Store()
        End Using
    End Sub

    ''' <summary>
    ''' Edits txtBiologie, which Store writes to BiologieOekologie.
    ''' </summary>
    Private Sub cmdEditBiologie_Click(sender As Object, e As EventArgs) Handles cmdEditBiologie.Click
        Using Formular As New NORNERIO.Standard.Components.Forms.frmEditHTML
            With Formular
                .HTMLText = txtBiologie.Text
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    txtBiologie.Text = .HTMLText.Trim
                End If
            End With

            Me.Store()
        End Using
    End Sub

    ''' <summary>
    ''' Edits txtKennzeichen, which Store writes to the column Erscheinung, with its mode in
    ''' ID_Modus_Erscheinung.
    ''' </summary>
    Private Sub cmdEditKennzeichen_Click(sender As Object, e As EventArgs) Handles cmdEditKennzeichen.Click
        Using Formular As New NORNERIO.Standard.Components.Forms.frmEditHTML
            With Formular
                .HTMLText = txtKennzeichen.Text
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    txtKennzeichen.Text = .HTMLText.Trim
                End If
            End With

            Me.Store()
        End Using
    End Sub

    ''' <summary>
    ''' Edits txtVerbreitung, which Store writes to VerbreitungHerkunft.
    ''' </summary>
    Private Sub cmdEditVerbreitung_Click(sender As Object, e As EventArgs) Handles cmdEditVerbreitung.Click
        Using Formular As New NORNERIO.Standard.Components.Forms.frmEditHTML
            With Formular
                .HTMLText = txtVerbreitung.Text
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    txtVerbreitung.Text = .HTMLText.Trim
                End If
            End With

            Me.Store()
        End Using
    End Sub

    ''' <summary>
    ''' All five text boxes and four combos share this handler, so every move of focus between
    ''' fields runs a full Store with all its permission checks and change detection.
    ''' </summary>
    Private Sub Textfelder_LostFocus(sender As Object, e As EventArgs) Handles txtVerbreitung.LostFocus, txtBiologie.LostFocus, txtKennzeichen.LostFocus, txtBeschreibung.LostFocus, txtBemerkung.LostFocus, cboVerbreitung.LostFocus, cboKennzeichen.LostFocus, cboBiologie.LostFocus, cboBemerkung.LostFocus
        Me.Store()
    End Sub
End Class 'ctlReferenzEditArtDataBeschreibung
