<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ort_Info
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
        Me.cmdEditOrt = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdClose = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.lstObjects = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PropertyGridEx
        '
        Me.PropertyGridEx.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.PropertyGridEx.CommandsForeColor = System.Drawing.Color.Black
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
        Me.PropertyGridEx.HelpVisible = False
        Me.PropertyGridEx.LineColor = System.Drawing.SystemColors.ControlLight
        Me.PropertyGridEx.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGridEx.Name = "PropertyGridEx"
        Me.PropertyGridEx.SelectedItemWithFocusBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PropertyGridEx.SelectedItemWithFocusForeColor = System.Drawing.Color.Black
        Me.PropertyGridEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PropertyGridEx.SelectionTextColor = System.Drawing.Color.Black
        Me.PropertyGridEx.Size = New System.Drawing.Size(439, 433)
        Me.PropertyGridEx.TabIndex = 2
        Me.PropertyGridEx.TextColor = System.Drawing.Color.Black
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
        Me.PropertyGridEx.ToolStrip.Size = New System.Drawing.Size(439, 25)
        Me.PropertyGridEx.ToolStrip.TabIndex = 1
        Me.PropertyGridEx.ToolStrip.TabStop = True
        Me.PropertyGridEx.ToolStrip.Text = "PropertyGridToolBar"
        Me.PropertyGridEx.ToolStrip.Visible = False
        Me.PropertyGridEx.ViewForeColor = System.Drawing.Color.Black
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdEditOrt, Me.cmdClose})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(439, 22)
        Me.KryptonHeader.TabIndex = 3
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Ortsinformationen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'cmdEditOrt
        '
        Me.cmdEditOrt.ToolTipTitle = "Ort bearbeiten"
        Me.cmdEditOrt.UniqueName = "3f2b015225a14a2095debaff5a05eced"
        '
        'cmdClose
        '
        Me.cmdClose.ToolTipBody = "Ortsinformationen schließen"
        Me.cmdClose.UniqueName = "C61B673B90CF4393649CF4333D0CA873"
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.Location = New System.Drawing.Point(0, 22)
        Me.SplitterMain.Name = "SplitterMain"
        Me.SplitterMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.PropertyGridEx)
        CType(Me.SplitterMain.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterMain.Panel1MinSize = 150
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.lstObjects)
        CType(Me.SplitterMain.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterMain.Panel2MinSize = 150
        Me.SplitterMain.Size = New System.Drawing.Size(439, 619)
        Me.SplitterMain.SplitterDistance = 433
        Me.SplitterMain.TabIndex = 5
        '
        'lstObjects
        '
        Me.lstObjects.BackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.lstObjects.BorderStyle = ComponentFactory.Krypton.Toolkit.PaletteBorderStyle.ControlLight
        Me.lstObjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstObjects.Location = New System.Drawing.Point(0, 0)
        Me.lstObjects.Name = "lstObjects"
        Me.lstObjects.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstObjects.Size = New System.Drawing.Size(439, 181)
        Me.lstObjects.Sorted = True
        Me.lstObjects.TabIndex = 5
        '
        'Ort_Info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Name = "Ort_Info"
        Me.Size = New System.Drawing.Size(439, 641)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PropertyGridEx As NORNERIO.Standard.PropertyGridEx.PropertyGridEx
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdClose As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdEditOrt As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents lstObjects As ComponentFactory.Krypton.Toolkit.KryptonListBox

End Class
