Namespace Components

    Partial Public NotInheritable Class clsThemenKontext

        ''' <summary>Erzeugt den Aktivierungskontext aus <see cref="cManifest"/> einmal je Prozess; IntPtr.Zero bei Misserfolg (Fehler nennt den Grund).</summary>
        Private Shared Function Kontext() As IntPtr
            SyncLock _Sperre
                If _Versucht Then Return _Kontext
                _Versucht = True
                Dim sDatei As String = IO.Path.Combine(IO.Path.GetTempPath(), "NORNERIO.Standard.Themen.manifest")
                IO.File.WriteAllText(sDatei, cManifest)
                Dim oKontext As New ACTCTX With {.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(GetType(ACTCTX)), .lpSource = sDatei}
                Dim hKontext As IntPtr = CreateActCtx(oKontext)
                If hKontext = New IntPtr(-1) Then
                    _Fehler = $"CreateActCtx meldet Fehler {System.Runtime.InteropServices.Marshal.GetLastWin32Error()}"
                Else
                    _Kontext = hKontext
                End If
                Return _Kontext
            End SyncLock
        End Function

    End Class

    Partial Public Class clsGlobalFunctions

        ''' <summary>Wahr: clsThemenKontext.Zeige zeigt den nativen TaskDialog, sonst den eigenen Dialog aus dem Standard.</summary>
        Public Shared Property VerwendeNativenTaskDialog As Boolean = False

    End Class

End Namespace
