<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
    Me.KryptonRibbon = New ComponentFactory.Krypton.Ribbon.KryptonRibbon()
    Me.TabLizenz = New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab()
    Me.txtDataBaseStatus = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
    Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
    CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'KryptonRibbon
    '
    Me.KryptonRibbon.AllowMinimizedChange = False
    Me.KryptonRibbon.InDesignHelperMode = False
    Me.KryptonRibbon.Name = "KryptonRibbon"
    Me.KryptonRibbon.QATLocation = ComponentFactory.Krypton.Ribbon.QATLocation.Hidden
    Me.KryptonRibbon.RibbonAppButton.AppButtonVisible = False
    Me.KryptonRibbon.RibbonTabs.AddRange(New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab() {Me.TabLizenz})
    Me.KryptonRibbon.SelectedTab = Me.TabLizenz
    Me.KryptonRibbon.ShowMinimizeButton = False
    Me.KryptonRibbon.Size = New System.Drawing.Size(842, 115)
    Me.KryptonRibbon.TabIndex = 0
    '
    'TabLizenz
    '
    Me.TabLizenz.Text = "Lizenz"
    '
    'txtDataBaseStatus
    '
    Me.txtDataBaseStatus.BackColor = System.Drawing.SystemColors.Control
    Me.txtDataBaseStatus.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtDataBaseStatus.Location = New System.Drawing.Point(0, 115)
    Me.txtDataBaseStatus.Multiline = True
    Me.txtDataBaseStatus.Name = "txtDataBaseStatus"
    Me.txtDataBaseStatus.ReadOnly = True
    Me.txtDataBaseStatus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtDataBaseStatus.Size = New System.Drawing.Size(842, 506)
    Me.txtDataBaseStatus.TabIndex = 7
    '
    'KryptonManager
    '
    Me.KryptonManager.GlobalApplyToolstrips = False
    Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2010Black
    '
    'frmMain
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(842, 621)
    Me.Controls.Add(Me.txtDataBaseStatus)
    Me.Controls.Add(Me.KryptonRibbon)
    Me.CustomCaptionArea = New System.Drawing.Rectangle(64, 0, 778, 26)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmMain"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "MultiBaseCS Lizenzmanager"
    CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
    Friend WithEvents KryptonRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon
    Friend WithEvents TabLizenz As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab
  Friend WithEvents txtDataBaseStatus As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Private WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager
End Class
