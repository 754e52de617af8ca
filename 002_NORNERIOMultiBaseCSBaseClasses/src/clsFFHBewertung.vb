' Holds one row of tblFFHBewertung in memory, found either by GUID_Bewertung or by the key ID_KBS,
' ID_Art, GUID_Ort and Jahr, together with the grading limits and data type read from the joined
' tblFFHKBS row. The constructors and the Application and GUID_Bewertung setters all lead into
' ReadFromDatabase, which clears the fields, loads a single matching row and then runs CheckData
' to derive typed values from the free-text Wert or from an existing grade. Property setters mark
' _HasChanges only when the value really differs, and the Wert_Double and Wert_Long setters also
' regrade the record through GetFFHBewertung using the loaded limits. Store writes the state back
' by INSERT or UPDATE, deletes the row instead when IsEmpty holds, and on Oracle routes long Wert
' text through the shared CLOB queue. Every database call goes through _App, so loading, regrading
' and saving all depend on it being set.
Imports System.Drawing
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Public Class clsFFHBewertung

    ''' <summary>
    ''' Supplies the connection, transaction, timeout, DBMS kind, current user and shared helper
    ''' functions; every load, regrade, delete and save dereferences it.
    ''' </summary>
    Private _App As clsApplication = Nothing

    '------------tblFFHBewertung-----------------
    Private _ID_Bewertung As Integer = 0
    ''' <summary>
    ''' Empty until a stored row is loaded or Store assigns a new GUID; while empty,
    ''' ReadFromDatabase searches by the KBS, Art, Ort and Jahr key instead, and Store creates a new
    ''' row.
    ''' </summary>
    Private _GUID_Bewertung As String = ""
    Private _ID_Art As Integer = 0
    Private _ID_KBS As Integer = 0
    Private _GUID_Ort As String = ""
    Private _Jahr As Integer = 0
    Private _GUID_Beobachter As String = ""
    Private _GUID_User As String = ""
    Private _GUID_Import As String = ""
    ''' <summary>
    ''' Grade 1 to 3 as used by Bewertung_Color and Bewertung_Text; 0 means no grade and counts as
    ''' empty in IsEmpty.
    ''' </summary>
    Private _Bewertung As Integer = 0
    Private _Bewertung_Gutachterlich As Integer = 0
    Private _Gutachterlich_Begruendung As String = ""
    Private _Date_Changed As Date
    Private _Date_Service_Upload As Date
    Private _Date_Service_Download As Date
    Private _Date_Create As Date
    Private _Date_Insert As Nullable(Of DateTime)
    Private _Flag_Service As Boolean = False
    ''' <summary>
    ''' Free-text value; CheckData parses it into _Wert_Double or _Wert_Long, or copies it into
    ''' _Wert_String, when the typed field for the current data type is still empty.
    ''' </summary>
    Private _Wert As String = ""
    Private _Wert_Long As Nullable(Of Integer) = Nothing
    Private _Wert_Double As Nullable(Of Double) = Nothing
    Private _Wert_String As String = ""
    ''' <summary>
    ''' Grading limits from the joined tblFFHKBS row; they may run either way, A below C or A above
    ''' C, and CheckData treats both being 0 as having no limits at all.
    ''' </summary>
    Private _Grenze_A As Double = 0
    Private _Grenze_C As Double = 0
    ''' <summary>
    ''' Decides which typed value field applies and whether setters and CheckData derive a grade or
    ''' a value; ClearData resets it to DT_Text.
    ''' </summary>
    Private _ID_DataType As eFFHDataType = eFFHDataType.DT_Text
    ''' <summary>
    ''' Set by every setter that changes a value and by CheckData when it derives one; cleared after
    ''' a load, by ClearData, by a successful Delete and by a successful Store. Store writes nothing
    ''' while it is False.
    ''' </summary>
    Private _HasChanges As Boolean = False

    ''' <summary>
    ''' Only the two grades, the justification text and the value fields count; key fields, GUIDs
    ''' and dates are ignored. Store deletes a stored row, or skips an unstored one, when this
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property IsEmpty As Boolean
        Get
            If CInt(_Bewertung) > 0 Then Return False
            If CInt(_Bewertung_Gutachterlich) > 0 Then Return False
            If _Gutachterlich_Begruendung.Trim <> "" Then Return False
            If _Wert.Trim() <> "" Then Return False
            If _Wert_String.Trim <> "" Then Return False
            If _Wert_Long.HasValue = True Then Return False
            If _Wert_Double.HasValue = True Then Return False
            Return True
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            Call ReadFromDatabase()
        End Set
    End Property

    Public Property GUID_Import As String
        Get
            Return FormatGUID_Std(_GUID_Import)
        End Get
        Set(value As String)
            ' An all-zero GUID is treated the same as no import GUID, so it ends up stored as an
            ' empty string.
            If GUID_Equal(System.Guid.Empty.ToString, value) = True Then value = ""
            If GUID_Equal(_GUID_Import, value) = True Then Exit Property
            _HasChanges = True
            _GUID_Import = FormatGUID_Std(value.Trim)
        End Set
    End Property

    Public ReadOnly Property ID_Bewertung As Integer
        Get
            Return _ID_Bewertung
        End Get
    End Property

    Public Property GUID_Bewertung As String
        Get
            Return _GUID_Bewertung
        End Get
        Set(value As String)
            _GUID_Bewertung = value
            _ID_Bewertung = 0
            Call ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    ''' <summary>
    ''' The key setters for ID_Art, ID_KBS, GUID_Ort and Jahr only mark the record changed; none of
    ''' them reloads, so the limits and data type stay those of the KBS row loaded earlier.
    ''' </summary>
    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(value As Integer)
            If _ID_Art = value Then Exit Property
            _ID_Art = value
            _HasChanges = True
        End Set
    End Property

    Public Property ID_KBS As Integer
        Get
            Return _ID_KBS
        End Get
        Set(value As Integer)
            If _ID_KBS = value Then Exit Property
            _ID_KBS = value
            _HasChanges = True
        End Set
    End Property

    Public Property GUID_Ort As String
        Get
            Return _GUID_Ort
        End Get
        Set(value As String)
            If GUID_Equal(_GUID_Ort, value) = True Then Exit Property
            _GUID_Ort = value
            _HasChanges = True
        End Set
    End Property

    Public Property Jahr As Integer
        Get
            Return _Jahr
        End Get
        Set(value As Integer)
            If _Jahr = value Then Exit Property
            _Jahr = value
            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' All SQL statements and CanStore read the year through this property, so it is the one place
    ''' where the stored year is taken from _Jahr.
    ''' </summary>
    Private ReadOnly Property Jahr_Bewertung As Integer
        Get
            Return _Jahr
        End Get
    End Property

    Public Property GUID_Beobachter As String
        Get
            Return _GUID_Beobachter
        End Get
        Set(value As String)
            If GUID_Equal(_GUID_Beobachter, value) = True Then Exit Property
            _GUID_Beobachter = value
            _HasChanges = True
        End Set
    End Property

    Public Property GUID_User As String
        Get
            Return _GUID_User
        End Get
        Set(value As String)
            If GUID_Equal(_GUID_User, value) = True Then Exit Property
            _GUID_User = value
            _HasChanges = True
        End Set
    End Property

    Public Property Bewertung As Integer
        Get
            Return _Bewertung
        End Get
        Set(value As Integer)
            If _Bewertung = value Then Exit Property
            _Bewertung = value
            _HasChanges = True
        End Set
    End Property

    Public Property Bewertung_Gutachterlich As Integer
        Get
            Return _Bewertung_Gutachterlich
        End Get
        Set(value As Integer)
            If _Bewertung_Gutachterlich = value Then Exit Property
            _Bewertung_Gutachterlich = value
            _HasChanges = True
        End Set
    End Property

    ''' <summary>
    ''' Fill colour per grade for display; any value other than 1, 2 or 3, including 0 for no grade,
    ''' yields white.
    ''' </summary>
    Public ReadOnly Property Bewertung_Color As Color
        Get
            Select Case _Bewertung
                Case 1
                    Return Color.FromArgb(188, 212, 134)
                Case 2
                    Return Color.FromArgb(251, 240, 139)
                Case 3
                    Return Color.FromArgb(255, 157, 157)
                Case Else
                    Return Color.FromArgb(255, 255, 255)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same grade mapping as Bewertung_Color, with a fallback label for every other value.
    ''' </summary>
    Public ReadOnly Property Bewertung_Text As String
        Get
            Select Case _Bewertung
                Case 1
                    Return "hervorragend"
                Case 2
                    Return "gut"
                Case 3
                    Return "mittel bis schlecht"
                Case Else
                    Return "keine Bewertung vorhanden"
            End Select
        End Get
    End Property

    Public ReadOnly Property Date_Changed As Date
        Get
            Return _Date_Changed
        End Get
    End Property

    Public ReadOnly Property Date_Service_Upload As Date
        Get
            Return _Date_Service_Upload
        End Get
    End Property

    Public ReadOnly Property Date_Service_Download As Date
        Get
            Return _Date_Service_Download
        End Get
    End Property

    Public ReadOnly Property Date_Insert As Date
        Get
            ' A missing insert date reads as 1 January 1900, the same placeholder ClearData
            ' assigns.
            Return _Date_Insert.GetValueOrDefault(New Date(1900, 1, 1))
        End Get
    End Property

    Public ReadOnly Property Date_Create As Date
        Get
            Return _Date_Create
        End Get
    End Property

    Public ReadOnly Property Flag_Service As Boolean
        Get
            Return _Flag_Service
        End Get
    End Property

    Public Property Gutachterlich_Begruendung As String
        Get
            Return _Gutachterlich_Begruendung
        End Get
        Set(value As String)
            ' Cut to 4000 characters before trimming and comparing, so after trailing blanks are
            ' removed the stored text is at most 4000 characters.
            If value.Length > 4000 Then value = value.Substring(0, 4000)
            If Is_Equal(_Gutachterlich_Begruendung.Trim, value.Trim) = True Then Exit Property
            _Gutachterlich_Begruendung = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Wert As String
        Get
            Return _Wert
        End Get
        Set(value As String)
            ' Unlike the other text setters there is no length cap here; Store queues text over
            ' 4000 characters for the Oracle CLOB update and on other DBMS writes it in full.
            If Is_Equal(_Wert.Trim, value.Trim) = True Then Exit Property
            _Wert = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Wert_String As String
        Get
            Return _Wert_String
        End Get
        Set(value As String)
            ' Capped at 255 characters, the same limit CheckData applies when it copies _Wert into
            ' this field.
            If value.Length > 255 Then value = value.Substring(0, 255)
            If Is_Equal(_Wert_String.Trim, value.Trim) = True Then Exit Property
            _Wert_String = value.Trim
            _HasChanges = True
        End Set
    End Property

    Public Property Wert_Double As Nullable(Of Double)
        Get
            Return _Wert_Double
        End Get
        Set(value As Nullable(Of Double))
            If Nullable_Equal(_Wert_Double, value) = True Then Exit Property
            Select Case _ID_DataType
                ' Percent data types are clamped to the range 0 to 1, e.g. 1.25 becomes 1 and -0.1
                ' becomes 0; a null value makes both comparisons yield Nothing, so it is stored
                ' unchanged.
                Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Zusatzinfo_Prozent, eFFHDataType.DT_Zusatzinfo_Prozent_UG, eFFHDataType.DT_Zusatzinfo_Prozent_TG, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_Wert_Optional
                    If value > 1 Then value = 1
                    If value < 0 Then value = 0
                    _Wert_Double = value
                Case Else
                    _Wert_Double = value
            End Select
            _HasChanges = True
            ' Only DT_Double and DT_Prozent regrade: GetFFHBewertung classifies the new value
            ' against _Grenze_A and _Grenze_C, and a result of 0 or less keeps the previous
            ' _Bewertung instead of clearing it. The other percent types are clamped but never
            ' regraded.
            Select Case _ID_DataType
                Case eFFHDataType.DT_Double, eFFHDataType.DT_Prozent
                    Dim i As Integer = _App.NetObjects.Functions.GetFFHBewertung(_Wert_Double, _Grenze_A, _Grenze_C)
                    If i > 0 Then _Bewertung = i
            End Select
        End Set
    End Property

    Public Property Wert_Long As Nullable(Of Integer)
        Get
            Return _Wert_Long
        End Get
        Set(value As Nullable(Of Integer))
            If Nullable_Equal(_Wert_Long, value) = True Then Exit Property
            _Wert_Long = value
            _HasChanges = True
            ' Only DT_Integer regrades, by the same rule as Wert_Double, and this path needs _App
            ' to be set.
            Select Case _ID_DataType
                Case eFFHDataType.DT_Integer
                    Dim i As Integer = _App.NetObjects.Functions.GetFFHBewertung(_Wert_Long, _Grenze_A, _Grenze_C)
                    If i > 0 Then _Bewertung = i
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Loads by GUID; an empty GUID while _ID_KBS is still 0 makes ReadFromDatabase return without
    ''' loading anything.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Bewertung As String)
        _App = Application
        _GUID_Bewertung = GUID_Bewertung
        Call ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' Looks up an existing row with Flag_Zeitraum 0 for the key, then loads it by its GUID; with
    ''' no match the GUID stays empty and ReadFromDatabase reads the KBS row alone to obtain limits
    ''' and data type.
    ''' </summary>
    Public Sub New(Application As clsApplication, ID_KBS As Integer, ID_Art As Integer, GUID_Ort As String, Jahr As Integer)
        _App = Application

        ' Set before the lookup and load, because the filter reads the year through Jahr_Bewertung
        ' and ReadFromDatabase needs these fields when no GUID is found.
        _ID_KBS = ID_KBS
        _ID_Art = ID_Art
        _GUID_Ort = GUID_Ort
        _Jahr = Jahr

        _GUID_Bewertung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Bewertung", "tblFFHBewertung", "ID_Art=" & ID_Art & " AND ID_KBS=" & ID_KBS & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND Jahr=" & Jahr_Bewertung & " AND Flag_Zeitraum=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
        Call ReadFromDatabase()

        ' Puts the requested key back for a record that does not exist yet, so CanStore and Store
        ' see it even though the load passed through ClearData.
        If GUID_Empty(_GUID_Bewertung) = True Then
            _ID_KBS = ID_KBS
            _ID_Art = ID_Art
            _GUID_Ort = GUID_Ort
            _Jahr = Jahr
        End If
    End Sub

    ''' <summary>
    ''' Reloads from the database, discarding unsaved edits; it returns True whether or not a row
    ''' was found.
    ''' </summary>
    Public Function RealodData() As Boolean
        Call ReadFromDatabase()
        Return True
    End Function

    ''' <summary>
    ''' The key fields are saved first because ClearData wipes them and the block after the load
    ''' restores them for an unstored record.
    ''' </summary>
    Private Sub ReadFromDatabase()
        Dim iData As DataSet
        Dim strSQL As New System.Text.StringBuilder
        Dim iKBS As Integer = _ID_KBS
        Dim iArt As Integer = _ID_Art
        Dim strOrt As String = _GUID_Ort
        Dim iJahr As Integer = _Jahr

        ' No connection, or neither a GUID nor a KBS to search by, means no query; the fields then
        ' keep their current values rather than being cleared, and CheckData does not run.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If GUID_Empty(_GUID_Bewertung) = True AndAlso _ID_KBS = 0 Then Exit Sub

        ' By GUID the rating row drives the query and the KBS row is joined to supply Grenze_A,
        ' Grenze_C and ID_DataType.
        If GUID_Empty(_GUID_Bewertung) = False Then
            strSQL.Append("SELECT * FROM tblFFHBewertung ")
            strSQL.Append("LEFT OUTER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
            strSQL.Append("WHERE GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))
        Else
            ' By key the KBS row drives the query and the matching conditions sit in the ON
            ' clause, so a KBS row without a rating still yields one row whose rating columns are
            ' NULL and load as empty values alongside the limits.
            strSQL.Append("SELECT * FROM tblFFHKBS ")
            strSQL.Append("LEFT OUTER JOIN tblFFHBewertung ON tblFFHKBS.ID_KBS = tblFFHBewertung.ID_KBS ")
            strSQL.Append("AND (tblFFHBewertung.GUID_Bewertung IS NULL ")
            strSQL.Append("OR (tblFFHBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
            strSQL.Append("tblFFHBewertung.Jahr=" & Jahr_Bewertung & " AND tblFFHBewertung.Flag_Zeitraum=0 AND ")
            strSQL.Append("tblFFHBewertung.ID_Art=" & ID_Art & "))")
            strSQL.Append("WHERE tblFFHKBS.ID_KBS=" & _ID_KBS)
        End If

        ' Cleared only after the SQL has been built, since building it reads _ID_KBS, _GUID_Ort,
        ' _Jahr and _ID_Art.
        Call ClearData()

        iData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut,
                                                                False, _App.Database.OLEDBTransaction, True, 0)

        ' Exactly one row is required; zero rows, or several rating rows matching the same key,
        ' leave every field at its cleared default.
        If iData.Tables(0).Rows.Count = 1 Then
            _ID_Bewertung = NZ(iData.Tables(0).Rows(0).Item("ID_Bewertung"), 0)
            _GUID_Bewertung = FormatGUID_Std(NZ(iData.Tables(0).Rows(0).Item("GUID_Bewertung").ToString, ""))
            _GUID_Import = FormatGUID_Std(NZ(iData.Tables(0).Rows(0).Item("GUID_Import").ToString, ""))
            _ID_Art = NZ(iData.Tables(0).Rows(0).Item("ID_Art"), 0)
            _ID_KBS = NZ(iData.Tables(0).Rows(0).Item("ID_KBS"), 0)
            _GUID_Ort = FormatGUID_Std(NZ(iData.Tables(0).Rows(0).Item("GUID_Ort").ToString, ""))
            _Jahr = NZ(iData.Tables(0).Rows(0).Item("Jahr"), 0)
            _GUID_Beobachter = FormatGUID_Std(NZ(iData.Tables(0).Rows(0).Item("GUID_Beobachter").ToString, ""))
            _GUID_User = FormatGUID_Std(NZ(iData.Tables(0).Rows(0).Item("GUID_User").ToString, ""))
            _Bewertung = NZ(iData.Tables(0).Rows(0).Item("Bewertung"), 0)
            _Bewertung_Gutachterlich = NZ(iData.Tables(0).Rows(0).Item("Bewertung_Gutachterlich"), 0)
            _Gutachterlich_Begruendung = NZ(iData.Tables(0).Rows(0).Item("Gutachterlich_Begruendung"), "")
            _Wert = NZ(iData.Tables(0).Rows(0).Item("Wert"), "")
            _Flag_Service = NZ(iData.Tables(0).Rows(0).Item("Flag_Service"), 0)
            _Date_Changed = NZ(iData.Tables(0).Rows(0).Item("Date_Changed"), Nothing)
            ' Missing change and create dates fall back to the current time, not to the 1900
            ' placeholder that ClearData sets.
            If _Date_Changed = Date.MinValue Then _Date_Changed = Now
            _Date_Create = NZ(iData.Tables(0).Rows(0).Item("Date_Create"), Nothing)
            If _Date_Create = Date.MinValue Then _Date_Create = Now
            _Date_Insert = DBValueToNullableDate(iData.Tables(0).Rows(0).Item("Date_Insert"), False)
            _Date_Service_Upload = NZ(iData.Tables(0).Rows(0).Item("Date_Service_Upload"), Nothing)
            If _Date_Service_Upload.ToString = "01.01.0001 00:00:00" Then _Date_Service_Upload = Nothing
            _Date_Service_Download = NZ(iData.Tables(0).Rows(0).Item("Date_Service_Download"), Nothing)
            If _Date_Service_Download.ToString = "01.01.0001 00:00:00" Then _Date_Service_Download = Nothing

            ' A NULL column leaves the value null so IsEmpty and CheckData can tell it apart from
            ' 0; the double is turned into text with any point replaced by a comma before CDbl_DE
            ' parses it.
            If iData.Tables(0).Rows(0).Item("Wert_Double") IsNot DBNull.Value Then _Wert_Double = CDbl_DE(NZ(iData.Tables(0).Rows(0).Item("Wert_Double"), 0).ToString.Replace(".", ","))
            If iData.Tables(0).Rows(0).Item("Wert_Long") IsNot DBNull.Value Then _Wert_Long = NZ(iData.Tables(0).Rows(0).Item("Wert_Long"), 0)
            _Wert_String = NZ(iData.Tables(0).Rows(0).Item("Wert_String"), "")

            _Grenze_A = CDbl_DE(NZ(iData.Tables(0).Rows(0).Item("Grenze_A"), 0))
            _Grenze_C = CDbl_DE(NZ(iData.Tables(0).Rows(0).Item("Grenze_C"), 0))

            _ID_DataType = NZ(iData.Tables(0).Rows(0).Item("ID_DataType"), 5)
            _HasChanges = False
        End If

        ' A record that is not yet stored keeps its key fields from before the reload.
        If GUID_Empty(_GUID_Bewertung) = True Then
            _ID_KBS = iKBS
            _ID_Art = iArt
            _GUID_Ort = strOrt
            _Jahr = iJahr
        End If

        ' CheckData runs after each completed load, also when no row was found; if it derives a
        ' value, the record reports HasChanges right after loading.
        Call CheckData()

        If iData IsNot Nothing Then iData.Dispose()
        iData = Nothing
    End Sub

    ''' <summary>
    ''' Resets the loaded data to defaults, with 1 January 1900 for the dates; _GUID_Bewertung and
    ''' _ID_Bewertung are left untouched.
    ''' </summary>
    Private Sub ClearData()
        _ID_Art = 0
        _ID_KBS = 0
        _GUID_Ort = ""
        _Jahr = 0
        _GUID_Beobachter = ""
        _GUID_User = ""
        _GUID_Import = ""
        _Bewertung = 0
        _Bewertung_Gutachterlich = 0
        _Gutachterlich_Begruendung = ""
        _Date_Changed = New Date(1900, 1, 1)
        _Date_Service_Upload = New Date(1900, 1, 1)
        _Date_Service_Download = New Date(1900, 1, 1)
        _Date_Create = New Date(1900, 1, 1)
        _Date_Insert = New Date(1900, 1, 1)
        _Flag_Service = False
        _Wert = ""
        _Wert_Long = Nothing
        _Wert_Double = Nothing
        _Wert_String = ""
        _Grenze_A = 0
        _Grenze_C = 0
        _ID_DataType = eFFHDataType.DT_Text
        _HasChanges = False
    End Sub


    ''' <summary>
    ''' Comparing an Integer with Nothing tests for 0, so each key field must be set and nonzero;
    ''' grades and values play no part here.
    ''' </summary>
    Public Function CanStore() As Boolean
        If GUID_Empty(_GUID_Ort) = True Then Return False
        If Jahr_Bewertung = Nothing Then Return False
        If ID_Art = Nothing Then Return False
        If ID_KBS = Nothing Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Deletes by GUID; only when at least one row was removed is the GUID passed to
    ''' InsertToDeletedRecords and the in-memory data cleared, while the GUID itself stays set.
    ''' </summary>
    Public Sub Delete()
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHBewertung WHERE GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
            InsertToDeletedRecords(_App, _GUID_Bewertung, 0)
            Call ClearData()
            _HasChanges = False
        End If
    End Sub

    ''' <summary>
    ''' Fills a missing typed value from _Wert for the current data type and, for the graded numeric
    ''' types, from the existing grade; a typed value that is already present is never overwritten.
    ''' </summary>
    Public Sub CheckData()
        Dim d As Double = 0
        Dim i As Integer = 0
        Dim bew As Integer = 0

        Select Case _ID_DataType
            ' Text types copy the trimmed _Wert into an empty _Wert_String, cut to 255 characters.
            Case eFFHDataType.DT_Text, eFFHDataType.DT_Text_ohne_Bewertung
                If _Wert_String.Trim() = "" AndAlso _Wert.Trim <> "" Then
                    _Wert_String = _Wert.Trim
                    If _Wert_String.Length > 255 Then _Wert_String = _Wert_String.Substring(0, 255)
                    _HasChanges = True
                End If
            Case eFFHDataType.DT_Double_ohne_Bewertung
                ' Parsed only when IsNumber accepts the trimmed text; otherwise the value stays
                ' null.
                If _Wert_Double.HasValue = False AndAlso (IsNumber(_Wert.Trim) = True) Then
                    _Wert_Double = CDbl_DE(_Wert.Trim)
                    _HasChanges = True
                End If
            Case eFFHDataType.DT_Double
                If _Wert_Double.HasValue = False AndAlso (IsNumber(_Wert.Trim) = True) Then
                    _Wert_Double = CDbl_DE(_Wert.Trim)
                    _HasChanges = True
                End If
                ' With no number but a grade and limits, a representative value is built: for A
                ' below C, grade 1 lies 0.1 under A, grade 2 at the midpoint and grade 3 0.1 above
                ' C, mirrored when A is above C. With A=10 and C=20, grade 3 gives 20.1 and grade
                ' 2 gives 15.
                If _Wert_Double.HasValue = False Then
                    If _Bewertung > 0 Then
                        If _Grenze_A <> 0 OrElse _Grenze_C <> 0 Then
                            If _Grenze_A < _Grenze_C Then
                                Select Case _Bewertung
                                    Case 1
                                        d = _Grenze_A - 0.1
                                    Case 2
                                        d = (_Grenze_A + _Grenze_C) / 2
                                    Case 3
                                        d = _Grenze_C + 0.1
                                End Select
                            Else
                                Select Case _Bewertung
                                    Case 1
                                        d = _Grenze_A + 0.1
                                    Case 2
                                        d = (_Grenze_A + _Grenze_C) / 2
                                    Case 3
                                        d = _Grenze_C - 0.1
                                End Select
                            End If
                            ' Negative candidates are raised to 0, e.g. A=0.05 below C with grade
                            ' 1 gives -0.05, which becomes 0.
                            If d < 0 Then
                                d = 0
                            End If

                            ' The candidate is kept only if GetFFHBewertung grades it back to the
                            ' stored grade, so a value that would contradict that grade is
                            ' discarded and the field stays null.
                            bew = _App.NetObjects.Functions.GetFFHBewertung(d, _Grenze_A, _Grenze_C)
                            If bew = _Bewertung Then
                                _Wert_Double = d
                                _HasChanges = True
                            End If
                        End If
                    End If
                End If
            Case eFFHDataType.DT_Integer_ohne_Bewertung
                If _Wert_Long.HasValue = False AndAlso (IsNumber(_Wert.Trim) = True) Then
                    _Wert_Long = CInt(_Wert.Trim)
                    _HasChanges = True
                End If
            Case eFFHDataType.DT_Integer
                If _Wert_Long.HasValue = False AndAlso (IsNumber(_Wert.Trim) = True) Then
                    _Wert_Long = CInt(_Wert.Trim)
                    _HasChanges = True
                End If
                If _Wert_Long.HasValue = False Then
                    If _Bewertung > 0 Then
                        If _Grenze_A <> 0 OrElse _Grenze_C <> 0 Then
                            ' Same scheme as DT_Double with a step of 1; CInt rounds .5 to the
                            ' nearest even number, so A=10 and C=15 give a midpoint of 12.5,
                            ' stored as 12.
                            If _Grenze_A < _Grenze_C Then
                                Select Case _Bewertung
                                    Case 1
                                        i = CInt(_Grenze_A - 1)
                                    Case 2
                                        i = CInt((_Grenze_A + _Grenze_C) / 2)
                                    Case 3
                                        i = CInt(_Grenze_C + 1)
                                End Select
                            Else
                                Select Case _Bewertung
                                    Case 1
                                        i = CInt(_Grenze_A + 1)
                                    Case 2
                                        i = CInt((_Grenze_A + _Grenze_C) / 2)
                                    Case 3
                                        i = CInt(_Grenze_C - 1)
                                End Select
                            End If
                            If i < 0 Then
                                i = 0
                            End If

                            bew = _App.NetObjects.Functions.GetFFHBewertung(i, _Grenze_A, _Grenze_C)
                            If bew = _Bewertung Then
                                _Wert_Long = i
                                _HasChanges = True
                            End If
                        End If
                    End If
                End If
            Case eFFHDataType.DT_Prozent_ohne_Bewertung
                If _Wert_Double.HasValue = False AndAlso (IsNumber(_Wert.Trim) = True) Then
                    ' A number above 1 is read as a percentage and divided by 100, so 45 becomes
                    ' 0.45 and 150 becomes 1.5 and is then clamped to 1; a number of 1 or less is
                    ' taken as a fraction already.
                    If CDbl_DE(_Wert.Trim) > 1 Then
                        _Wert_Double = CDbl_DE(_Wert.Trim) / 100
                    Else
                        _Wert_Double = CDbl_DE(_Wert.Trim)
                    End If
                    If _Wert_Double > 1 Then
                        _Wert_Double = 1
                    End If
                    If _Wert_Double < 0 Then
                        _Wert_Double = 0
                    End If
                    _HasChanges = True
                End If
            Case eFFHDataType.DT_Prozent
                If _Wert_Double.HasValue = False AndAlso (IsNumber(_Wert.Trim) = True) Then
                    If CDbl_DE(_Wert.Trim) > 1 Then
                        _Wert_Double = CDbl_DE(_Wert.Trim) / 100
                    Else
                        _Wert_Double = CDbl_DE(_Wert.Trim)
                    End If
                    If _Wert_Double > 1 Then
                        _Wert_Double = 1
                    End If
                    If _Wert_Double < 0 Then
                        _Wert_Double = 0
                    End If
                    _HasChanges = True
                End If
                ' Same derivation as DT_Double but with a step of 0.0000001 and clamping to 0 to
                ' 1; with A=0.5 above C=0.2, grade 1 gives 0.5000001, which is clamped to 0.5, and
                ' grade 3 gives 0.1999999.
                If _Wert_Double.HasValue = False Then
                    If _Bewertung > 0 Then
                        If _Grenze_A <> 0 OrElse _Grenze_C <> 0 Then
                            If _Grenze_A < _Grenze_C Then
                                Select Case _Bewertung
                                    Case 1
                                        d = _Grenze_A - 0.0000001
                                    Case 2
                                        d = (_Grenze_A + _Grenze_C) / 2
                                    Case 3
                                        d = _Grenze_C + 0.0000001
                                End Select
                            Else
                                Select Case _Bewertung
                                    Case 1
                                        d = _Grenze_A + 0.0000001
                                    Case 2
                                        d = (_Grenze_A + _Grenze_C) / 2
                                    Case 3
                                        d = _Grenze_C - 0.0000001
                                End Select
                            End If
                            If d > 1 Then
                                d = 1
                            End If
                            If d < 0 Then
                                d = 0
                            End If

                            bew = _App.NetObjects.Functions.GetFFHBewertung(d, _Grenze_A, _Grenze_C)
                            If bew = _Bewertung Then
                                _Wert_Double = d
                                _HasChanges = True
                            End If
                        End If
                    End If
                End If
            ' DT_Auswahl and any type not listed above are left unchanged.
            Case eFFHDataType.DT_Auswahl
        End Select
    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to write or the record was stored or removed, and False
    ''' when there is no connection, the key is incomplete or the write affected no row.
    ''' </summary>
    Public Function Store() As Boolean
        Dim strSQL As New System.Text.StringBuilder
        Dim strNow As String
        Dim strWert As String

        If _App.Database.OLEDBConnection Is Nothing Then Return False

        If _HasChanges = False Then Return True

        ' A record without a user takes the current application user before saving.
        If _GUID_User.Trim = "" Then _GUID_User = FormatGUID_Std(_App.User.GUID_User)

        ' One timestamp serves every date column written in this call, including the follow-up
        ' update of sibling rows.
        strNow = FormatDate(Now, _App.Database.OLEDBConnection, False)

        ' Checked before IsEmpty, so an empty record with an incomplete key returns False and is
        ' not deleted.
        If CanStore() = False Then Return False

        ' An empty record is never written: an unstored one is reported as saved with _HasChanges
        ' left set, and a stored one is deleted.
        If IsEmpty() = True Then
            If GUID_Empty(_GUID_Bewertung) = True Then Return True
            Call Delete()
            Return True
        End If

        ' Derived values are filled in before the GUID and the SQL are produced, so they go out in
        ' the same statement.
        CheckData()

        ' A new record gets a fresh GUID here; DCount below then finds no row and the INSERT
        ' branch is taken.
        If _GUID_Bewertung = "" Then _GUID_Bewertung = FormatGUID_Std(System.Guid.NewGuid.ToString)

        strWert = _Wert.Trim

        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eAccess
            Case Enums.eDBMS.eMySQL
            Case Enums.eDBMS.ePostGreSQL
            Case Enums.eDBMS.eSQLite
            Case Enums.eDBMS.eSQLServer
            Case Enums.eDBMS.eOracle
                ' On Oracle, pending CLOB work is flushed first; a Wert longer than 4000
                ' characters is then queued for a separate CLOB update keyed by GUID and truncated
                ' to 4000 for the statement itself. The queue runs after a successful write and is
                ' cleared after a failed one.
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                If strWert.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblFFHBewertung", "Wert", strWert, "GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))
                    strWert = strWert.Substring(0, 4000)
                End If
        End Select

        ' An existing GUID means UPDATE; otherwise INSERT with a new ID one above the current
        ' maximum, e.g. a maximum of 41 gives 42.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Bewertung", "tblFFHBewertung", "GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
            _ID_Bewertung = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Bewertung", "tblFFHBewertung", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) + 1

            strSQL.Append("INSERT INTO tblFFHBewertung (")
            strSQL.Append("GUID_Bewertung,ID_Bewertung,")
            strSQL.Append("ID_Art,ID_KBS,GUID_Ort,Jahr,GUID_Beobachter,GUID_User,GUID_Import,Bewertung,Wert,")
            strSQL.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed,")
            strSQL.Append("Wert_Long,Wert_Double,Wert_String,Bewertung_Gutachterlich,Gutachterlich_Begruendung,Flag_Zeitraum")
            strSQL.Append(") VALUES (")
            strSQL.Append(FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ",", True) & "," & _ID_Bewertung & ",")
            strSQL.Append(_ID_Art & "," & _ID_KBS & "," & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & "," & Jahr_Bewertung & ",")
            strSQL.Append(FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ",")
            strSQL.Append(FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",", True) & "," & FormatValue(_Bewertung, False, True, "0", Enums.eDBMS.eAccess, False, False, False) & "," & FormatValue(strWert.Trim, True, True, "", Enums.eDBMS.eAccess, False, False, False) & ",")
            ' Create, insert and change dates all receive the same timestamp, and Flag_Zeitraum is
            ' written as 0.
            strSQL.Append(FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "," & strNow & "," & strNow & "," & strNow & ",")
            strSQL.Append(FormatValue(_Wert_Long, False, True, "", Enums.eDBMS.eAccess, False, False, False) & "," & FormatValue(_Wert_Double, False, True, "", Enums.eDBMS.eAccess, False, False, False) & "," & FormatValue(_Wert_String.Trim, True, True, "", Enums.eDBMS.eAccess, False, False, False) & ",")
            strSQL.Append(FormatValue(_Bewertung_Gutachterlich, False, True, "0", Enums.eDBMS.eAccess, False, False, False) & "," & FormatValue(_Gutachterlich_Begruendung.Trim, True, True, "", Enums.eDBMS.eAccess, False, False, False) & ",0")
            strSQL.Append(")")

            _App.NetObjects.Query.InitQuery(strSQL.ToString)
        Else
            ' The update leaves ID_Bewertung, Date_Create and Date_Insert as stored and sets
            ' Flag_Zeitraum back to 0.
            strSQL.Append("UPDATE tblFFHBewertung SET ")
            strSQL.Append("ID_Art=" & _ID_Art & ",ID_KBS=" & _ID_KBS & ",GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ",")
            strSQL.Append("Jahr=" & Jahr_Bewertung & ",Flag_Zeitraum=0,")
            strSQL.Append("GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ",")
            strSQL.Append("GUID_User=" & FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",", True) & ",GUID_Import=" & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",", True) & ",Bewertung=" & FormatValue(_Bewertung, False, True, "0", Enums.eDBMS.eAccess, False, False, False) & ",")
            strSQL.Append("Wert=" & FormatValue(strWert.Trim, True, True, "", Enums.eDBMS.eAccess, False, False, False) & ",Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",")
            strSQL.Append("Date_Changed=" & strNow & ",Wert_Long=" & FormatValue(_Wert_Long, False, True, "", Enums.eDBMS.eAccess, False, False, False) & ",Wert_Double=" & FormatValue(_Wert_Double, False, True, "", Enums.eDBMS.eAccess, False, False, False) & ",")
            strSQL.Append("Wert_String=" & FormatValue(_Wert_String.Trim, True, True, "", Enums.eDBMS.eAccess, False, False, False) & ",Bewertung_Gutachterlich=" & FormatValue(_Bewertung_Gutachterlich, False, True, "0", Enums.eDBMS.eAccess, False, False, False) & ",Gutachterlich_Begruendung=" & FormatValue(_Gutachterlich_Begruendung.Trim, True, True, "", Enums.eDBMS.eAccess, False, False, False))
            strSQL.Append(" WHERE GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ",", True))

            _App.NetObjects.Query.InitQuery(strSQL.ToString)
        End If

        ' ExecuteNonQuery must report at least one affected row for the save to count.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eAccess
                Case Enums.eDBMS.eMySQL
                Case Enums.eDBMS.ePostGreSQL
                Case Enums.eDBMS.eSQLite
                Case Enums.eDBMS.eSQLServer
                Case Enums.eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End Select

            ' After a successful write the observer and change date are copied onto every row with
            ' the same Art, place, year and Flag_Zeitraum 0; the filter has no ID_KBS condition,
            ' so rows of every KBS are included.
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblFFHBewertung SET GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & strNow & " WHERE ID_Art=" & _ID_Art & " AND GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND Jahr=" & Jahr_Bewertung & " AND Flag_Zeitraum=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            ' _HasChanges is cleared only here, so after a failed write it stays set and a later
            ' Store writes again.
            _HasChanges = False
            Return True
        Else
            ' On failure the queued Oracle CLOB update is discarded before False is returned.
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eAccess
                Case Enums.eDBMS.eMySQL
                Case Enums.eDBMS.ePostGreSQL
                Case Enums.eDBMS.eSQLite
                Case Enums.eDBMS.eSQLServer
                Case Enums.eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select

            Return False
        End If
    End Function

End Class
