''' <summary>
''' A simple wait with a text and no progress values. Only the newest open wait is shown, and its
''' sink is the one that was current when ProgressService.Wait was called.
''' </summary>
Public Class clsProgressWait
    Implements IProgressWait

    Private ReadOnly _Sink As IProgressSink ' Ziel, dem wir berichten
    Private _InfoText As String
    Private _HasEnded As Boolean = False

    ''' <summary>
    ''' Konstruktor ist Friend. Keine Instanzen außerhalb dieser Bibliothek erlaubt.
    ''' </summary>
    Friend Sub New(sInfoText As String, oSink As IProgressSink)
        _InfoText = sInfoText
        _Sink = oSink
    End Sub

    ''' <summary>
    ''' Gibt Ziel zurück, dem WaitActivated usw. mitgeteilt werden.
    ''' </summary>
    Friend ReadOnly Property Sink As IProgressSink
        Get
            Return _Sink
        End Get
    End Property

    ''' <summary>
    ''' Ist diese Arbeit beendet?
    ''' </summary>
    Public ReadOnly Property HasEnded As Boolean
        Get
            Return _HasEnded
        End Get
    End Property

    ''' <summary>
    ''' Legt den anzuzeigenden Text fest oder fragt ihn ab.
    ''' </summary>
    Public Property InfoText As String Implements IProgressWait.InfoText
        Set(ByVal Wert As String)
            Dim sNeu As String = If(Wert, "")

            If String.Equals(_InfoText, sNeu) Then Return
            _InfoText = sNeu

            ' The text is still stored after the end, but nothing is reported any more.
            If _HasEnded Then Return

            ' Den Watchdog zurücksetzen
            ProgressService.Signal()
            ' This reports the newest open wait, which may be a different one. Changing the text
            ' of an older wait re-sends the newest wait's text.
            ProgressService.MeldeWarten()
        End Set
        Get
            Return _InfoText
        End Get
    End Property

    ''' <summary>
    ''' Wait beenden.
    ''' </summary>
    Public Sub Finish() Implements IProgressWait.Finish
        If _HasEnded Then Return
        ProgressService.EndWait(Me)
    End Sub

    ''' <summary>
    ''' Legt die Wartezeit als beendet fest.
    ''' </summary>
    Friend Sub MarkAsEnded()
        _HasEnded = True
    End Sub

#Region "IDisposable Support"
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Lets a Using block end the wait. Repeated calls do nothing.
        Finish()
        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class
