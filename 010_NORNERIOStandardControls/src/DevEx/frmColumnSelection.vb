' Lets the user pick which columns are visible, with the columns grouped into named tables held in
' _Types. Callers register tables with AddType and columns with AddTypeColumn, then call FillTypes
' or show the form. With two or more tables a combo chooses one; FillGrid shows that table's
' columns as Sichtbar/Spalte rows in DataGridView. Grid edits stay only in the grid until
' StoreSelectedValues copies them back into the ColumnSelect objects. That copy runs before a
' table switch, on Apply and OK, and whenever CheckedItems is read. _IsShown keeps the combo
' handler from storing values or raising SelectedTypeChanged while Shown is still setting up and
' while the form is closing.
#Region " Imports "

#End Region

Namespace DevEx
Partial Public Class frmColumnSelection
#Region "Innere Klassen"
    ''' <summary>
    ''' One table: TypeName is matched trimmed and case-insensitively by AddTypeColumn and FillGrid,
    ''' while Tag is compared with SelectedType through Object.Equals.
    ''' </summary>
    Private Class ColumnType
#Region "Member"
        Public TypeName As String
        Public Tag As Object
        Public Columns As List(Of ColumnSelect)
#End Region
    End Class

    ''' <summary>
    ''' One column: ColumnName is what the grid shows and what StoreSelectedValues matches rows
    ''' against, Tag is what CheckedItems returns, and IsSelected holds the last stored checkbox
    ''' state.
    ''' </summary>
    Private Class ColumnSelect
#Region "Member"
        Public ColumnName As String
        Public Tag As Object
        Public IsSelected As Boolean
#End Region
    End Class

    ''' <summary>
    ''' Combo entry; ToString returns Text, so the combo displays the table name and cboTypes.Text
    ''' can be passed to FillGrid as a type name.
    ''' </summary>
    Private Class TypItem
#Region "Eigenschaften"
        Public Property Text As String
        Public Property Tag As Object

#End Region

#Region "Überschriebene Funktionen"
        Public Overrides Function ToString() As String
            Return Me.Text
        End Function
#End Region
    End Class
#End Region

#Region "Ereignisse"
    ''' <summary>
    ''' Raised only after StoreSelectedValues, so handlers that read CheckedItems see the grid's
    ''' current checkboxes.
    ''' </summary>
    Public Event ApplyButtonClick()
    ''' <summary>
    ''' Raised before _SelectedType is updated, so handlers still read the previously selected table
    ''' through SelectedType.
    ''' </summary>
    Public Event SelectedTypeChanged()
#End Region

#Region "Eigenschaften"
    Private _SelectionBackColor As System.Drawing.Color = Drawing.Color.FromArgb(192, 221, 252)
    Private _AlternatingRowColor As System.Drawing.Color = Drawing.Color.FromArgb(255, 255, 225)

    Private _ListItemSize As GridEx.eListItemSize = GridEx.eListItemSize.Small

    Private _ListItemFont As GridEx.eListItemFont = GridEx.eListItemFont.MicrosoftSansSerif

    ''' <summary>
    ''' Registered tables in insertion order; the first entry is the default when nothing else
    ''' matches.
    ''' </summary>
    Private _Types As New List(Of ColumnType)
    ''' <summary>
    ''' Tag of the table whose columns the grid currently shows.
    ''' </summary>
    Private _SelectedType As Object = Nothing
    Private _IsShown As Boolean = False

    ' Layout-Konstanten für die Spaltenbreiten im Raster.
    Private Const cBreiteKaestchen As Integer = 40
    ''' <summary>
    ''' Subtracted from the button edge to get the icon size in SymboleSetzen.
    ''' </summary>
    Private Const cRandSymbol As Integer = 4
    ''' <summary>
    ''' Fill weight for the Spalte column, applied in Shown so the name column takes the remaining
    ''' width.
    ''' </summary>
    Private Const cGewichtSpalte As Int32 = 100
#End Region

#Region "öffentliche Eigenschaften"
    ''' <summary>
    ''' Each of these four appearance setters calls InitForm, which pushes all four values onto the
    ''' grid together.
    ''' </summary>
    Public Property AlternatingRowColor() As System.Drawing.Color
        Get
            Return Me._AlternatingRowColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me._AlternatingRowColor = value
            Me.InitForm()
        End Set
    End Property

    Public Property SelectionBackColor() As System.Drawing.Color
        Get
            Return Me._SelectionBackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me._SelectionBackColor = value
            Me.InitForm()
        End Set
    End Property

    Public Property ListItemSize() As GridEx.eListItemSize
        Get
            Return _ListItemSize
        End Get
        Set(ByVal value As GridEx.eListItemSize)
            _ListItemSize = value
            Me.InitForm()
        End Set
    End Property

    Public Property ListItemFont() As GridEx.eListItemFont
        Get
            Return _ListItemFont
        End Get
        Set(ByVal value As GridEx.eListItemFont)
            _ListItemFont = value
            Me.InitForm()
        End Set
    End Property

    ''' <summary>
    ''' Stores the grid first, so unsaved checkbox edits count. Example with tables A (selected) and
    ''' B: OnlySelectedType True returns A's checked tags only, and False returns those of both.
    ''' With a single table the flag makes no difference.
    ''' </summary>
    Public ReadOnly Property CheckedItems(Optional ByVal OnlySelectedType As Boolean = False) As List(Of String)
        Get
            Dim oList As New List(Of String)

            Me.StoreSelectedValues()
            For Each iType As ColumnType In Me._Types
                ' The table is included if it is the chosen one, or if there is only one table,
                ' or if all tables are wanted. Or is used, so all three parts
                ' are always evaluated.
                If Object.Equals(iType.Tag, Me.SelectedType) Or (Me._Types.Count < 2) Or (Not OnlySelectedType) Then
                    For Each oColumn As ColumnSelect In iType.Columns
                        If oColumn.IsSelected Then
                            oList.Add(CStr(oColumn.Tag))
                        End If
                    Next
                End If
            Next

            Return oList
        End Get
    End Property

    ''' <summary>
    ''' When a combo item carries an equal Tag, the setter only selects that item, and the combo's
    ''' SelectedIndexChanged handler sets _SelectedType and refills the grid. With no match, for
    ''' instance when the combo is empty for a single table, the value is stored directly and the
    ''' grid is left untouched.
    ''' </summary>
    Public Property SelectedType() As Object
        Get
            Return _SelectedType
        End Get
        Set(ByVal value As Object)
            For Each oItem As Object In Me.cboTypes.Properties.Items
                Dim iItem As TypItem = TryCast(oItem, TypItem)
                If iItem Is Nothing Then Continue For
                If Object.Equals(iItem.Tag, value) Then
                    Me.cboTypes.SelectedItem = iItem
                    Return
                End If
            Next
            Me._SelectedType = value
        End Set
    End Property
