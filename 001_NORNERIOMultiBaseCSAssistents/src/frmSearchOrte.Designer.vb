<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchOrte
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ClsApplication1 As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = New NORNERIO.MultiBaseCS.BaseClasses.clsApplication()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchOrte))
        Me.lblQuery = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtQuery = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblSearchResults = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cboOrtstyp = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.lblOrtstyp = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.chkOnlyValues = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkOnlyUserOrte = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblSpatialQuery = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtSpatialQuery = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.cmdSetSpatialQuery = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdDeleteSpatialQuery = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cboSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.lblSuchfeld = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonHeaderQuery = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdShowDetails = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooterStyle()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridGroupingControl = New Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl()
        Me.Gebiete_Details = New NORNERIO.MultiBaseCS.UserControls.Gebiete_Details()
        Me.PropertyGrid = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
        Me.ImageListShapeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.cmdRefreshList = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.StatusStrip.SuspendLayout()
        CType(Me.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.cboOrtstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblQuery
        '
        Me.lblQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblQuery.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblQuery.Location = New System.Drawing.Point(12, 74)
        Me.lblQuery.Name = "lblQuery"
        Me.lblQuery.Size = New System.Drawing.Size(73, 20)
        Me.lblQuery.TabIndex = 33
        Me.lblQuery.Values.Text = "Suchbegriff"
        '
        'txtQuery
        '
        Me.txtQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuery.Location = New System.Drawing.Point(139, 73)
        Me.txtQuery.MinimumSize = New System.Drawing.Size(4, 21)
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.Size = New System.Drawing.Size(633, 21)
        Me.txtQuery.TabIndex = 0
        '
        'StatusStrip
        '
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblSearchResults})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 591)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.Size = New System.Drawing.Size(784, 22)
        Me.StatusStrip.TabIndex = 5
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'lblSearchResults
        '
        Me.lblSearchResults.Name = "lblSearchResults"
        Me.lblSearchResults.Size = New System.Drawing.Size(92, 17)
        Me.lblSearchResults.Text = "lblSearchResults"
        '
        'Panel
        '
        Me.Panel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel.Controls.Add(Me.KryptonPanel2)
        Me.Panel.Controls.Add(Me.KryptonHeaderQuery)
        Me.Panel.Controls.Add(Me.ShapeContainer1)
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel.Location = New System.Drawing.Point(0, 368)
        Me.Panel.Name = "Panel"
        Me.Panel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderForm
        Me.Panel.Size = New System.Drawing.Size(784, 185)
        Me.Panel.TabIndex = 6
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.cboOrtstyp)
        Me.KryptonPanel2.Controls.Add(Me.lblOrtstyp)
        Me.KryptonPanel2.Controls.Add(Me.chkOnlyValues)
        Me.KryptonPanel2.Controls.Add(Me.chkOnlyUserOrte)
        Me.KryptonPanel2.Controls.Add(Me.lblQuery)
        Me.KryptonPanel2.Controls.Add(Me.txtQuery)
        Me.KryptonPanel2.Controls.Add(Me.lblSpatialQuery)
        Me.KryptonPanel2.Controls.Add(Me.txtSpatialQuery)
        Me.KryptonPanel2.Controls.Add(Me.cmdSetSpatialQuery)
        Me.KryptonPanel2.Controls.Add(Me.cmdDeleteSpatialQuery)
        Me.KryptonPanel2.Controls.Add(Me.cboSuchfeld)
        Me.KryptonPanel2.Controls.Add(Me.lblSuchfeld)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderForm
        Me.KryptonPanel2.Size = New System.Drawing.Size(784, 154)
        Me.KryptonPanel2.TabIndex = 46
        '
        'cboOrtstyp
        '
        Me.cboOrtstyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOrtstyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrtstyp.DropDownWidth = 473
        Me.cboOrtstyp.FormattingEnabled = True
        Me.cboOrtstyp.Location = New System.Drawing.Point(139, 100)
        Me.cboOrtstyp.Name = "cboOrtstyp"
        Me.cboOrtstyp.Size = New System.Drawing.Size(633, 21)
        Me.cboOrtstyp.TabIndex = 47
        '
        'lblOrtstyp
        '
        Me.lblOrtstyp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOrtstyp.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblOrtstyp.Location = New System.Drawing.Point(12, 101)
        Me.lblOrtstyp.Name = "lblOrtstyp"
        Me.lblOrtstyp.Size = New System.Drawing.Size(51, 20)
        Me.lblOrtstyp.TabIndex = 48
        Me.lblOrtstyp.Values.Text = "Ortstyp"
        '
        'chkOnlyValues
        '
        Me.chkOnlyValues.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOnlyValues.Location = New System.Drawing.Point(307, 127)
        Me.chkOnlyValues.Name = "chkOnlyValues"
        Me.chkOnlyValues.Size = New System.Drawing.Size(151, 20)
        Me.chkOnlyValues.TabIndex = 46
        Me.chkOnlyValues.Values.Text = "nur Werte übernehmen"
        '
        'chkOnlyUserOrte
        '
        Me.chkOnlyUserOrte.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOnlyUserOrte.Location = New System.Drawing.Point(139, 127)
        Me.chkOnlyUserOrte.Name = "chkOnlyUserOrte"
        Me.chkOnlyUserOrte.Size = New System.Drawing.Size(162, 20)
        Me.chkOnlyUserOrte.TabIndex = 45
        Me.chkOnlyUserOrte.Values.Text = "nur eigene Orte anzeigen"
        '
        'lblSpatialQuery
        '
        Me.lblSpatialQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSpatialQuery.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSpatialQuery.Location = New System.Drawing.Point(12, 21)
        Me.lblSpatialQuery.Name = "lblSpatialQuery"
        Me.lblSpatialQuery.Size = New System.Drawing.Size(102, 20)
        Me.lblSpatialQuery.TabIndex = 39
        Me.lblSpatialQuery.Values.Text = "Räumlicher Filter"
        '
        'txtSpatialQuery
        '
        Me.txtSpatialQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSpatialQuery.Location = New System.Drawing.Point(139, 19)
        Me.txtSpatialQuery.MinimumSize = New System.Drawing.Size(4, 21)
        Me.txtSpatialQuery.Name = "txtSpatialQuery"
        Me.txtSpatialQuery.ReadOnly = True
        Me.txtSpatialQuery.Size = New System.Drawing.Size(551, 21)
        Me.txtSpatialQuery.TabIndex = 40
        '
        'cmdSetSpatialQuery
        '
        Me.cmdSetSpatialQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSetSpatialQuery.Location = New System.Drawing.Point(696, 15)
        Me.cmdSetSpatialQuery.Name = "cmdSetSpatialQuery"
        Me.cmdSetSpatialQuery.Size = New System.Drawing.Size(35, 25)
        Me.cmdSetSpatialQuery.TabIndex = 41
        Me.cmdSetSpatialQuery.Values.Image = My.Resources.Resources.edit
        Me.cmdSetSpatialQuery.Values.Text = ""
        '
        'cmdDeleteSpatialQuery
        '
        Me.cmdDeleteSpatialQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteSpatialQuery.Location = New System.Drawing.Point(737, 15)
        Me.cmdDeleteSpatialQuery.Name = "cmdDeleteSpatialQuery"
        Me.cmdDeleteSpatialQuery.Size = New System.Drawing.Size(35, 25)
        Me.cmdDeleteSpatialQuery.TabIndex = 42
        Me.cmdDeleteSpatialQuery.Values.Image = My.Resources.Resources.garbage
        Me.cmdDeleteSpatialQuery.Values.Text = ""
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSuchfeld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSuchfeld.DropDownWidth = 473
        Me.cboSuchfeld.FormattingEnabled = True
        Me.cboSuchfeld.Location = New System.Drawing.Point(139, 46)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Size = New System.Drawing.Size(633, 21)
        Me.cboSuchfeld.TabIndex = 43
        '
        'lblSuchfeld
        '
        Me.lblSuchfeld.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSuchfeld.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSuchfeld.Location = New System.Drawing.Point(12, 47)
        Me.lblSuchfeld.Name = "lblSuchfeld"
        Me.lblSuchfeld.Size = New System.Drawing.Size(57, 20)
        Me.lblSuchfeld.TabIndex = 44
        Me.lblSuchfeld.Values.Text = "Suchfeld"
        '
        'KryptonHeaderQuery
        '
        Me.KryptonHeaderQuery.AllowButtonSpecToolTips = True
        Me.KryptonHeaderQuery.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdShowDetails, Me.cmdRefreshList})
        Me.KryptonHeaderQuery.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeaderQuery.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderQuery.Name = "KryptonHeaderQuery"
        Me.KryptonHeaderQuery.Size = New System.Drawing.Size(784, 31)
        Me.KryptonHeaderQuery.TabIndex = 45
        Me.KryptonHeaderQuery.Values.Description = ""
        Me.KryptonHeaderQuery.Values.Heading = "Suchdefinition"
        Me.KryptonHeaderQuery.Values.Image = Nothing
        '
        'cmdShowDetails
        '
        Me.cmdShowDetails.Image = My.Resources.Resources.add
        Me.cmdShowDetails.ToolTipTitle = "Detailinformationen anzeigen"
        Me.cmdShowDetails.UniqueName = "0DBFA7161404464CBEB8BC1C574015C0"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(784, 185)
        Me.ShapeContainer1.TabIndex = 38
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LineShape1.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 0
        Me.LineShape1.X2 = 788
        Me.LineShape1.Y1 = 0
        Me.LineShape1.Y2 = 0
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.LineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.FormFooter.Location = New System.Drawing.Point(0, 553)
        Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(784, 38)
        Me.FormFooter.TabIndex = 8
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.KryptonPanel1)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderForm
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.Gebiete_Details)
        Me.SplitterMain.Panel2.Controls.Add(Me.PropertyGrid)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.HeaderForm
        Me.SplitterMain.Panel2MinSize = 200
        Me.SplitterMain.Size = New System.Drawing.Size(784, 368)
        Me.SplitterMain.SplitterDistance = 555
        Me.SplitterMain.TabIndex = 9
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GridGroupingControl)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Size = New System.Drawing.Size(555, 368)
        Me.KryptonPanel1.TabIndex = 0
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.FreezeCaption = False
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.Size = New System.Drawing.Size(555, 368)
        Me.GridGroupingControl.TabIndex = 8
        Me.GridGroupingControl.Text = "GridGroupingControl1"
        Me.GridGroupingControl.VersionInfo = "9.104.0.20"
        '
        'Gebiete_Details
        '
        ClsApplication1.ErrorDebugInfo = ""
        ClsApplication1.ErrorLine = 0
        ClsApplication1.ErrorNumber = 0
        Me.Gebiete_Details.Application = ClsApplication1
        Me.Gebiete_Details.DisableTimer = False
        Me.Gebiete_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Gebiete_Details.GMap_StatusBarVisible = False
        Me.Gebiete_Details.GMap_ToolBarVisible = True
        Me.Gebiete_Details.GUID_Ort = ""
        Me.Gebiete_Details.IsShowDetails = False
        Me.Gebiete_Details.IsShowMap = True
        Me.Gebiete_Details.IsShowStandardData = False
        Me.Gebiete_Details.Location = New System.Drawing.Point(0, 0)
        Me.Gebiete_Details.Name = "Gebiete_Details"
        Me.Gebiete_Details.Size = New System.Drawing.Size(224, 206)
        Me.Gebiete_Details.TabIndex = 0
        Me.Gebiete_Details.Timer_Stop = False
        '
        'PropertyGrid
        '
        Me.PropertyGrid.DocCommentDescription.AutoEllipsis = True
        Me.PropertyGrid.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGrid.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PropertyGrid.DocCommentDescription.Name = ""
        Me.PropertyGrid.DocCommentDescription.Size = New System.Drawing.Size(0, 52)
        Me.PropertyGrid.DocCommentDescription.TabIndex = 1
        Me.PropertyGrid.DocCommentImage = Nothing
        Me.PropertyGrid.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGrid.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PropertyGrid.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGrid.DocCommentTitle.Name = ""
        Me.PropertyGrid.DocCommentTitle.Size = New System.Drawing.Size(0, 0)
        Me.PropertyGrid.DocCommentTitle.TabIndex = 0
        Me.PropertyGrid.DocCommentTitle.UseMnemonic = False
        Me.PropertyGrid.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PropertyGrid.HelpVisible = False
        Me.PropertyGrid.Location = New System.Drawing.Point(0, 206)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.Size = New System.Drawing.Size(224, 162)
        Me.PropertyGrid.TabIndex = 1
        Me.PropertyGrid.ToolbarVisible = False
        Me.PropertyGrid.ToolStrip.AccessibleName = "ToolBar"
        Me.PropertyGrid.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PropertyGrid.ToolStrip.AllowMerge = False
        Me.PropertyGrid.ToolStrip.AutoSize = False
        Me.PropertyGrid.ToolStrip.CanOverflow = False
        Me.PropertyGrid.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.PropertyGrid.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PropertyGrid.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PropertyGrid.ToolStrip.Name = ""
        Me.PropertyGrid.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.PropertyGrid.ToolStrip.Size = New System.Drawing.Size(224, 25)
        Me.PropertyGrid.ToolStrip.TabIndex = 1
        Me.PropertyGrid.ToolStrip.TabStop = True
        Me.PropertyGrid.ToolStrip.Text = "PropertyGridToolBar"
        Me.PropertyGrid.ToolStrip.Visible = False
        '
        'ImageListShapeIcons
        '
        Me.ImageListShapeIcons.ImageStream = CType(resources.GetObject("ImageListShapeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListShapeIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListShapeIcons.Images.SetKeyName(0, "Folder_Breit.png")
        Me.ImageListShapeIcons.Images.SetKeyName(1, "Linie_Breit.png")
        Me.ImageListShapeIcons.Images.SetKeyName(2, "Polygon_Breit.png")
        Me.ImageListShapeIcons.Images.SetKeyName(3, "Punkte_Breit.png")
        Me.ImageListShapeIcons.Images.SetKeyName(4, "shp_unklar_breit.png")
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'cmdRefreshList
        '
        Me.cmdRefreshList.Image = My.Resources.Resources.add
        Me.cmdRefreshList.ToolTipTitle = "Liste neu laden"
        Me.cmdRefreshList.UniqueName = "87D4477BC5B9441C19A8B44DA06D8D7B"
        '
        'frmSearchOrte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 613)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.Panel)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchOrte"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ortssuche"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.KryptonPanel2.PerformLayout()
        CType(Me.cboOrtstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents lblQuery As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtQuery As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents lblSearchResults As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooterStyle
    Friend WithEvents txtSpatialQuery As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents lblSpatialQuery As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdSetSpatialQuery As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdDeleteSpatialQuery As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cboSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents lblSuchfeld As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents GridGroupingControl As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl
    Friend WithEvents ImageListShapeIcons As System.Windows.Forms.ImageList
    Friend WithEvents Gebiete_Details As NORNERIO.MultiBaseCS.UserControls.Gebiete_Details
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkOnlyValues As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOnlyUserOrte As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonHeaderQuery As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cboOrtstyp As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents lblOrtstyp As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents PropertyGrid As NORNERIO.Standard.PropertyGridEx.PropertyGridEx
    Private WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents cmdShowDetails As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents cmdRefreshList As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
