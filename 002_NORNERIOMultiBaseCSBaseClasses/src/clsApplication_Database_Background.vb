' Manages one OleDb connection and at most one pending transaction for a database file path, with
' the connection created lazily through Standard.Components.clsAccess. Setting DataBasePath to a
' different existing file rolls back any pending transaction, closes the old connection and
' reconnects; if that fails, both the path and the schema are cleared. OLEDBConnection returns
' Nothing while no path is set, and otherwise connects on demand. The public methods report
' failure by returning False rather than throwing. A usual sequence is OpenConnection, then
' BeginTransaction, then CommitTransaction or RollbackTransaction.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

<Microsoft.VisualBasic.ComClass("14BA50BF-68EB-4c87-896E-4FC08B16A505", "9ABB4264-EE84-411e-8E2E-8637C65DC580", "17F84918-ECEA-4ada-8977-545013064553")> _
Public Class clsApplication_Database_Background
#Region "COM-GUIDs"
    Public Const ClassId As String = "14BA50BF-68EB-4c87-896E-4FC08B16A505"
    Public Const InterfaceId As String = "9ABB4264-EE84-411e-8E2E-8637C65DC580"
    Public Const EventsId As String = "17F84918-ECEA-4ada-8977-545013064553"
#End Region

    Private _OleDBConnection As System.Data.OleDb.OleDbConnection = Nothing
    Private _OleDBTransaction As System.Data.OleDb.OleDbTransaction = Nothing
    ''' <summary>
    ''' Set only by a successful ConnectDataBase, from DBA.DBMS on the new connection.
    ''' </summary>
    Private _DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS = Nothing
    Private _ConnectionType As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eConnectionType = clsEnums.eConnectionType.Unbekannt

    Public ReadOnly Property IsConnectionNothing() As Boolean
        Get
            If _OleDBConnection Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property IsConnectionOpen() As Boolean
        Get
            If _OleDBConnection Is Nothing Then
                Return False
            Else
                If _OleDBConnection.State = ConnectionState.Open Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property HasTransaction() As Boolean
        Get
            If _OleDBTransaction Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public Property OLEDBTransaction() As System.Data.OleDb.OleDbTransaction
        Get
            Return _OleDBTransaction
        End Get
        Set(ByVal value As System.Data.OleDb.OleDbTransaction)
            ' If no path is set, the connection stays Nothing and the assigned transaction is
            ' silently discarded.
            If Me.IsConnectionNothing Then Me.ConnectDataBase()
            If Me.OLEDBConnection Is Nothing Then Return
            _OleDBTransaction = value
        End Set
    End Property


    Public Function BeginTransaction() As Boolean
        Try
            If Me.IsConnectionNothing Then Me.ConnectDataBase()
            If Me.OLEDBConnection Is Nothing Then Return False
            ' OleDb refuses to begin a transaction on a closed connection; the exception is caught
            ' and False is returned, so call OpenConnection first.
            _OleDBTransaction = _OleDBConnection.BeginTransaction
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function RollbackTransaction() As Boolean
        If Me.HasTransaction = False Then Return False
        Try
            _OleDBTransaction.Rollback()
            ' Clearing the field makes HasTransaction False, so BeginTransaction can start a new
            ' transaction and a second rollback returns False.
            _OleDBTransaction = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function OpenConnection() As Boolean
        Try
            If Me.IsConnectionNothing Then Me.ConnectDataBase()
            If Me.OLEDBConnection Is Nothing Then Return False
            ' The state check avoids the exception Open would throw on an already open connection.
            If Me.IsConnectionOpen = False Then _OleDBConnection.Open()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function CloseConnection() As Boolean
        Try
            ' The transaction field is not cleared here, so HasTransaction can stay True after the
            ' connection is closed.
            If Me.IsConnectionOpen Then _OleDBConnection.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function CommitTransaction() As Boolean
        If Me.HasTransaction = False Then Return False
        Try
            _OleDBTransaction.Commit()
            _OleDBTransaction = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private _DataBase As String = ""
    Private _Schema As String = ""

    Public ReadOnly Property OLEDBConnection() As System.Data.OleDb.OleDbConnection
        Get
            ' A blank or whitespace-only path yields Nothing without a connect attempt; the
            ' Nothing checks in the other members rely on this.
            If _DataBase.Trim = "" Then Return Nothing
            If Me.IsConnectionNothing Then Me.ConnectDataBase()
            Return Me._OleDBConnection
        End Get
    End Property
    Public Property Schema() As String
        Get
            Return _Schema
        End Get
        Set(ByVal value As String)
            _Schema = value
        End Set
    End Property

    Public ReadOnly Property DBMS() As NORNERIO.Standard.BaseClasses.Enums.eDBMS
        Get
            Return _DBMS
        End Get
    End Property
    Public Property ConnectionType() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eConnectionType
        Get
            Return _ConnectionType
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eConnectionType)
            _ConnectionType = value
        End Set
    End Property
    Public Property DataBasePath() As String
        Get
            Return _DataBase
        End Get
        Set(ByVal value As String)
            Try
                ' Paths to files that do not exist are ignored and the previous database is kept.
                ' The comparison ignores case and surrounding spaces, so the same path written in
                ' different case does not reconnect.
                If IO.File.Exists(value) Then
                    If value.Trim.ToLower <> _DataBase.Trim.ToLower Then
                        ' Pending work is rolled back rather than committed. The field is then set
                        ' to Nothing so ConnectDataBase does not return early on the old
                        ' connection.
                        Me.RollbackTransaction()
                        Me.CloseConnection()
                        _DataBase = value
                        _OleDBConnection = Nothing
                        If Me.ConnectDataBase() = False Then
                            _DataBase = ""
                            _Schema = ""
                            _OleDBConnection = Nothing
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Sub New(ByVal DataBasePath As String, ByVal Schema As String)
        ' The path is assigned before the schema because a failed connect in the DataBasePath
        ' setter clears _Schema; this order keeps the caller's schema.
        Me.DataBasePath = DataBasePath
        Me.Schema = Schema
    End Sub
    Public Function ConnectDataBase() As Boolean
        Dim DBA As New Standard.Components.clsAccess
        Dim Cnn As Object
        Dim X As Integer = 0
        Try
            ' An existing connection object counts as success even if it is closed.
            If Me.IsConnectionNothing = False Then Return True
            ' Tries up to 20 times and sleeps 200 ms after each empty result except the 20th, so
            ' at most 19 sleeps (about 3.8 s) occur.
            Do
                Cnn = DBA.ConnectDatabase(_DataBase, "", True, False)
                X += 1
                If X >= 20 Then Exit Do
                If Cnn Is Nothing Then System.Threading.Thread.Sleep(200)
            Loop Until Cnn IsNot Nothing
            If Cnn Is Nothing Then
                Return False
            Else
                ' A returned object that is not an OleDbConnection is rejected, and
                ' _OleDBConnection stays Nothing.
                If TypeOf Cnn Is System.Data.OleDb.OleDbConnection = False Then
                    Return False
                Else
                    _OleDBConnection = CType(Cnn, System.Data.OleDb.OleDbConnection)
                    _DBMS = DBA.DBMS(_OleDBConnection)

                    Return True
                End If
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function


End Class
