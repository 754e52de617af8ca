''' <summary>
''' Carries a username and password as plain string state, both starting empty rather than Nothing;
''' the properties store and return values unchanged, with no trimming or validation.
''' </summary>
Public Class clsExport_Cloud_Properties
    Private _Username As String = ""
    Private _Password As String = ""


#Region "Properties"
    Public Property Password As String
        Get
            Return _Password
        End Get
        Set(value As String)
            _Password = value
        End Set
    End Property

    Public Property Username As String
        Get
            Return _Username
        End Get
        Set(value As String)
            _Username = value
        End Set
    End Property
#End Region

End Class
