' Holds one row of a database log table in fields: who, when, type, text, object and function. It
' loads that row by ID_Log and writes it back through clsAccess with SQL built as strings. Both
' constructors first make sure the table exists, creating it if needed, and drop the connection if
' that fails; after that, ReadFromDatabase and Store return False. Setting IDLog reloads the row.
' Store inserts or updates depending on whether the ID already exists.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace Components
Public Class clsDatabaseLog

    ''' <summary>
    ''' Set to Nothing when the table check fails. Every database method tests for that before doing
    ''' anything.
    ''' </summary>
    Private mConnection As Object
    Private mLogTableName As String = ""
    Private mIDLog As Integer = 0
    Private mIDUser As Integer = 0
    Private mUserName As String = ""
    Private mLogType As eLogType = eLogType.Information
    Private mLogText As String = ""
    Private mObj As String = ""
    Private mFunc As String = ""
    Private mDate As DateTime

    Public Sub New(ByRef Connection As Object, ByVal LogTableName As String)
        mConnection = Connection
        mLogTableName = LogTableName.Trim
        If Not CheckConnection() Then mConnection = Nothing
        mIDLog = 0
        ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Loads the row with the given ID straight away; an ID of 0 loads nothing.
    ''' </summary>
    Public Sub New(ByRef Connection As Object, ByVal LogTableName As String, ByVal IDLog As Integer)
        mConnection = Connection
        mLogTableName = LogTableName.Trim
        If Not CheckConnection() Then mConnection = Nothing
        mIDLog = IDLog
        ReadFromDatabase()
    End Sub

    Public Property LogDate() As DateTime
        Get
            Return mDate
        End Get
        Set(ByVal value As DateTime)
            mDate = value
        End Set
    End Property

    Public Property LogTableName() As String
        Get
            Return mLogTableName
        End Get
        Set(ByVal value As String)
            mLogTableName = value.Trim
        End Set
    End Property

    Public Property IDLog() As Integer
        Get
            Return mIDLog
        End Get
        Set(ByVal value As Integer)
            ' Changing the ID immediately overwrites all other fields with that row's data, or
            ' with defaults if the row is missing.
            mIDLog = value
            ReadFromDatabase()
        End Set
    End Property

    Public Property IDUser() As Integer
        Get
            Return mIDUser
        End Get
        Set(ByVal value As Integer)
            mIDUser = value
        End Set
    End Property

    Public Property LogType() As eLogType
        Get
            Return mLogType
        End Get
        Set(ByVal value As eLogType)
            mLogType = value
        End Set
    End Property

    Public Property Func() As String
        Get
            Return mFunc
        End Get
        Set(ByVal value As String)
            mFunc = value.Trim
        End Set
    End Property

    Public Property Obj() As String
        Get
            Return mObj
        End Get
        Set(ByVal value As String)
            mObj = value.Trim
        End Set
    End Property

    Public Property LogText() As String
        Get
            Return mLogText
        End Get
        Set(ByVal value As String)
            mLogText = value.Trim
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return mUserName
        End Get
        Set(ByVal value As String)
            mUserName = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Returns True at once when the table exists. Otherwise it defines the log table's columns,
    ''' with ID_Log as an IDENTITY primary key, and returns whether clsTableCheck could create it.
    ''' </summary>
    Public Function CheckConnection() As Boolean
        Dim ac As New clsAccess
        If Not ac.ExistTable(mConnection, mLogTableName) = True Then
            Dim ta As New clsTableCheck
            With ta
                .TableName = mLogTableName
                .AddField("ID_Log", "System.Int32", "IDENTITY(1,1) PRIMARY KEY")
                .AddField(New clsTableField("ID_User", "System.Int32") With {.HasIndex = True})
                .AddField(New clsTableField("Username", "System.String") With {.HasIndex = True})
                .AddField(New clsTableField("Date", "System.Datetime") With {.HasIndex = False})
                .AddField(New clsTableField("ID_Type", "System.Int32") With {.HasIndex = True})
                .AddField(New clsTableField("LogText", "System.String") With {.TextField_Length = 0})
                .AddField(New clsTableField("Obj", "System.String") With {.HasIndex = False})
                .AddField(New clsTableField("Func", "System.String") With {.HasIndex = False})
                CheckConnection = .CheckTable(mConnection)
                .ClearTableObjects()
            End With
            If Not CheckConnection Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' All fields are reset before the query, so an ID with no row leaves defaults and still
    ''' returns True. False comes only from ID 0, a missing connection or an exception. A DBNull
    ''' date becomes Nothing, which is DateTime.MinValue, and Store later treats that as "write the
    ''' current time".
    ''' </summary>
    Public Function ReadFromDatabase() As Boolean
        Dim ac As New clsAccess
        Dim tempSQL As String
        Dim ds As System.Data.DataSet = Nothing
        Dim dr As System.Data.DataTableReader = Nothing
        If mIDLog = 0 Then Return False
        If mConnection Is Nothing Then Return False
        tempSQL = "SELECT * FROM " & mLogTableName & " WHERE ID_Log=" & CStr(mIDLog)
        mIDUser = 0
        mDate = Nothing
        mUserName = ""
        mLogType = eLogType.Information
        mLogText = ""
        mObj = ""
        mFunc = ""
        Try
            ds = ac.GetDataSet(mConnection, tempSQL)
            dr = ds.CreateDataReader()
            If dr.HasRows Then
                dr.Read()
                mIDLog = CInt(dr.Item("ID_Log"))
                mIDUser = CInt(dr.Item("ID_User"))
                mUserName = dr.Item("Username").ToString.Trim()
                If dr.Item("Date").Equals(DBNull.Value) Then
                    mDate = Nothing
                Else
                    mDate = CDate(dr.Item("Date"))
                End If
                mLogType = CType(CInt(dr.Item("ID_Type")), eLogType)
                mLogText = dr.Item("LogText").ToString.Trim
                mObj = dr.Item("Obj").ToString.Trim
                mFunc = dr.Item("Func").ToString.Trim
            End If
            dr.Close()
            ds.Dispose()
            Return True
        Catch ex As Exception
            If dr IsNot Nothing Then dr.Close()
            If ds IsNot Nothing Then ds.Dispose()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' An ID of 0 becomes the current maximum ID_Log plus 1, e.g. 42 when the highest is 41. DCount
    ''' then picks INSERT for an ID not yet in the table and UPDATE otherwise. Text values have
    ''' their single quotes doubled. The result is True only when Execute reports affected rows; a
    ''' missing connection gives False.
    ''' </summary>
    Public Function Store() As Boolean
        Dim ac As New clsAccess
        Dim tempSQL As String
        Dim tempDate As String
        If mConnection Is Nothing Then Exit Function
        If mIDLog = 0 Then mIDLog = CInt(ac.DMax(mConnection, "ID_Log", mLogTableName)) + 1
        ' An unset date is written as the current time. Both dates are written as the connection's
        ' DBMS reads them (FormatDate), not in the current culture, which PostgreSQL misreads.
        If mDate = DateTime.MinValue Then
            tempDate = clsGlobalFunctions.FormatDate(Now, mConnection, True)
        Else
            tempDate = clsGlobalFunctions.FormatDate(mDate, mConnection, True)
        End If
        If ac.DCount(mConnection, "ID_Log", mLogTableName, "ID_Log=" & CStr(mIDLog)) = 0 Then
            tempSQL = "INSERT INTO " & mLogTableName & " (ID_User,Username,Date,ID_Type,LogText,Obj,Func) VALUES ("
            tempSQL &= CStr(mIDUser) & ",'" & Replace(mUserName, "'", "''") & "'," & tempDate & "," & CStr(mLogType) & ",'" & Replace(mLogText, "'", "''") & "','" & Replace(mObj, "'", "''") & "','" & Replace(mFunc, "'", "''") & "')"
            If ac.Execute(mConnection, tempSQL) > 0 Then Return True
        Else
            tempSQL = "UPDATE " & mLogTableName & " SET ID_User=" & CStr(mIDUser) & ",Username='" & Replace(mUserName, "'", "''") & "',Date=" & tempDate & ",ID_Type=" & CStr(mLogType) & ",LogText='" & Replace(mLogText, "'", "''") & "',Obj='" & Replace(mObj, "'", "''") & "',Func='" & Replace(mFunc, "'", "''") & "' WHERE ID_Log=" & CStr(mIDLog)
            If ac.Execute(mConnection, tempSQL) > 0 Then Return True
        End If
    End Function

    ''' <summary>
    ''' Sets every log field in one call and stamps the entry with the current time. Unlike the
    ''' property setters, it does not trim the strings. It does not store anything; call Store
    ''' afterwards.
    ''' </summary>
    Public Function SetLogInfo(ByVal LogType As eLogType, ByVal LogText As String, Optional ByVal UserName As String = "", Optional ByVal UserID As Integer = 0, Optional ByVal Obj As String = "", Optional ByVal Func As String = "") As Boolean
        mLogType = LogType
        mLogText = LogText
        mUserName = UserName
        mIDUser = UserID
        mObj = Obj
        mFunc = Func
        mDate = Now()
        Return True
    End Function

End Class
End Namespace
