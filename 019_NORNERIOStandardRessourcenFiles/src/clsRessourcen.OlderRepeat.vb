Imports System.ComponentModel
Imports System.IO

Public Enum eIcons As Integer
    ''' <summary>
    ''' Each value is loaded as resource "_" plus the number, e.g. information as "_4001".
    ''' Values must stay unique and match existing resource names.
    ''' </summary>
    information = 4001
    information2 = 4002
    printer = 4003
    document_view = 4004
    Biberrevier_benutzte_Sasse = 4005
    Biberrevier_einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt = 4011
    Biberrevier_einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt = 4010
    Biberrevier_mit_Reisig_abgedeckter_Erdbau_besetzt = 4009
    Biberrevier_mit_Reisig_abgedeckter_Erdbau_unbesetzt = 4008
    Biberrevier_frei_im_Wasser_stehende_Burg_besetzt = 4007
    Biberrevier_frei_im_Wasser_stehende_Burg_unbesetzt = 4006
    Biberrevier_Fraßplatz_am_Ufer = 4012
    Biberrevier_Schnittplatz_gefällter_Gehölze = 4013
    Biberrevier_Markierungsstelle = 4014
    Biberrevier_Biberdamm = 4017
    Maps = 4015
    Maps_Gray = 4016
    Karte_PMF = 4018
    Picture = 4019
    PictureWithSpace = 4020
    Warning = 4021
    FFH_A = 4022
    FFH_B = 4023
    FFH_C = 4024
    Three_Points = 4025
    Biberrevier_Bau_besetzt = 4026
    Biberrevier_Bau_unbesetzt = 4027
    Eye = 4028
End Enum

