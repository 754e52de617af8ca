<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Gebiete_Details
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PropertyGridEx = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
        Me.Splitter1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.DataGridViewShapeData = New System.Windows.Forms.DataGridView()
        Me.KryptonHeaderDetails = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdEditDetails = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdEditFields = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowFilledDetails = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowDetails = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdRefresh = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.Splitter2 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.GridViewData = New System.Windows.Forms.DataGridView()
        Me.KryptonHeaderGeoItems = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Splitter3 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.KorrekturElemente = New NORNERIO.MultiBaseCS.UserControls.KorrekturElemente()
        Me.KryptonHeaderKorrekturElemente = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdKorrekturElemente_Add = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdKorrekturElemente_Edit = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdKorrekturElemente_ShowAbgeschlossen = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.Splitter4 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.FileViewer = New NORNERIO.MultiBaseCS.UserControls.FileViewer()
        Me.KryptonHeaderFiles = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdFiles_Add = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdFiles_Select = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdFiles_SaveZip = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        Me.ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.Splitter1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Splitter1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter1.Panel1.SuspendLayout()
        CType(Me.Splitter1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter1.Panel2.SuspendLayout()
        Me.Splitter1.SuspendLayout()
        CType(Me.DataGridViewShapeData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Splitter2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Splitter2.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter2.Panel1.SuspendLayout()
        CType(Me.Splitter2.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter2.Panel2.SuspendLayout()
        Me.Splitter2.SuspendLayout()
        CType(Me.GridViewData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Splitter3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Splitter3.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter3.Panel1.SuspendLayout()
        CType(Me.Splitter3.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter3.Panel2.SuspendLayout()
        Me.Splitter3.SuspendLayout()
        CType(Me.Splitter4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Splitter4.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter4.Panel1.SuspendLayout()
        CType(Me.Splitter4.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter4.Panel2.SuspendLayout()
        Me.Splitter4.SuspendLayout()
        Me.SuspendLayout()
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGridEx.CommandsForeColor = System.Drawing.Color.Black
        Me.PropertyGridEx.DisabledItemForeColor = System.Drawing.Color.Black
        '
        '
        '
        Me.PropertyGridEx.DocCommentDescription.AutoEllipsis = True
        Me.PropertyGridEx.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridEx.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PropertyGridEx.DocCommentDescription.Name = ""
        Me.PropertyGridEx.DocCommentDescription.Size = New System.Drawing.Size(0, 37)
        Me.PropertyGridEx.DocCommentDescription.TabIndex = 1
        Me.PropertyGridEx.DocCommentImage = Nothing
        '
        '
        '
        Me.PropertyGridEx.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridEx.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PropertyGridEx.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGridEx.DocCommentTitle.Name = ""
        Me.PropertyGridEx.DocCommentTitle.Size = New System.Drawing.Size(0, 15)
        Me.PropertyGridEx.DocCommentTitle.TabIndex = 0
        Me.PropertyGridEx.DocCommentTitle.UseMnemonic = False
        Me.PropertyGridEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGridEx.HelpVisible = False
        Me.PropertyGridEx.LineColor = System.Drawing.SystemColors.ControlLight
        Me.PropertyGridEx.Location = New System.Drawing.Point(0, 22)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.SelectedItemWithFocusBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PropertyGridEx.SelectedItemWithFocusForeColor = System.Drawing.Color.Black
        Me.PropertyGridEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PropertyGridEx.SelectionTextColor = System.Drawing.Color.Black
        Me.PropertyGridEx.Size = New System.Drawing.Size(270, 178)
        Me.PropertyGridEx.TabIndex = 3
        Me.PropertyGridEx.TabStop = False
        Me.PropertyGridEx.TextColor = System.Drawing.Color.Black
        Me.PropertyGridEx.ToolbarVisible = False
        '
        '
        '
        Me.PropertyGridEx.ToolStrip.AccessibleName = "ToolBar"
        Me.PropertyGridEx.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.PropertyGridEx.ToolStrip.AllowMerge = False
        Me.PropertyGridEx.ToolStrip.AutoSize = False
        Me.PropertyGridEx.ToolStrip.CanOverflow = False
        Me.PropertyGridEx.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.PropertyGridEx.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.PropertyGridEx.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.PropertyGridEx.ToolStrip.Name = ""
        Me.PropertyGridEx.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.PropertyGridEx.ToolStrip.Size = New System.Drawing.Size(270, 25)
        Me.PropertyGridEx.ToolStrip.TabIndex = 1
        Me.PropertyGridEx.ToolStrip.TabStop = True
        Me.PropertyGridEx.ToolStrip.Text = "PropertyGridToolBar"
        Me.PropertyGridEx.ToolStrip.Visible = False
        Me.PropertyGridEx.ViewForeColor = System.Drawing.Color.Black
        '
        'Splitter1
        '
        Me.Splitter1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Splitter1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Splitter1.Panel1
        '
        Me.Splitter1.Panel1.Controls.Add(Me.DataGridViewShapeData)
        Me.Splitter1.Panel1.Controls.Add(Me.PropertyGridEx)
        Me.Splitter1.Panel1.Controls.Add(Me.KryptonHeaderDetails)
        Me.Splitter1.Panel1.PanelBackStyle = CType(19, Global.ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'Splitter1.Panel2
        '
        Me.Splitter1.Panel2.Controls.Add(Me.Splitter2)
        Me.Splitter1.Panel2.PanelBackStyle = CType(19, Global.ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Splitter1.Size = New System.Drawing.Size(270, 651)
        Me.Splitter1.SplitterDistance = 200
        Me.Splitter1.TabIndex = 4
        '
        'DataGridViewShapeData
        '
        Me.DataGridViewShapeData.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridViewShapeData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridViewShapeData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewShapeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewShapeData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridViewShapeData.Location = New System.Drawing.Point(0, 22)
        Me.DataGridViewShapeData.MultiSelect = False
        Me.DataGridViewShapeData.Name = "DataGridViewShapeData"
        Me.DataGridViewShapeData.ReadOnly = True
        Me.DataGridViewShapeData.RowTemplate.Height = 17
        Me.DataGridViewShapeData.Size = New System.Drawing.Size(270, 178)
        Me.DataGridViewShapeData.TabIndex = 9
        Me.DataGridViewShapeData.TabStop = False
        Me.DataGridViewShapeData.Visible = False
        '
        'KryptonHeaderDetails
        '
        Me.KryptonHeaderDetails.AllowButtonSpecToolTips = True
        Me.KryptonHeaderDetails.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdEditDetails, Me.cmdEditFields, Me.cmdShowFilledDetails, Me.cmdRefresh, Me.cmdShowDetails})
        Me.KryptonHeaderDetails.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeaderDetails.HeaderStyle = Global.ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderDetails.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderDetails.Name = "KryptonHeaderDetails"
        Me.KryptonHeaderDetails.Size = New System.Drawing.Size(270, 22)
        Me.KryptonHeaderDetails.TabIndex = 5
        Me.KryptonHeaderDetails.Values.Description = ""
        Me.KryptonHeaderDetails.Values.Heading = "Ortsdetails"
        Me.KryptonHeaderDetails.Values.Image = Nothing
        '
        'cmdEditDetails
        '
        Me.cmdEditDetails.ToolTipTitle = "Zusatzfeld hinzufügen oder bearbeiten"
        Me.cmdEditDetails.UniqueName = "B946756698A24001788137617B026DE8"
        '
        'cmdEditFields
        '
        Me.cmdEditFields.ToolTipTitle = "Felderkonfiguration öffnen"
        Me.cmdEditFields.UniqueName = "5F0B7FBB405E4B3615918B42A7537009"
        '
        'cmdShowFilledDetails
        '
        Me.cmdShowFilledDetails.Checked = Global.ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
        Me.cmdShowFilledDetails.ToolTipTitle = "ausgefüllte Zusatzfelder immer anzeigen"
        Me.cmdShowFilledDetails.UniqueName = "B76F818CE0C44B9750B3BDDA6405F3BA"
        '
        'cmdShowDetails
        '
        Me.cmdShowDetails.UniqueName = "948535a88fc847f2ad1832a463a5ca34"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.ToolTipTitle = "Liste aktualisieren"
        Me.cmdRefresh.UniqueName = "3547AE5012C046E95C847A912455F411"
        '
        'Splitter2
        '
        Me.Splitter2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Splitter2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Splitter2.Location = New System.Drawing.Point(0, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Splitter2.Panel1
        '
        Me.Splitter2.Panel1.Controls.Add(Me.GridViewData)
        Me.Splitter2.Panel1.Controls.Add(Me.KryptonHeaderGeoItems)
        '
        'Splitter2.Panel2
        '
        Me.Splitter2.Panel2.Controls.Add(Me.Splitter3)
        Me.Splitter2.Size = New System.Drawing.Size(270, 446)
        Me.Splitter2.SplitterDistance = 71
        Me.Splitter2.TabIndex = 7
        '
        'GridViewData
        '
        Me.GridViewData.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.GridViewData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridViewData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridViewData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridViewData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.GridViewData.Location = New System.Drawing.Point(0, 22)
        Me.GridViewData.MultiSelect = False
        Me.GridViewData.Name = "GridViewData"
        Me.GridViewData.ReadOnly = True
        Me.GridViewData.RowTemplate.Height = 17
        Me.GridViewData.Size = New System.Drawing.Size(270, 49)
        Me.GridViewData.TabIndex = 8
        Me.GridViewData.TabStop = False
        '
        'KryptonHeaderGeoItems
        '
        Me.KryptonHeaderGeoItems.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeaderGeoItems.HeaderStyle = Global.ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGeoItems.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderGeoItems.Name = "KryptonHeaderGeoItems"
        Me.KryptonHeaderGeoItems.Size = New System.Drawing.Size(270, 22)
        Me.KryptonHeaderGeoItems.TabIndex = 9
        Me.KryptonHeaderGeoItems.Values.Description = ""
        Me.KryptonHeaderGeoItems.Values.Heading = "Geographische Elemente"
        Me.KryptonHeaderGeoItems.Values.Image = Nothing
        '
        'Splitter3
        '
        Me.Splitter3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Splitter3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Splitter3.Location = New System.Drawing.Point(0, 0)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Splitter3.Panel1
        '
        Me.Splitter3.Panel1.Controls.Add(Me.KorrekturElemente)
        Me.Splitter3.Panel1.Controls.Add(Me.KryptonHeaderKorrekturElemente)
        '
        'Splitter3.Panel2
        '
        Me.Splitter3.Panel2.Controls.Add(Me.Splitter4)
        Me.Splitter3.Size = New System.Drawing.Size(270, 370)
        Me.Splitter3.SplitterDistance = 69
        Me.Splitter3.TabIndex = 8
        '
        'KorrekturElemente
        '
        Me.KorrekturElemente.Application = Nothing
        Me.KorrekturElemente.Beobachtung = Nothing
        Me.KorrekturElemente.CanEdit = True
        Me.KorrekturElemente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KorrekturElemente.IsShowClosedItems = False
        Me.KorrekturElemente.Location = New System.Drawing.Point(0, 22)
        Me.KorrekturElemente.Name = "KorrekturElemente"
        Me.KorrekturElemente.Ort = Nothing
        Me.KorrekturElemente.Size = New System.Drawing.Size(270, 47)
        Me.KorrekturElemente.TabIndex = 6
        '
        'KryptonHeaderKorrekturElemente
        '
        Me.KryptonHeaderKorrekturElemente.AllowButtonSpecToolTips = True
        Me.KryptonHeaderKorrekturElemente.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdKorrekturElemente_Add, Me.cmdKorrekturElemente_Edit, Me.cmdKorrekturElemente_ShowAbgeschlossen})
        Me.KryptonHeaderKorrekturElemente.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeaderKorrekturElemente.HeaderStyle = Global.ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderKorrekturElemente.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderKorrekturElemente.Name = "KryptonHeaderKorrekturElemente"
        Me.KryptonHeaderKorrekturElemente.Size = New System.Drawing.Size(270, 22)
        Me.KryptonHeaderKorrekturElemente.TabIndex = 7
        Me.KryptonHeaderKorrekturElemente.Values.Description = ""
        Me.KryptonHeaderKorrekturElemente.Values.Heading = "Korrekturliste"
        Me.KryptonHeaderKorrekturElemente.Values.Image = Nothing
        '
        'cmdKorrekturElemente_Add
        '
        Me.cmdKorrekturElemente_Add.ToolTipTitle = "Korrektureintrag hinzufügen"
        Me.cmdKorrekturElemente_Add.UniqueName = "e89b303eefac4450a10515a54b468185"
        '
        'cmdKorrekturElemente_Edit
        '
        Me.cmdKorrekturElemente_Edit.ToolTipTitle = "Ausgewählten Korrektureintrag bearbeiten"
        Me.cmdKorrekturElemente_Edit.UniqueName = "9203a39c69204841bc2ccd5770257746"
        '
        'cmdKorrekturElemente_ShowAbgeschlossen
        '
        Me.cmdKorrekturElemente_ShowAbgeschlossen.ToolTipTitle = "Abgeschlossene Korrektureinträge anzeigen"
        Me.cmdKorrekturElemente_ShowAbgeschlossen.UniqueName = "3a98907b7f524210ac72d73636d2c020"
        '
        'Splitter4
        '
        Me.Splitter4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Splitter4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Splitter4.Location = New System.Drawing.Point(0, 0)
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Splitter4.Panel1
        '
        Me.Splitter4.Panel1.Controls.Add(Me.FileViewer)
        Me.Splitter4.Panel1.Controls.Add(Me.KryptonHeaderFiles)
        Me.Splitter4.Panel1MinSize = 150
        '
        'Splitter4.Panel2
        '
        Me.Splitter4.Panel2.Controls.Add(Me.GMapViewer)
        Me.Splitter4.Size = New System.Drawing.Size(270, 296)
        Me.Splitter4.SplitterDistance = 150
        Me.Splitter4.TabIndex = 9
        '
        'FileViewer
        '
        Me.FileViewer.Application = Nothing
        Me.FileViewer.CanEdit = True
        Me.FileViewer.DisplayMode = NORNERIO.MultiBaseCS.UserControls.FileViewer.eDisplayMode.ImagesAndFiles
        Me.FileViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileViewer.HeaderText = "Bilder und Dokumente"
        Me.FileViewer.IsShowHeader = False
        Me.FileViewer.Location = New System.Drawing.Point(0, 22)
        Me.FileViewer.Name = "FileViewer"
        Me.FileViewer.Size = New System.Drawing.Size(270, 128)
        Me.FileViewer.TabIndex = 1
        '
        'KryptonHeaderFiles
        '
        Me.KryptonHeaderFiles.AllowButtonSpecToolTips = True
        Me.KryptonHeaderFiles.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdFiles_Add, Me.cmdFiles_Select, Me.cmdFiles_SaveZip})
        Me.KryptonHeaderFiles.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeaderFiles.HeaderStyle = Global.ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderFiles.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderFiles.Name = "KryptonHeaderFiles"
        Me.KryptonHeaderFiles.Size = New System.Drawing.Size(270, 22)
        Me.KryptonHeaderFiles.TabIndex = 6
        Me.KryptonHeaderFiles.Values.Description = ""
        Me.KryptonHeaderFiles.Values.Heading = "Bilder & Dokumente"
        Me.KryptonHeaderFiles.Values.Image = Nothing
        '
        'cmdFiles_Add
        '
        Me.cmdFiles_Add.ToolTipTitle = "Neue Datei hinzufügen"
        Me.cmdFiles_Add.UniqueName = "B946756698A24001788137617B026DE8"
        '
        'cmdFiles_Select
        '
        Me.cmdFiles_Select.ToolTipTitle = "Vorhandene Datei zuordnen"
        Me.cmdFiles_Select.UniqueName = "B76F818CE0C44B9750B3BDDA6405F3BA"
        '
        'cmdFiles_SaveZip
        '
        Me.cmdFiles_SaveZip.ToolTipTitle = "Dateien exportieren"
        Me.cmdFiles_SaveZip.UniqueName = "3547AE5012C046E95C847A912455F411"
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
        Me.GMapViewer.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.SelectItems
        Me.GMapViewer.Name = "GMapViewer"
        Me.GMapViewer.Size = New System.Drawing.Size(270, 141)
        Me.GMapViewer.StatusBarVisible = False
        Me.GMapViewer.TabIndex = 0
        Me.GMapViewer.TabStop = False
        Me.GMapViewer.ToolBarVisible = True
        '
        'ButtonSpecAny1
        '
        Me.ButtonSpecAny1.ToolTipTitle = "Korrektureintrag bearbeiten"
        Me.ButtonSpecAny1.UniqueName = "6ea7e04859384e0f8281dce7fbc797f7"
        '
        'Gebiete_Details
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Splitter1)
        Me.Name = "Gebiete_Details"
        Me.Size = New System.Drawing.Size(270, 651)
        CType(Me.Splitter1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter1.Panel1.ResumeLayout(False)
        Me.Splitter1.Panel1.PerformLayout()
        CType(Me.Splitter1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter1.Panel2.ResumeLayout(False)
        CType(Me.Splitter1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter1.ResumeLayout(False)
        CType(Me.DataGridViewShapeData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Splitter2.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter2.Panel1.ResumeLayout(False)
        Me.Splitter2.Panel1.PerformLayout()
        CType(Me.Splitter2.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter2.Panel2.ResumeLayout(False)
        CType(Me.Splitter2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter2.ResumeLayout(False)
        CType(Me.GridViewData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Splitter3.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter3.Panel1.ResumeLayout(False)
        Me.Splitter3.Panel1.PerformLayout()
        CType(Me.Splitter3.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter3.Panel2.ResumeLayout(False)
        CType(Me.Splitter3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter3.ResumeLayout(False)
        CType(Me.Splitter4.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter4.Panel1.ResumeLayout(False)
        Me.Splitter4.Panel1.PerformLayout()
        CType(Me.Splitter4.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter4.Panel2.ResumeLayout(False)
        CType(Me.Splitter4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PropertyGridEx As NORNERIO.Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents Splitter1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents GMapViewer As NORNERIO.MultiBaseCS.BaseClasses.GMapViewer
    Friend WithEvents FileViewer As FileViewer
    Friend WithEvents KryptonHeaderDetails As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdEditDetails As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowFilledDetails As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdRefresh As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdEditFields As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KorrekturElemente As NORNERIO.MultiBaseCS.UserControls.KorrekturElemente
    Friend WithEvents Splitter2 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents GridViewData As System.Windows.Forms.DataGridView
    Friend WithEvents KryptonHeaderGeoItems As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Splitter3 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents Splitter4 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents cmdKorrekturElemente_Add As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonHeaderFiles As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdFiles_Add As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdFiles_Select As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdFiles_SaveZip As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents KryptonHeaderKorrekturElemente As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdKorrekturElemente_Edit As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdKorrekturElemente_ShowAbgeschlossen As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdShowDetails As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents DataGridViewShapeData As System.Windows.Forms.DataGridView

End Class
