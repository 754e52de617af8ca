' Converts a bird observation (clsBirdBaseBeobachtung) into one fixed-width text line for BirdBase
' exchange files. BeobachtungToLine picks the writer by file type: EURING 2000+ goes to
' WriteLine_EURING_2000_Plus, the two BeriHidd ringing types go to WriteLine_BeriHidd_Beringungen,
' and the two BeriHidd recovery types go to WriteLine_BeriHidd_Wiederfunde, each with a version-4
' flag. The mapping, helper and ring-number objects are built lazily from the shared
' clsApplication on first use, unless the constructor was handed ready mappings. Species, sex, age
' and status codes come from Application.NetObjects.BirdBaseMapping, while place, ringer and
' source codes come from the clsMapping_BirdBase instance.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class clsConverter_BirdBase

#Region "Deklarationen"

    ''' <summary>
    ''' Cached mapping and helper objects. Each stays Nothing until its lazy property below builds
    ''' it, so code should read them through those properties rather than these fields.
    ''' </summary>
    Private _Mapping_Geese As clsMapping_Geese = Nothing
    Private _Mapping_BirdBase As clsMapping_BirdBase = Nothing
    Private _Mapping_Euring As clsMapping_EURing = Nothing
    ''' <summary>
    ''' Ring-series table and the centre code that GetDataTableRingserien compares the requested
    ''' centre against.
    ''' </summary>
    Private _DataTable_Ringserien As DataTable = Nothing
    Private _DataTable_Ringserien_Zentrale As String = ""
    Private _Functions As clsBirdBaseFunctions = Nothing
    Private _Ringnummer As clsBirdBaseRingnummer = Nothing
    ''' <summary>
    ''' Species ID list, filled once in the constructor.
    ''' </summary>
    Private _ValidArten_Larus_Klein As List(Of Integer) = Nothing

    Private _Data_Buntfußsturmschwalbe_GUID_Ort As String = ""
    Private _Data_Buntfußsturmschwalbe_Ortsbezeichnung As String = ""
    Private _Data_Buntfußsturmschwalbe_xWGS84 As Double = 0
    Private _Data_Buntfußsturmschwalbe_yWGS84 As Double = 0

    ''' <summary>
    ''' Alle Funktionen beziehen sich auf diese ID
    ''' </summary>
    Public Property ID_Fundtyp As BaseClasses.clsEnums.eFundTyp = BaseClasses.clsEnums.eFundTyp.Beringung
    Public Property GUID_Beobachter As String = ""

    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            ' Built on first read with the Application passed to the constructor, then reused for
            ' later calls.
            If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(Me.Application)
            Return _Functions
        End Get
    End Property

    Private ReadOnly Property Ringnummer As clsBirdBaseRingnummer
        Get
            If _Ringnummer Is Nothing Then _Ringnummer = New clsBirdBaseRingnummer(Me.Application)
            Return _Ringnummer
        End Get
    End Property


