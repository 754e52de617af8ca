' Cleans up tblDetails, the detail rows of the observations, in a fixed sequence of steps. It
' first deletes detail rows that have no GUID_Daten, or whose GUID_Daten exists in neither
' tblDaten nor tblTrash. It then converts user details whose UserItem names a tblUserFields entry
' with ID_DT 1 into rows keyed by ID_UF, and deletes details with an empty Wert. Last, it merges
' duplicate details per observation, first by ID_UF and then by UserItem. Every statement goes
' through _App.NetObjects.Access with the same connection, command timeout and OLEDBTransaction,
' and the SQL is chosen per DBMS wherever NULL handling, casts or case comparison differ. The
' conversion runs before the ID_UF merge, so converted rows are merged too.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PDF
Imports ICSharpCode.SharpZipLib.Zip
Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Parsing
Imports DevExpress.Utils.Drawing
Imports System.Text
Imports System.Web
Imports Syncfusion.DocToPDFConverter

Partial Public Class clsDataMaintenance
    ''' <summary>
    ''' Returns True when all steps ran and False as soon as a DeleteRows call reports -1, which
    ''' leaves the later steps undone. Any exception is logged and rethrown wrapped. _DataSet and
    ''' _DataSetDetail are not declared here: they are fields reused by both duplicate passes, and
    ''' CloseDataset in Finally runs on every exit path, including the early False returns.
    ''' </summary>
    Private Function DoWork_Beobachtungen_Details() As Boolean
        Try
            Dim AnzahlDaten As Integer
            Dim DetailsSQL As String
            Dim Row As DataRow
            Dim DRow As DataRow
            Dim GUIDDaten As String
            Dim IDUF As Integer
            Dim StringHash As String
            Dim sb As StringBuilder
            Dim GUIDDetails As String

            RaiseEvent LogAction("DoWork_Beobachtungen_Details: Start")

            '' Details ohne Beobachtung löschen
            AnzahlDaten = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDetails", "GUID_Daten IS NULL", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
            ' This step and the next do not consult tblLockStatus. Every later step skips
            ' observations that have a tblLockStatus row with ID_Entity=1 and ID_Locktype>0.
            If AnzahlDaten > 0 Then
                RaiseEvent LogAction("DoWork_Beobachtungen_Details: Details ohne GUID_Daten löschen (" & AnzahlDaten & ")")
                SetProgressData("Details ohne Beobachtung entfernen... Bitte warten...")
                ' DoEvents lets the window process pending messages, so the new progress text
                ' shows before the delete blocks the thread.
                System.Windows.Forms.Application.DoEvents()
                ' A -1 from DeleteRows ends the whole maintenance with False, and the remaining
                ' steps are skipped.
                If _App.NetObjects.Access.DeleteRows(DataBase.OLEDBConnection, "tblDetails", "GUID_Daten IS NULL", 1000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Progress, False, True, False) = -1 Then Return False
            End If

            '' Details ohne vorhandene GUID_Daten löschen
            DetailsSQL = "SELECT tblDetails.GUID_Details AS GUID_Details FROM tblDetails LEFT OUTER JOIN tblDaten ON tblDetails.GUID_Daten = tblDaten.GUID_Daten LEFT OUTER JOIN tblTrash ON tblDetails.GUID_Daten = tblTrash.GUID_Daten WHERE tblDaten.GUID_Daten IS NULL AND tblTrash.GUID_Daten IS NULL"
            ' A detail counts as orphaned when its GUID_Daten matches neither a row in tblDaten
            ' nor an entry in tblTrash, so details of observations in tblTrash are kept. The same
            ' join query is wrapped as derived table A for the count and reused as an IN subquery
            ' for the delete, so both act on the same set.
            AnzahlDaten = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "(" & DetailsSQL & ") A", "", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
            If AnzahlDaten > 0 Then
                RaiseEvent LogAction("DoWork_Beobachtungen_Details: Details ohne vorhandene GUID_Daten löschen (" & AnzahlDaten & ")")
                SetProgressData("Details ohne Beobachtung entfernen... Bitte warten...")
                System.Windows.Forms.Application.DoEvents()
                If _App.NetObjects.Access.DeleteRows(DataBase.OLEDBConnection, "tblDetails", "GUID_Details IN (" & DetailsSQL & ")", 1000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Progress, False, True, False) = -1 Then Return False
            End If

            '' Benutzer-Details in vordefinierte Details vom Typ String umwandeln
            AnzahlDaten = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDetails", "UserItem IN (SELECT UserField FROM tblUserFields WHERE ID_DT = 1) AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
            ' Counts detail rows whose UserItem text equals the UserField of a tblUserFields entry
            ' with ID_DT = 1, skipping locked observations.
            If AnzahlDaten > 0 Then
                RaiseEvent LogAction("DoWork_Beobachtungen_Details: Benutzer-Details in vordefinierte Details vom Typ String umwandeln (" & AnzahlDaten & ")")
                SetProgressData("Zusatzfelder (Text) werden geprüft... Bitte warten...")
                System.Windows.Forms.Application.DoEvents()

                ' The change dates must be updated before the UPDATE. The selecting query matches
                ' on UserItem, which the UPDATE sets to NULL, so run afterwards it would find none
                ' of these rows.
                Call clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, "", "SELECT GUID_Daten AS GUID_Daten FROM tblDetails WHERE UserItem IN (SELECT UserField FROM tblUserFields WHERE ID_DT = 1) AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                ' The Access branch copies ID_UF through an UPDATE ... JOIN, while the other DBMS
                ' use a correlated subquery keyed on UserItem. Both set UserItem to NULL, so the
                ' row then carries ID_UF instead of the UserItem text.
                Select Case _App.NetObjects.Access.DBMS(DataBase.OLEDBConnection)
                    Case eDBMS.eAccess
                        DetailsSQL = "UPDATE tblDetails LEFT JOIN tblUserFields ON tblDetails.UserItem = tblUserFields.UserField SET tblDetails.UserItem=NULL, tblDetails.ID_UF=[tbluserFields].[ID_UF] WHERE (((tblUserFields.ID_DT)=1)) AND NOT tblDetails.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"
                    Case Else
                        DetailsSQL = "UPDATE tblDetails SET UserItem=NULL,ID_UF=(SELECT ID_UF FROM tblUserFields WHERE UserField=tblDetails.UserItem) WHERE UserItem IN (SELECT UserField FROM tblUserFields WHERE ID_DT=1) AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"
                End Select
                _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, DetailsSQL, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                PerfomProgressStep()
            End If

            '' Details ohne Wert löschen
            Select Case DataBase.DBMS
                ' "Empty" means NULL or ''. Each DBMS gets its own null-replacement form, and the
                ' same condition text is repeated in the change-date query and in the delete
                ' below, so the count, the change dates and the delete all cover the same rows.
                Case eDBMS.ePostGreSQL
                    AnzahlDaten = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDetails", "COALESCE(Wert,'')='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                Case eDBMS.eOracle
                    ' Oracle stores '' as NULL, so NULL is mapped to a single space and compared
                    ' with ' '. Traced: NULL becomes ' ' and matches, 'x' stays 'x' and does not,
                    ' and a Wert of exactly one space also matches and is deleted.
                    AnzahlDaten = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDetails", "NVL(Wert,' ')=' ' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                Case eDBMS.eSQLServer
                    AnzahlDaten = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDetails", "ISNULL(Wert,'')='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                Case Else
                    AnzahlDaten = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDetails", "(Wert IS NULL OR Wert='') AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
            End Select
            If AnzahlDaten > 0 Then
                RaiseEvent LogAction("DoWork_Beobachtungen_Details: Details ohne Wert löschen (" & AnzahlDaten & ")")
                SetProgressData("Leere Details entfernen... Bitte warten...")
                System.Windows.Forms.Application.DoEvents()
                ' As in the conversion step, change dates are set before the delete, because once
                ' the rows are gone the selecting query returns nothing for them.
                Select Case DataBase.DBMS
                    Case eDBMS.ePostGreSQL
                        Call clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, "", "SELECT GUID_Daten AS GUID_Daten FROM tblDetails WHERE COALESCE(Wert,'')='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                        If _App.NetObjects.Access.DeleteRows(DataBase.OLEDBConnection, "tblDetails", "COALESCE(Wert,'')='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 1000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Progress, False, True, False) = -1 Then Return False
                    Case eDBMS.eOracle
                        Call clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, "", "SELECT GUID_Daten AS GUID_Daten FROM tblDetails WHERE NVL(Wert,' ')=' ' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                        If _App.NetObjects.Access.DeleteRows(DataBase.OLEDBConnection, "tblDetails", "NVL(Wert,' ')=' ' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 1000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Progress, False, True, False) = -1 Then Return False
                    Case eDBMS.eSQLServer
                        Call clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, "", "SELECT GUID_Daten AS GUID_Daten FROM tblDetails WHERE ISNULL(Wert,'')='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                        If _App.NetObjects.Access.DeleteRows(DataBase.OLEDBConnection, "tblDetails", "ISNULL(Wert,'')='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 1000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Progress, False, True, False) = -1 Then Return False
                    Case Else
                        Call clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, "", "SELECT GUID_Daten AS GUID_Daten FROM tblDetails WHERE (Wert = '' OR Wert IS NULL) AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                        If _App.NetObjects.Access.DeleteRows(DataBase.OLEDBConnection, "tblDetails", "(Wert = '' OR Wert IS NULL) AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 1000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Progress, False, True, False) = -1 Then Return False
                End Select
            End If

            '' Doppelte vordefinierte Details löschen
            Select Case DataBase.DBMS
                ' Finds groups with more than one row for the same observation and predefined
                ' field (ID_UF > 0). GUID_Daten and ID_UF are both grouping columns, so MIN just
                ' returns the group's own value. The GUID is cast to text of the width shown per
                ' DBMS (38 for Oracle, 36 otherwise), and the Else branch takes MIN without a
                ' cast.
                Case eDBMS.eSQLServer
                    DetailsSQL = "SELECT * FROM (SELECT MIN(ID_UF) AS ID_UF, MIN(CAST(GUID_Daten AS VARCHAR(36))) AS GUID_Daten, COUNT(*) AS Anzahl FROM tblDetails WHERE ID_UF > 0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) GROUP BY GUID_Daten,ID_UF) A WHERE (A.Anzahl > 1)"
                Case eDBMS.ePostGreSQL
                    DetailsSQL = "SELECT * FROM (SELECT MIN(ID_UF) AS ID_UF, MIN(CAST(GUID_Daten AS CHARACTER VARYING(36))) AS GUID_Daten, COUNT(*) AS Anzahl FROM tblDetails WHERE ID_UF > 0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) GROUP BY GUID_Daten,ID_UF) A WHERE (A.Anzahl > 1)"
                Case eDBMS.eSQLServerCompact
                    DetailsSQL = "SELECT * FROM (SELECT MIN(ID_UF) AS ID_UF, MIN(CAST(GUID_Daten AS NVARCHAR(36))) AS GUID_Daten, COUNT(*) AS Anzahl FROM tblDetails WHERE ID_UF > 0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) GROUP BY GUID_Daten,ID_UF) A WHERE (A.Anzahl > 1)"
                Case eDBMS.eOracle
                    DetailsSQL = "SELECT * FROM (SELECT MIN(ID_UF) AS ID_UF, MIN(CAST(GUID_Daten AS VARCHAR(38))) AS GUID_Daten, COUNT(*) AS Anzahl FROM tblDetails WHERE ID_UF > 0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) GROUP BY GUID_Daten,ID_UF) A WHERE (A.Anzahl > 1)"
                Case Else
                    DetailsSQL = "SELECT * FROM (SELECT MIN(ID_UF) AS ID_UF, MIN(GUID_Daten) AS GUID_Daten, COUNT(*) AS Anzahl FROM tblDetails WHERE ID_UF > 0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) GROUP BY GUID_Daten,ID_UF) A WHERE (A.Anzahl > 1)"
            End Select
            ' The result goes into the shared _DataSet, and nothing happens when it is Nothing or
            ' has no rows.
            _DataSet = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, DetailsSQL, DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
            If Not _DataSet Is Nothing Then
                If _DataSet.Tables(0).Rows.Count > 0 Then
                    RaiseEvent LogAction("DoWork_Beobachtungen_Details: Doppelte vordefinierte Detail-Einträge löschen (" & _DataSet.Tables(0).Rows.Count & ")")
                    ' The group count is passed with the progress text, and PerfomProgressStep
                    ' runs once per group in the loop below.
                    SetProgressData("Doppelte Details entfernen... Bitte warten...", , _DataSet.Tables(0).Rows.Count)
                    For Each Row In _DataSet.Tables(0).Rows
                        GUIDDaten = NZ(Row("GUID_Daten"), "").ToString
                        ' ID_UF cannot be NULL here, since the query only keeps rows with ID_UF >
                        ' 0.
                        IDUF = CType(Row("ID_UF"), Integer)

                        _DataSetDetail = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDetails WHERE GUID_Daten=" & FormatGUID(GUIDDaten, DataBase.OLEDBConnection, ",", True) & " AND ID_UF=" & IDUF, DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
                        If Not _DataSetDetail Is Nothing Then
                            If _DataSetDetail.Tables(0).Rows.Count > 0 Then
                                ' The first row read becomes the survivor: its GUID_Details is
                                ' kept, and all other rows of the group are deleted. The SELECT
                                ' has no ORDER BY, so which row comes first is whatever the
                                ' database returns.
                                GUIDDetails = ""
                                sb = New StringBuilder
                                For Each DRow In _DataSetDetail.Tables(0).Rows
                                    If GUIDDetails = "" Then GUIDDetails = NZ(DRow("GUID_Details"), "").ToString
                                    ' Builds one comma-separated text from the Wert values. A
                                    ' later value is skipped only when, trimmed, it equals the
                                    ' whole text built so far; it is not compared with each
                                    ' earlier part. Traced: "A", "A", "B", "B" give "A" (second
                                    ' "A" skipped), then "A, B", then "A, B, B", because "B"
                                    ' differs from "A, B". The first value is appended untrimmed
                                    ' and later ones trimmed.
                                    If sb.ToString = "" Then
                                        sb.Append(DRow("Wert"))
                                    Else
                                        If sb.ToString.Trim = DRow("Wert").ToString.Trim Then
                                        Else
                                            sb.Append(", " & DRow("Wert").ToString.Trim)
                                        End If
                                    End If
                                Next
                                Select Case DataBase.DBMS
                                    Case eDBMS.eOracle
                                        ' Deletes every other row of the group first, then writes
                                        ' the merged text into the survivor, with single quotes
                                        ' doubled so the text stays inside the SQL literal. The
                                        ' Oracle branch and the Else branch issue the same
                                        ' statements.
                                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Daten=" & FormatGUID(GUIDDaten, DataBase.OLEDBConnection, ",", True) & " AND ID_UF=" & IDUF & " AND GUID_Details <> " & FormatGUID(GUIDDetails, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDetails SET Wert='" & sb.ToString.Replace("'", "''") & "' WHERE GUID_Details=" & FormatGUID(GUIDDetails, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                                    Case Else
                                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Daten=" & FormatGUID(GUIDDaten, DataBase.OLEDBConnection, ",", True) & " AND ID_UF=" & IDUF & " AND GUID_Details <> " & FormatGUID(GUIDDetails, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDetails SET Wert='" & sb.ToString.Replace("'", "''") & "' WHERE GUID_Details=" & FormatGUID(GUIDDetails, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                                End Select
                                ' Called once per merged group with the single GUIDDaten and an
                                ' empty query, after the group's rows have changed, unlike the
                                ' earlier bulk calls, which run before the change and pass a query
                                ' instead.
                                Call clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, GUIDDaten, "")
                            End If
                        End If

                        ' Advances the progress for every group, including groups whose detail
                        ' query returned no rows.
                        PerfomProgressStep()
                    Next
                End If
            End If

            '' Doppelte benutzerdefinierte Details löschen
            Select Case DataBase.DBMS
                ' The same merge for user details, grouped by their UserItem text. The Oracle
                ' query omits the UserItem <> '' test, because Oracle holds '' as NULL, which NOT
                ' UserItem IS NULL already excludes.
                Case eDBMS.eSQLServer
                    DetailsSQL = "SELECT * FROM (SELECT MIN(UserItem) AS UserItem, MIN(CAST(GUID_Daten AS VARCHAR(36))) AS GUID_Daten, COUNT(*) AS Anzahl FROM tblDetails WHERE NOT UserItem IS NULL AND UserItem <> '' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) GROUP BY GUID_Daten,UserItem) A WHERE (A.Anzahl > 1)"
                Case eDBMS.ePostGreSQL
                    DetailsSQL = "SELECT * FROM (SELECT MIN(UserItem) AS UserItem, MIN(CAST(GUID_Daten AS CHARACTER VARYING(36))) AS GUID_Daten, COUNT(*) AS Anzahl FROM tblDetails WHERE NOT UserItem IS NULL AND UserItem <> '' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) GROUP BY GUID_Daten,UserItem) A WHERE (A.Anzahl > 1)"
                Case eDBMS.eSQLServerCompact
                    DetailsSQL = "SELECT * FROM (SELECT MIN(UserItem) AS UserItem, MIN(CAST(GUID_Daten AS NVARCHAR(36))) AS GUID_Daten, COUNT(*) AS Anzahl FROM tblDetails WHERE NOT UserItem IS NULL AND UserItem <> '' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) GROUP BY GUID_Daten,UserItem) A WHERE (A.Anzahl > 1)"
                Case eDBMS.eOracle
                    DetailsSQL = "SELECT * FROM (SELECT MIN(UserItem) AS UserItem, MIN(CAST(GUID_Daten AS VARCHAR(38))) AS GUID_Daten, COUNT(*) AS Anzahl FROM tblDetails WHERE NOT UserItem IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) GROUP BY GUID_Daten,UserItem) A WHERE (A.Anzahl > 1)"
                Case Else
                    DetailsSQL = "SELECT * FROM (SELECT MIN(UserItem) AS UserItem, MIN(GUID_Daten) AS GUID_Daten, COUNT(*) AS Anzahl FROM tblDetails WHERE NOT UserItem IS NULL AND UserItem <> '' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0) GROUP BY GUID_Daten,UserItem) A WHERE (A.Anzahl > 1)"
            End Select
            _DataSet = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, DetailsSQL, DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
            If Not _DataSet Is Nothing Then
                If _DataSet.Tables(0).Rows.Count > 0 Then
                    RaiseEvent LogAction("DoWork_Beobachtungen_Details: Doppelte benutzerdefinierte Detail-Einträge löschen (" & _DataSet.Tables(0).Rows.Count & ")")
                    SetProgressData("Doppelte Benutzerdetails entfernen... Bitte warten...", , _DataSet.Tables(0).Rows.Count)
                    For Each Row In _DataSet.Tables(0).Rows
                        GUIDDaten = NZ(Row("GUID_Daten"), "").ToString
                        ' StringHash holds the group's UserItem text. It is matched as it stands,
                        ' with single quotes doubled wherever it enters SQL.
                        StringHash = CStr(Row("UserItem"))
                        ' Oracle and PostgreSQL compare UserItem through UPPER, so the detail
                        ' query and the delete also catch rows that differ only in case. The
                        ' grouping above uses the exact text. Traced: "Farbe" twice plus "FARBE"
                        ' once on one observation form the "Farbe" group with count 2, and all
                        ' three rows are merged; one "Farbe" and one "FARBE" form no group and
                        ' both stay. Other DBMS use plain equality, so case follows the database
                        ' collation.
                        Select Case DataBase.DBMS
                            Case eDBMS.eOracle
                                _DataSetDetail = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDetails WHERE GUID_Daten=" & FormatGUID(GUIDDaten, DataBase.OLEDBConnection, ",", True) & " AND UPPER(UserItem)=UPPER('" & StringHash.Replace("'", "''") & "')", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
                            Case eDBMS.ePostGreSQL
                                _DataSetDetail = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDetails WHERE GUID_Daten=" & FormatGUID(GUIDDaten, DataBase.OLEDBConnection, ",", True) & " AND UPPER(UserItem)=UPPER('" & StringHash.Replace("'", "''") & "')", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
                            Case Else
                                _DataSetDetail = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT * FROM tblDetails WHERE GUID_Daten=" & FormatGUID(GUIDDaten, DataBase.OLEDBConnection, ",", True) & " AND UserItem='" & StringHash.Replace("'", "''") & "'", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0)
                        End Select

                        If Not _DataSetDetail Is Nothing Then
                            If _DataSetDetail.Tables(0).Rows.Count > 0 Then
                                GUIDDetails = ""
                                sb = New StringBuilder
                                For Each DRow In _DataSetDetail.Tables(0).Rows
                                    ' Same survivor and merge rule as for predefined details: the
                                    ' first row's GUID_Details is kept, and values are combined
                                    ' with ", ".
                                    If GUIDDetails = "" Then GUIDDetails = NZ(DRow("GUID_Details"), "").ToString
                                    If sb.ToString = "" Then
                                        sb.Append(DRow("Wert"))
                                    Else
                                        If sb.ToString.Trim = DRow("Wert").ToString.Trim Then
                                        Else
                                            sb.Append(", " & DRow("Wert").ToString.Trim)
                                        End If
                                    End If
                                Next
                                ' The delete uses the same UserItem condition as the SELECT for
                                ' its DBMS, so the rows removed are the loaded rows other than the
                                ' survivor.
                                Select Case DataBase.DBMS
                                    Case eDBMS.eOracle
                                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Daten=" & FormatGUID(GUIDDaten, DataBase.OLEDBConnection, ",", True) & " AND UPPER(UserItem)=UPPER('" & StringHash.Replace("'", "''") & "') AND GUID_Details <> " & FormatGUID(GUIDDetails, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDetails SET Wert='" & sb.ToString.Replace("'", "''") & "' WHERE GUID_Details=" & FormatGUID(GUIDDetails, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                                    Case eDBMS.ePostGreSQL
                                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Daten=" & FormatGUID(GUIDDaten, DataBase.OLEDBConnection, ",", True) & " AND UPPER(UserItem)=UPPER('" & StringHash.Replace("'", "''") & "') AND GUID_Details <> " & FormatGUID(GUIDDetails, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDetails SET Wert='" & sb.ToString.Replace("'", "''") & "' WHERE GUID_Details=" & FormatGUID(GUIDDetails, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                                    Case Else
                                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Daten=" & FormatGUID(GUIDDaten, DataBase.OLEDBConnection, ",", True) & " AND UserItem='" & StringHash.Replace("'", "''") & "' AND GUID_Details <> " & FormatGUID(GUIDDetails, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                                        _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, "UPDATE tblDetails SET Wert='" & sb.ToString.Replace("'", "''") & "' WHERE GUID_Details=" & FormatGUID(GUIDDetails, DataBase.OLEDBConnection, ",", True), DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
                                End Select
                                Call clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, GUIDDaten, "")
                            End If

                        End If

                        PerfomProgressStep()
                    Next

                End If
            End If

            RaiseEvent LogAction("DoWork_Beobachtungen_Details: Fertiggestellt")
            ' Reached only when no DeleteRows call returned -1 and nothing threw.
            Return True
        Catch ex As Exception
            ' The original exception is logged and kept as the InnerException of the new
            ' exception. Errors therefore reach the caller as exceptions, and False is returned
            ' only for a failed DeleteRows.
            RaiseEvent LogAction("DoWork_Beobachtungen_Details: Error: " & ex.Message)
            Throw New Exception("Die Datenpflege DoWork_Beobachtungen_Details war nicht erfolgreich.", ex)
        Finally
            ' Runs after Return True, Return False and the rethrow alike.
            CloseDataset()
        End Try
    End Function


End Class
