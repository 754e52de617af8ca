' Lets the user pick a species group for a category and retargets the entry buttons to it. It also
' supplies the browser-link text shown while hovering a link, opens context menus when certain
' drop buttons open, creates menu buttons, and decodes button tags back into group objects. The
' pick flows from Eingabe_SearchArtengruppe through a list-search dialog into
' Control_Set_ModulPageButton_Eingabe. That method stores the group name as the button text and an
' encoded tag (17000+ID or 19000+ID). Menu_Get_Artengruppe and Menu_Get_SpezielleGruppe later turn
' such a tag back into an object, caching it in _Artengruppe or _SpezielleArtengruppe.
Imports System.Diagnostics.CodeAnalysis
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsSpeziesGruppen
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class ShortcutBar
    Inherits UserControl

#Region "Browserlinks"


#End Region

#Region "Properties, Felder"

#End Region

#Region "Sub & Funktionen"

    ''' <summary>
    ''' The result leaves this method only through the changed button text and tag and the
    ''' EingabeAddNew event. A regular group wins over a special group: when ID_Gruppe holds a
    ''' positive number, the ID_SpezielleGruppe column is never read.
    ''' </summary>
    Private Sub Eingabe_SearchArtengruppe(ID_Kategorie As clsEnums.eKategorie)
        Dim DT As DataTable
        Dim IndexColumn As String
        Dim Ziel As String = ""
        ' The list is loaded before the dialog is built, so a Nothing table ends the method
        ' without showing anything.
        DT = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtengruppenSuche, False, ID_Kategorie, eAddInType.Unbekannt, "", "")
        IndexColumn = _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ArtengruppenSuche)
        If DT Is Nothing Then Exit Sub
        ' Using disposes the dialog on every exit path, including each Exit Sub inside the block.
        Using F As New frmListSearch("", "")
        Me.Application.NetObjects.Functions.SetStyle_ListSearch(F, Me.Application)
        With F
            .Datatable = DT
            .IndexColumn = IndexColumn
            .Text = "Artengruppe auswählen"
            .ShowIndexColumn = False
            ' Both lists are cleared first, so the dialog shows exactly Gruppe and Typ and never
            ' searches STDTableRow, whatever defaults the form had.
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Gruppe")
            .VisibleColumns.Add("Typ")
            .ExcludeSearchColumns.Clear()
            .ExcludeSearchColumns.Add("STDTableRow")
            .MultiSelect = False
            .ShowIcon = True
            ' Cancelling or closing the dialog leaves all buttons unchanged and raises no event.
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' The index-column value only checks that a row was chosen; the IDs used below are
            ' read by column name from the same selection.
            Ziel = NZ(.SelectedValue.ToString, "")
        End With
        If Ziel.Trim = "" Then Exit Sub
        ' A non-numeric or non-positive ID_Gruppe falls through to the special-group column
        ' further down.
        Ziel = F.SelectedValue("ID_Gruppe")
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Ziel) Then
            If CInt(Ziel) > 0 Then
                ' Each category maps to the button named "cmd_Page_Eingabe_" plus the page enum's
                ' number. That button gets the group's German name from the memory cache and the
                ' tag 17000+ID; for example, group 25 becomes tag 17025, which
                ' Menu_Get_Artengruppe decodes back to 25. A category matching no Case changes no
                ' button, but the event below is still raised.
                Select Case ID_Kategorie
                    Case eKategorie.Voegel
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Voegel_Artsteckbrief), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, CInt(Ziel), eSprache.German), 17000 + CInt(Ziel))
                    Case eKategorie.Saeugetiere
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Fledermause_Artsteckbrief), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, CInt(Ziel), eSprache.German), 17000 + CInt(Ziel))
                    Case eKategorie.Wirbellose
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Libellen_Artsteckbrief), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, CInt(Ziel), eSprache.German), 17000 + CInt(Ziel))
                    Case eKategorie.Pflanzen
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Pflanzen_Artsteckbrief), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, CInt(Ziel), eSprache.German), 17000 + CInt(Ziel))
                    Case eKategorie.Wirbellose
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Kaefer_Artsteckbrief), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, CInt(Ziel), eSprache.German), 17000 + CInt(Ziel))
                    Case eKategorie.Saeugetiere
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Huftier_Artsteckbrief), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, CInt(Ziel), eSprache.German), 17000 + CInt(Ziel))
                    Case eKategorie.Alle
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Sonstige_Artsteckbrief), _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, CInt(Ziel), eSprache.German), 17000 + CInt(Ziel))
                End Select
                ' The arguments are the category, the group ID, and 0 for the special group.
                RaiseEvent EingabeAddNew(CInt(ID_Kategorie), CInt(Ziel), 0)
                Exit Sub
            End If
        End If
        ' This line is reached only when ID_Gruppe gave no positive number.
        Ziel = F.SelectedValue("ID_SpezielleGruppe")
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Ziel) Then
            If CInt(Ziel) > 0 Then
                ' The page mapping is the same as above, but the name comes from a DLookup on
                ' tblSpezielleArtengruppen and the tag is 19000+ID; for example, 7 becomes 19007,
                ' which falls in the range Menu_Get_SpezielleGruppe decodes.
                Select Case ID_Kategorie
                    Case eKategorie.Voegel
                        ' The ID goes through CInt before CStr, so only an integer's digits end up
                        ' in the lookup criteria text.
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Voegel_Artsteckbrief), _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & CStr(CInt(Ziel)), 0, Nothing, True), 19000 + CInt(Ziel))
                    Case eKategorie.Saeugetiere
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Fledermause_Artsteckbrief), _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & CStr(CInt(Ziel)), 0, Nothing, True), 19000 + CInt(Ziel))
                    Case eKategorie.Wirbellose
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Libellen_Artsteckbrief), _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & CStr(CInt(Ziel)), 0, Nothing, True), 19000 + CInt(Ziel))
                    Case eKategorie.Pflanzen
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Pflanzen_Artsteckbrief), _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & CStr(CInt(Ziel)), 0, Nothing, True), 19000 + CInt(Ziel))
                    Case eKategorie.Wirbellose
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Kaefer_Artsteckbrief), _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & CStr(CInt(Ziel)), 0, Nothing, True), 19000 + CInt(Ziel))
                    Case eKategorie.Saeugetiere
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Huftier_Artsteckbrief), _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & CStr(CInt(Ziel)), 0, Nothing, True), 19000 + CInt(Ziel))
                    Case eKategorie.Alle
                        Call Control_Set_ModulPageButton_Eingabe("cmd_Page_Eingabe_" & CStr(eApplicationPage.Sonstige_Artsteckbrief), _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & CStr(CInt(Ziel)), 0, Nothing, True), 19000 + CInt(Ziel))
                End Select
                ' The group ID is passed as 0 and the special-group ID as the selected value, the
                ' reverse of the regular-group event above.
                RaiseEvent EingabeAddNew(CInt(ID_Kategorie), 0, CInt(Ziel))
                Exit Sub
            Else
                ' A zero or negative special-group ID leaves everything unchanged.
                Exit Sub
            End If
        Else
            ' The special-group value is not numeric, so neither column gave a usable ID and
            ' nothing changes.
            Exit Sub
        End If
        End Using

    End Sub

    ''' <summary>
    ''' The handler reads the sender's Tag late-bound. Only a numeric tag equal to one of the listed
    ''' page numbers leads anywhere. It builds the button name from a module prefix and that number,
    ''' and Control_ShowContextMenu matches that name again as a string.
    ''' </summary>
    Private Sub Menu_DropDownOpening(sender As Object, e As EventArgs)

        Dim SenderTag As Object = Nothing

        ' SenderTag starts as Nothing, so it is always taken from the sender here.
        If SenderTag Is Nothing Then SenderTag = sender.tag
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(SenderTag) Then
            ' For 9321 the built name matches no Case in Control_ShowContextMenu, so no
            ' context-menu event follows.
            Select Case CInt(SenderTag)
                Case 3080
                    Call Control_ShowContextMenu(eModule.Stammdaten, "cmd_Page_Stammdaten_" & CStr(3080), sender)
                Case 3085
                    Call Control_ShowContextMenu(eModule.Stammdaten, "cmd_Page_Stammdaten_" & CStr(3085), sender)
                Case 8004
                    Call Control_ShowContextMenu(eModule.BatBase, "cmd_Page_BatBase_" & CStr(8004), sender)
                Case 8005
                    Call Control_ShowContextMenu(eModule.BatBase, "cmd_Page_BatBase_" & CStr(8005), sender)
                Case 9001
                    Call Control_ShowContextMenu(eModule.MonitoringWolf, "cmd_Page_MonitoringWolf_" & CStr(9001), sender)
                Case 9321
                    Call Control_ShowContextMenu(eModule.Fischkataster, "cmd_Page_Fischkataster_" & CStr(9321), sender)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' While the pointer is over a link, its target appears in the status bar. The sender's Tag
    ''' must convert to an Integer menu ID, because CInt throws otherwise.
    ''' </summary>
    Private Sub Browser_LinkOver(sender As Object, e As EventArgs)
        Dim Str As String = GetBrowserLink(CInt(sender.tag))
        RaiseEvent RefreshStatusBar(Str)
    End Sub

    ''' <summary>
    ''' Leaving the link clears the status-bar text set by Browser_LinkOver.
    ''' </summary>
    Private Sub Browser_LinkLeave(sender As Object, e As EventArgs)
        RaiseEvent RefreshStatusBar("")
    End Sub

    ''' <summary>
    ''' The method maps a menu ID (an ePage value) to the text or address for that link. The notes
    ''' entry reads a stored user value from tblUserRefList, and NZ turns a missing value into an
    ''' empty string. Unlisted IDs return the fallback link.
    ''' </summary>
    Public Function GetBrowserLink(MenuID As Integer) As String
        Select Case MenuID
            Case CInt(ePage.Browser_Program_Notes)
                Return NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef = " & CStr(eUserRefList.AdressePositonListe), 0, Nothing, True), "")
            Case CInt(ePage.Browser_WebHomePage)
                Return _App.System.URLBrowserPage
            Case CInt(ePage.Browser_Program_WebHomePage)
                Return cBrowserLink_MultiBaseCS
            Case CInt(ePage.Browser_Program_Cloud)
                Return cBrowserLink_Cloud
            Case CInt(ePage.Browser_Program_Artensteckbrief)
                Return cBrowserLink_Artensteckbrief
            Case CInt(ePage.Browser_Program_Onlinehilfe)
                ' If _App is Nothing, or the app type or edition matches no inner Case, the Select
                ' ends without a Return and control reaches the fallback return at the end.
                If Not _App Is Nothing Then
                    Select Case _App.Version.AppType
                        Case eAppType.Home
                            Select Case _App.Version.AppEdition
                                Case eAppEdition.BirdBase
                                    Return cBrowserLink_OnlineHilfeBirdBase
                                Case eAppEdition.NoSpecificEdition
                                    If _App.Optionen.AddInSettings.IsShowModul_BatBase Then
                                        Return "https://help.fieldrecords.example/server/"
                                    Else
                                        Return "https://help.fieldrecords.example/server/"
                                    End If
                            End Select
                        Case eAppType.Professional
                            Return cBrowserLink_OnlineHilfeProfessional
                        Case eAppType.Home
                            Return cBrowserLink_OnlineHilfeHome
                    End Select
                End If
            Case CInt(ePage.Browser_Program_Beringungszentrale)
                Return cBrowserLink_BeringungszentraleHiddensee
            Case Else
                Return "https://blog.fieldrecords.example/"
        End Select

        ' This return is reached only when the online-help branch found no match.
        Return "https://blog.fieldrecords.example/"

    End Function


