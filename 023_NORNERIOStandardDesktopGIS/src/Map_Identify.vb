' Lists feature indexes picked from one DotSpatial feature layer and shows the selected feature's
' attributes as a two-column name/value grid. Indexes are collected in a shared list; RefreshList
' sorts them into the list box, selects the first entry and loads its attributes, and later
' selection changes reload the grid. FeatureLayer must be set before RefreshList runs with any
' index, because features are fetched from its FeatureSet. A grid context menu copies the last
' clicked value and, when AppTitle is MultiBaseCS and the attribute table has matching columns,
' raises events carrying the feature's GUID_Daten, GUID_Group or ID_AddIn values to the host.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports DotSpatial.Data
Imports DotSpatial.Symbology
Imports System.ComponentModel
Imports NORNERIO.Standard.RessourcenFiles

Public Class Map_Identify
    Private Const cRegistryName As String = "AKDesktopGIS.Map_Identify"


#Region "Events"
    Public Event CloseIdentity()
    Public Event IdentifyFeatureChanged()
    Public Event ShowEingabe(ByVal GUID_Daten As String)
    Public Event ShowGroup(ByVal GUID_Group As String)
    Public Event ShowAddIn(ByVal GUID_Daten As String, ByVal ID_AddIn As Integer)
#End Region

#Region "Private Declarations"
    Private _AppTitle As String = ""
    Private _FeatureLayer As DotSpatial.Symbology.FeatureLayer
    ''' <summary>
    ''' Indexes into FeatureLayer.FeatureSet; AddFeature keeps them unique, but the property setter
    ''' swaps in the caller's list as is.
    ''' </summary>
    Private _IdentifyFeatureIds As List(Of Integer) = New List(Of Integer)
    ''' <summary>
    ''' Feature whose attributes are in the grid; Nothing whenever the list box is empty.
    ''' </summary>
    Private _IdentifyFeature As DotSpatial.Data.Feature
    ''' <summary>
    ''' Rebuilt for every displayed feature and disposed before being replaced.
    ''' </summary>
    Private _IdentifyFeatureTable As DataTable = Nothing
    Private _EditMode As Boolean = False

    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

    ''' <summary>
    ''' Each constant is both a menu item's Tag, dispatched on in Menu_Clicked, and, as a string,
    ''' its key, used in the Opening handler to find the item.
    ''' </summary>
    Private Const cCMenu_List_CopyValue As Integer = 200001
    Private Const cCMenu_List_MultiBaseCS_Seperator As Integer = 200002
    Private Const cCMenu_List_ShowEingabe As Integer = 200003
    Private Const cCMenu_List_ShowGroup As Integer = 200004
    Private Const cCMenu_List_ShowAddIn As Integer = 200005
#End Region

#Region "Properties"
    Public ReadOnly Property IdentifyFeature() As Feature
        Get
            Return _IdentifyFeature
        End Get
    End Property

    Public Property AppTitle() As String
        Get
            Return _AppTitle
        End Get
        Set(ByVal value As String)
            _AppTitle = value
            ' The menu is rebuilt whenever the title changes; the title is read again each time
            ' the menu opens to decide which entries show.
            ContextMenu_Init()
        End Set
    End Property

    <Browsable(False)> _
    Public Property FeatureLayer() As FeatureLayer
        Get
            Return _FeatureLayer
        End Get
        Set(ByVal value As FeatureLayer)
            _FeatureLayer = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property IdentifyFeatureIds() As List(Of Integer)
        Get
            Return _IdentifyFeatureIds
        End Get
        Set(ByVal value As List(Of Integer))
            _IdentifyFeatureIds = value
        End Set
    End Property
#End Region

