' Turns .NET values into SQL literal text for several database systems and supplies small
' conversion, comparison and lookup helpers. FormatValue, FormatDate and the FormatGUID overloads
' each pick quoting and syntax by an eDBMS value, either passed in or derived from a connection
' object. FormatValue runs text through CheckTextForDataBase unless told not to, and that method
' rewrites SQL keywords. The GUID path runs FormatGUID, then IsGUID, then GUID_Equal, then
' GUID_Empty and FormatGUID_Std, so those helpers decide which GUID texts count as empty or valid.
' Every member is Shared and no field holds state between calls.
Imports NORNERIO.Standard.BaseClasses
Imports Microsoft.Win32
Imports System.IO
Imports System.Text
Imports System.ServiceProcess
Imports Oracle.ManagedDataAccess.Client
Imports System.Security.Cryptography
Imports System.Security
Imports System.Management

Imports System.Drawing.Imaging


Namespace Components

    Partial Public Class clsGlobalFunctions

        ''' <summary>
        ''' Joins the list into one text with an optional header, footer and bullet. With the
        ''' default vbNewLine ending, every item, the last one included, ends in a newline. With any
        ''' other ending, the ending goes only between items. For example, {"a","b"} with BulletSign
        ''' "-" and ElementEndSign "; " gives "- a; - b". A Nothing list fails in the loop, and the
        ''' catch turns that into "".
        ''' </summary>
        Public Shared Function StringListToString(ByVal StringList As List(Of String), Optional ByVal HeaderText As String = "", Optional ByVal FooterText As String = "", Optional ByVal UseReturnLine As Boolean = True, Optional ByVal BulletSign As String = "", Optional ByVal ElementEndSign As String = vbNewLine) As String

            '⇒Create Methode
            Dim sText As New StringBuilder
            Dim IsFirstRow As Boolean = True

            Try
                '⇒ Code....

                If StringList IsNot Nothing Then
                    ' An empty list returns "" at once, so a header or footer is never written
                    ' alone.
                    If StringList.Count = 0 Then
                        Return ""
                    End If
                End If


                ' Header and footer count only when they hold more than whitespace. With
                ' UseReturnLine, a blank line separates the header from the items.
                If HeaderText.Trim <> "" Then
                    sText.Append(HeaderText)
                    If UseReturnLine = True Then
                        sText.Append(vbNewLine & vbNewLine)
                    End If
                End If

                For Each Item As String In StringList
                    If ElementEndSign = vbNewLine Then
                        If BulletSign <> "" Then
                            sText.Append(BulletSign & " ")
                        End If
                        sText.Append(Item)
                        sText.Append(vbNewLine)
                    Else
                        ' IsFirstRow keeps the separator from being written before the first item.
                        ' This gives exactly n-1 separators for n items.
                        If IsFirstRow = True Then
                            IsFirstRow = False

                            If BulletSign <> "" Then
                                sText.Append(BulletSign & " ")
                            End If

                            sText.Append(Item)
                        Else
                            sText.Append(ElementEndSign)

                            If BulletSign <> "" Then
                                sText.Append(BulletSign & " ")
                            End If

                            sText.Append(Item)
                        End If
                    End If
                Next

                If FooterText.Trim <> "" Then
                    ' A footer gets only one newline before it, because in newline mode the last
                    ' item already ends with one.
                    If UseReturnLine = True Then
                        sText.Append(vbNewLine)
                    End If
                    sText.Append(FooterText)
                End If

                Return sText.ToString

            Catch ex As Exception
                Return ""
            End Try

        End Function

        ''' <summary>
        ''' Searches the ListBox items for a ListViewItem whose Tag text matches Tag, ignoring case
        ''' and surrounding spaces. Items of any other type, and items with no Tag, are skipped. Any
        ''' exception gives False.
        ''' </summary>
        Public Shared Function IsTagStringInListViewItems(ByVal ListBox As ListBox, ByVal Tag As String) As Boolean

            '⇒Create Methode
            Try
                '⇒ Code....
                For Each lvi As Object In ListBox.Items
                    Dim oItem As ListViewItem = TryCast(lvi, ListViewItem)
                    If oItem IsNot Nothing AndAlso oItem.Tag IsNot Nothing Then
                        If oItem.Tag.ToString.Trim.ToLower = Tag.Trim.ToLower Then
                            Return True
                        End If
                    End If
                Next
                Return False
            Catch ex As Exception
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Same search as the ListBox overload, run over the items of a KryptonListBox.
        ''' </summary>
        Public Shared Function IsTagStringInListViewItems(ByVal ListBox As ComponentFactory.Krypton.Toolkit.KryptonListBox, ByVal Tag As String) As Boolean

            '⇒Create Methode
            Try
                '⇒ Code....
                For Each lvi As Object In ListBox.Items
                    Dim oItem As ListViewItem = TryCast(lvi, ListViewItem)
                    If oItem IsNot Nothing AndAlso oItem.Tag IsNot Nothing Then
                        If oItem.Tag.ToString.Trim.ToLower = Tag.Trim.ToLower Then
                            Return True
                        End If
                    End If
                Next
                Return False
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Builds a new clsSystemInfo on each call and returns its IsWindowsXPOrHigher value.
        ''' </summary>
        Public Shared Function IsWindowsXPOrHigher() As Boolean
            Dim SystemInfo As New clsSystemInfo
            Return SystemInfo.IsWindowsXPOrHigher
        End Function

        ''' <summary>
        ''' Defuses SQL keywords in free text by replacing the space after each keyword with an
        ''' underscore. For example, "delete from x" becomes "DELETE_from x", so the word no longer
        ''' stands apart as a keyword. Replace with vbTextCompare matches in any case but inserts
        ''' the upper-case replacement. Blank input returns "". The result also loses NUL and
        ''' backspace characters and is trimmed.
        ''' </summary>
        Public Shared Function CheckTextForDataBase(ByVal Text As String, Optional ByVal IsAllowSelect As Boolean = False) As String
            If Text.Trim = "" Then
                Return ""
            End If

            'Wenn Inheil eine der angegeben Elemente vorkommt, wird angefügt alles geändert
            Text = Replace(Text, "INSERT ", "INSERT_", , , vbTextCompare)
            ' The order matters in some places. "EXECUTE " is rewritten before "EXEC ", so
            ' "EXECUTE x" becomes "EXECUTE_x" and is no longer seen by the shorter pattern.
            Text = Replace(Text, "UPDATE ", "UPDATE_", , , vbTextCompare)
            Text = Replace(Text, "DROP ", "DROP_", , , vbTextCompare)
            Text = Replace(Text, "DELETE ", "DELETE_", , , vbTextCompare)
            If IsAllowSelect = False Then
                ' SELECT is left intact only when the caller passes IsAllowSelect, for example for
                ' text that is itself meant to hold a query.
                Text = Replace(Text, "SELECT ", "SELECT_", , , vbTextCompare)
            End If
            Text = Replace(Text, "RENAME ", "RENAME_", , , vbTextCompare)
            Text = Replace(Text, "ALTER TABLE ", "ALTER_TABLE_", , , vbTextCompare)
            Text = Replace(Text, "ALTER COLUMN ", "ALTER_COLUMN_", , , vbTextCompare)
            Text = Replace(Text, "CREATE ", "CREATE_", , , vbTextCompare)
            Text = Replace(Text, "EXECUTE ", "EXECUTE_", , , vbTextCompare)
            Text = Replace(Text, "TRUNCATE ", "TRUNCATE_", , , vbTextCompare)
            Text = Replace(Text, "DLL ", "DLL_", , , vbTextCompare)
            Text = Replace(Text, "EXEC ", "EXEC_", , , vbTextCompare)

            Text = Replace(Text, "MODIFY ", "MODIFY_", , , vbTextCompare)


            ' The CREATE and INSERT rules also hit the tails of column names such as "DATE_CREATE
            ' " and "DATE_INSERT ". These two lines put the space back, so those names stay
            ' unchanged.
            Text = Replace(Text, "DATE_CREATE_", "DATE_CREATE ", , , vbTextCompare)
            Text = Replace(Text, "DATE_INSERT_", "DATE_INSERT ", , , vbTextCompare)


            '22.10.2018 Ändern Nullvalues
            Text = Text.Replace(vbNullChar, "")

            '22.10.2018 Ändern Backspace char
            Text = Text.Replace(Chr(8), "")

            '19.10.2020
            Text = Text.Trim


            Return Text
        End Function


        ''' <summary>
        ''' Reports whether a query contains a data- or schema-changing keyword followed by a space,
        ''' comparing in upper case. SELECT is not on the list. Text already passed through
        ''' CheckTextForDataBase has underscores after its keywords and so no longer matches.
        ''' </summary>
        Public Shared Function IsUpdateSQL(ByVal sQuery As String) As Boolean
            If sQuery.ToUpper.Replace("DATE_INSERT ", "DATE_INSERT_").Contains("INSERT ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("UPDATE ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("DROP ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("DELETE ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("RENAME ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("ALTER TABLE ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("ALTER COLUMN ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("TRUNCATE ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Replace("DATE_CREATE ", "DATE_CREATE_").Contains("CREATE ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("EXECUTE ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("TRUNCATE ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("DLL ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("EXEC ") = True Then
                Return True
            ElseIf sQuery.ToUpper.Contains("MODIFY ") = True Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Keeps Nothing as Nothing and "" as "". Otherwise it removes only NUL and backspace
        ''' characters, with no trimming and no keyword rewriting, unlike CheckTextForDataBase.
        ''' </summary>
        Public Shared Function RemoveInvalidChars(ByVal Text As String) As String
            '9.11.2020
            If Text Is Nothing Then
                Return Nothing
            End If

            If Text = "" Then
                Return ""
            End If

            '22.10.2018 Ändern Nullvalues
            Text = Text.Replace(vbNullChar, "")

            '22.10.2018 Ändern Backspace char
            Text = Text.Replace(Chr(8), "")


            Return Text
        End Function

        ''' <summary>
        ''' Produces the SQL literal for a single value: NULL, '' or 0 for missing values, an
        ''' unquoted number when UseAsText is False, and otherwise quoted and escaped text.
        ''' ValueToSetAsNull names a value that is written as if it were missing. The DBMS decides
        ''' backslash and ampersand handling and the N prefix.
        ''' </summary>
        Public Shared Function FormatValue(ByVal Value As Object, Optional ByVal UseAsText As Boolean = True, Optional ByVal SetNullValue As Boolean = True, Optional ByVal ValueToSetAsNull As String = "", Optional ByVal DBMS As Enums.eDBMS = Nothing, Optional ByVal IsUnicodeField As Boolean = False, Optional ByVal IsAllowSelect As Boolean = False, Optional ByVal EscapeCheckTextForDataBase As Boolean = False) As String

            '19.2.2020 Optional ByVal DBMS As Enums.eDBMS = Nothing, Optional ByVal IsUnicodeField As Boolean = False
            If Value Is Nothing Or Value Is System.DBNull.Value Then
                ' For Nothing or DBNull, SetNullValue chooses between the NULL keyword and a
                ' neutral literal. The neutral literal is an empty string for text and 0 for
                ' numbers.
                If SetNullValue = True Then
                    Return "NULL"
                Else
                    If UseAsText = True Then
                        Return "''"
                    Else
                        Return "0"
                    End If
                End If
            Else
                If UseAsText = True Then
                    ' For text, a blank value or one equal to ValueToSetAsNull after trimming
                    ' becomes NULL, or '' when SetNullValue is False.
                    If Value.ToString.Trim = "" Or Value.ToString.Trim = ValueToSetAsNull.Trim Then
                        If SetNullValue = True Then
                            Return "NULL"
                        Else
                            Return "''"
                        End If
                    End If
                ElseIf BaseClasses.clsGlobalFunctions.IsNumber(Value) = True And BaseClasses.clsGlobalFunctions.IsNumber(ValueToSetAsNull) = True Then
                    ' Numbers are compared as numbers through BaseClasses' CDbl_DE after commas
                    ' become dots, so a value of "0,0" matches a ValueToSetAsNull of "0". A match
                    ' gives NULL, or 0 without SetNullValue.
                    If BaseClasses.clsGlobalFunctions.CDbl_DE(Value.ToString.Trim.Replace(",", ".")) = BaseClasses.clsGlobalFunctions.CDbl_DE(ValueToSetAsNull.ToString.Trim.Replace(",", ".")) Then
                        If SetNullValue = True Then
                            Return "NULL"
                        Else
                            Return "0"
                        End If
                    End If
                ElseIf Value.ToString.Trim = "" Or Value.ToString.Trim = ValueToSetAsNull.Trim Then

                    ' In this branch SetNullValue is not consulted. The result is NULL when
                    ' ValueToSetAsNull is blank and 0 otherwise.
                    If ValueToSetAsNull.Trim = "" Then
                        Return "NULL"
                    Else
                        Return "0"
                    End If
                End If


                Dim sStringToSend As String = ""
                'Setzen der Flag in der Application wenn CheckTextForDataBase benötigt wird
                If EscapeCheckTextForDataBase = False Then
                    ' Every other value is trimmed and run through keyword rewriting.
                    ' EscapeCheckTextForDataBase skips that rewriting and only strips NUL and
                    ' backspace characters.
                    sStringToSend = CheckTextForDataBase(Value.ToString.Trim, IsAllowSelect) ' check for datenbank

                Else
                    sStringToSend = Value.ToString.Trim

                    '19.10.2020
                    sStringToSend = sStringToSend.Replace(vbNullChar, "").Trim

                    '22.10.2018 Ändern Backspace char
                    sStringToSend = sStringToSend.Replace(Chr(8), "").Trim
                End If

                If UseAsText = False Then
                    ' Numbers are returned unquoted with the decimal comma turned into a dot, so
                    ' "3,5" becomes 3.5.
                    Return (sStringToSend.Replace(",", "."))
                Else
                    'Notwendig, um evtl. Apostroph durch Apostrophe zu ersetzen
                    sStringToSend = sStringToSend.Replace("'", "''").Replace("´", "''")

                    ' Doubling apostrophes keeps quotes inside the literal. The acute accent is
                    ' also turned into two apostrophes. MySQL then gets doubled backslashes.
                    Select Case DBMS
                        Case Enums.eDBMS.eMySQL
                            sStringToSend = sStringToSend.Replace("\", "\\")
                        Case Enums.eDBMS.eOracle
                            If sStringToSend.ToString.Contains("&") = True Then
                                ' Oracle: each & is moved out of the literal by string
                                ' concatenation. For example, A&B becomes A'||'&'||'B, which is
                                ' quoted as 'A'||'&'||'B'. A leading or trailing & would leave an
                                ' empty piece, so those four characters are cut. &B ends as
                                ' '&'||'B', and A& ends as 'A'||'&'.
                                sStringToSend = sStringToSend.ToString.Replace("&", "'||'&'||'")
                                If sStringToSend.ToString.StartsWith("'||'&") Then
                                    sStringToSend = sStringToSend.ToString.Substring(4)
                                End If
                                If sStringToSend.ToString.EndsWith("&'||'") Then
                                    sStringToSend = sStringToSend.ToString.Substring(0, sStringToSend.ToString.Length - 4)
                                End If

                            End If
                    End Select

                    '22.1.2019
                    If IsUnicodeField = True Then
                        ' Unicode fields get the N'...' prefix on SQL Server, Oracle and
                        ' PostgreSQL. Every other DBMS gets plain quotes.
                        Select Case DBMS
                            Case Enums.eDBMS.eSQLServer
                                Return "N'" & sStringToSend & "'"
                            Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                                Return "N'" & sStringToSend & "'"
                            Case Else
                                Return "'" & sStringToSend & "'"
                        End Select
                    Else
                        Return "'" & sStringToSend & "'"
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' A nullable date without a value becomes NULL. Any other date goes to the Date overload
        ''' with the same connection and flag.
        ''' </summary>
        Public Shared Function FormatDate(ByVal Datum As Date?, ByVal Connection As Object, Optional ByVal UseAsDateTime As Boolean = False) As String
            If Datum Is Nothing Then
                Return "NULL"
            End If

            If Not Datum.HasValue Then
                Return "NULL"
            End If

            Return FormatDate(Datum.Value, Connection, UseAsDateTime)
        End Function

        ''' <summary>
        ''' True only when IsDate accepts the text and the text contains a colon. For example,
        ''' "01.02.2020 10:30" passes, while a date alone or a non-date fails.
        ''' </summary>
        Public Shared Function IsDateWithTime(ByVal sDatum As String) As Boolean
            If Not IsDate(sDatum) = True Then
                Return False
            End If

            If sDatum.Contains(":") Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Writes a date literal in the syntax of the connection's DBMS, which a fresh clsAccess
        ''' reports. Dates before year 100, such as Date.MinValue, become NULL. The time is included
        ''' when hour, minute or second is non-zero or UseAsDateTime is set. Milliseconds alone do
        ''' not count.
        ''' </summary>
        Public Shared Function FormatDate(ByVal Datum As Date, ByVal Connection As Object, Optional ByVal UseAsDateTime As Boolean = False) As String

            Dim objClsAccess As New clsAccess

            If Datum.Year < 100 Then
                Return "NULL"
            End If

            Select Case objClsAccess.DBMS(Connection)
                Case Enums.eDBMS.eAccess
                    'Jetzt als dateWithtTiem oder als datum
                    If Datum.Hour > 0 Or Datum.Minute > 0 Or Datum.Second > 0 Or UseAsDateTime = True Then
                        ' Access uses #month/day/year#, with month and day unpadded. 14:07:09 on
                        ' the 5th of March gives #3/5/… 14:07:09#.
                        Return "#" & Datum.Month & "/" & Datum.Day & "/" & Datum.Year & " " & Datum.ToString("HH:mm:ss") & "#"
                    Else
                        Return "#" & Datum.Month & "/" & Datum.Day & "/" & Datum.Year & "#"
                    End If
                Case Enums.eDBMS.eSQLServerCompact
                    'Jetzt als dateWithtTiem oder als datum
                    If Datum.Hour > 0 Or Datum.Minute > 0 Or Datum.Second > 0 Or UseAsDateTime = True Then
                        Return "'" & Datum.Month & "/" & Datum.Day & "/" & Datum.Year & " " & Datum.ToString("HH:mm:ss") & "'"
                    Else
                        Return "'" & Datum.Month & "/" & Datum.Day & "/" & Datum.Year & "'"
                    End If
                Case Enums.eDBMS.eSQLServer
                    'Jetzt als dateWithtTiem oder als datum
                    If Datum.Hour > 0 Or Datum.Minute > 0 Or Datum.Second > 0 Or UseAsDateTime = True Then
                        ' SQL Server style 20 reads yyyy-mm-dd hh:mi:ss. Style 102 reads the
                        ' date-only form.
                        Return "CONVERT(DATETIME, '" & Datum.ToString("yyyy-MM-dd HH:mm:ss") & "', 20)"
                    Else
                        Return "CONVERT(DATE, '" & Datum.ToString("yyyy-MM-dd") & "', 102)"
                    End If
                Case Enums.eDBMS.eOracle
                    'Jetzt als dateWithtTiem oder als datum
                    If Datum.Hour > 0 Or Datum.Minute > 0 Or Datum.Second > 0 Or UseAsDateTime = True Then
                        ' Oracle and PostgreSQL receive day.month.year text along with a matching
                        ' format mask. PostgreSQL uses to_timestamp when the time is included.
                        Return "to_date('" & Datum.ToString("dd.MM.yyyy HH:mm:ss") & "','dd.mm.yyyy hh24:mi:ss')"
                    Else
                        Return "to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')"
                    End If
                Case Enums.eDBMS.ePostGreSQL
                    'Jetzt als dateWithtTiem oder als datum
                    If Datum.Hour > 0 Or Datum.Minute > 0 Or Datum.Second > 0 Or UseAsDateTime = True Then
                        Return "to_timestamp('" & Datum.ToString("dd.MM.yyyy HH:mm:ss") & "','dd.mm.yyyy hh24:mi:ss')"
                    Else
                        Return "to_date('" & Datum.ToString("dd.MM.yyyy") & "','dd.mm.yyyy')"
                    End If
                Case Enums.eDBMS.eSQLite
                    If Datum.Hour > 0 Or Datum.Minute > 0 Or Datum.Second > 0 Or UseAsDateTime = True Then
                        ' SQLite gets ISO-like text with a literal T. FFF writes fractional
                        ' seconds without trailing zeros.
                        Return "'" & Datum.ToString("yyyy-MM-ddTHH:mm:ss.FFF") & "'"
                    Else
                        Return "'" & Datum.ToString("yyyy-MM-dd") & "'"
                    End If
                Case Else
                    'Jetzt als dateWithtTiem oder als datum
                    If Datum.Hour > 0 Or Datum.Minute > 0 Or Datum.Second > 0 Or UseAsDateTime = True Then
                        ' Any other DBMS gets plain quoted dd.MM.yyyy text, with the time added
                        ' when needed.
                        Return "'" & Datum.ToString("dd.MM.yyyy HH:mm:ss") & "'"
                    Else
                        Return "'" & Datum.ToString("dd.MM.yyyy") & "'"
                    End If
            End Select
        End Function

        ''' <summary>
        ''' Age in whole years. DateDiff counts month boundaries, so the day of the month is
        ''' ignored. In the birthday month, the count is lowered by one while today's day is still
        ''' before the birth day. Born on the 20th of June and checked on the 10th of June, 288
        ''' months give 24, which is then corrected to 23.
        ''' </summary>
        Public Shared Function Age(ByVal Birthday As Date) As Integer
            Dim i As Integer = CType(Math.Floor(DateDiff(DateInterval.Month, Birthday, Date.Now) / 12), Int32)
            Dim OldMonth As Integer = DatePart(DateInterval.Month, Birthday)
            If OldMonth = DatePart(DateInterval.Month, Date.Now) Then
                If DatePart(DateInterval.Day, Birthday) > DatePart(DateInterval.Day, Date.Now) Then
                    i = i - 1
                End If
            End If
            Return i
        End Function

        ''' <summary>
        ''' Accepts text that, after braces, apostrophes and outer spaces are removed, is exactly 36
        ''' characters long and parses as a Guid. Nothing or any exception gives False.
        ''' </summary>
        Public Shared Function IsGUID(ByVal sGUID As String) As Boolean
            Dim oGuid As Guid = Guid.Empty
            Try

                sGUID = sGUID.Replace("{", "").Replace("}", "").Trim
                sGUID = sGUID.Replace("'", "").Trim

                If sGUID.Length <> 36 Then
                    Return False
                End If

                '10.02.2016 Überprüfen, ob es einen leeren guid ist
                Dim sEmptyGuid As String = sGUID.ToString
                Dim sEmptyGuid2 As String = Guid.Empty.ToString
                ' The all-zero GUID counts as valid here. Later, oGuid stays empty only when
                ' TryParse fails, so comparing it against Guid.Empty detects unparsable text.
                If GUID_Equal(sEmptyGuid, sEmptyGuid2) = True Then
                    Return True
                End If

                Guid.TryParse(sGUID.Replace("{", "").Replace("}", "").Trim, oGuid)

                '10.02.2016 Überprüfen, ob es einen leeren guid ist
                Dim sEmptyGuid3 As String = oGuid.ToString
                Dim sEmptyGuid4 As String = Guid.Empty.ToString
                If GUID_Equal(sEmptyGuid3, sEmptyGuid4) = True Then
                    Return False
                End If

                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Maps the connection's type to an eDBMS and calls the DBMS overload. OleDb connections
        ''' ask DBMS(Connection) for the underlying system. An unknown connection type gets only the
        ''' braced upper-case form from FormatGUID_Std, with no quotes and no splitting.
        ''' </summary>
        Public Shared Function FormatGUID(ByVal sGUID As String, ByVal Connection As Object, Optional ByVal Seperator As String = ",", Optional ByVal SetNULLValue As Boolean = True) As String
            If TypeOf Connection Is SqlClient.SqlConnection Then
                Return FormatGUID(sGUID, Enums.eDBMS.eSQLServer, Seperator, SetNULLValue)
            ElseIf TypeOf Connection Is OracleConnection Then
                Return FormatGUID(sGUID, Enums.eDBMS.eOracle, Seperator, SetNULLValue)
            ElseIf TypeOf Connection Is SqlServerCe.SqlCeConnection Then
                Return FormatGUID(sGUID, Enums.eDBMS.eSQLServerCompact, Seperator, SetNULLValue)

            ElseIf TypeOf Connection Is Npgsql.NpgsqlConnection Then
                Return FormatGUID(sGUID, Enums.eDBMS.ePostGreSQL, Seperator, SetNULLValue)


            ElseIf TypeOf Connection Is MySql.Data.MySqlClient.MySqlConnection Then

                Return FormatGUID(sGUID, Enums.eDBMS.eMySQL, Seperator, SetNULLValue)

            ElseIf TypeOf Connection Is OleDb.OleDbConnection Then
                Return FormatGUID(sGUID, DBMS(Connection), Seperator, SetNULLValue)
            Else
                Return FormatGUID_Std(sGUID)
            End If

        End Function

        ''' <summary>
        ''' Formats a separated list of GUIDs into literals joined by Seperator. Splitting uses only
        ''' the first character of Seperator, but joining uses all of it. Each element that is NULL,
        ''' {NULL}, blank or the empty GUID becomes NULL when SetNULLValue is set and is dropped
        ''' otherwise. Invalid GUIDs are silently skipped. For example, "x, NULL, &lt;guid&gt;" for
        ''' SQL Server gives NULL,'&lt;GUID&gt;'.
        ''' </summary>
        Public Shared Function FormatGUID(ByVal sGUID As String, ByVal oDBMS As Enums.eDBMS, Optional ByVal Seperator As String = ",", Optional ByVal SetNULLValue As Boolean = True) As String
            '⇒Create Methode
            Dim sFinalArray() As String
            Dim sDummy As String
            Dim sText As New StringBuilder

            '⇒ Code....
            sFinalArray = sGUID.Split(Chr(Asc(Seperator)))
            For Each sValue As String In sFinalArray
                sDummy = sValue.Trim

                If sDummy.Trim.ToUpper = "NULL" Then
                    sDummy = ""
                End If

                If sDummy.Trim.ToUpper = "{NULL}" Then
                    sDummy = ""
                End If

                If sDummy.Trim = "" OrElse sDummy.Trim.ToLower = Guid.Empty.ToString.Trim.ToLower Then
                    If SetNULLValue Then
                        If sText.ToString = "" Then
                            sText.Append("NULL")
                        Else
                            sText.Append(Seperator & "NULL")
                        End If
                    End If
                    Continue For
                End If


                sDummy = sDummy.Replace("{", "")
                sDummy = sDummy.Replace("}", "")
                sDummy = sDummy.Replace("'", "").Trim


                If IsGUID(sDummy) = False Then
                    'Überspringen, wenn Guid ungültig ist
                    Continue For
                End If

                Select Case oDBMS
                    ' Access takes {…}, SQL Server and SQL Server Compact take '…', and every
                    ' other DBMS takes '{…}'.
                    Case Enums.eDBMS.eAccess
                        sDummy = "{" & sDummy & "}"

                    Case Enums.eDBMS.eSQLServer
                        sDummy = "'" & sDummy & "'"
                    Case Enums.eDBMS.eSQLServerCompact
                        sDummy = "'" & sDummy & "'"

                    Case Else
                        sDummy = "'{" & sDummy & "}'"
                End Select

                If sText.ToString = "" Then
                    sText.Append(sDummy)
                Else
                    sText.Append(Seperator & sDummy)
                End If
            Next
            ' The whole result is upper-cased, including the NULL keywords and the hex digits.
            Return sText.ToString.ToUpper

        End Function

        ''' <summary>
        ''' Two Nothing values are equal. Otherwise both values go through NZ with "" and are
        ''' compared as trimmed text, so 5 and "5 " are equal.
        ''' </summary>
        Public Shared Function Is_Equal(ByVal Wert1 As Object, ByVal Wert2 As Object) As Boolean
            If Wert1 Is Nothing And Wert2 Is Nothing Then
                Return True
            Else
                If NZ(Wert1, "").ToString.Trim <> NZ(Wert2, "").ToString.Trim Then
                    Return False
                Else
                    Return True
                End If

            End If
        End Function

        ''' <summary>
        ''' Equal when both count as empty for GUID_Empty, or when their FormatGUID_Std forms match.
        ''' This ignores case, braces, apostrophes and outer spaces.
        ''' </summary>
        Public Shared Function GUID_Equal(ByVal sGUID1 As String, ByVal sGUID2 As String) As Boolean
            If GUID_Empty(sGUID1) = True And GUID_Empty(sGUID2) = True Then
                Return True
            Else
                If FormatGUID_Std(sGUID1) = FormatGUID_Std(sGUID2) Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

        ''' <summary>
        ''' Empty means blank, the word NULL in any case, only braces, or the empty GUID in any
        ''' brace or case form.
        ''' </summary>
        Public Shared Function GUID_Empty(ByVal sGUID As String) As Boolean
            If sGUID.Trim = "" Then
                Return True
            ElseIf sGUID.Trim.ToUpper = "NULL" Then
                Return True
            ElseIf sGUID.Replace("{", "").Replace("}", "").Trim = "" Then
                Return True
            Else
                If FormatGUID_Std(sGUID) = FormatGUID_Std(Guid.Empty.ToString) Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

        ''' <summary>
        ''' Encodes the image into a memory stream in the given format and returns its bytes. A
        ''' failure returns Nothing.
        ''' </summary>
        Public Shared Function GetImageArray(ByVal oImage As Image, ByVal Type As System.Drawing.Imaging.ImageFormat) As Byte()
            Try

                Dim oImg As System.IO.MemoryStream = New System.IO.MemoryStream()

                oImage.Save(oImg, Type)
                oImg.Flush()
                GetImageArray = oImg.ToArray()
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Two missing values are equal, one missing value is unequal, and two present values are
        ''' compared exactly with =.
        ''' </summary>
        Public Shared Function Nullable_Equal(ByVal Value1 As Double?, ByVal Value2 As Double?) As Boolean

            Try
                If Value1.HasValue = False And Value2.HasValue = False Then
                    Return True
                ElseIf Value1.HasValue = False And Value2.HasValue = True Then
                    Return False
                ElseIf Value1.HasValue = True And Value2.HasValue = False Then
                    Return False
                Else
                    If Value1.Value = Value2.Value Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Catch

                Return False
            End Try
        End Function

        ''' <summary>
        ''' Missing gives "". Otherwise the result is the number's default ToString.
        ''' </summary>
        Public Shared Function NullableToString(ByVal Value As Integer?) As String

            Try
                If Value.HasValue = False Then
                    Return ""
                Else
                    Return Value.Value.ToString
                End If
            Catch

                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Missing gives "". Otherwise the result is dd.MM.yyyy, followed by a space and HH:mm:ss
        ''' unless UseDateTime is False.
        ''' </summary>
        Public Shared Function NullableToString(Value As Date?, Optional ByVal UseDateTime As Boolean = True) As String

            If Value.HasValue = False Then
                Return ""
            Else


                If UseDateTime = False Then
                    Return Value.Value.ToString("dd.MM.yyyy")
                Else
                    Return Value.Value.ToString("dd.MM.yyyy") & " " & Value.Value.ToString("HH:mm:ss")
                End If
            End If
        End Function

        Public Shared Function NullableToString(ByVal Value As Double?) As String
            If Value.HasValue = False Then
                Return ""
            Else
                ' The default ToString output has any dot turned into a comma, so 3.5 becomes
                ' "3,5" wherever ToString writes a dot.
                Return Value.Value.ToString.Replace(".", ",")
            End If
        End Function

        ''' <summary>
        ''' Same missing and present rules as the Double overload, applied to integers.
        ''' </summary>
        Public Shared Function Nullable_Equal(ByVal Value1 As Integer?, ByVal Value2 As Integer?) As Boolean

            Try
                If Value1.HasValue = False And Value2.HasValue = False Then
                    Return True
                ElseIf Value1.HasValue = False And Value2.HasValue = True Then
                    Return False
                ElseIf Value1.HasValue = True And Value2.HasValue = False Then
                    Return False
                Else
                    If Value1.Value = Value2.Value Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Catch

                Return False
            End Try
        End Function

        ''' <summary>
        ''' Same rules applied to dates. Two present dates must match down to the tick.
        ''' </summary>
        Public Shared Function Nullable_Equal(ByVal Value1 As Date?, ByVal Value2 As Date?) As Boolean

            Try
                If Value1.HasValue = False And Value2.HasValue = False Then
                    Return True
                ElseIf Value1.HasValue = False And Value2.HasValue = True Then
                    Return False
                ElseIf Value1.HasValue = True And Value2.HasValue = False Then
                    Return False
                Else
                    If Value1.Value = Value2.Value Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            Catch ex As Exception

                Return False
            End Try
        End Function


        ''' <summary>
        ''' Gives the bare GUID text used in DataTable filters. FormatGUID_Std first turns NULL
        ''' variants and blanks into "", which here becomes NULL. Oracle keeps the braces, for
        ''' example {ABC…}. Every other DBMS gets the upper-case GUID without braces or quotes.
        ''' </summary>
        Public Shared Function FormatGUID_DataTable(ByVal sGUID As String, ByVal oDBMS As Enums.eDBMS) As String
            sGUID = FormatGUID_Std(sGUID)

            Select Case oDBMS
                Case Enums.eDBMS.eOracle
                    If sGUID Is Nothing Then
                        Return "NULL"
                    ElseIf sGUID = "" Then
                        Return "NULL"
                    Else
                        sGUID = sGUID.Replace("'", "").ToUpper.Trim
                        Return sGUID
                    End If
                Case Else
                    If sGUID Is Nothing Then
                        Return "NULL"
                    ElseIf sGUID = "" Then
                        Return "NULL"
                    Else
                        sGUID = sGUID.Replace("{", "").Replace("}", "").Replace("'", "").ToUpper.Trim
                        Return sGUID
                    End If
            End Select
        End Function

        ''' <summary>
        ''' Normal form used for GUID comparisons: braces and apostrophes removed, upper case, then
        ''' wrapped in one pair of braces. The content is not checked, so "abc" gives "{ABC}".
        ''' Nothing, NULL, {NULL}, blank text and text made only of braces or apostrophes all give
        ''' "".
        ''' </summary>
        Public Shared Function FormatGUID_Std(ByVal sGUID As String) As String
            '⇒Create Methode
            If sGUID Is Nothing Then
                Return ""
            End If

            If sGUID.Trim.ToUpper = "NULL" Then
                Return ""
            End If

            If sGUID.Trim.ToUpper = "{NULL}" Then
                Return ""
            End If

            Try
                '⇒ Code....
                sGUID = sGUID.Replace("{", "").Replace("}", "").Replace("'", "").ToUpper.Trim
                If sGUID.Trim = "" Then
                    Return ""
                Else
                    sGUID = "{" & sGUID.Trim & "}"
                    Return sGUID
                End If
            Catch ex As Exception
                Return ""
            End Try

        End Function

    End Class

End Namespace
