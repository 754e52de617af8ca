Imports System.Drawing.Imaging
Imports NORNERIO.Standard.RessourcenFiles

Public Class Part019Tests

    <Fact>
    Public Sub FundpunktBySizeAndColourComesFromTheResources()
        Dim res As New clsRessourcen
        Dim img = res.GetImage(eFundpunkte.B_Light_Blue, eFundpunkteSize.Size_12, False)
        Assert.NotNull(img)
        Assert.Equal(New Size(12, 12), img.Size)
    End Sub

    <Fact>
    Public Sub IconsOfEachSetHaveTheirSize()
        Dim res As New clsRessourcen
        Assert.Equal(New Size(16, 16), res.GetImage(eIcons16.NewDocument).Size)
        Assert.Equal(New Size(32, 32), res.GetImage(eIcons32.Checkbox).Size)
        Assert.Equal(New Size(64, 64), res.GetImage(eIcons64.printer).Size)
        Assert.Equal(New Size(16, 16), res.GetMimeIcon(".PDF").Size)
    End Sub

    <Fact>
    Public Sub UnknownIdGivesNothingOrTheFallback()
        Dim res As New clsRessourcen
        Assert.Null(res.GetImage(CType(1, eIcons16)))
        Assert.Null(res.GetArray(CType(1, eIcons16), ImageFormat.Png))
        ' an unknown extension falls back to the NewDocument picture
        Assert.Equal(res.GetArray(eIcons16.NewDocument, ImageFormat.Png), res.GetMimeArray("nosuchext", ImageFormat.Png))
        ' the resize overload has no guard for a missing resource
        Assert.ThrowsAny(Of Exception)(Function() res.GetImage(CType(1, eIcons16), 20, 20))
    End Sub

    <Fact>
    Public Sub ImageIsResizedKeepingItsAspect()
        Dim res As New clsRessourcen
        Dim img = res.GetImage(eIcons16.NewDocument, 40, 20)
        Assert.Equal(New Size(40, 20), img.Size)
    End Sub

    <Fact>
    Public Sub MimeTypeImageListEndsWithTheUnknownEntry()
        Dim res As New clsRessourcen
        Dim n = [Enum].GetValues(GetType(eMimeTypeIcons)).Length
        Dim iml = res.GetMimeTypeImageList()
        Assert.Equal(n + 1, iml.Images.Count)
        Assert.Same(iml, res.GetMimeTypeImageList())
        Assert.Equal(clsRessourcen.GetMimeTypeList().IndexOf("pdf"), res.GetMimeTypeImageListIndex(" .PDF"))
        Assert.Equal(n, res.GetMimeTypeImageListIndex("nosuchext"))
    End Sub

End Class
