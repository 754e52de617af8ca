' Queries the license database for active sessions and license counts, and builds the fingerprint
' strings that tie a license to a server and database. The public counting methods check
' _Connection, _ConnectionChecked and CheckLicenseData before querying. Available_Licenses first
' calls CheckSessions, then combines Used_Licenses and Total_Licenses. Each checksum method builds
' a delimited text from connection settings or server queries and returns its MD5 hash encoded as
' Base64, so a change in any part changes the checksum. Import_LicenseFile parses an XML file and
' passes it to Import_LicenseData.
Imports System.Text
Imports System.IO
Imports System.Xml.XPath
Imports System.Security.Cryptography
Imports System.DirectoryServices
Imports NORNERIO.Standard.BaseClasses
Imports System.Data.SqlServerCe

Namespace Components
Partial Public Class clsDataBaseLicense

#Region "Felder"
#End Region

#Region "Funktionen"
#Region "Öffentliche Funktionen"
  ''' <summary>
  ''' Rebuilds _DataSet_Users from sessions started within the last five minutes and returns it with
  ''' German display column names; on failure it sets ErrMsg and returns Nothing. The previous
  ''' dataset is disposed first, so a reference returned by an earlier call must not be used after
  ''' calling again.
  ''' </summary>
  Public Function GetUserDataset(ByRef ErrMsg As String) As DataSet
    If _DataSet_Users IsNot Nothing Then _DataSet_Users.Dispose()
    _DataSet_Users = Nothing

    If _Connection Is Nothing Then
      ErrMsg = "Die Verbindung zur Lizenzdatenbank ist nicht vorhanden."
      Return Nothing
    End If

    Dim dtNow As DateTime = DateTime.Now
    ' Cutoff for active sessions: at 10:00 only rows with SessionStart after 09:55 are returned.
    Dim DateMin As DateTime = DateAdd(DateInterval.Minute, -5, dtNow)

    ' The cutoff is concatenated directly into the WHERE clause, so FormatDate has to produce a
    ' date literal that this connection's SQL accepts.
    Dim StrDB As String = clsGlobalFunctions.FormatDate(DateMin, _Connection, False)

    Dim SQL As String
    ' SessionExclusive is selected only when the column exists, so the query works on license
    ' databases with or without it.
    If Access.ExistField(_Connection, "tblSession", "SessionExclusive", Nothing) Then
      '!!!ab 08.05.2018
      SQL = "SELECT UserName AS Benutzername, SessionStart AS Anmeldezeit, DataBaseName AS Datenbank, SessionExclusive AS SessionExclusive FROM tblSession WHERE (SessionStart > " & StrDB & ")"
    Else
      SQL = "SELECT UserName AS Benutzername, SessionStart AS Anmeldezeit, DataBaseName AS Datenbank FROM tblSession WHERE (SessionStart > " & StrDB & ")"
    End If
    _DataSet_Users = Access.GetDataSet(_Connection, SQL, 30, False, Nothing, True, 0)
    If _DataSet_Users Is Nothing Then
      ErrMsg = "Die Nutzerdaten konnten nicht von der Lizenzdatenbank abgefragt werden."
      Return Nothing
    End If

    ' Exclusive sessions are marked in the user name, e.g. "X" becomes "X (Exklusiv)", and a null
    ' flag counts as not exclusive. The flag column is then dropped so both schema variants return
    ' the same three columns.
    If Access.ExistField(_Connection, "tblSession", "SessionExclusive", Nothing) Then
      Dim row As DataRow
      For Each row In _DataSet_Users.Tables(0).Rows
        If CBool(clsGlobalFunctions.NZ(row("SessionExclusive"), 0)) Then row("Benutzername") = clsGlobalFunctions.NZ(row("Benutzername"), "").ToString & " (Exklusiv)"
      Next
      _DataSet_Users.Tables(0).Columns.Remove("SessionExclusive")
    End If

    With _DataSet_Users.Tables(0)
      ' Only Anmeldezeit gets a new name, "Letzte Aktivität"; the other two assignments keep their
      ' current names.
      If .Columns.Count > 0 Then
        .Columns("Benutzername").ColumnName = "Benutzername"
        .Columns("Anmeldezeit").ColumnName = "Letzte Aktivität"
        .Columns("Datenbank").ColumnName = "Datenbank"
      End If
    End With

    Return _DataSet_Users
  End Function

  ''' <summary>
  ''' Counts every session row for ID_License, without the five-minute cutoff used by
  ''' GetUserDataset. Returns 0 when the connection or license data is not ready, and -1 on an
  ''' exception, which Available_Licenses treats as no free license.
  ''' </summary>
  Public Function Used_Licenses() As Integer
    Try
      If _Connection Is Nothing Then Return 0
      If Not _ConnectionChecked Then Return 0
      If Not CheckLicenseData() Then Return 0

      Return Access.DCount(_Connection, "*", "tblSession", "ID_License=" & ID_License, 0, Nothing, True)
    Catch ex As Exception
      RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Used_Licenses", 0, 0, "")
      Return -1
    End Try
  End Function

  ''' <summary>
  ''' Reads CountLicenses from the valid tblLicense row that matches AppTitle and AppEdition. Single
  ''' quotes in AppTitle are doubled, so A'B becomes 'A''B' in the SQL literal. Unlike
  ''' Used_Licenses, an error returns 0 here.
  ''' </summary>
  Public Function Total_Licenses() As Integer
    Try
      If _Connection Is Nothing Then Return 0
      If Not _ConnectionChecked Then Return 0
      If Not CheckLicenseData() Then Return 0

      Return CInt(Access.DLookup(_Connection, "CountLicenses", "tblLicense", "AppTitle='" & Replace(AppTitle, "'", "''") & "' AND AppEdition=" & AppEdition & " AND LicenseValid=1", 0, Nothing, True))
    Catch ex As Exception
      RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Total_Licenses", 0, 0, "")
      Return 0
    End Try
  End Function

  ''' <summary>
  ''' Returns the number of free licenses and reports the used and maximum counts through the ByRef
  ''' parameters. Both are reset to 0 first, so every early return leaves them at 0.
  ''' </summary>
  Public Function Available_Licenses(Optional ByRef UsedLicenses As Integer = 0, Optional ByRef MaxLicenses As Integer = 0) As Integer
    Try
      UsedLicenses = 0
      MaxLicenses = 0

      If _Connection Is Nothing Then Return 0
      If Not _ConnectionChecked Then Return 0
      If Not CheckLicenseData() Then Return 0

      ' CheckSessions is called before counting, so any change it makes to the session data is
      ' already reflected in Used_Licenses.
      CheckSessions()

      Dim UsedLIC As Integer = Used_Licenses()
      ' A result of -1 means the count failed; 0 is returned and both ByRef values stay 0.
      If UsedLIC < 0 Then Return 0

      Dim MaxLIC As Integer = Total_Licenses()

      UsedLicenses = UsedLIC
      MaxLicenses = MaxLIC

      ' More sessions than licenses gives 0, never a negative value: 5 licenses with 7 sessions
      ' returns 0, while 5 with 3 returns 2.
      If MaxLIC < UsedLIC Then Return 0

      Return MaxLIC - UsedLIC
    Catch ex As Exception
      RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Available_Licenses", 0, 0, "")
      Return 0
    End Try
  End Function
