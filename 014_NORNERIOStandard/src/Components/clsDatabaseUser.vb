' Holds one user row in memory and reads and writes it with parameterised SQL built by NewCommand
' on the connection given to the constructor. IDUser 0 means nothing is loaded, and Store,
' renaming, password changes and right writes then return False. The Locked and LoginErrors
' setters write to the table at once while a user is loaded, whereas the other properties reach
' the table only through Store or the dedicated setters. Both login paths load a row, check it and
' finish in LoginSucceeded. Table names are joined into the SQL text; only values become
' parameters.
Namespace Components

    ''' <summary>
    ''' One user of a user table (name given by the caller, e.g. tblUsers) on an open connection, as
    ''' the user forms (frmEditUser, frmUserLogin, frmLoginUser, frmUserInfo) read and write it.
    ''' Columns of the user table: ID_User, Username, Password (clsGlobalFunctions.Encrypt, so the
    ''' edit form can show it again), WinAuth, WinGroup (0/1), Remark, LastLogin, Locked (0/1),
    ''' LoginErrors. Rights stand in [UserTableName]_Rights (ID_User, ID_Right, Operation, Status).
    ''' After MaxLoginErrors wrong passwords in a row the account is locked.
    ''' </summary>
    Public Class clsDatabaseUser

        Public Enum eLoginError
            LoginOk = 0
            NoUser = 1
            WrongPassword = 2
            AccountLocked = 3
            GeneralError = 4
        End Enum

        Public Enum Editing_Status
            NoAccess = 0
            ReadWrite = 1
        End Enum

        Public Enum Operationstyp
            Lesen = 0
        End Enum

        Public Enum AccessRight
            Denied = 0
            Granted = 1
        End Enum

        ''' <summary>
        ''' LoginDBUser compares the count with &gt;=, so starting from 0 the third wrong password
        ''' in a row raises it to 3 and locks the account.
        ''' </summary>
        Public Const MaxLoginErrors As Integer = 3
        ''' <summary>
        ''' IsAdmin trims Username and ignores case, so " admin " also counts as the administrator.
        ''' </summary>
        Private Const cAdminName As String = "Admin"

        Private _Connection As Object
        Private _UserTableName As String

        ''' <summary>
        ''' LoadFrom fills these backing fields directly, so loading a row does not fire the UPDATEs
        ''' in the Locked and LoginErrors setters.
        ''' </summary>
        Private _Locked As Boolean = False
        Private _LoginErrors As Integer = 0

        Public Property IDUser As Integer = 0
        Public Property Username As String = ""
        Public Property Password As String = ""
        Public Property Remark As String = ""
        Public Property WindowsAuthentification As Boolean = False
        Public Property WindowsGroup As Boolean = False
        ''' <summary>
        ''' Date.MinValue stands for a NULL LastLogin column.
        ''' </summary>
        Public Property LastLogin As Date = Date.MinValue

        Public Sub New(ByVal Connection As Object, ByVal UserTableName As String)
            _Connection = Connection
            _UserTableName = UserTableName
        End Sub

        Public ReadOnly Property IsAdmin As Boolean
            Get
                Return String.Equals(Username.Trim, cAdminName, StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        ''' <summary>Setting it writes the flag at once (the forms call no Store after it).</summary>
        Public Property Locked As Boolean
            Get
                Return _Locked
            End Get
            Set(value As Boolean)
                _Locked = value
                ' Before a user is loaded only the memory value changes. If the UPDATE throws,
                ' _Locked has already been changed.
                If IDUser > 0 Then Exec("UPDATE " & _UserTableName & " SET Locked={0} WHERE ID_User={1}", If(value, 1, 0), IDUser)
            End Set
        End Property

        ''' <summary>Setting it writes the count at once.</summary>
        Public Property LoginErrors As Integer
            Get
                Return _LoginErrors
            End Get
            Set(value As Integer)
                _LoginErrors = value
                If IDUser > 0 Then Exec("UPDATE " & _UserTableName & " SET LoginErrors={0} WHERE ID_User={1}", value, IDUser)
            End Set
        End Property

#Region "Laden und Speichern"
        Public Function LoadUser(ByVal ID_User As Integer) As Boolean
            ' On False the object keeps whatever user was loaded before, because LoadFrom returns
            ' before assigning anything.
            Return LoadFrom(Query("SELECT * FROM " & _UserTableName & " WHERE ID_User={0}", ID_User))
        End Function

        Public Function LoadUser(ByVal UserName As String) As Boolean
            ' The name is trimmed and upper-cased, and a null name is treated as "". When several
            ' rows match, LoadFrom takes the first row returned.
            Return LoadFrom(Query("SELECT * FROM " & _UserTableName & " WHERE UPPER(Username)={0}", If(UserName, "").Trim.ToUpper))
        End Function

        Private Function LoadFrom(ByVal dt As DataTable) As Boolean
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return False
            Dim r As DataRow = dt.Rows(0)
            IDUser = CInt(r("ID_User"))
            Username = NZ(r("Username"), "").ToString
            ' The password is held decrypted, so LoginDBUser and SetNewPassword compare plain
            ' text.
            Password = clsGlobalFunctions.Decrypt(NZ(r("Password"), "").ToString)
            Remark = NZ(r("Remark"), "").ToString
            WindowsAuthentification = CInt(NZ(r("WinAuth"), 0)) <> 0
            WindowsGroup = CInt(NZ(r("WinGroup"), 0)) <> 0
            LastLogin = If(IsDBNull(r("LastLogin")), Date.MinValue, CDate(r("LastLogin")))
            _Locked = CInt(NZ(r("Locked"), 0)) <> 0
            _LoginErrors = CInt(NZ(r("LoginErrors"), 0))
            Return True
        End Function

        ''' <summary>Writes name, password, remark and sign-in mode of the loaded user.</summary>
        Public Function Store() As Boolean
            If IDUser = 0 Then Return False
            ' Besides the fields named in the summary, this also writes the in-memory lock flag
            ' and error count. It is True only when at least one row was updated.
            Return Exec("UPDATE " & _UserTableName & " SET Username={0}, Password={1}, Remark={2}, WinAuth={3}, WinGroup={4}, Locked={5}, LoginErrors={6} WHERE ID_User={7}",
                        Username, clsGlobalFunctions.Encrypt(Password), Remark, If(WindowsAuthentification, 1, 0), If(WindowsGroup, 1, 0), If(_Locked, 1, 0), _LoginErrors, IDUser) > 0
        End Function

        ''' <summary>False when the name is empty or another user already has it.</summary>
        Public Function CreateNewUser(ByVal UserName As String, ByVal Password As String, ByVal WindowsAuthentification As Boolean, ByVal WindowsGroup As Boolean, ByVal Remark As String) As Boolean
            Try
                ' ExceptID 0 excludes no user whose ID comes from the MAX+1 numbering below, so
                ' the name is checked against all of them.
                If If(UserName, "").Trim = "" OrElse NameExists(UserName, 0) Then Return False
                ' An empty table makes MAX return NULL, which NZ turns into 0, so the first ID is
                ' 1. With a highest ID of 7 the new user gets 8.
                Dim nID As Integer = CInt(NZ(Scalar("SELECT MAX(ID_User) FROM " & _UserTableName), 0)) + 1
                If Exec("INSERT INTO " & _UserTableName & " (ID_User, Username, Password, WinAuth, WinGroup, Remark, Locked, LoginErrors) VALUES ({0},{1},{2},{3},{4},{5},0,0)",
                        nID, UserName.Trim, clsGlobalFunctions.Encrypt(If(Password, "")), If(WindowsAuthentification, 1, 0), If(WindowsGroup, 1, 0), If(Remark, "")) <> 1 Then Return False
                ' Reloading makes this object represent the new row, with its decrypted password
                ' and zeroed lock state.
                Return LoadUser(nID)
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Renames the loaded user; False when another user has the name.</summary>
        Public Function SetNewUserName(ByVal NewUserName As String) As Boolean
            ' NameExists leaves out the user's own ID, so changing only the case of the current
            ' name is allowed.
            If IDUser = 0 OrElse If(NewUserName, "").Trim = "" OrElse NameExists(NewUserName, IDUser) Then Return False
            ' Username is set before the UPDATE, so it holds the new name even when the call
            ' returns False.
            Username = NewUserName.Trim
            Return Exec("UPDATE " & _UserTableName & " SET Username={0} WHERE ID_User={1}", Username, IDUser) > 0
        End Function

        ''' <summary>Sets the password; without Force the old one must match.</summary>
        Public Function SetNewPassword(ByVal OldPassword As String, ByVal NewPassword As String, Optional ByVal Force As Boolean = False) As Boolean
            If IDUser = 0 Then Return False
            ' The old password is compared case-sensitively with the decrypted one in memory, and
            ' a null old password counts as "".
            If Not Force AndAlso Password <> If(OldPassword, "") Then Return False
            Password = If(NewPassword, "")
            Return Exec("UPDATE " & _UserTableName & " SET Password={0} WHERE ID_User={1}", clsGlobalFunctions.Encrypt(Password), IDUser) > 0
        End Function

        Private Function NameExists(ByVal UserName As String, ByVal ExceptID As Integer) As Boolean
            ' UserName must not be Nothing here, because Trim is called on it. Both callers reject
            ' null or blank names first.
            Return CInt(NZ(Scalar("SELECT COUNT(*) FROM " & _UserTableName & " WHERE UPPER(Username)={0} AND ID_User<>{1}", UserName.Trim.ToUpper, ExceptID), 0)) > 0
        End Function
#End Region

#Region "Anmeldung"
        ''' <summary>True when the table holds at least one Windows account or group.</summary>
        Public Function HasWinLogins() As Boolean
            Try
                ' Locked rows are counted too; only WinAuth decides.
                Return CInt(NZ(Scalar("SELECT COUNT(*) FROM " & _UserTableName & " WHERE WinAuth=1"), 0)) > 0
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Checks name and password of a database user. A locked account is refused; a wrong password
        ''' counts a login error and locks the account at MaxLoginErrors; a good one resets the count
        ''' and writes LastLogin.
        ''' </summary>
        Public Function LoginDBUser(ByVal UserName As String, ByVal Password As String, ByRef LoginError As eLoginError) As Boolean
            Try
                ' A row marked for Windows sign-in is reported as NoUser, so it cannot be entered
                ' with a password.
                If Not LoadUser(UserName) OrElse WindowsAuthentification Then
                    LoginError = eLoginError.NoUser
                    Return False
                End If
                ' The lock is checked before the password, so a locked account's error count stops
                ' rising.
                If _Locked Then
                    LoginError = eLoginError.AccountLocked
                    Return False
                End If
                If Me.Password <> If(Password, "") Then
                    ' The setter writes the new count at once, so _LoginErrors already holds it on
                    ' the next line.
                    LoginErrors = _LoginErrors + 1
                    If _LoginErrors >= MaxLoginErrors Then Locked = True
                    LoginError = eLoginError.WrongPassword
                    Return False
                End If
                LoginSucceeded()
                LoginError = eLoginError.LoginOk
                Return True
            Catch ex As Exception
                ' A failure after the counter write leaves the raised count in the table while
                ' GeneralError is reported.
                LoginError = eLoginError.GeneralError
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Signs in the current Windows user: an unlocked Windows account of that name, or an unlocked
        ''' Windows group the user belongs to.
        ''' </summary>
        Public Function LoginWinUser() As Boolean
            Try
                Dim sName As String = New clsWindowsUserManagement().GetCurrentUserName
                ' Locked rows are filtered out by the SQL. Ordering by WinGroup puts single
                ' accounts (0) before groups (1), so a matching personal entry wins over a group
                ' entry.
                Dim dt As DataTable = Query("SELECT * FROM " & _UserTableName & " WHERE WinAuth=1 AND Locked=0 ORDER BY WinGroup")
                For Each r As DataRow In dt.Rows
                    Dim sEntry As String = NZ(r("Username"), "").ToString.Trim
                    Dim bMatch As Boolean
                    If CInt(NZ(r("WinGroup"), 0)) <> 0 Then
                        bMatch = New clsWindowsUserManagement().IsCurrentUserInGroup(sEntry)
                    Else
                        ' A personal entry matches, ignoring case, either the name from
                        ' GetCurrentUserName or Environment.UserName.
                        bMatch = String.Equals(sEntry, sName, StringComparison.OrdinalIgnoreCase) OrElse
                                 String.Equals(sEntry, Environment.UserName, StringComparison.OrdinalIgnoreCase)
                    End If
                    ' The first row that matches and loads ends the search.
                    If bMatch AndAlso LoadUser(CInt(r("ID_User"))) Then
                        LoginSucceeded()
                        Return True
                    End If
                Next
            Catch ex As Exception
            End Try
            ' No match, or an exception anywhere in the loop, gives False.
            Return False
        End Function

        Private Sub LoginSucceeded()
            ' LoginSucceeded resets only the error count and LastLogin, both in memory and in the
            ' table; the lock flag is left as it is.
            LastLogin = Now
            _LoginErrors = 0
            Exec("UPDATE " & _UserTableName & " SET LastLogin={0}, LoginErrors=0 WHERE ID_User={1}", LastLogin, IDUser)
        End Sub
#End Region

#Region "Rechte"
        Public Function GetUserRight(ByVal ID_Right As Integer, ByVal Operation As Integer) As Integer
            Try
                ' With no matching row Scalar returns Nothing, which NZ turns into NoAccess (0).
                ' The method reads rows for whatever IDUser holds, including 0.
                Return CInt(NZ(Scalar("SELECT Status FROM " & _UserTableName & "_Rights WHERE ID_User={0} AND ID_Right={1} AND Operation={2}", IDUser, ID_Right, Operation), Editing_Status.NoAccess))
            Catch ex As Exception
                Return Editing_Status.NoAccess
            End Try
        End Function

        Public Function SetUserRight(ByVal ID_Right As Integer, ByVal Status As Integer, ByVal Operation As Integer) As Boolean
            If IDUser = 0 Then Return False
            Try
                ' Deleting first leaves at most one row per user, right and operation.
                Exec("DELETE FROM " & _UserTableName & "_Rights WHERE ID_User={0} AND ID_Right={1} AND Operation={2}", IDUser, ID_Right, Operation)
                Return Exec("INSERT INTO " & _UserTableName & "_Rights (ID_User, ID_Right, Operation, Status) VALUES ({0},{1},{2},{3})", IDUser, ID_Right, Operation, Status) = 1
            Catch ex As Exception
                Return False
            End Try
        End Function
#End Region

#Region "Datenbank"
        ''' <summary>Builds a command whose {n} marks become parameters in the connection's syntax.</summary>
        Private Function NewCommand(ByVal SQL As String, ByVal Values() As Object) As IDbCommand
            ' _Connection must implement IDbConnection. A closed connection is opened here and
            ' left open afterwards.
            Dim cn As IDbConnection = CType(_Connection, IDbConnection)
            If cn.State <> ConnectionState.Open Then cn.Open()
            Dim cmd As IDbCommand = cn.CreateCommand()
            ' The mark style follows the connection type name. For "ID_User={0}", OleDb and Odbc
            ' get "?", Oracle gets ":p0", and any other type gets "@p0".
            Dim sTypeName As String = cn.GetType.Name.ToUpper
            ' With no values Marks has length 0, and the SQL passes through String.Format
            ' unchanged.
            Dim Marks(Values.Length - 1) As Object
            For i As Integer = 0 To Values.Length - 1
                Dim p As IDbDataParameter = cmd.CreateParameter()
                p.ParameterName = "p" & i
                ' A Nothing value is sent as DBNull.Value.
                p.Value = If(Values(i), DBNull.Value)
                cmd.Parameters.Add(p)
                If sTypeName.StartsWith("OLEDB") OrElse sTypeName.StartsWith("ODBC") Then
                    Marks(i) = "?"
                ElseIf sTypeName.StartsWith("ORACLE") Then
                    Marks(i) = ":p" & i
                Else
                    Marks(i) = "@p" & i
                End If
            Next
            ' Positional "?" marks work only because every statement here uses {0}, {1}, … once
            ' each and in order, matching the order of the parameters. Literal braces in the SQL
            ' or in a table name would break String.Format.
            cmd.CommandText = String.Format(SQL, Marks)
            Return cmd
        End Function

        Private Function Exec(ByVal SQL As String, ByVal ParamArray Values() As Object) As Integer
            Using cmd As IDbCommand = NewCommand(SQL, Values)
                ' Returns the number of affected rows. Only the command is disposed; the
                ' connection stays open.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Private Function Scalar(ByVal SQL As String, ByVal ParamArray Values() As Object) As Object
            Using cmd As IDbCommand = NewCommand(SQL, Values)
                ' Scalar gives the first column of the first row. Callers wrap it in NZ because
                ' MAX or a missing row yields DBNull or Nothing.
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Private Function Query(ByVal SQL As String, ByVal ParamArray Values() As Object) As DataTable
            Using cmd As IDbCommand = NewCommand(SQL, Values)
                Using rd As IDataReader = cmd.ExecuteReader()
                    Dim dt As New DataTable
                    ' Load reads every row before the reader is disposed, so the table stays
                    ' usable after the Using block ends.
                    dt.Load(rd)
                    Return dt
                End Using
            End Using
        End Function
#End Region

    End Class

End Namespace
