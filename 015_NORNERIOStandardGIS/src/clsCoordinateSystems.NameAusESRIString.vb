Partial Public Class clsCoordinateSystems

    ''' <summary>The name an ESRI projection text (.prj) gives its system (PROJCS or GEOGCS), or "" when it names none.</summary>
    Public Function NameAusESRIString(ESRIString As String) As String
        Dim Treffer = System.Text.RegularExpressions.Regex.Match(If(ESRIString, ""), "^\s*(PROJCS|GEOGCS)\[""([^""]*)""")
        Return If(Treffer.Success, Treffer.Groups(2).Value, "")
    End Function

End Class
