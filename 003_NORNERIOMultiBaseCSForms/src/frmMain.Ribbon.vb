Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' The ribbon of the main window: one tab per module page, built from the page's table of commands
''' (frmMain.Ribbon.&lt;Module&gt;.vb) when the page is created, and shown while the page is on screen. A command stands
''' in its cRibbon_Group_* group under its cMenu_* member and runs what the page offers for it.
''' </summary>
Partial Public Class frmMain

    ''' <summary>A command of a page's tab: its group, its eMenuConstants member and what it does on the page. Parent
    ''' names the drop-down button it is an entry of (0: none); Enabled and Checked give its state (Nothing: always
    ''' enabled, no check).</summary>
    Private Class PageCommand
        Public Group As eMenuConstants
        Public Command As eMenuConstants
        Public Run As Action
        Public Parent As eMenuConstants
        Public Enabled As Func(Of Boolean)
        Public Checked As Func(Of Boolean)
        Public Caption As String
        Public Item As BarItem
    End Class

    Private ReadOnly _RibbonControl As New RibbonControl
    Private _RibbonBuilder As NORNERIO.Standard.DevEx.clsRibbon
    ''' <summary>The tab of each page and the commands it holds.</summary>
    Private ReadOnly _RibbonTabs As New Dictionary(Of Control, RibbonPage)
    Private ReadOnly _RibbonCommands As New Dictionary(Of RibbonPage, List(Of PageCommand))

    Private Sub InitRibbon()
        _RibbonBuilder = New NORNERIO.Standard.DevEx.clsRibbon(_RibbonControl)
        Ribbon = _RibbonControl
        Controls.Add(_RibbonControl)
    End Sub

    ''' <summary>One entry of a page's command table.</summary>
    Private Shared Function Cmd(Group As eMenuConstants, Command As eMenuConstants, Run As Action,
                                Optional Enabled As Func(Of Boolean) = Nothing, Optional Checked As Func(Of Boolean) = Nothing,
                                Optional Parent As eMenuConstants = 0, Optional Caption As String = "") As PageCommand
        Return New PageCommand With {.Group = Group, .Command = Command, .Run = Run, .Enabled = Enabled, .Checked = Checked, .Parent = Parent, .Caption = Caption}
    End Function

    ''' <summary>The caption of a member: its name after the prefix and module (cMenu_Eingabe_Kartenanzeige_Reset: "Kartenanzeige Reset").</summary>
    Private Shared Function CaptionOf(Member As eMenuConstants) As String
        Dim Parts = Member.ToString.Split("_"c).ToList
        Parts.RemoveRange(0, If(Parts(0) = "cRibbon", 3, 2))
        Return If(Parts.Count = 0, Member.ToString, String.Join(" ", Parts))
    End Function

    ''' <summary>Builds the tab of a page from its command table (groups and drop-down buttons in the table's order).</summary>
    Private Sub AddRibbonTab(Page As Control, Caption As String, Commands As IEnumerable(Of PageCommand))
        Dim NewTab = _RibbonBuilder.AddTab(Caption, Page, "Tab_" & Caption, "", "", Caption, AccessibleRole.Default, False)
        Dim Groups As New Dictionary(Of eMenuConstants, RibbonPageGroup)
        Dim DropButtons As New Dictionary(Of eMenuConstants, BarSubItem)
        For Each c In Commands
            If Not Groups.ContainsKey(c.Group) Then Groups(c.Group) = _RibbonBuilder.AddGroup(NewTab, CaptionOf(c.Group), c.Group)
            Dim Text = If(c.Caption = "", CaptionOf(c.Command), c.Caption)
            Dim Command = c
            Dim Handler As ItemClickEventHandler = Sub(sender, e) RunCommand(Command)
            If c.Parent = 0 Then
                c.Item = _RibbonBuilder.AddBigButton(Groups(c.Group), Text, c.Command, 0, ClickHandler:=Handler)
            Else
                If Not DropButtons.ContainsKey(c.Parent) Then
                    DropButtons(c.Parent) = _RibbonBuilder.AddBigDropButton(Groups(c.Group), CaptionOf(c.Parent), c.Parent, 0, Nothing, Nothing)
                End If
                c.Item = _RibbonBuilder.AddDropMenuItem(DropButtons(c.Parent), Text, c.Command, 0, Nothing, ClickHandler:=Handler)
            End If
        Next
        _RibbonTabs(Page) = NewTab
        _RibbonCommands(NewTab) = Commands.ToList
    End Sub

    Private Sub RunCommand(Command As PageCommand)
        Command.Run()
        RefreshRibbon()
    End Sub

    ''' <summary>Shows the tab of the page on screen and sets its commands' enabled and checked state.</summary>
    Private Sub RefreshRibbon()
        For Each Entry In _RibbonTabs
            Entry.Value.Visible = (Entry.Key Is _Page)
        Next
        Dim Current As RibbonPage = Nothing
        If _Page Is Nothing OrElse Not _RibbonTabs.TryGetValue(_Page, Current) Then Exit Sub
        For Each c In _RibbonCommands(Current)
            If c.Enabled IsNot Nothing Then c.Item.Enabled = c.Enabled()
            If c.Checked IsNot Nothing AndAlso TypeOf c.Item Is BarButtonItem Then
                CType(c.Item, BarButtonItem).ButtonStyle = BarButtonStyle.Check
                CType(c.Item, BarButtonItem).Down = c.Checked()
            End If
        Next
    End Sub

    ''' <summary>Runs a command of the page on screen as its ribbon button does; False when the page has no such command.</summary>
    Public Function RunRibbonCommand(Command As eMenuConstants) As Boolean
        Dim Current As RibbonPage = Nothing
        If _Page Is Nothing OrElse Not _RibbonTabs.TryGetValue(_Page, Current) Then Return False
        Dim Entry = _RibbonCommands(Current).FirstOrDefault(Function(c) c.Command = Command)
        If Entry Is Nothing OrElse Not Entry.Item.Enabled Then Return False
        Entry.Item.PerformClick()
        Return True
    End Function

#Region "Events of the pages for the main window"

    Private Sub ShowWaitBar(InfoText As String)
        _lblStatus.Text = InfoText
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
    End Sub

    Private Sub CloseWaitBar()
        _lblStatus.Text = ""
        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>The list raises its hit count on the thread that counted it; the status bar is set on the window's thread.</summary>
    Private Sub SetWaitDescription(Description As String)
        If InvokeRequired Then BeginInvoke(Sub() _lblStatus.Text = Description) Else _lblStatus.Text = Description
    End Sub

#End Region

#Region "The tabs of the pages (frmMain.Ribbon.<Module>.vb)"

    ''' <summary>Builds the tab of a page just created and joins the page's events for the main window.</summary>
    Private Sub WireRibbon(Page As Control)
        If TypeOf Page Is ctlEingabe Then Ribbon_Eingabe(CType(Page, ctlEingabe))
        If TypeOf Page Is ctlGruppe Then Ribbon_Gruppe(CType(Page, ctlGruppe))
        If TypeOf Page Is ctlListe Then Ribbon_Liste(CType(Page, ctlListe))
        If TypeOf Page Is ctlOrteUndGebiete Then Ribbon_Orte(CType(Page, ctlOrteUndGebiete))
        If TypeOf Page Is ctlRegionen Then Ribbon_Regionen(CType(Page, ctlRegionen))
        If TypeOf Page Is ctlMasterData Then Ribbon_Stammdaten(CType(Page, ctlMasterData))
        If TypeOf Page Is ctlAnalysis Then Ribbon_Auswertung(CType(Page, ctlAnalysis))
        If TypeOf Page Is ctlEtiketten Then Ribbon_Etiketten(CType(Page, ctlEtiketten))
        If TypeOf Page Is ctlExportMap Then Ribbon_ExportMap(CType(Page, ctlExportMap))
        If TypeOf Page Is GMapMap Then Ribbon_Karte(CType(Page, GMapMap))
        If TypeOf Page Is MapView Then Ribbon_WebTileKarte(CType(Page, MapView))
        If TypeOf Page Is FileManager Then Ribbon_FileManager(CType(Page, FileManager))
        If TypeOf Page Is UserControls.DevEx.Importe_List Then Ribbon_Importe(CType(Page, UserControls.DevEx.Importe_List))
        If TypeOf Page Is UserControls.DevEx.KorrekturElemente_List Then Ribbon_KorrekturElemente(CType(Page, UserControls.DevEx.KorrekturElemente_List))
        If TypeOf Page Is BirdBase.ctlBirdBase Then Ribbon_BirdBase(CType(Page, BirdBase.ctlBirdBase))
        If TypeOf Page Is BatBase.ctlBatBase Then Ribbon_BatBase(CType(Page, BatBase.ctlBatBase))
        If TypeOf Page Is ctlFischkataster Then Ribbon_Fischkataster(CType(Page, ctlFischkataster))
        If TypeOf Page Is ctlZusatzmodule Then Ribbon_Erweiterungen(CType(Page, ctlZusatzmodule))
        If TypeOf Page Is ctlFFHMonitoring Then Ribbon_FFHMonitoring(CType(Page, ctlFFHMonitoring))
        If TypeOf Page Is ctlMonitoring Then Ribbon_MonitoringWolf(CType(Page, ctlMonitoring))
        If TypeOf Page Is ctlReferenzEditor Then Ribbon_Referenzpflege(CType(Page, ctlReferenzEditor))
        If TypeOf Page Is Interfaces.ctlImportBirdBase Then Ribbon_ImportBirdBase(CType(Page, Interfaces.ctlImportBirdBase))
    End Sub

    Partial Private Sub Ribbon_Eingabe(Page As ctlEingabe)
    End Sub
    Partial Private Sub Ribbon_Gruppe(Page As ctlGruppe)
    End Sub
    Partial Private Sub Ribbon_Liste(Page As ctlListe)
    End Sub
    Partial Private Sub Ribbon_Orte(Page As ctlOrteUndGebiete)
    End Sub
    Partial Private Sub Ribbon_Regionen(Page As ctlRegionen)
    End Sub
    Partial Private Sub Ribbon_Stammdaten(Page As ctlMasterData)
    End Sub
    Partial Private Sub Ribbon_Auswertung(Page As ctlAnalysis)
    End Sub
    Partial Private Sub Ribbon_Etiketten(Page As ctlEtiketten)
    End Sub
    Partial Private Sub Ribbon_ExportMap(Page As ctlExportMap)
    End Sub
    Partial Private Sub Ribbon_Karte(Page As GMapMap)
    End Sub
    Partial Private Sub Ribbon_WebTileKarte(Page As MapView)
    End Sub
    Partial Private Sub Ribbon_FileManager(Page As FileManager)
    End Sub
    Partial Private Sub Ribbon_Importe(Page As UserControls.DevEx.Importe_List)
    End Sub
    Partial Private Sub Ribbon_KorrekturElemente(Page As UserControls.DevEx.KorrekturElemente_List)
    End Sub
    Partial Private Sub Ribbon_BirdBase(Page As BirdBase.ctlBirdBase)
    End Sub
    Partial Private Sub Ribbon_BatBase(Page As BatBase.ctlBatBase)
    End Sub
    Partial Private Sub Ribbon_Fischkataster(Page As ctlFischkataster)
    End Sub
    Partial Private Sub Ribbon_Erweiterungen(Page As ctlZusatzmodule)
    End Sub
    Partial Private Sub Ribbon_FFHMonitoring(Page As ctlFFHMonitoring)
    End Sub
    Partial Private Sub Ribbon_MonitoringWolf(Page As ctlMonitoring)
    End Sub
    Partial Private Sub Ribbon_Referenzpflege(Page As ctlReferenzEditor)
    End Sub
    Partial Private Sub Ribbon_ImportBirdBase(Page As Interfaces.ctlImportBirdBase)
    End Sub

#End Region

End Class
