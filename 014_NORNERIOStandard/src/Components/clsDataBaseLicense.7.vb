' Manages the license record and the import bookkeeping that live in the application database
' behind _Connection. Import_LicenseData takes an XML license document and matches its host,
' instance, database and database checksum against the current connection. It then verifies the
' license checksum over the parsed fields and updates or inserts the tblLicense row selected by
' the AppTitle and AppEdition given to the constructor. The import methods read tblSession and
' tblImport so that an import starts only when no other user works on the same database and no
' import is running there. Most methods first check that _Connection is set and _ConnectionChecked
' is true. Most also catch exceptions, log them through AddErrorLog and return a neutral value;
' SetProxyProperties rethrows instead.
Option Explicit On
Imports System.Data
Imports System.Xml.XPath
Imports System.Text
Imports System.Linq
Imports Newtonsoft.Json
Imports System.Net
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Runtime.CompilerServices

Namespace Components
Partial Public Class clsDataBaseLicense

#Region "Deklarationen"

    Public Enum eParameter
        CheckSumMode = 1
    End Enum

#End Region

#Region "Properties"

#Region "Accessklasse"

#End Region

#Region "Allgemein"

#End Region

#Region "Lizenzdaten"

    Private _LastLicenseCheckError As String = ""
    Private _ID_License As Integer = 0
    Private _GUID_License As String = ""

#End Region

