' Wraps a user-selection dialog. The caller may set Domain and Title, then calls GetUserName to
' show the form modally. After it closes, the caller reads the chosen UserName, Domain, UserType
' and DomainType back from the same form instance. It can also read the name of the current
' Windows account.
Namespace Components
    Public Class clsUserManagement
        ''' <summary>
        ''' A single form is created with this object, and every property reads from or writes to
        ''' it, so values reflect the last dialog shown.
        ''' </summary>
        Private oForm As New Forms.frmUserManagement
        Public ReadOnly Property UserName As String
            Get
                Return oForm.SelectedUserName
            End Get
        End Property

        Public Property Domain As String
            Get
                Return oForm.SelectedComputer
            End Get
            Set(ByVal value As String)
                ' The preset computer is trimmed and upper-cased; a Nothing value throws here.
                oForm.SetInitComputer(value.ToUpper.Trim)
            End Set
        End Property

        Public ReadOnly Property UserType As Forms.frmUserManagement.eUserType
            Get
                Return oForm.SelectedUserType
            End Get
        End Property

        Public ReadOnly Property DomainType As Forms.frmUserManagement.eDomainType
            Get
                Return oForm.DomainType
            End Get
        End Property

        Public WriteOnly Property Title As String
            Set(ByVal value As String)
                oForm.Text = value
            End Set
        End Property

        Public Function GetUserName() As Boolean
            oForm.ShowDialog()

            ' Any result other than OK, such as Cancel or closing the window, yields False.
            If oForm.DialogResult = Windows.Forms.DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Function GetCurrentUserName() As String
            Dim oUser As System.Security.Principal.WindowsIdentity = Me.GetCurrentUser()

            If oUser IsNot Nothing Then
                Return oUser.Name
            Else
                ' An empty string means the current identity could not be read.
                Return ""
            End If
        End Function

        Private Function GetCurrentUser() As System.Security.Principal.WindowsIdentity
            Try
                Dim windowsIdentity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
                Return windowsIdentity
            Catch ex As Exception
                ' Any exception from GetCurrent is turned into Nothing, which GetCurrentUserName
                ' maps to an empty name.
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
