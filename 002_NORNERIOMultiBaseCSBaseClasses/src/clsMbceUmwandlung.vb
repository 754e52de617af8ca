Imports System.Text.RegularExpressions
Imports NORNERIO.Standard.Controls

''' <summary>
''' Wandelt MBCE-Austauschdateien (.mbce/.mbcex) mittels der mitgelieferten
''' Konsolenanwendung [MBCE-Konverter.exe] in .mbs-Dateien um.
''' </summary>
Public NotInheritable Class clsMbceUmwandlung

	Private Const cProgramm As String = "MBCE-Konverter.exe"

	Private Sub New()
	End Sub

	Public Shared Function IstAustauschdatei(Pfad As String) As Boolean
		If Pfad Is Nothing OrElse Pfad.Trim() = "" Then Return False
		Try
			' An ArgumentException from invalid path characters counts as not an exchange
			' file.
			Select Case System.IO.Path.GetExtension(Pfad.Trim()).ToLower()
				Case ".mbce", ".mbcex"
					Return True
			End Select
		Catch ex As ArgumentException
		End Try
		Return False
	End Function

	''' <summary>
	''' Bereitet einen Import über den MBCE-Konverter vor: Erkennt Austauschdateien,
	''' bietet deren Umwandlung an und gibt die zu importierenden Dateien zurück -
	''' die Austauschdateien ersetzt durch die umgewandelten .mbs-Dateien.
	''' [Nothing] heißt Abbruch oder Fehler; die Meldung wurde dann bereits angezeigt.
	''' </summary>
	''' <param name="Besitzer">Control, dessen Formular während der Umwandlung
	''' gesperrt und überlagert wird und das als Besitzer der Meldungen dient.</param>
	''' <param name="Titel">Titel der Meldungen.</param>
	Public Shared Function BereiteImportVor(ByVal Besitzer As Control,
			ByVal Titel As String, ByVal Dateien As String()) As String()
		Return BieteUmwandlungAn(Besitzer, Titel, Dateien, eZweck.Import)
	End Function

	''' <summary>
	''' Bereitet das Öffnen einer Einzeldatei über den MBCE-Konverter vor.
	''' Analog [BereiteImportVor]; [Nothing] heißt Abbruch oder Fehler, die
	''' Meldung wurde dann bereits angezeigt.
	''' </summary>
	Public Shared Function BereiteOeffnenVor(ByVal Besitzer As Control,
			ByVal Titel As String, ByVal Datei As String) As String
		Dim Bereit = BieteUmwandlungAn(Besitzer, Titel, {Datei}, eZweck.Oeffnen)
		If Bereit Is Nothing Then Return Nothing
		' A single input file always yields a single-element result here.
		Return Bereit(0)
	End Function

	Private Shared Function BieteUmwandlungAn(Besitzer As Control, Titel As String,
			Dateien As String(), Zweck As eZweck) As String()
		Dim lIstImport = (Zweck = eZweck.Import)
		If Dateien Is Nothing Then Return Dateien
		Dim Austausch As List(Of String) = Dateien.Where(Function(s) IstAustauschdatei(s)).ToList()
		' Without exchange files the input array is returned unchanged and no dialog is shown.
		If Austausch.Count = 0 Then Return Dateien
		Dim Konverter As String = IO.Path.Combine(AppContext.BaseDirectory, cProgramm)
		If Not IO.File.Exists(Konverter) Then
			NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Besitzer, "MBCE-Konverter nicht gefunden",
				"Die Datei liegt im alten Austauschformat vor. Sie muss vor dem " _
				& If(lIstImport, "Import", "Öffnen") _
				& " mit dem MBCE-Konverter in eine .mbs-Datei umgewandelt werden," _
				& " der Konverter wurde aber nicht gefunden:" & vbCrLf & vbCrLf & Konverter,
				Titel, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
			Return Nothing
		End If
		Dim Liste As String = String.Join(vbCrLf, Austausch.Select(Function(s) "»" & IO.Path.GetFileName(s) & "«"))
		Dim lEine As Boolean = (Austausch.Count = 1)
		Dim lImport = If(lIstImport, "importieren", "öffnen")
		If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Besitzer,
			If(lEine, "Datei", "Dateien") & " umwandeln und " & lImport & "?",
			If(lEine, "Diese Datei liegt", "Diese Dateien liegen") & " im alten Austauschformat vor," _
			& " das MultiBaseCS nicht mehr direkt " & If(lIstImport, "importiert", "öffnet") & ":" & vbCrLf & vbCrLf _
			& Liste & vbCrLf & vbCrLf _
			& "Der MBCE-Konverter kann " & If(lEine, "sie", "sie jeweils") & " in eine .mbs-Datei" _
			& " umwandeln, die anschließend " & If(lIstImport, "importiert", "geöffnet") & " wird." _
			& " Die .mbs-Datei wird neben dem Original abgelegt, das Original bleibt unverändert." & vbCrLf & vbCrLf _
			& "Möchten Sie jetzt umwandeln und " & lImport & "?",
			Titel, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return Nothing
		Dim Ergebnis As New List(Of String)
		Dim Uebersprungen As New List(Of String)
		' The input order is kept. Other files pass through unchanged, and exchange files are
		' replaced by their targets.
		For Each Datei In Dateien
			If Not IstAustauschdatei(Datei) Then
				Ergebnis.Add(Datei)
				Continue For
			End If
			Dim Ziel As String = FreieZieldatei(Datei)
			Dim lFehler As String = ""
			' The first failed conversion cancels the whole batch. Targets already written
			' stay on disk.
			If Not Umwandeln(Besitzer, Konverter, Datei, Ziel, lFehler, Uebersprungen) Then
				NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Besitzer, "Umwandlung fehlgeschlagen",
					"Die Datei »" & IO.Path.GetFileName(Datei) & "« konnte nicht umgewandelt werden. " _
					& If(lIstImport, "Der Import wird nicht gestartet.", "Die Datenbank wird nicht geöffnet.") _
					& If(lFehler <> "", vbCrLf & vbCrLf & lFehler, ""),
					Titel, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				Return Nothing
			End If
			Ergebnis.Add(Ziel)
		Next
		' Skipped content is confirmed once after all conversions. Declining returns Nothing
		' for the whole batch.
		If Uebersprungen.Count > 0 Then
			If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Besitzer, "Nicht alles umgewandelt",
				"Bei der Umwandlung wurde Folgendes übersprungen und fehlt deshalb in der .mbs-Datei:" _
				& vbCrLf & vbCrLf & String.Join(vbCrLf, Uebersprungen) & vbCrLf & vbCrLf _
				& "Möchten Sie trotzdem " & lImport & "?", Titel,
				MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Return Nothing
		End If
		Return Ergebnis.ToArray()
	End Function

	''' <summary>
	''' Liefert einen freien Zielpfad für eine umgewandelte .mbs-Datei: Neben der
	''' Quelle, wenn deren Ordner beschreibbar ist, sonst in einem neuen
	''' Temp-Unterordner von MultiBaseCS. Kollisionen mit vorhandenen Dateien
	''' werden mit einem Zusatz " (umgewandelt)" bzw. " (umgewandelt n)" vermieden.
	''' </summary>
	Private Shared Function FreieZieldatei(Quelle As String) As String
		Dim Basis As String = IO.Path.GetFileNameWithoutExtension(Quelle)
		Dim Ordner As String = IO.Path.GetDirectoryName(Quelle)
		If Not IstBeschreibbar(Ordner) Then
			' A fresh GUID folder per file keeps temp targets from different runs apart.
			Ordner = IO.Path.Combine(IO.Path.GetTempPath(), "MultiBaseCS", "MBCE-Konverter",
				Guid.NewGuid().ToString("N"))
			IO.Directory.CreateDirectory(Ordner)
		End If
		Dim Ziel As String = IO.Path.Combine(Ordner, Basis & ".mbs")
		Dim Zaehler As Integer = 1
		Do While IO.File.Exists(Ziel)
			' Collision names run "Daten.mbs", "Daten (umgewandelt).mbs", "Daten (umgewandelt
			' 2).mbs", and so on.
			Ziel = IO.Path.Combine(Ordner, Basis & " (umgewandelt" & If(Zaehler > 1, " " & CStr(Zaehler), "") & ").mbs")
			Zaehler += 1
		Loop
		Return Ziel
	End Function

	''' <summary>
	''' Prüft, ob sich im Ordner eine Datei anlegen lässt. Die Probedatei wird
	''' beim Schließen wieder gelöscht.
	''' </summary>
	Private Shared Function IstBeschreibbar(Ordner As String) As Boolean
		Dim Probe As String = IO.Path.Combine(Ordner, "~mbcs_" & Guid.NewGuid().ToString("N") & ".tmp")
		Try
			' CreateNew fails if the probe already exists. DeleteOnClose removes it when the
			' Using block ends. Any exception counts as not writable.
			Using New IO.FileStream(Probe, IO.FileMode.CreateNew, IO.FileAccess.Write, IO.FileShare.None, 1, IO.FileOptions.DeleteOnClose)
			End Using
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Startet den MBCE-Konverter für eine Datei und wartet auf sein Ende;
	''' währenddessen ist das Formular des Besitzers gesperrt und überlagert.
	''' Übersprungene Teile werden in Uebersprungen gesammelt.
	''' </summary>
	Private Shared Function Umwandeln(Besitzer As Control, Programm As String, Quelle As String,
			Ziel As String, ByRef Fehler As String, Uebersprungen As List(Of String)) As Boolean
		Dim SplashScreenHandle As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing
		Dim Formular As Form = Besitzer?.FindForm()
		Dim Freigabe As Boolean = True
		Dim Ausgabe As New Text.StringBuilder()
		Dim Code As Integer
		Dim Startinfo As New ProcessStartInfo(Programm)
		' ArgumentList quotes each path separately, so paths containing spaces reach the
		' converter as single arguments.
		Startinfo.Arguments = """" & Quelle & """ """ & Ziel & """"
		Startinfo.UseShellExecute = False
		Startinfo.CreateNoWindow = True
		Startinfo.RedirectStandardOutput = True
		Startinfo.WorkingDirectory = IO.Path.GetDirectoryName(Programm)
		Try
			If Formular IsNot Nothing Then
				SplashScreenHandle = DevExpress.XtraSplashScreen.SplashScreenManager.ShowOverlayForm(Formular)
				' The previous Enabled state is restored in Finally instead of True, so a form
				' that was already disabled stays disabled.
				Freigabe = Formular.Enabled
				Formular.Enabled = False
			End If
			Cursor.Current = Cursors.WaitCursor
			Using Prozess As New System.Diagnostics.Process()
				Prozess.StartInfo = Startinfo
				' Die Ausgabe wird gesammelt, um übersprungene Teile und Fehlermeldungen auszuwerten.
				AddHandler Prozess.OutputDataReceived, Sub(sender, e)
						If e.Data IsNot Nothing Then
							' OutputDataReceived runs on a thread-pool thread, so appends are
							' locked against each other and against the UI thread.
							SyncLock Ausgabe
								Ausgabe.AppendLine(e.Data)
							End SyncLock
						End If
					End Sub
				Prozess.Start()
				Prozess.BeginOutputReadLine()
				' The timed wait with DoEvents keeps the overlay painting while the form is
				' disabled. The untimed WaitForExit that follows also waits until the
				' redirected output has been fully read, so Ausgabe is complete before it is
				' parsed.
				Do Until Prozess.WaitForExit(100)
					Application.DoEvents()
				Loop
				Prozess.WaitForExit()
				Code = Prozess.ExitCode
			End Using
		Catch ex As Exception
			Fehler = ex.Message
			Return False
		Finally
			If Formular IsNot Nothing Then Formular.Enabled = Freigabe
			If SplashScreenHandle IsNot Nothing Then DevExpress.XtraSplashScreen.SplashScreenManager.CloseOverlayForm(SplashScreenHandle)
			Cursor.Current = Cursors.Default
		End Try
		' Lines matching digits, a slash, digits and whitespace are dropped, e.g. "12/40 ...".
		' Only the remaining lines can become error or skip messages.
		Dim Ausgabezeilen As List(Of String) = Ausgabe.ToString().Split(New String() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).
			Select(Function(s) s.Trim()).Where(Function(s) s <> "" AndAlso Not Regex.IsMatch(s, "^\d+/\d+\s")).ToList()
		For Each Zeile In Ausgabezeilen
			' Each skip notice is prefixed with the source file name, e.g. "a.mbce: <rest of
			' line>".
			If Zeile.StartsWith("übersprungen:") Then Uebersprungen.Add(IO.Path.GetFileName(Quelle) & ": " & Zeile.Substring("übersprungen:".Length).Trim())
		Next
		' Success needs both exit code 0 and an existing target file. Otherwise the error text
		' is the last output line that is not a skip notice, or the exit code if there is
		' none.
		If Code = 0 AndAlso IO.File.Exists(Ziel) Then
			Return True
		Else
			Fehler = Ausgabezeilen.LastOrDefault(Function(s) Not s.StartsWith("übersprungen:"))
			If Fehler Is Nothing Then Fehler = "Der MBCE-Konverter endete mit dem Rückgabewert " & CStr(Code) & "."
			Return False
		End If
	End Function

	Private Enum eZweck
		Import
		Oeffnen
	End Enum

End Class
