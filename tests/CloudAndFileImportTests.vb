Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Through the Import menu of the started program: the cloud import wizard against the
''' local cloud stand-in, and the universal file import of a point shapefile.</summary>
Public Class CloudAndFileImportTests

    ''' <summary>Answers the modal forms the Import menu opens: one timer hands the wizard of type T to Fill (once); the other
    ''' (Mono fires no timer again while its tick runs) notes any other modal form (a message, also one shown while Fill
    ''' runs) by its text and closes it, and so the wizard if it is still open after Fill; the import's error list and
    ''' summary (frmShowLogs) are noted with their rows and answered by their OK / "Import übernehmen".</summary>
    Friend Shared Function Answer(Of T As Form)(Seen As List(Of String), Fill As Action(Of T)) As Timer()
        Dim Filler As New Timer With {.Interval = 200}, Closer As New Timer With {.Interval = 300}
        Dim Done = False, Filling = False
        Dim Modal = Function() System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        AddHandler Filler.Tick, Sub()
                                    Dim f = TryCast(Modal(), T)
                                    If f Is Nothing OrElse Done Then Return
                                    Done = True : Filling = True : Filler.Stop()
                                    Seen.Add(f.GetType.Name)
                                    Fill(f)
                                    Filling = False
                                End Sub
        AddHandler Closer.Tick, Sub()
                                    Dim f = Modal()
                                    If f Is Nothing OrElse (TypeOf f Is T AndAlso (Filling OrElse Not Done)) Then Return
                                    Seen.Add(f.GetType.Name & " " & f.Text & ": " & CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)) & String.Join(" ", Texts(f)))
                                    If TypeOf f Is NORNERIO.Standard.Components.Forms.DevEx.frmShowLogs Then
                                        Dim Grid = CType(f.Controls.Find("DataGrid_Logs", True)(0), NORNERIO.Standard.Controls.DevEx.GridEx)
                                        For r = 0 To Grid.AnzahlZeilen - 1
                                            Seen.Add("  " & String.Join(" | ", Grid.SpaltenNamen.Select(Function(c) CStr(Grid.Wert(r, c)))))
                                        Next
                                        CType(f.Controls.Find("FormFooter", True)(0), NORNERIO.Standard.Controls.DevEx.FormFooter).ApplyButton.PerformClick()
                                    Else
                                        f.Close()
                                    End If
                                End Sub
        Filler.Start() : Closer.Start()
        Return {Filler, Closer}
    End Function

    ''' <summary>The texts of a form's controls (the program's task dialog shows its message in labels).</summary>
    Private Shared Function Texts(c As Control) As IEnumerable(Of String)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x.Text}.Concat(Texts(x)))
    End Function

    Private Shared Function Wizard(f As Form) As NORNERIO.Standard.Controls.DevEx.WizardEx
        Return CType(f.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
    End Function

    ''' <summary>Sets one of 002's settings (My.Settings, Friend there); returns the value it had.</summary>
    Friend Shared Function SetSetting(Name As String, Value As String) As String
        Dim t = GetType(clsApplication).Assembly.GetType("NORNERIO.MultiBaseCS.BaseClasses.My.MySettings")
        Dim Settings = t.GetProperty("Default").GetValue(Nothing)
        Dim Item = t.GetProperty("Item", New Type() {GetType(String)})
        Dim Old = CStr(Item.GetValue(Settings, {Name}))
        Item.SetValue(Settings, Value, {Name})
        Return Old
    End Function

    ' Job: Import > MultiBaseCS-Cloud signs in at the cloud service the settings name (the stand-in on a
    ' free port): the connection check asks that address, so the wizard passes its sign-in page (no "-96, keine
    ' Internetverbindung") and, finished, the import's first transfer request reaches the stand-in. Its refusal
    ' is shown in the program's message.
    <Fact>
    Public Sub CloudImportWizard_SignsInAtLocalCloudService()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Server As New CloudServiceStandIn.CloudServer()
        Dim Base = "http://localhost:" & Server.Port & "/"
        Dim Names = {"AK_MultiBaseCS_BaseClasses_MBCS_Cloud_Web_MBCS_Cloud", "AuthServerURL", "WebConnectionCheckURL"}
        Dim Values = {Base & "MBCS_Cloud.asmx", Base & "auth/realms/multibasecs/protocol/openid-connect/", Base & "MBCS_Cloud.asmx"}
        Dim Saved = Names.Select(Function(n, i) SetSetting(n, Values(i))).ToList
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Seen As New List(Of String), Pages As New List(Of String)
        Dim Tm = Answer(Of NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportCloud)(Seen,
            Sub(f)
                Dim W = Wizard(f)
                CType(f.Controls.Find("txtBenutzername", True)(0), NORNERIO.Standard.Controls.DevEx.EingabeText).Value = "anna#7"
                CType(f.Controls.Find("txtPassword", True)(0), NORNERIO.Standard.Controls.DevEx.EingabePassword).Value = "geheim"
                W.PerformNextClick()
                Pages.Add(W.SelectedPage.Name)
                CType(f.Controls.Find("txtDatumStart", True)(0), DevExpress.XtraEditors.DateEdit).EditValue = New Date(2024, 1, 1)
                CType(f.Controls.Find("txtDatumEnde", True)(0), DevExpress.XtraEditors.DateEdit).EditValue = New Date(2024, 12, 31)
                W.PerformNextClick()
                Pages.Add(W.SelectedPage.Name)
                W.PerformFinishClick()
            End Sub)
        Try
            Server.AddAccount("anna", "geheim", 7, "Testcloud")
            Server.Start()
            Main.Show()
            Main.Application.Version.AppType = clsEnums.eAppType.Professional ' the Server edition's import start asks the licence server (the stand-in refuses)
            Main.Application.User.GUID_User = Guid.NewGuid.ToString("B") ' the user of the session (the test session has none logged in)
            ' The stand-in serves no data transfers: the import's first one reaches it and gets its refusal.
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Import_Cloud)
            Assert.Equal({"Page_ImportDatum", "Page_Filter"}, Pages)
            Assert.Equal("frmAssiImportCloud", Seen(0))
            Assert.Contains("Der Import von Daten in die Datenbank war nicht erfolgreich.", Seen.Last)
            Assert.Contains("GetNumItemsByDatum is not served by the cloud stand-in", Seen.Last)
        Finally
            For Each t In Tm : t.Dispose() : Next
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            For i = 0 To Names.Length - 1 : SetSetting(Names(i), Saved(i)) : Next
            Server.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Export > MultiBaseCS-Cloud of the database's observation; the cloud (stand-in) refuses the first
    ' upload: the program's message shows the refusal and the export's progress window is closed.
    <Fact>
    Public Sub CloudExport_RefusedUpload_ShowsMessageAndClosesProgress()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Server As New CloudServiceStandIn.CloudServer()
        Dim Base = "http://localhost:" & Server.Port & "/"
        Dim Names = {"AK_MultiBaseCS_BaseClasses_MBCS_Cloud_Web_MBCS_Cloud", "AuthServerURL", "WebConnectionCheckURL"}
        Dim Values = {Base & "MBCS_Cloud.asmx", Base & "auth/realms/multibasecs/protocol/openid-connect/", Base & "MBCS_Cloud.asmx"}
        Dim Saved = Names.Select(Function(n, i) SetSetting(n, Values(i))).ToList
        Dim Seen As New List(Of String), Tm As Timer() = {}
        Try
            Server.AddAccount("anna", "geheim", 7, "Testcloud")
            Server.Start()
            Main.Show()
            Part003NavigationTests.SaveObservations(Main, Cs, 1)
            Tm = Answer(Of NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportCloud)(Seen,
                Sub(f)
                    CType(f.Controls.Find("rgDatenquelle", True)(0), DevExpress.XtraEditors.RadioGroup).SelectedIndex = 1 ' the whole database
                    Wizard(f).PerformNextClick()
                    CType(f.Controls.Find("txtBenutzername", True)(0), NORNERIO.Standard.Controls.DevEx.EingabeText).Value = "anna#7"
                    CType(f.Controls.Find("txtPassword", True)(0), NORNERIO.Standard.Controls.DevEx.EingabePassword).Value = "geheim"
                    Wizard(f).PerformFinishClick()
                End Sub)
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Export_Cloud)
            Assert.Equal("frmAssiExportCloud", Seen(0))
            Assert.Contains("Der Export von Daten war nicht erfolgreich.", Seen.Last)
            Assert.Contains("is not served by the cloud stand-in", Seen.Last)
            Assert.DoesNotContain(System.Windows.Forms.Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is NORNERIO.Standard.Components.Forms.frmProgress AndAlso f.Visible)
        Finally
            For Each t In Tm : t.Dispose() : Next
            For i = 0 To Names.Length - 1 : SetSetting(Names(i), Saved(i)) : Next
            Server.Dispose()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Import > Universalimport with a point shapefile chosen: its point arrives as an observation
    ' of the mapped species, at the point's position.
    <Fact>
    Public Sub FileImportWizard_ShapefilePoints_BecomeObservations()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @g, '4.0.0.2001', 'Turdus merula', 'Amsel', 4)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim Shape As New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)
        Shape.DataTable.Columns.Add("Art", GetType(String))
        Shape.DataTable.Columns.Add("Datum", GetType(String))
        Dim Pt = Shape.AddFeature(New NetTopologySuite.Geometries.Point(12.5, 51.3))
        Pt.DataRow("Art") = "Turdus merula" : Pt.DataRow("Datum") = "01.06.2024"
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "cloudimport_" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".shp")
        Shape.SaveAs(Datei, True)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Seen As New List(Of String)
        Dim Tm = Answer(Of NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportFileBeobachtungen)(Seen,
            Sub(f)
                ' The file chosen, as the file field's button hands it on.
                GetType(NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportFileBeobachtungen).GetMethod("RefreshTables", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Datei})
                For i = 1 To 4 : Wizard(f).Weiter() : Next
                f.ValueMapping("ID_ART|TURDUS MERULA") = "2001"
                Wizard(f).Weiter()
                Wizard(f).PerformFinishClick()
            End Sub)
        Try
            Main.Show()
            Main.Application.Version.AppType = clsEnums.eAppType.Professional ' the Server edition's import start asks the licence server (the stand-in refuses)
            Main.Application.User.GUID_User = Guid.NewGuid.ToString("B") ' the user of the session (the test session has none logged in)
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Import_File_Beobachtungen)
            Assert.Equal("frmAssiImportFileBeobachtungen", Seen(0))
            Dim Row = Main.Application.Database.GetDataset("SELECT xWGS84, yWGS84, Datum FROM tblDaten WHERE ID_Art=2001").Tables(0).Rows.Cast(Of DataRow).Single()
            Assert.Equal({12.5, 51.3}, {Math.Round(CDbl(Row(0)), 4), Math.Round(CDbl(Row(1)), 4)})
            Assert.Equal(New Date(2024, 6, 1), CDate(Row(2)).Date)
        Finally
            For Each t In Tm : t.Dispose() : Next
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            For Each Ext In {".shp", ".shx", ".dbf", ".prj"}
                IO.File.Delete(IO.Path.ChangeExtension(Datei, Ext))
            Next
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Import > Universalimport of a table whose coordinate columns have no name the wizard knows: the
    ' user chooses them from the lists of the file's columns that the X and Y fields offer (they were plain boxes), and
    ' the observation arrives at that position.
    <Fact>
    Public Sub FileImportWizard_CoordinateColumnsChosenFromLists()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @g, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim Table As New DataTable("Beobachtungen")
        For Each Col In {"Art", "Datum", "Laenge", "Breite"} : Table.Columns.Add(Col) : Next
        Table.Rows.Add("Hyla arborea", "01.06.2024", "12,5", "51,3")
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "p066_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Assert.True(New NORNERIO.Standard.Controls.clsXLSX().DataTableToExcel(Table, Datei))
        ' The wizard keeps its settings and its field and value mappings in the registry: put them back after.
        Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle, Sections = {"", "_FieldMapping", "_ValueMapping"}.Select(Function(x) "Assistents.frmAssiImportFileBeobachtungen" & x).ToArray
        Dim Saved = Sections.ToDictionary(Function(Sec) Sec, Function(Sec) Registry.Get34uFormSettingKeys(Title, Sec).ToDictionary(Function(k) k, Function(k) Registry.Get34uFormSetting(Title, Sec, k, "")))
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Seen As New List(Of String)
        Dim Tm = Answer(Of NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportFileBeobachtungen)(Seen,
            Sub(f)
                GetType(NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportFileBeobachtungen).GetMethod("RefreshTables", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Datei})
                Wizard(f).Weiter()
                For Each Pick In {("txt_FieldName_X", "Laenge"), ("txt_FieldName_Y", "Breite")}
                    Dim Combo = f.Controls.Find(Pick.Item1, True)(0).Controls.OfType(Of DevExpress.XtraEditors.ComboBoxEdit)().Single(Function(c) c.Visible)
                    Combo.SelectedIndex = Combo.Properties.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList().IndexOf(Pick.Item2)
                Next
                For i = 1 To 3 : Wizard(f).Weiter() : Next
                f.ValueMapping("ID_ART|HYLA ARBOREA") = "1001"
                Wizard(f).Weiter()
                Wizard(f).PerformFinishClick()
            End Sub)
        Try
            Main.Show()
            Main.Application.Version.AppType = clsEnums.eAppType.Professional ' the Server edition's import start asks the licence server (the stand-in refuses)
            Main.Application.User.GUID_User = Guid.NewGuid.ToString("B") ' the user of the session (the test session has none logged in)
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Import_File_Beobachtungen)
            Assert.Equal("frmAssiImportFileBeobachtungen", Seen(0))
            Dim Row = Main.Application.Database.GetDataset("SELECT xWGS84, yWGS84 FROM tblDaten WHERE ID_Art=1001").Tables(0).Rows.Cast(Of DataRow).Single()
            Assert.Equal({12.5, 51.3}, {Math.Round(CDbl(Row(0)), 4), Math.Round(CDbl(Row(1)), 4)})
        Finally
            For Each t In Tm : t.Dispose() : Next
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            For Each Section In Sections
                For Each Key In Registry.Get34uFormSettingKeys(Title, Section)
                    If Saved(Section).ContainsKey(Key) Then Registry.Save34uFormSetting(Title, Section, Key, Saved(Section)(Key)) Else Registry.Delete34uFormSetting(Title, Section, Key)
                Next
            Next
            IO.File.Delete(Datei)
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Import > Universalimport of a table whose species is mapped to a species without a category:
    ' the import shows the engine's error list ("Es ist keine gültige Artangabe vorhanden.") and its summary, as the
    ' first commit's own caller has them shown, instead of "Der Import wurde erfolgreich abgeschlossen." having stored
    ' nothing.
    <Fact>
    Public Sub FileImportWizard_SpeciesWithoutCategory_ShowsErrorListAndSummary()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @g, '4.0.0.2001', 'Turdus merula', 'Amsel', 0)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim Table As New DataTable("Beobachtungen")
        For Each Col In {"Art", "Datum"} : Table.Columns.Add(Col) : Next
        Table.Rows.Add("Turdus merula", "01.06.2024")
        Table.Rows.Add("Turdus merula", "02.06.2024")
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "p076_" & Guid.NewGuid.ToString("N") & ".xlsx")
        Assert.True(New NORNERIO.Standard.Controls.clsXLSX().DataTableToExcel(Table, Datei))
        ' The wizard keeps its settings and its field and value mappings in the registry: put them back after.
        Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle, Sections = {"", "_FieldMapping", "_ValueMapping"}.Select(Function(x) "Assistents.frmAssiImportFileBeobachtungen" & x).ToArray
        Dim Saved = Sections.ToDictionary(Function(Sec) Sec, Function(Sec) Registry.Get34uFormSettingKeys(Title, Sec).ToDictionary(Function(k) k, Function(k) Registry.Get34uFormSetting(Title, Sec, k, "")))
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim Seen As New List(Of String)
        Dim Tm = Answer(Of NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportFileBeobachtungen)(Seen,
            Sub(f)
                GetType(NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiImportFileBeobachtungen).GetMethod("RefreshTables", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Datei})
                For i = 1 To 4 : Wizard(f).Weiter() : Next
                f.ValueMapping("ID_ART|TURDUS MERULA") = "2001"
                Wizard(f).Weiter()
                Wizard(f).PerformFinishClick()
            End Sub)
        Try
            Main.Show()
            Main.Application.Version.AppType = clsEnums.eAppType.Professional ' the Server edition's import start asks the licence server (the stand-in refuses)
            Main.Application.User.GUID_User = Guid.NewGuid.ToString("B") ' the user of the session (the test session has none logged in)
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Import_File_Beobachtungen)
            Assert.Equal("frmAssiImportFileBeobachtungen", Seen(0))
            ' The error list (its two rows) and then the summary, each a frmShowLogs; no success message.
            Assert.Equal(2, Seen.Where(Function(s) s.StartsWith("frmShowLogs ")).Count)
            Assert.Equal(2, Seen.Where(Function(s) s.EndsWith("Es ist keine gültige Artangabe vorhanden.")).Count)
            Assert.DoesNotContain(Seen, Function(s) s.Contains("erfolgreich abgeschlossen"))
            Assert.Equal("0", CStr(Main.Application.Database.DLookup("COUNT(*)", "tblDaten", "ID_Art=2001")))
        Finally
            For Each t In Tm : t.Dispose() : Next
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            For Each Section In Sections
                For Each Key In Registry.Get34uFormSettingKeys(Title, Section)
                    If Saved(Section).ContainsKey(Key) Then Registry.Save34uFormSetting(Title, Section, Key, Saved(Section)(Key)) Else Registry.Delete34uFormSetting(Title, Section, Key)
                Next
            Next
            IO.File.Delete(Datei)
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
