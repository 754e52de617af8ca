Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 005: the FlorWin (XML) and WinArt imports, run through clsImport as the import menu runs them.</summary>
Public Class Part005ImportFormatsTests

    ''' <summary>A new MultiBaseCS database with the bird Turdus merula (2001), the plant Bellis perennis (3001) and a logged-in user.</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_impfmt_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Exec(TestDb.ConnectionString, "CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate)
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Exec(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Exec(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, '" & Guid.NewGuid.ToString & "', '4.0.0.2001', 'Turdus merula', 'Amsel', 4), (3001, '" & Guid.NewGuid.ToString & "', '6.0.0.3001', 'Bellis perennis', 'Gänseblümchen', 6)")
        App.TestLauf = True
        App.System.MainWindow = New Form
        App.User.GUID_User = Guid.NewGuid.ToString("B")
        Return App
    End Function

    Private Shared Sub Exec(Cs As String, Sql As String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : cmd.ExecuteNonQuery() : End Using
        End Using
    End Sub

    Private Shared Function Scalar(Cs As String, Sql As String) As Long
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c) : Return CLng(cmd.ExecuteScalar()) : End Using
        End Using
    End Function

    ' Job: a FlorWIN XML export (one Beobachtung) is imported as type XML_FlorWin; the record range dialog is
    ' confirmed as given. The plant is found by its scientific name, the date parsed, the Revisor kept as a detail;
    ' importing the file again adds nothing.
    <Fact>
    Public Sub FlorWinImport_XmlRecord_BecomesObservation()
        Dim Kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim G = Guid.NewGuid
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "florwin_" & G.ToString("N") & ".xml")
        IO.File.WriteAllText(File, "<FlorWin><Beobachtung><GUID_Daten>{" & G.ToString & "}</GUID_Daten><Art_Wissenschaftlich>Bellis perennis</Art_Wissenschaftlich>" &
                             "<Datum>14.06.2019</Datum><Beobachter>Muster, Max</Beobachter><Revisor>Rita Revis</Revisor><MTB>3546</MTB><Raster>2</Raster></Beobachtung></FlorWin>")
        Dim Seen As New List(Of String)
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    If f Is Nothing Then Exit Sub
                                    Seen.Add(f.GetType.Name)
                                    If TypeOf f Is NORNERIO.MultiBaseCS.Interfaces.frmXMLSplitter Then f.DialogResult = DialogResult.OK Else f.Close()
                                End Sub
        Try
            Answer.Start()
            For i = 1 To 2 ' the second run finds the record in tblDaten and, "only new" being checked, skips it
                Dim Imp As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = clsEnums.eImportTypes.XML_FlorWin, .FileName = File, .ShowProgress = False}
                Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Imp.StartImport())
            Next
        Finally
            Answer.Stop()
            Threading.Thread.CurrentThread.CurrentCulture = Kultur
            IO.File.Delete(File)
        End Try
        Assert.Equal({"frmXMLSplitter", "frmXMLSplitter"}, Seen)
        Assert.Equal(1L, Scalar(Cs, "SELECT COUNT(*) FROM tblDaten WHERE GUID_Daten = '" & G.ToString & "' AND ID_Art = 3001 AND Jahr = 2019 AND Monat = 6"))
        Assert.Equal(1L, Scalar(Cs, "SELECT COUNT(*) FROM tblDetails WHERE GUID_Daten = '" & G.ToString & "' AND UserItem = 'Revisor' AND Wert = 'Rita Revis'"))
    End Sub

    ' Job: a FlorWIN file with two records is imported with the record range dialog ending at index 0; the first
    ' record is stored, the second is left out.
    <Fact>
    Public Sub FlorWinImport_RangeEndingBeforeLastRecord_StoresRecordInRange()
        Dim Kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim G1 = Guid.NewGuid, G2 = Guid.NewGuid
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "florwin_" & G1.ToString("N") & ".xml")
        Dim Rec = Function(G As Guid) "<Beobachtung><GUID_Daten>{" & G.ToString & "}</GUID_Daten><Art_Wissenschaftlich>Bellis perennis</Art_Wissenschaftlich><Datum>14.06.2019</Datum><MTB>3546</MTB><Raster>2</Raster></Beobachtung>"
        IO.File.WriteAllText(File, "<FlorWin>" & Rec(G1) & Rec(G2) & "</FlorWin>")
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    If f Is Nothing Then Exit Sub
                                    If TypeOf f Is NORNERIO.MultiBaseCS.Interfaces.frmXMLSplitter Then
                                        Dim EndBox As Object = f.Controls.Find("txtIndexEnd", True).First()
                                        If CStr(EndBox.Value) = "" Then Exit Sub ' the dialog fills its boxes when shown
                                        EndBox.Value = "0"
                                        f.DialogResult = DialogResult.OK
                                    Else
                                        f.Close()
                                    End If
                                End Sub
        Try
            Answer.Start()
            Dim Imp As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = clsEnums.eImportTypes.XML_FlorWin, .FileName = File, .ShowProgress = False}
            Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Imp.StartImport())
        Finally
            Answer.Stop()
            Threading.Thread.CurrentThread.CurrentCulture = Kultur
            IO.File.Delete(File)
        End Try
        Assert.Equal(1L, Scalar(Cs, "SELECT COUNT(*) FROM tblDaten WHERE GUID_Daten = '" & G1.ToString & "' AND ID_Art = 3001"))
        Assert.Equal(0L, Scalar(Cs, "SELECT COUNT(*) FROM tblDaten WHERE GUID_Daten = '" & G2.ToString & "'"))
    End Sub

    ' Job: a WinArt observation table (.xlsx, sheet "WinArt", as clsWinArtFile reads it) is added in the WinArt wizard
    ' and imported as type WinArt with what the wizard hands on; species, date and place come in, TOLERANZ as a detail.
    <Fact>
    Public Sub WinArtImport_ObservationTable_BecomesObservation()
        Dim Kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim G = Guid.NewGuid
        Dim Table As New DataTable("WinArt")
        For Each c In {"GUID", "ART", "ORTSNAME", "GK_R", "ANZAHL", "DATUM", "TOLERANZ"} : Table.Columns.Add(c, GetType(String)) : Next
        Table.Rows.Add("{" & G.ToString & "}", "Turdus merula", "Teich", "", "3", "14.06.2019", "100 m")
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "winart_" & G.ToString("N") & ".xlsx")
        Assert.True(New NORNERIO.Standard.Controls.clsXLSX().DataTableToExcel(Table, File, "WinArt"))
        Try
            ' the wizard (shown modeless) with the file added as its file button adds it, then Finish
            Dim Wizard As New NORNERIO.MultiBaseCS.Assistents.frmAssiImportWinArt(App)
            Wizard.Show()
            Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            GetType(NORNERIO.MultiBaseCS.Assistents.frmAssiImportWinArt).GetMethod("AddFile", Flags).Invoke(Wizard, {New clsWinArtFile(App, File)})
            Dim Finish As New ComponentModel.CancelEventArgs
            GetType(NORNERIO.MultiBaseCS.Assistents.frmAssiImportWinArt).GetMethod("WizardControl_BeforeFinish", Flags).Invoke(Wizard, {Nothing, Finish})
            Assert.False(Finish.Cancel) ' the category came from the file's species
            Dim Imp As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = App, .Type = clsEnums.eImportTypes.WinArt, .ShowProgress = False}
            With Imp.Properties_Import_WinArt ' as clsImport.ShowAssistent takes them over
                .Files = Wizard.Files : .ID_Kategorie = Wizard.ID_Kategorie : .GUID_Herkunft = Wizard.GUID_Herkunft : .Herkunft = Wizard.Herkunft_Text : .ImportMode = Wizard.ImportMode
            End With
            Wizard.Close()
            Assert.Equal(clsEnums.eKategorie.Voegel, Imp.Properties_Import_WinArt.ID_Kategorie)
            Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Imp.StartImport())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Kultur
            IO.File.Delete(File)
        End Try
        Assert.Equal(1L, Scalar(Cs, "SELECT COUNT(*) FROM tblDaten WHERE GUID_Daten = '" & G.ToString & "' AND ID_Art = 2001 AND Jahr = 2019 AND Monat = 6 AND Ortsbezeichnung = 'Teich'"))
        Assert.Equal(1L, Scalar(Cs, "SELECT COUNT(*) FROM tblDetails WHERE GUID_Daten = '" & G.ToString & "' AND UserItem = 'Winart: Toleranz' AND Wert = '100 m'"))
    End Sub

    ' Job: a Darwin Core archive (written by clsExport_DarwinCore from another database) is read by the Darwin Core
    ' wizard (file chosen, field mapping page passed) and imported as type DarwinCore with what the wizard hands on
    ' (the archive has no multimedia file: the wizard hands on an empty media table).
    <Fact>
    Public Sub DarwinCoreImport_ArchiveThroughWizard_BecomesObservation()
        Dim CsA As String = "", CsB As String = ""
        Dim AppA = NewSession(CsA)
        Dim B As New clsBeobachtung(AppA) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, 1)}
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Exec(CsA, "UPDATE tblDaten SET xWGS84 = 13.4, yWGS84 = 52.5")
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "dwcimp_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_DarwinCore(AppA) With {.FileName = IO.Path.Combine(Dir, "dwc.zip"), .ShowProgress = False, .Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_DarwinCore_Properties With {.MetaData_Titel = "Test", .MetaData_Nachname = "Muster"}}
        Export.Observations.Add(B.GUID_Daten)
        Assert.True(Export.StartExport() AndAlso Export.DoExport())
        Dim AppB = NewSession(CsB)
        Dim Wizard As New NORNERIO.MultiBaseCS.Assistents.frmAssiImportDarwinCore(AppB)
        Dim Imp As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = AppB, .Type = clsEnums.eImportTypes.DarwinCore, .ShowProgress = False}
        Dim Seen As New List(Of String)
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    If f Is Nothing Then Exit Sub
                                    ' Under Mono the species lookup's progress window may report a cancel that was never
                                    ' clicked; its "Vorgang abbrechen?" question is answered No (closed), as by a user.
                                    If f.Text <> "Vorgang abbrechen?" Then Seen.Add(f.GetType.Name & ": " & f.Text)
                                    f.Close()
                                End Sub
        Answer.Start()
        Try
            Wizard.Show()
            Dim Flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            GetType(NORNERIO.MultiBaseCS.Assistents.frmAssiImportDarwinCore).GetMethod("RefreshData", Flags).Invoke(Wizard, {Export.FileName})
            Assert.Equal(Export.FileName, Wizard.FileName)
            Dim ArtField As Object = GetType(NORNERIO.MultiBaseCS.Assistents.frmAssiImportDarwinCore).GetProperty("txt_FieldName_Art", Flags).GetValue(Wizard)
            ArtField.Value = "scientificName" ' the species column the user picks on the field mapping page
            Assert.Equal("scientificName", Wizard.FieldName_Art)
            Assert.True(CBool(GetType(NORNERIO.MultiBaseCS.Assistents.frmAssiImportDarwinCore).GetMethod("RefreshDistinctValues_ValueMapping", Flags).Invoke(Wizard, Nothing)))
            With Imp.Properties_Import_DarwinCore ' as clsImport.ShowAssistent takes them over
                .Datatable_MultiMedia = Wizard.Datatable_MultiMedia : .DataTable_Occurrence = Wizard.DataTable_Occurrence : .FieldMapping = Wizard.FieldMapping
                .ValueMapping = Wizard.ValueMapping : .FieldName_Art = Wizard.FieldName_Art : .FieldName_ID = Wizard.Datatable_Occurrence_IDFieldName : .UserFields = Wizard.UserFields
            End With
            Imp.FileName = Wizard.FileName
            Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Imp.StartImport())
        Finally
            Answer.Stop()
            Wizard.Close()
        End Try
        Assert.Empty(Seen)
        IO.Directory.Delete(Dir, True)
        Assert.Equal(1L, Scalar(CsB, "SELECT COUNT(*) FROM tblDaten WHERE ID_Art = 2001 AND Jahr = 2024 AND Monat = 5"))
    End Sub

End Class