Public Enum eFundpunkte As Integer
    ''' <summary>
    ''' Each value is the resource number of the 8-pixel marker with gradient; GetImage adds 50
    ''' for the plain variant and then the size index. The 100 spacing leaves room for both
    ''' blocks of eleven sizes.
    ''' </summary>
    <Description("Blau (dunkel)")> A_Dark_Blue = 1001
    <Description("Blau (hell)")> B_Light_Blue = 1101
    <Description("Grau (dunkel)")> C_Dark_Grey = 1301
    <Description("Grau (hell)")> D_Light_Grey = 1801
    <Description("Grün")> E_Dark_Green = 1401
    <Description("Orange")> F_Dark_Orange = 1501
    <Description("Rot (dunkel)")> G_Dark_Red = 1601
    <Description("Rot (hell)")> H_Light_Red = 1901
    <Description("Sachsen-Grün")> I_Sachsen_Green = 2001
    <Description("Schwarz")> J_Black = 1201
    <Description("Violett")> K_Dark_Violett = 1701
End Enum

Public Enum eFundpunkteSize As Integer
    ''' <summary>
    ''' The value is an offset added to the colour number, not the pixel size: Size_24 is 7.
    ''' Renumbering changes which resource is loaded.
    ''' </summary>
    <Description("8 Pixel")> Size_8 = 0
    <Description("10 Pixel")> Size_10 = 1
    <Description("12 Pixel")> Size_12 = 2
    <Description("14 Pixel")> Size_14 = 3
    <Description("16 Pixel")> Size_16 = 4
    <Description("18 Pixel")> Size_18 = 5
    <Description("20 Pixel")> Size_20 = 6
    <Description("24 Pixel")> Size_24 = 7
    <Description("28 Pixel")> Size_28 = 8
    <Description("32 Pixel")> Size_32 = 9
    <Description("36 Pixel")> Size_36 = 10
End Enum

Public Class clsRessourcen

    Private _MimeTypeImageList As Windows.Forms.ImageList = Nothing

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Einlesen der im Enum hinterlegten TEXTDESCRIPTION, da die EnumDefinition
    ' aufgrund von Zahlen nur begrenzt zur Verfügung steht, wird hierüber der 
    ' technisch notwendige Name (den die Resource hat) mit einem Text abgeglichen
    ' und diese ausgewertet
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eMimeTypeIcons) As String
        Dim fi As System.Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then Return ""
        Dim attributes() As DescriptionAttribute = _
                        CType(fi.GetCustomAttributes(GetType(DescriptionAttribute), _
                                False), DescriptionAttribute())
        If attributes.Length > 0 Then Return attributes(0).Description
        Return EnumConstant.ToString()
    End Function


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Einlesen der im Enum hinterlegten TEXTDESCRIPTION, da die EnumDefinition
    ' aufgrund von Zahlen nur begrenzt zur Verfügung steht, wird hierüber der 
    ' technisch notwendige Name (den die Resource hat) mit einem Text abgeglichen
    ' und diese ausgewertet
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eFundpunkte) As String
        ' fi is Nothing when the value is not a named member, such as an integer cast outside
        ' the enum; the result is then an empty string. Without a Description attribute the
        ' member name is returned. Example: C_Dark_Grey gives "Grau (dunkel)".
        Dim fi As System.Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then Return ""
        Dim attributes() As DescriptionAttribute = _
                        CType(fi.GetCustomAttributes(GetType(DescriptionAttribute), _
                                False), DescriptionAttribute())
        If attributes.Length > 0 Then Return attributes(0).Description
        Return EnumConstant.ToString()
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Einlesen der im Enum hinterlegten TEXTDESCRIPTION, da die EnumDefinition
    ' aufgrund von Zahlen nur begrenzt zur Verfügung steht, wird hierüber der 
    ' technisch notwendige Name (den die Resource hat) mit einem Text abgeglichen
    ' und diese ausgewertet
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eFundpunkteSize) As String
        Dim fi As System.Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then Return ""
        Dim attributes() As DescriptionAttribute = _
                        CType(fi.GetCustomAttributes(GetType(DescriptionAttribute), _
                                False), DescriptionAttribute())
        If attributes.Length > 0 Then Return attributes(0).Description
        Return EnumConstant.ToString()
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Einlesen der im Enum hinterlegten TEXTDESCRIPTION, da die EnumDefinition
    ' aufgrund von Zahlen nur begrenzt zur Verfügung steht, wird hierüber der 
    ' technisch notwendige Name (den die Resource hat) mit einem Text abgeglichen
    ' und diese ausgewertet
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eTortendiagramm) As String
        Dim fi As System.Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then Return ""
        Dim attributes() As DescriptionAttribute = _
                        CType(fi.GetCustomAttributes(GetType(DescriptionAttribute), _
                                False), DescriptionAttribute())
        If attributes.Length > 0 Then Return attributes(0).Description
        Return EnumConstant.ToString()
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Einlesen der im Enum hinterlegten TEXTDESCRIPTION, da die EnumDefinition
    ' aufgrund von Zahlen nur begrenzt zur Verfügung steht, wird hierüber der 
    ' technisch notwendige Name (den die Resource hat) mit einem Text abgeglichen
    ' und diese ausgewertet
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eTortendiagrammColor) As String
        Dim fi As System.Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then Return ""
        Dim attributes() As DescriptionAttribute = _
                        CType(fi.GetCustomAttributes(GetType(DescriptionAttribute), _
                                False), DescriptionAttribute())
        If attributes.Length > 0 Then Return attributes(0).Description
        Return EnumConstant.ToString()
    End Function

    ''' <summary>
    ''' Ermittelt aus der Ressource das entsprechende Element
    ''' </summary>
    Private Function GetRessourceObject(ByVal RessourceName As String) As Object
        Try
            Dim o As Object
            ' An unknown name gives Nothing, and any exception is also turned into Nothing.
            ' Callers therefore cannot tell a missing resource from a failed load.
            o = My.Resources.ResourceManager.GetObject(RessourceName)
            If IsNothing(o) Then Return Nothing
            Return o
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Wandelt Image in Ico/Bitmap wieder um
    ''' </summary>
    Private Function ImageToIcon(ByVal SourceImage As Image) As Icon
        Dim bmp As New Bitmap(SourceImage)
        ' The icon handle holds its own copy of the pixels, so the bitmap can be disposed
        ' right after GetHicon.
        Dim hIcon As IntPtr = bmp.GetHicon
        Using tmpIcon As Icon = Icon.FromHandle(hIcon)
            ImageToIcon = CType(tmpIcon.Clone, Icon)
        End Using
        NativeMethods.DestroyIcon(hIcon)
        bmp.Dispose()
    End Function

    Private Function IconToImage(ByVal SourceImage As Icon) As Image
        ' The icon passed in is disposed here; callers must not use it after this call.
        IconToImage = SourceImage.ToBitmap
        SourceImage.Dispose()
    End Function

    Private Function ResizeImage(bmSource As Bitmap, TargetWidth As Integer, TargetHeight As Integer) As Bitmap

        ' TargetWidth and TargetHeight must be positive, or the Bitmap constructor throws.
        ' Areas outside the drawn rectangle are left undrawn.
        Dim bmDestination As New Bitmap(TargetWidth, TargetHeight, Imaging.PixelFormat.Format32bppArgb)

        ' Both ratios are width over height. The icon keeps its aspect ratio and is centred;
        ' only the canvas takes the new proportion. Example: a 16x16 source drawn into 32x16
        ' gives ratio 1 against 2, so it is drawn 16 wide at x 8. Drawn into 16x32, it is
        ' drawn 16 high at y 8.
        Dim fSourceRatio As Double = bmSource.Width / bmSource.Height
        Dim fDestinationRatio As Double = bmDestination.Width / bmDestination.Height

        Dim nSourceStart = 0
        Dim nDestStart = 0

        ' Despite the names, nDestDimension is the drawn width and nSrcDimension the drawn
        ' height. nDestStart and nSourceStart are the x and y offsets inside the destination.
        Dim nDestDimension = bmDestination.Width
        Dim nSrcDimension = bmDestination.Height

        If (fDestinationRatio = fSourceRatio) Then
            ' Do nothhing
        ElseIf (fDestinationRatio > fSourceRatio) Then
            ' Destination is wider
            nDestDimension = Convert.ToInt32(Math.Floor(fSourceRatio * nSrcDimension))
            nDestStart = Convert.ToInt32(Math.Floor((bmDestination.Width - nDestDimension) / 2))
        Else
            ' the destination is taller
            nSrcDimension = Convert.ToInt32(Math.Floor((1 / fSourceRatio) * nDestDimension))
            nSourceStart = Convert.ToInt32(Math.Floor((bmDestination.Height - nSrcDimension) / 2))
        End If

        Using grD = Graphics.FromImage(bmDestination)
            With grD
                .CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                .InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                .PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                .SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                .CompositingMode = Drawing2D.CompositingMode.SourceOver
                .DrawImage(bmSource, nDestStart, nSourceStart, nDestDimension, nSrcDimension)
            End With
        End Using
        Return bmDestination
    End Function

    ''' <summary>
    ''' Sucht aus Ressourcen Image heraus
    ''' </summary>
    Private Function GetRessourceImage(ByVal nIcon As Integer) As Image
        ' Enum arguments resolve to this Integer overload, not the String one. Numeric
        ' resources are stored under "_" followed by the decimal number, e.g. 4001 becomes
        ' "_4001".
        Dim o As Object = Nothing
        Try
            o = GetRessourceObject("_" & nIcon.ToString)
            If IsNothing(o) Then Return Nothing
            If TypeOf (o) Is Image Then Return CType(o, Image)
            ' IconToImage disposes the icon it converts, so that Icon object is not usable
            ' afterwards.
            If TypeOf (o) Is Icon Then Return Me.IconToImage(CType(o, Icon))
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sucht aus Ressourcen Image heraus
    ''' </summary>
    Private Function GetRessourceImage(ByVal Name As String) As Image
        Dim o As Object = Nothing
        Try
            o = GetRessourceObject(Name)
            If IsNothing(o) Then Return Nothing
            If TypeOf (o) Is Image Then Return CType(o, Image)
            If TypeOf (o) Is Icon Then Return Me.IconToImage(CType(o, Icon))
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Sucht Ressourcen nach Icon (Ressource hat von Bitmap ico Typ)
    ''' </summary>
    Private Function GetRessourceIcon(ByVal nIcon As Integer) As Icon
        Dim o As Object = Nothing
        Try
            o = GetRessourceObject("_" & nIcon.ToString)
            If IsNothing(o) Then Return Nothing
            If TypeOf (o) Is Icon Then Return CType(o, Icon)
            If TypeOf (o) Is Image Then Return Me.ImageToIcon(CType(o, Image))
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Sucht aus Ressourcen Icon heraus
    ''' </summary>
    Private Function GetRessourceIcon(ByVal Name As String) As Icon
        Dim o As Object = Nothing
        Try
            o = GetRessourceObject(Name)
            If IsNothing(o) Then Return Nothing
            If TypeOf (o) Is Icon Then Return CType(o, Icon)
            If TypeOf (o) Is Image Then Return Me.ImageToIcon(CType(o, Image))
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#Region " "

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Fundpunkte zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eFundpunkte, ByVal nIconSize As eFundpunkteSize, ByVal MitVerlauf As Boolean) As Image
        Try
            ' The resource number is the colour base, plus 50 for the variant without
            ' gradient, plus the size index. Example: G_Dark_Red (1601) with MitVerlauf False
            ' and Size_14 (3) gives 1654, looked up as "_1654". Colour bases lie 100 apart, so
            ' 50 plus at most 10 never reaches the next colour.
            Dim nNumber As Integer = nIcon
            If MitVerlauf = False Then
                nNumber += 50
            End If
            nNumber += nIconSize

            Return Me.GetRessourceImage(nNumber)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Liefert ein Icon aus der Sammlung von Fundpunkte zurück
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eFundpunkte, ByVal nIconSize As eFundpunkteSize, ByVal MitVerlauf As Boolean) As Icon
        Try
            ' Same numbering as the GetImage overload above; the two must stay in step.
            Dim nNumber As Integer = nIcon
            If MitVerlauf = False Then
                nNumber += 50
            End If
            nNumber += nIconSize

            Return Me.GetRessourceIcon(nNumber)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetArray(ByVal nIcon As eFundpunkte, ByVal nIconSize As eFundpunkteSize, ByVal MitVerlauf As Boolean, ByVal Type As Imaging.ImageFormat) As Byte()
        Dim ms As New MemoryStream
        Dim img As Image = Me.GetImage(nIcon, nIconSize, MitVerlauf)
        ' Unlike GetImage, there is no Try here. When the resource is missing, img is Nothing
        ' and Save raises an exception instead of returning Nothing.
        img.Save(ms, Type)
        ms.Flush()
        Return ms.ToArray
    End Function

#End Region

#Region " "

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Tortendiagramm zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eTortendiagramm, ByVal nIconSize As eFundpunkteSize, ByVal nIconFarbe As eTortendiagrammColor) As Image
        Try
            ' The resource number is colour plus 6 per size step plus icon; for example,
            ' Size_12 (2) adds 12. Two combinations whose sums agree load the same resource,
            ' so colour and icon values must keep the sums distinct.
            Dim nNumber As Integer = nIconFarbe
            nNumber += nIconSize * 6
            nNumber += nIcon
            Return Me.GetRessourceImage(nNumber)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Liefert ein Icon aus der Sammlung von Tortendiagramm zurück
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eTortendiagramm, ByVal nIconSize As eFundpunkteSize, ByVal nIconFarbe As eTortendiagrammColor) As Icon
        Try
            Dim nNumber As Integer = nIconFarbe
            nNumber += nIconSize * 6
            nNumber += nIcon
            Return Me.GetRessourceIcon(nNumber)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetArray(ByVal nIcon As eTortendiagramm, ByVal nIconSize As eFundpunkteSize, ByVal nIconFarbe As eTortendiagrammColor, ByVal Type As Imaging.ImageFormat) As Byte()
        Dim ms As New MemoryStream
        Dim img As Image = Me.GetImage(nIcon, nIconSize, nIconFarbe)
        img.Save(ms, Type)
        ms.Flush()
        Return ms.ToArray
    End Function

#End Region

    ''' <summary>
    ''' The resource image is handed on as a Bitmap, so it has to be a bitmap image.
    ''' </summary>
    Public Function GetImageGray(ByVal nIcon As eIcons16) As Image
        Dim NormalImage As Image = Me.GetRessourceImage(nIcon)
        Return Me.MakeGrayscale(NormalImage)
    End Function
    ''' <summary>
    ''' The weights 0.3, 0.59 and 0.11 sum to 1 in each output channel, so white stays white,
    ''' and alpha is copied unchanged. Example: pure red 255,0,0 becomes about 76.5 in each
    ''' channel.
    ''' </summary>
    Private Function MakeGrayscale(ByVal original As Bitmap) As Bitmap
        'create a blank bitmap the same size as original
        Dim newBitmap As New Bitmap(original.Width, original.Height)

        'get a graphics object from the new image
        Dim g As Graphics = Graphics.FromImage(newBitmap)

        'create the grayscale ColorMatrix
        Dim colorMatrix As New Imaging.ColorMatrix(New Single()() _
           {New Single() {0.3F, 0.3F, 0.3F, 0, 0},
            New Single() {0.59F, 0.59F, 0.59F, 0, 0},
            New Single() {0.11F, 0.11F, 0.11F, 0, 0},
            New Single() {0, 0, 0, 1, 0},
            New Single() {0, 0, 0, 0, 1}})

        'create some image attributes
        Dim attributes As New Imaging.ImageAttributes()

        'set the color matrix attribute
        attributes.SetColorMatrix(colorMatrix)

        'draw the original image on the new image
        'using the grayscale color matrix
        g.DrawImage(original, New Rectangle(0, 0, original.Width, original.Height),
                    0, 0, original.Width, original.Height, GraphicsUnit.Pixel, attributes)

        'dispose the Graphics object
        g.Dispose()
        Return newBitmap
    End Function

#Region " GetImage "

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eFundpunkte) As Image
        ' Uses the enum value itself as the resource number. For example, A_Dark_Blue loads
        ' "_1001", which the sized overload uses for the 8-pixel marker with gradient.
        Return Me.GetRessourceImage(nIcon)
    End Function

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons16) As Image
        Return Me.GetRessourceImage(nIcon)
    End Function

    ''' <summary>
    ''' Liefert ein Icon aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eIcons16) As Icon
        Return Me.GetRessourceIcon(nIcon)
    End Function

    Public Function GetArray(ByVal nIcon As eIcons16, ByVal Type As Imaging.ImageFormat) As Byte()
        Dim ms As New MemoryStream
        Dim img As Image = Me.GetImage(nIcon)
        img.Save(ms, Type)
        ms.Flush()
        Return ms.ToArray
    End Function

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons32) As Image
        Return Me.GetRessourceImage(nIcon)
    End Function


    ''' <summary>
    ''' Liefert ein Icon aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eIcons32) As Icon
        Return Me.GetRessourceIcon(nIcon)
    End Function

    Public Function GetArray(ByVal nIcon As eIcons32, ByVal Type As Imaging.ImageFormat) As Byte()
        Dim ms As New MemoryStream
        Dim img As Image = Me.GetImage(nIcon)
        img.Save(ms, Type)
        ms.Flush()
        Return ms.ToArray
    End Function

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons64) As Image
        Return Me.GetRessourceImage(nIcon)
    End Function


    ''' <summary>
    ''' Liefert ein Icon aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eIcons64) As Icon
        Return Me.GetRessourceIcon(nIcon)
    End Function

    Public Function GetArray(ByVal nIcon As eIcons64, ByVal Type As Imaging.ImageFormat) As Byte()
        Dim ms As New MemoryStream
        Dim img As Image = Me.GetImage(nIcon)
        img.Save(ms, Type)
        ms.Flush()
        Return ms.ToArray
    End Function

#End Region

#Region " GetImage of Point "

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons16, ByVal Width As Integer, Height As Integer, Location As Point) As Image
        Dim orgImg As Image = GetImage(nIcon)
        Dim vOut As Image
        Try
            ' A missing resource, or an indexed pixel format that Graphics.FromImage rejects,
            ' ends in the Catch and returns a blank bitmap of the requested size. Width and
            ' Height must be positive, or the Catch's own Bitmap constructor throws as well.
            Dim bmpDest As Bitmap = New Bitmap(Width, Height, orgImg.PixelFormat)
            ' DrawImage with only a Point scales by the ratio of image and target resolution.
            ' Copying the source resolution keeps the icon at its pixel size, and parts beyond
            ' Width and Height are clipped.
            bmpDest.SetResolution(orgImg.HorizontalResolution, orgImg.VerticalResolution)
            Using grDest As Graphics = Graphics.FromImage(bmpDest)
                grDest.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                grDest.DrawImage(orgImg, Location)
            End Using
            vOut = bmpDest
        Catch ex As Exception
            vOut = New Bitmap(Width, Height)
        End Try
        Return vOut
    End Function

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons32, ByVal Width As Integer, Height As Integer, Location As Point) As Image
        Dim orgImg As Image = GetImage(nIcon)
        Dim vOut As Image
        Try
            ' Same behaviour as the eIcons16 overload above.
            Dim bmpDest As Bitmap = New Bitmap(Width, Height, orgImg.PixelFormat)
            bmpDest.SetResolution(orgImg.HorizontalResolution, orgImg.VerticalResolution)
            Using grDest As Graphics = Graphics.FromImage(bmpDest)
                grDest.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                grDest.DrawImage(orgImg, Location)
            End Using
            vOut = bmpDest
        Catch ex As Exception
            vOut = New Bitmap(Width, Height)
        End Try
        Return vOut
    End Function


    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons64, ByVal Width As Integer, Height As Integer, Location As Point) As Image
        Dim orgImg As Image = GetImage(nIcon)
        Dim vOut As Image
        Try
            ' Same behaviour as the eIcons16 overload above.
            Dim bmpDest As Bitmap = New Bitmap(Width, Height, orgImg.PixelFormat)
            bmpDest.SetResolution(orgImg.HorizontalResolution, orgImg.VerticalResolution)
            Using grDest As Graphics = Graphics.FromImage(bmpDest)
                grDest.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                grDest.DrawImage(orgImg, Location)
            End Using
            vOut = bmpDest
        Catch ex As Exception
            vOut = New Bitmap(Width, Height)
        End Try
        Return vOut
    End Function


    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons, ByVal Width As Integer, Height As Integer, Location As Point) As Image
        Dim orgImg As Image = GetImage(nIcon)
        Dim vOut As Image
        Try
            ' Same behaviour as the eIcons16 overload above.
            Dim bmpDest As Bitmap = New Bitmap(Width, Height, orgImg.PixelFormat)
            bmpDest.SetResolution(orgImg.HorizontalResolution, orgImg.VerticalResolution)
            Using grDest As Graphics = Graphics.FromImage(bmpDest)
                grDest.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                grDest.DrawImage(orgImg, Location)
            End Using
            vOut = bmpDest
        Catch ex As Exception
            vOut = New Bitmap(Width, Height)
        End Try
        Return vOut
    End Function


#End Region

#Region " GetImage mit Proportion-Änderung "

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück (die Proportion kann innerhalb des Bildes geändert werden)
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons16, ByVal Width As Integer, Height As Integer) As Image
        ' The icon keeps its proportions and is centred with empty margins; only the canvas
        ' takes Width and Height (see ResizeImage).
        Return Me.ResizeImage(CType(Me.GetImage(nIcon), Bitmap), Width, Height)
    End Function

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück (die Proportion kann innerhalb des Bildes geändert werden)
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons32, ByVal Width As Integer, Height As Integer) As Image
        Return Me.ResizeImage(CType(Me.GetImage(nIcon), Bitmap), Width, Height)
    End Function

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück (die Proportion kann innerhalb des Bildes geändert werden)
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons64, ByVal Width As Integer, Height As Integer) As Image
        Return Me.ResizeImage(CType(Me.GetImage(nIcon), Bitmap), Width, Height)
    End Function

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück (die Proportion kann innerhalb des Bildes geändert werden)
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons, ByVal Width As Integer, Height As Integer) As Image
        Return Me.ResizeImage(CType(Me.GetImage(nIcon), Bitmap), Width, Height)
    End Function


#End Region

    Public Function GetImage(ByVal nIcon As eIcons19) As Image
        Return Me.GetRessourceImage(nIcon)
    End Function

    ''' <summary>
    ''' Liefert ein Icon aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eIcons19) As Icon
        Return Me.GetRessourceIcon(nIcon)
    End Function

    Public Function GetArray(ByVal nIcon As eIcons19, ByVal Type As Imaging.ImageFormat) As Byte()
        Dim ms As New MemoryStream
        Dim img As Image = Me.GetImage(nIcon)
        img.Save(ms, Type)
        ms.Flush()
        Return ms.ToArray
    End Function

#Region " GetImage "

    ''' <summary>
    ''' Liefert ein Bild aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetImage(ByVal nIcon As eIcons) As Image
        Return Me.GetRessourceImage(nIcon)
    End Function


    ''' <summary>
    ''' Liefert ein Icon aus der Sammlung von Images zurück
    ''' </summary>
    Public Function GetIcon(ByVal nIcon As eIcons) As Icon
        Return Me.GetRessourceIcon(nIcon)
    End Function

    Public Function GetArray(ByVal nIcon As eIcons, ByVal Type As Imaging.ImageFormat) As Byte()
        Dim ms As New MemoryStream
        Dim img As Image = Me.GetImage(nIcon)
        img.Save(ms, Type)
        ms.Flush()
        Return ms.ToArray
    End Function

