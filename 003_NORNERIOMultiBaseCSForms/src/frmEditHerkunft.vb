' Provides a dialog for creating or editing one Herkunft record, with optional survey-area, method
' and completeness details. Setting Application runs InitForm, which fits the layout to the app
' type and edition and fills the combo sources. Each Shown event runs RefreshData, which loads a
' clsHerkunft for ID_Herkunft into the controls. RefreshButtons then sets read-only state and the
' lock and official buttons from CanEdit and the user's rights. Store copies the controls back and
' saves, and the OK, Apply, lock and official handlers all call it. Any successful save sets
' _DialogResult, and Closing hands that value to the caller, so Application must be set and
' ID_Herkunft assigned before the form is shown.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.ComponentModel

Public Class frmEditHerkunft

#Region "Declarations"
      ''' <summary>
      ''' Passed to the place search dialog as its ParentRegistryName each time SearchOrte is read.
      ''' </summary>
      Private Const cRegistryName As String = "Forms.frmEditHerkunft"


      Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
      Private Const cErrorModul As String = "frmEditHerkunft"

      ''' <summary>
      ''' Backing field for Application; InitForm, FillCombos and every data method read it.
      ''' </summary>
      Private _App As clsApplication

      ''' <summary>
      ''' Cached reference to the place search dialog; it is filled on first use from the
      ''' application-wide object registry, not created per form.
      ''' </summary>
      Private _frmSearchOrte As UserControls.frmSearchOrte = Nothing


      ''' <summary>
      ''' Rebuilt on every Shown by RefreshData; the edit, lock and official handlers work on this
      ''' instance.
      ''' </summary>
      Private _Herkunft As clsHerkunft
      ''' <summary>
      ''' Result reported to the caller on Closing; it starts as Cancel and becomes OK after any
      ''' successful Store, lock dialog OK or unlock.
      ''' </summary>
      Private _DialogResult As DialogResult = Windows.Forms.DialogResult.Cancel
      ''' <summary>
      ''' 0 means a new record; after a successful Store it holds the saved record's ID, which the
      ''' caller can read after the dialog closes.
      ''' </summary>
      Public Property ID_Herkunft As Integer = 0
#End Region

#Region "Properties"

      ''' <summary>
      ''' Gets the place search dialog from Application.Objects, registering a new one under
      ''' eObjects.SearchOrt if none exists yet, so all users of that key share one instance. The
      ''' filter and display settings below are reapplied on every read, not only when the instance
      ''' is created, so the dialog always opens in single-select mode with these options.
      ''' </summary>
      Private ReadOnly Property SearchOrte(
      ) As UserControls.frmSearchOrte
            Get
                  If _frmSearchOrte Is Nothing Then
                        If Not Application.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) Then
                              Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, New UserControls.frmSearchOrte(Application, "", ""))
                        End If
                        _frmSearchOrte = CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt), UserControls.frmSearchOrte)
                  End If
                  With _frmSearchOrte
                        .Include_Gliederung = False
                        .Include_Regionen = False
                        .Include_Ortstypen = False
                        .Include_ID_Ortstypen_Set(0)
                        .Filter_ID_Ortstypen_Set(0)
                        .Filter_Ortstyp_Enabled = True
                        .MultiSelect = False

                        .IsShowVerknuepfungsmodus = False
                        .ParentRegistryName = cRegistryName
                  End With
                  Return _frmSearchOrte
            End Get
      End Property

      ''' <summary>
      ''' Assigning the application is what initializes the form, because the setter runs InitForm;
      ''' assigning Nothing leaves the controls unchanged because InitForm returns early.
      ''' </summary>
      Public Property Application(
      ) As clsApplication
            Get
                  Return _App
            End Get
            Set(value As clsApplication)
                  _App = value
                  InitForm()
            End Set
      End Property
#End Region

