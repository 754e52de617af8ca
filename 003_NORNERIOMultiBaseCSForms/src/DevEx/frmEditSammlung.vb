' Edit dialog for a single Sammlung record, loaded by ID and written back through clsSammlung. The
' caller sets Application first, which builds the header button and the sync-flag combo, and
' optionally ID_Sammlung. On Shown, RefreshData loads the record and RefreshButtons derives every
' read-only state and the "official" header button from the edit rights. OK and Apply go through
' Store. The header button saves its owner status directly, then schedules a deferred
' RefreshButtons. The _SetzeOffiziell flag is shared by the methods that change the button, so
' that their own state changes are not handled as user clicks.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonsPanelControl

Namespace DevEx
Public Class frmEditSammlung

    Private Const cRegistryName As String = "Forms.frmEditSammlung"
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditSammlung"

    ''' <summary>
    ''' Stays Nothing until the caller assigns Application; Load, Closing and InitForm skip their
    ''' work while it is Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' 0 means a new record. After a successful Store it takes the generated ID.
    ''' </summary>
    Private _ID_Sammlung As Integer = 0
    Private _Sammlung As clsSammlung
    Private _cmdOffiziell As GroupBoxButton = Nothing

    ''' <summary>
    ''' Raised while code changes the header button's Style, Visible or Checked, so that
    ''' Kopfschaltflaeche_Click ignores the checked or unchecked events those changes raise.
    ''' </summary>
    Private _SetzeOffiziell As Boolean = False
    ''' <summary>
    ''' Records that something was saved through Apply or the header button, so that closing by
    ''' Cancel or the window frame still returns DialogResult.OK.
    ''' </summary>
    Private _Gespeichert As Boolean = False

