' Edits a single observation held in _Beobachtung and drives its editing dialog. The species in
' txtArt (or in txtArtExtended, for special species entries) decides which items of the behaviour,
' evidence type, reproduction and unit lists may be offered and shown. StoreData checks those
' chosen items and copies the controls into the observation. It then runs the form-level and
' object-level store checks and stores the observation. StoreData is reached from the OK button,
' the Ctrl key shortcuts and the lock button. The lock button must store successfully before
' SetNewLockStatus opens the lock dialog or removes the lock, and the general context menu shows
' its lock entries according to the user's rights and the _IsLocked state.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmEditGruppenbeobachtung
    Inherits KryptonForm

#Region "Properties"
#End Region

#Region "constants"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds one DataFilter per reference list that excludes the IDs reported as not allowed,
    ''' joined with AND; for example, excluded IDs 3 and 7 give "ID_Verhalten &lt;&gt; 3 AND
    ''' ID_Verhalten &lt;&gt; 7", and no excluded IDs give an empty filter string.
    ''' </summary>
    Private Sub SetCheckRefItemsValid()
        Dim ValidList As List(Of Integer)
        Dim MySQL As New StringBuilder
        Dim ID_Art As Integer = 0
        Dim ID_Gruppe As Integer = 0

        ' A numeric species is replaced by the numeric value of txtArtExtended when it is a
        ' negative record, a not-mapped entry or a dummy species; each check runs on the ID left
        ' by the previous one.
        If IsNumber(txtArt.Value.Trim) Then ID_Art = CInt(txtArt.Value)
        If ID_Art > 0 Then
            If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) And IsNumber(txtArtExtended.Value.Trim) Then ID_Art = CInt(txtArtExtended.Value)
            If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) And IsNumber(txtArtExtended.Value.Trim) Then ID_Art = CInt(txtArtExtended.Value)
            If _App.NetObjects.Functions.IsDummyArt(ID_Art) And IsNumber(txtArtExtended.Value.Trim) Then ID_Art = CInt(txtArtExtended.Value.Trim)
        Else
            ' With no species entered, the lists are restricted by the group in New_ID_Gruppe, and
            ' ID_Art stays 0.
            ID_Gruppe = New_ID_Gruppe
        End If

        MySQL.Clear()
        ' Despite its name, ValidList holds the IDs returned by GetInvalidItems, and each of them
        ' becomes an exclusion term in the filter.
        ValidList = _App.NetObjects.InvalidRefListItems.GetInvalidItems(clsTables.eTables.RefList_Verhalten, _Beobachtung.ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland)
        For Each VerhaltenID As Integer In ValidList
            If MySQL.Length > 0 Then MySQL.Append(" AND ")
            MySQL.Append("ID_Verhalten <> " & VerhaltenID)
        Next
        txtVerhalten.DataFilter = MySQL.ToString

        MySQL.Clear()
        ValidList = _App.NetObjects.InvalidRefListItems.GetInvalidItems(clsTables.eTables.RefList_Nachweistyp, _Beobachtung.ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland)
        For Each NachweistypID As Integer In ValidList
            If MySQL.Length > 0 Then MySQL.Append(" AND ")
            MySQL.Append("ID_Nachweistyp <> " & NachweistypID)
        Next
        txtNachweistyp.DataFilter = MySQL.ToString

        MySQL.Clear()
        ValidList = _App.NetObjects.InvalidRefListItems.GetInvalidItems(clsTables.eTables.RefList_Reproduktion, _Beobachtung.ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland)
        For Each ReproduktionID As Integer In ValidList
            If MySQL.Length > 0 Then MySQL.Append(" AND ")
            MySQL.Append("ID_Reproduktion <> " & ReproduktionID)
        Next
        txtReproduktion.DataFilter = MySQL.ToString

        MySQL.Clear()
        ValidList = _App.NetObjects.InvalidRefListItems.GetInvalidItems(clsTables.eTables.RefList_Einheit, _Beobachtung.ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland)
        For Each ID_Einheit As Integer In ValidList
            If MySQL.Length > 0 Then MySQL.Append(" AND ")
            MySQL.Append("ID_Einheit <> " & ID_Einheit)
        Next
        txtEinheit.DataFilter = MySQL.ToString
    End Sub   'SetCheckRefItemsValid

    ''' <summary>
    ''' Shows the descriptions that apply to the item selected in oFilterTextBox, resolving species
    ''' and group the same way as SetCheckRefItemsValid; the descriptions are joined with ", " into
    ''' the box's InfoText.
    ''' </summary>
    Private Sub SetDescriptionRefListItems(ByVal oFilterTextBox As FilterTextBox, ByVal RefListTable As clsTables.eTables)
        Dim DescriptionList As List(Of String)
        Dim MySQL As New StringBuilder
        Dim ID_Art As Integer = 0
        Dim ID_Gruppe As Integer = 0

        ' A non-numeric or empty value clears the info text and skips the lookup, since CInt of
        ' the value is needed further down.
        If Not IsNumber(oFilterTextBox.Value) Then
            oFilterTextBox.InfoText = ""
            Exit Sub
        End If

        If IsNumber(txtArt.Value.Trim) Then ID_Art = CInt(txtArt.Value)
        If ID_Art > 0 Then
            If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) And IsNumber(txtArtExtended.Value.Trim) Then ID_Art = CInt(txtArtExtended.Value)
            If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) And IsNumber(txtArtExtended.Value.Trim) Then ID_Art = CInt(txtArtExtended.Value)
            If _App.NetObjects.Functions.IsDummyArt(ID_Art) And IsNumber(txtArtExtended.Value.Trim) Then ID_Art = CInt(txtArtExtended.Value.Trim)
        Else
            ID_Gruppe = New_ID_Gruppe
        End If

        DescriptionList = _App.NetObjects.DescriptionRefListItems.GetDescriptionItems(RefListTable, _Beobachtung.ID_Kategorie, ID_Gruppe, ID_Art, CInt(oFilterTextBox.Value), _App.System.Bundesland)
        For Each Description As String In DescriptionList
            If MySQL.Length > 0 Then MySQL.Append(", ")
            MySQL.Append(Description)
        Next

        oFilterTextBox.InfoText = MySQL.ToString
        ' The status bar text is only replaced while this box has focus, so updating another box
        ' does not overwrite it.
        If oFilterTextBox.HasFocus Then lblStatus.Text = MySQL.ToString
    End Sub   'SetDescriptionRefListItems

    ''' <summary>
    ''' Returns True when every chosen reference item is allowed for the species in txtArt;
    ''' otherwise it collects one description per rejected item and returns them through
    ''' ErrorMessage.
    ''' </summary>
    Private Function CheckRefItemsValid(ByRef ErrorMessage As String) As Boolean
        Dim Description As String = ""
        Dim ErrorMessages As New List(Of String)
        Dim ID_Art As Integer = 0

        If IsNumber(txtArt.Value) Then ID_Art = CInt(txtArt.Value)
        ' Without a species there is nothing to check against, so any selection passes.
        If ID_Art = 0 Then Return True

        ' Unlike the filter methods above, group and category come from the species data of the
        ' txtArt ID, not from New_ID_Gruppe or _Beobachtung.ID_Kategorie, and txtArtExtended is
        ' not consulted.
        Dim ID_Gruppe As Integer = _App.NetObjects.ArtData.ArtData(ID_Art).ID_Gruppe
        Dim ID_Kategorie As Integer = _App.NetObjects.ArtData.ArtData(ID_Art).ID_Kategorie
        ' Empty or non-numeric list fields are skipped, so only filled fields can fail.
        If IsNumber(txtVerhalten.Value) Then
            If Not _App.NetObjects.InvalidRefListItems.IsItemValid(clsTables.eTables.RefList_Verhalten, CInt(txtVerhalten.Value), ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland, Description) Then ErrorMessages.Add(Description)
        End If
        If IsNumber(txtNachweistyp.Value) Then
            If Not _App.NetObjects.InvalidRefListItems.IsItemValid(clsTables.eTables.RefList_Nachweistyp, CInt(txtNachweistyp.Value), ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland, Description) Then ErrorMessages.Add(Description)
        End If
        If IsNumber(txtReproduktion.Value) Then
            If Not _App.NetObjects.InvalidRefListItems.IsItemValid(clsTables.eTables.RefList_Reproduktion, CInt(txtReproduktion.Value), ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland, Description) Then ErrorMessages.Add(Description)
        End If
        If IsNumber(txtEinheit.Value) Then
            If Not _App.NetObjects.InvalidRefListItems.IsItemValid(clsTables.eTables.RefList_Einheit, CInt(txtEinheit.Value), ID_Kategorie, ID_Gruppe, ID_Art, _App.System.Bundesland, Description) Then ErrorMessages.Add(Description)
        End If

        If ErrorMessages.Count = 0 Then
            Return True
        Else
            ' ErrorMessage is only written on failure; the rejected items are joined one per line
            ' with vbCrLf.
            ErrorMessage = NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(ErrorMessages, "", "", True, "", vbCrLf)
            Return False
        End If
    End Function  'CheckRefItemsValid

    ''' <summary>
    ''' Validates the controls, writes them into the observation and stores it, returning False with
    ''' a message in ErrorMessage on the first failing step. Returning True does not always mean
    ''' something was written: deleted observations, observations that may not be edited and
    ''' unchanged observations return True without storing.
    ''' </summary>
    Private Function StoreData(Optional ByVal DoReloadData As Boolean = False, Optional ByRef ErrorMessage As String = "") As Boolean
        Dim ErrorList As New List(Of String)
        Dim IsNewData As Boolean = False

        If _Beobachtung Is Nothing Then
            ErrorMessage = "Das Beobachtungsobjekt konnte nicht initialisiert werden"
            Return False
        End If

        If _Beobachtung.IsDeleted Then Return True
        If Not CanEditBeobachtung Then Return True

        ' Rejected reference items stop the store before any control value is written into the
        ' observation; the message comes straight from CheckRefItemsValid.
        If Not CheckRefItemsValid(ErrorMessage) Then Return False

        If Not WriteDataToBeobachtung() Then
            ErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden"
            Return False
        End If
        ' None of the four change flags set means there is nothing to store, and callers treat
        ' this as success.
        If Not _Beobachtung.HasChanges And Not _Beobachtung.HasChangesDetails And Not _Beobachtung.HasChangesZusatz And Not _Beobachtung.HasChangesAutoData Then Return True

        ' Whether the record is new is recorded here, before Store runs, from its empty GUID.
        If _Beobachtung.GUID_Daten.Trim = "" Then IsNewData = True

        ' The form-level check runs first, then the observation's own check; each reports its own
        ' error list.
        If Not CanStore(ErrorList, False, False, False) Then
            ErrorMessage = NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(ErrorList, "", "", True, "", vbCrLf)
            Return False
        End If

        If Not _Beobachtung.CanStore Then
            ErrorMessage = NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(_Beobachtung.LastCanStoreErrors, "", "", True, "", vbCrLf)
            Return False
        End If

        ' Only new records pass through WritePreserveDataToRegistry, and it happens before the
        ' store.
        If IsNewData Then Application.NetObjects.Functions.WritePreserveDataToRegistry(_Beobachtung)

        With _Beobachtung
            If .Store(True) Then
                ' After a successful store, the region and source values are handed to the
                ' location and source combo datasets through CheckReferenz.
                _App.NetObjects.ComboBoxDatasets.CheckReferenz(_Beobachtung.Region, clsComboBoxDatasets.eComboDatasetTyp.Locations)
                _App.NetObjects.ComboBoxDatasets.CheckReferenz(_Beobachtung.Quelle, clsComboBoxDatasets.eComboDatasetTyp.Sources)

                ' Reloading is optional; both callers in this file pass False and so only get
                ' RefreshEnabled.
                If DoReloadData Then
                    LoadData(False)
                Else
                    RefreshEnabled()
                End If

                Return True
            Else
                ' A failed Store reports the observation's LastCanStoreErrors, which may be empty;
                ' callers then fall back to a generic message.
                ErrorMessage = NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(.LastCanStoreErrors, "", "", True, "", vbCrLf)
                Return False
            End If
        End With
    End Function  'StoreData

    Private Sub cmdAllgemeinMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAllgemeinMenu.Click
        Dim p As New Drawing.Point(HeaderAllgemein.Left + HeaderAllgemein.Width - 5, HeaderAllgemein.Top + 24)       'last values fits to size of Icon, button and menu border
        p = HeaderAllgemein.PointToScreen(p)
        ' Opening below-left lines up the menu's right edge with the computed point near the
        ' header's right edge.
        _ContextMenu_Allgemein.Show(p, ToolStripDropDownDirection.BelowLeft)
    End Sub   'cmdAllgemeinMenu_Click

    Private Sub _ContextMenu_Allgemein_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles _ContextMenu_Allgemein.Opening
        Dim MenuItem As ToolStripMenuItem
        ' Sets the check marks of the fields submenu from the view settings each time the menu
        ' opens; without that submenu, the check marks are skipped.
        Dim MenuItemPopup As ToolStripMenuItem = DirectCast(_ContextMenu_Allgemein.Items(cMenu_Allgemein_Fields.ToString), ToolStripMenuItem)

        If MenuItemPopup IsNot Nothing Then
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Allgemein_Fields_Bestimmer.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsBestimmer
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Allgemein_Fields_Sammlung.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsSammlung

            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Allochthonie.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsAllochthonie
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_AnzahlBNB.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsAnzahlBluehend
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_AnzahlMW.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Details.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsAnzahlDetails
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Einheit.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsEinheit
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Nachweissicherheit.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsNachweissicherheit
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Qualitaet.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsQualitaet
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Nachweistyp.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsNachweistyp
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Verhalten.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsVerhalten
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Reproduktion.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsReproduktion
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Anzahl.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsAnzahl
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Alter.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsAlter
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Substrat.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsSubstrat
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Substratzustand.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsSubstratzustand
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Deckung.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsDeckung
            MenuItem = DirectCast(MenuItemPopup.DropDownItems(cMenu_Art_Fields_Traegerbaum.ToString), ToolStripMenuItem)
            MenuItem.Checked = Optionen.ViewControlSettingsGroup.IsTraegerbaum
        End If

        ' Copy and its separator are shown only when the application type ranks above Database in
        ' the enum order.
        _ContextMenu_Allgemein.Items(cMenu_Allgemein_Copy.ToString).Visible = _App.Version.AppType > clsVersions.eAppType.Database
        _ContextMenu_Allgemein.Items(cMenu_Allgemein_CopySeperator.ToString).Visible = _App.Version.AppType > clsVersions.eAppType.Database

        ' Lock entries only make sense for a stored record with a GUID; with lock rights, exactly
        ' one of Enable and Disable is shown, according to _IsLocked.
        If GUID_Daten.Trim <> "" Then
            Dim ShowContectMenu As Boolean = _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.LockWrite, "", "", "")
            _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Splitter.ToString).Visible = ShowContectMenu
            _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Enable.ToString).Visible = ShowContectMenu And Not _IsLocked
            _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Disable.ToString).Visible = ShowContectMenu And _IsLocked
        Else
            _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Disable.ToString).Visible = False
            _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Enable.ToString).Visible = False
            _ContextMenu_Allgemein.Items(cMenu_Allgemein_Lock_Splitter.ToString).Visible = False
        End If
    End Sub  '_ContextMenu_Allgemein_Opening

    Private Sub cmdArtSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdArtSearch.Click
        ' The search button takes the same path as the species search menu entry.
        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Art_SearchArt))
    End Sub

    Private Sub txtBemerkung_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBemerkung.GotFocus
        SetBackColor(txtBemerkung)
    End Sub

    Private Sub txtBemerkung_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBemerkung.LostFocus
        SetBackColor(txtBemerkung)
    End Sub

    ''' <summary>
    ''' Each text change keeps the current text in the box's Tag.
    ''' </summary>
    Private Sub KryptonTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtBemerkung.TextChanged
        Dim SenderTextBox As KryptonTextBox

        If TypeOf sender Is KryptonTextBox Then
            SenderTextBox = DirectCast(sender, KryptonTextBox)
            If SenderTextBox.Tag IsNot Nothing Then
            End If
            SenderTextBox.Tag = SenderTextBox.Text
        End If
    End Sub

    ''' <summary>
    ''' Pending edits are stored without reloading before the lock state changes; if storing fails,
    ''' a warning is shown and the lock state stays as it was.
    ''' </summary>
    Private Sub cmdLock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLock.Click
        If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.LockWrite, "", "", "") Then
            Const cDoReloadData As Boolean = False
            Dim ErrorMessage As String = ""
            If Not StoreData(cDoReloadData, ErrorMessage) Then
                If ErrorMessage = "" Then ErrorMessage = "Die Beobachtung konnte nicht gespeichert werden."
                MessageBox.Show(ErrorMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The requested state is always the opposite of the current IsLocked.
            SetNewLockStatus(Not IsLocked)
            RefreshEnabled()
        End If
    End Sub

    ''' <summary>
    ''' Locks the stored observation through the lock dialog, or removes its lock after a Yes
    ''' confirmation, then refreshes the form. Unsaved records and users without lock rights are
    ''' ignored, and every exit after the wait cursor is set resets it.
    ''' </summary>
    Private Sub SetNewLockStatus(ByVal NewStatus As Boolean)
        Dim NewForm As frmEditLockStatus = Nothing
        If Beobachtung.GUID_Daten.Trim = "" Then Exit Sub
        If Not _App.UserRights.AllowLockItems Then Exit Sub
        If Not _App.User.HasRights(clsEnums.eUserRights.LockWrite, "", "", "") Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        If NewStatus Then
            NewForm = New frmEditLockStatus
            With NewForm
                .Application = _App
                .ID_Entity = clsEnums.eLockEntity.Beobachtung
                .GUIDs_Clear()
                .GUID_Add(Beobachtung.GUID_Daten)

                ' Anything but OK in the lock dialog leaves the lock state unchanged and skips the
                ' refresh.
                If .ShowDialog <> Windows.Forms.DialogResult.OK Then
                    .Dispose()
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End With
            NewForm.Dispose()
        Else 'Unlock
            Dim msg As String = "Möchten Sie den Änderungsschutz für diesen Datensatz wirklich ausschalten?"
            If System.Windows.Forms.MessageBox.Show(msg, _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' Unlocking deletes the lock entry stored under the observation's GUID.
            _App.NetObjects.LockItems.Item_Delete(Beobachtung.GUID_Daten)
        End If

        ' Refreshing afterwards brings the form's lock state up to date with the change just made.
        RefreshData(False)

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub  'SetNewLockStatus

    Private Sub frmEditGruppenbeobachtung_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Open combo drop-downs are closed, and pending messages are handled via DoEvents while
        ' the form closes.
        CloseCombos()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub frmEditGruppenbeobachtung_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            ' Enter and Return are the same key value; with Ctrl held, this and Ctrl+S or Ctrl+O
            ' run the same save-and-close path as the OK button.
            Case System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.S, System.Windows.Forms.Keys.O
                If e.Control = True Then
                    FormFooter_OKButtonClick()
                End If
        End Select
    End Sub

    Private Sub frmEditGruppenbeobachtung_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Dim NeedInputArt As Boolean = False
        Dim ArtValue As String

        If _Beobachtung Is Nothing Then Exit Sub
        ' Data is loaded only on first show, and only when an observation object exists.
        LoadData(False)

        ' When the identifier field is shown, it always gets focus first.
        If Optionen.ViewControlSettingsGroup.IsBestimmer Then
            txtBestimmer.Focus()
            Exit Sub
        End If

        ArtValue = txtArt.Value.Trim
        If IsNumber(ArtValue) Then
            ' Negative records and not-mapped entries need the real species typed into the
            ' extended field, so focus goes there; dummy species are not included here.
            If _App.NetObjects.Functions.IsNegativNachweis(CInt(ArtValue)) Then NeedInputArt = True
            If _App.NetObjects.Functions.IsNichtKartiert(CInt(ArtValue)) Then NeedInputArt = True
        End If

        If NeedInputArt Then
            txtArtExtended.Focus()
        Else
            txtArt.Focus()
        End If
    End Sub  'frmEditGruppenbeobachtung_Shown

    ''' <summary>
    ''' Cancel also stores the form layout under cRegistryName before closing without saving data.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        CloseCombos()
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Dim ErrorMessage As String = ""

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' Form layout is saved before storing, so it is kept even if storing fails and the form
        ' stays open.
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        CloseCombos()
        If Not StoreData(False, ErrorMessage) Then
            If ErrorMessage = "" Then ErrorMessage = "Die Beobachtung konnte nicht gespeichert werden."

            ' The wait cursor is reset before the message box, so the user can act on the warning
            ' while the form stays open.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            MessageBox.Show(ErrorMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Replaces the typed extended species with the ID that CheckSelectedArt returns when the two
    ''' differ; non-numeric input is left untouched.
    ''' </summary>
    Private Sub txtArtExtended_ValueChanged(ByVal Sender As Object) Handles txtArtExtended.ValueChanged
        Dim ID_Art As Integer
        Dim CheckID_Art As Integer

        If IsNumber(txtArtExtended.Value) Then
            ID_Art = CInt(txtArtExtended.Value)
            CheckID_Art = _App.NetObjects.Functions.CheckSelectedArt(_App, ID_Art)

            If CheckID_Art <> ID_Art Then
                txtArtExtended.Value = CStr(CheckID_Art)
                Exit Sub
            End If
        End If
    End Sub   'txtArtExtended_ValueChanged

    ''' <summary>
    ''' Requests for quick count entry from the Anzahl control are passed on to
    ''' ShowSchnelleingabeAnzahl.
    ''' </summary>
    Private Sub Anzahl_ShowInputAnzahl() Handles Anzahl.ShowInputAnzahl
        ShowSchnelleingabeAnzahl()
    End Sub
#End Region

End Class  'frmEditGruppenbeobachtung
