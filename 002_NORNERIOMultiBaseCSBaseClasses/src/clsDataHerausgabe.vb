' Holds per-species, per-cell and per-import-field data in memory. Two classes map a Bundesland
' enum value to an integer ID, using the entry under key 20016 when no entry exists for the
' requested state, and 0 when neither exists. clsImportTargetField describes one import target
' column whose FieldType setter also fixes its text length. clsRangeListItem and clsRasterDataItem
' gather finds and derive years, dates, counts and joined strings from them, while clsSPAData
' keeps the highest counts seen over repeated SetData calls; no instance shares state with
' another.
Imports NORNERIO.Standard.Components

Public Class clsArtDataHerausgabe
    ''' <summary>
    ''' Keyed by the integer value of an eBundeslaender member, so the enum converts implicitly on
    ''' both set and lookup; each state holds at most one ID.
    ''' </summary>
    Private _IDs_Herausgabegenauigkeit As New Dictionary(Of Integer, Integer)
    Public Property ID_Art As Integer
    Public Sub New()
        ID_Art = 0
    End Sub
    ''' <summary>
    ''' Overwrites any earlier ID for the same state: the old entry is removed first because
    ''' Dictionary.Add throws on an existing key.
    ''' </summary>
    Public Sub Set_ID_Herausgabegenauigkeit(ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender, ID_Herausgabegenauigkeit As Integer)
        If _IDs_Herausgabegenauigkeit.ContainsKey(ID_Bundesland) Then
            _IDs_Herausgabegenauigkeit.Remove(ID_Bundesland)
        End If
        _IDs_Herausgabegenauigkeit.Add(ID_Bundesland, ID_Herausgabegenauigkeit)
    End Sub

    ''' <summary>
    ''' Looks up the state's own ID first, then the entry stored under key 20016, then returns 0;
    ''' for example, with only 20016 set to 4, any state without its own entry yields 4.
    ''' </summary>
    Public Function Get_ID_Herausgabegenauigkeit(ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As Integer
        If _IDs_Herausgabegenauigkeit.ContainsKey(ID_Bundesland) Then
            Return _IDs_Herausgabegenauigkeit.Item(ID_Bundesland)
        Else
            If _IDs_Herausgabegenauigkeit.ContainsKey(20016) Then
                Return _IDs_Herausgabegenauigkeit.Item(20016)
            Else
                Return 0
            End If
        End If

    End Function

End Class
Public Class clsArtDataVerwendung
    Private _IDs_Verwendung As New Dictionary(Of Integer, Integer)
    Public Property ID_Art As Integer
    Public Sub New()
        ID_Art = 0
    End Sub
    ''' <summary>
    ''' Same replace-on-set behaviour as Set_ID_Herausgabegenauigkeit: the existing entry is removed
    ''' so that Add does not throw on a duplicate key.
    ''' </summary>
    Public Sub Set_ID_Verwendung(ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender, ID_Verwendung As Integer)
        If _IDs_Verwendung.ContainsKey(ID_Bundesland) Then
            _IDs_Verwendung.Remove(ID_Bundesland)
        End If
        _IDs_Verwendung.Add(ID_Bundesland, ID_Verwendung)
    End Sub

    ''' <summary>
    ''' Resolves in three steps: the state's own entry, then the entry under key 20016, then 0 when
    ''' neither is present.
    ''' </summary>
    Public Function Get_ID_Verwendung(ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As Integer
        If _IDs_Verwendung.ContainsKey(ID_Bundesland) Then
            Return _IDs_Verwendung.Item(ID_Bundesland)
        Else
            If _IDs_Verwendung.ContainsKey(20016) Then
                Return _IDs_Verwendung.Item(20016)
            Else
                Return 0
            End If
        End If

    End Function

End Class

Public Class clsImportTargetField
    Public Property FieldName As String
    Public Property TextFieldLength As Integer
    ''' <summary>
    ''' Starts as Data_Boolean, and this initializer bypasses the FieldType setter, so
    ''' TextFieldLength stays at its own value until FieldType is assigned.
    ''' </summary>
    Private _FieldType As clsEnums.eImportTargetFieldType = clsEnums.eImportTargetFieldType.Data_Boolean
    Public Property Caption As String
    Public Property ComboDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp
    Public Property CaptionImportFile As String
    Public Property ID_UF As Integer
    ''' <summary>
    ''' Gives a case- and whitespace-insensitive identifier, e.g. " Name " and "NAME" both give
    ''' "NAME"; FieldName must not be Nothing here.
    ''' </summary>
    Public ReadOnly Property Key As String
        Get
            Return FieldName.Trim.ToUpper
        End Get
    End Property
    ''' <summary>
    ''' Builds a fresh list on each read in the order FieldName, Caption, then any additional
    ''' captions, all trimmed; duplicates are not removed, and Caption must not be Nothing.
    ''' </summary>
    Public ReadOnly Property ImportFieldCaptions As List(Of String)
        Get
            Dim r As New List(Of String)
            r.Add(FieldName.Trim)
            r.Add(Caption.Trim)
            If _AdditionalImportFieldCaptions IsNot Nothing Then
                For Each c As String In _AdditionalImportFieldCaptions
                    r.Add(c.Trim)
                Next
            End If
            Return r
        End Get
    End Property

    Private _AdditionalImportFieldCaptions As List(Of String) = Nothing

    ''' <summary>
    ''' Setting the type also resets TextFieldLength: 255 for Data_String and
    ''' Data_With_Reference_ID, 0 for every other type, so any custom length must be assigned after
    ''' the type.
    ''' </summary>
    Public Property FieldType As clsEnums.eImportTargetFieldType
        Get
            Return _FieldType
        End Get
        Set(value As clsEnums.eImportTargetFieldType)
            _FieldType = value
            Select Case value
                Case clsEnums.eImportTargetFieldType.Data_String, clsEnums.eImportTargetFieldType.Data_With_Reference_ID
                    TextFieldLength = 255
                Case Else
                    TextFieldLength = 0
            End Select
        End Set
    End Property

    Public Sub New()
        FieldName = ""
        TextFieldLength = 0
        Caption = ""
        ComboDatasetTyp = Nothing
        CaptionImportFile = ""
        ID_UF = 0
    End Sub
    ''' <summary>
    ''' The field name doubles as Caption and CaptionImportFile, and FieldType is set through the
    ''' property so that TextFieldLength follows the type.
    ''' </summary>
    Public Sub New(FieldName As String, FieldType As clsEnums.eImportTargetFieldType)
        Me.FieldName = ""
        TextFieldLength = 0
        Caption = ""
        ComboDatasetTyp = Nothing
        CaptionImportFile = ""
        ID_UF = 0
        Me.FieldName = FieldName
        Caption = FieldName
        CaptionImportFile = FieldName
        Me.FieldType = FieldType
    End Sub

    ''' <summary>
    ''' TextFieldLength is copied after FieldType because the FieldType setter overwrites the
    ''' length; reversing the two lines would replace a custom length with 255 or 0. The additional
    ''' import captions are not part of the copy.
    ''' </summary>
    Public Function Copy() As clsImportTargetField
        Dim d As New clsImportTargetField
        With d
            .FieldName = FieldName
            .Caption = Caption
            .CaptionImportFile = CaptionImportFile
            .FieldType = FieldType
            .TextFieldLength = TextFieldLength
            .ComboDatasetTyp = ComboDatasetTyp
            .ID_UF = ID_UF
        End With
        Return d
    End Function
End Class

Public Class clsRangeListArt
    Public Sub New()
    End Sub
    Public ID_Art As Integer
    ''' <summary>
    ''' Items are keyed by a string chosen by the caller; the class itself applies no rule to those
    ''' keys.
    ''' </summary>
    Public RangeListItems As New Dictionary(Of String, clsRangeListItem)
End Class
Public Class clsRangeListItem
    Public Sub New()
        Jahre = New Dictionary(Of Integer, Integer)
        IDs_Reproduktion = New List(Of Integer)
        NachweisjahreList = New List(Of Integer)
    End Sub
    Public Anzahl As Integer
    Public RasterItemName As String
    Public RasterItemValue As String
    Public RasterValue As Integer
    Public Jahre As Dictionary(Of Integer, Integer)
    Public IDs_Reproduktion As List(Of Integer)
    Public NachweisjahreList As List(Of Integer)
    ''' <summary>
    ''' Returns the stored date only when its year is not earlier than the stored year; e.g. year
    ''' 2020 with date 2019-05-01 gives Nothing, while date 2020-03-01 is returned as is.
    ''' </summary>
    Public Property LetzterFund_Datum As DateTime?
        Get
            If _LetzterFund_Datum Is Nothing Then
                Return Nothing
            Else

                If Year(_LetzterFund_Datum) < _LetzterFund_Jahr Then
                    Return Nothing
                Else
                    Return _LetzterFund_Datum
                End If
            End If
        End Get
        Set(value As DateTime?)
            _LetzterFund_Datum = value
        End Set
    End Property
    ''' <summary>
    ''' findet auch Funde in Folgemonat und Folgejahr, wenn bishriger Funde vor Stichtag 12/31 war, sonst wird einfach ein leeres Datum geliefert
    ''' </summary>
    Public Property LetzterFund_Jahr As Integer
        Get
            If _LetzterFund_Datum Is Nothing Then
                Return _LetzterFund_Jahr
            Else
                If Year(_LetzterFund_Datum) > _LetzterFund_Jahr Then
                    Return Year(_LetzterFund_Datum)
                Else
                    Return _LetzterFund_Jahr
                End If
            End If
        End Get
        Set(value As Integer)
            _LetzterFund_Jahr = value
        End Set
    End Property
    ''' <summary>
    ''' Sorts the years ascending and joins them with ", ", e.g. {2005, 1998} gives "1998, 2005" and
    ''' an empty list gives ""; each year may appear only once, since SortedList.Add throws on a
    ''' repeated key.
    ''' </summary>
    Public ReadOnly Property Nachweisjahre As String
        Get
            Dim List As New SortedList(Of Integer, Integer)
            For Each r As Integer In NachweisjahreList
                List.Add(r, r)
            Next
            Dim sb As New Text.StringBuilder
            For i As Integer = 0 To List.Count - 1
                If sb.ToString = "" Then
                    sb.Append(List(List.Keys.Item(i)))
                Else
                    sb.Append(", " & CType(List(List.Keys.Item(i)), String))
                End If
            Next

            Return sb.ToString
        End Get
    End Property
    ''' <summary>
    ''' Joins the IDs in list order with commas and no spaces, e.g. [3, 7] gives "3,7"; an empty
    ''' list gives "", which the caller must handle before placing it in an IN clause.
    ''' </summary>
    Public ReadOnly Property ID_Reproduktion_SQL_IN As String
        Get
            Dim sb As New System.Text.StringBuilder
            For Each r As Integer In IDs_Reproduktion
                If sb.Length > 0 Then
                    sb.Append(",")
                End If
                sb.Append(r)
            Next
            Return sb.ToString
        End Get
    End Property
    Private _LetzterFund_Datum As DateTime?
    Private _LetzterFund_Jahr As Integer
End Class
Public Class clsRasterDataItem

    Private _Last_Datum As DateTime? = Nothing
    Private _Last_Year As Integer = 0
    Private _First_Datum As DateTime? = Nothing
    Private _First_Year As Integer = 0

    Private _Anzahl_Beobachtungen As Integer = 0
    Private _Anzahl_Negativnachweise As Integer = 0
    Private _Anzahl_NichtKartiert As Integer = 0
    Private _Anzahl_DummyArten As Integer = 0

    Private _Geometry As NetTopologySuite.Geometries.Polygon = Nothing
    Private _PROJ4 As String = ""
    Private _RasterValue As String = ""
    Private _ChildRasterValue As Integer = 0
    Private _RasterName As String = ""
    ''' <summary>
    ''' Holds each GUID once in its normalized form, since Add checks for and stores only the
    ''' formatted value.
    ''' </summary>
    Public ReadOnly Property GUID_Daten As New List(Of String)
    Public ReadOnly Property Arten_Deutsch As New SortedSet(Of String)
    Public ReadOnly Property Arten_Wissenschaftlich As New SortedSet(Of String)
    Public ReadOnly Property Arten_ID_Art As New SortedSet(Of Integer)

    Public ReadOnly Property Geometry As NetTopologySuite.Geometries.Polygon
        Get
            Return _Geometry
        End Get
    End Property
    ''' <summary>
    ''' Builds a new coordinate from the polygon's centroid on each read, and gives Nothing once
    ''' Clear has removed the geometry.
    ''' </summary>
    Public ReadOnly Property CenterPoint As NetTopologySuite.Geometries.Coordinate
        Get
            If _Geometry Is Nothing Then Return Nothing
            Return New NetTopologySuite.Geometries.Coordinate(_Geometry.Centroid.X, _Geometry.Centroid.Y)
        End Get
    End Property
    ''' <summary>
    ''' Returns 0.0 when there is no geometry, so X cannot tell a missing cell apart from a centroid
    ''' that really lies at 0.
    ''' </summary>
    Public ReadOnly Property X As Double
        Get
            If CenterPoint Is Nothing Then Return 0.0
            Return CenterPoint.X
        End Get
    End Property
    Public ReadOnly Property Y As Double
        Get
            If CenterPoint Is Nothing Then Return 0.0
            Return CenterPoint.Y
        End Get
    End Property

    Public ReadOnly Property PROJ4 As String
        Get
            Return _PROJ4
        End Get
    End Property
    Public ReadOnly Property RasterName As String
        Get
            Return _RasterName
        End Get
    End Property
    Public ReadOnly Property RasterValue As String
        Get
            Return _RasterValue
        End Get
    End Property
    Public ReadOnly Property ChildRasterValue As Integer
        Get
            Return _ChildRasterValue
        End Get
    End Property

    Public ReadOnly Property Anzahl_DummyArten As Integer
        Get
            Return _Anzahl_DummyArten
        End Get
    End Property
    Public ReadOnly Property Anzahl_Negativnachweise As Integer
        Get
            Return _Anzahl_Negativnachweise
        End Get
    End Property
    Public ReadOnly Property Anzahl_NichtKartiert As Integer
        Get
            Return _Anzahl_NichtKartiert
        End Get
    End Property
    Public ReadOnly Property Anzahl_Beobachtungen As Integer
        Get
            Return _Anzahl_Beobachtungen
        End Get
    End Property
    Public ReadOnly Property Last_Year As Integer
        Get
            Return _Last_Year
        End Get
    End Property

    Public ReadOnly Property Last_Datum As DateTime?
        Get
            Return _Last_Datum
        End Get
    End Property

    Public ReadOnly Property First_Year As Integer
        Get
            Return _First_Year
        End Get
    End Property
    Public ReadOnly Property First_Datum As DateTime?
        Get
            Return _First_Datum
        End Get
    End Property

    Public Sub New(Geometry As NetTopologySuite.Geometries.Polygon, PROJ4 As String, RasterValue As String, RasterName As String, ChildRasterValue As Integer)
        _PROJ4 = PROJ4
        _Geometry = Geometry
        _RasterName = RasterName
        _RasterValue = RasterValue
        _ChildRasterValue = ChildRasterValue
    End Sub


    ''' <summary>
    ''' Merges one record into the cell: it adds the normalized GUID and the species names and ID
    ''' without repeats, widens the date and year range, and raises exactly one counter chosen by
    ''' the species ID.
    ''' </summary>
    Public Sub Add(GUID_Daten As String, ID_Art As Integer, Art_Deutsch As String, Art_Wissenschaftlich As String, Datum As DateTime?, Year As Integer)

        ' nicht-kartierte Arten und negative Funde update ich selbst, sollen nicht auch noch als Beobachtung gezählt werden
        If Not Me.GUID_Daten.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Daten)) Then Me.GUID_Daten.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Daten))
        If Not Arten_Deutsch.Contains(Art_Deutsch.ToString.Trim) Then Arten_Deutsch.Add(Art_Deutsch.ToString.Trim)
        If Not Arten_Wissenschaftlich.Contains(Art_Wissenschaftlich.ToString.Trim) Then Arten_Wissenschaftlich.Add(Art_Wissenschaftlich.ToString.Trim)
        If Not Arten_ID_Art.Contains(ID_Art) Then Arten_ID_Art.Add(ID_Art)

        ' A record without a date leaves both dates untouched, so First_Datum and Last_Datum stay
        ' Nothing until a dated record arrives.
        If Not Datum Is Nothing Then
            If _Last_Datum Is Nothing Then
                _Last_Datum = Datum
            Else
                If _Last_Datum < Datum Then
                    _Last_Datum = Datum
                End If
            End If
            If _First_Datum Is Nothing Then
                _First_Datum = Datum
            Else
                If _First_Datum > Datum Then
                    _First_Datum = Datum
                End If
            End If

        End If

        ' Keeps the year range; e.g. years 2010 and then 2005 give First_Year 2005 and Last_Year
        ' 2010, with a First_Year of 0 taken as not yet set.
        If Year > _Last_Year Then _Last_Year = Year

        If Year < _First_Year OrElse _First_Year = 0 Then _First_Year = Year

        ' All bounds are exclusive: 9999991 to 9999998 count as dummy species and also as
        ' observations, 10000001 to 10000008 as negative records, 10000011 to 10000018 as not
        ' mapped, and all other IDs, including 9999990 and 10000000 themselves, as ordinary
        ' observations.
        If ID_Art > 9999990 AndAlso ID_Art < 9999999 Then
            _Anzahl_DummyArten += 1
            _Anzahl_Beobachtungen += 1
        ElseIf ID_Art > 10000000 AndAlso ID_Art < 10000009 Then
            _Anzahl_Negativnachweise += 1
        ElseIf ID_Art > 10000010 AndAlso ID_Art < 10000019 Then
            _Anzahl_NichtKartiert += 1
        Else
            _Anzahl_Beobachtungen += 1
        End If


    End Sub


    ''' <summary>
    ''' Resets geometry, projection and raster identity as well as the gathered data, so after this
    ''' the item has no centroid and X and Y read 0 until a new instance is built.
    ''' </summary>
    Public Sub Clear()
        Arten_Deutsch.Clear()
        Arten_Wissenschaftlich.Clear()
        Arten_ID_Art.Clear()
        GUID_Daten.Clear()
        _Last_Datum = Nothing
        _Last_Year = 0
        _First_Datum = Nothing
        _First_Year = 0
        _Anzahl_Beobachtungen = 0
        _Anzahl_Negativnachweise = 0
        _Anzahl_NichtKartiert = 0
        _Anzahl_DummyArten = 0
        _Geometry = Nothing
        _PROJ4 = ""
        _RasterName = ""
        _RasterValue = ""
        _ChildRasterValue = 0
    End Sub
End Class

Public Class clsSPAData

    Private _AnzahlMin As Integer = 0
    Private _AnzahlMax As Integer = 0
    Private _Durchgang As Integer = 0
    Private _Quelle As String = ""
    Private _Jahr As Integer = 0
    Private _ID_Art As Integer = 0
    Private _IsUnsicher As Boolean = False
    Private _IsNichtKartiert As Boolean = False
    Private _Ortsbezeichnung As String = ""
    Private _GUID_Ort As String = ""

    Public ReadOnly Property Ortsbezeichnung As String
        Get
            Return _Ortsbezeichnung
        End Get
    End Property
    Public ReadOnly Property GUID_Ort As String
        Get
            Return _GUID_Ort
        End Get
    End Property
    Public ReadOnly Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
    End Property
    Public ReadOnly Property IsUnsicher As Boolean
        Get
            Return _IsUnsicher
        End Get
    End Property
    Public ReadOnly Property IsNichtKartiert As Boolean
        Get
            Return _IsNichtKartiert
        End Get
    End Property
    Public ReadOnly Property AnzahlMin As Integer
        Get
            Return _AnzahlMin
        End Get
    End Property
    Public ReadOnly Property AnzahlMax As Integer
        Get
            Return _AnzahlMax
        End Get
    End Property
    Public ReadOnly Property Jahr As Integer
        Get
            Return _Jahr
        End Get
    End Property

    Public ReadOnly Property Durchgang As Integer
        Get
            Return _Durchgang
        End Get
    End Property
    Public ReadOnly Property Quelle As String
        Get
            Return _Quelle
        End Get
    End Property

    ''' <summary>
    ''' AnzahlMin and AnzahlMax keep the highest value seen across calls, while every other field
    ''' takes the latest call's value; e.g. calls with (2, 5) and then (1, 8) leave AnzahlMin 2 and
    ''' AnzahlMax 8.
    ''' </summary>
    Public Sub SetData(GUID_Ort As String, Ortsbezeichnung As String, ID_Art As Integer, Jahr As Integer, Durchgang As Integer, AnzahlMin As Integer, AnzahlMax As Integer, IsUnsicher As Boolean, IsNichtKartiert As Boolean)
        ' Because both counts start at 0, a negative count passed here is never stored.
        If AnzahlMin > _AnzahlMin Then _AnzahlMin = AnzahlMin
        If AnzahlMax > _AnzahlMax Then _AnzahlMax = AnzahlMax

        _Ortsbezeichnung = Ortsbezeichnung
        _GUID_Ort = GUID_Ort

        _Quelle = Quelle
        _Durchgang = Durchgang
        _Jahr = Jahr
        _ID_Art = ID_Art
        _IsUnsicher = IsUnsicher
        _IsNichtKartiert = IsNichtKartiert
    End Sub

End Class

''' <summary>
''' Holds one table's name, key field, export and import filter clauses and its loaded DataTable; it
''' performs no work of its own.
''' </summary>
Public Class clsTableStorageTable
    Public Property TableName As String = ""
    Public Property KeyFieldName As String = ""
    Public Property ExportWhereClause As String = ""
    Public Property DataTable As DataTable = Nothing

    Public Property ImportWhereClause As String = ""

End Class