#Region "Eigenschaften"

    Private ReadOnly Property IstGast As Boolean
        Get
            Return _App IsNot Nothing AndAlso _App.User.UserGroup = clsEnums.eUserGroup.Gast
        End Get
    End Property

    ''' <summary>
    ''' Assigning runs InitForm at once, so this must happen before the form is shown. Load and
    ''' Shown both depend on _App.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            InitForm()
        End Set
    End Property

    Public Property ID_Sammlung As Integer
        Get
            Return _ID_Sammlung
        End Get
        Set(ByVal value As Integer)
            _ID_Sammlung = value
        End Set
    End Property

    ''' <summary>
    ''' Binds txtSynchronisation to the SammlungFlags lookup table, with one display column, and
    ''' preselects value "0".
    ''' </summary>
    Private Sub InitForm()

        Dim DisplayFields As New List(Of String)

        If _App Is Nothing Then Exit Sub

        Kopfschaltflaeche_Init()

        DisplayFields.Clear()
        DisplayFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.SammlungFlags))
        With txtSynchronisation
            .Type = FilterTextBox.eType.ComboBox
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.SammlungFlags), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.SammlungFlags), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.SammlungFlags), DisplayFields)
            .Value = "0"
            .Refresh()
        End With
    End Sub

#End Region

#Region "Kopfknöpfe"

    Private Sub Kopfschaltflaeche_Init()

        ' Guard so that assigning Application more than once does not add a second header button
        ' or attach the handlers twice.
        If _cmdOffiziell IsNot Nothing Then Exit Sub

        _cmdOffiziell = New GroupBoxButton
        With _cmdOffiziell
            .Caption = "Offizielles Element"
            .ToolTip = "Offizielles Element"
            .UseCaption = False
            .UseImage = True
            ' Starts hidden; RefreshButtons decides visibility once the record is known.
            .Visible = False
            .Style = ButtonStyle.CheckButton
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Zertifikat16)
        End With
        Root.CustomHeaderButtons.Add(_cmdOffiziell)

        ' Both checked and unchecked go to the same handler, which toggles the stored owner rather
        ' than reading the new Checked value.
        AddHandler Root.CustomButtonChecked, AddressOf Kopfschaltflaeche_Click
        AddHandler Root.CustomButtonUnchecked, AddressOf Kopfschaltflaeche_Click
        AddHandler Root.CustomButtonClick, AddressOf Kopfschaltflaeche_NurAnzeige

    End Sub

#End Region

#Region "Anzeige"

    Private Sub frmEditSammlung_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        SichtbarBreiteSetzen()
        RefreshData()
        txtSammlung.FocusEditor()
    End Sub

    Private Sub frmEditSammlung_Load(sender As Object, e As EventArgs) Handles Me.Load
        If _App Is Nothing Then Exit Sub
        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, Me.Width, Me.Height)
    End Sub

    Private Sub frmEditSammlung_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        If _Gespeichert Then Me.DialogResult = DialogResult.OK
        If _App Is Nothing Then Exit Sub
        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' Fixes the layout item to the checkbox's best width plus the item's non-checkbox margin.
    ''' Example: item 200, checkbox 150, best size 90 gives 50 + 90 = 140 as both min and max width.
    ''' </summary>
    Private Sub SichtbarBreiteSetzen()
        Dim BreiteSetzen As Integer

        BreiteSetzen = (itemIsVisible.Width - chkIsVisible.Width) + chkIsVisible.CalcBestSize.Width
        itemIsVisible.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemIsVisible.MinSize = New Size(BreiteSetzen, 0)
        itemIsVisible.MaxSize = New Size(BreiteSetzen, 0)
    End Sub

    ''' <summary>
    ''' Re-run after a DPI change, because CalcBestSize changes with scaling.
    ''' </summary>
    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
        MyBase.OnDpiChangedAfterParent(e)
        SichtbarBreiteSetzen()
    End Sub

    ''' <summary>
    ''' Always builds a fresh clsSammlung from _ID_Sammlung, then clears the fields before filling
    ''' them, so that no values from an earlier load remain.
    ''' </summary>
    Private Sub RefreshData()

        _Sammlung = New clsSammlung(_App, _ID_Sammlung)

        ClearData()

        If _ID_Sammlung = 0 Then
            BearbeitungTitelSetzen(Root, "Sammlung", "Neue Sammlung", True)
            chkIsVisible.Checked = True
            txtGUIDSammlung.Value = "Neuer Eintrag"
            txtSynchronisation.Value = "0"

        Else
            BearbeitungTitelSetzen(Root, "Sammlung", "Neue Sammlung", False, _Sammlung.Sammlung)
            txtGUIDSammlung.Value = _Sammlung.GUID_Sammlung
            With _Sammlung
                txtBemerkung.Value = .Bemerkung
                txtSammlung.Value = .Sammlung
                chkIsVisible.Checked = .Flag_Visible
                ' The flag is shown as the combo value "1" or "0"; Store reads it back by
                ' comparing with "1".
                txtSynchronisation.Value = CStr(IIf(.Flag_Service, "1", "0"))
            End With
        End If

        RefreshButtons()

    End Sub

    ''' <summary>
    ''' Derives all edit states from the record's CanEdit, further narrowed for guests, and from the
    ''' owner fields that mark an official element.
    ''' </summary>
    Private Sub RefreshButtons()

        Dim CanEdit As Boolean
        Dim OffiziellReason As String = ""
        Dim NoEditReason As String = ""
        Dim RightsReason As String = ""

        If _Sammlung Is Nothing Then Exit Sub

        ' The button can toggle only when OffiziellAenderbar allows it; otherwise it becomes a
        ' push button that Kopfschaltflaeche_NurAnzeige uses to explain why.
        KopfknopfUmschaltbar(_cmdOffiziell, OffiziellAenderbar(OffiziellReason))
        OffiziellSetzen(False, False)

        txtGUIDSammlung.IsReadOnly = True

        CanEdit = _Sammlung.CanEdit(NoEditReason)
        If CanEdit AndAlso IstGast Then
            CanEdit = False
            NoEditReason = "Sie besitzen keine Berechtigung, Sammlungen zu bearbeiten."
        End If

        ' ID_Owner > 0 means the record is already official: the button is shown pressed. The
        ' "click to switch off" hint appears only to a user holding the Offiziell right whose own
        ' owner matches the record's.
        If _Sammlung.ID_Owner > 0 Then

            OffiziellSetzen(True, True)
            If _App.User.HasRights(clsEnums.eUserRights.Offiziell, , RightsReason) Then
                If _App.UserRights.ID_Owner = _Sammlung.ID_Owner Then
                    OffiziellHinweis("Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRightsOwner, CStr(_Sammlung.ID_Owner), clsEnums.eSprache.D) & "), hier klicken, um den Status auszuschalten")
                Else
                    OffiziellHinweis("Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRightsOwner, CStr(_Sammlung.ID_Owner), clsEnums.eSprache.D) & ")")
                End If
            Else
                OffiziellHinweis("Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRightsOwner, CStr(_Sammlung.ID_Owner), clsEnums.eSprache.D) & ")")
            End If
        Else
            ' Not official: the button stays hidden unless the user has an owner ID and the
            ' Offiziell right. It is then shown unpressed with the "switch on" hint.
            OffiziellSetzen(False, False)
            If _App.UserRights.ID_Owner > 0 And _App.User.HasRights(clsEnums.eUserRights.Offiziell, , RightsReason) Then
                OffiziellHinweis("Kein Offizielles Element, hier klicken, um den Status einzuschalten")
                OffiziellSetzen(True, False)
            End If
        End If

        ' Read-only if either the flag-service field itself is not editable or the record as a
        ' whole is not.
        txtSynchronisation.IsReadOnly = Not _Sammlung.CanEditFlagService Or Not CanEdit
        txtBemerkung.IsReadOnly = Not CanEdit
        txtSammlung.IsReadOnly = Not CanEdit
        chkIsVisible.Enabled = CanEdit

        FormFooter.OKButtonEnabled = CanEdit
        FormFooter.ApplyButtonEnabled = CanEdit
        KeinRechtAnzeigen(CanEdit, NoEditReason, "Sie besitzen keine Berechtigung, diese Sammlung zu bearbeiten.")
    End Sub

    Private Sub KopfknopfUmschaltbar(ByVal Knopf As GroupBoxButton, ByVal Umschaltbar As Boolean)

        If Knopf Is Nothing Then Exit Sub

        _SetzeOffiziell = True
        Knopf.Style = If(Umschaltbar, ButtonStyle.CheckButton, ButtonStyle.PushButton)
        _SetzeOffiziell = False

    End Sub

    ''' <summary>
    ''' Returns whether the official status may be toggled, and fills Grund with the first failing
    ''' reason. The checks run in order: unsaved, guest, CanEdit, then rights and ownership.
    ''' Example: user owner 5 and record owner 7 is refused; record owner 0 or 5 is allowed if the
    ''' user has the Offiziell right.
    ''' </summary>
    Private Function OffiziellAenderbar(ByRef Grund As String) As Boolean

        Grund = ""

        If _Sammlung Is Nothing Then Return False

        If _Sammlung.ID_Sammlung = 0 Then
            Grund = "Die Sammlung muss zuerst gespeichert werden."
            Return False
        End If

        If IstGast Then
            Grund = "Sie besitzen keine Berechtigung für diese Aktion."
            Return False
        End If

        ' CanEdit writes its own reason into Grund.
        If Not _Sammlung.CanEdit(Grund) Then
            Return False
        End If

        If Not (_App.UserRights.ID_Owner <> 0 AndAlso _App.User.HasRights(clsEnums.eUserRights.Offiziell)) OrElse (_Sammlung.ID_Owner > 0 AndAlso Not _Sammlung.ID_Owner = _App.UserRights.ID_Owner) Then
            Grund = "Sie besitzen keine Berechtigung, den Status als offizielles Element zu ändern."
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Handles plain clicks on the header button. Only in push-button mode, where no checked event
    ''' fires, does it show why the status cannot change.
    ''' </summary>
    Private Sub Kopfschaltflaeche_NurAnzeige(ByVal sender As Object, ByVal e As BaseButtonEventArgs)

        Dim Reason As String = ""

        If e Is Nothing Then Exit Sub
        If e.Button Is Nothing Then Exit Sub

        If e.Button Is _cmdOffiziell AndAlso _cmdOffiziell.Style = ButtonStyle.PushButton Then        ' Für Button ohne CheckedChanged
            OffiziellAenderbar(Reason)
        Else                                                                                        ' Dann nicht prüfen, da auch ClickAlways ausgelöst wird... 
            Exit Sub
        End If

        ' An empty reason means nothing blocked the change, so no message is shown.
        If Reason = "" Then Exit Sub

        clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden", Reason, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    Private Sub OffiziellSetzen(ByVal Sichtbar As Boolean, ByVal Gedrueckt As Boolean)

        If _cmdOffiziell Is Nothing Then Exit Sub

        _SetzeOffiziell = True
        _cmdOffiziell.Visible = Sichtbar
        _cmdOffiziell.Checked = Gedrueckt
        _SetzeOffiziell = False

    End Sub

    Private Sub OffiziellHinweis(ByVal Hinweis As String)

        If _cmdOffiziell Is Nothing Then Exit Sub

        _cmdOffiziell.Caption = Hinweis
        _cmdOffiziell.ToolTip = Hinweis

    End Sub

