' Wraps the shared user-selection form: the form is created once in the constructor and
' GetUserName shows it modally. Afterwards, the read-only properties report the user, computer and
' types chosen in it. GetCurrentUserName instead reads the Windows identity of the running process
' without any dialog.
Imports System.Security.Principal
Imports NORNERIO.Standard.Extensions
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls

Public Class clsUserManagement
#Region "Declarations"

    'Members
    Private oForm As Standard.frmUserManagement

#End Region

#Region "Constructor"

    Public Sub New()
        oForm = New Standard.frmUserManagement()
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property UserName As String
        Get
            Return oForm.SelectedUserName
        End Get
    End Property

    Public Property Domain As String
        Get
            Return oForm.SelectedComputer
        End Get
        Set(value As String)
            ' The name is upper-cased and trimmed before it reaches the form; a value of Nothing
            ' throws here.
            oForm.SetInitComputer(value.ToUpper.Trim)
        End Set
    End Property

    Public ReadOnly Property UserType As Standard.frmUserManagement.eUserType
        Get
            Return oForm.SelectedUserType
        End Get
    End Property

    Public ReadOnly Property DomainType As Standard.frmUserManagement.eDomainType
        Get
            Return oForm.DomainType
        End Get
    End Property

    Public WriteOnly Property Title As String
        Set(value As String)
            oForm.Text = value
        End Set
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns True only when the dialog closes with OK; the selection stays readable through the
    ''' properties afterwards.
    ''' </summary>
    Public Function GetUserName() As Boolean

        oForm.ShowDialog()

        If oForm.DialogResult = DialogResult.OK Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function GetCurrentUserName()
        Dim User As WindowsIdentity = GetCurrentUser()
        If User IsNot Nothing Then
            Return User.Name
        End If
        Return ""
    End Function

    Private Function GetCurrentUser() As WindowsIdentity
        Try
            Dim WinIdentity As WindowsIdentity = WindowsIdentity.GetCurrent()
            Return WinIdentity
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

End Class
