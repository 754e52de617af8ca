' Provides static helpers for WinForms and Krypton controls, for column names and for GUID
' strings, plus a small class that describes one file. The three AdjustWidthComboBox overloads
' pass their control to one private routine. That routine measures every list entry with the
' control's own font and widens the drop-down to fit the longest one. GetColumnHeader turns raw
' column names into display captions. The GUID helpers compare values through FormatGUID_Std, so
' braces, quotes and letter case do not affect equality. No state is kept between calls.
Imports ComponentFactory.Krypton.Ribbon
Imports ComponentFactory.Krypton.Toolkit
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports NORNERIO.Standard.Controls.GridGroupingEx

Public Class clsFunctions

    ''' <summary>
    ''' The Krypton, standard and ribbon overloads share one implementation and exist only to give
    ''' callers a typed entry point.
    ''' </summary>
    Public Shared Sub AdjustWidthComboBox(ByVal ComboBox As ComponentFactory.Krypton.Toolkit.KryptonComboBox)
        AdjustWidthComboBoxInt(ComboBox)
    End Sub

    Public Shared Sub AdjustWidthComboBox(ByVal ComboBox As System.Windows.Forms.ComboBox)
        AdjustWidthComboBoxInt(ComboBox)
    End Sub

    Public Shared Sub AdjustWidthComboBox(ByVal ComboBox As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupComboBox)
        AdjustWidthComboBoxInt(ComboBox)
    End Sub

    ''' <summary>
    ''' Decides by the name of the column's data type. Boolean, String, DateTime and every other
    ''' unlisted type give False, and so does a missing column.
    ''' </summary>
    Public Shared Function IsColNumeric(oColumn As DataColumn) As Boolean
        If oColumn Is Nothing Then Return False
        Select Case oColumn.DataType.ToString()
            Case GetType(Byte).ToString() : Return True
            Case GetType(Decimal).ToString() : Return True
            Case GetType(Double).ToString() : Return True
            Case GetType(Int16).ToString() : Return True
            Case GetType(Int32).ToString() : Return True
            Case GetType(Int64).ToString() : Return True
            Case GetType(SByte).ToString() : Return True
            Case GetType(Single).ToString() : Return True
            Case GetType(UInt16).ToString() : Return True
            Case GetType(UInt32).ToString() : Return True
            Case GetType(UInt64).ToString() : Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Sets both the row template height and the grid font for each pairing of size and font. Row
    ''' heights are 20, 23 and 27 pixels for small, medium and large, whatever the font. An unlisted
    ''' enum value leaves the grid unchanged. Rows that already exist keep their height, because
    ''' RowTemplate only shapes rows added later.
    ''' </summary>
    Public Shared Sub SetDataGridViewFont(ByRef oDataGrid As DataGridView, ByVal ListItemSize As eListItemSize, ByVal ListItemFont As eListItemFont)
        Select Case ListItemSize
            Case eListItemSize.Small
                Select Case ListItemFont
                    Case eListItemFont.SegoeUI
                        oDataGrid.RowTemplate.Height = 20
                        oDataGrid.Font = New Font("Segoe UI", 8)
                    Case eListItemFont.MicrosoftSansSerif
                        oDataGrid.RowTemplate.Height = 20
                        oDataGrid.Font = New Font("Microsoft Sans Serif", 8.25)
                    Case eListItemFont.Calibri
                        oDataGrid.RowTemplate.Height = 20
                        oDataGrid.Font = New Font("Calibri", 9)
                End Select

            Case eListItemSize.Medium
                Select Case ListItemFont
                    Case eListItemFont.SegoeUI
                        oDataGrid.RowTemplate.Height = 23
                        oDataGrid.Font = New Font("Segoe UI", 10)
                    Case eListItemFont.MicrosoftSansSerif
                        oDataGrid.RowTemplate.Height = 23
                        oDataGrid.Font = New Font("Microsoft Sans Serif", 10.5)
                    Case eListItemFont.Calibri
                        oDataGrid.RowTemplate.Height = 23
                        oDataGrid.Font = New Font("Calibri", 11)
                End Select

            Case eListItemSize.Large
                Select Case ListItemFont
                    Case eListItemFont.SegoeUI
                        oDataGrid.RowTemplate.Height = 27
                        oDataGrid.Font = New Font("Segoe UI", 13)
                    Case eListItemFont.MicrosoftSansSerif
                        oDataGrid.RowTemplate.Height = 27
                        oDataGrid.Font = New Font("Microsoft Sans Serif", 13)
                    Case eListItemFont.Calibri
                        oDataGrid.RowTemplate.Height = 27
                        oDataGrid.Font = New Font("Calibri", 13)
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Takes Object so one body serves all three control kinds. The TypeOf block that matches fills
    ''' the locals. Whichever of ComboBox1, ComboBox2 or ComboBox3 is set at the end decides which
    ''' control receives the result.
    ''' </summary>
    Private Shared Sub AdjustWidthComboBoxInt(ByVal ComboBox As Object)
        Dim ComboBox1 As KryptonComboBox = Nothing
        Dim ComboBox2 As KryptonRibbonGroupComboBox = Nothing
        Dim ComboBox3 As System.Windows.Forms.ComboBox = Nothing

        Dim DropDownWidth As Integer = 0
        Dim g As Graphics = Nothing
        Dim Font As Font = Nothing
        Dim vertScrollBarWidth As Integer = 0
        Dim itemWidth As Integer = 0
        ' A fixed 20-pixel allowance added to every measured text width, on top of the 5% margin.
        Dim BorderOffset As Integer = 20
        Dim oLI As ListViewItem
        Dim oDRV As DataRowView
        Dim sDisplayMember As String = ""
        Dim _Item As Object
        Dim Items As System.Windows.Forms.ComboBox.ObjectCollection = Nothing

        ' A missing control is ignored and no width changes.
        If ComboBox Is Nothing Then Exit Sub

        If TypeOf ComboBox Is KryptonComboBox Then
            ComboBox1 = TryCast(ComboBox, KryptonComboBox)
            If ComboBox1 Is Nothing Then Exit Sub
            DropDownWidth = ComboBox1.Width
            g = ComboBox1.CreateGraphics()
            Font = ComboBox1.Font
            ' A scroll bar appears only when there are more entries than the drop-down shows at
            ' once, so its system width is reserved only in that case.
            vertScrollBarWidth = If(ComboBox1.Items.Count > ComboBox1.MaxDropDownItems, System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0)
            Items = ComboBox1.Items
            sDisplayMember = ComboBox1.DisplayMember
        End If

        If TypeOf ComboBox Is System.Windows.Forms.ComboBox Then
            ComboBox3 = TryCast(ComboBox, System.Windows.Forms.ComboBox)
            If ComboBox3 Is Nothing Then Exit Sub
            DropDownWidth = ComboBox3.Width
            g = ComboBox3.CreateGraphics()
            Font = ComboBox3.Font
            vertScrollBarWidth = If(ComboBox3.Items.Count > ComboBox3.MaxDropDownItems, System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0)
            Items = ComboBox3.Items
            sDisplayMember = ComboBox3.DisplayMember
        End If

        If TypeOf ComboBox Is KryptonRibbonGroupComboBox Then
            ComboBox2 = TryCast(ComboBox, KryptonRibbonGroupComboBox)
            If ComboBox2 Is Nothing Then Exit Sub
            ' The ribbon item wraps a combo box. Width, font and items are read from that inner
            ' control, but the result is written back to the ribbon item itself.
            DropDownWidth = ComboBox2.ComboBox.Width
            g = ComboBox2.ComboBox.CreateGraphics()
            Font = ComboBox2.ComboBox.Font
            vertScrollBarWidth = If(ComboBox2.ComboBox.Items.Count > ComboBox2.ComboBox.MaxDropDownItems, System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0)
            Items = ComboBox2.ComboBox.Items
            sDisplayMember = ComboBox2.ComboBox.DisplayMember
        End If

        ' Measuring in pixels lets the results compare directly with the control width and
        ' DropDownWidth.
        g.PageUnit = GraphicsUnit.Pixel

        ' The width only grows from the control's own width. Example: a 100-pixel box with an
        ' entry measuring 120 pixels and no scroll bar gives CInt(120 * 1.05) = 126, plus 20 =
        ' 146, so DropDownWidth becomes 146. An entry measuring 60 pixels gives 83 and leaves the
        ' width at 100.
        For Each _Item In Items
            oLI = TryCast(_Item, System.Windows.Forms.ListViewItem)
            If oLI IsNot Nothing Then
                ' For a ListViewItem entry, its Name is measured when set; otherwise its visible
                ' Text is measured.
                If oLI.Name <> "" Then
                    itemWidth = CInt(g.MeasureString(oLI.Name, Font).Width * 1.05)
                    itemWidth = itemWidth + vertScrollBarWidth + BorderOffset
                Else
                    itemWidth = CInt(g.MeasureString(oLI.Text, Font).Width * 1.05)
                    itemWidth = itemWidth + vertScrollBarWidth + BorderOffset
                End If
            Else
                ' For a bound entry, the row's DisplayMember column is measured. Entries of any
                ' other type are not measured, and itemWidth keeps the value from the previous
                ' entry.
                oDRV = TryCast(_Item, System.Data.DataRowView)
                If oDRV IsNot Nothing Then
                    itemWidth = CInt(g.MeasureString(oDRV(sDisplayMember).ToString(), Font).Width * 1.05)
                    itemWidth = itemWidth + vertScrollBarWidth + BorderOffset
                End If
            End If

            If itemWidth > DropDownWidth Then
                DropDownWidth = itemWidth
            End If
        Next
        ' The Graphics object from CreateGraphics holds a native device context, so it is released
        ' as soon as measuring ends.
        g.Dispose()

        If ComboBox1 IsNot Nothing Then
            ComboBox1.DropDownWidth = DropDownWidth
        End If

        If ComboBox3 IsNot Nothing Then
            ComboBox3.DropDownWidth = DropDownWidth
        End If

        If ComboBox2 IsNot Nothing Then
            ComboBox2.DropDownWidth = DropDownWidth
        End If
    End Sub

    ''' <summary>
    ''' Builds a caption in three passes. First the whole name is lower-cased with a leading
    ''' capital. Next a capital is placed after each separator. Last, the ID_ and GUID_ tokens are
    ''' restored in upper case. Example: "kunde_id_nr" becomes "Kunde_id_nr", then "Kunde_Id_Nr",
    ''' then "Kunde_ID_Nr". The name needs at least one character, because the first step takes a
    ''' one-character substring.
    ''' </summary>
    Public Shared Function GetColumnHeader(ByVal ColumnName As String) As String
        Dim lTrennzeichen As List(Of String) = New List(Of String)()
        Dim lTrennzeichenPos As Integer
        Dim ColumnNameNew As String

        ' Suchtrennzeichen festlegen
        lTrennzeichen.Add(" ")
        lTrennzeichen.Add("_")
        lTrennzeichen.Add(":")
        lTrennzeichen.Add("(")

        ' trennzeichenprüfung auf kleinbuchstaben, schliesst zb "int" ein
        ' als erstes buchstaben ändern, wegen STEUERSCHL_ID zb
        ColumnName = ColumnName.Substring(0, 1).ToUpper + ColumnName.Substring(1).ToLower()
        ' trennzeichenprüfung
        For Each sTrennzeichen In lTrennzeichen
            ' Separators are handled in list order, so text after a space is settled before "(" is
            ' checked. For example, "Betrag (eur)" ends as "Betrag (Eur)" only through the "("
            ' pass.
            If ColumnName.Contains(sTrennzeichen) Then
                'vorhandende Trennzeichen durchlaufen
                lTrennzeichenPos = 0
                While True
                    ' The search resumes one position past the last hit, so each occurrence is
                    ' handled once and the loop ends when IndexOf returns -1. A separator at the
                    ' very end has no following character to capitalise.
                    lTrennzeichenPos = ColumnName.IndexOf(sTrennzeichen, lTrennzeichenPos)
                    If lTrennzeichenPos = -1 Then
                        Exit While
                    End If
                    ' The string is rebuilt as prefix, separator, the next character in upper
                    ' case, then the unchanged rest. Its length never changes, so positions found
                    ' earlier stay valid.
                    ColumnNameNew = ColumnName.Substring(0, lTrennzeichenPos) + sTrennzeichen
                    'Ersten zeichen hinter trennzeichen gross schreiben
                    If ColumnName.Length > lTrennzeichenPos + 1 Then ColumnNameNew = ColumnNameNew + ColumnName.Substring(lTrennzeichenPos + 1, 1).ToUpper
                    'rest überschreiben
                    If ColumnName.Length > lTrennzeichenPos + 2 Then ColumnNameNew = ColumnNameNew + ColumnName.Substring(lTrennzeichenPos + 2)
                    ' GridColumnName wieder zuweisen
                    ColumnName = ColumnNameNew
                    lTrennzeichenPos = lTrennzeichenPos + 1
                End While
            End If
        Next

        ' trennzeichenprüfung für id_
        If ColumnName.ToLower.Contains("id_") Then
            lTrennzeichenPos = 0
            While True
                ' The search runs on a lower-case copy so that "id_" is found in any casing. The
                ' replacement has the same three-character length.
                lTrennzeichenPos = ColumnName.ToLower.IndexOf("id_", lTrennzeichenPos)
                If lTrennzeichenPos = -1 Then
                    Exit While
                End If
                ColumnNameNew = ColumnName.Substring(0, lTrennzeichenPos) + "ID_"
                'rest überschreiben
                If ColumnName.Length > lTrennzeichenPos + 3 Then ColumnNameNew = ColumnNameNew + ColumnName.Substring(lTrennzeichenPos + 3)
                ' GridColumnName wieder zuweisen
                ColumnName = ColumnNameNew
                lTrennzeichenPos = lTrennzeichenPos + 1
            End While
        End If

        ' trennzeichenprüfung für guid_
        If ColumnName.ToLower.Contains("guid_") Then
            ' This pass must run after the ID_ pass because "guid_" contains "id_". "GUID_X" first
            ' becomes "Guid_X", the ID_ pass turns it into "GuID_X", and this pass restores
            ' "GUID_X".
            lTrennzeichenPos = 0
            While True
                lTrennzeichenPos = ColumnName.ToLower.IndexOf("guid_", lTrennzeichenPos)
                If lTrennzeichenPos = -1 Then
                    Exit While
                End If
                ColumnNameNew = ColumnName.Substring(0, lTrennzeichenPos) + "GUID_"
                'rest überschreiben
                If ColumnName.Length > lTrennzeichenPos + 5 Then ColumnNameNew = ColumnNameNew + ColumnName.Substring(lTrennzeichenPos + 5)
                ' GridColumnName wieder zuweisen
                ColumnName = ColumnNameNew
                lTrennzeichenPos = lTrennzeichenPos + 1
            End While
        End If

        Return ColumnName
    End Function

    ' Null Value behandeln
    Public Overloads Shared Function NZ(ByVal oValue As Object, Optional ValueIfNull As Object = "") As Object
        ' Both Nothing and DBNull.Value count as missing. Without a second argument, an empty
        ' string is returned in their place.
        If oValue Is Nothing Then Return ValueIfNull
        If oValue Is DBNull.Value Then Return ValueIfNull
        Return oValue
    End Function

    ''' <summary>
    ''' Compares after normalising both sides, so "abc", "{ABC}" and "'abc'" all match. Two Nothing
    ''' values, or Nothing and a blank string, are also equal, since both normalise to an empty
    ''' string.
    ''' </summary>
    Public Shared Function GUID_Equal(sGUID1 As String, sGUID2 As String) As Boolean
        If FormatGUID_Std(sGUID1) = FormatGUID_Std(sGUID2) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A blank or whitespace-only string counts as empty, as does the empty Guid in any bracing or
    ''' casing. The argument must not be Nothing, because Trim is called on it first.
    ''' </summary>
    Public Shared Function GUID_Empty(sGUID1 As String) As Boolean
        If sGUID1.Trim = "" Then
            ' z.B. leere kommata seperierte werte
            Return True
        Else
            If FormatGUID_Std(sGUID1) = FormatGUID_Std(System.Guid.Empty.ToString) Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Accepts only the 36-character hyphenated form, with or without braces and surrounding
    ''' spaces. Any exception, including one from a Nothing argument, yields False.
    ''' </summary>
    Public Shared Function IsGUID(sGUID As String) As Boolean
        Dim guidOut As Guid

        guidOut = Guid.Empty

        Try
            sGUID = sGUID.Replace("{", "").Replace("}", "").Trim
            If sGUID.Length <> 36 Then Return False
            ' The empty Guid is accepted here because TryParse leaves guidOut at Guid.Empty when
            ' parsing fails. After the parse, an empty result can therefore only mean the text was
            ' not a valid Guid.
            If GUID_Equal(sGUID.ToString(), System.Guid.Empty.ToString()) Then
                Return True
            End If
            System.Guid.TryParse(sGUID.Replace("{", "").Replace("}", "").Trim(), guidOut)
            If GUID_Equal(guidOut.ToString(), System.Guid.Empty.ToString()) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Produces the normal form used for every GUID comparison: braces and single quotes stripped,
    ''' letters upper-cased, outer spaces trimmed, then one pair of braces added. Nothing or blank
    ''' input gives an empty string.
    ''' </summary>
    Public Shared Function FormatGUID_Std(sGUID As String) As String
        If sGUID Is Nothing Then
            Return ""
        End If
        sGUID = sGUID.Replace("{", "").Replace("}", "").Replace("'", "").ToUpper
        If sGUID.Trim <> "" Then
            sGUID = "{" & sGUID.Trim & "}"
            Return sGUID
        Else
            Return ""
        End If
    End Function

End Class

''' <summary>
''' Holds one file for display: a picture, size, date, remark and a free Tag object, with a name
''' that falls back to the path.
''' </summary>
Public Class clsFile
    Property Image As Image
    Property FileSize As Integer
    Property FileDate As Date?
    Property Bemerkung As String
    Property Tag As Object
    Private _FileName As String
    Private _FilePath As String

    Public Sub New()

        _FileName = ""
        _FilePath = ""
        Image = Nothing
        ' Assigning Nothing to an Integer property sets it to 0.
        FileSize = Nothing
        FileDate = Nothing
        Bemerkung = ""
        Tag = Nothing

    End Sub

    Public Property FileName As String
        Get
            ' An explicitly set name wins; otherwise the file-name part of FilePath is returned,
            ' so setting only the path is enough. Both setters trim their value, so neither
            ' accepts Nothing.
            If _FileName.Trim() <> "" Then
                Return _FileName.Trim()
            Else
                Return IO.Path.GetFileName(_FilePath)
            End If
        End Get
        Set(value As String)
            _FileName = value.Trim()
        End Set
    End Property

    Public Property FilePath As String
        Get
            Return _FilePath
        End Get
        Set(value As String)
            _FilePath = value.Trim()
        End Set
    End Property

End Class
