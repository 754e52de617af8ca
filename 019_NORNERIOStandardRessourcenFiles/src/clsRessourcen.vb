Imports System.IO
Imports System.IO.Path
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Loads the built-in pictures from the assembly resources by name or numeric id and converts them
''' between Image, Icon, encoded bytes, greyscale and resized copies. A numeric id without a picture
''' gives a blank picture of its size; other lookup failures return Nothing instead of throwing.
''' </summary>
Public Class clsRessourcen

#Region "Enum"
    ''' <summary>
    ''' Reads the Description attribute of an enum member. It falls back to the member name when
    ''' there is no attribute. A value that is not a declared member has no field, so the result is
    ''' an empty string.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eMimeTypeIcons) As String

        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then Return ""
        Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        If attributes.Length > 0 Then
            Return attributes(0).Description
        Else
            Return EnumConstant.ToString()
        End If

    End Function
    ''' <summary>
    ''' Same lookup as the other overloads. Here the description is the colour name shown to users.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eFundpunkte) As String

        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then Return ""
        Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        If attributes.Length > 0 Then
            Return attributes(0).Description
        Else
            Return EnumConstant.ToString()
        End If

    End Function
    ''' <summary>
    ''' Same lookup. Here the description is the pixel size, for example "12 Pixel".
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eFundpunkteSize) As String

        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then Return ""
        Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        If attributes.Length > 0 Then
            Return attributes(0).Description
        Else
            Return EnumConstant.ToString()
        End If

    End Function
    ''' <summary>
    ''' Same lookup as the other overloads.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eTortendiagramm) As String

        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then Return ""
        Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        If attributes.Length > 0 Then
            Return attributes(0).Description
        Else
            Return EnumConstant.ToString()
        End If

    End Function
    ''' <summary>
    ''' Same lookup as the other overloads.
    ''' </summary>
    Public Shared Function GetEnumDescription(ByVal EnumConstant As eTortendiagrammColor) As String

        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        If fi Is Nothing Then Return ""

        Dim attributes As DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())

        If attributes.Length > 0 Then
            Return attributes(0).Description
        Else
            Return EnumConstant.ToString()
        End If

    End Function
#End Region

