' Saves one location record to tblGeometrie, inserting a row when none has its GUID_Ort and
' updating that row otherwise. Store first runs a chain of guards (connection, owner, pending
' changes, lock, a fixed set of refused GUIDs, CanEdit) and normalises placeholder texts and grid
' values. It then builds a single SQL statement by string concatenation and runs it through the
' shared query object. Only when that statement changes a row does it write the geometry, call
' Store_For_Daten, Store_Mapping_Ortstypen and Store_Mapping_Regionen, flag the parent as a group,
' refresh cached combo datasets and clear change flags. On Oracle, an over-long remark is queued
' as a CLOB update that is flushed after the statement succeeds or discarded when it fails.
Imports System.ComponentModel.Design.Serialization
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components
Imports TaskDialog
Imports Npgsql
Imports System.Data.SqlClient
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports Oracle.ManagedDataAccess.Client

Partial Public Class clsOrt


#Region "Store"

    ''' <summary>
    ''' Returns True when there is nothing to save or the statement changed at least one row.
    ''' Returns False when a guard rejects the save or the statement changed no row.
    ''' </summary>
    Public Function Store() As Boolean
        Dim SB_SQL As New System.Text.StringBuilder
        Dim MTB_Text As String
        Dim MTBQ_Text As String
        Dim LAEACellCode_Text As String
        Dim Raster_Text As String
        Dim LAEARaster_Text As String
        Dim LAEA1CellCode_Text As String
        Dim gueltig_ab_text As String
        Dim gueltig_bis_text As String
        Dim now_text As String
        Dim bemerkung_text As String

        ' Without an open connection nothing can be written, so the save fails before any other
        ' check.
        If _App.Database.OLEDBConnection Is Nothing Then Return False

        ' A record owned by a different owner is refused. An ID_Owner of zero or below skips this
        ' check.
        If ID_Owner > 0 AndAlso ID_Owner <> _App.UserRights.ID_Owner Then Return False

        ' The combo placeholder "- keine Auswahl -" is stored as an empty string, compared without
        ' case or surrounding blanks. This runs before the no-change shortcut, so the property is
        ' normalised even when nothing is written.
        If Region.Trim.ToLower = "- keine Auswahl -".Trim.ToLower Then
            Region = ""
        End If


        ' Same placeholder rule as for Region.
        If Biotop.Trim.ToLower = "- keine Auswahl -".Trim.ToLower Then
            Biotop = ""
        End If

        ' Same placeholder rule as for Region.
        If Gewaesser.Trim.ToLower = "- keine Auswahl -".Trim.ToLower Then
            Gewaesser = ""
        End If


        ' The early success needs all four flags to be False. _HasChangesUserRefData is not part
        ' of this test, so a change to it alone triggers no save.
        If _HasChanges = False And _HasChangesGeometry = False And _HasChangesMappingOrtsTypen = False And _HasChangesMappingRegionen = False Then
            Return True
        End If

        ' The lock is checked after the no-change shortcut, so an unchanged locked record still
        ' returns True.
        If IsLocked Then Return False

        ' Existing records (_ID_Ort > 0) whose GUID, in FormatGUID_Std form, matches one of these
        ' five fixed values are never written. New records with ID 0 skip this test.
        If _ID_Ort > 0 Then
            Select Case FormatGUID_Std(_GUID_Ort)
                Case "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"
                    Return False
                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                    Return False
                Case "{83F70756-78E4-478B-BCB7-15B37E126527}"
                    Return False
                Case "{279CA18A-72CD-42F2-9169-01E9916811BB}"
                    Return False
                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                    Return False
            End Select

        End If

        ' CanEdit may fill strMsg, but here it is not shown or returned; the caller only sees
        ' False.
        Dim strMsg As String = ""
        If Not Me.CanEdit(strMsg) Then
            Return False
        End If


        ' Fills the user GUID from the current user when it is blank, before it is written into
        ' either statement.
        If _GUID_User.Trim = "" Then _GUID_User = FormatGUID_Std(_App.User.GUID_User)

        ' All grid fields start as the unquoted SQL literal NULL, which is inserted into the
        ' statement as is.
        MTB_Text = "NULL"
        MTBQ_Text = "NULL"
        Raster_Text = "NULL"
        LAEACellCode_Text = "NULL"
        LAEARaster_Text = "NULL"
        LAEA1CellCode_Text = "NULL"
        ' MTBQ and Raster are taken only when MTB is numeric. For example, an empty MTB with an
        ' MTBQ of 3 still stores MTBQ as NULL. LAEARaster likewise depends on LAEACellCode.
        If IsNumber(MTB) Then
            MTB_Text = CStr(MTB.Value)
            If IsNumber(MTBQ) Then
                MTBQ_Text = CStr(MTBQ.Value)
            End If
            If IsNumber(Raster) Then
                Raster_Text = Raster
            End If
        End If
        If IsNumber(LAEACellCode) Then
            LAEACellCode_Text = CStr(LAEACellCode.Value)
            If IsNumber(LAEARaster) Then
                LAEARaster_Text = LAEARaster
            End If
        End If
        If IsNumber(LAEA1CellCode) Then
            LAEA1CellCode_Text = CStr(LAEA1CellCode.Value)
        End If

        ' Raster and LAEARaster go through FormatValue rather than being inserted raw. Because of
        ' that, a "0" and the NULL default are both reduced to an empty string first, so
        ' FormatValue never receives the word NULL.
        If Raster_Text.Trim = "0" Then Raster_Text = ""
        If Raster_Text.Trim.ToUpper = "NULL" Then Raster_Text = ""
        If LAEARaster_Text.Trim = "0" Then LAEARaster_Text = ""
        If LAEARaster_Text.Trim.ToUpper = "NULL" Then LAEARaster_Text = ""


        'Flag_Group//////////////////////////////////////////
        If _Flag_Group = False Then
            ' A record that is not yet a group becomes one when any non-deleted row names it as
            ' GUID_Parent. The flag is set here but never cleared.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "GUID_Parent=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection) & " AND Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                _Flag_Group = True
            End If
        End If

        ' Invalid or missing dates become the NULL literal. FormatDate renders dates in the
        ' literal form for the current connection.
        gueltig_ab_text = "NULL"
        If IsDate(_Gueltig_Ab) Then gueltig_ab_text = FormatDate(_Gueltig_Ab, _App.Database.OLEDBConnection)
        gueltig_bis_text = "NULL"
        If IsDate(_Gueltig_Bis) Then gueltig_bis_text = FormatDate(_Gueltig_Bis, _App.Database.OLEDBConnection)
        ' The timestamp is taken once, so Date_Create, Date_Insert and Date_Changed in an insert
        ' hold the same value.
        now_text = FormatDate(Now, _App.Database.OLEDBConnection)

        bemerkung_text = _Bemerkung.Trim

        ' On Oracle, pending CLOB work is flushed first. A remark longer than 4000 characters is
        ' queued in full and cut to 4000 for the main statement. For example, 5000 characters put
        ' the first 4000 into the statement, and the full 5000 are written by the later DoWork.
        Select Case _App.Database.DBMS
            Case eDBMS.eOracle
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                If bemerkung_text.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblGeometrie", "Bemerkung", bemerkung_text, "GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection))
                    bemerkung_text = bemerkung_text.Substring(0, 4000)
                End If
        End Select


        ' The record's existence is decided by GUID_Ort, not by _ID_Ort. A record that holds an ID
        ' but has no matching row is inserted and receives a new ID.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Ort", "tblGeometrie", "GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then

            ' The new ID is the table-wide maximum plus one. For example, a maximum of 41 gives
            ' 42.
            _ID_Ort = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Ort", "tblGeometrie", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) + 1

            ' The creator and a fresh GUID are assigned only on insert; the update branch never
            ' writes GUID_Creator.
            If _GUID_Creator.Trim = "" Then _GUID_Creator = FormatGUID_Std(_App.User.GUID_User)
            If _GUID_Ort = "" Then _GUID_Ort = FormatGUID_Std(System.Guid.NewGuid.ToString)

            ' The column list and the VALUES list must stay in the same order. A new column needs
            ' an entry at the matching position in both lists.
            SB_SQL.Append("INSERT INTO tblGeometrie (")
            SB_SQL.Append("GUID_Ort,GUID_Replace,ID_Ort,ID_Owner,")
            SB_SQL.Append("Ortsbezeichnung,Nummer,KastenNummer,xWGS84,yWGS84,MTB,MTBQ,Raster,LAEACellCode,LAEA1CellCode,LAEARaster,ID_Toleranz,Hoehe,")

            SB_SQL.Append("Biotop,Region,Gewaesser,GUID_Betreuer,GUID_Bearbeiter,GUID_Paechter,GUID_Eigentuemer,GUID_User,GUID_Creator,GUID_Parent,GUID_Import,Flag_Group,")

            SB_SQL.Append("ID_Kastentyp,ID_Landschaftstyp,ID_Gewaessertyp,Geometrietyp,ID_Qualitaet,ID_Art_Habitat,")

            SB_SQL.Append("ID_Naturraum,ID_Einzugsgebiet,ID_Status,Gueltig_Ab,Gueltig_Bis,ID_Biberrevierdetail,ID_LageFFHGebiet,")

            SB_SQL.Append("Bemerkung,Flag_Schutzwuerdigkeit,Flag_Deleted,Flag_Visible,Flag_Intern,RefID,Area,Length,Perimeter,Width,Height,")

            SB_SQL.Append("Flag_FFHZeitraum_3,Flag_FFHZeitraum_4,Flag_FFHZeitraum_5,Flag_FFHZeitraum_6,Flag_FFHZeitraum_7,")

            SB_SQL.Append("ID_Ort_FFH_BfN,ID_Ort_FFH_Land,ID_Art_FFH_BfN,ID_LRT_FFH_BfN,Code_EU,Euring,")

            SB_SQL.Append("ID_Verwendung,Flag_Service,Date_Create,Date_Insert,Date_Changed,")

            'Seit Rev. 1969:
            SB_SQL.Append("Synonyme,GUID_Ort_Copy,GUID_Ort_Original")
            SB_SQL.Append(") VALUES (")

            ' Coordinates are written with Replace(",", "."), so a culture that formats 7,25
            ' yields the SQL number 7.25.
            SB_SQL.Append(FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Replace, _App.Database.OLEDBConnection) & "," & _ID_Ort & "," & _ID_Owner & ",")
            SB_SQL.Append(FormatValue(_Ortsbezeichnung.Trim, True, True, "", _App.Database.DBMS, True) & "," & FormatValue(_Nummer.Trim) & "," & FormatValue(_KastenNummer, False) & "," & _xWGS84.ToString.Replace(",", ".") & "," & _yWGS84.ToString.Replace(",", ".") & ",")
            SB_SQL.Append(MTB_Text & "," & MTBQ_Text & "," & FormatValue(Raster_Text) & "," & LAEACellCode_Text & "," & LAEA1CellCode_Text & "," & FormatValue(LAEARaster_Text) & "," & _ID_Toleranz & "," & FormatValue(_Hoehe, False) & ",")

            SB_SQL.Append(FormatValue(_Biotop.Trim) & "," & FormatValue(_Region.Trim, True, True, "", _App.Database.DBMS, True) & "," & FormatValue(_Gewaesser.Trim) & ",")
            SB_SQL.Append(FormatGUID(_GUID_Betreuer, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Bearbeiter, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Paechter, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Eigentuemer, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_User, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Creator, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Parent, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection) & ",")
            SB_SQL.Append(FormatBoolean(_Flag_Group, _App.Database.OLEDBConnection) & ",")

            ' Integer IDs are concatenated raw without FormatValue, so each one must always hold a
            ' number.
            SB_SQL.Append(_ID_Kastentyp & "," & _ID_Landschaftstyp & "," & _ID_Gewaessertyp & "," & Geometrietyp & "," & _ID_Qualitaet & "," & ID_Art_Habitat & ",")

            SB_SQL.Append(_ID_Naturraum & "," & _ID_Einzugsgebiet & "," & _ID_Status & "," & gueltig_ab_text & "," & gueltig_bis_text & "," & _ID_Biberrevierdetail & "," & _ID_LageFFHGebiet & ",")

            SB_SQL.Append(FormatValue(bemerkung_text.Trim) & "," & FormatBoolean(_Flag_Schutzwuerdigkeit, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_Intern, _App.Database.OLEDBConnection) & ",")

            SB_SQL.Append(FormatValue(_RefID.Trim) & "," & FormatValue(_Area, False, True, "0") & "," & FormatValue(_Length, False, True, "0") & ",")
            SB_SQL.Append(FormatValue(_Perimeter, False, True, "0") & "," & FormatValue(_Width, False, True, "0") & "," & FormatValue(_Height, False, True, "0") & ",")

            SB_SQL.Append(FormatBoolean(_Flag_FFHZeitraum_3, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_FFHZeitraum_4, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_FFHZeitraum_5, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_FFHZeitraum_6, _App.Database.OLEDBConnection) & "," & FormatBoolean(_Flag_FFHZeitraum_7, _App.Database.OLEDBConnection) & ",")

            SB_SQL.Append(FormatValue(_ID_Ort_FFH_BfN) & "," & FormatValue(_ID_Ort_FFH_Land) & "," & FormatValue(_ID_Art_FFH_BfN, False, True, "0") & "," & FormatValue(_ID_LRT_FFH_BfN, False, True, "0") & "," & FormatValue(_Code_EU.Trim) & "," & FormatValue(_Euring.Trim) & ",")

            ' The shared timestamp fills all three date columns on insert.
            SB_SQL.Append(_ID_Verwendung & "," & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "," & now_text & "," & now_text & "," & now_text & ",")

            'Seit Rev. 1969:
            SB_SQL.Append(FormatValue(_Synonyme.Trim) & ",")
            SB_SQL.Append(FormatGUID(_GUID_Ort_Copy, _App.Database.OLEDBConnection) & "," & FormatGUID(_GUID_Ort_Original, _App.Database.OLEDBConnection))

            SB_SQL.Append(")")

            ' The statement is only prepared here; both branches execute it through the same call
            ' after the If block.
            _App.NetObjects.Query.InitQuery(SB_SQL.ToString)
        Else

            ' The update leaves GUID_Creator, Date_Create and Date_Insert untouched and sets only
            ' Date_Changed.
            SB_SQL.Append("UPDATE tblGeometrie SET ")

            SB_SQL.Append("GUID_Replace=" & FormatGUID(_GUID_Replace, Application.Database.OLEDBConnection) & ",Ortsbezeichnung=" & FormatValue(_Ortsbezeichnung.Trim, True, True, "", _App.Database.DBMS, True) & ",ID_Owner=" & _ID_Owner & ",Nummer=" & FormatValue(_Nummer.Trim) & ",")
            SB_SQL.Append("KastenNummer=" & FormatValue(_KastenNummer, False) & ",xWGS84=" & _xWGS84.ToString.Replace(",", ".") & ",yWGS84=" & _yWGS84.ToString.Replace(",", ".") & ",")
            SB_SQL.Append("MTB=" & MTB_Text & ",MTBQ=" & MTBQ_Text & ",Raster=" & FormatValue(Raster_Text) & ",LAEACellCode=" & LAEACellCode_Text & ",LAEA1CellCode=" & LAEA1CellCode_Text & ",LAEARaster=" & FormatValue(LAEARaster_Text) & ",ID_Toleranz=" & _ID_Toleranz & ",Hoehe=" & FormatValue(_Hoehe, False) & ",")

            SB_SQL.Append("Biotop=" & FormatValue(_Biotop.Trim) & ",Region=" & FormatValue(_Region.Trim, True, True, "", _App.Database.DBMS, True) & ",Gewaesser=" & FormatValue(_Gewaesser.Trim) & ",GUID_Betreuer=" & FormatGUID(_GUID_Betreuer, _App.Database.OLEDBConnection) & ",GUID_Bearbeiter=" & FormatGUID(_GUID_Bearbeiter, _App.Database.OLEDBConnection) & ",GUID_Paechter=" & FormatGUID(_GUID_Paechter, _App.Database.OLEDBConnection) & ",GUID_Eigentuemer=" & FormatGUID(_GUID_Eigentuemer, _App.Database.OLEDBConnection) & ",GUID_User=" & FormatGUID(_GUID_User, _App.Database.OLEDBConnection) & ",GUID_Parent=" & FormatGUID(_GUID_Parent, _App.Database.OLEDBConnection) & ",GUID_Import=" & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection) & ",Flag_Group=" & FormatBoolean(_Flag_Group, _App.Database.OLEDBConnection) & ",")

            SB_SQL.Append("ID_Kastentyp=" & _ID_Kastentyp & ",ID_Landschaftstyp=" & _ID_Landschaftstyp & ",ID_Gewaessertyp=" & _ID_Gewaessertyp & ",Geometrietyp=" & Geometrietyp & ",ID_Qualitaet=" & _ID_Qualitaet & ",")

            SB_SQL.Append("ID_Naturraum=" & _ID_Naturraum & ",ID_Einzugsgebiet=" & _ID_Einzugsgebiet & ",ID_Status=" & _ID_Status & ",Gueltig_Ab=" & gueltig_ab_text & ",Gueltig_Bis=" & gueltig_bis_text & ",ID_Biberrevierdetail=" & ID_Biberrevierdetail & ",ID_LageFFHGebiet=" & ID_LageFFHGebiet & ",ID_Art_Habitat=" & _ID_Art_Habitat & ",")
            'Bemerkung....................................................Flag_Schutzwuerdigkeit............................................................
            SB_SQL.Append("Bemerkung=" & FormatValue(bemerkung_text.Trim) & ",Flag_Schutzwuerdigkeit=" & FormatBoolean(_Flag_Schutzwuerdigkeit, _App.Database.OLEDBConnection) & ",Flag_Deleted=" & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & ",Flag_Visible=" & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & ",Flag_Intern=" & FormatBoolean(_Flag_Intern, _App.Database.OLEDBConnection) & ",RefID=" & FormatValue(_RefID.Trim) & ",Area=" & FormatValue(_Area, False, True, "0") & ",Length=" & FormatValue(_Length, False, True, "0") & ",Perimeter=" & FormatValue(_Perimeter, False, True, "0") & ",Width=" & FormatValue(_Width, False, True, "0") & ",Height=" & FormatValue(_Height, False, True, "0") & ",")
            'Flag_FFHZeitraum_3..................................................
            SB_SQL.Append("Flag_FFHZeitraum_3=" & FormatBoolean(_Flag_FFHZeitraum_3, _App.Database.OLEDBConnection) & ",Flag_FFHZeitraum_4=" & FormatBoolean(_Flag_FFHZeitraum_4, _App.Database.OLEDBConnection) & ",") 'Flag_FFHZeitraum_4...............................................
            SB_SQL.Append("Flag_FFHZeitraum_5=" & FormatBoolean(_Flag_FFHZeitraum_5, _App.Database.OLEDBConnection) & ",Flag_FFHZeitraum_6=" & FormatBoolean(_Flag_FFHZeitraum_6, _App.Database.OLEDBConnection) & ",") 'Flag_FFHZeitraum_6...............................................
            SB_SQL.Append("Flag_FFHZeitraum_7=" & FormatBoolean(_Flag_FFHZeitraum_7, _App.Database.OLEDBConnection) & ",") 'Flag_FFHZeitraum_7........................................................................................................................................
            'ID_Ort_FFH_BfN........................................................................ID_Ort_FFH_Land..........................................................................          ID_Art_FFH_BfN.............................             ID_LRT_FFH_BfN.............................   Code_EU..................................          Euring..........................
            SB_SQL.Append("ID_Ort_FFH_BfN=" & FormatValue(_ID_Ort_FFH_BfN) & ",ID_Ort_FFH_Land=" & FormatValue(_ID_Ort_FFH_Land) & ",ID_Art_FFH_BfN=" & FormatValue(_ID_Art_FFH_BfN, False, True, "0") & ",ID_LRT_FFH_BfN=" & FormatValue(_ID_LRT_FFH_BfN, False, True, "0") & ",Code_EU=" & FormatValue(_Code_EU.Trim) & ",Euring=" & FormatValue(_Euring.Trim) & ",")
            SB_SQL.Append("ID_Verwendung=" & _ID_Verwendung & ",Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",Date_Changed=" & now_text & ",")
            'Seit Rev. 1969:
            SB_SQL.Append("Synonyme=" & FormatValue(_Synonyme.Trim) & ",")
            SB_SQL.Append("GUID_Ort_Copy=" & FormatGUID(_GUID_Ort_Copy, _App.Database.OLEDBConnection) & ",GUID_Ort_Original=" & FormatGUID(_GUID_Ort_Original, _App.Database.OLEDBConnection))
            ' The row is addressed by GUID_Ort, the same key used in the existence check.
            SB_SQL.Append(" WHERE GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection))

            _App.NetObjects.Query.InitQuery(SB_SQL.ToString)

        End If

        ' Success means the statement reported at least one affected row. The follow-up writes run
        ' only then.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then

            Select Case _App.Database.DBMS
                Case eDBMS.eOracle
                    ' The second flush writes the queued full-length remark once the row exists
                    ' with its truncated text.
                    _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End Select

            ' A changed geometry is written through Update_Geometry_Orte. A Nothing geometry
            ' instead clears WKB and zeroes the bounding box. _HasChangesForDaten is then set so
            ' that Store_For_Daten, called next, sees the change.
            If _HasChangesGeometry = True Then
                If _Geometry Is Nothing = False Then
                    _App.NetObjects.Functions.Update_Geometry_Orte(_App.Database, _GUID_Ort, _Geometry)
                Else
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET WKB=NULL,xMinBBox=0,yMinBBox=0,xMaxBBox=0,yMaxBBox=0,Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                End If
                _HasChangesGeometry = False
                _HasChangesForDaten = True
            End If

            ' Store_For_Daten must run after the geometry step, because that step can set the flag
            ' it depends on.
            Store_For_Daten(False)

            ' The mapping stores run only after the main row is saved, so they always refer to an
            ' existing GUID_Ort.
            Store_Mapping_Ortstypen()
            Store_Mapping_Regionen()

            ' The parent is marked as a group only when its flag is NULL or 0, so parents that are
            ' already groups keep their Date_Changed.
            If FormatGUID_Std(_GUID_Parent) <> "" Then
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblGeometrie SET Flag_Group=" & FormatBoolean(True, _App.Database.OLEDBConnection) & ", Date_Changed=" & FormatDate(Now, _App.Database.OLEDBConnection) & " WHERE GUID_Ort=" & FormatGUID(_GUID_Parent, _App.Database.OLEDBConnection) & " AND (Flag_Group IS NULL OR Flag_Group=0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End If


            ' Region and Gewaesser texts are checked against the reference lists only when user
            ' reference data changed.
            If _HasChangesUserRefData = True Then
                _App.NetObjects.ComboBoxDatasets.CheckReferenz(Region, clsComboBoxDatasets.eComboDatasetTyp.Region)
                _App.NetObjects.ComboBoxDatasets.CheckReferenz(Gewaesser, clsComboBoxDatasets.eComboDatasetTyp.Gewaesser)
            End If

            ' Every successful save reloads these cached combo lists, so dropdowns reflect the new
            ' or renamed location.
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.BatBase_Beringungsorte)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringungsorte)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Referenzorte)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Orte)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_ListView)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHTGs)
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHUGs)

            ' The tag makes the location search reload its data. Only _HasChanges and
            ' _HasChangesUserRefData are cleared here; _HasChangesGeometry was already cleared
            ' above.
            _App.Tags.SearchOrte_Reload_Data = True
            _HasChanges = False
            _HasChangesUserRefData = False
            Return True
        Else
            ' When no row changed, the queued Oracle CLOB work is discarded, so a later save
            ' cannot write this remark under that GUID.
            Select Case _App.Database.DBMS
                Case eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select
            Return False
        End If
    End Function

#End Region

End Class
