' Fills gaps in the local database by finding GUIDs that rows reference but whose target rows are
' absent, and passing each such set to LoadMissingItems together with the matching entry of
' _CloudTables. The work runs in three fixed stages. First come locations referenced from the data
' tables. Next come parent locations of tblGeometrie rows, repeated until no new parent turns up.
' Last come the lookup tables tblAtlas, tblBeobachter, tblHerkunft, tblSammlung and
' tblDatenbankherkunft. Every query runs on the shared OLEDB connection and transaction of
' _App.Database and considers only rows whose Flag_Service is 1 or -1, and failures are reported
' through the _SyncError fields and the SyncErrorIntern event rather than thrown to the caller.
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports NORNERIO.Standard.Components
Imports System.Transactions
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.PDF

Partial Public Class clsCloud
    Implements IDisposable
#Region "Private Attributes"
#End Region
#Region " Events, Delegates "
#End Region
#Region "Table Creation"
    ''' <summary>
    ''' Stage order matters: each query re-reads the tables, so it reflects whatever the calls
    ''' before it wrote, and the parent loop therefore runs only after all location checks so it
    ''' also sees geometry rows added by them.
    ''' </summary>
    Private Sub CheckForMissingItems()
        Dim m_DataSet As DataSet
        Dim m_GUIDList As List(Of String)

        ' m_GUIDList lives for the whole call and records every parent GUID already passed on in
        ' the loop below, so each one is requested at most once.
        m_GUIDList = New List(Of String)
        Try
            ' A pending stop request ends the method through SyncStop before the connection is
            ' touched or anything is logged.
            If _IsStopped Then
                SyncStop()
                Exit Sub
            End If

            ' The connection is opened on demand and left open afterwards; every query below
            ' depends on it and on _App.Database.OLEDBTransaction.
            If _App.Database.IsConnectionOpen = False Then _App.Database.OLEDBConnection.Open()

            LogActionIntern("Starte Download (Fehlende Daten)")

            '------------------------------------------------------------------------------------------
            ' Anheften fehlender Geometrien
            '------------------------------------------------------------------------------------------
            ' An tblDaten
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblDaten WHERE Flag_Service IN (1,-1) AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            ' DISTINCT keeps each dangling location GUID to one row, and the Rows.Count check
            ' skips the call when tblDaten has no GUID_Ort missing from tblGeometrie.
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblGeometrie))
            ' Sammelorte anlegen, wenn noch nicht vorhanden
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblDaten WHERE Flag_Service IN (1,-1) AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            ' The query above repeats the first one after loading, so only GUIDs still absent from
            ' tblGeometrie come back, and those go to CreateMissingOrte. Example: if tblDaten
            ' references three unknown locations and loading supplies two, the repeated query
            ' returns one row.
            If m_DataSet.Tables(0).Rows.Count > 0 Then CreateMissingOrte(m_DataSet)
            ' An tblFFHBewertung
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblFFHBewertung WHERE Flag_Service IN (1,-1) AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            ' tblFFHBewertung, tblFFHDaten, tblAufnahme and tblHerkunft get only the load step; no
            ' CreateMissingOrte pass follows them, so a location still absent after loading stays
            ' absent.
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblGeometrie))
            ' An tblFFHDaten
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblFFHDaten WHERE Flag_Service IN (1,-1) AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblGeometrie))
            ' An tblAufnahme
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblAufnahme WHERE Flag_Service IN (1,-1) AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblGeometrie))
            ' An tblHerkunft
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblHerkunft WHERE Flag_Service IN (1,-1) AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblGeometrie))
            ' An tblTrash
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblTrash WHERE Flag_Service IN (1,-1) AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblGeometrie))
            ' As with tblDaten, the tblTrash query is repeated after loading and the leftovers go
            ' to CreateMissingOrte.
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblTrash WHERE Flag_Service IN (1,-1) AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then CreateMissingOrte(m_DataSet)

            '------------------------------------------------------------------------------------------
            ' Anheften übergeordneter Geometrien
            '------------------------------------------------------------------------------------------
            ' An tblGeometrie
            Do
                ' Finds parent GUIDs of flagged geometries that have no row of their own in
                ' tblGeometrie, leaving out the one fixed GUID built by FormatGUID. Repeating the
                ' query walks the hierarchy upwards one level per pass, because parents supplied
                ' in one pass can name missing parents of their own.
                m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Parent AS GUID_Ort FROM tblGeometrie WHERE Flag_Service IN (1,-1) AND NOT GUID_Parent IN (SELECT GUID_Ort FROM tblGeometrie) AND NOT GUID_Parent=" & FormatGUID("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", _App.Database.OLEDBConnection, ",", True), _CommandTimeOut, False, _App.Database.OLEDBTransaction)
                If m_DataSet.Tables(0).Rows.Count = 0 Then Exit Do

                Dim m_Value As String

                ' Rows are visited from the last index down so that RemoveAt does not shift rows
                ' that are still to be checked.
                For m_Index As Integer = m_DataSet.Tables(0).Rows.Count - 1 To 0 Step -1
                    m_Value = NZ((m_DataSet.Tables(0).Rows(m_Index).Item("GUID_Ort")), "").ToString
                    ' Null or blank values are skipped: they are neither recorded in m_GUIDList
                    ' nor removed from the table.
                    If m_Value.Trim = "" Then Continue For
                    ' The list stores values in the form returned by FormatGUID_Std, and the
                    ' Contains check uses that same form.
                    m_Value = FormatGUID_Std(m_Value)

                    ' A GUID seen in an earlier pass is dropped, which is what ends the loop when
                    ' a parent cannot be supplied. Example: geometry A names parent B; pass one
                    ' requests B; if B names parent C, pass two requests C; if C is still absent
                    ' afterwards, pass three returns C again, C is removed, the table is empty and
                    ' the loop exits.
                    If m_GUIDList.Contains(m_Value) Then m_DataSet.Tables(0).Rows.RemoveAt(m_Index) Else m_GUIDList.Add(m_Value)
                Next

                ' The table can be empty here even though the query returned rows, once every row
                ' was a repeat.
                If m_DataSet.Tables(0).Rows.Count = 0 Then Exit Do
                ' Only GUIDs new to this call reach LoadMissingItems.
                LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblGeometrie))
            Loop

            '------------------------------------------------------------------------------------------
            ' Anheften fehlender abhängiger Tabellen
            '------------------------------------------------------------------------------------------
            ' An tblAtlas
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Atlas AS GUID_Atlas FROM tblDaten WHERE Flag_Service IN (1,-1) AND NOT GUID_Atlas IN (SELECT GUID_Atlas FROM tblAtlas)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            ' Each lookup table is checked against every table that references it, one query per
            ' referencing table, with the result column named like the target key column.
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblAtlas))

            ' tblTrash references the same lookup tables, so it gets its own query for each of
            ' them.
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Atlas AS GUID_Atlas FROM tblTrash WHERE Flag_Service IN (1,-1) AND NOT GUID_Atlas IN (SELECT GUID_Atlas FROM tblAtlas)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblAtlas))

            ' An tblBeobachter
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Beobachter AS GUID_Beobachter FROM tblDaten WHERE Flag_Service IN (1,-1) AND NOT GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblBeobachter))
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Beobachter AS GUID_Beobachter FROM tblAufnahme WHERE Flag_Service IN (1,-1) AND NOT GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblBeobachter))
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Beobachter AS GUID_Beobachter FROM tblFFHDaten WHERE Flag_Service IN (1,-1) AND NOT GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblBeobachter))
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Beobachter AS GUID_Beobachter FROM tblFFHBewertung WHERE Flag_Service IN (1,-1) AND NOT GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblBeobachter))
            ' tblGeometrie holds this reference as GUID_Betreuer; the alias gives the result
            ' column the name GUID_Beobachter used by the other tblBeobachter queries.
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Betreuer AS GUID_Beobachter FROM tblGeometrie WHERE Flag_Service IN (1,-1) AND NOT GUID_Betreuer IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblBeobachter))
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Beobachter AS GUID_Beobachter FROM tblTrash WHERE Flag_Service IN (1,-1) AND NOT GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblBeobachter))

            ' An tblHerkunft
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Herkunft AS GUID_Herkunft FROM tblDaten WHERE Flag_Service IN (1,-1) AND NOT GUID_Herkunft IN (SELECT GUID_Herkunft FROM tblHerkunft)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            ' References to tblHerkunft are checked from tblDaten and tblTrash only.
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblHerkunft))
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Herkunft AS GUID_Herkunft FROM tblTrash WHERE Flag_Service IN (1,-1) AND NOT GUID_Herkunft IN (SELECT GUID_Herkunft FROM tblHerkunft)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblHerkunft))

            ' An tblSammlung
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Sammlung AS GUID_Sammlung FROM tblDaten WHERE Flag_Service IN (1,-1) AND NOT GUID_Sammlung IN (SELECT GUID_Sammlung FROM tblSammlung)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            ' References to tblSammlung are checked from tblDaten and tblTrash only.
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblSammlung))
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Sammlung AS GUID_Sammlung FROM tblTrash WHERE Flag_Service IN (1,-1) AND NOT GUID_Sammlung IN (SELECT GUID_Sammlung FROM tblSammlung)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblSammlung))

            ' An tblDatenbankherkunft
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Datenbankherkunft AS GUID_Datenbankherkunft FROM tblDaten WHERE Flag_Service IN (1,-1) AND NOT GUID_Datenbankherkunft IN (SELECT GUID_Datenbankherkunft FROM tblDatenbankherkunft)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            ' References to tblDatenbankherkunft are checked from tblDaten and tblTrash only.
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblDatenbankherkunft))
            m_DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Datenbankherkunft AS GUID_Datenbankherkunft FROM tblTrash WHERE Flag_Service IN (1,-1) AND NOT GUID_Datenbankherkunft IN (SELECT GUID_Datenbankherkunft FROM tblDatenbankherkunft)", _CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If m_DataSet.Tables(0).Rows.Count > 0 Then LoadMissingItems(m_DataSet, _CloudTables.Items(clsCloudTables.eCloudTables.tblDatenbankherkunft))

            ' Reached only when every step above finished without an exception.
            LogActionIntern("Download fertiggestellt (Fehlende Daten)")
        Catch m_Exception As Exception
            ' Any exception stops the remaining steps; the message and this method's name are kept
            ' in the _SyncError fields, the number is always 0, and SyncErrorIntern lets the class
            ' react.
            _SyncErrorMessage = m_Exception.Message
            _SyncErrorNumber = 0
            _SyncErrorSource = "CheckForMissingItems"
            RaiseEvent SyncErrorIntern()
        End Try
    End Sub
#End Region
End Class