#Region "Ressource - Allgemein"

    ''' <summary>
    ''' Aus den Ressourcen wird das Objekt zu einem bestimmten Dateinamen geladen
    ''' </summary>
    ''' <param name="RessourceName">Dateiname</param>
    ''' <returns>Object (Datei kann eine Image oder eine Icon sein)</returns>
    ''' <remarks></remarks>
    Private Function GetRessourceObject(ByVal RessourceName As String) As Object
        ' GetObject returns Nothing for an unknown name. Any exception it raises is also mapped to
        ' Nothing, so callers cannot tell a missing resource from a failing one.
        Try
            Dim objOut As Object = My.Resources.ResourceManager.GetObject(RessourceName)
            If objOut Is Nothing Then
                Return Nothing
            Else
                Return objOut
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Konvertiert eine Image in ein Icon
    ''' </summary>
    ''' <param name="SourceImage">Image</param>
    ''' <returns>Icon</returns>
    ''' <remarks></remarks>
    Private Function ImageToIcon(ByVal SourceImage As Image) As Icon
        ' The temporary bitmap is disposed when the Using block ends. It only exists to obtain an
        ' icon handle.
        Using Bmp As New Bitmap(SourceImage)
            ' Icon.FromHandle does not take ownership of this handle. It must be released with
            ' DestroyIcon or it leaks a GDI handle.
            Dim Hicon As IntPtr = Bmp.GetHicon()
            Try
                ' The clone is created before the Finally block destroys the handle, so the
                ' returned icon does not use the released handle.
                Return DirectCast(Icon.FromHandle(Hicon).Clone(), Icon)
            Finally
                NativeMethods.DestroyIcon(Hicon)
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Konvertiert ein Icon in ein Image
    ''' </summary>
    ''' <param name="SourceImage">Icon</param>
    ''' <returns>Image</returns>
    ''' <remarks></remarks>
    Private Function IconToImage(ByVal SourceImage As Icon) As Image
        Return SourceImage.ToBitmap()
    End Function

    ''' <summary>
    ''' Ändert die Größe eines Bildes
    ''' </summary>
    ''' <param name="bmSource">Bild</param>
    ''' <param name="TargetWidth">neue Breite</param>
    ''' <param name="TargetHeight">neue Höhe</param>
    ''' <returns>neues Bild</returns>
    ''' <remarks></remarks>
    Private Function ResizeImage( _
        ByVal bmSource As Image, _
        ByVal TargetWidth As Integer, _
        ByVal TargetHeight As Integer) _
    As Bitmap

        ' The result is always 32 bpp ARGB. Any area the source does not cover stays transparent,
        ' which produces letterboxing rather than stretching.
        Dim bm As New Bitmap(TargetWidth, TargetHeight, _
            System.Drawing.Imaging.PixelFormat.Format32bppArgb)

        ' A source or target height of zero makes the aspect undefined. A target size of zero
        ' already fails in the Bitmap constructor. A Nothing source throws here.
        Dim SourceAspect As Double = bmSource.Width / bmSource.Height
        Dim TargetAspect As Double = bm.Width / bm.Height
        Dim NewX As Integer = 0
        Dim NewY As Integer = 0
        Dim NewWidth As Integer = bm.Width
        Dim NewHeight As Integer = bm.Height
        ' The aspect ratio is kept and the picture is centred. For a 32x16 source into 20x20, the
        ' target is narrower, so the height becomes floor(0.5*20) = 10 and NewY = 5. For a 16x32
        ' source into 40x20, the width becomes 10 and NewX = 15. The comparison is exact, so only
        ' identical ratios fill the whole target.
        If TargetAspect = SourceAspect Then
            ' aspect ratios are the same, no change to ratio

        ElseIf TargetAspect > SourceAspect Then
            ' target image is wider than source
            ' calc missing width
            NewWidth = Convert.ToInt32(Math.Floor(SourceAspect * NewHeight))

            ' center new image in x axis
            NewX = Convert.ToInt32(Math.Floor((bm.Width - NewWidth) / 2))
        Else
            ' target image is more narrow than source
            ' calc missing height
            NewHeight = Convert.ToInt32(Math.Floor((1 / SourceAspect) * NewWidth))

            ' center new image in y axis
            NewY = Convert.ToInt32(Math.Floor((bm.Height - NewHeight) / 2))

        End If

        ' get new image
        Using gr As Graphics = Graphics.FromImage(bm)
            With gr
                .CompositingQuality = _
                        Drawing2D.CompositingQuality.HighQuality
                .InterpolationMode = _
                        Drawing2D.InterpolationMode.HighQualityBicubic
                .PixelOffsetMode = _
                        Drawing2D.PixelOffsetMode.HighQuality
                .SmoothingMode = _
                        Drawing2D.SmoothingMode.AntiAlias
                .CompositingMode = _
                        Drawing2D.CompositingMode.SourceOver

                ' The picture is drawn only inside the computed rectangle. The margins keep the
                ' transparent background of the new bitmap.
                .DrawImage(bmSource, NewX, NewY, NewWidth, NewHeight)

            End With
        End Using

        Return bm

    End Function


#End Region