#Region "Connection"

    Private _ConnectionString As String = ""
    Private _ConnectionStringEncrypted As String = ""
    Private _ConnectionHost As String = ""
    Private _ConnectionInstance As String = ""
    Private _ConnectionDataBase As String = ""
    ''' <summary>
    ''' Gate flag: the methods below do no database work until it is true, returning False, "" or,
    ''' in Import_CanStart, True instead. A caller therefore has to run the connection check before
    ''' any license or import call.
    ''' </summary>
    Private _ConnectionChecked As Boolean = False
    Private _ConnectionCheckSum As String = ""

#End Region

#Region "Existierende DataSets"

#End Region

#End Region

#Region "Events"

    ''' <summary>
    ''' Signature of the error event raised from the Catch blocks below. They pass the class and
    ''' procedure name, 0 for number and line, and the method's arguments as DebugInfo text.
    ''' </summary>
    Public Delegate Sub AddErrorLogEventHandler(ByVal ErrMessage As String, ByVal ErrSource As String, ByVal ErrModul As String, ByVal ErrProcedur As String, ErrNumber As Integer, ErrLine As Integer, DebugInfo As String)
    Public Delegate Sub AddTraceLogEventHandler(ByVal Source As String, ByVal ProzedurName As String, ByVal TraceLog As String, ByVal Description As String)
    ''' <summary>
    ''' Carries the German user-facing messages. Import_LicenseData raises it for its rejections,
    ''' with a negative error code in the text that tells which check failed.
    ''' </summary>
    Public Delegate Sub ShowLicenseMessageEventHandler(ByVal Message As String)

#End Region

#Region "Methoden"

#Region "Lizenzdaten"

    ''' <summary>
    ''' Walks every License element in the document and, for each one, validates it and then writes
    ''' it to tblLicense. It returns False at the first failing element, so elements processed
    ''' earlier stay written. It returns True when all elements pass, and also for a document with
    ''' no License element, in which case nothing is written. NewNextSyncDate only matters when a
    ''' row already exists.
    ''' </summary>
    Private Function Import_LicenseData(oXmlPath As XPathDocument, Optional NewNextSyncDate As Nullable(Of Date) = Nothing) As Boolean
        Dim Navigator As XPathNavigator
        Dim Nodes As XPathNodeIterator
        Dim LicenseData As New clsDataBaseLicenseData
        Dim Value As String
        Dim CheckSum As String = ""
        Dim NewCheckSum As String = ""
        Dim sSQL As New StringBuilder
        Dim CheckSumBytes() As Byte

        ' Both checks come first because the storage step at the end runs all its statements over
        ' _Connection.
        If _Connection Is Nothing Then
            RaiseEvent ShowLicenseMessage("Die Connection ist nicht gesetzt.")
            Return False
        Else
            If Not _ConnectionChecked Then
                RaiseEvent ShowLicenseMessage("Die Datenbank ist nicht geprüft.")
                Return False
            End If
        End If

        Navigator = oXmlPath.CreateNavigator()
        Navigator.MoveToRoot()
        Nodes = Navigator.Select("//License")
        Do While Nodes.MoveNext

            'DBHost
            Value = ""
            If Not Nodes.Current.SelectSingleNode("DBHost") Is Nothing Then
                Value = Nodes.Current.SelectSingleNode("DBHost").InnerXml.Trim.ToLower()
            End If

            ' A missing element leaves Value empty, so the check passes only if ConnectionHost is
            ' empty or whitespace as well. Both sides are trimmed and lowercased, so "SRV01 " in
            ' the file matches "srv01". The codes -99, -98, -97 and -95 identify host, instance,
            ' database and database checksum.
            If Not ConnectionHost.Trim.ToLower = Value Then
                RaiseEvent ShowLicenseMessage("Die Lizenzdatei wurde nicht für diese Datenbank erstellt. (Error: -99)")
                Return False
            End If

            'DBInstance
            Value = ""
            If Not Nodes.Current.SelectSingleNode("DBInstance") Is Nothing Then
                Value = Nodes.Current.SelectSingleNode("DBInstance").InnerXml.Trim.ToLower()
            End If

            If Not ConnectionInstance.Trim.ToLower = Value Then
                RaiseEvent ShowLicenseMessage("Die Lizenzdatei wurde nicht für diese Datenbank erstellt. (Error: -98)")
                Return False
            End If

            'DBDataBase
            Value = ""
            If Not Nodes.Current.SelectSingleNode("DBDataBase") Is Nothing Then
                Value = Nodes.Current.SelectSingleNode("DBDataBase").InnerXml.Trim.ToLower()
            End If

            If Not ConnectionDataBase.Trim.ToLower = Value Then
                RaiseEvent ShowLicenseMessage("Die Lizenzdatei wurde nicht für diese Datenbank erstellt. (Error: -97)")
                Return False
            End If

            'CheckSum
            Value = ""
            If Not Nodes.Current.SelectSingleNode("DBCheckSum") Is Nothing Then
                Value = Nodes.Current.SelectSingleNode("DBCheckSum").InnerXml.Trim.ToLower()
            End If

            ' DBCheckSum is compared in lowercase with Me.CheckSum. The license CheckSum further
            ' down is compared exactly, with case.
            If Not Me.CheckSum.Trim.ToLower = Value Then
                RaiseEvent ShowLicenseMessage("Die Lizenzdatei wurde nicht für diese Datenbank erstellt. (Error: -95)")
                Return False
            End If

            ' The GUID is normalised by FormatGUID_Std before it enters the checksum input and the
            ' stored row.
            If Not Nodes.Current.SelectSingleNode("GUID_License") Is Nothing Then
                LicenseData.GUID_License = FormatGUID_Std(Nodes.Current.SelectSingleNode("GUID_License").InnerXml.Trim())
            End If

            If Not Nodes.Current.SelectSingleNode("AppTitle") Is Nothing Then
                LicenseData.AppTitle = Nodes.Current.SelectSingleNode("AppTitle").InnerXml.Trim
            End If

            ' Numeric fields are taken only when IsNumber accepts the text. Otherwise the field
            ' keeps its initial value, and that value goes into the checksum below.
            If Not Nodes.Current.SelectSingleNode("AppEdition") Is Nothing Then
                If IsNumber(Nodes.Current.SelectSingleNode("AppEdition").InnerXml.Trim) Then
                    LicenseData.AppEdition = CInt(Nodes.Current.SelectSingleNode("AppEdition").InnerXml.Trim)
                End If
            End If

            If Not Nodes.Current.SelectSingleNode("AppRights") Is Nothing Then
                LicenseData.AppRights = Nodes.Current.SelectSingleNode("AppRights").InnerXml.Trim
            End If

            If Not Nodes.Current.SelectSingleNode("Licensee") Is Nothing Then
                LicenseData.Licensee = Nodes.Current.SelectSingleNode("Licensee").InnerXml.Trim
            End If

            If Not Nodes.Current.SelectSingleNode("CountLicenses") Is Nothing Then
                If IsNumber(Nodes.Current.SelectSingleNode("CountLicenses").InnerXml.Trim) Then
                    LicenseData.CountLicenses = CInt(Nodes.Current.SelectSingleNode("CountLicenses").InnerXml.Trim)
                End If
            End If

            ' Dates that IsDate rejects leave the property unchanged. A NextSyncDate left without
            ' a value triggers the fallbacks in the storage step.
            If Not Nodes.Current.SelectSingleNode("NextSyncDate") Is Nothing Then
                Value = Nodes.Current.SelectSingleNode("NextSyncDate").InnerXml.Trim
                If IsDate(Value) Then
                    LicenseData.NextSyncDate = CDate(Value)
                End If
            End If

            If Not Nodes.Current.SelectSingleNode("ValidityDate") Is Nothing Then
                Value = Nodes.Current.SelectSingleNode("ValidityDate").InnerXml.Trim
                If IsDate(Value) Then
                    LicenseData.ValidityDate = CDate(Value)
                End If
            End If


            ' Kept in its original case, because the comparison with the computed checksum is
            ' exact.
            If Not Nodes.Current.SelectSingleNode("CheckSum") Is Nothing Then
                CheckSum = Nodes.Current.SelectSingleNode("CheckSum").InnerXml.Trim
            End If

            ' Checksum_Data works on the parsed fields, not on the raw XML. An empty result is
            ' rejected as -89 before the comparison, so a file with an empty CheckSum cannot pass
            ' by matching an empty result.
            NewCheckSum = Checksum_Data(LicenseData)
            If NewCheckSum = "" Then
                RaiseEvent ShowLicenseMessage("Die Lizenzdaten sind ungültig. (Error: -89)")
                Return False
            End If

            ' -88 means the fields were read but their computed checksum differs from the one in
            ' the file.
            If Not NewCheckSum = CheckSum Then
                RaiseEvent ShowLicenseMessage("Die Lizenzdaten sind ungültig. (Error: -88)")
                Return False
            End If

            'Nun die Daten gültig abspeichern
            sSQL.Clear()
            ' The row is selected by the AppTitle and AppEdition given to the constructor, not by
            ' the values from the file. Any count above zero selects the UPDATE branch; otherwise
            ' a new row is inserted.
            If Access.DCount(_Connection, "*", "tblLicense", "AppTitle='" & AppTitle & "' AND AppEdition=" & AppEdition) > 0 Then
                ' NextSyncDate is resolved as follows: the date from the file, else the stored
                ' date, else 30 days from now.
                If Not LicenseData.NextSyncDate.HasValue Then
                    LicenseData.NextSyncDate = CDate(Access.DLookup(_Connection, "NextSyncDate", "tblLicense", "AppTitle='" & AppTitle & "' AND AppEdition=" & AppEdition))
                End If


                If Not LicenseData.NextSyncDate.HasValue Then
                    LicenseData.NextSyncDate = DateAdd(DateInterval.Day, 30, Now)
                End If


                ' NewNextSyncDate replaces the resolved date only if it is later. Example: with a
                ' resolved date 40 days ahead, a NewNextSyncDate 35 days ahead is ignored, while
                ' one 50 days ahead is taken.
                If NewNextSyncDate.HasValue Then
                    If NewNextSyncDate > LicenseData.NextSyncDate Then
                        LicenseData.NextSyncDate = NewNextSyncDate
                    End If
                End If

                'Neue Checksumme berechnen, da das Datum geändert wird
                NewCheckSum = Checksum_Data(LicenseData)


                ' NewCheckSum was recomputed just above because NextSyncDate may now differ from
                ' the file, and it is written separately after this UPDATE. Single quotes in text
                ' values are doubled, GUID and dates are formatted by FormatGUID and FormatDate
                ' with _Connection, and LicenseValid is set to 1.
                sSQL.Append("UPDATE tblLicense SET GUID_License=" & FormatGUID(LicenseData.GUID_License, _Connection, ",", True) & ", AppTitle='" & LicenseData.AppTitle.Replace("'", "''").Trim & "', ")
                sSQL.Append("AppEdition=" & LicenseData.AppEdition & ", AppRights='" & LicenseData.AppRights.Replace("'", "''").Trim & "', Licensee='" & LicenseData.Licensee.Replace("'", "''").Trim & "', ")
                sSQL.Append("CountLicenses=" & LicenseData.CountLicenses & ", LicenseValid=1, ")

                sSQL.Append("NextSyncDate=" & FormatDate(LicenseData.NextSyncDate, _Connection).ToString & ", ValidityDate=" & FormatDate(LicenseData.ValidityDate, _Connection).ToString & " ")
                sSQL.Append("WHERE AppTitle='" & AppTitle & "' AND AppEdition=" & AppEdition)

                ' When WriteEventLogs is set, the full statement is written to the Application
                ' event log under AppTitle before it runs.
                If WriteEventLogs Then
                    WriteToEventLog(AppTitle, sSQL.ToString, "", EventLogEntryType.Information, "Application")
                End If

                ' A result of 0 from Access.Execute counts as a failed write, and the Checksum
                ' column is then left untouched.
                If Access.Execute(_Connection, sSQL.ToString) = 0 Then
                    'Wert konnte nicht geschrieben werden
                    Return False
                Else
                    ' The checksum is converted with StringToByteArray and stored in the binary
                    ' Checksum column by a second statement. Between the two statements the row
                    ' holds the new data with the old checksum. A failure here returns False after
                    ' the row has already been updated.
                    If Not NewCheckSum.Trim = "" Then
                        CheckSumBytes = StringToByteArray(NewCheckSum)
                        If Access.UpdateTableBinaryItem(_Connection, "tblLicense", "Checksum", CheckSumBytes, "AppTitle='" & AppTitle & "' AND AppEdition=" & AppEdition) = 0 Then
                            RaiseEvent ShowLicenseMessage("Update der Binärdaten fehlgeschlagen.")
                            Return False
                        End If
                    End If
                End If
            Else
                ' In the insert branch NewNextSyncDate is ignored and only a missing date is
                ' defaulted to 30 days from now. The checksum is recomputed only in that case,
                ' since otherwise the parsed fields are unchanged.
                If Not LicenseData.NextSyncDate.HasValue Then
                    LicenseData.NextSyncDate = DateAdd(DateInterval.Day, 30, Now)
                    NewCheckSum = Checksum_Data(LicenseData)
                End If

                ' The INSERT does not name the Checksum column. That column is set afterwards by
                ' the same binary update as in the update branch, filtered by the constructor's
                ' AppTitle and AppEdition.
                sSQL.Append("INSERT INTO tblLicense (GUID_License, AppTitle, AppEdition, AppRights, Licensee, CountLicenses, LicenseValid, NextSyncDate, ValidityDate) VALUES (")
                sSQL.Append(FormatGUID(LicenseData.GUID_License, _Connection, ",", True) & ",'" & LicenseData.AppTitle.Replace("'", "''").Trim & "'," & LicenseData.AppEdition & ",'" & LicenseData.AppRights.Replace("'", "''").Trim & "',")
                sSQL.Append("'" & LicenseData.Licensee.Replace("'", "''").Trim & "'," & LicenseData.CountLicenses & ",1," & FormatDate(LicenseData.NextSyncDate, _Connection).ToString & "," & FormatDate(LicenseData.ValidityDate, _Connection).ToString & ")")

                If WriteEventLogs Then
                    WriteToEventLog(AppTitle, sSQL.ToString, "", EventLogEntryType.Information, "Application")
                End If

                If Access.Execute(_Connection, sSQL.ToString) = 0 Then
                    'Wert konnte nicht geschrieben werden
                    Return False
                Else
                    If Not NewCheckSum.Trim = "" Then
                        CheckSumBytes = StringToByteArray(NewCheckSum)
                        If Access.UpdateTableBinaryItem(_Connection, "tblLicense", "Checksum", CheckSumBytes, "AppTitle='" & AppTitle & "' AND AppEdition=" & AppEdition) = 0 Then
                            RaiseEvent ShowLicenseMessage("Update der Binärdaten fehlgeschlagen.")
                            Return False
                        End If
                    End If
                End If

            End If
        Loop
        ' Reached once every License element has passed and been stored, or at once when the
        ' document has none.
        Return True
    End Function

