' Provides ring-number helpers, existence and plausibility checks against tblDaten rows with
' ID_AddIn 13, and a bulk recalculation of derived figures in tblDatenZusatz. A ring number is
' normalised by removing dots and spaces, then split at its last character that passes IsNumber
' into a number part and a trailing suffix, which is stored as Zentrale. The Exist and Check
' functions build SQL filter text and count matching rows through Application.NetObjects.Access,
' always on the shared connection, timeout and transaction. UpdateZusatzData reads rows ordered by
' ring number, date and fund type and carries state from row to row within one ring number before
' writing each row's figures. UpdateZusatzDataNonValid narrows that run to ring numbers that still
' have rows flagged invalid.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses
Imports System.Windows.Forms

#Region "Klasse BatBaseFunctions"
Public Class clsBatBaseFunctions
    ''' <summary>
    ''' Holds distinct entries because Ringnummer_Add checks Contains first; entries are compared as
    ''' exact strings with no normalisation, so "12 345" and "12345" are separate entries.
    ''' </summary>
    Private _Ringnummern As New List(Of String)
    Public Property CancelRequested As Boolean = False
    ''' <summary>
    ''' Set once by the constructor through the backing field _Application; every database method
    ''' reads the connection, transaction, timeout and DBMS from it, so it must not be Nothing when
    ''' those methods run.
    ''' </summary>
    Public ReadOnly Property Application As clsApplication


    ''' <summary>
    ''' Returns the text up to and including the last character for which IsNumber is true, found by
    ''' scanning right to left. If IsNumber accepts digits, "AB 12.345 X" normalises to "AB12345X",
    ''' the scan stops at "5" (index 6) and returns "AB12345". A Nothing argument throws at Replace.
    ''' </summary>
    Public Function GetRingnummerWithoutZentrale(Ringnummer As String) As String
        ' Dots and spaces are removed before the scan so separators never end up in the number or
        ' suffix; the Trim afterwards only removes other leading or trailing whitespace.
        Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
        ' An empty or blank input returns "" without scanning.
        If Ringnummer.Trim = "" Then Return ""
        Dim strChar As String
        Dim I As Integer = Ringnummer.Length - 1
        Do While I >= 0
            strChar = Ringnummer.Substring(I, 1)
            If IsNumber(strChar) Then
                Return Ringnummer.Substring(0, I + 1)
            End If
            I -= 1
        Loop
        ' Reached only when no character passes IsNumber; here the whole string counts as having
        ' no number part, whereas GetZentrale returns the whole string in that case.
        Return ""
    End Function
    ''' <summary>
    ''' Collects the characters after the last one that passes IsNumber. For any input that has such
    ''' a character, GetRingnummerWithoutZentrale(x) &amp; GetZentrale(x) equals the normalised x;
    ''' with "12345AB" this gives "12345" and "AB".
    ''' </summary>
    Public Function GetZentrale(Ringnummer As String) As String
        Dim strChar As String
        Dim strRingnummer As String = ""
        Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
        If Ringnummer.Trim = "" Then Return ""
        Dim I As Integer = Ringnummer.Length - 1
        Do While I >= 0
            strChar = Ringnummer.Substring(I, 1)
            If IsNumber(strChar) Then
                Return strRingnummer
            Else
                ' Prepending keeps the original left-to-right order even though the loop walks
                ' backwards: for "…5AB", B is read first, then A gives "AB".
                strRingnummer = strChar & strRingnummer
            End If
            I -= 1
        Loop
        ' Reached when no character passes IsNumber, so the whole normalised string is returned as
        ' the suffix.
        Return strRingnummer
    End Function
    ''' <summary>
    ''' Maps a ring number to the one currently stored. A hit in tblRingnummerHistory returns the
    ''' Ringnummer of the tblDaten row that the history row's GUID_Daten points to. Otherwise the
    ''' normalised input itself is returned if a tblDaten row with ID_AddIn 13 has it. Anything else
    ''' yields "".
    ''' </summary>
    Public Function GetValidDatabaseExistsRingnummer(Ringnummer As String) As String
        Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
        If Ringnummer.Trim = "" Then Return ""
        ' History is checked first, so a number listed there resolves to the stored record's
        ' number even if tblDaten has no row with it. The scalar subquery in the next statement
        ' needs the history to hold one GUID_Daten for this number.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingnummerHistory", "Ringnummer='" & EscapeSql(Ringnummer) & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            ' NZ turns a null result, such as a history row whose GUID_Daten matches no tblDaten
            ' row, into "".
            Return NZ(Application.NetObjects.Access.ExecuteScalar(Application.Database.OLEDBConnection, "SELECT Ringnummer AS Ringnummer FROM tblDaten WHERE ID_AddIn=13 AND GUID_Daten=(SELECT GUID_Daten FROM tblRingnummerHistory WHERE Ringnummer='" & EscapeSql(Ringnummer) & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "")
        Else
            ' Exact comparison on the normalised string; ExistOtherBeobachtung instead compares
            ' upper-cased values.
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                Return Ringnummer
            Else
                Return ""
            End If
        End If
    End Function

    Public Sub Ringnummer_Add(Ringnummer As String)
        ' Duplicates are silently ignored, which keeps the list distinct.
        If Not _Ringnummern.Contains(Ringnummer) Then _Ringnummern.Add(Ringnummer)
    End Sub
    Public Sub Ringnummer_Remove(Ringnummer As String)
        ' The Contains test makes removing an absent entry a no-op; since Add keeps entries
        ' distinct, Remove deletes the only copy.
        If _Ringnummern.Contains(Ringnummer) Then _Ringnummern.Remove(Ringnummer)
    End Sub
    Public Sub Ringnummer_Clear()
        _Ringnummern.Clear()
    End Sub

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <param name="Application">clsApplication</param>
    Public Sub New(Application As clsApplication)
        ' Assigns the auto-property's backing field directly, because the property is ReadOnly and
        ' has no setter.
        _Application = Application
    End Sub

    ''' <summary>
    ''' Moves every row whose Datum is null or not a date to the end of the table. Each such row is
    ''' copied into a new row and the original is removed. Because the rows are collected bottom-up,
    ''' they end in reverse order: A(date), B(null), C(date), D(null) becomes A, C, D, B. The moved
    ''' rows are new DataRow objects, so they carry RowState Added rather than their earlier state.
    ''' </summary>
    Public Sub MoveNullDatumToEnd(ByRef oDataTable As DataTable)
        Dim oNewRowsList As New List(Of DataRow)
        Dim oNewRow As DataRow
        For I As Integer = oDataTable.Rows.Count - 1 To 0 Step -1
            ' NZ maps DBNull to "", which IsDate rejects. The table must have a column named
            ' Datum, or the indexer throws.
            If Not IsDate(NZ(oDataTable.Rows(I)("Datum"), "")) Then
                oNewRow = oDataTable.NewRow
                ' The values are copied while the row is still in the table, before Remove
                ' detaches it.
                oNewRow.ItemArray = oDataTable.Rows(I).ItemArray
                oNewRowsList.Add(oNewRow)
                oDataTable.Rows.Remove(oDataTable.Rows(I))
            End If
        Next
        For Each oNewRow In oNewRowsList
            ' InsertAt with Rows.Count as the position appends.
            oDataTable.Rows.InsertAt(oNewRow, oDataTable.Rows.Count)
        Next
    End Sub

    ''' <summary>
    ''' Fills in a missing Zentrale on tblDaten rows for this exact normalised ring number with the
    ''' suffix from GetZentrale. Rows that already have a Zentrale are never overwritten. For
    ''' "12345X" rows get "X"; for "12345" the suffix is "" and the method exits without touching
    ''' the database.
    ''' </summary>
    Public Sub DataMaintenance_Zentrale(Ringnummer As String)
        Dim strZentrale As String
        Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
        If Ringnummer.Trim = "" Then Exit Sub
        strZentrale = GetZentrale(Ringnummer)
        If strZentrale.Trim = "" Then
            Exit Sub
        End If
        ' The Oracle branch tests only IS NULL because Oracle stores an empty string as NULL;
        ' other systems also need the Zentrale='' test.
        Select Case Application.Database.DBMS
            Case eDBMS.eOracle
                ' The count runs first so the UPDATE is issued only when some row actually needs
                ' the value.
                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND Zentrale IS NULL", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                    Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET Zentrale='" & EscapeSql(strZentrale.Trim) & "' WHERE Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND Zentrale IS NULL", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                End If
            Case Else
                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND (Zentrale IS NULL OR Zentrale='')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                    Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "UPDATE tblDaten SET Zentrale='" & EscapeSql(strZentrale.Trim) & "' WHERE Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND (Zentrale IS NULL OR Zentrale='')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Returns True if another tblDaten row with ID_AddIn 13 matches the ring number, Zentrale,
    ''' date, place, observer, species and fund type. When GUID_Daten is given, that record is
    ''' excluded. The ring number is first resolved through GetValidDatabaseExistsRingnummer; an
    ''' unknown number resolves to "", and the query then compares against an empty Ringnummer.
    ''' </summary>
    Public Function ExistOtherBeobachtung(Ringnummer As String, Datum As Date, GUID_Ort As String, GUID_Beobachter As String, ID_Art As Integer, ID_FundTyp As Integer, GUID_Daten As String) As Boolean
        Dim strZentrale As String
        ' A blank ring number returns True without any query.
        If Ringnummer.Trim = "" Then Return True
        Ringnummer = GetValidDatabaseExistsRingnummer(Ringnummer)
        ' The suffix is taken from the resolved number, so it reflects the stored record rather
        ' than the typed input.
        strZentrale = GetZentrale(Ringnummer)
        ' With no suffix, the filter must match rows whose Zentrale is empty in that DBMS's terms.
        ' Oracle maps NULL to ' ' through NVL because '' is NULL there; PostgreSQL and SQL Server
        ' map NULL to ''; any other system spells out both cases.
        If strZentrale.Trim = "" Then
            Select Case Application.Database.DBMS
                Case eDBMS.eOracle
                    strZentrale = "NVL(Zentrale,' ')=' '"
                Case eDBMS.ePostGreSQL
                    strZentrale = "COALESCE(Zentrale,'')=''"
                Case eDBMS.eSQLServer
                    strZentrale = "ISNULL(Zentrale,'')=''"
                Case Else
                    strZentrale = "(Zentrale IS NULL OR Zentrale = '')"
            End Select
        Else
            ' Both sides are upper-cased, so "x" and "X" match.
            strZentrale = "UPPER(Zentrale)='" & EscapeSql(strZentrale.Trim.ToUpper) & "'"
        End If
        Select Case Application.Database.DBMS
            ' Only the Oracle branch wraps the GUID columns and values in UPPER, making GUID case
            ' irrelevant there; the other branches compare them as stored.
            Case eDBMS.eOracle
                ' With a blank GUID_Daten every match counts; otherwise "GUID_Daten <>" keeps the
                ' record being checked from matching itself.
                If GUID_Daten.Trim = "" Then
                    If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Ringnummer)='" & EscapeSql(Ringnummer.Trim.ToUpper) & "' AND " & strZentrale & " AND Datum=" & FormatDate(Datum, Application.Database.OLEDBConnection, False) & " AND UPPER(GUID_Ort)=UPPER(" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & ") AND UPPER(GUID_Beobachter)=UPPER(" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & ") AND ID_Art=" & ID_Art & " AND ID_Fundtyp=" & ID_FundTyp & " AND ID_AddIn=13", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                        Return True
                    End If
                Else
                    If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Ringnummer)='" & EscapeSql(Ringnummer.Trim.ToUpper) & "' AND " & strZentrale & " AND Datum=" & FormatDate(Datum, Application.Database.OLEDBConnection, False) & " AND UPPER(GUID_Ort)=UPPER(" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & ") AND UPPER(GUID_Beobachter)=UPPER(" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & ") AND ID_Art=" & ID_Art & " AND ID_Fundtyp=" & ID_FundTyp & " AND GUID_Daten <> " & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=13", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                        Return True
                    End If
                End If
            Case eDBMS.ePostGreSQL
                If GUID_Daten.Trim = "" Then
                    If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Ringnummer)='" & EscapeSql(Ringnummer.Trim.ToUpper) & "' AND " & strZentrale & " AND Datum=" & FormatDate(Datum, Application.Database.OLEDBConnection, False) & " AND GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & ID_Art & " AND ID_Fundtyp=" & ID_FundTyp & " AND ID_AddIn=13", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                        Return True
                    End If
                Else
                    If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Ringnummer)='" & EscapeSql(Ringnummer.Trim.ToUpper) & "' AND " & strZentrale & " AND Datum=" & FormatDate(Datum, Application.Database.OLEDBConnection, False) & " AND GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & ID_Art & " AND ID_Fundtyp=" & ID_FundTyp & " AND GUID_Daten <> " & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=13", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                        Return True
                    End If
                End If
            Case Else
                If GUID_Daten.Trim = "" Then
                    If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Ringnummer)='" & EscapeSql(Ringnummer.Trim.ToUpper) & "' AND " & strZentrale & " AND Datum=" & FormatDate(Datum, Application.Database.OLEDBConnection, False) & " AND GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & ID_Art & " AND ID_Fundtyp=" & ID_FundTyp & " AND ID_AddIn=13", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                        Return True
                    End If
                Else
                    If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Ringnummer)='" & EscapeSql(Ringnummer.Trim.ToUpper) & "' AND " & strZentrale & " AND Datum=" & FormatDate(Datum, Application.Database.OLEDBConnection, False) & " AND GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & ID_Art & " AND ID_Fundtyp=" & ID_FundTyp & " AND GUID_Daten <> " & FormatGUID(GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=13", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                        Return True
                    End If
                End If
        End Select
        ' Reached only when the count in the chosen branch was zero.
        Return False
    End Function

    ''' <summary>
    ''' Überprüft, ob eine Beringung mit der Nummer Ringnummer in der Datenbank bereits existiert
    ''' </summary>
    ''' <param name="Ringnummer">Die zu testende Ringnummer</param>
    ''' <returns>True wenn die Ringnummer schon verwendet wird, ansonsten False</returns>
    ''' <remarks>Eine leere Ringnummer liefert True zurück</remarks>
    Public Function ExistRingnummer(Ringnummer As String) As Boolean
        ' The argument is used as given, without the dot and space removal done by the Get
        ' functions.
        If Ringnummer.Trim = "" Then Return True
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then Return True
        ' A number that exists only in the history table also counts as used.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingnummerHistory", "Ringnummer='" & EscapeSql(Ringnummer) & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Überprüft, ob mindestens eine Wiederfundmeldung für die Ringnummer Ringnummer in der Datenbank vorhanden ist
    ''' </summary>
    ''' <param name="Ringnummer">Die Ringnummer, deren Wiederfundmeldungen geprüft werden sollen</param>
    ''' <returns>True wenn mindestens eine Wiederfundmeldung vorhanden ist, ansonsten False</returns>
    ''' <remarks>Ist die Ringnummer leer, so wird True zurückgegeben. Kann auch verwendet werden, um zu prüfen, ob eine Ringnummer vorhanden ist</remarks>
    Public Function ExistWiederfunde(Ringnummer As String) As Boolean
        If Ringnummer.Trim = "" Then Return True
        ' Both branches count rows of this ring number whose ID_FundTyp differs from 540.
        Select Case Application.Database.DBMS
            Case eDBMS.eOracle
                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND ID_FundTyp <> " & 540, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then Return True
            Case Else

                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND ID_FundTyp <> " & 540, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Überprüft, ob eine Beringungsmeldung für die Ringnummer Ringnummer in der Datenbank vorhanden ist
    ''' </summary>
    ''' <param name="Ringnummer">Die Ringnummer, deren Beringungsmeldung geprüft werden sollen</param>
    ''' <returns>True wenn eine Beringungsmeldung vorhanden ist, ansonsten False</returns>
    ''' <remarks>Ist die Ringnummer leer, so wird True zurückgegeben. Kann auch verwendet werden, um zu prüfen, ob eine Ringnummer vorhanden ist</remarks>
    Public Function ExistBeringung(Ringnummer As String) As Boolean
        If Ringnummer.Trim = "" Then Return True
        ' Counts rows of this ring number with ID_FundTyp 540; any such row gives True.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND ID_FundTyp =" & 540, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Returns True when the ring number has no ID_FundTyp 540 row, or has one dated on or before
    ''' Datum. Example: with such a row on 2020-05-01, Datum 2020-04-30 counts 0 and returns False,
    ''' while 2020-05-01 returns True because the test is &lt;=. A blank ring number or a missing
    ''' date returns False.
    ''' </summary>
    Public Function CheckWiederfundDatum(Ringnummer As String, Datum As Date?) As Boolean
        If Ringnummer.Trim = "" Then Return False
        If Not Datum.HasValue Then Return False
        ' With no ID_FundTyp 540 row there is no date to compare against, so the date is accepted.
        If Not ExistBeringung(Ringnummer) Then Return True
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND ID_FundTyp =" & 540 & " AND Datum <=" & FormatDate(Datum.Value, Application.Database.OLEDBConnection, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' The counterpart for the 540 row itself: returns False as soon as a row of another fund type
    ''' is dated strictly before Datum. Example: with such a row on 2021-03-10, Datum 2021-03-10
    ''' returns True and 2021-03-11 returns False. A blank ring number or a missing date returns
    ''' False.
    ''' </summary>
    Public Function CheckBeringungDatum(Ringnummer As String, Datum As Date?) As Boolean
        If Ringnummer.Trim = "" Then Return False
        If Not Datum.HasValue Then Return False
        ' ExistWiederfunde's True for a blank number can't occur here, because blank input already
        ' left at the first check.
        If Not ExistWiederfunde(Ringnummer) Then Return True
        Select Case Application.Database.DBMS
            Case Else
                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND ID_FundTyp <> " & 540 & " AND Datum <" & FormatDate(Datum.Value, Application.Database.OLEDBConnection, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then Return False
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Returns True for a blank number, for a number without an ID_FundTyp 540 row, or when such a
    ''' row has the same ID_Art; any other species returns False.
    ''' </summary>
    Public Function CheckWiederfundArt(Ringnummer As String, ID_Art As Integer) As Boolean
        If Ringnummer.Trim = "" Then Return True
        If Not ExistBeringung(Ringnummer) Then Return True
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND ID_FundTyp =" & 540 & " AND ID_Art=" & ID_Art, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Compares the given ID_Geschlecht with the one stored in tblDatenZusatz for the ID_FundTyp
    ''' 540 row. Only values 1 and 2 are compared; anything outside that range on either side is
    ''' accepted. Example: stored 1 and given 2 gives False; stored 0 or given 0 gives True.
    ''' </summary>
    Public Function CheckWiederfundGeschlecht(Ringnummer As String, ID_Geschlecht As Integer) As Boolean
        Dim lngGeschlecht_Beringung As Integer
        If Ringnummer.Trim = "" Then Return True
        If Not ExistBeringung(Ringnummer) Then Return True
        ' The "=" subquery needs at most one ID_FundTyp 540 row for the number. NZ yields 0 when
        ' there is no tblDatenZusatz row or its value is null, and 0 then passes the range test
        ' below.
        lngGeschlecht_Beringung = NZ(Application.NetObjects.Access.ExecuteScalar(Application.Database.OLEDBConnection, "SELECT ID_Geschlecht AS ID_Geschlecht FROM tblDatenZusatz WHERE GUID_Daten=(SELECT GUID_Daten FROM tblDaten WHERE Ringnummer='" & EscapeSql(Ringnummer) & "' AND ID_AddIn=13 AND ID_FundTyp=" & 540 & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)
        If ID_Geschlecht < 1 Or ID_Geschlecht > 2 Or lngGeschlecht_Beringung < 1 Or lngGeschlecht_Beringung > 2 Then Return True
        If lngGeschlecht_Beringung = ID_Geschlecht Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Aktualisiert die Zusatzinformationen der Meldungen für die ungültige Daten, sofern möglich
    ''' </summary>
    ''' <returns>True wenn die Aktualisierung erfolgreich war, ansonsten False</returns>
    Public Function UpdateZusatzDataNonValid(Optional ByVal ShowProgress As Boolean = False, Optional ByVal UpdateChangeDate As Boolean = True, Optional ByVal oProgress As frmProgress = Nothing, Optional ByVal WhereClause As String = "") As Boolean
        ' The result starts as True and only takes UpdateZusatzData's result when invalid rows
        ' exist, so with nothing to do it returns True without recalculating.
        UpdateZusatzDataNonValid = True
        Dim lngCount As Integer
        ' WhereClause is inserted verbatim inside parentheses, both in the joined count and in the
        ' tblDaten subquery below, so it must be valid SQL in both places.
        If WhereClause.Trim <> "" Then
            ' Counts rows with Flag_DataValid 0 that are not locked; a row is locked when
            ' tblLockStatus lists its GUID_Daten with ID_Entity 1 and ID_Locktype above 0.
            lngCount = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten", "tblDatenZusatz.Flag_DataValid=" & 0 & " AND tblDaten.ID_AddIn=" & 13 & " AND (" & WhereClause & ") AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Else
            lngCount = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten", "tblDatenZusatz.Flag_DataValid=" & 0 & " AND tblDaten.ID_AddIn=" & 13 & " AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        End If
        If lngCount > 0 Then
            If WhereClause.Trim <> "" Then
                ' Selects whole ring numbers rather than only the invalid rows, because
                ' UpdateZusatzData computes each row's figures from earlier rows of the same ring
                ' number, such as the ID_FundTyp 540 row and the previous observation.
                UpdateZusatzDataNonValid = UpdateZusatzData("Ringnummer IN (SELECT DISTINCT Ringnummer FROM tblDaten WHERE ID_AddIn=" & 13 & " AND GUID_Daten IN (SELECT GUID_Daten FROM tblDatenZusatz WHERE Flag_DataValid=" & 0 & ") AND (" & WhereClause & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))", ShowProgress, UpdateChangeDate, oProgress)
            Else
                UpdateZusatzDataNonValid = UpdateZusatzData("Ringnummer IN (SELECT DISTINCT Ringnummer FROM tblDaten WHERE ID_AddIn=" & 13 & " AND GUID_Daten IN (SELECT GUID_Daten FROM tblDatenZusatz WHERE Flag_DataValid=" & 0 & ") AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0))", ShowProgress, UpdateChangeDate, oProgress)
            End If
        End If
    End Function

    ''' <summary>
    ''' Aktualisiert die Zusatzdaten der Meldungen. Um alle Daten zu aktualisieren, kann einfach keine Bedingung übergeben werden
    ''' </summary>
    ''' <param name="WhereClause">Bedingung, die die zu aktualisierenden Meldungen einschränkt.</param>
    Public Function UpdateZusatzData(Optional ByVal WhereClause As String = "", Optional ByVal ShowProgress As Boolean = False, Optional ByVal UpdateChangeDate As Boolean = True, Optional ByVal oProgress As frmProgress = Nothing) As Boolean
        ' Rows arrive grouped by ring number and sorted by date. For each row, Zeitdifferenz,
        ' Tagesdifferenz, Flugstrecke and Flugrichtung are measured from the ring's ID_FundTyp 540
        ' row. The ww columns are measured from the previous row. Geburt and Lebensalter come from
        ' the derived birth date. Each row is then inserted or updated with Flag_DataValid=1. The
        ' only False result comes from a missing connection; cancelling still returns True.
        Dim oDBData As DataSet, strSql As New StringBuilder, strIBDek As String = ""
        Dim strIBDekEnde As String = "", strRingnummer As String
        Dim DataValid As Boolean = True, ociq As clsDBQuery = Nothing
        ' Suffix 1 is the position of the ID_FundTyp 540 row, 2 the previous row's position and 3
        ' the current row's position.
        Dim xWGS841, yWGS841, xWGS842, yWGS842, xWGS843, yWGS843 As Double
        Dim dist_birth_kom, dist As Double
        ' "000000" is the zero interval in the yyMMdd form that GetZeitDifferenz produces.
        Dim strTimeDifferenceBirthKomp As String = "000000", strTimeDifferenceKezForm As String = "000000", strTimeDifferenceBirth As String = "000000"
        Dim lngDayDifferenceKez As Integer = 0, lngDayDifferenceBirth As Integer = 0, strFlugrichtung_Kez As String = "", strFlugrichtung_BirthKomp As String = ""
        Dim Beobachtungsdatum_Beringung As Date? = Nothing
        Dim bolKEZ As Boolean = False, LastRingnummer As String = "", lngID_Art_Kez As Integer, lngID_AlterAtKez As Integer, Beringungsdatum As Date? = Nothing, strGeburtszeitpunkt_Kez As String = ""
        Dim Geburtszeitpunkt As Date? = Nothing, strFormattedGeburt As String, strGUID_Daten As String = ""
        Dim lngID_FundTyp_Kez As Integer = 0, Beobachtungsdatum_Kez As Date? = Nothing, LastBeobachtungsdatum_Kez As Date? = Nothing
        Dim xOrt, yOrt As Double
        ' Collects the GUID_Ort of each row whose own coordinates differ from its place's
        ' geometry; a place that occurs in several such rows is added once per row.
        Dim objs As List(Of String) = New List(Of String)

        ' Without a connection nothing can be read or written, and this is the only path that
        ' returns False.
        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If Not Application.Database.OLEDBConnection Is Nothing Then
            ' Access needs the first of two chained joins wrapped in parentheses, so strIBDek and
            ' strIBDekEnde hold "(" and ")" only for Access and stay empty for other systems.
            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                Case eDBMS.eAccess
                    strIBDek = "("
                    strIBDekEnde = ")"
            End Select
        End If
        strSql.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten,tblDaten.GUID_Ort AS GUID_Ort,Ringnummer AS Ringnummer,ID_FundTyp AS ID_FundTyp,Datum AS Datum,ID_Alter AS ID_Alter,")
        strSql.Append("ID_Art AS ID_Art,tblDaten.xWGS84 AS xWGS84,tblDaten.yWGS84 AS yWGS84,tblGeometrie.xWGS84 AS xWGS84_Ort,tblGeometrie.yWGS84 AS yWGS84_Ort,")
        ' Geburt is text from tblArtenDetails for the row's species; GetGeburtsZeitpunkt appends
        ' "2000" to it and parses the result as a date.
        strSql.Append("(SELECT Wert_String FROM tblArtenDetails WHERE ID_Art=tblDaten.ID_Art AND ID_Referenz=59) AS Geburt, ")
        ' This column is null when the row has no tblDatenZusatz record yet, which decides between
        ' INSERT and UPDATE later.
        strSql.Append("tblDatenZusatz.GUID_Daten AS GUID_Daten_DatenZusatz ")
        strSql.Append("FROM " & strIBDek & "tblDaten ")
        strSql.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
        strSql.Append(strIBDekEnde & "LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort ")
        strSql.Append("WHERE (ID_AddIn=13 AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)) ")
        If WhereClause.Trim <> "" Then strSql.Append("AND (" & WhereClause & ") ")
        ' The order is required: a ring number's rows must be consecutive and chronological for
        ' the reset and previous-row logic. Derived figures exist only when the ring's first row
        ' in this order has ID_FundTyp 540, because bolKEZ is set only when the ring number
        ' changes.
        strSql.Append("ORDER BY Ringnummer,Datum,ID_FundTyp")
        Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
            Case eDBMS.eAccess
                ' StringBuilder.Replace changes both LEFT OUTER JOIN occurrences to the LEFT JOIN
                ' form that Access accepts.
                strSql.Replace("LEFT OUTER JOIN", "LEFT JOIN")
        End Select
        oDBData = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strSql.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        ' No data, or no rows, ends the run with True before any progress window appears.
        If oDBData Is Nothing Then Return True
        If oDBData.Tables(0).Rows.Count = 0 Then
            Return True
        End If
        ' A progress window created here belongs to this method, and DataValid stays True so the
        ' method closes and disposes it. One passed in by the caller sets DataValid to False, so
        ' it is reset and used but left open for the caller.
        If ShowProgress Then
            If oProgress Is Nothing Then
                oProgress = New frmProgress(False)
                With oProgress
                    .MinValue = 0
                    .MaxValue = oDBData.Tables(0).Rows.Count
                    .Increment = 1
                    .Value = 0
                    .Title = Application.Version.AppTitle
                    .InfoText = "Beringungsdaten werden aktualisiert... Bitte warten..."
                    .AllowCancel = True
                    .Show(Application.System.MainWindow)
                End With
            Else
                DataValid = False
                With oProgress
                    .MinValue = 0
                    .MaxValue = oDBData.Tables(0).Rows.Count
                    .Increment = 1
                    .Value = 0
                End With
            End If
        End If
        For Each drDatenZusatz As DataRow In oDBData.Tables(0).Rows
            If ShowProgress Then
                ' Yes on the confirmation returns True with only the rows handled so far written.
                ' No clears the flag and the loop continues.
                If oProgress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        If DataValid Then
                            If Not oProgress Is Nothing Then
                                oProgress.CloseProgress()
                                CType(oProgress, Form).Dispose()
                                oProgress = Nothing
                            End If
                        End If
                        Return True
                    Else
                        oProgress.IsCancelClicked = False
                    End If
                End If
                If Not oProgress Is Nothing Then oProgress.PerformStep()
            End If
            ' Trimmed and upper-cased so a change of ring number is detected case-insensitively. A
            ' blank ring skips the row entirely: nothing is written, its place is not queued, and
            ' the previous-row state is not advanced.
            strRingnummer = NZ(drDatenZusatz("Ringnummer"), "").ToString.Trim.ToUpper
            If strRingnummer = "" Then Continue For
            strGUID_Daten = NZ(drDatenZusatz("GUID_Daten"), "").ToString
            lngID_FundTyp_Kez = NZ(drDatenZusatz("ID_FundTyp"), 0)
            ' A null Datum stays Nothing here, so the interval calculations below are skipped for
            ' that row.
            Beobachtungsdatum_Kez = If(IsDBNull(drDatenZusatz("Datum")), CType(Nothing, Date?), CDate(drDatenZusatz("Datum")))
            xOrt = NZ(drDatenZusatz("xWGS84_Ort"), 0)
            yOrt = NZ(drDatenZusatz("yWGS84_Ort"), 0)
            ' A place without a tblGeometrie row reads as 0,0, so any non-zero coordinates on the
            ' row queue its place for UpdateOrtsdaten.
            If xOrt <> NZ(drDatenZusatz("xWGS84"), 0) Or yOrt <> NZ(drDatenZusatz("yWGS84"), 0) Then
                objs.Add(NZ(drDatenZusatz("GUID_Ort"), "").ToString)
            End If
            ' A new ring number clears all carried values, so figures never leak from one ring
            ' number into the next.
            If LastRingnummer <> strRingnummer Then
                xWGS841 = 0
                yWGS841 = 0
                xWGS842 = 0
                yWGS842 = 0
                xWGS843 = 0
                yWGS843 = 0
                dist_birth_kom = 0
                dist = 0
                strTimeDifferenceBirthKomp = "000000"
                strTimeDifferenceKezForm = "000000"
                strTimeDifferenceBirth = "000000"
                lngDayDifferenceKez = 0
                lngDayDifferenceBirth = 0
                strFlugrichtung_Kez = ""
                strFlugrichtung_BirthKomp = ""
                bolKEZ = False
                LastRingnummer = strRingnummer
                lngID_Art_Kez = 0
                lngID_AlterAtKez = 0
                Beringungsdatum = Nothing
                strGeburtszeitpunkt_Kez = ""
                Geburtszeitpunkt = Nothing
                ' Only when the ring's first row has ID_FundTyp 540 are the ringing date, species,
                ' age class and birth date captured and bolKEZ set.
                If lngID_FundTyp_Kez = 540 Then
                    Beringungsdatum = CDate(NZ(drDatenZusatz("Datum"), Nothing))
                    ' A null Datum becomes Date.MinValue through CDate(Nothing). Skipping the row
                    ' here leaves bolKEZ False, so the rest of this ring number gets zero figures.
                    If Beringungsdatum.Value = Date.MinValue Then Continue For
                    lngID_Art_Kez = NZ(drDatenZusatz("ID_Art"), 0)
                    lngID_AlterAtKez = NZ(drDatenZusatz("ID_Alter"), 0)
                    strGeburtszeitpunkt_Kez = NZ(drDatenZusatz("Geburt"), "")
                    ' A birth date needs a species, a ringing date and an age class above zero;
                    ' otherwise Geburt is written as NULL.
                    If lngID_Art_Kez > 0 And Beringungsdatum.HasValue And lngID_AlterAtKez > 0 Then
                        Geburtszeitpunkt = GetGeburtsZeitpunkt(Beringungsdatum.Value, strGeburtszeitpunkt_Kez, lngID_AlterAtKez)
                        ' GetGeburtsZeitpunkt signals "no birth date" with Date.MinValue, which
                        ' becomes Nothing here.
                        If Geburtszeitpunkt.Value = Date.MinValue Then Geburtszeitpunkt = Nothing
                    Else
                        Geburtszeitpunkt = Nothing
                    End If
                    bolKEZ = True
                End If
            End If
            ' The ID_FundTyp 540 row itself gets zero intervals and distances; its place becomes
            ' both the reference point 1 and the previous point 2.
            If lngID_FundTyp_Kez = 540 Then
                dist = 0
                strTimeDifferenceKezForm = "000000"
                lngDayDifferenceKez = 0
                strFlugrichtung_Kez = ""
                dist_birth_kom = 0
                strTimeDifferenceBirth = "000000"
                lngDayDifferenceBirth = 0
                strFlugrichtung_BirthKomp = ""
                Beobachtungsdatum_Beringung = Beobachtungsdatum_Kez
                xWGS841 = xOrt
                yWGS841 = yOrt
                xWGS842 = xWGS841
                yWGS842 = yWGS841
                xWGS843 = 0
                yWGS843 = 0
            ElseIf bolKEZ Then
                ' This branch runs for the later rows of a ring number whose first row had
                ' ID_FundTyp 540. With places A (the 540 row), then B, then C, the row at C gets
                ' dist = A→C and dist_birth_kom = B→C.
                xWGS843 = xOrt
                yWGS843 = yOrt
                dist_birth_kom = Application.NetObjects.GISFunctions.GetLengthFromWGS84(xWGS842, yWGS842, xWGS843, yWGS843)
                dist = Application.NetObjects.GISFunctions.GetLengthFromWGS84(xWGS841, yWGS841, xWGS843, yWGS843)
                ' Geburtszeitpunkt is Nothing when species, ringing date or age class was
                ' missing, or when GetGeburtsZeitpunkt returned Date.MinValue.
                ' The "0" written here is not in the yyMMdd form of the other intervals.
                If Not Geburtszeitpunkt.HasValue Or Not Beobachtungsdatum_Kez.HasValue Then
                    strTimeDifferenceBirthKomp = CStr(0)
                Else
                    strTimeDifferenceBirthKomp = GetZeitDifferenz(Geburtszeitpunkt.Value, Beobachtungsdatum_Kez.Value)
                End If
                ' Both distances are rounded to whole units of whatever GetLengthFromWGS84
                ' returns.
                dist = Math.Round(dist, 0)
                dist_birth_kom = Math.Round(dist_birth_kom, 0)
                ' Example: ringed 2020-05-10 and observed 2021-07-15 gives Zeitdifferenz "010205"
                ' (1 year, 2 months, 5 days) and Tagesdifferenz 431 (365 + 61 + 5).
                If Beringungsdatum.HasValue And Beobachtungsdatum_Kez.HasValue Then strTimeDifferenceKezForm = GetZeitDifferenz(Beringungsdatum.Value, Beobachtungsdatum_Kez.Value)
                If Beringungsdatum.HasValue And Beobachtungsdatum_Kez.HasValue Then lngDayDifferenceKez = GetTageDifferenz(Beringungsdatum.Value, Beobachtungsdatum_Kez.Value)
                ' The previous row's date comes from LastBeobachtungsdatum_Kez, so the first row
                ' after the ID_FundTyp 540 row gets the same ww interval as its interval from
                ' ringing.
                If LastBeobachtungsdatum_Kez.HasValue And Beobachtungsdatum_Kez.HasValue Then strTimeDifferenceBirth = GetZeitDifferenz(LastBeobachtungsdatum_Kez.Value, Beobachtungsdatum_Kez.Value)
                If LastBeobachtungsdatum_Kez.HasValue And Beobachtungsdatum_Kez.HasValue Then lngDayDifferenceBirth = GetTageDifferenz(LastBeobachtungsdatum_Kez.Value, Beobachtungsdatum_Kez.Value)
                strFlugrichtung_Kez = GetFlugrichtung(xWGS841, yWGS841, xWGS843, yWGS843)
                strFlugrichtung_BirthKomp = GetFlugrichtung(xWGS842, yWGS842, xWGS843, yWGS843)
            Else
                ' A ring number whose first row is not ID_FundTyp 540 gets zero figures on every
                ' row, including any ID_FundTyp 540 row that appears later.
                dist = 0
                strTimeDifferenceKezForm = "000000"
                lngDayDifferenceKez = 0
                strFlugrichtung_Kez = ""
                dist_birth_kom = 0
                strTimeDifferenceBirth = "000000"
                lngDayDifferenceBirth = 0
                strFlugrichtung_BirthKomp = ""
            End If
            ' Runs for every non-skipped row, including the ID_FundTyp 540 row, so the next row
            ' always measures its ww values from this one.
            xWGS842 = xOrt
            yWGS842 = yOrt
            LastBeobachtungsdatum_Kez = Beobachtungsdatum_Kez
            ' One query object is created on the first write and reused for every following row.
            If ociq Is Nothing Then ociq = New clsDBQuery(Application.Database.OLEDBConnection, Application.Database.OLEDBTransaction)
            ' A Nothing birth date fails IsDate and is written as the SQL literal NULL.
            If IsDate(Geburtszeitpunkt) Then
                strFormattedGeburt = FormatDate(Geburtszeitpunkt, Application.Database.OLEDBConnection, False)
            Else
                strFormattedGeburt = "NULL"
            End If
            ' The builder that held the SELECT is reused for each statement; the SELECT was
            ' already executed above.
            strSql.Clear()
            If NZ(drDatenZusatz("GUID_Daten_DatenZusatz"), "").ToString.Trim = "" Then
                strSql.Append("INSERT INTO tblDatenZusatz (")
                strSql.Append("GUID_Daten,")
                strSql.Append("Zeitdifferenz,Tagesdifferenz,Flugstrecke,Flugrichtung,")
                strSql.Append("wwZeitdifferenz,wwTagesdifferenz,wwFlugstrecke,wwFlugrichtung,")
                strSql.Append("Geburt,Lebensalter,Flag_DataValid")
                strSql.Append(") VALUES (")
                strSql.Append(FormatGUID(strGUID_Daten, Application.Database.OLEDBConnection, ",", True) & ",")
                strSql.Append(FormatValue(strTimeDifferenceKezForm, True, True) & "," & FormatValue(lngDayDifferenceKez, False, False) & "," & FormatValue(dist, False, False) & "," & FormatValue(strFlugrichtung_Kez, True, True) & ",")
                strSql.Append(FormatValue(strTimeDifferenceBirth, True, True) & "," & FormatValue(lngDayDifferenceBirth, False, False) & "," & FormatValue(dist_birth_kom, False, False) & "," & FormatValue(strFlugrichtung_BirthKomp, True, True) & ",")
                ' Lebensalter receives the birth-to-observation interval, and Flag_DataValid=1
                ' marks the row as recalculated.
                strSql.Append(strFormattedGeburt & "," & FormatValue(strTimeDifferenceBirthKomp, True, True) & ",1")
                strSql.Append(")")
            Else
                strSql.Append("UPDATE tblDatenZusatz SET ")
                strSql.Append("Zeitdifferenz=" & FormatValue(strTimeDifferenceKezForm, True, True) & ",Tagesdifferenz=" & FormatValue(lngDayDifferenceKez, False, False) & ",Flugstrecke=" & FormatValue(dist, False, False) & ",Flugrichtung=" & FormatValue(strFlugrichtung_Kez, True, True) & ",")
                strSql.Append("wwZeitdifferenz=" & FormatValue(strTimeDifferenceBirth, True, True) & ",wwTagesdifferenz=" & FormatValue(lngDayDifferenceBirth, False, False) & ",wwFlugstrecke=" & FormatValue(dist_birth_kom, False, False) & ",wwFlugrichtung=" & FormatValue(strFlugrichtung_BirthKomp, True, True) & ",")
                strSql.Append("Geburt=" & strFormattedGeburt & ",Lebensalter=" & FormatValue(strTimeDifferenceBirthKomp, True, True) & ",Flag_DataValid=1")
                strSql.Append(" WHERE GUID_Daten=" & FormatGUID(strGUID_Daten, Application.Database.OLEDBConnection, ",", True))
            End If
            ociq.InitQuery(strSql.ToString)
            If ociq.ExecuteNonQuery > 0 Then
            End If
        Next
        ' The second phase updates the queued places, reusing the progress window with a new
        ' maximum and text.
        If objs.Count > 0 Then
            If ShowProgress Then
                With oProgress
                    .MaxValue = objs.Count
                    .Value = 0
                    .InfoText = "Ortsdaten werden aktualisiert... Bitte warten..."
                End With
            End If
            For Each item As String In objs
                If ShowProgress Then
                    If oProgress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            If DataValid Then
                                If Not oProgress Is Nothing Then
                                    oProgress.CloseProgress()
                                    CType(oProgress, Form).Dispose()
                                    oProgress = Nothing
                                End If
                            End If
                            Return True
                        Else
                            oProgress.IsCancelClicked = False
                        End If
                    End If
                    If Not oProgress Is Nothing Then oProgress.PerformStep()
                End If
                ' Runs once per queued entry, so a repeated GUID_Ort is processed more than once.
                Application.NetObjects.Functions.UpdateOrtsdaten(Application, item)
            Next
        End If
        ' Only a window this method created is closed here; one passed in by the caller stays
        ' open.
        If ShowProgress Then
            If DataValid Then
                If Not oProgress Is Nothing Then
                    oProgress.CloseProgress()
                    CType(oProgress, Form).Dispose()
                    oProgress = Nothing
                End If
            End If
        End If
        Return True
    End Function


    ''' <summary>
    ''' Builds a birth date from the month and day in Geburtszeitpunkt, choosing the year from the
    ''' ringing date and the age class. Age classes 1 to 5 always use the previous year. Classes 6,
    ''' 7, 8, 11, 12 and 13 use the previous year if ringing was before June, otherwise the same
    ''' year. Every other class returns Date.MinValue. Example: a text parsing to 15 May with
    ''' ringing on 2021-08-01 gives 2021-05-15 for class 6 and 2020-05-15 for class 3.
    ''' </summary>
    Private Function GetGeburtsZeitpunkt(ByVal Beringungsdatum As Date, ByVal Geburtszeitpunkt As String, ByVal ID_Alter As Integer) As Date
        If Geburtszeitpunkt.Trim = "" Or ID_Alter = 0 Then Return Date.MinValue
        ' The year 2000 is a leap year, so a 29 February text still parses; the Math.Min below
        ' then clamps the day to 28 in a non-leap target year. Parsing follows the current
        ' culture's date format.
        If Not IsDate(Geburtszeitpunkt & "2000") Then Return Date.MinValue
        Dim GeburtsTagUndMonat As Date = CDate(Geburtszeitpunkt & "2000")
        Select Case ID_Alter
            ' Both month branches in this case give the year before the ringing year.
            Case 1, 2, 3, 4, 5
                If Beringungsdatum.Month < 6 Then
                    Return New Date(Year(Beringungsdatum) - 1, GeburtsTagUndMonat.Month, Math.Min(GeburtsTagUndMonat.Day, Date.DaysInMonth(Year(Beringungsdatum) - 1, GeburtsTagUndMonat.Month)))
                ElseIf Month(Beringungsdatum) > 5 Then
                    Return New Date(Year(Beringungsdatum) - 1, GeburtsTagUndMonat.Month, Math.Min(GeburtsTagUndMonat.Day, Date.DaysInMonth(Year(Beringungsdatum) - 1, GeburtsTagUndMonat.Month)))
                End If
            Case 6, 7, 8, 11, 12, 13
                If Beringungsdatum.Month < 6 Then
                    Return New Date(Year(Beringungsdatum) - 1, GeburtsTagUndMonat.Month, Math.Min(GeburtsTagUndMonat.Day, Date.DaysInMonth(Year(Beringungsdatum) - 1, GeburtsTagUndMonat.Month)))
                ElseIf Month(Beringungsdatum) > 5 Then
                    Return New Date(Year(Beringungsdatum), GeburtsTagUndMonat.Month, Math.Min(GeburtsTagUndMonat.Day, Date.DaysInMonth(Year(Beringungsdatum), GeburtsTagUndMonat.Month)))
                End If
            Case 9, 10
                Return Date.MinValue
            Case Else
                Return Date.MinValue
        End Select
        Return Date.MinValue
    End Function
    ''' <summary>
    ''' Returns the interval between two dates as yyMMdd, independent of argument order and ignoring
    ''' the time of day. It counts whole years, then whole months, then the remaining days, and pads
    ''' each part to two digits; 100 or more years gives three digits. Example: 2020-12-31 to
    ''' 2021-01-01 gives "000001".
    ''' </summary>
    Private Function GetZeitDifferenz(ByVal Date1 As Date, ByVal Date2 As Date) As String
        Date1 = New Date(Date1.Year, Date1.Month, Date1.Day)
        Date2 = New Date(Date2.Year, Date2.Month, Date2.Day)
        Dim DateMin, DateMax As Date
        If Date.Compare(Date1, Date2) < 0 Then
            DateMin = Date1
            DateMax = Date2
        Else
            DateMin = Date2
            DateMax = Date1
        End If
        Dim days, months, years As Integer
        years = Math.Abs(DateDiff(DateInterval.Year, DateMin, DateMax))
        ' DateDiff counts calendar-year boundaries, so adding the years back can overshoot
        ' DateMax; in that case one year is taken off. The same correction is applied to months
        ' below.
        If Date.Compare(DateAdd(DateInterval.Year, years, DateMin), DateMax) > 0 Then
            years = years - 1
        End If
        DateMin = DateAdd(DateInterval.Year, years, DateMin)
        months = Math.Abs(DateDiff(DateInterval.Month, DateMin, DateMax))
        If Date.Compare(DateAdd(DateInterval.Month, months, DateMin), DateMax) > 0 Then
            months = months - 1
        End If
        DateMin = DateAdd(DateInterval.Month, months, DateMin)
        days = Math.Abs(DateDiff(DateInterval.Day, DateMin, DateMax))
        Dim dText As String = days.ToString
        Dim mText As String = months.ToString
        Dim yText As String = years.ToString
        If dText.Length < 2 Then dText = "0" & dText
        If mText.Length < 2 Then mText = "0" & mText
        If yText.Length < 2 Then yText = "0" & yText
        Return yText & mText & dText
    End Function
    ''' <summary>
    ''' Whole days between the two dates, with time of day ignored and the result always
    ''' non-negative.
    ''' </summary>
    Private Function GetTageDifferenz(ByVal Date1 As Date, ByVal Date2 As Date) As Integer
        Date1 = New Date(Date1.Year, Date1.Month, Date1.Day)
        Date2 = New Date(Date2.Year, Date2.Month, Date2.Day)
        Return Math.Abs(DateDiff(DateInterval.Day, Date1, Date2))
    End Function
    Private Function GetFlugrichtung(ByVal xStart As Double, ByVal yStart As Double, ByVal xEnde As Double, ByVal yEnde As Double) As String
        Dim dAngle As Double = Application.NetObjects.GISFunctions.GetAngle(xStart, yStart, xEnde, yEnde)
        ' An angle of exactly 0 returns "-" instead of a direction text.
        If dAngle = 0 Then Return "-"
        Return Application.NetObjects.GISFunctions.GetDirectionText(dAngle, False)
    End Function
    Private Function EscapeSql(ByVal Value As String) As String
        ' Doubles single quotes so the value can sit inside a quoted SQL string literal; it is
        ' meant only for text placed between quotes, and Nothing throws.
        Return Value.Replace("'", "''")
    End Function
End Class
#End Region
