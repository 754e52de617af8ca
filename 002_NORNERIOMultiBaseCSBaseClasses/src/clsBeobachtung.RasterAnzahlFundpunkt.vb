' Partial class that handles placeholder species, extra observers, user details, parsing of count
' text, and setting the find location together with the raster values derived from it. Each
' location setter loads the shared _App.NetObjects.Fundpunkt object and then copies its X, Y and
' tolerance back into this record. The coordinate setters clear every raster field and reset
' _IsRasterValuesCalc, and UpdateRasterValues later rebuilds those fields from the stored WGS84
' pair. The TK25 and LAEA setters fill the raster fields directly instead. All setters return
' False while _GUID_Ort is non-blank and Flag_Basisort is False.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components

Partial Public Class clsBeobachtung

  ''' <summary>
  ''' Each listed category maps to a fixed placeholder ID_Art, and any other category leaves ID_Art
  ''' as it was. The text is compared against the trimmed stored value, and only a difference sets
  ''' _HasChanges_Details.
  ''' </summary>
  Public Sub Add_DummyArt(ByVal ID_Kategorie As clsEnums.eKategorie, ByVal DummyArt As String)
    Select Case ID_Kategorie
      Case clsEnums.eKategorie.Amphibien_Reptilien
        ID_Art = 9999991
      Case clsEnums.eKategorie.Fische
        ID_Art = 9999992
      Case clsEnums.eKategorie.Saeugetiere
        ID_Art = 9999993
      Case clsEnums.eKategorie.Voegel
        ID_Art = 9999994
      Case clsEnums.eKategorie.Wirbellose
        ID_Art = 9999995
      Case clsEnums.eKategorie.Pflanzen
        ID_Art = 9999996
      Case clsEnums.eKategorie.Pilze
        ID_Art = 9999997
    End Select
    If _Detail_DummyArt.Trim <> DummyArt Then
      _Detail_DummyArt = DummyArt
      _HasChanges_Details = True
    End If
  End Sub

  ''' <summary>
  ''' Blank or whitespace-only text is ignored. The first entry is stored trimmed and later entries
  ''' are appended after ", " untrimmed, so "X" followed by "Y" gives "X, Y".
  ''' </summary>
  Public Sub Add_WeitereBeobachter(ByVal sText As String)
    If sText.Trim <> "" Then
      If Zusatz_WeitereBeobachter = "" Then
        Zusatz_WeitereBeobachter = sText.Trim
      Else
        Zusatz_WeitereBeobachter = Zusatz_WeitereBeobachter & ", " & sText
      End If
    End If
  End Sub

  Public Sub Add_UserDetail(ByVal FieldName As String, ByVal Value As String)
    ' Removing an existing key first keeps Add from failing on a duplicate, so the last value for
    ' a key wins. Keys and values are stored trimmed.
    If _UserDetails.ContainsKey(FieldName.Trim) Then _UserDetails.Remove(FieldName.Trim)
    _UserDetails.Add(FieldName.Trim, Value.Trim)
  End Sub


  Private Sub UpdateRasterValues()
    Const RasterLengthTolerance0 As Integer = 0
    Const RasterLengthTolerance1 As Integer = 1
    Const RasterLengthTolerance2 As Integer = 2
    Const RasterLengthTolerance3 As Integer = 3
    Const RasterLengthTolerance4 As Integer = 4
    Const RasterLengthTolerance5 As Integer = 5

    Dim MakeNeg1 As Boolean = False
    Dim RasterLength As Integer
    Dim Raster As String
    Dim LaeaRaster As String
    Dim MTBQ As Integer

    ' A locked record keeps its stored raster values but is still marked as calculated.
    If IsLocked Then
      _IsRasterValuesCalc = True
      Exit Sub
    End If

    ' Fundpunkt is shared, so it has to be loaded with this record's WGS84 pair (EPSG 4326) before
    ' any of its raster properties are read.
    _App.NetObjects.Fundpunkt.SetNewFundpunkt(_xWGS84, _yWGS84, 4326)

    Dim MTB As Integer = _App.NetObjects.Fundpunkt.TK25Raster
    Dim LAEA10CellCode As Integer = _App.NetObjects.Fundpunkt.LAEA10CellCode
    Dim LAEA1CellCode As Integer = _App.NetObjects.Fundpunkt.LAEA1CellCode


    ' Each derived code is copied when it is unset or differs, and only an actual copy sets
    ' _HasChanges_AutoData.
    If _MTB.HasValue = False Then
      _MTB = MTB
      _HasChanges_AutoData = True
    Else
      If MTB <> _MTB Then
        _MTB = MTB
        _HasChanges_AutoData = True
      End If
    End If

    If _LAEACellCode.HasValue = False Then
      _LAEACellCode = LAEA10CellCode
      _HasChanges_AutoData = True
    Else
      If LAEA10CellCode <> _LAEACellCode Then
        _LAEACellCode = LAEA10CellCode
        _HasChanges_AutoData = True
      End If
    End If

    If _LAEA1CellCode.HasValue = False Then
      _LAEA1CellCode = LAEA1CellCode
      _HasChanges_AutoData = True
    Else
      If LAEA1CellCode <> _LAEA1CellCode Then
        _LAEA1CellCode = LAEA1CellCode
        _HasChanges_AutoData = True
      End If
    End If


    ' Codes that are still unset become 0, so the checks below can treat "none" and 0 the same
    ' way.
    If _MTB.HasValue = False Then _MTB = 0
    If _LAEACellCode.HasValue = False Then _LAEACellCode = 0
    If _LAEA1CellCode.HasValue = False Then _LAEA1CellCode = 0

    ' With neither a TK25 sheet nor a 10 km LAEA cell, every raster field is cleared and the
    ' method ends before any quadrant or raster string is worked out.
    If _MTB = 0 AndAlso _LAEACellCode = 0 Then
      _MTB = Nothing
      _MTBQ = Nothing
      _Raster = ""
      _LAEACellCode = Nothing
      _LAEA1CellCode = Nothing
      _LAEARaster = ""
      _IsRasterValuesCalc = True
      Exit Sub
    End If

    ' Otherwise each zero code is cleared on its own, together with the strings that depend on it.
    ' A point with an LAEA cell but no sheet therefore keeps only its LAEA values.
    If CBool(_MTB = 0) Then
      _MTB = Nothing
      _MTBQ = Nothing
      _Raster = ""
    End If
    If CBool(_LAEACellCode = 0) Then
      _LAEACellCode = Nothing
      _LAEARaster = ""
    End If
    If CBool(_LAEA1CellCode = 0) Then
      _LAEA1CellCode = Nothing
    End If


    ' This gives the raster string length required by the tolerance. For example, Raster (4tel
    ' Quadrant) needs 2 characters, and genau bis 500 m or an unknown tolerance needs 5.
    Select Case _ID_Toleranz
      Case CInt(clsEnums.eToleranz.Raster_MTB)
        RasterLength = RasterLengthTolerance0
      Case CInt(clsEnums.eToleranz.ungenau)
        RasterLength = RasterLengthTolerance0
      Case CInt(clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau)
        RasterLength = RasterLengthTolerance1
      Case CInt(clsEnums.eToleranz.Raster_Quadrant)
        RasterLength = RasterLengthTolerance1
      Case CInt(clsEnums.eToleranz.Raster_4tel_Quadrant)
        RasterLength = RasterLengthTolerance2
      Case CInt(clsEnums.eToleranz.Raster_16tel_Quadrant)
        RasterLength = RasterLengthTolerance3
      Case CInt(clsEnums.eToleranz.genau_500_bis_1000_m)
        RasterLength = RasterLengthTolerance4
      Case Else
        RasterLength = RasterLengthTolerance5
    End Select


    If _MTB.HasValue Then
      Select Case _ID_Toleranz
        ' Raster (MTB) and ungenau carry no quadrant. A quadrant of 0 clears a stored one below.
        Case CInt(clsEnums.eToleranz.ungenau), CInt(clsEnums.eToleranz.Raster_MTB)
          MTBQ = 0
        Case Else
          MTBQ = _App.NetObjects.Fundpunkt.TK25Quadrant
      End Select

      ' An unset quadrant stays unset when the new quadrant is 0, and in that case no change is
      ' flagged.
      If _MTBQ.HasValue = False Then
        If MTBQ > 0 Then
          _MTBQ = MTBQ
          _HasChanges_AutoData = True
        End If
      Else
        If MTBQ > 0 Then
          If CBool(MTBQ <> _MTBQ) Then
            _MTBQ = MTBQ
            _HasChanges_AutoData = True
          End If
        Else
          _MTBQ = Nothing
          _HasChanges_AutoData = True
        End If
      End If
    End If

    ' The stored raster strings are rebuilt when they are shorter than required, empty, "0" or not
    ' numeric. A longer string is kept, so raising the precision does not shorten it. For example,
    ' a stored "3" with Raster (4tel Quadrant) (length 2) is rebuilt.
    If _Raster.Length < RasterLength Then MakeNeg1 = True
    If _Raster.Trim <> "0" AndAlso _Raster.Trim <> "" Then
      If Standard.Components.clsGlobalFunctions.IsNumber(_Raster) = False Then MakeNeg1 = True
    Else
      MakeNeg1 = True
    End If
    ' The first character of the TK25 raster string must match the quadrant. For example, a stored
    ' "23" with quadrant 4 forces a rebuild.
    If _Raster.Length > 0 AndAlso _MTBQ.HasValue Then
      If _Raster.Substring(0, 1) <> _MTBQ.Value.ToString Then MakeNeg1 = True
    End If

    ' The LAEA string is checked by the same rules. Because one MakeNeg1 flag covers both strings,
    ' a failure in either one rebuilds both.
    If _LAEARaster.Length < RasterLength Then MakeNeg1 = True
    If _LAEARaster.Trim <> "0" AndAlso _LAEARaster.Trim <> "" Then
      If Standard.Components.clsGlobalFunctions.IsNumber(_LAEARaster) = False Then MakeNeg1 = True
    Else
      MakeNeg1 = True
    End If

    If MakeNeg1 Then
      ' When the toleranz has been degraded the funktions above are not updating the raster values
      If _MTB.HasValue Then
        ' Raster (MTB) and ungenau get an empty string. Any other tolerance fetches RasterLength
        ' digits from Fundpunkt's indexed value.
        Select Case _ID_Toleranz
          Case CInt(clsEnums.eToleranz.Raster_MTB), CInt(clsEnums.eToleranz.ungenau)
            Raster = ""
          Case Else
            Raster = _App.NetObjects.Fundpunkt(RasterLength)
        End Select
        ' The comparison is trimmed, so a result that differs only by spaces is not stored.
        If _Raster.Trim <> Raster.Trim Then
          _HasChanges_AutoData = True
          _Raster = Raster
        End If
      End If
      If _LAEACellCode.HasValue Then
        Select Case _ID_Toleranz
          Case CInt(clsEnums.eToleranz.Raster_MTB), CInt(clsEnums.eToleranz.ungenau)
            LaeaRaster = ""
          Case Else
            LaeaRaster = _App.NetObjects.Fundpunkt.LAEA10RasterValue(RasterLength)
        End Select
        ' Unlike the TK25 string, this comparison is not trimmed.
        If _LAEARaster <> LaeaRaster Then
          _HasChanges_AutoData = True
          _LAEARaster = LaeaRaster
        End If
      End If
    End If

    ' These checks run after the rebuild, so a "0" or "NULL" (in any case) from storage or from
    ' Fundpunkt is always stored as an empty string.
    If _Raster.Trim = "0" Then _Raster = ""
    If _LAEARaster.Trim = "0" Then _LAEARaster = ""
    If _Raster.Trim.ToUpper = "NULL" Then _Raster = ""
    If _LAEARaster.Trim.ToUpper = "NULL" Then _LAEARaster = ""

    _IsRasterValuesCalc = True
  End Sub


  ''' <summary>
  ''' Parses free count text and returns True once a form is recognised and stored. False leaves
  ''' every field unchanged. The forms are tried in order: plain integer, C1 to C3 markers, range,
  ''' minimum, estimate. Because of that order, "c2-5" is read as C2 and not as a range.
  ''' </summary>
  Public Function SetNewAnzahl(ByVal sAnzahl As String) As Boolean
    ' A whole number with no comma or dot becomes an exact count, and any previous maximum is
    ' cleared. For example, "12" gives Min 12 and Genau.
    If Standard.Components.clsGlobalFunctions.IsNumber(sAnzahl.Trim) And sAnzahl.Contains(",") = False AndAlso sAnzahl.Contains(".") = False Then
      _Anzahl_Min = CInt(sAnzahl.Trim)
      _Anzahl_Max = Nothing
      _ID_GenauigkeitAnzahl = CInt(clsEnums.eGenauigkeit_Anzahl.Genau)
      _ID_Nachweissicherheit = CInt(clsEnums.eNachweissicherheit.KeineBewertung)
      _HasChanges = True
      Return True
    Else

      ' The markers are matched anywhere in the text, ignoring case. They clear both counts and
      ' record only the Nachweissicherheit.
      If sAnzahl.ToLower.Contains("c1") Then
        _Anzahl_Min = Nothing
        _Anzahl_Max = Nothing
        _ID_GenauigkeitAnzahl = CInt(clsEnums.eGenauigkeit_Anzahl.Keine_Angaben)
        _ID_Nachweissicherheit = CInt(clsEnums.eNachweissicherheit.C1)
        _HasChanges = True
        Return True
      ElseIf sAnzahl.ToLower.Contains("c2") Then
        _Anzahl_Min = Nothing
        _Anzahl_Max = Nothing
        _ID_GenauigkeitAnzahl = CInt(clsEnums.eGenauigkeit_Anzahl.Keine_Angaben)
        _ID_Nachweissicherheit = CInt(clsEnums.eNachweissicherheit.C2)
        _HasChanges = True
        Return True
      ElseIf sAnzahl.ToLower.Contains("c3") Then
        _Anzahl_Min = Nothing
        _Anzahl_Max = Nothing
        _ID_GenauigkeitAnzahl = CInt(clsEnums.eGenauigkeit_Anzahl.Keine_Angaben)
        _ID_Nachweissicherheit = CInt(clsEnums.eNachweissicherheit.C3)
        _HasChanges = True
        Return True

      ElseIf sAnzahl.Contains("-") Or sAnzahl.ToLower.Contains("bis") Then
        ' "bis" is turned into "-", so "5bis10" and "5-10" both give Min 5, Max 10, Bereich. Text
        ' with a second dash, such as "5-10-20", splits into three parts and is rejected.
        sAnzahl = sAnzahl.ToLower.Replace("bis", "-")
        Dim sSplit() As String = sAnzahl.Trim.Split(CChar("-"))

        If sSplit.Length <> 2 Then
          Return False
        ElseIf Standard.Components.clsGlobalFunctions.IsNumber(sSplit(0)) = False Then
          Return False
        ElseIf Standard.Components.clsGlobalFunctions.IsNumber(sSplit(1)) = False Then
          Return False
        ElseIf sSplit(0).Contains(",") = True Then
          Return False
        ElseIf sSplit(1).Contains(",") = True Then
          Return False
        ElseIf sSplit(0).Contains(".") = True Then
          Return False
        ElseIf sSplit(1).Contains(".") = True Then
          Return False
        End If

        _Anzahl_Min = CInt(sSplit(0))
        _Anzahl_Max = CInt(sSplit(1))
        _ID_GenauigkeitAnzahl = CInt(clsEnums.eGenauigkeit_Anzahl.Bereich)
        _ID_Nachweissicherheit = CInt(clsEnums.eNachweissicherheit.KeineBewertung)
        _HasChanges = True
        Return True

      ElseIf sAnzahl.Contains(">") Or sAnzahl.ToLower.Contains("mehr als") Or sAnzahl.ToLower.Contains("über") Then
        ' The markers are stripped and the rest must be an integer, so ">20" or "über 20" gives
        ' Min 20, Minimum.
        sAnzahl = sAnzahl.Replace(">", "").Trim.ToLower
        sAnzahl = sAnzahl.Replace("mehr als", "").Trim
        sAnzahl = sAnzahl.Replace("über", "").Trim

        If Standard.Components.clsGlobalFunctions.IsNumber(sAnzahl.Trim) = False Then
          Return False
        ElseIf sAnzahl.Contains(",") = True Then
          Return False
        ElseIf sAnzahl.Contains(".") = True Then
          Return False
        End If

        _Anzahl_Min = CInt(sAnzahl.Trim)
        _Anzahl_Max = Nothing
        _ID_GenauigkeitAnzahl = CInt(clsEnums.eGenauigkeit_Anzahl.Minimum)
        _ID_Nachweissicherheit = CInt(clsEnums.eNachweissicherheit.KeineBewertung)
        _HasChanges = True
        Return True

      ElseIf sAnzahl.ToLower.Contains("ca") Then
        ' "ca." is removed before "ca" so that no dot is left behind: "ca. 50" gives Min 50,
        ' Schaetzung. Any remaining text that contains "ca" ends up in this branch.
        sAnzahl = sAnzahl.ToLower.Replace("ca.", "").Trim
        sAnzahl = sAnzahl.Replace("ca", "").Trim

        If Standard.Components.clsGlobalFunctions.IsNumber(sAnzahl.Trim) = False Then
          Return False
        ElseIf sAnzahl.Contains(",") = True Then
          Return False
        ElseIf sAnzahl.Contains(".") = True Then
          Return False
        End If

        _Anzahl_Min = CInt(sAnzahl.Trim)
        _Anzahl_Max = Nothing
        _ID_GenauigkeitAnzahl = CInt(clsEnums.eGenauigkeit_Anzahl.Schaetzung)
        _ID_Nachweissicherheit = CInt(clsEnums.eNachweissicherheit.KeineBewertung)
        _HasChanges = True
        Return True

      Else
        Return False
      End If
    End If
  End Function


  ''' <summary>
  ''' Returns True without touching anything when nothing changed. After a change, it returns True
  ''' only if Fundpunkt yields coordinates, and then it clears every raster field so
  ''' UpdateRasterValues rebuilds them. NewToleranz, when given, overrides the tolerance that
  ''' Fundpunkt reports.
  ''' </summary>
  Public Function SetNewFundpunkt(ByVal NewXWGS84 As Double, ByVal NewYWGS84 As Double, ByVal NewToleranz As System.Nullable(Of clsEnums.eToleranz)) As Boolean
    Dim sChange As System.Nullable(Of Boolean)
    If _GUID_Ort.Trim <> "" And Flag_Basisort = False Then Return False

    ' With a null NewToleranz the comparison yields Nothing, which If treats as False. So only a
    ' coordinate difference counts as a change.
    sChange = NewToleranz <> _ID_Toleranz

    ' The coordinates are compared at 7 decimals, so 8.12345671 and 8.12345674 both round to
    ' 8.1234567 and do not count as a change.
    If Math.Round(NewXWGS84, 7) <> Math.Round(_xWGS84, 7) Or Math.Round(NewYWGS84, 7) <> Math.Round(_yWGS84, 7) Then sChange = True

    If sChange Then
      _App.NetObjects.Fundpunkt.SetNewFundpunkt(NewXWGS84, NewYWGS84, 4326)
      If _App.NetObjects.Fundpunkt.HasCoordinates Then
        _xWGS84 = _App.NetObjects.Fundpunkt.X
        _yWGS84 = _App.NetObjects.Fundpunkt.Y
        _ID_Toleranz = CInt(_App.NetObjects.Fundpunkt.Toleranz)
        If NewToleranz.HasValue Then _ID_Toleranz = CInt(NewToleranz.Value)
        _LAEARaster = ""
        _Raster = ""
        _MTB = Nothing
        _MTBQ = Nothing
        _LAEACellCode = Nothing
        _LAEA1CellCode = Nothing
        _IsRasterValuesCalc = False
        _HasChanges = True
        Return True
      End If
    Else
      Return True
    End If

    Return False
  End Function


  ''' <summary>
  ''' This overload has no change check: it reloads Fundpunkt in the given EPSG and resets the
  ''' raster fields on every success. Fundpunkt's X and Y are stored as the WGS84 pair.
  ''' </summary>
  Public Function SetNewFundpunkt(ByVal NewX As Double, ByVal NewY As Double, ByVal EPSG As Integer, ByVal NewToleranz As System.Nullable(Of clsEnums.eToleranz)) As Boolean

    If _GUID_Ort.Trim <> "" And Flag_Basisort = False Then Return False

    _App.NetObjects.Fundpunkt.SetNewFundpunkt(NewX, NewY, EPSG)
    If _App.NetObjects.Fundpunkt.HasCoordinates Then
      _xWGS84 = _App.NetObjects.Fundpunkt.X
      _yWGS84 = _App.NetObjects.Fundpunkt.Y
      _ID_Toleranz = CInt(_App.NetObjects.Fundpunkt.Toleranz)
      If NewToleranz.HasValue Then _ID_Toleranz = CInt(NewToleranz.Value)
      _LAEARaster = ""
      _Raster = ""
      _MTB = Nothing
      _MTBQ = Nothing
      _LAEACellCode = Nothing
      _LAEA1CellCode = Nothing
      _IsRasterValuesCalc = False
      _HasChanges = True
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Non-numeric raster text loads the sheet alone, with raster 0. The quadrant is first taken from
  ''' the leading digit, so "23" gives 2, and is then replaced by Fundpunkt's TK25Quadrant on
  ''' success.
  ''' </summary>
  Public Function SetNewFundpunktTK25(ByVal NewMTB As Integer, ByVal NewRaster As String) As Boolean

    If _GUID_Ort.Trim <> "" And Flag_Basisort = False Then Return False

    If Standard.Components.clsGlobalFunctions.IsNumber(NewRaster) Then
      _App.NetObjects.Fundpunkt.SetNewFundpunktTK25(NewMTB, CInt(NewRaster))
      _MTBQ = CInt(NewRaster.Substring(0, 1))
    Else
      _App.NetObjects.Fundpunkt.SetNewFundpunktTK25(NewMTB, 0)
      _MTBQ = 0
    End If

    ' The raster fields are filled here instead of being cleared, and _IsRasterValuesCalc keeps
    ' its value. The LAEA string gets as many digits as NewRaster, so "234" gives a 3-digit LAEA
    ' value.
    If _App.NetObjects.Fundpunkt.HasCoordinates Then
      _xWGS84 = _App.NetObjects.Fundpunkt.X
      _yWGS84 = _App.NetObjects.Fundpunkt.Y
      _ID_Toleranz = CInt(_App.NetObjects.Fundpunkt.Toleranz)

      _MTB = New System.Nullable(Of Integer)(NewMTB)
      If Standard.Components.clsGlobalFunctions.IsNumber(NewRaster) Then
        _MTBQ = _App.NetObjects.Fundpunkt.TK25Quadrant
      Else
        _MTBQ = Nothing
      End If
      _Raster = NewRaster
      _LAEACellCode = _App.NetObjects.Fundpunkt.LAEA10CellCode
      _LAEARaster = _App.NetObjects.Fundpunkt.LAEA10RasterValue(NewRaster.Length)
      _LAEA1CellCode = _App.NetObjects.Fundpunkt.LAEA1CellCode

      _HasChanges = True
      Return True
    Else
      Return False
    End If
  End Function


  ''' <summary>
  ''' Mirrors the TK25 setter: the given LAEA cell and raster are stored, and the TK25 sheet,
  ''' quadrant and a raster string the length of NewRaster are taken from Fundpunkt.
  ''' </summary>
  Public Function SetNewFundpunktLAEA(ByVal NewLAEA As Integer, ByVal NewRaster As String) As Boolean

    If _GUID_Ort.Trim <> "" And Flag_Basisort = False Then Return False

    If Standard.Components.clsGlobalFunctions.IsNumber(NewRaster) Then
      _App.NetObjects.Fundpunkt.SetNewFundpunktLAEA(NewLAEA, CInt(NewRaster))
    Else
      _App.NetObjects.Fundpunkt.SetNewFundpunktLAEA(NewLAEA, 0)
    End If

    If _App.NetObjects.Fundpunkt.HasCoordinates Then
      _xWGS84 = _App.NetObjects.Fundpunkt.X
      _yWGS84 = _App.NetObjects.Fundpunkt.Y
      _ID_Toleranz = CInt(_App.NetObjects.Fundpunkt.Toleranz)
      _MTB = _App.NetObjects.Fundpunkt.TK25Raster
      _MTBQ = _App.NetObjects.Fundpunkt.TK25Quadrant
      _Raster = _App.NetObjects.Fundpunkt(NewRaster.Length)
      _LAEACellCode = _App.NetObjects.Fundpunkt.LAEA10CellCode
      _LAEARaster = NewRaster
      _LAEA1CellCode = _App.NetObjects.Fundpunkt.LAEA1CellCode

      _HasChanges = True
      Return True
    Else
      Return False
    End If
  End Function


End Class
