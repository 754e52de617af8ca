Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls
Imports Npgsql

''' <summary>Part 009: wolf monitoring (Monitoring Wolf): the count and genetics panels on 002 clsMonitoringDaten.</summary>
Public Class Part009MonitoringTests

    ''' <summary>A new MultiBaseCS database on PostgreSQL (schema through UpdateDataBase) with the wolf count parameters.</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_009mo_" & Guid.NewGuid.ToString("N").Substring(0, 8)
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
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        ' The program's reference rows for the wolf count (eMonitoringWolfAnzahl: 222 adult, 224 juvenile) and genetics
        ' (eMonitoringWolfGenetik: 96 individual, 99 genetics ID).
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("INSERT INTO tblMonitoringParameter (ID_Parameter, ID_Datentyp, Parameter, ID_MonitoringTyp, ID_Sort) VALUES (222, 4, 'Adult', 23, 1), (224, 4, 'Juvenil', 23, 2), (96, 3, 'Individuum', 22, 1), (99, 3, 'Genetik-ID', 22, 2)", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return App
    End Function

    Private Shared Function Store(App As clsApplication, B As clsBeobachtung, Anzahl As String, Adult As String, Juvenil As String, ByRef Msg As String) As Boolean
        Using ctl As New Monitoring_Wolf_Anzahl()
            ctl.Application = App
            ctl.Beobachtung = B
            ctl.CanEdit = True
            ctl.RefreshData()
            CType(ctl.Controls.Find("txtAnzahl", True)(0), Eingabe).Value = Anzahl
            CType(ctl.Controls.Find("txtAdult", True)(0), Eingabe).Value = Adult
            CType(ctl.Controls.Find("txtJuvenil", True)(0), Eingabe).Value = Juvenil
            Return ctl.Store(Msg)
        End Using
    End Function

    ''' <summary>The stored monitoring values (type:parameter=value) of one observation, or of all with GUID_Daten Nothing.</summary>
    Private Shared Function StoredCounts(Cs As String, GUID_Daten As String) As List(Of String)
        Dim Result As New List(Of String)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("SELECT ID_Monitoringtyp, ID_Parameter, COALESCE(NULLIF(Wert, ''), CAST(Wert_Long AS TEXT)) FROM tblMonitoringDaten WHERE @g IS NULL OR GUID_Daten = @g ORDER BY ID_Parameter", c)
                cmd.Parameters.Add(New NpgsqlParameter("g", NpgsqlTypes.NpgsqlDbType.Uuid) With {.Value = If(GUID_Daten Is Nothing, CObj(DBNull.Value), Guid.Parse(GUID_Daten))})
                Using r = cmd.ExecuteReader()
                    While r.Read() : Result.Add(r(0).ToString & ":" & r(1).ToString & "=" & r(2).ToString) : End While
                End Using
            End Using
        End Using
        Return Result
    End Function

    ' Job: wolf count - the total and the counts by age entered for a wolf observation are stored with it,
    ' the counts as its monitoring values (tblMonitoringDaten) and read back into the panel.
    <Fact>
    Public Sub WolfAnzahl_EnteredCounts_AreStoredWithTheObservation()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim B As New clsBeobachtung(App) With {.ID_Art = 146, .ID_AddIn = clsEnums.eAddInType.Wolf_Anzahl, .Datum = New DateTime(2024, 5, 1)}
        Dim Msg As String = ""
        Assert.True(Store(App, B, "5", "2", "3", Msg), Msg)
        Assert.Equal({"23:222=2", "23:224=3"}, StoredCounts(Cs, B.GUID_Daten))
        Dim Loaded As New clsBeobachtung(App, B.GUID_Daten)
        Assert.Equal(5, Loaded.AnzahlMin.Value)
        Using ctl As New Monitoring_Wolf_Anzahl()
            ctl.Application = App
            ctl.Beobachtung = Loaded
            ctl.RefreshData()
            Assert.Equal("3", CType(ctl.Controls.Find("txtJuvenil", True)(0), Eingabe).Value)
        End Using
    End Sub

    ' Job: wolf genetics - the genetic sample data entered for a wolf observation are stored as its monitoring
    ' values and read back into the panel.
    <Fact>
    Public Sub WolfGenetik_EnteredSampleData_AreStoredWithTheObservation()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim B As New clsBeobachtung(App) With {.ID_Art = 146, .ID_AddIn = clsEnums.eAddInType.Wolf_Genetik, .Datum = New DateTime(2024, 5, 1)}
        Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
        Using ctl As New Monitoring_Wolf_Genetik()
            ctl.Application = App
            ctl.GUID_Daten = B.GUID_Daten
            ctl.CanEdit = True
            ctl.RefreshData()
            CType(ctl.Controls.Find("txtGenetikID", True)(0), Eingabe).Value = "GW1234"
            CType(ctl.Controls.Find("txtIndividuum", True)(0), Eingabe).Value = "GW1234m"
            Assert.True(ctl.Store())
        End Using
        Assert.Equal({"22:96=GW1234m", "22:99=GW1234"}, StoredCounts(Cs, B.GUID_Daten))
        Using ctl As New Monitoring_Wolf_Genetik()
            ctl.Application = App
            ctl.GUID_Daten = B.GUID_Daten
            ctl.RefreshData()
            Assert.Equal("GW1234", CType(ctl.Controls.Find("txtGenetikID", True)(0), Eingabe).Value)
        End Using
    End Sub

    ' Rule: the counts by age may not add up to more than the total; such a record is refused and nothing is stored.
    <Fact>
    Public Sub WolfAnzahl_AgesAboveTotal_AreRefused()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim B As New clsBeobachtung(App) With {.ID_Art = 146, .ID_AddIn = clsEnums.eAddInType.Wolf_Anzahl, .Datum = New DateTime(2024, 5, 1)}
        Dim Msg As String = ""
        Assert.False(Store(App, B, "2", "2", "3", Msg))
        Assert.Contains("Anzahl Adult", Msg)
        Assert.Empty(StoredCounts(Cs, Nothing))
    End Sub

    ' Rule: with the unit a required field, clearing the unit of a stored wolf count record is reported as a
    ' missing unit (the empty unit text is not converted to a number).
    <Fact>
    Public Sub WolfAnzahl_ClearedRequiredUnit_IsReported()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim B As New clsBeobachtung(App) With {.ID_Art = 146, .ID_AddIn = clsEnums.eAddInType.Wolf_Anzahl, .Datum = New DateTime(2024, 5, 1)}
        Dim Msg As String = ""
        Assert.True(Store(App, B, "5", "2", "3", Msg), Msg)
        Dim Loaded As New clsBeobachtung(App, B.GUID_Daten)
        Loaded.ID_Einheit = 3
        App.Optionen.RequiredFields.Einheit = True
        Using ctl As New Monitoring_Wolf_Anzahl()
            ctl.Application = App
            ctl.Beobachtung = Loaded
            ctl.CanEdit = True
            ctl.RefreshData()
            CType(ctl.Controls.Find("txtEinheit", True)(0), FilterTextBox).Value = ""
            Dim Errors As List(Of String) = Nothing
            Assert.False(ctl.CanStore(Errors))
            Assert.Contains("Bitte geben Sie eine Einheit an.", Errors)
        End Using
    End Sub

    ' Rule: the monitoring page opens an otter monitoring record in the otter panel, filled with its data, and then a
    ' wolf record in the wolf panel (the page takes the record's type before it fills the panels).
    <Fact>
    Public Sub Monitoring_OpensOtterRecordInOtterPanel()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Otter As New clsBeobachtung(App) With {.ID_Art = 158, .ID_AddIn = clsEnums.eAddInType.Fischotter_Monitoring, .Datum = New DateTime(2024, 5, 1)}
        Dim Wolf As New clsBeobachtung(App) With {.ID_Art = 146, .ID_AddIn = clsEnums.eAddInType.Wolf_Losung, .Datum = New DateTime(2024, 5, 2)}
        Assert.True(Otter.Store() And Wolf.Store())
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using Host As New Form, Page As New Monitoring
                Host.Controls.Add(Page)
                Host.Show()
                Page.Application = App
                Dim OtterPanel = Page.Controls.Find("Monitoring_Fischotter_Allgemein", True)(0), WolfPanel = Page.Controls.Find("Monitoring_Wolf_Allgemein", True)(0)
                Assert.True(Page.LoadBeobachtung(Otter.GUID_Daten))
                Assert.True(OtterPanel.Visible And Not WolfPanel.Visible)
                Assert.Equal("01.05.2024", CType(OtterPanel.Controls.Find("txtDatum", True)(0), Eingabe).Value)
                Assert.True(Page.LoadBeobachtung(Wolf.GUID_Daten))
                Assert.True(WolfPanel.Visible And Not OtterPanel.Visible)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ' Rule: wolf count - each female count stands in the row of its age class, beside the male count of that class
    ' (adult female in the adult row, subadult female in the subadult row); they were swapped, so a count typed into
    ' the adult row was stored as subadult and the other way round.
    <Fact>
    Public Sub WolfAnzahl_FemaleCounts_StandInTheRowOfTheirAgeClass()
        Using ctl As New Monitoring_Wolf_Anzahl()
            Dim Table = CType(ctl.Controls.Find("tlpAnzahl", True)(0), TableLayoutPanel)
            Dim Row = Function(Name As String) Table.GetRow(ctl.Controls.Find(Name, True)(0))
            Assert.Equal(Row("txtAdultMaennlich"), Row("txtAdultWeiblich"))
            Assert.Equal(Row("txtSubAdultMaennlich"), Row("txtSubAdultWeiblich"))
        End Using
    End Sub

End Class
