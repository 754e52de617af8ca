' Holds the settings that describe a database connection as plain properties: server name, initial
' catalog, credentials, an attached database file and the kind of database system. Every string
' property trims leading and trailing whitespace when it is assigned, so reading it back never
' returns surrounding blanks. The booleans and the enum are stored exactly as given.
Imports System.Data.SqlServerCe
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses


Public Class DataBaseConnectionProperties

    Private _ServerName As String = ""
    Private _InitialCatalog As String = ""
    ''' <summary>
    ''' Starts true, while user ID and password start empty.
    ''' </summary>
    Private _IntegratedSecurity As Boolean = True
    Private _UserID As String = ""
    Private _Password As String = ""
    ''' <summary>
    ''' Starts false; this class only stores the flag and does not itself act on the password
    ''' because of it.
    ''' </summary>
    Private _SavePassword As Boolean = False

    Private _AttachDBFilename As String = ""
    ''' <summary>
    ''' Defaults to the SQL Server member of the enum until a caller assigns another one.
    ''' </summary>
    Private _DBMS As Enums.eDBMS = Enums.eDBMS.eSQLServer

    Public Property DBMS() As Enums.eDBMS
        Get
            Return _DBMS
        End Get
        Set(ByVal Value As Enums.eDBMS)
            _DBMS = Value
        End Set
    End Property

    Public Property AttachDBFilename() As String
        Get
            Return _AttachDBFilename
        End Get
        Set(ByVal Value As String)
            _AttachDBFilename = Value.Trim
        End Set
    End Property

    Public Property ServerName() As String
        Get
            Return _ServerName
        End Get
        Set(ByVal Value As String)
            _ServerName = Value.Trim
        End Set
    End Property

    Public Property InitialCatalog() As String
        Get
            Return _InitialCatalog
        End Get
        Set(ByVal Value As String)
            _InitialCatalog = Value.Trim
        End Set
    End Property

    Public Property IntegratedSecurity() As Boolean
        Get
            Return _IntegratedSecurity
        End Get
        Set(ByVal Value As Boolean)
            _IntegratedSecurity = Value
        End Set
    End Property

    Public Property UserID() As String
        Get
            Return _UserID
        End Get
        Set(ByVal Value As String)
            _UserID = Value.Trim
        End Set
    End Property


    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal Value As String)
            ' Trimmed like the other strings, so a password entered as " abc " is stored as "abc".
            _Password = Value.Trim
        End Set
    End Property

    Public Property SavePassword() As Boolean
        Get
            Return _SavePassword
        End Get
        Set(ByVal Value As Boolean)
            _SavePassword = Value
        End Set
    End Property

End Class
