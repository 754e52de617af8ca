' Reports the server-side license stored in a database. Once a connection is set and marked
' checked, most read-only properties fetch one column of the tblLicense row that matches AppTitle
' and AppEdition through clsAccess.DLookup. The match is exact on SQL Server and wrapped in UPPER
' on Oracle and PostgreSQL. The clsAccess and clsRegistry helpers are created on first use and
' then reused. The checksum, license ID and license GUID are cached after their first non-empty
' result, while the licensee and the dates are queried on every read. License_Status gathers all
' of these, plus the license-data check and the app rights, into a German multi-line text.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace Components

    Partial Public Class clsDataBaseLicense

        Public Event AddTraceLog As AddTraceLogEventHandler
        Public Event AddErrorLog As AddErrorLogEventHandler
        Public Event ShowLicenseMessage As ShowLicenseMessageEventHandler

        ''' <summary>
        ''' Declared WithEvents so that events raised by the clsAccess instance can be handled by
        ''' this class. It is only assigned inside the Access property, so code that uses _Acc
        ''' directly depends on Access having been read first.
        ''' </summary>
        Private WithEvents _Acc As clsAccess
        Private _Reg As clsRegistry

        ''' <summary>
        ''' Held as Object and classified by Access.DBMS. While it is Nothing, nearly every property
        ''' below returns an empty string, 0 or Nothing instead of querying.
        ''' </summary>
        Private _Connection As Object

        Private _DataSet_Users As DataSet

        Public Property WriteEventLogs As Boolean

        Public ReadOnly Property CheckSum() As String
            Get
                ' A blank value means not yet computed. A blank result from
                ' Checksum_ConnectionData is therefore not cached, and the checksum is recomputed
                ' on every read until it is non-blank.
                If _ConnectionCheckSum.Trim = "" Then
                    _ConnectionCheckSum = Checksum_ConnectionData()
                End If
                Return _ConnectionCheckSum
            End Get
        End Property

        Public ReadOnly Property DBMS() As eDBMS
            Get
                ' Returning Nothing from a property typed as an enum yields the enum's zero value,
                ' not a null.
                If _Connection Is Nothing Then
                    Return Nothing
                Else
                    Return Access.DBMS(_Connection)
                End If
            End Get
        End Property

        Private ReadOnly Property Access As clsAccess
            Get
                ' Lazy creation means the first read of any property that goes through Access also
                ' initialises _Acc for the lookups that follow.
                If _Acc Is Nothing Then
                    _Acc = New clsAccess
                End If
                Return _Acc
            End Get
        End Property

        Private ReadOnly Property Registry As clsRegistry
            Get
                If _Reg Is Nothing Then
                    _Reg = New clsRegistry
                End If
                Return _Reg
            End Get
        End Property

        Public ReadOnly Property Proxy As clsProxyProperties
            Get
                ' A new object is built on every read. When the license data has no GUID, it is
                ' returned with only its default values.
                Dim P As New clsProxyProperties

                Dim Info As clsDataBaseLicenseData = GetLicenseData()
                If Info.GUID_License.Trim = "" Then
                    Return P
                Else
                    With P
                        ' ProxyType is assigned only when Proxy_Modus is numeric and otherwise
                        ' keeps its default. Port, password, user name and URL are copied
                        ' unchecked.
                        If IsNumber(Info.Proxy_Modus) Then
                            .ProxyType = Info.Proxy_Modus
                        Else
                            'Nothing
                        End If
                        .Port = Info.Proxy_Port
                        .Password = Info.Proxy_Password
                        .UserName = Info.Proxy_Benutzer
                        .URL = Info.Proxy_URL
                    End With
                End If

                Return P
            End Get
        End Property

        Public ReadOnly Property Connection As Object
            Get
                Return _Connection
            End Get
        End Property

        Public ReadOnly Property ConnectionChecked() As Boolean
            Get
                Return _ConnectionChecked
            End Get
        End Property

        'Schlüssel des letzten Fehlers
        Public ReadOnly Property LastLicenseCheckError As String
            Get
                Return _LastLicenseCheckError
            End Get
        End Property

#Region "Lizenz-Eigenschaften"

        Public ReadOnly Property License_Checksum_DB As String
            Get
                ' Returns the checksum stored with the license data. License_Checksum_Data
                ' recomputes one from the same data, and License_Status prints both so that a
                ' mismatch can be seen.
                Dim LicData As clsDataBaseLicenseData = GetLicenseData()
                If LicData.GUID_License.Trim = "" Then
                    Return ""
                Else
                    Return LicData.DBData_CheckSum
                End If
            End Get
        End Property

        Public ReadOnly Property License_Checksum_Data As String
            Get
                Dim LicData As clsDataBaseLicenseData = GetLicenseData()
                If LicData.GUID_License.Trim = "" Then
                    Return ""
                Else
                    ' Checksum_Data is recalculated from the current license data on each read, so
                    ' it reflects any edits made since the stored checksum was written.
                    Return Checksum_Data(LicData)
                End If
            End Get
        End Property

        Public ReadOnly Property ConnectionHost As String
            Get
                ' Host, instance and database name share one pattern: "" when there is no
                ' connection or the field was never set, otherwise the stored value.
                If _Connection Is Nothing Then
                    Return ""
                ElseIf _ConnectionHost Is Nothing Then
                    Return ""
                Else
                    Return _ConnectionHost
                End If
            End Get
        End Property

        Public ReadOnly Property ConnectionInstance As String
            Get
                If _Connection Is Nothing Then
                    Return ""
                ElseIf _ConnectionInstance Is Nothing Then
                    Return ""
                Else
                    Return _ConnectionInstance
                End If
            End Get
        End Property

        Public ReadOnly Property ConnectionDataBase As String
            Get
                If _Connection Is Nothing Then
                    Return ""
                ElseIf _ConnectionDataBase Is Nothing Then
                    Return ""
                Else
                    Return _ConnectionDataBase
                End If
            End Get
        End Property

        Public ReadOnly Property ID_License() As Integer
            Get
                ' ID_License uses 0 both as "not loaded yet" and as the result of a missing row.
                ' NZ turns a missing row into 0, so in that case the lookup runs again on every
                ' read. Any other DBMS also leaves 0.
                If _Connection Is Nothing Then
                    Return 0
                ElseIf Not _ConnectionChecked Then
                    Return 0
                Else
                    If _ID_License = Nothing Then
                        Select Case Access.DBMS(_Connection)
                            Case eDBMS.eSQLServer
                                ' Single quotes in the title are doubled to keep the SQL literal
                                ' intact, so a title ab'c becomes 'ab''c'. AppEdition is appended
                                ' as a bare number.
                                _ID_License = NZ(Access.DLookup(_Connection, "ID_License", "tblLicense", "AppTitle='" & Replace(AppTitle, "'", "''") & "' AND AppEdition=" & AppEdition, 0, Nothing, True), 0)
                            Case eDBMS.eOracle
                                ' Oracle and PostgreSQL apply UPPER to both sides, so a stored
                                ' title "DEMO" matches an AppTitle of "Demo". The SQL Server
                                ' filter compares without UPPER.
                                _ID_License = NZ(Access.DLookup(_Connection, "ID_License", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), 0)
                            Case eDBMS.ePostGreSQL
                                _ID_License = NZ(Access.DLookup(_Connection, "ID_License", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), 0)
                            Case Else
                                'Nothing
                        End Select
                    Else
                        'Nothing
                    End If
                    Return _ID_License
                End If
            End Get
        End Property

        'GUID der Server-Lizenz
        Public ReadOnly Property GUID_License() As String
            Get
                If _Connection Is Nothing Then
                    Return ""
                ElseIf Not _ConnectionChecked Then
                    Return ""
                Else
                    ' The GUID is cached once non-blank. A blank or missing value is looked up
                    ' again on each read.
                    If _GUID_License.Trim = "" Then
                        ' Access.DBMS in the Select Case runs before the branch body, so _Acc
                        ' already exists when _Acc.DLookup is called below.
                        Select Case Access.DBMS(_Connection)
                            Case eDBMS.eSQLServer
                                _GUID_License = NZ(_Acc.DLookup(_Connection, "GUID_License", "tblLicense", "AppTitle='" & Replace(AppTitle, "'", "''") & "' AND AppEdition=" & AppEdition, 0, Nothing, True), "").ToString
                            Case eDBMS.eOracle
                                _GUID_License = NZ(_Acc.DLookup(_Connection, "GUID_License", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), "").ToString
                            Case eDBMS.ePostGreSQL
                                _GUID_License = NZ(_Acc.DLookup(_Connection, "GUID_License", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), "").ToString
                            Case Else
                                'Nothing
                        End Select
                    Else
                        'Nothing
                    End If
                    Return _GUID_License
                End If
            End Get
        End Property

        Public ReadOnly Property Licensee As String
            Get
                If _Connection Is Nothing Then
                    Return ""
                ElseIf Not _ConnectionChecked Then
                    Return ""
                Else
                    ' The licensee is not cached, so every read sends a query. An unrecognised
                    ' DBMS falls through to the "" below.
                    Select Case Access.DBMS(_Connection)
                        Case eDBMS.eSQLServer
                            Return NZ(_Acc.DLookup(_Connection, "Licensee", "tblLicense", "AppTitle='" & Replace(AppTitle, "'", "''") & "' AND AppEdition=" & AppEdition, 0, Nothing, True), "").ToString
                        Case eDBMS.eOracle
                            Return NZ(_Acc.DLookup(_Connection, "Licensee", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), "").ToString
                        Case eDBMS.ePostGreSQL
                            Return NZ(_Acc.DLookup(_Connection, "Licensee", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), "").ToString
                        Case Else
                            'Nothing
                    End Select
                    Return ""
                End If
            End Get
        End Property

        Public ReadOnly Property SyncValidtyDate As Date?
            Get
                ' Does not check the connection and always has a value. It is today minus
                ' DBData_InValidDays days: with 30, the result is the date 30 days before today.
                ' Now.Date drops the time of day.
                Dim data As clsDataBaseLicenseData = GetLicenseData()
                ' A negative day count moves the result into the future, because the count is
                ' multiplied by -1 before DateAdd.
                Return DateAdd(DateInterval.Day, (data.DBData_InValidDays * (-1)), Now.Date)
            End Get
        End Property

        'Nutzungsbeschränkung (Server) bis zum Datum...
        Public ReadOnly Property ValidtyDate As Date?
            Get
                ' ValidtyDate, NextSyncDate and LastSyncDate each run a fresh lookup on every
                ' read. DBValueToNullableDate converts the raw column value, and an unrecognised
                ' DBMS gives Nothing.
                If _Connection Is Nothing Then
                    Return Nothing
                ElseIf Not _ConnectionChecked Then
                    Return Nothing
                Else
                    Select Case Access.DBMS(_Connection)
                        Case eDBMS.eSQLServer
                            Return DBValueToNullableDate(_Acc.DLookup(_Connection, "ValidityDate", "tblLicense", "AppTitle='" & Replace(AppTitle, "'", "''") & "' AND AppEdition=" & AppEdition, 0, Nothing, True), False)
                        Case eDBMS.eOracle
                            Return DBValueToNullableDate(_Acc.DLookup(_Connection, "ValidityDate", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), False)
                        Case eDBMS.ePostGreSQL
                            Return DBValueToNullableDate(_Acc.DLookup(_Connection, "ValidityDate", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), False)
                        Case Else
                            Return Nothing
                    End Select
                End If

            End Get
        End Property

        Public ReadOnly Property NextSyncDate As Date?
            Get
                If _Connection Is Nothing Then
                    Return Nothing
                ElseIf Not _ConnectionChecked Then
                    Return Nothing
                Else
                    Select Case Access.DBMS(_Connection)
                        Case eDBMS.eSQLServer
                            Return DBValueToNullableDate(_Acc.DLookup(_Connection, "NextSyncDate", "tblLicense", "AppTitle='" & Replace(AppTitle, "'", "''") & "' AND AppEdition=" & AppEdition, 0, Nothing, True), False)
                        Case eDBMS.eOracle
                            Return DBValueToNullableDate(_Acc.DLookup(_Connection, "NextSyncDate", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), False)
                        Case eDBMS.ePostGreSQL
                            Return DBValueToNullableDate(_Acc.DLookup(_Connection, "NextSyncDate", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), False)
                        Case Else
                            Return Nothing
                    End Select
                End If

            End Get
        End Property

        Public ReadOnly Property LastSyncDate As Date?
            Get
                If _Connection Is Nothing Then
                    Return Nothing
                ElseIf Not _ConnectionChecked Then
                    Return Nothing
                Else
                    Select Case Access.DBMS(_Connection)
                        Case eDBMS.eSQLServer
                            Return DBValueToNullableDate(_Acc.DLookup(_Connection, "LastSyncDate", "tblLicense", "AppTitle='" & Replace(AppTitle, "'", "''") & "' AND AppEdition=" & AppEdition, 0, Nothing, True), False)
                        Case eDBMS.eOracle
                            Return DBValueToNullableDate(_Acc.DLookup(_Connection, "LastSyncDate", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), False)
                        Case eDBMS.ePostGreSQL
                            Return DBValueToNullableDate(_Acc.DLookup(_Connection, "LastSyncDate", "tblLicense", "UPPER(AppTitle)=UPPER('" & Replace(AppTitle, "'", "''") & "') AND AppEdition=" & AppEdition, 0, Nothing, True), False)
                        Case Else
                            Return Nothing
                    End Select
                End If

            End Get
        End Property

        Private _AppTitle As String
        ''' <summary>
        ''' Together with AppEdition, this forms the key of every tblLicense lookup in this class. A
        ''' blank title makes the lookups search for an empty title.
        ''' </summary>
        Public ReadOnly Property AppTitle As String
            Get
                Return _AppTitle
            End Get
        End Property

        Private _AppEdition As Integer
        Public ReadOnly Property AppEdition As Integer
            Get
                Return _AppEdition
            End Get
        End Property

#End Region

#Region "Connection-Eigenschaften"

        Public ReadOnly Property ConnectionString As String
            Get
                Dim connStr As String = ""
                ' The connection string is kept encrypted and decrypted on every read. A blank
                ' stored value returns "" without calling ConnectionString_Decrypt.
                If _ConnectionString.Trim = "" Then
                    Return ""
                Else
                    Return Access.ConnectionString_Decrypt(_ConnectionString)
                End If
            End Get
        End Property

#End Region

        Public ReadOnly Property Messages_IsAvailable As Boolean
            Get
                If _Connection Is Nothing Then
                    Return False
                ElseIf ConnectionChecked = False Then
                    Return False
                Else
                    ' Whether messages are available depends only on the table tblMessages
                    ' existing in the connected database, not on its contents.
                    Return Access.ExistTable(_Connection, "tblMessages", Nothing, False)
                End If
            End Get
        End Property

#Region "Status der Lizenz"

        Public ReadOnly Property License_Status() As String
            Get

                Dim status As New System.Text.StringBuilder

                ' The report is empty unless a connection string, a connection and a completed
                ' connection check are all present. These three checks run in that order.
                If ConnectionString.Trim = "" Then
                    Return ""
                ElseIf Connection Is Nothing Then
                    Return ""
                ElseIf ConnectionChecked = False Then
                    Return ""
                Else

                    status.Append("Datenbank-Host: " & ConnectionHost & vbNewLine)
                    ' Oracle labels the instance and database values as SID and Schema. SQL Server
                    ' and PostgreSQL use instance and database name. Any other DBMS prints neither
                    ' line.
                    Select Case DBMS
                        Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                            status.Append("Datenbank-Instance: " & ConnectionInstance & vbNewLine)
                            status.Append("Datenbank-Name: " & ConnectionDataBase & vbNewLine)
                        Case eDBMS.eOracle
                            status.Append("SID: " & ConnectionInstance & vbNewLine)
                            status.Append("Schema: " & ConnectionDataBase & vbNewLine)
                        Case Else

                    End Select
                    status.Append("-------------------------------------" & vbNewLine)
                    ' Reading CheckSum here may trigger the first checksum computation and cache
                    ' it.
                    status.Append("Datenbank-Checksumme: " & CheckSum & vbNewLine)
                    status.Append("-------------------------------------" & vbNewLine)
                    status.Append("Lizenztyp: MultiBaseCS-Server" & vbNewLine)
                    ' GUID_License may run a lookup here, and the GUID is passed through
                    ' FormatGUID_Std only for display.
                    status.Append("Lizenzschlüssel: " & FormatGUID_Std(GUID_License) & vbNewLine)
                    status.Append("Lizenznehmer: " & Licensee & vbNewLine)
                    ' Total, used and available counts come from three separate calls, so the
                    ' numbers can disagree if the data changes between them.
                    status.Append("Gesamtanzahl: " & Total_Licenses() & vbNewLine)
                    status.Append("Verwendet: " & Used_Licenses() & vbNewLine)
                    status.Append("Verfügbar: " & Available_Licenses(0, 0) & vbNewLine)

                    ' Each access to ValidtyDate, LastSyncDate or NextSyncDate runs its own query,
                    ' so HasValue and Value here mean two lookups per date.
                    If ValidtyDate.HasValue Then
                        ' The fixed format dd.MM.yyyy is used for every date regardless of the
                        ' current culture.
                        status.Append("Lizenz gültig bis: " & ValidtyDate.Value.ToString("dd.MM.yyyy") & vbNewLine)
                    End If
                    If LastSyncDate.HasValue Then
                        status.Append("Letzte Synchronisation: " & LastSyncDate.Value.ToString("dd.MM.yyyy") & vbNewLine)
                    End If
                    If NextSyncDate.HasValue Then
                        status.Append("Synchronisation gültig bis: " & NextSyncDate.Value.ToString("dd.MM.yyyy") & vbNewLine)
                    End If

                    status.Append("-------------------------------------" & vbNewLine)

                    ' The outcome of CheckLicenseData picks the branch. Both branches print the
                    ' stored and the recomputed checksum. The error line is added only on failure
                    ' and only when LastLicenseCheckError is not blank.
                    If CheckLicenseData() Then
                        status.Append("Lizenz gültig: Ja" & vbNewLine)
                        status.Append("Lizenz-Checksumme (Datenbank): " & License_Checksum_DB & vbNewLine)
                        status.Append("Lizenz-Checksumme (Lizenzdaten): " & License_Checksum_Data & vbNewLine)
                    Else
                        status.Append("Lizenz gültig: Nein" & vbNewLine)
                        If LastLicenseCheckError.Trim <> "" Then
                            status.Append("Lizenz-Fehlermeldung: " & LastLicenseCheckError & vbNewLine)
                        End If
                        status.Append("Lizenz-Checksumme (Datenbank): " & License_Checksum_DB & vbNewLine)
                        status.Append("Lizenz-Checksumme (Lizenzdaten): " & License_Checksum_Data & vbNewLine)
                    End If

                    status.Append("-------------------------------------" & vbNewLine)
                    ' Each line asks HasAppRight for one named right. IIf returns Object, hence
                    ' the ToString call.
                    status.Append("Änderungsschutz: " & IIf(HasAppRight("Änderungsschutz"), "Ja", "Nein").ToString & vbNewLine)
                    status.Append("BatBase-Zentrale: " & IIf(HasAppRight("BatBase"), "Ja", "Nein").ToString & vbNewLine)
                    status.Append("BirdBase-Zentrale: " & IIf(HasAppRight("BirdBase"), "Ja", "Nein").ToString & vbNewLine)
                    status.Append("FFH-Monitoring Untersuchungsgebiete bearbeiten: " & IIf(HasAppRight("FFH-Orte"), "Ja", "Nein").ToString & vbNewLine)
                    status.Append("Unterstützung für andere SQL-Datenbanken: " & IIf(HasAppRight("Oracle"), "Ja", "Nein").ToString & vbNewLine)
                    status.Append("Entwicklung: " & IIf(HasAppRight("Entwicklung"), "Ja", "Nein").ToString & vbNewLine)

                    ' ID_Owner is read once into a local so it is queried only once. Any value of
                    ' 0 or less is reported as "nicht vorhanden".
                    Dim IDOwner As Integer = ID_Owner()
                    If IDOwner > 0 Then
                        status.Append("ID_Owner: " & IDOwner & vbNewLine)
                    Else
                        status.Append("ID_Owner: nicht vorhanden" & vbNewLine)
                    End If

                    Return status.ToString
                End If
            End Get
        End Property

#End Region

    End Class

End Namespace
