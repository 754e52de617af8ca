Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Assistents.DevEx
Imports Npgsql

''' <summary>Part 001: the universal file import wizard (frmAssiImportFileBeobachtungen) on a PostgreSQL session.</summary>
<Collection("Part001")>
Public Class Part001ImportFileTests

    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_ifile_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @guid, '4.0.0.2001', 'Turdus merula', 'Turdus merula', 4)", c)
                cmd.Parameters.AddWithValue("guid", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return App
    End Function

    Private Shared Function Run(Frm As frmAssiImportFileBeobachtungen, Name As String, Arg As String) As Object
        Return GetType(frmAssiImportFileBeobachtungen).GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Frm, {Arg})
    End Function

    Private Shared Function Wizard(Frm As Form) As NORNERIO.Standard.Controls.DevEx.WizardEx
        Return CType(Frm.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
    End Function

    ''' <summary>Shows the wizard, loads the table file and goes on to the value mapping page.</summary>
    Private Shared Function OpenWizard(App As clsApplication, Datei As String) As frmAssiImportFileBeobachtungen
        Dim Frm As New frmAssiImportFileBeobachtungen(App)
        Frm.Show()
        Run(Frm, "RefreshTables", Datei)
        For i = 1 To 4 : Wizard(Frm).Weiter() : Next
        Assert.Equal("Page_ReferenceMapping", Wizard(Frm).SelectedPage.Name)
        Return Frm
    End Function

    ' Job: a table file of observations is imported with a value mapping saved in one wizard and loaded in the next.
    <Fact>
    Public Sub ImportFileWizard_SavedValueMapping_IsLoadedAndImported()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Table As New DataTable("Beobachtungen")
        For Each Col In {"Art", "Datum", "Bemerkung"} : Table.Columns.Add(Col) : Next
        ' A new name each run: the wizard remembers finished value mappings in the registry.
        Dim Name = "Drossel " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim Key = "ID_ART|" & Name.ToUpper
        Table.Rows.Add(Name, "2024-05-01", "Garten")
        Table.Rows.Add(Name, "2024-05-02", "Hof")
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "ifile_" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".xlsx")
        Dim Zuordnung = IO.Path.ChangeExtension(Datei, ".xml")
        Assert.True(New NORNERIO.Standard.Controls.clsXLSX().DataTableToExcel(Table, Datei))

        Using Frm = OpenWizard(App, Datei)
            ' The name is no species of the database, so it stays unmapped until the user picks one.
            Assert.False(Frm.ValueMapping.ContainsKey(Key))
            Frm.ValueMapping(Key) = "2001"
            Assert.True(CBool(Run(Frm, "SaveFieldMappings", Zuordnung)))
        End Using

        Using Frm = OpenWizard(App, Datei)
            Assert.True(CBool(Run(Frm, "LoadFieldMappings", Zuordnung)))
            Assert.Equal("2001", Frm.ValueMapping(Key))
            Wizard(Frm).Weiter()
            Assert.True(Wizard(Frm).PerformFinishClick())
            Assert.Equal(DialogResult.OK, Frm.DialogResult)

            Dim Import As New clsImport_File_Beobachtungen(App) With {.ShowProgress = False, .Properties = New clsImport_File_Beobachtungen_Properties With {
                .FieldMapping = Frm.FieldMapping, .ValueMapping = Frm.ValueMapping, .Import_DataTable = Frm.Import_DataTable,
                .CreateOrtszuordnung = Frm.CreateOrtszuordnung, .Standard_EPSG = Frm.Standard_EPSG, .Standard_ID_Toleranz = Frm.Standard_ID_Toleranz,
                .FieldName_X = Frm.FieldName_X, .FieldName_Y = Frm.FieldName_Y, .TableName = Frm.TableName, .ImportItemsWithoutCoords = True}}
            App.Database.BeginTransaction()
            Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, Import.StartImport())
        End Using
        Assert.Equal("2", CStr(App.Database.DLookup("COUNT(*)", "tblDaten", "ID_Art=2001")))
        Assert.Equal("Hof", App.Database.DLookup("Bemerkung", "tblDaten", "Datum='2024-05-02'"))
    End Sub

    ' Job: on the Feldzuordnung page the target field of a source column is picked from the list of target fields
    ' (the cell took free text, internal keys such as QUELLE).
    <Fact>
    Public Sub ImportFileWizard_FieldMapping_PicksTargetFromList()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Table As New DataTable("Beobachtungen")
        For Each Col In {"Art", "Datum", "Bemerkung"} : Table.Columns.Add(Col) : Next
        Table.Rows.Add("Turdus merula", "2024-05-01", "Garten")
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "ifile_" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".xlsx")
        Assert.True(New NORNERIO.Standard.Controls.clsXLSX().DataTableToExcel(Table, Datei))
        Using Frm As New frmAssiImportFileBeobachtungen(App)
            Frm.Show()
            Run(Frm, "RefreshTables", Datei)
            For i = 1 To 3 : Wizard(Frm).Weiter() : Next
            Assert.Equal("Page_FieldMapping", Wizard(Frm).SelectedPage.Name)
            For i = 1 To 5 : Application.DoEvents() : Threading.Thread.Sleep(20) : Next
            Dim Grid = CType(Frm.Controls.Find("DataGrid_FieldMapping", True)(0), Control)
            Dim View = Grid.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(c.Controls.Cast(Of Control))).OfType(Of DataGridView).First
            Dim Row = View.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("Caption").Value) = "Bemerkung")
            Dim Shown = CStr(Row.Cells("Mapping").FormattedValue)
            Assert.NotEqual("", Shown)
            View.CurrentCell = Row.Cells("Mapping")
            View.BeginEdit(True)
            Dim List = Assert.IsAssignableFrom(Of ComboBox)(View.EditingControl)
            Assert.Equal(Shown, List.Text)
            List.SelectedIndex = List.FindStringExact("- nicht importieren -")
            View.EndEdit()
            Assert.Equal("-", CStr(Row.Cells("Mapping").Value))
            Assert.False(Frm.FieldMapping.ContainsKey("BEMERKUNG"))
        End Using
        IO.File.Delete(Datei)
    End Sub

    ' Job: on the Wertzuordnung page the user sets the species of a source value through "Artzuordnung
    ' festlegen", but the species search offers none and is left with OK: the value stays without a target, and Weiter
    ' asks "Import trotz fehlender Wertzuordnungen fortsetzen?" (a search without a hit mapped the value to 0, so the
    ' wizard went on without asking and the import skipped its rows silently).
    <Fact>
    Public Sub ImportFileWizard_SpeciesSearchWithoutHit_AsksForUnmappedValue()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Table As New DataTable("Beobachtungen")
        For Each Col In {"Art", "Datum"} : Table.Columns.Add(Col) : Next
        ' A new name each run: the wizard remembers finished value mappings in the registry.
        Dim Name = "Unbekannt " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Table.Rows.Add(Name, "2024-05-01")
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "ifile_" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".xlsx")
        Assert.True(New NORNERIO.Standard.Controls.clsXLSX().DataTableToExcel(Table, Datei))
        Dim Seen As New List(Of String)
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    If f Is Nothing Then Return
                                    Seen.Add(f.GetType.Name & ": " & TryCast(f, NORNERIO.Standard.Controls.DevEx.frmTaskDialog)?.Hauptanweisung)
                                    If TypeOf f Is NORNERIO.MultiBaseCS.UserControls.DevEx.frmSearchArt Then
                                        Dim Footer = f.GetType.GetProperty("FormFooter", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f)
                                        CType(Footer, NORNERIO.Standard.Controls.DevEx.FormFooter).AcceptButton.PerformClick()
                                    Else
                                        f.Close()
                                    End If
                                End Sub
        Try
            Using Frm = OpenWizard(App, Datei)
                Dim Key = "ID_ART|" & Name.ToUpper
                Assert.False(Frm.ValueMapping.ContainsKey(Key))
                Answer.Start()
                CType(Frm.Controls.Find("DataGrid_ValueMapping", True)(0), NORNERIO.Standard.Controls.DevEx.GridEx).ZeileAuswaehlen(0)
                Dim Group = GetType(frmAssiImportFileBeobachtungen).GetProperty("grp_ReferenceMapping", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Frm)
                Group.PerformButtonClick(CType(Group.CustomHeaderButtons, IEnumerable).Cast(Of Object).First(Function(b) CStr(b.Tag) = "SetArtMapping"))
                Assert.Equal("frmSearchArt: ", Seen.Single())
                Assert.False(Frm.ValueMapping.ContainsKey(Key))
                Wizard(Frm).Weiter()
                Assert.Equal("frmTaskDialog: Import trotz fehlender Wertzuordnungen fortsetzen?", Seen.Last())
                ' No is the answer (the question closed): the wizard stays on the page.
                Assert.Equal("Page_ReferenceMapping", Wizard(Frm).SelectedPage.Name)
            End Using
        Finally
            Answer.Dispose()
            IO.File.Delete(Datei)
        End Try
    End Sub

End Class