#End Region

    ''' <summary>
    ''' Resets the fields to their new-record defaults before RefreshData fills them.
    ''' </summary>
    Private Sub ClearData()
        txtBemerkung.Value = ""
        txtSammlung.Value = ""
        txtGUIDSammlung.Value = ""
        txtSynchronisation.Value = "0"
    End Sub

#Region "Schaltflächen"

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If Not Store() Then Exit Sub
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unlike OK, Apply keeps the dialog open: on success it updates title and GUID from the stored
    ''' object, and it refreshes the rights in both cases.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        If Store() Then
            _Gespeichert = True
            BearbeitungTitelSetzen(Root, "Sammlung", "Neue Sammlung", False, _Sammlung.Sammlung)
            txtGUIDSammlung.Value = _Sammlung.GUID_Sammlung
        End If
        RefreshButtons()
    End Sub

#End Region

#Region "Speichern"

    ''' <summary>
    ''' Validates the rights, copies the trimmed field values into _Sammlung and stores it. Every
    ''' failure path shows a warning and returns False, so callers only need the result.
    ''' </summary>
    Private Function Store() As Boolean
        Dim ErrorReason As String = ""

        If IstGast Then clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Return False

        If Not _Sammlung.CanEdit(ErrorReason) Then clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten können nicht gespeichert werden:" & vbCrLf & vbCrLf & ErrorReason, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning) : Return False

        With _Sammlung
            .Bemerkung = txtBemerkung.Value.Trim
            .Sammlung = txtSammlung.Value.Trim
            .Flag_Visible = chkIsVisible.Checked
            ' The null-conditional and If() turn a Nothing value into "", so only an explicit "1"
            ' sets the flag.
            .Flag_Service = If(txtSynchronisation.Value?.ToString(), "").Trim = "1"

            ' Checked after copying, so an all-whitespace name is rejected too; the focus returns
            ' to the name field.
            If .Sammlung.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden:" & vbCrLf & vbCrLf & "Es wurde kein Sammlungsname angegeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtSammlung.FocusEditor()
                Return False
            End If

            If .Store() Then
                _ID_Sammlung = .ID_Sammlung
                Store = True
            Else
                ' When the object reports specific store errors, they are listed in the message.
                ' Otherwise a generic text is shown.
                Dim grund As List(Of String) = .LastCanStoreErrors

                If grund.Count > 0 Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", clsGlobalFunctions.StringListToString(grund, "Die Daten konnten nicht gespeichert werden:"), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return False
            End If
        End With

    End Function

    ''' <summary>
    ''' Toggles the official status and saves it immediately, independent of OK and Apply. An
    ''' unofficial record gets the user's owner ID, and an official one gets 0, which clears it.
    ''' </summary>
    Private Sub Kopfschaltflaeche_Click(ByVal sender As Object, ByVal e As BaseButtonEventArgs)

        Dim NoEditReason As String = ""

        ' Skips events caused by OffiziellSetzen or KopfknopfUmschaltbar rather than by the user.
        If _SetzeOffiziell Then Exit Sub

        If e Is Nothing Then Exit Sub
        If Not e.Button Is _cmdOffiziell Then Exit Sub

        If _Sammlung Is Nothing Then Exit Sub
        If Not _Sammlung.CanEdit(NoEditReason) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung nicht möglich", NoEditReason, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Even on refusal, RefreshButtons is rescheduled so that the button's Checked state,
            ' already toggled by the click, is set back to the stored status.
            KopfknoepfeNachKlickSetzen()
            Exit Sub
        End If

        If OffiziellAenderbar(NoEditReason) Then                ' Abfrage vor dem CheckedChanged, ob ausgeführt und ggf. nicht geändert werden kann
            If _Sammlung.OffiziellSpeichern(If(_Sammlung.ID_Owner = 0, _App.UserRights.ID_Owner, 0)) Then
                _Gespeichert = True
            Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Status nicht gespeichert", "Der Status konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            If NoEditReason <> "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden", NoEditReason, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

        KopfknoepfeNachKlickSetzen()
    End Sub

    ''' <summary>
    ''' Deferred through BeginInvoke so that RefreshButtons runs after the current button event has
    ''' finished, and its Checked changes are not overridden by the click. BeginInvoke needs a live
    ''' window handle, hence the guard.
    ''' </summary>
    Private Sub KopfknoepfeNachKlickSetzen()
        If IsDisposed OrElse Not IsHandleCreated Then Exit Sub
        BeginInvoke(New MethodInvoker(AddressOf RefreshButtons))
    End Sub

#End Region

End Class
End Namespace
