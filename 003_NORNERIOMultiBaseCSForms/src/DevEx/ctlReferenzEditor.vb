' Hosts four views in one control: a species tree editor, a reference-list grid, an
' application-configuration grid and a WebView2 browser. Only one view is visible at a time, and
' commands are forwarded to whichever child applies. Server sync, reset, import and publishing all
' go through one lazily created clsReferenzEditor, which Init hands to all three editor children.
' Init must run before the rest: it wires the children, creates the browser and picks the first
' view. Every view change goes through SetNewDisplayType, which checks permissions, stores
' _DisplayType, calls RefreshDesign to toggle visibility and raises DisplayTypeChanged. Events
' from the child controls and from the send-data form are re-raised here or trigger a refresh or
' navigation.
Imports NORNERIO.MultiBaseCS.Assistents.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports Microsoft.Web.WebView2.WinForms

Namespace DevEx
''' <summary>
''' Its designer-created children ctlReferenzEditArten, ctlReferenzEditList,
''' CtlReferenzEditApplicationConfig and PanelMain are used directly throughout; only the browser is
''' created in code.
''' </summary>
Public Class ctlReferenzEditor
    '*******************************************************************
    '*
    '*                  Private Variablen
    '*
    '*******************************************************************

#Region " Private Variablen"

    ''' <summary>
    ''' Stays Nothing until Init creates it and adds it to PanelMain, which is why RefreshDesign
    ''' tests it. The Browser branch of SetNewDisplayType dereferences it, so switching to that view
    ''' requires Init to have run first.
    ''' </summary>
    Private WithEvents _Browser As WebView2 = Nothing
    ''' <summary>
    ''' Holds the most recently opened publish form. Because it is declared WithEvents, the
    ''' OpenItem, DataSended and DataRestored handlers below follow whichever instance is assigned.
    ''' It is disposed when this control is disposed.
    ''' </summary>
    Private WithEvents _SendData As frmReferenzSendDataExt = Nothing
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Built on first access through the ReferenzEditor property and cleared by ResetOptionen, so
    ''' the next access rebuilds it with the current options.
    ''' </summary>
    Private _RefEditor As clsReferenzEditor = Nothing
    ''' <summary>
    ''' Starts as Browser, but Init always reassigns the view through the DisplayType setter.
    ''' </summary>
    Private _DisplayType As eDisplayType = eDisplayType.Browser
    ''' <summary>
    ''' Cache for the server's missing-species table. It is filled either by the first read of
    ''' HasMissingSpecies or by every call of ShowMissingSpecies.
    ''' </summary>
    Private _MissingSpecies As DataTable = Nothing
    ''' <summary>
    ''' Tells HasMissingSpecies whether the server has already been asked. Once it is True, that
    ''' property only reads the cache.
    ''' </summary>
    Private _MissingSpeciesAbgefragt As Boolean = False
    ''' <summary>
    ''' Holds a log table only while the ShowLogs dialog is open; it is disposed and cleared both
    ''' before and after that dialog.
    ''' </summary>
    Private _Logs As DataTable
    ''' <summary>
    ''' Passed to the log grid in ShowLogs as its RegistryName.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditor"

#End Region

#Region " Eigene Events "

    ''' <summary>
    ''' Raised after the publish form reports a send and this control has refreshed its data.
    ''' </summary>
    Public Event DataSended()

#End Region

#Region " Eigene Enums "

    ''' <summary>
    ''' Selects which child view is visible. RefreshDesign shows exactly one control for each of the
    ''' four values.
    ''' </summary>
    Public Enum eDisplayType
        Listen = 1
        Arten = 2
        ApplicationConfig = 3
        Browser = 4
    End Enum


    ''' <summary>
    ''' Chooses the group of tables that DoReset resets. The implicit values run on from 1, so
    ''' ArtenDetails is 2, Tabelle is 3 and Alle is 4.
    ''' </summary>
    Public Enum eResetType
        Arten = 1
        ArtenDetails
        Tabelle
        Alle
    End Enum

#End Region

    '*******************************************************************
    '*
    '*                  Eigene Events
    '*
    '*******************************************************************

#Region " Eigene Events."

    ''' <summary>
    ''' Raised on every SetNewDisplayType call, including the permission-denied paths where
    ''' _DisplayType is left unchanged.
    ''' </summary>
    Public Event DisplayTypeChanged()
    ''' <summary>
    ''' Re-raised from the list child's ListChanged.
    ''' </summary>
    Public Event ListChanged()
    ''' <summary>
    ''' Re-raised from the species child's DataChanged.
    ''' </summary>
    Public Event DataChanged()
    ''' <summary>
    ''' Re-raised from the species child's EditModeChanged.
    ''' </summary>
    Public Event EditModeChanged()
    Public Event RefreshButtons()
    ''' <summary>
    ''' Raised whenever either the species child or the list child raises its RefreshButtons event.
    ''' </summary>
    Public Event RefreshButtonsMinimum()
    ''' <summary>
    ''' Raised by DoCheckForSync just before it shows a dialog.
    ''' </summary>
    Public Event CloseWaitBar()

