<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BatBase_Details
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.PropertyGridEx = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
        Me.SplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.SplitContainerDetails = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.PanelErrors = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.HeaderErrors = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.HeaderDetails = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdShowErrors = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdShowMap = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.GMapViewer = New NORNERIO.MultiBaseCS.BaseClasses.GMapViewer()
        Me.KorrekturInformationen_List = New NORNERIO.MultiBaseCS.UserControls.KorrekturInformationen_List()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.SplitContainerDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerDetails.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerDetails.Panel1.SuspendLayout()
        CType(Me.SplitContainerDetails.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerDetails.Panel2.SuspendLayout()
        Me.SplitContainerDetails.SuspendLayout()
        CType(Me.PanelErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelErrors.SuspendLayout()
        Me.SuspendLayout()
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGridEx.DocCommentDescription.AutoEllipsis = True
        Me.PropertyGridEx.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridEx.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PropertyGridEx.DocCommentDescription.Name = ""
        Me.PropertyGridEx.DocCommentDescription.Size = New System.Drawing.Size(0, 37)
        Me.PropertyGridEx.DocCommentDescription.TabIndex = 1
        Me.PropertyGridEx.DocCommentImage = Nothing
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
        Me.PropertyGridEx.Size = New System.Drawing.Size(308, 178)
        Me.PropertyGridEx.TabIndex = 3
        Me.PropertyGridEx.ToolbarVisible = False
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
        '
        'SplitContainer
        '
        Me.SplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Name = "SplitContainer"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.PropertyGridEx)
        Me.SplitContainer.Panel1.Controls.Add(Me.HeaderDetails)
        CType(Me.SplitContainer.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitContainer.Panel1MinSize = 100
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.SplitContainerDetails)
        CType(Me.SplitContainer.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitContainer.Panel2MinSize = 200
        Me.SplitContainer.Size = New System.Drawing.Size(308, 592)
        Me.SplitContainer.SplitterDistance = 200
        Me.SplitContainer.TabIndex = 4
        '
        'SplitContainerDetails
        '
        Me.SplitContainerDetails.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainerDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerDetails.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerDetails.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerDetails.Name = "SplitContainerDetails"
        Me.SplitContainerDetails.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerDetails.Panel1
        '
        Me.SplitContainerDetails.Panel1.Controls.Add(Me.PanelErrors)
        CType(Me.SplitContainerDetails.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitContainerDetails.Panel1MinSize = 100
        '
        'SplitContainerDetails.Panel2
        '
        Me.SplitContainerDetails.Panel2.Controls.Add(Me.GMapViewer)
        CType(Me.SplitContainerDetails.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitContainerDetails.Panel2MinSize = 100
        Me.SplitContainerDetails.Size = New System.Drawing.Size(308, 387)
        Me.SplitContainerDetails.SplitterDistance = 182
        Me.SplitContainerDetails.TabIndex = 5
        '
        'PanelErrors
        '
        Me.PanelErrors.Controls.Add(Me.KorrekturInformationen_List)
        Me.PanelErrors.Controls.Add(Me.HeaderErrors)
        Me.PanelErrors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelErrors.Location = New System.Drawing.Point(0, 0)
        Me.PanelErrors.Name = "PanelErrors"
        Me.PanelErrors.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.PanelErrors.Size = New System.Drawing.Size(308, 182)
        Me.PanelErrors.TabIndex = 6
        '
        'HeaderErrors
        '
        Me.HeaderErrors.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderErrors.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderErrors.Location = New System.Drawing.Point(0, 0)
        Me.HeaderErrors.Name = "HeaderErrors"
        Me.HeaderErrors.Size = New System.Drawing.Size(308, 22)
        Me.HeaderErrors.TabIndex = 2
        Me.HeaderErrors.Values.Description = ""
        Me.HeaderErrors.Values.Heading = "Fehlerprotokoll"
        Me.HeaderErrors.Values.Image = Nothing
        '
        'HeaderDetails
        '
        Me.HeaderDetails.AllowButtonSpecToolTips = True
        Me.HeaderDetails.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdShowErrors, Me.cmdShowMap})
        Me.HeaderDetails.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderDetails.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderDetails.Location = New System.Drawing.Point(0, 0)
        Me.HeaderDetails.Name = "HeaderDetails"
        Me.HeaderDetails.Size = New System.Drawing.Size(308, 22)
        Me.HeaderDetails.TabIndex = 4
        Me.HeaderDetails.Values.Description = ""
        Me.HeaderDetails.Values.Heading = "Details zur Beobachtung"
        Me.HeaderDetails.Values.Image = Nothing
        '
        'cmdShowErrors
        '
        Me.cmdShowErrors.ToolTipTitle = "Fehlerprotokoll ein-/ ausschalten"
        Me.cmdShowErrors.UniqueName = "8c10656fd1e74e6cb4839eed1147bcc3"
        '
        'cmdShowMap
        '
        Me.cmdShowMap.ToolTipTitle = "Kartenansicht ein-/ ausschalten"
        Me.cmdShowMap.UniqueName = "A7566B5B17EC40BCB1B0261FD3664A59"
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
        Me.GMapViewer.IsShowNoMapImage = True
        Me.GMapViewer.IsShowRaster = False
        Me.GMapViewer.IsShowToolTips = False
        Me.GMapViewer.Location = New System.Drawing.Point(0, 0)
        Me.GMapViewer.MapFunction = NORNERIO.Standard.GIS.GMapViewer.eMapFunction.Pan
        Me.GMapViewer.Name = "GMapViewer"
        Me.GMapViewer.Size = New System.Drawing.Size(308, 200)
        Me.GMapViewer.StatusBarVisible = False
        Me.GMapViewer.TabIndex = 0
        Me.GMapViewer.ToolBarVisible = True
        '
        'KorrekturInformationen_List
        '
        Me.KorrekturInformationen_List.Application = Nothing
        Me.KorrekturInformationen_List.ContextMenuEnabled = True
        Me.KorrekturInformationen_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KorrekturInformationen_List.IsShowSimpleFilterBar = False
        Me.KorrekturInformationen_List.Location = New System.Drawing.Point(0, 22)
        Me.KorrekturInformationen_List.MaxItems = 0
        Me.KorrekturInformationen_List.Name = "KorrekturInformationen_List"
        Me.KorrekturInformationen_List.RegistryType = ""
        Me.KorrekturInformationen_List.Size = New System.Drawing.Size(308, 160)
        Me.KorrekturInformationen_List.TabIndex = 3
        Me.KorrekturInformationen_List.WhereClause = ""
        '
        'BatBase_Details
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer)
        Me.Name = "BatBase_Details"
        Me.Size = New System.Drawing.Size(308, 592)
        CType(Me.SplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel1.PerformLayout()
        CType(Me.SplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.SplitContainerDetails.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerDetails.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerDetails.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerDetails.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerDetails.ResumeLayout(False)
        CType(Me.PanelErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelErrors.ResumeLayout(False)
        Me.PanelErrors.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PropertyGridEx As NORNERIO.Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents SplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents GMapViewer As NORNERIO.MultiBaseCS.BaseClasses.GMapViewer
    Friend WithEvents HeaderDetails As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdShowMap As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents SplitContainerDetails As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents PanelErrors As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KorrekturInformationen_List As NORNERIO.MultiBaseCS.UserControls.KorrekturInformationen_List
    Friend WithEvents HeaderErrors As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdShowErrors As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
