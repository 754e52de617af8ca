<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlEingabe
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
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.Beobachtung = New NORNERIO.MultiBaseCS.UserControls.Beobachtung()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.Beobachtung)
        CType(Me.SplitterMain.Panel1, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitterMain.Panel1MinSize = 200
        '
        'SplitterMain.Panel2
        '
        CType(Me.SplitterMain.Panel2, ComponentFactory.Krypton.Toolkit.KryptonPanel).PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.SplitterMain.Panel2MinSize = 200
        Me.SplitterMain.Size = New System.Drawing.Size(1158, 738)
        Me.SplitterMain.SplitterDistance = 831
        Me.SplitterMain.TabIndex = 1
        '
        'Beobachtung
        '
        Me.Beobachtung.Application = Nothing
        Me.Beobachtung.BookmarkHasBookmark = False
        Me.Beobachtung.Cursor = System.Windows.Forms.Cursors.Default
        Me.Beobachtung.DetailModus = NORNERIO.MultiBaseCS.UserControls.Beobachtung.eDetailModus.InfoArt
        Me.Beobachtung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Beobachtung.GUID_Daten = ""
        Me.Beobachtung.ID_Daten = 0
        Me.Beobachtung.IsWriteProtected = False
        Me.Beobachtung.Location = New System.Drawing.Point(0, 0)
        Me.Beobachtung.Name = "Beobachtung"
        Me.Beobachtung.Size = New System.Drawing.Size(831, 738)
        Me.Beobachtung.TabIndex = 0
        Me.Beobachtung.TimerMapInterval = 1000
        '
        'ctlEingabe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "ctlEingabe"
        Me.Size = New System.Drawing.Size(1158, 738)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Beobachtung As NORNERIO.MultiBaseCS.UserControls.Beobachtung
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
End Class
