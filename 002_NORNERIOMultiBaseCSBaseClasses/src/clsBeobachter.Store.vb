' Store writes the current observer record into tblBeobachter and returns whether it succeeded. It
' runs a chain of checks first: the connection, the owner, the pending change flags, edit rights
' per person type, and CanStore. Whether a row with the record's GUID already exists decides
' between INSERT and UPDATE. On Oracle, text fields longer than 4000 characters are queued for a
' separate CLOB update and cut short in the main statement; the queue is run after a successful
' write and cleared after a failed one. After success it resets validity on unprinted letters if
' addressing changed, stores mapping, group and licence changes, refreshes the observer combo data
' and clears two change flags.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsBeobachter

#Region "Store"

    ''' <summary>
    ''' Returns True either when there is nothing to save or when the statement affects at least one
    ''' row. DoQueryIfSameName is passed straight to CanStore, and ExcludeCheckIDOwner skips the
    ''' owner comparison.
    ''' </summary>
    Public Function Store(Optional ByVal DoQueryIfSameName As Boolean = False,
                          Optional ByVal ExcludeCheckIDOwner As Boolean = False) As Boolean
        ' QP collects the complete INSERT or UPDATE text, which is then handed to InitQuery.
        Dim QP As New StringBuilder
        ' GUID_VerweisBeobachterAddressIDSender is only filled from the database when addressing
        ' changed, and it is only read inside that same condition after the write.
        Dim DateInsert, Date_Geburtsdatum, Bemerkung, BeringergemeinschaftInsert, ArtenInsert, SoftwareInsert As String, GUID_VerweisBeobachterAddressIDSender As String = ""

        ' Before failing, the CanStore error list is emptied, so entries from an earlier check are
        ' not left behind for a call that never reached validation.
        If _App.Database.OLEDBConnection Is Nothing Then
            Me._CanStoreErrors.Clear()
            Return False
        End If

        If Not ExcludeCheckIDOwner Then
            ' Owner values 1511 and 0 pass without a check; any other owner must equal the current
            ' user's ID_Owner, otherwise the method returns False before anything is written.
            Select Case ID_Owner
                Case 1511
                Case 0
                Case Else
                    If ID_Owner <> _App.UserRights.ID_Owner Then
                        Return False
                    End If
            End Select
        End If

        ' Only these four flags are tested; if none is set the method reports success without
        ' touching the database.
        If Not Me.HasChanges And Not Me.HasChangesMapping And Not Me.HasChangesGruppen And Not Me.HasChangesLizenzen Then Return True
        ' Bat person types need AllowEditBatBaseOrte and the bird types need
        ' AllowEditBirdBaseOrte. BirdBase_Finder is exempt when the application edition is
        ' BirdBase. Person types not listed here pass this gate.
        If (Me._ID_Personentyp = ePersonentyp.BatBase_Beringer And _App.UserRights.AllowEditBatBaseOrte = False) Then
            Return False
        ElseIf (Me._ID_Personentyp = ePersonentyp.BatBase_Finder And _App.UserRights.AllowEditBatBaseOrte = False) Then
            Return False
        ElseIf (Me._ID_Personentyp = ePersonentyp.BirdBase_Beringer And _App.UserRights.AllowEditBirdBaseOrte = False) Then
            Return False
        ElseIf (Me._ID_Personentyp = ePersonentyp.BirdBase_Finder And Not _App.Version.AppEdition = eAppEdition.BirdBase And _App.UserRights.AllowEditBirdBaseOrte = False) Then
            Return False
        ElseIf (Me._ID_Personentyp = ePersonentyp.BirdBase_Zentrale And _App.UserRights.AllowEditBirdBaseOrte = False) Then
            Return False
        ElseIf (Me._ID_Personentyp = ePersonentyp.BirdBase_EWFBeringerGruppe And _App.UserRights.AllowEditBirdBaseOrte = False) Then
            Return False
        End If

        ' A GUID is assigned before validation and SQL building because the existence check, the
        ' WHERE clause and every queued CLOB entry are keyed on it.
        If _GUID_Beobachter = "" Then
            _GUID_Beobachter = FormatGUID_Std(Guid.NewGuid.ToString)
        End If

        ' Because And does not short-circuit, CanStore always runs. A failed check only stops the
        ' save when the record is not flagged deleted, so deleted records are written even if
        ' validation fails.
        If (Not CanStore(DoQueryIfSameName, False) And Not _Flag_Deleted) Then Return False

        ' A single timestamp is taken once so that Date_Create, Date_Insert and Date_Changed on a
        ' new row are identical.
        DateInsert = FormatDate(Now, _App.Database.OLEDBConnection)
        ' The literal NULL is used unless _Geburtsdatum parses as a date, so an invalid or blank
        ' birth date clears the column.
        Date_Geburtsdatum = "NULL"
        If IsDate(_Geburtsdatum) Then Date_Geburtsdatum = FormatDate(_Geburtsdatum, _App.Database.OLEDBConnection)
        Bemerkung = _Bemerkung.Trim
        BeringergemeinschaftInsert = _Beringergemeinschaft.Trim
        ArtenInsert = _Arten.Trim
        SoftwareInsert = _Software.Trim
        ' This reads the GUID_VerweisBeobachter stored before this write, so that after the update
        ' letters of the previous referenced observer can also be reset, not only those of the new
        ' one.
        If HasChangesAdressierung Then GUID_VerweisBeobachterAddressIDSender = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_VerweisBeobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection) & "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

        Select Case _App.Database.DBMS
            ' Before this record's entries are queued, OracleUpdateCLOB_DoWork runs any CLOB work
            ' still pending. Each of the four texts is checked on its own: for example a
            ' 4500-character Bemerkung is queued in full under this GUID, and only its first 4000
            ' characters go into the main statement.
            Case eDBMS.eOracle
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                If Bemerkung.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblBeobachter", "Bemerkung", Bemerkung, "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection))
                    Bemerkung = Bemerkung.Substring(0, 4000)
                End If
                If BeringergemeinschaftInsert.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblBeobachter", "Beringergemeinschaft", BeringergemeinschaftInsert, "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection))
                    BeringergemeinschaftInsert = BeringergemeinschaftInsert.Substring(0, 4000)
                End If
                If ArtenInsert.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblBeobachter", "Arten", ArtenInsert, "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection))
                    ArtenInsert = ArtenInsert.Substring(0, 4000)
                End If
                If SoftwareInsert.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblBeobachter", "Software", SoftwareInsert, "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection))
                    SoftwareInsert = SoftwareInsert.Substring(0, 4000)
                End If
        End Select

        ' No row with this GUID means INSERT; one or more rows means UPDATE.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
            ' The new ID is the current table maximum plus one; for example, a highest
            ' ID_Beobachter of 57 gives 58. The lookup runs inside the active transaction.
            _ID_Beobachter = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Beobachter", "tblBeobachter", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) + 1
            With QP
                .Append("INSERT INTO tblBeobachter (")
                ' The column names here must stay in the same order as the values appended below,
                ' since the values are matched by position only.
                .Append("GUID_Beobachter,GUID_Replace,GUID_Import,ID_Beobachter,Beobachter,Bemerkung,RefID,ID_Owner,Flag,")
                .Append("Flag_Deleted,NewID,Flag_Visible,Vorname,Nachname,PLZ,Ort,Strasse,Institution,Geburtsdatum,")
                .Append("Telefon,Mobil,eMail,ID_Personentyp,Ansprechberinger,Beringergemeinschaft,Region,ExternalKey,")
                .Append("Fax,ID_Sprache,ID_Adressierung,Arten,Software,Code_Beringer,GUID_VerweisBeobachter,Zentrale,")
                .Append("Alias_Zentrale,Verweis_Zentrale,Flag_Aktuell,Inschrift,Flag_Kontakt,Flag_OnlineAuskunft,Flag_eMail_OnlineAuskunft,Euring,ID_Anrede,")
                .Append("GUID_Region,Namenszusatz,Flag_HomeZentrale,GUID_Ansprechberinger,AdresseAlternativ,")
                .Append("ID_BeringerStatus,ID_Aktivitaet,ID_Mitteilung,")
                .Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
                .Append(") VALUES (")
                .Append(FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection))
                .Append("," & FormatGUID(_GUID_Replace, _App.Database.OLEDBConnection))
                .Append("," & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection))
                ' The ID is appended as a raw number without FormatValue.
                .Append("," & _ID_Beobachter & "")
                .Append("," & FormatValue(_Beobachter, True, True, , _App.Database.DBMS, True) & "")
                .Append("," & FormatValue(Bemerkung, True) & "")
                .Append("," & FormatValue(_RefID, False, True, 0) & "")
                .Append("," & FormatValue(_ID_Owner, False, True, 0) & "")
                .Append("," & FormatBoolean(_Flag, _App.Database.OLEDBConnection) & ",")
                .Append("" & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & "")
                .Append("," & FormatValue(_NewID, False, True, 0) & "")
                ' A new row is always written as visible, whereas the UPDATE branch writes the
                ' current _Flag_Visible.
                .Append("," & FormatBoolean(True, _App.Database.OLEDBConnection) & "")
                .Append("," & FormatValue(_Vorname, True, True, , _App.Database.DBMS, True) & "")
                .Append("," & FormatValue(_Nachname, True, True, , _App.Database.DBMS, True) & "")
                .Append("," & FormatValue(_PLZ, True) & "")
                .Append("," & FormatValue(_Ort, True, True, , _App.Database.DBMS, True) & "")
                .Append("," & FormatValue(_Strasse, True, True, , _App.Database.DBMS, True) & "")
                .Append("," & FormatValue(_Institution, True, True, , _App.Database.DBMS, True) & "")
                ' Date_Geburtsdatum is either a formatted date or the word NULL, so it is appended
                ' without quoting.
                .Append("," & Date_Geburtsdatum & ",")
                .Append("" & FormatValue(_Telefon, True) & "")
                .Append("," & FormatValue(_Mobiltelefon, True) & "")
                .Append("," & FormatValue(_eMail, True) & "")
                .Append("," & FormatValue(CInt(_ID_Personentyp), False, True, 0) & "")
                .Append("," & FormatValue(_Ansprechberinger, True) & "")
                .Append("," & FormatValue(BeringergemeinschaftInsert, True) & "")
                .Append("," & FormatValue(_Region, True, True, , _App.Database.DBMS, True) & "")
                .Append("," & FormatValue(_ExternalKey, True) & ",")
                .Append("" & FormatValue(_Fax, True) & "")
                .Append("," & FormatValue(CInt(_ID_Sprache), False, True, 0) & "")
                .Append("," & FormatValue(CInt(_ID_Adressierung), False, True, 0) & "")
                .Append("," & FormatValue(ArtenInsert, True) & "")
                .Append("," & FormatValue(SoftwareInsert, True) & "")
                .Append("," & FormatValue(_Code_Beringer, True) & "")
                .Append("," & FormatGUID(_GUID_VerweisBeobachter, _App.Database.OLEDBConnection))
                .Append("," & FormatValue(_Zentrale, True) & ",")
                .Append("" & FormatValue(_Alias_Zentrale, True) & "")
                .Append("," & FormatValue(_Verweis_Zentrale, True) & "")
                .Append("," & FormatBoolean(_Flag_Aktuell, _App.Database.OLEDBConnection) & "")
                .Append("," & FormatValue(_Inschrift, True) & "")
                .Append("," & FormatBoolean(_Flag_Kontakt, _App.Database.OLEDBConnection) & "")
                .Append("," & FormatBoolean(_Flag_OnlineAuskunft, _App.Database.OLEDBConnection) & "")
                .Append("," & FormatBoolean(_Flag_eMail_OnlineAuskunft, _App.Database.OLEDBConnection) & "")
                .Append("," & FormatValue(_Euring, True) & "")
                .Append("," & FormatValue(_ID_Anrede, False) & ",")
                .Append("" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection))
                .Append("," & FormatValue(_Namenszusatz, True) & "")
                .Append("," & FormatBoolean(_Flag_HomeZentrale, _App.Database.OLEDBConnection) & "")
                .Append("," & FormatGUID(_GUID_Ansprechberinger, _App.Database.OLEDBConnection) & "")
                .Append("," & FormatValue(_AdresseAlternativ, True) & ",")
                .Append("" & FormatValue(_ID_BeringerStatus, False, True, 0) & "")
                .Append("," & FormatValue(_ID_Aktivitaet, False, True, 0) & "")
                .Append("," & FormatValue(_ID_Mitteilung, False, True, 0) & ",")
                .Append("" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "")
                ' The same timestamp fills Date_Create, Date_Insert and Date_Changed, matching the
                ' last three columns of the list.
                .Append("," & DateInsert & ",")
                .Append("" & DateInsert & ",")
                .Append("" & DateInsert & "")
                .Append(")")
                ' The statement is only prepared here; both branches share the single
                ' ExecuteNonQuery below.
                _App.NetObjects.Query.InitQuery(.ToString)
            End With
        Else
            With QP
                ' The UPDATE leaves GUID_Beobachter, Date_Create and Date_Insert untouched; only
                ' Date_Changed receives the new timestamp.
                .Append("UPDATE tblBeobachter SET ")
                .Append("GUID_Replace=" & FormatGUID(_GUID_Replace, _App.Database.OLEDBConnection) & "")
                .Append(",GUID_Import=" & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection) & "")
                ' ID_Beobachter is rewritten from the field, so the row takes whatever ID the
                ' object currently holds.
                .Append(",ID_Beobachter=" & _ID_Beobachter & "")
                .Append(",Beobachter=" & FormatValue(_Beobachter, True, True, , _App.Database.DBMS, True) & "")
                .Append(",")
                .Append("Bemerkung=" & FormatValue(Bemerkung, True) & "")
                .Append(",RefID=" & FormatValue(_RefID, False, True, 0) & "")
                .Append(",ID_Owner=" & FormatValue(_ID_Owner, False, True, 0) & "")
                .Append(",Flag=" & FormatBoolean(_Flag, _App.Database.OLEDBConnection) & ",")
                .Append("Flag_Deleted=" & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & "")
                .Append(",NewID=" & FormatValue(_NewID, False, True, 0) & "")
                .Append(", Flag_Visible=" & FormatBoolean(_Flag_Visible, _App.Database.OLEDBConnection) & ",")
                .Append("Vorname=" & FormatValue(_Vorname, True, True, , _App.Database.DBMS, True) & "")
                .Append(",Nachname=" & FormatValue(_Nachname, True, True, , _App.Database.DBMS, True) & "")
                .Append(",PLZ=" & FormatValue(_PLZ, True) & "")
                .Append(",Institution=" & FormatValue(_Institution, True, True, , _App.Database.DBMS, True) & "")
                .Append(",Geburtsdatum=" & Date_Geburtsdatum & ",")
                .Append("Ort=" & FormatValue(_Ort, True, True, , _App.Database.DBMS, True) & "")
                .Append(",Strasse=" & FormatValue(_Strasse, True, True, , _App.Database.DBMS, True) & "")
                .Append(",Telefon=" & FormatValue(_Telefon, True) & "")
                .Append(",ID_Personentyp=" & FormatValue(CInt(_ID_Personentyp), False, True, 0) & "")
                .Append(",")
                .Append("Mobil=" & FormatValue(_Mobiltelefon, True) & "")
                .Append(", eMail=" & FormatValue(_eMail, True) & "")
                .Append(", Beringergemeinschaft=" & FormatValue(BeringergemeinschaftInsert, True) & "")
                .Append(", Ansprechberinger=" & FormatValue(_Ansprechberinger, True) & "")
                .Append(",Region=" & FormatValue(_Region, True, True, , _App.Database.DBMS, True) & "")
                .Append(",ExternalKey=" & FormatValue(_ExternalKey, True) & ",")
                .Append("Fax=" & FormatValue(_Fax, True) & "")
                .Append(",ID_Sprache=" & FormatValue(CInt(_ID_Sprache), False, True, 0) & "")
                .Append(",Arten=" & FormatValue(ArtenInsert, True) & "")
                .Append(",Software=" & FormatValue(SoftwareInsert, True) & "")
                .Append(",Code_Beringer=" & FormatValue(_Code_Beringer, True) & ",")
                .Append("GUID_VerweisBeobachter=" & FormatGUID(_GUID_VerweisBeobachter, _App.Database.OLEDBConnection) & "")
                .Append(",Zentrale=" & FormatValue(_Zentrale, True) & "")
                .Append(",GUID_Ansprechberinger=" & FormatGUID(_GUID_Ansprechberinger, _App.Database.OLEDBConnection) & "")
                .Append(",AdresseAlternativ=" & FormatValue(_AdresseAlternativ, True) & ",")
                .Append("Alias_Zentrale=" & FormatValue(_Alias_Zentrale, True) & "")
                .Append(",Verweis_Zentrale=" & FormatValue(_Verweis_Zentrale, True) & "")
                .Append(",Flag_Aktuell=" & FormatBoolean(_Flag_Aktuell, _App.Database.OLEDBConnection) & ",")
                .Append("Inschrift=" & FormatValue(_Inschrift, True) & "")
                .Append(",Flag_Kontakt=" & FormatBoolean(_Flag_Kontakt, _App.Database.OLEDBConnection) & "")
                .Append(",Flag_OnlineAuskunft=" & FormatBoolean(_Flag_OnlineAuskunft, _App.Database.OLEDBConnection) & "")
                .Append(",Flag_eMail_OnlineAuskunft=" & FormatBoolean(_Flag_eMail_OnlineAuskunft, _App.Database.OLEDBConnection) & "")
                .Append(",Euring=" & FormatValue(_Euring, True) & "")
                .Append(",ID_Anrede=" & FormatValue(_ID_Anrede, False) & ",")
                .Append("GUID_Region=" & FormatGUID(_GUID_Region, _App.Database.OLEDBConnection) & "")
                .Append(",Namenszusatz=" & FormatValue(_Namenszusatz, True) & "")
                .Append(",Flag_HomeZentrale=" & FormatBoolean(_Flag_HomeZentrale, _App.Database.OLEDBConnection) & ",")
                .Append("ID_Adressierung=" & FormatValue(CInt(_ID_Adressierung), False, True, 0) & "")
                .Append(",ID_BeringerStatus=" & FormatValue(_ID_BeringerStatus, False, True, 0) & "")
                .Append(",ID_Aktivitaet=" & FormatValue(_ID_Aktivitaet, False, True, 0) & "")
                .Append(",ID_Mitteilung=" & FormatValue(_ID_Mitteilung, False, True, 0) & ",")
                .Append("Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "")
                .Append(",Date_Changed=" & DateInsert)
                ' The row is matched by GUID and not by ID_Beobachter, which keeps the key
                ' consistent with the existence check above.
                .Append(" WHERE GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection))
                _App.NetObjects.Query.InitQuery(.ToString)
            End With
        End If
        ' Success means the database reported at least one affected row; zero rows, for example an
        ' UPDATE whose GUID row vanished, counts as failure.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
            ' The queued CLOB updates run only after the row exists, because on an INSERT their
            ' WHERE clause would find nothing earlier.
            If _App.Database.DBMS = eDBMS.eOracle Then _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            ' For every observer whose addressing may affect them, Reset_FlagValid is applied to
            ' letters not yet printed (Date_Druck IS NULL): this record, its current referenced
            ' observer, and the referenced observer stored before the write.
            If HasChangesAdressierung Then
                _App.NetObjects.Functions.Reset_FlagValid(_App, "", Nothing, "", "", "", "GUID_Daten IN (SELECT GUID_Daten FROM tblBriefe WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection) & " AND Date_Druck IS NULL)", False, False, True, False)
                If Not GUID_Empty(GUID_VerweisBeobachter) Then _App.NetObjects.Functions.Reset_FlagValid(_App, "", Nothing, "", "", "", "GUID_Daten IN (SELECT GUID_Daten FROM tblBriefe WHERE GUID_Beobachter=" & FormatGUID(GUID_VerweisBeobachter, _App.Database.OLEDBConnection) & " AND Date_Druck IS NULL)", False, False, True, False)
                If Not GUID_Empty(GUID_VerweisBeobachterAddressIDSender) Then _App.NetObjects.Functions.Reset_FlagValid(_App, "", Nothing, "", "", "", "GUID_Daten IN (SELECT GUID_Daten FROM tblBriefe WHERE GUID_Beobachter=" & FormatGUID(GUID_VerweisBeobachterAddressIDSender, _App.Database.OLEDBConnection) & " AND Date_Druck IS NULL)", False, False, True, False)
            End If
            ' Mapping, group and licence data are stored only after the main row was written
            ' successfully, each only when its own change flag is set.
            If Me.HasChangesMapping Then Me.StoreBeobachterMapping()
            If Me.HasChangesGruppen Then Me.StoreBeobachterGruppen()
            If Me.HasChangesLizenzen Then Me.StoreBeobachterLizenzen()
            ' The Beobachter combo data sets are refreshed so that lists elsewhere show the saved
            ' values.
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            ' Only these two flags are cleared here.
            _HasChanges = False
            _HasChangesAdressierung = False
            Return True
        Else
            ' On failure the queued CLOB entries are discarded, so texts meant for this unsaved
            ' record are not applied by a later DoWork call.
            If _App.Database.DBMS = eDBMS.eOracle Then _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
            Return False
        End If
    End Function

#End Region

End Class
