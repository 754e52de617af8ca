Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Npgsql

''' <summary>Part 002: the drop-down lists of a session (clsComboBoxDatasets) and the data transfer's query (clsDatenTransfer).</summary>
Public Class Part002ListsTransferTests

    ''' <summary>A new MultiBaseCS database, its schema created through the session's UpdateDataBase.</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_p002lt_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Sql(TestDb.ConnectionString, "CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate)
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Sql(Cs, "CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    Private Shared Sub Sql(Cs As String, Text As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Text, c) With {.CommandTimeout = 300}
                For i = 0 To Values.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, Values(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' Job: a region typed with an apostrophe is taken into the region list as typed and is found there afterwards
    ' (it was taken in with the apostrophe doubled, so the list never found it and took it again on every entry).
    <Fact>
    Public Sub RegionList_ValueWithApostrophe_IsTakenAsTypedAndFound()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Lists = App.NetObjects.ComboBoxDatasets
        Dim Table = Lists.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Region, False).Copy
        Assert.True(Lists.AddValue(Table, clsComboBoxDatasets.eComboDatasetTyp.Region, "Saint-Jean-d'Angély"))
        Assert.True(Lists.ContainsValue(Table, clsComboBoxDatasets.eComboDatasetTyp.Region, "Saint-Jean-d'Angély"))
        Assert.Equal(1, Table.Rows.Cast(Of DataRow).Count(Function(r) CStr(r("Region")) = "Saint-Jean-d'Angély"))
    End Sub

    ' Job: a species list is built with the genus-species code on (the default) while a species' scientific name has an
    ' opening bracket and no closing one (building the list ended in an exception).
    <Fact>
    Public Sub SpeciesList_NameWithUnclosedBracket_IsBuilt()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Sql(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie, ID_ArtenTyp) VALUES (5901, @p0, '5.0.0.5901', 'Carabus (Megodontus violaceus', 'Goldleiste', 5, 140)", Guid.NewGuid)
        App.Optionen.SearchFieldsArten.UseKuerzelGattungArt = True
        Dim Table = App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Wirbellose, False)
        Assert.Contains(Table.Rows.Cast(Of DataRow), Function(r) CInt(r("ID_Art")) = 5901)
    End Sub

    ' Job: the data transfer's query with only the place's tenant (Paechter) chosen runs on the project database and gives
    ' the tenant's name (its join went through tblGeometrie, which was not joined, so the query always failed).
    <Fact>
    Public Sub DatenTransfer_QueryWithOnlyPaechter_GivesTheTenant()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        Dim Tenant = Guid.NewGuid, Place = Guid.NewGuid, Observation = Guid.NewGuid
        Sql(Cs, "INSERT INTO tblBeobachter (GUID_Beobachter, Beobachter) VALUES (@p0, 'Muster, Max');" &
                "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, GUID_Paechter) VALUES (@p1, 'Teich', @p0);" &
                "INSERT INTO tblDaten (GUID_Daten, GUID_Ort, ID_Art) VALUES (@p2, @p1, 1)", Tenant, Place, Observation)
        Dim Transfer As New clsDatenTransfer(App)
        Transfer.AddField(clsEnums.eDataTransferField.Paechter)
        Dim Basis = CStr(GetType(clsDatenTransfer).GetMethod("GetBasisSQL", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Transfer, New Object() {""}))
        Dim Result = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, "SELECT " & Basis & "WHERE tblDaten.GUID_Daten='" & Observation.ToString & "'", App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, True, 0)
        Assert.NotNull(Result)
        Dim Row = Assert.Single(Result.Tables(0).Rows.Cast(Of DataRow))
        Assert.Equal("Muster, Max", CStr(Row("Paechter")))
    End Sub

End Class