#End Region

#Region "Konstruktoren"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub
#End Region

#Region "Private Funktionen"

    ''' <summary>
    ''' Chooses the icon source from the room left inside the edge. Edge 40 gives 36, so native 32
    ''' px icons are used. Edge 24 gives 20, so the 32 px icons are scaled to 20×20. Edge 20 gives
    ''' 16, so the 16 px icons are used.
    ''' </summary>
    Private Sub SymboleSetzen(ByVal iKante As Integer)
        Dim oRes As New NORNERIO.Standard.RessourcenFiles.clsRessourcen
        Dim iVorgabe As Integer

        iVorgabe = iKante - cRandSymbol

        If iVorgabe >= 32 Then
            ' 32 Pixel Symbole verwenden.
            Me.cmdON.ImageOptions.Image = oRes.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Check)
            Me.cmdOFF.ImageOptions.Image = oRes.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Cancel)
        ElseIf iVorgabe > 16 Then
            ' 32er Symbole in der benötigten Größe skalieren.
            Me.cmdON.ImageOptions.Image = oRes.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Check, iVorgabe, iVorgabe)
            Me.cmdOFF.ImageOptions.Image = oRes.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Cancel, iVorgabe, iVorgabe)
        Else
            ' 16er Symbole.
            Me.cmdON.ImageOptions.Image = oRes.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Check)
            Me.cmdOFF.ImageOptions.Image = oRes.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Cancel)
        End If
    End Sub

    ''' <summary>
    ''' Resizes the buttons after the base class has laid out its rows, since the row height decides
    ''' the button edge.
    ''' </summary>
    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()

        Me.SchaltflaechenAngleichen()
    End Sub

    ''' <summary>
    ''' Uses the filter box height as the square button edge so the buttons line up with the text
    ''' row. Before layout that height can be 0, so the computed row height for the font is used
    ''' instead. EndUpdate sits in Finally so layout resumes even if setting an image throws.
    ''' </summary>
    Private Sub SchaltflaechenAngleichen()
        Dim iKante As Integer = Me.txtFilter.Height
        If iKante < 1 Then iKante = clsLayoutZeilen.Zeilenhoehe(Me.Font)

        Me.LayoutMain.BeginUpdate()
        Try
            Me.SymboleSetzen(iKante)
            Me.SchaltflaechenmassSetzen(Me.itemON, iKante)
            Me.SchaltflaechenmassSetzen(Me.itemOFF, iKante)
        Finally
            Me.LayoutMain.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Pins the item to a square of edge plus padding by making MinSize equal to MaxSize, so the
    ''' layout cannot stretch it; edge 22 with padding 2 on every side gives 26×26.
    ''' </summary>
    Private Shared Sub SchaltflaechenmassSetzen(ByVal oItem As DevExpress.XtraLayout.LayoutControlItem, ByVal iKante As Integer)
        Dim iBreite As Integer
        Dim iHoehe As Integer

        If oItem Is Nothing Then Return
        If iKante < 1 Then Return

        iBreite = iKante + oItem.Padding.Left + oItem.Padding.Right
        iHoehe = iKante + oItem.Padding.Top + oItem.Padding.Bottom

        clsLayoutZeilen.SetItemHeight(oItem, iHoehe)
        oItem.MinSize = New Size(iBreite, iHoehe)
        oItem.MaxSize = New Size(iBreite, iHoehe)
    End Sub

    ''' <summary>
    ''' Maps Nothing and DBNull to ValueIfNull, an empty string by default, so callers can call
    ''' ToString on grid cells without a null check.
    ''' </summary>
    Private Function NZ(ByVal oValue As Object, Optional ByVal ValueIfNull As Object = "") As Object
        Try
            If oValue Is Nothing Then
                Return ValueIfNull
            End If

            If oValue Is DBNull.Value Then
                Return ValueIfNull
            End If

            Return oValue
        Catch ex As System.Exception
            Return ValueIfNull
        End Try
    End Function
