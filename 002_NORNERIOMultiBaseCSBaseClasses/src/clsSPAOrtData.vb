''' <summary>
''' Holds one place's SPA entries in a dictionary keyed by round number, with one clsSPAData per
''' round. AddData derives the round from the source text through clsGlobalFunctions.SPA_Durchgang
''' and merges the values into that round's entry. The other members only read the dictionary, with
''' Data returning Nothing for an absent round. Durchgaenge lists the recorded rounds in ascending
''' order, which HasErsterfassung, HasFolgeerfassung and LetzterDurchgang build on.
''' </summary>
Public Class clsSPAOrtData
  Public Sub New()
    GUID_Ort = ""
    Ortsbezeichnung = ""
  End Sub

  Public Property GUID_Ort As String
  Public Property Ortsbezeichnung As String

  Default Public ReadOnly Property Data(ByVal Durchgang As Integer) As clsSPAData
    Get
      If _Data.ContainsKey(Durchgang) Then Return _Data.Item(Durchgang)
      Return Nothing
    End Get
  End Property


  Public ReadOnly Property Durchgaenge As SortedSet(Of Integer)
    Get
      Dim _Durchgaenge As New SortedSet(Of Integer)
      For Each ixDurchgang In _Data.Keys
        _Durchgaenge.Add(ixDurchgang)
      Next
      Return _Durchgaenge
    End Get
  End Property

  Public ReadOnly Property HasErsterfassung As Boolean
    Get
      If Durchgaenge.Contains(1) Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  Public ReadOnly Property HasFolgeerfassung As Boolean
    Get
      For Each Durchgang In Durchgaenge
        ' Any round above 1 counts as a follow-up recording.
        If Durchgang > 1 Then Return True
      Next
      Return False
    End Get
  End Property

  Public ReadOnly Property Jahre_Ersterfassung As SortedSet(Of Integer)
    Get
      Dim _Jahre_Ersterfassung As New SortedSet(Of Integer)
      Dim daSPA As clsSPAData = Nothing
      ' At most one year results: that of the round-1 entry, or an empty set without one.
      daSPA = Data(1)
      If daSPA Is Nothing OrElse _Jahre_Ersterfassung.Contains(daSPA.Jahr) Then Return _Jahre_Ersterfassung
      _Jahre_Ersterfassung.Add(daSPA.Jahr)
      Return _Jahre_Ersterfassung
    End Get
  End Property

  Public ReadOnly Property Jahre_Ersterfassung_Text As String
    Get
      Dim sb As New Text.StringBuilder
      For Each Jahr In Jahre_Ersterfassung
        If sb.Length > 0 Then sb.Append(", ")
        sb.Append(Jahr)
      Next
      Return sb.ToString
    End Get
  End Property


  ReadOnly Property LetzterDurchgang As Integer
    Get
      Dim intLetzterDurchgang As Integer
      ' The last element of the ascending set is the highest round; a place whose highest round is
      ' 1 reports 0 instead.
      intLetzterDurchgang = Durchgaenge(Durchgaenge.Count - 1)
      If intLetzterDurchgang = 1 Then
        Return 0
      Else
        Return intLetzterDurchgang
      End If
    End Get
  End Property


  Public Sub AddData(ByVal Jahr As Integer, ByVal Quelle As String, ByVal AnzahlMin As Integer, ByVal AnzahlMax As Integer)
    Dim Durchgang As Integer = 0

    Dim daSPA As clsSPAData
    Durchgang = clsGlobalFunctions.SPA_Durchgang(Quelle)
    ' A source that yields round 0 is dropped without storing anything.
    If Durchgang = 0 Then Exit Sub
    If _Data.ContainsKey(Durchgang) Then
      daSPA = _Data.Item(Durchgang)
    Else
      daSPA = New clsSPAData
      ' An entry is created once per round; later calls for the same round pass their values to
      ' the existing clsSPAData.
      _Data.Add(Durchgang, daSPA)
    End If
    daSPA.AddData(Jahr, Quelle, AnzahlMin, AnzahlMax)
  End Sub

  Private _Data As New Dictionary(Of Integer, clsSPAData)
End Class