#Region "Ressource - Fundpunkte"
    ''' <summary>
    ''' Lädt aus den Ressourcen eine Fundpunkt-Image
    ''' </summary>
    ''' <param name="nIcon">ID des Bildes</param>
    ''' <returns>Image</returns>
    ''' <remarks></remarks>
    Private Function GetRessourceImage(ByVal nIcon As Int32, Optional ByVal Groesse As Integer = 16) As Image
        Dim obj1 As Object = Nothing
        Try
            ' Numeric resources are stored under "_" plus the id, for example 1153 becomes
            ' "_1153". An id without a picture gives a blank picture of the asked size.
            obj1 = GetRessourceObject("_" & nIcon.ToString)
            If IsNothing(obj1) Then
                Return Blank(Groesse, Groesse)
            End If
            ' The resource may be stored as a bitmap or as an icon. Icons are converted, and any
            ' other object type yields Nothing.
            If TypeOf obj1 Is Image Then
                Return DirectCast(obj1, Image)
            End If
            If TypeOf obj1 Is Icon Then
                Return IconToImage(DirectCast(obj1, Icon))
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lädt aus den Ressourcen eine Image anhand des Dateinamens
    ''' </summary>
    ''' <param name="Name">Dateiname ohne Extension</param>
    ''' <returns>Image</returns>
    ''' <remarks></remarks>
    Private Function GetRessourceImage(ByVal Name As String) As Image
        Dim obj1 As Object = Nothing
        Try
            ' The name must match the resource name exactly.
            obj1 = GetRessourceObject(Name)
            If IsNothing(obj1) Then
                Return Nothing
            End If
            If TypeOf obj1 Is Image Then
                Return DirectCast(obj1, Image)
            End If
            If TypeOf obj1 Is Icon Then
                Return IconToImage(DirectCast(obj1, Icon))
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lädt aus den Ressourcen eine Icon anhand der ID
    ''' </summary>
    ''' <param name="nIcon">ID des Icons</param>
    ''' <returns>Icon</returns>
    ''' <remarks></remarks>
    Private Function GetRessourceIcon(ByVal nIcon As Int32, Optional ByVal Groesse As Integer = 16) As Icon
        Dim obj1 As Object = Nothing
        Try
            obj1 = GetRessourceObject("_" & nIcon.ToString)
            If IsNothing(obj1) Then
                Return ImageToIcon(Blank(Groesse, Groesse))
            End If
            ' The icon is checked first here so a stored icon is returned unconverted. Images go
            ' through ImageToIcon.
            If TypeOf obj1 Is Icon Then
                Return DirectCast(obj1, Icon)
            End If
            If TypeOf obj1 Is Image Then
                Return ImageToIcon(DirectCast(obj1, Image))
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lädt aus den Ressourcen eine Icon anhand des Dateinamens
    ''' </summary>
    ''' <param name="Name">Dateiname</param>
    ''' <returns>Icon</returns>
    ''' <remarks></remarks>
    Private Function GetRessourceIcon(ByVal Name As String) As Icon
        Dim obj1 As Object = Nothing
        Try
            ' The name must match the resource name exactly.
            obj1 = GetRessourceObject(Name)
            If IsNothing(obj1) Then
                Return Nothing
            End If
            If TypeOf obj1 Is Icon Then
                Return DirectCast(obj1, Icon)
            End If
            If TypeOf obj1 Is Image Then
                Return ImageToIcon(DirectCast(obj1, Image))
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gibt die angeforderte Punkgrafik als Image zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="nIconSize"></param>
    ''' <param name="MitVerlauf"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eFundpunkte, ByVal nIconSize As eFundpunkteSize, ByVal MitVerlauf As Boolean) As Image
        Try
            Dim nIconID As Int32
            ' The id is colour base + 50 for the variant without gradient + size offset. For
            ' example B_Light_Blue (1101), Size_12 (2) without gradient gives 1153, and with
            ' gradient gives 1103. Sizes 0..10 and the +50 step stay inside the colour's block of
            ' 100.
            nIconID = nIcon
            If Not MitVerlauf Then
                nIconID += 50
            End If
            nIconID += nIconSize
            Return GetRessourceImage(nIconID, Pixel(nIconSize))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Punkgrafik als Icon zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="nIconSize"></param>
    ''' <param name="MitVerlauf"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIcon(ByVal nIcon As eFundpunkte, ByVal nIconSize As eFundpunkteSize, ByVal MitVerlauf As Boolean) As Icon
        Try
            Dim nIconID As Int32
            ' Uses the same id scheme as GetImage, so the image and the icon of a marker always
            ' come from the same resource.
            nIconID = nIcon
            If Not MitVerlauf Then
                nIconID += 50
            End If
            nIconID += nIconSize
            Return GetRessourceIcon(nIconID, Pixel(nIconSize))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Punkgrafik als Array zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="nIconSize"></param>
    ''' <param name="MitVerlauf"></param>
    ''' <param name="Type">Gruppe: Mime-Type</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetArray(ByVal nIcon As eFundpunkte, ByVal nIconSize As eFundpunkteSize, ByVal MitVerlauf As Boolean, ByVal Type As ImageFormat) As Byte()
        ' Encodes the marker in the requested format (an unknown id as the blank picture). An exception
        ' from Save, for example for a Nothing format, is not caught here.
        Dim img1 As Image = GetImage(nIcon, nIconSize, MitVerlauf)
        If img1 Is Nothing Then
            Return Nothing
        End If
        Dim ret As Byte()
        Using ms As New MemoryStream
            img1.Save(ms, Type)
            ret = ms.ToArray
        End Using
        Return ret
    End Function
