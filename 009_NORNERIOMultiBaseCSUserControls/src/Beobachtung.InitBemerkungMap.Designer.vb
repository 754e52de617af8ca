Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.Tables.Enumerations
Imports DevExpress.XtraEditors.Mask
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Beobachtung))
        Me.txtRegion.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtRegion.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtRegion.Ticks = 0
        Me.txtRegion.Type = FilterTextBox.eType.Entry
        Me.txtRegion.Value = ""
        Me.txtRegion.ValueMember = ""
        Me.txtRegion.VisibleColumns = CType(resources.GetObject("txtRegion.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtRegion.WatermarkText = ""

        Me.lblMTB.Location = New System.Drawing.Point(3, 24)
        Me.lblMTB.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblMTB.Name = "lblMTB"
        Me.lblMTB.Size = New System.Drawing.Size(75, 20)
        Me.lblMTB.TabIndex = 4
        Me.lblMTB.Values.Text = "TK25 Raster"

        Me.lblRegion.Location = New System.Drawing.Point(3, 96)
        Me.lblRegion.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(49, 20)
        Me.lblRegion.TabIndex = 9
        Me.lblRegion.Values.Text = "Region"

        Me.tlpBottom.ColumnCount = 2
        Me.tlpBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBottom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpBottom.Controls.Add(Me.HeaderBemerkungen, 0, 0)
        Me.tlpBottom.Controls.Add(Me.HeaderFundpunktvorschau, 0, 0)
        Me.tlpBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpBottom.Location = New System.Drawing.Point(3, 618)
        Me.tlpBottom.Name = "tlpBottom"
        Me.tlpBottom.RowCount = 1
        Me.tlpBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBottom.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.tlpBottom.Size = New System.Drawing.Size(1047, 125)
        Me.tlpBottom.TabIndex = 2

        '
        'HeaderBemerkungen
        '
        Me.HeaderBemerkungen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup1})
        Me.HeaderBemerkungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderBemerkungen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderBemerkungen.HeaderVisibleSecondary = False
        Me.HeaderBemerkungen.Location = New System.Drawing.Point(526, 3)
        Me.HeaderBemerkungen.Name = "HeaderBemerkungen"
        '
        'HeaderBemerkungen.Panel
        '
        Me.HeaderBemerkungen.Panel.Controls.Add(Me.txtBemerkung)
        Me.HeaderBemerkungen.Panel.Padding = New System.Windows.Forms.Padding(10)
        Me.HeaderBemerkungen.Size = New System.Drawing.Size(518, 119)
        Me.HeaderBemerkungen.TabIndex = 4
        Me.HeaderBemerkungen.ValuesPrimary.Heading = "Bemerkungen"
        Me.HeaderBemerkungen.ValuesPrimary.Image = Nothing

        '
        'ButtonSpecHeaderGroup1
        '
        Me.ButtonSpecHeaderGroup1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        Me.ButtonSpecHeaderGroup1.UniqueName = "3350acb1f6bc499f9ddc708c3a5f5ae7"
        '
        'txtBemerkung
        '
        Me.txtBemerkung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBemerkung.Location = New System.Drawing.Point(10, 10)
        Me.txtBemerkung.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.txtBemerkung.Multiline = True
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBemerkung.Size = New System.Drawing.Size(496, 76)
        Me.txtBemerkung.StateNormal.Border.DrawBorders = CType((((ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Top Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right), ComponentFactory.Krypton.Toolkit.PaletteDrawBorders)
        Me.txtBemerkung.StateNormal.Border.Width = 0
        Me.txtBemerkung.TabIndex = 1

        '
        'HeaderFundpunktvorschau
        '
        Me.HeaderFundpunktvorschau.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdMapType})
        Me.HeaderFundpunktvorschau.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderFundpunktvorschau.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderFundpunktvorschau.HeaderVisibleSecondary = False
        Me.HeaderFundpunktvorschau.Location = New System.Drawing.Point(3, 3)
        Me.HeaderFundpunktvorschau.Name = "HeaderFundpunktvorschau"
        '
        'HeaderFundpunktvorschau.Panel
        '
        Me.HeaderFundpunktvorschau.Panel.Controls.Add(Me.panWebTileServer)
        Me.HeaderFundpunktvorschau.Panel.Controls.Add(Me.panOverviewMap)
        Me.HeaderFundpunktvorschau.Size = New System.Drawing.Size(517, 119)
        Me.HeaderFundpunktvorschau.TabIndex = 3
        Me.HeaderFundpunktvorschau.ValuesPrimary.Heading = "Fundpunktvorschau"
        Me.HeaderFundpunktvorschau.ValuesPrimary.Image = Nothing

        '
        'cmdMapType
        '
        Me.cmdMapType.Image = CType(resources.GetObject("cmdMapType.Image"), System.Drawing.Image)
        Me.cmdMapType.UniqueName = "D473382F625B43B79C878A47193B09AF"

        '
        'panWebTileServer
        '
        Me.panWebTileServer.Controls.Add(Me.GMapViewer)
        Me.panWebTileServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panWebTileServer.Location = New System.Drawing.Point(0, 0)
        Me.panWebTileServer.Name = "panWebTileServer"
        Me.panWebTileServer.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panWebTileServer.Size = New System.Drawing.Size(515, 92)
        Me.panWebTileServer.TabIndex = 1
        Me.panWebTileServer.Visible = False

        '
        'GMapViewer
        '
        Me.GMapViewer.AllowNoBackgroundMap = True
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
        Me.GMapViewer.Size = New System.Drawing.Size(515, 92)
        Me.GMapViewer.StatusBarVisible = True
        Me.GMapViewer.TabIndex = 0
        Me.GMapViewer.ToolBarVisible = True

        '
        'panOverviewMap
        '
        Me.panOverviewMap.Controls.Add(Me.OverViewMap)
        Me.panOverviewMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panOverviewMap.Location = New System.Drawing.Point(0, 0)
        Me.panOverviewMap.Name = "panOverviewMap"
        Me.panOverviewMap.Padding = New System.Windows.Forms.Padding(10)
        Me.panOverviewMap.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.panOverviewMap.Size = New System.Drawing.Size(515, 92)
        Me.panOverviewMap.TabIndex = 1

        '
        'OverViewMap
        '
        Me.OverViewMap.AllowUserMaps = True
        Me.OverViewMap.AllowUserSelectBox = True
        Me.OverViewMap.Application = Nothing

        Me.OverViewMap.Caption_Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.OverViewMap.Caption_Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OverViewMap.Caption_Position = New System.Drawing.Point(730, 353)
        Me.OverViewMap.Caption_Text = ""
        Me.OverViewMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OverViewMap.FileName = ""
        Me.OverViewMap.Fundpunkt_Visible = False
        Me.OverViewMap.Genauigkeit = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eToleranz_Fundpunktkarte.genau_bis_100_m
        Me.OverViewMap.IsShowContextMenu = False
        Me.OverViewMap.IsShowInfos = False
        Me.OverViewMap.IsShowProgressBar = False
        Me.OverViewMap.IsShowRaster = True
        Me.OverViewMap.IsShowRasterInfo = True
        Me.OverViewMap.Legend_Position = New System.Drawing.Point(0, 0)
        Me.OverViewMap.Location = New System.Drawing.Point(10, 10)
        Me.OverViewMap.MapType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMapType.Fundpunktkarte
        Me.OverViewMap.MaxLayers = 1
        Me.OverViewMap.Name = "OverViewMap"
        Me.OverViewMap.RasterColor = System.Drawing.Color.Gray
        Me.OverViewMap.RasterSelectionColor = System.Drawing.Color.Red
        Me.OverViewMap.RasterType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eRasterType.TK25
        Me.OverViewMap.RasterWidth = 0.5R
        Me.OverViewMap.SelectionColor = System.Drawing.Color.Red
        Me.OverViewMap.Size = New System.Drawing.Size(495, 72)
        Me.OverViewMap.TabIndex = 0
        Me.OverViewMap.TabStop = False
        Me.OverViewMap.User_Bundesland = Nothing
        '
        'Panel
        '
        Me.Panel.Controls.Add(Me.tlpContainer)
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel.Location = New System.Drawing.Point(0, 0)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(1053, 746)
        Me.Panel.TabIndex = 0
        '
        'Beobachtung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel)
        Me.Name = "Beobachtung"
        Me.Size = New System.Drawing.Size(1053, 746)
        Me.tlpContainer.ResumeLayout(False)
        Me.tlpTop.ResumeLayout(False)
        CType(Me.HeaderArtInfos.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderArtInfos.Panel.ResumeLayout(False)
        CType(Me.HeaderArtInfos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderArtInfos.ResumeLayout(False)
        CType(Me.GridViewArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeaderAllgemein.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderAllgemein.Panel.ResumeLayout(False)
        CType(Me.HeaderAllgemein, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderAllgemein.ResumeLayout(False)
        Me.tlpAllgemein.ResumeLayout(False)
        Me.tlpAllgemein.PerformLayout()
        Me.tlpMiddle.ResumeLayout(False)
        CType(Me.HeaderArtData.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderArtData.Panel.ResumeLayout(False)
        CType(Me.HeaderArtData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderArtData.ResumeLayout(False)
        Me.tlpArt.ResumeLayout(False)
        Me.tlpArt.PerformLayout()
        CType(Me.HeaderOrt.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderOrt.Panel.ResumeLayout(False)
        CType(Me.HeaderOrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderOrt.ResumeLayout(False)
        Me.tlpOrt.ResumeLayout(False)
        Me.tlpOrt.PerformLayout()
        Me.tlpBottom.ResumeLayout(False)
        CType(Me.HeaderBemerkungen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderBemerkungen.Panel.ResumeLayout(False)
        Me.HeaderBemerkungen.Panel.PerformLayout()
        CType(Me.HeaderBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderBemerkungen.ResumeLayout(False)
        CType(Me.HeaderFundpunktvorschau.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderFundpunktvorschau.Panel.ResumeLayout(False)
        CType(Me.HeaderFundpunktvorschau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderFundpunktvorschau.ResumeLayout(False)
        CType(Me.panWebTileServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panWebTileServer.ResumeLayout(False)
        CType(Me.panOverviewMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOverviewMap.ResumeLayout(False)
        Me.Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
