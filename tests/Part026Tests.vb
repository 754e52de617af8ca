' Checks the filter-prompt builder. For every SqlDialect value, the built prompt must name the
' dialect, carry the trimmed description on a line of its own, keep no unfilled {{ placeholder and
' include the table schema. Blank dialect names or descriptions raise ArgumentException naming the
' parameter. An outside template file is filled from the same two values.
Imports System.IO
Imports NORNERIO.MultiBaseCS.PromptBuilder

Public Class Part026Tests

    <Fact>
    Public Sub PromptIsBuiltForEachDialect()
        For Each dialect As SqlDialect In [Enum].GetValues(GetType(SqlDialect))
            Dim prompt = FilterPromptBuilder.Build(dialect, "  alle Funde von 2020  ")
            ' Carriage returns are stripped before matching, so the check holds whether the
            ' template uses CRLF or LF line ends.
            Assert.Contains("SQL-Dialekt: " & FilterPromptBuilder.DialectToString(dialect) & vbLf, prompt.Replace(vbCr, ""))
            ' The description is passed with surrounding spaces; finding it between two line feeds
            ' proves it was trimmed and stands on its own line.
            Assert.Contains(vbLf & "alle Funde von 2020" & vbLf, prompt.Replace(vbCr, ""))
            Assert.DoesNotContain("{{", prompt)
            Assert.Contains("CREATE TABLE tblDaten (", prompt)
        Next
        Assert.Equal("PostgreSQL", FilterPromptBuilder.DialectToString(SqlDialect.PostgreSql))
    End Sub

    <Fact>
    Public Sub AnyDialectNameIsTakenButBlankInputIsRefused()
        Assert.Contains("SQL-Dialekt: SQLite" & vbLf, FilterPromptBuilder.Build(" SQLite ", "Funde").Replace(vbCr, ""))
        ' Assert.Throws returns the exception, so its ParamName tells which argument was refused;
        ' here the string overload gets a whitespace-only dialect.
        Assert.Equal("dialect", Assert.Throws(Of ArgumentException)(Function() FilterPromptBuilder.Build("  ", "Funde")).ParamName)
        Assert.Equal("description", Assert.Throws(Of ArgumentException)(Function() FilterPromptBuilder.Build(SqlDialect.Oracle, " ")).ParamName)
    End Sub

    <Fact>
    Public Sub DescriptionIsNotScannedForPlaceholders()
        Dim prompt = FilterPromptBuilder.Build(SqlDialect.Oracle, "Text mit {{DIALEKT}}")
        ' Placeholder syntax inside the description survives verbatim, so filling must not rescan
        ' the inserted description.
        Assert.Contains("Text mit {{DIALEKT}}", prompt)
    End Sub

    <Fact>
    Public Sub SchemaStandComesFromTheEmbeddedTemplate()
        Dim stand = FilterPromptBuilder.SchemaStand
        ' SchemaStand must look like yyyy-MM-dd, and that same text must appear after "_Stand: "
        ' in a built prompt.
        Assert.Matches("^\d{4}-\d{2}-\d{2}$", stand)
        Assert.Contains("_Stand: " & stand, FilterPromptBuilder.Build(SqlDialect.SqlServer, "x"))
    End Sub

    <Fact>
    Public Sub OutsideTemplateIsFilledOrMissingOneRefused()
        Dim file = Path.Combine(Path.GetTempPath(), "mbcs026_" & Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllText(file, "{{DIALEKT}}|{{BESCHREIBUNG}}")
        Try
            ' The template holds only the two placeholders and a separator, so Oracle and " Filter
            ' " (trimmed) give exactly "Oracle|Filter".
            Assert.Equal("Oracle|Filter", FilterPromptBuilder.BuildFromTemplate(file, SqlDialect.Oracle, " Filter "))
        Finally
            IO.File.Delete(file)
        End Try
        ' The Finally above already deleted the file, so the same path now has to raise
        ' FileNotFoundException.
        Assert.Throws(Of FileNotFoundException)(Function() FilterPromptBuilder.BuildFromTemplate(file, SqlDialect.Oracle, "Filter"))
        Assert.Throws(Of ArgumentNullException)(Function() FilterPromptBuilder.BuildFromTemplate(Nothing, SqlDialect.Oracle, "Filter"))
    End Sub

End Class
