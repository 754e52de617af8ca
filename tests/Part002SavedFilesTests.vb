Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>Part 002: files the user saves and loads again (label lists of clsEtiketten, map export templates of clsExportMapProperties).</summary>
Public Class Part002SavedFilesTests

    ' Job: a label list is saved as an XML file and loaded again; lines with "&" or angle brackets come back as typed.
    <Fact>
    Public Sub Etiketten_SavedAndLoaded_KeepTheirText()
        Dim XmlFile = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_test_" & Guid.NewGuid.ToString("N") & ".xml")
        Try
            Dim Saved As New clsEtiketten(Nothing)
            Saved.AddItem(New clsEtikettenItem(2, "Müller & Söhne", "<Teich 3>", "", "", ""))
            Assert.True(Saved.SaveToXML(XmlFile))

            Dim Loaded As New clsEtiketten(Nothing)
            Assert.True(Loaded.LoadFromXML(XmlFile))
            Dim Row = Loaded.DataTable.Rows.Cast(Of DataRow).Single
            Assert.Equal(2, CInt(Row("Anzahl")))
            Assert.Equal("Müller & Söhne", CStr(Row("Zeile 1")))
            Assert.Equal("<Teich 3>", CStr(Row("Zeile 2")))
        Finally
            IO.File.Delete(XmlFile)
        End Try
    End Sub

    ' Job: a map export template is saved and loaded again; its title with "&", its base map URL with several query
    ' parameters and a layer's icon URL come back as entered.
    <Fact>
    Public Sub ExportMapTemplate_SavedAndLoaded_KeepsTitleAndUrls()
        Dim App As New clsApplication
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_test_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        Try
            Dim XmlFile = IO.Path.Combine(Folder, "vorlage.xml")
            Dim Saved As New clsExportMapProperties(App)
            Saved.Titel = "Amphibien & Reptilien"
            Saved.Grundkarte_URL = "https://example.org/wms?SERVICE=WMS&REQUEST=GetMap&LAYERS=dtk"
            Dim Layer As New clsExportMapLayerProperties(App)
            Layer.Icon_URL = "https://example.org/icon.png?size=16&color=red"
            Saved.LayerProperties.Add(Layer)
            Assert.True(Saved.SaveToXML(XmlFile))

            Dim Loaded As New clsExportMapProperties(App)
            Loaded.LoadFromXML(XmlFile)
            Assert.Equal("Amphibien & Reptilien", Loaded.Titel)
            Assert.Equal("https://example.org/wms?SERVICE=WMS&REQUEST=GetMap&LAYERS=dtk", Loaded.Grundkarte_URL)
            Assert.Equal("https://example.org/icon.png?size=16&color=red", Loaded.LayerProperties.Single.Icon_URL)
        Finally
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
