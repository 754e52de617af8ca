' Builds the shortcut bar's Krypton link labels, headers and drop buttons plus its embedded button
' and map-layer panels, and routes clicks from the labels and drop buttons. Link labels and drop
' buttons share Menu_Clicked as their click handler. Menu_Clicked reads the sender's numeric Tag
' and tries it first as a species group (Artengruppe), then as a special group, and last as a
' fixed menu constant. Each path updates the category's page button, raises one of EingabeAddNew,
' NavigateURL, GruppeAddNew or MenuClickedEx, or hands off to a helper. DoEingabeAddNew walks the
' navigator panel's control tree to find a category's drop button and resolves that button's Tag
' in the same group-then-special-group order.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class ShortcutBar
    Inherits System.Windows.Forms.UserControl

#Region "   Declarations"


    ''' <summary>
    ''' Both addresses are raised through NavigateURL by Menu_Clicked when the matching browser menu
    ''' constant is clicked.
    ''' </summary>
    Public Const cBrowserLink_Artensteckbrief As String = "https://www.artensteckbrief.de/"
    Public Const cBrowserLink_BeringungszentraleHiddensee As String = "https://www.Beringungszentrale-Hiddensee.de/"

#End Region

#Region "   Create Controls"

    ''' <summary>
    ''' The label's Tag is what Menu_Clicked later reads, so it must be numeric for a click to do
    ''' anything. The label is appended to the table, so its cell follows the order of Add calls.
    ''' MouseMove and MouseLeave feed Browser_LinkOver and Browser_LinkLeave.
    ''' </summary>
    Private Function Control_Create_KryptonLinkLabel(ByRef TableLayout As System.Windows.Forms.TableLayoutPanel, ByVal Name As String, ByVal Text As String, ByVal Tag As Object) As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel

        Dim oLinkLabel As New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel

        With oLinkLabel
            .Name = Name
            .Text = Text
            .Tag = Tag
            .Visible = True
        End With

        AddHandler oLinkLabel.Click, AddressOf Menu_Clicked
        AddHandler oLinkLabel.MouseMove, AddressOf Browser_LinkOver
        AddHandler oLinkLabel.MouseLeave, AddressOf Browser_LinkLeave

        TableLayout.Controls.Add(oLinkLabel)

        Return oLinkLabel

    End Function

    ''' <summary>
    ''' Each call overwrites the _Header field, so the field holds only the most recently created
    ''' header; earlier headers stay on the page through Page.Controls. AutoSize is off and no Dock
    ''' is set, so the header is fixed at the page's width at creation time, 22 pixels high, at
    ''' vertical offset nTop.
    ''' </summary>
    Private Function Control_Create_KryptonHeader(ByRef Page As NORNERIO.Standard.Controls.PanelEx, ByVal Name As String, ByVal Text As String, ByVal Tag As Object, ByVal nTop As Integer) As ComponentFactory.Krypton.Toolkit.KryptonHeader

        _Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader

        With _Header

            .AutoSize = False
            .Name = Name
            .Values.Heading = Text
            .Values.Description = ""
            .Values.Image = Nothing

            .Tag = Tag
            .Visible = True

            .Left = 0
            .Size = New System.Drawing.Size(Page.Width, 22)
            .Top = nTop

            .HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary

        End With

        Page.Controls.Add(_Header)

        Return _Header

    End Function

    ''' <summary>
    ''' The new panel is kept in _ShortcutBarButtons, replacing any earlier reference, and fills its
    ''' table cell below a 33-pixel top margin.
    ''' </summary>
    Private Sub Control_Create_ShortcutBarButtons(ByRef TableLayout As System.Windows.Forms.TableLayoutPanel)

        _ShortcutBarButtons = New ShortcutBarButtons
        _ShortcutBarButtons.Visible = True
        _ShortcutBarButtons.AutoSize = False
        _ShortcutBarButtons.Margin = New System.Windows.Forms.Padding(0, 33, 0, 0)
        _ShortcutBarButtons.Dock = System.Windows.Forms.DockStyle.Fill
        ' The pages are built after Application was set, so the new panel gets it here (its menus need it).
        _ShortcutBarButtons.Application = _App

        TableLayout.Controls.Add(_ShortcutBarButtons)

    End Sub
    ''' <summary>
    ''' The new instance is handed back through the ByRef MapLayer argument, so the caller's
    ''' variable points at the control now in the table. The function returns True on every path.
    ''' Unlike the shortcut buttons panel, it auto-sizes and has no margin or border.
    ''' </summary>
    Private Function Control_Create_MapLayers(ByRef TableLayout As System.Windows.Forms.TableLayoutPanel, ByRef MapLayer As MapLayers) As Boolean

        MapLayer = New MapLayers
        MapLayer.Visible = True
        MapLayer.AutoSize = True
        MapLayer.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        MapLayer.Dock = System.Windows.Forms.DockStyle.Fill
        MapLayer.BorderStyle = System.Windows.Forms.BorderStyle.None
        MapLayer.Application = _App

        TableLayout.Controls.Add(MapLayer)

        Return True

    End Function

    ''' <summary>
    ''' Click goes to Menu_Clicked, so the Tag follows the same numeric rule as link labels.
    ''' DropDown goes to Menu_DropDownOpening. Splitter is passed straight through to the button,
    ''' and the button fills its cell inside a 3/3/3/4 margin.
    ''' </summary>
    Private Function Control_Create_KryptonDropButton(ByRef TableLayout As System.Windows.Forms.TableLayoutPanel, ByVal Name As String, ByVal Text As String, ByVal Image As System.Drawing.Image, ByVal Tag As Object, ByVal Splitter As Boolean) As ComponentFactory.Krypton.Toolkit.KryptonDropButton

        Dim oDropButton As New ComponentFactory.Krypton.Toolkit.KryptonDropButton

        With oDropButton
            .Name = Name
            .Text = Text
            .Tag = Tag
            .Splitter = Splitter
            .Margin = New System.Windows.Forms.Padding(3, 3, 3, 4)
            .Visible = True
            .Dock = System.Windows.Forms.DockStyle.Fill
        End With

        AddHandler oDropButton.Click, AddressOf Menu_Clicked
        AddHandler oDropButton.DropDown, AddressOf Menu_DropDownOpening

        TableLayout.Controls.Add(oDropButton)

        Return oDropButton

    End Function

#End Region

    ''' <summary>
    ''' Raises EingabeAddNew for a category and, where it can, preselects the group currently held
    ''' by that category's drop button. It raises at most once: with the group ID, with the
    ''' special-group ID, or with both IDs 0 as the fallback at the end.
    ''' </summary>
    Public Sub DoEingabeAddNew(ByVal ID_Kategorie As Integer, ByVal FromModul As NORNERIO.MultiBaseCS.UserControls.ShortcutBar.eModule)

        Dim sName As String = ""

        ' Category IDs 1 to 7 map to the drop-button names used by Menu_Clicked; any other ID sets
        ' no name.
        Select Case ID_Kategorie
            Case 1
                sName = "cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Amphibien
            Case 2
                sName = "cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Fische
            Case 3
                sName = "cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Saeugetiere
            Case 4
                sName = "cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Voegel
            Case 5
                sName = "cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Wirbellose
            Case 6
                sName = "cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Pflanzen
            Case 7
                sName = "cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Pilze
        End Select

        ' Only Eingabe and Gruppenansicht are kept. Every other module falls back to Eingabe, so
        ' the search always runs in one of those two pages.
        Select Case FromModul
            Case eModule.Eingabe
            Case eModule.Gruppenansicht
            Case Else
                FromModul = eModule.Eingabe
        End Select

        ' The navigator panel is looked up by the module enum's numeric value converted to text.
        Dim oPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel = Navigator.GetPanel(CInt(FromModul).ToString())

        If Not oPanel Is Nothing Then

            If oPanel.Controls.Count > 0 Then

                Dim oPanelEx As NORNERIO.Standard.Controls.PanelEx
                ' The expected layout is KryptonPanel, then a PanelEx as its first child, then a
                ' TableLayoutPanel as that panel's first child.
                oPanelEx = TryCast(oPanel.Controls(0), NORNERIO.Standard.Controls.PanelEx)

                If oPanelEx.Controls.Count > 0 Then

                    Dim oTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
                    oTableLayoutPanel = TryCast(oPanelEx.Controls(0), System.Windows.Forms.TableLayoutPanel)

                    If Not oTableLayoutPanel Is Nothing Then

                        ' Find searches nested children too, and only the first match is used.
                        Dim nCntrl() As System.Windows.Forms.Control = oTableLayoutPanel.Controls.Find(sName, True)

                        If nCntrl.Length > 0 Then

                            Dim oButton As ComponentFactory.Krypton.Toolkit.KryptonDropButton
                            oButton = TryCast(nCntrl(0), ComponentFactory.Krypton.Toolkit.KryptonDropButton)

                            If Not oButton Is Nothing Then

                                ' The button's Tag is resolved the same way Menu_Clicked resolves
                                ' it: as a species group first, then as a special group.
                                Dim nGruppe As Integer = CInt(oButton.Tag)

                                Dim oGruppe As NORNERIO.MultiBaseCS.BaseClasses.clsArtengruppe = Menu_Get_Artengruppe(nGruppe)

                                If Not oGruppe Is Nothing Then
                                    ' A species group fills the second argument and leaves the
                                    ' special-group argument 0; the special-group branch below
                                    ' does the reverse.
                                    RaiseEvent EingabeAddNew(ID_Kategorie, oGruppe.ID_Artengruppe, 0)
                                    Exit Sub
                                End If

                                Dim oSpezielleGruppe As NORNERIO.MultiBaseCS.BaseClasses.clsSpezielleArtengruppe = Menu_Get_SpezielleGruppe(nGruppe)

                                If Not oSpezielleGruppe Is Nothing Then
                                    RaiseEvent EingabeAddNew(ID_Kategorie, 0, oSpezielleGruppe.ID_Artengruppe)
                                    Exit Sub
                                End If

                            End If

                        End If

                    End If

                End If

            End If

        End If

        ' This is reached when any step finds nothing or neither group lookup matches the Tag. In
        ' that case only the category is passed.
        RaiseEvent EingabeAddNew(ID_Kategorie, 0, 0)

    End Sub
    ''' <summary>
    ''' Shared click handler for the link labels and drop buttons created above. sender is an
    ''' Object, so .tag is resolved by late binding at run time.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim oTag As Object = sender.tag

        ' Tags that IsNumber rejects end the handler without raising anything.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) Then Exit Sub

        Dim nGruppe As Integer = CInt(oTag)

        Dim oGruppe As NORNERIO.MultiBaseCS.BaseClasses.clsArtengruppe = Menu_Get_Artengruppe(nGruppe)

        If Not oGruppe Is Nothing Then

            ' The Select reads the _Artengruppe field, not oGruppe; oGruppe only decides whether
            ' this branch runs. Example: ID_Kategorie 4 with ID_Artengruppe 12 updates the Voegel
            ' button with the German group name from MemoryData and the value 17012. Categories
            ' outside 1 to 7 skip the button update, but the event below is still raised.
            Select Case _Artengruppe.ID_Kategorie

                Case 1
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Amphibien, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, _Artengruppe.ID_Artengruppe, clsEnums.eSprache.German), 17000 + _Artengruppe.ID_Artengruppe)
                Case 2
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Fische, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, _Artengruppe.ID_Artengruppe, clsEnums.eSprache.German), 17000 + _Artengruppe.ID_Artengruppe)
                Case 3
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Saeugetiere, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, _Artengruppe.ID_Artengruppe, clsEnums.eSprache.German), 17000 + _Artengruppe.ID_Artengruppe)
                Case 4
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Voegel, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, _Artengruppe.ID_Artengruppe, clsEnums.eSprache.German), 17000 + _Artengruppe.ID_Artengruppe)
                Case 5
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Wirbellose, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, _Artengruppe.ID_Artengruppe, clsEnums.eSprache.German), 17000 + _Artengruppe.ID_Artengruppe)
                Case 6
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Pflanzen, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, _Artengruppe.ID_Artengruppe, clsEnums.eSprache.German), 17000 + _Artengruppe.ID_Artengruppe)
                Case 7
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Pilze, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, _Artengruppe.ID_Artengruppe, clsEnums.eSprache.German), 17000 + _Artengruppe.ID_Artengruppe)
            End Select

            ' The species-group ID goes in the second argument and the special-group argument
            ' stays 0.
            RaiseEvent EingabeAddNew(_Artengruppe.ID_Kategorie, _Artengruppe.ID_Artengruppe, 0)

            Exit Sub

        End If


        ' This lookup only runs when the Tag is not a species group. A Tag that matches both kinds
        ' of group is therefore always treated as a species group.
        Dim oSpezielleGruppe As NORNERIO.MultiBaseCS.BaseClasses.clsSpezielleArtengruppe = Menu_Get_SpezielleGruppe(nGruppe)

        If Not oSpezielleGruppe Is Nothing Then

            ' Works like the species-group branch but reads the _SpezielleArtengruppe field, takes
            ' its caption from the Artengruppe property and uses a 19000 offset. Example: special
            ' group ID 5 passes 19005.
            Select Case _SpezielleArtengruppe.ID_Kategorie

                Case 1
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Amphibien, _SpezielleArtengruppe.Artengruppe, 19000 + _SpezielleArtengruppe.ID_Artengruppe)
                Case 2
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Fische, _SpezielleArtengruppe.Artengruppe, 19000 + _SpezielleArtengruppe.ID_Artengruppe)
                Case 3
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Saeugetiere, _SpezielleArtengruppe.Artengruppe, 19000 + _SpezielleArtengruppe.ID_Artengruppe)
                Case 4
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Voegel, _SpezielleArtengruppe.Artengruppe, 19000 + _SpezielleArtengruppe.ID_Artengruppe)
                Case 5
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Wirbellose, _SpezielleArtengruppe.Artengruppe, 19000 + _SpezielleArtengruppe.ID_Artengruppe)
                Case 6
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Pflanzen, _SpezielleArtengruppe.Artengruppe, 19000 + _SpezielleArtengruppe.ID_Artengruppe)
                Case 7
                    Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Pilze, _SpezielleArtengruppe.Artengruppe, 19000 + _SpezielleArtengruppe.ID_Artengruppe)
            End Select

            ' The special-group ID goes in the third argument, with the species-group argument set
            ' to 0.
            RaiseEvent EingabeAddNew(_SpezielleArtengruppe.ID_Kategorie, 0, _SpezielleArtengruppe.ID_Artengruppe)

            Exit Sub

        End If

        ' This point is reached only when neither group lookup matched, so the remaining Tags are
        ' compared against fixed menu constants.
        Select Case nGruppe

            ' The welcome and online-help entries take their address from GetBrowserLink with the
            ' Tag itself; the other browser entries raise a fixed link constant.
            Case eMenuConstants.cMenu_Page_Browser_HerzlichWillkommen
                RaiseEvent NavigateURL(GetBrowserLink(nGruppe))

            Case eMenuConstants.cMenu_Page_Browser_MultiBaseCS
                RaiseEvent NavigateURL(cBrowserLink_MultiBaseCS)

            Case eMenuConstants.cMenu_Page_Browser_Cloud
                RaiseEvent NavigateURL(cBrowserLink_Cloud)

            Case eMenuConstants.cMenu_Page_Browser_Artensteckbrief
                RaiseEvent NavigateURL(cBrowserLink_Artensteckbrief)

            Case eMenuConstants.cMenu_Page_Browser_OnlineHilfe
                RaiseEvent NavigateURL(GetBrowserLink(nGruppe))

            Case eMenuConstants.cMenu_Page_Browser_BeringungszentraleHiddensee
                RaiseEvent NavigateURL(cBrowserLink_BeringungszentraleHiddensee)

            Case eMenuConstants.cmd_Page_Eingabe_NewGroup
                RaiseEvent GruppeAddNew()

            ' Plain category items reset the category's drop button to the category name and the
            ' category's own menu constant. They then raise EingabeAddNew with both group IDs 0,
            ' so no group is preselected.
            Case eMenuConstants.cMenu_Eingabe_Amphibien
                Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Amphibien, "Amphibien/Reptilien", eMenuConstants.cMenu_Eingabe_Amphibien)
                RaiseEvent EingabeAddNew(eKategorie.Amphibien_Reptilien, 0, 0)

            Case eMenuConstants.cMenu_Eingabe_Fische
                Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Fische, "Fische", eMenuConstants.cMenu_Eingabe_Fische)
                RaiseEvent EingabeAddNew(eKategorie.Fische, 0, 0)

            Case eMenuConstants.cMenu_Eingabe_Pflanzen
                Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Pflanzen, "Pflanzen", eMenuConstants.cMenu_Eingabe_Pflanzen)
                RaiseEvent EingabeAddNew(eKategorie.Pflanzen, 0, 0)

            Case eMenuConstants.cMenu_Eingabe_Pilze
                Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Pilze, "Pilze", eMenuConstants.cMenu_Eingabe_Pilze)
                RaiseEvent EingabeAddNew(eKategorie.Pilze, 0, 0)

            Case eMenuConstants.cMenu_Eingabe_Saeugetiere
                Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Saeugetiere, "Säugetiere", eMenuConstants.cMenu_Eingabe_Saeugetiere)
                RaiseEvent EingabeAddNew(eKategorie.Saeugetiere, 0, 0)

            Case eMenuConstants.cMenu_Eingabe_Voegel
                Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Voegel, "Vögel", eMenuConstants.cMenu_Eingabe_Voegel)
                RaiseEvent EingabeAddNew(eKategorie.Voegel, 0, 0)

            Case eMenuConstants.cMenu_Eingabe_Wirbellose
                Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & eMenuConstants.cMenu_Eingabe_Wirbellose, "Wirbellose", eMenuConstants.cMenu_Eingabe_Wirbellose)
                RaiseEvent EingabeAddNew(eKategorie.Wirbellose, 0, 0)

            ' The "Weitere Gruppen" items raise no event here; they pass their category to
            ' Eingabe_SearchArtengruppe.
            Case eMenuConstants.cMenu_Eingabe_Amphibien_Weitere_Gruppen
                Eingabe_SearchArtengruppe(eKategorie.Amphibien_Reptilien)

            Case eMenuConstants.cMenu_Eingabe_Fische_Weitere_Gruppen
                Eingabe_SearchArtengruppe(eKategorie.Fische)

            Case eMenuConstants.cMenu_Eingabe_Saeugetiere_Weitere_Gruppen
                Eingabe_SearchArtengruppe(eKategorie.Saeugetiere)

            Case eMenuConstants.cMenu_Eingabe_Voegel_Weitere_Gruppen
                Eingabe_SearchArtengruppe(eKategorie.Voegel)

            Case eMenuConstants.cMenu_Eingabe_Pflanzen_Weitere_Gruppen
                Eingabe_SearchArtengruppe(eKategorie.Pflanzen)

            Case eMenuConstants.cMenu_Eingabe_Pilze_Weitere_Gruppen
                Eingabe_SearchArtengruppe(eKategorie.Pilze)

            Case eMenuConstants.cMenu_Eingabe_Wirbellose_Weitere_Gruppen
                Eingabe_SearchArtengruppe(eKategorie.Wirbellose)

            ' These three items forward the original sender and event args to
            ' Control_DisableWhileClick and raise nothing from this handler.
            Case eMenuConstants.cmd_Page_Eingabe_NewLand
                Control_DisableWhileClick(sender, e)

            Case eMenuConstants.cmd_Page_Gruppenansicht_Link_Neue_Gruppe
                Control_DisableWhileClick(sender, e)

            Case eMenuConstants.cmd_Page_Recherche_Link_Report
                Control_DisableWhileClick(sender, e)

            ' Any other numeric Tag is passed unchanged to the host through MenuClickedEx, with
            ' the original sender and args.
            Case Else
                RaiseEvent MenuClickedEx(sender, e)
        End Select

    End Sub
End Class
