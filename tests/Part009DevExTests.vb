Imports System.Reflection
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.BaseClasses.Enums

''' <summary>
''' Part 009, the DevExpress variants (Namespace DevEx).
''' </summary>
Public Class Part009DevExTests

    Private Shared Function KIPrompt(frm As frmPromptInput) As String
        Return CStr(GetType(frmPromptInput).GetProperty("KIPrompt", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
    End Function

    ' Job: KI prompt - the filter description typed into frmPromptInput becomes a prompt for the SQL
    ' dialect of the project database (026 FilterPromptBuilder).
    <Fact>
    Public Sub PromptInput_FilterDescription_GivesPromptInDialectOfDatabase()
        Using frm As New frmPromptInput()
            frm.DBMS = eDBMS.eOracle
            frm.Value = "  alle Biber-Beobachtungen aus 2020  "
            Dim sPrompt = KIPrompt(frm)
            Assert.Contains("Oracle", sPrompt)
            Assert.Contains("alle Biber-Beobachtungen aus 2020", sPrompt)
            Assert.DoesNotContain("{{", sPrompt)
            frm.DBMS = eDBMS.ePostGreSQL
            Assert.Contains("PostgreSQL", KIPrompt(frm))
        End Using
    End Sub

End Class