#Region "Form-Funktionen"

      ''' <summary>
      ''' Sets up the controls that depend on the application: scrollbars, the layout for the app
      ''' type, label style for the edition, button icons, and then the combo data.
      ''' </summary>
      Private Sub InitForm(
      )

            If _App Is Nothing Then
                  Exit Sub
            End If

            txtBemerkung.Scrollbars = ScrollBars.Vertical
            txtBemerkung.Scrollbars = ScrollBars.Vertical
            txtKontakt.Scrollbars = ScrollBars.Vertical
            txtArten.Scrollbars = ScrollBars.Vertical
            txtErfassungszeitraum.Scrollbars = ScrollBars.Vertical

            ' Without the map variant, the second splitter panel is hidden and the form shrinks to
            ' 420x330; otherwise both panels show at 840x490.
            If _App.Version.AppType = clsEnums.eAppType.OhneKarte Then
                  SplitterMain.Panel2Collapsed = True
                  Me.Size = New Size(420, 330)
            Else
                  SplitterMain.Panel2Collapsed = False
                  Me.Size = New Size(840, 490)
            End If

            ' In the V_PLUS edition the Kuerzel label is shown bold.
            If _App.Version.AppEdition = clsEnums.eAppEdition.V_PLUS Then
                  txtKuerzel.IsLabelBold = True
            Else
                  txtKuerzel.IsLabelBold = False
            End If


            cmdLockStatus.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.lock)
            cmdOffiziell.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ok)
            cmdDeleteUntersuchungsgebiet.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geloescht)
            ToolTip.SetToolTip(cmdDeleteUntersuchungsgebiet, "Untersuchungsgebiet entfernen")


            ' Called only after the null check above, because FillCombos dereferences _App
            ' directly.
            FillCombos()
      End Sub

      ''' <summary>
      ''' Fills the method combo with the distinct methods already stored in tblHerkunft and sets up
      ''' the Synchronisation drop-down list on the Herkunft combobox dataset.
      ''' </summary>
      Private Sub FillCombos(
      )
            Dim strSQL As String
            Dim dss As DataSet
            Dim lstStrings As New List(Of String)

            ' The method combo is filled only when the app type is not OhneKarte.
            If _App.Version.AppType <> clsEnums.eAppType.OhneKarte Then

            ' With Access, empty strings are excluded as well as NULLs; other database systems
            ' exclude only NULLs.
            Select Case _App.Database.DBMS
                  Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                        strSQL = "SELECT DISTINCT Erfassungsmethodik FROM tblHerkunft WHERE NOT Erfassungsmethodik IS NULL AND NOT Erfassungsmethodik LIKE ''"
                  Case Else
                        strSQL = "SELECT DISTINCT Erfassungsmethodik FROM tblHerkunft WHERE NOT Erfassungsmethodik IS NULL"
            End Select
            dss = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                             strSQL, , False)
            cboErfassungsmethodik.SetDataSource(dss.Tables(0), "Erfassungsmethodik", "Erfassungsmethodik")
            End If



            ' The list holds one column name, the display member of the Herkunft dataset, and is
            ' passed to AddDataTable with the table.
            lstStrings.Clear()
            lstStrings.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))


            With txtSynchronisation
                  .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
                  .OwnerForm = ParentForm
                  .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), lstStrings)
                  .IsShowAllIfOnlyOneLeft = True
                  ' Starts at "0"; RefreshData and Store treat this value as "0" or "1" for
                  ' Flag_Service.
                  .Value = "0"
                  .Refresh()
            End With


      End Sub

      ''' <summary>
      ''' Runs on every Shown, so a reused form instance reloads its record; _DialogResult is reset
      ''' after loading so that only saves made during this showing count.
      ''' </summary>
      Private Sub frmEditBeobachter_Shown(
            sender As Object,
            e As EventArgs
      ) Handles Me.Shown
            RefreshData()
            txtHerkunft.Focus()
            _DialogResult = Windows.Forms.DialogResult.Cancel
      End Sub

      Private Sub RefreshData(
      )

            ' The record is loaded fresh from ID_Herkunft; with ID 0 the object represents a new,
            ' unsaved record.
            _Herkunft = New clsHerkunft(_App, ID_Herkunft)

            ClearData()
            ' The fixed lists are rebuilt on each refresh. An empty stored value is shown as the
            ' placeholder entry, and Store turns the placeholder back into "". For example,
            ' Erfassungstyp "" is displayed as "- keine Auswahl -" and saved again as "".
            With cboErfassungstyp
                  .Clear()
                  .AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                  .AddItem("Wiederholbare Erfassung", "Wiederholbare Erfassung", "", Nothing)
                  .AddItem("Gezielte Erfassung", "Gezielte Erfassung", "", Nothing)
                  .AddItem("Zufallsbeobachtungen", "Zufallsbeobachtungen", "", Nothing)
                  .AddItem("Gemischte Datensammlung", "Gemischte Datensammlung", "", Nothing)
                  If _Herkunft.Erfassungstyp.Trim = "" Then
                        .Value = "- keine Auswahl -"
                  Else
                        .Value = _Herkunft.Erfassungstyp.Trim
                  End If
            End With
            With cboArtenspektrum
                  .Clear()
                  .AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                  .AddItem("vollständig", "vollständig", "", Nothing)
                  .AddItem("überwiegend vollständig", "überwiegend vollständig", "", Nothing)
                  .AddItem("unvollständig", "unvollständig", "", Nothing)
                  If _Herkunft.Vollstaendigkeit.Trim = "" Then
                        .Value = "- keine Auswahl -"
                  Else
                        .Value = _Herkunft.Vollstaendigkeit.Trim
                  End If
            End With

            ' For a new record, visibility defaults to checked and the GUID field shows "Neuer
            ' Eintrag" instead of a GUID.
            If _Herkunft.ID_Herkunft = 0 Then
                  Header.Values.Heading = "Herkunft hinzufügen"
                  chkIsVisible.Checked = True
                  txtGUIDHerkunft.Value = "Neuer Eintrag"
                  txtSynchronisation.Value = "0"

            Else
                  With _Herkunft
                        Header.Values.Heading = "Herkunft bearbeiten"

                        txtGUIDHerkunft.Value = .GUID_Herkunft

                        txtBemerkung.Value = .Bemerkung
                        txtHerkunft.Value = .Herkunft
                        txtKuerzel.Value = .Kuerzel
                        chkIsVisible.Checked = .Flag_Visible

                        chkOnlineAuskunft.Checked = .Flag_OnlineAuskunft

                        ' Flag_Service True is shown as "1" and False as "0"; Store converts the
                        ' value back with CBool.
                        txtSynchronisation.Value = IIf(.Flag_Service, "1", "0")

                        ' Extended fields are loaded only for app types ordered after OhneKarte in
                        ' the enum, the same test ClearData and Store use.
                        If _App.Version.AppType > clsEnums.eAppType.OhneKarte Then
                              ' An Anzahl of 0 leaves the field empty, as ClearData set it.
                              If .Anzahl > 0 Then
                                    txtAnzahl.Value = .Anzahl
                              End If
                              txtArten.Value = .Artengruppe
                              txtErfassungszeitraum.Value = .Erfassungszeitraum
                              txtKontakt.Value = .Kontakt
                              cboArtenspektrum.Value = .Vollstaendigkeit
                              cboErfassungsmethodik.Value = .Erfassungsmethodik
                              cboErfassungstyp.Value = .Erfassungstyp

                              ' The Tag holds the place GUID that Store writes back; the visible
                              ' text is that place's Ortsbezeichnung from tblGeometrie, or "" when
                              ' the lookup finds nothing.
                              txtUntersuchungsgebiet.Tag = _Herkunft.GUID_Ort
                              txtUntersuchungsgebiet.Value = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(_Herkunft.GUID_Ort, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "")

                        End If
                  End With
            End If

            RefreshButtons()
      End Sub

      ''' <summary>
      ''' Applies edit permissions to the controls. CanEdit decides read-only state for all data
      ''' fields, and lock status, owner and user rights decide whether the lock and official
      ''' buttons show and what their tooltips say.
      ''' </summary>
      Private Sub RefreshButtons(
      )
            Dim blnIsEditable As Boolean
            Dim strMsg As String = ""

            If _Herkunft Is Nothing Then Exit Sub

            With _Herkunft
                  blnIsEditable = .CanEdit(strMsg)

                  ' The GUID is never editable; the survey area can only be changed through the
                  ' search button or the delete button.
                  txtGUIDHerkunft.IsReadOnly = True

                  txtUntersuchungsgebiet.IsReadOnly = True

                  ' Both buttons start hidden and are shown only by the cases below.
                  cmdLockStatus.Visible = False
                  cmdOffiziell.Visible = False

                  ' A locked record always shows the checked lock button, and the tooltip offers
                  ' unlocking only when locking is allowed and the user has the lock-status right.
                  If _Herkunft.IsLocked Then
                        cmdLockStatus.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
                        cmdLockStatus.Visible = True
                        If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") Then
                              cmdLockStatus.ToolTipTitle = "Änderungsschutz aktiv, hier klicken um den Änderungsschutz auszuschalten"
                        Else
                              cmdLockStatus.ToolTipTitle = "Änderungsschutz aktiv"
                        End If
                  Else
                        ' An unlocked record shows the lock button only to users who may lock
                        ' items.
                        cmdLockStatus.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
                        If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") Then
                              cmdLockStatus.ToolTipTitle = "Änderungsschutz nicht aktiv, hier klicken um den Änderungsschutz einzuschalten"
                              cmdLockStatus.Visible = True
                        End If
                  End If

                  ' An ID_Owner above 0 marks the record as official, and the owner's name is
                  ' looked up in memory data for the tooltip. Only a user with the right whose own
                  ' owner ID matches is offered switching it off, as cmdOffiziell_Click clears
                  ' only in that case.
                  If _Herkunft.ID_Owner > 0 Then
                        cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
                        cmdOffiziell.Visible = True
                        If _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") Then
                              If _App.UserRights.ID_Owner = _Herkunft.ID_Owner Then
                                    cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(_Herkunft.ID_Owner), clsEnums.eSprache.German) & "), hier klicken um den Status auszuschalten"
                              Else
                                    cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(_Herkunft.ID_Owner), clsEnums.eSprache.German) & ")"
                              End If
                        Else
                              cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(_Herkunft.ID_Owner), clsEnums.eSprache.German) & ")"
                        End If


                  Else
                        cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
                        ' A non-official record shows the button only to users who belong to an
                        ' owner (ID_Owner > 0) and hold the right.
                        If _App.UserRights.ID_Owner > 0 And _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") Then
                              cmdOffiziell.ToolTipTitle = "Kein Offizielles Element, hier klicken um den Status einzuschalten"
                              cmdOffiziell.Visible = True
                        End If
                  End If


                  ' Synchronisation needs both CanEditFlagService and general editability; either
                  ' failing makes it read-only.
                  txtSynchronisation.IsReadOnly = Not _Herkunft.CanEditFlagService Or Not blnIsEditable
                  txtAnzahl.IsReadOnly = Not blnIsEditable
                  txtArten.IsReadOnly = Not blnIsEditable
                  txtBemerkung.IsReadOnly = Not blnIsEditable
                  txtErfassungszeitraum.IsReadOnly = Not blnIsEditable
                  txtHerkunft.IsReadOnly = Not blnIsEditable
                  txtKontakt.IsReadOnly = Not blnIsEditable
                  txtKuerzel.IsReadOnly = Not blnIsEditable

                  chkIsVisible.Enabled = blnIsEditable
                  chkOnlineAuskunft.Enabled = blnIsEditable
                  cboArtenspektrum.IsReadOnly = Not blnIsEditable
                  cboErfassungsmethodik.IsReadOnly = Not blnIsEditable
                  cboErfassungstyp.IsReadOnly = Not blnIsEditable
                  txtUntersuchungsgebiet.IsButtonEnabled = blnIsEditable

            End With

      End Sub

      ''' <summary>
      ''' Empties every control before a record is loaded; extended fields are cleared only under
      ''' the same app-type test used for loading and saving.
      ''' </summary>
      Private Sub ClearData(
      )
            txtBemerkung.Value = ""
            txtHerkunft.Value = ""
            txtKuerzel.Value = ""
            chkIsVisible.Checked = False
            chkOnlineAuskunft.Checked = False

            txtGUIDHerkunft.Value = ""
            txtSynchronisation.Value = "0"

            If _App.Version.AppType > clsEnums.eAppType.OhneKarte Then
                  txtAnzahl.Value = ""
                  txtArten.Value = ""
                  txtErfassungszeitraum.Value = ""


                  txtKontakt.Value = ""
                  cboArtenspektrum.Value = ""
                  cboErfassungsmethodik.Value = ""
                  cboErfassungstyp.Value = ""
                  txtUntersuchungsgebiet.Value = ""

                  ' Resetting Tag to "" gives Store a string GUID after clearing, so a removed or
                  ' never-set place saves as an empty GUID_Ort.
                  txtUntersuchungsgebiet.Tag = ""

            End If
      End Sub
#End Region

#Region "FormFooter-Funktionen"
      ''' <summary>
      ''' Closing then replaces this result with _DialogResult, so a Cancel after a successful Apply
      ''' still returns OK.
      ''' </summary>
      Private Sub FormFooter_CancelButtonClick(
      ) Handles FormFooter.CancelButtonClick
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
      End Sub

      Private Sub FormFooter_OKButtonClick(
      ) Handles FormFooter.OKButtonClick
            ' The form closes only when the save succeeds; on failure it stays open after Store
            ' has shown its messages.
            If Store(True) Then

                  Me.DialogResult = Windows.Forms.DialogResult.OK

                  Me.Close()
            End If
      End Sub
      Private Sub FormFooter_ApplyButtonClick(
      ) Handles FormFooter.ApplyButtonClick
            ' The form stays open, and the buttons are re-evaluated against the record state after
            ' the save attempt.
            Store(True)
            RefreshButtons()
      End Sub

#End Region

#Region "Control-Funktionen"

      ''' <summary>
      ''' Copies the controls into _Herkunft and saves it, returning True on success. If CanEdit
      ''' refuses, nothing is copied and the reason is shown only when ShowMsg is True. On success
      ''' ID_Herkunft and _DialogResult are updated.
      ''' </summary>
      Private Function Store(
            ShowMsg As Boolean
      ) As Boolean
            Dim lstStrings As List(Of String)
            Dim strMsg As String = ""

            If Not _Herkunft.CanEdit(strMsg) Then
                  If ShowMsg Then
                        MessageBox.Show("Die Daten können nicht gespeichert werden:" & vbNewLine & vbNewLine &
                              strMsg,
                              _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                  End If
                  Store = False
                  Exit Function
            End If

            With _Herkunft
                  .Herkunft = txtHerkunft.Value.Trim
                  .Bemerkung = txtBemerkung.Value.Trim
                  .Flag_Visible = chkIsVisible.Checked
                  .Kuerzel = txtKuerzel.Value.Trim

                  ' "1" converts to True and "0" to False.
                  .Flag_Service = CBool(txtSynchronisation.Value)
                  .Flag_OnlineAuskunft = chkOnlineAuskunft.Checked


                  If _App.Version.AppType > clsEnums.eAppType.OhneKarte Then
                        .Kontakt = txtKontakt.Value.Trim
                        .GUID_Ort = txtUntersuchungsgebiet.Tag.ToString.Trim
                        .Artengruppe = txtArten.Value.Trim
                        .Erfassungsmethodik = cboErfassungsmethodik.Value.Trim
                        .Erfassungszeitraum = txtErfassungszeitraum.Value.Trim
                        ' Anzahl is written only for numeric input; an empty or non-numeric field,
                        ' such as "" or "abc", keeps the record's current Anzahl.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtAnzahl.Value.Trim) Then
                              .Anzahl = CInt(txtAnzahl.Value.Trim)
                        End If

                        If cboErfassungstyp.Value.Trim = "- keine Auswahl -" Then
                              .Erfassungstyp = ""
                        Else
                              .Erfassungstyp = cboErfassungstyp.Value.Trim
                        End If

                        If cboArtenspektrum.Value.Trim = "- keine Auswahl -" Then
                              .Vollstaendigkeit = ""
                        Else
                              .Vollstaendigkeit = cboArtenspektrum.Value.Trim
                        End If

                  End If

                  ' The entity is saved with False; any errors are reported here from
                  ' LastCanStoreErrors instead.
                  If .Store(False) Then
                        ID_Herkunft = .ID_Herkunft
                        _DialogResult = DialogResult.OK
                        Store = True
                  Else
                        lstStrings = .LastCanStoreErrors
                        ' The error list is shown only when it has entries and ShowMsg is True;
                        ' otherwise the failure is silent apart from the False result.
                        If lstStrings.Count > 0 And ShowMsg Then
                              MessageBox.Show(clsGlobalFunctions.StringListToString(lstStrings, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbCrLf),
                                    _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        Store = False
                  End If
            End With
      End Function

      ''' <summary>
      ''' Toggles the lock on the current record, choosing the direction from its IsLocked value.
      ''' Missing records, an empty GUID, unsaved records (ID 0), disabled locking or a missing lock
      ''' right only refresh the buttons. Locking first saves pending edits silently and then opens
      ''' the lock dialog for this GUID; unlocking asks for confirmation and deletes the lock item.
      ''' </summary>
      Private Sub SetNewLockStatus(
            NewStatus As Boolean
      )
            Dim frmChild As frmEditLockStatus = Nothing
            Dim blnEditLockStatus As Boolean = False
            Dim strMsg As String = ""

            If _Herkunft Is Nothing Then
                  RefreshButtons()
                  Exit Sub
            End If
            blnEditLockStatus = Not _Herkunft.IsLocked

            If clsGlobalFunctions.GUID_Empty(_Herkunft.GUID_Herkunft) Then
                  RefreshButtons()
                  Exit Sub
            End If

            If _Herkunft.ID_Herkunft = 0 Then
                  RefreshButtons()
                  Exit Sub
            End If

            If _App.UserRights.AllowLockItems = False Then
                  RefreshButtons()
                  Exit Sub
            End If

            If Not _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", "", "") Then
                  RefreshButtons()
                  Exit Sub
            End If

            ' Shows the wait cursor and processes pending messages so it appears before the dialog
            ' or lock change runs.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            If blnEditLockStatus Then
                  ' Pending edits are saved without messages before locking, so any edits that
                  ' pass the save checks are stored before the lock dialog opens.
                  Store(False)
                  frmChild = New frmEditLockStatus
                  With frmChild
                        .Application = _App
                        .ID_Entity = clsEnums.eLockEntity.Herkunft
                        .GUIDs_Clear()
                        .GUID_Add(_Herkunft.GUID_Herkunft)
                        ' Only an OK from the lock dialog marks this dialog's result as changed.
                        If .ShowDialog() = DialogResult.OK Then
                              _DialogResult = DialogResult.OK
                        End If
                  End With
            Else
                  ' Declining restores the cursor and exits without changing the lock or
                  ' refreshing the buttons.
                  If MessageBox.Show("Möchten Sie den Änderungsschutz für diese Herkunft wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        Exit Sub
                  End If

                  _App.NetObjects.LockItems.Item_Delete(_Herkunft.GUID_Herkunft)
                  _DialogResult = Windows.Forms.DialogResult.OK
            End If

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()

            RefreshButtons()

      End Sub
#End Region

#Region "Control-Events"
      ''' <summary>
      ''' Opens the shared place search. A non-empty selected GUID goes into the Tag for Store, and
      ''' the place name is looked up for display. Cancelling or an empty selection leaves the
      ''' current area unchanged.
      ''' </summary>
      Private Sub txtUntersuchungsgebiet_ButtonClick(
      ) Handles txtUntersuchungsgebiet.ButtonClick
            With SearchOrte
                  If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        If SearchOrte.Selected_GUID_Ort.Trim <> "" Then
                              txtUntersuchungsgebiet.Tag = SearchOrte.Selected_GUID_Ort
                              txtUntersuchungsgebiet.Value = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(SearchOrte.Selected_GUID_Ort, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "")

                        End If
                  End If
            End With
      End Sub

      Private Sub cmdLockStatus_Click(
            sender As Object,
            e As EventArgs
      ) Handles cmdLockStatus.Click
            ' The argument passed is the inverse of the current lock state; SetNewLockStatus
            ' decides the direction from IsLocked itself.
            SetNewLockStatus(Not _Herkunft.IsLocked)
      End Sub

      ''' <summary>
      ''' Toggles the official status through ID_Owner and saves immediately with messages. The same
      ''' guards as locking apply, plus CanEdit, whose message is shown. A record with no owner is
      ''' claimed for the user's owner, and one owned by the user's own owner is released. A record
      ''' owned by another owner is left unchanged.
      ''' </summary>
      Private Sub cmdOffiziell_Click(
            sender As Object,
            e As EventArgs
      ) Handles cmdOffiziell.Click
            Dim strMsg As String = ""

            If _Herkunft Is Nothing Then
                  RefreshButtons()
                  Exit Sub
            End If

            If clsGlobalFunctions.GUID_Empty(_Herkunft.GUID_Herkunft) Then
                  RefreshButtons()
                  Exit Sub
            End If

            If _Herkunft.ID_Herkunft = 0 Then
                  RefreshButtons()
                  Exit Sub
            End If

            If Not _Herkunft.CanEdit(strMsg) Then
                  RefreshButtons()
                  MessageBox.Show(strMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                  Exit Sub
            End If

            If _App.UserRights.ID_Owner > 0 And _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") Then
                  If _Herkunft.ID_Owner = 0 Then
                        _Herkunft.ID_Owner = _App.UserRights.ID_Owner
                        Store(True)
                  ElseIf _Herkunft.ID_Owner = _App.UserRights.ID_Owner Then
                        _Herkunft.ID_Owner = 0
                        Store(True)
                  End If
            End If

            RefreshButtons()
      End Sub

      Private Sub frmEditHerkunft_Closing(
            sender As Object,
            e As CancelEventArgs
      ) Handles Me.Closing
            ' Overrides any DialogResult set by the footer buttons, so the caller sees OK whenever
            ' something was saved while the form was open.
            Me.DialogResult = _DialogResult
      End Sub

      ''' <summary>
      ''' Clearing the Tag as well as the text makes the next Store write an empty GUID_Ort.
      ''' </summary>
      Private Sub cmdDeleteUntersuchungsgebiet_Click(
            ByVal sender As System.Object,
            ByVal e As System.EventArgs
      ) Handles cmdDeleteUntersuchungsgebiet.Click
            txtUntersuchungsgebiet.Tag = ""
            txtUntersuchungsgebiet.Value = ""
      End Sub
#End Region

End Class
