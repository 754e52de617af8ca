Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>Part 003: the BirdBase ring dialogs on a PostgreSQL session.</summary>
Public Class Part003BirdBaseTests

    Private Shared Function NewSession() As clsApplication
        Dim Name = "mbcs_bb003_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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

    Private Shared Function NewRingserie(App As clsApplication, Optional AddIn As clsEnums.eAddInType = clsEnums.eAddInType.Unbekannt) As clsRingserie
        Dim S As New clsRingserie(App) With {.Zentrale = "DEW", .Ringserie = "X", .Bemerkung = "alt", .ID_AddIn = AddIn}
        Assert.True(S.Store())
        Return S
    End Function

    ' Job: a ring series is edited in its dialog (as the master data page opens it); OK saves it.
    <Fact>
    Public Sub EditRingserie_ChangeRemark_IsSaved()
        Dim App = NewSession()
        Dim S = NewRingserie(App)
        Using frm As New BirdBase.frmEditRingserie
            frm.Application = App
            frm.GUID_Ringserie = S.GUID_Ringserie
            frm.ID_AddIn = clsEnums.eAddInType.Unbekannt
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Assert.Equal("alt", Field(frm, "txtBemerkung").Value)
            Field(frm, "txtBemerkung").Value = "neu"
            Field(frm, "txtMaxDigits").Value = "7"
            Dim Footer = Field(frm, "FormFooter")
            Footer.GetType.GetMethod("cmdOK_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Footer, {Nothing, EventArgs.Empty})
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Dim R As New clsRingserie(App, S.GUID_Ringserie)
        Assert.Equal("neu", R.Bemerkung)
        Assert.Equal(7, R.MaxDigits)
    End Sub

    ' Job: in the bird edition (BirdData) with the BirdBase place right, a BirdBase ring series can be edited in its dialog.
    <Fact>
    Public Sub EditRingserie_BirdBaseSeriesInBirdData_IsEditable()
        Dim App = NewSession()
        App.Version.AppType = clsEnums.eAppType.BirdData
        App.UserRights.AllowEditBirdBaseOrte = True
        Dim S = NewRingserie(App, clsEnums.eAddInType.Birdbase)
        Using frm As New BirdBase.frmEditRingserie
            frm.Application = App
            frm.GUID_Ringserie = S.GUID_Ringserie
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Assert.False(Field(frm, "txtBemerkung").IsReadOnly)
        End Using
    End Sub

    ' Job: the ring stock of a BirdBase series lists the rings created in it (on PostgreSQL the list
    ' query filtered on tblRingserien without joining it).
    <Fact>
    Public Sub Ringbestand_ListsRingsOfSeries()
        Dim App = NewSession()
        Dim S = NewRingserie(App, clsEnums.eAddInType.Birdbase)
        Assert.Equal(3, S.Ringe.CreateRinge(101, 103, 1, "", Nothing))
        Using frm As New BirdBase.frmRingbestand
            frm.Application = App
            frm.GUID_Ringserie = S.GUID_Ringserie
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Dim Grid = Field(frm, "GridGroupingEx")
            Assert.Equal(3, CInt(Grid.Table.Records.Count))
        End Using
    End Sub

    ' Job: the ring issue dialog, opened for a series as the master data page opens it, lists the
    ' series' rings still held by the central office.
    <Fact>
    Public Sub Ringausgabe_ListsCentralStock()
        Dim App = NewSession()
        Dim S = NewRingserie(App, clsEnums.eAddInType.Birdbase)
        Assert.Equal(2, S.Ringe.CreateRinge(201, 202, 1, "", Nothing))
        Using frm As New BirdBase.frmRingausgabe
            frm.Application = App
            frm.Init_GUID_Beobachter = ""
            frm.Init_GUID_Ringserie = S.GUID_Ringserie
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Dim Grid = Field(frm, "GridGroupingZentrale")
            Assert.Equal(2, CInt(Grid.Table.Records.Count))
        End Using
    End Sub

    ' Job: in the ring issue dialog a lost ring of a ringer is marked found from the ringer grid ("wiederherstellen");
    ' the ringer is then due for a ring list ("Ringausgabe abschließen" becomes active).
    <Fact>
    Public Sub Ringausgabe_RingerRingFound_RingerDueForRingList()
        Dim App = NewSession()
        Dim S = NewRingserie(App, clsEnums.eAddInType.Birdbase), Ringer = Guid.NewGuid
        Assert.Equal(1, S.Ringe.CreateRinge(301, 301, 1, "", Nothing))
        Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@b, 'Beringer', 0, 1); " &
                                       "UPDATE tblRinge SET GUID_Beobachter=@b, Date_Ausgabe=@d, ID_Ringverwendung=521", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("b", Ringer) : cmd.Parameters.AddWithValue("d", New Date(2025, 3, 1))
            cmd.ExecuteNonQuery()
        End Using
        Dim Seen As New List(Of String)
        Using frm As New BirdBase.frmRingausgabe
            frm.Application = App
            frm.Init_GUID_Beobachter = Ringer.ToString
            frm.Init_GUID_Ringserie = S.GUID_Ringserie
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Dim WasShowLost = frm.IsShowVerlorenBeringer
            Try
                frm.IsShowVerlorenBeringer = True ' the ringer grid shows the lost rings (a form setting, restored below)
                Dim Button = Function(Tag As Integer) CType(frm.GetType.GetField("_Ribbon", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm).GetRibbonGroupButtonFromTag(Field(frm, "KryptonRibbon"), Tag), ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton)
                Dim Grid = Field(frm, "GridGroupingBeringer")
                Grid.Table.SelectedRecords.Add(Grid.Table.Records(0))
                Using T As New Timer With {.Interval = 200}
                    AddHandler T.Tick, Sub()
                                           For Each m In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox) AndAlso x.Visible).ToList()
                                               Seen.Add(CStr(m.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m)))
                                               m.Close()
                                           Next
                                       End Sub
                    T.Start()
                    Button(10004).PerformClick() ' Ringe wiederherstellen (ringer grid)
                End Using
                Assert.True(Button(10012).Enabled, String.Join(" | ", Seen)) ' Ringausgabe abschließen
            Finally
                frm.IsShowVerlorenBeringer = WasShowLost
            End Try
        End Using
    End Sub

    ' Job: the BatBase ring issue list of an observer (opened from the master data page) shows its issues.
    <Fact>
    Public Sub BatBaseRingausgabe_ListsIssuesOfObserver()
        Dim App = NewSession()
        Dim B = Guid.NewGuid
        Using cmd As New NpgsqlCommand("INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter, Flag_Deleted, Flag_Visible) VALUES (@b, 'Beringer', 0, 1)", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            cmd.Parameters.AddWithValue("b", B)
            cmd.ExecuteNonQuery()
        End Using
        Assert.True(New clsRingausgabe(App, B.ToString, Today, "A", "100", 0).Store())
        Using frm As New BatBase.frmRingausgabe
            frm.Application = App
            frm.GUID_Beobachter = B.ToString
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Assert.Equal(1, CInt(Field(frm, "GridGroupingEx").Table.Records.Count))
        End Using
    End Sub

    ' Job: adding rings to a series (frmCreateRinge) with the ring material picker left empty warns that a ring material
    ' must be chosen and creates no ring (the empty value was converted to a number unchecked: InvalidCastException).
    <Fact>
    Public Sub CreateRinge_NoRingmaterial_WarnsAndCreatesNoRing()
        Dim App = NewSession()
        Dim S = NewRingserie(App, clsEnums.eAddInType.Birdbase)
        Dim Seen As New List(Of String)
        Using frm As New BirdBase.frmCreateRinge
            frm.Application = App
            frm.GUID_Ringserie = S.GUID_Ringserie
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Field(frm, "txtRingnummerStart").Value = "101"
            Field(frm, "txtRingmaterial").Value = ""
            Using T As New System.Windows.Forms.Timer With {.Interval = 200}
                AddHandler T.Tick, Sub()
                                       For Each m In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().DeclaringType Is GetType(MessageBox) AndAlso x.Visible).ToList()
                                           Seen.Add(CStr(m.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m))) : m.Close()
                                       Next
                                   End Sub
                T.Start()
                frm.GetType.GetMethod("FormFooter_OKButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {})
            End Using
        End Using
        Assert.Contains("Ringmaterial", Assert.Single(Seen))
        Using cmd As New NpgsqlCommand("SELECT COUNT(*) FROM tblRinge", CType(App.Database.OLEDBConnection, NpgsqlConnection))
            Assert.Equal(0L, CLng(cmd.ExecuteScalar))
        End Using
    End Sub

End Class
