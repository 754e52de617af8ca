Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Gebiete_Details
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                Aufraeumen()
            End If
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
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
        PanelOrtsdetails = New DevExpress.XtraEditors.PanelControl()
        PropertyGridEx = New Standard.Controls.DevEx.PropertyGrid()
        gridShapeData = New DevExpress.XtraGrid.GridControl()
        viewShapeData = New DevExpress.XtraGrid.Views.Grid.GridView()
        GeographicItems = New Daten_GeographicItems()
        KorrekturElemente = New KorrekturElemente()
        FileViewer = New FileViewer()
        MapViewer = New BaseClasses.MapViewer()
        CType(PanelOrtsdetails, ComponentModel.ISupportInitialize).BeginInit()
        PanelOrtsdetails.SuspendLayout()
        CType(PropertyGridEx, ComponentModel.ISupportInitialize).BeginInit()
        CType(gridShapeData, ComponentModel.ISupportInitialize).BeginInit()
        CType(viewShapeData, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PanelOrtsdetails
        ' 
        PanelOrtsdetails.AccessibleDescription = "Ortsdetails, Ortsdaten oder Shape-Informationen"
        PanelOrtsdetails.AccessibleName = "Ortsdetails"
        PanelOrtsdetails.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        PanelOrtsdetails.Controls.Add(PropertyGridEx)
        PanelOrtsdetails.Controls.Add(gridShapeData)
        PanelOrtsdetails.Location = New Point(0, 0)
        PanelOrtsdetails.Name = "PanelOrtsdetails"
        PanelOrtsdetails.Size = New Size(270, 200)
        PanelOrtsdetails.TabIndex = 0
        ' 
        ' PropertyGridEx
        ' 
        PropertyGridEx.AccessibleDescription = "Details und Stammdaten des gewählten Ortes"
        PropertyGridEx.AccessibleName = "Ortsdetails"
        PropertyGridEx.AccessibleRole = AccessibleRole.Table
        PropertyGridEx.Dock = DockStyle.Fill
        PropertyGridEx.HeaderWidth = 100
        PropertyGridEx.LayoutStyle = DevExpress.XtraVerticalGrid.LayoutViewStyle.SingleRecordView
        PropertyGridEx.Location = New Point(0, 0)
        PropertyGridEx.Name = "PropertyGridEx"
        PropertyGridEx.OptionsFilter.AllowFilter = False
        PropertyGridEx.ShowButtonMode = DevExpress.XtraVerticalGrid.ShowButtonModeEnum.ShowForFocusedCell
        PropertyGridEx.Size = New Size(270, 200)
        PropertyGridEx.TabIndex = 1
        ' 
        ' gridShapeData
        ' 
        gridShapeData.AccessibleDescription = "Sachdaten der Geometrie des gewählten Ortes"
        gridShapeData.AccessibleName = "Shape-Informationen"
        gridShapeData.Dock = DockStyle.Fill
        gridShapeData.Location = New Point(0, 0)
        gridShapeData.MainView = viewShapeData
        gridShapeData.Name = "gridShapeData"
        gridShapeData.Size = New Size(270, 200)
        gridShapeData.TabIndex = 2
        gridShapeData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {viewShapeData})
        gridShapeData.Visible = False
        ' 
        ' viewShapeData
        ' 
        viewShapeData.GridControl = gridShapeData
        viewShapeData.Name = "viewShapeData"
        viewShapeData.OptionsBehavior.Editable = False
        viewShapeData.OptionsCustomization.AllowFilter = False
        viewShapeData.OptionsCustomization.AllowGroup = False
        viewShapeData.OptionsCustomization.AllowSort = False
        viewShapeData.OptionsMenu.EnableColumnMenu = False
        viewShapeData.OptionsSelection.EnableAppearanceFocusedCell = False
        viewShapeData.OptionsView.ColumnAutoWidth = True
        viewShapeData.OptionsView.ShowColumnHeaders = False
        viewShapeData.OptionsView.ShowGroupPanel = False
        viewShapeData.OptionsView.ShowIndicator = False
        ' 
        ' GeographicItems
        ' 
        GeographicItems.AccessibleDescription = "Geographische Elemente am Fundort"
        GeographicItems.AccessibleName = "Geographische Elemente"
        GeographicItems.IsShowHeader = False
        GeographicItems.Location = New Point(0, 0)
        GeographicItems.Name = "GeographicItems"
        GeographicItems.Size = New Size(270, 99)
        GeographicItems.TabIndex = 3
        ' 
        ' KorrekturElemente
        ' 
        KorrekturElemente.AccessibleDescription = "Offene und abgeschlossene Korrektureinträge zum Ort"
        KorrekturElemente.AccessibleName = "Korrekturliste"
        KorrekturElemente.Application = Nothing
        KorrekturElemente.Beobachtung = Nothing
        KorrekturElemente.CanEdit = True
        KorrekturElemente.IsShowClosedItems = False
        KorrekturElemente.Location = New Point(0, 0)
        KorrekturElemente.Name = "KorrekturElemente"
        KorrekturElemente.Ort = Nothing
        KorrekturElemente.Size = New Size(270, 103)
        KorrekturElemente.TabIndex = 4
        ' 
        ' FileViewer
        ' 
        FileViewer.AccessibleDescription = "Bilder und Dokumente zum Ort"
        FileViewer.AccessibleName = "Bilder und Dokumente"
        FileViewer.Application = Nothing
        FileViewer.CanEdit = True
        FileViewer.DisplayMode = FileViewer.eDisplayMode.ImagesAndFiles
        FileViewer.HeaderText = "Bilder und Dokumente"
        FileViewer.IsShowHeader = False
        FileViewer.Location = New Point(0, 0)
        FileViewer.Name = "FileViewer"
        FileViewer.Size = New Size(270, 150)
        FileViewer.TabIndex = 5
        ' 
        ' MapViewer
        ' 
        MapViewer.AccessibleDescription = "Karte mit dem gewählten Ort"
        MapViewer.AccessibleName = "Karte"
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
        MapViewer.Location = New Point(0, 0)
        MapViewer.MapFunction = Standard.GIS.MapViewer.eMapFunction.Standalone
        MapViewer.Name = "MapViewer"
        MapViewer.Size = New Size(270, 200)
        MapViewer.StatusBarVisible = False
        MapViewer.TabIndex = 6
        MapViewer.ToolBarVisible = True
        ' 
        ' Gebiete_Details
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(PanelOrtsdetails)
        Controls.Add(GeographicItems)
        Controls.Add(KorrekturElemente)
        Controls.Add(FileViewer)
        Controls.Add(MapViewer)
        Name = "Gebiete_Details"
        Size = New Size(270, 651)
        CType(viewShapeData, ComponentModel.ISupportInitialize).EndInit()
        CType(gridShapeData, ComponentModel.ISupportInitialize).EndInit()
        CType(PropertyGridEx, ComponentModel.ISupportInitialize).EndInit()
        PanelOrtsdetails.ResumeLayout(False)
        CType(PanelOrtsdetails, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PanelOrtsdetails As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PropertyGridEx As Standard.Controls.DevEx.PropertyGrid
    Friend WithEvents gridShapeData As DevExpress.XtraGrid.GridControl
    Friend WithEvents viewShapeData As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GeographicItems As Daten_GeographicItems
    Friend WithEvents KorrekturElemente As KorrekturElemente
    Friend WithEvents FileViewer As FileViewer
    Friend WithEvents MapViewer As BaseClasses.MapViewer
End Class
End Namespace
