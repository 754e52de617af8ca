Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowLogsSimple
    Inherits System.Windows.Forms.Form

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
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.FormFooter()
        Me.PanelDetails = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstItems = New System.Windows.Forms.ListBox()
        Me.PanelStatus = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lblStatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        CType(Me.PanelDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDetails.SuspendLayout()
        CType(Me.PanelStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(496, 31)
        Me.KryptonHeader.TabIndex = 3
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Importzusammenfassung"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'FormFooterStyle
        '
        Me.FormFooterStyle.ApplyButtonEnabled = True
        Me.FormFooterStyle.ApplyButtonText = "&Import übernehmen"
        Me.FormFooterStyle.ApplyButtonVisible = False
        Me.FormFooterStyle.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooterStyle.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooterStyle.CancelButtonEnabled = True
        Me.FormFooterStyle.CancelButtonText = "&Abbrechen"
        Me.FormFooterStyle.CancelButtonVisible = False
        Me.FormFooterStyle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooterStyle.HelpButtonEnabled = True
        Me.FormFooterStyle.HelpButtonText = "&Als Excel-Datei speichern"
        Me.FormFooterStyle.HelpButtonVisible = False
        Me.FormFooterStyle.LabelText = ""
        Me.FormFooterStyle.LabelVisible = False
        Me.FormFooterStyle.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 306)
        Me.FormFooterStyle.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooterStyle.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooterStyle.Name = "FormFooterStyle"
        Me.FormFooterStyle.OKButtonEnabled = True
        Me.FormFooterStyle.OKButtonText = "&OK"
        Me.FormFooterStyle.OKButtonVisible = True
        Me.FormFooterStyle.ProgressMaximum = 100
        Me.FormFooterStyle.ProgressMinimum = 0
        Me.FormFooterStyle.ProgressStep = 10
        Me.FormFooterStyle.ProgressValue = 0
        Me.FormFooterStyle.ProgressVisible = False
        Me.FormFooterStyle.Size = New System.Drawing.Size(496, 38)
        Me.FormFooterStyle.TabIndex = 4
        '
        'PanelDetails
        '
        Me.PanelDetails.Controls.Add(Me.lstItems)
        Me.PanelDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDetails.Location = New System.Drawing.Point(0, 73)
        Me.PanelDetails.Name = "PanelDetails"
        Me.PanelDetails.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelDetails.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.PanelDetails.Size = New System.Drawing.Size(496, 233)
        Me.PanelDetails.TabIndex = 5
        '
        'lstItems
        '
        Me.lstItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstItems.FormattingEnabled = True
        Me.lstItems.Location = New System.Drawing.Point(10, 10)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(476, 213)
        Me.lstItems.TabIndex = 0
        '
        'PanelStatus
        '
        Me.PanelStatus.Controls.Add(Me.lblStatus)
        Me.PanelStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelStatus.Location = New System.Drawing.Point(0, 31)
        Me.PanelStatus.Name = "PanelStatus"
        Me.PanelStatus.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.PanelStatus.Size = New System.Drawing.Size(496, 42)
        Me.PanelStatus.TabIndex = 6
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 12)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(6, 2)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Values.Text = ""
        '
        'frmShowLogsSimple
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 344)
        Me.Controls.Add(Me.PanelDetails)
        Me.Controls.Add(Me.PanelStatus)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.Controls.Add(Me.KryptonHeader)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowLogsSimple"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.PanelDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDetails.ResumeLayout(False)
        CType(Me.PanelStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStatus.ResumeLayout(False)
        Me.PanelStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents FormFooterStyle As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents PanelDetails As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lstItems As System.Windows.Forms.ListBox
    Friend WithEvents PanelStatus As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lblStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
End Namespace
