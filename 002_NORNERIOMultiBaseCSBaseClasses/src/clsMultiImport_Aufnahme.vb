' Holds one imported record (an Aufnahme) with its GUIDs, dates, text fields, per-layer
' Flag/Deckung/Hoehe values, a list of detail entries and an accumulated remark text. Both
' constructors call ClearData first and only then set the record GUID, because ClearData blanks
' it. GUID values pass through clsGlobalFunctions.FormatGUID_Std on read, and most also on write.
' String setters trim and cap at 255 characters. Details are keyed by ID_Zusatzinfo, and remarks
' grow through Add_Bemerkung, which skips repeats.
Imports NORNERIO.Standard.Components
Imports System.Text
Public Class clsMultiImport_Aufnahme

    ''' <summary>
    ''' Has no property setter: only the constructors assign it, so calling ClearData on a live
    ''' object leaves the record GUID empty.
    ''' </summary>
    Private _GUID_Aufnahme As String = ""
    Private _GUID_User As String = ""
    Private _GUID_Beobachter As String = ""
    Private _GUID_Ort As String = ""
    Private _GUID_Import As String = ""

    Private _GUID_Datenbankherkunft As String = ""


    Private _ID_Aufnahmetyp As Integer = 0
    ''' <summary>
    ''' Nothing marks an unset date; ClearData restores Nothing rather than a default date.
    ''' </summary>
    Private _Datum As DateTime? = Nothing

    Private _Boden As String = ""
    Private _ReferenzNr As String = ""
    Private _Bemerkung As StringBuilder = New StringBuilder
    Private _WeitereBeobachter As String = ""
    Private _DatumGenehmigung As DateTime? = Nothing
    Private _Aktenzeichen As String = ""
    Private _Abschnitt As String = ""
    Private _Lagebeschreibung As String = ""


    Public Property Application As clsApplication = Nothing
    ''' <summary>
    ''' The list reference is fixed; its contents change only through Add_AufnahmeDetail, ClearData
    ''' or direct list calls by callers.
    ''' </summary>
    Public ReadOnly Property AufnahmeDetails As List(Of clsMultiImport_AufnahmeDetail) = New List(Of clsMultiImport_AufnahmeDetail)

    Public ReadOnly Property GUID_Aufnahme As String
        Get
            ' Formatting happens on every read, because the constructor taking a GUID stores it
            ' exactly as passed.
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Aufnahme)
        End Get
    End Property
    Public Property GUID_Import As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Import)
        End Get
        Set(value As String)
            _GUID_Import = clsGlobalFunctions.FormatGUID_Std(value.Trim())
        End Set
    End Property
    Public Property GUID_Ort As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            _GUID_Ort = clsGlobalFunctions.FormatGUID_Std(value.Trim())
        End Set
    End Property
    Public Property GUID_Beobachter As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            ' Unlike the other GUID setters, this one tolerates Nothing via NZ and stores the
            ' trimmed value unformatted; formatting happens only in the getter.
            _GUID_Beobachter = clsGlobalFunctions.NZ(value, "").Trim()
        End Set
    End Property
    Public Property GUID_User As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_User)
        End Get
        Set(value As String)
            _GUID_User = clsGlobalFunctions.FormatGUID_Std(value.Trim())
        End Set
    End Property

    Public Property GUID_Datenbankherkunft As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Datenbankherkunft)
        End Get
        Set(value As String)
            _GUID_Datenbankherkunft = clsGlobalFunctions.FormatGUID_Std(value.Trim())
        End Set
    End Property


    Public Property RefID As Integer
    Public Property ID_Aufnahme As Integer
    Public Property ID_Art As Integer
    Public Property Gesamtdeckung As Integer
    Public Property Hangneigung As Integer
    Public Property Lage As Integer

    Public Property xWGS84 As Double
    Public Property yWGS84 As Double

    Public Property Flag_Service As Boolean
    Public Property Flag_B1 As Boolean
    Public Property Flag_B2 As Boolean
    Public Property Flag_B3 As Boolean
    Public Property Flag_S1 As Boolean
    Public Property Flag_S2 As Boolean
    Public Property Flag_K1 As Boolean
    Public Property Flag_K2 As Boolean
    Public Property Flag_M1 As Boolean

    ''' <summary>
    ''' Nullable so that a missing cover or height stays distinct from 0, while the matching Flag_
    ''' properties are plain Booleans that reset to False.
    ''' </summary>
    Public Property Deckung_B1 As Integer? = Nothing
    Public Property Deckung_B2 As Integer? = Nothing
    Public Property Deckung_B3 As Integer? = Nothing
    Public Property Deckung_S1 As Integer? = Nothing
    Public Property Deckung_S2 As Integer? = Nothing
    Public Property Deckung_K1 As Integer? = Nothing
    Public Property Deckung_K2 As Integer? = Nothing
    Public Property Deckung_M1 As Integer? = Nothing

    Public Property Hoehe_B1 As Double? = Nothing
    Public Property Hoehe_B2 As Double? = Nothing
    Public Property Hoehe_B3 As Double? = Nothing
    Public Property Hoehe_S1 As Double? = Nothing
    Public Property Hoehe_S2 As Double? = Nothing
    Public Property Hoehe_K1 As Double? = Nothing
    Public Property Hoehe_K2 As Double? = Nothing
    Public Property Hoehe_M1 As Double? = Nothing


    Public Property ID_Aufnahmetyp As Integer
        Get
            Return _ID_Aufnahmetyp
        End Get
        Set(ByVal value As Integer)
            _ID_Aufnahmetyp = value
        End Set
    End Property
    Public Property Datum As DateTime?
        Get
            Return _Datum
        End Get
        Set(ByVal value As DateTime?)
            _Datum = value
        End Set
    End Property

    Public Property Datum_Genehmigung As DateTime?
        Get
            Return _DatumGenehmigung
        End Get
        Set(ByVal value As DateTime?)
            _DatumGenehmigung = value
        End Set
    End Property

    Public Property ReferenzNr As String
        Get
            Return _ReferenzNr
        End Get
        Set(ByVal Value As String)
            _ReferenzNr = Value.Trim()
            ' Trim first, then cut to the first 255 characters; for example, a 300-character value
            ' padded with spaces keeps characters 1 to 255 of the trimmed text.
            If _ReferenzNr.Length > 255 Then _ReferenzNr = _ReferenzNr.Substring(0, 255)
        End Set
    End Property

    Public Property Boden As String
        Get
            Return _Boden
        End Get
        Set(ByVal Value As String)
            _Boden = Value.Trim()
            If _Boden.Length > 255 Then _Boden = _Boden.Substring(0, 255)
        End Set
    End Property

    Public Property Lagebeschreibung As String
        Get
            Return _Lagebeschreibung
        End Get
        Set(ByVal Value As String)
            _Lagebeschreibung = Value.Trim()
            If _Lagebeschreibung.Length > 255 Then _Lagebeschreibung = _Lagebeschreibung.Substring(0, 255)
        End Set
    End Property

    Public Property WeitereBeobachter As String
        Get
            Return _WeitereBeobachter
        End Get
        Set(ByVal Value As String)
            _WeitereBeobachter = Value.Trim()
            If _WeitereBeobachter.Length > 255 Then _WeitereBeobachter = _WeitereBeobachter.Substring(0, 255)
        End Set
    End Property

    Public Property Aktenzeichen As String
        Get
            Return _Aktenzeichen
        End Get
        Set(ByVal Value As String)
            _Aktenzeichen = Value.Trim()
            If _Aktenzeichen.Length > 255 Then _Aktenzeichen = _Aktenzeichen.Substring(0, 255)
        End Set
    End Property

    Public Property Abschnitt As String
        Get
            Return _Abschnitt
        End Get
        Set(ByVal Value As String)
            _Abschnitt = Value.Trim()
            If _Abschnitt.Length > 255 Then _Abschnitt = _Abschnitt.Substring(0, 255)
        End Set
    End Property


    Public Property Bemerkung As String
        Get
            ' Trimming on read hides a trailing vbCrLf left by Add_Leerzeile_Bemerkung when no
            ' text followed it.
            Return _Bemerkung.ToString.Trim
        End Get
        Set(ByVal Value As String)
            ' Replaces the whole remark; any text built up with Add_Bemerkung is discarded.
            _Bemerkung.Clear()
            _Bemerkung.Append(Value.Trim)
        End Set
    End Property

    Public Sub New(Application As clsApplication)
        Me.Application = Application
        ' ClearData must come before the GUID assignment, since ClearData sets _GUID_Aufnahme to
        ' an empty string.
        ClearData()
        _GUID_Aufnahme = System.Guid.NewGuid.ToString
    End Sub
    Public Sub New(Application As clsApplication, GUID_Aufnahme As String)
        Me.Application = Application
        ClearData()
        _GUID_Aufnahme = GUID_Aufnahme
    End Sub
    ''' <summary>
    ''' This resets the record's values and empties the AufnahmeDetails list but keeps Application.
    ''' </summary>
    Public Sub ClearData()
        Me._GUID_Aufnahme = ""
        Me._GUID_User = ""
        Me._GUID_Beobachter = ""
        Me._GUID_Ort = ""
        Me._GUID_Import = ""
        Me._GUID_Datenbankherkunft = ""
        _ID_Aufnahmetyp = 0
        _ReferenzNr = ""
        _Datum = Nothing
        _Boden = ""
        _WeitereBeobachter = ""
        _DatumGenehmigung = Nothing
        _Aktenzeichen = ""
        _Abschnitt = ""
        _Lagebeschreibung = ""
        Me._Bemerkung?.Clear()
        Me.RefID = 0
        Me.ID_Art = 0
        Me.ID_Aufnahme = 0
        Me.Gesamtdeckung = 0
        Me.Hangneigung = 0
        Me.Lage = 0
        Me.xWGS84 = 0
        Me.yWGS84 = 0

        Me.Flag_Service = False
        Me.Flag_B1 = False
        Me.Flag_B2 = False
        Me.Flag_B3 = False
        Me.Flag_S1 = False
        Me.Flag_S2 = False
        Me.Flag_K1 = False
        Me.Flag_K2 = False
        Me.Flag_M1 = False

        Me.Deckung_B1 = Nothing
        Me.Deckung_B2 = Nothing
        Me.Deckung_B3 = Nothing
        Me.Deckung_S1 = Nothing
        Me.Deckung_S2 = Nothing
        Me.Deckung_K1 = Nothing
        Me.Deckung_K2 = Nothing
        Me.Deckung_M1 = Nothing

        Me.Hoehe_B1 = Nothing
        Me.Hoehe_B2 = Nothing
        Me.Hoehe_B3 = Nothing
        Me.Hoehe_S1 = Nothing
        Me.Hoehe_S2 = Nothing
        Me.Hoehe_K1 = Nothing
        Me.Hoehe_K2 = Nothing
        Me.Hoehe_M1 = Nothing

        AufnahmeDetails?.Clear()
    End Sub

    ''' <summary>
    ''' A Nothing ID_Referenz counts as 0. The call is ignored when the reference is 0 and Wert is
    ''' blank. Otherwise any existing detail with the same ID_Zusatzinfo is replaced and the new one
    ''' is appended at the end. For example, (5, Nothing, " ") adds nothing, while (5, 3, "")
    ''' replaces the detail for 5.
    ''' </summary>
    Public Sub Add_AufnahmeDetail(ID_Zusatzinfo As Integer, ID_Referenz As Integer?, Wert As String)
        If ID_Referenz Is Nothing Then ID_Referenz = 0
        If ID_Referenz.Value = 0 And Wert.Trim = "" Then Exit Sub
        Dim Detail As New clsMultiImport_AufnahmeDetail(Application)
        For Each Item In AufnahmeDetails
            If Item.ID_Zusatzinfo = ID_Zusatzinfo Then
                ' Exit For right after Remove is needed, because continuing a For Each over a List
                ' after changing it raises an exception; only the first match is removed.
                AufnahmeDetails.Remove(Item)
                Exit For
            End If
        Next
        With Detail
            .ID_Zusatzinfo = ID_Zusatzinfo
            .ID_Referenz = ID_Referenz
            .Wert = Wert
        End With
        AufnahmeDetails.Add(Detail)
    End Sub


    ''' <summary>
    ''' Stores the value exactly as given, without the trimming and formatting the GUID_Ort setter
    ''' applies; the getter still formats it on read.
    ''' </summary>
    Public Sub SetGUID_Ort(New_GUID_Ort As String)
        _GUID_Ort = New_GUID_Ort
    End Sub

    ''' <summary>
    ''' Passes the point and EPSG code to the application's shared Fundpunkt object. Only when that
    ''' object then reports coordinates are its X and Y copied into xWGS84 and yWGS84 and True
    ''' returned. On False the old coordinates stay unchanged.
    ''' </summary>
    Public Function SetNewFundpunkt(NewX As Double, NewY As Double, EPSG As Integer, Optional NewToleranz As clsEnums.eToleranz? = Nothing) As Boolean
        Me.Application.NetObjects.Fundpunkt.SetNewFundpunkt(NewX, NewY, EPSG)
        If Me.Application.NetObjects.Fundpunkt.HasCoordinates Then
            Me.xWGS84 = Me.Application.NetObjects.Fundpunkt.X
            Me.yWGS84 = Me.Application.NetObjects.Fundpunkt.Y
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Adds a line break only if text exists. The next Add_Bemerkung adds its own vbCrLf, giving a
    ''' blank line: "A" becomes "A" + vbCrLf + vbCrLf + "B".
    ''' </summary>
    Public Sub Add_Leerzeile_Bemerkung()
        If _Bemerkung.Length > 0 Then _
            _Bemerkung.Append(vbCrLf)
    End Sub
    ''' <summary>
    ''' Blank text is ignored. The first entry is written without a separator, and later ones get a
    ''' leading vbCrLf. A later entry is skipped when prefix plus text already appears anywhere in
    ''' the current remark, ignoring case. Because this is a substring test, with "Note: dry soil"
    ''' present, Add_Bemerkung("dry", "Note: ") adds nothing.
    ''' </summary>
    Public Sub Add_Bemerkung(sText As String, Optional Praefix As String = "")
        If sText.Trim = "" Then Exit Sub
        If _Bemerkung.Length = 0 Then
            _Bemerkung.Append(Praefix & sText.Trim)
        Else
            If _Bemerkung.ToString.Trim.ToLower.Contains(Praefix.ToLower & sText.Trim.ToLower) = False Then _
                _Bemerkung.Append(vbCrLf & Praefix & sText.Trim())
        End If
    End Sub
    ''' <summary>
    ''' Clears only the remark, leaving every other value and the detail list as they are.
    ''' </summary>
    Public Sub Reset_Bemerkung()
        _Bemerkung.Clear()
    End Sub
End Class