#End Region

    ''' <summary>The pixel size of a find-point size (8 to 36), for the blank picture of a missing one.</summary>
    Private Shared Function Pixel(ByVal nIconSize As eFundpunkteSize) As Integer
        Dim px As Integer() = {8, 10, 12, 14, 16, 18, 20, 24, 28, 32, 36}
        Return If(nIconSize >= 0 AndAlso nIconSize < px.Length, px(nIconSize), 16)
    End Function

#Region "Ressource - Tortenicons"
    ''' <summary>
    ''' Gibt die angeforderte Tortengrafik als Image zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="nIconSize"></param>
    ''' <param name="nIconFarbe"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eTortendiagramm, ByVal nIconSize As eFundpunkteSize, ByVal nIconFarbe As eTortendiagrammColor) As Image
        Try
            Dim nIconID As Int32
            ' The id is colour + size * 6 + pie value. Each size step moves the id by 6, so
            ' Size_14 (3) adds 18.
            nIconID = nIconFarbe
            nIconID += nIconSize * 6
            nIconID += nIcon
            Return GetRessourceImage(nIconID, Pixel(nIconSize))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Tortengrafik als Icon zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="nIconSize"></param>
    ''' <param name="nIconFarbe"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIcon(ByVal nIcon As eTortendiagramm, ByVal nIconSize As eFundpunkteSize, ByVal nIconFarbe As eTortendiagrammColor) As Icon
        Try
            Dim nIconID As Int32
            ' Uses the same id scheme as GetImage for pie symbols.
            nIconID = nIconFarbe
            nIconID += nIconSize * 6
            nIconID += nIcon
            Return GetRessourceIcon(nIconID, Pixel(nIconSize))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Tortengrafik als Array zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="nIconSize"></param>
    ''' <param name="nIconFarbe"></param>
    ''' <param name="Type">Gruppe: Mime-Type</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetArray(ByVal nIcon As eTortendiagramm, ByVal nIconSize As eFundpunkteSize, ByVal nIconFarbe As eTortendiagrammColor, ByVal Type As ImageFormat) As Byte()
        ' An unknown combination gives the blank picture. Encoding errors propagate to the caller.
        Dim img1 As Image = GetImage(nIcon, nIconSize, nIconFarbe)
        If img1 Is Nothing Then
            Return Nothing
        End If
        Dim ret As Byte()
        Using ms As New MemoryStream
            img1.Save(ms, Type)
            ret = ms.ToArray
        End Using
        Return ret
    End Function

#End Region

#Region "Ressource - Icons / Grayscale"
    ''' <summary>
    ''' Gibt die angeforderte Grafik in Graustufen als Image zurück
    ''' Auflösung = 16x16 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImageGray(ByVal nIcon As eIcons16) As Image
        ' The enum value is used as the numeric resource id.
        Dim img1 As Image = GetRessourceImage(nIcon)
        If img1 Is Nothing Then
            Return Nothing
        End If

        Return MakeGrayscale(img1)

    End Function
    Private Function MakeGrayscale(ByVal original As Image) As Bitmap
        ' A Bitmap created from width and height only is 32 bpp ARGB, so the alpha of the original
        ' is kept.
        Dim newBitmap As New Bitmap(original.Width, original.Height)
        ' Each output channel gets 0.3 R + 0.59 G + 0.11 B. The weights sum to 1.0, so white stays
        ' 255 and pure red 255 becomes about 76. The fourth row passes alpha through unchanged.
        Dim colorMatrix As New Imaging.ColorMatrix(New Single()() _
           {New Single() {0.3F, 0.3F, 0.3F, 0, 0}, New Single() {0.59F, 0.59F, 0.59F, 0, 0}, _
            New Single() {0.11F, 0.11F, 0.11F, 0, 0}, New Single() {0, 0, 0, 1, 0}, _
            New Single() {0, 0, 0, 0, 1}})
        Using attributes As New Imaging.ImageAttributes()
            attributes.SetColorMatrix(colorMatrix)
            Using g As Graphics = Graphics.FromImage(newBitmap)
                ' Source and target rectangles have the same size, so only the colour matrix
                ' changes the pixels, not the geometry.
                g.DrawImage(original, New Rectangle(0, 0, original.Width, original.Height), _
                   0, 0, original.Width, original.Height, GraphicsUnit.Pixel, attributes)
            End Using
        End Using
        Return newBitmap
    End Function
#End Region

