' Stores one observation as five independent read-write values, and no setter changes any other
' value.
Namespace FFHReport
''' <summary>
''' Observation data. Datum stays Nothing and Jahr and Monat stay 0 until set. Beobachter and
''' Nachweistyp start as empty strings.
''' </summary>
Class clsFFHBeobachtung
    Private _Datum As Nullable(Of Date) = Nothing
    Private _Jahr As Integer = 0
    Private _Monat As Integer = 0
    Private _Beobachter As String = ""
    Private _Nachweistyp As String = ""

    Public Property Datum() As Nullable(Of Date)
        Get
            Return _Datum
        End Get
        Set(ByVal value As Nullable(Of Date))
            ' Assigning Nothing clears the date again, and setting a date never fills in Jahr or
            ' Monat.
            _Datum = value
        End Set
    End Property

    Public Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal value As Integer)
            ' Any integer is accepted, so 0 stays the only sign that no year was set.
            _Jahr = value
        End Set
    End Property

    Public Property Monat() As Integer
        Get
            Return _Monat
        End Get
        Set(ByVal value As Integer)
            ' There is no range check, so a value such as 13 is kept as given.
            _Monat = value
        End Set
    End Property

    Public Property Beobachter() As String
        Get
            Return _Beobachter
        End Get
        Set(ByVal value As String)
            ' Setting Nothing stores Nothing, replacing the empty-string default.
            _Beobachter = value
        End Set
    End Property

    Public Property Nachweistyp() As String
        Get
            Return _Nachweistyp
        End Get
        Set(ByVal value As String)
            _Nachweistyp = value
        End Set
    End Property
End Class
End Namespace
