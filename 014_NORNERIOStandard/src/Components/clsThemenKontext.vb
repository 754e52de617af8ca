Option Strict On
Option Explicit On
Option Infer Off

Imports System.Runtime.InteropServices
Imports Microsoft.Samples

Namespace Components

    ''' <summary>
    ''' Aktivierungskontext für das Themen-Aussehen (Common Controls 6) beim Anzeigen eines [Microsoft.Samples.TaskDialog].<br></br>
    ''' <see cref="Zeige"/> zeigt je nach [clsGlobalFunctions.VerwendeNativenTaskDialog] den nativen TaskDialog innerhalb
    ''' dieses Kontextes oder den eigenen Dialog aus dem Standard.
    ''' </summary>
    Partial Public NotInheritable Class clsThemenKontext
        Implements IDisposable

#Region "Windows-API"
        ''' <summary>Erzeugt einen Aktivierungskontext.</summary>
        ''' <param name="actctx">Kontext-Struktur.</param>
        ''' <returns>Das Handle auf den Kontext oder 0 bei Misserfolg.</returns>
        <DllImport("kernel32.dll", SetLastError:=True, CharSet:=CharSet.Unicode)> _
        Private Shared Function CreateActCtx(ByRef actctx As ACTCTX) As IntPtr
        End Function

        ''' <summary>Aktiviert den Kontext.</summary>
        ''' <param name="hActCtx">Kontext-Handle.</param>
        ''' <param name="lpCookie">Cookie des aktivierten Kontextes.</param>
        ''' <returns>Wahr bei Erfolg.</returns>
        <DllImport("kernel32.dll", SetLastError:=True)> _
        Private Shared Function ActivateActCtx(ByVal hActCtx As IntPtr, ByRef lpCookie As IntPtr) As Boolean
        End Function

        ''' <summary>Deaktiviert den Kontext.</summary>
        ''' <param name="dwFlags">Flags: keine.</param>
        ''' <param name="lpCookie">Cookie des aktivierten Kontextes.</param>
        ''' <returns>Wahr bei Erfolg.</returns>
        <DllImport("kernel32.dll", SetLastError:=True)> _
        Private Shared Function DeactivateActCtx(ByVal dwFlags As Integer, ByVal lpCookie As IntPtr) As Boolean
        End Function

        ''' <summary>Lädt eine DLL.</summary>
        ''' <param name="lpFileName">Name und Pfad der DLL.</param>
        ''' <returns>Handle der DLL oder 0 bei Misserfolg.</returns>
        <DllImport("kernel32.dll", SetLastError:=True, CharSet:=CharSet.Unicode)> _
        Private Shared Function LoadLibrary(ByVal lpFileName As String) As IntPtr
        End Function

        ''' <summary>Ermittelt die Adresse einer Funktion eines geladenen Moduls.</summary>
        ''' <param name="hModule">Handle des Moduls.</param>
        ''' <param name="lpProcName">Name der Funktion.</param>
        ''' <returns>Die Adresse der Funktion. 0 bedeutet Fehlschlag.</returns>
        <DllImport("kernel32.dll", SetLastError:=True, CharSet:=CharSet.Ansi)> _
        Private Shared Function GetProcAddress(ByVal hModule As IntPtr, ByVal lpProcName As String) As IntPtr
        End Function
#End Region

#Region "Struktur"
        ''' <summary>Struktur zur Erzeugung eines Aktivierungskontextes.</summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
        Private Structure ACTCTX

            ''' <summary>Größe dieser Struktur.</summary>
            Public cbSize As Integer

            ''' <summary>Flags.</summary>
            Public dwFlags As UInteger

            ''' <summary>Pfad der Manifestdatei oder des Moduls mit dem Manifest.</summary>
            Public lpSource As String

            ''' <summary>Prozessor-Architektur.</summary>
            ''' <remarks>0 für neutral.</remarks>
            Public wProcessorArchitecture As UShort

            ''' <summary>Sprache.</summary>
            ''' <remarks>0 für neutral.</remarks>
            Public wLangId As UShort

            ''' <summary>Ordner, in dem nach abhängigen Assemblys gesucht wird.</summary>
            Public lpAssemblyDirectory As String

            ''' <summary>Name der Manifest-Ressource in <see cref="lpSource"/>.</summary>
            Public lpResourceName As String

            ''' <summary>Name der Anwendung.</summary>
            Public lpApplicationName As String

            ''' <summary>Modul, das das Manifest als Ressource enthält.</summary>
            Public hModule As IntPtr
        End Structure
#End Region

#Region "Datenfelder"
        ''' <summary>Manifest-XML.</summary>
        Private Const cManifest As String = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbNewLine _
                                            & "<assembly xmlns=""urn:schemas-microsoft-com:asm.v1"" manifestVersion=""1.0"">" & vbNewLine _
                                            & "  <assemblyIdentity version=""1.0.0.0"" name=""NORNERIO.Standard.Themen"" type=""win32"" />" & vbNewLine _
                                            & "  <dependency>" & vbNewLine _
                                            & "    <dependentAssembly>" & vbNewLine _
                                            & "      <assemblyIdentity type=""win32"" name=""Microsoft.Windows.Common-Controls""" & vbNewLine _
                                            & "                        version=""6.0.0.0"" processorArchitecture=""*""" & vbNewLine _
                                            & "                        publicKeyToken=""6595b64144ccf1df"" language=""*"" />" & vbNewLine _
                                            & "    </dependentAssembly>" & vbNewLine _
                                            & "  </dependency>" & vbNewLine _
                                            & "</assembly>"

        ''' <summary>Einmal erzeugter Kontext.</summary>
        Private Shared _Kontext As IntPtr = IntPtr.Zero

        ''' <summary>Schon versucht, einen Kontext zu erzeugen.</summary>
        Private Shared _Versucht As Boolean = False

        ''' <summary>Fehlermeldung aus dem Versuch, den Kontext bereitzustellen.</summary>
        Private Shared _Fehler As String = ""

        ''' <summary>Sperre für mehrere Threads.</summary>
        Private Shared ReadOnly _Sperre As New Object()

        ''' <summary>Cookie des aktivierten Kontextes.</summary>
        Private _Marke As IntPtr = IntPtr.Zero

        ''' <summary>Wahr, wenn der Kontext aktiviert wurde.</summary>
        Private _Aktiv As Boolean = False
