Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Public Class ctlFFHAnalysis
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ' KBS-Einstufung: Kopfspalten nach Relation ID_KBS_Prev (Reihenfolge-unabhängig)
    ' Spaltenbelegung je ID_KBS

    '''****************************************************************************
    ''' <summary>
    ''' Liefert die Jahre der Bewertungsperioden, die für den Ort berücksichtigt werden.
    ''' </summary>
    '''****************************************************************************
    Private Function UGJahre(oOrt As clsOrt, oPeriodenJahre As List(Of Integer)) As List(Of Integer)
        Dim lJahre As List(Of Integer) = New List(Of Integer)
        For Each nKey As Integer In oPeriodenJahre
            Dim bAktiv As Boolean
            Select Case _App.NetObjects.Functions.GetFFHDataPeriodNumber(nKey)
                Case 3 : bAktiv = oOrt.Flag_FFHZeitraum_3
                Case 4 : bAktiv = oOrt.Flag_FFHZeitraum_4
                Case 5 : bAktiv = oOrt.Flag_FFHZeitraum_5
                Case 6 : bAktiv = oOrt.Flag_FFHZeitraum_6
                Case 7 : bAktiv = oOrt.Flag_FFHZeitraum_7
                ' Only period numbers 3 to 7 have a site flag, so any other period is skipped.
                Case Else : bAktiv = False
            End Select
            If Not bAktiv Then Continue For
            Dim nVon As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(nKey)
            Dim nBis As Integer = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(nKey)
            ' Both bounds are inclusive. Overlapping periods add a year twice, and a start after
            ' the end adds nothing.
            For nJahr As Integer = nVon To nBis
                lJahre.Add(nJahr)
            Next
        Next
        Return lJahre
    End Function

    '''****************************************************************************
    ''' <summary>
    ''' Liefert fuer eine KBS-Zuordnung die Kopfspalte. Ist die Relation ueber den
    ''' Vorgaengerzeiger innerhalb derselben KBS-Gruppe mit einer Kopfspalte verbunden,
    ''' deren Gueltigkeiten sich nicht mit der eigenen ueberschneiden, wird deren
    ''' Spalte weitergefuehrt - unabhaengig von der Reihenfolge. Vorgaengerzeiger, die
    ''' in <see cref="KBSVorbereiten">KBSVorbereiten</see> als mehrdeutig erkannt
    ''' wurden, werden ignoriert.
    ''' </summary>
    ''' <remarks>Die Spaltenzuordnung fuehrt je Spaltenkopf zwei Spalten (Wert und Bewertung) mit.</remarks>
    '''****************************************************************************
    Private Function KBSSpalte(oRow As DataRow) As String
        Dim nIDKBS As Integer = NZ(oRow.Item("ID_KBS"), 0)
        Dim nSpalte As Integer = 0
        If nIDKBS < 1 OrElse Not _KBSSpalte.TryGetValue(nIDKBS, nSpalte) Then
            ' An entry without a valid ID returns its own value as text, for example "0", and is
            ' not cached.
            If nIDKBS < 1 Then Return CStr(nIDKBS)

            ' The group is part of every key, so equal IDs in different groups never chain.
            Dim sGruppe As String = KBSFeld(oRow, "ID_KBSGruppe") & "|"
            Dim nVon As Integer = KBSFeld(oRow, "JahrVon")
            ' A missing or zero JahrBis means open-ended. With Integer.MaxValue every later range
            ' overlaps it, so 2010–open and 2020–2025 overlap.
            Dim nBis As Integer = If(KBSFeld(oRow, "JahrBis") > 0, KBSFeld(oRow, "JahrBis"), Integer.MaxValue)
            Dim nKennung As Integer = KBSFeld(oRow, "ID_KBS")
            Dim nVorgaenger As Integer = KBSFeld(oRow, "ID_KBS_Prev")
            Dim nFortsetzung As Integer
            ' Ein mehrdeutiger Vorgaengerzeiger liefert falsche Verkettungen und wird ignoriert
            If nVorgaenger > 0 AndAlso _KBSMehrdeutig.Contains(sGruppe & CStr(nVorgaenger)) Then nVorgaenger = 0
            ' When the predecessor is already placed, its column is continued only if this entry's
            ' years overlap none of the ranges already in that column.
            If nVorgaenger > 0 AndAlso _KBSKennung.TryGetValue(sGruppe & CStr(nVorgaenger), nFortsetzung) AndAlso KBSNacheinander(nFortsetzung, nVon, nBis) Then
                nSpalte = nFortsetzung
            ElseIf nKennung > 0 AndAlso _KBSVorgaenger.TryGetValue(sGruppe & CStr(nKennung), nFortsetzung) AndAlso KBSNacheinander(nFortsetzung, nVon, nBis) Then
                nSpalte = nFortsetzung
            Else
                nSpalte = nIDKBS
                ' A new column is numbered by the entry's own ID_KBS and starts with an empty
                ' validity list.
                _KBSGueltigkeiten(nSpalte) = New List(Of Integer())
            End If
            _KBSGueltigkeiten(nSpalte).Add(New Integer() {nVon, nBis})
            If nKennung > 0 AndAlso Not _KBSKennung.ContainsKey(sGruppe & CStr(nKennung)) Then _KBSKennung.Add(sGruppe & CStr(nKennung), nSpalte)
            ' An ambiguous pointer was reset to 0 above, so it is never registered here. The
            ' predecessor then cannot pull one of the competing successors into its column. For
            ' each key, the first registration wins.
            If nVorgaenger > 0 AndAlso Not _KBSVorgaenger.ContainsKey(sGruppe & CStr(nVorgaenger)) Then _KBSVorgaenger.Add(sGruppe & CStr(nVorgaenger), nSpalte)
            ' Columns are cached per ID_KBS, so the first placement holds for all later calls,
            ' even if later rows would have chained differently.
            _KBSSpalte.Add(nIDKBS, nSpalte)
        End If
        Return CStr(nSpalte)
    End Function

    '''****************************************************************************
    ''' <summary>
    ''' Prueft, ob sich der Zeitraum von nVon bis nBis mit keiner Gueltigkeit der
    ''' Kopfspalte ueberschneidet.
    ''' </summary>
    '''****************************************************************************
    Private Function KBSNacheinander(nSpalte As Integer, nVon As Integer, nBis As Integer) As Boolean
        For Each lGueltigkeit As Integer() In _KBSGueltigkeiten(nSpalte)
            ' Ueberschneidung der Gueltigkeiten: keine Weiterfuehrung, auch wenn nur ein Jahr gemeinsam ist
            If nVon <= lGueltigkeit(1) AndAlso nBis >= lGueltigkeit(0) Then Return False
        Next
        Return True
    End Function

    '''****************************************************************************
    ''' <summary>
    ''' Bereitet die Spaltenzuordnung vor: Vorgaengerzeiger, auf die mehrere
    ''' KBS-Zuordnungen mit sich ueberschneidenden Gueltigkeiten verweisen, werden
    ''' als mehrdeutig gefuehrt.
    ''' </summary>
    '''****************************************************************************
    Private Sub KBSVorbereiten(oRows As IEnumerable(Of DataRow))
        Dim oVorgaenger As New Dictionary(Of String, Dictionary(Of Integer, Integer()))
        ' Only the ambiguity set is reset here, and the column assignments cached in the other
        ' dictionaries persist. This must run before KBSSpalte sees the same rows, or ambiguous
        ' pointers are followed.
        _KBSMehrdeutig.Clear()
        For Each oRow As DataRow In oRows
            Dim nIDKBS As Integer = Me.KBSFeld(oRow, "ID_KBS")
            Dim nVorgaenger As Integer = Me.KBSFeld(oRow, "ID_KBS_Prev")
            If nIDKBS < 1 OrElse nVorgaenger < 1 Then Continue For

            Dim sSchluessel As String = KBSFeld(oRow, "ID_KBSGruppe") & "|" & CStr(nVorgaenger)
            Dim dRows As Dictionary(Of Integer, Integer()) = Nothing
            If Not oVorgaenger.TryGetValue(sSchluessel, dRows) Then
                dRows = New Dictionary(Of Integer, Integer())
                oVorgaenger.Add(sSchluessel, dRows)
            End If
            ' Successors are keyed by ID_KBS, so repeated rows of one entry count once and the
            ' last row's years are used.
            dRows(nIDKBS) = New Integer() {Me.KBSFeld(oRow, "JahrVon"), If(Me.KBSFeld(oRow, "JahrBis") > 0, Me.KBSFeld(oRow, "JahrBis"), Integer.MaxValue)}
        Next
        For Each kvpGruppe As KeyValuePair(Of String, Dictionary(Of Integer, Integer())) In oVorgaenger
            Dim lGueltigkeiten As List(Of Integer()) = kvpGruppe.Value.Values.ToList
            For nIndex1 As Integer = 0 To lGueltigkeiten.Count - 2
                For nIndex2 As Integer = nIndex1 + 1 To lGueltigkeiten.Count - 1
                    ' This is the same closed-range test as in KBSNacheinander. Successors with
                    ' disjoint years, such as 2010–2015 and 2016–2020, leave the pointer usable.
                    If lGueltigkeiten(nIndex1)(0) <= lGueltigkeiten(nIndex2)(1) AndAlso lGueltigkeiten(nIndex2)(0) <= lGueltigkeiten(nIndex1)(1) Then
                        _KBSMehrdeutig.Add(kvpGruppe.Key)
                    End If
                Next
            Next
        Next
    End Sub

    '''****************************************************************************
    ''' <summary>
    ''' Prüft, ob in einer Analyse-Zeile eine Kopfspalte für Wert (bWert=True) bzw.
    ''' Bewertung (bWert=False) der KBS-Einstufung existiert. Ist die Spalte vorhanden,
    ''' entscheiden zunächst die bekannten Spaltenbelegungen, sonst der Datentyp.
    ''' </summary>
    '''****************************************************************************
    Private Function KBSHatSpalte(oDataTable As DataTable, oRow As DataRow, ByVal bWert As Boolean) As Boolean
        Dim nIDKBS As Integer = NZ(oRow.Item("ID_KBS"), 0)
        ' Calling KBSSpalte also places the entry in a column the first time it is seen.
        If Not oDataTable.Columns.Contains(If(bWert, "FFH_Parameter_Wert_", "FFH_Parameter_") & Me.KBSSpalte(oRow)) Then Return False
        ' Several entries can share one header column, so the column's existence does not show
        ' that this entry fills it. The per-ID occupancy sets decide first.
        If (If(bWert, _KBSMitWert, _KBSMitBewertung)).Contains(nIDKBS) Then Return True
        ' The entry was created without this kind of column.
        If _KBSAngelegt.Contains(nIDKBS) Then Return False
        Dim nDataType As Integer = NZ(oRow.Item("ID_DataType"), 0)
        Return If(bWert, KBSTypMitWert(nDataType), KBSTypMitBewertung(nDataType))
    End Function

    '''****************************************************************************
    ''' <summary>
    ''' Liefert, ob ein Datentyp so aufbereitet wird, dass eine Wertespalte entsteht.
    ''' </summary>
    '''****************************************************************************
    Private Shared Function KBSTypMitWert(ByVal nDataType As Integer) As Boolean
        Select Case CType(nDataType, clsEnums.eFFHDataType)
            Case clsEnums.eFFHDataType.Value, clsEnums.eFFHDataType.Number, clsEnums.eFFHDataType.Population, clsEnums.eFFHDataType.Range, _
                 clsEnums.eFFHDataType.Special_Race_Animal, clsEnums.eFFHDataType.Special_Race_Plant, clsEnums.eFFHDataType.Special_Race_List, _
                 clsEnums.eFFHDataType.Environment_HVTest, clsEnums.eFFHDataType.Maturity, clsEnums.eFFHDataType.PredictedChange, _
                 clsEnums.eFFHDataType.HabitatStructureNumber, clsEnums.eFFHDataType.CoverageByHVAccordHabitatNumber, _
                 clsEnums.eFFHDataType.PresentHabitateSurface, clsEnums.eFFHDataType.PotentialHabitateSurface, _
                 clsEnums.eFFHDataType.PercentageComposition, clsEnums.eFFHDataType.VegetationChartNumber
                Return True
            Case Else : Return False
        End Select
    End Function

    '''****************************************************************************
    ''' <summary>
    ''' Liefert, ob ein Datentyp so aufbereitet wird, dass eine Bewertungsspalte entsteht.
    ''' </summary>
    '''****************************************************************************
    Private Shared Function KBSTypMitBewertung(ByVal nDataType As Integer) As Boolean
        Select Case CType(nDataType, clsEnums.eFFHDataType)
            ' Text yields only an assessment column. The special, maturity, change and structure
            ' types listed in KBSTypMitWert yield only a value column.
            Case clsEnums.eFFHDataType.Value, clsEnums.eFFHDataType.Number, clsEnums.eFFHDataType.Population, _
                 clsEnums.eFFHDataType.Text, clsEnums.eFFHDataType.Range, _
                 clsEnums.eFFHDataType.PresentHabitateSurface, clsEnums.eFFHDataType.PotentialHabitateSurface, _
                 clsEnums.eFFHDataType.PercentageComposition, clsEnums.eFFHDataType.VegetationChartNumber
                Return True
            Case Else : Return False
        End Select
    End Function

    '''****************************************************************************
    ''' <summary>
    ''' Liefert einen Zahlenwert aus einer Analyse-Zeile, 0 falls das Feld fehlt
    ''' bzw. keine Zahl enthält (z.B. die Jahre in leeren Umschlüsselungsspalten).
    ''' </summary>
    '''****************************************************************************
    Private Shared Function KBSFeld(oRow As DataRow, ByVal sFeld As String) As Integer
        ' A missing column or non-numeric content gives 0. Callers read 0 as no ID or no
        ' predecessor, and for JahrBis as an open end.
        If Not oRow.Table.Columns.Contains(sFeld) Then Return 0
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(oRow.Item(sFeld), "")) Then Return 0
        Return NZ(oRow.Item(sFeld), 0)
    End Function

End Class
End Namespace
