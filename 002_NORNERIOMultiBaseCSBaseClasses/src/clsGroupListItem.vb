''' <summary>
''' Collects the data of one species group for a list display: plain text properties for names,
''' status codes and systematics, plus six SortedLists used as sets whose key and value are the same
''' item. AddDatum and AddJahr fill the date and year sets and track the latest find. The joined
''' read-only properties turn each set into one comma-separated string in sorted key order. The
''' latest-find properties read the tracked date and year together, so a date is shown only when it
''' belongs to the latest known year.
''' </summary>
Public Class clsGroupListItem


    Public Property Art_Deutsch As String
    Public Property Art_Wissenschaftlich As String

    Public Property Autor As String

    Public Property Anzahl As Integer

    Public Property AnzahlPullus As Integer

    Public Property RL As String
    Public Property RLDL As String
    Public Property FFH As String
    Public Property BNatSchG As String
    Public Property Artengruppe As String

    Public Property SysCode As String
    Public Property Euring As String

    Public Property wwSysCode As String
    Public Property SystemCode As String

    Public Property Family As String

    ''' <summary>
    ''' Creates all six lists empty, so the Add methods and the joined properties work on a new item
    ''' with no further setup.
    ''' </summary>
    Public Sub New()

        HerkunftList = New SortedList(Of String, String)
        ReproduktionList = New SortedList(Of String, String)
        BeobachterList = New SortedList(Of String, String)
        NachweisjahreList = New SortedList(Of Integer, Integer)
        NachweisDatumList = New SortedList(Of Date, Date)
        QuartiertypList = New SortedList(Of String, String)

    End Sub
    Public Property HerkunftList As SortedList(Of String, String)
    Public Property ReproduktionList As SortedList(Of String, String)
    Public Property BeobachterList As SortedList(Of String, String)

    Public Property NachweisjahreList As SortedList(Of Integer, Integer)

    Public Property NachweisDatumList As SortedList(Of Date, Date)

    Public Property QuartiertypList As SortedList(Of String, String)

    ''' <summary>
    ''' Gives Nothing when no date was added, or when a later year came in through AddJahr alone.
    ''' For example, AddDatum(3 May 2019) then AddJahr(2021) leaves the date's year 2019 below 2021,
    ''' so no date is returned, because 3 May 2019 is not the latest find.
    ''' </summary>
    Public ReadOnly Property LetzterFund_Datum As Date?

        Get
            If Not _LetzterFund_Datum Is Nothing Then
                If Year(_LetzterFund_Datum.Value) < _LetzterFund_Jahr Then
                    Return Nothing
                Else
                    Return _LetzterFund_Datum
                End If
            Else
                Return Nothing
            End If
        End Get

    End Property
    Private _LetzterFund_Datum As Date?
    ''' <summary>
    ''' Returns the larger of the tracked year and the latest date's year, and 0 while nothing has
    ''' been added.
    ''' </summary>
    Public ReadOnly Property LetzterFund_Jahr As Integer
        Get

            If _LetzterFund_Datum Is Nothing Then Return _LetzterFund_Jahr
            If Year(_LetzterFund_Datum.Value) > _LetzterFund_Jahr Then Return Year(_LetzterFund_Datum.Value)
            Return _LetzterFund_Jahr
        End Get
    End Property
    Private _LetzterFund_Jahr As Integer

    ''' <summary>
    ''' Keys come in the SortedList's default string order, so observers appear sorted and without
    ''' duplicates. An empty list gives an empty string.
    ''' </summary>
    Public ReadOnly Property Beobachter As String
        Get
            Dim sb As New System.Text.StringBuilder

            For Each b As String In BeobachterList.Keys
                If sb.ToString = "" Then
                    sb.Append(b)
                Else
                    sb.Append(", " & b)
                End If
            Next

            Return sb.ToString()
        End Get
    End Property
    Public ReadOnly Property Quartiertyp As String
        Get
            Dim sb As New System.Text.StringBuilder

            For Each b As String In QuartiertypList.Keys
                If sb.ToString = "" Then
                    sb.Append(b)
                Else
                    sb.Append(", " & b)
                End If
            Next

            Return sb.ToString()
        End Get
    End Property
    Public ReadOnly Property Reproduktion As String
        Get
            Dim sb As New System.Text.StringBuilder

            For Each r As String In ReproduktionList.Keys
                If sb.ToString = "" Then
                    sb.Append(r)
                Else
                    sb.Append(", " & r)
                End If
            Next

            Return sb.ToString()
        End Get
    End Property

    Public ReadOnly Property Herkunft As String
        Get
            Dim sb As New System.Text.StringBuilder

            For Each h As String In HerkunftList.Keys
                If sb.ToString = "" Then
                    sb.Append(h)
                Else
                    sb.Append(", " & h)
                End If
            Next

            Return sb.ToString()
        End Get
    End Property

    Public Sub AddDatum(Datum As Date)

        ' Drops the time of day, so two records on the same day become one key in
        ' NachweisDatumList.
        Dim _d As New Date(Datum.Year, Datum.Month, Datum.Day)

        If _LetzterFund_Datum Is Nothing Then
            _LetzterFund_Datum = _d
        Else
            ' Only a strictly later day replaces the stored latest date.
            If _d.Ticks > _LetzterFund_Datum.Value.Ticks Then _LetzterFund_Datum = _d
        End If

        If Datum.Year > _LetzterFund_Jahr Then
            _LetzterFund_Jahr = Datum.Year
        End If

        ' SortedList.Add throws on a key that is already present, so repeated days are skipped
        ' here.
        If Not NachweisDatumList.ContainsKey(_d) Then
            NachweisDatumList.Add(_d, _d)
        End If

        ' Also records the date's year, so Nachweisjahre covers years that came from full dates as
        ' well as bare years.
        AddJahr(_d.Year)

    End Sub

    Public Sub AddJahr(Jahr As Integer)
        ' A year of 0 is taken as no year and changes nothing.
        If Jahr = 0 Then Exit Sub
        If Jahr > _LetzterFund_Jahr Then
            _LetzterFund_Jahr = Jahr
        End If
        If Not NachweisjahreList.ContainsKey(Jahr) Then
            NachweisjahreList.Add(Jahr, Jahr)
        End If
    End Sub

    ''' <summary>
    ''' Keys are Dates, so the output is in date order, for example "03.05.2019, 17.06.2021". The
    ''' dots in the format are literal and do not depend on culture.
    ''' </summary>
    Public ReadOnly Property NachweisDaten As String
        Get
            Dim sb As New System.Text.StringBuilder

            For Each j As Date In NachweisDatumList.Keys
                If sb.ToString = "" Then
                    sb.Append(j.ToString("dd.MM.yyyy"))
                Else
                    sb.Append(", " & j.ToString("dd.MM.yyyy"))
                End If
            Next

            Return sb.ToString()
        End Get
    End Property

    ''' <summary>
    ''' Integer keys sort numerically, for example AddJahr(2021) then AddDatum(3 May 2019) gives
    ''' "2019, 2021".
    ''' </summary>
    Public ReadOnly Property Nachweisjahre As String
        Get
            Dim sb As New System.Text.StringBuilder

            For Each j As Integer In NachweisjahreList.Keys
                If sb.ToString = "" Then
                    sb.Append(j)
                Else
                    sb.Append(", " & j)
                End If
            Next

            Return sb.ToString()
        End Get
    End Property

End Class
