' Represents one saved SQL query of a user as a row of tblUserSQL. It loads the row by ID, tracks
' edits through its property setters and checks the values with CanStore before Store inserts or
' updates the row. Delete removes the row. Application must be set before any database work, which
' is why each constructor assigns it first. The ID_SQL setter and the ID constructor reload all
' fields from the database. On Oracle, Store hands texts longer than 4000 characters to the
' OracleUpdateCLOB helpers and writes only a 4000-character prefix in its own statement.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsUserSQL
  '----------------------------------------------------------------------------------------------------
  Private _ID_SQL As Integer = 0
  Private _SQLName As String = ""
  Private _Description As String = ""
  Private _SQLStatement As String = ""
  Private _ID_User As Integer = 0
  ''' <summary>
  ''' ClearData resets this to 0, and CanStore rejects 0, so a table type must be set explicitly
  ''' after clearing.
  ''' </summary>
  Private _ID_TableType As clsEnums.eUserSQLTableType = clsEnums.eUserSQLTableType.tblDaten
  '----------------------------------------------------------------------------------------------------
  Private _HasChanges As Boolean
  '----------------------------------------------------------------------------------------------------
  Public Property Application As clsApplication
  '----------------------------------------------------------------------------------------------------
  Public ReadOnly Property LastCanStoreErrors As New List(Of String)
  '----------------------------------------------------------------------------------------------------
  Public ReadOnly Property CanStore As Boolean
    Get
      ' Checks run in this order: name, statement, table type, user, then a duplicate statement
      ' for the same user and table type. The first failure decides the result.
      CanStore = True
      LastCanStoreErrors.Clear()
      If _SQLName.Trim = "" Then
        CanStore = False
        LastCanStoreErrors.Add("Es wurde keine Bezeichnung angegeben.")
        Exit Property
      End If
      If _SQLStatement.Trim = "" Then
        CanStore = False
        LastCanStoreErrors.Add("Es wurde kein SQL-Statement angegeben.")
        Exit Property
      End If
      If _ID_TableType = 0 Then
        CanStore = False
        LastCanStoreErrors.Add("Es wurde kein Tabellentyp angegeben.")
        Exit Property
      End If
      If _ID_User = 0 Then
        CanStore = False
        LastCanStoreErrors.Add("Es wurde kein Benutzer angegeben.")
        Exit Property
      End If
      Dim SQLStatementCurrent As String
      ' When no row has this ID, the query is treated as new: it runs the duplicate check against
      ' existing rows and exits.
      If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "ID_SQL", "tblUserSQL", "ID_SQL=" & _ID_SQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) = 0 Then
        Select Case Application.Database.DBMS
          Case eDBMS.eOracle, eDBMS.eSQLServer
            ' On Oracle and SQL Server, both sides go through UPPER, so statements that differ
            ' only in letter case still count as duplicates.
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "ID_SQL", "tblUserSQL", "LTRIM(RTRIM(UPPER(SQLStatement))) LIKE UPPER(" & _SQLStatement.Trim.FormatValue(True, True, , Application.Database.DBMS) & ") AND ID_TableType=" & _ID_TableType & " AND ID_User=" & _ID_User, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False) > 0 Then
              CanStore = False
              LastCanStoreErrors.Add("Das angegebene SQL-Statement ist bereits vorhanden.")
            End If
          Case eDBMS.eMySQL
            ' On MySQL, the stored column is cast to varchar(max) before trimming, and no UPPER is
            ' applied on either side.
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "ID_SQL", "tblUserSQL", "LTRIM(RTRIM(CAST(SQLStatement AS varchar(max)))) LIKE " & _SQLStatement.Trim.FormatValue(True, True, , Application.Database.DBMS) & " AND ID_TableType=" & _ID_TableType & " AND ID_User=" & _ID_User, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False) > 0 Then
              CanStore = False
              LastCanStoreErrors.Add("Das angegebene SQL-Statement ist bereits vorhanden.")
            End If
          Case Else
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "ID_SQL", "tblUserSQL", "LTRIM(RTRIM(SQLStatement)) LIKE " & _SQLStatement.Trim.FormatValue(True, True, , Application.Database.DBMS) & " AND ID_TableType=" & _ID_TableType & " AND ID_User=" & _ID_User, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False) > 0 Then
              CanStore = False
              LastCanStoreErrors.Add("Das angegebene SQL-Statement ist bereits vorhanden.")
            End If
        End Select
        Exit Property
      Else
        ' For an existing row, the stored statement is loaded; a database null becomes "" and the
        ' text is trimmed for comparison.
        SQLStatementCurrent = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "SQLStatement", "tblUserSQL", "ID_SQL=" & _ID_SQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "").ToString.Trim
      End If
      ' The duplicate check runs only when the statement differs from the stored one, so saving a
      ' renamed query with an unchanged statement passes.
      If SQLStatementCurrent <> _SQLStatement Then
        Select Case Application.Database.DBMS
          Case eDBMS.eOracle, eDBMS.eSQLServer
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "ID_SQL", "tblUserSQL", "LTRIM(RTRIM(UPPER(SQLStatement))) LIKE UPPER(" & _SQLStatement.Trim.FormatValue(True, True, , Application.Database.DBMS) & ") AND ID_TableType=" & _ID_TableType & " AND ID_User=" & _ID_User, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False) > 0 Then
              CanStore = False
              LastCanStoreErrors.Add("Das angegebene SQL-Statement ist bereits vorhanden.")
            End If
          Case eDBMS.eMySQL
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "ID_SQL", "tblUserSQL", "LTRIM(RTRIM(CAST(SQLStatement AS varchar(max)))) LIKE " & _SQLStatement.Trim.FormatValue(True, True, , Application.Database.DBMS) & " AND ID_TableType=" & _ID_TableType & " AND ID_User=" & _ID_User, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False) > 0 Then
              CanStore = False
              LastCanStoreErrors.Add("Das angegebene SQL-Statement ist bereits vorhanden.")
            End If
          Case Else
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "ID_SQL", "tblUserSQL", "LTRIM(RTRIM(SQLStatement)) LIKE " & _SQLStatement.Trim.FormatValue(True, True, , Application.Database.DBMS) & " AND ID_TableType=" & _ID_TableType & " AND ID_User=" & _ID_User, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False) > 0 Then
              CanStore = False
              LastCanStoreErrors.Add("Das angegebene SQL-Statement ist bereits vorhanden.")
            End If

        End Select
      End If
    End Get
  End Property
  '----------------------------------------------------------------------------------------------------
  Public ReadOnly Property HasChanges As Boolean
    Get
      Return _HasChanges
    End Get
  End Property
  '----------------------------------------------------------------------------------------------------
  Public Property ID_TableType As clsEnums.eUserSQLTableType
    Get
      Return _ID_TableType
    End Get
    Set(value As clsEnums.eUserSQLTableType)
      ' Enum and integer setters mark a change only when the new value differs from the current
      ' one.
      If _ID_TableType <> value Then
        _ID_TableType = value
        _HasChanges = True
      End If
    End Set
  End Property
  '----------------------------------------------------------------------------------------------------
  Public Property ID_User As Integer
    Get
      Return _ID_User
    End Get
    Set(value As Integer)
      If _ID_User <> value Then
        _ID_User = value
        _HasChanges = True
      End If
    End Set
  End Property
  '----------------------------------------------------------------------------------------------------
  Public Property SQLStatement As String
    Get
      Return _SQLStatement
    End Get
    Set(value As String)
      ' String setters compare the trimmed value, so adding or removing surrounding spaces does
      ' not mark a change. A value of Nothing would raise an exception at Trim.
      If _SQLStatement <> value.Trim Then
        _SQLStatement = value.Trim
        _HasChanges = True
      End If
    End Set
  End Property
  '----------------------------------------------------------------------------------------------------
  Public Property SQLName As String
    Get
      Return _SQLName
    End Get
    Set(value As String)
      If _SQLName <> value.Trim Then
        _SQLName = value.Trim
        _HasChanges = True
      End If
    End Set
  End Property
  '----------------------------------------------------------------------------------------------------
  Public Property Description As String
    Get
      Return _Description
    End Get
    Set(value As String)
      If _Description <> value.Trim Then
        _Description = value.Trim
        _HasChanges = True
      End If
    End Set
  End Property
  '----------------------------------------------------------------------------------------------------
  Public Property ID_SQL As Integer
    Get
      Return _ID_SQL
    End Get
    Set(value As Integer)
      ' Setting the ID reloads the whole record and discards unsaved edits. If no row matches, the
      ' other fields are cleared but the new ID is kept, because ClearData does not touch _ID_SQL.
      _ID_SQL = value
      ReadFromDatabase()
    End Set
  End Property
  '----------------------------------------------------------------------------------------------------
  Public Sub New(Application As clsApplication)
    Me.Application = Application
    ' Starts an empty, unsaved query with ID 0 and no changes.
    ClearData()
  End Sub
  '----------------------------------------------------------------------------------------------------
  Public Sub New(Application As clsApplication, ID_SQL As Integer)
    Me.Application = Application
    _ID_SQL = ID_SQL
    ' Assigns the field directly instead of the property, so the record is loaded once.
    ReadFromDatabase()
  End Sub
  '----------------------------------------------------------------------------------------------------
  Public Sub New(Application As clsApplication, SQLName As String, SQLStatement As String, Description As String, ID_User As Integer, ID_TableType As clsEnums.eUserSQLTableType)
    Me.Application = Application
    ' Clearing first and then assigning through the properties makes each argument that differs
    ' from the cleared default set _HasChanges. For example, SQLName "Q1" differs from "", so
    ' Store will write. If every argument equals its default, Store returns True without writing.
    ClearData()
    _ID_SQL = 0
    Me.SQLName = SQLName
    Me.SQLStatement = SQLStatement
    Me.Description = Description
    Me.ID_User = ID_User
    Me.ID_TableType = ID_TableType
  End Sub
  '----------------------------------------------------------------------------------------------------
  Private Sub ReadFromDatabase()
    ' Clearing first means any early exit below leaves empty fields rather than stale ones from an
    ' earlier load.
    ClearData()
    If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
    If _ID_SQL = 0 Then Exit Sub
    Dim DS As DataSet
    DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblUserSQL WHERE ID_SQL=" & _ID_SQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction)
    If DS Is Nothing Then
      ClearData()
      Exit Sub
    End If
    If DS.Tables(0).Rows.Count = 0 Then
      ClearData()
      Exit Sub
    End If
    With DS.Tables(0).Rows(0)
      ' NZ replaces database nulls. A null table type becomes tblDaten, not the 0 that ClearData
      ' uses.
      _ID_SQL = NZ(.Item("ID_SQL"), 0)
      _ID_TableType = NZ(.Item("ID_TableType"), clsEnums.eUserSQLTableType.tblDaten)
      _ID_User = NZ(.Item("ID_User"), 0)
      _SQLName = NZ(.Item("SQLName"), "")
      _SQLStatement = NZ(.Item("SQLStatement"), "")
      _Description = NZ(.Item("Description"), "")
      ' A freshly loaded record counts as unchanged until a setter alters it.
      _HasChanges = False
    End With
  End Sub
  '----------------------------------------------------------------------------------------------------
  Public Function Store() As Boolean
    Dim SB As New Text.StringBuilder
    ' A missing user is filled with the current user's ID before validation. This assignment
    ' bypasses the setter and so does not set _HasChanges.
    If _ID_User = 0 Then _ID_User = Application.User.ID_User
    If Application.Database.OLEDBConnection Is Nothing Then
      LastCanStoreErrors.Clear()
      Return False
    End If
    ' With nothing changed, Store reports success without touching the database; CanStore is not
    ' evaluated.
    If _HasChanges = False Then Return True
    If CanStore = False Then Return False
    Dim Description As String = _Description.Trim
    Dim SQLStatement As String = _SQLStatement.Trim
    Select Case Application.Database.DBMS
      Case eDBMS.eOracle
        Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
        ' On Oracle, a text over 4000 characters is registered in full with OracleUpdateCLOB_Add,
        ' and only its first 4000 characters go into the INSERT or UPDATE. A 5000-character
        ' statement is written as its first 4000 characters, and the full text is handed to the
        ' helper.
        If Description.Length > 4000 Then
          Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblUserSQL", "Description", Description, "ID_SQL=" & _ID_SQL)
          Description = Description.Substring(0, 4000)
        End If
        If SQLStatement.Length > 4000 Then
          Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblUserSQL", "SQLStatement", SQLStatement, "ID_SQL=" & _ID_SQL)
          SQLStatement = SQLStatement.Substring(0, 4000)
        End If
    End Select
    ' INSERT or UPDATE is chosen by whether a row with this ID exists, not by whether the ID is 0.
    ' A nonzero ID with no row is inserted under that same ID.
    If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "ID_SQL", "tblUserSQL", "ID_SQL=" & _ID_SQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) = 0 Then
      ' A new ID is one more than the current maximum; with a maximum of 17, the new row gets 18.
      If _ID_SQL = 0 Then _ID_SQL = Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, "ID_SQL", "tblUserSQL", , Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) + 1
      SB.Append("INSERT INTO tblUserSQL (")
      SB.Append("ID_SQL,SQLName,Description,SQLStatement,ID_User,ID_TableType")
      SB.Append(") VALUES (")
      ' All text values are formatted through FormatValue with the eAccess setting, whatever the
      ' actual DBMS. The statement passes additional arguments, including one derived from the
      ' current DBMS.
      SB.Append(_ID_SQL & "," &
                 _SQLName.FormatValue(True, True, , eDBMS.eAccess) & "," &
                 Description.FormatValue(True, True, , eDBMS.eAccess) & "," &
                 SQLStatement.FormatValue(True, True, , eDBMS.eAccess, CBool(Application.Database.DBMS), True) & "," &
                 _ID_User & "," &
                 _ID_TableType)
      SB.Append(")")
      Application.NetObjects.Query.InitQuery(SB.ToString)
    Else
      SB.Append("UPDATE tblUserSQL SET ")
      SB.Append("SQLName=" & _SQLName.FormatValue(True, True, , eDBMS.eAccess) & "," &
                "Description=" & Description.FormatValue(True, True, , eDBMS.eAccess) & "," &
                "SQLStatement=" & SQLStatement.FormatValue(True, True, , eDBMS.eAccess, CBool(Application.Database.DBMS), True) & ",")
      SB.Append("ID_User=" & _ID_User & "," &
                "ID_TableType=" & _ID_TableType)
      SB.Append(" WHERE ID_SQL=" & _ID_SQL)
      Application.NetObjects.Query.InitQuery(SB.ToString)
    End If
    ' Success means at least one row was affected. Only then are the pending Oracle CLOB updates
    ' processed and the change flag reset.
    If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
      Select Case Application.Database.DBMS
        Case eDBMS.eOracle
          Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
      End Select
      _HasChanges = False
      Return True
    End If
    ' On failure, pending Oracle CLOB updates are dropped and _HasChanges stays True, so a later
    ' Store call tries again.
    Select Case Application.Database.DBMS
      Case eDBMS.eOracle
        Application.NetObjects.Functions.OracleUpdateCLOB_Clear()
    End Select
    Return False
  End Function
  '----------------------------------------------------------------------------------------------------
  Private Sub ClearData()
    ' _ID_SQL is left untouched, so clearing keeps the record's identity. The table type of 0 does
    ' not pass CanStore.
    _ID_TableType = 0
    _ID_User = 0
    _SQLName = ""
    _SQLStatement = ""
    _Description = ""
    _HasChanges = False
  End Sub
  '----------------------------------------------------------------------------------------------------
  Public Function Delete() As Boolean
    ' The database admin group can delete any query by ID. Other users delete only rows whose
    ' ID_User matches the current user.
    If Application.User.UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4 Then
      Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblUserSQL WHERE ID_SQL=" & _ID_SQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
    Else
      Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblUserSQL WHERE ID_SQL=" & _ID_SQL & " AND ID_User=" & Application.User.ID_User, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
    End If
    ' The result is True whether or not a row was removed, and this object's fields are left as
    ' they were.
    Return True
  End Function
End Class
