Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 005: the Habides-Plus XML export (EU derogation report), run through clsExport as the main menu runs it.</summary>
Public Class Part005HabidesTests

    Private Shared Sub Execute(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    ''' <summary>A new project database with the species 3001 (Lutra lutra) and the legal basis 9101 (code "9.1.a");
    ''' returns clsExport set to the Habides-Plus export with the wizard's species, user and reference settings.</summary>
    Private Shared Function NewExport() As NORNERIO.MultiBaseCS.Interfaces.clsExport
        Dim Name = "mbcs_p005hab_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Execute(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.TestLauf = True
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, BfN_Code) VALUES " &
                    "(3001, '" & Guid.NewGuid.ToString & "', '3.0.0.3001', 'Lutra lutra', 'Fischotter', 3, '1355')")
        Execute(Cs, "INSERT INTO tblUserRefList (ID_URef, Kuerzel) VALUES (9101, '9.1.a')")
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.XML_Habides_Plus, .ShowProgress = False, .IsShowExportResultMsgBox = False}
        Exp.FileName = IO.Path.Combine(IO.Path.GetTempPath, "p005hab_" & Guid.NewGuid.ToString("N") & ".xml")
        With Exp.Properties_Export_XML_Habides_Plus
            .IDs_Art = New List(Of Integer) From {3001}
            .UserID = "user1" : .Referenznummer = "DE-2024-1" : .ReferenznummerUser = "SN-17"
            .GueltigVon = #3/5/2024# : .Behoerde = "LfULG Sachsen"
        End With
        Return Exp
    End Function

    Private Shared Function RunExport(Exp As NORNERIO.MultiBaseCS.Interfaces.clsExport) As XElement
        Try
            Dim sError As String = ""
            Assert.True(Exp.StartExport(sError), sError)
            Return XDocument.Load(Exp.FileName).Root.Element("derogation")
        Finally
            IO.File.Delete(Exp.FileName)
        End Try
    End Function

    ' Job: menu Export > Habides-Plus: the settings frmAssiExportHabidesPlus hands to clsExport write one derogation
    ' with its reference, the species' scientific name, validity and authority.
    <Fact>
    Public Sub HabidesPlusExport_WritesDerogationWithSpecies()
        Dim Derogation = RunExport(NewExport())
        Assert.Equal("DE-2024-1", Derogation.Attribute("derogation_reference").Value)
        Assert.Equal("Lutra lutra", Derogation.Element("species").Value)
        Assert.Equal("05.03.2024", Derogation.Element("licenseValidFrom").Value)
        Assert.Equal("LfULG Sachsen", Derogation.Element("licensingAuthority").Value)
    End Sub

    ' Fault mended: "actuallyTaken" repeated the licensed maximum counts and "reasons" repeated the methods; they now
    ' carry the wizard's actual counts and its legal bases.
    <Fact>
    Public Sub HabidesPlusExport_WritesActualCountsAndLegalBasis()
        Dim Exp = NewExport()
        With Exp.Properties_Export_XML_Habides_Plus
            .AnzahlMaxIndividuen = 5 : .AnzahlRealIndividuen = 3
            .IDs_Begruendung = New List(Of Integer) From {9101}
        End With
        Dim Derogation = RunExport(Exp)
        Assert.Equal("5", Derogation.Element("licensed").Element("individuals").Value)
        Assert.Equal("3", Derogation.Element("actuallyTaken").Element("individuals").Value)
        Assert.Equal("9.1.a", Derogation.Element("reasons").Element("reason").Value)
        Assert.Empty(Derogation.Element("methods").Elements)
    End Sub

End Class
