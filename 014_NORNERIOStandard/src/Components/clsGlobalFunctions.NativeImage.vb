' Part of clsGlobalFunctions, plus image helpers declared beside it in the same namespace. A
' run-time probe loads comctl32 through kernel32 to see whether TaskDialogIndirect is exported,
' and two enums supply button results and icon codes for task dialogs. The shapefile helpers take
' the directory and base name from a path and copy or delete each known sidecar extension that
' exists. The OpenDocument overloads hand a file to Process.Start. clsImage resizes, thumbnails,
' rotates and byte-converts images: ResizeImage and ThumbImage dispose the caller's image and
' replace it through ByRef, while RotateImage only replaces the reference.
Imports Microsoft.Win32
Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices


Namespace Components
Partial Public Class clsGlobalFunctions


#Region "TaskDialogs"
    ''' <summary>
    ''' Holds thin kernel32 P/Invoke declarations, used only to probe a DLL export at run time
    ''' without linking to it statically.
    ''' </summary>
    Public Class Native
        ''' <summary>
        ''' CharSet Auto picks the Unicode entry point on Windows NT. SetLastError lets a caller
        ''' read Marshal.GetLastWin32Error after a failed load, which is signalled by IntPtr.Zero.
        ''' </summary>
        <DllImport("kernel32", CharSet:=CharSet.Auto, SetLastError:=True)>
        Public Shared Function LoadLibrary(lpFileName As String) As IntPtr
        End Function

        ''' <summary>
        ''' No CharSet is given, so the export name is marshalled as ANSI, which matches
        ''' GetProcAddress having only an ANSI form.
        ''' </summary>
        <DllImport("kernel32", SetLastError:=True)>
        Public Shared Function GetProcAddress(hModule As IntPtr, procName As String) As IntPtr
        End Function

        ''' <summary>
        ''' Releases the reference that LoadLibrary added to the module.
        ''' </summary>
        <DllImport("kernel32", SetLastError:=True)>
        Public Shared Function FreeLibrary(hModule As IntPtr) As Boolean
        End Function

        ''' <summary>
        ''' Returns True only when the comctl32 that LoadLibrary resolves for this process exports
        ''' TaskDialogIndirect, so the result depends on which comctl32 version the process loads.
        ''' </summary>
        Public Shared Function IsTaskDialogAvailable() As Boolean
            Const [lib] As String = "comctl32.dll"
            Const proc As String = "TaskDialogIndirect"

            ' Without Windows (Mono) there is no comctl32 to ask: the TaskDialog library draws its own dialog.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Return True
            ' The Unix branch returns before this call, so kernel32 is never called there.
            Dim Library As IntPtr = LoadLibrary([lib])

            ' A zero handle means the load failed, and there is nothing to release, so FreeLibrary
            ' is skipped.
            If Library = IntPtr.Zero Then
                Return False
            Else
                ' Finally balances each successful load with exactly one FreeLibrary, even if
                ' GetProcAddress throws.
                Try
                    ' Only whether the export exists matters. The pointer is thrown away and would
                    ' not be usable after FreeLibrary anyway.
                    Return GetProcAddress(Library, proc) <> IntPtr.Zero
                Finally
                    FreeLibrary(Library)
                End Try
            End If
        End Function
    End Class

    ''' <summary>
    ''' Values 1, 2, 4, 6, 7 and 8 equal the Win32 dialog result IDs IDOK, IDCANCEL, IDRETRY, IDYES,
    ''' IDNO and IDCLOSE. OwnerError lies outside that set.
    ''' </summary>
    Public Enum AKTaskDialogCommonButtons
        OwnerError = -1
        OK = 1
        Cancel = 2
        Retry = 4
        Yes = 6
        No = 7
        Close = 8
    End Enum

    ''' <summary>
    ''' Warning, Error, Information and Shield are the 16-bit forms of the task dialog's predefined
    ''' icon IDs (-1 to -4). None = 0 requests no icon. The added members continue counting down by
    ''' one from &amp;HFFFB.
    ''' </summary>
    Public Enum AKTaskDialogMainIcon
        [Error] = &HFFFE
        Information = &HFFFD
        None = 0
        Shield = &HFFFC
        Warning = &HFFFF

        'Zusatz für Win10, Win11 (Standard.NET)
        Shield_Admin_Blue = &HFFFB
        Shield_Warning_Yellow = &HFFFA
        Shield_Stop_Red = &HFFF9
        Shield_OK_Green = &HFFF8
        Shield_Admin_Gray = &HFFF7
    End Enum

