''' <summary>
''' Eine Liste mit Werten, die eine schnelle Suchfunktion mitbringt.
''' </summary>
''' <typeparam name="T">Der Typ der Werte, die in der Liste gehalten werden.</typeparam>
Public Class clsSuchliste(Of T)
    Implements IEnumerable(Of T)

    ''' <summary>
    ''' Keeps the order of the values. _Zaehler records how often each non-Nothing value occurs, so
    ''' Contains needs no linear search.
    ''' </summary>
    Private ReadOnly _Liste As New List(Of T)
    ''' <summary>
    ''' Invariant: every key has a count of at least 1, and a value whose count drops to 0 is
    ''' removed. Dictionary does not accept Nothing as a key, hence the separate _NothingZaehler.
    ''' </summary>
    Private ReadOnly _Zaehler As New Dictionary(Of T, Integer)
    Private _NothingZaehler As Integer = 0

    Public Sub New()

    End Sub

    Public Sub New(Werte As IEnumerable(Of T))
        AddRange(Werte)
    End Sub

    ''' <summary>
    ''' Die Werte in der Liste.
    ''' </summary>
    Public ReadOnly Property Liste As List(Of T)
        Get
            ' Returns a copy, so changes to it cannot bring the counts out of step with the list.
            Return New List(Of T)(_Liste)
        End Get
    End Property

    ''' <summary>
    ''' Die Anzahl der Werte in der Liste.
    ''' </summary>
    Public ReadOnly Property Count As Integer
        Get
            Return _Liste.Count
        End Get
    End Property

    ''' <summary>
    ''' Greift auf einzelne Werte der Liste zu.
    ''' </summary>
    ''' <param name="Index">Index auf den Listeneintrag</param>
    ''' <returns>Der Wert des betreffenden Listeneintrags</returns>
    Default Public ReadOnly Property Item(Index As Integer) As T
        Get
            ' Read-only. Entries change only through Add, Insert and the remove methods, which
            ' keep the counts right.
            Return _Liste.Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' Fügt einen Wert am Ende der Liste hinzu.
    ''' </summary>
    ''' <param name="Wert">Der einzufügende Wert.</param>
    Public Sub Add(Wert As T)
        _Liste.Add(Wert)
        Merken(Wert, 1)
    End Sub

    ''' <summary>
    ''' Fügt eine Reihe von Werten am Ende der Liste hinzu.
    ''' </summary>
    ''' <param name="Werte">Die einzufügenden Werte.</param>
    Public Sub AddRange(Werte As IEnumerable(Of T))
        If Werte Is Nothing Then Return
        For Each Wert As T In Werte
            Add(Wert)
        Next
    End Sub

    ''' <summary>
    ''' Fügt einen Wert an der gegebenen Stelle hinzu.
    ''' </summary>
    ''' <param name="Index">Die Stelle, die der einzufügende Wert einnehmen soll.</param>
    ''' <param name="Wert">Der einzufügende Wert.</param>
    Public Sub Insert(Index As Integer, Wert As T)
        _Liste.Insert(Index, Wert)
        Merken(Wert, 1)
    End Sub

    ''' <summary>
    ''' Prüft, ob ein Wert enthalten ist.
    ''' </summary>
    ''' <param name="Wert">Der gesuchte Wert</param>
    ''' <returns>True, wenn enthalten.</returns>
    Public Function Contains(Wert As T) As Boolean
        If Wert Is Nothing Then
            Return _NothingZaehler > 0
        End If

        ' Example: after Add("a"), Add("a") and Remove("a"), the count of "a" is 1, so
        ' Contains("a") is still True.
        Return _Zaehler.ContainsKey(Wert)
    End Function

    ''' <summary>
    ''' Entfernt einen Wert, falls er vorhanden ist.
    ''' </summary>
    ''' <param name="Wert">Der zu entfernende Wert.</param>
    ''' <returns>True, wenn der Wert vorhanden und entfernt worden war.</returns>
    Public Function Remove(Wert As T) As Boolean
        ' Removes the first matching entry only, and its count drops by one.
        If Not _Liste.Remove(Wert) Then Return False

        Merken(Wert, -1)
        Return True
    End Function

    ''' <summary>
    ''' Entfernt an der angegebenen Stelle den enthaltenen Wert.
    ''' </summary>
    ''' <param name="Index">Die betreffende Stelle.</param>
    Public Sub RemoveAt(Index As Integer)
        Dim Wert As T = _Liste(Index)
        _Liste.RemoveAt(Index)
        Merken(Wert, -1)
    End Sub

    ''' <summary>
    ''' Entfernt alle enthaltenen Werte.
    ''' </summary>
    Public Sub Clear()
        _Liste.Clear()
        _Zaehler.Clear()
        _NothingZaehler = 0
    End Sub

    ''' <summary>
    ''' Sucht einen Wert und gibt dessen Index zurück.
    ''' </summary>
    ''' <param name="Wert">Der gesuchte Wert.</param>
    ''' <returns>Der Index des gefundenen Werts oder -1, falls nicht enthalten.</returns>
    Public Function IndexOf(Wert As T) As Integer
        ' A miss is answered from the counts without scanning the list.
        If Not Contains(Wert) Then Return -1
        Return _Liste.IndexOf(Wert)
    End Function

    ''' <summary>
    ''' Sortiert alle enthaltenen Werte in aufsteigender Reihenfolge.
    ''' </summary>
    Public Sub Sort()
        ' Sort and Reverse only change the order, so the counts stay valid.
        _Liste.Sort()
    End Sub

    ''' <summary>
    ''' Sortiert alle enthaltenen Werte in der gewünschten Reihenfolge.
    ''' </summary>
    ''' <param name="Vergleich">Der Vergleicher, der ein Ergebnis &lt;0, 0 oder &gt;0 über den Vergleich zurückgibt.</param>
    Public Sub Sort(Vergleich As IComparer(Of T))
        _Liste.Sort(Vergleich)
    End Sub

    ''' <summary>
    ''' Dreht die Reihenfolge der enthaltenen Werte um.
    ''' </summary>
    Public Sub Reverse()
        _Liste.Reverse()
    End Sub

    ''' <summary>
    ''' Erzeugt ein Array mit den enthaltenen Werten.
    ''' </summary>
    Public Function ToArray() As T()
        Return _Liste.ToArray()
    End Function

    ''' <summary>
    ''' Merkt die Existenz eines Werts und seine Häufigkeit.
    ''' </summary>
    ''' <param name="Wert">Der Wert</param>
    ''' <param name="Schritt">Die Erhöhung des Zählers um Schritt.</param>
    Private Sub Merken(Wert As T, Schritt As Integer)
        If Wert Is Nothing Then
            _NothingZaehler += Schritt
            Return
        End If

        Dim Zaehler As Integer = 0
        ' A missing key leaves Zaehler at 0.
        _Zaehler.TryGetValue(Wert, Zaehler)
        Zaehler += Schritt
        If Zaehler > 0 Then
            _Zaehler(Wert) = Zaehler
        Else
            _Zaehler.Remove(Wert)
        End If
    End Sub

    ''' <summary>
    ''' Changing the list while enumerating makes List(Of T) throw.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        Return _Liste.GetEnumerator()
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _Liste.GetEnumerator()
    End Function
End Class
