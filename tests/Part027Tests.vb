' Drives the licence manager window through its ribbon buttons against a scratch PostgreSQL
' database that is dropped and recreated for each test. Each test checks the status text, button
' states and the form's licence database object, which is read by reflection. Clicks that open
' modal dialogs are answered by an Answers instance. It polls on a timer and handles each newly
' seen modal form once with the next queued step, closes extra ones, and records their title and
' label texts. Tests then assert that every step was consumed and inspect Seen in dialog order.
' Registry values the manager writes are waited for and removed afterwards.
Imports System.IO
Imports System.Reflection
Imports ComponentFactory.Krypton.Ribbon
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

''' <summary>The 027 Lizenzmanager's jobs, driven through its ribbon; modal dialogs are answered in turn.</summary>
<Collection("Part027")>
Public Class Part027Tests

    ''' <summary>
    ''' Name of the scratch database; it is concatenated into connection strings and into the DROP
    ''' and CREATE DATABASE statements, so it has to stay a plain identifier.
    ''' </summary>
    Private Const cLicDb As String = "mbcs_lic027"

    ''' <summary>Answers the modal dialogs that open, one step per dialog, and notes every dialog's texts.</summary>
    Private Class Answers
        Implements IDisposable
        ''' <summary>
        ''' A WinForms timer ticks on the UI thread, so it keeps firing inside the nested message
        ''' loop of a modal ShowDialog; 200 ms is the polling period.
        ''' </summary>
        Private ReadOnly _Timer As New Timer With {.Interval = 200}
        ''' <summary>
        ''' Steps are used first-in first-out, one per newly found modal form.
        ''' </summary>
        Private ReadOnly _Steps As New Queue(Of Action(Of Form))
        ''' <summary>
        ''' Forms already handled; without this set, a dialog still open after its step would be
        ''' answered again on the next tick.
        ''' </summary>
        Private ReadOnly _Done As New HashSet(Of Form)
        ''' <summary>
        ''' One entry per handled dialog, in order: type name, title, then all label texts joined by
        ''' " | ", which tests search with Assert.Contains or StartsWith.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)

        Public Sub New(ParamArray steps() As Action(Of Form))
            For Each s In steps : _Steps.Enqueue(s) : Next
            AddHandler _Timer.Tick, AddressOf Tick
            _Timer.Start()
        End Sub

        Private Sub Tick(sender As Object, e As EventArgs)
            ' LastOrDefault takes the most recently opened visible modal form, so when one dialog
            ' opens another, the inner one is answered first.
            Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not _Done.Contains(x))
            If f Is Nothing Then Return
            _Done.Add(f)
            Seen.Add(f.GetType().Name & ": " & f.Text & " | " & String.Join(" | ", AllControls(f).OfType(Of Label)().Select(Function(l) l.Text)))
            ' Once the steps run out, further dialogs are closed unanswered so an unexpected one
            ' cannot hang the test; it still shows up in Seen.
            If _Steps.Count = 0 Then
                f.Close()
            Else
                _Steps.Dequeue()(f)
            End If
        End Sub

        ''' <summary>
        ''' Steps still queued; 0 after the action means every expected dialog appeared.
        ''' </summary>
        Public ReadOnly Property Left As Integer
            Get
                Return _Steps.Count
            End Get
        End Property

        ''' <summary>
        ''' Disposing the timer stops the polling, so dialogs opened afterwards are left alone.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _Timer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Pre-order, depth-first walk of the whole control tree, so labels, combo boxes and buttons
    ''' nested in panels are all reached.
    ''' </summary>
    Private Shared Iterator Function AllControls(c As Control) As IEnumerable(Of Control)
        For Each k As Control In c.Controls
            Yield k
            For Each kk In AllControls(k) : Yield kk : Next
        Next
    End Function

    Private Shared Sub ClickOK(f As Form)
        ' Searches nested controls by name; First throws if the dialog has no cmdOK, which fails
        ' the test.
        CType(f.Controls.Find("cmdOK", True).First(), Button).PerformClick()
    End Sub

    ''' <summary>Mono's file dialog: the file name box (TabIndex 1) takes the path, its accept button confirms.</summary>
    Private Shared Function FileName(path As String) As Action(Of Form)
        Return Sub(f)
                   ' The DropDownStyle filter skips drop-down-only combo boxes that cannot take
                   ' typed text; only the editable one with TabIndex 1 receives the path.
                   AllControls(f).OfType(Of ComboBox)().First(Function(c) c.TabIndex = 1 AndAlso c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = path
                   CType(f.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' Confirms a dialog through its accept button; used for confirmation prompts and result
    ''' messages.
    ''' </summary>
    Private Shared ReadOnly AcceptDialog As Action(Of Form) = Sub(f) CType(f.AcceptButton, Button).PerformClick()

    Private Shared Function LicDbConnection() As String
        ' Keeps host and credentials of the shared test connection and swaps only the database
        ' name.
        Dim b As New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = cLicDb}
        ' The Provider=NPGSQL prefix is put in front of the Npgsql settings, the form in which
        ' connection strings are handed to the application in these tests.
        Return "Provider=NPGSQL;" & b.ConnectionString
    End Function

    Private Shared Sub RecreateLicDb()
        ' Connects to the postgres maintenance database, because a database cannot be dropped or
        ' created over a connection to itself.
        Dim b As New Npgsql.NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = "postgres"}
        Using cn As New Npgsql.NpgsqlConnection(b.ConnectionString)
            cn.Open()
            Using cmd As New Npgsql.NpgsqlCommand("SELECT count(*) FROM pg_database WHERE datname = @n", cn)
                cmd.Parameters.AddWithValue("n", cLicDb)
                If CLng(cmd.ExecuteScalar()) > 0 Then
                    ' Pooled connections of this process are cleared first; WITH (FORCE) then ends
                    ' any remaining sessions so the DROP does not fail on open connections.
                    Npgsql.NpgsqlConnection.ClearAllPools()
                    Using d As New Npgsql.NpgsqlCommand("DROP DATABASE " & cLicDb & " WITH (FORCE)", cn) : d.ExecuteNonQuery() : End Using
                End If
            End Using
            ' Runs whether or not the database existed, so every caller starts from an empty
            ' database without licence tables.
            Using c As New Npgsql.NpgsqlCommand("CREATE DATABASE " & cLicDb, cn) : c.ExecuteNonQuery() : End Using
        End Using
    End Sub

    Private Shared Function Button(frm As Form, menu As clsEnums.eMenuConstants) As KryptonRibbonGroupButton
        Dim ribbon = frm.Controls.OfType(Of KryptonRibbon)().First()
        ' Searches the form's first ribbon for the group button belonging to the given menu
        ' constant.
        Return New NORNERIO.Standard.KryptonEx.clsRibbon().GetRibbonGroupButtonFromTag(ribbon, menu)
    End Function

    Private Shared Function Status(frm As Form) As String
        ' The status box is where the manager reports its structure check; tests match German
        ' fragments of it.
        Return frm.Controls.Find("txtDataBaseStatus", True).First().Text
    End Function

    Private Shared Function LicDatabase(frm As Form) As clsDataBaseLicense
        ' _LizDataBase is a non-public instance property of frmMain; reading it by reflection lets
        ' tests check the licence database object the form actually uses.
        Return CType(GetType(MultiBaseCS_Lizenzmanager.frmMain).GetProperty("_LizDataBase", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm), clsDataBaseLicense)
    End Function

    ''' <summary>Opens the manager and chooses the test licence database through the connection dialog.</summary>
    Private Shared Function OpenWithLicDb() As MultiBaseCS_Lizenzmanager.frmMain
        Dim frm As New MultiBaseCS_Lizenzmanager.frmMain
        frm.Show()
        ' DoEvents lets the shown form process its pending messages before the ribbon button is
        ' clicked.
        Application.DoEvents()
        Using a As New Answers(Sub(f)
                                   CType(f, NORNERIO.Standard.Components.Forms.frmConnectionString).SetConnectionString(LicDbConnection())
                                   ClickOK(f)
                               End Sub)
            ' PerformClick returns only after the connection dialog has closed, so the queue can
            ' be checked directly afterwards.
            Button(frm, clsEnums.eMenuConstants.cMenu_SelectDataBaseConnection).PerformClick()
            Assert.Equal(0, a.Left)
        End Using
        Return frm
    End Function

    Private Shared Sub NewLicDbWithStructure()
        RecreateLicDb()
        Dim dbl As New clsDataBaseLicense("MultiBaseCS", 400)
        Assert.True(dbl.SetConnectionFromConnectionString(LicDbConnection(), False))
        ' The tables are created only when the check fails, and both connecting and creating are
        ' asserted, so a setup failure shows here rather than in later steps.
        If Not dbl.CheckDataBaseStructure(False) Then Assert.True(dbl.CreateBataBaseStructure())
    End Sub

    ' Job: choose the licence database (connection dialog) and create its tables after the check finds none.
    <Fact>
    Public Sub ChooseLicenceDatabase_CreatesMissingTables()
        RecreateLicDb()
        ' Clears any stored connection choice; the False argument avoids an exception when the
        ' value is absent, and the later wait then sees only the value written by this run.
        Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS") : k.DeleteValue("LicenseConnectionString_400", False) : End Using
        Using frm = OpenWithLicDb()
            ' A freshly recreated database has no tables, so the check reports the missing
            ' structure and leaves the create button enabled.
            Assert.Contains("nicht die erforderliche Datenbankstruktur", Status(frm))
            Dim btnCreate = Button(frm, clsEnums.eMenuConstants.cMenu_CheckDataBase)
            Assert.True(btnCreate.Enabled)
            Using a As New Answers(AcceptDialog)
                btnCreate.PerformClick()
                Assert.Equal(0, a.Left)
                ' Seen(0) is the confirmation prompt that AcceptDialog answered.
                Assert.Contains("Datenbankstruktur erstellen?", a.Seen(0))
            End Using
            Assert.Contains("benötigte Datenbank-Struktur vorhanden", Status(frm))
            ' With the structure present, the create button is disabled again.
            Assert.False(btnCreate.Enabled)
            Assert.True(LicDatabase(frm).CheckDataBaseStructure(True))
        End Using
        ' The choice is kept in HKLM (through reg.exe): the manager opened next connects to the same database.
        Dim t0 = DateTime.Now
        ' Polls for up to 10 seconds, as the value is written by a separate process; the
        ' null-conditional copes with the key not existing yet.
        While Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MultiBaseCS")?.GetValue("LicenseConnectionString_400") Is Nothing AndAlso (DateTime.Now - t0).TotalSeconds < 10
            Threading.Thread.Sleep(100)
        End While
        Try
            ' The form is only constructed, never shown, so the assertion requires the stored
            ' connection to be applied at construction.
            Using frm As New MultiBaseCS_Lizenzmanager.frmMain
                Assert.Equal(cLicDb, LicDatabase(frm).ConnectionDataBase)
            End Using
        Finally
            ' Runs even when the assertion fails, so later tests do not inherit the stored
            ' connection.
            Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS") : k.DeleteValue("LicenseConnectionString_400", False) : End Using
        End Try
    End Sub

    ' Job: export the licence database information (host, database, checksum) as XML.
    <Fact>
    Public Sub ExportLicenceInformation_WritesXml()
        NewLicDbWithStructure()
        Dim sFile = Path.Combine(Path.GetTempPath(), "lic027_" & Guid.NewGuid().ToString("N") & ".xml")
        Try
            Using frm = OpenWithLicDb()
                ' Two dialogs in turn: the file dialog takes the path, then the result message is
                ' accepted, which makes Seen(1) that message.
                Using a As New Answers(FileName(sFile), AcceptDialog)
                    Button(frm, clsEnums.eMenuConstants.cMenu_ExportLizenzdaten).PerformClick()
                    Assert.Equal(0, a.Left)
                    Assert.Contains("Export erfolgreich", a.Seen(1))
                End Using
                ' The export's root holds a LicenseDataBase element whose DataBase, Host and
                ' CheckSum must match the live licence database object.
                Dim x = XDocument.Load(sFile).Root.Element("LicenseDataBase")
                Assert.Equal(cLicDb, x.Element("DataBase").Value)
                Assert.Equal(LicDatabase(frm).ConnectionHost, x.Element("Host").Value)
                Assert.Equal(LicDatabase(frm).CheckSum, x.Element("CheckSum").Value)
            End Using
        Finally
            File.Delete(sFile)
        End Try
    End Sub

    ' Job: import a licence by key; the licence server (local stand-in) refuses every key.
    <Fact>
    Public Sub ImportLicenceByKey_IsRefused()
        NewLicDbWithStructure()
        ' The local licence server listens on port 8089; its Requests list shows which service
        ' operations arrived.
        Using srv As New LicenseServiceStandIn.LicenseServer(8089)
            srv.Start()
            Using frm = OpenWithLicDb()
                Using a As New Answers(Sub(f)
                                           ' A random key in braces and upper case (format "B"),
                                           ' so it matches no existing licence.
                                           CType(f, NORNERIO.Standard.Components.Forms.frmInputExt).Value = Guid.NewGuid().ToString("B").ToUpperInvariant()
                                           ClickOK(f)
                                       End Sub, AcceptDialog)
                    Button(frm, clsEnums.eMenuConstants.cMenu_ImportLizenzdatenWeb).PerformClick()
                    Assert.Equal(0, a.Left)
                    Assert.Contains("Fehler beim Import", a.Seen(1))
                End Using
                Assert.Contains("ImportLicenseData", srv.Requests)
                ' A refused import leaves GUID_License empty.
                Assert.Equal("", LicDatabase(frm).GUID_License)
            End Using
        End Using
    End Sub

    ' Job: import a .melrevikLicense file; one made for this database but with forged licence data is refused.
    <Fact>
    Public Sub ImportLicenceFile_ForgedDataIsRefused()
        NewLicDbWithStructure()
        Dim sFile = Path.Combine(Path.GetTempPath(), "lic027_" & Guid.NewGuid().ToString("N") & ".melrevikLicense")
        Try
            Using frm = OpenWithLicDb()
                Dim db = LicDatabase(frm)
                ' Host, instance, database name and checksum are copied from this database, so the
                ' refusal has to come from the licence fields and their CheckSum of "0", not from
                ' a database mismatch.
                Call New XDocument(New XElement("License",
                    New XElement("DBHost", db.ConnectionHost), New XElement("DBInstance", db.ConnectionInstance),
                    New XElement("DBDataBase", db.ConnectionDataBase), New XElement("DBCheckSum", db.CheckSum),
                    New XElement("GUID_License", Guid.NewGuid().ToString("B")), New XElement("AppTitle", "MultiBaseCS"),
                    New XElement("AppEdition", 400), New XElement("CountLicenses", 99), New XElement("CheckSum", "0"))).Save(sFile)
                Using a As New Answers(FileName(sFile), AcceptDialog)
                    Button(frm, clsEnums.eMenuConstants.cMenu_ImportLizenzdatenFile).PerformClick()
                    Assert.Equal(0, a.Left)
                    Assert.Contains("Fehler beim Import", a.Seen(1))
                End Using
                Assert.Equal("", LicDatabase(frm).GUID_License)
                ' With nothing written, the licence check still fails.
                Assert.False(LicDatabase(frm).CheckLicenseData())
            End Using
        Finally
            File.Delete(sFile)
        End Try
    End Sub

    ' Job: proxy settings; they are kept in the licence row, so without a licence what the dialog takes is not stored.
    <Fact>
    Public Sub ProxySettings_AreNotStoredWithoutLicence()
        NewLicDbWithStructure()
        Using frm = OpenWithLicDb()
            Using a As New Answers(Sub(f)
                                       ' Only the proxy address is filled before OK.
                                       CType(f, NORNERIO.Standard.Components.Forms.frmProxy).Proxy_Adresse = "localhost"
                                       ClickOK(f)
                                   End Sub)
                Button(frm, clsEnums.eMenuConstants.cMenu_ProxySettings).PerformClick()
                Assert.Equal(0, a.Left)
                ' Seen entries start with the form's type name, so this confirms the single dialog
                ' was the proxy form.
                Assert.StartsWith("frmProxy", a.Seen(0))
            End Using
            ' With no licence row to hold them, the proxy settings are not kept and the URL stays
            ' empty.
            Assert.Equal("", LicDatabase(frm).Proxy.URL)
        End Using
    End Sub

    ' Job: refresh the licence from the licence server; the local stand-in refuses.
    <Fact>
    Public Sub RefreshLicence_IsRefusedByTheServer()
        NewLicDbWithStructure()
        Using srv As New LicenseServiceStandIn.LicenseServer(8089)
            srv.Start()
            Using frm = OpenWithLicDb()
                Using a As New Answers(AcceptDialog)
                    Button(frm, clsEnums.eMenuConstants.cMenu_RefreshLizenz).PerformClick()
                    Assert.Equal(0, a.Left)
                    ' Only the failure message opens, so it is Seen(0).
                    Assert.Contains("Aktualisierung nicht erfolgreich", a.Seen(0))
                End Using
                Assert.False(LicDatabase(frm).CheckLicenseData())
            End Using
        End Using
    End Sub

    ' Job: choose the licence database by a mouse click on the ribbon's button. The ribbon is rebuilt while
    ' that button has the focus; the manager goes on painting (the rebuild used to leave Mono's tab control without
    ' pages, whose painting then threw and ended the program).
    <Fact>
    Public Sub ChooseLicenceDatabaseByMouse_RibbonKeepsPainting()
        RecreateLicDb()
        Dim errors As New List(Of Exception)
        ' Exceptions thrown on the UI thread, painting included, go to
        ' Application.ThreadException; collecting them turns them into a test failure instead of
        ' ending the program.
        Dim onError As New Threading.ThreadExceptionEventHandler(Sub(s, e) errors.Add(e.Exception))
        AddHandler Application.ThreadException, onError
        Try
            Using frm As New MultiBaseCS_Lizenzmanager.frmMain
                frm.Show()
                Application.DoEvents()
                ' Here the plain WinForms button whose numeric Tag holds the menu constant is
                ' searched, not the ribbon group button, so a real mouse click can be sent to it.
                Dim drawn = AllControls(frm).OfType(Of System.Windows.Forms.Button)().First(Function(b) IsNumeric(b.Tag) AndAlso CInt(b.Tag) = clsEnums.eMenuConstants.cMenu_SelectDataBaseConnection)
                ' Focusing it sets up the state in which the ribbon is rebuilt while its own
                ' button holds the focus.
                drawn.Focus()
                Using a As New Answers(Sub(f)
                                           CType(f, NORNERIO.Standard.Components.Forms.frmConnectionString).SetConnectionString(LicDbConnection())
                                           ClickOK(f)
                                       End Sub)
                    ' A simulated mouse click, unlike PerformClick, goes through the control's
                    ' mouse handling.
                    StandInClickTests.MouseClick(drawn)
                    Assert.Equal(0, a.Left)
                End Using
                ' Twenty refresh-and-pump rounds of at least 25 ms each give deferred painting
                ' errors time to surface.
                For i = 1 To 20
                    frm.Refresh()
                    Application.DoEvents()
                    Threading.Thread.Sleep(25)
                Next
                ' No exception may have reached the handler, and the form must still report the
                ' empty database just chosen.
                Assert.Empty(errors)
                Assert.Contains("nicht die erforderliche Datenbankstruktur", Status(frm))
                Assert.True(Button(frm, clsEnums.eMenuConstants.cMenu_CheckDataBase).Enabled)
            End Using
        Finally
            ' The handler is removed in Finally, so later tests cannot add to this list.
            RemoveHandler Application.ThreadException, onError
            ' The manager stores its choice through reg.exe (started in the background): wait for it, then take it out again.
            Dim t0 = DateTime.Now
            While Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\MultiBaseCS")?.GetValue("LicenseConnectionString_400") Is Nothing AndAlso (DateTime.Now - t0).TotalSeconds < 10
                Threading.Thread.Sleep(100)
            End While
            Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS") : k.DeleteValue("LicenseConnectionString_400", False) : End Using
        End Try
    End Sub

End Class
