' Shows attribute details for a list of identified map objects. RefreshGrid fills the object list
' from Items and tags each entry with its index; selecting an entry runs RefreshItemData, which
' shows either plain text or a two-column field/value grid built from the object's DataRow.
' Application must be set before a grid is shown, because its setter loads the close icon and
' SetGridOptions reads display options from it. Assigning Items does not redraw anything, so
' RefreshGrid must be called afterwards. ShowItem passes the selected map object to the host, and
' CloseForm asks the host to close the panel.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS.GMapViewer
Imports DotSpatial.Data
Imports NORNERIO.Standard.Components

Public Class Shape_Info

#Region "Enumerationen"

#Region "Events"
    Public Event CloseForm()
    Public Event ShowItem(oItem As Object)
#End Region 'Events

#End Region

#Region "Felder"
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Each entry's Item may be a GMapPolygon, GMapRoute, GMapMarker, DataRow or String; entries
    ''' holding any other type are left out of the list.
    ''' </summary>
    Private _Items As List(Of udtIdentifyItem) = New List(Of udtIdentifyItem)
    ''' <summary>
    ''' This control owns the table bound to the grid; it is disposed whenever a new one is built
    ''' and when the panel is closed.
    ''' </summary>
    Private _DataTable As System.Data.DataTable = Nothing
#End Region 'Felder


#Region "Konstruktor / Destruktor"

#End Region 'Konstruktor / Destruktor

#Region "Eigenschaften"
    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Applies the icon and tooltip from the new application object straight away, so
            ' assigning the property is all the setup the close button needs.
            Me.InitControl()
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
Public Property Items() As List(Of udtIdentifyItem)
        Get
            Items = _Items
        End Get
        Set(value As List(Of udtIdentifyItem))
            _Items = value
        End Set
    End Property

    Public ReadOnly Property hWnd() As Integer
        Get
            hWnd = Me.Handle
        End Get
    End Property
#End Region 'Eigenschaften

