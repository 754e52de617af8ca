Namespace DevEx

  ''' <summary>
  ''' Fängt Trace-Meldungen auf, die einen Filtertext enthalten, und gibt sie mit der Stackspur aus.
  ''' </summary>
  Public Class clsPaintApiTraceListener
    Inherits TraceListener

    ''' <summary>
    ''' These defaults apply to the parameterless constructor and to a null InitializeData.
    ''' </summary>
    Private ReadOnly _Filter As String = "InvalidLookUpEditValueType"
    Private ReadOnly _MitDebuggerHalt As Boolean = False

    ''' <summary>
    ''' Set while this thread is writing a report, so the listener's own output is not reported again.
    ''' </summary>
    <ThreadStatic()> Private Shared _ImMelden As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initialisierungsschlüssel: zuerst der Filtertext, optional gefolgt vom Schlüsselwort "Break" für einen
    ''' Debuggerhalt. Ein leerer Filtertext meldet alle Meldungen.
    ''' </summary>
    ''' <param name="InitializeData">"Filtertext[;Break]"</param>
    Public Sub New(ByVal InitializeData As String)
      If InitializeData Is Nothing Then Return
      Dim Teile() As String = InitializeData.Split(";"c)
      ' Split always returns at least one part. An empty filter text lets every message through.
      _Filter = Teile(0).Trim
      ' "Break" is matched case-insensitively after trimming, and any further parts are ignored.
      If Teile.Length > 1 Then _MitDebuggerHalt = Teile(1).Trim.ToLower = "break"
    End Sub

    ''' <summary>
    ''' Write is ignored, so only WriteLine and TraceEvent messages are reported.
    ''' </summary>
    Public Overrides Sub Write(ByVal message As String)
    End Sub

    Public Overrides Sub WriteLine(ByVal message As String)
      Melde(message)
    End Sub

    Public Overrides Sub TraceEvent(ByVal eventCache As TraceEventCache, ByVal source As String, ByVal eventType As TraceEventType, ByVal id As Integer, ByVal message As String)
      Melde(message)
    End Sub

    ''' <summary>
    ''' Prüft den Filter und meldet die Stackspur. Optional hält der Debugger an.
    ''' </summary>
    Private Sub Melde(ByVal Message As String)
      If Message Is Nothing OrElse _ImMelden Then Return
      ' The filter matches anywhere in the message and ignores case.
      If _Filter <> "" AndAlso Message.IndexOf(_Filter, StringComparison.OrdinalIgnoreCase) < 0 Then Return

      _ImMelden = True
      Try
        Trace.WriteLine("[PaintApiDiagnose/Config] " & Message)
        Trace.WriteLine("[PaintApiDiagnose/Config] " & Environment.StackTrace)
      Finally
        _ImMelden = False
      End Try
      ' The break happens only when a debugger is attached, so running without one is unaffected.
      If _MitDebuggerHalt AndAlso Debugger.IsAttached Then Debugger.Break()
    End Sub

  End Class

End Namespace
