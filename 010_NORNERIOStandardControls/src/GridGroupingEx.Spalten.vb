Imports Syncfusion.Windows.Forms.Grid

Partial Public Class GridGroupingEx

    ''' <summary>
    ''' Column headers shown; the header row counts in the model row indexes.
    ''' </summary>
    Public Property ShowColumnHeaders As Boolean
        Get
            Return Me.TableControl.ColumnHeadersVisible
        End Get
        Set(value As Boolean)
            Me.TableControl.ColumnHeadersVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Adds the trimmed name once; with IgnoreCase a name differing only in case counts as present.
    ''' </summary>
    Private Shared Sub AddItem(Liste As List(Of String), Name As String, IgnoreCase As Boolean)
        If Name Is Nothing OrElse Name.Trim = "" Then Return
        If Liste.Any(Function(x) String.Equals(x.Trim, Name.Trim, If(IgnoreCase, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal))) Then Return
        Liste.Add(Name.Trim)
    End Sub

    ''' <summary>
    ''' "NAME#WERT|NAME#WERT" as a table keyed by the upper-case name; the last entry of a name wins.
    ''' </summary>
    Private Shared Function StringToHashTable(Value As String, Optional SetValueToUpper As Boolean = True) As Hashtable
        Dim Liste As New Hashtable
        For Each Teil As String In If(Value, "").Split("|"c)
            Dim KeyValue = Teil.Split("#"c)
            If KeyValue.Length <> 2 Then Continue For
            Liste(KeyValue(0).ToUpper) = If(SetValueToUpper, KeyValue(1).ToUpper, KeyValue(1))
        Next
        Return Liste
    End Function

    Private Function ColumnsSetting(Name As String) As String
        If Not CanRestoreColumnProperties(False) Then Return ""
        Return Me.Registry.Get34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt(Name), "")
    End Function

    Private Sub SaveColumnsSetting(Name As String, Value As String, OnlyIfEmpty As Boolean)
        If Not CanRestoreColumnProperties(False) Then Return
        If OnlyIfEmpty AndAlso ColumnsSetting(Name).Trim <> "" Then Return
        Me.Registry.Save34uFormSetting(Me.AppTitle, Me.RegistryName, KeyNameInt(Name), Value)
    End Sub

    Private Function VisibleColumnNames() As String
        Return String.Join("|", Me.TableDescriptor.VisibleColumns.Cast(Of Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor).Select(Function(c) c.Name.Trim.ToUpper))
    End Function

    Private Function ColumnWidths() As String
        Return String.Join("|", Me.TableDescriptor.Columns.Cast(Of Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor).Select(Function(c) c.Name.Trim.ToUpper & "#" & c.Width))
    End Function

    ''' <summary>
    ''' Shows the stored columns (only with IsSetVisibleColumns), else the standard columns, else all;
    ''' always-visible columns are added and excluded ones left out. Returns False when a wanted
    ''' column is not in the table.
    ''' </summary>
    Private Function ApplyVisibleColumnsToGrid() As Boolean
        Dim Gespeichert = If(Me.IsSetVisibleColumns, ColumnsSetting("Columns"), "")
        Dim Namen As New List(Of String)
        If Gespeichert.Trim <> "" Then
            Namen.AddRange(Gespeichert.Split("|"c))
        ElseIf _StandardColumns.Count > 0 Then
            Namen.AddRange(_StandardColumns)
        Else
            Namen.AddRange(Me.TableDescriptor.Columns.Cast(Of Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor).Select(Function(c) c.Name))
        End If
        Namen.InsertRange(0, Me.AllwaysVisibleColumns)
        Dim Ergebnis = True
        Dim Sichtbar As New List(Of String)
        For Each n In Namen
            If n.Trim = "" OrElse IsExcludeColumn(n) Then Continue For
            Dim Spalte = Column_Descriptor(n.Trim)
            If Spalte Is Nothing Then Ergebnis = False : Continue For
            AddItem(Sichtbar, Spalte.Name, True)
        Next
        Me.TableDescriptor.VisibleColumns.Clear()
        For Each n In Sichtbar
            Me.TableDescriptor.VisibleColumns.Add(n)
        Next
        Return Ergebnis
    End Function

    ''' <summary>
    ''' Orders the shown columns by the stored "ColumnsPosition"; columns not named there keep
    ''' their order behind the named ones.
    ''' </summary>
    Private Sub ApplyColumnsPositionToGrid()
        Dim Reihenfolge = ColumnsSetting("ColumnsPosition").Split("|"c).Select(Function(x) x.Trim.ToUpper).Where(Function(x) x <> "").ToList
        If Reihenfolge.Count = 0 Then Return
        Dim Sichtbar = Me.TableDescriptor.VisibleColumns.Cast(Of Syncfusion.Windows.Forms.Grid.Grouping.GridVisibleColumnDescriptor).Select(Function(c) c.Name).ToList
        Dim Neu = Sichtbar.OrderBy(Function(n) If(Reihenfolge.Contains(n.ToUpper), Reihenfolge.IndexOf(n.ToUpper), Reihenfolge.Count + Sichtbar.IndexOf(n))).ToList
        If Neu.SequenceEqual(Sichtbar) Then Return
        Me.TableDescriptor.VisibleColumns.Clear()
        For Each n In Neu
            Me.TableDescriptor.VisibleColumns.Add(n)
        Next
    End Sub

    ''' <summary>
    ''' Stored widths ("NAME#BREITE|..."), then fixed widths and minimum widths.
    ''' </summary>
    Private Sub ApplyColumnsWidthToGrid()
        Dim Breiten = StringToHashTable(ColumnsSetting("ColumnsWidth"))
        For Each Spalte As Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor In Me.TableDescriptor.Columns
            Dim b As Integer
            If Breiten.ContainsKey(Spalte.Name.ToUpper) AndAlso Integer.TryParse(CStr(Breiten(Spalte.Name.ToUpper)), b) Then Spalte.Width = b
            Spalte.Width = Math.Max(CheckColumnWidth(Spalte.Name, Spalte.Width), CheckColumnMinWidth(Spalte.Name))
        Next
    End Sub

    ''' <summary>
    ''' Sorts by the first stored sort column ("NAME#0" ascending, "NAME#1" descending).
    ''' </summary>
    Private Sub ApplySortedColumnsToGrid()
        Dim Gespeichert = ColumnsSetting("ColumnsSorted")
        For Each Teil In Gespeichert.Split("|"c)
            Dim kv = Teil.Split("#"c)
            If kv.Length = 2 AndAlso SortColumn(kv(0), kv(1) = "1") Then Exit For
        Next
    End Sub

    Private Sub SaveInitColumnsToRegistry()
        SaveColumnsSetting("Columns", VisibleColumnNames(), True)
    End Sub

    Private Sub SaveInitColumnsPositionsToRegistry()
        SaveColumnsSetting("ColumnsPosition", VisibleColumnNames(), True)
    End Sub

    Private Sub SaveInitColumnsWidthsToRegistry()
        SaveColumnsSetting("ColumnsWidth", ColumnWidths(), True)
    End Sub

    Private Sub SaveColumnsWidthsToRegistry()
        SaveColumnsSetting("ColumnsWidth", ColumnWidths(), False)
    End Sub

    ''' <summary>
    ''' Sorts the rows by the column (its database name); False when there is no such column.
    ''' </summary>
    Public Function SortColumn(ColumnName As String, Desc As Boolean) As Boolean
        Dim Spalte = Column_Descriptor(If(ColumnName, "").Trim)
        If Spalte Is Nothing Then Return False
        Dim Gitter As DataGridView = Me.TableControl
        Dim SpalteGitter = Gitter.Columns(Spalte.Name)
        If SpalteGitter Is Nothing Then Return False
        Gitter.Sort(SpalteGitter, If(Desc, System.ComponentModel.ListSortDirection.Descending, System.ComponentModel.ListSortDirection.Ascending))
        Return True
    End Function

    ''' <summary>
    ''' The fixed width of the column (by name, then by type), else the width given.
    ''' </summary>
    Private Function CheckColumnWidth(ColName As String, ColWidth As Integer) As Integer
        For Each kv In _FixedColumnWidths
            If String.Equals(kv.Key.Trim, ColName.Trim, StringComparison.OrdinalIgnoreCase) Then Return kv.Value
        Next
        Dim Spalte = Column_Descriptor(ColName)
        If Spalte IsNot Nothing AndAlso _FixedColumnWidthsType.ContainsKey(Spalte.FieldDescriptor.FieldPropertyType) Then Return _FixedColumnWidthsType(Spalte.FieldDescriptor.FieldPropertyType)
        Return ColWidth
    End Function

    ''' <summary>
    ''' The minimum width of the column (by name, then by type), else ColumnMinWidth.
    ''' </summary>
    Private Function CheckColumnMinWidth(ColName As String) As Integer
        For Each kv In _MinimumColumnWidths
            If String.Equals(kv.Key.Trim, ColName.Trim, StringComparison.OrdinalIgnoreCase) Then Return kv.Value
        Next
        Dim Spalte = Column_Descriptor(ColName)
        If Spalte IsNot Nothing AndAlso _MinimumColumnWidthsType.ContainsKey(Spalte.FieldDescriptor.FieldPropertyType) Then Return _MinimumColumnWidthsType(Spalte.FieldDescriptor.FieldPropertyType)
        Return ColumnMinWidth
    End Function

    Private Sub VisibleColumns_Changed(sender As Object, e As EventArgs)
        If _LoadingInProgress Then Return
        SaveColumnsSetting("ColumnsPosition", VisibleColumnNames(), False)
    End Sub

    Private Sub SortedColumns_Changed(sender As Object, e As EventArgs)
        If _LoadingInProgress Then Return
        Dim Gitter As DataGridView = Me.TableControl
        _SortedColumns.Clear()
        If Gitter.SortedColumn IsNot Nothing Then _SortedColumns.Add(Gitter.SortedColumn.Name & "#" & If(Gitter.SortOrder = Windows.Forms.SortOrder.Descending, "1", "0"))
        SaveColumnsSetting("ColumnsSorted", String.Join("|", _SortedColumns), False)
    End Sub

    Private Sub RecordFilters_Changed(sender As Object, e As EventArgs)
        RaiseEvent RecordFiltersChanged()
    End Sub

    Private Sub TableModel_RowHeightsChanging(sender As Object, e As GridRowColSizeChangingEventArgs)
        If Not AllowUserResizeRows AndAlso Not _LoadingInProgress Then e.Cancel = True
    End Sub

    Private Sub TableModel_ColumnWidthsChanging(sender As Object, e As GridRowColSizeChangingEventArgs)
        If Not AllowUserResizeColumns AndAlso Not _LoadingInProgress Then e.Cancel = True
    End Sub

    Private Sub TableModel_ColumnWidthsChanged(sender As Object, e As GridRowColSizeChangedEventArgs)
        If _LoadingInProgress Then Return
        SaveColumnsWidthsToRegistry()
    End Sub

    Private Sub TableModel_RowHeightsChanged(sender As Object, e As GridRowColSizeChangedEventArgs)
    End Sub

    ''' <summary>
    ''' Reports a move of more than 2 pixels on either axis from the last reported point.
    ''' </summary>
    Private Sub TableControl_MouseMove(sender As Object, e As MouseEventArgs)
        If Math.Abs(_Mouse_X - e.X) > 2 OrElse Math.Abs(_Mouse_Y - e.Y) > 2 Then
            RaiseEvent TableControlMouseMove(Me, e)
            _Mouse_X = e.X
            _Mouse_Y = e.Y
        End If
    End Sub

End Class
