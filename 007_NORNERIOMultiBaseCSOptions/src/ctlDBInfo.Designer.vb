<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlDBInfo
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.AKPropertyGrid = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.tmrLoadData = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2010Silver
        Me.Header1.Size = New System.Drawing.Size(540, 30)
        Me.Header1.TabIndex = 1
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Datenbankinformationen"
        Me.Header1.Values.Image = Nothing
        '
        'AKPropertyGrid
        '
        Me.AKPropertyGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AKPropertyGrid.DocCommentDescription.AutoEllipsis = True
        Me.AKPropertyGrid.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.AKPropertyGrid.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.AKPropertyGrid.DocCommentDescription.Name = ""
        Me.AKPropertyGrid.DocCommentDescription.Size = New System.Drawing.Size(534, 37)
        Me.AKPropertyGrid.DocCommentDescription.TabIndex = 1
        Me.AKPropertyGrid.DocCommentImage = Nothing
        '
        '
        '
        Me.AKPropertyGrid.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.AKPropertyGrid.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.AKPropertyGrid.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.AKPropertyGrid.DocCommentTitle.Name = ""
        Me.AKPropertyGrid.DocCommentTitle.Size = New System.Drawing.Size(534, 15)
        Me.AKPropertyGrid.DocCommentTitle.TabIndex = 0
        Me.AKPropertyGrid.DocCommentTitle.UseMnemonic = False
        Me.AKPropertyGrid.Location = New System.Drawing.Point(0, 39)
        Me.AKPropertyGrid.Name = "AKPropertyGrid"
        Me.AKPropertyGrid.Size = New System.Drawing.Size(540, 312)
        Me.AKPropertyGrid.TabIndex = 2
        '
        '
        '
        Me.AKPropertyGrid.ToolStrip.AccessibleName = "ToolBar"
        Me.AKPropertyGrid.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.AKPropertyGrid.ToolStrip.AllowMerge = False
        Me.AKPropertyGrid.ToolStrip.AutoSize = False
        Me.AKPropertyGrid.ToolStrip.CanOverflow = False
        Me.AKPropertyGrid.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.AKPropertyGrid.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.AKPropertyGrid.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.AKPropertyGrid.ToolStrip.Name = ""
        Me.AKPropertyGrid.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.AKPropertyGrid.ToolStrip.Size = New System.Drawing.Size(540, 25)
        Me.AKPropertyGrid.ToolStrip.TabIndex = 1
        Me.AKPropertyGrid.ToolStrip.TabStop = True
        Me.AKPropertyGrid.ToolStrip.Text = "PropertyGridToolBar"
        '
        'KryptonManager
        '
        Me.KryptonManager.GlobalAllowFormChrome = False
        Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
        '
        'tmrLoadData
        '
        Me.tmrLoadData.Interval = 300
        '
        'ctlDBInfo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.AKPropertyGrid)
        Me.Controls.Add(Me.Header1)
        Me.Name = "ctlDBInfo"
        Me.Size = New System.Drawing.Size(540, 351)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents AKPropertyGrid As NORNERIO.Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents tmrLoadData As System.Windows.Forms.Timer

End Class
