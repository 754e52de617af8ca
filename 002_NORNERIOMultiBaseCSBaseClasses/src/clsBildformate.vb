''' <summary>
''' Welche Bildformate unterstützen die ME/MO Module?<br/>
''' Diese Entscheidung ist vorsätzlich zentral getroffen um die Formatkette zu steuern.
''' </summary>
Partial Public NotInheritable Class clsBildformate 'Named to Streamline between ME and MO
    ''' <summary>
    ''' Only shared members; no instances.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Endungen, die direkt über GDI+ geladen werden.
    ''' </summary>
    Private Shared ReadOnly GdiEndungen() As String = {".jpg", ".jpeg", ".bmp", ".png", ".gif", ".tif", ".tiff"}

    ''' <summary>
    ''' Endungen, die über WIC geladen werden.
    ''' </summary>
    Private Shared ReadOnly WicEndungen() As String = {".heic", ".heif", ".webp"}

    ''' <summary>
    ''' Liste der Endungen
    ''' </summary>
    ''' <returns>'.jpg', '.jpeg', '.bmp', '.png', '.gif', '.tif', '.tiff', '.heic', '.heif', '.webp'</returns>
    Public Shared ReadOnly Property SqlListe As String
        Get
            ' Yields a quoted, comma-separated list such as '.jpg', '.jpeg', … for SQL IN clauses.
            ' GDI endings come first, and entries must not contain quotes.
            Return String.Join(", ", GdiEndungen.Concat(WicEndungen).Select(Function(s) $"'{s}'"))
        End Get
    End Property

    ''' <summary>
    ''' Unterstützen wir die Endung?
    ''' </summary>
    ''' <param name="Endung">Mit oder ohne Punkt, bevorzugt klein geschrieben, aber Groß kann toleriert werden.</param>
    Public Shared Function IstBild(Endung As String) As Boolean

        ' Contains compares ordinally, so the arrays must stay lowercase with a leading dot to
        ' match the normalized input.
        Dim s As String = Normalisiere(Endung)
        Return GdiEndungen.Contains(s) OrElse
               WicEndungen.Contains(s)
    End Function

    ''' <summary>
    ''' Unterstützen wir die Endung?
    ''' </summary>
    ''' <param name="Endung">Mit oder ohne Punkt, bevorzugt klein geschrieben, aber Groß kann toleriert werden.</param>
    Public Shared Function IstGdiBild(Endung As String) As Boolean

        Dim s As String = Normalisiere(Endung)

        Return GdiEndungen.Contains(s)
    End Function

    Public Shared Function LadeBild(Dateipfad As String) As Image

        ' A path without an extension gives "", which matches nothing, so the result is Nothing.
        Dim sEndung As String = Normalisiere(IO.Path.GetExtension(Dateipfad))

        If GdiEndungen.Contains(sEndung) Then
            ' Image.FromFile keeps the file locked until the returned image is disposed by the
            ' caller.
            Return Image.FromFile(Dateipfad)
        ElseIf WicEndungen.Contains(sEndung) Then
            Return LadeUeberWic(Dateipfad)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Wird als Startpunkt der Funktionen benötigt und
    ''' stellt sicher dass Klein-Buchstaben und der "."
    ''' vorhanden sind.
    ''' </summary>
    Private Shared Function Normalisiere(Endung As String) As String
        ' Blank input becomes "", which is in neither list.
        If String.IsNullOrWhiteSpace(Endung) Then Return ""
        Dim s As String = Endung.Trim.ToLowerInvariant
        ' "JPG" and " .jpg " both become ".jpg".
        If Not s.StartsWith(".") Then s = "." & s
        Return s
    End Function

End Class
