' Holds helpers on clsFunctions that unpack the database out of a password-protected MBCX zip
' archive, turn Excel-style date, time and serial-number input into a checked udtDatum, and format
' location detail values for display. It also decodes short beaver-survey keyboard codes, follows
' replacement chains for deleted species ids using a dictionary cached in _DeletedArten, and
' records export-to-data GUID mappings per database system. The date parser tries, in order, a
' full date string, an Excel serial number, separate day/month/year, month/year and year alone.
' The first branch that applies returns, and each failure returns at once with HasError set.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Runtime.CompilerServices
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.clsWKTFunctions
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core

Partial Public Class clsFunctions


    ''' <summary>
    ''' Extracts the entry named "multibasecs" plus the archive's database extension to a file and
    ''' returns that file's path, or "" when the extension is blank or no matching entry exists.
    ''' Each early return closes the archive and sets zipFile to Nothing, so the Finally block only
    ''' closes it when an exception left it open.
    ''' </summary>
    Public Function MBCXToDataBaseFile(MBCXFileName As String, Optional DataBaseFileName As String = "") As String
        Dim zipFile As New ZipFile(MBCXFileName)
        Try
        Dim zipEntry As ZipEntry
        Dim zipInputStream As Stream
        Dim StreamBuffer As Byte() = New Byte(4095) {}
        Dim sDatabaseFileName As String = ""
        Dim oFileFunctions As New clsFileFunctions
        ' The extension also forms the expected entry name, so a blank result means nothing can be
        ' matched and the method gives up before touching any file.
        Dim DatabaseExtension As String = MBCXDataBaseFileExtension(MBCXFileName)
        If DatabaseExtension.Trim = "" Then
            zipFile.Close()
            zipFile = Nothing
            Return ""
        End If
        If DataBaseFileName.Trim = "" Then
            ' The value GetTempFileName puts into sDatabaseFileName is used as a folder. For input
            ' C:\Data\Survey.mbcx and an extension such as .mbcs, the target becomes <that
            ' folder>\Survey.mbcs.
            oFileFunctions.GetTempFileName(DatabaseExtension, sDatabaseFileName, False)
            If Not sDatabaseFileName.EndsWith("\") Then
                sDatabaseFileName = sDatabaseFileName & "\"
            End If
            sDatabaseFileName = sDatabaseFileName & Path.GetFileNameWithoutExtension(MBCXFileName) & DatabaseExtension
        Else
            sDatabaseFileName = DataBaseFileName
        End If

        ' An existing target and its .ldb lock file are removed first, so the extracted file
        ' replaces them. The .ldb name differs from the target only when the path contains .mbcs.
        If File.Exists(sDatabaseFileName) Then File.Delete(sDatabaseFileName)
        If File.Exists(sDatabaseFileName.Replace(".mbcs", ".ldb")) Then File.Delete(sDatabaseFileName.Replace(".mbcs", ".ldb"))

        If zipFile Is Nothing Then Return ""

        ' The password must be set before GetInputStream so encrypted entries can be read.
        zipFile.Password = "ZIP_PASSWORD_PLACEHOLDER"

        ' Entries are scanned from last to first, and the first match found that way is the one
        ' extracted. Directories and names that differ, ignoring case and outer spaces, are
        ' skipped.
        For i As Integer = CInt(zipFile.Count - 1) To 0 Step -1
            zipEntry = zipFile(i)
            If Not zipEntry.IsFile Then Continue For
            If zipEntry.Name.Trim.ToLower <> ("multibasecs" & DatabaseExtension).Trim.ToLower Then Continue For

            zipInputStream = zipFile.GetInputStream(zipEntry)
            Using fs As System.IO.FileStream = File.Create(sDatabaseFileName)
                ' Copies the entry in 4096-byte chunks through the shared StreamBuffer.
                StreamUtils.Copy(zipInputStream, fs, StreamBuffer)
            End Using

            zipFile.Close()
            zipFile = Nothing
            If Not File.Exists(sDatabaseFileName) Then Return ""
            Return sDatabaseFileName
        Next

        zipFile.Close()
        zipFile = Nothing
        Return ""
        Finally
            If zipFile IsNot Nothing Then zipFile.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds a udtDatum from either a whole date (sDatum) or separate parts, with an optional
    ''' time. Datum, Monat and Jahr stay Nothing unless a branch fills them. Input that matches no
    ''' branch comes back empty with HasError False, so callers must check Datum or Jahr as well as
    ''' HasError.
    ''' </summary>
    Public Function GetDatumFromExcelString(
        Optional ByVal sDatum As String = "",
        Optional ByVal sTag As String = "",
        Optional ByVal sMonat As String = "",
        Optional ByVal sJahr As String = "",
        Optional ByVal sUhrzeit As String = ""
        ) As udtDatum
        Dim udtReturn As New udtDatum
        Dim dDate As Date
        Dim iDays As Integer = 0
        Dim dTime As Double = 0
        Dim iHours As Integer = 0
        Dim iMinutes As Integer = 0
        Dim iSeconds As Integer = 0

        udtReturn.Datum = Nothing
        udtReturn.Monat = Nothing
        udtReturn.Jahr = Nothing
        udtReturn.HasError = False
        udtReturn.ErrorText = ""
        udtReturn.ErrorField = ""
        udtReturn.ErrorValue = ""

        ' A numeric time without a colon and below 1 is read as an Excel day fraction and
        ' rewritten as HH:mm. For example, a quarter day adds 6 hours to midnight and gives
        ' "06:00".
        If sUhrzeit.Trim <> "" Then
            If IsNumber(sUhrzeit) Then
                If (sUhrzeit.Contains(":") = False) And (CDbl_DE(sUhrzeit) < 1) Then
                    dDate = New Date(2000, 1, 1)
                    dDate = dDate.AddHours(CDbl_DE(sUhrzeit) * 24)
                    sUhrzeit = dDate.ToString("HH:mm")
                End If
            End If


        End If

        If sUhrzeit.Trim <> "" Then
            ' The time is validated against a fixed day so that later branches can append it to
            ' any date. An invalid time stops parsing before the date is looked at.
            If IsDate("01.01.2000 " & sUhrzeit.Trim) = False Then
                udtReturn.ErrorText = "Die angegebene Uhrzeit ist nicht gültig."
                udtReturn.ErrorField = "Uhrzeit"
                udtReturn.ErrorValue = sUhrzeit.Trim
                udtReturn.HasError = True
                Return udtReturn
            End If
        End If


        If sDatum.Trim <> "" Then
            ' Only a value with exactly three dash-separated parts is reordered, as
            ' second.first.third. For example, 05-17-2024 becomes 17.05.2024; any other dash form
            ' is passed on unchanged.
            If sDatum.Contains("-") Then
                Dim str() As String = sDatum.Trim.Split(CChar("-"))
                If str.Length = 3 Then
                    sDatum = str(1) & "." & str(0) & "." & str(2)
                End If
            End If

            ' IsDate and CDate parse using the current culture, with the validated time appended
            ' when present.
            If IsDate((sDatum.Trim & " " & sUhrzeit.Trim).Trim) Then
                If CDate((sDatum.Trim & " " & sUhrzeit.Trim).Trim).Year < 1753 Then
                    udtReturn.ErrorText = "Das Beobachtungsjahr liegt vor dem Jahr 1753."
                    udtReturn.ErrorField = "Datum"
                    udtReturn.ErrorValue = sDatum.Trim
                    udtReturn.HasError = True
                    Return udtReturn
                End If

                udtReturn.Datum = CDate((sDatum.Trim & " " & sUhrzeit.Trim).Trim)
                udtReturn.Monat = udtReturn.Datum.Value.Month
                udtReturn.Jahr = udtReturn.Datum.Value.Year
                Return udtReturn
            ElseIf IsNumber(sDatum.Trim) And (sDatum.Contains(".") = False) Then
                iDays = CInt(sDatum.Trim)
                If iDays < 0 Then
                    udtReturn.ErrorText = "Das Jahr liegt vor dem Jahr 1753."
                    udtReturn.ErrorField = "Datum"
                    udtReturn.ErrorValue = sDatum.Trim
                    udtReturn.HasError = True
                    Return udtReturn
                ElseIf iDays > 60 Then
                    iDays = iDays - 1
                End If
                dDate = DateAdd(DateInterval.Day, iDays, New Date(1899, 12, 31))
                ' Serial 0 lands on 31.12.1899 and is rejected here.
                If dDate.Year < 1900 Then
                    udtReturn.ErrorText = "Das Jahr liegt vor dem Jahr 1900."
                    udtReturn.ErrorField = "Datum"
                    udtReturn.ErrorValue = sDatum.Trim
                    udtReturn.HasError = True
                    Return udtReturn
                End If

                udtReturn.Datum = dDate
                udtReturn.Monat = udtReturn.Datum.Value.Month
                udtReturn.Jahr = udtReturn.Datum.Value.Year
                Return udtReturn
            ElseIf IsNumber(sDatum.Trim) And sDatum.Contains(".") Then
                dTime = StringToDouble(sDatum.Trim, ".")
                If dTime < 0 Then
                    udtReturn.ErrorText = "Das Jahr liegt vor dem Jahr 1753."
                    udtReturn.ErrorField = "Datum"
                    udtReturn.ErrorValue = sDatum.Trim
                    udtReturn.HasError = True
                    Return udtReturn
                ElseIf dTime > 60 Then
                    dTime = dTime - 1
                End If

                dDate = DateAdd(DateInterval.Day, Math.Floor(dTime), New Date(1899, 12, 31))
                dTime = dTime - Math.Floor(dTime)
                iHours = CInt(Math.Floor(24 * dTime))
                dDate = DateAdd(DateInterval.Hour, iHours, dDate)
                dTime = 24 * dTime - iHours
                iMinutes = CInt(Math.Floor(60 * dTime))
                dDate = DateAdd(DateInterval.Minute, iMinutes, dDate)
                dTime = 60 * dTime - iMinutes
                iSeconds = CInt(Math.Floor(60 * dTime))
                dDate = DateAdd(DateInterval.Second, iSeconds, dDate)
                If dDate.Year < 1900 Then
                    udtReturn.ErrorText = "Das Jahr liegt vor dem Jahr 1900."
                    udtReturn.ErrorField = "Datum"
                    udtReturn.ErrorValue = sDatum.Trim
                    udtReturn.HasError = True
                    Return udtReturn
                End If

                udtReturn.Datum = dDate
                udtReturn.Monat = udtReturn.Datum.Value.Month
                udtReturn.Jahr = udtReturn.Datum.Value.Year
                Return udtReturn
            End If
        End If

        ' Day, month and year take effect only when sDatum was blank or matched none of the forms
        ' above. Invalid combinations such as 31 February make the Date constructor throw, and the
        ' Catch turns that into an error result.
        If (IsNumber(sTag) AndAlso IsNumber(sMonat) AndAlso IsNumber(sJahr)) Then
            Try
                dDate = New Date(CInt(sJahr), CInt(sMonat), CInt(sTag))
            Catch ex As Exception
                udtReturn.ErrorText = "Die Daten konnten nicht als Datum interpretiert werden."
                udtReturn.ErrorField = "Tag/Monat/Jahr"
                udtReturn.ErrorValue = sTag.Trim & "." & sMonat & "." & sJahr
                udtReturn.HasError = True
                Return udtReturn
            End Try
            If dDate.Year < 1753 Then
                udtReturn.ErrorText = "Das Jahr liegt vor dem Jahr 1753."
                udtReturn.ErrorField = "Tag/Monat/Jahr"
                udtReturn.ErrorValue = dDate.ToString("dd.MM.yyyy")
                udtReturn.HasError = True
                Return udtReturn
            End If
            ' The time was already validated above, so it is only skipped here when it is blank.
            If (sUhrzeit.Trim <> "") AndAlso IsDate((dDate.ToString("dd.MM.yyyy") & " " & sUhrzeit).Trim) Then
                dDate = CDate((dDate.ToString("dd.MM.yyyy") & " " & sUhrzeit).Trim)
            End If
            udtReturn.Datum = dDate
            udtReturn.Monat = udtReturn.Datum.Value.Month
            udtReturn.Jahr = udtReturn.Datum.Value.Year
            Return udtReturn
        ElseIf IsNumber(sMonat) And IsNumber(sJahr) Then
            If (CInt(sMonat) < 1) Or (CInt(sMonat) > 12) Then
                udtReturn.ErrorText = "Die Angabe für den Monat liegt außerhalb des gültigen Bereiches."
                udtReturn.ErrorField = "Monat"
                udtReturn.ErrorValue = sMonat
                udtReturn.HasError = True
            End If

            ' The upper bound follows the clock, so the current year is accepted and the next one
            ' is not.
            If (CInt(sJahr) < 1200) Or (CInt(sJahr) > Now.Year) Then
                udtReturn.ErrorText = "Die Angabe für das Jahr liegt außerhalb des gültigen Bereiches."
                udtReturn.ErrorField = "Jahr"
                udtReturn.ErrorValue = sJahr
                udtReturn.HasError = True
            End If

            If udtReturn.HasError = True Then
                Return udtReturn
            End If

            udtReturn.Jahr = CInt(sJahr)
            udtReturn.Monat = CInt(sMonat)
            Return udtReturn
        ElseIf IsNumber(sJahr) Then
            If (CInt(sJahr) < 1200) Or (CInt(sJahr) > Now.Year) Then
                udtReturn.ErrorText = "Die Angabe für das Jahr liegt außerhalb des gültigen Bereiches."
                udtReturn.ErrorField = "Jahr"
                udtReturn.ErrorValue = sJahr
                udtReturn.HasError = True
                Return udtReturn
            End If

            udtReturn.Jahr = CInt(sJahr)
            Return udtReturn
        Else
            Return udtReturn
        End If

    End Function

    ''' <summary>
    ''' Turns a stored detail value into display text, chosen by data type id. Blank date, time and
    ''' boolean values are returned as "" before CDate or CBool is called, so those conversions only
    ''' throw on non-blank text they can't parse. Type 8 prefers the German text cached in memory
    ''' data for a positive reference id and falls back to the raw value. Either way, blank text
    ''' becomes "- keine Auswahl -".
    ''' </summary>
    Public Function GetOrtsDetailWertText(Application As clsApplication, ByVal ID_Datentyp As Integer, ByVal Wert As String, ByVal ID_Referenz As Integer) As String
        Select Case ID_Datentyp
            Case 1 'DDL Text
                Return Wert
            Case 3 'Memo Text
                Return Wert
            Case 6 'DDL Datum
                If Wert.Trim = "" Then Return Wert.Trim
                ' FormatDateTime uses the current culture's short date and short time patterns.
                Return FormatDateTime(CDate(Wert), DateFormat.ShortDate)
            Case 7 'DDL Zeit
                If Wert.Trim = "" Then Return Wert.Trim
                Return FormatDateTime(CDate(Wert), DateFormat.ShortTime)
            Case 2 'Truefalse
                If Wert.Trim = "" Then Return Wert.Trim
                If CBool(Wert) = True Then Return "Ja"
                Return "Nein"
            Case 8 'Referenz
                Dim str As String
                If ID_Referenz > 0 Then
                    str = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GeometrieReferenzen, CStr(ID_Referenz), clsEnums.eSprache.German)

                    If str.Trim = "" Then
                        str = "- keine Auswahl -"
                    End If

                    Return str
                Else
                    str = Wert.Trim

                    If str.Trim = "" Then str = "- keine Auswahl -"
                    Return str
                End If
            Case Else
                Return Wert.Trim
        End Select
    End Function

    ''' <summary>
    ''' Decodes a beaver survey shortcut into territory status, occupancy id and counts. Input is
    ''' trimmed and lower-cased first. The fixed codes are checked before the length-based patterns,
    ''' so "1o" gets occupancy 2 and a count of 1, not the "digit + o" meaning.
    ''' </summary>
    Public Function ParseBiberTastaturKuerzel(ByVal sText As String) As udtParseBiberData
        Dim udtReturn As New udtParseBiberData
        Dim sAnzahl_Adult As String
        Dim sAnzahl_Juvenil As String
        Dim sAnzahl_Unbekannt As String

        udtReturn.Anzahl = 0
        udtReturn.Anzahl_Adult = 0
        udtReturn.Anzahl_Juvenil = 0
        udtReturn.ID_Besatz = 0
        udtReturn.ID_Revierstatus = 0

        sText = sText.Trim.ToLower

        Select Case sText
            Case "e", "1e", "1o"
                udtReturn.ID_Revierstatus = 1
                udtReturn.ID_Besatz = 2
                udtReturn.Anzahl = 1
            Case "u"
                udtReturn.ID_Revierstatus = 1
                udtReturn.ID_Besatz = 1
            Case "m"
                udtReturn.ID_Revierstatus = 1
                udtReturn.ID_Besatz = 5
            Case "o"
                udtReturn.ID_Revierstatus = 1
                udtReturn.ID_Besatz = 3
            Case "?"
                udtReturn.ID_Revierstatus = 3
            Case "-"
                udtReturn.ID_Revierstatus = 2
            ' Unrecognised input of length 0 or over 3 falls through and returns the zeroed record
            ' from the top of the method.
            Case Else
                Select Case sText.Length
                    Case 1
                        Return New udtParseBiberData
                    ' Digit plus letter: "3u" gives status 1, occupancy 1 and Anzahl 3, while "2o"
                    ' gives occupancy 3 with Anzahl and Anzahl_Adult both 2. A digit followed by
                    ' another letter leaves everything at zero.
                    Case 2
                        sAnzahl_Juvenil = sText.Substring(0, 1)
                        sAnzahl_Unbekannt = sText.Substring(1, 1)
                        If IsNumber(sAnzahl_Juvenil) And (IsNumber(sAnzahl_Unbekannt) = False) Then
                            Select Case sAnzahl_Unbekannt
                                Case "u"
                                    udtReturn.ID_Revierstatus = 1
                                    udtReturn.ID_Besatz = 1
                                    udtReturn.Anzahl = CInt(sAnzahl_Juvenil)
                                Case "o"
                                    udtReturn.ID_Revierstatus = 1
                                    udtReturn.ID_Besatz = 3
                                    udtReturn.Anzahl = CInt(sAnzahl_Juvenil)
                                    udtReturn.Anzahl_Adult = CInt(sAnzahl_Juvenil)
                            End Select
                        Else
                            Return New udtParseBiberData
                        End If
                    ' Digit, "m", digit means adults and juveniles. For example, "2m3" gives
                    ' occupancy 5, Anzahl_Adult 2, Anzahl_Juvenil 3 and Anzahl 5.
                    Case 3
                        sAnzahl_Adult = sText.Substring(0, 1)
                        sAnzahl_Unbekannt = sText.Substring(1, 1)
                        sAnzahl_Juvenil = sText.Substring(2, 1)
                        If IsNumber(sAnzahl_Adult) And (sAnzahl_Unbekannt = "m") And IsNumber(sAnzahl_Juvenil) Then
                            udtReturn.ID_Revierstatus = 1
                            udtReturn.ID_Besatz = 5
                            udtReturn.Anzahl = CInt(sAnzahl_Adult) + CInt(sAnzahl_Juvenil)
                            udtReturn.Anzahl_Adult = CInt(sAnzahl_Adult)
                            udtReturn.Anzahl_Juvenil = CInt(sAnzahl_Juvenil)
                        Else
                            Return New udtParseBiberData
                        End If
                End Select
        End Select

        Return udtReturn
    End Function

    ''' <summary>
    ''' Follows old-to-new id replacements until the id has no further mapping. For example, with
    ''' 5→7 and 7→9, an input of 5 returns 9, and an unmapped id comes back unchanged.
    ''' </summary>
    Public Function GetValidID_Art(ByVal Application As clsApplication, ByVal ID_Art As Integer) As Integer
        ' The map is read from tblDeletedArten only while _DeletedArten is Nothing, so later table
        ' changes aren't seen until the field is reset. A repeated ID_Art_Old makes Dictionary.Add
        ' throw.
        If _DeletedArten Is Nothing Then
            _DeletedArten = New Dictionary(Of Integer, Integer)

            Dim oDS As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                                          "SELECT * FROM tblDeletedArten WHERE Flag_Deleted=0",
                                                                          Application.Database.CommandTimeOut,
                                                                          False,
                                                                          Application.Database.OLEDBTransaction,
                                                                          True,
                                                                          0)
            For Each dr As DataRow In oDS.Tables(0).Rows
                _DeletedArten.Add(CInt(NZ(dr("ID_Art_Old"), 0)), CInt(NZ(dr("ID_Art_New"), 0)))
            Next
            oDS?.Dispose()
            oDS = Nothing
        End If


        ' The mappings must not form a cycle, since a chain that returns to an earlier id never
        ' reaches the Exit While.
        While True
            If _DeletedArten.ContainsKey(ID_Art) Then
                ID_Art = _DeletedArten(ID_Art)
            Else
                Exit While
            End If
        End While

        Return ID_Art
    End Function

    ''' <summary>
    ''' Writes one tblExporteMapping row per non-empty data GUID, each with a fresh mapping GUID,
    ''' linking it to GUID_Export. Nothing happens when mapping logging is off, the list is empty or
    ''' the export GUID is empty. Systems other than SQL Server, PostgreSQL and Oracle are not
    ''' handled.
    ''' </summary>
    Public Sub AddGUIDsDatenToExport(Application As clsApplication, oGUIDs As List(Of String), GUID_Export As String)
        Dim i As Integer
        Dim sSQL As StringBuilder
        Dim dt As DataTable = Nothing
        Dim dr As DataRow

        If Application.Optionen.Options.IsLogExportMapping = False Then Exit Sub
        If oGUIDs.Count = 0 Then Exit Sub
        If GUID_Empty(GUID_Export) = True Then Exit Sub

        Select Case Application.Database.DBMS
            Case eDBMS.eSQLServer, eDBMS.ePostGreSQL
                ' An empty table with the target's columns lets rows be filled by column name and
                ' passed in one bulk call.
                dt = Application.NetObjects.Access.GetEmptyDataTable(Application.Database.OLEDBConnection,
                                                                     "tblExporteMapping",
                                                                     Application.Database.CommandTimeOut,
                                                                     Application.Database.OLEDBTransaction)
                For i = 0 To oGUIDs.Count - 1
                    If GUID_Empty(oGUIDs(i)) = True Then Continue For
                    dr = dt.NewRow
                    With dr
                        .Item("GUID_ExportMapping") = FormatGUID_Std(System.Guid.NewGuid.ToString)
                        .Item("GUID_Export") = FormatGUID_Std(GUID_Export)
                        .Item("GUID_Daten") = FormatGUID_Std(oGUIDs(i))
                    End With
                    dt.Rows.Add(dr)
                    dr = Nothing
                Next

                ' The bulk method is chosen from the live connection's type, because each call
                ' casts the connection, and for SQL Server the transaction, to the
                ' provider-specific class.
                Select Case DBMS(Application.Database.OLEDBConnection)
                    Case eDBMS.eSQLServer
                        Application.NetObjects.Access.SQLBulkInsert(CType(Application.Database.OLEDBConnection, SqlClient.SqlConnection),
                                                                    "tblExporteMapping",
                                                                    dt,
                                                                    Application.Database.CommandTimeOut,
                                                                    CType(Application.Database.OLEDBTransaction, SqlClient.SqlTransaction),
                                                                    0,
                                                                    True)
                    Case eDBMS.ePostGreSQL
                        Application.NetObjects.Access.PostgreSQLBulkInsert(CType(Application.Database.OLEDBConnection, Npgsql.NpgsqlConnection),
                                                                           "tblExporteMapping",
                                                                           dt,
                                                                           True)
                End Select
            Case eDBMS.eOracle
                ' Oracle gets a single INSERT ALL statement with one INTO clause per GUID. The
                ' statement has to end with a query, so SELECT 1 FROM DUAL closes it.
                sSQL = New StringBuilder
                sSQL.Append("INSERT ALL ")
                For i = 0 To oGUIDs.Count - 1
                    If GUID_Empty(oGUIDs(i)) = True Then Continue For
                    sSQL.Append("INTO TBLEXPORTEMAPPING ")
                    sSQL.Append("(GUID_ExportMapping,GUID_Export,GUID_Daten) VALUES ")
                    sSQL.Append("(" & FormatGUID(System.Guid.NewGuid.ToString, eDBMS.eOracle, ",", True) & ",")
                    sSQL.Append(FormatGUID(GUID_Export, eDBMS.eOracle, ",", True) & ",")
                    sSQL.Append(FormatGUID(oGUIDs(i), eDBMS.eOracle, ",", True) & ")")
                Next
                sSQL.Append("SELECT 1 FROM DUAL")
                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection,
                                                      sSQL.ToString,
                                                      Application.Database.CommandTimeOut,
                                                      Application.Database.OLEDBTransaction,
                                                      True)
        End Select

        ' dt is only created in the bulk branch, so the null-conditional calls cover the Oracle
        ' path and unhandled systems.
        dt?.Rows?.Clear()
        dt?.Dispose()
        dt = Nothing
    End Sub

    ''' <summary>
    ''' Pulls the database, access and query objects out of Application and hands them, with the
    ''' GUID, to the overload that takes them separately.
    ''' </summary>
    Public Function UpdateOrtsdaten(Application As clsApplication, GUID_Ort As String) As Boolean
        Return UpdateOrtsdaten(Application.Database, Application.NetObjects.Access, Application.NetObjects.Query, GUID_Ort)
    End Function

    ''' <summary>
    ''' Passes the database and query objects with the given data straight to UpdateOrtsdatenInt and
    ''' returns its result.
    ''' </summary>
    Public Function UpdateOrtsdaten(Application As clsApplication, oData As udtOrtsdaten) As Boolean
        Return UpdateOrtsdatenInt(Application.Database, Application.NetObjects.Query, oData)

    End Function


End Class
