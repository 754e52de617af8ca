<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ' Die Instanz überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.DataGridView = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_Start = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Cancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Restore = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.KryptonRibbon = New ComponentFactory.Krypton.Ribbon.KryptonRibbon()
        Me.Tab_Updates = New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        Me.StatusStrip.SuspendLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip.SuspendLayout()
        CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.ToolStripProgressBar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 358)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.Size = New System.Drawing.Size(669, 22)
        Me.StatusStrip.TabIndex = 1
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(654, 17)
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripProgressBar
        '
        Me.ToolStripProgressBar.Name = "ToolStripProgressBar"
        Me.ToolStripProgressBar.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ToolStripProgressBar.Visible = False
        '
        'DataGridView
        '
        Me.DataGridView.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView.GridColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridView.Location = New System.Drawing.Point(0, 115)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.Size = New System.Drawing.Size(669, 243)
        Me.DataGridView.TabIndex = 3
        '
        'ContextMenuStrip
        '
        Me.ContextMenuStrip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Start, Me.btn_Cancel, Me.ToolStripSeparator1, Me.btn_Restore, Me.btn_Exit})
        Me.ContextMenuStrip.Name = "ContextMenuStrip"
        Me.ContextMenuStrip.Size = New System.Drawing.Size(189, 98)
        '
        'btn_Start
        '
        Me.btn_Start.Image = Global.UpdateManager.My.Resources.Resources._7544
        Me.btn_Start.Name = "btn_Start"
        Me.btn_Start.Size = New System.Drawing.Size(188, 22)
        Me.btn_Start.Tag = "Start"
        Me.btn_Start.Text = "Downloads fortsetzen"
        Me.btn_Start.ToolTipText = "Verfügbare Downloads werden heruntergeladen"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Image = Global.UpdateManager.My.Resources.Resources.media_pause
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(188, 22)
        Me.btn_Cancel.Tag = "Cancel"
        Me.btn_Cancel.Text = "Downloads anhalten"
        Me.btn_Cancel.ToolTipText = "Alle Downloads werden angehalten"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(185, 6)
        '
        'btn_Restore
        '
        Me.btn_Restore.Image = Global.UpdateManager.My.Resources.Resources.heart_new
        Me.btn_Restore.Name = "btn_Restore"
        Me.btn_Restore.Size = New System.Drawing.Size(188, 22)
        Me.btn_Restore.Tag = "Restore"
        Me.btn_Restore.Text = "Wiederherstellen"
        '
        'btn_Exit
        '
        Me.btn_Exit.Image = Global.UpdateManager.My.Resources.Resources.ShutDown
        Me.btn_Exit.Name = "btn_Exit"
        Me.btn_Exit.Size = New System.Drawing.Size(188, 22)
        Me.btn_Exit.Tag = "Exit"
        Me.btn_Exit.Text = "Beenden"
        Me.btn_Exit.ToolTipText = "Beendet den melrevik Update Manager"
        '
        'BackgroundWorker
        '
        Me.BackgroundWorker.WorkerReportsProgress = True
        Me.BackgroundWorker.WorkerSupportsCancellation = True
        '
        'NotifyIcon
        '
        Me.NotifyIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon.ContextMenuStrip = Me.ContextMenuStrip
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "melrevik Update Manager"
        '
        'KryptonRibbon
        '
        Me.KryptonRibbon.AllowMinimizedChange = False
        Me.KryptonRibbon.InDesignHelperMode = False
        Me.KryptonRibbon.Name = "KryptonRibbon"
        Me.KryptonRibbon.QATLocation = ComponentFactory.Krypton.Ribbon.QATLocation.Below
        Me.KryptonRibbon.RibbonAppButton.AppButtonVisible = False
        Me.KryptonRibbon.RibbonTabs.AddRange(New ComponentFactory.Krypton.Ribbon.KryptonRibbonTab() {Me.Tab_Updates})
        Me.KryptonRibbon.SelectedContext = Nothing
        Me.KryptonRibbon.SelectedTab = Me.Tab_Updates
        Me.KryptonRibbon.ShowMinimizeButton = False
        Me.KryptonRibbon.Size = New System.Drawing.Size(669, 115)
        Me.KryptonRibbon.TabIndex = 24
        Me.KryptonRibbon.TabStop = False
        '
        'Tab_Updates
        '
        Me.Tab_Updates.Text = "Verfügbare Updates"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 380)
        Me.Controls.Add(Me.DataGridView)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.KryptonRibbon)
        Me.CustomCaptionArea = New System.Drawing.Rectangle(140, 0, 529, 26)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "melrevik Update Manager"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip.ResumeLayout(False)
        CType(Me.KryptonRibbon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents DataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents btn_Restore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Start As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Cancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents KryptonRibbon As ComponentFactory.Krypton.Ribbon.KryptonRibbon
    Friend WithEvents Tab_Updates As ComponentFactory.Krypton.Ribbon.KryptonRibbonTab
    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

End Class
