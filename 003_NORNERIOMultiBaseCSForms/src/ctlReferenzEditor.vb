' Hosts the reference-list editor as one user control that switches among a species editor, a list
' editor, an application-configuration editor and an embedded WebView2 page, and sends the host's
' commands to whichever child fits the current view. One clsReferenzEditor is built on first use
' from the application options. Init hands it to the three child editors, and it also drives
' database checks, server updates, resets, imports and publishing. Init must run first, because it
' wires the children, creates the browser and picks the start view. View changes go through
' SetNewDisplayType and then RefreshDesign, and events from the children and the send-data form
' are re-raised or turned into refreshes.
Imports System.ComponentModel
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Forms.Referenz

Public Class ctlReferenzEditor
    ''' <summary>
    ''' Passed as the RegistryName of the log grid that ShowLogs builds.
    ''' </summary>
    Const cRegistryName = "Forms.ctlReferenzEditor"

    ''' <summary>
    ''' Created in code by Init rather than by the designer, so it stays Nothing until Init gets
    ''' past the database check; RefreshDesign tests for that.
    ''' </summary>
    Private WithEvents _Browser As Microsoft.Web.WebView2.WinForms.WebView2 = Nothing
    ''' <summary>
    ''' Declared WithEvents so that the OpenItem, DataSended and DataRestored handlers at the end of
    ''' the class receive events from the form that ShowSendData opened last.
    ''' </summary>
    Private WithEvents _SendData As frmReferenzSendDataExt = Nothing
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Backing field for the ReferenzEditor property; ResetOptionen clears it so the next access
    ''' rebuilds it.
    ''' </summary>
    Private _RefEditor As clsReferenzEditor = Nothing

    ''' <summary>
    ''' The four panes this control can show; RefreshDesign makes exactly the one matching the
    ''' current value visible.
    ''' </summary>
    Public Enum eDisplayType
        Listen = 1
        Arten = 2
        ApplicationConfig = 3
        Browser = 4
    End Enum
    ''' <summary>
    ''' Selects which group of tables DoReset resets.
    ''' </summary>
    Enum eResetType
        Arten = 1
        ArtenDetails = 2
        Tabelle = 3
        Alle = 4
    End Enum
    ''' <summary>
    ''' Starts as Browser, but Init replaces it with Browser or Arten depending on whether a start
    ''' URL is stored.
    ''' </summary>
    Private _DisplayType As eDisplayType = eDisplayType.Browser
    ''' <summary>
    ''' Cache for HasMissingSpecies; ShowMissingSpecies always overwrites it with a fresh server
    ''' result.
    ''' </summary>
    Private _MissingSpecies As DataTable = Nothing
    ''' <summary>
    ''' Holds the log table only while ShowLogs shows its dialog; it is disposed and cleared
    ''' afterwards.
    ''' </summary>
    Private _Logs As DataTable


    Public Sub New(App As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        _App = App
        ' This is a shared setting reached through the type name, so it silences the warning for
        ' every Syncfusion grouping grid in the process, not only for the grids in this control.
        Syncfusion.Grouping.FieldDescriptorCollection.AllowAddRangeChangedWarning = False

    End Sub

    ''' <summary>
    ''' Notifications for the hosting form; most are relayed from the child editors or the send-data
    ''' form by the handlers at the end of the class.
    ''' </summary>
    Public Event DisplayTypeChanged()
    Public Event DataSended()
    Public Event ListChanged()
    Public Event DataChanged()
    Public Event EditModeChanged()
    Public Event RefreshButtons()
    Public Event RefreshButtonsMinimum()
    Public Event CloseWaitBar()

    Public ReadOnly Property HasMissingSpecies As Boolean
        Get
            ' Asks the server only while the cache is empty. A Nothing result leaves the cache
            ' empty, so the next read asks again, while an empty table is cached and never
            ' re-queried here.
            If _MissingSpecies Is Nothing Then _MissingSpecies = ReferenzEditor.Server_GetMissingSpeciesData()

            ' Nothing and a table with zero rows both count as no missing species.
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
            Return ReferenzEditor.DataBase_IsReferenzDB
        End Get
    End Property

    Public ReadOnly Property MustCheckDataBaseStructure() As Boolean
        Get
            Return ReferenzEditor.DataBase_MustCheckDataBaseStructure
        End Get
    End Property

    Public ReadOnly Property ReferenzEditor() As clsReferenzEditor
        Get
            ' Built lazily. With UseConnectionStringDataBase the parameters are read again first,
            ' so the database path comes from the current ConnectionStringReferenz value;
            ' otherwise the editor uses its standard database.
            If _RefEditor Is Nothing Then
                _RefEditor = New clsReferenzEditor(_App)
                If _App.Optionen.RefListPflege.UseConnectionStringDataBase Then
                    Application.Parameter.ReadParameters()
                    _RefEditor.DataBase_SetDataBasePath(Application.Parameter.ConnectionStringReferenz.Value)
                Else
                    _RefEditor.DataBase_SetDataBaseStandard()
                End If
            End If
            Return _RefEditor
        End Get
    End Property

    Public ReadOnly Property Bundesland_Image32() As Image
        Get
            ' Maps the species editor's current state to its 32-pixel icon. Germany as a whole and
            ' Other_Region have their own icons, and any value not listed falls to the unknown
            ' icon.
            Select Case ID_Bundesland
                Case eBundeslaender.Berlin : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_Berlin)
                Case eBundeslaender.Brandenburg : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_Brandenburg)
                Case eBundeslaender.Bremen : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_Bremen)
                Case eBundeslaender.Hamburg : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_Hamburg)
                Case eBundeslaender.Hessen : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_Hessen)
                Case eBundeslaender.Mecklenburg_Vorpommern : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_MecklenburgVorpommern)
                Case eBundeslaender.Niedersachsen : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_Niedersachsen)
                Case eBundeslaender.Nordrhein_Westfalen : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_NordrheinWestfalen)
                Case eBundeslaender.Rheinland_Pfalz : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_RheinlandPfalz)
                Case eBundeslaender.Saarland : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_Saarland)
                Case eBundeslaender.Sachsen : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_Sachsen)
                Case eBundeslaender.Sachsen_Anhalt : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_SachsenAnhalt)
                Case eBundeslaender.Schleswig_Holstein : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_SchleswigHolstein)
                Case eBundeslaender.Thüringen : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_Thueringen)
                Case eBundeslaender.Deutschland : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_Bund)
                Case eBundeslaender.Other_Region : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_LANA)
                Case Else : Return Application.NetObjects.RessourcenFiles.GetImage(eIcons32.Bundesland_32_unknown)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ID_Bundesland, ID_ArtenDetailGruppe and EditMode keep no state of their own; they read and
    ''' write the species editor directly.
    ''' </summary>
    Public Property ID_Bundesland As eBundeslaender
        Get
            Return ctlReferenzEditArten.ID_Bundesland
        End Get
        Set(value As eBundeslaender)
            ctlReferenzEditArten.ID_Bundesland = value
        End Set
    End Property

    Public Property ID_ArtenDetailGruppe As Integer
        Get
            Return ctlReferenzEditArten.ID_ArtenDetailGruppe
        End Get
        Set(value As Integer)
            ctlReferenzEditArten.ID_ArtenDetailGruppe = value
        End Set
    End Property

    Public Property EditMode As clsEnums.eReferenzArtEditMode
        Get
            Return ctlReferenzEditArten.EditMode
        End Get
        Set(value As clsEnums.eReferenzArtEditMode)
            ctlReferenzEditArten.EditMode = value
        End Set
    End Property

    Private ReadOnly Property HasUpdates() As Boolean
        Get
            ' Converts the editor's result with CBool, so whatever it returns has to be
            ' convertible to Boolean.
            Return CBool(ReferenzEditor.DataBase_HasUpdates)
        End Get
    End Property

    Public ReadOnly Property HasChanges() As Boolean
        Get
            ' A database that is not the reference database never reports changes, so
            ' DoCheckForSync never offers publishing for it.
            If Not ReferenzEditor.DataBase_IsReferenzDB Then Return False
            Return ReferenzEditor.DataBase_HasChanges
        End Get
    End Property

    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property DisplayType() As eDisplayType
        Get
            Return _DisplayType
        End Get
        Set(value As eDisplayType)
            ' Setting the property does not assign the field directly; SetNewDisplayType may
            ' refuse the switch for lack of rights and keep the old view.
            SetNewDisplayType(value)
        End Set
    End Property

    Public ReadOnly Property IsVersionValid As Boolean
        Get
            Return ReferenzEditor.IsVersionValid
        End Get
    End Property

    Public ReadOnly Property ID_Biotop As Integer
        Get
            ' ID_Biotop, ID_UF and Table read the list editor's current selection through the list
            ' editor's own ReferenzEditor reference.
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
            Return ctlReferenzEditList.ReferenzEditor.List_Table
        End Get
    End Property

    Public ReadOnly Property ArtNode As clsArtNodeData
        Get
            Return ctlReferenzEditArten.ReferenzEditor.Arten_ArtenNode
        End Get
    End Property

    Public Sub RefreshAllNodeText()
        ctlReferenzEditArten.RefreshAllNodeText()
    End Sub

    Public Sub DoShowLogs()
        ' Only the species and list views have logs; the child's ShowLogs event is handled by
        ' ShowLogs further down. The configuration and browser views do nothing.
        Select Case _DisplayType
            Case eDisplayType.Arten : ctlReferenzEditArten.ShowArtLogs()
            Case eDisplayType.Listen : ctlReferenzEditList.ShowListLogs()
            Case eDisplayType.ApplicationConfig
            Case eDisplayType.Browser
        End Select
    End Sub

    Public Function CheckDataBaseStructure() As Boolean
        Return ReferenzEditor.DataBase_CheckDataBaseStructure
    End Function

    Public Sub AddArt()
        ' The child returns 0 when no taxon was added. Otherwise the empty system code makes
        ' GotoArt find the new taxon by its ID.
        Dim ID As Integer = ctlReferenzEditArten.AddArt()
        If Not ID = 0 Then ctlReferenzEditArten.GotoArt("", ID, False)
    End Sub

    Public Sub DeleteArt()
        ctlReferenzEditArten.DeleteArt()
    End Sub

    Public Sub RefreshGrid(CancelSave As Boolean, PreserveFilter As Boolean)
        ' CancelSave only matters when the species tree is rebuilt, and PreserveFilter only
        ' matters when the list grid is refreshed; the browser view has nothing to refresh.
        Select Case _DisplayType
            Case eDisplayType.Arten : ctlReferenzEditArten.InitTree(CancelSave)
            Case eDisplayType.Listen : ctlReferenzEditList.RefreshGrid(PreserveFilter)
            Case eDisplayType.ApplicationConfig : CtlReferenzEditApplicationConfig.RefreshGrid()
            Case eDisplayType.Browser
        End Select
    End Sub

    Public Sub SearchArt(Optional ID_Kategorie As clsEnums.eKategorie = 0)

        ' Searching is only possible in the species view. A blank SystemCode in the result means
        ' nothing was chosen, and the selection stays where it was.
        If Not _DisplayType = eDisplayType.Arten Then Exit Sub
        Dim udtResult As ctlReferenzEditArten.udtSearchResult = ctlReferenzEditArten.SearchArtEx(0, "Art suchen", ID_Kategorie, False)
        If udtResult.SystemCode.Trim = "" Then Exit Sub
        ctlReferenzEditArten.GotoArt(udtResult.SystemCode, udtResult.ID_Art, False)

    End Sub

    Public Sub ResetOptionen()
        ' Dropping the cached editor makes the next ReferenzEditor access rebuild it from the
        ' current options, for example a changed connection-string setting.
        _RefEditor = Nothing
        ctlReferenzEditList.ResetOptionen()
    End Sub

    Private Sub SetNewDisplayType(NewDisplayType As eDisplayType)
        Dim DisplayTypeFound As Boolean = False
        Dim FirstTable_Table As clsTables.eTables = 0
        Dim FirstTable_ID_URef As Integer = 0
        Dim FirstTable_ID_Biotop As Integer = 0
        Dim Str As String = ""

        ' Each case sets _DisplayType, then calls RefreshDesign, then raises DisplayTypeChanged,
        ' in that order, so listeners read the new value. A refused switch skips the assignment,
        ' so the redraw and event restore the previous view.
        Select Case NewDisplayType
            Case eDisplayType.Browser
                ' Reads the start URL from the tblUserRefList row with ID_URef 1631. A blank value
                ' leaves the browser's current page unchanged. A non-blank value needs the browser
                ' that Init creates, so this case relies on Init having run.
                Str = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef = " & 1631, 0, Nothing, True), ""))
                If Not Str.Trim = "" Then _Browser.Source = New Uri(Str)
                _DisplayType = eDisplayType.Browser
                RefreshDesign()
                RaiseEvent DisplayTypeChanged()

            Case eDisplayType.Arten
                _DisplayType = eDisplayType.Arten
                RefreshDesign()
                RaiseEvent DisplayTypeChanged()

            Case eDisplayType.ApplicationConfig
                ' Admin rights are checked only while the control is visible; a switch made while
                ' it is hidden is not checked.
                If Me.Visible Then
                    If Not ReferenzEditor.User_IsAdmin Then
                        RefreshDesign()
                        RaiseEvent DisplayTypeChanged()
                        MessageBox.Show("Sie besitzen keine Berechtigung zur Bearbeitung von Anwendungskonfigurationen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub

                    End If
                End If
                _DisplayType = eDisplayType.ApplicationConfig
                RefreshDesign()
                RaiseEvent DisplayTypeChanged()
                ' The configuration grid is reloaded on every switch to this view, after the pane
                ' has been made visible.
                CtlReferenzEditApplicationConfig.RefreshGrid()

            Case eDisplayType.Listen
                If Me.Visible Then
                    ' Takes the first editable list in a fixed priority: reference tables, then
                    ' user reference lists, then biotope lists. For example, with no editable
                    ' tables and user lists {12, 40}, FirstTable_ID_URef becomes 12 and SetList(0,
                    ' 12, 0) opens it. The flag and zero values are still at their initial state
                    ' here, so the first test always runs.
                    If Not DisplayTypeFound And FirstTable_Table = 0 Then
                        If ReferenzEditor.User_EditReferenceTables.Count > 0 Then
                            FirstTable_Table = ReferenzEditor.User_EditReferenceTables(0)
                            DisplayTypeFound = True
                        End If
                    End If
                    If Not DisplayTypeFound And FirstTable_ID_URef = 0 Then
                        If ReferenzEditor.User_EditUserRefLists.Count > 0 Then
                            FirstTable_ID_URef = ReferenzEditor.User_EditUserRefLists(0)
                            DisplayTypeFound = True
                        End If
                    End If
                    If Not DisplayTypeFound And FirstTable_ID_Biotop = 0 Then
                        If ReferenzEditor.User_EditBiotopLists.Count > 0 Then
                            FirstTable_ID_Biotop = ReferenzEditor.User_EditBiotopLists(0)
                            DisplayTypeFound = True
                        End If
                    End If
                    ' No editable list of any kind means the user may not use this view, so the
                    ' switch is refused.
                    If Not DisplayTypeFound Then
                        RefreshDesign()
                        RaiseEvent DisplayTypeChanged()
                        MessageBox.Show("Sie besitzen keine Berechtigung zur Bearbeitung von Referenzlisten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub

                    End If
                End If
                _DisplayType = eDisplayType.Listen

                ' Only one of the three candidates can be set. When the control is hidden, all
                ' three stay 0, no list is opened, and the list editor keeps whatever it showed
                ' before.
                If Not (CInt(FirstTable_Table) <= 0) Then
                    Call SetList(FirstTable_Table, 0, 0)
                ElseIf FirstTable_ID_URef > 0 Then
                    Call SetList(0, FirstTable_ID_URef, 0)
                ElseIf FirstTable_ID_Biotop > 0 Then
                    Call SetList(0, 0, FirstTable_ID_Biotop)
                End If

                RefreshDesign()
                RaiseEvent DisplayTypeChanged()

        End Select

    End Sub

    Public Sub AddArtFromEOL()
        ' Same flow as AddArt: an ID of 0 means nothing was added, and any other ID is opened by
        ' ID.
        Dim ID As Integer = ctlReferenzEditArten.AddArtFromEOL()
        If Not ID = 0 Then ctlReferenzEditArten.GotoArt("", ID, False)
    End Sub

    Public Sub ShowMissingSpecies()
        ' Always asks the server again and refreshes the cache that HasMissingSpecies reads.
        _MissingSpecies = ReferenzEditor.Server_GetMissingSpeciesData()
        If _MissingSpecies Is Nothing OrElse _MissingSpecies.Rows.Count = 0 Then
            MessageBox.Show("Für Ihren Bearbeitungsbereich sind keine offene Artmeldungen auf dem Server vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            OpenMissingSpecies()
        End If
    End Sub

    Private Sub OpenMissingSpecies()
        ' Opened modeless with this control as owner, so several of these forms can be open at
        ' once.
        Dim f As New Referenz.frmReferenzMissingSpecies
        With f
            .Application = _App
            .ReferenzEditor = ReferenzEditor
            .RefreshData()
            .Show(Me)
        End With
    End Sub

    Public Sub Init()
        Dim Options As Microsoft.Web.WebView2.WinForms.CoreWebView2CreationProperties
        Dim Str As String

        ' Without a reference database the editors have nothing to read: the page says so and stays empty.
        If ReferenzEditor.DataBase.Connection Is Nothing Then
            MessageBox.Show("Es ist keine Referenzdatenbank eingestellt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The three child editors share this control's application and single editor instance.
        ' They start hidden and docked to fill, and RefreshDesign later shows one of them.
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

        ' The user data folder goes in through CreationProperties, which WebView2 reads when it
        ' creates its core, so it is set before the control gets a Source or is shown.
        Options = New Microsoft.Web.WebView2.WinForms.CoreWebView2CreationProperties
        Options.UserDataFolder = _App.System.WebView2Folder

        _Browser = New Microsoft.Web.WebView2.WinForms.WebView2
        With _Browser
            .Dock = DockStyle.Fill
            .Visible = False
            .CreationProperties = Options
        End With
        PanelMain.Controls.Add(_Browser)


        ' The same stored start URL that SetNewDisplayType reads. Setting Source here and then
        ' DisplayType loads the page, and the Browser case loads it a second time.
        Str = ""
        Str = CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef = " & 1631, 0, Nothing, True), ""))
        If Not Str.Trim = "" Then
            _Browser.Source = New Uri(Str)
            DisplayType = eDisplayType.Browser
        Else
            DisplayType = eDisplayType.Arten
        End If

    End Sub

    Private Sub RefreshDesign()
        ' Exactly one pane is visible for each view. The browser test covers the case where Init
        ' returned early and never created it.
        Select Case DisplayType
            Case eDisplayType.Browser
                Me.CtlReferenzEditApplicationConfig.Visible = False
                Me.ctlReferenzEditList.Visible = False
                Me.ctlReferenzEditArten.Visible = False
                If _Browser IsNot Nothing Then _Browser.Visible = True
            Case eDisplayType.Arten
                Me.CtlReferenzEditApplicationConfig.Visible = False
                Me.ctlReferenzEditList.Visible = False
                Me.ctlReferenzEditArten.Visible = True
                If _Browser IsNot Nothing Then _Browser.Visible = False
            Case eDisplayType.Listen
                Me.CtlReferenzEditApplicationConfig.Visible = False
                Me.ctlReferenzEditList.Visible = True
                Me.ctlReferenzEditArten.Visible = False
                If _Browser IsNot Nothing Then _Browser.Visible = False
            Case eDisplayType.ApplicationConfig
                Me.CtlReferenzEditApplicationConfig.Visible = True
                Me.ctlReferenzEditList.Visible = False
                Me.ctlReferenzEditArten.Visible = False
                If _Browser IsNot Nothing Then _Browser.Visible = False
        End Select
    End Sub

    Public Function SetList(Table As clsTables.eTables, Optional ID_UF As Integer = 0, Optional ID_Biotop As Integer = 0) As Boolean
        ' Returns the list editor's result unchanged. A table value of 0 with a user list or
        ' biotope ID selects those lists instead, as SetNewDisplayType uses it.
        Return ctlReferenzEditList.SetList(Table, ID_UF, ID_Biotop)
    End Function

    Public Sub ShowSendData()

        ' A new form every call. Assigning it to the WithEvents field moves event handling to it,
        ' and a form opened earlier no longer reaches the handlers below.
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
        Call ReferenzEditor.Do_ImportRedListItems()
    End Sub

    Public Sub ApplicationConfig_LoadFromXML()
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

    Public Sub ShowColumnSelector()
        If _DisplayType = eDisplayType.Listen Then
            ctlReferenzEditList.ShowColumnSelector()
        End If
    End Sub

    ''' <summary>
    ''' Collects the names of the tables to reset, resets them through the editor, then reloads the
    ''' list data and the visible grid. Leaving early in the wrong view still runs Finally, so the
    ''' busy marker and cursor are always restored.
    ''' </summary>
    Public Sub DoReset(ResetType As eResetType)

        Dim TableNames As New List(Of String)

        Try
            ' Uses the same busy key as DoUpdate.
            _App.BusyStart("ReferenzDoUpdate")
            Cursor.Current = Cursors.WaitCursor
            Select Case ResetType
                Case eResetType.Tabelle
                    ' Resetting the current list table makes no sense in the species view, where
                    ' Table would not reflect a list the user is looking at.
                    If DisplayType = eDisplayType.Arten Then Exit Sub
                    TableNames.Add(Table.TableName)
                    Call ReferenzEditor.Do_ResetData(TableNames)
                Case eResetType.Arten
                    ' The species and species-detail resets are refused in the list view.
                    If DisplayType = eDisplayType.Listen Then Exit Sub
                    TableNames.Add("tblArten")
                    TableNames.Add("tblArtenMemos")
                    TableNames.Add("tblArtenMemosBundesland")
                    Call ReferenzEditor.Do_ResetData(TableNames)
                Case eResetType.ArtenDetails
                    If DisplayType = eDisplayType.Listen Then Exit Sub
                    TableNames.Add("tblArtenDetailGruppen")
                    TableNames.Add("tblArtenDetailReferenz")
                    TableNames.Add("tblArtenDetails")
                    TableNames.Add("tblArtenDetailTyp")
                    TableNames.Add("tblArtenIDMapping")
                    TableNames.Add("tblArtenImages")
                    TableNames.Add("tblArtenPhaenogramm")
                    TableNames.Add("tblArtenPhaenogrammTyp")
                    TableNames.Add("tblArtenRegion")
                    TableNames.Add("tblArtenRegionMapping")
                    TableNames.Add("tblArtenRegionTyp")
                    TableNames.Add("tblArtenSecundum")
                    TableNames.Add("tblArtenTyp")
                    Call ReferenzEditor.Do_ResetData(TableNames)
                Case eResetType.Alle
                    Dim Tables As New clsTables
                    ' Alle resets every table that clsTables flags as belonging to the reference
                    ' database, whatever view is showing.
                    For Lp As Integer = 0 To Tables.Count - 1
                        If Not Tables.Table(Lp).IsReferenzDBTable Then Continue For
                        TableNames.Add(Tables.Table(Lp).TableName)
                    Next
                    Call ReferenzEditor.Do_ResetData(TableNames)
                ' An undefined reset type resets nothing, and Finally still ends the busy state.
                Case Else
                    Exit Sub
            End Select
            ' After the reset, the cached list data is discarded and the grid is rebuilt with
            ' CancelSave True and filters kept.
            Call ReferenzEditor.List_ResetDataTable()
            Call RefreshGrid(True, True)

        Catch ex As Exception
            ' Any failure is rethrown with a German user message and the original exception kept
            ' as the inner exception.
            Throw New Exception("Das Zurücksetzen des Referenzlisteneditors war nicht erfolgreich.", ex)
        Finally
            Cursor.Current = Cursors.Default
            _App.BusyEnd("ReferenzDoUpdate")
        End Try
    End Sub

    Public Sub DoUpdate()

        Try
            _App.BusyStart("ReferenzDoUpdate")
            Cursor.Current = Cursors.WaitCursor

            ' Without a newer server state, only the data check runs and an information dialog
            ' appears. The wait cursor is reset before the dialog so it does not show while the
            ' dialog is open.
            If Not HasUpdates Then
                ReferenzEditor.Do_DoCheckData(True)
                Cursor.Current = Cursors.Default
                NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Die Referenzlisten sind aktuell",
                                                                         Microsoft.Samples.TaskDialogIcon.Information,
                                                                         "Es ist kein neuerer Referenzlistenstand auf dem Referenzlisten-Server vorhanden.",
                                                                         Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 150UI, "", Microsoft.Samples.TaskDialogIcon.Information)
            Else
                ' With updates available, the data is pulled, the cached list data is discarded
                ' and the current view is rebuilt, the same sequence as after a reset.
                ReferenzEditor.Do_UpdateData(True)
                ReferenzEditor.List_ResetDataTable()
                Call RefreshGrid(True, True)
            End If

        Catch ex As Exception
            Throw New Exception("Das Aktualisieren der Referenzlisten war nicht erfolgreich.", ex)
        Finally
            Cursor.Current = Cursors.Default
            _App.BusyEnd("ReferenzDoUpdate")
        End Try

    End Sub

    Public Sub ImportData()

        Dim ImportFields As List(Of String)
        Dim CheckData As Boolean = False
        Dim RoteListeStand As Integer = 0
        Dim ImportTable As DataTable

        ' The import wizard supplies the data table, the fields to import, whether to check the
        ' data, and the red-list state. Cancelling it imports nothing.
        With New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportReferenzDataBase(Application)
            If Not .ShowDialog() = DialogResult.OK Then Exit Sub
            ImportFields = .ImportFields
            CheckData = .CheckData
            RoteListeStand = .RoteListeStand
            ImportTable = .DataTable
        End With
        Call ReferenzEditor.Do_ImportData(ImportTable, ImportFields, CheckData, RoteListeStand)
        ' The shown taxon is reloaded with what the import stored; its old values are not stored first.
        With ctlReferenzEditArten.CtlReferenzEditArt
            .CancelSave = True
            .RefreshData(True)
            ' CancelSave goes back to False so that later edits of the shown taxon are saved
            ' normally.
            .CancelSave = False
        End With

    End Sub

    ''' <summary>
    ''' Runs the synchronisation check. If the program version is no longer valid, it warns.
    ''' Otherwise, if unpublished local changes exist, it offers to publish them. After either
    ''' branch it pulls server updates when there are any, and then always runs the data check.
    ''' </summary>
    Public Sub DoCheckForSync()

        Try
            Cursor.Current = Cursors.WaitCursor
            _App.BusyStart("ReferenzCheckForSync")
            ' The short sleep and DoEvents let pending window messages, such as painting of a wait
            ' bar, be processed before the server calls block the UI thread.
            Threading.Thread.Sleep(500)
            System.Windows.Forms.Application.DoEvents()

            If Not ReferenzEditor.IsVersionValid Then
                ' CloseWaitBar is raised before any dialog so the host can remove its wait display
                ' first. After this warning the method still goes on to the update and check steps
                ' below.
                RaiseEvent CloseWaitBar()
                Cursor.Current = Cursors.Default
                NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Programmaktualisierung notwendig!",
                                                                         Microsoft.Samples.TaskDialogIcon.Warning,
                                                                         "Die Programmversion des Referenzlisten-Editors ist nicht mehr gültig. Sie können mit dieser Version keine Änderungen an der Referenzliste mehr veröffentlichen." & vbNewLine & vbNewLine &
                                                                         "Bitte installieren Sie zunächst die aktuellste Version von MultiBaseCS.",
                                                                         Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 200UI, "", Microsoft.Samples.TaskDialogIcon.Information)

            Else
                If HasChanges Then
                    RaiseEvent CloseWaitBar()
                    Cursor.Current = Cursors.Default
                    Select Case NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog2(_App.System.MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?", NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogMainIcon.Warning,
                                                                                          "In Ihrer Datenbank sind unveröffentlichte Änderungen am Referenzlistenstand vorhanden." & vbNewLine & vbNewLine &
                                                                                          "Möchten Sie Ihre Änderungen jetzt veröffentlichen?",
                                                                                          Microsoft.Samples.TaskDialogCommonButtons.Yes Or
                                                                                          Microsoft.Samples.TaskDialogCommonButtons.No, "", 200UI, "", Microsoft.Samples.TaskDialogIcon.Information)
                        ' Only Yes opens the send-data form. It opens modeless, so this method
                        ' continues to the update step while the form is open.
                        Case NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes
                            ShowSendData()
                    End Select

                End If
            End If

            ' The wait cursor is set again because the dialogs above reset it to the default.
            If HasUpdates Then
                Cursor.Current = Cursors.WaitCursor
                ReferenzEditor.Do_UpdateData(True)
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
    ''' The three handlers below re-raise child events unchanged so the host form only has to listen
    ''' to this control.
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
    ''' Reloads the current view after data was sent or restored. In the species view the selected
    ''' system code is saved first, and GotoArt with ID -1 selects the same taxon by that code after
    ''' the tree rebuild. The configuration and browser views are left as they are.
    ''' </summary>
    Private Sub RefreshData()
        Dim SystemCode As String = ""

        Select Case _DisplayType
            Case eDisplayType.Arten
                SystemCode = ctlReferenzEditArten.GetSelectedSystemCode()
                Call RefreshGrid(True, True)
                ctlReferenzEditArten.GotoArt(SystemCode, -1, False)
            Case eDisplayType.Listen
                ReferenzEditor.List_ResetDataTable()
                Call RefreshGrid(True, True)
        End Select
    End Sub

    ''' <summary>
    ''' Shared handler for both child editors. A Nothing table means the server fetch failed, and an
    ''' empty table shows the caller's NoDataText. Otherwise the rows appear in a read-only grid
    ''' inside a modal dialog.
    ''' </summary>
    Private Sub ShowLogs(ByRef Logs As DataTable, Heading As String, NoDataText As String) Handles ctlReferenzEditArten.ShowLogs, ctlReferenzEditList.ShowLogs
        Dim f As frmShowTable = Nothing

        If Logs Is Nothing Then
            MessageBox.Show("Die Log-Daten konnten nicht vom Server abgerufen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If Logs.Rows.Count = 0 Then
            MessageBox.Show(NoDataText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Any table left in the field is disposed before the new one is stored.
            If _Logs IsNot Nothing Then
                _Logs.Dispose()
                _Logs = Nothing
            End If

            ' The field refers to the caller's table object, so the dispose after the dialog
            ' closes also disposes the table the event passed in, and the raiser must not use it
            ' afterwards.
            _Logs = Logs

            f = New frmShowTable
            With f.GridGroupingEx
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
                ' Internal key columns are hidden, the remaining log columns get German captions,
                ' and the date, key and version columns get fixed widths.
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
                ' Binding between BeginUpdate and EndUpdate lets the grid apply the data source
                ' and layout in one pass.
                .BeginUpdate()
                .SetDataSource(_Logs, True, True)
                .EndUpdate(True)
                .Refresh()
            End With
            With f
                .Text = _App.Version.AppTitle
                .Heading = Heading
                ' The description follows the row count: 1 row gives "1 Element", 5 rows give "5
                ' Elemente".
                If Logs.Rows.Count = 1 Then
                    .Description = "1 Element"
                Else
                    .Description = _Logs.Rows.Count & " Elemente"
                End If
                .ShowDialog(_App.System.MainWindow)
            End With
            ' Clean-up runs after the modal dialog returns, so the table and form are only
            ' disposed once the user has closed the log view.
            If _Logs IsNot Nothing Then
                _Logs.Dispose()
                _Logs = Nothing
            End If
            If f IsNot Nothing Then f.Dispose()
        End If


    End Sub

    Public Sub RefreshArtLogs()
        ctlReferenzEditArten.RefreshArtLogs()
    End Sub

    Public Function AddArtLog() As Boolean
        Return ctlReferenzEditArten.AddArtLog()
    End Function

    ''' <summary>
    ''' Both child editors' RefreshButtons events are passed on as RefreshButtonsMinimum, not as
    ''' this control's RefreshButtons event.
    ''' </summary>
    Private Sub RaiseEvent_RefreshButtons() Handles ctlReferenzEditArten.RefreshButtons, ctlReferenzEditList.RefreshButtons
        RaiseEvent RefreshButtonsMinimum()
    End Sub

    ''' <summary>
    ''' Opens the item the send-data form points at. For species rows the view switches only when
    ''' needed and the taxon is opened by its ID. Any other table opens in the list view.
    ''' </summary>
    Private Sub _SendData_OpenItem(TableName As String, IDValue As Integer) Handles _SendData.OpenItem
        Dim clsTables As New clsTables
        Dim Table As clsTable

        Table = clsTables.TableByName(TableName)
        Select Case Table.Table
            Case clsTables.eTables.tblArten
                If Not DisplayType = eDisplayType.Arten Then DisplayType = eDisplayType.Arten
                ctlReferenzEditArten.GotoArt("", IDValue)
            Case clsTables.eTables.tblArtenDetails, clsTables.eTables.tblArtenImages, clsTables.eTables.tblArtenDetailReferenz,
                clsTables.eTables.tblArtenPhaenogramm, clsTables.eTables.tblArtenSecundum, clsTables.eTables.tblArtenRegion,
                clsTables.eTables.tblArtenIDMapping, clsTables.eTables.tblArtenMemos
                If Not DisplayType = eDisplayType.Arten Then DisplayType = eDisplayType.Arten
                ' Detail-table rows carry their own key, so the owning taxon is looked up in the
                ' reference database. For example, a tblArtenImages key of 57 returns that row's
                ' ID_Art, such as 812, and GotoArt opens taxon 812.
                IDValue = CInt(Application.NetObjects.Access.DLookup(ReferenzEditor.DataBase.Connection, "ID_Art", Table.TableName, Table.KeyFieldName & "=" & IDValue))
                ctlReferenzEditArten.GotoArt("", IDValue)

            Case Else
                ' Switching to the list view first selects the user's first editable list, and
                ' SetList then replaces it with the requested table.
                If Not DisplayType = eDisplayType.Listen Then DisplayType = eDisplayType.Listen
                ctlReferenzEditList.SetList(Table.Table)
        End Select

    End Sub

    Private Sub _SendData_DataSended() Handles _SendData.DataSended
        ' After publishing, the current view is reloaded before the host is told through
        ' DataSended.
        Call RefreshData()
        RaiseEvent DataSended()
    End Sub

    ''' <summary>
    ''' A restore reloads the current view but raises no event to the host.
    ''' </summary>
    Private Sub _SendData_DataRestored() Handles _SendData.DataRestored
        Call RefreshData()
    End Sub


End Class
