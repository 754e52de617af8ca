Option Strict On

Namespace DevEx

    Partial Public Class DateiExplorer

        ''' <summary>
        ''' Der Download-Ordner des Benutzers: der unter cDownloadsKennung in cShellFolders eingetragene Pfad
        ''' (Umgebungsvariablen aufgelöst), sonst der Ordner "Downloads" im Benutzerprofil. Leer, wenn keiner besteht.
        ''' </summary>
        Private Shared Function GetDownloadsOrdner() As String
            Dim Pfad As String = ""
            Try
                Using Schluessel As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(cShellFolders)
                    If Schluessel IsNot Nothing Then Pfad = Environment.ExpandEnvironmentVariables(Convert.ToString(Schluessel.GetValue(cDownloadsKennung, "")))
                End Using
            Catch ex As Exception
                Pfad = ""
            End Try
            If Pfad <> "" AndAlso IO.Directory.Exists(Pfad) Then Return Pfad

            Pfad = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Downloads")
            Return If(IO.Directory.Exists(Pfad), Pfad, "")
        End Function

        ''' <summary>
        ''' Anzeigename eines Laufwerks wie im Explorer: Bezeichnung (oder Art des Laufwerks) und Wurzel, z. B. "Daten (D:)".
        ''' </summary>
        Private Shared Function GetLaufwerksname(Laufwerk As IO.DriveInfo) As String
            Dim Wurzel As String = Laufwerk.Name.TrimEnd("\"c)
            If Wurzel = "" Then Wurzel = Laufwerk.Name
            Dim Bezeichnung As String = ""
            Try
                If Laufwerk.IsReady Then Bezeichnung = Laufwerk.VolumeLabel
            Catch ex As Exception
                Bezeichnung = ""
            End Try
            If String.IsNullOrWhiteSpace(Bezeichnung) Then
                Select Case Laufwerk.DriveType
                    Case IO.DriveType.Fixed : Bezeichnung = "Lokaler Datenträger"
                    Case IO.DriveType.Removable : Bezeichnung = "Wechseldatenträger"
                    Case IO.DriveType.CDRom : Bezeichnung = "CD-Laufwerk"
                    Case IO.DriveType.Network : Bezeichnung = "Netzlaufwerk"
                    Case Else : Bezeichnung = "Laufwerk"
                End Select
            End If
            Return Bezeichnung & " (" & Wurzel & ")"
        End Function

    End Class

End Namespace

Namespace DevEx

    ''' <summary>String.Split(Char, StringSplitOptions), das .NET Framework 4.8 nicht kennt.</summary>
    Friend Module StringSplitErweiterung
        <System.Runtime.CompilerServices.Extension()>
        Friend Function Split(Text As String, Trenner As Char, Optionen As StringSplitOptions) As String()
            Return Text.Split(New Char() {Trenner}, Optionen)
        End Function
    End Module

End Namespace
