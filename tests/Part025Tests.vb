' Tests the helper classes in BaseClasses: Unix time conversion, a keyed undo store, CSV and vCard
' writers, INI file access, a dongle licence check, a per-key counter, a string collection, a file
' search, a proxy-keyed SOAP service holder and the text encodings. Each test that touches disk
' writes into a fresh folder from NewTempDir, so tests cannot see each other's files. The tests
' are independent and need no particular order.
Imports System.IO
Imports NORNERIO.Standard.BaseClasses

Public Class Part025Tests

    Private Shared Function NewTempDir() As String
        ' The GUID in "N" format is 32 hex digits without hyphens, which gives every call its own
        ' folder name. The folders are not deleted afterwards.
        Dim d = Path.Combine(Path.GetTempPath(), "p025_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    <Fact>
    Public Sub UnixTimestamp_RoundTrip()
        Dim d As New Date(2000, 1, 1, 12, 0, 0)
        Dim ts = clsUnixTimestamp.GetTimestamp(d)
        ' 2000-01-01 00:00 is 10957 days × 86400 = 946684800 seconds, and adding 12 h = 43200
        ' gives 946728000. No time zone offset is applied.
        Assert.Equal(946728000, ts)
        Assert.Equal(d, clsUnixTimestamp.GetDateFromTimestamp(ts))
        ' Floor: half a day before the epoch is day -1
        Assert.Equal(-1, clsUnixTimestamp.GetDays(New Date(1969, 12, 31, 12, 0, 0)))
    End Sub

    <Fact>
    Public Sub UnDo_GivesNewestOfKeyFirst_AndIgnoresAddsDuringUndo()
        Dim u As New clsUnDo
        u.AddItem("Feld", "A", 1, Nothing)
        u.AddItem("Anderes", "B", 99, Nothing)
        u.AddItem("Feld", "A", 2, "tag")
        Dim obj As Object = Nothing, tag As Object = Nothing
        ' Feld holds 1 and then 2. The newest value, 2, comes out first together with its tag, and
        ' the Anderes entry stays untouched.
        Assert.Equal(2, u.GetAndRemoveUnDoItem("Feld", obj, tag))
        Assert.Equal("tag", tag)
        Assert.Equal(1, CInt(u("Feld")))
        u.UnDoInProgress = True
        ' While UnDoInProgress is True, AddItem returns False and stores nothing, so the 3 never
        ' shows up later.
        Assert.False(u.AddItem("Feld", "A", 3, Nothing))
        u.UnDoInProgress = False
        Assert.Equal(1, u.GetAndRemoveUnDoItem("Feld"))
        ' Once a key is empty, the method returns Nothing.
        Assert.Null(u.GetAndRemoveUnDoItem("Feld"))
    End Sub

    <Fact>
    Public Sub HermesCSV_WritesOneLineWithEmptyColumnBeforeTelefon()
        Dim f = Path.Combine(NewTempDir(), "hermes.csv")
        Dim h As New clsHermesCSV With {.Vorname = "Anna", .Nachname = "Muster", .Strasse = "Weg", .Hausnummer = "3",
                                        .PLZ = "01067", .Ort = "Dresden", .Telefon = "0351", .eMail = "a@b.de", .Adresszusatz = ""}
        Assert.True(h.WriteToCSVFile(f))
        ' Eleven semicolon-separated fields, with the 3rd and 8th empty and a trailing semicolon.
        ' The exact comparison also shows that no line break is written.
        Assert.Equal("Anna;Muster;;Weg;3;01067;Dresden;;0351;a@b.de;", File.ReadAllText(f))
    End Sub

    <Fact>
    Public Sub VCard_WriteThenOpen_KeepsNameAndMail()
        Dim f = Path.Combine(NewTempDir(), "k.vcf")
        ' The URL contains colons of its own, so reading it back checks that values stay whole.
        Dim v As New clsVCard With {.Vorname = "Anna", .Nachname = "Muster", .EmailPref = "a@b.de", .OrtPrivat = "Dresden", .StrassePrivat = "Weg 3", .URLFirma = "http://www.example.de"}
        Assert.True(v.WriteToVCardFile(f))
        Dim r As New clsVCard
        Assert.True(r.OpenVCardFile(f))
        Assert.Equal("Anna", r.Vorname)
        Assert.Equal("Muster", r.Nachname)
        Assert.Equal("a@b.de", r.EmailPref)
        Assert.Equal("Weg 3", r.StrassePrivat)
        Assert.Equal("Dresden", r.OrtPrivat)
        Assert.Equal("http://www.example.de", r.URLFirma)
    End Sub

    <Fact>
    Public Sub VCard_RefusesOtherExtension()
        Dim f = Path.Combine(NewTempDir(), "k.txt")
        File.WriteAllText(f, "BEGIN:VCARD")
        ' The content starts like a vCard, yet the file is refused, so the content alone does not
        ' make it acceptable.
        Assert.False(New clsVCard().OpenVCardFile(f))
    End Sub

    <Fact>
    Public Sub IniFile_MissingFileGivesDefault_AndWriteNeedsFolder()
        Dim ini As New clsINIFile(Path.Combine(NewTempDir(), "fehlt.ini"))
        ' A file that does not exist yields the supplied default instead of an error.
        Assert.Equal("vorgabe", ini.GetSetting("S", "K", "vorgabe"))
        ' This folder is never created. Saving and deleting report False instead of throwing.
        Dim ohneOrdner As New clsINIFile(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"), "x.ini"))
        Assert.False(ohneOrdner.SaveSetting("S", "K", "V"))
        Assert.False(ohneOrdner.DeleteSection("S"))
    End Sub

    <Fact>
    Public Sub IniFile_SaveReadDeleteRoundTrip()
        Dim ini As New clsINIFile(Path.Combine(NewTempDir(), "multibase.ini"))
        Assert.True(ini.SaveSetting("Datenbank", "Default_ConnectionString", "Host=localhost"))
        Assert.True(ini.SaveSetting("Datenbank", "Timeout", "30"))
        Assert.True(ini.SaveSetting("Anzeige", "Sprache", "de"))
        ' Section and key are matched regardless of case.
        Assert.Equal("Host=localhost", ini.GetSetting("DATENBANK", "default_connectionstring"))
        ' Saving an existing key again replaces its value: the next read gives 60.
        Assert.True(ini.SaveSetting("Datenbank", "Timeout", "60"))
        Assert.Equal("60", ini.GetSetting("Datenbank", "Timeout"))
        Assert.True(ini.DeleteKey("Datenbank", "Timeout"))
        Assert.Equal("fehlt", ini.GetSetting("Datenbank", "Timeout", "fehlt"))
        Assert.True(ini.DeleteSection("Datenbank"))
        ' Without a default argument, a missing key gives an empty string.
        Assert.Equal("", ini.GetSetting("Datenbank", "Default_ConnectionString"))
        ' Deleting one section leaves the other sections in place.
        Assert.Equal("de", ini.GetSetting("Anzeige", "Sprache"))
    End Sub

    <Fact>
    Public Sub Matrix_WithoutDongleGrantsNoLicence()
        Dim m As New clsMatrix
        ' The test needs no dongle to be attached. Reading then gives -1 and HasLicense gives
        ' False.
        Assert.Equal(-1, m.ReadDongleData(clsMatrix.eMatrixZugang.Lokal, "", CType(1, clsMatrix.eMartixPlace)))
        Assert.False(m.HasLicense(clsMatrix.eMatrixZugang.Lokal, "", CType(1, clsMatrix.eMartixPlace)))
    End Sub

    <Fact>
    Public Sub DataCounter_AddsAndSubtractsPerKey()
        Dim c As New clsDataCounter
        c.Addition("Amsel", 3, Nothing)
        c.Addition("Amsel", 2, Nothing)
        c.Addition("Drossel", 4, Nothing)
        c.Subtraction("Drossel", 1, Nothing)
        ' The key of a single space is ignored. That leaves two keys, and Sum is Amsel 3+2 plus
        ' Drossel 4−1, which is 8.
        c.Addition(" ", 50, Nothing)
        Assert.Equal(2, c.Items)
        Assert.Equal(8, c.Sum)
    End Sub

    <Fact>
    Public Sub Collection_SplitsSkipsEmptyAndSorts()
        Dim c As New clsCollection
        ' The trailing comma yields an empty piece that is skipped. Three items plus Anzahl makes
        ' 4.
        c.AddItemsToCollection("Datum,Art,Bemerkung,", ",")
        c.AddItemToCollection("Anzahl")
        Assert.Equal(4, c.Count)
        Assert.Equal("Datum", c(0))
        ' c(0) keeps insertion order, while SortedCollection returns the items alphabetically.
        Assert.Equal(New String() {"Anzahl", "Art", "Bemerkung", "Datum"}, c.SortedCollection.Cast(Of String).ToArray())
        ' The instance Contains compares case-sensitively; the shared helper
        ' clsGlobalFunctions.Contains does not.
        Assert.False(c.Contains("datum"))
        Assert.True(clsGlobalFunctions.Contains(c, "datum"))
        c.RemoveItemFromCollection("Art")
        Assert.Equal(3, c.Collection.Count)
    End Sub

    <Fact>
    Public Sub FileSearch_CollectsPatternsAndSubfoldersOnlyWhenAsked()
        Dim d = NewTempDir()
        File.WriteAllText(Path.Combine(d, "a.jpg"), "")
        File.WriteAllText(Path.Combine(d, "b.png"), "")
        File.WriteAllText(Path.Combine(d, "c.txt"), "")
        Directory.CreateDirectory(Path.Combine(d, "sub"))
        File.WriteAllText(Path.Combine(d, "sub", "d.jpg"), "")

        Dim fs As New clsFileSearch(d, "*.*", "*")
        ' An explicit pattern overrides the constructor's pattern, and results from repeated calls
        ' accumulate. Subfolders are not searched by default, so only a.jpg and b.png are found.
        fs.Search(New DirectoryInfo(d), "*.jpg", Nothing)
        fs.Search(New DirectoryInfo(d), "*.png", Nothing)
        Assert.Equal(2, fs.Files.Count)

        Dim tief As New clsFileSearch(d, "*.jpg", "*") With {.IsSearchInSubDirectorys = True}
        ' Passing Nothing uses the constructor pattern *.jpg, and the flag adds sub\d.jpg.
        tief.Search(Nothing)
        Assert.Equal({"a.jpg", "d.jpg"}, tief.Files.Cast(Of FileInfo).Select(Function(f) f.Name).OrderBy(Function(n) n).ToArray())
    End Sub

    <Fact>
    Public Sub SoapDienstHalter_RebuildsOnlyWhenProxyChanges()
        ' The endpoint is never called. The test only checks when the holder builds a new service.
        Dim halter As New clsSoapDienstHalter(New clsSoapVertrag("http://localhost:1/dienst", "urn:test", New clsSoapOperation("Ping", GetType(String))))
        Dim p1 As New clsProxyProperties With {.ProxyType = Enums.eProxyType.eUserProxy, .URL = "127.0.0.1", .Port = 3128}
        Dim p2 As New clsProxyProperties With {.ProxyType = Enums.eProxyType.eUserProxy, .URL = "127.0.0.1", .Port = 3128}
        Dim d1 = halter.Dienst(p1)
        ' p1 and p2 are different objects with equal settings, so the holder compares proxy
        ' settings by value and reuses the service.
        Assert.Same(d1, halter.Dienst(p2))
        p2.Port = 8080
        Assert.NotSame(d1, halter.Dienst(p2))
        Assert.False(p1.IstGleich(Nothing))
    End Sub

    <Fact>
    Public Sub TextKodierung_AnsiAndCodepage1252Available()
        ' On .NET Core and later, GetEncoding(1252) succeeds only after a code-pages provider has
        ' been registered.
        Assert.NotNull(clsTextKodierung.Ansi)
        Assert.Equal(1252, Text.Encoding.GetEncoding(1252).CodePage)
    End Sub

End Class