#End Region

    ''' <summary>
    ''' Only stores the application object. The reference editor is created on first use, and the
    ''' children stay unwired until Init is called.
    ''' </summary>
    Public Sub New(ByVal App As clsApplication)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _App = App
    End Sub

    ''' <summary>
    ''' Contacts the server only on the first read, and later reads reuse the cached table until
    ''' ShowMissingSpecies refreshes it. A Nothing result and a table with zero rows both give
    ''' False. For example, if the first read fetches 3 rows, it returns True, and later reads
    ''' return True without any new server call.
    ''' </summary>
    Public ReadOnly Property HasMissingSpecies() As Boolean
        Get

            If _MissingSpeciesAbgefragt = False Then
                _MissingSpecies = ReferenzEditor.Server_GetMissingSpeciesData()
                _MissingSpeciesAbgefragt = True
            End If

            If _MissingSpecies Is Nothing Then
                Return False
            ElseIf _MissingSpecies.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property

    Public ReadOnly Property IsReferenzDB() As Boolean
        Get

            Return ReferenzEditor.DataBase_IsReferenzDB()

        End Get
    End Property

    Public ReadOnly Property MustCheckDataBaseStructure() As Boolean
        Get

            Return ReferenzEditor.DataBase_MustCheckDataBaseStructure()

        End Get
    End Property

    ''' <summary>
    ''' Creates the editor once and registers this control as its Eigentuemer. When the
    ''' UseConnectionStringDataBase option is set, it points the editor at the
    ''' ConnectionStringReferenz parameter; otherwise it uses the standard database. The instance is
    ''' kept until ResetOptionen clears it.
    ''' </summary>
    Public ReadOnly Property ReferenzEditor() As clsReferenzEditor
        Get

            If _RefEditor Is Nothing Then
                _RefEditor = New clsReferenzEditor(_App)
                _RefEditor.Eigentuemer = Me

                If _App.Optionen.RefListPflege.UseConnectionStringDataBase = True Then
                    ' Re-reads the stored parameters so that the connection string used on the
                    ' next line is current.
                    Application.Parameter.ReadParameters()
                    _RefEditor.DataBase_SetDataBasePath(Application.Parameter.ConnectionStringReferenz.Value)
                Else
                    _RefEditor.DataBase_SetDataBaseStandard()
                End If
            End If

            Return _RefEditor

        End Get
    End Property

#Region " Eigenschaften vom Browser "

