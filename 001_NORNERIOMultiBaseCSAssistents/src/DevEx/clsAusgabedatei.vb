' Validates output file paths and year ranges for wizard dialogs, showing a warning through
' clsTaskDialog and returning False on each failure. The two public Pruefen overloads trim an
' input control's value and pass it by reference to the private overload. They then write the
' possibly extended path back into the control. The private overload appends the default extension
' when none is given and requires an existing folder. It asks before overwriting an existing file
' unless the path equals the last confirmed one, which it keeps in Bestaetigt.
Imports System.IO
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Friend NotInheritable Class clsAusgabedatei
    Private Sub New()
        ' Verhindert Instanzierung
    End Sub

    ' Zieldatei überprüfen
    ' Ordner muss vorhanden sein
    ' Bei letzter Übereinstimmung mit Bestaetigt wird nicht nachgefragt
    Public Shared Function Pruefen(App As clsApplication, Feld As EingabeFileDialog, Endung As String, ByRef Bestaetigt As String) As Boolean
        Dim sDatei As String = Feld.Value.Trim()
        Dim bErgebnis As Boolean = Pruefen(App, sDatei, Endung, Bestaetigt)
        ' The trimmed path, with any appended extension, is written back even when validation
        ' fails, so the user sees what was checked; an empty entry leaves the control as it was.
        If (sDatei <> "") Then Feld.Value = sDatei
        Return bErgebnis
    End Function

    Public Shared Function Pruefen(App As clsApplication, Feld As EingabeTextButton, Endung As String, ByRef Bestaetigt As String) As Boolean
        Dim sDatei As String = Feld.Value.Trim()
        Dim bErgebnis As Boolean = Pruefen(App, sDatei, Endung, Bestaetigt)
        If (sDatei <> "") Then Feld.Value = sDatei
        Return bErgebnis
    End Function

    Private Shared Function Pruefen(App As clsApplication, ByRef sDatei As String, Endung As String, ByRef Bestaetigt As String) As Boolean
        If (sDatei = "") Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ausgabedatei angegeben", "Bitte geben Sie eine Ausgabedatei an.", App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If
        ' Endung is appended verbatim, so it must carry its own dot: "C:\Out\liste" with ".csv"
        ' gives "C:\Out\liste.csv", while "liste.txt" keeps its extension.
        If (Path.GetExtension(sDatei) = "") Then
            sDatei += Endung
        End If
        Dim sPfad As String = Path.GetDirectoryName(sDatei)
        ' A bare file name such as "liste.csv" has an empty directory part and is rejected here,
        ' so a folder must always be given.
        If (String.IsNullOrEmpty(sPfad) OrElse Not Directory.Exists(sPfad)) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Ordner nicht gefunden", "Der Ordner der Ausgabedatei ist nicht vorhanden." & vbCrLf & vbCrLf & sPfad, App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            Return False
        End If
        ' Compared case-insensitively with the last confirmed path, so checking the same file
        ' again after a Yes does not prompt twice; answering No leaves Bestaetigt unchanged.
        If (File.Exists(sDatei) AndAlso Not String.Equals(sDatei, Bestaetigt, StringComparison.OrdinalIgnoreCase)) Then
            If (clsTaskDialog.ZeigeMeldung(Nothing, "Ausgabedatei überschreiben?", "Die angegebene Ausgabedatei ist bereits vorhanden." & vbCrLf & vbCrLf & "Möchten Sie die Ausgabedatei wirklich überschreiben?", App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes) Then Return False
            Bestaetigt = sDatei
        End If
        Return True
    End Function

    ''' <summary>
    ''' Both years must lie within Minimum..Maximum inclusive, and Ende may equal but not precede
    ''' Start; only the first failing rule is reported. Example: Start 2020 and Ende 2019 with range
    ''' 2000–2030 pass both range checks and fail the order check.
    ''' </summary>
    Public Shared Function JahrePruefen(App As clsApplication, Start As Integer, Ende As Integer, Minimum As Integer, Maximum As Integer) As Boolean
        Dim sFehler As String = ""
        If (Start < Minimum OrElse Start > Maximum) Then
            sFehler = "Bitte geben Sie als Startjahr ein Jahr von " & Minimum & " bis " & Maximum & " an."
        ElseIf (Ende < Minimum OrElse Ende > Maximum) Then
            sFehler = "Bitte geben Sie als Endjahr ein Jahr von " & Minimum & " bis " & Maximum & " an."
        ElseIf (Ende < Start) Then
            sFehler = "Das Endjahr liegt vor dem Startjahr."
        End If
        If (sFehler = "") Then Return True

        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Zeitraum", sFehler, App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Return False
    End Function
End Class
End Namespace