#Region "Ressource - Icons"
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' Auflösung = 16x16 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eFundpunkte) As Image
        ' Uses only the colour base as the id. A_Dark_Blue gives "_1001", which is the same
        ' resource as GetImage(A_Dark_Blue, Size_8, True).
        Return GetRessourceImage(nIcon)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' Auflösung = 16x16 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons16) As Image
        Return GetRessourceImage(nIcon)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Icon zurück
    ''' Auflösung = 16x16 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIcon(ByVal nIcon As eIcons16) As Icon
        Return GetRessourceIcon(nIcon)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Array zurück
    ''' Auflösung = 16x16 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="Type">Gruppe: Mime-Type</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetArray(ByVal nIcon As eIcons16, ByVal Type As ImageFormat) As Byte()
        ' The image is returned as encoded bytes (a missing picture as the blank one's bytes).
        Dim img1 As Image = GetImage(nIcon)
        If img1 Is Nothing Then
            Return Nothing
        End If
        Dim ret As Byte()
        Using ms As New MemoryStream
            img1.Save(ms, Type)
            ret = ms.ToArray
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' Auflösung = 32x32 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons32) As Image
        Return GetRessourceImage(nIcon, 32)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Icon zurück
    ''' Auflösung = 32x32 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIcon(ByVal nIcon As eIcons32) As Icon
        Return GetRessourceIcon(nIcon, 32)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Array zurück
    ''' Auflösung = 32x32 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="Type">Gruppe: Mime-Type</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetArray(ByVal nIcon As eIcons32, ByVal Type As ImageFormat) As Byte()
        ' The image is returned as encoded bytes (a missing picture as the blank one's bytes).
        Dim img1 As Image = GetImage(nIcon)
        If img1 Is Nothing Then
            Return Nothing
        End If
        Dim ret As Byte()
        Using ms As New MemoryStream
            img1.Save(ms, Type)
            ret = ms.ToArray
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' Auflösung = 64x64 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons64) As Image
        Return GetRessourceImage(nIcon, 64)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Icon zurück
    ''' Auflösung = 64x64 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIcon(ByVal nIcon As eIcons64) As Icon
        Return GetRessourceIcon(nIcon, 64)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Array zurück
    ''' Auflösung = 64x64 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="Type">Gruppe: Mime-Type</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetArray(ByVal nIcon As eIcons64, ByVal Type As ImageFormat) As Byte()
        ' The image is returned as encoded bytes (a missing picture as the blank one's bytes).
        Dim img1 As Image = GetImage(nIcon)
        If img1 Is Nothing Then
            Return Nothing
        End If
        Dim ret As Byte()
        Using ms As New MemoryStream
            img1.Save(ms, Type)
            ret = ms.ToArray
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' und ändert die Auflösung falls erforderlich (Qualität kann dabei leiden!!!)
    ''' Auflösung = 16x16 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="Width">gewünschte Auflösung</param>
    ''' <param name="Height">gewünschte Auflösung</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons16, _
        ByVal Width As Integer, ByVal Height As Integer, _
        ByVal Location As Point) As Image
        ' This overload does not scale. The picture is placed at its own size at Location on a
        ' Width x Height canvas, and anything outside the canvas is cut off.
        Dim img1 As Image = GetImage(nIcon)
        Try
            ' The canvas takes the pixel format of the source. If that format cannot be drawn on,
            ' or the resource is missing, the Catch returns an empty bitmap of the requested size.
            Dim bm1 As New System.Drawing.Bitmap(Width, Height, img1.PixelFormat)
            ' Matching the source DPI keeps DrawImage(image, Point) at one canvas pixel per source
            ' pixel. With a different DPI the picture would be drawn larger or smaller.
            bm1.SetResolution(img1.HorizontalResolution, img1.VerticalResolution)
            Using Graphic1 As Graphics = Graphics.FromImage(bm1)
                Graphic1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                Graphic1.DrawImage(img1, Location)
            End Using
            Return bm1
        Catch ex As Exception
            ' A Width or Height of zero or less also fails here, and that exception reaches the
            ' caller.
            Return New Bitmap(Width, Height)
        End Try
    End Function

    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' und ändert die Auflösung falls erforderlich (Qualität kann dabei leiden!!!)
    ''' Auflösung = 32x32 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="Width">gewünschte Auflösung</param>
    ''' <param name="Height">gewünschte Auflösung</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons32, _
        ByVal Width As Integer, ByVal Height As Integer, _
        ByVal Location As Point) As Image
        ' Same behaviour as the 16-pixel overload: placed at Location, not scaled, and an empty
        ' bitmap on failure.
        Dim img1 As Image = GetImage(nIcon)
        Try
            Dim bm1 As New System.Drawing.Bitmap(Width, Height, img1.PixelFormat)
            bm1.SetResolution(img1.HorizontalResolution, img1.VerticalResolution)
            Using Graphic1 As Graphics = Graphics.FromImage(bm1)
                Graphic1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                Graphic1.DrawImage(img1, Location)
            End Using
            Return bm1
        Catch ex As Exception
            Return New Bitmap(Width, Height)
        End Try
    End Function

    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' und ändert die Auflösung falls erforderlich (Qualität kann dabei leiden!!!)
    ''' Auflösung = 64x64 Pixel
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="Width">gewünschte Auflösung</param>
    ''' <param name="Height">gewünschte Auflösung</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons64, _
        ByVal Width As Integer, ByVal Height As Integer, _
        ByVal Location As Point) As Image
        ' Same behaviour as the 16-pixel overload: placed at Location, not scaled, and an empty
        ' bitmap on failure.
        Dim img1 As Image = GetImage(nIcon)
        Try
            Dim bm1 As New System.Drawing.Bitmap(Width, Height, img1.PixelFormat)
            bm1.SetResolution(img1.HorizontalResolution, img1.VerticalResolution)
            Using Graphic1 As Graphics = Graphics.FromImage(bm1)
                Graphic1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                Graphic1.DrawImage(img1, Location)
            End Using
            Return bm1
        Catch ex As Exception
            Return New Bitmap(Width, Height)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' und ändert die Auflösung falls erforderlich (Qualität kann dabei leiden!!!)
    ''' </summary>
    ''' <param name="nIcon">gewünschter Grafiktyp</param>
    ''' <param name="Width">gewünschte Auflösung</param>
    ''' <param name="Height">gewünschte Auflösung</param>
    ''' <returns>Image</returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons, _
        ByVal Width As Integer, ByVal Height As Integer, _
        ByVal Location As Point) As Image
        ' Same behaviour as the other Location overloads, for the combined icon ids.
        Dim img1 As Image = GetImage(nIcon)
        Try
            Dim bm1 As New System.Drawing.Bitmap(Width, Height, img1.PixelFormat)
            bm1.SetResolution(img1.HorizontalResolution, img1.VerticalResolution)
            Using Graphic1 As Graphics = Graphics.FromImage(bm1)
                Graphic1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                Graphic1.DrawImage(img1, Location)
            End Using
            Return bm1
        Catch ex As Exception
            Return New Bitmap(Width, Height)
        End Try
    End Function

    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' und zieht die Auflösung auf die gewünschte Größe
    ''' </summary>
    ''' <param name="nIcon">gewünschter Grafiktyp</param>
    ''' <param name="Width">gewünschte Auflösung</param>
    ''' <param name="Height">gewünschte Auflösung</param>
    ''' <returns>Image</returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons16, _
        ByVal Width As Integer, ByVal Height As Integer) As Image
        ' The picture is scaled with the aspect ratio kept, not stretched. A missing resource
        ' is scaled as its blank picture.
        Return ResizeImage(GetImage(nIcon), Width, Height)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' und zieht die Auflösung auf die gewünschte Größe
    ''' </summary>
    ''' <param name="nIcon">gewünschter Grafiktyp</param>
    ''' <param name="Width">gewünschte Auflösung</param>
    ''' <param name="Height">gewünschte Auflösung</param>
    ''' <returns>Image</returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons32, _
        ByVal Width As Integer, ByVal Height As Integer) As Image
        ' The picture is scaled with the aspect ratio kept. A missing resource makes ResizeImage
        ' throw.
        Return ResizeImage(GetImage(nIcon), Width, Height)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' und zieht die Auflösung auf die gewünschte Größe
    ''' </summary>
    ''' <param name="nIcon">gewünschter Grafiktyp</param>
    ''' <param name="Width">gewünschte Auflösung</param>
    ''' <param name="Height">gewünschte Auflösung</param>
    ''' <returns>Image</returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons64, _
        ByVal Width As Integer, ByVal Height As Integer) As Image
        ' The picture is scaled with the aspect ratio kept. A missing resource makes ResizeImage
        ' throw.
        Return ResizeImage(GetImage(nIcon), Width, Height)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' und zieht die Auflösung auf die gewünschte Größe
    ''' </summary>
    ''' <param name="nIcon">gewünschter Grafiktyp</param>
    ''' <param name="Width">gewünschte Auflösung</param>
    ''' <param name="Height">gewünschte Auflösung</param>
    ''' <returns>Image</returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons, _
        ByVal Width As Integer, ByVal Height As Integer) As Image
        ' The picture is scaled with the aspect ratio kept. A missing resource makes ResizeImage
        ' throw.
        Return ResizeImage(GetImage(nIcon), Width, Height)
    End Function

#Region "Ressource - Ersatzicons"
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons19) As Image
        Return GetRessourceImage(nIcon, 19)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Icon zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIcon(ByVal nIcon As eIcons19) As Icon
        Return GetRessourceIcon(nIcon, 19)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Array zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="Type">Gruppe: Mime-Type</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetArray(ByVal nIcon As eIcons19, ByVal Type As ImageFormat) As Byte()
        ' The image is returned as encoded bytes (a missing picture as the blank one's bytes).
        Dim img1 As Image = GetImage(nIcon)
        If img1 Is Nothing Then
            Return Nothing
        End If
        Dim ret As Byte()
        Using ms As New MemoryStream
            img1.Save(ms, Type)
            ret = ms.ToArray
        End Using
        Return ret
    End Function
#End Region

#Region "Ressource - Combiniert"
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Image zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetImage(ByVal nIcon As eIcons) As Image
        ' The value of eIcons is the numeric resource id, for example information gives "_4001".
        Return GetRessourceImage(nIcon)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Icon zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetIcon(ByVal nIcon As eIcons) As Icon
        Return GetRessourceIcon(nIcon)
    End Function
    ''' <summary>
    ''' Gibt die angeforderte Grafik als Array zurück
    ''' </summary>
    ''' <param name="nIcon"></param>
    ''' <param name="Type">Gruppe: Mime-Type</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetArray(ByVal nIcon As eIcons, ByVal Type As ImageFormat) As Byte()
        ' The image is returned as encoded bytes (a missing picture as the blank one's bytes).
        Dim img1 As Image = GetImage(nIcon)
        If img1 Is Nothing Then
            Return Nothing
        End If
        Dim ret As Byte()
        Using ms As New MemoryStream
            img1.Save(ms, Type)
            ret = ms.ToArray
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' Gibt ein Icon (Auflösung 16 x 16 Pixel) für die angegebene Dateiendung zurück
    ''' </summary>
    ''' <param name="nIcon">Dateiendung</param>
    ''' <returns>Image</returns>
    ''' <remarks></remarks>
    Public Function GetMimeImage(ByVal nIcon As eMimeTypeIcons) As Image
        ' The lower-cased description is the resource name. A member without a description uses
        ' its lower-cased member name instead.
        Return GetRessourceImage(GetEnumDescription(nIcon).ToLower)
    End Function
    ''' <summary>
    ''' Gibt ein Icon (Auflösung 16 x 16 Pixel) für die angegebene Dateiendung zurück
    ''' </summary>
    ''' <param name="sExtension">Datei-Extension</param>
    ''' <returns>Image</returns>
    ''' <remarks></remarks>
    Public Function GetMimeImage(ByVal sExtension As String) As Image
        ' Every dot is removed, so ".PDF" becomes "pdf" and "tar.gz" becomes "targz". A Nothing
        ' extension throws and is not caught.
        Return GetRessourceImage(sExtension.ToLower.Replace(".", ""))
    End Function
    ''' <summary>
    ''' Gibt ein Icon (Auflösung 16 x 16 Pixel) für die angegebene Dateiendung zurück
    ''' </summary>
    ''' <param name="nIcon">Dateiendung</param>
    ''' <returns>Icon</returns>
    ''' <remarks></remarks>
    Public Function GetMimeIcon(ByVal nIcon As eMimeTypeIcons) As Icon
        ' Uses the same name rule as GetMimeImage, so icon and image always match.
        Return GetRessourceIcon(GetEnumDescription(nIcon).ToLower)
    End Function
    ''' <summary>
    ''' Gibt ein Icon (Auflösung 16 x 16 Pixel) für die angegebene Dateiendung zurück
    ''' </summary>
    ''' <param name="sExtension">Datei-Extension</param>
    ''' <returns>Icon</returns>
    ''' <remarks></remarks>
    Public Function GetMimeIcon(ByVal sExtension As String) As Icon
        ' Uses the same dot removal and lower-casing as GetMimeImage.
        Return GetRessourceIcon(sExtension.ToLower.Replace(".", ""))
    End Function
    ''' <summary>
    ''' Gibt ein Icon (Auflösung 16 x 16 Pixel) für die angegebene Dateiendung als byte-Array zurück
    ''' </summary>
    ''' <param name="sExtension">Datei-Extension</param>
    ''' <param name="Type">MimeType</param>
    ''' <returns>Byte-Array</returns>
    ''' <remarks></remarks>
    Public Function GetMimeArray(ByVal sExtension As String, ByVal Type As ImageFormat) As Byte()
        Dim img1 As Image
        Dim ms As New MemoryStream
        ' The extension's own picture is tried first. If there is none, the generic document
        ' picture is used, so unknown extensions still get bytes.
        img1 = GetMimeImage(sExtension)
        If Not img1 Is Nothing Then
            img1.Save(ms, Type)
            ms.Flush()
            Return ms.ToArray
        End If

        ' Nothing is reached only when the fallback picture is missing as well.
        img1 = GetImage(eIcons16.NewDocument)
        If Not img1 Is Nothing Then
            img1.Save(ms, Type)
            ms.Flush()
            Return ms.ToArray
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Gibt eine MimeTypeList aus den Ressourcen zurück
    ''' </summary>
    ''' <returns>List(Of String)</returns>
    ''' <remarks></remarks>
    Public Shared Function GetMimeTypeList() As System.Collections.Generic.List(Of String)
        Dim tmpTypeList As New System.Collections.Generic.List(Of String)

        ' Enum.GetValues returns the values sorted by numeric value, not in declaration order.
        ' This list has the same order as the image list.
        For Each enumValue As eMimeTypeIcons In [Enum].GetValues(GetType(eMimeTypeIcons))
            tmpTypeList.Add(GetEnumDescription(enumValue))
        Next

        Return tmpTypeList

    End Function
    ''' <summary>
    ''' Built on first use and then reused for the lifetime of this instance.
    ''' </summary>
    Private _MimeTypeImageList As ImageList = Nothing
    ''' <summary>
    ''' Gibt eine ImageList mit sortierten MimeType-Icons zurück
    ''' </summary>
    ''' <returns>Imagelist</returns>
    ''' <remarks></remarks>
    Public Function GetMimeTypeImageList() As ImageList
        ' Every caller of this instance receives the same ImageList object.
        If _MimeTypeImageList Is Nothing Then
            _MimeTypeImageList = New ImageList
            With _MimeTypeImageList
                ' Pictures that are not 16x16 are scaled to this size by the ImageList.
                .ColorDepth = ColorDepth.Depth32Bit
                .ImageSize = New Size(16, 16)
            End With
            For Each enumValue As eMimeTypeIcons In [Enum].GetValues(GetType(eMimeTypeIcons))
                ' Images are keyed by the description as written, not lower-cased. Their index
                ' follows Enum.GetValues order.
                _MimeTypeImageList.Images.Add(GetEnumDescription(enumValue), GetMimeImage(enumValue))
            Next
            ' This entry is always last. Its index equals the number of enum values, which is what
            ' the index lookups return when nothing matches.
            _MimeTypeImageList.Images.Add("unknow", GetImage(eIcons16.NewDocument))
        End If
        Return _MimeTypeImageList
    End Function
    ''' <summary>
    ''' Gibt den Index des MimeType-Icons in der MimeTypeImagelist zurück
    ''' </summary>
    ''' <param name="sExtension">Dateiextension, z.B. "*.pdf"</param>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Function GetMimeTypeImageListIndex(ByVal sExtension As String) As Integer
        ' Counts positions in the same order that GetMimeTypeImageList adds images, so the result
        ' is a valid index into that list.
        Dim i As Integer = 0
        For Each enumValue As eMimeTypeIcons In [Enum].GetValues(GetType(eMimeTypeIcons))
            ' Both sides are compared after trimming and lower-casing, and all dots are removed
            ' from the argument, so ".PDF " matches "pdf".
            If GetEnumDescription(enumValue).Trim.ToLower = sExtension.Replace(".", "").Trim.ToLower Then
                Return i
            End If
            i += 1
        Next
        ' When nothing matches, the result is the index of the "unknow" fallback image.
        Return i
    End Function
    ''' <summary>
    ''' Gibt den Index des MimeType-Icons in der MimeTypeImagelist zurück
    ''' </summary>
    ''' <param name="nIcon">Mime-Type</param>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Function GetMimeTypeImageListIndex(ByVal nIcon As eMimeTypeIcons) As Integer
        ' Counts positions in the same order that GetMimeTypeImageList adds images.
        Dim i As Integer = 0
        For Each enumValue As eMimeTypeIcons In [Enum].GetValues(GetType(eMimeTypeIcons))
            If enumValue = nIcon Then
                Return i
            End If
            i += 1
        Next
        ' A value that is not a declared member gets the fallback index.
        Return i
    End Function
#End Region

    ''' <summary>The blank picture of a size, for a lookup that has no picture (never Nothing). A new bitmap has no
    ''' resolution under Mono, so it takes the screen's, as a loaded picture has (callers copy it with SetResolution).</summary>
    Private Shared Function Blank(ByVal Width As Integer, ByVal Height As Integer) As System.Drawing.Image
        Dim Picture As New System.Drawing.Bitmap(Width, Height)
        Picture.SetResolution(96, 96)
        Return Picture
    End Function

End Class