#End Region

    ''' <summary>
    ''' Maps the species child's ID_Bundesland to a 32-pixel icon. Every value not listed in a Case,
    ''' TH included, falls through to Case Else and returns the TH icon.
    ''' </summary>
    Public ReadOnly Property Bundesland_Image32() As Image
        Get
            Select Case ID_Bundesland
                Case = eBundeslaender.BW
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.BW)
                Case = eBundeslaender.BY
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.BY)
                Case = eBundeslaender.BE
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.BE)
                Case = eBundeslaender.BB
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.BB)
                Case = eBundeslaender.HB
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.HB)
                Case = eBundeslaender.HH
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.HH)
                Case = eBundeslaender.HE
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.HE)
                Case = eBundeslaender.MV
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.MV)
                Case = eBundeslaender.NI
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.NI)
                Case = eBundeslaender.NW
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.NW)
                Case = eBundeslaender.RP
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.RP)
                Case = eBundeslaender.SL
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.SL)
                Case = eBundeslaender.SN
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.SN)
                Case = eBundeslaender.ST
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.ST)
                Case = eBundeslaender.SH
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.SH)
                Case = eBundeslaender.DE
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.DE)
                Case Else
                    Return Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.TH)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ID_Bundesland, ID_ArtenDetailGruppe and EditMode keep no state here and read and write
    ''' straight through to the species child.
    ''' </summary>
    Public Property ID_Bundesland() As eBundeslaender
        Get
            Return ctlReferenzEditArten.ID_Bundesland
        End Get
        Set(ByVal value As eBundeslaender)
            ctlReferenzEditArten.ID_Bundesland = value
        End Set
    End Property

    Public Property ID_ArtenDetailGruppe() As Integer
        Get
            Return ctlReferenzEditArten.ID_ArtenDetailGruppe
        End Get
        Set(ByVal value As Integer)
            ctlReferenzEditArten.ID_ArtenDetailGruppe = value
        End Set
    End Property

    Public Property EditMode() As clsEnums.eReferenzArtEditMode
        Get
            Return ctlReferenzEditArten.EditMode
        End Get
        Set(ByVal value As clsEnums.eReferenzArtEditMode)
            ctlReferenzEditArten.EditMode = value
        End Set
    End Property

    ''' <summary>
    ''' Used by DoUpdate and DoCheckForSync to decide whether a server update should run.
    ''' </summary>
    Private ReadOnly Property HasUpdates() As Boolean

        Get
            Return ReferenzEditor.DataBase_HasUpdates
        End Get

    End Property

    ''' <summary>
    ''' Always returns False when the current database is not a reference database, whatever
    ''' DataBase_HasChanges would report.
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean

        Get
            If ReferenzEditor.DataBase_IsReferenzDB = False Then
                Return False
            End If

            Return ReferenzEditor.DataBase_HasChanges

        End Get

    End Property


    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property


    ''' <summary>
    ''' The setter does not assign the value itself. SetNewDisplayType may refuse the change and
    ''' keep the previous view.
    ''' </summary>
    Public Property DisplayType() As eDisplayType
        Get
            Return _DisplayType
        End Get
        Set(ByVal Value As eDisplayType)

            SetNewDisplayType(Value)

        End Set
    End Property

    Public ReadOnly Property IsVersionValid() As Boolean
        Get
            Return ReferenzEditor.IsVersionValid
        End Get
    End Property

    ''' <summary>
    ''' ID_Biotop, ID_UF and Table read the current list selection from the editor held by the list
    ''' child.
    ''' </summary>
    Public ReadOnly Property ID_Biotop As Integer
        Get
            Return ctlReferenzEditList.ReferenzEditor.List_ID_Biotop
        End Get
    End Property

    Public ReadOnly Property ID_UF As Integer
        Get
            Return ctlReferenzEditList.ReferenzEditor.List_ID_UF
        End Get
    End Property

    Public ReadOnly Property Table As clsTable
        Get
            Return ctlReferenzEditList.ReferenzEditor.List_Table()
        End Get
    End Property

    Public ReadOnly Property ArtNode() As clsArtNodeData
        Get
            Return ctlReferenzEditArten.ReferenzEditor.Arten_ArtenNode
        End Get
    End Property

    Public Sub RefreshAllNodeText()
        ctlReferenzEditArten.RefreshAllNodeText()
    End Sub

    ''' <summary>
    ''' Only the species view and the list view have change logs; the other two views do nothing
    ''' here.
    ''' </summary>
    Public Sub DoShowLogs()

        Select Case _DisplayType
            Case eDisplayType.Arten
                ctlReferenzEditArten.ShowArtLogs()
            Case eDisplayType.Listen
                ctlReferenzEditList.ShowListLogs()
            Case eDisplayType.ApplicationConfig
            Case eDisplayType.Browser
        End Select
    End Sub

    Public Function CheckDataBaseStructure() As Boolean

        Return ReferenzEditor.DataBase_CheckDataBaseStructure()

    End Function

    ''' <summary>
    ''' The child returns 0 when no species was added, and in that case nothing happens. Otherwise
    ''' the tree jumps to the new ID_Art with an empty system code and False as the third argument.
    ''' </summary>
    Public Sub AddArt()
        Dim ID_Art As Integer

        ID_Art = ctlReferenzEditArten.AddArt()

        If ID_Art = 0 Then Exit Sub

        ctlReferenzEditArten.GotoArt("", ID_Art, False)

    End Sub

    Public Sub DeleteArt()

        ctlReferenzEditArten.DeleteArt()

    End Sub

    ''' <summary>
    ''' CancelSave reaches only the species tree, and PreserveFilter reaches only the list grid. The
    ''' configuration grid ignores both flags, and the browser view does nothing.
    ''' </summary>
    Public Sub RefreshGrid(ByVal CancelSave As Boolean, ByVal PreserveFilter As Boolean)

        Select Case _DisplayType
            Case eDisplayType.Arten
                ctlReferenzEditArten.InitTree(CancelSave)
            Case eDisplayType.Listen
                ctlReferenzEditList.RefreshGrid(PreserveFilter)
            Case eDisplayType.ApplicationConfig
                CtlReferenzEditApplicationConfig.RefreshGrid()
            Case eDisplayType.Browser
        End Select

    End Sub

    ''' <summary>
    ''' Works only in the species view. A SystemCode that is empty after trimming counts as a
    ''' cancelled search.
    ''' </summary>
    Public Sub SearchArt(Optional ByVal ID_Kategorie As clsEnums.eKategorie = 0)
        Dim udtSearchResult As ctlReferenzEditArten.udtSearchResult

        If _DisplayType <> eDisplayType.Arten Then Exit Sub

        udtSearchResult = ctlReferenzEditArten.SearchArtEx(0, "Art suchen", ID_Kategorie, False)

        If udtSearchResult.SystemCode.Trim = "" Then Exit Sub

        ctlReferenzEditArten.GotoArt(udtSearchResult.SystemCode, udtSearchResult.ID_Art)

    End Sub

    ''' <summary>
    ''' Dropping _RefEditor makes the next ReferenzEditor access build a fresh editor from the
    ''' current options.
    ''' </summary>
    Public Sub ResetOptionen()

        _RefEditor = Nothing

        ctlReferenzEditList.ResetOptionen()
    End Sub

    ''' <summary>
    ''' Browser and Arten always switch. ApplicationConfig and Listen check permissions only while
    ''' the control is visible. When permission is denied, RefreshDesign runs with the old
    ''' _DisplayType and DisplayTypeChanged is raised before the warning appears, so the view does
    ''' not change.
    ''' </summary>
    Private Sub SetNewDisplayType(ByVal NewDisplayType As eDisplayType)
        Dim Found As Boolean = False
        Dim Table As eTables = Nothing
        Dim ID_URef As Integer = 0
        Dim ID_UBiColLst As Integer = 0
        Dim IDRef As String = ""

        Select Case NewDisplayType

            Case eDisplayType.Browser

                ' Reads ItemValue from the tblUserRefList row whose ID_URef is 1631, and NZ turns
                ' a null into an empty string. If the value is blank, the browser keeps its
                ' current Source, but the view still switches to Browser.
                IDRef = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef = " & 1631, 0, Nothing, True), "")
                If IDRef.Trim <> "" Then
                    _Browser.Source = New Uri(IDRef)
                End If

                _DisplayType = eDisplayType.Browser
                RefreshDesign()

                RaiseEvent DisplayTypeChanged()

            Case eDisplayType.Arten

                _DisplayType = eDisplayType.Arten
                RefreshDesign()

                RaiseEvent DisplayTypeChanged()

            Case eDisplayType.ApplicationConfig

                ' While the control is hidden, the admin check is skipped and the switch always
                ' succeeds.
                If Me.Visible Then
                    If ReferenzEditor.User_IsAdmin = False Then
                        RefreshDesign()

                        RaiseEvent DisplayTypeChanged()

                        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung zur Bearbeitung von Anwendungskonfigurationen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                        Exit Sub
                    End If
                End If

                _DisplayType = eDisplayType.ApplicationConfig
                RefreshDesign()

                RaiseEvent DisplayTypeChanged()

                CtlReferenzEditApplicationConfig.RefreshGrid()

            Case eDisplayType.Listen

                If Me.Visible Then
                    ' All three locals start empty, so the checks pick the first entry of the
                    ' first non-empty permission list. Editable tables are tried first, then user
                    ' reference lists, then biotope lists. For example, if there are no tables and
                    ' the user lists are [12, 40], ID_URef becomes 12 and SetList(Nothing, 12)
                    ' runs.
                    If Found = False And Table = Nothing Then
                        If ReferenzEditor.User_EditReferenceTables.Count > 0 Then
                            Table = ReferenzEditor.User_EditReferenceTables.Item(0)
                            Found = True
                        End If
                    End If

                    If Found = False And ID_URef = Nothing Then
                        If ReferenzEditor.User_EditUserRefLists.Count > 0 Then
                            ID_URef = ReferenzEditor.User_EditUserRefLists.Item(0)
                            Found = True
                        End If
                    End If

                    If Found = False And ID_UBiColLst = Nothing Then
                        If ReferenzEditor.User_EditBiotopLists.Count > 0 Then
                            ID_UBiColLst = ReferenzEditor.User_EditBiotopLists.Item(0)
                            Found = True
                        End If
                    End If

                    If Found = False Then
                        RefreshDesign()

                        RaiseEvent DisplayTypeChanged()

                        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung zur Bearbeitung von Referenzlisten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                        Exit Sub
                    End If
                End If

                ' While the control is hidden, all three candidates stay 0, so no SetList branch
                ' below runs and the list keeps its previous selection.
                _DisplayType = eDisplayType.Listen

                ' Comparing the enum with Nothing compares it with 0, so this branch runs for any
                ' table value above 0.
                If Table > Nothing Then
                    SetList(Table)
                ElseIf ID_URef > 0 Then
                    ' ID_URef is passed in SetList's ID_UF position, and in the next branch
                    ' ID_UBiColLst is passed in the ID_Biotop position.
                    SetList(Nothing, ID_URef)
                ElseIf ID_UBiColLst > 0 Then
                    SetList(Nothing, 0, ID_UBiColLst)
                End If

                RefreshDesign()

                RaiseEvent DisplayTypeChanged()

        End Select

    End Sub

    ''' <summary>
    ''' Follows the same pattern as AddArt: a returned 0 means nothing was added, and any other ID
    ''' is selected in the tree.
    ''' </summary>
    Public Sub AddArtFromEOL()
        Dim ID_Art As Integer

        ID_Art = ctlReferenzEditArten.AddArtFromEOL()

        If ID_Art = 0 Then Exit Sub

        ctlReferenzEditArten.GotoArt("", ID_Art, False)

    End Sub

    ''' <summary>
    ''' Unlike HasMissingSpecies, always queries the server again and marks the cache as filled. Any
    ''' exception is logged and treated like a Nothing result, which leads to the connection
    ''' warning. A table with zero rows gets an information message, and any other result opens the
    ''' list form.
    ''' </summary>
    Public Sub ShowMissingSpecies()

        Try
            _MissingSpecies = ReferenzEditor.Server_GetMissingSpeciesData()
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.Forms", "ctlReferenzEditor", "ShowMissingSpecies", 0, 0, "", False)
            _MissingSpecies = Nothing
        End Try

        _MissingSpeciesAbgefragt = True

        If _MissingSpecies Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Artmeldungen nicht geladen", "Die Artmeldungen konnten nicht vom Server geladen werden. Bitte prüfen Sie die Internetverbindung und Ihre Anmeldung.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            Exit Sub
        End If

        If _MissingSpecies.Rows.Count = 0 Then

            clsTaskDialog.ZeigeMeldung(Nothing, "Keine offenen Artmeldungen", "Für Ihren Bearbeitungsbereich sind keine offene Artmeldungen auf dem Server vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            Exit Sub
        End If

        OpenMissingSpecies()

    End Sub

    ''' <summary>
    ''' Gives the form a DataTable.Copy, so changes made in the form do not touch the cached
    ''' _MissingSpecies. The form is opened modeless with this control as its owner.
    ''' </summary>
    Private Sub OpenMissingSpecies()
        Dim frmMissingSpecies As New frmReferenzMissingSpecies

        With frmMissingSpecies
            .Application = _App
            .ReferenzEditor = ReferenzEditor
            .RefreshData(_MissingSpecies.Copy)

            .Show(Me)
        End With

    End Sub

    ''' <summary>
    ''' Wires each child before any view switch. Reading ReferenzEditor here creates the shared
    ''' editor, so all three children receive the same instance. All children start hidden, and the
    ''' final DisplayType assignment makes exactly one of them visible.
    ''' </summary>
    Public Sub Init()
        Dim webConfig As CoreWebView2CreationProperties

        With ctlReferenzEditArten
            .Application = Application
            .ReferenzEditor = ReferenzEditor
            .Dock = DockStyle.Fill
            .Visible = False
        End With

        With ctlReferenzEditList
            .Application = Application
            .ReferenzEditor = ReferenzEditor
            .Dock = DockStyle.Fill
            .Visible = False
        End With

        With CtlReferenzEditApplicationConfig
            .Application = Application
            .ReferenzEditor = ReferenzEditor
            .Dock = DockStyle.Fill
            .Visible = False
        End With

        ' CreationProperties must be set before WebView2 initializes its core, and assigning
        ' Source starts that initialization. That is why the user data folder is set here, before
        ' any Source is assigned.
        webConfig = New CoreWebView2CreationProperties()
        webConfig.UserDataFolder = _App.System.WebView2Folder

        _Browser = New WebView2
        With _Browser
            .Dock = DockStyle.Fill
            .Visible = False
            .CreationProperties = webConfig
        End With

        PanelMain.Controls.Add(_Browser)

        Dim browserSource As String

        browserSource = ""

        ' Uses the same lookup as the Browser branch of SetNewDisplayType. A non-blank value opens
        ' the browser view; otherwise the species view is shown.
        browserSource = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef = " & 1631, 0, Nothing, True), "")

        If browserSource.Trim <> "" Then
            _Browser.Source = New Uri(browserSource)

            ' Goes through SetNewDisplayType, which repeats the lookup and assigns Source again.
            DisplayType = eDisplayType.Browser
        Else
            DisplayType = eDisplayType.Arten
        End If

    End Sub

    ''' <summary>
    ''' Reads the DisplayType property, so callers must store _DisplayType before calling this. The
    ''' browser is only touched once Init has created it.
    ''' </summary>
    Private Sub RefreshDesign()

        Select Case DisplayType
            Case eDisplayType.Browser
                CtlReferenzEditApplicationConfig.Visible = False
                Me.ctlReferenzEditList.Visible = False
                Me.ctlReferenzEditArten.Visible = False

                If _Browser IsNot Nothing Then
                    _Browser.Visible = True
                End If
            Case eDisplayType.Arten
                CtlReferenzEditApplicationConfig.Visible = False
                Me.ctlReferenzEditList.Visible = False
                Me.ctlReferenzEditArten.Visible = True

                If _Browser IsNot Nothing Then
                    _Browser.Visible = False
                End If
            Case eDisplayType.Listen
                CtlReferenzEditApplicationConfig.Visible = False
                Me.ctlReferenzEditList.Visible = True
                Me.ctlReferenzEditArten.Visible = False

                If _Browser IsNot Nothing Then
                    _Browser.Visible = False
                End If
            Case eDisplayType.ApplicationConfig
                CtlReferenzEditApplicationConfig.Visible = True
                Me.ctlReferenzEditList.Visible = False
                Me.ctlReferenzEditArten.Visible = False

                If _Browser IsNot Nothing Then
                    _Browser.Visible = False
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Returns whatever the list child's SetList returns.
    ''' </summary>
    Public Function SetList(ByVal Table As eTables, Optional ByVal ID_UF As Integer = 0, Optional ByVal ID_Biotop As Integer = 0) As Boolean

        Return (ctlReferenzEditList.SetList(Table, ID_UF, ID_Biotop))

    End Function

    ''' <summary>
    ''' Meldungen is cleared by the callers before Do_UpdateData and filled during the update. The
    ''' entries are joined with blank lines, and the cursor is reset so the warning is not shown
    ''' under the wait cursor.
    ''' </summary>
    Private Sub AbgleichMeldungenZeigen()

        If ReferenzEditor.Meldungen.Count = 0 Then Exit Sub

        Cursor.Current = Cursors.Default

        clsTaskDialog.ZeigeMeldung(Me, "Nicht alle Einträge aktualisiert", "Einige Einträge wurden beim Abgleich nicht aktualisiert:" & vbNewLine & vbNewLine & String.Join(vbNewLine & vbNewLine, ReferenzEditor.Meldungen) & vbNewLine & vbNewLine & "Veröffentlichen Sie Ihre Änderung, um den Serverstand zu ersetzen, oder setzen Sie sie zurück, um ihn zu übernehmen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

    End Sub

    ''' <summary>
    ''' Creates a new publish form on each call and opens it modeless, owned by the main window.
    ''' Assigning to the WithEvents field moves the event handlers to the new form.
    ''' </summary>
    Public Sub ShowSendData()

        _SendData = New frmReferenzSendDataExt(Application, ReferenzEditor)
        With _SendData
            .RefreshList()

            .Show(Application.System.MainWindow)
        End With

    End Sub

    Public Sub AddEUNomen()

        ReferenzEditor.AddEUNomen()

    End Sub

    Public Sub Do_ImportRedListItems()

        ReferenzEditor.Do_ImportRedListItems()

    End Sub
    ' Artikonfiguration!

    Public Sub ApplicationConfig_LoadFromXML()

        ' Like the other ApplicationConfig_ members, this forwards to the configuration child
        ' without checking the current DisplayType.
        CtlReferenzEditApplicationConfig.LoadFromXML()

    End Sub
    Public Sub ApplicationConfig_LoadFromExcel()

        CtlReferenzEditApplicationConfig.LoadFromExcel()

    End Sub
    Public Sub ApplicationConfig_LoadFromReferenz()

        CtlReferenzEditApplicationConfig.LoadFromReferenz()

    End Sub
    Public Sub ApplicationConfig_SaveToExcel()

        CtlReferenzEditApplicationConfig.SaveToExcel()

    End Sub
    Public Sub ApplicationConfig_SaveToXML()

        CtlReferenzEditApplicationConfig.SaveToXML()

    End Sub
    Public Sub ApplicationConfig_SaveToReferenz()

        CtlReferenzEditApplicationConfig.SaveToReferenz()

    End Sub
    Public Sub ApplicationConfig_SetDataAllItems()

        CtlReferenzEditApplicationConfig.SetDataAllItems()

    End Sub
    Public Sub ApplicationConfig_SetDataCheckedItems()

        CtlReferenzEditApplicationConfig.SetDataCheckedItems()

    End Sub
    Public Sub InsertGeographicItems()

        ReferenzEditor.InsertGeographicItems()

    End Sub

    Public Sub InsertOrtssucheItems()

        ReferenzEditor.InsertOrtssucheItems()

    End Sub

    ''' <summary>
    ''' Does nothing unless the list view is shown.
    ''' </summary>
    Public Sub ShowColumnSelector()
        If _DisplayType = eDisplayType.Listen Then

            ctlReferenzEditList.ShowColumnSelector()

        End If

    End Sub

    ''' <summary>
    ''' Builds a list of table names and passes it to Do_ResetData. Tabelle uses the list child's
    ''' current table and is skipped in the species view. Arten and ArtenDetails are skipped only in
    ''' the list view, so they still run from the browser or configuration view. An Exit Sub inside
    ''' the Try still runs the Finally block, so the busy marker and the cursor are always restored.
    ''' Failures are rethrown with the original exception as the inner exception.
    ''' </summary>
    Public Sub DoReset(ByVal ResetType As eResetType)
        Dim A As List(Of String) = New List(Of String)

        Try

            ' Uses the same busy key as DoUpdate; the BusyEnd in Finally pairs with it on every
            ' path.
            _App.BusyStart("ReferenzDoUpdate")
            Cursor.Current = Cursors.WaitCursor

            Select Case ResetType
                Case eResetType.Tabelle

                    If DisplayType = eDisplayType.Arten Then Exit Sub

                    A.Add(Table.TableName)
                    ReferenzEditor.Do_ResetData(A, True)

                Case eResetType.Arten

                    If DisplayType = eDisplayType.Listen Then Exit Sub

                    A.Add("tblArten")
                    A.Add("tblArtenMemos")
                    A.Add("tblArtenMemosBundesland")

                    ReferenzEditor.Do_ResetData(A, True)

                Case eResetType.ArtenDetails

                    If DisplayType = eDisplayType.Listen Then Exit Sub

                    A.Add("tblArtenDetailGruppen")
                    A.Add("tblArtenDetailReferenz")
                    A.Add("tblArtenDetails")
                    A.Add("tblArtenDetailTyp")
                    A.Add("tblArtenIDMapping")
                    A.Add("tblArtenImages")
                    A.Add("tblArtenPhaenogramm")
                    A.Add("tblArtenPhaenogrammTyp")
                    A.Add("tblArtenRegion")
                    A.Add("tblArtenRegionMapping")
                    A.Add("tblArtenRegionTyp")
                    A.Add("tblArtenSecundum")
                    A.Add("tblArtenTyp")

                    ReferenzEditor.Do_ResetData(A, True)

                ' Collects every table that clsTables flags with IsReferenzDBTable.
                Case eResetType.Alle

                    Dim Tables As clsTables

                    Tables = New clsTables

                    For i = 0 To Tables.Count - 1
                        If Tables.Table(i).IsReferenzDBTable = True Then
                            A.Add(Tables.Table(i).TableName)
                        End If
                    Next

                    ReferenzEditor.Do_ResetData(A, True)
                Case Else
                    Exit Sub
            End Select

            ' The list data table is reset before RefreshGrid, the same order DoUpdate and
            ' RefreshData use.
            ReferenzEditor.List_ResetDataTable()

            RefreshGrid(True, True)

        Catch ex As Exception
            Throw New Exception("Das Zurücksetzen des Referenzlisteneditors war nicht erfolgreich.", ex)
        Finally
            Cursor.Current = Cursors.Default
            _App.BusyEnd("ReferenzDoUpdate")
        End Try

    End Sub

    ''' <summary>
    ''' When the server has nothing newer, it only runs Do_DoCheckData and reports that the lists
    ''' are current. Otherwise it clears the old messages, applies the update, resets and redraws
    ''' the view, and then reports the entries that were not updated. Errors are wrapped with the
    ''' original as the inner exception.
    ''' </summary>
    Public Sub DoUpdate()

        Try

            _App.BusyStart("ReferenzDoUpdate")
            Cursor.Current = Cursors.WaitCursor

            If HasUpdates() = False Then

                ReferenzEditor.Do_DoCheckData(True)

                ' The cursor is reset before the dialog so the dialog is not shown under the wait
                ' cursor.
                Cursor.Current = Cursors.Default

                clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Die Referenzlisten sind aktuell", Microsoft.Samples.TaskDialogIcon.Information, "Es ist kein neuerer Referenzlistenstand auf dem Referenzlisten-Server vorhanden.", Microsoft.Samples.TaskDialogCommonButtons.OK, "", 150, "", Microsoft.Samples.TaskDialogIcon.Information)

                Exit Sub

            End If

            ReferenzEditor.Meldungen.Clear()

            ReferenzEditor.Do_UpdateData(True)
            ReferenzEditor.List_ResetDataTable()

            RefreshGrid(True, True)

            AbgleichMeldungenZeigen()

        Catch ex As Exception
            Throw New Exception("Das Aktualisieren der Referenzlisten war nicht erfolgreich.", ex)
        Finally
            Cursor.Current = Cursors.Default
            _App.BusyEnd("ReferenzDoUpdate")
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing if the import dialog is not confirmed with OK. The chosen fields, the check
    ''' flag, the RoteListeStand value and the table are read into locals inside the Using block,
    ''' before the dialog is disposed, and then passed to Do_ImportData.
    ''' </summary>
    Public Sub ImportData()
        Dim ImportFields As List(Of String)
        Dim CheckData As Boolean = False
        Dim RoteListeStand As Integer = 0
        Dim ImportTable As DataTable


        Using DB As New frmAssiImportReferenzDataBase(Application)

            If DB.ShowDialog(Me) <> DialogResult.OK Then Exit Sub

            ImportFields = DB.ImportFields
            CheckData = DB.CheckData
            RoteListeStand = DB.RoteListeStand
            ImportTable = DB.DataTable

        End Using

        ReferenzEditor.Do_ImportData(ImportTable, ImportFields, CheckData, RoteListeStand)

    End Sub


    ''' <summary>
    ''' Runs in this order: version check, then the prompt to publish local changes, then the server
    ''' update, then Do_DoCheckData. An invalid version only shows a warning and skips the publish
    ''' prompt, but the update and the data check still run afterwards.
    ''' </summary>
    Public Sub DoCheckForSync()

        Try

            Cursor.Current = Cursors.WaitCursor
            _App.BusyStart("ReferenzCheckForSync")
            ' Waits half a second and processes pending window messages before the server checks
            ' begin.
            Threading.Thread.Sleep(500)
            System.Windows.Forms.Application.DoEvents()

            If ReferenzEditor.IsVersionValid = False Then
                RaiseEvent CloseWaitBar()

                Cursor.Current = Cursors.Default

                clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Programmaktualisierung notwendig!", Microsoft.Samples.TaskDialogIcon.Warning, "Die Programmversion des Referenzlisten-Editors ist nicht mehr gültig. Sie können mit dieser Version keine Änderungen an der Referenzliste mehr veröffentlichen." & vbNewLine & vbNewLine & "Bitte installieren Sie zunächst die aktuellste Version von MultiBaseCS.", Microsoft.Samples.TaskDialogCommonButtons.OK, "", 200, "", Microsoft.Samples.TaskDialogIcon.Information)

            Else

                If HasChanges Then

                    RaiseEvent CloseWaitBar()


                    Cursor.Current = Cursors.Default

                    ' Choosing Yes opens the publish form modeless, so this method goes on to the
                    ' update step while the form is still open.
                    If clsGlobalFunctions.ShowTaskDialog2(_App.System.MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?", clsGlobalFunctions.AKTaskDialogMainIcon.Warning, "In Ihrer Datenbank sind unveröffentlichte Änderungen am Referenzlistenstand vorhanden." & vbNewLine & vbNewLine & "Möchten Sie Ihre Änderungen jetzt veröffentlichen?", Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No, "", 200, "", Microsoft.Samples.TaskDialogIcon.Information) = clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then

                        ShowSendData()
                    End If

                End If
            End If

            ' This step runs whatever the version and change checks found.
            If HasUpdates = True Then
                Cursor.Current = Cursors.WaitCursor
                ReferenzEditor.Meldungen.Clear()

                ReferenzEditor.Do_UpdateData(True)

                AbgleichMeldungenZeigen()
            End If

            ReferenzEditor.Do_DoCheckData(True)

        Catch ex As Exception
            Throw New Exception("Die Prüfung auf gültige Referenzlisteneditor-Version war nicht erfolgreich.", ex)

        Finally
            Cursor.Current = Cursors.Default
            _App.BusyEnd("ReferenzCheckForSync")
        End Try

    End Sub

    ''' <summary>
    ''' These three handlers pass child events on unchanged as this control's own events.
    ''' </summary>
    Private Sub CtlReferenzEditList_ListChanged() Handles ctlReferenzEditList.ListChanged
        RaiseEvent ListChanged()
    End Sub


    Private Sub CtlReferenzEditArten_DataChanged() Handles ctlReferenzEditArten.DataChanged
        RaiseEvent DataChanged()
    End Sub

    Private Sub CtlReferenzEditArten_EditModeChanged() Handles ctlReferenzEditArten.EditModeChanged
        RaiseEvent EditModeChanged()
    End Sub

    ''' <summary>
    ''' In the species view, it remembers the selected system code and ID_Art, rebuilds the tree and
    ''' selects that species again. In the list view, it resets the data table and redraws the grid.
    ''' The other views are left as they are.
    ''' </summary>
    Private Sub RefreshData()
        Dim SystemCode As String = ""
        Dim ID_Art As Integer = 0

        Select Case _DisplayType
            Case eDisplayType.Arten
                SystemCode = ctlReferenzEditArten.GetSelectedSystemCode
                ID_Art = ctlReferenzEditArten.GetSelectedID_Art
                RefreshGrid(True, True)
                ctlReferenzEditArten.GotoArt(SystemCode, ID_Art)
            Case eDisplayType.Listen
                ReferenzEditor.List_ResetDataTable()
                RefreshGrid(True, True)
        End Select
    End Sub

    ''' <summary>
    ''' Handles log requests from both children. A Nothing table means the fetch failed, and zero
    ''' rows show the caller's NoDataText. Because _Logs takes the same table object, disposing it
    ''' after the modal dialog also disposes the table the caller passed in.
    ''' </summary>
    Private Sub ShowLogs(ByRef Logs As DataTable, ByVal Heading As String, ByVal NoDataText As String) Handles ctlReferenzEditArten.ShowLogs, ctlReferenzEditList.ShowLogs
        Dim ShowTable As frmShowTable = Nothing

        If Logs Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Log-Daten nicht abgerufen", "Die Log-Daten konnten nicht vom Server abgerufen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            Exit Sub
        End If

        If Logs.Rows.Count = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Log-Daten", NoDataText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' Disposes any table left from an earlier call before the new one is kept.
        _Logs?.Dispose()
        _Logs = Nothing
        _Logs = Logs

        ShowTable = New frmShowTable()

        With ShowTable.GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False
            .MultiSelect = True
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .IsReadOnly = True
            ' Key and user ID columns are hidden, and the remaining columns get German captions
            ' and some fixed widths.
            .ExcludeColumns.Add("ID_Log")
            .ExcludeColumns.Add("TableName")
            .ExcludeColumns.Add("ID_UF")
            .ExcludeColumns.Add("ID_Biotop")
            .ExcludeColumns.Add("ID_User")

            .ColumnCaptions_Set("Action", "Änderungstyp")

            .ColumnCaptions_Set("ID_Value", "Schlüsselwert")
            .ColumnCaptions_Set("ColumnName", "Spalte")
            .ColumnCaptions_Set("OldValue", "Bisheriger Wert")
            .ColumnCaptions_Set("NewValue", "Neuer Wert")
            .ColumnCaptions_Set("Username", "Bearbeiter")

            .FixedColumnWidths_Set("Datum", 120)

            .FixedColumnWidths_Set("ID_Value", 100)
            .FixedColumnWidths_Set("ID_Version", 100)

            .BeginUpdate()

            ' The data source is set between BeginUpdate and EndUpdate, so the grid redraws once.
            .SetDataSource(_Logs, True, True)

            .EndUpdate(True)
            .Refresh()
        End With

        With ShowTable
            .Text = "Änderungsprotokoll"

            .Heading = Heading

            ' The window receives the row count to display.
            .AnzahlAnzeigen(_Logs.Rows.Count)

            .ShowDialog(_App.System.MainWindow)
        End With

        _Logs?.Dispose()
        _Logs = Nothing

        ShowTable?.Dispose()
        ShowTable = Nothing

    End Sub

    Public Sub RefreshArtLogs()
        ctlReferenzEditArten.RefreshArtLogs()
    End Sub

    Public Function AddArtLog() As Boolean

        Return ctlReferenzEditArten.AddArtLog()

    End Function

    ''' <summary>
    ''' A RefreshButtons event from either child is passed on as RefreshButtonsMinimum.
    ''' </summary>
    Private Sub RaiseEvent_RefreshButtons() Handles ctlReferenzEditArten.RefreshButtons, ctlReferenzEditList.RefreshButtons
        RaiseEvent RefreshButtonsMinimum()
    End Sub

    ''' <summary>
    ''' Resolves the table by name and opens the matching item. For species rows, IDValue is already
    ''' an ID_Art. For the listed dependent tables, IDValue is that table's key and is translated
    ''' into ID_Art through DLookup on KeyFieldName. For example, key 57 becomes the ID_Art stored
    ''' in row 57. Any other table switches to the list view and opens that table.
    ''' </summary>
    Private Sub _SendData_OpenItem(TableName As String, IDValue As Integer) Handles _SendData.OpenItem
        Dim Tables As clsTables
        Dim Table As clsTable

        Tables = New clsTables

        Table = Tables.TableByName(TableName)

        Select Case Table.Table

            Case eTables.Arten
                If DisplayType <> eDisplayType.Arten Then
                    DisplayType = eDisplayType.Arten
                End If

                ctlReferenzEditArten.GotoArt("", IDValue)

            Case eTables.ArtenDetailReferenz, eTables.ArtenPhaenogramm, eTables.ArtenSecundum,
                                        eTables.ArtenMemos, eTables.ArtenMemosBundesland,
                eTables.ArtenTextZuordnung, eTables.tblFMArten, eTables.SachdatenBlobs

                If DisplayType <> eDisplayType.Arten Then
                    DisplayType = eDisplayType.Arten
                End If

                ' The lookup runs against the reference editor's connection, not the application
                ' database.
                IDValue = Application.NetObjects.Access.DLookup(ReferenzEditor.DataBase.Connection, "ID_Art", Table.TableName, Table.KeyFieldName & "=" & IDValue, 0, Nothing, True)
                ctlReferenzEditArten.GotoArt("", IDValue)

            Case Else
                If DisplayType <> eDisplayType.Listen Then
                    DisplayType = eDisplayType.Listen
                End If

                ' Only the table is opened; IDValue is not used for list tables.
                ctlReferenzEditList.SetList(Table.Table)
        End Select

    End Sub


    ''' <summary>
    ''' Refreshes the current view first, then raises DataSended.
    ''' </summary>
    Private Sub _SendData_DataSended() Handles _SendData.DataSended

        RefreshData()

        RaiseEvent DataSended()

    End Sub

    ''' <summary>
    ''' A restore refreshes the current view without raising any event.
    ''' </summary>
    Private Sub _SendData_DataRestored() Handles _SendData.DataRestored

        RefreshData()

    End Sub

    ''' <summary>
    ''' Disposes the last publish form when this control is disposed; the ?. operator skips the call
    ''' when no form was opened.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        _SendData?.Dispose()
    End Sub

End Class
End Namespace
