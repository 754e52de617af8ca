' Lays out queued text labels on a grid of equal cells across the pages of a PDF file. All layout
' settings except the start cell are kept per application title through a registry helper and are
' read fresh on every property access. Callers queue texts with AddItem, may let the user edit the
' settings in a dialog through ShowAssistent, and then call SavePDFDocument. It fills cells from
' RowIndex/ColumnIndex onward and leaves those two pointing at the next free cell, or at the top
' left cell if a page was just filled.
Namespace Components
Public Class clsEtiketten
#Region "Kopfdaten"
    Const cRegistryName = "Components.clsEtiketten"
#End Region
#Region "Eingenschaften"
    ''' <summary>
    ''' Queued label texts, drawn in insertion order; SavePDFDocument does not clear them, so a
    ''' second save draws them again.
    ''' </summary>
    Private _Items As New List(Of String)
    Private _FileName As String = ""
    Private _Reg As New NORNERIO.Standard.BaseClasses.clsRegistry
    ''' <summary>
    ''' Zero-based cell position for the next label; unlike the other layout values it lives only in
    ''' memory and is advanced by SavePDFDocument.
    ''' </summary>
    Public Property RowIndex As Integer = 0
    Public Property ColumnIndex As Integer = 0
    ''' <summary>
    ''' An empty AppTitle makes the getter return "" (so SavePDFDocument returns False) and makes
    ''' the setter drop the value silently; the other stored settings follow the same rule with 0 as
    ''' the getter result.
    ''' </summary>
    Public Property FileName As String
        Get
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return ""
            Return _Reg.Get34uFormSetting(AppTitle, cRegistryName, "FileName", "")
        End Get
        Set(ByVal value As String)
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return
            _Reg.Save34uFormSetting(AppTitle, cRegistryName, "FileName", value)
        End Set
    End Property
    Public Property AppTitle As String = ""
    ''' <summary>
    ''' Fixed colour used for every label's text.
    ''' </summary>
    Public ReadOnly Property FontColor As Color
        Get
            Return Color.Black
        End Get
    End Property
    ''' <summary>
    ''' Defaults to 10 when nothing has been stored for this application title.
    ''' </summary>
    Public Property FontSize As Integer
        Get
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return 0
            Return _Reg.Get34uFormSetting(AppTitle, cRegistryName, "FontSize", "10")
        End Get
        Set(ByVal value As Integer)
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return
            _Reg.Save34uFormSetting(AppTitle, cRegistryName, "FontSize", value.ToString)
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 0; with 0 stored, every label wraps to a new row in SavePDFDocument because
    ''' ColumnIndex + 1 &gt; 0 always holds.
    ''' </summary>
    Public Property NumColumns As Integer
        Get
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return 0
            Return _Reg.Get34uFormSetting(AppTitle, cRegistryName, "NumColumns", "0")
        End Get
        Set(ByVal value As Integer)
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return
            _Reg.Save34uFormSetting(AppTitle, cRegistryName, "NumColumns", value.ToString)
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 0; with 0 stored, the page-break check passes after every label, so each label
    ''' except the last starts a new page.
    ''' </summary>
    Public Property NumRows As Integer
        Get
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return 0
            Return _Reg.Get34uFormSetting(AppTitle, cRegistryName, "NumRows", "0")
        End Get
        Set(ByVal value As Integer)
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return
            _Reg.Save34uFormSetting(AppTitle, cRegistryName, "NumRows", value.ToString)
        End Set
    End Property
    Public Property MarginTop As Integer
        Get
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return 0
            Return _Reg.Get34uFormSetting(AppTitle, cRegistryName, "MarginTop", "0")
        End Get
        Set(ByVal value As Integer)
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return
            _Reg.Save34uFormSetting(AppTitle, cRegistryName, "MarginTop", value.ToString)
        End Set
    End Property
    Public Property MarginLeft As Integer
        Get
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return 0
            Return _Reg.Get34uFormSetting(AppTitle, cRegistryName, "MarginLeft", "0")
        End Get
        Set(ByVal value As Integer)
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return
            _Reg.Save34uFormSetting(AppTitle, cRegistryName, "MarginLeft", value.ToString)
        End Set
    End Property
    Public Property PaddingTop As Integer
        Get
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return 0
            Return _Reg.Get34uFormSetting(AppTitle, cRegistryName, "PaddingTop", "0")
        End Get
        Set(ByVal value As Integer)
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return
            _Reg.Save34uFormSetting(AppTitle, cRegistryName, "PaddingTop", value.ToString)
        End Set
    End Property
    Public Property PaddingLeft As Integer
        Get
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return 0
            Return _Reg.Get34uFormSetting(AppTitle, cRegistryName, "PaddingLeft", "0")
        End Get
        Set(ByVal value As Integer)
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return
            _Reg.Save34uFormSetting(AppTitle, cRegistryName, "PaddingLeft", value.ToString)
        End Set
    End Property
    Public Property Width As Integer
        Get
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return 0
            Return _Reg.Get34uFormSetting(AppTitle, cRegistryName, "Width", "0")
        End Get
        Set(ByVal value As Integer)
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return
            _Reg.Save34uFormSetting(AppTitle, cRegistryName, "Width", value.ToString)
        End Set
    End Property
    Public Property Height As Integer
        Get
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return 0
            Return _Reg.Get34uFormSetting(AppTitle, cRegistryName, "Height", "0")
        End Get
        Set(ByVal value As Integer)
            If (AppTitle.Trim = "" Or cRegistryName.Trim = "") Then Return
            _Reg.Save34uFormSetting(AppTitle, cRegistryName, "Height", value.ToString)
        End Set
    End Property
#End Region
#Region "Funktionen"
    Public Sub New(ByVal AppTitle As String)
        Me.AppTitle = AppTitle
    End Sub

    ''' <summary>
    ''' Always returns True; the text is only queued until SavePDFDocument draws it.
    ''' </summary>
    Public Function AddItem(ByVal Text As String) As Boolean
        _Items.Add(Text)
        Return True
    End Function
    Public Function ClearItems() As Boolean
        _Items.Clear()
        Return True
    End Function
    Public Function CountItems() As Integer
        Return _Items.Count
    End Function

    ''' <summary>
    ''' Copies the current settings into the dialog and writes them back only when the user confirms
    ''' with OK; on any other result nothing changes and False is returned.
    ''' </summary>
    Public Function ShowAssistent() As Boolean
        Using frm As New Forms.frmCreateEtiketten
        With frm
            .AppTitle = AppTitle
            .FileName = FileName
            .Breite = Width
            .Hoehe = Height
            .NumColumns = NumColumns
            .NumRows = NumRows
            ' The dialog counts rows and columns from 1, so ColumnIndex 0 appears as column 1 and
            ' is converted back with - 1 on OK.
            .StartColumn = ColumnIndex + 1
            .StartRow = RowIndex + 1
            .MarginLeft = MarginLeft
            .MarginTop = MarginTop
            .PaddingLeft = PaddingLeft
            .PaddingTop = PaddingTop
            .FontSize = FontSize
            ' Returning here still disposes the form because the return leaves the Using block.
            If (.ShowDialog <> DialogResult.OK) Then Return False
            FileName = .FileName
            Width = .Breite
            Height = .Hoehe
            NumColumns = .NumColumns
            NumRows = .NumRows
            ColumnIndex = .StartColumn - 1
            RowIndex = .StartRow - 1
            MarginLeft = .MarginLeft
            MarginTop = .MarginTop
            PaddingLeft = .PaddingLeft
            PaddingTop = .PaddingTop
            FontSize = .FontSize
            Return True
        End With
        End Using
    End Function
    ''' <summary>
    ''' Returns False when no file name is stored or when the old file is still present after
    ''' deletion; otherwise the result depends on whether the saved file exists afterwards.
    ''' </summary>
    Public Function SavePDFDocument() As Boolean
        If (FileName.Trim = "") Then Return False
        If (IO.File.Exists(FileName)) Then IO.File.Delete(FileName)
        If (IO.File.Exists(FileName)) Then Return False

        Dim PDFx As PDF.SyncfusionPDF.PDFDocument = Nothing
        PDFx = New NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument(0, 0, 0, 0)

        With PDFx
            .AddAdressBoxLines = False
            .AddPfalzMarkers = False
        End With

        ' A single Helvetica font sized by FontSize is shared by every label.
        Dim f As Syncfusion.Pdf.Graphics.PdfFont = New Syncfusion.Pdf.Graphics.PdfStandardFont(Syncfusion.Pdf.Graphics.PdfFontFamily.Helvetica, CType(FontSize, Single), Syncfusion.Pdf.Graphics.PdfFontStyle.Regular)
        Dim Drawn As Integer = 0
        For Each TextX In _Items
            ' Text origin is the cell corner plus padding; for example MarginLeft 10, Width 70,
            ' ColumnIndex 2, PaddingLeft 3 give x = 10 + 140 + 3 = 153.
            Dim x, y As Integer
            x = MarginLeft
            x += Width * ColumnIndex
            x += PaddingLeft

            y = MarginTop
            y += Height * RowIndex
            y += PaddingTop

            ' Cell corner without padding; with the same numbers rx = 150.
            Dim rx, ry As Integer
            rx = MarginLeft
            rx += Width * ColumnIndex
            ry = MarginTop
            ry += Height * RowIndex

            ' Fills the whole cell in white before its text is drawn, using the unpadded corner
            ' and the full cell size.
            PDFx.DrawRect(rx, ry, Width, Height, Color.White, 0, Color.White)

            PDFx.DrawText(TextX, f, FontColor, x, y)
            Drawn += 1

            ' Moves one cell to the right and wraps to the next row once the index reaches
            ' NumColumns; with NumColumns 3, indices 0, 1 and 2 are used, and moving past 2 resets
            ' to 0 on the next row.
            ColumnIndex += 1
            If (ColumnIndex + 1 > NumColumns) Then
                ColumnIndex = 0
                RowIndex += 1
            End If
            ' A new page starts once the row passes NumRows and labels remain, and the cursor resets
            ' to the top left cell. This check runs after every label, including the last one.
            If (RowIndex + 1 > NumRows) Then
                If (Drawn < _Items.Count) Then PDFx.NewPage()
                ColumnIndex = 0
                RowIndex = 0
            End If
        Next

        ' Writes through the underlying Syncfusion document; success is judged only by whether the
        ' file exists afterwards.
        PDFx.PDFDocument.Save(FileName)
        If (IO.File.Exists(FileName) = False) Then Return False
        Return True
    End Function

#End Region
End Class
End Namespace
