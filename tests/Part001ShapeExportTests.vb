' Exports observations from a throwaway PostgreSQL project database into a point shapefile, reads
' the file back with DotSpatial, and checks separately that the export wizard's check tree sets
' field visibility. NewSession copies the project template into a uniquely named database,
' connects a session, updates the schema and seeds one species with ID_Art 2001. The export test
' then adds a place and two stored observations whose coordinates and place are set by SQL. It
' builds the shape field list, hands it to clsExport and asserts on the points and attribute
' values. The wizard test only reads the field list back from the form after toggling tree nodes.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports Npgsql

''' <summary>Part 001/005: observations exported as a point shapefile through the export dispatcher.</summary>
Public Class Part001ShapeExportTests

    ''' <summary>
    ''' Cs is returned ByRef as the plain Npgsql string, so callers can run their own SQL against
    ''' the same database the session uses.
    ''' </summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Dim Name = "mbcs_shp_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            ' The new database is copied from TestDb.ProjectTemplate. PostgreSQL refuses the copy
            ' while any other session is connected to the template.
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' IF NOT EXISTS lets this step pass whether or not the template already has a
            ' MultiBaseCS table.
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        ' The session needs the Provider=NPGSQL; prefix that Cs lacks. An empty ErrorMsg is
        ' checked as the sign of success before the schema update runs.
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.Equal("", ErrorMsg)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' Species 2001 is the ID_Art that every observation stored by the export test refers
            ' to.
            Using cmd As New NpgsqlCommand("INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (2001, @g, '4.0.0.2001', 'Turdus merula', 'Amsel', 4)", c)
                cmd.Parameters.AddWithValue("g", Guid.NewGuid) : cmd.ExecuteNonQuery()
            End Using
        End Using
        Return App
    End Function

    ' Job: two observations go to a point shapefile (type Shape_Beobachtungen, field list as the dispatcher builds it,
    ' the wizard's "Favoriten" group checked) and come back as two points at their WGS84 coordinates with their
    ' attribute fields, the Favoriten ones (Jahr, Bemerkung) filled from the record (a text with umlauts whole
    ' in its column narrowed to its length in characters), and with the "Orte" group checked too the place's Nummer.
    <Fact>
    Public Sub ShapeExport_TwoObservations_BecomePointsWithFields()
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        App.TestLauf = True
        App.System.MainWindow = New Form
        ' EPSG 4326 keeps the output in WGS84 degrees. That lets the later assertions compare
        ' coordinates directly with the values written to tblDaten.
        Dim Exp As New NORNERIO.MultiBaseCS.Interfaces.clsExport With {.Application = App, .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eExportTypes.Shape_Beobachtungen, .ShowProgress = False, .EPSG = 4326, .IsShowExportResultMsgBox = False}
        Dim Ort = Guid.NewGuid
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            ' One place with Nummer N7 that both observations are attached to, so the exported
            ' Nummer column has a known value.
            Using cmd As New NpgsqlCommand("INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Nummer, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@o, 'Teich', 'N7', 0, 0, 0, 1)", c)
                cmd.Parameters.AddWithValue("o", Ort) : cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Each tuple is longitude then latitude. After the export the points are sorted by X, so
        ' (12.1, 51.3) comes back first.
        For Each p In {(13.4, 52.5), (12.1, 51.3)}
            Dim B As New clsBeobachtung(App) With {.ID_Art = 2001, .Datum = New DateTime(2024, 5, 1), .Bemerkung = "am Großen Teich"}
            ' Store must succeed so that the row exists in tblDaten for the UPDATE that follows.
            Assert.True(B.Store(), String.Join("; ", B.LastCanStoreErrors))
            Using c As New NpgsqlConnection(Cs)
                c.Open()
                Using cmd As New NpgsqlCommand("UPDATE tblDaten SET xWGS84 = @x, yWGS84 = @y, GUID_Ort = @o WHERE GUID_Daten = @g", c)
                    ' Parameters are bound by name, so the order in which they are added does not
                    ' matter. GUID_Daten is passed through ToString and Guid.Parse so it is sent
                    ' as a Guid whatever type the property holds.
                    cmd.Parameters.AddWithValue("o", Ort) : cmd.Parameters.AddWithValue("x", p.Item1) : cmd.Parameters.AddWithValue("y", p.Item2) : cmd.Parameters.AddWithValue("g", Guid.Parse(B.GUID_Daten.ToString))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            ' Each stored GUID is queued in the export's Observations collection.
            Exp.Observations.Add(B.GUID_Daten)
        Next
        Dim List As New clsShapeFieldList(App) ' as the dispatcher's ShowAssistent builds it
        With List
            .FieldListType = clsShapeFieldList.eFieldListType.Beobachtungen
            .IsInsertOrtsDetails = True : .IsInsertShapeData = True : .IsInsertDetails = True : .IsInsertMonitoringDaten = True
            .IsInsertAnzahlen = True : .IsInsertArtenDetails = True : .IsInsertAufnahmeDaten = True : .IsInsertAufnahmeDetails = True
            .UseForAllGUIDs = True
            ' Init runs after all the switches and UseForAllGUIDs are set. The loop below only
            ' changes visibility on the fields present in the list at that point.
            .Init()
        End With
        ' Fields from the Favoriten and OrtsDaten sources are made visible, and every other field
        ' keeps the visibility it had after Init. This matches the later checks on Jahr and
        ' Bemerkung (Favoriten) and on Nummer (place data).
        For i = 0 To List.Count - 1
            If List.Item(i).DataSourceType = clsShapeField.eDataSourceType.Favoriten OrElse List.Item(i).DataSourceType = clsShapeField.eDataSourceType.OrtsDaten Then List.Item(i).IsVisible = True
        Next
        Exp.Properties_Export_Shape_Beobachtungen.ShapeFieldList = List
        Exp.Properties_Export_Shape_Beobachtungen.Genauigkeit = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz.genau_bis_100_m
        ' A fresh temp folder per run keeps this shapefile's companion files apart from those of
        ' other runs. The folder is deleted at the end only when every assertion before that point
        ' has passed.
        Dim Dir = IO.Path.Combine(IO.Path.GetTempPath(), "shp_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        Exp.FileName = IO.Path.Combine(Dir, "beob.shp")
        Dim sError As String = ""
        ' On failure, sError carries the export's message into the assertion text.
        Assert.True(Exp.StartExport(sError), sError)
        Dim Shape = DotSpatial.Data.FeatureSet.Open(Exp.FileName)
        Assert.Equal(2, Shape.Features.Count)
        ' Coordinates are rounded to four decimals to absorb floating-point error, then sorted by
        ' X so the checks do not depend on feature order in the file.
        Dim Punkte = Shape.Features.Select(Function(f) (Math.Round(f.Geometry.Coordinate.X, 4), Math.Round(f.Geometry.Coordinate.Y, 4))).OrderBy(Function(t) t.Item1).ToList
        Assert.Equal((12.1, 51.3), Punkte(0))
        Assert.Equal((13.4, 52.5), Punkte(1))
        Assert.Contains("ID_Art", Shape.DataTable.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        ' Features(0) is the first feature in file order. Both observations share the species,
        ' date, remark and place, so either feature gives the same values here.
        Assert.Equal("2001", Convert.ToString(Shape.Features(0).DataRow("ID_Art")))
        Assert.Equal(2024, Convert.ToInt32(Shape.Features(0).DataRow("Jahr")))
        ' Trim removes the padding of the fixed-width dBase text column. The text with umlauts
        ' must still come back whole.
        Assert.Equal("am Großen Teich", Convert.ToString(Shape.Features(0).DataRow("Bemerkung")).Trim)
        Assert.Equal("N7", Convert.ToString(Shape.Features(0).DataRow("Nummer")).Trim)
        IO.Directory.Delete(Dir, True)
    End Sub

    ' Job: the wizard shows the field list as a check tree; checked fields are exported, unchecked ones are not.
    <Fact>
    Public Sub Wizard_CheckedFieldsAreExported()
        ' Visibility is read back through the form's ShapeFieldList after the tree checks are
        ' toggled. The form therefore has to apply each check change to the field keyed by that
        ' node's Tag.
        Dim Cs As String = ""
        Dim App = NewSession(Cs)
        App.System.MainWindow = New Form
        Dim List As New clsShapeFieldList(App) With {.FieldListType = clsShapeFieldList.eFieldListType.Beobachtungen, .UseForAllGUIDs = True}
        List.Init()
        Using f As New NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportShape(App)
            f.Type = NORNERIO.MultiBaseCS.Assistents.DevEx.frmAssiExportShape.eExportAssiType.Shape_Beobachtungen
            f.ShapeFieldList = List
            f.Show()
            ' Single throws unless the form holds exactly one control named TreeListView.
            Dim Baum = CType(f.Controls.Find("TreeListView", True).Single, TreeView)
            ' Only the children of top-level nodes are collected, and all checks are made on them.
            Dim Kinder = Baum.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).ToList
            Assert.NotEmpty(Kinder)
            ' All children are unchecked first and then only the first is checked, so exactly one
            ' field should come back visible.
            For Each n In Kinder : n.Checked = False : Next
            Kinder(0).Checked = True
            Dim Ergebnis = f.ShapeFieldList
            ' A node's Tag is the key used to look up its field in the returned list.
            Assert.True(Ergebnis.Item(CStr(Kinder(0).Tag)).IsVisible)
            Assert.All(Kinder.Skip(1), Sub(n) Assert.False(Ergebnis.Item(CStr(n.Tag)).IsVisible))
        End Using
    End Sub

End Class