#End Region

    Public Function GetMimeImage(ByVal nIcon As eMimeTypeIcons) As Image
        ' The resource name is the lowercase description of the enum value.
        Return GetRessourceImage(GetEnumDescription(nIcon).ToLower)
    End Function

    Public Function GetMimeImage(ByVal sExtension As String) As Image
        ' All dots are removed, not just a leading one: ".PDF" looks up "pdf" and "tar.gz"
        ' looks up "targz".
        Return GetRessourceImage(sExtension.ToLower.Replace(".", ""))
    End Function

    Public Function GetMimeIcon(ByVal nIcon As eMimeTypeIcons) As Icon
        Return GetRessourceIcon(GetEnumDescription(nIcon).ToLower)
    End Function

    Public Function GetMimeIcon(ByVal sExtension As String) As Icon
        Return GetRessourceIcon(sExtension.ToLower.Replace(".", ""))
    End Function

    Public Function GetMimeArray(ByVal sExtension As String, ByVal Type As Imaging.ImageFormat) As Byte()
        ' Falls back to the NewDocument icon when no resource matches the extension, and
        ' returns Nothing only if that is missing too. The stream is still empty when the
        ' fallback writes to it.
        Dim ms As New MemoryStream
        Dim img As Image = Me.GetMimeImage(sExtension)
        If Not (img Is Nothing) Then
            img.Save(ms, Type)
            ms.Flush()
            Return ms.ToArray
        End If

        img = Me.GetImage(eIcons16.NewDocument)
        If Not (img Is Nothing) Then
            img.Save(ms, Type)
            ms.Flush()
            Return ms.ToArray
        End If
        Return Nothing
    End Function

    Public Shared Function GetMimeTypeList() As List(Of String)
        Dim vList As New List(Of String)
        For Each nValue As eMimeTypeIcons In [Enum].GetValues(GetType(eMimeTypeIcons))
            vList.Add(GetEnumDescription(nValue))
        Next
        Return vList
    End Function

    Public Function GetMimeTypeImageList() As Windows.Forms.ImageList
        ' Built on the first call and cached per instance, so every later call returns the
        ' same ImageList object.
        If (_MimeTypeImageList Is Nothing) Then
            _MimeTypeImageList = New Windows.Forms.ImageList
            With _MimeTypeImageList
                .ColorDepth = Windows.Forms.ColorDepth.Depth32Bit
                .ImageSize = New Size(16, 16)
            End With

            ' Enum.GetValues yields values sorted by numeric value, not by declaration order.
            ' Image indexes follow that order, and the index lookups below walk the same
            ' sequence.
            For Each nValue As eMimeTypeIcons In [Enum].GetValues(GetType(eMimeTypeIcons))
                _MimeTypeImageList.Images.Add(GetEnumDescription(nValue), GetMimeImage(nValue))
            Next

            ' "unknow" is added last, so its index equals the number of eMimeTypeIcons values.
            ' That count is exactly what the index lookups return when nothing matches.
            _MimeTypeImageList.Images.Add("unknow", GetImage(eIcons16.NewDocument))
        End If
        Return _MimeTypeImageList
    End Function

    Public Function GetMimeTypeImageListIndex(ByVal sExtension As String) As Integer
        Dim nInt As Integer = 0
        For Each nValue As eMimeTypeIcons In [Enum].GetValues(GetType(eMimeTypeIcons))
            ' Compares trimmed lowercase descriptions with the extension stripped of all dots,
            ' so ".Doc " matches "doc". The first matching value wins.
            If (GetEnumDescription(nValue).Trim.ToLower = sExtension.Replace(".", "").Trim.ToLower) Then Return nInt
            nInt += 1
        Next
        ' No match returns the count, which is the index of "unknow" in GetMimeTypeImageList.
        Return nInt
    End Function

    Public Function GetMimeTypeImageListIndex(ByVal nIcon As eMimeTypeIcons) As Integer
        Dim nInt As Integer = 0
        For Each nValue As eMimeTypeIcons In [Enum].GetValues(GetType(eMimeTypeIcons))
            If (nValue = nIcon) Then Return nInt
            nInt += 1
        Next
        ' A value that is not defined in the enum also ends here, at the "unknow" index.
        Return nInt
    End Function

End Class
