' Provides shared helpers for the partial clsGlobalFunctions class: mapping German federal-state
' enum values to two-letter codes, appending lines to text files, identifying a connection's
' database system and building an OLE DB style connection string from it, deriving an activation
' key, reading an application value from the registry, checking internet reachability, and
' converting between database values, strings and collections. The methods are independent and
' share no state. DBValueToDate is the only one that builds on another method here,
' DBValueToNullableDate. Most converters catch their own exceptions and return a neutral value (0,
' Nothing or an empty string) rather than throwing.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Text
Imports System.Net
Imports System.IO.File
Imports System.Data.SqlServerCe
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.PDF
Imports Oracle.ManagedDataAccess.Client
Imports Npgsql
Imports MySql.Data.MySqlClient
Imports System.Collections.Generic
Imports System.Web
Imports System.Security.Cryptography

Namespace Components
Partial Public Class clsGlobalFunctions


    ''' <summary>
    ''' Maps each state value to its two-letter code, for example eBundeslaender.BAYERN gives "BY".
    ''' Any value without a case, including undefined integers cast to the enum, gives an empty
    ''' string.
    ''' </summary>
    Public Shared Function GetBundeslandKuerzel(Bundesland As eBundeslaender) As String

        Select Case Bundesland

            Case eBundeslaender.AWZone
                Return "AW"

            Case eBundeslaender.Baden_Wuerttemberg
                Return "BW"

            Case eBundeslaender.BAYERN
                Return "BY"

            Case eBundeslaender.BERLIN
                Return "BE"

            Case eBundeslaender.BRANDENBURG
                Return "BB"

            Case eBundeslaender.BREMEN
                Return "HB"

            Case eBundeslaender.DEUTSCHLAND
                Return "DL"

            Case eBundeslaender.HAMBURG
                Return "HH"

            Case eBundeslaender.HESSEN
                Return "HE"

            Case eBundeslaender.MECKLENBURG_VORPOMMERN
                Return "MV"

            Case eBundeslaender.NIEDERSACHSEN
                Return "NI"

            Case eBundeslaender.NORDRHEIN_WESTFALEN
                Return "NW"

            Case eBundeslaender.RHEINLAND_PFALZ
                Return "RP"

            Case eBundeslaender.SAARLAND
                Return "SL"

            Case eBundeslaender.SACHSEN
                Return "SN"

            Case eBundeslaender.SACHSEN_ANHALT
                Return "ST"

            Case eBundeslaender.SCHLESWIG_HOLSTEIN
                Return "SH"

            Case eBundeslaender.THÜRINGEN
                Return "TH"

            Case Else
                Return ""

        End Select

    End Function


    ''' <summary>
    ''' Appends Line plus CRLF as UTF-8 bytes without a byte order mark. It returns False without
    ''' touching the disk when either argument is empty or only whitespace. A Nothing argument
    ''' throws at Trim. File system errors are not caught and reach the caller.
    ''' </summary>
    Public Shared Function WriteLineToFile(File As String, Line As String) As Boolean

        If Line.Trim = "" Then Return False
        If File.Trim = "" Then Return False

        ' An existing file is opened in Append mode so the write lands after the current content.
        ' A missing file is created by OpenOrCreate, so the write starts at offset 0 of a new
        ' file.
        If System.IO.File.Exists(File) Then

            Dim ProtFS As New System.IO.FileStream(File, IO.FileMode.Append)
            Dim ByteOutput As Byte() = New System.Text.UTF8Encoding().GetBytes(Line & vbCrLf)
            ProtFS.Write(ByteOutput, 0, ByteOutput.Length)
            ProtFS.Close()

        Else

            Dim ProtFS As New System.IO.FileStream(File, IO.FileMode.OpenOrCreate)
            Dim ByteOutput As Byte() = New System.Text.UTF8Encoding().GetBytes(Line & vbCrLf)
            ProtFS.Write(ByteOutput, 0, ByteOutput.Length)
            ProtFS.Close()

        End If

        Return True

    End Function


    ''' <summary>
    ''' Returns the connection string of a recognised ADO.NET connection object and an empty string
    ''' for anything else, including Nothing.
    ''' </summary>
    Public Shared Function GetConnectionString(Connection As Object) As String

        Dim ConStr As String = ""

        If TypeOf (Connection) Is OleDbConnection Then

            Dim Con As OleDbConnection = TryCast(Connection, OleDbConnection)
            If Not Con Is Nothing Then Return Con.ConnectionString

        ElseIf TypeOf (Connection) Is SqlClient.SqlConnection Then

            Dim Con As SqlClient.SqlConnection = TryCast(Connection, SqlClient.SqlConnection)
            If Not Con Is Nothing Then

                ConStr = Con.ConnectionString
                ' A provider prefix is added only for SQL Server, Oracle and Npgsql connections,
                ' which makes the string usable where an OLE DB style provider is expected. For
                ' example "Data Source=x;Initial Catalog=y" becomes "Provider=SQLOLEDB.1;Data
                ' Source=x;Initial Catalog=y". The check is case-insensitive, so a string that
                ' already names any provider is left unchanged.
                If Not ConStr.Trim.ToLower.Contains("provider=") Then ConStr = "Provider=SQLOLEDB.1;" & ConStr
                Return ConStr

            End If

        ElseIf TypeOf (Connection) Is SqlCeConnection Then

            Dim Con As SqlCeConnection = TryCast(Connection, SqlCeConnection)
            If Not Con Is Nothing Then Return Con.ConnectionString

        ElseIf TypeOf (Connection) Is OracleConnection Then

            Dim Con As OracleConnection = TryCast(Connection, OracleConnection)
            If Not Con Is Nothing Then

                ConStr = Con.ConnectionString
                If Not ConStr.Trim.ToLower.Contains("provider=") Then ConStr = "Provider=OraOLEDB.Oracle.1;" & ConStr
                Return ConStr

            End If

        ElseIf TypeOf (Connection) Is MySqlConnection Then

            Dim Con As MySqlConnection = TryCast(Connection, MySqlConnection)
            If Not Con Is Nothing Then Return Con.ConnectionString

        ElseIf TypeOf (Connection) Is NpgsqlConnection Then

            Dim Con As NpgsqlConnection = TryCast(Connection, NpgsqlConnection)
            If Not Con Is Nothing Then

                ConStr = Con.ConnectionString
                If Not ConStr.Trim.ToLower.Contains("provider=") Then ConStr = "Provider=Npgsql;" & ConStr
                Return ConStr

            End If

        End If

        Return ""

    End Function


    ''' <summary>
    ''' A Nothing connection returns Nothing. That becomes the enum's zero value, which is not
    ''' necessarily eDBMS.eUnbekannt.
    ''' </summary>
    Public Shared Function DBMS(Connection As Object) As eDBMS

        If Connection Is Nothing Then Return Nothing

        ' For OLE DB the connection class alone does not identify the database, so the provider
        ' name is inspected. Exact known names are tried first, then substring matches.
        If TypeOf (Connection) Is OleDbConnection Then

            Dim Con As OleDbConnection = TryCast(Connection, OleDbConnection)
            ' Both sides of each comparison are lowercased, so provider names match regardless of
            ' case.
            Dim CON_Provider As String = Con.Provider.ToString.Trim.ToLower

            If CON_Provider = "Microsoft.Jet.OLEDB.4.0".ToLower OrElse CON_Provider = "Microsoft.ACE.OLEDB.12.0".ToLower Then

                ' Jet and ACE serve both Access and dBase files. A connection string naming the
                ' "dBase IV" driver, in any case, is classified as dBase, and everything else is
                ' classified as Access.
                If Con.ConnectionString.ToLower.Contains("dBase IV".ToLower) Then
                    Return eDBMS.eDBase
                Else
                    Return eDBMS.eAccess
                End If

            ElseIf CON_Provider = "Microsoft.SQLSERVER.CE.OLEDB.3.5".ToLower Then

                Return eDBMS.eSQLServerCompact

            ElseIf CON_Provider = "Microsoft.SQLSERVER.CE.OLEDB.4.0".ToLower Then

                Return eDBMS.eSQLServerCompact

            ElseIf CON_Provider = "SQLOLEDB.1".ToLower Then

                Return eDBMS.eSQLServer

            ElseIf CON_Provider = "SQLNCLI.1".ToLower Then

                Return eDBMS.eSQLServer

            ElseIf CON_Provider = "SQLNCLI10.1".ToLower Then

                Return eDBMS.eSQLServer

            ElseIf CON_Provider = "OraOLEDB.Oracle.1".ToLower Then

                Return eDBMS.eOracle

            Else

                ' Catches provider names that only differ by version suffix. For example
                ' "OraOLEDB.Oracle" without ".1" misses the exact branch above but contains
                ' "oracle", so it gives eOracle. The order matters only when a name contains more
                ' than one of these fragments.
                If Con.Provider.ToString.ToLower.Contains("oracle") Then Return eDBMS.eOracle
                If Con.Provider.ToString.ToLower.Contains("sqloledb") Then Return eDBMS.eSQLServer
                If Con.Provider.ToString.ToLower.Contains("sqlncli") Then Return eDBMS.eSQLServer
                If Con.Provider.ToString.ToLower.Contains("jet") Then Return eDBMS.eAccess

                Return eDBMS.eUnbekannt

            End If

        ElseIf TypeOf (Connection) Is SqlClient.SqlConnection Then

            Return eDBMS.eSQLServer

        ElseIf TypeOf (Connection) Is SqlServerCe.SqlCeConnection Then

            Return eDBMS.eSQLServerCompact

        ElseIf TypeOf (Connection) Is Oracle.ManagedDataAccess.Client.OracleConnection Then

            Return eDBMS.eOracle

        ElseIf TypeOf (Connection) Is MySqlConnection Then

            Return eDBMS.eMySQL

        ElseIf TypeOf (Connection) Is NpgsqlConnection Then

            Return eDBMS.ePostGreSQL

        ElseIf TypeOf (Connection) Is SQLite.SQLiteConnection Then

            Return eDBMS.eSQLite

        Else

            Return eDBMS.eUnbekannt

        End If

    End Function


    ''' <summary>
    ''' Builds the key from the product ID followed by a character-shifted copy of it. The combined
    ''' string goes through clsActivation.SecureHash and then ProgCodeProf, and the result of that
    ''' call is returned.
    ''' </summary>
    Public Shared Function CreateActivationKey(ByVal sProductID As String) As String

        Dim ActivationClass As New clsActivation
        Dim sKey As String
        Dim i, ascii As Integer

        sKey = sProductID

        ' The loop runs once for each character, using Mid's 1-based positions.
        For i = 1 To Len(sProductID) + 1 - 1

            ' The shift depends on position: characters 1 to 9 move up by 5 codes, 10 to 19 by 10,
            ' and from 20 on by 15. For example "AB" gives 'A'(65)+5 = 'F' and 'B'(66)+5 = 'G', so
            ' sKey becomes "ABFG".
            If i < 10 Then

                ascii = Asc(Mid(sProductID, i, 1)) + 5

            ElseIf i < 20 Then

                ascii = Asc(Mid(sProductID, i, 1)) + 10
            Else

                ascii = Asc(Mid(sProductID, i, 1)) + 15

            End If

            sKey = sKey & Chr(ascii)

        Next

        Return ActivationClass.ProgCodeProf(ActivationClass.SecureHash(sKey))

    End Function


    ''' <summary>
    ''' Reads a value from HKEY_LOCAL_MACHINE through a chain of read-only subkeys, two of which are
    ''' named by ToBase64 of the application name and, if given, the version. The stored value is
    ''' passed through FromBase64 before it is returned. Two registry roots are tried in order, and
    ''' an empty string means neither holds the value.
    ''' </summary>
    Public Shared Function GetApplicationGUID(ByVal AppName As String, Optional AppVersion As String = "") As String

        Dim CertificateSubKey As String = "U3lzdGVtQ2VydGlmaWNhdGVzV0tB"

        Try

            Dim regKey As Microsoft.Win32.RegistryKey

            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(FromBase64("U09GVFdBUkVcV293NjQzMk5vZGVcTWljcm9zb2Z0"), False)
            If Not (regKey Is Nothing) Then

                regKey = regKey.OpenSubKey(FromBase64(CertificateSubKey), False)
                If Not (regKey Is Nothing) Then

                    regKey = regKey.OpenSubKey(ToBase64(AppName), False)

                    If Not (regKey Is Nothing) Then

                        ' An empty or whitespace AppVersion skips the version level, so the value
                        ' is read directly under the application key.
                        If Not AppVersion.Trim = "" Then regKey = regKey.OpenSubKey(ToBase64(AppVersion), False)

                        If Not (regKey Is Nothing) Then

                            Dim oKey As Object = regKey.GetValue(FromBase64("Q2VydA=="))

                            If Not (oKey Is Nothing) Then
                                Dim sKey As String = FromBase64(oKey.ToString.Trim)
                                Return sKey
                            End If

                        End If

                    End If

                End If

            End If

        Catch ex As System.Exception


        End Try

        ' Same chain as above, starting from the second root. This block only runs when the first
        ' lookup returned nothing.
        Try

            Dim regKey As Microsoft.Win32.RegistryKey

            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(FromBase64("U09GVFdBUkVcTWljcm9zb2Z0"), False)
            If Not (regKey Is Nothing) Then

                regKey = regKey.OpenSubKey(FromBase64(CertificateSubKey), False)
                If Not (regKey Is Nothing) Then

                    regKey = regKey.OpenSubKey(ToBase64(AppName), False)

                    If Not (regKey Is Nothing) Then

                        If Not AppVersion.Trim = "" Then regKey = regKey.OpenSubKey(ToBase64(AppVersion), False)

                        If Not (regKey Is Nothing) Then

                            Dim oKey As Object = regKey.GetValue(FromBase64("Q2VydA=="))

                            If Not (oKey Is Nothing) Then
                                Dim sKey As String = FromBase64(oKey.ToString.Trim)
                                Return sKey
                            End If

                        End If

                    End If

                End If

            End If

        Catch ex As System.Exception


        End Try

        Return ""

    End Function


    ''' <summary>
    ''' Appends the text plus CRLF to FileName, creating the file when it is missing. When AddTime
    ''' is set, the line is prefixed with the current time in long time format, without a date.
    ''' Errors opening or writing the file are thrown to the caller and are not reported as False.
    ''' </summary>
    Public Shared Function LogTextToFile(ByVal Log As String, ByVal FileName As String, Optional AddTime As Boolean = True) As Boolean

        Dim ProtFile As StreamWriter
        LogTextToFile = False

        ' Now write to the file
        ProtFile = New StreamWriter(FileName, True)

        If AddTime Then
            ProtFile.Write(Now.ToLongTimeString & ": " & Log & vbCrLf)
        Else
            ProtFile.Write(Log & vbCrLf)
        End If

        ProtFile.Close()

        Return True

    End Function


    ''' <summary>
    ''' Treats the network as reachable if either a ping or an HTTP request succeeds. The ping to
    ''' the URL's host runs first with a 2000 ms timeout.
    ''' </summary>
    Public Shared Function CheckWebConnection(Proxy As clsProxyProperties, Optional ByVal URL As String = "https://www.google.de") As Boolean

        Dim Reply As Boolean = False

        Try

            Reply = My.Computer.Network.Ping(New Uri(URL).Host, 2000)
            If Reply Then Return True

        Catch ex As Exception
        End Try

        ' The HTTP fallback covers networks that block ping. It uses the caller's proxy when one
        ' is set.
        Try

            Dim NET_req As HttpWebRequest = WebRequest.Create(URL)

            If Not Proxy Is Nothing Then
                If Not Proxy.Proxy Is Nothing Then NET_req.Proxy = Proxy.Proxy
            End If

            NET_req.PreAuthenticate = True
            ' The default URL gets a 1000 ms timeout, and any other URL gets 3000 ms. The
            ' comparison trims whitespace but is case-sensitive.
            If Not URL.Trim = "https://www.google.de" Then NET_req.Timeout = 3000 Else NET_req.Timeout = 1000

            Using HTTPResponse As HttpWebResponse = NET_req.GetResponse

                ' Error statuses make GetResponse throw a WebException, which is caught. A non-OK
                ' success status falls through. Both cases end with False.
                If HTTPResponse.StatusCode = HttpStatusCode.OK Then
                    Return True
                End If

            End Using

        Catch ex As Exception

        End Try

        Return False

    End Function


    ''' <summary>
    ''' Serialises each entry as key#value| in enumeration order, for example {"a":"1"} gives
    ''' "a#1|". The result is meant for StringToHashTable. Keys must be strings or the For Each cast
    ''' fails, and keys or values containing '#' or '|' cannot be read back intact.
    ''' </summary>
    Public Shared Function HashtableToString(ByVal Table As Hashtable) As String

        Dim sb As New StringBuilder

        For Each Key As String In Table.Keys

            sb.Append(Key)
            sb.Append("#")
            sb.Append(Table.Item(Key))
            sb.Append("|")

        Next

        Return sb.ToString

    End Function


    ''' <summary>
    ''' Reverses HashtableToString. The empty piece after the trailing '|' and any piece with a '#'
    ''' count other than one yield a split length other than 2 and are skipped. A repeated key makes
    ''' Hashtable.Add throw, which is not caught.
    ''' </summary>
    Public Shared Function StringToHashTable(ByVal Value As String) As Hashtable

        Dim splitarraykey As String()
        Dim Table As New Hashtable
        Dim RowArray() As String = Value.Split("|")

        For Each Row As String In RowArray

            splitarraykey = Row.Split("#")
            If splitarraykey.Length = 2 Then Table.Add(splitarraykey(0).ToString, splitarraykey(1).ToString)

        Next

        Return Table

    End Function


    ''' <summary>
    ''' Returns Nothing for Nothing, DBNull, unparsable text and any exception. A boxed Int32 is
    ''' returned directly.
    ''' </summary>
    Public Shared Function DBValueToNullableInteger(DBValue As Object) As Integer?

        Try

            If DBValue Is Nothing Then Return Nothing
            If DBValue Is System.DBNull.Value Then Return Nothing
            If DBValue.GetType.FullName.Trim.ToLower = "System.Int32".ToLower Then Return CInt(DBValue)

            Dim Out As Integer
            ' NumberStyles.Any with the current culture accepts group separators and a decimal
            ' point, so "1.234" under a culture that groups with dots gives 1234. A fractional
            ' value with non-zero digits fails to parse and gives Nothing.
            If Integer.TryParse(Convert.ToString(DBValue), System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.CurrentInfo, Out) Then
                Return Out
            End If

            Return Nothing

        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Same rules as DBValueToNullableInteger, except that every empty, unparsable or failing case
    ''' gives 0. A stored 0 therefore cannot be told apart from a missing value.
    ''' </summary>
    Public Shared Function DBValueToInteger(DBValue As Object) As Integer

        Try

            If DBValue Is Nothing Then Return 0
            If DBValue Is System.DBNull.Value Then Return 0
            If DBValue.GetType.FullName.Trim.ToLower = "System.Int32".ToLower Then Return CInt(DBValue)

            Dim Out As Integer

            If Not Integer.TryParse(Convert.ToString(DBValue), System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.CurrentInfo, Out) Then
                Return 0
            End If

            Return Out

        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Converts a missing date to DBNull.Value so it can be passed as a database parameter. A
    ''' present date is returned boxed.
    ''' </summary>
    Public Shared Function NullableDateToDBValue(Datum As Date?) As Object

        Try

            If Not Datum.HasValue Then
                Return System.DBNull.Value
            End If

            Return Datum.Value

        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Returns Nothing for Nothing, DBNull, blank text or text that IsDate rejects. Otherwise the
    ''' value is converted to a Date.
    ''' </summary>
    Public Shared Function DBValueToNullableDate(DBValue As Object, Optional ByVal SetSecondsToZero As Boolean = False) As Date?

        Try

            If DBValue Is Nothing Then Return Nothing
            If DBValue Is System.DBNull.Value Then Return Nothing
            If DBValue.ToString.Trim = "" Then Return Nothing
            If Not IsDate(DBValue.ToString.Trim) Then Return Nothing

            Dim dat As Date = NZ(DBValue, Nothing)

            ' Placeholder dates for year 1 and 1 January 1900 are treated as empty. The check
            ' compares the default string form, so it only matches when the current culture
            ' formats dates as day.month.year with dots.
            If dat.ToString.Trim = "01.01.0001 00:00:00" Then Return Nothing
            If dat.ToString.Trim = "01.01.0001" Then Return Nothing
            If dat.ToString.Trim = "01.01.1900 00:00:00" Then Return Nothing
            If dat.ToString.Trim = "01.01.1900" Then Return Nothing

            ' Drops seconds and also milliseconds, because the Date is rebuilt only from year
            ' through minute. For example 10:15:42.500 becomes 10:15:00.
            If SetSecondsToZero Then dat = New DateTime(dat.Year, dat.Month, dat.Day, dat.Hour, dat.Minute, 0)
            Return dat

        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Shares all the rules of DBValueToNullableDate. When that method gives Nothing, this one
    ''' returns the default Date (year 1) instead.
    ''' </summary>
    Public Shared Function DBValueToDate(DBValue As Object) As Date

        Dim Reply As Date? = DBValueToNullableDate(DBValue)
        If Reply Is Nothing Then Return Nothing
        Return Reply.Value

    End Function


    ''' <summary>
    ''' Same pattern as DBValueToInteger, but for Double. A boxed Double is returned directly, and
    ''' everything else is parsed with NumberStyles.Any in the current culture, with 0 as the
    ''' fallback.
    ''' </summary>
    Public Shared Function DBValueToDouble(DBValue As Object) As Double

        Try

            If DBValue Is Nothing Then Return 0
            If DBValue Is System.DBNull.Value Then Return 0
            If DBValue.GetType.FullName.Trim.ToLower = "System.Double".ToLower Then Return CDbl(DBValue)

            Dim Out As Double

            If Not Double.TryParse(Convert.ToString(DBValue), System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.CurrentInfo, Out) Then
                Return 0
            End If

            Return Out

        Catch ex As Exception
            Return 0
        End Try

    End Function


    Public Shared Function DBValueToNullableDouble(DBValue As Object) As Double?

        Try

            If DBValue Is Nothing Then Return Nothing
            If DBValue Is System.DBNull.Value Then Return Nothing
            If DBValue.GetType.FullName.Trim.ToLower = "System.Double".ToLower Then Return CDbl(DBValue)

            Dim Out As Double

            ' Unlike DBValueToDouble, this calls ToString directly. Any exception, along with an
            ' unparsable value, ends in Nothing.
            If Not Double.TryParse(DBValue.ToString, System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.CurrentInfo, Out) Then
                Return Nothing
            End If

            Return Out

        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Converts the sorted set to a list, so entries appear in ascending order, then formats it
    ''' with the List overload.
    ''' </summary>
    Public Shared Function IntegerListToString(IntegerList As SortedSet(Of Integer), Optional HeaderText As String = "", Optional FooterText As String = "", Optional UseReturnLine As Boolean = True, Optional BulletSign As String = "", Optional ElementEndSign As String = vbCrLf) As String

        Return IntegerListToString(IntegerList.ToList, HeaderText, FooterText, UseReturnLine, BulletSign, ElementEndSign)

    End Function


    ''' <summary>
    ''' Header, entries and footer are joined into one text. A Nothing list throws inside the Try
    ''' and gives "".
    ''' </summary>
    Public Shared Function IntegerListToString(IntegerList As List(Of Integer), Optional HeaderText As String = "", Optional FooterText As String = "", Optional UseReturnLine As Boolean = True, Optional BulletSign As String = "", Optional ElementEndSign As String = vbCrLf) As String

        Try

            Dim Out As New System.Text.StringBuilder
            Dim FirstEntry As Boolean = True

            If HeaderText.Trim <> "" Then

                Out.Append(HeaderText)
                ' With UseReturnLine, the header is followed by two CRLFs, which leaves a blank
                ' line before the entries.
                If UseReturnLine Then
                    Out.Append(vbCrLf)
                    Out.Append(vbCrLf)
                End If

            End If

            For Each Entry As Integer In IntegerList

                ' With the default CRLF end sign, every entry, including the last, ends with a
                ' CRLF. Any other sign goes only between entries. For example entries 1 and 2 with
                ' bullet "-" and sign ", " give "- 1, - 2".
                If ElementEndSign = vbCrLf Then

                    If BulletSign <> "" Then Out.Append(BulletSign & " ")
                    Out.Append(Entry)
                    Out.Append(vbCrLf)

                Else

                    If FirstEntry Then
                        FirstEntry = False
                        If BulletSign <> "" Then Out.Append(BulletSign & " ")
                        Out.Append(Entry)

                    Else
                        Out.Append(ElementEndSign)
                        If BulletSign <> "" Then Out.Append(BulletSign & " ")
                        Out.Append(Entry)

                    End If

                End If

            Next

            If FooterText.Trim <> "" Then
                ' With the default end sign the last entry already ends in CRLF, so this extra
                ' CRLF leaves a blank line before the footer.
                If UseReturnLine Then Out.Append(vbCrLf)
                Out.Append(FooterText)
            End If

            Return Out.ToString

        Catch ex As Exception
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' Each character of Seperator is its own delimiter, so ", " splits on commas and on spaces.
    ''' Empty pieces are kept, for example "a,,b" gives "a", "" and "b". A Nothing InputText throws.
    ''' </summary>
    Public Shared Function StringToStringList(InputText As String, Optional ByVal Seperator As String = ",") As List(Of String)

        Dim Out As New List(Of String)

        Dim Liste As String() = InputText.Split(Seperator.ToCharArray)
        For Each Eintrag As String In Liste
            Out.Add(Eintrag)
        Next

        Return Out

    End Function


    ''' <summary>
    ''' Nothing throws InvalidCastException. Otherwise a caller-supplied decimal separator is
    ''' swapped for the current culture's currency separator before parsing, so "1.5" with "." under
    ''' a comma culture becomes "1,5" and parses as 1.5.
    ''' </summary>
    Public Shared Function StringToDouble(sInput As String, Optional ByVal CurrencyDecimalSeparator As String = "") As Double

        If sInput Is Nothing Then Throw New System.InvalidCastException

        If CurrencyDecimalSeparator <> "" Then
            If CurrencyDecimalSeparator <> System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator Then
                sInput = sInput.Replace(CurrencyDecimalSeparator, System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator)
            End If
        End If

        ' Text is parsed only when BaseClasses.clsGlobalFunctions.IsNumber accepts it. Otherwise
        ' the result is 0.
        If Not BaseClasses.clsGlobalFunctions.IsNumber(sInput) Then Return 0 Else Return Double.Parse(sInput, System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.CurrentInfo)

    End Function


    ''' <summary>
    ''' Follows the same steps as StringToDouble but parses with Integer.Parse, returning the
    ''' integer widened to Double. Text with non-zero fractional digits that passes IsNumber makes
    ''' Integer.Parse throw, and that exception is not caught.
    ''' </summary>
    Public Shared Function StringToInteger(sInput As String, Optional ByVal CurrencyDecimalSeparator As String = "") As Double

        If sInput Is Nothing Then Throw New System.InvalidCastException

        If CurrencyDecimalSeparator <> "" Then
            If CurrencyDecimalSeparator <> System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator Then
                sInput = sInput.Replace(CurrencyDecimalSeparator, System.Globalization.NumberFormatInfo.CurrentInfo.CurrencyDecimalSeparator)
            End If
        End If

        If Not BaseClasses.clsGlobalFunctions.IsNumber(sInput) Then Return 0 Else Return Integer.Parse(sInput, System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.CurrentInfo)

    End Function


    Public Shared Function StringListToString(StringList As SortedSet(Of String), Optional HeaderText As String = "", Optional FooterText As String = "", Optional UseReturnLine As Boolean = True, Optional BulletSign As String = "", Optional ElementEndSign As String = vbCrLf) As String

        ' Sorts the entries through the set's order, then formats them with the List overload of
        ' StringListToString.
        Return StringListToString(StringList.ToList, HeaderText, FooterText, UseReturnLine, BulletSign, ElementEndSign)

    End Function


    ''' <summary>
    ''' Joins the entries with ", ", for example "a" and "b" give "a, b". An empty set gives "". A
    ''' Nothing set throws in the loop, and the exception is turned into "".
    ''' </summary>
    Public Shared Function StringListToKommaString(StringList As SortedSet(Of String)) As String

        Try

            Dim sb As New System.Text.StringBuilder

            If Not StringList Is Nothing Then
                If StringList.Count = 0 Then Return ""
            End If

            For Each item As String In StringList

                ' The separator is decided by the builder's length, so items after an empty first
                ' string get no leading separator. For example "" followed by "b" gives "b".
                If sb.Length > 0 Then sb.Append(", ")
                sb.Append(item)

            Next

            Return sb.ToString

        Catch ex As Exception
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' Same joining rules as the SortedSet overload, keeping the list's own order, including
    ''' duplicates.
    ''' </summary>
    Public Shared Function StringListToKommaString(StringList As List(Of String)) As String

        Try

            Dim sb As New System.Text.StringBuilder

            If Not StringList Is Nothing Then
                If StringList.Count = 0 Then Return ""
            End If

            For Each item As String In StringList

                If sb.Length > 0 Then sb.Append(", ")
                sb.Append(item)

            Next

            Return sb.ToString

        Catch ex As Exception
            Return ""
        End Try

    End Function


End Class


End Namespace
