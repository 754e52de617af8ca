' Holds an observer record's fields, the setters that clean its text values, and the checks that
' decide whether the record may be edited and stored. Text setters cut values to 255 characters,
' trim them, and raise the change flag only when the stored value really differs. Assigning either
' key property clears the other key and calls ReadFromDatabase. CanStore first calls CanEdit, then
' builds a display name if none is set, then queries tblBeobachter for duplicate names and
' Zentrale codes, and finally applies the edition's completeness rules. Its messages are collected
' in a list that LastCanStoreErrors exposes.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsBeobachter

    ' Interne Variablen (alphabetisch sortiert)
    Private _GUID_Beobachter As String = ""
    Private _ID_Owner As Integer = 0

    'Interne Variablen nicht immer benötigt
    Private _ID_Beobachter As Integer = 0
    Private _ID_BeringerStatus As Integer = 0
    Private _ID_Aktivitaet As Integer = 0
    Private _ID_Mitteilung As Integer = 0
    Private _ID_Personentyp As ePersonentyp = 0

    'Interne Felder wo keine Eigenschaft vorhanden ist (i.a. weil keine bereinigung nötig!)
    Private _Beobachter As String = ""
    Private _Bemerkung As String = ""
    Private _ExternalKey As String = ""
    Private _RefID As Integer = 0
    Private _Flag As Boolean = False
    Private _Flag_Deleted As Boolean = False
    Private _NewID As Long = 0
    Private _Flag_Visible As Boolean = True

    ' Interne Felder (Eigenschaften indirekt über Set und Get)
    Private _Vorname As String = ""
    Private _Nachname As String = ""
    Private _PLZ As String = ""
    Private _Ort As String = ""
    Private _Region As String = ""
    Private _Strasse As String = ""
    Private _Telefon As String = ""
    Private _Mobiltelefon As String = ""
    Private _eMail As String = ""
    Private _Beringergemeinschaft As String = ""
    Private _Ansprechberinger As String = ""
    Private _GUID_Replace As String = ""
    Private _GUID_Import As String = ""
    Private _Institution As String = ""
    Private _ID_Anrede As Integer = 0
    Private _Fax As String = ""
    Private _ID_Sprache As eSprache = eSprache.German
    Private _ID_Adressierung As eAdressierung = eAdressierung.KeineAuswahl
    Private _Arten As String = ""
    Private _Software As String = ""
    Private _Code_Beringer As String = ""
    Private _GUID_VerweisBeobachter As String = ""
    Private _Zentrale As String = ""
    Private _Alias_Zentrale As String = ""
    Private _Verweis_Zentrale As String = ""
    Private _Flag_Aktuell As Boolean = False
    Private _Inschrift As String = ""
    Private _Flag_Kontakt As Boolean = False
    Private _Euring As String = ""
    Private _GUID_Region As String = ""
    Private _GUID_Ansprechberinger As String = ""
    Private _AdresseAlternativ As String = ""
    Private _Namenszusatz As String = ""
    Private _Flag_Service As Boolean = False
    Private _Flag_HomeZentrale As Boolean = False

    ''' <summary>
    ''' Raised by the text setters only when the trimmed new value differs from the stored one, so
    ''' assigning the same text again leaves it False.
    ''' </summary>
    Private _HasChanges As Boolean = False
    Private _HasChangesAdressierung As Boolean = False
    ''' <summary>
    ''' One list instance is kept for the object's lifetime and cleared at the start of each
    ''' CanStore call, so a reference obtained earlier through LastCanStoreErrors shows only the
    ''' latest run's messages.
    ''' </summary>
    Private _CanStoreErrors As New List(Of String)
    Private _Flag_OnlineAuskunft As Boolean = False
    Private _Flag_eMail_OnlineAuskunft As Boolean = False

    Private _BeobachterMappingDeleted As New List(Of String)

    Private _BeobachterGruppenDeleted As New List(Of String)

    Private _BeobachterLizenzenDeleted As New List(Of String)


#Region "Eigenschaften"

    Public Property Ort As String
        Get
            Return _Ort
        End Get
        Set(value As String)
            ' Truncation happens before trimming, so a 300-character value with trailing blanks is
            ' first cut to 255 and then trimmed, and the stored text can end up shorter than 255.
            If value.Length > 255 Then value = value.Substring(0, 255)
            ' Comparison uses the trimmed value: with "Bonn" stored, assigning "  Bonn " changes
            ' nothing and does not set _HasChanges.
            If Not _Ort = value.Trim Then
                _Ort = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property Strasse As String
        Get
            Return _Strasse
        End Get
        Set(value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If Not _Strasse = value.Trim Then
                _Strasse = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property Telefon As String
        Get
            Return _Telefon
        End Get
        Set(value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If Not _Telefon = value.Trim Then
                _Telefon = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property Mobiltelefon As String
        Get
            Return _Mobiltelefon
        End Get
        Set(value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If Not _Mobiltelefon = value.Trim Then
                _Mobiltelefon = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property eMail As String
        Get
            Return _eMail
        End Get
        Set(value As String)
            If value.Length > 255 Then value = value.Substring(0, 255)
            If Not _eMail = value.Trim Then
                _eMail = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property GUID_Beobachter As String
        Get
            ' The getter returns the formatted form of the stored key, so callers and GUID_Equal
            ' in CanEdit see the same formatting that the setter applied.
            Return FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            _GUID_Beobachter = FormatGUID_Std(value)
            ' The numeric key is reset before loading, so ReadFromDatabase sees only the GUID that
            ' was just assigned and no ID left from an earlier record.
            _ID_Beobachter = 0
            ReadFromDatabase()
        End Set
    End Property
    Public Property ID_Beobachter As Integer
        Get
            Return _ID_Beobachter
        End Get
        Set(value As Integer)
            _ID_Beobachter = value
            ' Mirrors the GUID setter: the GUID is blanked so that only the newly assigned ID is
            ' set when ReadFromDatabase runs.
            _GUID_Beobachter = ""
            ReadFromDatabase()
        End Set
    End Property
    Public ReadOnly Property LastCanStoreErrors As List(Of String)
        Get
            ' The live internal list is returned, not a copy, so changes made by the caller are
            ' visible to the object until the next CanStore clears it.
            Return _CanStoreErrors
        End Get
    End Property
    Public ReadOnly Property HasLockedChilds As Boolean
        Get
            ' Each query counts lock rows with ID_Locktype above 0 that are not marked deleted
            ' (Flag_Deleted 0 or NULL) and whose GUID_Item belongs to a record linked to this
            ' observer. The checks run in order and the first nonzero count returns True, so later
            ' queries are skipped. This first pair covers tblDaten and tblTrash rows where the
            ' observer is GUID_Beobachter.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            ' Same test for rows where the observer appears as GUID_Bestimmer, again in both the
            ' live table and the trash table.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_Bestimmer=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_Bestimmer=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            ' Same test for rows where the observer is recorded as GUID_GeprueftVon.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE GUID_GeprueftVon=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Daten FROM tblTrash WHERE GUID_GeprueftVon=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            ' The next four queries look at non-deleted tblGeometrie places, matching on GUID_Ort,
            ' where the observer is Betreuer, Paechter, Bearbeiter or Eigentuemer.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Betreuer=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Paechter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Bearbeiter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Eigentuemer=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            ' The last two queries cover other observer rows that point to this one through
            ' GUID_VerweisBeobachter or GUID_Ansprechberinger.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE GUID_VerweisBeobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE GUID_Ansprechberinger=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then Return True
            ' Reached only when all twelve counts are zero.
            Return False
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The checks run in a fixed order: the fixed observer GUID, then IsLocked, then ownership,
    ''' then person type. The first check that fails writes its message into CanEditText and returns
    ''' False. When the result is True, CanEditText is left as the caller passed it.
    ''' </summary>
    Public Function CanEdit(ByRef CanEditText As String, Optional ExcludeCheckIDOwner As Boolean = False) As Boolean

        'Prüfen ob dieser Beobachter bearbeitet werden kann
        If GUID_Equal(GUID_Beobachter, "{B9EE646A-4AC4-496F-A132-85005102F8EC}") Then
            CanEditText = "Der Beobachter kann nicht bearbeitet werden."
            Return False
        End If
        ' A lock on the observer blocks editing even for its own owner, because this test runs
        ' before the owner comparison.
        If IsLocked Then
            CanEditText = "Der Beobachter besitzt einen Änderungsschutz."
            Return False
        End If
        ' Owner values 1511 and 0 skip the comparison. Any other owner must equal the current
        ' user's owner, unless the caller passes ExcludeCheckIDOwner.
        If Not ExcludeCheckIDOwner Then
            Select Case ID_Owner
                Case 1511, 0
                Case Else
                    If ID_Owner <> _App.UserRights.ID_Owner Then
                        CanEditText = "Dieser Beobachter ist ein offizieller Beobachter. Sie besitzen keine Berechtigung zum Bearbeiten dieses offiziellen Beobachters."
                        Return False
                    End If
            End Select
        End If
        ' Person types not listed here pass without any rights check.
        Select Case ID_Personentyp
            Case ePersonentyp.BatBase_Finder, ePersonentyp.BatBase_Beringer
                If _App.UserRights.AllowEditBatBaseOrte = False Then
                    CanEditText = "Der Beobachter ist ein BatBase-Beobachter. Sie besitzen keine Berechtigung zum Bearbeiten dieses Beobachters."
                    Return False
                End If
            Case ePersonentyp.BirdBase_Zentrale
                If _App.UserRights.AllowEditBirdBaseOrte = False Then
                    CanEditText = "Der Beobachter ist eine BirdBase-Zentrale. Sie besitzen keine Berechtigung zum Bearbeiten dieses Beobachters."
                    Return False
                End If
        End Select

        Return True

    End Function
    ''' <summary>
    ''' Returns True only when the edit check passed, no duplicate-name refusal occurred, and no
    ''' message was collected. With DoQueryIfSameName the user is asked about a duplicate name
    ''' instead of getting an error message.
    ''' </summary>
    Public Function CanStore(Optional ByVal DoQueryIfSameName As Boolean = False, Optional ByVal ExcludeCheckIDOwner As Boolean = False) As Boolean

        Dim r As Boolean = True
        Dim CanStoreText As String = ""

        _CanStoreErrors.Clear()

        'Prüfen ob dieser Beobachter bearbeitet werden kann
        If Not CanEdit(CanStoreText, ExcludeCheckIDOwner) Then
            r = False
            _CanStoreErrors.Add(CanStoreText)
        End If

        ' Only the untrimmed Nachname is copied. The comma and Vorname are added only when Vorname
        ' is not blank, so "Meier" with no first name gives "Meier".
        If _Beobachter.Trim = "" And _Nachname.Trim <> "" Then
            _Beobachter = _Nachname
            If Not _Vorname.Trim = "" Then _Beobachter += ", " & _Vorname
        End If

        If r Then
            If _Beobachter.Trim = "" Then
                r = False
                _CanStoreErrors.Add("Es wurde kein Beobachter angegeben.")
            End If
        End If

        If r Then
            ' A count of zero for this GUID means the row does not exist yet, so the name is
            ' checked against every non-deleted observer. For an existing row, the check only runs
            ' when the name has changed.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                Select Case _App.Database.DBMS
                    Case eDBMS.eSQLServer, eDBMS.eSQLServer
                        ' On SQL Server both sides are trimmed and upper-cased, so "meier, jan"
                        ' matches a stored "MEIER, JAN ". In the other branch, only the stored
                        ' value is trimmed and case handling is left to the database.
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "RTRIM(LTRIM(UPPER(Beobachter)))=UPPER(" & FormatValue(_Beobachter.Trim, True, True, "", _App.Database.DBMS, False, False, False) & ") AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                            If DoQueryIfSameName Then
                                ' Answering No sets r to False without adding a message, so
                                ' CanStore can return False while LastCanStoreErrors is empty.
                                ' Answering Yes lets the duplicate name through.
                                If MessageBox.Show("Es ist bereits ein anderer Beobachter mit diesem Namen vorhanden." & vbNewLine & vbNewLine & "Möchten Sie diesen Beobachter dennoch speichern?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then r = False
                            Else
                                r = False
                                _CanStoreErrors.Add("Es ist bereits ein anderer Beobachter mit diesem Namen vorhanden.")
                            End If
                        End If
                    Case Else
                        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "RTRIM(LTRIM(Beobachter))=" & FormatValue(_Beobachter.Trim, True, True, "", _App.Database.DBMS, False, False, False) & " AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                            If DoQueryIfSameName Then
                                If MessageBox.Show("Es ist bereits ein anderer Beobachter mit diesem Namen vorhanden." & vbNewLine & vbNewLine & "Möchten Sie diesen Beobachter dennoch speichern?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then r = False
                            Else
                                r = False
                                _CanStoreErrors.Add("Es ist bereits ein anderer Beobachter mit diesem Namen vorhanden.")
                            End If
                        End If
                End Select
                ' Zentrale duplicates add a message but leave r unchanged. The method still
                ' returns False because the final step requires an empty message list. The code is
                ' upper-cased before the query in both branches.
                If _Zentrale.Trim <> "" And ID_Personentyp = ePersonentyp.BirdBase_Zentrale Then
                    Select Case _App.Database.DBMS
                        Case eDBMS.eSQLServer, eDBMS.eSQLServer
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "RTRIM(LTRIM(UPPER(Zentrale)))=UPPER(" & FormatValue(_Zentrale.Trim.ToUpper, True, True, "", _App.Database.DBMS, False, False, False) & ") AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then _CanStoreErrors.Add("Das angegebene Zentralen-Kürzel ist bereits vorhanden.")
                        Case Else
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "RTRIM(LTRIM(Zentrale))=" & FormatValue(_Zentrale.Trim.ToUpper, True, True, "", _App.Database.DBMS, False, False, False) & " AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then _CanStoreErrors.Add("Das angegebene Zentralen-Kürzel ist bereits vorhanden.")
                    End Select
                End If
            Else
                ' Stored name and current name are compared in lower case, so a change that only
                ' affects letter case does not trigger the duplicate query.
                If NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString.Trim.ToLower <> _Beobachter.ToLower Then
                    Select Case _App.Database.DBMS
                        Case eDBMS.eSQLServer, eDBMS.eSQLServer
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "RTRIM(LTRIM(UPPER(Beobachter)))=UPPER(" & FormatValue(_Beobachter.Trim, True, True, "", _App.Database.DBMS, False, False, False) & ") AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                If DoQueryIfSameName Then
                                    If MessageBox.Show("Es ist bereits ein anderer Beobachter mit diesem Namen vorhanden." & vbNewLine & vbNewLine & "Möchten Sie diesen Beobachter dennoch speichern?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then r = False
                                Else
                                    r = False
                                    _CanStoreErrors.Add("Es ist bereits ein anderer Beobachter mit diesem Namen vorhanden.")
                                End If
                            End If
                        Case Else
                            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "RTRIM(LTRIM(Beobachter))=" & FormatValue(_Beobachter.Trim, True, True, "", _App.Database.DBMS, False, False, False) & " AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                                If DoQueryIfSameName Then
                                    If MessageBox.Show("Es ist bereits ein anderer Beobachter mit diesem Namen vorhanden." & vbNewLine & vbNewLine & "Möchten Sie diesen Beobachter dennoch speichern?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then r = False
                                Else
                                    r = False
                                    _CanStoreErrors.Add("Es ist bereits ein anderer Beobachter mit diesem Namen vorhanden.")
                                End If
                            End If
                    End Select
                End If
                If _Zentrale.Trim <> "" And ID_Personentyp = ePersonentyp.BirdBase_Zentrale Then
                    ' The Zentrale duplicate query runs only when the code differs from the stored
                    ' one, ignoring case. This way a record is not reported as a duplicate of
                    ' itself.
                    If NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Zentrale", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString.Trim.ToLower <> _Zentrale.ToLower Then
                        Select Case _App.Database.DBMS
                            Case eDBMS.eSQLServer, eDBMS.eSQLServer
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "RTRIM(LTRIM(UPPER(Zentrale)))=UPPER(" & FormatValue(_Zentrale.Trim.ToUpper, True, True, "", _App.Database.DBMS, False, False, False) & ") AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then _CanStoreErrors.Add("Das angegebene Zentralen-Kürzel ist bereits vorhanden.")
                            Case Else
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "RTRIM(LTRIM(Zentrale))=" & FormatValue(_Zentrale.Trim.ToUpper, True, True, "", _App.Database.DBMS, False, False, False) & " AND NOT Flag_Deleted=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then _CanStoreErrors.Add("Das angegebene Zentralen-Kürzel ist bereits vorhanden.")
                        End Select

                    End If
                End If
            End If

            ' Completeness rules apply only in the BirdBase edition and only for users allowed to
            ' edit BirdBase places. Their failures add messages but leave r unchanged, so they
            ' make the result False through the message count.
            If _App.Version.AppEdition = eAppEdition.BirdBase Then
                If Application.UserRights.AllowEditBirdBaseOrte Then

                    Select Case ID_Personentyp
                        Case ePersonentyp.BirdBase_Zentrale

                            If Zentrale.Trim = "" Then _CanStoreErrors.Add("Es wurde kein Kürzel für die Zentrale angegeben.")

                            ' Entries with the code "ZZZ" need no contact data. All other Zentrale
                            ' entries need an e-mail address or a full address made of Strasse,
                            ' PLZ and Ort.
                            If Zentrale <> "ZZZ" Then
                                ' Example: eMail blank, Strasse "Hauptweg 1", PLZ blank, Ort
                                ' "Kiel". The missing PLZ makes the address incomplete, so an
                                ' error is added unless the addressing is KeinBriefdruck.
                                If eMail.Trim = "" And (Strasse.Trim = "" Or PLZ.Trim = "" Or Ort.Trim = "") Then
                                    If Not ID_Adressierung = eAdressierung.KeinBriefdruck Then
                                        _CanStoreErrors.Add("Es wurde keine E-Mail-Adresse oder eine vollständige Anschrift für die Zentrale angegeben.")
                                    End If
                                End If
                            End If

                        Case Else
                            ' Every other person type needs a Nachname, even when a display name
                            ' was entered directly.
                            If Nachname.Trim = "" Then _CanStoreErrors.Add("Es wurde kein Nachname für den Beobachter angegeben.")

                            If eMail.Trim = "" And (Strasse.Trim = "" Or PLZ.Trim = "" Or Ort.Trim = "") Then
                                If Not ID_Adressierung = eAdressierung.KeinBriefdruck Then
                                    _CanStoreErrors.Add("Es wurde keine E-Mail-Adresse oder eine vollständige Anschrift für den Beobachter angegeben.")
                                End If
                            End If
                    End Select

                End If
            End If

        End If

        ' Three outcomes: r False returns False, whether or not a message was added. r True with
        ' no messages returns True. r True with messages returns False.
        If r = False Then
            Return False
        ElseIf _CanStoreErrors.Count = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Sub New(ByVal Application As clsApplication)
        ' The application reference is stored before ClearData runs, because every database call
        ' in this class goes through _App.
        _App = Application
        ClearData()
    End Sub

End Class