#End Region

#Region "Session"

    ''' <summary>
    ''' Returns the user holding an exclusive session on DataBaseName. It returns "" when there is
    ''' no such session, when the connection is not ready, or on error. CheckSessions runs first so
    ''' the lookup sees the session table after its cleanup.
    ''' </summary>
    Public Function ExclusiveUserName(ByVal DataBaseName As String) As String
        'Checken, ob exclusive Sitzungen angelegt sind
        Try
            If _Connection Is Nothing Then
                Return ""
            Else
                If Not _ConnectionChecked Then
                    Return ""
                End If
            End If

            'Ggf. alte Sitzungen löschen, bevor die Daten ausgelesen werden.
            CheckSessions()

            ' Both sides are upper-cased in SQL, so lowercasing the argument does not change the
            ' match. NZ turns a missing row into "".
            Return NZ(Access.DLookup(_Connection, "UserName", "tblSession", "UPPER(DataBaseName)=UPPER('" & DataBaseName.Trim.ToLower.Replace("'", "''") & "') AND SessionExclusive=1"), "").ToString.Trim
        Catch ex As Exception
            RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "ExclusiveUserName", 0, 0, "DataBaseName: " & DataBaseName)
            Return ""
        End Try
    End Function

#End Region

#Region "Imports"

    ''' <summary>
    ''' Reports whether tblImport has any row for DataBaseName, compared case-insensitively, after
    ''' CheckImports has run. It returns False both when the connection is not ready and on error,
    ''' so a caller cannot tell those cases from "no import".
    ''' </summary>
    Public Function HasImport(ByVal DataBaseName As String) As Boolean
        'Checken, ob Imports laufen
        Try
            If _Connection Is Nothing Then
                Return False
            Else
                If Not _ConnectionChecked Then
                    Return False
                End If
            End If

            'Tabelle auf Konsistenz prüfen
            CheckImports()

            If Access.DCount(_Connection, "*", "tblImport", "UPPER(DataBaseName)=UPPER('" & DataBaseName.Trim.ToLower.Replace("'", "''") & "')") > 0 Then
                Return True
            End If

            Return False
        Catch ex As Exception
            RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "HasImport", 0, 0, "DataBaseName: " & DataBaseName)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the UserName of the import row for DataBaseName. Unlike HasImport, the SQL compares
    ''' DataBaseName without UPPER, so only rows stored trimmed and lowercased match. Import_Start
    ''' stores the name that way.
    ''' </summary>
    Public Function GetImportUserName(ByVal DataBaseName As String) As String
        'Checken, ob Imports laufen
        Try
            If _Connection Is Nothing Then
                Return ""
            Else
                If Not _ConnectionChecked Then
                    Return ""
                End If
            End If

            'Tabelle auf Konsistenz prüfen
            CheckImports()

            Return NZ(Access.DLookup(_Connection, "UserName", "tblImport", "DataBaseName='" & DataBaseName.Trim.ToLower.Replace("'", "''") & "'"), "").ToString
        Catch ex As Exception
            RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "GetImportUserName", 0, 0, "DataBaseName: " & DataBaseName)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Testen, ob der Benutzer UserName ein Import in der Datenbank DataBaseName starten darf
    ''' </summary>
    Default Public ReadOnly Property Import_CanStart(ByVal UserName As String, ByVal DataBaseName As String) As Boolean
        Get
            ' The checks run in this order: a session of another user gives False; more than one
            ' own session gives False; an existing import by this user is renewed and gives False;
            ' any import on the database gives False; otherwise the answer is True. Example: user
            ' A with one session and no import row gets True. After Import_Start, the same call
            ' gets False because Import_Renew finds A's row.
            Try
                ' Without a ready connection this property answers True, unlike the other methods,
                ' so imports are allowed when no session bookkeeping is possible.
                If _Connection Is Nothing Then
                    Return True
                Else
                    If Not _ConnectionChecked Then
                        Return True
                    End If
                End If

                'Ggf. alte Sitzungen löschen, bevor die Daten ausgelesen werden.
                CheckSessions()

                'Prüfen, ob bereits ein anderer Benutzer eine Session aufgemacht hat:
                If Access.DCount(_Connection, "*", "tblSession", "UPPER(DataBaseName)=UPPER('" & Replace(DataBaseName, "'", "''") & "') AND UPPER(UserName) <> UPPER('" & Replace(UserName, "'", "''") & "')") > 0 Then
                    'Es ist bereits ein anderer benutzer angemeldet, also darf kein Import starten
                    Return False
                End If
                ' The caller may hold one own session; a count of two or more blocks the import.
                If Access.DCount(_Connection, "*", "tblSession", "UPPER(DataBaseName)=UPPER('" & Replace(DataBaseName, "'", "''") & "') AND UPPER(UserName) = UPPER('" & Replace(UserName, "'", "''") & "')") > 1 Then
                    'Es sind bereits Sessions vorhanden.
                    Return False
                End If

                ' Import_Renew has a side effect here: merely asking whether an import can start
                ' refreshes ImportStart of this user's running import.
                If Import_Renew(UserName, DataBaseName) = True Then
                    Return False
                End If

                'Tabelle auf Konsistenz prüfen
                CheckImports()

                'Prüfen, ob ein Import in der Datenbank DataBaseName lauft:
                If Access.DCount(_Connection, "*", "tblImport", "UPPER(DataBaseName)=UPPER('" & Replace(DataBaseName, "'", "''") & "')") > 0 Then
                    'Es ist bereits ein anderer Import in der Datenbank DataBaseName am laufen
                    Return False
                End If

                Return True
            Catch ex As Exception
                RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Import_CanStart", 0, 0, "UserName: " & UserName & ", DataBaseName: " & DataBaseName)
                Return False
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Looks up this user's import row for DataBaseName and, if one is found, sets ImportStart to
    ''' the current time in the syntax of the DBMS. It returns True whenever the row exists,
    ''' including for a DBMS not listed, where no update is sent. Unlike the other methods it does
    ''' not check _Connection or _ConnectionChecked.
    ''' </summary>
    Public Function Import_Renew(ByVal UserName As String, ByVal DataBaseName As String) As Boolean
        Try
            Dim lngID_Import As Integer = CInt(NZ(Access.DLookup(_Connection, "ID_Import", "tblImport", "UPPER(DataBaseName)=UPPER('" & DataBaseName.Replace("'", "''").Trim.ToLower & "') AND UPPER(Username)=UPPER('" & UserName.Replace("'", "''").Trim & "')"), 0))
            If lngID_Import > 0 Then
                Select Case DBMS
                    Case eDBMS.eOracle
                        ' Oracle receives the client clock formatted as dd.MM.yyyy HH:mm:ss and
                        ' parsed with the matching to_date mask. SQL Server and PostgreSQL use the
                        ' server clock instead.
                        Access.Execute(_Connection, "UPDATE tblImport SET ImportStart=to_date('" & Now.ToString("dd.MM.yyyy HH:mm:ss") & "', 'dd.mm.yyyy hh24:mi:ss') WHERE ID_Import=" & lngID_Import)
                    Case eDBMS.eSQLServer
                        Access.Execute(_Connection, "UPDATE tblImport SET ImportStart=GETDATE() WHERE ID_Import=" & lngID_Import)
                    Case eDBMS.ePostGreSQL
                        Access.Execute(_Connection, "UPDATE tblImport SET ImportStart=now() WHERE ID_Import=" & lngID_Import)
                End Select
                Return True
            End If
            Return False
        Catch ex As Exception
            RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Import_Renew", 0, 0, "UserName: " & UserName & ", DataBaseName: " & DataBaseName)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts a tblImport row for UserName and DataBaseName once Import_CanStart allows it. The
    ''' database name is stored trimmed and lowercased, which the exact comparison in
    ''' GetImportUserName relies on. Returns False when the row could not be written.
    ''' </summary>
    Public Function Import_Start(ByVal UserName As String, ByVal DataBaseName As String) As Boolean
        Dim sSQL As New StringBuilder
        Try
            If _Connection Is Nothing Then
                Return False
            Else
                If Not _ConnectionChecked Then
                    Return False
                End If
            End If

            'Prüfen, ob der Import gestartet werden darf.
            If Import_CanStart(UserName, DataBaseName) = False Then
                Return False
            End If

            'Import starten, neuen Eintrag einfügen
            'Bei Access werden die Sessiondaten in der Applikation selbst gespeichert
            Select Case DBMS
                ' For any DBMS value other than these three, sSQL stays empty and no INSERT
                ' statement is built.
                Case eDBMS.eSQLServer
                    sSQL.Append("INSERT INTO tblImport (UserName, ImportStart, DataBaseName) VALUES (")
                    sSQL.Append("'" & UserName.Replace("'", "''").Trim & "',GETDATE(),'" & DataBaseName.Trim.ToLower.Replace("'", "''").Trim & "')")
                Case eDBMS.eOracle
                    sSQL.Append("INSERT INTO tblImport (UserName, ImportStart, DataBaseName) VALUES (")
                    sSQL.Append("'" & UserName.Replace("'", "''").Trim & "',to_date('" & Now.ToString("dd.MM.yyyy HH:mm:ss") & "', 'dd.mm.yyyy hh24:mi:ss'),'" & DataBaseName.Trim.ToLower.Replace("'", "''").Trim & "')")
                Case eDBMS.ePostGreSQL
                    sSQL.Append("INSERT INTO tblImport (UserName, ImportStart, DataBaseName) VALUES (")
                    sSQL.Append("'" & UserName.Replace("'", "''").Trim & "',now(),'" & DataBaseName.Trim.ToLower.Replace("'", "''").Trim & "')")
            End Select

            If Access.Execute(_Connection, sSQL.ToString) = 0 Then
                Return False
            End If

            Return True
        Catch ex As Exception
            RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Import_Start", 0, 0, "UserName: " & UserName & ", DataBaseName: " & DataBaseName)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes every tblImport row for DataBaseName, regardless of user, after CheckImports has
    ''' run. It returns True whether or not a row was deleted, because the result of Access.Execute
    ''' is ignored.
    ''' </summary>
    Public Function Import_Stop(ByVal DataBaseName As String) As Boolean
        Try
            If _Connection Is Nothing Then
                Return False
            Else
                If Not _ConnectionChecked Then
                    Return False
                End If
            End If

            'Tabelle auf Konsistenz prüfen
            CheckImports()

            Access.Execute(_Connection, "DELETE FROM tblImport WHERE UPPER(DataBaseName)=UPPER('" & DataBaseName.Trim.ToLower.Replace("'", "''") & "')")

            Return True
        Catch ex As Exception
            RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "Import_Stop", 0, 0, "DataBaseName: " & DataBaseName)
            Return False
        End Try
    End Function

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Stores AppTitle and AppEdition, which select the tblLicense row in Import_LicenseData.
    ''' </summary>
    Public Sub New(ByVal AppTitle As String, ByVal AppEdition As Integer)
        MyBase.New()

        ' ServerCertificateValidationCallback is a process-wide static property. Each construction
        ' therefore sets ValidateCertificate as the callback for all HTTPS requests in the
        ' process.
        Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate

        _AppTitle = AppTitle
        _AppEdition = AppEdition

    End Sub

    ''' <summary>
    ''' Leaves the application title and edition at their initial values, and Import_LicenseData
    ''' then selects tblLicense rows by those values.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate


    End Sub

    ''' <summary>
    ''' Writes the proxy settings into the tblLicense row of the current license, identified by the
    ''' GUID from GetLicenseData. Returns False when no license GUID is known or no row was updated.
    ''' On an exception it logs the error and throws a wrapped exception instead of returning False.
    ''' </summary>
    Public Function SetProxyProperties(ByVal oProxy As clsProxyProperties) As Boolean
        Try
            ' A Nothing argument is replaced by a new clsProxyProperties, so the row receives that
            ' object's default values.
            If oProxy Is Nothing Then
                oProxy = New clsProxyProperties
            End If

            Dim LicenseData As clsDataBaseLicenseData = GetLicenseData()
            If LicenseData.GUID_License.Trim = "" Then
                Return False
            End If

            ' ProxyType is stored as its integer value, and single quotes in the text fields are
            ' doubled.
            Dim sSQL As String = "UPDATE tblLicense SET Proxy_Modus=" & CInt(oProxy.ProxyType) & ", Proxy_Port=" & oProxy.Port & ", Proxy_Benutzer='" & Replace(oProxy.UserName, "'", "''") & "', Proxy_Password='" & Replace(oProxy.Password, "'", "''") & "', Proxy_URL='" & Replace(oProxy.URL, "'", "''") & "' WHERE GUID_License=" & FormatGUID(LicenseData.GUID_License, _Connection, ",", True)

            If Access.Execute(_Connection, sSQL) > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            RaiseEvent AddErrorLog(ex.Message, "", "clsDataBaseLicense", "SetProxyProperties", 0, 0, "")
            Throw New Exception("Die Proxy-Informationen konnten nicht in der Lizenzdatenbank gespeichert werden.", ex)
        End Try
    End Function

#End Region

#End Region

End Class
End Namespace
