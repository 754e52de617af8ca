<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowLogs
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowLogs))
        Dim DefaultGridFilterFactory1 As GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory = New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.Splitter = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.lst_LogTypes = New System.Windows.Forms.ListView
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Splitter2 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.HeaderGroupLogs = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.DataGridViewLogs = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView
        Me.HeaderGroupDetail = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.txtDetails = New System.Windows.Forms.TextBox
        Me.DataGridFilterExtender = New GridViewExtensions.DataGridFilterExtender(Me.components)
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.Splitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter.Panel1.SuspendLayout()
        Me.Splitter.Panel2.SuspendLayout()
        Me.Splitter.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.Splitter2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter2.Panel1.SuspendLayout()
        Me.Splitter2.Panel2.SuspendLayout()
        Me.Splitter2.SuspendLayout()
        CType(Me.HeaderGroupLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroupLogs.Panel.SuspendLayout()
        Me.HeaderGroupLogs.SuspendLayout()
        CType(Me.DataGridViewLogs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderGroupDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroupDetail.Panel.SuspendLayout()
        Me.HeaderGroupDetail.SuspendLayout()
        CType(Me.DataGridFilterExtender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.Splitter)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.Size = New System.Drawing.Size(694, 472)
        Me.KryptonPanel1.TabIndex = 1
        '
        'Splitter
        '
        Me.Splitter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Splitter.ContainerBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.Splitter.Cursor = System.Windows.Forms.Cursors.Default
        Me.Splitter.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Splitter.Location = New System.Drawing.Point(0, 0)
        Me.Splitter.Name = "Splitter"
        '
        'Splitter.Panel1
        '
        Me.Splitter.Panel1.Controls.Add(Me.KryptonHeaderGroup1)
        Me.Splitter.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        '
        'Splitter.Panel2
        '
        Me.Splitter.Panel2.Controls.Add(Me.Splitter2)
        Me.Splitter.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.Splitter.Size = New System.Drawing.Size(694, 472)
        Me.Splitter.SplitterDistance = 176
        Me.Splitter.TabIndex = 9
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonHeaderGroup1.HeaderVisiblePrimary = False
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.lst_LogTypes)
        Me.KryptonHeaderGroup1.Panel.Padding = New System.Windows.Forms.Padding(5)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(176, 472)
        Me.KryptonHeaderGroup1.TabIndex = 2
        '
        'lst_LogTypes
        '
        Me.lst_LogTypes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lst_LogTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_LogTypes.Location = New System.Drawing.Point(5, 5)
        Me.lst_LogTypes.Margin = New System.Windows.Forms.Padding(0)
        Me.lst_LogTypes.Name = "lst_LogTypes"
        Me.lst_LogTypes.Size = New System.Drawing.Size(164, 460)
        Me.lst_LogTypes.SmallImageList = Me.ImageList
        Me.lst_LogTypes.TabIndex = 1
        Me.lst_LogTypes.UseCompatibleStateImageBehavior = False
        Me.lst_LogTypes.View = System.Windows.Forms.View.List
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "keys.png")
        Me.ImageList.Images.SetKeyName(1, "information.png")
        Me.ImageList.Images.SetKeyName(2, "error.png")
        Me.ImageList.Images.SetKeyName(3, "notebook.png")
        Me.ImageList.Images.SetKeyName(4, "alarm.png")
        Me.ImageList.Images.SetKeyName(5, "sign_warning.png")
        Me.ImageList.Images.SetKeyName(6, "clipboard.png")
        Me.ImageList.Images.SetKeyName(7, "key.png")
        Me.ImageList.Images.SetKeyName(8, "key1.png")
        '
        'Splitter2
        '
        Me.Splitter2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Splitter2.ContainerBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.Splitter2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Splitter2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.Splitter2.Location = New System.Drawing.Point(-2, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Splitter2.Panel1
        '
        Me.Splitter2.Panel1.Controls.Add(Me.HeaderGroupLogs)
        Me.Splitter2.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        '
        'Splitter2.Panel2
        '
        Me.Splitter2.Panel2.Controls.Add(Me.HeaderGroupDetail)
        Me.Splitter2.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.Splitter2.Size = New System.Drawing.Size(513, 472)
        Me.Splitter2.SplitterDistance = 365
        Me.Splitter2.TabIndex = 10
        '
        'HeaderGroupLogs
        '
        Me.HeaderGroupLogs.AllowButtonSpecToolTips = True
        Me.HeaderGroupLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroupLogs.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGroupLogs.Name = "HeaderGroupLogs"
        '
        'HeaderGroupLogs.Panel
        '
        Me.HeaderGroupLogs.Panel.Controls.Add(Me.DataGridViewLogs)
        Me.HeaderGroupLogs.Panel.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.HeaderGroupLogs.Size = New System.Drawing.Size(513, 365)
        Me.HeaderGroupLogs.TabIndex = 9
        Me.HeaderGroupLogs.ValuesPrimary.Image = Nothing
        '
        'DataGridViewLogs
        '
        Me.DataGridViewLogs.AllowUserToAddRows = False
        Me.DataGridViewLogs.AllowUserToDeleteRows = False
        Me.DataGridViewLogs.AllowUserToResizeColumns = False
        Me.DataGridViewLogs.AllowUserToResizeRows = False
        Me.DataGridViewLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewLogs.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridViewLogs.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Custom2
        Me.DataGridViewLogs.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormClient
        Me.DataGridViewLogs.Location = New System.Drawing.Point(0, 20)
        Me.DataGridViewLogs.MultiSelect = False
        Me.DataGridViewLogs.Name = "DataGridViewLogs"
        Me.DataGridViewLogs.ReadOnly = True
        Me.DataGridViewLogs.RowHeadersVisible = False
        Me.DataGridViewLogs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridViewLogs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewLogs.ShowEditingIcon = False
        Me.DataGridViewLogs.Size = New System.Drawing.Size(511, 292)
        Me.DataGridViewLogs.TabIndex = 1
        '
        'HeaderGroupDetail
        '
        Me.HeaderGroupDetail.AllowButtonSpecToolTips = True
        Me.HeaderGroupDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderGroupDetail.HeaderVisibleSecondary = False
        Me.HeaderGroupDetail.Location = New System.Drawing.Point(0, 0)
        Me.HeaderGroupDetail.Name = "HeaderGroupDetail"
        '
        'HeaderGroupDetail.Panel
        '
        Me.HeaderGroupDetail.Panel.Controls.Add(Me.txtDetails)
        Me.HeaderGroupDetail.Size = New System.Drawing.Size(513, 102)
        Me.HeaderGroupDetail.TabIndex = 10
        Me.HeaderGroupDetail.ValuesPrimary.Heading = "Details"
        Me.HeaderGroupDetail.ValuesPrimary.Image = Nothing
        '
        'txtDetails
        '
        Me.txtDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDetails.Location = New System.Drawing.Point(0, 0)
        Me.txtDetails.Multiline = True
        Me.txtDetails.Name = "txtDetails"
        Me.txtDetails.Size = New System.Drawing.Size(511, 70)
        Me.txtDetails.TabIndex = 3
        '
        'DataGridFilterExtender
        '
        Me.DataGridFilterExtender.DataGridView = Nothing
        DefaultGridFilterFactory1.CreateDistinctGridFilters = False
        DefaultGridFilterFactory1.DefaultGridFilterType = GetType(GridViewExtensions.GridFilters.TextGridFilter)
        DefaultGridFilterFactory1.DefaultShowDateInBetweenOperator = False
        DefaultGridFilterFactory1.DefaultShowNumericInBetweenOperator = False
        DefaultGridFilterFactory1.HandleEnumerationTypes = True
        DefaultGridFilterFactory1.MaximumDistinctValues = 20
        Me.DataGridFilterExtender.FilterFactory = DefaultGridFilterFactory1
        '
        'frmShowLogs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 472)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowLogs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ereignisanzeige"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.Splitter.Panel1.ResumeLayout(False)
        Me.Splitter.Panel2.ResumeLayout(False)
        CType(Me.Splitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter.ResumeLayout(False)
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        Me.Splitter2.Panel1.ResumeLayout(False)
        Me.Splitter2.Panel2.ResumeLayout(False)
        CType(Me.Splitter2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter2.ResumeLayout(False)
        Me.HeaderGroupLogs.Panel.ResumeLayout(False)
        CType(Me.HeaderGroupLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupLogs.ResumeLayout(False)
        CType(Me.DataGridViewLogs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupDetail.Panel.ResumeLayout(False)
        Me.HeaderGroupDetail.Panel.PerformLayout()
        CType(Me.HeaderGroupDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroupDetail.ResumeLayout(False)
        CType(Me.DataGridFilterExtender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Splitter As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents HeaderGroupLogs As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents DataGridViewLogs As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents DataGridFilterExtender As GridViewExtensions.DataGridFilterExtender
    Friend WithEvents Splitter2 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents HeaderGroupDetail As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents txtDetails As System.Windows.Forms.TextBox
    Friend WithEvents lst_LogTypes As System.Windows.Forms.ListView
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
