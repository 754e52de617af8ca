Namespace DevEx
    Partial Class Monitoring
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region " Vom Komponenten-Designer benötigt "

        'Wird vom Komponenten-Designer benötigt.
        'Kann mit dem Komponenten-Designer modifiziert werden.
        'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
            Me.Allgemein = New NORNERIO.MultiBaseCS.UserControls.DevEx.Monitoring_Wolf_Allgemein()
            Me.MapViewer = New NORNERIO.MultiBaseCS.BaseClasses.MapViewer()
            Me.GeographicItems = New NORNERIO.MultiBaseCS.UserControls.DevEx.Daten_GeographicItems()
            Me.FileViewer = New NORNERIO.MultiBaseCS.UserControls.DevEx.FileViewer()
            Me.Genetik = New NORNERIO.MultiBaseCS.UserControls.DevEx.Monitoring_Wolf_Genetik()
            Me.Anzahl = New NORNERIO.MultiBaseCS.UserControls.DevEx.Monitoring_Wolf_Anzahl()
            Me.DataGridMonitoring = New NORNERIO.Standard.Controls.DevEx.GridEx()
            Me.InfoLabelBar = New NORNERIO.Standard.Controls.DevEx.InfoLabelBar()
            Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
            Me.grpOben = New DevExpress.XtraLayout.LayoutControlGroup()
            Me.grpAllgemein = New DevExpress.XtraLayout.LayoutControlGroup()
            Me.itemAllgemein = New DevExpress.XtraLayout.LayoutControlItem()
            Me.grpWeitere = New DevExpress.XtraLayout.LayoutControlGroup()
            Me.itemMap = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemGeo = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemFiles = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemGenetik = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
            Me.grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
            Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
            Me.itemInfo = New DevExpress.XtraLayout.LayoutControlItem()
            CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.LayoutMain.SuspendLayout()
            CType(Me.DataGridMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.grpOben, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.grpAllgemein, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemAllgemein, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.grpWeitere, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemMap, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemGeo, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemFiles, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemGenetik, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.itemInfo, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'LayoutMain
            '
            Me.LayoutMain.Controls.Add(Me.Allgemein)
            Me.LayoutMain.Controls.Add(Me.MapViewer)
            Me.LayoutMain.Controls.Add(Me.GeographicItems)
            Me.LayoutMain.Controls.Add(Me.FileViewer)
            Me.LayoutMain.Controls.Add(Me.Genetik)
            Me.LayoutMain.Controls.Add(Me.Anzahl)
            Me.LayoutMain.Controls.Add(Me.DataGridMonitoring)
            Me.LayoutMain.Controls.Add(Me.InfoLabelBar)
            Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
            Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
            Me.LayoutMain.Name = "LayoutMain"
            Me.LayoutMain.Root = Me.Root
            Me.LayoutMain.Size = New System.Drawing.Size(1129, 630)
            Me.LayoutMain.TabIndex = 0
            '
            'Allgemein
            '
            Me.Allgemein.AccessibleDescription = "Allgemeine Angaben zur Beobachtung: Datum, Beobachter, Herkunft, Fundort."
            Me.Allgemein.AccessibleName = "Angaben zur Beobachtung"
            Me.Allgemein.Application = Nothing
            Me.Allgemein.AutoInhaltshoehe = True
            Me.Allgemein.Location = New System.Drawing.Point(16, 30)
            Me.Allgemein.Name = "Allgemein"
            Me.Allgemein.Size = New System.Drawing.Size(534, 264)
            Me.Allgemein.TabIndex = 0
            '
            'MapViewer
            '
            Me.MapViewer.AccessibleDescription = "Übersichtskarte mit dem Fundpunkt der Beobachtung."
            Me.MapViewer.AccessibleName = "Übersichtskarte"
            Me.MapViewer.AllowNoBackgroundMap = True
            Me.MapViewer.FundpunktName = ""
            Me.MapViewer.IsShowButtonDrawPolygonFill = True
            Me.MapViewer.IsShowButtonSelectItems = False
            Me.MapViewer.IsShowButtonVectorVisible = True
            Me.MapViewer.IsShowButtonZoomToFundpunkt = True
            Me.MapViewer.IsShowButtonZoomToGeometries = True
            Me.MapViewer.IsShowKachelgrenzen = False
            Me.MapViewer.IsShowNoMapImage = True
            Me.MapViewer.IsShowRaster = False
            Me.MapViewer.IsShowToolTips = False
            Me.MapViewer.Location = New System.Drawing.Point(578, 30)
            Me.MapViewer.MapFunction = NORNERIO.Standard.GIS.MapViewer.eMapFunction.Übersicht
            Me.MapViewer.Name = "MapViewer"
            Me.MapViewer.Size = New System.Drawing.Size(535, 264)
            Me.MapViewer.StatusBarVisible = False
            Me.MapViewer.TabIndex = 1
            Me.MapViewer.ToolBarVisible = True
            '
            'GeographicItems
            '
            Me.GeographicItems.AccessibleDescription = "Geographische Elemente, die den Fundpunkt enthalten."
            Me.GeographicItems.AccessibleName = "Geographische Elemente"
            Me.GeographicItems.IsShowHeader = False
            Me.GeographicItems.Location = New System.Drawing.Point(588, cBreiteZeilenspalte)
            Me.GeographicItems.Name = "GeographicItems"
            Me.GeographicItems.Size = New System.Drawing.Size(515, 244)
            Me.GeographicItems.TabIndex = 2
            Me.GeographicItems.TabStop = False
            '
            'FileViewer
            '
            Me.FileViewer.AccessibleDescription = "Bilder und Dokumente der Beobachtung."
            Me.FileViewer.AccessibleName = "Bilder und Dokumente"
            Me.FileViewer.Application = Nothing
            Me.FileViewer.CanEdit = True
            Me.FileViewer.DisplayMode = NORNERIO.MultiBaseCS.UserControls.DevEx.FileViewer.eDisplayMode.ImagesAndFiles
            Me.FileViewer.HeaderText = "Bilder und Dokumente"
            Me.FileViewer.IsShowHeader = False
            Me.FileViewer.Location = New System.Drawing.Point(578, 30)
            Me.FileViewer.Name = "FileViewer"
            Me.FileViewer.Size = New System.Drawing.Size(535, 264)
            Me.FileViewer.TabIndex = 3
            '
            'Genetik
            '
            Me.Genetik.AccessibleDescription = "Genetikdaten der Beobachtung."
            Me.Genetik.AccessibleName = "Genetik"
            Me.Genetik.Application = Nothing
            Me.Genetik.CanEdit = False
            Me.Genetik.GUID_Daten = ""
            Me.Genetik.Location = New System.Drawing.Point(578, 30)
            Me.Genetik.Name = "Genetik"
            Me.Genetik.Size = New System.Drawing.Size(535, 264)
            Me.Genetik.TabIndex = 4
            '
            'Anzahl
            '
            Me.Anzahl.AccessibleDescription = "Anzahlangaben der Beobachtung."
            Me.Anzahl.AccessibleName = "Anzahl"
            Me.Anzahl.Application = Nothing
            Me.Anzahl.Beobachtung = Nothing
            Me.Anzahl.CanEdit = False
            Me.Anzahl.Location = New System.Drawing.Point(578, 30)
            Me.Anzahl.Name = "Anzahl"
            Me.Anzahl.Size = New System.Drawing.Size(535, 264)
            Me.Anzahl.TabIndex = 5
            '
            'DataGridMonitoring
            '
            Me.DataGridMonitoring.AccessibleDescription = "Parameter der Beobachtung mit ihren Werten; je Zeile ein Parameter."
            Me.DataGridMonitoring.AccessibleName = "Monitoring-Daten"
            Me.DataGridMonitoring.BildlaufSenkrecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
            Me.DataGridMonitoring.BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Immer
            Me.DataGridMonitoring.Location = New System.Drawing.Point(16, 336)
            Me.DataGridMonitoring.Name = "DataGridMonitoring"
            Me.DataGridMonitoring.RahmenSichtbar = False
            Me.DataGridMonitoring.Size = New System.Drawing.Size(1097, 160)
            Me.DataGridMonitoring.TabIndex = 6
            '
            'InfoLabelBar
            '
            Me.InfoLabelBar.AccessibleDescription = "Erläuterung zum ausgewählten Parameter."
            Me.InfoLabelBar.AccessibleName = "Parameterinformationen"
            Me.InfoLabelBar.InfoText = ""
            Me.InfoLabelBar.Location = New System.Drawing.Point(4, 516)
            Me.InfoLabelBar.Name = "InfoLabelBar"
            Me.InfoLabelBar.Size = New System.Drawing.Size(1121, 110)
            Me.InfoLabelBar.TabIndex = 7
            Me.InfoLabelBar.TabStop = False
            Me.InfoLabelBar.Title = ""
            Me.InfoLabelBar.TitleDescription = ""
            '
            'Root
            '
            Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
            Me.Root.GroupBordersVisible = False
            Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOben, Me.grpDaten, Me.itemInfo})
            Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
            Me.Root.Name = "Root"
            Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
            Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
            Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
            Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
            Me.Root.Size = New System.Drawing.Size(1129, 630)
            Me.Root.TextVisible = False
            '
            'grpOben
            '
            Me.grpOben.GroupBordersVisible = False
            Me.grpOben.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpAllgemein, Me.grpWeitere})
            Me.grpOben.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
            Me.grpOben.Location = New System.Drawing.Point(0, 0)
            Me.grpOben.Name = "grpOben"
            Me.grpOben.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}})
            Me.grpOben.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
            Me.grpOben.OptionsTableLayoutItem.ColumnIndex = 0
            Me.grpOben.OptionsTableLayoutItem.RowIndex = 0
            Me.grpOben.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.grpOben.Size = New System.Drawing.Size(1121, 302)
            Me.grpOben.TextVisible = False
            '
            'grpAllgemein
            '
            Me.grpAllgemein.GroupStyle = DevExpress.Utils.GroupStyle.Light
            Me.grpAllgemein.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            Me.grpAllgemein.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAllgemein})
            Me.grpAllgemein.Location = New System.Drawing.Point(0, 0)
            Me.grpAllgemein.Name = "grpAllgemein"
            Me.grpAllgemein.OptionsTableLayoutItem.ColumnIndex = 0
            Me.grpAllgemein.OptionsTableLayoutItem.RowIndex = 0
            Me.grpAllgemein.Size = New System.Drawing.Size(560, 302)
            Me.grpAllgemein.Text = "Angaben zur Beobachtung"
            '
            'itemAllgemein
            '
            Me.itemAllgemein.Control = Me.Allgemein
            Me.itemAllgemein.Location = New System.Drawing.Point(0, 0)
            Me.itemAllgemein.Name = "itemAllgemein"
            Me.itemAllgemein.Size = New System.Drawing.Size(538, 268)
            Me.itemAllgemein.TextVisible = False
            '
            'grpWeitere
            '
            Me.grpWeitere.GroupStyle = DevExpress.Utils.GroupStyle.Light
            Me.grpWeitere.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            Me.grpWeitere.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMap, Me.itemGeo, Me.itemFiles, Me.itemGenetik, Me.itemAnzahl})
            Me.grpWeitere.Location = New System.Drawing.Point(560, 0)
            Me.grpWeitere.Name = "grpWeitere"
            Me.grpWeitere.OptionsTableLayoutItem.ColumnIndex = 1
            Me.grpWeitere.OptionsTableLayoutItem.RowIndex = 0
            Me.grpWeitere.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.grpWeitere.Size = New System.Drawing.Size(561, 302)
            Me.grpWeitere.Text = "Übersichtskarte"
            '
            'itemMap
            '
            Me.itemMap.Control = Me.MapViewer
            Me.itemMap.Location = New System.Drawing.Point(0, 0)
            Me.itemMap.Name = "itemMap"
            Me.itemMap.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.itemMap.Size = New System.Drawing.Size(539, 268)
            Me.itemMap.TextVisible = False
            '
            'itemGeo
            '
            Me.itemGeo.Control = Me.GeographicItems
            Me.itemGeo.Location = New System.Drawing.Point(0, 0)
            Me.itemGeo.Name = "itemGeo"
            Me.itemGeo.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.itemGeo.Size = New System.Drawing.Size(539, 268)
            Me.itemGeo.TextVisible = False
            Me.itemGeo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            '
            'itemFiles
            '
            Me.itemFiles.Control = Me.FileViewer
            Me.itemFiles.Location = New System.Drawing.Point(0, 0)
            Me.itemFiles.Name = "itemFiles"
            Me.itemFiles.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.itemFiles.Size = New System.Drawing.Size(539, 268)
            Me.itemFiles.TextVisible = False
            Me.itemFiles.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            '
            'itemGenetik
            '
            Me.itemGenetik.Control = Me.Genetik
            Me.itemGenetik.Location = New System.Drawing.Point(0, 0)
            Me.itemGenetik.Name = "itemGenetik"
            Me.itemGenetik.Size = New System.Drawing.Size(539, 268)
            Me.itemGenetik.TextVisible = False
            Me.itemGenetik.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            '
            'itemAnzahl
            '
            Me.itemAnzahl.Control = Me.Anzahl
            Me.itemAnzahl.Location = New System.Drawing.Point(0, 0)
            Me.itemAnzahl.Name = "itemAnzahl"
            Me.itemAnzahl.Size = New System.Drawing.Size(539, 268)
            Me.itemAnzahl.TextVisible = False
            Me.itemAnzahl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            '
            'grpDaten
            '
            Me.grpDaten.GroupStyle = DevExpress.Utils.GroupStyle.Light
            Me.grpDaten.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            Me.grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid})
            Me.grpDaten.Location = New System.Drawing.Point(0, 302)
            Me.grpDaten.Name = "grpDaten"
            Me.grpDaten.OptionsTableLayoutItem.ColumnIndex = 0
            Me.grpDaten.OptionsTableLayoutItem.RowIndex = 1
            Me.grpDaten.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.grpDaten.Size = New System.Drawing.Size(1121, 200)
            Me.grpDaten.Text = "Monitoring-Daten"
            '
            'itemGrid
            '
            Me.itemGrid.Control = Me.DataGridMonitoring
            Me.itemGrid.Location = New System.Drawing.Point(0, 0)
            Me.itemGrid.Name = "itemGrid"
            Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            Me.itemGrid.Size = New System.Drawing.Size(1099, 166)
            Me.itemGrid.TextVisible = False
            '
            'itemInfo
            '
            Me.itemInfo.Control = Me.InfoLabelBar
            Me.itemInfo.Location = New System.Drawing.Point(0, 502)
            Me.itemInfo.MaxSize = New System.Drawing.Size(0, 116)
            Me.itemInfo.MinSize = New System.Drawing.Size(54, 116)
            Me.itemInfo.Name = "itemInfo"
            Me.itemInfo.OptionsTableLayoutItem.ColumnIndex = 0
            Me.itemInfo.OptionsTableLayoutItem.RowIndex = 2
            Me.itemInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 4, 0)
            Me.itemInfo.Size = New System.Drawing.Size(1121, 116)
            Me.itemInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            Me.itemInfo.TextVisible = False
            '
            'Monitoring
            '
            Me.AutoLayoutZeilen = False
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
            Me.Controls.Add(Me.LayoutMain)
            Me.Name = "Monitoring"
            Me.Size = New System.Drawing.Size(1129, 630)
            CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
            Me.LayoutMain.ResumeLayout(False)
            CType(Me.DataGridMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.grpOben, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.grpAllgemein, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemAllgemein, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.grpWeitere, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemMap, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemGeo, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemFiles, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemGenetik, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.itemInfo, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

#End Region

        Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpOben As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents grpAllgemein As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemAllgemein As DevExpress.XtraLayout.LayoutControlItem
        Friend WithEvents grpWeitere As DevExpress.XtraLayout.LayoutControlGroup
    End Class

End Namespace
