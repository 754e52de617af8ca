' Holds one aggregated list row per species: name, status and group fields, plus lists of origins,
' reproduction codes, observers and record years that callers fill. Read-only properties join each
' list into a comma-separated string, with the years sorted ascending first. The last-find date
' and year are stored separately and reconciled on read, so each getter's result depends on the
' value last set on the other.
Imports System.Data.OleDb
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsGroupListItem
    Public Art_Deutsch As String
    Public Art_Wissenschaftlich As String
    Public Autor As String
    Public Anzahl As Integer
    Public RL As String
    Public RLDL As String
    Public FFH As String
    Public BNatSchG As String
    Public Artengruppe As String
    Public Artenuntergruppe As String
    Public SysCode As String
    Public wwSysCode As String ' SysCode für die Bereitstellung der Sortierschlüssel

    Public HerkunftList As New List(Of String)
    Public ReproduktionList As New List(Of String)
    Public BeobachterList As New List(Of String)
    Public NachweisjahreList As New List(Of Integer)

    ''' <summary>
    ''' Nothing means no exact date of the last find is known.
    ''' </summary>
    Private _LetzterFund_Datum As Date?
    Private _LetzterFund_Jahr As Integer

    Public Property LetzterFund_Datum() As Date?
        Get
            If _LetzterFund_Datum IsNot Nothing Then
                ' A date whose year is older than the stored year is hidden, e.g. date 2015-06-01
                ' with year 2018 returns Nothing, so the date never contradicts a later year.
                If Year(_LetzterFund_Datum) < _LetzterFund_Jahr Then Return Nothing
                Return _LetzterFund_Datum
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            _LetzterFund_Datum = value
        End Set
    End Property

    Public Property LetzterFund_Jahr() As Integer
        Get
            If _LetzterFund_Datum IsNot Nothing Then
                ' A newer date overrides the stored year: year 2018 with date 2020-03-05 returns
                ' 2020.
                If Year(_LetzterFund_Datum) > _LetzterFund_Jahr Then Return Year(_LetzterFund_Datum)
            End If
            Return _LetzterFund_Jahr
        End Get
        Set(value As Integer)
            _LetzterFund_Jahr = value
        End Set
    End Property

    Public ReadOnly Property Beobachter() As String
        Get
            Dim Beobachter_1 As New System.Text.StringBuilder
            For Each Beobachter_Namen As String In Me.BeobachterList
                ' The first entry gets no separator; an empty first name leaves the builder empty,
                ' so the next name is also appended without a leading comma.
                If Beobachter_1.ToString = "" Then
                    Beobachter_1.Append(Beobachter_Namen)
                Else
                    Beobachter_1.Append(", " & Beobachter_Namen)
                End If
            Next
            Return Beobachter_1.ToString
        End Get
    End Property

    Public ReadOnly Property Reproduktion() As String
        Get
            Dim Reproduktion_1 As New System.Text.StringBuilder
            ' Same joining as Beobachter, codes kept in insertion order.
            For Each Reproduktion_Code As String In Me.ReproduktionList
                If Reproduktion_1.ToString = "" Then
                    Reproduktion_1.Append(Reproduktion_Code)
                Else
                    Reproduktion_1.Append(", " & Reproduktion_Code)
                End If
            Next
            Return Reproduktion_1.ToString
        End Get
    End Property

    Public ReadOnly Property Herkunft() As String
        Get
            Dim Herkunft_1 As New System.Text.StringBuilder
            For Each Herkunft_Code As String In Me.HerkunftList
                If Herkunft_1.ToString = "" Then
                    Herkunft_1.Append(Herkunft_Code)
                Else
                    Herkunft_1.Append(", " & Herkunft_Code)
                End If
            Next
            Return Herkunft_1.ToString
        End Get
    End Property

    Public ReadOnly Property Nachweisjahre() As String
        Get
            ' Die Jahre werden zunächst in eine Sortierliste geschrieben
            Dim Jahreszahlen As New SortedList(Of Integer, Integer)
            For Each Jahr As Integer In NachweisjahreList
                ' SortedList.Add throws ArgumentException on a duplicate key, so each year may
                ' appear only once in NachweisjahreList.
                Jahreszahlen.Add(Jahr, Jahr)
            Next
            ' Die Ausgabestry erzeugen
            Dim Liste As New System.Text.StringBuilder
            ' Index order over the sorted keys is ascending, e.g. {2019, 2012, 2015} yields "2012,
            ' 2015, 2019".
            For i = 0 To Jahreszahlen.Count - 1
                If Liste.ToString = "" Then
                    Liste.Append(Jahreszahlen.Item(Jahreszahlen.Keys(i)))
                Else
                    Liste.Append(", " & Jahreszahlen.Item(Jahreszahlen.Keys(i)))
                End If
            Next

            Return Liste.ToString
        End Get
    End Property

End Class