#Region "Control Create"

    ''' <summary>
    ''' The method creates a visible button that fills its cell, carries the given tag, and routes
    ''' Click to Menu_Clicked. It is added to the table's next free cell, and the button is returned
    ''' so the caller can adjust it further.
    ''' </summary>
    Private Function Control_Create_KryptonButton(ByRef TableLayout As TableLayoutPanel, Name As String, Text As String, Image As Image, Tag As Object) As KryptonButton
        Dim Btn As New KryptonButton
        ' Daten kopieren, wenn gesetzt
        With Btn
            .Name = Name
            .Text = Text
            .Tag = Tag
            .Visible = True
            .Margin = New Padding(3, 3, 3, 4)
            .Dock = DockStyle.Fill
        End With
        AddHandler Btn.Click, AddressOf Menu_Clicked
        TableLayout.Controls.Add(Btn)
        Return Btn
    End Function

#End Region

    ''' <summary>
    ''' Tags 17001 to 17999 decode to group IDs 1 to 999; for example, 17025 gives 25, and 17000
    ''' itself is excluded. The object is cached in _Artengruppe and reused while the ID matches, so
    ''' repeated clicks on the same button do not rebuild it. Any other tag returns Nothing.
    ''' </summary>
    Private Function Menu_Get_Artengruppe(Tag As Integer) As clsArtengruppe
        If Tag > 17000 And Tag < 18000 Then
            Tag = Tag - 17000
            If _Artengruppe Is Nothing Then
                _Artengruppe = New clsArtengruppe(_App, CInt(Tag))
            Else
                If (_Artengruppe.ID_Artengruppe <> CInt(Tag)) Then
                    _Artengruppe = New clsArtengruppe(_App, CInt(Tag))
                End If
            End If
            Return _Artengruppe
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Tags 19001 to 28999 decode to special-group IDs 1 to 9999; for example, 19007 gives 7. The
    ''' cache in _SpezielleArtengruppe is reused while its ID_Artengruppe equals the decoded ID, and
    ''' tags outside the range return Nothing.
    ''' </summary>
    Private Function Menu_Get_SpezielleGruppe(Tag As Integer) As clsSpezielleArtengruppe
        If Tag > 19000 And Tag < 29000 Then
            Tag = Tag - 19000
            If _SpezielleArtengruppe Is Nothing Then
                _SpezielleArtengruppe = New clsSpezielleArtengruppe(_App, CInt(Tag))
            Else
                If (_SpezielleArtengruppe.ID_Artengruppe <> CInt(Tag)) Then
                    _SpezielleArtengruppe = New clsSpezielleArtengruppe(_App, CInt(Tag))
                End If
            End If
            Return _SpezielleArtengruppe
        Else
            Return Nothing
        End If
    End Function

#Region "Control Change Methods"

    ''' <summary>
    ''' The named button is updated in both the entry menu and the data menu, so both show the same
    ''' text and tag. Each menu is walked from panel to its first child PanelEx to that panel's
    ''' first child TableLayoutPanel. A missing panel, table or button skips that menu silently.
    ''' </summary>
    Private Sub Control_Set_ModulPageButton_Eingabe(ButtonName As String, NewButtonText As String, NewButtonTag As Object)
        Dim Panel As KryptonPanel = Nothing
        Dim SubPanel As PanelEx = Nothing
        ' Eingabemenü
        Panel = Navigator.GetPanel(CStr(eModulGroupButtons.Eingabemenu)) ' eingabemodul
        If Not Panel Is Nothing Then
            If Panel.Controls.Count > 0 Then
                SubPanel = TryCast(Panel.Controls(0), PanelEx)
                If SubPanel.Controls.Count > 0 Then
                    Dim Table As TableLayoutPanel = TryCast(SubPanel.Controls(0), TableLayoutPanel)
                    If Not Table Is Nothing Then
                        ' Passing True searches nested children too; only the first match is used,
                        ' and only if it is a KryptonDropButton.
                        Dim ctre() As Control = Table.Controls.Find(ButtonName, True)
                        If ctre.Length > 0 Then
                            Dim Btn = TryCast(ctre(0), KryptonDropButton)
                            If Not Btn Is Nothing Then
                                With Btn
                                    .Text = NewButtonText
                                    .Tag = NewButtonTag
                                End With
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Datenmenü
        Panel = Navigator.GetPanel(CStr(eModulGroupButtons.Datenmenu)) ' datenmodul
        If Not Panel Is Nothing Then
            If Panel.Controls.Count > 0 Then
                SubPanel = TryCast(Panel.Controls(0), PanelEx)
                If SubPanel.Controls.Count > 0 Then
                    Dim Table As TableLayoutPanel = TryCast(SubPanel.Controls(0), TableLayoutPanel)
                    If Not Table Is Nothing Then
                        Dim ctrl() As Control = Table.Controls.Find(ButtonName, True)
                        If ctrl.Length > 0 Then
                            Dim Btn = TryCast(ctrl(0), KryptonDropButton)
                            If Not Btn Is Nothing Then
                                With Btn
                                    .Text = NewButtonText
                                    .Tag = NewButtonTag
                                End With
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Senders that are not a KryptonDropButton are ignored. The point (0, Height) converted to
    ''' screen coordinates is the button's lower-left corner, so the menu opens just below it; for
    ''' example, a button at screen (100, 200) with height 30 gives (100, 230).
    ''' </summary>
    Private Sub Control_ShowContextMenu(Modul As eModule, ButtonName As String, sender As Object)
        Dim Button As KryptonDropButton = TryCast(sender, KryptonDropButton)
        If Button Is Nothing Then Exit Sub
        Dim pos As Point = Button.PointToScreen(New Point(0, Button.Height))
        ' The cases match the names built in Menu_DropDownOpening; 3080 and 3085 both open the
        ' Stammdaten menu.
        Select Case ButtonName
            Case "cmd_Page_Stammdaten_" & CStr(3080)
                RaiseEvent ShowContextMenu(eShortcutBarContextMenu.Stammdaten, pos.X, pos.Y)
            Case "cmd_Page_Stammdaten_" & CStr(3085)
                RaiseEvent ShowContextMenu(eShortcutBarContextMenu.Stammdaten, pos.X, pos.Y)
            Case "cmd_Page_BatBase_" & CStr(8004)
                RaiseEvent ShowContextMenu(eShortcutBarContextMenu.BatBaseAktionenBeringung, pos.X, pos.Y)
            Case "cmd_Page_BatBase_" & CStr(8005)
                RaiseEvent ShowContextMenu(eShortcutBarContextMenu.BatBaseAktionenWiederfund, pos.X, pos.Y)
            Case "cmd_Page_MonitoringWolf_" & CStr(9001)
                RaiseEvent ShowContextMenu(eShortcutBarContextMenu.MonitoringWolfNeueBeobachtung, pos.X, pos.Y)
        End Select
    End Sub

    ''' <summary>
    ''' A KryptonButton stays disabled while the MenuClickedEx handlers run, so repeated clicks
    ''' cannot start the same action again during a synchronous handler. A ToolStripMenuItem raises
    ''' the event without being disabled, and any other sender type raises nothing.
    ''' </summary>
    Private Sub Control_DisableWhileClick(sender As Object, e As EventArgs)
        Dim button As KryptonButton = Nothing
        If TypeOf sender Is KryptonButton Then
            button = DirectCast(sender, KryptonButton)
            With button
                .Enabled = False
                RaiseEvent MenuClickedEx(sender, e)
                .Enabled = True
            End With
        Else
            If TypeOf sender Is ToolStripMenuItem Then
                RaiseEvent MenuClickedEx(sender, e)
            End If
        End If
    End Sub

#End Region

#End Region

End Class