#Region "Methods"
    Public Sub New()
        InitializeComponent()

        Dim rr As New clsRessourcen
        cmdClose.Image = rr.GetImage(eIcons16.Close)

        ContextMenu_Init()
    End Sub
    Private Sub ContextMenu_Init()
        Dim cc As New clsControls
        Dim RS As New clsRessourcen

        ' A rebuild replaces the previous strip, so the old one is disposed first.
        If _ContextMenu IsNot Nothing Then _ContextMenu.Dispose()
        _ContextMenu = New ContextMenuStrip
        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        cc.AddToolStripMenuItem(_ContextMenu, cCMenu_List_CopyValue.ToString, "Kopieren", cCMenu_List_CopyValue, RS.GetImage(eIcons16.Copy), "Kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        cc.AddToolStripSeparator(_ContextMenu, cCMenu_List_MultiBaseCS_Seperator.ToString, cCMenu_List_MultiBaseCS_Seperator)

        cc.AddToolStripMenuItem(_ContextMenu, cCMenu_List_ShowEingabe.ToString, "Eingabe-Ansicht", cCMenu_List_ShowEingabe, Nothing, "Eingabe-Ansicht", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        cc.AddToolStripMenuItem(_ContextMenu, cCMenu_List_ShowGroup.ToString, "Gruppenansicht", cCMenu_List_ShowGroup, Nothing, "Gruppenansicht", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        cc.AddToolStripMenuItem(_ContextMenu, cCMenu_List_ShowAddIn.ToString, "Im Zusatzmodul anzeigen", cCMenu_List_ShowAddIn, Nothing, "Im Zusatzmodul anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The menu hangs on the grid, so its Copy entry works with the grid's last right-clicked
        ' value.
        GridGrouping.ContextMenuStrip = _ContextMenu
    End Sub
    Private Sub Menu_Clicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oVar As Object = Nothing
        Dim tsi As ToolStripMenuItem
        Dim lAddIn_ID As Integer = 0
        Dim lGUID_Daten As String = ""

        tsi = TryCast(sender, ToolStripMenuItem)
        If tsi IsNot Nothing Then oVar = tsi.Tag

        ' Only numeric Tags are dispatched; a sender that is not a menu item leaves oVar Nothing
        ' and exits here.
        If Not (BaseClasses.clsGlobalFunctions.IsNumber(oVar)) Then Exit Sub
        Select Case CInt(oVar)
            Case cCMenu_List_CopyValue
                If GridGrouping.LastContextMenuValue <> "" Then Clipboard.SetText(GridGrouping.LastContextMenuValue)

            Case cCMenu_List_ShowEingabe
                ' The Opening handler disables these entries when no feature is shown, so
                ' _IdentifyFeature is expected to be set here; a null field yields an empty string
                ' and no event.
                If _IdentifyFeature.DataRow.Table.Columns.Contains("GUID_Daten") Then lGUID_Daten = CStr(NZ(_IdentifyFeature.DataRow.Item("GUID_Daten"), ""))
                If lGUID_Daten.Trim <> "" Then RaiseEvent ShowEingabe(lGUID_Daten)


            Case cCMenu_List_ShowGroup
                If _IdentifyFeature.DataRow.Table.Columns.Contains("GUID_Group") Then lGUID_Daten = CStr(NZ(_IdentifyFeature.DataRow.Item("GUID_Group"), ""))
                If lGUID_Daten.Trim <> "" Then RaiseEvent ShowGroup(lGUID_Daten)

            Case cCMenu_List_ShowAddIn
                If _IdentifyFeature.DataRow.Table.Columns.Contains("GUID_Daten") Then lGUID_Daten = CStr(NZ(_IdentifyFeature.DataRow.Item("GUID_Daten"), ""))
                ' Both values are needed: GUID_Daten "x" with ID_AddIn null gives lAddIn_ID 0 and
                ' no event is raised.
                If _IdentifyFeature.DataRow.Table.Columns.Contains("ID_AddIn") Then lAddIn_ID = CInt(NZ(_IdentifyFeature.DataRow.Item("ID_AddIn"), 0))
                If (lGUID_Daten.Trim <> "" AndAlso lAddIn_ID > 0) Then RaiseEvent ShowAddIn(lGUID_Daten, lAddIn_ID)
        End Select
    End Sub

    Public Sub Clear()
        _IdentifyFeatureIds.Clear()
        ' RefreshList also clears the grid, but RefreshFeatureData leaves early without notifying,
        ' so the explicit event below is what tells listeners.
        _IdentifyFeature = Nothing

        RefreshList()
        RaiseEvent IdentifyFeatureChanged()
    End Sub
    Public Sub AddFeature(ByVal Index As Integer)
        ' Duplicates are ignored; the index is not checked against the FeatureSet until
        ' RefreshList fetches it.
        If Not _IdentifyFeatureIds.Contains(Index) Then _IdentifyFeatureIds.Add(Index)
    End Sub
    Public Sub RemoveFeatureId(ByVal Index As Integer)
        If _IdentifyFeatureIds.Contains(Index) Then _IdentifyFeatureIds.Remove(Index)
    End Sub
    Public Sub RefreshList()
        ' Keying by the integer index gives numeric order; Add throws on a duplicate key, so the
        ' id list must stay unique.
        Dim SortedIdentifyFeatures As New SortedList
        Dim SortedFeatureIndex As Integer

        ' The heading names the layer by its legend text when one is set.
        If FeatureLayer Is Nothing Then HeaderGroup.ValuesPrimary.Heading = "Elemente abfragen" Else HeaderGroup.ValuesPrimary.Heading = "Elemente abfragen (" & CType(FeatureLayer, DotSpatial.Symbology.LegendItem).LegendText & ")"
        lstFeatures.Items.Clear()
        _IdentifyFeature = Nothing

        'Add Items
        For Each SortedFeatureIndex In IdentifyFeatureIds
            SortedIdentifyFeatures.Add(SortedFeatureIndex, SortedFeatureIndex)
        Next
        ' The list box's own sort is off because it would compare text: ids 12, 3, 7 would show as
        ' 12, 3, 7, while the SortedList yields 3, 7, 12.
        lstFeatures.Sorted = False
        For Each SortedFeatureIndex In SortedIdentifyFeatures.Keys
            lstFeatures.Items.Add(SortedFeatureIndex)
        Next

        'Update Control
        lstFeatures.Refresh()
        If lstFeatures.Items.Count > 0 Then
            ' Selecting fires SelectedIndexChanged, which also loads the feature and the grid.
            lstFeatures.SetSelected(0, True)
            ' List items are the feature indexes themselves, passed straight to GetFeature.
            _IdentifyFeature = _FeatureLayer.FeatureSet.GetFeature(CType(lstFeatures.SelectedItem, Integer))
        End If

        ' Secondary heading reports the hit count: "keine Treffer", "1 Element" or "n Elemente".
        Select Case lstFeatures.Items.Count
            Case 0 : HeaderGroup.ValuesSecondary.Heading = "keine Treffer"
            Case 1 : HeaderGroup.ValuesSecondary.Heading = "1 Element"
            Case Else : HeaderGroup.ValuesSecondary.Heading = lstFeatures.Items.Count & " Elemente"
        End Select

        RefreshFeatureData()
    End Sub
#End Region

#Region "Events"
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        ' Clearing first empties list and grid before the host is told to close the panel.
        Clear()
        RaiseEvent CloseIdentity()
    End Sub
    Private Sub lstFeatures_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFeatures.SelectedIndexChanged
        ' SelectedItem holds the integer index added in RefreshList.
        _IdentifyFeature = _FeatureLayer.FeatureSet.GetFeature(CType(lstFeatures.SelectedItem, Integer))
        RefreshFeatureData()
    End Sub
    Private Sub RefreshFeatureData()
        ' Grid painting is suspended while rebinding; every exit path, including the early one
        ' below, calls EndUpdate.
        GridGrouping.BeginUpdate()
        GridGrouping.DataSource = Nothing

        ' With no feature the grid stays empty and IdentifyFeatureChanged is not raised here.
        If _IdentifyFeature Is Nothing Then GridGrouping.EndUpdate(True) : Exit Sub

        SetIdentifyFeatureTable()

        With GridGrouping
            .IsShowFilterBar = False
            .TableOptions.ShowRowHeader = False
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False

            .IsReadOnly = True

            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False

            ' Binding is done after the options above are set, and the columns exist only after
            ' this call.
            .SetDataSource(_IdentifyFeatureTable, True, True)

            .TableControl.HScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.VariableSize
            .TableControl.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Normal
        End With

        ' Runs after binding because ResizeColumns only sizes columns the descriptor already
        ' holds.
        ResizeColumns()

        RaiseEvent IdentifyFeatureChanged()

        GridGrouping.EndUpdate(True)
    End Sub

    Private Sub SetIdentifyFeatureTable()
        Dim dr As DataRow
        Dim clmn As DataColumn

        ' Previous table is released before a fresh one is built for the current feature.
        If _IdentifyFeatureTable IsNot Nothing Then _IdentifyFeatureTable.Dispose()
        _IdentifyFeatureTable = Nothing
        _IdentifyFeatureTable = New DataTable()

        _IdentifyFeatureTable.Columns.Add(New DataColumn("Feldname", Type.GetType("System.String")))
        _IdentifyFeatureTable.Columns.Add(New DataColumn("Wert", Type.GetType("System.String")))

        ' One output row per attribute column, in the source table's column order; the string
        ' column converts values to text and DBNull stays null.
        For Each clmn In _IdentifyFeature.DataRow.Table.Columns
            dr = _IdentifyFeatureTable.NewRow
            dr("Feldname") = clmn.ColumnName
            dr("Wert") = _IdentifyFeature.DataRow.Item(clmn.ColumnName)
            _IdentifyFeatureTable.Rows.Add(dr)
        Next
    End Sub

    Private Sub ResizeColumns()
        ' The grid width less 19 is split evenly: width 419 gives 200 per column, and width 420
        ' gives 200.5, which CInt rounds to even as 200.
        Dim lHalfWidth As Integer = CInt((GridGrouping.Width - 19) / 2)

        ' Guards keep this from failing before any table is bound, as on resizes with no feature
        ' shown.
        If GridGrouping.TableDescriptor.Columns.Contains("Feldname") Then GridGrouping.TableDescriptor.Columns.Item("Feldname").Width = lHalfWidth
        If GridGrouping.TableDescriptor.Columns.Contains("Wert") Then GridGrouping.TableDescriptor.Columns.Item("Wert").Width = lHalfWidth
    End Sub
    ''' <summary>
    ''' Keeps the two columns at half the grid width whenever it is resized.
    ''' </summary>
    Private Sub GridGrouping_Resize(sender As Object, e As EventArgs) Handles GridGrouping.Resize
        ResizeColumns()
    End Sub


    ''' <summary>
    ''' Visibility and enabled state are worked out each time the menu opens, from the feature shown
    ''' at that moment.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening
        Dim bShowMultiBaseCS As Boolean = False
        ' The title is compared trimmed and case-insensitively; the extra entries show if any of
        ' the three columns exists, even when only some do.
        If _IdentifyFeature IsNot Nothing AndAlso _AppTitle.Trim.ToLower = "MultiBaseCS".ToLower Then bShowMultiBaseCS = _IdentifyFeature.DataRow.Table.Columns.Contains("GUID_Daten") Or _IdentifyFeature.DataRow.Table.Columns.Contains("GUID_Group") Or _IdentifyFeature.DataRow.Table.Columns.Contains("ID_AddIn")

        _ContextMenu.Items(cCMenu_List_MultiBaseCS_Seperator.ToString).Visible = bShowMultiBaseCS

        Dim tsi As ToolStripMenuItem
        tsi = CType(_ContextMenu.Items(cCMenu_List_ShowEingabe.ToString), ToolStripMenuItem)
        If (tsi IsNot Nothing) Then
            tsi.Visible = bShowMultiBaseCS
            If (_IdentifyFeature IsNot Nothing AndAlso _IdentifyFeature.DataRow.Table.Columns.Contains("GUID_Daten")) Then
                ' Enabled only when GUID_Empty says the stored value is not empty; a null field is
                ' tested as an empty string.
                tsi.Enabled = Not (GUID_Empty(NZ(_IdentifyFeature.DataRow.Item("GUID_Daten"), "").ToString))
            Else
                tsi.Enabled = False
            End If
        End If

        tsi = CType(_ContextMenu.Items(cCMenu_List_ShowGroup.ToString), ToolStripMenuItem)
        If (tsi IsNot Nothing) Then
            tsi.Visible = bShowMultiBaseCS
            If (_IdentifyFeature IsNot Nothing AndAlso _IdentifyFeature.DataRow.Table.Columns.Contains("GUID_Group")) Then
                tsi.Enabled = Not (GUID_Empty(NZ(_IdentifyFeature.DataRow.Item("GUID_Group"), "").ToString))
            Else
                tsi.Enabled = False
            End If
        End If

        tsi = CType(_ContextMenu.Items(cCMenu_List_ShowAddIn.ToString), ToolStripMenuItem)
        If (tsi IsNot Nothing) Then
            tsi.Visible = bShowMultiBaseCS
            If (_IdentifyFeature IsNot Nothing AndAlso _IdentifyFeature.DataRow.Table.Columns.Contains("ID_AddIn")) Then
                ' A null field becomes "0" and disables the entry; Menu_Clicked further requires a
                ' non-blank GUID_Daten and an ID above zero before raising ShowAddIn.
                tsi.Enabled = (NZ(_IdentifyFeature.DataRow.Item("ID_AddIn"), "0").ToString.Trim <> "0")
            Else
                tsi.Enabled = False
            End If
        End If

    End Sub
#End Region
End Class
