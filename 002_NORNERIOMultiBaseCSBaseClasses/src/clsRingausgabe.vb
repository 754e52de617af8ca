''' <summary>
''' Represents one ring issue record in tblRingausgabe, identified by GUID_Ausgabe, and loads, saves
''' and deletes it through the application's database helpers. Setters trim text and raise a change
''' flag only when a value really differs. Store uses that flag to skip unchanged records, and it
''' chooses INSERT or UPDATE by whether the GUID already exists. Loading clears the fields, reads
''' the row and then runs CheckMissingRings. That method parses SerienNr as a ring number range,
''' checks tblDaten for each number and saves the derived count and missing-ring list back. Every
''' save that affects a row, and every delete, also refreshes the change date of the linked observer
''' record.
''' </summary>
Public Class clsRingausgabe
    ''' <summary>
    ''' Supplies the connection, transaction, command timeout, DBMS type and data-access helpers
    ''' that every query here goes through. The Farbe getter and ReadFromDatabase dereference it
    ''' directly, so it must be set before either is used.
    ''' </summary>
    Private _App As clsApplication

    Private _GUID_Ausgabe As String = ""
    Private _GUID_Beobachter As String = ""
    Private _Ausgabedatum As Date? = Nothing
    Private _Serie As String = ""
    Private _SerienNr As String = ""
    Private _ID_Farbe As Integer = 0
    Private _Flag_Liste As Boolean = False
    Private _Menge As Integer = 0
    Private _Bemerkung As String = ""
    ''' <summary>
    ''' _FehlendeRinge and _SummeFehlendeRinge hold the output of CheckMissingRings. The sum is
    ''' never read back from the row; only CheckMissingRings or ClearData sets it.
    ''' </summary>
    Private _FehlendeRinge As String = ""
    Private _SummeFehlendeRinge As Integer = 0
    Private _LetzteLieferung As String = ""
    Private _Verbleib As String = ""
    Private _NochBeiBeringer As String = ""
    Private _ID_Bundesland As Integer = 0

    ''' <summary>
    ''' Raised by the setters only on a real change and cleared after a load, by ClearData and by a
    ''' successful Store. Store writes nothing while it is False.
    ''' </summary>
    Private _HasChanges As Boolean = False

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    Public ReadOnly Property Farbe As String
        Get
            ' Without a connection the color name is empty. Otherwise it is looked up in
            ' tblUserRefList by ID_URef, and a missing or null value yields an empty string.
            If (_App.Database.OLEDBConnection Is Nothing) Then Return ""

            Return NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & _ID_Farbe, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
        End Get
    End Property

    Public Property ID_Bundesland As Integer
        Get
            Return _ID_Bundesland
        End Get
        Set(value As Integer)
            If _ID_Bundesland = value Then Exit Property

            _ID_Bundesland = value
            _HasChanges = True
        End Set
    End Property

    Public Property ID_Farbe As Integer
        Get
            Return _ID_Farbe
        End Get
        Set(value As Integer)
            If _ID_Farbe = value Then Exit Property

            _ID_Farbe = value
            _HasChanges = True
        End Set
    End Property

    Public ReadOnly Property Bundesland As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(_ID_Bundesland)
        End Get
    End Property

    Public ReadOnly Property FehlendeRinge_Summe As Integer
        Get
            Return _SummeFehlendeRinge
        End Get
    End Property

    Public Property Menge As Integer
        Get
            Return _Menge
        End Get
        Set(value As Integer)
            If _Menge = value Then Exit Property

            _Menge = value
            _HasChanges = True
        End Set
    End Property

    Public Property Flag_Liste As Boolean
        Get
            Return _Flag_Liste
        End Get
        Set(value As Boolean)
            If _Flag_Liste = value Then Exit Property

            _Flag_Liste = value
            _HasChanges = True
        End Set
    End Property

    Public ReadOnly Property FehlendeRinge As String
        Get
            Return _FehlendeRinge
        End Get
    End Property

    Public Property NochBeiBeringer As String
        Get
            Return _NochBeiBeringer
        End Get
        Set(value As String)
            ' Text is compared and stored trimmed, so assigning " x " over "x" is not a change;
            ' the other text setters follow the same pattern. Calling Trim on a Nothing value
            ' throws.
            If _NochBeiBeringer = value.Trim Then Exit Property

            _NochBeiBeringer = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Verbleib As String
        Get
            Return _Verbleib
        End Get
        Set(value As String)
            If _Verbleib = value.Trim Then Exit Property

            _Verbleib = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property LetzteLieferung As String
        Get
            Return _LetzteLieferung
        End Get
        Set(value As String)
            If _LetzteLieferung = value.Trim Then Exit Property

            _LetzteLieferung = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Bemerkung As String
        Get
            Return _Bemerkung
        End Get
        Set(value As String)
            If _Bemerkung = value.Trim Then Exit Property

            _Bemerkung = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property SerienNr As String
        Get
            Return _SerienNr
        End Get
        Set(value As String)
            If _SerienNr = value.Trim Then Exit Property

            _SerienNr = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Serie As String
        Get
            Return _Serie
        End Get
        Set(value As String)
            If _Serie = value.Trim Then Exit Property

            _Serie = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property GUID_Beobachter As String
        Get
            Return _GUID_Beobachter
        End Get
        Set(value As String)
            If _GUID_Beobachter = value.Trim Then Exit Property

            _GUID_Beobachter = value.Trim
            _HasChanges = True
        End Set
    End Property
    Public Property GUID_Ausgabe As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ausgabe)
        End Get
        Set(value As String)
            ' Assigning a GUID normalizes it and immediately reloads the record, discarding any
            ' unsaved edits. If no row matches, the fields stay cleared but the new GUID is kept,
            ' so a later Store would insert under it.
            _GUID_Ausgabe = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value)
            ReadFromDatabase()
        End Set
    End Property
    Public Property Ausgabedatum As Date?
        Get
            Return _Ausgabedatum
        End Get
        Set(value As Date?)
            ' With no date held, any assignment, including Nothing, marks the record changed. With
            ' a date held, only Nothing or a different date does.
            If Not _Ausgabedatum.HasValue Then
                _HasChanges = True
                _Ausgabedatum = value
            Else
                If Not value.HasValue OrElse _Ausgabedatum.Value <> value.Value Then
                    _HasChanges = True
                    _Ausgabedatum = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty record with no GUID; Store generates one on the first save.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        ClearData()
    End Sub



    ''' <summary>
    ''' Loads an existing record; if the row is missing or the query fails, the object stays cleared
    ''' with the given GUID.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Ausgabe As String)
        _App = Application
        _GUID_Ausgabe = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ausgabe)
        ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Builds a new, unsaved record. The values go through the setters after ClearData, so
    ''' _HasChanges ends up True and Store will insert the record under a freshly generated GUID.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication,
                   ByVal GUID_Beobachter As String, ByVal Ausgabedatum As Date,
                   ByVal Serie As String, ByVal SerienNr As String,
                   ByVal ID_Farbe As Integer)
        _App = Application
        ClearData()
        _GUID_Ausgabe = ""
        Me.GUID_Beobachter = GUID_Beobachter
        Me.Ausgabedatum = Ausgabedatum
        Me.Serie = Serie
        Me.SerienNr = SerienNr
        Me.ID_Farbe = ID_Farbe
    End Sub

    ''' <summary>
    ''' Daten laden
    ''' </summary>
    Private Sub ReadFromDatabase()
        ' Clearing first means every early exit below leaves a blank record rather than stale
        ' values from a previous load.
        ClearData()

        'Keine Verbindung vorhanden
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        'Keine GUID
        If _GUID_Ausgabe = "" Then Exit Sub

        'Daten abrufen
        Dim myDataset As System.Data.DataSet
        ' Only the first returned row is used, on the assumption that GUID_Ausgabe identifies one
        ' record.
        myDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingausgabe WHERE GUID_Ausgabe=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ausgabe, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        'Etwas schief gelaufen
        If myDataset Is Nothing Then
            ClearData()
            Exit Sub
        End If

        'Kein Eintrag vorhanden
        If myDataset.Tables(0).Rows.Count = 0 Then
            ClearData()
            Exit Sub
        End If

        Dim myRow As System.Data.DataRow
        myRow = myDataset.Tables(0).Rows(0)

        _GUID_Beobachter = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("GUID_Beobachter"), "")).ToString)
        _GUID_Ausgabe = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("GUID_Ausgabe"), "")).ToString)
        ' A null date is passed to CDate as Nothing, which yields Date.MinValue; the next line
        ' maps that value back to no date.
        _Ausgabedatum = CDate(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myDataset.Tables(0).Rows(0)("Ausgabedatum"), Nothing))
        If _Ausgabedatum.Value = Date.MinValue Then _Ausgabedatum = Nothing
        _Bemerkung = NORNERIO.Standard.Components.clsGlobalFunctions.RemoveInvalidChars((NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("Bemerkung"), "")).ToString)
        _Flag_Liste = CBool(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myDataset.Tables(0).Rows(0)("Flag_Liste"), 0))
        _ID_Farbe = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myDataset.Tables(0).Rows(0)("ID_Farbe"), 0))
        _ID_Bundesland = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myDataset.Tables(0).Rows(0)("ID_Bundesland"), 0))
        _LetzteLieferung = (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("LetzteLieferung"), "")).ToString
        _Menge = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("Menge"), 0))
        _NochBeiBeringer = (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("NochBeiBeringer"), "")).ToString
        _Serie = (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("Serie"), "")).ToString
        _SerienNr = (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("SerienNr"), "")).ToString
        _Verbleib = (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("Verbleib"), "")).ToString
        _FehlendeRinge = (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("FehlendeRinge"), "")).ToString

        ' The values just read are not edits, so the flag is reset before CheckMissingRings
        ' recomputes the derived fields.
        _HasChanges = False

        myRow = Nothing

        ' CheckMissingRings marks the record changed and calls Store. Loading a record whose
        ' SerienNr is a valid "start-end" range therefore also writes it back and touches the
        ' observer's change date.
        CheckMissingRings()
    End Sub

    ''' <summary>
    ''' Returns False when there is no connection, when there is no observer GUID, or when the
    ''' statement affects no row. Returns True when there is nothing to save or when the save
    ''' succeeded.
    ''' </summary>
    Public Function Store() As Boolean
        Dim mySB As New System.Text.StringBuilder
        Dim myAusgabedatum As String

        'Keine Verbindung vorhanden
        If _App.Database.OLEDBConnection Is Nothing Then
            Store = False
            Exit Function
        End If

        'Keine Änderung
        If Not _HasChanges Then
            Store = True
            Exit Function
        End If

        'Kein Beobachter
        If _GUID_Beobachter.Trim = "" Then
            Store = False
            Exit Function
        End If

        'Ggf. GUID generieren
        If _GUID_Ausgabe.Trim = "" Then _GUID_Ausgabe = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString())

        'Daten formatieren
        If IsDate(_Ausgabedatum) Then
            myAusgabedatum = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(_Ausgabedatum, _App.Database.OLEDBConnection, False)
        Else
            myAusgabedatum = "NULL"
        End If

        Dim myBemerkung As String = _Bemerkung.Trim
        ' On Oracle, a comment longer than 4000 characters is handed in full to
        ' OracleUpdateCLOB_Add, keyed by this record's GUID, while the statement itself carries
        ' only the first 4000. OracleUpdateCLOB_DoWork runs again after a successful statement,
        ' and OracleUpdateCLOB_Clear runs on failure.
        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                If myBemerkung.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblRingausgabe", "Bemerkung", myBemerkung, "GUID_Ausgabe=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ausgabe, _App.Database.OLEDBConnection, ",", True))
                    myBemerkung = myBemerkung.Substring(0, 4000)
                End If
        End Select

        'Statement erstellen
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRingausgabe", "GUID_Ausgabe=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ausgabe, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
            'Noch kein Eintrag vorhanden
            mySB.Append("INSERT INTO tblRingausgabe (")
            ' Takes this branch when DCount finds no row with this GUID. The column list here and
            ' the value list below must stay in the same order.
            mySB.Append("GUID_Ausgabe,GUID_Beobachter,Ausgabedatum,Serie,SerienNr,ID_Farbe,")
            mySB.Append("Flag_Liste,Menge,Bemerkung,LetzteLieferung,Verbleib,NochBeiBeringer,")
            mySB.Append("FehlendeRinge,SummeFehlendeRinge,ID_Bundesland")
            mySB.Append(") VALUES (")

            mySB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ausgabe, _App.Database.OLEDBConnection, ",", True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & "," & myAusgabedatum & "," &
                        NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_Serie, True, True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_SerienNr, True, True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_ID_Farbe, False, True, "0") & ",")
            mySB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(_Flag_Liste, _App.Database.OLEDBConnection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_Menge, False, True, "0") & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(myBemerkung, True, True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_LetzteLieferung, True, True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_Verbleib, True, True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_NochBeiBeringer, True, True) & ",")
            mySB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_FehlendeRinge, True, True) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_SummeFehlendeRinge, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_ID_Bundesland, False, True, "0"))
            mySB.Append(")")

            _App.NetObjects.Query.InitQuery(mySB.ToString)
        Else
            ' The UPDATE rewrites every column except the key, so all fields are written back, not
            ' only the changed ones.
            mySB.Append("UPDATE tblRingausgabe SET ")
            mySB.Append("GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ",Ausgabedatum=" & myAusgabedatum & ",")

            mySB.Append("Serie=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_Serie, True, True) & ",ID_Farbe=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_ID_Farbe, False, True, "0") & ",Flag_Liste=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(_Flag_Liste, _App.Database.OLEDBConnection) & ",")
            mySB.Append("Menge=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_Menge, False, True, "0") & ",")
            mySB.Append("SerienNr=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_SerienNr, True, True) & ",Bemerkung=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(myBemerkung, True, True) & ",LetzteLieferung=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_LetzteLieferung, True, True) & ",")
            mySB.Append("Verbleib=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_Verbleib, True, True) & ",NochBeiBeringer=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_NochBeiBeringer, True, True) & ",")
            mySB.Append("FehlendeRinge=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_FehlendeRinge, True, True) & ",SummeFehlendeRinge=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_SummeFehlendeRinge, False, False) & ",ID_Bundesland=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_ID_Bundesland, False, True, "0"))

            mySB.Append(" WHERE GUID_Ausgabe=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ausgabe, _App.Database.OLEDBConnection, ",", True))

            _App.NetObjects.Query.InitQuery(mySB.ToString)
        End If

        ' Success is judged solely by an affected row count above zero.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End Select

            ' The owning observer in tblBeobachter is found through GUID_Beobachter and gets its
            ' change date refreshed.
            clsGlobalFunctions.UpdateChangeDateByWhereClause(_App, clsCloudTables.eCloudTables.tblBeobachter, "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), True)

            _HasChanges = False
            Store = True
        Else
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select
            Store = False
        End If
    End Function

    ''' <summary>
    ''' Resets every data field except _GUID_Ausgabe, so a cleared record keeps its key and _App
    ''' stays attached.
    ''' </summary>
    Private Sub ClearData()
        _Bemerkung = ""
        _Ausgabedatum = Nothing
        _Flag_Liste = False
        _GUID_Beobachter = ""
        _ID_Farbe = 0
        _LetzteLieferung = ""
        _Menge = 0
        _NochBeiBeringer = ""
        _Serie = ""
        _SerienNr = ""
        _Verbleib = ""
        _FehlendeRinge = ""
        _SummeFehlendeRinge = 0
        _ID_Bundesland = 0

        _HasChanges = False
    End Sub

    ''' <summary>
    ''' Deletes by the current GUID and refreshes the observer's change date. It returns True
    ''' whatever the outcome and leaves the in-memory fields unchanged.
    ''' </summary>
    Public Function Delete() As Boolean
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblRingausgabe WHERE GUID_Ausgabe=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ausgabe, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

        clsGlobalFunctions.UpdateChangeDateByWhereClause(_App, clsCloudTables.eCloudTables.tblBeobachter, "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True), True)

        Return True
    End Function

    ''' <summary>
    ''' Left-pads the number with zeros to the given length and prefixes the series when it is not
    ''' blank. For example, ("AB", 42, 5) gives "AB00042". A number longer than the length is kept
    ''' as it is.
    ''' </summary>
    Private Function GetRingnummerText(ByVal Ringserie As String, ByVal Ringnummer As Integer, ByVal Ringnummer_Length As Integer) As String
        Dim myRingnummer As String = Ringnummer.ToString

        Do While myRingnummer.Length < Ringnummer_Length
            myRingnummer = "0" & myRingnummer
        Loop

        If Ringserie.Trim <> "" Then myRingnummer = Ringserie & myRingnummer

        Return myRingnummer
    End Function

    ''' <summary>
    ''' Treats SerienNr as "start-end" and looks up which ring numbers of that range exist in
    ''' tblDaten. It stores the range size in Menge, the missing numbers as compressed text in
    ''' FehlendeRinge and their count in SummeFehlendeRinge, then saves through Store and returns
    ''' its result.
    ''' </summary>
    Public Function CheckMissingRings() As Boolean
        Dim myStart As Integer
        Dim myEnd As Integer
        Dim myVon As Integer
        Dim myBis As Integer
        Dim myIndex As Integer

        Dim myRingserie As String
        Dim mySB As New System.Text.StringBuilder
        Dim myRingnummerLength As Integer
        Dim mySQL As String
        Dim myRingliste As New System.Collections.Generic.List(Of Integer)
        Dim myBereichRing As New System.Collections.Generic.SortedSet(Of Integer)
        Dim myRingausgabeDataset As System.Data.DataSet
        Dim myRingausgabeMenge As Integer = 0

        Dim myRingnummer As String = SerienNr.Trim
        myRingnummer = myRingnummer.Replace(" ", "")
        Dim myRingnummerParts() As String = myRingnummer.Split("-"c)

        ' Anything other than exactly two numeric parts, for example "100" or "1-2-3", returns
        ' False and leaves the fields untouched. Spaces are removed before splitting, so "100 -
        ' 105" is accepted.
        If myRingnummerParts.Length <> 2 Then Return False
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(myRingnummerParts(0).Trim) Then Return False
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(myRingnummerParts(1).Trim) Then Return False

        myRingserie = Serie.Trim
        myStart = CInt(myRingnummerParts(0).Trim)
        myEnd = CInt(myRingnummerParts(1).Trim)
        ' Numbers are zero-padded to five digits, or to six when the start is 100000 or more; a
        ' start of 42 is written as "00042".
        If myStart < 100000 Then
            myRingnummerLength = 5
        Else
            myRingnummerLength = 6
        End If

        'Komplettliste erzeugen
        For myIndex = myStart To myEnd
            ' Menge becomes the size of the range, end minus start plus one. If start exceeds end,
            ' no loop body runs and the results are zero or empty.
            myRingausgabeMenge = myRingausgabeMenge + 1
            If mySB.Length > 0 Then mySB.Append(",")
            mySB.Append("'" & GetRingnummerText(myRingserie, myIndex, myRingnummerLength).Replace("'", "''") & "'")

            'Save query
            If mySB.Length > 900 OrElse myIndex = myEnd Then
                ' Numbers are queried in batches: a batch is sent once the quoted list exceeds 900
                ' characters, or at the last number, which keeps each IN list bounded.
                mySQL = "SELECT Ringnummer AS Ringnummer FROM tblDaten WHERE Ringnummer IN (" & mySB.ToString & ")"
                mySB.Clear()
                myRingausgabeDataset = _App.Database.GetDataset(mySQL)
                ' A batch whose query returns Nothing is skipped, so all of its numbers count as
                ' missing.
                If myRingausgabeDataset Is Nothing Then Continue For

                For Each myRow As System.Data.DataRow In myRingausgabeDataset.Tables(0).Rows
                    myRingnummer = (NORNERIO.Standard.Components.clsGlobalFunctions.NZ(myRow("Ringnummer"), "")).ToString.Trim
                    ' The series text is removed before parsing, so stored values such as series
                    ' plus padded number match the plain integers of the range.
                    If myRingserie <> "" Then myRingnummer = myRingnummer.Replace(myRingserie, "").Trim
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(myRingnummer) Then
                        If Not myRingliste.Contains(CInt(myRingnummer)) Then myRingliste.Add(CInt(myRingnummer))
                    End If
                Next
            End If
        Next

        ' Missing numbers go into a SortedSet, so the compression loop below visits them in
        ' ascending order.
        For myIndex = myStart To myEnd
            If Not myRingliste.Contains(myIndex) Then myBereichRing.Add(myIndex)
        Next

        mySB.Clear()
        For Each myElement As Integer In myBereichRing
            'Key vergleichen
            'Wenn myID <= Key, dann wurde der Key schon verarbeitet, also ignorieren
            'Wenn myID = Key+1, dann enhält der Part den Wert Key -> myID auch ignorieren, da der Key den Bereich abdeckt.

            If myElement <= myBis Then
                Continue For
            End If

            'Überprüfen, ob Key+1 und Key+2  im Set enthalten sind
            If myBereichRing.Contains(myElement + 1) AndAlso myBereichRing.Contains(myElement + 2) Then
                ' Only runs of three or more consecutive numbers become a range. For example,
                ' missing {5,6,7,9,10} with length 5 gives "00005-00007, 00009, 00010", because 9
                ' and 10 form a run of only two. Numbers up to myBis were skipped above because
                ' the last range already covers them.
                myVon = myElement
                'Bereich gefunden -> Start expandieren bis keine weitere fortlaufende Zahl gefunden wird
                myIndex = 2
                ' myBis advances to the last consecutive number. Starting from 5 with 6 and 7
                ' present and 8 absent, myBis ends at 7 and myIndex at 3.
                Do
                    myBis = myElement + myIndex
                    myIndex = myIndex + 1
                    If Not myBereichRing.Contains(myElement + myIndex) Then
                        Exit Do
                    End If
                Loop

                If mySB.Length > 0 Then mySB.Append(", ")
                ' The range and single-value texts leave out the series prefix.
                mySB.Append(GetRingnummerText("", myVon, myRingnummerLength) & "-")
                mySB.Append(GetRingnummerText("", myBis, myRingnummerLength))
            Else
                'Kein Bereich -> Nur Einzelwert hinzufügen
                If mySB.Length > 0 Then mySB.Append(", ")
                mySB.Append(GetRingnummerText("", myElement, myRingnummerLength))
            End If
        Next

        ' These results overwrite any earlier Menge, and the record is always marked changed, so
        ' Store writes even when nothing differs.
        _Menge = myRingausgabeMenge
        _FehlendeRinge = mySB.ToString
        _SummeFehlendeRinge = myBereichRing.Count
        _HasChanges = True

        Return Store()
    End Function
End Class
