Option Strict On

Imports System.Collections.Generic

''' <summary>
''' Klasse zum Zählen von Werten mit Textschlüsseln
''' </summary>
''' <remarks></remarks>
Public Class clsDataCounter
    Dim _Data As New Generic.SortedList(Of String, Integer)
    Dim _DataTag As New Generic.SortedList(Of String, Object)

    ''' <summary>
    ''' Liefert die Anzahl der enthaltenen Schlüssel (read only)
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Items() As Integer
        Get
            Return _Data.Count
        End Get
    End Property

    ''' <summary>
    ''' Liefert die Summe der Daten (read only)
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Sum() As Integer
        Get
            Dim i As Integer = 0
            For Each kvp As KeyValuePair(Of String, Integer) In _Data
                i += kvp.Value
            Next
            Return i
        End Get
    End Property

    ''' <summary>
    ''' Liefert die Anzahl eines Postens mit Hilfe des Index (read only). Ist der Index ungültig, wird 0 zurückgegeben.
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item_Count(ByVal Index As Integer) As Integer
        Get
            If Index < 0 Or Index >= Items() Then Return 0
            Return _Data.Item(_Data.Keys(Index))
        End Get
    End Property

    ''' <summary>
    ''' Liefert die Anzahl eines Postens mit Hilfe des Schlüsseltextes (read only). Ist der Schlüssel ungültig, wird 0 zurückgegeben.
    ''' </summary>
    ''' <param name="Key"></param>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item_Count(ByVal Key As String) As Integer
        Get
            If Key.Trim = "" Then Return 0
            If Not _Data.ContainsKey(Key) Then Return 0
            Return _Data.Item(Key)
        End Get
    End Property

    ''' <summary>
    ''' Liefert den Schlüsseltext eines Postens mit Hilfe seines Indexes (read only). Ist der Index ungültig, wird "" zurückgegeben.
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <remarks></remarks>
    Public ReadOnly Property Item_Key(ByVal Index As Integer) As String
        Get
            If Index < 0 Or Index >= Items() Then Return ""
            Return _Data.Keys(Index)
        End Get
    End Property

    ''' <summary>
    ''' Liefert das Tag-Objekt eines Postens mit Hilfe seines Indexes (read only). Ist der Index ungültig, wird nothing zurückgegeben.
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <remarks></remarks>
    Public ReadOnly Property Item_Tag(ByVal Index As Integer) As Object
        Get
            If Index < 0 Or Index >= Items() Then Return Nothing
            Return _DataTag.Item(_DataTag.Keys(Index))
        End Get
    End Property

    ''' <summary>
    ''' Liefert das Tag-Objekt eines Postens mit Hilfe seines Schlüsseltextes (read only). Ist der Schlüssel ungültig, wird nothing zurückgegeben.
    ''' </summary>
    ''' <param name="Key"></param>
    ''' <remarks></remarks>
    Public ReadOnly Property Item_Tag(ByVal Key As String) As Object
        Get
            If Key.Trim = "" Then Return Nothing
            If Not _DataTag.ContainsKey(Key) Then Return Nothing
            Return _DataTag.Item(Key)
        End Get
    End Property

    ''' <summary>
    ''' Löscht alle Posten
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear()
        _Data.Clear()
        _DataTag.Clear()
    End Sub

    ''' <summary>
    ''' Fügt der Zählung eines Postens die angegebene Menge hinzu
    ''' </summary>
    ''' <param name="Key">Schlüsseltext</param>
    ''' <param name="Count">Anzahl</param>
    ''' <param name="Tag">Tagobjekt</param>
    ''' <remarks></remarks>
    Public Sub Addition(ByVal Key As String, ByVal Count As Integer, ByVal Tag As Object)
        If Key.Trim = "" Then Exit Sub

        If _Data.ContainsKey(Key) Then
            Count = Count + _Data.Item(Key)
            _Data.Remove(Key)
            _DataTag.Remove(Key)
        End If
        _Data.Add(Key, Count)
        _DataTag.Add(Key, Tag)
    End Sub

    ''' <summary>
    ''' Zieht von der Zählung eines Postens die angegebene Menge ab
    ''' </summary>
    ''' <param name="Key">Schlüsseltext</param>
    ''' <param name="Count">Anzahl</param>
    ''' <param name="Tag">Tagobjekt</param>
    ''' <remarks></remarks>
    Public Sub Subtraction(ByVal Key As String, ByVal Count As Integer, ByVal Tag As Object)
        If Key.Trim = "" Then Exit Sub

        If _Data.ContainsKey(Key) Then
            Count = _Data.Item(Key) - Count
            _Data.Remove(Key)
            _DataTag.Remove(Key)
        Else
            Count = -Count
        End If
        _Data.Add(Key, Count)
        _DataTag.Add(Key, Tag)
    End Sub

    Public ReadOnly Property DataTable() As DataTable
        Get
            Dim oDataTable As New DataTable
            With oDataTable
                .Columns.Add("Key", GetType(String))
                .Columns.Add("Tag", GetType(String))
                .Columns.Add("Count", GetType(Integer))
                Dim dr As DataRow
                For i As Integer = 0 To Items() - 1
                    dr = .Rows.Add
                    With dr
                        .Item("Key") = Item_Key(i)
                        .Item("Count") = Item_Count(i)
                        .Item("Tag") = Convert.ToString(Item_Tag(i))
                    End With
                Next
            End With
            Return oDataTable
        End Get
    End Property

End Class
