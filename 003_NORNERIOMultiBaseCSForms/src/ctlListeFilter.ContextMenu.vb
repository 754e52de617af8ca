' Builds the filter control's context menu of filter fields and toggles the visibility of the
' matching filter field when an entry is chosen; it also lets the user pick a region for the
' administrative-unit field. CreateContextMenu fills _ContextMenu_FilterFields with one item per
' filter field, each carrying a numeric id and wired to Menu_Clicked. Menu_Clicked turns the id
' from the clicked item's Tag, or from a tag string passed in directly, into the eFilterFields
' member with that integer value and flips its IsVisible state. SearchRegion is separate: it runs
' the SearchRegionen dialog and writes the chosen region's name and GUID into
' txtAdministrativeEinheit.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class ctlListeFilter
    Inherits System.Windows.Forms.UserControl

#Region "Contextmenu"

#End Region

    ''' <summary>
    ''' Builds the menu from scratch each time it runs; item order here is the display order, and
    ''' the numeric ids are independent of it.
    ''' </summary>
    Private Sub CreateContextMenu()
        With (_ContextMenu_FilterFields)
            ' Clearing first means a second call rebuilds the list instead of appending a
            ' duplicate set of entries.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        ' Every entry gets the same handler, Menu_Clicked, so the id passed with each item is the
        ' only thing that tells the entries apart.
        With (Application.NetObjects.Controls)
            ' The id appears twice, as the item name string and as a number, and the label is
            ' repeated as text and tooltip; for example "Art" is created with "1" and 1, which
            ' Menu_Clicked later maps to the eFilterFields member whose value is 1.
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 1.ToString, "Art", 1, Nothing, "Art", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 2.ToString, "Gruppe", 2, Nothing, "Gruppe", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            ' Separators only group the entries visually and carry no id, so they never reach the
            ' toggle logic.
            .AddToolStripSeparator(_ContextMenu_FilterFields, "", Nothing)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 3.ToString, "Datum / -bereich", 3, Nothing, "Datum / -bereich", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 4.ToString, "Jahr / -bereich", 4, Nothing, "Jahr / -bereich", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripSeparator(_ContextMenu_FilterFields, "", Nothing)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 5.ToString, "Ortsbezeichnung", 5, Nothing, "Ortsbezeichnung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            ' Ids jump here (5, then 22, 23, 24, 26, then back to 6) because entries are placed by
            ' topic, not by number; a new field needs a fresh id that matches its eFilterFields
            ' value.
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 22.ToString, "MTB", 22, Nothing, "MTB", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 23.ToString, "Toleranz", 23, Nothing, "Toleranz", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 24.ToString, "Biotop", 24, Nothing, "Biotop", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 26.ToString, "Region", 26, Nothing, "Region", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 6.ToString, "Ortszuordnung", 6, Nothing, "Ortszuordnung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 7.ToString, "Räumliche Einheit", 7, Nothing, "Räumliche Einheit", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripSeparator(_ContextMenu_FilterFields, "", Nothing)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 8.ToString, "Beobachter", 8, Nothing, "Beobachter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 21.ToString, "Weitere Beobachter", 21, Nothing, "Weitere Beobachter", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 14.ToString, "Bestimmer", 14, Nothing, "Bestimmer", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 9.ToString, "Nachweistyp", 9, Nothing, "Nachweistyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 10.ToString, "Qualität", 10, Nothing, "Qualität", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 11.ToString, "Herkunft", 11, Nothing, "Herkunft", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 12.ToString, "Einheit", 12, Nothing, "Einheit", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 15.ToString, "Reproduktion", 15, Nothing, "Reproduktion", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 16.ToString, "Verhalten", 16, Nothing, "Verhalten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 17.ToString, "Quelle", 17, Nothing, "Quelle", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 18.ToString, "Sammlung", 18, Nothing, "Sammlung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 19.ToString, "Herausgabe", 19, Nothing, "Herausgabe", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 20.ToString, "Verwendung", 20, Nothing, "Verwendung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 13.ToString, "Erweiterung", 13, Nothing, "Erweiterung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            ' The check-related entries are listed as 37, 36, 38, which again shows that menu
            ' position does not follow the id.
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 37.ToString, "Geprüft am", 37, Nothing, "Geprüft am", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 36.ToString, "Geprüft von", 36, Nothing, "Geprüft von", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 38.ToString, "Geprüft (Info)", 38, Nothing, "Geprüft (Info)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripSeparator(_ContextMenu_FilterFields, "", Nothing)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 30.ToString, "Anzahl", 30, Nothing, "Anzahl", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 31.ToString, "Anzahl (Maximum)", 31, Nothing, "Anzahl (Maximum)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 32.ToString, "Anzahl (männlich)", 32, Nothing, "Anzahl (männlich)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 33.ToString, "Anzahl (weiblich)", 33, Nothing, "Anzahl (weiblich)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 34.ToString, "Anzahl (blühend)", 34, Nothing, "Anzahl (blühend)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 35.ToString, "Anzahl (nicht blühend)", 35, Nothing, "Anzahl (nicht blühend)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripSeparator(_ContextMenu_FilterFields, "", Nothing)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 25.ToString, "Quartiertyp", 25, Nothing, "Quartiertyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 28.ToString, "Geschlecht", 28, Nothing, "Geschlecht", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 27.ToString, "Fundtyp", 27, Nothing, "Fundtyp", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripSeparator(_ContextMenu_FilterFields, "", Nothing)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 29.ToString, "Bemerkung", 29, Nothing, "Bemerkung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu_FilterFields, 39.ToString, "Filtermarkierung", 39, Nothing, "Filtermarkierung", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        End With
    End Sub

    ''' <summary>
    ''' Handles menu clicks and can also be called directly with sTag to toggle a field without a
    ''' menu item; a non-blank sTag takes precedence over the sender.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
        Dim oTag As Object = Nothing
        ' Open combo drop-downs are closed before any field is shown or hidden.
        CloseCombos()
        Dim oMenuItem As ToolStripMenuItem
        ' With a blank sTag the id must come from the sender; if the sender is not a
        ' ToolStripMenuItem, oTag stays Nothing and fails the number check below.
        If (sTag.Trim = "") Then
            oMenuItem = TryCast(sender, ToolStripMenuItem)
            If (oMenuItem IsNot Nothing) Then
                oTag = oMenuItem.Tag
            End If
            ' A missing or non-numeric Tag ends the handler without changing any field.
            If (Not clsGlobalFunctions.IsNumber(oTag)) Then
                Exit Sub
            End If
        Else
            ' A supplied tag that is not numeric is rejected the same way, so a string such as
            ' "abc" changes nothing.
            If (Not clsGlobalFunctions.IsNumber(sTag)) Then
                Exit Sub
            Else
                oTag = sTag
            End If
        End If

        ' Lets the form handle pending window messages before the layout changes.
        System.Windows.Forms.Application.DoEvents()

        ' Compares the id against every eFilterFields value; an id with no matching member, such
        ' as 99, leaves all fields unchanged.
        For Each oItem As eFilterFields In System.Enum.GetValues(GetType(eFilterFields))
            If (CInt(oTag) = oItem) Then
                ' Flips visibility, so choosing the same entry twice shows the field and then
                ' hides it again.
                Me.IsVisible(oItem) = Not (IsVisible(oItem))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lets the user choose a region and stores it in txtAdministrativeEinheit, or clears that
    ''' field when nothing is chosen.
    ''' </summary>
    Public Sub SearchRegion()
        Dim sRegion As String = ""

        Dim lpRegion As clsRegion = Nothing
        With (SearchRegionen)
            ' Only an OK result reads the selection; cancelling leaves sRegion empty, which clears
            ' any region set before.
            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                sRegion = .Selected_GUID_Region
            End If
        End With

        ' An empty or whitespace-only GUID resets both the displayed text and the stored Tag, so
        ' they never disagree.
        If (sRegion.Trim = "") Then
            Me.txtAdministrativeEinheit.Value = ""
            DirectCast(Me.txtAdministrativeEinheit, Control).Tag = Nothing
        Else
            ' The region is loaded by its GUID through the application object to get its display
            ' name.
            lpRegion = New clsRegion(Me.Application, sRegion)
            Me.txtAdministrativeEinheit.Value = lpRegion.Region
            ' The display name goes into Value and the GUID into the control's Tag, so the text
            ' shown and the key kept are separate values.
            DirectCast(Me.txtAdministrativeEinheit, Control).Tag = lpRegion.GUID_Region
        End If
    End Sub

End Class
