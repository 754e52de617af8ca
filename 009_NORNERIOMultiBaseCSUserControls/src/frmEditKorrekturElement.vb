' A dialog for adding or editing correction entries tied to a data record or a location, either
' one at a time or as one new entry for each GUID in a list. The caller first sets Application,
' which fills the status dropdown, and then sets one target: GUID_KorrekturElement for an existing
' entry, GUID_Daten or GUID_Ort for a single new one, or GUIDs_Daten or GUIDs_Ort for bulk
' creation. When the form is shown, RefreshData loads the entry and fills the fields, and
' RefreshButtons uses CanEdit to set the read-only state and the footer buttons. OK runs Store,
' which validates with CanStore and writes either one entry per permitted GUID or the single
' loaded entry.
Imports System.Windows.Forms

Public Class frmEditKorrekturElement
    ''' <summary>
    ''' Application context used by almost every member. It is only set through the Application
    ''' property, which also runs InitForm.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Entry built in RefreshData. It stays Nothing until the form is shown, and CanEdit returns
    ''' False while it is Nothing and no list is set.
    ''' </summary>
    Private _KorrekturElement As BaseClasses.clsKorrekturElement

    ''' <summary>
    ''' Bulk targets. When this list is non-empty, Store creates one new entry per GUID and ignores
    ''' the location list.
    ''' </summary>
    Private _GUIDs_Daten As New List(Of String)
    Private _GUIDs_Ort As New List(Of String)
    Private _GUID_Daten As String = ""
    Private _GUID_Ort As String = ""
    Private _GUID_KorrekturElement As String = ""

    ''' <summary>
    ''' Rules are checked in order. In bulk mode, a user group above Gast_1 or the
    ''' EditKorrekturItems flag allows editing, because the rights for each record are checked again
    ''' in Store. Otherwise, a closed entry owned by another user is read-only. Then a locked data
    ''' record or location blocks editing. Next the user's edit rights on that record are checked,
    ''' with EditKorrekturItems as the fallback. An entry linked to neither a record nor a location
    ''' is editable.
    ''' </summary>
    Private ReadOnly Property CanEdit As Boolean
        Get
            ' Holds the GUID_Herkunft value of the linked data record, which HasRights takes as
            ' its last argument.
            Dim Sec As String = ""

            If _GUIDs_Daten.Count + _GUIDs_Ort.Count > 0 Then
                If (_App.User.UserGroup > BaseClasses.clsEnums.eUserGroup.Gast_1) Then
                    Return True
                Else
                    Return _App.User.EditKorrekturItems
                End If
            Else
                If _KorrekturElement Is Nothing Then
                    Return False

                Else
                    ' Ownership only matters once the entry has an owner and its status is
                    ' Abgeschlossen. An open entry of another owner can still pass the later
                    ' checks.
                    If _KorrekturElement.ID_Owner > 0 Then
                        If _KorrekturElement.ID_Status = BaseClasses.clsEnums.eKorrekturElementStatus.Abgeschlossen Then
                            If _App.UserRights.ID_Owner <> _KorrekturElement.ID_Owner Then Return False
                        End If
                    End If

                    If Not Standard.Components.clsGlobalFunctions.GUID_Empty(_KorrekturElement.GUID_Daten) Then
                        If _App.NetObjects.LockItems.Item_Locked(_KorrekturElement.GUID_Daten) Then
                            Return False
                        Else
                            ' Reads GUID_Herkunft from tblDaten for this record. NZ turns a
                            ' missing or null result into "".
                            Sec = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Herkunft", "tblDaten", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(_KorrekturElement.GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
                            If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEdit, _App.User.GetGUID_User(_KorrekturElement.GUID_Daten, BaseClasses.clsUser.eTableType.Daten), "", Sec) Then
                                Return True
                            Else
                                Return _App.User.EditKorrekturItems
                            End If
                        End If
                    Else
                        If Not Standard.Components.clsGlobalFunctions.GUID_Empty(_KorrekturElement.GUID_Ort) Then
                            If _App.NetObjects.LockItems.Item_Locked(_KorrekturElement.GUID_Ort) Then
                                Return False
                            Else
                                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEditOrt, _App.User.GetGUID_User(_KorrekturElement.GUID_Ort, BaseClasses.clsUser.eTableType.Orte), "", "") Then
                                    Return True
                                Else
                                    Return _App.User.EditKorrekturItems
                                End If
                            End If
                        Else
                            ' An entry without a data record or location has no record rights to
                            ' check.
                            Return True
                        End If
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The setter keeps the caller's list object itself, not a copy. It clears the single GUIDs and
    ''' the entry GUID but leaves GUIDs_Ort as it is.
    ''' </summary>
    Public Property GUIDs_Daten As List(Of String)
        Get
            Return _GUIDs_Daten
        End Get

        Set(ByVal value As List(Of String))
            _GUIDs_Daten = value

            _GUID_Daten = ""
            _GUID_Ort = ""
            _GUID_KorrekturElement = ""
        End Set
    End Property
    ''' <summary>
    ''' When the list has items, the getter returns its first GUID, so RefreshData links the preview
    ''' entry to that record. Otherwise it returns the single GUID. The setter clears both lists,
    ''' which switches the form back to single-record mode.
    ''' </summary>
    Public Property GUID_Daten As String
        Get
            If _GUIDs_Daten Is Nothing Then
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
            Else
                If _GUIDs_Daten.Count = 0 Then
                    Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
                Else
                    Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUIDs_Daten.Item(0))
                End If
            End If
        End Get
        Set(ByVal value As String)
            _GUIDs_Daten.Clear()
            _GUID_Daten = value

            _GUIDs_Ort.Clear()
            _GUID_Ort = ""

            _GUID_KorrekturElement = ""
        End Set
    End Property

    ''' <summary>
    ''' Like GUIDs_Daten, this keeps the caller's list and clears the single GUIDs and the entry
    ''' GUID, but it leaves GUIDs_Daten untouched.
    ''' </summary>
    Public Property GUIDs_Ort As List(Of String)
        Get
            Return _GUIDs_Ort
        End Get

        Set(ByVal value As List(Of String))
            _GUIDs_Ort = value

            _GUID_Ort = ""
            _GUID_Daten = ""

            _GUID_KorrekturElement = ""
        End Set
    End Property
    ''' <summary>
    ''' Unlike GUID_Daten, the getter returns "" while the location list has items, so the preview
    ''' entry in RefreshData gets no location.
    ''' </summary>
    Public Property GUID_Ort As String
        Get
            If _GUIDs_Ort Is Nothing Then
                Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
            Else
                If _GUIDs_Ort.Count = 0 Then
                    Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            _GUID_Ort = value

            _GUIDs_Ort.Clear()
            _GUIDs_Daten.Clear()
            _GUID_Daten = ""

            _GUID_KorrekturElement = ""
        End Set
    End Property

    ''' <summary>
    ''' Setting an entry GUID switches the form to editing that entry and clears every other target.
    ''' </summary>
    Public Property GUID_KorrekturElement As String
        Get
            Return _GUID_KorrekturElement
        End Get
        Set(ByVal Value As String)
            _GUID_KorrekturElement = Value

            _GUID_Daten = ""
            _GUID_Ort = ""

            _GUIDs_Daten.Clear()
            _GUIDs_Ort.Clear()
        End Set
    End Property

    ''' <summary>
    ''' Must be set before the form is shown. InitForm needs it, and so do RefreshData and CanEdit.
    ''' </summary>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value

            InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Sets up txtStatus as a drop-down list over the correction-status table, showing only its
    ''' display column, with "0" preselected.
    ''' </summary>
    Private Sub InitForm()
        Dim sVisibleColumns As New List(Of String)

        If _App Is Nothing Then Exit Sub

        txtBemerkung.Scrollbars = ScrollBars.Vertical
        txtKorrekturInfo.Scrollbars = ScrollBars.Vertical

        sVisibleColumns.Clear()
        sVisibleColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus))

        With txtStatus
            .Type = Standard.Controls.FilterTextBox.eType.DropDownList
            .OwnerForm = Me.ParentForm

            DirectCast(txtStatus, Standard.Controls.FilterTextBox).AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus, False, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus), sVisibleColumns)

            .IsShowAllIfOnlyOneLeft = True

            .Value = "0"

            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' The data is loaded on Shown, not at construction, so target properties set before Show take
    ''' effect.
    ''' </summary>
    Private Sub frmEditFile_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        RefreshData()

        txtKorrekturInfo.Focus()
    End Sub

    Private Sub RefreshData()
        ' When GUID_KorrekturElement is empty, the entry is treated as new in the branch below.
        _KorrekturElement = New BaseClasses.clsKorrekturElement(_App, GUID_KorrekturElement)

        ClearData()

        ' A new entry belongs to the current user and takes the target GUIDs. In bulk mode that
        ' means the first data GUID and no location.
        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_KorrekturElement) Then
            With _KorrekturElement
                .ID_Owner = _App.UserRights.ID_Owner
                .GUID_Daten = GUID_Daten
                .GUID_Ort = GUID_Ort
            End With

            Header.Values.Heading = "Korrektureintrag hinzufügen"

            txtGUIDKorrekturElement.Value = "Neuer Eintrag"
        Else
            Header.Values.Heading = "Korrektureintrag bearbeiten"

            txtGUIDKorrekturElement.Value = _KorrekturElement.GUID_KorrekturElement
        End If

        With _KorrekturElement
            txtBemerkung.Value = .Bemerkung
            txtKorrekturInfo.Value = .KorrekturInfo
            txtStatus.Value = .ID_Status

            If _KorrekturElement.ID_Owner > 0 Then
                ' Looks up the owner's display name by ID in the in-memory Bearbeiter data.
                txtEigentuemer.Value = _App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Bearbeiter, _KorrekturElement.ID_Owner.ToString, BaseClasses.clsEnums.eSprache.Original)
            Else
                txtEigentuemer.Value = "- kein Eigentümer -"
            End If
        End With

        RefreshButtons()
    End Sub

    ''' <summary>
    ''' With edit rights the footer shows OK and "Abbrechen". Without them it hides OK and shows
    ''' only "Schließen". The GUID and owner fields are always read-only.
    ''' </summary>
    Private Sub RefreshButtons()
        Dim bCanEdit As Boolean

        bCanEdit = CanEdit

        If bCanEdit = True Then
            FormFooter.OKButtonVisible = True
            FormFooter.CancelButtonText = "Abbrechen"
        Else
            FormFooter.OKButtonVisible = False
            FormFooter.CancelButtonText = "Schließen"
        End If

        txtGUIDKorrekturElement.IsReadOnly = True
        txtEigentuemer.IsReadOnly = True

        txtStatus.IsReadOnly = Not bCanEdit
        txtBemerkung.IsReadOnly = Not bCanEdit
        txtKorrekturInfo.IsReadOnly = Not bCanEdit

        ' Even with edit rights, only the owner may change the correction text of an owned entry.
        ' For example, with owner 5 and current user 7, only Bemerkung and the status stay
        ' editable. A new entry is owned by the current user, so it stays editable.
        If Not txtKorrekturInfo.IsReadOnly Then
            If _KorrekturElement IsNot Nothing Then
                If _KorrekturElement.ID_Owner > 0 Then
                    If _App.UserRights.ID_Owner <> _KorrekturElement.ID_Owner Then txtKorrekturInfo.IsReadOnly = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets every field before the entry's values are written, so nothing from an earlier load
    ''' remains.
    ''' </summary>
    Private Sub ClearData()
        txtBemerkung.Value = ""
        txtEigentuemer.Value = ""
        txtGUIDKorrekturElement.Value = ""
        txtKorrekturInfo.Value = ""
        txtStatus.Value = "0"
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' If storing fails or validation rejects the input, the dialog stays open so the user can
        ' correct it.
        If Store() = False Then Exit Sub

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the same lock and rights checks as the data-record branch of CanEdit for one GUID from
    ''' the bulk list. An empty GUID returns False here, while CanEdit treats an unlinked entry as
    ''' editable.
    ''' </summary>
    Private Function CanStore_Beobachtung(ByVal GUID_Daten As String)
        Dim Sec As String = ""

        If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
            If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then
                Return False
            Else
                Sec = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Herkunft", "tblDaten", "GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEdit, _App.User.GetGUID_User(GUID_Daten, BaseClasses.clsUser.eTableType.Daten), "", Sec) Then
                    Return True
                Else
                    Return _App.User.EditKorrekturItems
                End If
            End If
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The location counterpart of CanStore_Beobachtung. It uses eEditOrt rights and has no
    ''' GUID_Herkunft lookup.
    ''' </summary>
    Private Function CanStore_Ort(ByVal GUID_Ort As String)
        If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
            If _App.NetObjects.LockItems.Item_Locked(GUID_Ort) Then
                Return False
            Else
                If _App.User.HasRights(BaseClasses.clsEnums.eUserRights.eEditOrt, _App.User.GetGUID_User(GUID_Ort, BaseClasses.clsUser.eTableType.Orte), "", "") Then
                    Return True
                Else
                    Return _App.User.EditKorrekturItems
                End If
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The correction text must be non-blank after trimming. Setting the status to Abgeschlossen is
    ''' refused when the loaded entry has an owner other than the current user.
    ''' </summary>
    Private Function CanStore() As Boolean

        If txtKorrekturInfo.Value.Trim = "" Then
            _App.ShowMsgBox_Error("Bitte geben Sie einen Wert für das Feld [Korrektureintrag] an.")
            Return False
        End If

        ' The status defaults to "0". It is checked only when it holds a number, as in Store.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtStatus.Value.Trim) Then
        Select Case CInt(txtStatus.Value.Trim)
            Case BaseClasses.clsEnums.eKorrekturElementStatus.Abgeschlossen
                ' For example, with owner 5, current user 7 and the chosen status Abgeschlossen,
                ' the user gets an error and nothing is stored. With no owner (0), the check is
                ' skipped.
                If _KorrekturElement.ID_Owner > 0 Then
                    If _App.UserRights.ID_Owner <> _KorrekturElement.ID_Owner Then
                        _App.ShowMsgBox_Error("Sie können diesen Korrektureintrag nicht auf den Status «Abgeschlossen» setzen, da Sie nicht der Eigentümer des Korrektureintrages sind.")
                        Return False
                    End If
                End If
        End Select
        End If

        Return True
    End Function

    ''' <summary>
    ''' There are three modes, checked in order: the data GUID list, the location GUID list, and the
    ''' single loaded entry. The list modes always create new entries, owned by the current user,
    ''' with the form's trimmed values.
    ''' </summary>
    Private Function Store() As Boolean
        Dim aKorr As BaseClasses.clsKorrekturElement

        If CanStore() = False Then Return False

        ' The progress bar runs from 0 to the list length. GUIDs that fail CanStore_Beobachtung
        ' are skipped with no message and do not advance the bar.
        If _GUIDs_Daten.Count > 0 Then
            With FormFooter
                .ProgressMinimum = 0
                .ProgressMaximum = _GUIDs_Daten.Count
                .ProgressValue = 0
                .ProgressStep = 1
                .ProgressVisible = True
            End With

            For Each GUID_Daten As String In _GUIDs_Daten
                If Not CanStore_Beobachtung(GUID_Daten) Then
                Else
                    ' An empty GUID gives a fresh entry for each record. The preview
                    ' _KorrekturElement itself is never stored in this mode.
                    aKorr = New BaseClasses.clsKorrekturElement(Application, "")

                    With aKorr
                        .ID_Owner = _App.UserRights.ID_Owner
                        .GUID_Daten = GUID_Daten
                        .GUID_Ort = ""

                        .Bemerkung = txtBemerkung.Value.Trim
                        .KorrekturInfo = txtKorrekturInfo.Value.Trim

                        ' A non-numeric status leaves the new entry's own default status in place.
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtStatus.Value.Trim) Then
                            .ID_Status = CInt(txtStatus.Value.Trim)
                        End If

                        ' After the message it returns True, so the dialog still closes with OK.
                        ' The GUIDs left in the list are not processed.
                        If Not .Store Then
                            MessageBox.Show("Die Daten konnten nicht vollständig gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            FormFooter.ProgressVisible = False

                            Return True
                        End If
                    End With

                    FormFooter.ProgressPerformStep()
                    ' Lets the footer repaint the progress bar while the loop keeps the UI thread
                    ' busy.
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next

            FormFooter.ProgressVisible = False

            Return True
        Else
            If _GUIDs_Ort.Count > 0 Then
                For Each GUID_Ort As String In _GUIDs_Ort
                    ' Skips locations that are locked or for which the user lacks rights, the same
                    ' way the data loop does.
                    If Not CanStore_Ort(GUID_Ort) Then
                    Else

                        aKorr = New BaseClasses.clsKorrekturElement(Application, "")

                        With aKorr
                            .ID_Owner = _App.UserRights.ID_Owner
                            .GUID_Daten = ""
                            .GUID_Ort = GUID_Ort

                            .Bemerkung = txtBemerkung.Value.Trim
                            .KorrekturInfo = txtKorrekturInfo.Value.Trim

                            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtStatus.Value.Trim) Then
                                .ID_Status = CInt(txtStatus.Value.Trim)
                            End If

                            If Not .Store Then
                                MessageBox.Show("Die Daten konnten nicht vollständig gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                FormFooter.ProgressVisible = False

                                Return True
                            End If
                        End With

                        FormFooter.ProgressPerformStep()
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Next

                FormFooter.ProgressVisible = False

                Return True
            Else
                ' Single mode writes the edited values back into the loaded entry, keeping its
                ' owner and links. A failure returns False so the dialog stays open.
                With _KorrekturElement
                    .Bemerkung = txtBemerkung.Value.Trim
                    .KorrekturInfo = txtKorrekturInfo.Value.Trim

                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtStatus.Value.Trim) Then
                        .ID_Status = CInt(txtStatus.Value.Trim)
                    End If

                    If Not .Store Then
                        MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        Return False
                    End If
                End With

                Return True
            End If
        End If
    End Function
End Class
