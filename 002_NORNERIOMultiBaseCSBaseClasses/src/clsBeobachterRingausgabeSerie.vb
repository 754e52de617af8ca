''' <summary>
''' Collects the ring numbers of one ring series issued on one date and reports them as runs of
''' consecutive numbers. MinRingnummern lists where each run starts, and MaxRingnummer gives where a
''' run ends. For {5,6,7,10,11} they give [5,10], MaxRingnummer(5)=7 and MaxRingnummer(10)=11.
''' </summary>
Public Class clsBeobachterRingausgabeSerie

    Private _Ringnummern As New SortedSet(Of Integer)

    Public ReadOnly Property Ausgabedatum As Date = Date.MinValue
    Public ReadOnly Property Ringserie As String = ""

    Public ReadOnly Property MinRingnummern As List(Of Integer)
        Get
            Dim rslt As New List(Of Integer)

            If _Ringnummern.Count = 0 Then Return rslt

            rslt.Add(_Ringnummern.Min)
            Dim ring As Integer = _Ringnummern.Min
            Dim flg As Boolean = True

            If ring = _Ringnummern.Max Then Return rslt

            ' flg turns False on a gap, so the next number present is recorded as a new run start.
            Do
                ring += 1
                If _Ringnummern.Contains(ring) = False Then
                    flg = False
                Else
                    If flg = False Then
                        rslt.Add(ring)
                        flg = True
                    End If
                End If
            Loop Until ring = _Ringnummern.Max

            Return rslt
        End Get
    End Property

    Public ReadOnly Property MaxRingnummer(MinRingnummer As Integer) As Integer
        Get
            ' A number not in the set counts as its own run, so 8 returns 8. A number inside a
            ' run, such as 6, returns that run's end, 7.
            If _Ringnummern.Contains(MinRingnummer) = False Then Return MinRingnummer

            Dim ring As Integer = MinRingnummer
            Do
                If _Ringnummern.Contains(ring + 1) = False Then Return ring
                ring += 1
            Loop

        End Get
    End Property

    Public Sub New(Ringserie As String, Ausgabedatum As Date)
        _Ringserie = Ringserie
        _Ausgabedatum = Ausgabedatum
    End Sub

    Public Function AddRing(Ringnummer As Integer) As Boolean
        ' The set ignores duplicates, and the method returns True either way.
        _Ringnummern.Add(Ringnummer)
        Return True
    End Function
End Class
