<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutlookBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OutlookBar))
        Me.Splitter = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Panel_Panels = New NORNERIO.Standard.Controls.PanelEx()
        Me.Panel_Bottons_Ex = New NORNERIO.Standard.Controls.PanelEx()
        Me.Panel_Buttons = New NORNERIO.Standard.Controls.PanelEx()
        Me.Panel_Minimized = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonDescription = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.Splitter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Splitter.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter.Panel1.SuspendLayout()
        CType(Me.Splitter.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Splitter.Panel2.SuspendLayout()
        Me.Splitter.SuspendLayout()
        Me.Panel_Bottons_Ex.SuspendLayout()
        CType(Me.Panel_Minimized, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Splitter
        '
        Me.Splitter.Cursor = System.Windows.Forms.Cursors.Default
        Me.Splitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Splitter.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.Splitter.Location = New System.Drawing.Point(0, 52)
        Me.Splitter.Name = "Splitter"
        Me.Splitter.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Splitter.Panel1
        '
        Me.Splitter.Panel1.Controls.Add(Me.Panel_Panels)
        Me.Splitter.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        '
        'Splitter.Panel2
        '
        Me.Splitter.Panel2.Controls.Add(Me.Panel_Bottons_Ex)
        Me.Splitter.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.Splitter.Panel2MinSize = 0
        Me.Splitter.SeparatorStyle = ComponentFactory.Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.Splitter.Size = New System.Drawing.Size(276, 335)
        Me.Splitter.SplitterDistance = 78
        Me.Splitter.SplitterWidth = 7
        Me.Splitter.TabIndex = 1
        '
        'Panel_Panels
        '
        Me.Panel_Panels.AutoSize = True
        Me.Panel_Panels.BorderColor = System.Drawing.Color.DarkSalmon
        Me.Panel_Panels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Panels.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Panels.Name = "Panel_Panels"
        Me.Panel_Panels.Size = New System.Drawing.Size(276, 78)
        Me.Panel_Panels.TabIndex = 4
        '
        'Panel_Bottons_Ex
        '
        Me.Panel_Bottons_Ex.BorderColor = System.Drawing.Color.Gold
        Me.Panel_Bottons_Ex.Controls.Add(Me.Panel_Buttons)
        Me.Panel_Bottons_Ex.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Bottons_Ex.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Bottons_Ex.Name = "Panel_Bottons_Ex"
        Me.Panel_Bottons_Ex.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.Panel_Bottons_Ex.Size = New System.Drawing.Size(276, 250)
        Me.Panel_Bottons_Ex.TabIndex = 0
        '
        'Panel_Buttons
        '
        Me.Panel_Buttons.BorderColor = System.Drawing.Color.DarkRed
        Me.Panel_Buttons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Buttons.Location = New System.Drawing.Point(0, 1)
        Me.Panel_Buttons.Name = "Panel_Buttons"
        Me.Panel_Buttons.Size = New System.Drawing.Size(276, 249)
        Me.Panel_Buttons.TabIndex = 5
        '
        'Panel_Minimized
        '
        Me.Panel_Minimized.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel_Minimized.Location = New System.Drawing.Point(0, 387)
        Me.Panel_Minimized.Name = "Panel_Minimized"
        Me.Panel_Minimized.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ButtonListItem
        Me.Panel_Minimized.Size = New System.Drawing.Size(276, 33)
        Me.Panel_Minimized.TabIndex = 4
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonDescription)
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeader)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.KryptonPanel1.Size = New System.Drawing.Size(276, 52)
        Me.KryptonPanel1.TabIndex = 8
        '
        'KryptonDescription
        '
        Me.KryptonDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonDescription.AutoSize = False
        Me.KryptonDescription.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonDescription.Location = New System.Drawing.Point(0, 30)
        Me.KryptonDescription.Margin = New System.Windows.Forms.Padding(0)
        Me.KryptonDescription.Name = "KryptonDescription"
        Me.KryptonDescription.Size = New System.Drawing.Size(276, 22)
        Me.KryptonDescription.TabIndex = 3
        Me.KryptonDescription.Values.Description = ""
        Me.KryptonDescription.Values.Heading = "Beschreibung"
        Me.KryptonDescription.Values.Image = Nothing
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(276, 31)
        Me.KryptonHeader.TabIndex = 1
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Modulauswahl"
        Me.KryptonHeader.Values.Image = CType(resources.GetObject("KryptonHeader.Values.Image"), System.Drawing.Image)
        '
        'OutlookBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.Splitter)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Controls.Add(Me.Panel_Minimized)
        Me.Name = "OutlookBar"
        Me.Size = New System.Drawing.Size(276, 420)
        CType(Me.Splitter.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter.Panel1.ResumeLayout(False)
        Me.Splitter.Panel1.PerformLayout()
        CType(Me.Splitter.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter.Panel2.ResumeLayout(False)
        CType(Me.Splitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Splitter.ResumeLayout(False)
        Me.Panel_Bottons_Ex.ResumeLayout(False)
        CType(Me.Panel_Minimized, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.KryptonPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Splitter As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents Panel_Minimized As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Panel_Buttons As NORNERIO.Standard.Controls.PanelEx
    Friend WithEvents Panel_Panels As NORNERIO.Standard.Controls.PanelEx
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonDescription As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Panel_Bottons_Ex As New PanelEx

End Class