#End Region

#Region "DateiManagement"
    ''' <summary>
    ''' Copies every existing companion file of a shapefile and overwrites targets; missing ones are
    ''' skipped. Both extensions are ignored. For example, Source "C:\a\roads.shp" and Target
    ''' "D:\b\new.dbf" copy roads.shp→new.shp, roads.dbf→new.dbf and so on. The target directory
    ''' must already exist. Any failure returns False, and files copied before it stay copied.
    ''' </summary>
    Public Shared Function CopyShapeFile(SourcePath As String, TargetPath As String) As Boolean
        Try
            ' A blank path means nothing to do, so it returns True. Nothing throws inside the Try
            ' and yields False.
            If SourcePath.Trim = "" Then Return True
            If TargetPath.Trim = "" Then Return True

            If File.Exists(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shp") Then File.Copy(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shp", System.IO.Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".shp", True)
            If File.Exists(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".dbf") Then File.Copy(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".dbf", System.IO.Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".dbf", True)
            If File.Exists(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shx") Then File.Copy(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shx", System.IO.Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".shx", True)
            If File.Exists(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".prj") Then File.Copy(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".prj", System.IO.Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".prj", True)

            If File.Exists(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".sbn") Then File.Copy(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".sbn", System.IO.Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".sbn", True)
            If File.Exists(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".sbx") Then File.Copy(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".sbx", System.IO.Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".sbx", True)

            ' GetFileNameWithoutExtension strips only the last extension, so the double extension
            ' ".shp.xml" is appended directly to the base name.
            If File.Exists(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shp.xml") Then File.Copy(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".shp.xml", System.IO.Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".shp.xml", True)
            If File.Exists(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".qmd") Then File.Copy(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".qmd", System.IO.Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".qmd", True)
            If File.Exists(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".cpg") Then File.Copy(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".cpg", System.IO.Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".cpg", True)
            If File.Exists(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".qix") Then File.Copy(System.IO.Path.GetDirectoryName(SourcePath) & "\" & Path.GetFileNameWithoutExtension(SourcePath) & ".qix", System.IO.Path.GetDirectoryName(TargetPath) & "\" & Path.GetFileNameWithoutExtension(TargetPath) & ".qix", True)

            ' True also when no source file existed at all.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The parameter name shadows System.IO.Path, which is why every Path helper here is fully
    ''' qualified. The naming rule is the same as in CopyShapeFile, with each existing sidecar
    ''' deleted.
    ''' </summary>
    Public Shared Function DeleteShapeFile(Path As String) As Boolean
        ' This check runs before the Try, so Nothing throws to the caller instead of returning
        ' False. A blank path returns True.
        If Path.Trim = "" Then Return True

        Try
            ' For a bare name such as "roads.shp", GetDirectoryName gives "". Combining with "."
            ' turns the built paths into ".\roads.shp" in the current directory rather than
            ' "\roads.shp" at the drive root.
            If System.IO.Path.GetDirectoryName(Path) = "" Then Path = System.IO.Path.Combine(".", Path)
            If File.Exists(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".shp") Then File.Delete(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".shp")
            If File.Exists(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".dbf") Then File.Delete(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".dbf")
            If File.Exists(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".shx") Then File.Delete(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".shx")
            If File.Exists(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".prj") Then File.Delete(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".prj")

            If File.Exists(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".sbn") Then File.Delete(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".sbn")
            If File.Exists(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".sbx") Then File.Delete(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".sbx")

            If File.Exists(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".shp.xml") Then File.Delete(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".shp.xml")
            If File.Exists(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".qmd") Then File.Delete(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".qmd")
            If File.Exists(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".cpg") Then File.Delete(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".cpg")
            If File.Exists(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".qix") Then File.Delete(System.IO.Path.GetDirectoryName(Path) & "\" & System.IO.Path.GetFileNameWithoutExtension(Path) & ".qix")

            ' True even if nothing existed. A locked file makes it return False, with the earlier
            ' deletions already done.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "ValidateNumber" 'Zahlen als Integer und Double gültig??
#End Region

#Region "Mail versenden"
#End Region

    ''' <summary>
    ''' Startzeit is a nullable Date, so a missing start time is Nothing rather than a default date.
    ''' </summary>
    Structure udtBuildStatus 'Setup.dll
        Dim Computer As String
        Dim Username As String
        Dim Startzeit As Date?
    End Structure

    ''' <summary>
    ''' Starts ProgramFile with the document wrapped in double quotes, so a path with spaces stays
    ''' one argument: C:\My Docs\a.pdf becomes "C:\My Docs\a.pdf". True means only that the start
    ''' succeeded; the process is not awaited. Any exception, such as a missing program, gives
    ''' False.
    ''' </summary>
    Public Shared Function OpenDocument(ProgramFile As String, DocumentFile As String) As Boolean
        Try
            Dim PStartI As New ProcessStartInfo
            With PStartI
                .FileName = ProgramFile
                .Arguments = Chr(34) & DocumentFile & Chr(34)
                ' A verb only takes effect when UseShellExecute is True, which is the default on
                ' .NET Framework but not on .NET Core.
                .Verb = "open"
            End With

            Process.Start(PStartI)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes the document itself as FileName, so the shell's "open" verb picks the associated
    ''' program.
    ''' </summary>
    Public Shared Function OpenDocument(DocumentFile As String) As Boolean
        Try
            Dim PStartI As New ProcessStartInfo
            With PStartI
                .FileName = DocumentFile
                .Verb = "open"
            End With

            Process.Start(PStartI)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class

#Region "Imagefunktionen ACCU.dll" 'Enthält das in der Standard.net Erstellungsklasse verwendet Klassen

#Region "ToString"
#End Region

#Region "ToMehrsprachig"
#End Region

    ''' <summary>
    ''' Image helpers. The sizing methods share one rule for a missing width or height: it is
    ''' derived from the other to keep the aspect ratio.
    ''' </summary>
    Public Class clsImage 'Enthält Funktionen zum Bildbearbeiten
        ''' <summary>
        ''' If both sizes are ≤0, the image is left unchanged. If one is ≤0, it is derived. For
        ''' example, 800×600 with width 0 and height 300 gives 600/300 = 2, so width = 800/2 = 400.
        ''' If both are given, the image is stretched to exactly that size.
        ''' </summary>
        Public Sub ResizeImage(ByRef oImg As Image, ByVal width As Integer, ByVal height As Integer, ByVal InterpolationMode As System.Drawing.Drawing2D.InterpolationMode, ByVal SmoothingMode As System.Drawing.Drawing2D.SmoothingMode, ByVal CompositingQuality As System.Drawing.Drawing2D.CompositingQuality)
            If width <= 0 AndAlso height <= 0 Then Exit Sub
            If width <= 0 OrElse height <= 0 Then
                If width <= 0 Then
                    width = CInt(oImg.Width / (oImg.Height / height))
                ElseIf height <= 0 Then
                    height = CInt(oImg.Height / (oImg.Width / width))
                End If
            End If

            ' Graphics.FromImage cannot draw on indexed pixel formats, so an indexed input throws
            ' here, with the original still intact.
            Dim dispImage As New Bitmap(width, height, oImg.PixelFormat)

            Dim g As Graphics = Graphics.FromImage(dispImage)
            g.CompositingQuality = CompositingQuality
            g.SmoothingMode = SmoothingMode
            g.InterpolationMode = InterpolationMode

            Dim rect As New Rectangle(0, 0, width, height)

            g.DrawImage(oImg, rect)
            g.Dispose()

            ' The original is disposed only after its pixels have been drawn into dispImage. Other
            ' references to it become unusable.
            If Not oImg Is Nothing Then oImg.Dispose()
            oImg = Nothing

            oImg = dispImage
        End Sub

        ''' <summary>
        ''' Uses the same sizing rule as ResizeImage. GetThumbnailImage may scale an embedded
        ''' thumbnail when the source has one, so large results can look coarse.
        ''' </summary>
        Public Sub ThumbImage(ByRef oImg As Image, ByVal width As Integer, ByVal height As Integer)
            If width <= 0 AndAlso height <= 0 Then Exit Sub
            If width <= 0 OrElse height <= 0 Then
                If width <= 0 Then
                    width = CInt(oImg.Width / (oImg.Height / height))
                ElseIf height <= 0 Then
                    height = CInt(oImg.Height / (oImg.Width / width))
                End If
            End If

            ' The abort callback is unused in GDI+, so Nothing is passed for it and for its data
            ' pointer.
            Dim NewImage As Image = oImg.GetThumbnailImage(width, height, Nothing, Nothing)

            If Not oImg Is Nothing Then oImg.Dispose()
            oImg = Nothing
            oImg = NewImage
        End Sub

        ''' <summary>
        ''' The encoding is chosen by Bildformat. ToArray returns only the written bytes, not the
        ''' stream's spare capacity.
        ''' </summary>
        Public Function Image2ByteArray(ByVal Image As System.Drawing.Image, ByVal Bildformat As System.Drawing.Imaging.ImageFormat) As Byte()
            Dim ms As New MemoryStream()
            Image.Save(ms, Bildformat)
            ms.Flush()
            Return ms.ToArray()
        End Function

        ''' <summary>
        ''' Invalid image data returns Nothing. The stream is deliberately not disposed because GDI+
        ''' needs it open for as long as the returned Image lives.
        ''' </summary>
        Public Function ByteArray2Image(ByVal ByAr As Byte()) As Image
            Dim ms As New IO.MemoryStream(ByAr)
            Try
                Return Image.FromStream(ms)
            Catch ex As Exception
                Return Nothing 'Keine gültige Bilddatei
            End Try
        End Function

        ''' <summary>
        ''' 90, 180 and 270 use the exact RotateFlip on a copy. Every other value, including 0 and
        ''' negatives, goes to RotateImageInt in clockwise degrees. The previous image is never
        ''' disposed here; whoever holds it keeps ownership.
        ''' </summary>
        Public Sub RotateImage(ByRef oImg As Image, ByVal Rotation As Integer)
            Select Case Rotation
                Case 90
                    Dim bmpimage As New Bitmap(oImg)
                    bmpimage.RotateFlip(RotateFlipType.Rotate90FlipNone)
                    oImg = bmpimage
                Case 180
                    Dim bmpimage As New Bitmap(oImg)
                    bmpimage.RotateFlip(RotateFlipType.Rotate180FlipNone)
                    oImg = bmpimage
                Case 270
                    Dim bmpimage As New Bitmap(oImg)
                    bmpimage.RotateFlip(RotateFlipType.Rotate270FlipNone)
                    oImg = bmpimage
                Case Else
                    Dim bmpimage As New Bitmap(oImg)
                    oImg = RotateImageInt(bmpimage, Rotation)
                    bmpimage.Dispose()
            End Select
        End Sub

        ''' <summary>
        ''' The rectangle 0,0,px,py is rotated by a Matrix, and its bounds size the canvas. The
        ''' drawing transform then rotates first and translates by −X,−Y after, because
        ''' RotateTransform prepends. For example, 100×50 at 90° maps (x,y) to (−y,x), giving bounds
        ''' X=−50, Y=0, 50×100. The canvas is 50×100, shifted by +50.
        ''' </summary>
        Public Function RotateImageInt(bmpimage As Bitmap, angle As Single) As Bitmap
            Dim bmp As Bitmap
            Dim graphic As Graphics
            Dim px As Integer
            Dim py As Integer
            Dim bounds As RectangleF
            Dim pixelFormat As System.Drawing.Imaging.PixelFormat = Nothing

            px = bmpimage.Width
            py = bmpimage.Height
            pixelFormat = bmpimage.PixelFormat

            ' Draws into a fresh same-format copy, which is rotated and disposed at the end,
            ' leaving the caller's bitmap untouched.
            bmp = New Bitmap(px, py, pixelFormat)
            graphic = Graphics.FromImage(bmp)
            graphic.DrawImageUnscaled(bmpimage, 0, 0)
            graphic.Dispose()

            Dim skew_img_path As New System.Drawing.Drawing2D.GraphicsPath

            skew_img_path.AddRectangle(New RectangleF(0, 0, px, py))
            Dim skew_img_mat As New System.Drawing.Drawing2D.Matrix
            skew_img_mat.Rotate(angle)
            bounds = skew_img_path.GetBounds(skew_img_mat)

            ' Convert.ToInt32 rounds the fractional bounds; for example, 100×100 at 45° gives
            ' about 141.42, which becomes 141. Pixels outside the rotated image keep the bitmap's
            ' initial zero value, which is transparent in alpha formats and black otherwise.
            Dim bmpRtn As New Bitmap(Convert.ToInt32(bounds.Width), Convert.ToInt32(bounds.Height), pixelFormat)

            graphic = Graphics.FromImage(bmpRtn)
            graphic.TranslateTransform(-bounds.X, -bounds.Y)
            graphic.RotateTransform(angle)
            graphic.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
            graphic.DrawImageUnscaled(bmp, 0, 0)
            graphic.Dispose()

            bmp.Dispose()
            Return bmpRtn
        End Function

    End Class 'Enthält Funktionen zum Bildbearbeiten

    ''' <summary>
    ''' Pairs an image with a string key and a placement. Position defaults to 10,10. Neither
    ''' constructor sets Size, so it stays 0×0 until assigned. The image is stored by reference.
    ''' </summary>
    Public Class clsImageItemImage
        Public Property Image As System.Drawing.Image
        Public Property Position As New System.Drawing.Point(10, 10)
        Public Property Key As String = ""
        Public Property [Size] As System.Drawing.Size

        Public Sub New(Key As String)
            Me.Key = Key
        End Sub

        Public Sub New(Key As String, Image As System.Drawing.Image, Position As System.Drawing.Point)
            Me.Key = Key
            Me.Image = Image
            Me.Position = Position
        End Sub

    End Class

    ''' <summary>
    ''' Defaults are Arial 12 Regular in GraphicsUnit.Pixel (12 pixels whatever the DPI), black, at
    ''' 10,10. Size stays 0×0 unless set.
    ''' </summary>
    Public Class clsImageItemText
        Public Property Text As String = ""
        Public Property Font As New System.Drawing.Font("Arial", 12, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel)
        Public Property Color As System.Drawing.Color = System.Drawing.Color.Black
        Public Property Position As New System.Drawing.Point(10, 10)
        Public Property Key As String = ""
        Public Property [Size] As System.Drawing.Size

        Public Sub New(Key As String)
            Me.Key = Key
        End Sub

        ''' <summary>
        ''' Replaces the default font with the given one.
        ''' </summary>
        Public Sub New(Key As String, Text As String, Font As System.Drawing.Font, Color As System.Drawing.Color, Position As System.Drawing.Point)
            Me.Key = Key
            Me.Text = Text
            Me.Font = Font
            Me.Color = Color
            Me.Position = Position
        End Sub

    End Class

#End Region
End Namespace