#Region "Mapping"
    ''' <summary>
    ''' Returns the mapping injected through the constructor if one was given. Otherwise it builds
    ''' one on first access and keeps it.
    ''' </summary>
    Private ReadOnly Property Mapping_BirdBase As clsMapping_BirdBase
        Get
            If _Mapping_BirdBase Is Nothing Then _Mapping_BirdBase = New clsMapping_BirdBase(Me.Application)
            Return _Mapping_BirdBase
        End Get
    End Property

    Private ReadOnly Property Mapping_Euring As clsMapping_EURing
        Get
            If _Mapping_Euring Is Nothing Then _Mapping_Euring = New clsMapping_EURing(Me.Application)
            Return _Mapping_Euring
        End Get
    End Property

    Private ReadOnly Property Mapping_Geese As clsMapping_Geese
        Get
            If _Mapping_Geese Is Nothing Then _Mapping_Geese = New clsMapping_Geese(Me.Application)
            Return _Mapping_Geese
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Set only in the constructor. Every lazy property and database lookup reads it.
    ''' </summary>
    Private _Application As clsApplication = Nothing

    ReadOnly Property Application As clsApplication
        Get
            Return _Application
        End Get
    End Property

    ''' <summary>
    ''' Collects notes and errors added through AddError. Callers read it through LastErrors after a
    ''' conversion.
    ''' </summary>
    Private _LastErrors As New List(Of clsConverter_Error)

    ReadOnly Property LastErrors As List(Of clsConverter_Error)
        Get
            Return _LastErrors
        End Get
    End Property


#End Region

#Region "Constructor"

    ''' <summary>
    ''' The optional mappings let callers share already loaded mapping objects between converters;
    ''' any left as Nothing is created later on demand. The constructor also fills the fixed species
    ''' ID list.
    ''' </summary>
    Sub New(Application As clsApplication, Optional Mapping_BirdBase As clsMapping_BirdBase = Nothing, Optional Mapping_Euring As clsMapping_EURing = Nothing, Optional Mapping_Geese As clsMapping_Geese = Nothing)

        _Application = Application
        _Mapping_BirdBase = Mapping_BirdBase
        _Mapping_Euring = Mapping_Euring
        _Mapping_Geese = Mapping_Geese

        _ValidArten_Larus_Klein = New List(Of Integer)
        _ValidArten_Larus_Klein.Add(366)
        _ValidArten_Larus_Klein.Add(367)
        _ValidArten_Larus_Klein.Add(365)
        _ValidArten_Larus_Klein.Add(369)
        _ValidArten_Larus_Klein.Add(25897)
        _ValidArten_Larus_Klein.Add(1060553)
        _ValidArten_Larus_Klein.Add(1085873)
        _ValidArten_Larus_Klein.Add(1099646)
        _ValidArten_Larus_Klein.Add(1099645)

    End Sub

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Wraps the arguments in a clsConverter_Error and appends it to LastErrors. With the defaults,
    ''' an entry is recorded as a note (IsHinweis True) with no remark or reference number.
    ''' </summary>
    Private Sub AddError(Message As String, Optional Bemerkung As String = "", Optional IsHinweis As Boolean = True, Optional ReferenzNummer As String = "")
        Dim Err As New clsConverter_Error
        Err.Message = Message
        Err.IsHinweis = IsHinweis
        Err.Bemerkung = Bemerkung
        Err.ReferenzNummer = ReferenzNummer

        LastErrors.Add(Err)

    End Sub

    ''' <summary>
    ''' Returns the ring series of one centre from the table tblRingserien, as a DataTable held in
    ''' _DataTable_Ringserien.
    ''' </summary>
    Private Function GetDataTableRingserien(Zentrale As String) As DataTable

        ' A centre different from the stored code invalidates the cached table. The old table is
        ' disposed before it is dropped, so no caller should keep using a table obtained earlier.
        If Zentrale <> _DataTable_Ringserien_Zentrale Then
            If _DataTable_Ringserien IsNot Nothing Then _DataTable_Ringserien.Dispose()
            _DataTable_Ringserien = Nothing
        End If

        If _DataTable_Ringserien Is Nothing Then
            ' The IN list is filled with the alias text from Zentrale_Alias_InSQL, so the query
            ' covers every alias of that centre rather than only the given code.
            Dim SQL As String = "SELECT Ringserie AS Ringserie FROM tblRingserien WHERE Zentrale IN (" & Application.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).Zentrale_Alias_InSQL(True) & ")"
            ' Only the first table of the returned dataset is kept.
            _DataTable_Ringserien = Me.Application.Database.GetDataset(SQL).Tables(0)
        End If

        Return _DataTable_Ringserien

    End Function


    ''' <summary>
    ''' Konvertiert einen BirdBase-Datensatz in eine Datenzeilen einer BirdBase-Datei (B*.DAT)
    ''' </summary>
    Public Function BeobachtungToLine(oBeobachtung As clsBirdBaseBeobachtung, ID_FileType As clsEnums.eTypeBirdBaseSDF, Optional EURING_2000_Plus_Force_Get_PlaceCode As Boolean = False) As String

        ' Greifswalder Oie types, the DOS recovery format and any unknown type all produce an
        ' empty string, so callers must treat an empty result as no line. Each version-4 type
        ' differs from its base type only by the UseVersion4 flag.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                Return ""
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                Return ""
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                Return ""
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                Return WriteLine_EURING_2000_Plus(oBeobachtung, EURING_2000_Plus_Force_Get_PlaceCode)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                Return WriteLine_BeriHidd_Beringungen(oBeobachtung, False)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                Return WriteLine_BeriHidd_Beringungen(oBeobachtung, True)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                Return WriteLine_BeriHidd_Wiederfunde(oBeobachtung, False)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                Return WriteLine_BeriHidd_Wiederfunde(oBeobachtung, True)
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' The home centre is written as blank, which leaves its 3-character field empty. Any other
    ''' centre appears as its trimmed upper-case code, so " abc " gives "ABC".
    ''' </summary>
    Private Function GetZentraleText(Zentrale As String) As String
        If Application.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).IsHomeZentrale Then
            Return ""
        Else
            Return Zentrale.Trim.ToUpper
        End If
    End Function

    ''' <summary>
    ''' Builds one BeriHidd ringing line by appending fixed-width fields in file order, so adding,
    ''' removing or resizing any Append shifts every later column. UseVersion4 switches the decimal
    ''' separator to a comma, inserts a 9-character place ID, widens the place name from 22 to 40
    ''' characters and moves the special-mark and blank fields. Only ringing and re-ringing records
    ''' produce output; every other find type returns an empty string.
    ''' </summary>
    Private Function WriteLine_BeriHidd_Beringungen(oBeobachtung As clsBirdBaseBeobachtung, UseVersion4 As Boolean) As String

        Dim oLine As New System.Text.StringBuilder

        Select Case oBeobachtung.ID_FundTyp

            ' For a re-ringing, the first Umberingung alias is written as the primary ring, and
            ' the bird's own ring goes into the second ring block near the end. Without such an
            ' alias no line is written.
            Case BaseClasses.clsEnums.eFundTyp.Umberingung
                Dim FirstUmberingung As clsRingnummerAlias = oBeobachtung.FirstUmberingung
                If FirstUmberingung Is Nothing Then Return ""
                oLine.Append(clsGlobalFunctions.SetLineText(GetZentraleText(FirstUmberingung.Alias_Zentrale), 3, False, " "))

                Dim pvRingserie As String = FirstUmberingung.Alias_Ringserie
                ' "k.a." in any letter case counts as no series. The series and the number share 9
                ' characters: with series "EA" the number gets 7 zero-filled digits, so 12345
                ' becomes "EA0012345".
                If pvRingserie.Trim.ToLower = "k.a." Then pvRingserie = ""
                Dim Anzahl_Ziffern As Integer = 9 - pvRingserie.Length
                oLine.Append(clsGlobalFunctions.SetLineText(pvRingserie, pvRingserie.Length, False, " "))
                oLine.Append(clsGlobalFunctions.SetLineText(FirstUmberingung.Alias_Ringnummer, Anzahl_Ziffern, True, "0"))

            Case BaseClasses.clsEnums.eFundTyp.Beringung
                ' Plain ringing uses the record's own centre, series and number in the same
                ' 9-character layout.
                oLine.Append(clsGlobalFunctions.SetLineText(GetZentraleText(oBeobachtung.Zentrale), 3, False, " "))
                Dim pvRingserie As String = oBeobachtung.Ringserie
                If pvRingserie.Trim.ToLower = "k.a." Then pvRingserie = ""
                Dim Anzahl_Ziffern As Integer = 9 - pvRingserie.Length
                oLine.Append(clsGlobalFunctions.SetLineText(pvRingserie, pvRingserie.Length, False, " "))
                oLine.Append(clsGlobalFunctions.SetLineText(oBeobachtung.Ringnummer, Anzahl_Ziffern, True, "0"))

            Case Else
                Return ""

        End Select

        ' A Z flag marks that an additional ring exists; otherwise a single blank keeps the
        ' column.
        Dim FirstZusatzring As clsRingnummerAlias = oBeobachtung.FirstZusatzring

        Dim Text As String
        If FirstZusatzring IsNot Nothing Then
            Text = "Z"
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))
        Else
            Text = ""
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))
        End If

        ' Species abbreviation (7 characters), sex (1) and age code (4) come from the global
        ' BirdBase mapping.
        Text = Application.NetObjects.BirdBaseMapping.Get_Art_Kuerzel_BirdBase(oBeobachtung.ID_Art)
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 7, False, " "))

        Text = Application.NetObjects.BirdBaseMapping.Get_SEX_ID(oBeobachtung.ID_Geschlecht)
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))

        Text = Application.NetObjects.BirdBaseMapping.Get_Alterscode(oBeobachtung.ID_Alter)
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 4, False, " "))

        Text = ""
        ' A brood number of "0" is written as blank, the same as a missing one.
        If oBeobachtung.Brutnummer IsNot Nothing Then Text = oBeobachtung.Brutnummer
        If Text.Trim = "0" Then Text = ""
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))

        ' Measurements default to 0.0, or 0,0 in version 4. The value's ToString output has its
        ' separator swapped to the version's separator, and a whole number gets a .0 suffix, so 68
        ' becomes "68.0". A result longer than the 5-character field falls back to the default:
        ' 1234.5 is 6 characters and becomes "0.0".
        If UseVersion4 Then
            Text = "0,0"
        Else
            Text = "0.0"
        End If
        If oBeobachtung.Teilfederlaenge IsNot Nothing Then
            If UseVersion4 Then
                Text = oBeobachtung.Teilfederlaenge.ToString.Replace(".", ",")
                If Not Text.Contains(",") Then Text = Text & ",0"
            Else
                Text = oBeobachtung.Teilfederlaenge.ToString.Replace(",", ".")
                If Not Text.Contains(".") Then Text = Text & ".0"
            End If

        End If

        If Text.Length > 5 Then
            If UseVersion4 Then
                Text = "0,0"
            Else
                Text = "0.0"
            End If
        End If

        oLine.Append(clsGlobalFunctions.SetLineText(Text, 5, True, " "))

        If UseVersion4 Then
            Text = "0,0"
        Else
            Text = "0.0"
        End If
        ' Wing length follows the same rules as the partial feather length above.
        If oBeobachtung.Fluegellaenge IsNot Nothing Then
            If UseVersion4 Then
                Text = oBeobachtung.Fluegellaenge.ToString.Replace(".", ",")
                If Not Text.Contains(",") Then Text = Text & ",0"
            Else
                Text = oBeobachtung.Fluegellaenge.ToString.Replace(",", ".")
                If Not Text.Contains(".") Then Text = Text & ".0"
            End If

        End If
        If Text.Length > 5 Then
            If UseVersion4 Then
                Text = "0,0"
            Else
                Text = "0.0"
            End If
        End If
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 5, True, " "))

        If UseVersion4 Then
            Text = "0,0"
        Else
            Text = "0.0"
        End If
        ' Weight uses a 7-character field, so 12345.5 (7 characters) still fits, while 123456.5
        ' falls back to 0.0.
        If oBeobachtung.Gewicht IsNot Nothing Then
            If UseVersion4 Then
                Text = oBeobachtung.Gewicht.ToString.Replace(".", ",")
                If Not Text.Contains(",") Then Text = Text & ",0"
            Else
                Text = oBeobachtung.Gewicht.ToString.Replace(",", ".")
                If Not Text.Contains(".") Then Text = Text & ".0"
            End If

        End If
        If Text.Length > 7 Then
            If UseVersion4 Then
                Text = "0,0"
            Else
                Text = "0.0"
            End If
        End If
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 7, True, " "))

        ' A 4-character column that is always filled from an empty text.
        Text = ""
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 4, False, " "))

        ' An empty mapping result for each of the four status codes is written as 0.
        Text = Application.NetObjects.BirdBaseMapping.Get_BStatCode1(oBeobachtung.ID_BStatus_1)
        If Text.Trim = "" Then Text = "0"
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))

        Text = Application.NetObjects.BirdBaseMapping.Get_BStatCode2(oBeobachtung.ID_BStatus_2)
        If Text.Trim = "" Then Text = "0"
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))

        Text = Application.NetObjects.BirdBaseMapping.Get_BStatCode3(oBeobachtung.ID_BStatus_3)
        If Text.Trim = "" Then Text = "0"
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))

        Text = Application.NetObjects.BirdBaseMapping.Get_BStatCode4(oBeobachtung.ID_BStatus_4)
        If Text.Trim = "" Then Text = "0"
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))

        Text = ""
        ' Day and month come from the observation date. Without a date, an empty text is passed
        ' with zero fill.
        If oBeobachtung.Datum IsNot Nothing Then Text = oBeobachtung.Datum.Value.Day
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, True, "0"))

        Text = ""
        If oBeobachtung.Datum IsNot Nothing Then Text = oBeobachtung.Datum.Value.Month
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, True, "0"))

        ' The hour column holds two spaces unless the date has an hour above 1. A time of 14:30
        ' gives "14", while hours 0 and 1 both stay blank.
        Text = "  "
        If oBeobachtung.Datum IsNot Nothing Then
            If oBeobachtung.Datum.Value.Hour > 1 Then
                Text = oBeobachtung.Datum.Value.Hour
                Text = clsGlobalFunctions.SetLineText(Text, 2, True, "0")
            End If
        End If
        oLine.Append(Text)

        ' FirstZusatzring is reused here to test for a re-ringing; a U flag marks that the record
        ' has one.
        FirstZusatzring = oBeobachtung.FirstUmberingung
        If FirstZusatzring IsNot Nothing Then
            Text = "U"
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))
        Else
            Text = ""
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))
        End If

        ' Special-mark type and content codes take one character each, followed by one blank
        ' column.
        Text = Application.NetObjects.BirdBaseMapping.Get_SKArtCode(oBeobachtung.ID_ArtSonderkennzeichen)
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, True, " "))

        Text = Application.NetObjects.BirdBaseMapping.Get_SKInhaltCode(oBeobachtung.ID_InhaltSonderkennzeichen)
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, True, " "))

        Text = ""
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))

        ' Version 4 only: a 9-character place ID placed before the district key.
        If UseVersion4 Then
            Text = Mapping_BirdBase.Get_ID_Ort(oBeobachtung.GUID_Ort)
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 9, True, " "))
        End If

        ' The district key (4 characters) is written in both versions.
        Text = Mapping_BirdBase.Get_Kreisschluessel(oBeobachtung.GUID_Ort)
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 4, False, " "))

        ' The place name is looked up in tblGeometrie by the place GUID, and an empty lookup falls
        ' back to the record's own place name. An empty GUID leaves the field blank. The width is
        ' 40 in version 4 and 22 otherwise.
        If Not clsGlobalFunctions.GUID_Empty(oBeobachtung.GUID_Ort) Then
            Text = clsGlobalFunctions.NZ(Me.Application.NetObjects.Access.DLookup(Me.Application.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Ort, Me.Application.Database.OLEDBConnection, ",", True), 0, Nothing, True), "").ToString
            If Text.Trim = "" Then
                Text = oBeobachtung.OrtsbezeichnungOrt
            End If
        Else
            Text = ""
        End If
        If UseVersion4 Then
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 40, False, " "))
        Else
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 22, False, " "))
        End If

        ' Distance field in kilometres, 2 characters wide. A distance of 0 gives 00, anything
        ' above 1000 m gives rounded kilometres, and all other values (including exactly 1000 and
        ' negatives) give 01. Math.Round rounds halves to even, so 2500 m gives 02 and 3600 m
        ' gives 04.
        Dim i As Integer = oBeobachtung.Vector_Meter
        Select Case i
            Case 0
                oLine.Append(clsGlobalFunctions.SetLineText("00", 2, False, " "))
            Case Is > 1000
                oLine.Append(clsGlobalFunctions.SetLineText(CInt(Math.Round(i / 1000, 0)).ToString, 2, True, "0"))
            Case Else
                oLine.Append(clsGlobalFunctions.SetLineText("01", 2, False, " "))
        End Select

        i = oBeobachtung.Vector_Grad
        ' The direction text is derived from the vector's angle and written in a 2-character
        ' field.
        Text = Application.NetObjects.GISFunctions.GetDirectionText(oBeobachtung.Vector_Grad, True)
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, True, "0"))

        Dim Grad As Integer = 0
        Dim Minuten As Integer = 0
        Dim Sekunden As Integer = 0
        ' Latitude is split into degrees, minutes and seconds, written as 2+2+2 digits followed by
        ' N, or S for a negative value; 0 counts as N.
        Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(oBeobachtung.yWGS84, Grad, Minuten, Sekunden, 0D)
        oLine.Append(clsGlobalFunctions.SetLineText(Grad, 2, True, "0"))
        oLine.Append(clsGlobalFunctions.SetLineText(Minuten, 2, True, "0"))
        oLine.Append(clsGlobalFunctions.SetLineText(Sekunden, 2, True, "0"))
        oLine.Append(clsGlobalFunctions.SetLineText(IIf(oBeobachtung.yWGS84 < 0, "S", "N"), 1, False, " "))

        Grad = 0
        Minuten = 0
        Sekunden = 0
        ' Longitude uses a 3-digit degree field, followed by E, or W for a negative value.
        Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(oBeobachtung.xWGS84, Grad, Minuten, Sekunden, 0D)
        oLine.Append(clsGlobalFunctions.SetLineText(Grad, 3, True, "0"))
        oLine.Append(clsGlobalFunctions.SetLineText(Minuten, 2, True, "0"))
        oLine.Append(clsGlobalFunctions.SetLineText(Sekunden, 2, True, "0"))
        oLine.Append(clsGlobalFunctions.SetLineText(IIf(oBeobachtung.xWGS84 < 0, "W", "E"), 1, False, " "))

        Text = ""
        ' Imprecise positions are marked with *, and other tolerances use their mapped code.
        If oBeobachtung.ID_Toleranz = BaseClasses.clsEnums.eToleranz.ungenau Then
            Text = "*"
        Else
            Text = Application.NetObjects.BirdBaseMapping.Get_G_ID(oBeobachtung.ID_Toleranz)
        End If
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 1, False, " "))

        ' A remark that consists only of ";" is treated as empty. The remark takes 60 characters.
        Text = oBeobachtung.Bemerkung.Trim
        If Text.Trim = ";" Then Text = ""
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 60, False, " "))

        ' The source program code (3 characters) is looked up by origin GUID. Two blank fields of
        ' 2 and 3 characters follow it.
        Text = Mapping_BirdBase.Get_PRG_Prg(oBeobachtung.GUID_Herkunft)
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 3, False, " "))

        Text = ""
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, False, " "))

        Text = ""
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 3, False, " "))

        Text = ""
        ' A four-digit year comes next, then the ringer's code from the observer GUID, zero-filled
        ' to 4 characters.
        If oBeobachtung.Datum IsNot Nothing Then Text = oBeobachtung.Datum.Value.Year
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 4, True, "0"))

        Text = Mapping_BirdBase.Get_Code_Beringer(oBeobachtung.GUID_Beobachter)
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 4, True, "0"))

        Text = ""
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, False, " "))

        ' The host bird species uses the same 7-character abbreviation as the main species, placed
        ' between two 2-character blanks.
        Text = Application.NetObjects.BirdBaseMapping.Get_Art_Kuerzel_BirdBase(oBeobachtung.ID_Art_Wirtsvogel)
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 7, False, " "))

        Text = ""
        oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, False, " "))

        ' Version 4 writes three blank 2-character fields first, then a 15-character special mark.
        ' The older layout writes a 9-character mark and moves the three blank fields after the
        ' ring blocks.
        If UseVersion4 Then

            Text = ""
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, False, " "))

            Text = ""
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, False, " "))

            Text = ""
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, False, " "))

            Text = oBeobachtung.Sonderkennzeichen
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 15, False, " "))

            ' Additional-ring block: a 9-character series and number plus a 3-character centre, or
            ' 12 blanks when there is no additional ring.
            FirstZusatzring = oBeobachtung.FirstZusatzring
            If FirstZusatzring IsNot Nothing Then
                Dim pvRingserie As String = FirstZusatzring.Alias_Ringserie
                If pvRingserie.Trim.ToLower = "k.a." Then pvRingserie = ""
                Dim Anzahl_Ziffern As Integer = 9 - pvRingserie.Length
                oLine.Append(clsGlobalFunctions.SetLineText(pvRingserie, pvRingserie.Length, False, " "))
                oLine.Append(clsGlobalFunctions.SetLineText(FirstZusatzring.Alias_Ringnummer, Anzahl_Ziffern, True, "0"))
                oLine.Append(clsGlobalFunctions.SetLineText(GetZentraleText(FirstZusatzring.Alias_Zentrale), 3, False, " "))
            Else
                oLine.Append(clsGlobalFunctions.SetLineText("", 12, False, " "))
            End If

            ' Second 12-character ring block. For a re-ringing it holds the bird's own ring and
            ' centre, because the new ring was written at the start of the line.
            Select Case oBeobachtung.ID_FundTyp
                Case BaseClasses.clsEnums.eFundTyp.Umberingung
                    Dim pvRingserie As String = oBeobachtung.Ringserie
                    If pvRingserie.Trim.ToLower = "k.a." Then pvRingserie = ""
                    Dim Anzahl_Ziffern As Integer = 9 - pvRingserie.Length
                    oLine.Append(clsGlobalFunctions.SetLineText(pvRingserie, pvRingserie.Length, False, " "))
                    oLine.Append(clsGlobalFunctions.SetLineText(oBeobachtung.Ringnummer, Anzahl_Ziffern, True, "0"))
                    oLine.Append(clsGlobalFunctions.SetLineText(GetZentraleText(oBeobachtung.Zentrale), 3, False, " "))
                Case Else
                    oLine.Append(clsGlobalFunctions.SetLineText("", 12, False, " "))
            End Select

            ' A 250-character field filled from an empty text comes before 250 characters of
            ' family data from Familienangaben.
            Text = ""
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 250, False, " "))

            Text = oBeobachtung.Familienangaben(False, True, True)
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 250, False, " "))

        Else

            Text = oBeobachtung.Sonderkennzeichen
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 9, False, " "))

            ' Same ring blocks as in version 4, placed after the shorter 9-character special mark.
            FirstZusatzring = oBeobachtung.FirstZusatzring
            If FirstZusatzring IsNot Nothing Then
                Dim pvRingserie As String = FirstZusatzring.Alias_Ringserie
                If pvRingserie.Trim.ToLower = "k.a." Then pvRingserie = ""
                Dim Anzahl_Ziffern As Integer = 9 - pvRingserie.Length
                oLine.Append(clsGlobalFunctions.SetLineText(pvRingserie, pvRingserie.Length, False, " "))
                oLine.Append(clsGlobalFunctions.SetLineText(FirstZusatzring.Alias_Ringnummer, Anzahl_Ziffern, True, "0"))
                oLine.Append(clsGlobalFunctions.SetLineText(GetZentraleText(FirstZusatzring.Alias_Zentrale), 3, False, " "))
            Else
                oLine.Append(clsGlobalFunctions.SetLineText("", 12, False, " "))
            End If

            Select Case oBeobachtung.ID_FundTyp
                Case BaseClasses.clsEnums.eFundTyp.Umberingung
                    Dim pvRingserie As String = oBeobachtung.Ringserie
                    If pvRingserie.Trim.ToLower = "k.a." Then pvRingserie = ""
                    Dim Anzahl_Ziffern As Integer = 9 - pvRingserie.Length
                    oLine.Append(clsGlobalFunctions.SetLineText(pvRingserie, pvRingserie.Length, False, " "))
                    oLine.Append(clsGlobalFunctions.SetLineText(oBeobachtung.Ringnummer, Anzahl_Ziffern, True, "0"))
                    oLine.Append(clsGlobalFunctions.SetLineText(GetZentraleText(oBeobachtung.Zentrale), 3, False, " "))
                Case Else
                    oLine.Append(clsGlobalFunctions.SetLineText("", 12, False, " "))
            End Select

            ' In this layout the three blank 2-character fields follow the ring blocks instead of
            ' preceding the special mark.
            Text = ""
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, False, " "))

            Text = ""
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, False, " "))

            Text = ""
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 2, False, " "))

            Text = ""
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 250, False, " "))

            Text = oBeobachtung.Familienangaben(False, True, True)
            oLine.Append(clsGlobalFunctions.SetLineText(Text, 250, False, " "))
        End If

        ' The whole line is upper-cased before it is returned, including place names, remarks and
        ' family data.
        Return oLine.ToString.ToUpper
    End Function

#End Region

End Class
