Namespace Components.Forms
Partial Public Class frmUserManagement
  ''' <summary>Selected accounts of one kind, as frmEditUser reads them (same as SelectedUsers).</summary>
  ReadOnly Property Item(ByVal UserType As eUserType) As Collection
    Get
      Return SelectedUsers(UserType)
    End Get
  End Property
End Class
End Namespace
