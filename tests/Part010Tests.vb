Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls

''' <summary>
''' Part 010 (NORNERIO.Standard.Controls): the input controls, the footer, the input and task
''' dialogs and the XLSX export/import. WinForms tests need a display (xvfb-run).
''' </summary>
Public Class Part010Tests

    Private Shared Function Mitglied(Obj As Object, Name As String) As Object
        Dim t = Obj.GetType()
        While t IsNot Nothing
            Const F As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly
            Dim p = t.GetProperty(Name, F)
            If p IsNot Nothing Then Return p.GetValue(Obj)
            Dim fi = t.GetField(Name, F)
            If fi IsNot Nothing Then Return fi.GetValue(Obj)
            t = t.BaseType
        End While
        Throw New MissingMemberException(Obj.GetType().Name, Name)
    End Function

    Private Shared Function Auf(Of T As Control)(c As T) As Form
        Dim f As New Form With {.ShowInTaskbar = False}
        f.Controls.Add(c)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Iterator Function AlleControls(c As Control) As IEnumerable(Of Control)
        For Each k As Control In c.Controls
            Yield k
            For Each u In AlleControls(k)
                Yield u
            Next
        Next
    End Function

    ' Job: an input field only keeps the allowed characters; typing "12a3" into a digits-only
    ' field leaves the value "123" and reports the change.
    <Fact>
    Public Sub Eingabe_AllowedChars_StripsTypedCharacters()
        Dim txt As New DevEx.EingabeText With {.AllowedChars = "0123456789"}
        Using f = Auf(txt)
            Dim geaendert As Integer = 0
            AddHandler txt.ValueChanged, Sub(s) geaendert += 1
            Dim editor = DirectCast(Mitglied(txt, "_TextBox"), Control)
            editor.Text = "12a3"
            Application.DoEvents()
            Assert.Equal("123", txt.Value)
            Assert.Equal("123", editor.Text)
            Assert.True(geaendert > 0)
        End Using
    End Sub

    ' Rule: a pick-only list (DropDownList) ignores a value when it has no entries at all.
    <Fact>
    Public Sub Eingabe_DropDownListWithoutEntries_IgnoresValue()
        Dim cbo As New DevEx.EingabeComboListBox With {.FreieEingabe = False}
        Using f = Auf(cbo)
            Assert.Equal(DevEx.Eingabe.eType.DropDownList, cbo.Type)
            cbo.Value = "Berlin"
            Assert.Equal("", cbo.Value)
        End Using
    End Sub

    ' Rule: with CheckListItemsMode UseFirst, a typed text that is not an entry picks the first entry starting with it,
    ' and the value becomes that entry's value (it was set to the entry's text, which matched no value, so the field
    ' kept the typed text instead of "Schwarzmilan").
    <Fact>
    Public Sub Eingabe_UseFirst_TypedStartTakesValueOfMatchingEntry()
        Dim cbo As New DevEx.Eingabe With {.Type = DevEx.Eingabe.eType.DropDown, .IsCheckForListItems = True,
                                           .CheckListItemsMode = DevEx.Eingabe.eCheckListItemsMode.UseFirst}
        Using f = Auf(cbo)
            cbo.AddItem(7, "Rotmilan")
            cbo.AddItem(9, "Schwarzmilan")
            Dim combo = DirectCast(Mitglied(cbo, "_Combo"), DevExpress.XtraEditors.ComboBoxEdit)
            combo.Text = "schw"
            GetType(DevEx.Eingabe).GetMethod("Combo_Validating", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cbo, {combo, New System.ComponentModel.CancelEventArgs})
            Assert.Equal("9", cbo.Value)
        End Using
    End Sub

    ' Job: the caption set by the forms stands left of the field, which moves right by LabelWidth.
    <Fact>
    Public Sub Eingabe_LabelVisible_PutsFieldBehindCaption()
        Dim txt As New DevEx.EingabeText With {.Width = 300, .Label = "Name", .LabelWidth = 80, .IsLabelVisible = True}
        Using f = Auf(txt)
            txt.PerformLayout()
            Dim editor = DirectCast(Mitglied(txt, "_TextBox"), Control)
            Assert.Equal(80, editor.Left)
            Assert.True(editor.Right <= txt.Width, $"{editor.Left}+{editor.Width} > {txt.Width}")
            txt.IsLabelVisible = False
            txt.PerformLayout()
            Assert.Equal(0, editor.Left)
        End Using
    End Sub

    ' Job: the filter box filters its DataTable by the typed text and resolves a value to its
    ' display text.
    <Fact>
    Public Sub FilterTextBox_FiltersDataTableByTypedText()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add(1, "Berlin")
        dt.Rows.Add(2, "Bremen")
        dt.Rows.Add(3, "Bernau")
        dt.Rows.Add(4, "Hamburg")
        Dim ftb As New FilterTextBox
        Using f = Auf(ftb)
            Assert.True(ftb.AddDataTable(dt, "Name", "ID", New List(Of String) From {"Name"}))
            ftb.Refresh()
            ftb.Value = "2"
            Assert.Equal("Bremen", ftb.ValueText)
            Dim eingabe = DirectCast(Mitglied(ftb, "txtEingabe"), Control)
            eingabe.Text = "Ber"
            GetType(FilterTextBoxStyle).GetMethod("SetFilter", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ftb, New Object() {True})
            Dim bs = DirectCast(Mitglied(ftb, "_BindingSource"), BindingSource)
            Assert.Equal(2, bs.Count)
            ' its pick list's grid is no child of the window: else it lived on and restarted the tooltip timer of the
            ' disposed field in a later test (seen once)
            ftb.ClearDataTable()
        End Using
    End Sub

    ' Its pick list's grid stays in its drop-down after the window is disposed: a pointer over a cell there starts the
    ' list tooltip's timer, whose tick finds the field disposed and shows nothing (it threw into the next message loop:
    ' seen as the Orte page failing to open in CheckTempTable's DoEvents).
    <Fact>
    Public Sub FilterTextBox_ListToolTipAfterDispose_ThrowsNothing()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add(1, "Berlin")
        Dim ftb As New FilterTextBox With {.IsShowListToolTips = True, .ListToolTipsDelay = 10}
        Dim Grid As DataGridView
        Using f = Auf(ftb)
            Assert.True(ftb.AddDataTable(dt, "Name", "ID", New List(Of String) From {"Name"}))
            ftb.Refresh()
            Grid = DirectCast(Mitglied(ftb, "_DataGridView"), DataGridView)
        End Using
        Try
            GetType(DataGridView).GetMethod("OnCellMouseEnter", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Grid, {New DataGridViewCellEventArgs(1, 0)})
            Dim Until = Now.AddMilliseconds(300)
            Do While Now < Until
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        Finally
            ftb.ClearDataTable()
        End Try
    End Sub

    ' Job: the footer hands its OK and Cancel clicks on as events; a hidden button is not shown.
    <Fact>
    Public Sub FormFooter_ButtonsRaiseEvents()
        Dim fuss As New DevEx.FormFooter
        Using f = Auf(fuss)
            Dim ok = 0, abbruch = 0
            AddHandler fuss.OKButtonClick, Sub() ok += 1
            AddHandler fuss.CancelButtonClick, Sub() abbruch += 1
            DirectCast(Mitglied(fuss, "cmdOK"), Button).PerformClick()
            DirectCast(Mitglied(fuss, "cmdCancel"), Button).PerformClick()
            Assert.Equal(1, ok)
            Assert.Equal(1, abbruch)
            fuss.ApplyButtonVisible = False
            Application.DoEvents()
            Assert.False(DirectCast(Mitglied(fuss, "cmdApply"), Control).Visible)
        End Using
    End Sub

    ' Job: the input dialog takes a text and closes with OK through its footer.
    <Fact>
    Public Sub FrmInput_OK_ReturnsEnteredValue()
        Using dlg As New DevEx.frmInput
            dlg.InputType = DevEx.frmInput.eInputType.Textbox
            Using t As New Timer With {.Interval = 300}
                AddHandler t.Tick, Sub()
                                       t.Stop()
                                       dlg.Value = "Rotmilan"
                                       Dim fuss = DirectCast(Mitglied(dlg, "FormFooter"), Control)
                                       DirectCast(Mitglied(fuss, "cmdOK"), Button).PerformClick()
                                   End Sub
                t.Start()
                Assert.Equal(DialogResult.OK, dlg.ShowDialog())
            End Using
            Assert.Equal("Rotmilan", dlg.Value)
        End Using
    End Sub

    ' Job: the task dialog shows its buttons and returns the one clicked, with the tick box state.
    <Fact>
    Public Sub TaskDialog_ReturnsClickedButtonAndTick()
        Using dlg As New DevEx.frmTaskDialog With {.Titel = "Test", .Hauptanweisung = "Löschen?", .Inhalt = "Der Datensatz wird gelöscht.",
                                                   .Schaltflaechen = DevEx.eTaskDialogSchaltflaechen.Ja Or DevEx.eTaskDialogSchaltflaechen.Nein,
                                                   .KaestchenText = "Nicht mehr fragen"}
            AddHandler dlg.Shown, Sub() dlg.BeginInvoke(New Action(Sub()
                                                                      Dim alle = AlleControls(dlg).ToList()
                                                                      alle.OfType(Of CheckBox)().Single().Checked = True
                                                                      alle.OfType(Of Button)().Single(Function(b) b.Text = "&Ja").PerformClick()
                                                                  End Sub))
            Assert.Equal(DevEx.eTaskDialogErgebnis.Ja, DevEx.clsTaskDialog.Zeige(dlg, CObj(Nothing)))
            Assert.True(dlg.KaestchenAngehakt)
        End Using
    End Sub

    ' Error path: a closed host window cannot own the dialog; a yes/no question then counts as
    ' "no" and nothing is shown.
    <Fact>
    Public Sub TaskDialog_DisposedHost_AnswersNo()
        Dim wirt As New Form
        wirt.Dispose()
        Assert.Equal(DialogResult.No, DevEx.clsTaskDialog.ZeigeMeldung(wirt, "Frage", "Inhalt", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question))
        Assert.False(DevEx.clsTaskDialog.ZeigeFrage(wirt, "Frage"))
    End Sub

    ' Job: a table is written to an XLSX file and read back with its columns and values.
    <Fact>
    Public Sub Xlsx_WriteAndReadBack()
        Dim dt As New DataTable("Arten")
        dt.Columns.Add("Art", GetType(String))
        dt.Columns.Add("Anzahl", GetType(Integer))
        dt.Rows.Add("Rotmilan", 3)
        dt.Rows.Add("Uhu & Kauz <selten>", 12)
        Dim datei = Path.Combine(Path.GetTempPath(), "p010_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Try
            Dim x As New clsXLSX
            Assert.True(x.DataTableToExcel(dt, datei, "Arten"))
            Assert.Contains("Arten", x.GetExcelSheetNames(datei))
            Dim gelesen = x.ExcelToDataTable(datei, "Arten")
            Assert.Equal(2, gelesen.Rows.Count)
            Assert.Equal(New List(Of String) From {"Art", "Anzahl"}, gelesen.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList())
            Assert.Equal("Uhu & Kauz <selten>", gelesen.Rows(1)("Art").ToString())
            Assert.Equal("12", gelesen.Rows(1)("Anzahl").ToString())
        Finally
            If File.Exists(datei) Then File.Delete(datei)
        End Try
    End Sub

    ' Rule: columns excluded for the export are left out of the file, captions replace the names.
    <Fact>
    Public Sub Xlsx_ExcludedColumnsAndCaptions()
        Dim dt As New DataTable("T")
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add(1, "A")
        Dim datei = Path.Combine(Path.GetTempPath(), "p010_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Try
            Dim x As New clsXLSX
            x.ExcludeColumns_Add("ID")
            x.ColumnCaptions_Add("Name", "Bezeichnung")
            Assert.True(x.DataTableToExcel(dt, datei, "T"))
            Assert.Equal(New List(Of String) From {"Bezeichnung"}, x.GetExcelSheetColumnNames(datei, "T"))
        Finally
            If File.Exists(datei) Then File.Delete(datei)
        End Try
    End Sub

    ' Rule: a table without a name is written to a sheet named "Tabelle1" (as the .ods export does), since a
    ' sheet without a name makes a workbook that spreadsheet programs reject.
    <Fact>
    Public Sub Xlsx_UnnamedTable_SheetGetsName()
        Dim dt As New DataTable()
        dt.Columns.Add("Art", GetType(String))
        dt.Rows.Add("Rotmilan")
        Dim datei = Path.Combine(Path.GetTempPath(), "p010_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Try
            Dim x As New clsXLSX
            Assert.True(x.DataTableToExcel(dt, datei))
            Assert.Equal(New List(Of String) From {"Tabelle1"}, x.GetExcelSheetNames(datei))
            Assert.Equal("Rotmilan", x.ExcelToDataTable(datei, "Tabelle1").Rows(0)("Art").ToString())
        Finally
            If File.Exists(datei) Then File.Delete(datei)
        End Try
    End Sub

    ' Rule: a header cell without text gets a generated column name and its values are still read.
    <Fact>
    Public Sub Xlsx_EmptyHeaderCell_ColumnIsRead()
        Dim dt As New DataTable("T")
        dt.Columns.Add("Art", GetType(String))
        dt.Columns.Add("Bemerkung", GetType(String))
        dt.Rows.Add("Uhu", "Teich")
        Dim datei = Path.Combine(Path.GetTempPath(), "p010_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Try
            Dim x As New clsXLSX
            x.ColumnCaptions_Add("Bemerkung", "")
            Assert.True(x.DataTableToExcel(dt, datei, "T"))
            Dim gelesen = x.ExcelToDataTable(datei, "T")
            Assert.NotNull(gelesen)
            Assert.Equal(2, gelesen.Columns.Count)
            Assert.Equal("Teich", gelesen.Rows(0)(1).ToString())
        Finally
            If File.Exists(datei) Then File.Delete(datei)
        End Try
    End Sub

    ' Job: a sheet is written as .ods and read back; the caption row gives the column names.
    <Fact>
    Public Sub Ods_WriteAndReadBack()
        Dim dt As New DataTable("Arten")
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Art", GetType(String))
        dt.Rows.Add(1, "Uhu & Kauz <selten>")
        dt.Rows.Add(2, "Rotmilan")
        Dim datei = Path.Combine(Path.GetTempPath(), "p010_" & Guid.NewGuid().ToString("N") & ".ods")
        Try
            Dim o As New clsODS
            o.ExcludeColumns_Add(" id ")
            o.ColumnCaptions_Add("Art", "Artname")
            Assert.True(o.DataTableToODS(dt, datei))
            Dim gelesen = o.ODSToDataTable(datei, "Arten")
            Assert.Equal(New List(Of String) From {"Artname"}, gelesen.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList())
            Assert.Equal(2, gelesen.Rows.Count)
            Assert.Equal("Uhu & Kauz <selten>", gelesen.Rows(0)(0).ToString())
        Finally
            If File.Exists(datei) Then File.Delete(datei)
        End Try
    End Sub

    ' Rule: writing a second sheet into an existing file keeps the first; a missing file gives Nothing.
    <Fact>
    Public Sub Ods_SecondSheetKeepsFirst_MissingFileNothing()
        Dim a As New DataTable("A") : a.Columns.Add("X") : a.Rows.Add("1")
        Dim b As New DataTable("B") : b.Columns.Add("Y") : b.Rows.Add("2")
        Dim datei = Path.Combine(Path.GetTempPath(), "p010_" & Guid.NewGuid().ToString("N") & ".ods")
        Try
            Dim o As New clsODS
            Assert.Null(o.GetTableNames(datei))
            Assert.True(o.DataTableToODS(a, datei))
            Assert.True(o.DataTableToODS(b, datei))
            Assert.Equal(New List(Of String) From {"A", "B"}, o.GetTableNames(datei))
            Assert.Null(o.ODSToDataTable(datei, "C"))
        Finally
            If File.Exists(datei) Then File.Delete(datei)
        End Try
    End Sub

    ' Job: the connection panel takes a server login and hands it back as DataBaseConnectionProperties.
    <Fact>
    Public Sub DataBaseConnectionDialog_ValuesRoundTrip()
        Dim d As New DataBaseConnectionDialog
        Dim f = Auf(d)
        Try
            d.Values = New DataBaseConnectionProperties With {.ServerName = " localhost ",
                .IntegratedSecurity = False, .UserID = "postgres", .Password = "geheim", .SavePassword = True}
            d.InitialCatalog = "mbcs_test"
            Dim v = d.Values
            Assert.Equal("localhost", v.ServerName)
            Assert.Equal("mbcs_test", v.InitialCatalog)
            Assert.False(v.IntegratedSecurity)
            Assert.Equal("postgres", v.UserID)
            Assert.Equal("geheim", v.Password)
            Assert.True(v.SavePassword)
            ' Rule: another server name makes the chosen database stale, so it is cleared.
            d.ServerName = "127.0.0.1"
            Assert.Equal("", d.Values.InitialCatalog)
        Finally
            f.Close()
        End Try
    End Sub

    ' Rule: with the compact file not allowed the panel stays in server mode, so SDFFile reads empty.
    <Fact>
    Public Sub DataBaseConnectionDialog_SdfNotAllowedStaysServer()
        Dim d As New DataBaseConnectionDialogStyle
        Dim f = Auf(d)
        Try
            Dim datei = Path.GetTempFileName()
            d.AllowSDFDatabase = False
            d.Values = New DataBaseConnectionProperties With {.ServerName = "localhost", .AttachDBFilename = datei}
            Assert.Equal("", d.SDFFile)
            Assert.Equal("localhost", d.Values.ServerName)
            Assert.Equal("", d.Values.AttachDBFilename)
            File.Delete(datei)
        Finally
            f.Close()
        End Try
    End Sub

    ' Job: the path bar lists entries as a chain and reports the key of a clicked entry.
    <Fact>
    Public Sub Pfadleiste_ClickReportsKey()
        Dim p As New NORNERIO.Standard.Controls.DevEx.Pfadleiste
        Dim f = Auf(p)
        Try
            Dim gewaehlt As String = Nothing
            AddHandler p.EintragGewaehlt, Sub(k) gewaehlt = k
            p.Hinzufuegen("Projekt", "1")
            p.Hinzufuegen("Ordner", "2")
            Assert.Null(gewaehlt)
            Dim pfad = CType(Mitglied(p, "_Pfad"), DevExpress.XtraEditors.BreadCrumbEdit)
            Dim wurzel = pfad.Properties.Nodes(0)
            Assert.Equal("Ordner", wurzel.ChildNodes(0).Caption)
            pfad.PerformNodeClick(wurzel)
            Assert.Equal("1", gewaehlt)
            p.Leeren()
            Assert.True(p.IstLeer)
        Finally
            f.Close()
        End Try
    End Sub

    ' Job: the splitter shows or folds away its second panel.
    <Fact>
    Public Sub SplitterEx_Panel2Zeigen()
        Dim s As New NORNERIO.Standard.Controls.DevEx.SplitterEx With {.Dock = DockStyle.Fill}
        Dim f = Auf(s)
        Try
            s.Panel2Zeigen(False)
            Assert.True(s.Panel2Collapsed)
            Assert.True(s.IsPanelCollapsed)
            s.Panel2Zeigen(True)
            Assert.False(s.Panel2Collapsed)
        Finally
            f.Close()
        End Try
    End Sub

    ' Job: the info bar shows a caption and value per cell; a blank cell is hidden, a cell outside 0..2 ignored.
    <Fact>
    Public Sub InfoBar_SetTextShowsAndHidesCells()
        Dim b As New NORNERIO.Standard.Controls.DevEx.InfoBar
        Dim f = Auf(b)
        Try
            b.SetText(0, 1, " Art ", " Uhu ")
            b.SetText(3, 0, "X", "Y")
            Dim item = CType(CType(Mitglied(b, "_Elemente"), Array).GetValue(0, 1), DevExpress.XtraLayout.LayoutControlItem)
            Assert.Equal("Art", item.Text)
            Assert.Equal(DevExpress.XtraLayout.Utils.LayoutVisibility.Always, item.Visibility)
            b.SetText(0, 1, "", "")
            Assert.NotEqual(DevExpress.XtraLayout.Utils.LayoutVisibility.Always, item.Visibility)
        Finally
            f.Close()
        End Try
    End Sub

    ' Job: the DevEx input field takes typed text as its trimmed value.
    <Fact>
    Public Sub EingabeDev_TypedTextBecomesValue()
        Dim e As New NORNERIO.Standard.Controls.DevEx.EingabeDev With {.Type = NORNERIO.Standard.Controls.DevEx.EingabeDev.eType.Textbox}
        Dim f = Auf(e)
        Try
            Dim gemeldet = 0
            AddHandler e.ValueChanged, Sub(s) gemeldet += 1
            e.Value = " Rotmilan "
            Assert.Equal("Rotmilan", e.Value)
            e.Value = "ROTMILAN"
            Assert.Equal("Rotmilan", e.Value)
            Assert.Equal(1, gemeldet)
        Finally
            f.Close()
        End Try
    End Sub

    ' Fault: a layout pass of a DropDownList with a data source and value member left its loading flag set, so a later
    ' resize no longer laid out the control (its unit label stayed where it was).
    <Fact>
    Public Sub EingabeDev_DropDownListWithDataSource_FollowsResize()
        Dim e As New NORNERIO.Standard.Controls.DevEx.EingabeDev With {.Type = NORNERIO.Standard.Controls.DevEx.EingabeDev.eType.DropDownList, .IsEinheitVisible = True}
        Dim t As New DataTable : t.Columns.Add("ID") : t.Columns.Add("Name") : t.Rows.Add("1", "Rotmilan")
        e.SetDataSource(t, "ID", "Name")
        Using f = Auf(e)
            Dim lbl = DirectCast(Mitglied(e, "lblEinheit"), Control)
            e.Width = 200
            Dim Links = lbl.Left
            e.Width = 300
            Assert.Equal(Links + 100, lbl.Left)
        End Using
    End Sub

    ' Job: the paint-API watch switches on once and off again.
    <Fact>
    Public Sub PaintApiDiagnose_OnAndOff()
        Try
            Assert.True(NORNERIO.Standard.Controls.DevEx.clsPaintApiDiagnose.Aktivieren())
            Assert.True(NORNERIO.Standard.Controls.DevEx.clsPaintApiDiagnose.IsAktiv)
        Finally
            NORNERIO.Standard.Controls.DevEx.clsPaintApiDiagnose.Deaktivieren()
        End Try
        Assert.False(NORNERIO.Standard.Controls.DevEx.clsPaintApiDiagnose.IsAktiv)
    End Sub

    ' Job: tree nodes are found by key (any case), show their text, and a removed subtree frees its keys.
    <Fact>
    Public Sub Baumknoten_KeysTextAndRemoval()
        Dim baum As New DevExpress.XtraTreeList.TreeList
        Dim spalte As New DevExpress.XtraTreeList.Columns.TreeListColumn With {.FieldName = "Name"}
        baum.Columns.Add(spalte)
        Dim f = Auf(baum)
        Try
            Dim k As New NORNERIO.Standard.Controls.DevEx.Baumknoten(baum, spalte)
            Dim land = k.Anlegen("DE", "Deutschland", Nothing)
            Dim kreis = k.Anlegen("DE-01", "Kreis 1", land)
            k.PlatzhalterAnlegen(kreis)
            Assert.Same(kreis, k.Knoten("de-01"))
            Assert.Same(kreis, k.KindVorhanden("DE-01", land))
            Assert.Null(k.KindVorhanden("DE-01", Nothing))
            Assert.Equal("Kreis 1", k(kreis))
            Assert.True(k.IstPlatzhalter(CType(kreis.Nodes(0), DevExpress.XtraTreeList.Nodes.TreeListNode)))
            k(kreis) = "Kreis Eins"
            Assert.Equal("Kreis Eins", kreis.Text)
            k.KinderEntfernen(land)
            Assert.Null(k.Knoten("DE-01"))
            Assert.Equal(0, land.Nodes.Count)
        Finally
            f.Close()
        End Try
    End Sub

    ' Job: the SQL editor colours keywords per line; bold strings get their own painter.
    <Fact>
    Public Sub SqlEditEx_HighlightsKeywordsAndStrings()
        Dim s As New NORNERIO.Standard.Controls.DevEx.SqlEditEx With {.Size = New System.Drawing.Size(400, 100)}
        Dim f = Auf(s)
        Try
            s.Text = "select name" & vbCrLf & "from t where x = 'a'"
            Application.DoEvents()
            s.Neuzeichnen()
            Dim bloecke = s.Feld.HighlightBlocks
            Dim schluessel = bloecke.FirstOrDefault(Function(b) b.StartIndex = 0)
            Assert.NotNull(schluessel)
            Assert.Equal("select", schluessel.Text.ToLower())
            Assert.Equal(System.Drawing.Color.Blue.ToArgb(), schluessel.ForeColor.ToArgb())
            Dim zweite = bloecke.FirstOrDefault(Function(b) b.Text.ToLower() = "from")
            Assert.NotNull(zweite)
            Assert.Equal(s.Text.IndexOf(vbCrLf) + 2, zweite.StartIndex)
            Dim kette = bloecke.FirstOrDefault(Function(b) b.Text = "'a'")
            Assert.NotNull(kette)
            Assert.IsType(Of NORNERIO.Standard.Controls.DevEx.SqlLexemMaler)(kette.Painter)
        Finally
            f.Close()
        End Try
    End Sub

    ' Job: the wizard steps through its pages; on the last page Finish replaces Next; BeforeNext can refuse.
    <Fact>
    Public Sub WizardEx_StepsAndFinish()
        Dim w As New NORNERIO.Standard.Controls.DevEx.WizardEx
        Dim f = Auf(w)
        Try
            Dim s1 = w.SeiteHinzufuegen("Eins", "Start")
            Dim s2 = w.SeiteHinzufuegen("Zwei")
            Dim sperren = False
            AddHandler w.BeforeNext, Sub(o, e) e.Cancel = sperren
            Assert.Same(s1, w.SelectedPage)
            w.Weiter()
            Assert.Same(s2, w.SelectedPage)
            Assert.True(s2.AllowFinish)
            w.Zurueck()
            sperren = True
            w.Weiter()
            Assert.Same(s1, w.SelectedPage)
        Finally
            f.Close()
        End Try
    End Sub

    ' Rule: with a page sequence Next jumps to the set successor and Back returns along the same path.
    <Fact>
    Public Sub WizardEx_SequenceAndHistory()
        Dim w As New NORNERIO.Standard.Controls.DevEx.WizardEx
        Dim f = Auf(w)
        Try
            Dim s1 = w.SeiteHinzufuegen("Eins")
            Dim s2 = w.SeiteHinzufuegen("Zwei")
            Dim s3 = w.SeiteHinzufuegen("Drei")
            w.FolgeseiteSetzen(s1, s3)
            w.Weiter()
            Assert.Same(s3, w.SelectedPage)
            Assert.True(s3.AllowFinish)
            w.Zurueck()
            Assert.Same(s1, w.SelectedPage)
            Assert.False(s1.AllowFinish)
        Finally
            f.Close()
        End Try
    End Sub

    ' Job: the film strip shows one thumbnail per image; a click selects it once (a second click raises nothing).
    <Fact>
    Public Sub ImageFilmStrip_ClickSelectsImage()
        Dim strip As New NORNERIO.Standard.Controls.DevEx.ImageFilmStrip With {.Size = New System.Drawing.Size(400, 120)}
        Dim f = Auf(strip)
        Try
            strip.AddImage(New System.Drawing.Bitmap(40, 30), "Eins")
            strip.AddImage(New System.Drawing.Bitmap(30, 40), "Zwei")
            strip.GenerateThumbs()
            Dim gemeldet = 0
            AddHandler strip.ImageSelected, Sub(b) gemeldet += 1
            Dim gc = CType(Mitglied(strip, "GalleryControl"), DevExpress.XtraBars.Ribbon.GalleryControl)
            Assert.Equal(2, gc.Items.Count)
            Dim zweites = gc.Gallery.Groups(0).Items.First(Function(i) CInt(i.Value) = 1)
            gc.Gallery.PerformItemClick(zweites)
            Assert.Equal(1, strip.SelectedImageID)
            Assert.True(zweites.Checked)
            gc.Gallery.PerformItemClick(zweites)
            Assert.Equal(1, gemeldet)
        Finally
            f.Close()
        End Try
    End Sub

    ' Job: a GridEx bound to a DataTable shows its rows; focusing the second row returns that
    ' row's value through AktuelleZeile and Wert.
    <Fact>
    Public Sub GridEx_BoundTable_ShowsRowsAndFocusedValue()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add(1, "Amsel")
        dt.Rows.Add(2, "Buchfink")
        dt.Rows.Add(3, "Drossel")
        Dim grid As New DevEx.GridEx With {.Size = New System.Drawing.Size(400, 300)}
        Using f = Auf(grid)
            Dim log As String = ""
            AddHandler grid.AddTraceLog, Sub(t) log &= t
            Assert.True(grid.SetDataSource(dt, False, False), log)
            Application.DoEvents()
            Assert.Equal(3, grid.AnzahlZeilen)
            grid.AktuelleZeile = 1
            Application.DoEvents()
            Assert.Equal(1, grid.AktuelleZeile)
            Assert.Equal("Buchfink", grid.Wert(grid.AktuelleZeile, "Name"))
        End Using
    End Sub

    ' Job: the filter helpers escape quotes for a literal and wildcards for a LIKE pattern.
    <Fact>
    Public Sub ClsFunctions_EscapeFilter_QuotesAndWildcards()
        Assert.Equal("O''Neil", clsFunctions.EscapeFilterValue("O'Neil"))
        Assert.Equal("100[%] [*]x[[]1[]]", clsFunctions.EscapeFilterPattern("100% *x[1]"))
        Dim dv As New DataView(New DataTable)
        dv.Table.Columns.Add("N", GetType(String))
        dv.Table.Rows.Add("50% Rabatt")
        dv.Table.Rows.Add("50 Euro")
        dv.RowFilter = "N LIKE '" & clsFunctions.EscapeFilterPattern("50%") & "*'"
        Assert.Equal(1, dv.Count)
    End Sub

    ' Job: the simple filter bar filters its table by the typed text over all text columns;
    ' a quote and a % in the text are taken literally.
    <Fact>
    Public Sub SimpleFilterBar_FilterText_EscapesQuoteAndWildcard()
        Dim dt As New DataTable
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add("O'Neil 100%")
        dt.Rows.Add("O'Neil 1000")
        dt.Rows.Add("Neil")
        Dim bar As New DevEx.SimpleFilterBar
        Using f = Auf(bar)
            bar.SetDataTable(dt, False)
            bar.FilterText = "'Neil 100%"
            Application.DoEvents()
            Dim bs = bar.BindingSource
            Assert.NotNull(bs)
            Assert.Equal(1, bs.Count)
            Assert.Equal("O'Neil 100%", CType(bs(0), DataRowView)("Name"))
        End Using
    End Sub

    ' Job: a GridGroupingEx bound to a DataTable lists its rows; selecting the second row
    ' returns that row's value through SelectedValues.
    <Fact>
    Public Sub GridGroupingEx_BoundTable_SelectsRowValue()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add(1, "Amsel")
        dt.Rows.Add(2, "Buchfink")
        dt.Rows.Add(3, "Drossel")
        Dim grid As New GridGroupingEx With {.Size = New System.Drawing.Size(400, 300)}
        Using f = Auf(grid)
            Assert.True(grid.SetDataSource(dt, False, False))
            Application.DoEvents()
            Assert.Equal({"Amsel", "Buchfink", "Drossel"}, grid.FilteredValuesList("Name").ToArray)
            Assert.True(grid.SelectRow(1))
            Assert.Equal("Buchfink", grid.SelectedValues("Name"))
        End Using
    End Sub

    ' Job: the list info takes tab-separated lines into its table and saves the shown rows as
    ' an .xlsx file.
    <Fact>
    Public Sub ListInfo_AddItem_SavesRowsAsXlsx()
        Dim li As New ListInfo
        li.AddColumn("Art", "Art", ListInfo.eDataTypes.eString, 100, True)
        li.AddColumn("Anzahl", "Anzahl", ListInfo.eDataTypes.eInteger, 60, True)
        Assert.True(li.AddItem("Amsel" & vbTab & "3"))
        Assert.False(li.AddItem("a" & vbTab & "1" & vbTab & "x"))
        Dim datei = Path.Combine(Path.GetTempPath(), "Part010ListInfo.xlsx")
        Using f = Auf(li)
            Assert.True(li.SaveAsXLS(datei))
        End Using
        Dim inhalt As String = ""
        Using z = System.IO.Compression.ZipFile.OpenRead(datei)
            For Each eintrag In z.Entries.Where(Function(x) x.FullName.Contains("worksheets"))
                Using r As New StreamReader(eintrag.Open())
                    inhalt &= r.ReadToEnd()
                End Using
            Next
        End Using
        Assert.Contains("Amsel", inhalt)
        Assert.Contains("Anzahl", inhalt)
    End Sub

    Public Class Vogel
        <System.ComponentModel.Category("Allgemein")> Public Property Name As String = "Amsel"
        <System.ComponentModel.Category("Zahlen")> Public Property Anzahl As Integer = 3
    End Class

    ' Job: the property grid shows an object's properties as rows by category, and a value
    ' edited in the grid is written back to the object.
    <Fact>
    Public Sub PropertyGrid_SelectedObject_ShowsAndWritesBack()
        Dim v As New Vogel
        Dim pg As New DevEx.PropertyGrid With {.Size = New System.Drawing.Size(300, 200)}
        Using f = Auf(pg)
            pg.SelectedObject = v
            Application.DoEvents()
            Assert.Contains("Allgemein", pg.CategoryNames)
            Dim zeile = pg.FindRow("Name")
            Assert.Equal("Amsel", pg.GetRowValue(zeile))
            Dim g = DirectCast(pg, DataGridView).Rows.Cast(Of DataGridViewRow).First(Function(x) x.Tag Is zeile)
            g.Cells(1).Value = "Star"
            Application.DoEvents()
            Assert.Equal("Star", v.Name)
        End Using
    End Sub

    ' Fault: the Values setter filled the catalog before the server name, and the server change
    ' cleared it again; a catalog handed in with Values now stays.
    <Fact>
    Public Sub DataBaseConnectionDialog_ValuesKeepsCatalog()
        Dim d As New DataBaseConnectionDialog
        Using f = Auf(d)
            d.Values = New DataBaseConnectionProperties With {.ServerName = "localhost", .InitialCatalog = "mbcs_test",
                .IntegratedSecurity = False, .UserID = "postgres"}
            Assert.Equal("mbcs_test", d.Values.InitialCatalog)
        End Using
    End Sub

    ' Job: the file list takes files up to the size limit and refuses one that would pass it
    ' or is already listed.
    <Fact>
    Public Sub FileList_AddFile_KeepsSizeLimit()
        Dim a = Path.GetTempFileName(), b = Path.GetTempFileName()
        Try
            File.WriteAllBytes(a, New Byte(599) {})
            File.WriteAllBytes(b, New Byte(599) {})
            Dim liste As New DevEx.FileList With {.MaxFileSize = 1000}
            Using f = Auf(liste)
                Assert.Equal(DevEx.FileList.eAddFileResult.OK, liste.AddFile(a))
                Assert.Equal(DevEx.FileList.eAddFileResult.FileSizeReached, liste.AddFile(b))
                Assert.Equal(600L, liste.FileSize)
                liste.MaxFileSize = 0
                Assert.Equal(DevEx.FileList.eAddFileResult.FileAllreadyInList, liste.AddFile(a))
            End Using
        Finally
            File.Delete(a) : File.Delete(b)
        End Try
    End Sub

    ' Job: a filter typed into the SQL editor of the filter bar is applied with Enter; the typed
    ' "=>" is turned into ">=" and the host gets the condition without WHERE.
    <Fact>
    Public Sub FilterBar_EnterAppliesTypedFilter()
        Dim fb As New FilterBar With {.IsUseEditControl = True}
        Using f = Auf(fb)
            Dim angewendet As String = Nothing
            AddHandler fb.ApplyFilterClicked, Sub(t) angewendet = t
            Dim ed = DirectCast(Mitglied(fb, "EditControl"), Syncfusion.Windows.Forms.Edit.EditControl)
            fb.FilterText = "WHERE Jahr "
            ed.SelectionStart = ed.TextLength
            ed.AppendText("=>")
            ed.AppendText(" 2000")
            Application.DoEvents()
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ed, {New KeyEventArgs(Keys.Enter)})
            Assert.Equal("Jahr >= 2000", angewendet)
        End Using
    End Sub

    ' Job: the chart shows a series: its bars are drawn in the series colour into the saved
    ' picture, and the labels of the horizontal axis go through BeschriftungFormatieren.
    <Fact>
    Public Sub ChartEx_ShowsSeriesInSavedPicture()
        Dim ch As New DevEx.ChartEx With {.Size = New Size(400, 300)}
        Dim png = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        Using f = Auf(ch)
            Dim waagerecht As Integer = 0
            AddHandler ch.BeschriftungFormatieren, Sub(w As Double, IsW As Boolean, IsP As Boolean, ByRef b As String)
                                                       If IsW AndAlso IsP Then waagerecht += 1 : b = "K" & w
                                                   End Sub
            Dim s = ch.SerieHinzufuegen("Anzahl")
            s.Points.Add(New DevExpress.XtraCharts.SeriesPoint(1, 5.0))
            s.Points.Add(New DevExpress.XtraCharts.SeriesPoint(2, 8.0))
            ch.SerieFarbenSetzen(0, Color.FromArgb(200, 30, 30), Color.Transparent, 0)
            ch.AchseWaagerechtTitel = "Länge (cm)"
            ch.Neuaufbau()
            Try
                Assert.True(ch.BildSpeichern(png))
                Using b As New Bitmap(png)
                    Dim rot As Integer = 0
                    For x = 0 To b.Width - 1 Step 2
                        For y = 0 To b.Height - 1 Step 2
                            If b.GetPixel(x, y).ToArgb() = Color.FromArgb(200, 30, 30).ToArgb() Then rot += 1
                        Next
                    Next
                    Assert.True(rot > 100, "bars drawn: " & rot)
                End Using
                Assert.True(waagerecht >= 2)
                Assert.Equal("Länge (cm)", ch.AchseWaagerechtTitel)
            Finally
                File.Delete(png)
            End Try
        End Using
    End Sub

    ' Job: the file explorer opens a folder, goes into a subfolder and back; a missing folder
    ' is refused.
    <Fact>
    Public Sub DateiExplorer_NavigatesAndGoesBack()
        Dim wurzel = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim unter = Path.Combine(wurzel, "Unter")
        Directory.CreateDirectory(unter)
        Try
            Dim ex As New DevEx.DateiExplorer
            Using f = Auf(ex)
                Assert.True(ex.Navigiere(wurzel))
                Assert.Equal(wurzel, ex.AktuellerPfad.TrimEnd(Path.DirectorySeparatorChar))
                Assert.False(ex.KannZurueck)
                Assert.True(ex.Navigiere(unter))
                Assert.True(ex.KannZurueck)
                ex.Zurueck()
                Assert.Equal(wurzel, ex.AktuellerPfad.TrimEnd(Path.DirectorySeparatorChar))
                Assert.False(ex.Navigiere(Path.Combine(wurzel, "fehlt")))
            End Using
        Finally
            Directory.Delete(wurzel, True)
        End Try
    End Sub

    ' Job: after the film strip is cleared and filled with new images, a click on the thumbnail at the place selected before
    ' selects the new image there.
    <Fact>
    Public Sub ImageFilmStrip_ClearAndReload_ClickSelectsNewImage()
        Dim strip As New NORNERIO.Standard.Controls.DevEx.ImageFilmStrip With {.Size = New System.Drawing.Size(400, 120)}
        Dim f = Auf(strip)
        Try
            strip.AddImage(New System.Drawing.Bitmap(40, 30), "Alt 1")
            strip.AddImage(New System.Drawing.Bitmap(30, 40), "Alt 2")
            strip.GenerateThumbs()
            strip.SelectImage(1)
            strip.Clear()
            Dim neu As New System.Drawing.Bitmap(20, 20)
            strip.AddImage(New System.Drawing.Bitmap(40, 30), "Neu 1")
            strip.AddImage(neu, "Neu 2")
            strip.GenerateThumbs()
            Dim gemeldet As System.Drawing.Image = Nothing
            AddHandler strip.ImageSelected, Sub(b) gemeldet = b
            Dim gc = CType(Mitglied(strip, "GalleryControl"), DevExpress.XtraBars.Ribbon.GalleryControl)
            gc.Gallery.PerformItemClick(gc.Gallery.Groups(0).Items.First(Function(i) CInt(i.Value) = 1))
            Assert.Same(neu, gemeldet)
            Assert.Same(neu, strip.SelectedImage)
        Finally
            f.Close()
        End Try
    End Sub

    ' Job: renaming one list column keeps the captions the user gave other columns as written, small letters included.
    <Fact>
    Public Sub GridEx_RenameColumn_KeepsOtherCaptionsAsWritten()
        Dim reg As New NORNERIO.Standard.BaseClasses.clsRegistry
        Dim titel = "MultiBaseCS.Tests"
        Dim name = "GridEx_" & Guid.NewGuid().ToString("N")
        reg.Save34uFormSetting(titel, name, "ColumnsCaptions", "NAME#Vogelname")
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add(1, "Amsel")
        Dim grid As New DevEx.GridEx With {.Size = New System.Drawing.Size(400, 300), .AppTitle = titel, .RegistryName = name}
        Try
            Using f = Auf(grid)
                Assert.True(grid.SetDataSource(dt, False, False))
                Application.DoEvents()
                Using t As New Timer With {.Interval = 300}
                    AddHandler t.Tick, Sub()
                                           Dim dlg = Application.OpenForms.OfType(Of DevEx.frmInput)().FirstOrDefault()
                                           If dlg Is Nothing Then Return
                                           t.Stop()
                                           dlg.Value = "Nummer"
                                           DirectCast(Mitglied(DirectCast(Mitglied(dlg, "FormFooter"), Control), "cmdOK"), Button).PerformClick()
                                       End Sub
                    t.Start()
                    Assert.True(grid.RenameColumn("ID"))
                End Using
            End Using
            Dim gespeichert = reg.Get34uFormSetting(titel, name, "ColumnsCaptions", "")
            Assert.Contains("NAME#Vogelname|", gespeichert)
            Assert.Contains("ID#Nummer|", gespeichert)
        Finally
            reg.Delete34uFormSetting(titel, name, "ColumnsCaptions")
        End Try
    End Sub

    ' Fault: a pick in the syntax list of the DevEx filter bar set the list back to its heading, and that reset ran the
    ' heading as a pick of its own; the separator went to the host as syntax too. Filled as the observation list fills
    ' it, only the picked entries reach the host.
    <Fact>
    Public Sub FilterBarEx_SyntaxPick_PassesOnlyPickedEntries()
        Dim fb As New DevEx.FilterBarEx
        Using f = Auf(fb)
            With fb.SyntaxItems
                .Clear()
                .AddItem("Syntaxhilfe", "", True)
                .AddItem("Filter-Assistent", 7, True)
                .AddSeparator()
                .AddItem("UND Verknüpfung", "AND", True)
            End With
            Dim geklickt As New List(Of Object), eingefuegt As New List(Of String)
            AddHandler fb.SyntaxClicked, Sub(t, v) geklickt.Add(v)
            AddHandler fb.SyntaxAdded, Sub(t, v) eingefuegt.Add(t)
            Dim cbo = DirectCast(Mitglied(fb, "cboSyntaxhilfe"), DevExpress.XtraEditors.ComboBoxEdit)
            For Each i In {1, 2, 3}
                cbo.SelectedIndex = i
                Application.DoEvents()
            Next
            Assert.Equal({CObj(7)}, geklickt.ToArray)
            Assert.Equal({"UND Verknüpfung"}, eingefuegt.ToArray)
            Assert.Equal("Filter-Assistent", fb.SyntaxItems(1).ShortText)
        End Using
    End Sub

    ' Fault: with spaces before WHERE, Substring(5) cut the untrimmed text, so the host got "RE Jahr = 2000".
    <Fact>
    Public Sub FilterBarEx_ApplyWithLeadingSpaces_SendsBareCondition()
        Dim fb As New DevEx.FilterBarEx
        Using f = Auf(fb)
            Dim angewendet As String = Nothing
            AddHandler fb.ApplyFilterClicked, Sub(t) angewendet = t
            fb.FilterText = "  WHERE Jahr = 2000"
            GetType(DevEx.FilterBarEx).GetMethod("cmd_Apply_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fb, {Nothing, EventArgs.Empty})
            Assert.Equal("Jahr = 2000", angewendet)
        End Using
    End Sub

    ' Fault: the syntax correction of the filter bar upper-cased keywords inside quoted values too, so the filter
    ' compared against "Sand AND Kies" instead of the typed value.
    <Fact>
    Public Sub FilterBar_SyntaxCorrection_KeepsQuotedValue()
        Dim fb As New FilterBar With {.IsSyntaxCorrection = True}
        Using f = Auf(fb)
            fb.FilterText = "Name = 'Sand and Kies' and Jahr = 2000"
            Application.DoEvents()
            Assert.Equal("Name = 'Sand and Kies' AND Jahr = 2000", fb.FilterText)
        End Using
    End Sub

    ' Fault: with an empty master range (minimum equal to maximum, no items) a master step divided 0 by 0, and CInt of
    ' NaN threw an overflow; the main bar already guarded that case.
    <Fact>
    Public Sub CtlProgress_EmptyMasterRange_StepsWithoutError()
        Using p As New ctlProgress(False)
            p.IsWithMaster = True
            p.MinValueMaster = 0
            p.MaxValueMaster = 0
            p.PerformStepMaster()
            p.ValueMaster = 0
            Assert.Equal(0, p.ValueMaster)
        End Using
    End Sub

    ' Job: the simple filter bar (Controls) searches all text columns for the typed text; an asterisk or a bracket in
    ' it is taken literally instead of breaking the filter.
    <Fact>
    Public Sub SimpleFilterBar_AllFields_TakesAsteriskAndBracketLiterally()
        Dim dt As New DataTable
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add("Art*1 [x]")
        dt.Rows.Add("Art 1 x")
        Dim bar As New NORNERIO.Standard.Controls.SimpleFilterBar
        Using f = Auf(bar)
            bar.SetDataTable(dt, False)
            bar.FilterText = "t*1 [x"
            Dim bs = bar.BindingSource
            Assert.NotNull(bs)
            Assert.Equal(1, bs.Count)
            Assert.Equal("Art*1 [x]", CType(bs(0), DataRowView)("Name"))
        End Using
    End Sub

    ' Job: selecting a row of a GridGroupingEx by a column value selects the matching row and reports success; a value
    ' no row holds reports failure.
    <Fact>
    Public Sub GridGroupingEx_SelectRowByValue_ReportsFound()
        Dim dt As New DataTable
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add(1, "Amsel")
        dt.Rows.Add(2, "Buchfink")
        dt.Rows.Add(3, "Drossel")
        Dim grid As New GridGroupingEx With {.Size = New System.Drawing.Size(400, 300)}
        Using f = Auf(grid)
            Assert.True(grid.SetDataSource(dt, False, False))
            Application.DoEvents()
            Assert.True(grid.SelectRow("Name", "Drossel"))
            Assert.Equal("Drossel", grid.SelectedValues("Name"))
            Assert.False(grid.SelectRow("Name", "Zaunkönig"))
        End Using
    End Sub

End Class
