<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageFilmStrip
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageFilmStrip))
        Me.cboPage = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.pnlStrip = New System.Windows.Forms.Panel()
        Me.panThumbnails = New System.Windows.Forms.Panel()
        Me.cmdPrev = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.cmdNext = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.cboPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboPage
        '
        Me.cboPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPage.BackColor = System.Drawing.SystemColors.Window
        Me.cboPage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPage.DropDownWidth = 105
        Me.cboPage.FormattingEnabled = True
        Me.cboPage.IntegralHeight = False
        Me.cboPage.Items.AddRange(New Object() {"1"})
        Me.cboPage.Location = New System.Drawing.Point(478, 132)
        Me.cboPage.Name = "cboPage"
        Me.cboPage.Size = New System.Drawing.Size(112, 21)
        Me.cboPage.StateCommon.ComboBox.Content.TextH = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.cboPage.TabIndex = 41
        Me.cboPage.TabStop = False
        '
        'pnlStrip
        '
        Me.pnlStrip.AllowDrop = True
        Me.pnlStrip.BackgroundImage = CType(resources.GetObject("pnlStrip.BackgroundImage"), System.Drawing.Image)
        Me.pnlStrip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStrip.Controls.Add(Me.panThumbnails)
        Me.pnlStrip.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStrip.Location = New System.Drawing.Point(0, 0)
        Me.pnlStrip.Name = "pnlStrip"
        Me.pnlStrip.Size = New System.Drawing.Size(593, 127)
        Me.pnlStrip.TabIndex = 46
        '
        'panThumbnails
        '
        Me.panThumbnails.AllowDrop = True
        Me.panThumbnails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.panThumbnails.Location = New System.Drawing.Point(-1, 15)
        Me.panThumbnails.Name = "panThumbnails"
        Me.panThumbnails.Size = New System.Drawing.Size(593, 98)
        Me.panThumbnails.TabIndex = 31
        '
        'cmdPrev
        '
        Me.cmdPrev.Location = New System.Drawing.Point(3, 132)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(30, 22)
        Me.cmdPrev.TabIndex = 47
        Me.cmdPrev.Values.Image = My.Resources.Resources.GoToPreviousRecord
        Me.cmdPrev.Values.Text = ""
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(39, 132)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(30, 22)
        Me.cmdNext.TabIndex = 48
        Me.cmdNext.Values.Image = My.Resources.Resources.GoToNextRecord
        Me.cmdNext.Values.Text = ""
        '
        'ImageFilmStrip
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdPrev)
        Me.Controls.Add(Me.cboPage)
        Me.Controls.Add(Me.pnlStrip)
        Me.MaximumSize = New System.Drawing.Size(2000, 160)
        Me.MinimumSize = New System.Drawing.Size(0, 127)
        Me.Name = "ImageFilmStrip"
        Me.Size = New System.Drawing.Size(593, 160)
        CType(Me.cboPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboPage As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents pnlStrip As System.Windows.Forms.Panel
    Friend WithEvents panThumbnails As System.Windows.Forms.Panel
    Friend WithEvents cmdPrev As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents cmdNext As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Private WithEvents _ContextMenu As ContextMenuStrip
End Class
