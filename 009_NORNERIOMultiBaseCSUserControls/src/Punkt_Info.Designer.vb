<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Punkt_Info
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
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdCopyData = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClose = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.SuspendLayout()
        '
        'PropertyGridEx
        '
        CType(Me.PropertyGridEx, System.Windows.Forms.PropertyGrid).CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        CType(Me.PropertyGridEx, System.Windows.Forms.PropertyGrid).CommandsForeColor = System.Drawing.Color.Black
        Me.PropertyGridEx.DisabledItemForeColor = System.Drawing.Color.Black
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
        CType(Me.PropertyGridEx, System.Windows.Forms.PropertyGrid).HelpVisible = False
        CType(Me.PropertyGridEx, System.Windows.Forms.PropertyGrid).LineColor = System.Drawing.SystemColors.ControlLight
        Me.PropertyGridEx.Location = New System.Drawing.Point(0, 22)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.SelectedItemWithFocusBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PropertyGridEx.SelectedItemWithFocusForeColor = System.Drawing.Color.Black
        Me.PropertyGridEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PropertyGridEx.SelectionTextColor = System.Drawing.Color.Black
        Me.PropertyGridEx.Size = New System.Drawing.Size(439, 619)
        Me.PropertyGridEx.TabIndex = 2
        Me.PropertyGridEx.TextColor = System.Drawing.Color.Black
        CType(Me.PropertyGridEx, System.Windows.Forms.PropertyGrid).ToolbarVisible = False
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
        CType(Me.PropertyGridEx, System.Windows.Forms.PropertyGrid).ViewForeColor = System.Drawing.Color.Black
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdCopyData, Me.cmdClose})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(439, 22)
        Me.KryptonHeader.TabIndex = 3
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Punktinformationen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'cmdCopyData
        '
        Me.cmdCopyData.ToolTipTitle = "Koordinate (WGS84) kopieren"
        Me.cmdCopyData.UniqueName = "bb011e74aeaa455e9186d33b61779177"
        '
        'cmdClose
        '
        Me.cmdClose.ToolTipBody = "Fundpunktinformationen schließen"
        Me.cmdClose.UniqueName = "C61B673B90CF4393649CF4333D0CA873"
        '
        'Punkt_Info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PropertyGridEx)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Name = "Punkt_Info"
        Me.Size = New System.Drawing.Size(439, 641)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PropertyGridEx As Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdClose As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCopyData As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

End Class
