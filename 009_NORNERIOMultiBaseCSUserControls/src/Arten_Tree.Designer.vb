<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Arten_Tree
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Arten_Tree))
        Me.SplitterTree = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.trvArten = New System.Windows.Forms.TreeView()
        Me.PropertyGridEx = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
        CType(Me.SplitterTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterTree.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterTree.Panel1.SuspendLayout()
        CType(Me.SplitterTree.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterTree.Panel2.SuspendLayout()
        Me.SplitterTree.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitterTree
        '
        Me.SplitterTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterTree.Location = New System.Drawing.Point(0, 0)
        Me.SplitterTree.Name = "SplitterTree"
        '
        'SplitterTree.Panel1
        '
        Me.SplitterTree.Panel1.Controls.Add(Me.trvArten)
        Me.SplitterTree.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        '
        'SplitterTree.Panel2
        '
        Me.SplitterTree.Panel2.Controls.Add(Me.PropertyGridEx)
        Me.SplitterTree.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitterTree.Size = New System.Drawing.Size(966, 636)
        Me.SplitterTree.SplitterDistance = 577
        Me.SplitterTree.TabIndex = 5
        '
        'trvArten
        '
        Me.trvArten.AllowDrop = True
        Me.trvArten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trvArten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvArten.FullRowSelect = True
        Me.trvArten.HideSelection = False
        Me.trvArten.Location = New System.Drawing.Point(0, 0)
        Me.trvArten.Name = "trvArten"
        Me.trvArten.Size = New System.Drawing.Size(577, 636)
        Me.trvArten.TabIndex = 2
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGridEx.DocCommentDescription.AccessibleName = ""
        Me.PropertyGridEx.DocCommentDescription.AutoEllipsis = True
        Me.PropertyGridEx.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridEx.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.PropertyGridEx.DocCommentDescription.Name = ""
        Me.PropertyGridEx.DocCommentDescription.Size = New System.Drawing.Size(0, 52)
        Me.PropertyGridEx.DocCommentDescription.TabIndex = 1
        Me.PropertyGridEx.DocCommentImage = Nothing
        Me.PropertyGridEx.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.PropertyGridEx.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.PropertyGridEx.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.PropertyGridEx.DocCommentTitle.Name = ""
        Me.PropertyGridEx.DocCommentTitle.Size = New System.Drawing.Size(0, 0)
        Me.PropertyGridEx.DocCommentTitle.TabIndex = 0
        Me.PropertyGridEx.DocCommentTitle.UseMnemonic = False
        Me.PropertyGridEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGridEx.HelpVisible = False
        Me.PropertyGridEx.LineColor = System.Drawing.SystemColors.ControlLight
        Me.PropertyGridEx.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.SelectedObject = resources.GetObject("PropertyGridEx.SelectedObject")
        Me.PropertyGridEx.ShowCustomProperties = True
        Me.PropertyGridEx.Size = New System.Drawing.Size(384, 636)
        Me.PropertyGridEx.TabIndex = 3
        Me.PropertyGridEx.ToolbarVisible = False
        '
        'PropertyGridEx.ToolStrip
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
        Me.PropertyGridEx.ToolStrip.Size = New System.Drawing.Size(439, 25)
        Me.PropertyGridEx.ToolStrip.TabIndex = 1
        Me.PropertyGridEx.ToolStrip.TabStop = True
        Me.PropertyGridEx.ToolStrip.Text = "PropertyGridToolBar"
        Me.PropertyGridEx.ToolStrip.Visible = False
        '
        'Arten_Tree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitterTree)
        Me.Name = "Arten_Tree"
        Me.Size = New System.Drawing.Size(966, 636)
        CType(Me.SplitterTree.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTree.Panel1.ResumeLayout(False)
        CType(Me.SplitterTree.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTree.Panel2.ResumeLayout(False)
        CType(Me.SplitterTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterTree.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitterTree As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents trvArten As System.Windows.Forms.TreeView
    Friend WithEvents PropertyGridEx As Standard.PropertyGridEx.PropertyGridEx
End Class
