' Loads one tblBeobachter row into the object's private fields. ClearData runs first, then the
' method checks for a connection and at least one key. If a GUID is set, it is resolved to an ID,
' and the row is then selected by ID. Each column is copied with NZ so database nulls become
' defaults. The change marker is reset at the end, so the loaded state counts as unchanged.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Partial Public Class clsBeobachter
#Region "Properties"
#End Region
    Private Sub ReadFromDatabase()

        ' Called before the guards, so any early exit leaves the fields as ClearData sets them.
        ClearData()
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' With an empty GUID and a zero ID there is no key to look the row up by.
        If _GUID_Beobachter = "" And _ID_Beobachter = 0 Then Exit Sub
        Dim IDNeu As Integer
        ' A non-empty GUID takes precedence over the ID; it is resolved to an ID through a
        ' single-value lookup, and NZ turns a missing match into 0.
        If _GUID_Beobachter <> "" Then
            'Mit GUID lesen ist schneller
            IDNeu = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            ' The read gives up only when the GUID matches nothing and no ID is set. For example,
            ' an unknown GUID with _ID_Beobachter = 42 falls through and reads row 42.
            If IDNeu = 0 And _ID_Beobachter = 0 Then
                ClearData()
                Exit Sub
            End If
            ' A GUID match overrides any ID already held, so the GUID decides which row is read.
            If IDNeu > 0 Then _ID_Beobachter = IDNeu
        End If
        ' The ID is an Integer, so it is concatenated into the SQL text directly; the query runs
        ' on the current transaction.
        Dim r As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachter WHERE ID_Beobachter=" & _ID_Beobachter, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        ' A null result or an empty table leaves the object cleared instead of half filled.
        If r Is Nothing Then
            ClearData()
            Exit Sub
        End If
        If r.Tables(0).Rows.Count = 0 Then
            ClearData()
            Exit Sub
        End If
        ' Only the first row is used. NZ supplies defaults for DBNull: empty text, 0 for IDs and
        ' False for flags, except Flag_Visible, which defaults to True.
        With r.Tables(0).Rows(0)
            _GUID_Beobachter = FormatGUID_Std(NZ(.Item("GUID_Beobachter"), "").ToString)
            _GUID_Replace = FormatGUID_Std(NZ(.Item("GUID_Replace"), "").ToString)
            _GUID_Import = FormatGUID_Std(NZ(.Item("GUID_Import"), "").ToString)
            _GUID_Region = FormatGUID_Std(NZ(.Item("GUID_Region"), "").ToString)
            _GUID_VerweisBeobachter = FormatGUID_Std(NZ(.Item("GUID_VerweisBeobachter"), "").ToString)
            _GUID_Ansprechberinger = FormatGUID_Std(NZ(.Item("GUID_Ansprechberinger"), "").ToString)
            _ID_Owner = NZ(.Item("ID_Owner"), 0)
            _ID_Beobachter = NZ(.Item("ID_Beobachter"), 0)
            _ID_Sprache = NZ(.Item("ID_Sprache"), 0)
            _ID_Adressierung = NZ(.Item("ID_Adressierung"), 0)
            _ID_BeringerStatus = NZ(.Item("ID_BeringerStatus"), 0)
            _ID_Aktivitaet = NZ(.Item("ID_Aktivitaet"), 0)
            _ID_Mitteilung = NZ(.Item("ID_Mitteilung"), 0)
            _ID_Personentyp = NZ(.Item("ID_Personentyp"), 0)
            _Beobachter = NZ(.Item("Beobachter"), "")
            _ExternalKey = NZ(.Item("ExternalKey"), "")
            ' Only the remark text passes through RemoveInvalidChars; the other text columns are
            ' copied as read.
            _Bemerkung = RemoveInvalidChars(NZ(.Item("Bemerkung"), ""))
            _AdresseAlternativ = NZ(.Item("AdresseAlternativ"), "")
            _eMail = NZ(.Item("eMail"), "")
            _Flag = NZ(.Item("Flag"), False)
            _Flag_Deleted = NZ(.Item("Flag_Deleted"), False)
            _Flag_Visible = NZ(.Item("Flag_Visible"), True)
            _Flag_Aktuell = NZ(.Item("Flag_Aktuell"), False)
            _Flag_HomeZentrale = NZ(.Item("Flag_HomeZentrale"), False)
            _Flag_Kontakt = NZ(.Item("Flag_Kontakt"), False)
            _Flag_OnlineAuskunft = NZ(.Item("Flag_OnlineAuskunft"), False)
            _Flag_eMail_OnlineAuskunft = NZ(.Item("Flag_eMail_OnlineAuskunft"), False)
            _Mobiltelefon = NZ(.Item("Mobil"), "")
            _Nachname = NZ(.Item("Nachname"), "")
            _ID_Anrede = NZ(.Item("ID_Anrede"), 0)
            _Institution = NZ(.Item("Institution"), "")
            _NewID = NZ(.Item("NewID"), 0)
            _Ort = NZ(.Item("Ort"), "")
            _PLZ = NZ(.Item("PLZ"), "")
            _Region = NZ(.Item("Region"), "")
            _RefID = NZ(.Item("RefID"), 0)
            _Strasse = NZ(.Item("Strasse"), "")
            _Ansprechberinger = NZ(.Item("Ansprechberinger"), "")
            _Beringergemeinschaft = NZ(.Item("Beringergemeinschaft"), "")
            _Telefon = NZ(.Item("Telefon"), "")
            _Vorname = NZ(.Item("Vorname"), "")
            _Fax = NZ(.Item("Fax"), "")
            ' A null birth date first becomes Date.MinValue and is then set to Nothing, so a
            ' missing date is held as Nothing.
            _Geburtsdatum = CDate(NZ(.Item("Geburtsdatum"), Date.MinValue))
            If _Geburtsdatum = Date.MinValue Then _Geburtsdatum = Nothing
            _Arten = NZ(.Item("Arten"), "")
            _Software = NZ(.Item("Software"), "")
            _Code_Beringer = NZ(.Item("Code_Beringer"), "")
            _Zentrale = NZ(.Item("Zentrale"), "")
            _Alias_Zentrale = NZ(.Item("Alias_Zentrale"), "")
            _Verweis_Zentrale = NZ(.Item("Verweis_Zentrale"), "")
            _Inschrift = NZ(.Item("Inschrift"), "")
            _Euring = NZ(.Item("Euring"), "")
            _Namenszusatz = NZ(.Item("Namenszusatz"), "")
            _Date_Create = NZ(r.Tables(0).Rows(0)("Date_Create"), Date.MinValue)
            ' A missing creation or change date is replaced by the current time.
            If _Date_Create = Date.MinValue Then _Date_Create = Now
            ' Date_Insert is read only when the result has that column, because indexing a DataRow
            ' by an absent column name throws.
            If r.Tables(0).Columns.Contains("Date_Insert") Then _Date_Insert = DBValueToNullableDate(r.Tables(0).Rows(0)("Date_Insert"), False)
            _Date_Changed = NZ(r.Tables(0).Rows(0)("Date_Changed"), Date.MinValue)
            If _Date_Changed = Date.MinValue Then _Date_Changed = Now
            _Date_Service_Upload = NZ(r.Tables(0).Rows(0)("Date_Service_Upload"), Date.MinValue)
            If _Date_Service_Upload = Date.MinValue Then _Date_Service_Upload = Date.MinValue
            _Date_Service_Download = NZ(r.Tables(0).Rows(0)("Date_Service_Download"), Date.MinValue)
            If _Date_Service_Download = Date.MinValue Then _Date_Service_Download = Date.MinValue
            _Flag_Service = NZ(r.Tables(0).Rows(0)("Flag_Service"), 0)
            ' The fields now match the stored row, so nothing is pending to be saved.
            _HasChanges = False
        End With
        r.Dispose()

    End Sub
End Class
