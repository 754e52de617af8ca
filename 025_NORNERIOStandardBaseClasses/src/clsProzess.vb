Public NotInheritable Class clsProzess
	' clsProzess ist die einheitliche Einstiegstuer zum Starten eigener und
	' fremder Programme und zum Oeffnen von Dateien oder Adressen mit der dafuer
	' zustaendigen Windows-Anwendung. Der ShellExecute-Aufruf der .NET-Ablaufum-
	' gebung bringt UseShellExecute-Standardwerte mit, die die Teilprogramme
	' selbst nicht kennen sollen.

	Private Sub New()
	End Sub

	''' <summary>
	''' UseShellExecute must be set explicitly because .NET defaults it to False, and without it
	''' documents and addresses would not open. Process.Start can return Nothing when no new process
	''' is started.
	''' </summary>
	Public Shared Function Oeffnen(ByVal Ziel As String) As Process
		' Oeffnet Datei, Adresse oder ein ausfuehrbares Programm mit der
		' shell-verknuepften Standardanwendung (windows explorer Semantik)
		Return Process.Start(New ProcessStartInfo(Ziel) With {
			.UseShellExecute = True
		})
	End Function

	''' <summary>
	''' The arguments go through unchanged as a single string, so the caller must quote paths that
	''' contain spaces.
	''' </summary>
	Public Shared Function Oeffnen(ByVal Ziel As String, ByVal Argumente As String) As Process
		' Startet ein Programm Ziel mit Argumenten ueber die Shell. Die Argumente
		' werden als eine zusammenhaengende Zeichenfolge uebergeben.
		Return Process.Start(New ProcessStartInfo(Ziel, Argumente) With {
			.UseShellExecute = True
		})
	End Function

End Class
