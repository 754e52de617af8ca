Namespace Referenz
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenzSendDataExt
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
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.PanelMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.HeaderMain = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdCheckAll = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdCheckNone = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.lstData = New ComponentFactory.Krypton.Toolkit.KryptonTreeView()
        Me.lblInfo = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Schließen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Zurücksetzen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 432)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Veröffentlichen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(633, 38)
        Me.FormFooter.TabIndex = 1
        '
        'PanelMain
        '
        Me.PanelMain.Controls.Add(Me.lstData)
        Me.PanelMain.Controls.Add(Me.lblInfo)
        Me.PanelMain.Controls.Add(Me.ProgressBar)
        Me.PanelMain.Controls.Add(Me.HeaderMain)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.PanelMain.Size = New System.Drawing.Size(633, 432)
        Me.PanelMain.TabIndex = 2
        '
        'ProgressBar
        '
        Me.ProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar.Location = New System.Drawing.Point(0, 415)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(633, 17)
        Me.ProgressBar.TabIndex = 2
        Me.ProgressBar.Visible = False
        '
        'HeaderMain
        '
        Me.HeaderMain.AllowButtonSpecToolTips = True
        Me.HeaderMain.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdCheckAll, Me.cmdCheckNone})
        Me.HeaderMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.HeaderMain.Name = "HeaderMain"
        Me.HeaderMain.Size = New System.Drawing.Size(633, 31)
        Me.HeaderMain.TabIndex = 0
        Me.HeaderMain.Values.Description = ""
        Me.HeaderMain.Values.Heading = "Änderungen veröffentlichen"
        Me.HeaderMain.Values.Image = Nothing
        '
        'cmdCheckAll
        '
        Me.cmdCheckAll.ToolTipTitle = "Alle Tabellen auswählen"
        Me.cmdCheckAll.UniqueName = "E563AF25E915468CF882F5B4BE7818C4"
        '
        'cmdCheckNone
        '
        Me.cmdCheckNone.ToolTipTitle = "Keine Tabelle auswählen"
        Me.cmdCheckNone.UniqueName = "567F1581F7A245C4EE8C8112449C4E1A"
        '
        'lstData
        '
        Me.lstData.Location = New System.Drawing.Point(0, 31)
        Me.lstData.Name = "lstData"
        Me.lstData.Size = New System.Drawing.Size(633, 384)
        Me.lstData.TabIndex = 4
        '
        'lblInfo
        '
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfo.Location = New System.Drawing.Point(0, 31)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(633, 384)
        Me.lblInfo.StateNormal.ShortText.TextV = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.lblInfo.TabIndex = 5
        Me.lblInfo.Values.Text = "KryptonLabel1"
        Me.lblInfo.Visible = False
        '
        'frmReferenzSendDataExt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(633, 470)
        Me.Controls.Add(Me.PanelMain)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReferenzSendDataExt"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS Referenzlistenpflege"
        CType(Me.PanelMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelMain.ResumeLayout(False)
        Me.PanelMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdCheckAll As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdCheckNone As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lstData As ComponentFactory.Krypton.Toolkit.KryptonTreeView
    Friend WithEvents lblInfo As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
End Namespace
