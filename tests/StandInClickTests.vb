Imports System.IO

''' <summary>
''' Stand-in faults that stopped jobs done by hand (the tests before pressed buttons in code): the DevExpress
''' editor buttons, the dialog footer's layout, Krypton drop and header buttons, the servers started in the
''' background and the DotSpatial shape fields. A drawn button is pressed as the mouse does (press and release on it).
''' </summary>
<Collection("StandInClickTests")>
Public Class StandInClickTests

    Private Shared Iterator Function AllControls(c As Control) As IEnumerable(Of Control)
        For Each k As Control In c.Controls
            Yield k
            For Each kk In AllControls(k) : Yield kk : Next
        Next
    End Function

    ''' <summary>Clicks the middle of a control with the X server's mouse (xdotool) and handles the window messages
    ''' meanwhile, as a click by hand does.</summary>
    Friend Shared Sub MouseClick(c As Control)
        Dim p = c.PointToScreen(New Point(c.Width \ 2, c.Height \ 2))
        ' On a busy machine the click reaches the window later: its messages are handled until the button is let go there.
        Dim Up As Boolean
        Dim OnUp As MouseEventHandler = Sub() Up = True
        AddHandler c.MouseUp, OnUp
        Using x = Process.Start(New ProcessStartInfo("xdotool", "mousemove " & p.X & " " & p.Y & " click 1") With {.UseShellExecute = False})
            While Not x.HasExited
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
        End Using
        Dim Until = Now.AddSeconds(10)
        Do Until Up OrElse Now > Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        RemoveHandler c.MouseUp, OnUp
        For i = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    Private Shared Function Shown(c As Control) As Form
        Dim f As New Form With {.ShowInTaskbar = False, .Width = 600, .Height = 300}
        f.Controls.Add(c)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' Job: pick a file through a DevEx file field's "..." button (the Excel template import, the reference database
    ' option): the button is drawn beside the text, and its click opens the file dialog whose choice fills the field.
    <Fact>
    Public Sub DevExFileField_ButtonPicksAFile()
        Dim sFile = Path.Combine(Path.GetTempPath(), "wt28_" & Guid.NewGuid().ToString("N") & ".xlsx")
        File.WriteAllText(sFile, "x")
        Dim field As New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog With {.Dock = DockStyle.Top}
        Using frm = Shown(field)
            Dim drawn = AllControls(field).OfType(Of Button)().Single(Function(b) b.Visible)
            Assert.Equal("...", drawn.Text)
            Assert.True(drawn.Width > 0 AndAlso drawn.Height > 0)
            Dim answered As Boolean
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       Dim dlg = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                       If dlg Is Nothing Then Return
                                       answered = True ' again while the dialog stays open: Mono may ignore an answer given while it still lists the folder
                                       TestDb.OpenInFileDialog(dlg.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(dlg), sFile)
                                   End Sub
                t.Start()
                MouseClick(drawn)
            End Using
            Assert.True(answered)
            Assert.Equal(sFile, field.Value)
        End Using
        File.Delete(sFile)
    End Sub

    ' Job: pick the Excel template by hand (Import menu, Excel template import): the file field's "..." button lies inside
    ' the wizard that shows it, and a click there opens the file dialog.
    <Fact>
    Public Sub ExcelTemplateImport_FileButtonInsideTheWizardOpensTheFileDialog()
        Dim Main = Part003NavigationTests.Start()
        Dim fileDialog As String = Nothing, clicked, inside As Boolean
        Dim Answer As New Timer With {.Interval = 300}
        AddHandler Answer.Tick, Sub()
                                    Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                    If f Is Nothing Then Return
                                    If f.GetType.Name = "frmAssiImportXLSX" Then
                                        If clicked Then f.AutoValidate = AutoValidate.Disable : f.Close() : Return
                                        clicked = True
                                        Answer.Stop()
                                        Dim field = f.Controls.Find("txtFileName", True).Single()
                                        Dim drawn = AllControls(field).OfType(Of Button)().Single(Function(b) b.Visible)
                                        Dim shown = f.RectangleToScreen(f.ClientRectangle)
                                        inside = shown.Contains(drawn.RectangleToScreen(drawn.ClientRectangle))
                                        Answer.Start()
                                        If inside Then f.BeginInvoke(Sub() MouseClick(drawn))
                                    Else
                                        fileDialog = f.Text
                                        Dim Owner = f.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f)
                                        If TypeOf Owner Is FileDialog Then TestDb.StopThumbnails(Owner)
                                        f.Close()
                                    End If
                                End Sub
        Try
            Main.Show()
            Answer.Start()
            Dim Menu = Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).First(Function(m) m.Text = "Import")
            Menu.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(m) m.Name = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants.cMenu_Import_XLSX_VorlageBeobachtungen.ToString).PerformClick()
            Assert.True(inside)
            Assert.Equal("Microsoft Excel-Datei importieren", fileDialog)
        Finally
            Answer.Stop()
            Main.Dispose()
        End Try
    End Sub

    ' Job: a dialog's footer shows OK and Abbrechen as buttons with room for their captions, side by side.
    <Fact>
    Public Sub DevExFormFooter_ButtonsHaveSizeAndCaptions()
        Dim footer As New NORNERIO.Standard.Controls.DevEx.FormFooter With {.Dock = DockStyle.Bottom}
        Using frm = Shown(footer)
            Dim ok = footer.Controls.Find("cmdOK", True).Single()
            Dim cancel = footer.Controls.Find("cmdCancel", True).Single()
            For Each b In {ok, cancel}
                Dim text = TextRenderer.MeasureText(b.Text, b.Font)
                Assert.True(b.Visible)
                Assert.True(b.Width >= text.Width AndAlso b.Height >= text.Height, b.Name & " " & b.Size.ToString())
            Next
            Assert.True(ok.Right <= cancel.Left)
            Assert.True(footer.Height >= ok.Bottom)
        End Using
    End Sub

    ' Job: the navigator's menu buttons (BatBase's "Aktionen Beringung/Wiederfund", Monitoring Wolf's "Neue Beobachtung")
    ' show their menu from the DropDown handler; they carry no ContextMenuStrip.
    <Fact>
    Public Sub KryptonDropButton_WithoutMenuRaisesDropDown()
        Dim drop As New ComponentFactory.Krypton.Toolkit.KryptonDropButton With {.Text = "Aktionen Beringung", .Splitter = False, .Width = 160, .Height = 30}
        Dim raised = 0
        AddHandler drop.DropDown, Sub() raised += 1
        Using frm = Shown(drop)
            MouseClick(drop)
        End Using
        Assert.Equal(1, raised)
    End Sub

    ' Job: a header button enabled later (Fischkataster's "add species" once a water is chosen) can be clicked.
    <Fact>
    Public Sub KryptonHeaderButton_FollowsLaterEnabled()
        Dim header As New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup With {.Dock = DockStyle.Fill}
        Dim spec As New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup With {.Text = "+", .Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False}
        header.ButtonSpecs.Add(spec)
        Dim clicks = 0
        AddHandler spec.Click, Sub() clicks += 1
        Using frm = Shown(header)
            Dim drawn = AllControls(header).OfType(Of Button)().Single(Function(b) b.Text = "+")
            Assert.False(drawn.Enabled)
            spec.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Assert.True(drawn.Enabled)
            drawn.PerformClick()
        End Using
        Assert.Equal(1, clicks)
    End Sub

    ' Job: add a place type in the place dialog (page "Ortstypen"): the page header's add button is on screen, and a
    ' mouse click on it opens the type list whose choice is stored.
    <Fact>
    Public Sub PlaceDialog_OrtstypenHeaderButtonAddsAType()
        Dim Name = "mbcs_click_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New Npgsql.NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New Npgsql.NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Dim Ort = Guid.NewGuid
        Dim Sql = Function(Text As String) As Object
                      Using c As New Npgsql.NpgsqlConnection(Cs)
                          c.Open()
                          Using cmd As New Npgsql.NpgsqlCommand(Text, c)
                              cmd.Parameters.AddWithValue("o", Ort)
                              Return cmd.ExecuteScalar()
                          End Using
                      End Using
                  End Function
        Sql("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Sql("INSERT INTO tblOrtstyp (ID_Ortstyp, Ortstyp, Flag_Visible) VALUES (3, 'Wiese', 1);" &
            "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 1, 'Teich', 0, 0, 0, 1)")
        Dim listed As Boolean
        Using F As New NORNERIO.MultiBaseCS.Forms.frmEditOrt(App, Ort.ToString), t As New Timer With {.Interval = 200}
            F.Application = App
            F.Show()
            Dim Pages = CType(F.Controls.Find("lstBereich", True)(0), ListBox)
            Pages.SelectedItem = Pages.Items.Cast(Of ComponentFactory.Krypton.Toolkit.KryptonListItem).First(Function(i) i.ShortText.StartsWith("Ortstypen"))
            Application.DoEvents()
            Dim drawn = AllControls(F.Controls.Find("HeaderOrtstypen", True)(0)).OfType(Of Button)().First()
            Assert.True(drawn.Visible AndAlso drawn.Enabled AndAlso drawn.Width > 0 AndAlso drawn.Height > 0)
            Assert.True(F.RectangleToScreen(F.ClientRectangle).Contains(drawn.RectangleToScreen(drawn.ClientRectangle)))
            AddHandler t.Tick, Sub()
                                   Dim L = Application.OpenForms.OfType(Of NORNERIO.Standard.Components.Forms.DevEx.frmListSearch).FirstOrDefault(Function(x) x.Visible)
                                   If L Is Nothing Then Return
                                   t.Stop()
                                   listed = True
                                   Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
                                   Dim View As Object = L.GetType.GetProperty("DataGridView", flags).GetValue(L)
                                   View.SelectRow(0)
                                   L.GetType.GetMethod("OKButtonClick", flags).Invoke(L, Nothing)
                                   If L.Visible Then L.Close()
                               End Sub
            t.Start()
            MouseClick(drawn)
        End Using
        Assert.True(listed)
        Assert.Equal(3L, CLng(Sql("SELECT ID_Ortstyp FROM tblGeometrieOrtstypen WHERE GUID_Ort=@o")))
    End Sub

    ' Job: the licence-server and cloud-service stand-ins started in the background (stdin at its end) keep serving.
    <Theory>
    <InlineData("LicenseServiceStandIn.exe", 18189, "/")>
    <InlineData("CloudServiceStandIn.exe", 18191, "/MBCS_Cloud.asmx")>
    Public Sub ServerStandIn_KeepsServingInTheBackground(exe As String, port As Integer, path As String)
        Dim psi As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe) & """ " & port) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Try
                p.StandardInput.Close()
                Threading.Thread.Sleep(3000)
                Assert.False(p.HasExited)
                Dim req = CType(Net.WebRequest.Create("http://localhost:" & port & path), Net.HttpWebRequest)
                req.Timeout = 5000
                Dim status As Integer
                Try
                    Using r = CType(req.GetResponse(), Net.HttpWebResponse) : status = CInt(r.StatusCode) : End Using
                Catch ex As Net.WebException When ex.Response IsNot Nothing
                    status = CInt(CType(ex.Response, Net.HttpWebResponse).StatusCode)
                End Try
                Assert.True(status > 0)
            Finally
                If Not p.HasExited Then p.Kill()
                p.WaitForExit(5000)
            End Try
        End Using
    End Sub

    ' Job: shape files whose field names are longer than a dBASE field (10 characters) are written, and the data arrive.
    <Fact>
    Public Sub ShapeFieldsOverTenCharacters_AreShortenedAndKeepTheirData()
        Dim fs As New DotSpatial.Data.FeatureSet(DotSpatial.Data.FeatureType.Point)
        fs.DataTable.Columns.Add("Artname_Deutsch", GetType(String))
        fs.DataTable.Columns.Add("Artname_Wissenschaftlich", GetType(String))
        Dim ft = fs.AddFeature(New NetTopologySuite.Geometries.Point(10, 52))
        ft.DataRow("Artname_Deutsch") = "Amsel"
        ft.DataRow("Artname_Wissenschaftlich") = "Turdus merula"
        Dim sFile = Path.Combine(Path.GetTempPath(), "wt28_" & Guid.NewGuid().ToString("N") & ".shp")
        Try
            fs.SaveAs(sFile, True)
            Dim read = NetTopologySuite.IO.Esri.Shapefile.ReadAllFeatures(sFile)
            Dim attrs = read.Single().Attributes
            Dim names = attrs.GetNames()
            Assert.All(names, Sub(n) Assert.True(n.Length <= 10))
            Assert.Equal({"Amsel", "Turdus merula"}, names.Select(Function(n) CStr(attrs(n)).Trim()).OrderBy(Function(v) v).ToArray())
        Finally
            For Each ext In {".shp", ".shx", ".dbf", ".prj", ".cpg"}
                File.Delete(IO.Path.ChangeExtension(sFile, ext))
            Next
        End Try
    End Sub

End Class
