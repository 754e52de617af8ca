' Dialog that places a change-protection lock on the pending GUIDs of one entity kind, held in
' _App.NetObjects.LockItems. Callers fill or change that list through the GUID functions for the
' current ID_Entity. On Shown, GUIDs that are already locked are dropped and the remaining count
' is shown in the header. OK checks that items are pending and a lock type is chosen, saves one
' lock with the remark, clears the list and closes with DialogResult.OK. The constructor clears
' the lists of four entity kinds, so GUIDs have to be added after the form is created.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Public Class frmEditLockStatus

    Private Const cErrorSource = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul = "frmEditLockStatus"

    ''' <summary>
    ''' The constructor works on this instance, because it runs before any caller can replace it
    ''' through the Application property.
    ''' </summary>
    Private _App As New BaseClasses.clsApplication
    ''' <summary>
    ''' Every LockItems call in the form uses this kind, so set it before adding GUIDs or showing
    ''' the dialog.
    ''' </summary>
    Private _ID_Entity As eLockEntity = eLockEntity.Beobachtungen

    Public Property [Application] As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value
        End Set
    End Property

    Public Property ID_Entity() As eLockEntity
        Get
            Return _ID_Entity
        End Get
        Set(ByVal Value As eLockEntity)
            _ID_Entity = Value
        End Set
    End Property

    ''' <summary>
    ''' Each GUID function returns the LockItems result unchanged for the current ID_Entity, so
    ''' changing ID_Entity later addresses a different list.
    ''' </summary>
    Public Function GUID_Add(ByVal GUID As String) As Boolean
        Return _App.NetObjects.LockItems.Add_GUID_Item(Me.ID_Entity, GUID)
    End Function

    Public Function GUID_Remove(ByVal GUID As String) As Boolean
        Return _App.NetObjects.LockItems.Remove_GUID_Item(Me.ID_Entity, GUID)
    End Function

    Public Function GUIDs_Clear() As Boolean
        Return _App.NetObjects.LockItems.Clear_GUID_Items(Me.ID_Entity)
    End Function

    Private Sub frmEditLockStatus_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Me.Cursor = Cursors.WaitCursor : Me.UseWaitCursor = True

            ' Already locked GUIDs are removed first, so the header count and the later save cover
            ' only new items.
            _App.NetObjects.LockItems.Items_Remove_GUIDs_Locked(Me.ID_Entity)

            Dim iCount As Integer = _App.NetObjects.LockItems.Items(Me.ID_Entity).Count
            Me.HeaderMain.Values.Heading = "Änderungsschutz einschalten"
            ' A count of 3 gives "3 neue Elemente", while 0 and 1 have their own wording.
            Select Case iCount
                Case 0
                    Me.HeaderMain.Values.Description = "Keine neuen Elemente"
                Case 1
                    Me.HeaderMain.Values.Description = "1 neues Element"
                Case Else
                    Me.HeaderMain.Values.Description = iCount & " neue Elemente"
            End Select

            Me.CheckCombo(cboLockType, 0)
            txtBemerkung.Value = ""
        Catch ex As Exception
            ' Errors are only logged and the dialog stays usable, and Finally still resets the
            ' cursor.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, " ################ ", 0, 0, "", False)
        Finally
            Me.Cursor = Cursors.Default : Me.UseWaitCursor = False
        End Try
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, Optional ByVal SelectedValue As String = "")
        Try
            ' Only the lock-type combo is handled here, and any other control passed in is left
            ' unchanged.
            If Control Is Me.cboLockType Then
                With Me.cboLockType
                    .Clear()
                    .IsSorted = False
                    ' The data table, value member and display member all come from
                    ' ComboBoxDatasets for LockType, whose data the constructor refreshed.
                    .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.LockType, True, 0, eAddInType.Unbekannt, "", ""),
                                          _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.LockType),
                                          _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.LockType))
                    .Refresh()
                End With
            End If
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, " ################ ", 0, 0, "", False)
        End Try
    End Sub

    Private Sub SaveData()
        Try
            ' With no pending GUIDs no lock is written and the list is left as it is.
            If _App.NetObjects.LockItems.Items(Me.ID_Entity).Count = 0 Then Exit Sub

            _App.NetObjects.LockItems.Items_Add_Lock(_ID_Entity, Me.cboLockType.Value, Me.txtBemerkung.Value.Trim)
            ' The GUID list is cleared only after the lock was added, so a failed add keeps the
            ' pending items.
            _App.NetObjects.LockItems.Clear_GUID_Items(Me.ID_Entity) 'auch lock-Item vorhanden? so wird das normale Lesen wieder möglich
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "SaveData", 0, 0, "", False)
            ' Rethrowing lets the OK handler skip hiding and closing, so the dialog stays open
            ' after a failed save.
            Throw
        End Try
    End Sub

#Region " FormFooter-Events "

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, " ################ ", 0, 0, "", False)
        End Try
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Try
            ' This repeats the empty check in SaveData so the user gets a message instead of a
            ' silent return.
            If _App.NetObjects.LockItems.Items(Me.ID_Entity).Count = 0 Then
                MessageBox.Show("Es wurden keine neuen Elemente für den Änderungsschutz ausgewählt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' A lock-type value of 0 is treated as no reason chosen.
            If cboLockType.Value = 0 Then
                MessageBox.Show("Bitte geben Sie den Grund für den Änderungsschutz an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The locks are saved before the dialog is closed. A failed save keeps the dialog
            ' open, so the caller does not get OK.
            SaveData()

            ' The form is hidden before DialogResult is set, so the caller sees OK only after
            ' SaveData returned without an exception.
            Me.Hide()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, " ################ ", 0, 0, "", False)
        End Try
    End Sub

#End Region


    Public Sub New()

            Try

                ' This call is required by the designer.
                InitializeComponent()

                ' Add any initialization after the InitializeComponent() call.

                _App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.Beobachtungen)
                _App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.OrteUndGebiete)
                _App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.Beobachter)
                _App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.Herkunft)

                _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.LockType)

            Catch ex As Exception
                _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, " ################ ", 0, 0, "", False)
            End Try

    End Sub

End Class
