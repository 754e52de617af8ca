Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Beobachtung_Fundpunkt
    Inherits Standard.Controls.DevEx.ctlBase

    'UserControl-Element überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        LayoutMain = New LayoutControl()
        MapViewer = New NORNERIO.Standard.GIS.MapViewer()
        OverViewMap = New OverViewMap()
        Root = New LayoutControlGroup()
        itemWebTile = New LayoutControlItem()
        itemUebersicht = New LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemWebTile, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUebersicht, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(MapViewer)
        LayoutMain.Controls.Add(OverViewMap)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(518, 119)
        LayoutMain.TabIndex = 0
        ' 
        ' MapViewer
        ' 
        MapViewer.AccessibleDescription = "Fundpunkt auf der WebTileServer-Karte"
        MapViewer.AccessibleName = "WebTileServer-Karte"
        MapViewer.AllowNoBackgroundMap = True
        MapViewer.FundpunktName = ""
        MapViewer.IsShowButtonDrawPolygonFill = True
        MapViewer.IsShowButtonSelectItems = False
        MapViewer.IsShowButtonVectorVisible = True
        MapViewer.IsShowButtonZoomToFundpunkt = True
        MapViewer.IsShowButtonZoomToGeometries = True
        MapViewer.IsShowKachelgrenzen = False
        MapViewer.IsShowNoMapImage = True
        MapViewer.IsShowRaster = False
        MapViewer.IsShowToolTips = False
        MapViewer.Location = New Point(14, 32)
        MapViewer.MapFunction = Standard.GIS.MapViewer.eMapFunction.Pan
        MapViewer.Name = "MapViewer"
        MapViewer.Size = New Size(490, 73)
        MapViewer.StatusBarVisible = True
        MapViewer.TabIndex = 0
        MapViewer.ToolBarVisible = True
        ' 
        ' OverViewMap
        ' 
        OverViewMap.AccessibleDescription = "Fundpunkt auf der Übersichtskarte"
        OverViewMap.AccessibleName = "Übersichtskarte"
        OverViewMap.AllowUserMaps = True
        OverViewMap.AllowUserSelectBox = True
        OverViewMap.Application = Nothing
        OverViewMap.Caption_Color = Color.FromArgb(CByte(255), CByte(0), CByte(0))
        OverViewMap.Caption_Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        OverViewMap.Caption_Position = New Point(730, 353)
        OverViewMap.Caption_Text = ""
        OverViewMap.FileName = ""
        OverViewMap.Fundpunkt_Visible = False
        OverViewMap.Genauigkeit = BaseClasses.clsEnums.eToleranz_Fundpunktkarte.genau_100_bis_500_m
        OverViewMap.IsShowContextMenu = False
        OverViewMap.IsShowInfos = False
        OverViewMap.IsShowProgressBar = False
        OverViewMap.IsShowRaster = True
        OverViewMap.IsShowRasterInfo = True
        OverViewMap.Legend_Position = New Point(0, 0)
        OverViewMap.Location = New Point(14, 32)
        OverViewMap.MapType = BaseClasses.clsEnums.eMapType.Fundpunktkarte
        OverViewMap.MaxLayers = 1
        OverViewMap.Name = "OverViewMap"
        OverViewMap.RasterColor = Color.Gray
        OverViewMap.RasterSelectionColor = Color.Red
        OverViewMap.RasterType = BaseClasses.clsEnums.eRasterType.TK25
        OverViewMap.RasterWidth = 0.5R
        OverViewMap.SelectionColor = Color.Red
        OverViewMap.Size = New Size(490, 73)
        OverViewMap.TabIndex = 1
        OverViewMap.TabStop = False
        OverViewMap.User_Bundesland = Nothing
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New BaseLayoutItem() {itemWebTile, itemUebersicht})
        Root.Name = "Root"
        Root.Padding = New Utils.Padding(0, 0, 0, 0)
        Root.Size = New Size(518, 119)
        Root.Text = "Fundpunktvorschau"
        Root.TextVisible = True
        ' 
        ' itemWebTile
        ' 
        itemWebTile.Control = MapViewer
        itemWebTile.Location = New Point(0, 0)
        itemWebTile.Name = "itemWebTile"
        itemWebTile.Padding = New Utils.Padding(0, 0, 0, 0)
        itemWebTile.Size = New Size(494, 77)
        itemWebTile.TextVisible = False
        itemWebTile.Visibility = Utils.LayoutVisibility.Never
        ' 
        ' itemUebersicht
        ' 
        itemUebersicht.Control = OverViewMap
        itemUebersicht.Location = New Point(0, 0)
        itemUebersicht.Name = "itemUebersicht"
        itemUebersicht.Padding = New Utils.Padding(0, 0, 0, 0)
        itemUebersicht.Size = New Size(494, 77)
        itemUebersicht.TextVisible = False
        ' 
        ' Beobachtung_Fundpunkt
        ' 
        AutoLayoutZeilen = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "Beobachtung_Fundpunkt"
        Size = New Size(518, 119)
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemWebTile, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUebersicht, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents MapViewer As NORNERIO.Standard.GIS.MapViewer
    Friend WithEvents OverViewMap As OverViewMap
    Friend WithEvents itemWebTile As LayoutControlItem
    Friend WithEvents itemUebersicht As LayoutControlItem

End Class
End Namespace
