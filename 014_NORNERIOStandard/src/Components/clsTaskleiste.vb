Option Strict On
Option Explicit On
Option Infer Off

Imports DevExpress.Utils.Taskbar
Imports DevExpress.Utils.Taskbar.Core

Namespace Components

    ''' <summary>
    ''' Zugriff auf die Taskleisten-Schaltfläche eines Fensters über DevExpress. Je Fenster wird ein
    ''' <see cref="TaskbarAssistant"/> angelegt, über den Fortschritt und Zustand auf der Taskleiste
    ''' angezeigt werden. Wird das Fenster verworfen, wird auch der Assistent verworfen.
    ''' </summary>
    Public NotInheritable Class clsTaskleiste

#Region "Datenfelder"
        ''' <summary>Ein Taskbar-Assistent je Fenster.</summary>
        Private Shared ReadOnly _Assistenten As New Dictionary(Of Control, TaskbarAssistant)
#End Region

#Region "Konstruktor"
        ''' <summary>Kein Exemplarieren, eine Hilfsklasse.</summary>
        Private Sub New()
        End Sub
#End Region

#Region "Angebote"
        ''' <summary>Setzt den Fortschrittszustand auf der Taskleiste.</summary>
        ''' <param name="Fenster">Das Fenster, dessen Taskleisten-Schaltfläche gemeint ist.</param>
        ''' <param name="Modus">Anzuzeigender Fortschrittszustand.</param>
        Public Shared Sub Zustand(ByVal Fenster As IWin32Window, ByVal Modus As TaskbarButtonProgressMode)
            ' Goes through Ausfuehren, so the call may come from any thread.
            Ausfuehren(Fenster, Sub(oAssistent As TaskbarAssistant) oAssistent.ProgressMode = Modus)
        End Sub

        ''' <summary>Zeigt einen Fortschrittswert auf der Taskleiste an.</summary>
        ''' <param name="Fenster">Das Fenster, dessen Taskleisten-Schaltfläche gemeint ist.</param>
        ''' <param name="Wert">Der aktuelle Wert.</param>
        ''' <param name="Maximum">Der Höchstwert.</param>
        Public Shared Sub Fortschritt(ByVal Fenster As IWin32Window, ByVal Wert As Integer, ByVal Maximum As Integer)
            Ausfuehren(Fenster, Sub(oAssistent As TaskbarAssistant)
                                    oAssistent.ProgressMaximumValue = Maximum
                                    oAssistent.ProgressCurrentValue = Wert
                                    ' Set last, so any progress update returns the button to
                                    ' Normal, e.g. out of Error or Paused.
                                    oAssistent.ProgressMode = TaskbarButtonProgressMode.Normal
                                End Sub)
        End Sub
#End Region

#Region "Code"
        ''' <summary>Führt den Auftrag am Assistenten des Fensters aus, bei Bedarf im Thread des Fensters.</summary>
        ''' <param name="Fenster">Das Fenster, dessen Taskleisten-Schaltfläche gemeint ist.</param>
        ''' <param name="Aktion">Auftrag.</param>
        Private Shared Sub Ausfuehren(ByVal Fenster As IWin32Window, ByVal Aktion As Action(Of TaskbarAssistant))

            Dim oFenster As Control = TryCast(Fenster, Control)
            ' Calls before the handle exists, after disposal, or with a window that is not a
            ' Control are dropped, not queued.
            If (oFenster Is Nothing) OrElse (oFenster.IsDisposed) OrElse (Not oFenster.IsHandleCreated) Then Return
            Try
                If (oFenster.InvokeRequired) Then
                    ' Asynchronous, so the caller does not wait. Re-entering Ausfuehren on the
                    ' window's thread checks disposal again.
                    oFenster.BeginInvoke(New MethodInvoker(Sub() Ausfuehren(oFenster, Aktion)))
                Else
                    ' Assistent is reached only here, on the thread that owns the window.
                    Aktion.Invoke(Assistent(oFenster))
                End If
            Catch
                ' Fehler der Taskleiste werden ignoriert
            End Try

        End Sub

        ''' <summary>
        ''' Liefert den <see cref="TaskbarAssistant"/> für das Fenster: den vorhandenen, sonst einen neu angelegten,
        ''' der mit dem Fenster verworfen wird.</summary>
        ''' <param name="Fenster">Das Fenster, dessen Taskleisten-Schaltfläche gemeint ist.</param>
        ''' <returns>Der Assistent für das Fenster.</returns>
        Private Shared Function Assistent(ByVal Fenster As Control) As TaskbarAssistant

            Dim oAssistent As TaskbarAssistant = Nothing
            ' Keyed by the Control instance, giving one assistant per window.
            If (_Assistenten.TryGetValue(Fenster, oAssistent)) Then Return oAssistent
            oAssistent = New TaskbarAssistant() With {.ParentControl = Fenster}
            _Assistenten.Add(Fenster, oAssistent)
            ' The entry is removed only when the window is disposed. A window that is never
            ' disposed keeps its entry and assistant.
            AddHandler Fenster.Disposed, Sub()
                                             _Assistenten.Remove(Fenster)
                                             oAssistent.Dispose()
                                         End Sub
            Return oAssistent

        End Function
#End Region

    End Class

End Namespace
