Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>List fields (010 Eingabe) filled with entries, and the DevExpress editors the forms use.</summary>
Public Class ListFieldAndEditorTests

    Private Shared Function NewSession() As clsApplication
        Dim Name = "mbcs_listfield_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    Private Shared Function Field(Owner As Object, Name As String) As Object
        Return Owner.GetType.GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Owner)
    End Function

    ''' <summary>Picks the entry with this text in an Eingabe's list, as a click in its drop-down does.</summary>
    Private Shared Sub Pick(Eingabe As Control, Text As String)
        Dim Combo = Eingabe.Controls.OfType(Of DevExpress.XtraEditors.ComboBoxEdit)().Single()
        Combo.SelectedIndex = Combo.Properties.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList().IndexOf(Text)
    End Sub

    ' Job: a user group chosen in the user form is stored as its number.
    <Fact>
    Public Sub EditUser_ChosenGroup_IsStoredAsItsNumber()
        Dim App = NewSession()
        App.User.CreateAdmin(False)
        Using frm As New NORNERIO.MultiBaseCS.Forms.frmEditUser
            frm.Application = App
            frm.GUID_User = ""
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Field(frm, "txtUserName").Value = "Erika Muster"
            Field(frm, "txtLogin").Value = "erika"
            Field(frm, "txtKennwort1").Value = "geheim"
            Field(frm, "txtKennwort2").Value = "geheim"
            Pick(Field(frm, "cboUserGroup"), "Administrator")
            Pick(Field(frm, "cboUserGroup"), "Erfasser")
            Assert.Equal("Erfasser", Field(frm, "cboUserGroup").DisplayText)
            frm.GetType.GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, Nothing)
        End Using
        Using cmd As New NpgsqlCommand("SELECT UserGroup FROM tblUser WHERE Login='erika'", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            Assert.Equal("2", Text.Encoding.Default.GetString(CType(cmd.ExecuteScalar, Byte())))
        End Using
    End Sub

    ' Job: a proxy mode chosen on the proxy page (010 ProxySettings) is stored and read back.
    <Fact>
    Public Sub ProxyPage_ChosenMode_IsReadBack()
        Dim App As New clsApplication
        App.Proxy.LoadData()
        Dim Before = App.Proxy.ProxyModus
        Try
            Using Page As New ctlProxy(App)
                Page.LoadData()
                Dim Setting = CType(Page.Controls.Find("ctlProxySetting", True).Single(), NORNERIO.Standard.Controls.ProxySettings)
                Pick(Setting.Controls.Find("cboModus", True).Single(), "Benutzer Proxyserver ohne Authentifizierung")
                Assert.True(Setting.Controls.Find("txtAdresse", True).Single().Enabled)
                Page.Store()
            End Using
            Dim NextStart As New clsApplication
            NextStart.Proxy.LoadData()
            Assert.Equal(CInt(NORNERIO.Standard.Controls.ProxySettings.eProxyType.eUserProxyAnonym), NextStart.Proxy.ProxyModus)
        Finally
            App.Proxy.ProxyModus = Before
            App.Proxy.Store()
        End Try
    End Sub

    ' Job: the release wizard's mode is a list: it shows its placeholder entry, and the mode picked from it
    ' is the wizard's mode.
    <Fact>
    Public Sub Herausgabe_Mode_IsPickedFromItsList()
        Dim App = NewSession()
        App.TestLauf = True
        App.System.MainWindow = New Form
        Using frm As New NORNERIO.MultiBaseCS.Assistents.frmAssiHerausgabe(App) With {.AllowExportMBCX = True}
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Dim Modus = CType(frm.Controls.Find("cboModus", True).Single(), NORNERIO.Standard.Controls.Eingabe)
            Assert.True(Modus.Controls.OfType(Of DevExpress.XtraEditors.ComboBoxEdit)().Single().Visible)
            Assert.Equal("- Bitte Modus auswählen -", Modus.DisplayText)
            Pick(Modus, frm.GetCaption_Modus_Herausgabe(NORNERIO.MultiBaseCS.Assistents.frmAssiHerausgabe.eModus_Herausgabe.Punktgenau_MTB))
            Assert.Equal(CStr(CInt(NORNERIO.MultiBaseCS.Assistents.frmAssiHerausgabe.eModus_Herausgabe.Punktgenau_MTB)), Modus.Value)
        End Using
    End Sub

    ' Job: a date field (010 Eingabe, type Datum, as the entry page's date) does not take an impossible
    ' date: on leaving it the last valid date comes back.
    <Fact>
    Public Sub DateField_ImpossibleDate_KeepsTheLastValidOne()
        Using frm As New Form, Datum As New NORNERIO.Standard.Controls.Eingabe With {.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum}
            frm.Controls.Add(Datum)
            frm.Show()
            Datum.Value = "15.03.2026"
            Dim Editor = Datum.Controls.OfType(Of DevExpress.XtraEditors.DateEdit)().Single()
            Editor.Text = "31.02.2026"
            frm.ValidateChildren()
            Assert.Equal("15.03.2026", Datum.Value)
        End Using
    End Sub

    ' Job: the INI editor's "Datenbankverbindungen" header button is drawn and a mouse click on it opens
    ' the connection dialog (003 DevEx frmEditIniFile, grpDatenbanken_CustomButtonClick).
    <Fact>
    Public Sub EditIniFile_HeaderButtonClick_OpensConnectionDialog()
        Dim Seen As String = Nothing
        Using frm As New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditIniFile(New clsApplication), T As New Timer With {.Interval = 200}
            AddHandler T.Tick, Sub()
                                   Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                   If f Is Nothing Then Return
                                   Seen = f.GetType.Name
                                   f.Close()
                               End Sub
            T.Start()
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Dim Layout = frm.Controls.OfType(Of DevExpress.XtraLayout.LayoutControl)().First()
            Layout.Refresh()
            ' Where the layout control drew the group's buttons.
            Dim Drawn = CType(GetType(DevExpress.XtraLayout.LayoutControl).GetField("_HeaderButtons", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Layout), IEnumerable).Cast(Of Object)()
            Dim Add = Drawn.First(Function(h) CStr(h.Item3.Tag) = "DatenbankHinzufuegen")
            Dim r As Rectangle = Add.Item1
            Dim p = Layout.PointToScreen(New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
            Using x = Process.Start(New ProcessStartInfo("xdotool", "mousemove " & p.X & " " & p.Y & " click 1") With {.UseShellExecute = False})
                While Not x.HasExited
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(20)
                End While
            End Using
            ' the click reaches the window later on a busy machine
            Dim Until = Now.AddSeconds(10)
            Do While Seen Is Nothing AndAlso Now < Until
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
        End Using
        Assert.Equal("frmEditIniFileConnectionItem", Seen)
    End Sub

    ' Job: in the Koordinaten-Assistent's latitude ("Grad, Minute, Sekunde") a comma with the caret at the
    ' end (End key or a click after the text) throws nothing: the caret stays on the mask's last place and jumps past the
    ' next mark (txtBreite_KeyDown).
    <Fact>
    Public Sub Koordinaten_CommaWithCaretAtTheEnd_JumpsPastTheNextMark()
        Dim App As New clsApplication
        Dim Mode = App.NetObjects.Registry.Get34uFormSetting("MultiBaseCS", "UserControls.frmKoordinaten", "EingabeTyp", "1")
        Try
            Using frm As New NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten With {.Application = App}
                frm.Show()
                Field(frm, "cboEingabeTyp").Value = "4"
                Dim Box = CType(Field(frm, "txtBreite"), DevExpress.XtraEditors.TextEdit).Controls.OfType(Of TextBox)().Single()
                Box.SelectionStart = Box.Text.Length
                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Box, {New KeyEventArgs(Keys.Oemcomma)})
                Assert.Equal(15, Box.SelectionStart) ' "___ ° __ ' __ ''": from the last place (12) past the mark at 14
            End Using
        Finally
            App.NetObjects.Registry.Save34uFormSetting("MultiBaseCS", "UserControls.frmKoordinaten", "EingabeTyp", Mode)
        End Try
    End Sub

    ' Job: the Koordinaten-Assistent's latitude (009 DevEx frmKoordinaten, "Grad, Minute, Sekunde") typed
    ' with Space/comma as the user jumps over the mask's literals (txtBreite_KeyDown), trailing ones included, is taken.
    <Fact>
    Public Sub Koordinaten_LatitudeTypedWithTrailingSeparators_IsTaken()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        ' The form keeps the chosen input mode in the registry; the test puts the earlier one back.
        Dim App As New clsApplication
        Dim Mode = App.NetObjects.Registry.Get34uFormSetting("MultiBaseCS", "UserControls.frmKoordinaten", "EingabeTyp", "1")
        Try
            Using frm As New NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten With {.Application = App}
                frm.Show()
                Field(frm, "cboEingabeTyp").Value = "4"
                Dim Breite = CType(Field(frm, "txtBreite"), DevExpress.XtraEditors.TextEdit)
                Dim Box = Breite.Controls.OfType(Of TextBox)().Single()
                For Each c In "52 31 12 , "
                    Dim Down As New KeyEventArgs(If(c = " "c, Keys.Space, If(c = ","c, Keys.Oemcomma, Keys.D0 + AscW(c) - 48)))
                    GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Box, {Down})
                    If Down.SuppressKeyPress Then Continue For
                    Dim Press As New KeyPressEventArgs(c)
                    GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Box, {Press})
                    If Not Press.Handled Then Box.SelectedText = c
                Next
                Assert.Equal("52_ ° 31 ' 12 ''", Breite.Text)
                Assert.InRange(CDbl(Field(frm, "Breite")), 52.5199, 52.5201)
            End Using
        Finally
            App.NetObjects.Registry.Save34uFormSetting("MultiBaseCS", "UserControls.frmKoordinaten", "EingabeTyp", Mode)
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

End Class
