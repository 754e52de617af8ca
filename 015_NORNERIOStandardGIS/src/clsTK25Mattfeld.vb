''' <summary>
''' Builds a grid of sub-sheets for one TK25 sheet number and returns the corner coordinates and
''' label of any cell. Setting TK25 or using the numbered constructor runs CalculateData, which
''' loads the sheet's bounds through clsFunctions. It then stores one fixed row height and a
''' separate column width for each of 49 row lines. GetMattfeldItem reads those stored values, so it
''' only gives results after a successful calculation. Cell corners are clipped to the sheet's
''' bounds.
''' </summary>
Public Class clsTK25Mattfeld
  Private _Func As clsFunctions = Nothing
  ''' <summary>
  ''' Creates the helper on first use and reuses that same instance afterwards.
  ''' </summary>
  Private ReadOnly Property Func As clsFunctions
    Get
      If _Func Is Nothing Then
        _Func = New clsFunctions()
      End If
      Return _Func
    End Get
  End Property
  Private _TK25 As Integer
  Public Property TK25 As Integer
    Get
      Return _TK25
    End Get
    Set(value As Integer)
      ' Assigning the current value again skips the recalculation. With the parameterless
      ' constructor, assigning 0 therefore never fills the tables.
      If value = _TK25 Then Exit Property
      _TK25 = value
      CalculateData()
    End Set
  End Property
  ''' <summary>
  ''' Holds the column width for each row line, keyed 0 to 48. Widths are kept per row because the
  ''' measured length changes as the row moves down the sheet.
  ''' </summary>
  Private _DeltaGrad_Rechts As New Dictionary(Of Integer, Double)    'Key = Index,
  Private _DeltaGrad_Hoch As Double

  Private _xMin As Double
  Private _yMin As Double
  Private _xMax As Double
  Private _yMax As Double

#Region "Sub-Functions"
  Public Sub New(TK25 As Integer)
    _TK25 = TK25
    CalculateData()
  End Sub
  ''' <summary>
  ''' Leaves both tables empty, so GetMattfeldItem returns Nothing until TK25 is set to a non-zero
  ''' value.
  ''' </summary>
  Public Sub New()

  End Sub
  Private Sub CalculateData()
    Dim Laenge As Double
    Dim DeltaGrad As Double
    Try
      ' Resetting first means a failed or polygon-less lookup leaves empty tables. The bounds,
      ' however, keep their previous values.
      _DeltaGrad_Rechts.Clear()
      _DeltaGrad_Hoch = 0.0
      Dim aTKItem = Func.GetTK25Item(_TK25)
      If aTKItem.Polygon Is Nothing Then Exit Sub
      _xMin = aTKItem.X1 'oben links
      _yMin = aTKItem.Y4
      _xMax = aTKItem.X2 'oben rechts
      _yMax = aTKItem.Y1
      'Höhe durchrechnen (6 Minuten)........
      Laenge = Func.GetLengthFromWGS84(aTKItem.X1, aTKItem.Y1, aTKItem.X4, aTKItem.Y4) 'Vom TK-Item aus rechnen.....
      ' Divides a tenth of a unit by the measured length and scales by 250. For example, a length
      ' of 2.5 gives 0.1 / 2.5 * 250 = 10.
      _DeltaGrad_Hoch = (6 / 60) / Laenge * 250.0
      'ZEILE nach rechts.............  "Y1, X1"---"Y2,x2"
      For Zeile = 0 To 48
        Laenge = Func.GetLengthFromWGS84(aTKItem.X1, aTKItem.Y1 - (Zeile * _DeltaGrad_Hoch), aTKItem.X2, aTKItem.Y2 - (Zeile * _DeltaGrad_Hoch))
        ' Uses the same formula as the row height but with a sixth instead of a tenth, so columns
        ' come out wider than rows for the same length.
        DeltaGrad = (10 / 60) / Laenge * 250 'Zeile 10 Minuten
        _DeltaGrad_Rechts.Add(Zeile, DeltaGrad)
      Next
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Gibt ein Element zurück
  ''' </summary>
  ''' <param name="IndexZeile">Indexraster: Zeile als Nummer</param>
  ''' <param name="IndexSpalte">Indexraster: Spalte als Zahl</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function GetMattfeldItem(IndexZeile As Integer, IndexSpalte As Integer, Optional IndexZeileChild As Integer = -1, Optional IndexSpalteChild As Integer = -1) As clsRasterItem
    Try
      Dim TKNummer As String = ""
      ' For columns above 8, one letter is skipped. Column 8 gives Chr(73), and column 9 gives
      ' Chr(75), not Chr(74).
      If IndexSpalte > 8 Then
        TKNummer = Chr(65 + IndexSpalte + 1) & " " & NORNERIO.Standard.Components.clsGlobalFunctions.NumToRoman(IndexZeile + 1)
      Else
        TKNummer = Chr(65 + IndexSpalte) & " " & NORNERIO.Standard.Components.clsGlobalFunctions.NumToRoman(IndexZeile + 1)
      End If

      ' A child name is added only when both child indexes are given. Values outside 0 to 3 add
      ' nothing to the name but still shift the coordinates below.
      If IndexSpalteChild > -1 And IndexZeileChild > -1 Then
        Select Case IndexSpalteChild
          Case 0
            TKNummer &= " a"
          Case 1
            TKNummer &= " b"
          Case 2
            TKNummer &= " c"
          Case 3
            TKNummer &= " d"
        End Select

        Select Case IndexZeileChild
          Case 0
            TKNummer &= " 1"
          Case 1
            TKNummer &= " 2"
          Case 2
            TKNummer &= " 3"
          Case 3
            TKNummer &= " 4"
        End Select
      End If

      Dim aTKItem As New clsRasterItem
      With aTKItem
        .PROJ4 = clsCoordinateSystems.Proj4_TK25
        .Name = _TK25 & ": " & TKNummer
        .RasterSystemGUID = "EF811C56-BFC6-4D4F-AE79-288B91A550AD"
        .RasterSystemName = "TK 25 Mattfeld Deutschland"
        .Value = _TK25 & ": " & TKNummer

        Dim Spalte As Integer
        Dim Zeile As Integer
        If IndexSpalteChild > -1 And IndexZeileChild > -1 Then
          ' Each parent cell spans 4 sub-units in each direction. For example, parent column 2
          ' with child column 1 gives sub-column 9.
          Spalte = IndexSpalte * 4 + IndexSpalteChild
          Zeile = IndexZeile * 4 + IndexZeileChild
          ' Each corner uses the width of its own row line, so the top and bottom edges can differ
          ' in width.
          .X1 = _xMin + Spalte * _DeltaGrad_Rechts.Item(Zeile) 'oben links
          Spalte = IndexSpalte * 4 + IndexSpalteChild + 1
          Zeile = IndexZeile * 4 + IndexZeileChild
          .X2 = _xMin + Spalte * _DeltaGrad_Rechts.Item(Zeile) 'oben rechts
          Spalte = IndexSpalte * 4 + IndexSpalteChild + 1
          Zeile = IndexZeile * 4 + IndexZeileChild + 1
          .X3 = _xMin + Spalte * _DeltaGrad_Rechts.Item(Zeile) 'unten rechts
          Spalte = IndexSpalte * 4 + IndexSpalteChild
          Zeile = IndexZeile * 4 + IndexZeileChild + 1
          .X4 = _xMin + Spalte * _DeltaGrad_Rechts.Item(Zeile) 'unten links

          Zeile = IndexZeile * 4 + IndexZeileChild
          .Y1 = _yMax - Zeile * _DeltaGrad_Hoch 'oben links 
          Zeile = IndexZeile * 4 + IndexZeileChild
          .Y2 = _yMax - Zeile * _DeltaGrad_Hoch 'oben rechts 
          Zeile = IndexZeile * 4 + IndexZeileChild + 1
          .Y3 = _yMax - Zeile * _DeltaGrad_Hoch 'unten rechts 
          Zeile = IndexZeile * 4 + IndexZeileChild + 1
          .Y4 = _yMax - Zeile * _DeltaGrad_Hoch 'unten links 

        Else
          Spalte = IndexSpalte * 4
          Zeile = IndexZeile * 4
          ' A row line above 48 is not a key, so the lookup throws. The catch then returns
          ' Nothing, which limits IndexZeile to 0 through 11.
          .X1 = _xMin + Spalte * _DeltaGrad_Rechts.Item(Zeile) 'oben links
          Spalte = IndexSpalte * 4 + 4
          Zeile = IndexZeile * 4
          .X2 = _xMin + Spalte * _DeltaGrad_Rechts.Item(Zeile) 'oben rechts
          Spalte = IndexSpalte * 4 + 4
          Zeile = IndexZeile * 4 + 4
          .X3 = _xMin + Spalte * _DeltaGrad_Rechts.Item(Zeile) 'unten rechts
          Spalte = IndexSpalte * 4
          Zeile = IndexZeile * 4 + 4
          .X4 = _xMin + Spalte * _DeltaGrad_Rechts.Item(Zeile) 'unten links

          Zeile = IndexZeile * 4
          .Y1 = _yMax - Zeile * _DeltaGrad_Hoch 'oben links 
          Zeile = IndexZeile * 4
          .Y2 = _yMax - Zeile * _DeltaGrad_Hoch 'oben Rechts 
          Zeile = IndexZeile * 4 + 4
          .Y3 = _yMax - Zeile * _DeltaGrad_Hoch 'unten Rechts 
          Zeile = IndexZeile * 4 + 4
          .Y4 = _yMax - Zeile * _DeltaGrad_Hoch 'unten links 

        End If

        ' Clips cells in the last column or row to the sheet's outer bounds.
        If .X2 > _xMax Then .X2 = _xMax
        If .X3 > _xMax Then .X3 = _xMax
        If .Y3 < _yMin Then .Y3 = _yMin
        If .Y4 < _yMin Then .Y4 = _yMin
      End With
      Return aTKItem
    Catch ex As Exception
    End Try
    ' Reached only after an exception, such as a missing row key or empty tables.
    Return Nothing
  End Function

#End Region

End Class
