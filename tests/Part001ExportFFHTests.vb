' Runs the FFH species XML export end to end on a fresh PostgreSQL database cloned from the
' project template. The test upgrades the database and seeds one species, one criterion, one study
' area with its place type, and one yearly value. It then fills the export wizard's first page
' through late-bound property sets, steps to the study-area page and finishes. Next it copies the
' wizard's answers into clsExport, the way the dialog path hands them on. The written XML must
' carry the seeded species code, the person code and the single value.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 001: the settings wizard of the single BfN XML export (frmAssiExportFFH), driven non-modal, handing its choice to clsExport.</summary>
<Collection("Part001")>
Public Class Part001ExportFFHTests

    ''' <summary>
    ''' One constant feeds the session's state, the wizard's state combo and the Flag_ column name
    ''' of the criterion row, so all three agree.
    ''' </summary>
    Private Const Sachsen As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Sachsen

    ''' <summary>
    ''' Opens a separate connection for each statement. Without a transaction, each statement is
    ''' committed at once, independent of the application's own connection.
    ''' </summary>
    Private Shared Sub Execute(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    ' Job: menu Export > FFH-Monitoring Arten (XML): the wizard (species, period, state, region) lists the species'
    ' study area, and clsExport writes the BfN XML file with the wizard's file name, area and settings.
    <Fact>
    Public Sub Wizard_Arten_ThenStartExport_WritesSpeciesXml()
        Dim Name = "mbcs_p001ffh_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' CREATE DATABASE takes no parameters, so the name is concatenated; it holds only the
        ' fixed prefix and hex digits.
        Execute(TestDb.ConnectionString, "CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate)
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        ' IF NOT EXISTS turns this into a no-op when the template already contains the table.
        Execute(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        ' The connect result is not checked; the UpdateDataBase assertion after it carries
        ' ErrorMsg into the failure message.
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.System.Bundesland = Sachsen
        App.TestLauf = True
        Dim UG = Guid.NewGuid
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, BfN_Code) VALUES (3001, '" & Guid.NewGuid.ToString & "', '3.0.0.3001', 'Lutra lutra', 'Fischotter', 3, '1355')")
        ' The visibility flag column is named from the state enum's integer, so it matches the
        ' state set on the session. ID_KBS 1 is the criterion the value row below points to.
        Execute(Cs, "INSERT INTO tblFFHKBS (ID_KBS, ID_Art, ID_KBSGruppe, Kriterium, ID_DataType, Flag_Visible, ID_Projekt, ID_Mapping, Flag_" & CInt(Sachsen) & ") VALUES (1, 3001, 8, 'Anzahl Reviere', " & CInt(clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung) & ", 1, 1, 4711, 1)")
        ' The geometry row binds the place to species 3001 and carries its place code. UG is kept
        ' so the study area the wizard finds can be compared to it.
        Execute(Cs, "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, ID_Art_FFH_BfN, ID_Ort_FFH_BfN, Flag_FFHZeitraum_5, xWGS84, yWGS84) VALUES ('" & UG.ToString & "', 'Muldeaue', 0, 0, 0, 3, 3001, 'DE-4640-SN-KON-301', 1, 13.0, 51.0)")
        Execute(Cs, "INSERT INTO tblGeometrieOrtstypen (GUID_Ort, ID_Ortstyp) VALUES ('" & UG.ToString & "', 12)")
        ' Value 7 for year 2020 is the number the XML's ParamWert must contain later.
        Execute(Cs, "INSERT INTO tblFFHBewertung (GUID_Bewertung, ID_KBS, ID_Art, GUID_Ort, Jahr, Wert_Long, Flag_Zeitraum) VALUES ('" & Guid.NewGuid.ToString & "', 1, 3001, '" & UG.ToString & "', 2020, 7, 0)")
        Dim FileName = IO.Path.Combine(IO.Path.GetTempPath, "p001ffh_" & Guid.NewGuid.ToString("N") & ".xml")
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = clsEnums.eExportTypes.XML_BFN_Monitoring_Arten, .ShowProgress = False, .IsShowExportResultMsgBox = False}
        Using f As New NORNERIO.MultiBaseCS.Assistents.frmAssiExportFFH(App)
            f.ExportType = NORNERIO.MultiBaseCS.Assistents.frmAssiExportFFH.eType.Arten
            f.Show()
            Application.DoEvents()
            ' Controls are reached by name and set through CallByName, so no control type needs to
            ' be referenced. The lookup throws if a name is missing.
            Dim C = Function(n As String) f.Controls.Find(n, True)(0)
            CallByName(C("txtArt"), "Value", CallType.Let, "3001")
            ' The year combo receives the application's period end year for 2020, not 2020 itself.
            CallByName(C("cboJahr"), "Value", CallType.Let, App.NetObjects.Functions.GetFFHDataPeriodEndJahr(2020))
            CallByName(C("cboBioGeoRegion"), "Value", CallType.Let, CInt(clsEnums.eBioGeogrRegion.Kontinental))
            CallByName(C("cboBundesland"), "Bundesland", CallType.Let, Sachsen)
            CallByName(C("chkBundesmonitoring"), "Checked", CallType.Let, False)
            CallByName(C("txtPersonenkennzeichen"), "Value", CallType.Let, "P123")
            Assert.Equal(3001, f.ID_Art)
            Assert.Equal(Sachsen, f.Bundesland)
            Assert.Equal(clsEnums.eBioGeogrRegion.Kontinental, f.BioReg)
            ' Only a nonzero year is checked, since the end year is computed by the application
            ' function.
            Assert.NotEqual(0, f.Jahr)
            ' the first page's check lists the study area on the next page
            Dim W = CType(C("WizardControl"), Syncfusion.Windows.Forms.Tools.WizardControl)
            ' Stepping on runs the first page's check, which fills the study-area list. Single
            ' then fails unless exactly one area was found.
            W.GoNext()
            Assert.Equal("Page_Untersuchungsgebiete", W.SelectedPage.Name)
            Assert.Equal(UG, Guid.Parse(f.UGs.GUIDs.Single))
            CallByName(C("txtFileName"), "Value", CallType.Let, FileName)
            ' The form was shown non-modal, so the test relies on DoFinish alone to set
            ' DialogResult to OK.
            W.DoFinish()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            ' as clsExport hands the wizard's answers on after ShowDialog
            Exp.FileName = f.Filename
            For Each g In f.UGs.GUIDs : Exp.Places.Add(g) : Next
            With Exp.Properties_Export_XML_Monitoring_Art
                .ID_Art = f.ID_Art : .Jahr = f.Jahr : .BioReg = f.BioReg : .Bundesland = f.Bundesland : .Personenkennzeichen = f.Personenkennzeichen
            End With
        End Using
        ' Finally removes the XML file even when an assertion fails.
        Try
            Dim sError As String = ""
            Assert.True(Exp.StartExport(sError), sError)
            Dim Doc = XDocument.Load(FileName)
            Assert.Equal("1355", Doc.Root.Element("Art").Value)
            Assert.Equal("P123", Doc.Root.Element("Ansprechpartner_Personenkennzeichen").Value)
            ' Single also asserts that exactly one Werte element was written.
            Assert.Equal("7", Doc.Descendants("Werte").Single().Element("ParamWert").Value)
        Finally
            IO.File.Delete(FileName)
        End Try
    End Sub

End Class
