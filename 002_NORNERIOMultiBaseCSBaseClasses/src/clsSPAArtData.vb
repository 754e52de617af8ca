''' <summary>
''' Groups per-place SPA records under one ID_Art, keyed by the place id, and works out every figure
''' again on each read from that dictionary, since nothing is cached. AddData is the only way
''' records enter: it finds or creates the place entry and hands the values on to it. Round-based
''' getters look up each place's entry through its Data indexer, which yields Nothing for a missing
''' round. AnzahlMin and AnzahlMax total the minimum and maximum counts for a round, and the two
''' Tendenz properties set those totals against the round-1 totals as ratios.
''' </summary>
Public Class clsSPAArtData
  Private _Ort_Data As New Dictionary(Of String, clsSPAOrtData)

  Public Sub New()
    ID_Art = 0
  End Sub

  Public Property ID_Art As Integer

  Public ReadOnly Property OrteData As Dictionary(Of String, clsSPAOrtData)
    Get
      Return _Ort_Data
    End Get
  End Property

  ''' <summary>
  ''' Durchgänge insgesamt
  ''' </summary>
  Public ReadOnly Property Durchgaenge As SortedSet(Of Integer)
    Get
      Dim _Durchgaenge As New SortedSet(Of Integer)
      ' Union of the round numbers recorded at any place; empty while no place has been added.
      For Each deSPA In _Ort_Data
        For Each Durchgang In deSPA.Value.Durchgaenge
          If _Durchgaenge.Contains(Durchgang) Then Continue For
          _Durchgaenge.Add(Durchgang)
        Next
      Next
      Return _Durchgaenge
    End Get
  End Property


  Public ReadOnly Property Jahre_Ersterfassung As SortedSet(Of Integer)
    Get
      Dim _Jahre_Ersterfassung As New SortedSet(Of Integer)
      Dim daSPA As clsSPAData = Nothing
      For Each deSPARt In _Ort_Data
        ' Each place's round-1 entry supplies one year, and places without that entry are skipped,
        ' so the result holds the distinct round-1 years in ascending order.
        daSPA = deSPARt.Value.Data(1)
        If daSPA Is Nothing OrElse _Jahre_Ersterfassung.Contains(daSPA.Jahr) Then Continue For
        _Jahre_Ersterfassung.Add(daSPA.Jahr)
      Next
      Return _Jahre_Ersterfassung
    End Get
  End Property


  Public ReadOnly Property Jahre_Ersterfassung_Text As String
    Get
      Dim sb As New Text.StringBuilder
      For Each Jahr In Jahre_Ersterfassung
        ' Years come out ascending and comma-joined, e.g. {2015, 2018} gives "2015, 2018"; an
        ' empty set gives an empty string.
        If sb.Length > 0 Then sb.Append(", ")
        sb.Append(Jahr)
      Next
      Return sb.ToString
    End Get
  End Property

  Public ReadOnly Property HasErsterfassung As Boolean
    Get
      ' True as soon as at least one place has a round-1 entry.
      If Durchgaenge.Contains(1) Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  Default Public ReadOnly Property Jahre(ByVal Durchgang As Integer) As SortedSet(Of Integer)
    Get
      Dim _Jahre As New SortedSet(Of Integer)
      Dim daSPA As clsSPAData
      For Each deSPARt In _Ort_Data
        ' Only places with an entry for the asked round contribute a year, so gaps are left out
        ' here, unlike the count totals, which fill them.
        daSPA = deSPARt.Value.Data(Durchgang)
        If daSPA Is Nothing Then
          'kein Eintrag -> nur für diesen Ort (kann aber wichtig bei der Tendenz sein
        ElseIf _Jahre.Contains(daSPA.Jahr) Then
          Continue For
        Else
          _Jahre.Add(daSPA.Jahr)
        End If
      Next
      Return _Jahre
    End Get
  End Property

  Public ReadOnly Property Jahre_Text(ByVal Durchgang As Integer) As String
    Get
      Dim sb As New Text.StringBuilder
      For Each Jahr In Jahre(Durchgang)
        If sb.Length > 0 Then sb.Append(", ")
        sb.Append(Jahr)
      Next
      Return sb.ToString
    End Get
  End Property


  ''' <summary>
  ''' SPA-min je Durchgang
  ''' </summary>
  Public ReadOnly Property AnzahlMin(ByVal Durchgang As Integer) As Integer
    Get
      Dim Total As Integer = 0
      Dim daSPA As clsSPAData
      Dim intAnzahlMin As Integer = 0
      For Each deSPARt In _Ort_Data
        ' Reset for each place so that one place's remembered value never carries into the next.
        intAnzahlMin = 0
        ' The walk from round 1 up keeps the last recorded minimum, so a place lacking the asked
        ' round adds its latest earlier value, or 0 if it has none yet. Example: round 1 min 5 and
        ' round 3 min 8 add 5 for round 2 and 8 for round 3. A round below 1 skips this loop and
        ' the total stays 0.
        For D = 1 To Durchgang
          daSPA = deSPARt.Value.Data(D)
          If daSPA IsNot Nothing Then intAnzahlMin = daSPA.AnzahlMin
          If D = Durchgang Then
            If daSPA Is Nothing Then
              Total += intAnzahlMin
            Else
              Total += daSPA.AnzahlMin
            End If
          End If
        Next
      Next
      Return Total
    End Get
  End Property


  ''' <summary>
  ''' SPA-max je Durchgang
  ''' </summary>
  Public ReadOnly Property AnzahlMax(ByVal Durchgang As Integer) As Integer
    Get
      Dim Total As Integer = 0
      Dim daSPA As clsSPAData
      Dim intAnzahlMax As Integer = 0
      For Each deSPARt In _Ort_Data
        intAnzahlMax = 0
        ' Same carry-forward walk as AnzahlMin, applied to the maximum counts.
        For D = 1 To Durchgang
          daSPA = deSPARt.Value.Data(D)
          If daSPA IsNot Nothing Then intAnzahlMax = daSPA.AnzahlMax
          If D = Durchgang Then
            If daSPA Is Nothing Then
              Total += intAnzahlMax
            Else
              Total += daSPA.AnzahlMax
            End If
          End If
        Next
      Next
      Return Total
    End Get
  End Property

  ReadOnly Property AnzahlMinLetzterDurchgang As Integer
    Get
      Dim Total As Integer = 0
      Dim daSPA As clsSPAData
      Dim intLetzterDurchgang As Integer
      For Each deSPARt In _Ort_Data
        ' A place with only round 1 adds its round-1 minimum; any other place adds the entry of
        ' its own highest recorded round, e.g. rounds {1, 3} use round 3. Places can therefore
        ' contribute values from different rounds.
        If Not deSPARt.Value.HasFolgeerfassung AndAlso deSPARt.Value.HasErsterfassung Then
          daSPA = deSPARt.Value.Data(1)
          Total += daSPA.AnzahlMin
        Else
          intLetzterDurchgang = deSPARt.Value.Durchgaenge(deSPARt.Value.Durchgaenge.Count - 1)
          daSPA = deSPARt.Value.Data(intLetzterDurchgang)
          If daSPA IsNot Nothing Then Total += daSPA.AnzahlMin
        End If
      Next
      Return Total
    End Get
  End Property

  ReadOnly Property AnzahlMaxLetzterDurchgang As Integer
    Get
      Dim Total As Integer = 0
      Dim daSPA As clsSPAData
      Dim intLetzterDurchgang As Integer
      For Each deSPARt In _Ort_Data
        ' Mirrors AnzahlMinLetzterDurchgang for the maximum counts.
        If Not deSPARt.Value.HasFolgeerfassung AndAlso deSPARt.Value.HasErsterfassung Then
          daSPA = deSPARt.Value.Data(1)
          Total += daSPA.AnzahlMax
        Else
          intLetzterDurchgang = deSPARt.Value.Durchgaenge(deSPARt.Value.Durchgaenge.Count - 1)
          daSPA = deSPARt.Value.Data(intLetzterDurchgang)
          If daSPA IsNot Nothing Then Total += daSPA.AnzahlMax
        End If
      Next
      Return Total
    End Get
  End Property

  ''' <summary>
  ''' Tendenz ist der Durchschnitt von SPA-min in Relation zu 1. Durchgang und dasselb für SPA-max. 
  ''' Eintrag des letzten Durchganges.
  ''' Wird ohne Eintrag im 1. Durchgang zu 100% vorausgesetzt.
  ''' </summary>
  ReadOnly Property TendenzLetzterDurchgang As Double
    Get
      Dim SPAMax_D1 As Integer = 0
      Dim SPAMax_D As Integer = 0
      Dim SPAMin_D1 As Integer = 0
      Dim SPAMin_D As Integer = 0
      Dim TendenzMax As Double = 0
      Dim TendenzMin As Double = 0

      ' Round-1 totals are compared with each place's latest values rather than with one common
      ' round number.
      SPAMax_D1 = AnzahlMax(1)
      SPAMax_D = AnzahlMaxLetzterDurchgang
      SPAMin_D1 = AnzahlMin(1)
      SPAMin_D = AnzahlMinLetzterDurchgang

      ' A zero round-1 total counts its half as 100%. Example: max 10 to 15 gives 1.5, min 4 to 2
      ' gives 0.5, so the result is 1.0.
      If SPAMax_D1 > 0 Then TendenzMax = SPAMax_D / SPAMax_D1 Else TendenzMax = 1

      If SPAMin_D1 > 0 Then TendenzMin = SPAMin_D / SPAMin_D1 Else TendenzMin = 1

      ' The result is the plain mean of the max ratio and the min ratio.
      Return (TendenzMax + TendenzMin) / 2

    End Get
  End Property

  ''' <summary>
  ''' Tendenz ist der Durchschnitt von SPA-min in Relation zu 1. Durchgang und dasselb für SPA-max. 
  ''' Eintrag zum betreffenden Durchgang.
  ''' Wird ohne Eintrag im 1. Durchgang zu 100% vorausgesetzt.
  ''' </summary>
  Public ReadOnly Property Tendenz(ByVal Durchgang As Integer) As Double
    Get
      Dim SPAMax_D1 As Integer = 0
      Dim SPAMax_D As Integer = 0
      Dim SPAMin_D1 As Integer = 0
      Dim SPAMin_D As Integer = 0
      Dim TendenzMax As Double = 0
      Dim TendenzMin As Double = 0

      ' Both sides use the carry-forward totals, so a place without an entry in the asked round
      ' still counts with its latest earlier value.
      SPAMax_D1 = AnzahlMax(1)
      SPAMax_D = AnzahlMax(Durchgang)
      SPAMin_D1 = AnzahlMin(1)
      SPAMin_D = AnzahlMin(Durchgang)

      If SPAMax_D1 > 0 Then TendenzMax = SPAMax_D / SPAMax_D1 Else TendenzMax = 1

      If SPAMin_D1 > 0 Then TendenzMin = SPAMin_D / SPAMin_D1 Else TendenzMin = 1

      Return (TendenzMax + TendenzMin) / 2

    End Get
  End Property

  Public Sub AddData(ByVal GUID_Ort As String, ByVal Ortsbezeichnung As String, ByVal Jahr As Integer, ByVal Quelle As String, ByVal AnzahlMin As Integer, ByVal AnzahlMax As Integer)
    ' The id passes through FormatGUID_Std before both lookup and storage, so every key has the
    ' form that function returns.
    GUID_Ort = Global.NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
    Dim daSPAOrt As clsSPAOrtData
    If _Ort_Data.ContainsKey(GUID_Ort) Then
      daSPAOrt = _Ort_Data.Item(GUID_Ort)
    Else
      ' Id and name are set only when the place is first seen; later calls with another
      ' Ortsbezeichnung leave the stored name unchanged.
      daSPAOrt = New clsSPAOrtData
      daSPAOrt.GUID_Ort = GUID_Ort
      daSPAOrt.Ortsbezeichnung = Ortsbezeichnung
      _Ort_Data.Add(GUID_Ort, daSPAOrt)
    End If
    ' Working out the round and storing the values happen in the place's own AddData.
    daSPAOrt.AddData(Jahr, Quelle, AnzahlMin, AnzahlMax)
  End Sub
End Class