#End Region

#Region "Private Funktionen"
  ''' <summary>
  ''' Fingerprint built from the configured host, instance and database name. Each is trimmed and
  ''' upper-cased, so differences in case or spacing in the settings give the same checksum. An
  ''' empty string means failure, and a message has already been raised.
  ''' </summary>
  Private Function Checksum_ConnectionData() As String
    Dim BldConnection As New System.Text.StringBuilder

    If _Connection Is Nothing Then
      RaiseEvent ShowLicenseMessage("Keine Datenbankverbindung vorhanden (Fehlercode: -41)")
      Return ""
    End If

    If Not _ConnectionChecked Then
      RaiseEvent ShowLicenseMessage("Datenbankverbindung nicht gültig (Fehlercode: -42)")
      Return ""
    End If

    BldConnection.Append("HOST:" & ConnectionHost.Trim.ToUpper & "|")
    BldConnection.Append("INSTANZ:" & ConnectionInstance.Trim.ToUpper & "|")
    BldConnection.Append("DATABASE:" & ConnectionDataBase.Trim.ToUpper & "|")

    If BldConnection.ToString.Trim = "" Then
      RaiseEvent ShowLicenseMessage("Keine Daten vorhanden (Fehlercode: -43)")
      Return ""
    End If

    'MD5-Hash des Strings bilden und anschließend base64-codieren und zurückgeben
    Return clsGlobalFunctions.ToBase64(clsGlobalFunctions.MD5StringHash(BldConnection.ToString, True))
  End Function

  ''' <summary>
  ''' Fingerprint taken from what SQL Server itself reports (default domain, server name, current
  ''' database), or from the configured host and database for Oracle and SQLite. These settings are
  ''' used as they are, without upper-casing. Any other DBMS leaves the builder empty and gets an
  ''' empty string back.
  ''' </summary>
  Private Function Checksum_Simple() As String
    Dim BldConnection As New System.Text.StringBuilder

    Dim ds As DataSet = Nothing
    Dim CheckProperty As String = ""

    Try
      If _Connection Is Nothing Then
        RaiseEvent ShowLicenseMessage("Keine Datenbankverbindung vorhanden (Fehlercode: -41)")
        Return ""
      End If

      If Not _ConnectionChecked Then
        RaiseEvent ShowLicenseMessage("Datenbankverbindung nicht gültig (Fehlercode: -42)")
        Return ""
      End If

      Select Case DBMS
        Case Enums.eDBMS.eSQLServer
          Dim DomainName As String = ""
          ' CheckProperty holds the query that is running, so the rethrown exception names the
          ' step that failed.
          CheckProperty = " Debug-Info: SELECT DEFAULT_DOMAIN()[DomainName]"
          ds = Access.GetDataSet(_Connection, "SELECT DEFAULT_DOMAIN()[DomainName]", 30, False, Nothing, True, 0)
          If ds IsNot Nothing Then
            If ds.Tables.Count > 0 Then
              If ds.Tables(0).Rows.Count > 0 Then
                ' An empty or missing result leaves the value empty, but the label is still
                ' appended, e.g. "DOM:|".
                DomainName = ds.Tables(0).Rows(0)(0).ToString.Trim
              End If
            End If
          End If
          BldConnection.Append("DOM:" & DomainName & "|")

          Dim ServerName As String = ""
          CheckProperty = " Debug-Info: SELECT SERVERPROPERTY ('ServerName')"
          ds = Access.GetDataSet(_Connection, "SELECT SERVERPROPERTY ('ServerName')", 30, False, Nothing, True, 0)
          If ds IsNot Nothing Then
            If ds.Tables.Count > 0 Then
              If ds.Tables(0).Rows.Count > 0 Then
                ServerName = ds.Tables(0).Rows(0)(0).ToString.Trim
              End If
            End If
          End If
          BldConnection.Append("SERVER:" & ServerName & "|")

          Dim DatabaseName As String = ""
          CheckProperty = " Debug-Info: SELECT DB_NAME()"
          ds = Access.GetDataSet(_Connection, "SELECT DB_NAME()", 30, False, Nothing, True, 0)
          If ds IsNot Nothing Then
            If ds.Tables.Count > 0 Then
              If ds.Tables(0).Rows.Count > 0 Then
                DatabaseName = ds.Tables(0).Rows(0)(0).ToString.Trim
              End If
            End If
          End If
          BldConnection.Append("DATABASE:" & DatabaseName & "|")

        Case Enums.eDBMS.eOracle, Enums.eDBMS.eSQLite
          BldConnection.Append("SERVER:" & ConnectionHost & "|")
          BldConnection.Append("DATABASE:" & ConnectionDataBase & "|")

      End Select

      If BldConnection.ToString.Trim = "" Then
        RaiseEvent ShowLicenseMessage("Keine Clusterdaten vorhanden (Fehlercode: -43)")
        Return ""
      End If

      'MD5-Hash des Strings bilden und anschließend base64-codieren und zurückgeben
      Return clsGlobalFunctions.ToBase64(clsGlobalFunctions.MD5StringHash(BldConnection.ToString, True))
    Catch ex As Exception
      RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Checksum_Simple", 0, 0, "")
      ' Errors are logged, then rethrown with code -44 and the last query text; Finally disposes
      ' whatever dataset ds holds at that point.
      Throw New Exception(ex.Message & " (Fehlercode: -44)" & CheckProperty, ex)
    Finally
      If ds IsNot Nothing Then ds.Dispose()
      ds = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Fingerprint of the server installation. For SQL Server it reads ProductCode, ProductID and
  ''' DigitalProductID from the server's registry through xp_regread, for Oracle it reads the
  ''' activation number from v$database, and for SQLite it uses the configured host and database.
  ''' Values are joined with #, or with | for SQLite.
  ''' </summary>
  Private Function Checksum_Normal() As String
    Dim BldProduct As New System.Text.StringBuilder
    Dim ds As DataSet
    Dim dbBuff() As Byte
    Dim strKey As String
    Dim CheckProperty As String

    Try
      If _Connection Is Nothing Then
        RaiseEvent ShowLicenseMessage("Keine Datenbankverbindung vorhanden (Fehlercode: -31)")
        Return ""
      End If

      If Not _ConnectionChecked Then
        RaiseEvent ShowLicenseMessage("Datenbankverbindung nicht gültig (Fehlercode: -32)")
        Return ""
      End If

      Select Case DBMS
        Case Enums.eDBMS.eSQLServer
          'Hier wird bei SQL-Server die Seriennummer aus der Registry gelesen
          'Alle Versionsnummern sind unterschiedlich.
          For i As Integer = 90 To 200 Step 10
            ' The first pass probes the version keys 90, 100, … 200 under Tools\Setup. An empty or
            ' missing result jumps to next_i and tries the next number. A key whose three reads
            ' all return rows ends the loop at Exit For. Values appended before a later read came
            ' back empty stay in the builder.
            CheckProperty = " Debug-Info: SOFTWARE\Microsoft\Microsoft SQL Server\" & i & "\Tools\Setup\ProductCode"
            ds = Access.GetDataSet(_Connection, "EXEC master.sys.xp_regread 'HKEY_LOCAL_MACHINE', 'SOFTWARE\Microsoft\Microsoft SQL Server\" & i & "\Tools\Setup', 'ProductCode'", 0, False, Nothing, False, 0)
            If ds Is Nothing Then
              'Nichts tun
              GoTo next_i
            End If

            If ds.Tables.Count = 0 Then GoTo next_i
            If ds.Tables(0).Rows.Count = 0 Then GoTo next_i

            ' The registry value is taken from column 1 of the first result row; a null value is
            ' skipped without ending the pass.
            If ds.Tables(0).Rows(0).Item(1) IsNot DBNull.Value Then
              BldProduct.Append(ds.Tables(0).Rows(0).Item(1).ToString.Trim & "#")
            End If

            CheckProperty = " Debug-Info: SOFTWARE\Microsoft\Microsoft SQL Server\" & i & "\Tools\Setup\ProductID"
            ds = Access.GetDataSet(_Connection, "EXEC master.sys.xp_regread 'HKEY_LOCAL_MACHINE', 'SOFTWARE\Microsoft\Microsoft SQL Server\" & i & "\Tools\Setup', 'ProductID'", 0, False, Nothing, False, 0)
            If ds Is Nothing Then
              'Nichts tun
              GoTo next_i
            End If

            If ds.Tables.Count = 0 Then GoTo next_i
            If ds.Tables(0).Rows.Count = 0 Then GoTo next_i

            If Not (ds.Tables(0).Rows(0).Item(1) Is DBNull.Value) Then
              BldProduct.Append(ds.Tables(0).Rows(0).Item(1).ToString.Trim & "#")
            End If

            CheckProperty = " Debug-Info: SOFTWARE\Microsoft\Microsoft SQL Server\" & i & "\Tools\Setup\DigitalProductID"
            ds = Access.GetDataSet(_Connection, "EXEC master.sys.xp_regread 'HKEY_LOCAL_MACHINE', 'SOFTWARE\Microsoft\Microsoft SQL Server\" & i & "\Tools\Setup', 'DigitalProductID'", 0, False, Nothing, False, 0)
            If ds Is Nothing Then
              'Nichts tun
              GoTo next_i
            End If

            If ds.Tables.Count = 0 Then GoTo next_i
            If ds.Tables(0).Rows.Count = 0 Then GoTo next_i

            If Not (ds.Tables(0).Rows(0).Item(1) Is DBNull.Value) Then
              'Der Binärwert kann nicht geladen werden, weil damit ein World-Overflow erzeugt wird.
              '(kann an bestimmten Versionsständen von Windows oder SQL-Server liegen oder sogar an der IL)
              dbBuff = CType(ds.Tables(0).Rows(0).Item(1), Byte())
              strKey = ""
              ' A conversion failure is only logged (code -34), and only when WriteEventLogs is
              ' set. strKey stays empty and an empty segment plus # is still appended, so the
              ' other values still determine the checksum.
              Try
                'Hier wird der World-Overflow meistens auftreten:
                strKey = clsGlobalFunctions.ByteArrayToString(dbBuff)
              Catch ex As Exception
                If WriteEventLogs Then clsGlobalFunctions.WriteToEventLog(AppTitle, ex.Message & " (Fehlercode: -34)", "", EventLogEntryType.Error, "Application")
              End Try
              If strKey.Trim = "" Then
                If WriteEventLogs Then clsGlobalFunctions.WriteToEventLog(AppTitle, "DigitalProductID konnte nicht ausgelesen werden (Fehlercode: -33)", "", EventLogEntryType.Error, "Application")
              End If
              BldProduct.Append(strKey.Trim & "#")
            End If

            Exit For
next_i:
          Next
          ' The second pass runs only when the first found nothing. It probes the instance keys
          ' MSSQL9.<instance> through MSSQL20.<instance> in upper case, e.g. instance sql01 with i
          ' = 11 gives MSSQL11.SQL01, using the same three reads and jump rules.
          If BldProduct.ToString.Trim = "" Then
            For i As Integer = 9 To 20
              strKey = ("MSSQL" & i & "." & _ConnectionInstance).ToUpper
              CheckProperty = " Debug-Info: SOFTWARE\Microsoft\Microsoft SQL Server\" & strKey & "\Setup\ProductCode"
              ds = Access.GetDataSet(_Connection, "EXEC master.sys.xp_regread 'HKEY_LOCAL_MACHINE', 'SOFTWARE\Microsoft\Microsoft SQL Server\" & strKey & "\Setup', 'ProductCode'", 0, False, Nothing, False, 0)
              If ds Is Nothing Then
                'Nichts tun
                GoTo next_ii
              End If

              If ds.Tables.Count = 0 Then GoTo next_ii
              If ds.Tables(0).Rows.Count = 0 Then GoTo next_ii

              If Not (ds.Tables(0).Rows(0).Item(1) Is DBNull.Value) Then
                BldProduct.Append(ds.Tables(0).Rows(0).Item(1).ToString.Trim & "#")
              End If

              CheckProperty = " Debug-Info: SOFTWARE\Microsoft\Microsoft SQL Server\" & strKey & "\Setup\ProductID"
              ds = Access.GetDataSet(_Connection, "EXEC master.sys.xp_regread 'HKEY_LOCAL_MACHINE', 'SOFTWARE\Microsoft\Microsoft SQL Server\" & strKey & "\Setup', 'ProductID'", 0, False, Nothing, False, 0)
              If ds Is Nothing Then
                'Nichts tun
                GoTo next_ii
              End If

              If ds.Tables.Count = 0 Then GoTo next_ii
              If ds.Tables(0).Rows.Count = 0 Then GoTo next_ii

              If Not (ds.Tables(0).Rows(0).Item(1) Is DBNull.Value) Then
                BldProduct.Append(ds.Tables(0).Rows(0).Item(1).ToString.Trim & "#")
              End If

              CheckProperty = " Debug-Info: SOFTWARE\Microsoft\Microsoft SQL Server\" & strKey & "\Setup\DigitalProductID"
              ds = Access.GetDataSet(_Connection, "EXEC master.sys.xp_regread 'HKEY_LOCAL_MACHINE', 'SOFTWARE\Microsoft\Microsoft SQL Server\" & strKey & "\Setup', 'DigitalProductID'", 0, False, Nothing, False, 0)
              If ds Is Nothing Then
                'Nichts tun
                GoTo next_ii
              End If

              If ds.Tables.Count = 0 Then GoTo next_ii
              If ds.Tables(0).Rows.Count = 0 Then GoTo next_ii

              If Not (ds.Tables(0).Rows(0).Item(1) Is DBNull.Value) Then
                'Der Binärwert kann nicht geladen werden, weil damit ein World-Overflow erzeugt wird.
                '(kann an bestimmten Versionsständen von Windows oder SQL-Server liegen oder sogar an der IL)
                dbBuff = CType(ds.Tables(0).Rows(0).Item(1), Byte())
                strKey = ""
                Try
                  'Hier wird der World-Overflow meistens auftreten:
                  strKey = clsGlobalFunctions.ByteArrayToString(dbBuff)
                Catch ex As Exception
                  If WriteEventLogs Then clsGlobalFunctions.WriteToEventLog(AppTitle, ex.Message & " (Fehlercode: -34)", "", EventLogEntryType.Error, "Application")
                End Try
                If strKey.Trim = "" Then
                  If WriteEventLogs Then clsGlobalFunctions.WriteToEventLog(AppTitle, "DigitalProductID konnte nicht ausgelesen werden (Fehlercode: -33)", "", EventLogEntryType.Error, "Application")
                End If
                BldProduct.Append(strKey.Trim & "#")
              End If

              Exit For
next_ii:
            Next
          End If

        ' A null activation number becomes an empty string, which leaves just # in the builder.
        Case Enums.eDBMS.eOracle
          'Hier wird bei Oracle die Aktivierungsnummer der Datenbankinstanz gebildet
          strKey = clsGlobalFunctions.NZ(Access.DLookup(_Connection, "ACTIVATION#", "v$database", "", 0, Nothing, False), "").ToString
          BldProduct.Append(strKey.Trim & "#")

        Case Enums.eDBMS.eSQLite
          'SQLite-Datenbankdateien können überall verschoben werden (wie eine Access-Datei)
          'Ab 23.02.2022: Pfad wird nicht mehr bei SQLite gecheckt, weil der Server auch beim Pfadwechsel resolutely bleiben soll.
          BldProduct.Append("SERVER:" & ConnectionHost & "|")
          BldProduct.Append("DATABASE:" & ConnectionDataBase & "|")

      End Select

      ' Reached with an empty builder when no registry key returned a value or the DBMS matched no
      ' case; code -33 is shown and an empty string is returned.
      If BldProduct.ToString.Trim = "" Then
        RaiseEvent ShowLicenseMessage("Keine Instancedaten vorhanden (Fehlercode: -33)")
        Return ""
      End If

      'MD5-Hash des Strings bilden und anschließend base64-codieren und zurückgeben
      Return clsGlobalFunctions.ToBase64(clsGlobalFunctions.MD5StringHash(BldProduct.ToString, True))
    Catch ex As Exception
      ' Every exception is wrapped with the method name and rethrown; nothing is logged here,
      ' unlike in Checksum_Simple.
      Throw New Exception("Checksum_Normal war nicht erfolgreich. " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Returns False with a message when the file is missing; otherwise it parses the file as XML and
  ''' returns the result of Import_LicenseData. Parse and import errors are logged and rethrown
  ''' wrapped, so callers get either a Boolean or an exception.
  ''' </summary>
  Public Function Import_LicenseFile(FileName As String) As Boolean
    Dim xDoc As XPathDocument
    Try
      If Not File.Exists(FileName) Then
        RaiseEvent ShowLicenseMessage("Die angegebene Lizenzdatei ist nicht vorhanden.")
        Return False
      End If

      xDoc = New XPathDocument(FileName)

      Return Import_LicenseData(xDoc, Nothing)
    Catch ex As Exception
      RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Import_LicenseFile", 0, 0, "")
      Throw New Exception("Import_LicenseFile war nicht erfolgreich.", ex)
    End Try
  End Function
#End Region
#End Region

End Class
End Namespace