#End Region

#Region "Eigenschaften"
        ''' <summary>Fehlermeldung aus dem Versuch, den Kontext bereitzustellen oder zu aktivieren.</summary>
        Public Shared ReadOnly Property Fehler As String
            Get
                ' Shared by all instances and never reset on success, so it can still hold the
                ' message of an earlier attempt.
                Return _Fehler
            End Get
        End Property
#End Region

#Region "Konstruktor & Destruktor"
        ''' <summary>Aktiviert den Kontext mit dem Themen-Aussehen.</summary>
        Public Sub New()
            ' Construction never throws. Failures end up in Fehler and the instance stays
            ' inactive.
            Try
                Dim hContext As IntPtr = Kontext()
                ' Without a context nothing is activated, and Dispose then does nothing.
                If (hContext = IntPtr.Zero) Then Return
                ' Activation applies only to the current thread. The cookie must go back to
                ' DeactivateActCtx on that same thread, in reverse order of activation.
                If (ActivateActCtx(hContext, _Marke)) Then
                    _Aktiv = True
                Else
                    ' GetLastWin32Error is meaningful here only because the import sets
                    ' SetLastError.
                    _Fehler = $"ActivateActCtx meldet Fehler {Marshal.GetLastWin32Error()}"
                End If
            Catch ex As Exception
                _Fehler = ex.Message
            End Try
        End Sub

        ''' <summary>Deaktiviert den Kontext wieder.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' A second Dispose, or one after a failed activation, does nothing.
            If (Not _Aktiv) Then Return
            Try
                ' The result is ignored. The instance counts as inactive afterwards either way.
                DeactivateActCtx(0, _Marke)
            Catch ex As Exception
            End Try
            _Aktiv = False
        End Sub
#End Region

#Region "Anzeige"
        ''' <summary>Zeigt den Dialog an, nativ im Themen-Aussehen oder als eigener Dialog.</summary>
        ''' <param name="Dialog">Ein Task-Dialog aus <see cref="Microsoft.Samples.TaskDialog"/>. Ist er leer, liefert <see cref="Zeige"/> 0.</param>
        ''' <param name="Wirt">Mögliches Besitzer-Fenster des Dialoges.</param>
        ''' <returns>Der gewählte Knopf.</returns>
        Public Shared Function Zeige(ByVal Dialog As TaskDialog, Optional ByVal Wirt As Object = Nothing) As Integer

            ' Without a dialog nothing is shown and the result is 0.
            If (Dialog Is Nothing) Then Return 0

            If (Not clsGlobalFunctions.VerwendeNativenTaskDialog) Then

                Using oAnzeige As New Controls.DevEx.frmTaskDialog()
                    With oAnzeige
                        .Titel = Dialog.WindowTitle
                        .Hauptanweisung = Dialog.MainInstruction
                        ' The cast keeps the numeric value, so eTaskDialogSymbol must use the same
                        ' number for each icon as the TaskDialog icon enum.
                        .Symbol = CType(Dialog.MainIcon, Controls.DevEx.eTaskDialogSymbol)
                        .Inhalt = Dialog.Content
                        .Schaltflaechen = CType(Dialog.CommonButtons, Controls.DevEx.eTaskDialogSchaltflaechen)
                        .ErweiterteInformation = Dialog.ExpandedInformation
                        .Breite = CInt(Dialog.Width)
                        .Fusstext = Dialog.Footer
                        ' Same numeric mapping as for the main icon.
                        .Fusssymbol = CType(Dialog.FooterIcon, Controls.DevEx.eTaskDialogSymbol)
                        .AufgeklapptStart = Dialog.ExpandedByDefault
                    End With
                    ' The chosen button is returned as an integer, as on the native path.
                    Return CInt(Controls.DevEx.clsTaskDialog.Zeige(oAnzeige, Wirt))
                End Using

            Else

                ' The context is active only while Show runs on this thread. Using deactivates it
                ' even when Show throws.
                Using New clsThemenKontext()
                    ' An owner that is not an IWin32Window is ignored, and the dialog shows
                    ' without an owner.
                    Dim vWirt As IWin32Window = TryCast(Wirt, IWin32Window)
                    If (vWirt Is Nothing) Then Return Dialog.Show()
                    Return Dialog.Show(vWirt)
                End Using

            End If

        End Function
#End Region

    End Class

End Namespace