#End Region

#Region "öffentliche Funktionen"
    ''' <summary>
    ''' Empties only the registry; the combo and grid keep their content until FillTypes runs, which
    ''' Shown triggers when the counts differ.
    ''' </summary>
    Public Sub ClearTypes()
        Me._Types.Clear()
    End Sub

    Private Sub InitForm()
        With Me.DataGridView
            .AlternatingRowColor = Me.AlternatingRowColor
            .SelectionBackColor = Me.SelectionBackColor
            .ListItemSize = ListItemSize
            .ListItemFont = ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Writes the Sichtbar cells back into the table the grid shows. With several tables it looks
    ''' that table up by SelectedType. Names are compared trimmed and lower-cased, and only the
    ''' first matching column is updated, so a duplicate column name keeps its first entry's state.
    ''' </summary>
    Private Sub StoreSelectedValues()
        Dim iType As ColumnType = Nothing
        Dim sName As String

        If Me._Types.Count = 0 Then Return

        If Me._Types.Count > 1 Then
            For Each oType As ColumnType In Me._Types
                If Object.Equals(oType.Tag, Me.SelectedType) Then
                    iType = oType
                    Exit For
                End If
            Next
        End If
        ' With a single table, or when no tag matches, the first table is assumed to be the one on
        ' screen.
        If iType Is Nothing Then iType = Me._Types(0)

        For iZeile As Integer = 0 To Me.DataGridView.AnzahlZeilen - 1
            ' NZ turns an empty cell into an empty string so ToString cannot fail.
            sName = Me.NZ(Me.DataGridView.Wert(iZeile, "Spalte")).ToString.Trim.ToLower
            For Each oColumn As ColumnSelect In iType.Columns
                If oColumn.ColumnName.Trim.ToLower = sName Then
                    oColumn.IsSelected = CBool(Me.DataGridView.Wert(iZeile, "Sichtbar"))
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' An omitted tag falls back to the trimmed name, so tags stay non-null for FillTypes and
    ''' SelectedType. Duplicate names are accepted, but lookups by name only ever reach the first of
    ''' them.
    ''' </summary>
    Public Function AddType(ByVal TypeName As String, ByVal Tag As Object) As Boolean
        Dim oType As New ColumnType

        If Tag Is Nothing Then Tag = TypeName.Trim

        With oType
            .TypeName = TypeName.Trim
            .Tag = Tag
            .Columns = New List(Of ColumnSelect)
        End With

        Me._Types.Add(oType)
        Return True
    End Function

    ''' <summary>
    ''' Attaches the column to the first table whose trimmed name matches case-insensitively. It
    ''' returns False when AddType has not registered that table.
    ''' </summary>
    Public Function AddTypeColumn(ByVal TypeName As String, ByVal ColumnName As String, ByVal Tag As Object, ByVal IsSelected As Boolean) As Boolean
        Dim oColumn As ColumnSelect

        For Each oType As ColumnType In Me._Types
            If oType.TypeName.ToLower.Trim = TypeName.ToLower.Trim Then
                oColumn = New ColumnSelect
                With oColumn
                    .ColumnName = ColumnName.Trim
                    .Tag = Tag
                    .IsSelected = IsSelected
                End With
                oType.Columns.Add(oColumn)
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the grid's table from the stored ColumnSelect values. An unknown name leaves a
    ''' table with the two columns and no rows.
    ''' </summary>
    Private Sub FillGrid(ByVal TypeName As String)
        Dim oDt As New DataTable
        Dim row As DataRow

        With oDt
            ' The grid is detached and the filter cleared first, so a filter typed for the
            ' previous table does not hide rows of the new one.
            Me.DataGridView.SetDataSource(CType(Nothing, DataTable), False, False)
            Me.txtFilter.EditValue = Nothing

            ' Column names are looked up by name throughout, and CellClick relies on Sichtbar
            ' being column 0, so this order must stay.
            .Columns.Add("Sichtbar", GetType(Boolean))
            .Columns.Add("Spalte", GetType(String))

            For Each iType As ColumnType In Me._Types
                If iType.TypeName.ToLower.Trim = TypeName.ToLower.Trim Then
                    For Each oColumn As ColumnSelect In iType.Columns
                        row = oDt.Rows.Add()
                        With row
                            .Item("Sichtbar") = oColumn.IsSelected
                            .Item("Spalte") = oColumn.ColumnName
                        End With
                    Next

                    Exit For
                End If
            Next
        End With

        With Me.DataGridView
            .AllowUserResizeColumns = False
            .SetDataSource(oDt, False, False)
            .SortierungAufheben()
            ' Rows appear sorted by name rather than in registration order.
            .SortierenNach("Spalte", False, False)

            ' Selects the first row in displayed order, not the first DataTable row.
            If .AnzahlZeilen > 0 Then
                .ZeileAuswaehlen(Me.DataGridView.ZeilennummerAusGefilterter(0), False)
                .AktuelleZeile = Me.DataGridView.ZeilennummerAusGefilterter(0)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Builds a Contains filter on Spalte and doubles single quotes so the literal stays valid;
    ''' typing it's yields 'it''s'. The selection is cleared and then moved to the first row still
    ''' visible.
    ''' </summary>
    Private Sub FilterAnwenden()
        Dim sFilter As String = Me.txtFilter.Text.Trim
        If sFilter = "" Then
            Me.DataGridView.FilterZeile = ""
        Else
            Me.DataGridView.FilterZeile = "Contains([Spalte], '" & sFilter.Replace("'", "''") & "')"
        End If

        Me.DataGridView.AuswahlLeeren()
        If Me.DataGridView.AnzahlZeilenGefiltert > 0 Then
            Dim iZeile As Integer = Me.DataGridView.ZeilennummerAusGefilterter(0)
            Me.DataGridView.ZeileAuswaehlen(iZeile, False)
            Me.DataGridView.AktuelleZeile = iZeile
        End If
    End Sub

    ''' <summary>
    ''' Applies to every selected row and skips negative indexes. Focus goes back to the grid so
    ''' keyboard handling works again after a button click.
    ''' </summary>
    Private Sub AuswahlSetzen(ByVal IstSichtbar As Boolean)
        Dim iZeile As Integer

        For iAuswahl As Integer = 0 To Me.DataGridView.AnzahlAusgewaehlt - 1
            iZeile = Me.DataGridView.AusgewaehlterZeilenindex(iAuswahl)
            If iZeile < 0 Then Continue For

            Me.DataGridView.Wert(iZeile, "Sichtbar") = IstSichtbar
        Next
        Me.DataGridView.Focus()
    End Sub

    ''' <summary>
    ''' With two or more tables it fills the combo, shows it and selects the first table's tag,
    ''' which fills the grid through SelectedIndexChanged. With one table it hides the combo and
    ''' fills the grid directly. With none it hides the combo and leaves the grid as it is.
    ''' </summary>
    Public Sub FillTypes()
        Dim oFrist As Object = Nothing

        Me.cboTypes.Properties.Items.Clear()

        If Me._Types.Count > 1 Then
            For Each iType As ColumnType In Me._Types
                If oFrist Is Nothing Then oFrist = iType.Tag

                Me.cboTypes.Properties.Items.Add(New TypItem() With {.Text = iType.TypeName, .Tag = iType.Tag})
            Next
            Me.TypenauswahlAnzeigen(True)
            Me.SelectedType = oFrist
        Else
            Me.TypenauswahlAnzeigen(False)

            If Me._Types.Count > 0 Then
                Me.SelectedType = Me._Types.Item(0).Tag
                Me.FillGrid(Me._Types.Item(0).TypeName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the type row at the top of grpKopf, with layout updates suspended while the
    ''' row is inserted or removed.
    ''' </summary>
    Private Sub TypenauswahlAnzeigen(ByVal Anzeigen As Boolean)
        Me.LayoutMain.BeginUpdate()
        Try
            clsLayoutZeilen.ElementZeigen(Me.itemTypes, Anzeigen, Me.grpKopf, DevExpress.XtraLayout.Utils.InsertType.Top)
        Finally
            Me.LayoutMain.EndUpdate()
        End Try

        ' The combo is visible only for two or more tables.
        Me.cboTypes.Visible = Anzeigen
    End Sub
#End Region

#Region "Überschriebene Funktionen"
    ''' <summary>
    ''' Ctrl+A selects all rows and Ctrl+F jumps to the filter. Both are skipped while the filter
    ''' box has focus, so there they keep their text-editing meaning.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If Not Me.txtFilter.ContainsFocus Then
            Select Case keyData

                Case Keys.Control Or Keys.A
                    Me.DataGridView.Focus()
                    Me.DataGridView.AllesAuswaehlen()
                    Return True

                Case Keys.Control Or Keys.F
                    Me.txtFilter.Focus()
                    Return True

                Case Else
                    ' Keine zusätzliche Taste.
            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Returns True when the key is consumed. Space inverts each selected row on its own, so a
    ''' mixed selection stays mixed. Letters jump to the next matching name unless Ctrl or Alt is
    ''' held.
    ''' </summary>
    Private Function KeyDownInt(ByVal KeyCode As Integer) As Boolean

        Select Case KeyCode

            Case Keys.Space
                Me.DataGridView.Focus()
                For iAuswahl As Integer = 0 To Me.DataGridView.AnzahlAusgewaehlt - 1
                    Dim iZeile As Integer = Me.DataGridView.AusgewaehlterZeilenindex(iAuswahl)
                    If iZeile < 0 Then Continue For

                    Me.DataGridView.Wert(iZeile, "Sichtbar") = Not CBool(Me.DataGridView.Wert(iZeile, "Sichtbar"))
                Next

                Return True

            Case Keys.A To Keys.Z
                If (System.Windows.Forms.Control.ModifierKeys And (Keys.Control Or Keys.Alt)) <> 0 Then Return False

                ' Keys.A to Keys.Z share their values with the ASCII capitals, so Chr gives the
                ' pressed letter.
                Return Me.ZumBuchstabenSpringen(Chr(KeyCode).ToString.ToUpper)

            Case Else
                ' Keine zusätzliche Taste.
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Searches the filtered rows in a circle, starting after the current selection. With 5 rows
    ''' and the selection on filtered row 3, it checks 4, 0, 1, 2 and then 3, so repeated presses
    ''' cycle through the names that start with that letter.
    ''' </summary>
    Private Function ZumBuchstabenSpringen(ByVal Buchstabe As String) As Boolean
        Dim iFilteredCount As Integer
        Dim iAbstand As Integer = 0
        Dim iOffset As Integer
        Dim iZeile As Integer

        iFilteredCount = Me.DataGridView.AnzahlZeilenGefiltert
        If iFilteredCount = 0 Then Return False

        If Me.DataGridView.AnzahlAusgewaehlt > 0 Then
            iOffset = Me.DataGridView.GefilterteNummerAusZeilennummer(Me.DataGridView.AusgewaehlterZeilenindex(0))
            If iOffset >= 0 Then iAbstand = iOffset
        End If

        For iVersatz As Integer = 1 To iFilteredCount
            iZeile = Me.DataGridView.ZeilennummerAusGefilterter((iAbstand + iVersatz) Mod iFilteredCount)
            If iZeile < 0 Then Continue For

            If Me.NZ(Me.DataGridView.Wert(iZeile, "Spalte")).ToString.ToUpper.StartsWith(Buchstabe) Then
                Me.DataGridView.ZeileAuswaehlen(iZeile, False)
                Me.DataGridView.AktuelleZeile = iZeile
                Me.DataGridView.ZuZeileScrollen(iZeile)
                Return True
            End If
        Next

        Return False
    End Function
#End Region

    ''' <summary>
    ''' Ignored while the filter box has focus, so letters and Space typed there neither jump nor
    ''' toggle.
    ''' </summary>
    Private Sub frmColumnSelection_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Me.txtFilter.ContainsFocus Then Return

        If Me.KeyDownInt(e.KeyCode) Then
            e.Handled = True
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub txtFilter_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.EditValueChanged
        Me.FilterAnwenden()
    End Sub

    ''' <summary>
    ''' Only the predefined Delete button clears the filter; other buttons pass through.
    ''' </summary>
    Private Sub txtFilter_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtFilter.ButtonClick
        If e.Button Is Nothing Then Return
        If e.Button.Kind <> DevExpress.XtraEditors.Controls.ButtonPredefines.Delete Then Return

        Me.txtFilter.EditValue = Nothing
        Me.txtFilter.Focus()
    End Sub

    ''' <summary>
    ''' Down arrow leaves the filter for the grid only when rows remain to move to.
    ''' </summary>
    Private Sub txtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilter.KeyDown
        If e.KeyCode <> Windows.Forms.Keys.Down Then Return
        If Me.DataGridView.AnzahlZeilenGefiltert = 0 Then Return

        Me.DataGridView.Focus()
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Clearing _IsShown first keeps combo changes made by FillTypes from storing values or raising
    ''' events. FillTypes reruns only when the combo count differs from the table count. One table
    ''' (0 items vs 1) always refills, while an already loaded combo with three tables is left,
    ''' together with its grid edits.
    ''' </summary>
    Private Sub frmColumnSelection_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me._IsShown = False

        Me.SchaltflaechenAngleichen()
        If Me._Types.Count <> Me.cboTypes.Properties.Items.Count Then
            Me.FillTypes()
        End If

        ' Column sizing is applied only once the data source has supplied the columns.
        If Me.DataGridView.Column_Contains("Sichtbar") Then
            Me.DataGridView.SpalteBreiteFest("Sichtbar") = cBreiteKaestchen
            Me.DataGridView.SpalteFuellgewicht("Spalte") = cGewichtSpalte
        End If
        Me.DataGridView.Focus()
        Me._IsShown = True
    End Sub

    ''' <summary>
    ''' Stores the grid into the old table while SelectedType still points to it, and only then
    ''' switches and refills; reversing these steps would write the old rows into the new table.
    ''' </summary>
    Private Sub cboTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypes.SelectedIndexChanged
        Dim oItem As TypItem

        If Me._IsShown Then
            Me.StoreSelectedValues()
            RaiseEvent SelectedTypeChanged()
        End If

        oItem = TryCast(Me.cboTypes.SelectedItem, TypItem)
        If oItem IsNot Nothing Then
            Me._SelectedType = oItem.Tag
        Else
            Me._SelectedType = Nothing
        End If

        ' The displayed text serves as the type name, which FillGrid matches case-insensitively.
        Me.FillGrid(Me.cboTypes.Text)
        Me.DataGridView.Focus()
    End Sub

    ''' <summary>
    ''' Only clicks in the checkbox column, index 0, toggle; header clicks with a negative row are
    ''' ignored.
    ''' </summary>
    Private Sub DataGridView_CellClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles DataGridView.CellClick
        If RowIndex < 0 Then Return

        Select Case ColumnIndex

            Case 0
                ' In der Kästchenspalte das Flag negieren.
                Me.DataGridView.Wert(RowIndex, "Sichtbar") = Not CBool(Me.DataGridView.Wert(RowIndex, "Sichtbar"))

        End Select
    End Sub

    ''' <summary>
    ''' Apply stores and notifies but keeps the form open.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        Me.StoreSelectedValues()
        RaiseEvent ApplyButtonClick()
    End Sub

    ''' <summary>
    ''' Clearing _IsShown stops later combo changes from storing or raising events until the form is
    ''' shown again.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me._IsShown = False
        ' The grid is refilled from the tables, so the dropped edits are not read later.
        If Me.cboTypes.Properties.Items.Count > 0 Then
            Me.FillGrid(Me.cboTypes.Text)
        ElseIf Me._Types.Count > 0 Then
            Me.FillGrid(Me._Types.Item(0).TypeName)
        End If
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stores before raising the event and closing, so handlers and later reads of CheckedItems see
    ''' the accepted state.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me._IsShown = False
        Me.StoreSelectedValues()
        RaiseEvent ApplyButtonClick()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both buttons set or clear Sichtbar on every selected row through AuswahlSetzen.
    ''' </summary>
    Private Sub cmdON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdON.Click
        Me.AuswahlSetzen(True)
    End Sub

    Private Sub cmdOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOFF.Click
        Me.AuswahlSetzen(False)
    End Sub
End Class
End Namespace
