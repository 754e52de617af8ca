' Loads, edits and writes back one Bewertung record of tblFFHLRTBewertung, identified either by
' its GUID or by the combination of ID_KBSLRT, ID_LRT, place GUID and year, together with the list
' of ID_LRTArt values linked to it in tblFFHLRTBewertungArten. Construction, or setting
' Application or GUID_Bewertung, runs ReadFromDatabase, which resets the fields, reads one joined
' row, loads the mapping and then runs CheckData. Setters raise _HasChanges only when a value
' really differs, and the numeric setters rederive the Bewertung from Grenze_A and Grenze_C
' through GetFFHBewertung. Store then checks the key fields, deletes a record that has become
' empty, runs CheckData, inserts or updates the row and finally synchronises the mapping table.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Public Class clsFFHLRTBewertung
#Region "Members"
    ''' <summary>
    ''' Supplies the connection, transaction, timeout, DBMS kind and helper objects for every query;
    ''' ReadFromDatabase, Delete and Store stop early when its connection is Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing
    Private _ID_Bewertung As Integer = 0
    ''' <summary>
    ''' Key of the stored row; while it is empty the object stands for a record not yet written, and
    ''' Store creates a new key for it.
    ''' </summary>
    Private _GUID_Bewertung As String = ""
    Private _ID_LRT As Integer = 0
    Private _ID_KBSLRT As Integer = 0
    Private _GUID_Ort As String = ""
    Private _Jahr As Integer = 0
    Private _GUID_Beobachter As String = ""
    Private _GUID_User As String = ""
    Private _GUID_Import As String = ""
    Private _Bewertung As Integer = 0
    Private _Bewertung_Gutachterlich As Integer = 0
    Private _Gutachterlich_Begruendung As String = ""
    Private _Date_Changed As Date
    Private _Date_Service_Upload As Date
    Private _Date_Service_Download As Date
    Private _Date_Create As Date
    Private _Date_Insert As Date?
    Private _Flag_Service As Boolean = False

    ''' <summary>
    ''' Untyped text value; CheckData copies or parses it into Wert_String, Wert_Double or
    ''' Wert_Long, depending on _ID_DataType, while the typed field is still unset.
    ''' </summary>
    Private _Wert As String = ""
    Private _Wert_Long As Integer? = Nothing
    Private _Wert_Double As Double? = Nothing
    Private _Wert_String As String = ""
    ''' <summary>
    ''' Limits read with the record; the numeric setters and CheckData pass them to GetFFHBewertung,
    ''' and CheckData compares them to tell whether the scale rises from A to C or falls.
    ''' </summary>
    Private _Grenze_A As Double = 0
    Private _Grenze_C As Double = 0
    ''' <summary>
    ''' Decides which typed value field is clamped, converted or rated in the setters and in
    ''' CheckData.
    ''' </summary>
    Private _ID_DataType As clsEnums.eFFHDataType = clsEnums.eFFHDataType.DT_Text

    ''' <summary>
    ''' Raised by every setter that changes a value and by CheckData conversions; cleared after a
    ''' read, a successful Store or a Delete.
    ''' </summary>
    Private _HasChanges As Boolean = False
    ''' <summary>
    ''' Tracks edits to _IDs_LRTArt apart from the row fields, so Store writes the mapping even when
    ''' the row itself is unchanged.
    ''' </summary>
    Private _HasChanges_MappingArten As Boolean = False
    Private _ID_LRTArtenliste As Integer = 0
    ''' <summary>
    ''' IDs mirrored into tblFFHLRTBewertungArten; FillMapping_Arten loads them only when
    ''' _ID_LRTArtenliste is non-zero.
    ''' </summary>
    Private _IDs_LRTArt As New List(Of Integer)

#End Region
#Region "Properties"
    ''' <summary>
    ''' True only when there is no Bewertung, no expert Bewertung, no reasoning, no value of any
    ''' type and no mapped ID; key fields, observer and user are not considered. Store deletes a
    ''' stored record once it reports empty.
    ''' </summary>
    Public ReadOnly Property IsEmpty As Boolean
        Get
            If _Bewertung > 0 Then Return False
            If _Bewertung_Gutachterlich > 0 Then Return False
            If _Gutachterlich_Begruendung.Trim <> "" Then Return False

            If _Wert.Trim <> "" Then Return False
            If _Wert_String.Trim <> "" Then Return False
            If _Wert_Long.HasValue = True Then Return False
            If _Wert_Double.HasValue = True Then Return False
            If _IDs_LRTArt.Count > 0 Then Return False
            Return True
        End Get
    End Property
    ''' <summary>
    ''' The getter hands out the internal list, so changes made directly on it bypass
    ''' _HasChanges_MappingArten.
    ''' </summary>
    Public Property Mapping_Arten As List(Of Integer)
        Get
            Return _IDs_LRTArt
        End Get
        Set(value As List(Of Integer))
            ' The two loops compare the lists as sets, so order and duplicates do not count: [2,5]
            ' against a new [5,2,2] is no change, and the old list is kept.
            Dim HasChanged As Boolean = False

            For Each idx As Integer In value
                If _IDs_LRTArt.Contains(idx) = False Then
                    HasChanged = True
                End If

            Next

            For Each idx As Integer In _IDs_LRTArt
                If value.Contains(idx) = False Then
                    HasChanged = True
                End If

            Next

            If HasChanged = True Then
                ' The caller's list object itself is kept rather than a copy, so later edits the
                ' caller makes to it appear here without raising the flag.
                _IDs_LRTArt = value
                _HasChanges_MappingArten = True
            End If
        End Set
    End Property
    Public ReadOnly Property Mapping_Arten_INSQL As String
        Get
            ' Loads the stored mapping lazily when nothing is held and nothing was edited; after
            ' Mapping_Arten_Clear the flag is set, so an emptied list gives an empty string
            ' instead of a reload.
            If _IDs_LRTArt.Count = 0 AndAlso _HasChanges_MappingArten = False Then FillMapping_Arten()
            ' Builds the comma list for an SQL IN clause, e.g. IDs 3, 7 and 12 give "3,7,12".
            Dim sreturn As New StringBuilder
            For Each idx As Integer In _IDs_LRTArt
                If sreturn.Length > 0 Then sreturn.Append(",")
                sreturn.Append(idx)
            Next
            Return sreturn.ToString
        End Get
    End Property
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning the application re-reads the record through it, so unsaved edits are
            ' replaced when a row is found.
            _App = value
            ReadFromDatabase()
        End Set
    End Property
    Public Property GUID_Import As String
        Get
            Return FormatGUID_Std(_GUID_Import)
        End Get
        Set(value As String)
            ' The default Guid value is turned into an empty string so that both forms mean no
            ' import key.
            Dim emptyGuid As Guid = Nothing
            If GUID_Equal(emptyGuid.ToString, value) = True Then
                value = ""
            End If
            ' The comparison uses the untrimmed input, while the stored form is trimmed and passed
            ' through FormatGUID_Std.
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
    Public ReadOnly Property ID_LRTArtenliste As Integer
        Get
            Return _ID_LRTArtenliste
        End Get
    End Property
    Public Property GUID_Bewertung As String
        Get
            Return _GUID_Bewertung
        End Get
        Set(value As String)
            ' The ID is reset first because ClearData does not touch it; a key that matches no row
            ' leaves ID_Bewertung at 0. An empty key with ID_KBSLRT 0 makes ReadFromDatabase
            ' return at once, so the other fields keep their old values.
            _GUID_Bewertung = value
            _ID_Bewertung = 0
            ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property
    Public ReadOnly Property HasChanges_MappingArten As Boolean
        Get
            Return _HasChanges_MappingArten
        End Get
    End Property
    Public Property ID_LRT As Integer
        Get
            Return _ID_LRT
        End Get
        Set(value As Integer)
            ' Like the other key and value setters, this raises _HasChanges only when the value
            ' differs, so reassigning the same value does not cause a write.
            If _ID_LRT = value Then Exit Property
            _ID_LRT = value
            _HasChanges = True
        End Set
    End Property
    Public Property ID_KBSLRT As Integer
        Get
            Return _ID_KBSLRT
        End Get
        Set(value As Integer)
            If _ID_KBSLRT = value Then Exit Property
            _ID_KBSLRT = value
            _HasChanges = True
        End Set
    End Property
    Public Property GUID_Ort As String
        Get
            Return _GUID_Ort
        End Get
        Set(value As String)
            ' Equality is decided by GUID_Equal rather than by plain string comparison.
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
    ''' Private alias of _Jahr used wherever the year enters SQL or CanStore.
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
    ''' The colour follows only _Bewertung, not Bewertung_Gutachterlich; 0 and every value outside 1
    ''' to 3 give the fallback colour.
    ''' </summary>
    Public ReadOnly Property Bewertung_Color As Drawing.Color
        Get
            Select Case _Bewertung
                Case 1 : Return Drawing.Color.FromArgb(188, 212, 134)
                Case 2 : Return Drawing.Color.FromArgb(251, 240, 139)
                Case 3 : Return Drawing.Color.FromArgb(255, 157, 157)
                Case Else : Return Drawing.Color.FromArgb(255, 255, 255)

            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the same 1 to 3 cases as Bewertung_Color; 0 and any other value give the fallback text.
    ''' </summary>
    Public ReadOnly Property Bewertung_Text As String
        Get
            Select Case _Bewertung
                Case 1 : Return "hervorragend"
                Case 2 : Return "gut"
                Case 3 : Return "mittel bis schlecht"
                Case Else : Return "keine Bewertung vorhanden"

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
    Public ReadOnly Property Date_Create As Date
        Get
            Return _Date_Create
        End Get
    End Property
    Public ReadOnly Property Date_Insert As Date
        Get
            ' A null insert date reads as 1 January 1900, the same value ClearData assigns.
            Return _Date_Insert.GetValueOrDefault(New Date(1900, 1, 1))
        End Get
    End Property
    Public ReadOnly Property Flag_Service As Boolean
        Get
            Return _Flag_Service
        End Get
    End Property
    Public Property Wert As String
        Get
            Return _Wert
        End Get
        Set(value As String)
            ' Both the comparison and the stored value are trimmed, so "abc " and "abc" count as
            ' equal and no change is flagged.
            If Is_Equal(_Wert.Trim, value.Trim) = True Then Exit Property
            _Wert = value.Trim
            _HasChanges = True
        End Set
    End Property
    Public Property Gutachterlich_Begruendung As String
        Get
            Return _Gutachterlich_Begruendung
        End Get
        Set(value As String)
            ' Truncation to 4000 characters happens before trimming, so a 4010-character text
            ' whose first 4000 characters end in spaces is stored shorter than 4000.
            If value.Length > 4000 Then value = value.Substring(0, 4000)
            If Is_Equal(_Gutachterlich_Begruendung.Trim, value.Trim) = True Then Exit Property
            _Gutachterlich_Begruendung = value.Trim
            _HasChanges = True
        End Set
    End Property
    Public Property Wert_String As String
        Get
            Return _Wert_String
        End Get
        Set(value As String)
            ' The same pattern with a 255-character cap, the length CheckData also uses when it
            ' copies _Wert into Wert_String.
            If value.Length > 255 Then value = value.Substring(0, 255)
            If Is_Equal(_Wert_String.Trim, value.Trim) = True Then Exit Property
            _Wert_String = value.Trim
            _HasChanges = True
        End Set
    End Property
    Public Property Wert_Double As Double?
        Get
            Return _Wert_Double
        End Get
        Set(value As Double?)
            If Nullable_Equal(_Wert_Double, value) = True Then Exit Property
            Select Case _ID_DataType
                Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Zusatzinfo_Prozent, eFFHDataType.DT_Zusatzinfo_Prozent_UG, eFFHDataType.DT_Zusatzinfo_Prozent_TG, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_Wert_Optional
                    ' For the percentage types the value is clamped to 0..1, so 1.5 becomes 1 and
                    ' -0.2 becomes 0; with Nothing both comparisons yield Nothing, which If treats
                    ' as false, so Nothing is kept.
                    If value > 1 Then value = 1
                    If value < 0 Then value = 0
                    _Wert_Double = value
                Case Else
                    _Wert_Double = value
            End Select
            _HasChanges = True

            ' Only DT_Double and DT_Prozent rederive _Bewertung from the new value and the limits;
            ' a result of 0 or less keeps the previous Bewertung, and the other percentage types
            ' are clamped but not rated.
            Select Case _ID_DataType
                Case eFFHDataType.DT_Double, eFFHDataType.DT_Prozent
                    Dim Bewertung As Integer = _App.NetObjects.Functions.GetFFHBewertung(_Wert_Double, _Grenze_A, _Grenze_C)
                    If Bewertung > 0 Then _Bewertung = Bewertung
                Case Else

            End Select

        End Set
    End Property
    Public Property Wert_Long As Integer?
        Get
            Return _Wert_Long
        End Get
        Set(value As Integer?)
            If Nullable_Equal(_Wert_Long, value) = True Then Exit Property
            _Wert_Long = value
            _HasChanges = True
            ' Only DT_Integer rederives _Bewertung here; as with Wert_Double, a result of 0 or
            ' less keeps the previous Bewertung.
            Select Case _ID_DataType
                Case eFFHDataType.DT_Integer
                    Dim Bewertung As Integer = _App.NetObjects.Functions.GetFFHBewertung(_Wert_Long, _Grenze_A, _Grenze_C)
                    If Bewertung > 0 Then _Bewertung = Bewertung
                Case Else

            End Select
        End Set
    End Property
#End Region
#Region "Functions/Subs"
    ''' <summary>
    ''' Loads by key; an empty key with ID_KBSLRT still 0 means nothing is read and all fields keep
    ''' their defaults.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Bewertung As String)
        _App = Application
        _GUID_Bewertung = GUID_Bewertung
        ReadFromDatabase()
    End Sub
    Public Sub New(Application As clsApplication, ID_KBSLRT As Integer, ID_LRT As Integer, GUID_Ort As String, Jahr As Integer)
        _App = Application
        _ID_KBSLRT = ID_KBSLRT
        _ID_LRT = ID_LRT
        _GUID_Ort = GUID_Ort
        ' _Jahr must be set before the lookup because Jahr_Bewertung reads it for the WHERE
        ' clause.
        _Jahr = Jahr
        ' Looks up an existing row for the four key fields; when none exists the GUID stays empty
        ' and ReadFromDatabase takes its tblFFHKBSLRT branch instead.
        _GUID_Bewertung = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Bewertung", "tblFFHLRTBewertung", "ID_LRT=" & ID_LRT & " AND ID_KBSLRT=" & ID_KBSLRT & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",") & " AND Jahr=" & Jahr_Bewertung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "").ToString
        ReadFromDatabase()
        ' ReadFromDatabase already restores the key fields for an unsaved record; this repeats
        ' that with the constructor arguments themselves.
        If GUID_Empty(_GUID_Bewertung) = True Then
            _ID_KBSLRT = ID_KBSLRT
            _ID_LRT = ID_LRT
            _GUID_Ort = GUID_Ort
            _Jahr = Jahr
        End If
    End Sub
    ''' <summary>
    ''' Always returns True; whether the read found a row is not reported.
    ''' </summary>
    Public Function RealodData() As Boolean
        ReadFromDatabase()
        Return True
    End Function
    ''' <summary>
    ''' The key fields are saved first because ClearData wipes them before the query runs, and the
    ''' saved copies are put back when the record has no key.
    ''' </summary>
    Private Sub ReadFromDatabase()
        Dim sql As New StringBuilder
        Dim iKBSLRT As Integer = _ID_KBSLRT
        Dim iLRT As Integer = _ID_LRT
        Dim strOrt As String = _GUID_Ort
        Dim iJahr As Integer = _Jahr
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' Without a key and without a criterion nothing can be queried, and the method returns
        ' before ClearData, so the current fields survive untouched.
        If GUID_Empty(_GUID_Bewertung) = True AndAlso _ID_KBSLRT = 0 Then Exit Sub

        If GUID_Empty(_GUID_Bewertung) = False Then
            sql.Append("SELECT * FROM tblFFHLRTBewertung ")
            sql.Append("LEFT OUTER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
            sql.Append("WHERE GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ","))
        Else
            ' For an unsaved record the tblFFHKBSLRT row is read and a rating row is joined only
            ' if it matches the place, year and LRT, so a row still comes back when no rating
            ' exists and the fields below are filled from it.
            sql.Append("SELECT * FROM tblFFHKBSLRT ")
            sql.Append("LEFT OUTER JOIN tblFFHLRTBewertung ON tblFFHKBSLRT.ID_KBSLRT = tblFFHLRTBewertung.ID_KBSLRT ")
            sql.Append("AND (tblFFHLRTBewertung.GUID_Bewertung IS NULL ")
            sql.Append("OR (tblFFHLRTBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",") & " AND ")
            sql.Append("tblFFHLRTBewertung.Jahr=" & Jahr_Bewertung & " AND ")
            sql.Append("tblFFHLRTBewertung.ID_LRT=" & ID_LRT & "))")
            sql.Append("WHERE tblFFHKBSLRT.ID_KBSLRT=" & _ID_KBSLRT)
        End If

        ClearData()
        Dim ds As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sql.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
        ' Only a result of exactly one row is loaded; zero or several rows leave the fields as
        ' ClearData set them.
        If ds.Tables(0).Rows.Count = 1 Then
            _ID_Bewertung = NZ(ds.Tables(0).Rows(0).Item("ID_Bewertung"), 0)
            _GUID_Bewertung = FormatGUID_Std(NZ(ds.Tables(0).Rows(0).Item("GUID_Bewertung").ToString, ""))
            _GUID_Import = FormatGUID_Std(NZ(ds.Tables(0).Rows(0).Item("GUID_Import").ToString, ""))
            _ID_LRT = NZ(ds.Tables(0).Rows(0).Item("ID_LRT"), 0)
            _ID_KBSLRT = NZ(ds.Tables(0).Rows(0).Item("ID_KBSLRT"), 0)
            _GUID_Ort = FormatGUID_Std(NZ(ds.Tables(0).Rows(0).Item("GUID_Ort").ToString, ""))
            _Jahr = NZ(ds.Tables(0).Rows(0).Item("Jahr"), 0)
            _GUID_Beobachter = FormatGUID_Std(NZ(ds.Tables(0).Rows(0).Item("GUID_Beobachter").ToString, ""))
            _GUID_User = FormatGUID_Std(NZ(ds.Tables(0).Rows(0).Item("GUID_User").ToString, ""))
            _Bewertung = NZ(ds.Tables(0).Rows(0).Item("Bewertung"), 0)
            _Bewertung_Gutachterlich = NZ(ds.Tables(0).Rows(0).Item("Bewertung_Gutachterlich"), 0)
            _Gutachterlich_Begruendung = NZ(ds.Tables(0).Rows(0).Item("Gutachterlich_Begruendung"), "")
            _Wert = NZ(ds.Tables(0).Rows(0).Item("Wert"), "")
            _Flag_Service = NZ(ds.Tables(0).Rows(0).Item("Flag_Service"), 0)
            _Date_Changed = NZ(ds.Tables(0).Rows(0).Item("Date_Changed"), Nothing)
            ' When the column yields Date.MinValue the current time is used instead, so these two
            ' dates never read as MinValue after a loaded row.
            If _Date_Changed = Date.MinValue Then _Date_Changed = Now
            _Date_Create = NZ(ds.Tables(0).Rows(0).Item("Date_Create"), Nothing)
            If _Date_Create = Date.MinValue Then _Date_Create = Now
            _Date_Insert = DBValueToNullableDate(ds.Tables(0).Rows(0).Item("Date_Insert"))

            _Date_Service_Upload = NZ(ds.Tables(0).Rows(0).Item("Date_Service_Upload"), Nothing)
            If _Date_Service_Upload.ToString = "01.01.0001 00:00:00" Then _Date_Service_Upload = Nothing
            _Date_Service_Download = NZ(ds.Tables(0).Rows(0).Item("Date_Service_Download"), Nothing)
            If _Date_Service_Download.ToString = "01.01.0001 00:00:00" Then _Date_Service_Download = Nothing

            ' Null columns leave the typed values at Nothing, which lets IsEmpty and CheckData
            ' tell a missing value from 0.
            If Not ds.Tables(0).Rows(0).Item("Wert_Double") Is DBNull.Value Then _Wert_Double = CDbl_DE(NZ(ds.Tables(0).Rows(0).Item("Wert_Double"), 0).ToString.Replace(".", ","))
            If Not ds.Tables(0).Rows(0).Item("Wert_Long") Is DBNull.Value Then _Wert_Long = NZ(ds.Tables(0).Rows(0).Item("Wert_Long"), 0)
            _Wert_String = NZ(ds.Tables(0).Rows(0).Item("Wert_String"), "").ToString

            _Grenze_A = CDbl_DE(NZ(ds.Tables(0).Rows(0).Item("Grenze_A"), 0))
            _Grenze_C = CDbl_DE(NZ(ds.Tables(0).Rows(0).Item("Grenze_C"), 0))
            _ID_DataType = NZ(ds.Tables(0).Rows(0).Item("ID_DataType"), 5)

            _ID_LRTArtenliste = CDbl_DE(NZ(ds.Tables(0).Rows(0).Item("ID_LRTArtenliste"), 0))

            ' Reset before FillMapping_Arten and CheckData; CheckData may raise it again when it
            ' converts _Wert, so a freshly read record can report HasChanges.
            _HasChanges = False
            FillMapping_Arten()
        End If
        ' A record that is not yet stored keeps its key fields from before the reload.
        If GUID_Empty(_GUID_Bewertung) = True Then
            _ID_KBSLRT = iKBSLRT
            _ID_LRT = iLRT
            _GUID_Ort = strOrt
            _Jahr = iJahr
        End If
        ' Runs after every read that gets past the early exits, including when no row was found.
        CheckData()

        If Not ds Is Nothing Then
            ds.Dispose()
            ds = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Empties the current list object in place and then replaces it with the stored IDs for this
    ''' key, clearing the mapping flag; without a key or without an ID_LRTArtenliste the list stays
    ''' empty.
    ''' </summary>
    Private Sub FillMapping_Arten()
        _IDs_LRTArt.Clear()
        If GUID_Empty(_GUID_Bewertung) = True Then Exit Sub
        If _ID_LRTArtenliste = 0 Then Exit Sub
        _IDs_LRTArt = _App.NetObjects.Functions.GetFFHLRTBewertungArten(_App, _GUID_Bewertung)
        _HasChanges_MappingArten = False
    End Sub
    ''' <summary>
    ''' Resets every loaded field and both change flags, but leaves _GUID_Bewertung and
    ''' _ID_Bewertung untouched; callers that need another key set it themselves.
    ''' </summary>
    Private Sub ClearData()
        _ID_LRT = 0
        _ID_KBSLRT = 0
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
        _ID_LRTArtenliste = 0
        _IDs_LRTArt.Clear()
        _HasChanges = False
        _HasChanges_MappingArten = False

    End Sub
    ''' <summary>
    ''' A row needs a place, a year, an LRT and a criterion; Store refuses to write without them,
    ''' even to delete a record that has become empty.
    ''' </summary>
    Public Function CanStore() As Boolean
        If GUID_Empty(_GUID_Ort) = True Then Return False
        If Jahr_Bewertung = 0 Then Return False
        If ID_LRT = 0 Then Return False
        If _ID_KBSLRT = 0 Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Adding an ID already present, removing one that is absent, or clearing an empty list changes
    ''' nothing and leaves the mapping flag as it was.
    ''' </summary>
    Public Sub Mapping_Arten_Add(ID_LRTArt As Integer)
        If _IDs_LRTArt.Contains(ID_LRTArt) = True Then Exit Sub
        _IDs_LRTArt.Add(ID_LRTArt)
        _HasChanges_MappingArten = True
    End Sub
    Public Sub Mapping_Arten_Remove(ID_LRTArt As Integer)
        If _IDs_LRTArt.Contains(ID_LRTArt) = False Then Exit Sub
        _IDs_LRTArt.Remove(ID_LRTArt)
        _HasChanges_MappingArten = True
    End Sub
    Public Sub Mapping_Arten_Clear()
        If _IDs_LRTArt.Count = 0 Then Exit Sub
        _IDs_LRTArt.Clear()
        _HasChanges_MappingArten = True
    End Sub
    ''' <summary>
    ''' The mapping rows and the deleted-records entry are handled only when the main DELETE removed
    ''' at least one row; ClearData then wipes the fields, while the key remains set.
    ''' </summary>
    Public Sub Delete()
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertung WHERE GUID_Bewertung=" &
                                              FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ","), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung=" &
                                           FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ","), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            clsGlobalFunctions.InsertToDeletedRecords(_App, _GUID_Bewertung, 0)

            ClearData()
            _HasChanges = False
            _HasChanges_MappingArten = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the typed value field from _Wert or, for the rated numeric types, from the Bewertung
    ''' and the limits, but only while that field is still unset; DT_Auswahl and types not listed
    ''' are left alone.
    ''' </summary>
    Public Sub CheckData()
        Dim Grenzen As Double = 0
        Dim Grenzen_int As Integer = 0
        Dim Bewertung_int As Integer = 0

        Select Case _ID_DataType
            Case eFFHDataType.DT_Text, eFFHDataType.DT_Text_ohne_Bewertung
                ' A text in _Wert is copied into an empty Wert_String, capped at 255 characters
                ' like the setter.
                If _Wert_String.Trim = "" AndAlso _Wert.Trim <> "" Then
                    _Wert_String = _Wert.Trim
                    If _Wert_String.Length > 255 Then
                        _Wert_String = _Wert_String.Substring(0, 255)
                    End If
                    _HasChanges = True
                End If
            Case eFFHDataType.DT_Double_ohne_Bewertung
                If _Wert_Double.HasValue = False AndAlso IsNumber(_Wert.Trim) = True Then
                    _Wert_Double = CDbl_DE(_Wert.Trim)
                    _HasChanges = True
                End If

            Case eFFHDataType.DT_Double
                If _Wert_Double.HasValue = False AndAlso IsNumber(_Wert.Trim) = True Then
                    _Wert_Double = CDbl_DE(_Wert.Trim)
                    _HasChanges = True
                End If

                ' With no value but a Bewertung, a representative value is derived: rising limits
                ' A 10 and C 20 give 9.9, 15 or 20.1 for Bewertung 1, 2 or 3; falling limits A 20
                ' and C 10 give 9.9 for Bewertung 3. The value is kept only if GetFFHBewertung
                ' maps it back to the same Bewertung.
                If _Wert_Double.HasValue = False AndAlso _Bewertung > 0 AndAlso (_Grenze_A <> 0 OrElse _Grenze_C <> 0) Then

                    If _Grenze_A < _Grenze_C Then
                        Select Case _Bewertung
                            Case 1 : Grenzen = _Grenze_A - 0.1
                            Case 2 : Grenzen = (_Grenze_A + _Grenze_C) / 2
                            Case 3 : Grenzen = _Grenze_C + 0.1
                        End Select
                    Else
                        Select Case _Bewertung
                            Case 1 : Grenzen = _Grenze_A + 0.1
                            Case 2 : Grenzen = (_Grenze_A + _Grenze_C) / 2
                            Case 3 : Grenzen = _Grenze_C - 0.1
                        End Select
                    End If
                    ' A negative candidate is raised to 0 before the check, e.g. rising limits
                    ' with A 0.05 and Bewertung 1 give -0.05, which becomes 0.
                    If Grenzen < 0 Then Grenzen = 0

                    Bewertung_int = _App.NetObjects.Functions.GetFFHBewertung(Grenzen, _Grenze_A, _Grenze_C)
                    If Bewertung_int = _Bewertung Then
                        _Wert_Double = Grenzen
                        _HasChanges = True
                    End If
                End If

            Case eFFHDataType.DT_Integer_ohne_Bewertung
                If _Wert_Long.HasValue = False AndAlso IsNumber(_Wert.Trim) = True Then
                    _Wert_Long = _Wert.Trim
                    _HasChanges = True
                End If

            Case eFFHDataType.DT_Integer
                If _Wert_Long.HasValue = False AndAlso IsNumber(_Wert.Trim) = True Then
                    _Wert_Long = _Wert.Trim
                    _HasChanges = True
                End If

                ' The integer variant uses steps of 1, and the midpoint goes through an implicit
                ' Integer conversion that rounds half to even: A 10 and C 15 give 12.5, stored as
                ' 12.
                If _Wert_Long.HasValue = False AndAlso _Bewertung > 0 AndAlso (_Grenze_A <> 0 OrElse _Grenze_C <> 0) Then


                    If _Grenze_A < _Grenze_C Then
                        Select Case _Bewertung
                            Case 1 : Grenzen_int = _Grenze_A - 1
                            Case 2 : Grenzen_int = (_Grenze_A + _Grenze_C) / 2
                            Case 3 : Grenzen_int = _Grenze_C + 1
                        End Select
                    Else
                        Select Case _Bewertung
                            Case 1 : Grenzen_int = _Grenze_A + 1
                            Case 2 : Grenzen_int = (_Grenze_A + _Grenze_C) / 2
                            Case 3 : Grenzen_int = _Grenze_C - 1
                        End Select
                    End If
                    If Grenzen_int < 0 Then Grenzen_int = 0

                    Bewertung_int = _App.NetObjects.Functions.GetFFHBewertung(Grenzen_int, _Grenze_A, _Grenze_C)
                    If Bewertung_int = _Bewertung Then
                        _Wert_Long = Grenzen_int
                        _HasChanges = True
                    End If
                End If
            Case eFFHDataType.DT_Prozent_ohne_Bewertung
                ' A number above 1 is read as a percentage: "45" becomes 0.45, "150" becomes 1.5
                ' and is clamped to 1, while "1" stays 1.
                If _Wert_Double.HasValue = False AndAlso IsNumber(_Wert.Trim) = True Then
                    If CDbl_DE(_Wert.Trim) > 1 Then
                        _Wert_Double = CDbl_DE(_Wert.Trim) / 100
                    Else
                        _Wert_Double = CDbl_DE(_Wert.Trim)
                    End If
                    If _Wert_Double > 1 Then _Wert_Double = 1
                    If _Wert_Double < 0 Then _Wert_Double = 0
                    _HasChanges = True
                End If


            Case eFFHDataType.DT_Prozent
                If _Wert_Double.HasValue = False AndAlso IsNumber(_Wert.Trim) = True Then
                    If CDbl_DE(_Wert.Trim) > 1 Then
                        _Wert_Double = CDbl_DE(_Wert.Trim) / 100
                    Else
                        _Wert_Double = CDbl_DE(_Wert.Trim)
                    End If
                    If _Wert_Double > 1 Then _Wert_Double = 1
                    If _Wert_Double < 0 Then _Wert_Double = 0
                    _HasChanges = True
                End If

                ' Same derivation as for DT_Double with a step of 0.0000001 and the result clamped
                ' to 0..1, e.g. limits 0.5 and 0.8 with Bewertung 2 give 0.65.
                If _Wert_Double.HasValue = False AndAlso _Bewertung > 0 AndAlso (_Grenze_A <> 0 OrElse _Grenze_C <> 0) Then

                    If _Grenze_A < _Grenze_C Then
                        Select Case _Bewertung
                            Case 1 : Grenzen = _Grenze_A - 0.0000001
                            Case 2 : Grenzen = (_Grenze_A + _Grenze_C) / 2
                            Case 3 : Grenzen = _Grenze_C + 0.0000001
                        End Select
                    Else
                        Select Case _Bewertung
                            Case 1 : Grenzen = _Grenze_A + 0.0000001
                            Case 2 : Grenzen = (_Grenze_A + _Grenze_C) / 2
                            Case 3 : Grenzen = _Grenze_C - 0.0000001
                        End Select
                    End If
                    If Grenzen > 1 Then Grenzen = 1
                    If Grenzen < 0 Then Grenzen = 0

                    Bewertung_int = _App.NetObjects.Functions.GetFFHBewertung(Grenzen, _Grenze_A, _Grenze_C)
                    If Bewertung_int = _Bewertung Then
                        _Wert_Double = Grenzen
                        _HasChanges = True
                    End If
                End If
            Case eFFHDataType.DT_Auswahl

        End Select

    End Sub
    ''' <summary>
    ''' Returns True when there is nothing to write, when an empty record is skipped or deleted, or
    ''' when the row write affects at least one row; a missing connection, missing key fields or a
    ''' write that affects no row give False.
    ''' </summary>
    Public Function Store() As Boolean
        Dim sql As New StringBuilder
        If _App.Database.OLEDBConnection Is Nothing Then Return False
        If _HasChanges = False AndAlso _HasChanges_MappingArten = False Then Return True
        ' GUID_User is filled before CanStore and without raising _HasChanges, so it is set even
        ' when the store is later refused.
        If _GUID_User.Trim = "" Then _GUID_User = FormatGUID_Std(_App.User.GUID_User)
        ' One timestamp is taken for every statement of this call, including the group update
        ' after the write.
        Dim sdatum As String = FormatDate(Now, _App.Database.OLEDBConnection, False)
        If CanStore() = False Then Return False
        ' An empty record is not written: one that was never stored just returns True, while a
        ' stored one is deleted.
        If IsEmpty = True Then
            If GUID_Empty(_GUID_Bewertung) = True Then Return True
            Delete()
            Return True
        End If
        ' Runs before the SQL is built so that derived typed values are included in the write.
        CheckData()

        ' The key is created here, before the Oracle CLOB entry below, whose WHERE clause needs
        ' it.
        If _GUID_Bewertung = "" Then _GUID_Bewertung = FormatGUID_Std(Guid.NewGuid.ToString)
        Dim Wert_toStore As String = _Wert.Trim
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eOracle
                ' On Oracle the CLOB helper runs once before this record is queued; a Wert longer
                ' than 4000 characters is queued as a CLOB update for the row and cut to 4000 for
                ' the main statement. The queue runs again after a successful write and is cleared
                ' when the write fails.
                _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                If Wert_toStore.Length > 4000 Then
                    _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblFFHLRTBewertung", "Wert", Wert_toStore, "GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ","))
                    Wert_toStore = Wert_toStore.Substring(0, 4000)
                End If
        End Select

        ' No row with this key means an INSERT with a new ID; otherwise every value column is
        ' overwritten by an UPDATE.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Bewertung", "tblFFHLRTBewertung", "GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ","), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then

            ' The new ID is one above the current maximum, e.g. 41 becomes 42.
            _ID_Bewertung = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Bewertung", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) + 1

            sql.Append("INSERT INTO tblFFHLRTBewertung (")
            sql.Append("GUID_Bewertung,ID_Bewertung,")
            sql.Append("ID_LRT,ID_KBSLRT,GUID_Ort,Jahr,GUID_Beobachter,GUID_User,GUID_Import,Bewertung,Wert,")
            sql.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed,")
            sql.Append("Wert_Long,Wert_Double,Wert_String,Bewertung_Gutachterlich,Gutachterlich_Begruendung")
            sql.Append(") VALUES (")
            sql.Append(FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ",") & "," & _ID_Bewertung & ",")
            sql.Append(_ID_LRT & "," & _ID_KBSLRT & "," & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",") & "," & Jahr_Bewertung & ",")
            sql.Append(FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",") & ",")
            sql.Append(FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",") & "," & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",") & "," & FormatValue(_Bewertung, , , 0) & "," & FormatValue(Wert_toStore.Trim, True, , "") & ",")
            ' Date_Create, Date_Insert and Date_Changed all receive the same timestamp for a new
            ' row.
            sql.Append(FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "," & sdatum & "," & sdatum & "," & sdatum & ",")
            sql.Append(FormatValue(_Wert_Long, , , "") & "," & FormatValue(_Wert_Double, , , "") & "," & FormatValue(_Wert_String.Trim, True, , "") & ",")
            sql.Append(FormatValue(_Bewertung_Gutachterlich, , , 0) & "," & FormatValue(_Gutachterlich_Begruendung.Trim, True, , ""))
            sql.Append(")")
            _App.NetObjects.Query.InitQuery(sql.ToString)
        Else
            ' The UPDATE leaves ID_Bewertung, Date_Create and Date_Insert as stored.
            sql.Append("UPDATE tblFFHLRTBewertung SET ")

            sql.Append("ID_LRT=" & _ID_LRT & ",ID_KBSLRT=" & _ID_KBSLRT & ",GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",") & ",")
            sql.Append("Jahr=" & Jahr_Bewertung & ",")
            sql.Append("GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",") & ",")
            sql.Append("GUID_User=" & FormatGUID(_GUID_User, _App.Database.OLEDBConnection, ",") & ",GUID_Import=" & FormatGUID(_GUID_Import, _App.Database.OLEDBConnection, ",") & ",Bewertung=" & FormatValue(_Bewertung, , , 0) & ",")
            sql.Append("Wert=" & FormatValue(Wert_toStore.Trim, True, , "") & ",Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",")
            sql.Append("Date_Changed=" & sdatum & ",Wert_Long=" & FormatValue(_Wert_Long, , , "") & ",Wert_Double=" & FormatValue(_Wert_Double, , , "") & ",")
            sql.Append("Wert_String=" & FormatValue(_Wert_String.Trim, True, , "") & ",Bewertung_Gutachterlich=" & FormatValue(_Bewertung_Gutachterlich, , , 0) & ",Gutachterlich_Begruendung=" & FormatValue(_Gutachterlich_Begruendung.Trim, True, , ""))
            sql.Append(" WHERE GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ","))
            _App.NetObjects.Query.InitQuery(sql.ToString)
        End If

        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then

            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End Select
            ' Every row with the same LRT, place and year, whatever its criterion, receives this
            ' record's GUID_Beobachter and the same Date_Changed.
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "UPDATE tblFFHLRTBewertung SET GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, _App.Database.OLEDBConnection, ",") & ", Date_Changed=" & sdatum & " WHERE ID_LRT=" & _ID_LRT & " AND GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",") & " AND Jahr=" & Jahr_Bewertung, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            ' The mapping is stored only after the row write succeeded; when the write affects no
            ' row, both the mapping and _HasChanges stay pending for the next Store.
            Store_Mapping_Arten()
            _HasChanges = False
            Return True
        Else
            Select Case _App.Database.DBMS
                Case Enums.eDBMS.eOracle
                    _App.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select
            Return False
        End If

    End Function

    ''' <summary>
    ''' Synchronises the mapping table with the list: stored IDs 3 and 5 against a list of 5 and 8
    ''' delete 3, insert 8 and keep 5. Nothing happens unless the mapping flag is set.
    ''' </summary>
    Public Sub Store_Mapping_Arten()
        If _IDs_LRTArt Is Nothing Then Exit Sub
        If _HasChanges_MappingArten = False Then Exit Sub
        ' The flag is set at this point, so Mapping_Arten_INSQL never reloads here; an empty list
        ' gives "" and removes every mapping row for the key.
        Dim inSQL As String = Mapping_Arten_INSQL
        If inSQL.Trim = "" Then
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ","), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
        Else
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "DELETE FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ",") & " AND NOT ID_LRTArt IN (" & inSQL & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
        End If
        For Each idx As Integer In _IDs_LRTArt
            ' Each ID is counted first so an existing row is not inserted twice; this costs one
            ' count and at most one insert per ID.
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblFFHLRTBewertungArten", "GUID_Bewertung=" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ",") & " AND ID_LRTArt=" & idx, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) = 0 Then
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, "INSERT INTO tblFFHLRTBewertungArten (GUID_Bewertung,ID_LRTArt) VALUES (" & FormatGUID(_GUID_Bewertung, _App.Database.OLEDBConnection, ",") & "," & idx & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End If
        Next
        _HasChanges_MappingArten = False

    End Sub
#End Region
End Class
