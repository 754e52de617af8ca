<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class GMapMap
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
            End If
            If _DataTable_GeoItems IsNot Nothing Then
                _DataTable_GeoItems.Dispose()
                _DataTable_GeoItems = Nothing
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GMapMap))
        Me.KryptonSplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Shape_Info = New NORNERIO.MultiBaseCS.UserControls.Shape_Info()
        Me.Ort_Info = New NORNERIO.MultiBaseCS.UserControls.Ort_Info()
        Me.Daten_Info = New NORNERIO.MultiBaseCS.UserControls.Daten_Info()
        Me.Punkt_Info = New NORNERIO.MultiBaseCS.UserControls.Punkt_Info()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.KryptonSplitContainerOrtssuche = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SearchPlaces = New NORNERIO.MultiBaseCS.UserControls.SearchPlaces()
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel2.SuspendLayout()
        Me.KryptonSplitContainer.SuspendLayout()
        CType(Me.KryptonSplitContainerOrtssuche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainerOrtssuche.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainerOrtssuche.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainerOrtssuche.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainerOrtssuche.Panel2.SuspendLayout()
        Me.KryptonSplitContainerOrtssuche.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonSplitContainer
        '
        Me.KryptonSplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.KryptonSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer.Name = "KryptonSplitContainer"
        '
        'KryptonSplitContainer.Panel1
        '
        Me.KryptonSplitContainer.Panel1.Controls.Add(Me.Shape_Info)
        Me.KryptonSplitContainer.Panel1.Controls.Add(Me.Ort_Info)
        Me.KryptonSplitContainer.Panel1.Controls.Add(Me.Daten_Info)
        Me.KryptonSplitContainer.Panel1.Controls.Add(Me.Punkt_Info)
        Me.KryptonSplitContainer.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        '
        'KryptonSplitContainer.Panel2
        '
        Me.KryptonSplitContainer.Panel2.Controls.Add(Me.GMapViewer)
        Me.KryptonSplitContainer.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonSplitContainer.Size = New System.Drawing.Size(848, 480)
        Me.KryptonSplitContainer.SplitterDistance = 300
        Me.KryptonSplitContainer.TabIndex = 4
        '
        'Shape_Info
        '
        Me.Shape_Info.Application = Nothing
        Me.Shape_Info.Location = New System.Drawing.Point(2, 114)
        Me.Shape_Info.Name = "Shape_Info"
        Me.Shape_Info.Size = New System.Drawing.Size(191, 200)
        Me.Shape_Info.TabIndex = 2
        '
        'Ort_Info
        '
        Me.Ort_Info.Application = Nothing
        Me.Ort_Info.Location = New System.Drawing.Point(128, 3)
        Me.Ort_Info.Name = "Ort_Info"
        Me.Ort_Info.Size = New System.Drawing.Size(134, 105)
        Me.Ort_Info.TabIndex = 1
        '
        'Daten_Info
        '
        Me.Daten_Info.Application = Nothing
        Me.Daten_Info.GUID_Daten = ""
        Me.Daten_Info.Location = New System.Drawing.Point(3, 320)
        Me.Daten_Info.Name = "Daten_Info"
        Me.Daten_Info.Size = New System.Drawing.Size(119, 105)
        Me.Daten_Info.TabIndex = 0
        '
        'Punkt_Info
        '
        Me.Punkt_Info.Application = Nothing
        Me.Punkt_Info.Item_Coords = Nothing
        Me.Punkt_Info.Item_CoordWGS84 = Nothing
        Me.Punkt_Info.Item_GeoItems_Administrativ = Nothing
        Me.Punkt_Info.Item_GeoItems_Naturraum = Nothing
        Me.Punkt_Info.Item_GeoItems_Other = Nothing
        Me.Punkt_Info.Item_ShapeInfo = ""
        Me.Punkt_Info.Location = New System.Drawing.Point(3, 3)
        Me.Punkt_Info.Name = "Punkt_Info"
        Me.Punkt_Info.Size = New System.Drawing.Size(119, 105)
        Me.Punkt_Info.TabIndex = 3
        '
        'GMapViewer
        '
        Me.GMapViewer.AllowDrop = True
        Me.GMapViewer.AllowNoBackgroundMap = False
        Me.GMapViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GMapViewer.FundpunktName = ""
        Me.GMapViewer.IsShowButtonDrawPolygonFill = True
        Me.GMapViewer.IsShowButtonSelectItems = False
        Me.GMapViewer.IsShowButtonVectorVisible = True
        Me.GMapViewer.IsShowButtonZoomToFundpunkt = True
        Me.GMapViewer.IsShowButtonZoomToGeometries = True
        Me.GMapViewer.IsShowKachelgrenzen = False
        Me.GMapViewer.IsShowNoMapImage = True
        Me.GMapViewer.IsShowRaster = False
        Me.GMapViewer.IsShowToolTips = False
        Me.GMapViewer.Location = New System.Drawing.Point(0, 0)
        Me.GMapViewer.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.Pan
        Me.GMapViewer.Name = "GMapViewer"
        Me.GMapViewer.Size = New System.Drawing.Size(543, 480)
        Me.GMapViewer.StatusBarVisible = True
        Me.GMapViewer.TabIndex = 2
        Me.GMapViewer.ToolBarVisible = True
        '
        'KryptonSplitContainerOrtssuche
        '
        Me.KryptonSplitContainerOrtssuche.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainerOrtssuche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainerOrtssuche.IsSplitterFixed = True
        Me.KryptonSplitContainerOrtssuche.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainerOrtssuche.Name = "KryptonSplitContainerOrtssuche"
        '
        'KryptonSplitContainerOrtssuche.Panel1
        '
        Me.KryptonSplitContainerOrtssuche.Panel1.Controls.Add(Me.SearchPlaces)
        Me.KryptonSplitContainerOrtssuche.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonSplitContainerOrtssuche.Panel1MinSize = 250
        '
        'KryptonSplitContainerOrtssuche.Panel2
        '
        Me.KryptonSplitContainerOrtssuche.Panel2.Controls.Add(Me.KryptonSplitContainer)
        Me.KryptonSplitContainerOrtssuche.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonSplitContainerOrtssuche.Size = New System.Drawing.Size(1103, 480)
        Me.KryptonSplitContainerOrtssuche.SplitterDistance = 250
        Me.KryptonSplitContainerOrtssuche.TabIndex = 2
        '
        'SearchPlaces
        '
        Me.SearchPlaces.Application = Nothing
        Me.SearchPlaces.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SearchPlaces.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SearchPlaces.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchPlaces.Location = New System.Drawing.Point(0, 0)
        Me.SearchPlaces.Margin = New System.Windows.Forms.Padding(4)
        Me.SearchPlaces.Name = "SearchPlaces"
        Me.SearchPlaces.Size = New System.Drawing.Size(250, 480)
        Me.SearchPlaces.TabIndex = 1
        '
        'GMapMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonSplitContainerOrtssuche)
        Me.Name = "GMapMap"
        Me.Size = New System.Drawing.Size(1103, 480)
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.ResumeLayout(False)
        CType(Me.KryptonSplitContainerOrtssuche.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainerOrtssuche.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainerOrtssuche.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainerOrtssuche.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainerOrtssuche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainerOrtssuche.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents KryptonSplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents Daten_Info As Daten_Info
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents GMapViewer As NORNERIO.MultiBaseCS.BaseClasses.GMapViewer
    Friend WithEvents Ort_Info As Ort_Info
    Friend WithEvents KryptonSplitContainerOrtssuche As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents SearchPlaces As SearchPlaces
    Friend WithEvents Shape_Info As Shape_Info
    Friend WithEvents Punkt_Info As Punkt_Info
End Class
