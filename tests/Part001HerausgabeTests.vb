' Drives the release wizard against a fresh PostgreSQL database for each test. The first test
' stores one observation of a seeded species and puts it on map sheet 1234 by SQL. It fills the
' wizard page by page and finishes it. Then it places the finished form in a private field of
' clsHerausgabe and invokes that class's private point-precise-by-sheet routine by reflection.
' Finally it checks the ZIP's single entry and the logged export row. The second test clicks the
' spatial filter button. A timer answers the modal map by drawing and applying a polygon, and the
' test checks that the wizard keeps it as filter geometry.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports Npgsql

''' <summary>Part 001/005: the release wizard (frmAssiHerausgabe) and its driver clsHerausgabe.</summary>
<Collection("Part001")>
Public Class Part001HerausgabeTests

    ''' <summary>
    ''' Clones the template into a uniquely named database, connects the session and upgrades it.
    ''' The connection string is passed back ByRef so the test can run direct SQL against the same
    ''' database.
    ''' </summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_p001h_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        ' Only the database name differs from the base connection string.
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        App.TestLauf = True
        App.System.MainWindow = New Form
        Return App
    End Function

    Private Shared Function Find(Of T As Control)(frm As Form, Name As String) As T
        Return CType(frm.Controls.Find(Name, True)(0), T)
    End Function

    ' Job: a point-precise release by map sheet: the wizard is filled in (mode, sheet 1234, exchange format, output
    ' path) and finished, clsHerausgabe selects the sheet's protected-species observation and packs the exchange file
    ' holding it into the release ZIP.
    <Fact>
    Public Sub Herausgabe_PunktgenauMTB_WritesZipWithExchangeFile()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' The GUID goes in as a parameter; the other values are literals.
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, FFH) VALUES (2001, @g, '4.0.0.2001', 'Lutra lutra', 'Fischotter', 4, 'II')", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim B As New clsBeobachtung(App) With {.ID_Art = 2001, .Datum = New DateTime(Now.Year - 1, 5, 1), .Bemerkung = "Otter am Wehr"}
        ' Store returns False and lists its reasons in LastCanStoreErrors, which are joined into
        ' the failure message.
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        ' Sheet 1234 is the value the wizard filters on below. These columns are written straight
        ' into the table after storing.
        App.Database.Execute("UPDATE tblDaten SET MTB=1234, ID_Toleranz=0, ID_Qualitaet=0, ID_Verwendung=1 WHERE GUID_Daten='" & B.GUID_Daten & "'")
        Dim Zip = IO.Path.Combine(IO.Path.GetTempPath(), "p001h_" & Guid.NewGuid.ToString("N") & ".zip")

        Using frm As New frmAssiHerausgabe(App) With {.AllowExportMBCX = True}
            frm.Show()
            Application.DoEvents()
            Dim Wizzard = Find(Of Syncfusion.Windows.Forms.Tools.WizardControl)(frm, "Wizzard")
            ' The mode combo takes the enum's integer as text.
            Find(Of NORNERIO.Standard.Controls.Eingabe)(frm, "cboModus").Value = CStr(CInt(frmAssiHerausgabe.eModus_Herausgabe.Punktgenau_MTB))
            Wizzard.GoNext()
            Find(Of NORNERIO.Standard.Controls.Eingabe)(frm, "txtMTB").Value = "1234"
            ' The add button moves the typed sheet into the sheet list that Filter_MTBs returns,
            ' checked below as a one-element array.
            Find(Of Button)(frm, "cmdMTBAdd").PerformClick()
            Wizzard.GoNext()
            ' Only the exchange format is chosen, so the ZIP is expected to hold just that one
            ' file.
            Find(Of ComponentFactory.Krypton.Toolkit.KryptonCheckBox)(frm, "chkFormatMBCS").Checked = True
            Find(Of ComponentFactory.Krypton.Toolkit.KryptonCheckBox)(frm, "chkFormatShapeFile").Checked = False
            Find(Of NORNERIO.Standard.Controls.Eingabe)(frm, "txtAusgabePath").Value = Zip
            Wizzard.GoNext()
            Wizzard.DoFinish()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal(frmAssiHerausgabe.eModus_Herausgabe.Punktgenau_MTB, frm.Modus)
            Assert.Equal({"1234"}, frm.Filter_MTBs)

            ' clsHerausgabe.Start shows the wizard modally; the test hands it the finished wizard and runs its mode.
            Dim H As New NORNERIO.MultiBaseCS.Interfaces.clsHerausgabe(App)
            Dim T = GetType(NORNERIO.MultiBaseCS.Interfaces.clsHerausgabe)
            ' Setting the private _AssiHerausgabe makes the routine use this finished form. If
            ' either private member is renamed, GetField or GetMethod returns Nothing and the test
            ' fails with a null reference at run time.
            T.GetField("_AssiHerausgabe", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(H, frm)
            ' Invoke returns an Object, converted to Boolean here.
            Assert.True(CBool(T.GetMethod("DoWork_PunktgenauMTB", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(H, Nothing)))
        End Using

        ' The exchange file inside is the exporter's protected archive; its export is logged as committed.
        Using Z = IO.Compression.ZipFile.OpenRead(Zip)
            ' Names are normalised to forward slashes and sorted, so the comparison does not
            ' depend on the separator or entry order.
            Dim Names = Z.Entries.Select(Function(E) E.FullName.Replace("\", "/")).OrderBy(Function(N) N).ToArray()
            ' The expected file name is built from today's date in day-month-year form.
            Dim Stamp = "MultiBaseCS_" & Now.ToString("dd-MM-yyyy")
            Assert.Equal({"MultiBaseCS Datenbanken/" & Stamp & ".mbcex"}, Names)
        End Using
        ' The count comes back in a DataSet cell and is compared as text; exactly one committed
        ' row with this remark is expected.
        Assert.Equal("1", CStr(App.Database.GetDataset("SELECT COUNT(*) FROM tblExporte WHERE Bemerkung='per Herausgabeassistent' AND Flag_Commit<>0").Tables(0).Rows(0)(0)))
        IO.File.Delete(Zip)
    End Sub

    ' Job: the wizard's "Filtergeometrie hinzufügen" takes the polygon drawn on the map (009 clsMap, digitizing) as filter.
    <Fact>
    Public Sub SetSpatialQuery_DrawnPolygon_BecomesFilterGeometry()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        App.Optionen.LocalizationSettings.MapType = clsEnums.eMapTypes.WebTileServer
        App.Optionen.LocalizationSettings.IsConfirmCoordinate = False
        Dim Wizard As New frmAssiHerausgabe(App)
        ' The button opens a modal map whose message loop blocks the test thread. A Windows Forms
        ' timer still ticks inside that loop, so its handler can act on the open map.
        Dim Draw As New Timer With {.Interval = 300}
        AddHandler Draw.Tick, Sub()
                                  ' Until a visible modal map exists, each tick returns and tries
                                  ' again 300 ms later.
                                  Dim Map = Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.UserControls.frmMapGMap).FirstOrDefault(Function(m) m.Visible AndAlso m.Modal) ' the map the button opened
                                  If Map Is Nothing Then Exit Sub
                                  ' Stopped first so the polygon is applied only once.
                                  Draw.Stop()
                                  ' Three corners in coordinate order, with the first point
                                  ' repeated to close the ring.
                                  Map.SetUserGeometrys(New List(Of NetTopologySuite.Geometries.Geometry) From {New NetTopologySuite.IO.WKTReader().Read("POLYGON ((10 52, 11 52, 11 53, 10 52))")})
                                  ' The click call below returns only after the modal map closes,
                                  ' so applying the geometry must end that dialog.
                                  Map.GetType.GetMethod("Apply_Geometry", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Map, Nothing)
                              End Sub
        Try
            Wizard.Show()
            Draw.Start()
            ' Invoking the private handler directly with a null sender runs it synchronously on
            ' the test thread.
            Wizard.GetType.GetMethod("cmdSetSpatialQuery_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Wizard, {Nothing, EventArgs.Empty})
            Assert.Equal(1, Wizard.FilterGeometries.Count)
            Assert.StartsWith("POLYGON", Find(Of Control)(Wizard, "txtSpatialQuery").Text)
        Finally
            ' Runs even if the map never opened, so the timer cannot keep ticking after the test.
            Draw.Stop()
            Wizard.Dispose()
        End Try
    End Sub

End Class
