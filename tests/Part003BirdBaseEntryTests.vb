' Tests BirdBase record entry in frmEditBeobachtung without the main window, on an application
' session connected to PostgreSQL. The first test creates and updates its own database, fills the
' dialog's controls through their private fields, presses OK by invoking the private handler and
' reads the stored record back by GUID. The second test stores a ringing, puts its GUID on the
' clipboard for the dialog's web import and answers the message boxes with a timer, then checks
' the record is still in the table. Exec runs SQL on the session's own connection and Ctl reaches
' the controls.
Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 003: entering a BirdBase ringing record in frmEditBeobachtung on a PostgreSQL session.</summary>
Public Class Part003BirdBaseEntryTests

    Private Shared Sub Exec(App As clsApplication, Sql As String, ParamArray Values() As Object)
        Using cmd As New NpgsqlCommand(Sql, CType(App.Database.OLEDBConnection, NpgsqlConnection))
            For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the form's private instance field named with a leading underscore: Name txtArt reads
    ''' _txtArt.
    ''' </summary>
    Private Shared Function Ctl(frm As Object, Name As String) As Object
        Return frm.GetType.GetField("_" & Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)
    End Function

    ' Job: BirdBase entering a ringing record. A new ringing (ring set by the caller as ctlBirdBase
    ' does) gets species, date, place, ringer and age in the dialog; OK stores it. Its processing status shows in
    ' its box also when it has a special mark.
    <Fact>
    Public Sub EnterRingingRecord_OK_IsStoredAndReadBack()
        Dim Name = "mbcs_bbentry_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
        ' Connects the session straight to the new database behind the NPGSQL provider prefix;
        ' errors are written to ErrorMsg.
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        ' Brings the template database to the schema the program uses; ErrorMsg is shown if the
        ' update fails.
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Dim Ringer = Guid.NewGuid, Ort = Guid.NewGuid
        Exec(App, "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@p0, 'Beringer', 0, 1)", Ringer)
        Exec(App, "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@p0, 1, 'Teich', 0, 0, 0, 1, 8.5, 52.1)", Ort)

        ' Species, date, ringer and place are left for the dialog; only the ring, the special mark
        ' AB and the processing status are preset.
        Dim B As New clsBirdBaseBeobachtung(App) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
            .Sonderkennzeichen = "AB", .ID_Bearbeitungsstatus = clsEnums.eBearbeitungsstatus.DatensatzVollstaendig}
        Dim GUID_Daten As String
        Using frm As New NORNERIO.MultiBaseCS.Forms.BirdBase.frmEditBeobachtung(App)
            frm.Beobachtung = B
            frm.IsWriteProtected = False
            ' RefreshForm fills the controls from Beobachtung; DoEvents after Show lets the form
            ' finish loading before fields are read.
            frm.RefreshForm(False)
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            ' The status box must show 539 for the preset status even though a special mark is
            ' set.
            Assert.Equal("539", CStr(Ctl(frm, "txtBearbeitungsstatus").Value))
            Ctl(frm, "txtArt").Value = "1"
            Ctl(frm, "txtAlter").Value = "1"
            ' The date is typed as text in the current culture's short date format.
            Ctl(frm, "txtDatum").Value = #5/1/2024#.ToShortDateString
            Ctl(frm, "txtBeringer").Value = Ringer.ToString
            ' The place is set through SetNewOrt instead of a text box.
            frm.SetNewOrt(Ort.ToString)
            ' OK is pressed by calling the private footer handler; the dialog result must then be
            ' OK.
            frm.GetType.GetMethod("FormFooter_OKButtonClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            ' The GUID is taken before the form is disposed, and the record is read back through a
            ' fresh object.
            GUID_Daten = frm.Beobachtung.GUID_Daten
        End Using
        Dim R As New clsBirdBaseBeobachtung(App)
        Assert.True(R.FromGUID_Daten(GUID_Daten))
        Assert.Equal("12345", R.Ringnummer)
        Assert.Equal(#5/1/2024#, R.Datum.Value)
        Assert.Equal(1, CInt(R.ID_Art))
        ' GUIDs are compared without braces and in upper case, since the stored form may carry
        ' both.
        Assert.Equal(Ringer.ToString.ToUpper, R.GUID_Beobachter.Trim("{"c, "}"c).ToUpper)
        Assert.Equal(Ort.ToString.ToUpper, R.GUID_Ort.Trim("{"c, "}"c).ToUpper)
    End Sub

    ' Job: BirdBase "Daten aus Ringmeldung übernehmen" for a report that is already in the database: the user agrees
    ' to replace it, but the server returns nothing (no connection) - the existing record stays in the database.
    <Fact>
    Public Sub GetDataFromWeb_ReplaceExisting_ServerReturnsNothing_RecordStays()
        ' A ready session from the private NewSession of Part003BirdBaseTests, obtained by
        ' reflection.
        Dim App = CType(GetType(Part003BirdBaseTests).GetMethod("NewSession", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing), clsApplication)
        Dim Ringer = Guid.NewGuid, Ort = Guid.NewGuid
        Exec(App, "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@p0, 'Beringer', 0, 1)", Ringer)
        Exec(App, "INSERT INTO tblGeometrie (GUID_Ort, ID_Ort, Ortsbezeichnung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp, xWGS84, yWGS84) VALUES (@p0, 1, 'Teich', 0, 0, 0, 1, 8.5, 52.1)", Ort)
        Dim E As New clsBirdBaseBeobachtung(App) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12345",
            .ID_Art = 1, .Datum = #5/1/2024#, .GUID_Beobachter = Ringer.ToString, .GUID_Ort = Ort.ToString}
        Assert.True(E.Store())
        ' The stored GUID without braces is the report id handed to the dialog.
        Dim GUID_Meldung = E.GUID_Daten.Trim("{"c, "}"c)
        ' Precondition: the record is in the table before the import is tried.
        Assert.Equal(clsEnums.eDataStatus.InTable, App.NetObjects.Functions.GetStatus_Daten(GUID_Meldung, App))

        Dim Seen As New List(Of String)
        Using frm As New NORNERIO.MultiBaseCS.Forms.BirdBase.frmEditBeobachtung(App)
            ' The dialog works on a different ring, 12346, so the existing record is reached only
            ' through the report GUID.
            frm.Beobachtung = New clsBirdBaseBeobachtung(App) With {.ID_FundTyp = clsEnums.eFundTyp.Beringung, .Zentrale = "DEW", .Ringserie = "X", .Ringnummer = "12346"}
            frm.IsWriteProtected = False
            frm.RefreshForm(False)
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            ' The report's GUID is taken from the clipboard; each message box is answered with its Yes button, else closed.
            Clipboard.SetText(GUID_Meldung)
            Using T As New Timer With {.Interval = 200}
                AddHandler T.Tick, Sub()
                                       ' Only visible message boxes are handled; each one's text
                                       ' is recorded before it is answered.
                                       For Each m In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox) AndAlso x.Visible).ToList()
                                           Seen.Add(CStr(m.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(m)))
                                           ' The Yes button is found by its dialog result or by
                                           ' the caption Yes or Ja without the accelerator
                                           ' ampersand; a box without one is closed.
                                           Dim Yes = m.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse {"YES", "JA"}.Contains(b.Text.Replace("&", "").ToUpper))
                                           If Yes IsNot Nothing Then Yes.PerformClick() Else m.Close()
                                       Next
                                   End Sub
                T.Start()
                ' The private GetDataFromWeb is invoked by reflection and returns once its message
                ' boxes are dealt with.
                frm.GetType.GetMethod("GetDataFromWeb", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
            End Using
        End Using
        ' Exactly two boxes; on failure the message lists all texts seen.
        Assert.True(Seen.Count = 2, String.Join(" | ", Seen))
        Assert.Contains("bereits in der Datenbank vorhanden", Seen(0))
        Assert.Contains("keine passenden Daten", Seen(1))
        ' The status is still InTable: agreeing to replace did not remove the record when the
        ' server returned nothing.
        Assert.Equal(clsEnums.eDataStatus.InTable, App.NetObjects.Functions.GetStatus_Daten(GUID_Meldung, App))
    End Sub

End Class
