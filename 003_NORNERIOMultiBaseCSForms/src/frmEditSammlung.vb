' Dialog for adding or editing one Sammlung record. The caller sets Application, which runs
' InitForm to fill the synchronisation drop-down, and sets ID_Sammlung before showing the form. On
' Shown, RefreshData builds a clsSammlung for that ID, where 0 means new, fills the controls and
' calls RefreshButtons to set read-only states and the official-status button. OK, Apply and the
' official button all save through Store, which copies the control values back into the shared
' _Sammlung object.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls

Public Class frmEditSammlung

#Region "Const-Deklarationen"
    Private Const cRegistryName As String = "Forms.frmEditSammlung"
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditSammlung"
#End Region
#Region "Lokale Variablen"
    ''' <summary>
    ''' Default instance. Only the Application setter runs InitForm, so if the caller never assigns
    ''' it the drop-down is never filled.
    ''' </summary>
    Private _App As New clsApplication
    ''' <summary>
    ''' 0 means a new record. After a successful Store it holds the saved record's ID, so the next
    ''' RefreshData loads that record.
    ''' </summary>
    Private _ID_Sammlung As Integer = 0
    ''' <summary>
    ''' Rebuilt on every RefreshData and shared by RefreshButtons, Store and cmdOffiziell_Click.
    ''' </summary>
    Private _Sammlung As clsSammlung
#End Region
#Region "Properties"
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Each assignment runs InitForm again and hands the data table to the drop-down again.
            ' Assigning Nothing skips setup through the guard in InitForm.
            InitForm()
        End Set
    End Property
    Public Property ID_Sammlung As Integer
        Get
            Return _ID_Sammlung
        End Get
        Set(value As Integer)
            ' Only stored here. It takes effect when RefreshData runs on Shown, so changing it
            ' after the form is visible reloads nothing.
            _ID_Sammlung = value
        End Set
    End Property
#End Region
#Region "Private Funktionen"
    Private Sub InitForm()
        Dim aExcludeCol As New List(Of String)
        If _App Is Nothing Then Return

        txtBemerkung.Scrollbars = ScrollBars.Vertical

        cmdOffiziell.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Offiziell)

        ' The exclusion list passed to AddDataTable holds only the synchronisation display-member
        ' column.
        aExcludeCol.Clear()
        aExcludeCol.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))
        With txtSynchronisation
            .Type = FilterTextBox.eType.DropDownList
            .OwnerForm = ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), aExcludeCol)
            .IsShowAllIfOnlyOneLeft = True
            ' "0" is the same default that ClearData and RefreshData use. Store later writes this
            ' value string into Flag_Service.
            .Value = "0"
            .Refresh()
        End With
    End Sub
    '------------------------------------------------------------------------------
    ' Neuen Datensatz erzeugen
    '------------------------------------------------------------------------------
    Private Sub frmEditSammlung_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        RefreshData()
        txtSammlung.Focus()

    End Sub
    '------------------------------------------------------------------------------
    ' Alle Daten neu laden
    '------------------------------------------------------------------------------
    Private Sub RefreshData()

        ' A new clsSammlung is built for the current ID each time. For ID 0 it stands for a record
        ' that is not stored yet.
        _Sammlung = New clsSammlung(_App, _ID_Sammlung)

        ' Clearing first matters because the new-record branch sets only some of the controls.
        ClearData()

        If _ID_Sammlung = 0 Then
            Header.Values.Heading = "Sammlung hinzufügen"
            chkIsVisible.Checked = True
            txtGUIDSammlung.Value = "Neuer Eintrag"
            txtSynchronisation.Value = "0"
        Else
            Header.Values.Heading = "Sammlung bearbeiten"
            txtGUIDSammlung.Value = _Sammlung.GUID_Sammlung
            With _Sammlung
                txtBemerkung.Value = .Bemerkung
                txtSammlung.Value = .Sammlung
                chkIsVisible.Checked = .Flag_Visible
                ' Maps the flag to the drop-down value strings "1" and "0". Store assigns the
                ' string back to Flag_Service.
                txtSynchronisation.Value = IIf(.Flag_Service, "1", "0")
            End With
        End If

        ' Must run after loading, since the read-only states and the official button depend on the
        ' freshly built _Sammlung.
        RefreshButtons()
    End Sub
    Private Sub RefreshButtons()
        Dim Aktiv As Boolean

        If _Sammlung Is Nothing Then Return

        ' Offiziellkenzeichen
        cmdOffiziell.Visible = False
        cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked


        txtGUIDSammlung.IsReadOnly = True ' Wir darfen die Kennung nicht verändern!
        ' Only the Boolean result is used here. Store and cmdOffiziell_Click pass a variable so
        ' they can show the message.
        Aktiv = _Sammlung.CanEdit("")

        ' An owner ID above 0 marks the record as official, and the button is shown checked. The
        ' tooltip offers switching off only for a user with the right and the same owner, which is
        ' the one case where cmdOffiziell_Click clears the owner.
        If _Sammlung.ID_Owner > 0 Then
            cmdOffiziell.Visible = True
            cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked

            If _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus) Then
                If _App.UserRights.ID_Owner = _Sammlung.ID_Owner Then
                    cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, _Sammlung.ID_Owner, clsEnums.eSprache.German) & "), hier klicken um den Status auszuschalten"
                Else
                    cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, _Sammlung.ID_Owner, clsEnums.eSprache.German) & ")"
                End If
            Else
                cmdOffiziell.ToolTipTitle = "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, _Sammlung.ID_Owner, clsEnums.eSprache.German) & ")"
            End If
        Else
            cmdOffiziell.Visible = False
            cmdOffiziell.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
            ' For a record that is not official, the button appears only to users who have an
            ' owner and the right. VB's And evaluates both sides.
            If _App.UserRights.ID_Owner > 0 And _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus) Then
                cmdOffiziell.ToolTipTitle = "Kein Offizielles Element, hier klicken um den Status einzuschalten"
                cmdOffiziell.Visible = True
            End If
        End If


        ' Not binds tighter than Or, so the field is locked when the record forbids changing
        ' Flag_Service or when the record is not editable at all.
        txtSynchronisation.IsReadOnly = Not _Sammlung.CanEditFlagService Or Not Aktiv

        txtBemerkung.IsReadOnly = Not Aktiv
        txtSammlung.IsReadOnly = Not Aktiv
        chkIsVisible.Enabled = Aktiv

    End Sub
    '------------------------------------------------------------------------------
    ' Daten löschen
    '------------------------------------------------------------------------------
    Private Sub ClearData()

        txtBemerkung.Value = ""
        txtSammlung.Value = ""
        txtGUIDSammlung.Value = ""
        txtSynchronisation.Value = "0"

    End Sub
    '------------------------------------------------------------------------------
    ' Eingabe abbrechen
    '------------------------------------------------------------------------------
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()

    End Sub
    '------------------------------------------------------------------------------
    ' Daten speichern und Form schließen
    '------------------------------------------------------------------------------
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' A failed save keeps the dialog open with the entered values. Store has already shown any
        ' message.
        If Store() = False Then Return
        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub
    '------------------------------------------------------------------------------
    ' Daten speichern und Buttons aktualisieren, nach speichern von Errechneten WErten
    '------------------------------------------------------------------------------
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick

        ' The result is ignored, and RefreshData is not called, so the fields keep the typed text,
        ' untrimmed, while the buttons reflect the stored owner.
        Store()
        RefreshButtons()

    End Sub
    '------------------------------------------------------------------------------
    ' Daten speichern
    '------------------------------------------------------------------------------
    Private Function Store() As Boolean
        Dim TMP As String
        Dim CanStoreErrors As List(Of String)

        TMP = ""
        ' Checked before any values are copied, so a refused edit leaves _Sammlung unchanged.
        If _Sammlung.CanEdit(TMP) = False Then
            MessageBox.Show("Die Daten können nicht gespeichert werden:" & vbNewLine & vbNewLine & TMP, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        With _Sammlung
            .Bemerkung = txtBemerkung.Value.Trim
            .Sammlung = txtSammlung.Value.Trim
            .Flag_Visible = chkIsVisible.Checked
            ' Receives the value string set in RefreshData or InitForm, for example "0" for a
            ' record without the service flag.
            .Flag_Service = txtSynchronisation.Value

            If .Store(False) = True Then
                ' Keeps the form's ID in step with the record, so a new record is addressed by its
                ' real ID on the next RefreshData.
                _ID_Sammlung = .ID_Sammlung
                Return True
            Else
                CanStoreErrors = .LastCanStoreErrors
                ' When the error list is empty, no message appears and the method returns False
                ' silently.
                If CanStoreErrors.Count > 0 Then MessageBox.Show(NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(CanStoreErrors, "Die Daten konnten nicht gespeichert werden:"), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End With

    End Function
    Private Sub cmdOffiziell_Click(sender As Object, e As EventArgs) Handles cmdOffiziell.Click
        Dim TMP As String

        If _Sammlung Is Nothing Then Return

        TMP = ""
        If _Sammlung.CanEdit(TMP) = False Then
            MessageBox.Show(TMP, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Toggling requires an owner and the right. Without them the click only refreshes the
            ' buttons.
            If _App.UserRights.ID_Owner > 0 And _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus) Then
                If _Sammlung.ID_Owner = 0 Then
                    _Sammlung.ID_Owner = _App.UserRights.ID_Owner
                    ' Store also saves the current field values, so toggling commits other edits
                    ' too. On failure the owner is reset so the object matches the stored state.
                    If Store() = False Then _Sammlung.ID_Owner = 0
                Else
                    ' A user from a different owner cannot clear the status, so the click changes
                    ' nothing.
                    If _Sammlung.ID_Owner = _App.UserRights.ID_Owner Then
                        _Sammlung.ID_Owner = 0
                        If Store() = False Then _Sammlung.ID_Owner = _App.UserRights.ID_Owner
                    End If
                End If
            End If
            RefreshButtons()
        End If
    End Sub

#End Region


End Class