#Region "Methoden"

    Public Sub RefreshGrid()
        Dim I As Integer = 0
        Dim Nr As Integer = 0
        Dim oList As List(Of String) = New List(Of String)
        Dim sName As String = ""
        lstObjects.SuspendLayout()

        lstObjects.Items.Clear()
        For I = 0 To Items.Count - 1
            Nr = 1
            ' Numbers entries per layer, using the first number not yet taken for that LayerKey;
            ' for three items of layer "A" this gives A: 1, A: 2 and A: 3, and the number is used
            ' in the fallback caption.
            Do While oList.Contains(Items.Item(I).LayerKey & ": " & Nr)
                Nr = Nr + 1
            Loop
            oList.Add(Items.Item(I).LayerKey & ": " & Nr)

            If Items.Item(I).Caption.Trim <> "" Then
                sName = Items.Item(I).Caption
            Else
                sName = "Element : " & Nr
            End If

            If TypeOf Items.Item(I).Item Is GMap.NET.WindowsForms.GMapPolygon Then
                lstObjects.Items.Add(New KryptonListItem(sName) With {.Tag = I})
            ElseIf TypeOf Items.Item(I).Item Is GMap.NET.WindowsForms.GMapRoute Then
                Nr = Nr + 1
                lstObjects.Items.Add(New KryptonListItem(sName) With {.Tag = I})
            ElseIf TypeOf Items.Item(I).Item Is GMap.NET.WindowsForms.GMapMarker Then
                Nr = Nr + 1
                lstObjects.Items.Add(New KryptonListItem(sName) With {.Tag = I})
            ElseIf TypeOf Items.Item(I).Item Is System.Data.DataRow Then
                Nr = Nr + 1
                lstObjects.Items.Add(New KryptonListItem(sName) With {.Tag = I})
            ElseIf TypeOf Items.Item(I).Item Is String Then
                Nr = Nr + 1
                lstObjects.Items.Add(New KryptonListItem(sName) With {.Tag = I})
            End If
        Next

        If lstObjects.Items.Count > 0 Then
            lstObjects.ClearSelected()
            ' Setting the index fires SelectedIndexChanged, which already runs RefreshItemData for
            ' the first entry.
            lstObjects.SelectedIndex = 0
        End If
        ' The lower splitter panel appears only when there is more than one object to choose from.
        If lstObjects.Items.Count > 1 Then
            Me.SplitterMain.Panel2Collapsed = False
            ' Keeps at least 150 pixels below the splitter; with a height of 400 and a distance of
            ' 300 only 100 remain, so the distance becomes 250.
            If Me.SplitterMain.Height - Me.SplitterMain.SplitterDistance < 150 Then
                Me.SplitterMain.SplitterDistance = Me.SplitterMain.Height - 150
            End If
        Else
            Me.SplitterMain.Panel2Collapsed = True
        End If

        lstObjects.ResumeLayout(True)
        ' Also runs when the list is empty, so that the grid and text box from an earlier
        ' selection are hidden.
        Me.RefreshItemData()
    End Sub

    Public Sub InitControl()
        If _App Is Nothing Then Exit Sub
        cmdClose.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Window_close_16)
        cmdClose.ToolTipTitle = "Objektinformationen schließen"
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        If _DataTable IsNot Nothing Then
            ' Releases the table bound to the grid before the host closes the panel.
            _DataTable.Dispose()
            _DataTable = Nothing
        End If
        RaiseEvent CloseForm()
    End Sub

    Private Sub lstObjects_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstObjects.SelectedIndexChanged
        Me.RefreshItemData()
    End Sub

    Private Sub RefreshItemData()
        Dim Nr As Integer
        Dim oPoly As GMap.NET.WindowsForms.GMapPolygon = Nothing
        Dim oRoute As GMap.NET.WindowsForms.GMapRoute = Nothing
        Dim oPoint As GMap.NET.WindowsForms.GMapMarker = Nothing
        Dim oRow As DataRow = Nothing

        Dim oDRow As DataRow = Nothing
        Dim sName As String = ""
        Dim sValue As String = ""
        Dim sText As String = ""
        Dim oCol As DataColumn

        ' The grid and the text box stay hidden on every early exit below.
        GridGroupingControl.Visible = False
        txtItem.Visible = False

        ' Each check below stops when the selection cannot be mapped back to a valid index in
        ' Items, for example after Items has been replaced without calling RefreshGrid.
        If lstObjects.SelectedItem Is Nothing Then Exit Sub
        If TypeOf lstObjects.SelectedItem IsNot KryptonListItem Then Exit Sub

        If CType(lstObjects.SelectedItem, KryptonListItem).Tag Is Nothing Then Exit Sub
        If IsNumber(CType(lstObjects.SelectedItem, KryptonListItem).Tag.ToString) = False Then Exit Sub

        Nr = CInt(CType(lstObjects.SelectedItem, KryptonListItem).Tag.ToString)
        If Nr < 0 Then Exit Sub
        If Nr >= Items.Count Then Exit Sub

        If TypeOf Items.Item(Nr).Item Is GMap.NET.WindowsForms.GMapPolygon Then
            oPoly = CType(Items.Item(Nr).Item, GMap.NET.WindowsForms.GMapPolygon)
            ' Map objects carry their attribute row in Tag when they have one; otherwise only
            ' their name can be shown.
            If oPoly.Tag Is Nothing = False Then
                If TypeOf oPoly.Tag Is DataRow Then
                    oRow = CType(oPoly.Tag, DataRow)
                End If
            End If

            sName = oPoly.Name

        ElseIf TypeOf Items.Item(Nr).Item Is GMap.NET.WindowsForms.GMapRoute Then
            oRoute = CType(Items.Item(Nr).Item, GMap.NET.WindowsForms.GMapRoute)
            If oRoute.Tag Is Nothing = False Then
                If TypeOf oRoute.Tag Is DataRow Then
                    oRow = CType(oRoute.Tag, DataRow)
                End If
            End If
            sName = oRoute.Name

        ElseIf TypeOf Items.Item(Nr).Item Is GMap.NET.WindowsForms.GMapMarker Then
            oPoint = CType(Items.Item(Nr).Item, GMap.NET.WindowsForms.GMapMarker)
            If oPoint.Tag Is Nothing = False Then
                If TypeOf oPoint.Tag Is DataRow Then
                    oRow = CType(oPoint.Tag, DataRow)
                End If
            End If
            sName = oPoint.ToolTipText
        ElseIf TypeOf Items.Item(Nr).Item Is DataRow Then
            oPoint = Nothing
            oRow = CType(Items.Item(Nr).Item, DataRow)
            sName = Items.Item(Nr).Caption

        ElseIf TypeOf Items.Item(Nr).Item Is String Then
            oPoint = Nothing
            oRow = Nothing
            sText = Items.Item(Nr).Item.ToString
            sName = ""
        End If
        ' Nothing to show: the object has no attribute row, no name and no text.
        If oRow Is Nothing AndAlso sName.Trim = "" AndAlso sText.Trim = "" Then Exit Sub

        If sText.Trim <> "" Then
            ' Converts each line feed to CR/LF so that the multi-line text box shows line breaks.
            sText = sText.Replace(vbLf, vbCrLf)
            txtItem.Text = sText
            GridGroupingControl.Visible = False
            txtItem.Visible = True
        Else
            ' The previous table is disposed before a new one is built, because each selection
            ' rebinds the grid to a fresh table.
            If _DataTable IsNot Nothing Then
                _DataTable.Dispose()
                _DataTable = Nothing
            End If
            _DataTable = New DataTable()
            _DataTable.Columns.Add(New DataColumn("Feld", System.Type.GetType("System.String")))
            _DataTable.Columns.Add(New DataColumn("Wert", System.Type.GetType("System.String")) With {.MaxLength = -1})

            ' Without an attribute row, the grid shows a single "Bezeichnung" row holding the
            ' object's name.
            If oRow Is Nothing Then
                oDRow = _DataTable.NewRow
                oDRow.Item("Feld") = "Bezeichnung"
                oDRow.Item("Wert") = sName
                _DataTable.Rows.Add(oDRow)
            Else
                For Each oCol In oRow.Table.Columns

                    sValue = NZ(oRow(oCol.ColumnName), "").ToString.Trim
                    ' Values that are empty after trimming produce no grid row.
                    If sValue = "" Then
                        Continue For
                    Else
                        oDRow = _DataTable.NewRow
                        ' Long values are cut to 31997 characters plus "...", which is 32000 in
                        ' all; a 40000-character value becomes 32000 characters, and its field
                        ' name gets the suffix " (Wert gekürzt)".
                        If sValue.Length > 31997 Then
                            oDRow.Item("Feld") = oCol.ColumnName & " (Wert gekürzt)"
                            oDRow.Item("Wert") = sValue.Substring(0, 31997) & "..."
                        Else
                            oDRow.Item("Feld") = oCol.ColumnName
                            oDRow.Item("Wert") = sValue
                        End If
                        _DataTable.Rows.Add(oDRow)
                    End If
                Next
            End If

            GridGroupingControl.Visible = True
            txtItem.Visible = False
            ' Reads from _App, so Application must be set before any item is shown in the grid.
            Me.SetGridOptions()

            With GridGroupingControl
                .BeginUpdate()
                .SetDataSource(_DataTable, False, True)
            End With
            Me.RefreshGridStyle()
            ' Clears any sort the grid still holds, so the rows keep the column order of the
            ' source table.
            GridGroupingControl.TableDescriptor.SortedColumns.Clear()
            GridGroupingControl.EndUpdate(True)
            GridGroupingControl.Refresh()

            ' ShowItem is raised only for items shown in the grid; a plain DataRow sends Nothing,
            ' and text items raise no event at all.
            If oPoly IsNot Nothing Then
                RaiseEvent ShowItem(oPoly)
            ElseIf oRoute IsNot Nothing Then
                RaiseEvent ShowItem(oRoute)
            ElseIf oPoint IsNot Nothing Then
                RaiseEvent ShowItem(oPoint)
            Else
                RaiseEvent ShowItem(Nothing)
            End If
        End If

    End Sub

    Private Sub RefreshGridStyle()
        If GridGroupingControl.Column_Contains("Feld") Then
            ' Splits the grid width, minus 18 pixels, 40/60 between field and value; a width of
            ' 318 gives columns of 120 and 180.
            GridGroupingControl.Column_Descriptor("Feld").Width = CInt(Math.Round(((GridGroupingControl.Width - 18) * 0.4), 0))
        End If
        If GridGroupingControl.Column_Contains("Wert") Then
            GridGroupingControl.Column_Descriptor("Wert").Width = CInt(Math.Round(((GridGroupingControl.Width - 18) * 0.6), 0))
        End If
    End Sub

    Private Sub SetGridOptions()
        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False

            ' Horizontal scrolling is disabled because the two columns are sized to fill the grid
            ' width.
            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Disabled
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic


            .IsReadOnly = True
            .Visible = True
            .ShowRowHeaders = False
            .IsToolTipVisible = True

        End With
    End Sub

#End Region 'Methoden

    Private Sub Shape_Info_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Recalculates the column widths whenever the panel is resized, so the 40/60 split follows
        ' the new width.
        Me.RefreshGridStyle()
    End Sub

   
End Class
