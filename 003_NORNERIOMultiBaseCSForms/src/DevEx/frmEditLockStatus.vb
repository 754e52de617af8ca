' Lets the user put a change lock with a reason and a remark on a batch of items, identified by
' GUIDs and kept per entity type in `_App.NetObjects.LockItems`. Callers fill that list through
' `GUID_Add`, `GUID_Remove` and `GUIDs_Clear` before showing the dialog, so `Application` and
' `ID_Entity` must be set first. When the dialog is shown, it reduces the list to the new items,
' shows how many remain and loads the reasons. OK checks that items and a non-zero numeric reason
' exist, saves the locks, clears the list and closes with `DialogResult.OK`.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms.DevEx


Namespace DevEx
Public Class frmEditLockStatus

    '=============================================================================   
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditLockStatus"
    ''' <summary>
    ''' Replaced through the `Application` property; every lock list and the error log go through
    ''' this instance.
    ''' </summary>
    Private _App As New clsApplication
    ''' <summary>
    ''' Chooses which per-entity GUID list every call below reads or changes. The GUID methods read
    ''' it at call time, so changing it later points them at another list.
    ''' </summary>
    Private _ID_Entity As clsEnums.eLockEntity = clsEnums.eLockEntity.Liegenschaft


    Public Sub New()
        InitializeComponent()
        ' The count still reaches the user through `Root.Text` and `lblAnzahl`, which `Shown`
        ' fills.
        itemAnzahl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Pflichtfelder.Kennzeichnen(itemLockType, True)
    End Sub

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    Public Property ID_Entity() As clsEnums.eLockEntity
        Get
            Return _ID_Entity
        End Get
        Set(ByVal value As clsEnums.eLockEntity)
            _ID_Entity = value
        End Set
    End Property

    ''' <summary>
    ''' The result is passed through unchanged from `LockItems`, as are the results of the two
    ''' methods below.
    ''' </summary>
    Public Function GUID_Add(GUID As String) As Boolean
        Return _App.NetObjects.LockItems.Add_GUID_Item(ID_Entity, GUID)
    End Function

    Public Function GUID_Remove(GUID As String) As Boolean
        Return _App.NetObjects.LockItems.Remove_GUID_Item(ID_Entity, GUID)
    End Function

    Public Function GUIDs_Clear() As Boolean
        Return _App.NetObjects.LockItems.Clear_GUID_Items(ID_Entity)
    End Function

    Private Sub frmEditLockStatus_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True
            'temporäre Löschung aller GUID von geschützten Elementen aus der Liste
            'der zu schützenden Elemente, nur die neuen verbleiben in der Liste
            _App.NetObjects.LockItems.Items_Remove_GUIDs_Locked(ID_Entity)
            ' The count is taken after the removal above, so it covers only the new items.
            ' Example: 5 GUIDs were added and 2 are already locked, so the header reads "3
            ' Elemente werden geschützt".
            Dim intAnzahl As Integer = _App.NetObjects.LockItems.Items(ID_Entity).Count
            Select Case intAnzahl
                Case 0
                    Root.Text = "Keine Elemente ohne Änderungsschutz"
                Case 1
                    Root.Text = "1 Element wird geschützt"
                Case Else
                    Root.Text = intAnzahl & " Elemente werden geschützt"
            End Select
            lblAnzahl.Text = Root.Text
            FuelleLockType()
            ' The remark is reset on every showing, so an earlier entry is not carried over.
            txtBemerkung.Value = ""

        Catch ex As Exception
            ' The error is logged and not rethrown, so the dialog stays open with whatever was
            ' already filled in.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, " ################ ")
        Finally
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
        End Try
    End Sub

    Private Sub FuelleLockType()
        Try
            With Me.cboLockType
                .Clear()
                .SetDataSource(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.AenderungsArt, True),
                               _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.AenderungsArt),
                               _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AenderungsArt))
                .Refresh()
            End With

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, " ################ ")
        End Try
    End Sub

    Private Sub SaveData()
        Try
            ' If the list is empty, nothing is saved; the OK handler already tells the user in
            ' that case.
            If _App.NetObjects.LockItems.Items(ID_Entity).Count = 0 Then Exit Sub
            ' `CInt` relies on the OK handler having checked that the reason is numeric and
            ' non-zero.
            _App.NetObjects.LockItems.Items_Add_Lock(_ID_Entity, CInt(cboLockType.Value), txtBemerkung.Value.Trim)
            ' The list is cleared only after the locks were added; if adding throws, the GUIDs
            ' stay in the list.
            _App.NetObjects.LockItems.Clear_GUID_Items(ID_Entity)
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, NameOf(SaveData))
            ' Rethrowing lets the OK handler's catch skip `Hide` and `Close`.
            Throw
        End Try
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Try
            ' Cancel leaves the GUID list as it is, so the caller still holds the collected items.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, " ################ ")
        End Try
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Try
            If _App.NetObjects.LockItems.Items(ID_Entity).Count = 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Keine neuen Elemente ausgewählt",
                                           "Es wurden keine neuen Elemente für den Änderungsschutz ausgewählt.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' `If(...?.ToString(), "")` turns an empty selection into "" for `IsNumber`. `OrElse`
            ' stops before `CDbl` runs on a non-numeric value, and a value of 0 counts as no
            ' reason.
            If Not IsNumber(If(cboLockType.Value?.ToString(), "")) OrElse CDbl(cboLockType.Value) = 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Kein Grund angegeben",
                                           "Bitte geben Sie den Grund für den Änderungsschutz an.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The locks are saved before the dialog is closed. A failed save keeps the dialog
            ' open, so the caller does not get OK.
            SaveData()
            Me.Hide()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, " ################ ")
        End Try
    End Sub

End Class
End Namespace
