<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlRegionen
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
        Me.Regionen_Tree = New NORNERIO.MultiBaseCS.UserControls.Regionen_Tree()
        Me.KryptonSplitContainer = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Regionen_Details = New NORNERIO.MultiBaseCS.UserControls.Regionen_Details()
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer.Panel2.SuspendLayout()
        Me.KryptonSplitContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'Regionen_Tree
        '
        Me.Regionen_Tree.Application = Nothing
        Me.Regionen_Tree.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Regionen_Tree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Regionen_Tree.GUID_Region_Selected = ""
        Me.Regionen_Tree.Location = New System.Drawing.Point(0, 0)
        Me.Regionen_Tree.Name = "Regionen_Tree"
        Me.Regionen_Tree.Size = New System.Drawing.Size(547, 573)
        Me.Regionen_Tree.TabIndex = 0
        '
        'KryptonSplitContainer
        '
        Me.KryptonSplitContainer.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer.Name = "KryptonSplitContainer"
        '
        'KryptonSplitContainer.Panel1
        '
        Me.KryptonSplitContainer.Panel1.Controls.Add(Me.Regionen_Tree)
        Me.KryptonSplitContainer.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelRibbonInactive
        '
        'KryptonSplitContainer.Panel2
        '
        Me.KryptonSplitContainer.Panel2.Controls.Add(Me.Regionen_Details)
        Me.KryptonSplitContainer.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelRibbonInactive
        Me.KryptonSplitContainer.Size = New System.Drawing.Size(814, 573)
        Me.KryptonSplitContainer.SplitterDistance = 547
        Me.KryptonSplitContainer.TabIndex = 1
        '
        'Regionen_Details
        '
        Me.Regionen_Details.Application = Nothing
        Me.Regionen_Details.DisableTimer = False
        Me.Regionen_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Regionen_Details.GUID_Region = ""
        Me.Regionen_Details.Location = New System.Drawing.Point(0, 0)
        Me.Regionen_Details.Name = "Regionen_Details"
        Me.Regionen_Details.oRegion = Nothing
        Me.Regionen_Details.Size = New System.Drawing.Size(262, 573)
        Me.Regionen_Details.TabIndex = 0
        Me.Regionen_Details.Timer_Stop = False
        '
        'ctlRegionen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonSplitContainer)
        Me.Name = "ctlRegionen"
        Me.Size = New System.Drawing.Size(814, 573)
        CType(Me.KryptonSplitContainer.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Regionen_Tree As UserControls.Regionen_Tree
    Friend WithEvents KryptonSplitContainer As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents Regionen_Details As UserControls.Regionen_Details

End Class
