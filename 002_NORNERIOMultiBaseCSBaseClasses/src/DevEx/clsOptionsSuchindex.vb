' Keeps a flat list of option entries gathered from options pages and answers free-text queries
' against it. Aufnehmen appends the entries a page reports for one section, and Leeren discards
' them all. Suche filters the list, ranks it and cuts it to a maximum count. Query and entries are
' compared only after both pass through Normalisiere, so case, umlauts, ß and punctuation do not
' affect matching.
Option Explicit On
Option Strict On
Namespace DevEx
Public Class clsOptionsSuchindex

#Region " Felder "

  ''' <summary>
  ''' Filled only by Aufnehmen, without any duplicate check, so adding the same page twice lists its
  ''' entries twice.
  ''' </summary>
  Private ReadOnly _Eintraege As New List(Of clsOptionsEintrag)

#End Region

#Region " Eigenschaften "

  Public ReadOnly Property Anzahl As Integer
    Get
      Return _Eintraege.Count
    End Get
  End Property

#End Region

#Region " Öffentliche Methoden "

  Public Sub Leeren()
    _Eintraege.Clear()
  End Sub

  Public Sub Aufnehmen(ByVal Seite As ctlOptionsseite, ByVal Abschnitt As clsOptionen.eOptionSection)
    If Seite Is Nothing Then Exit Sub
    _Eintraege.AddRange(Seite.Suchbegriffe(Abschnitt))
  End Sub

  Public Function Suche(ByVal Suchtext As String, ByVal Hoechstzahl As Integer) As List(Of clsOptionsEintrag)
    Dim Treffer As New List(Of clsOptionsEintrag)
    Dim Normaltext As String = Normalisiere(Suchtext)
    ' Queries shorter than two characters after normalising yield an empty list, and so do empty
    ' and punctuation-only ones.
    If Normaltext.Length < 2 Then Return Treffer
    Dim Woerter() As String = Normaltext.Split(" "c)
    Dim Mit_Rang As New List(Of KeyValuePair(Of Integer, clsOptionsEintrag))
    For Each Eintrag In _Eintraege
      ' Every word must occur somewhere in the entry's Suchtext, in any order, while the rank is
      ' computed from the whole normalised query.
      If PasstAufAlle(Eintrag, Woerter) Then
        Mit_Rang.Add(New KeyValuePair(Of Integer, clsOptionsEintrag)(Rang(Eintrag, Normaltext), Eintrag))
      End If
    Next
    Mit_Rang.Sort(AddressOf VergleicheTreffer)
    For Each Paar In Mit_Rang
      Treffer.Add(Paar.Value)
      ' A Hoechstzahl of zero or less means no limit.
      If Hoechstzahl > 0 AndAlso Treffer.Count >= Hoechstzahl Then Exit For
    Next
    Return Treffer
  End Function

  Public Shared Function Normalisiere(ByVal Text As String) As String
    If String.IsNullOrEmpty(Text) Then Return ""
    Dim Bau As New System.Text.StringBuilder(Text.Length + 8)
    For Each Zeichen In Text.ToLowerInvariant
      Select Case Zeichen
        Case "ä"c : Bau.Append("ae")
        Case "ö"c : Bau.Append("oe")
        Case "ü"c : Bau.Append("ue")
        Case "ß"c : Bau.Append("ss")
        Case Else
          If Char.IsLetterOrDigit(Zeichen) Then
            Bau.Append(Zeichen)
          Else
            ' Any other character becomes one separating space, e.g. "Größe: 12pt" turns into
            ' "groesse 12pt".
            Trenne(Bau)
          End If
      End Select
    Next
    Return Bau.ToString.Trim
  End Function

#End Region

#Region " Private Methoden "

  Private Shared Function PasstAufAlle(ByVal Eintrag As clsOptionsEintrag, ByVal Woerter() As String) As Boolean
    For Each Wort In Woerter
      If Wort.Length = 0 Then Continue For
      If Eintrag.Suchtext.IndexOf(Wort, StringComparison.Ordinal) < 0 Then Return False
    Next
    Return True
  End Function

  ''' <summary>
  ''' Lower is better. It is 0 when the label starts with the query, 1 when one of its words does, 2
  ''' when the query occurs anywhere in it, and 3 when only page, path or synonym matched. For
  ''' "farbe" and the label "Hintergrund Farbe" the result is 1.
  ''' </summary>
  Private Shared Function Rang(ByVal Eintrag As clsOptionsEintrag, ByVal Suche As String) As Integer
    If Eintrag.BeschriftungNormal.StartsWith(Suche, StringComparison.Ordinal) Then Return 0
    For Each Wort In Eintrag.BeschriftungNormal.Split(" "c)
      If Wort.StartsWith(Suche, StringComparison.Ordinal) Then Return 1
    Next
    If Eintrag.BeschriftungNormal.IndexOf(Suche, StringComparison.Ordinal) >= 0 Then Return 2
    Return 3
  End Function

  Private Shared Function VergleicheTreffer(ByVal Links As KeyValuePair(Of Integer, clsOptionsEintrag), ByVal Rechts As KeyValuePair(Of Integer, clsOptionsEintrag)) As Integer
    ' Sorts by rank, then by shorter original label, then alphabetically in the current culture.
    If Links.Key <> Rechts.Key Then Return Links.Key.CompareTo(Rechts.Key)
    Dim Länge As Integer = Links.Value.Beschriftung.Length.CompareTo(Rechts.Value.Beschriftung.Length)
    If Länge <> 0 Then Return Länge
    Return String.Compare(Links.Value.Beschriftung, Rechts.Value.Beschriftung, StringComparison.CurrentCulture)
  End Function

  Private Shared Sub Trenne(ByVal Bau As System.Text.StringBuilder)
    ' Never starts the text with a space and never writes two in a row, so the split in Suche
    ' yields no empty words.
    If Bau.Length = 0 Then Exit Sub
    If Bau(Bau.Length - 1) = " "c Then Exit Sub
    Bau.Append(" "c)
  End Sub

#End Region

End Class
End Namespace
