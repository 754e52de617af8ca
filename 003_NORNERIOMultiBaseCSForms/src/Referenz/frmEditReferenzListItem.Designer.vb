Namespace Referenz
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditReferenzListItem
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        PanelControls = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        PanelHeader = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        HeaderAllgemein = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        ButtonSpecAny1 = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        cmdAddLog = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(KryptonPanel, ComponentModel.ISupportInitialize).BeginInit()
        KryptonPanel.SuspendLayout()
        CType(PanelControls, ComponentModel.ISupportInitialize).BeginInit()
        CType(PanelHeader, ComponentModel.ISupportInitialize).BeginInit()
        PanelHeader.SuspendLayout()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.BackColor = SystemColors.Control
        FormFooter.BackgroundColor = SystemColors.Control
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.LineColor = SystemColors.ControlDarkDark
        FormFooter.Location = New Point(0, 414)
        FormFooter.Margin = New Padding(4)
        FormFooter.MaximumSize = New Size(2000, 38)
        FormFooter.MinimumSize = New Size(300, 38)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(696, 38)
        FormFooter.TabIndex = 1
        ' 
        ' KryptonPanel
        ' 
        KryptonPanel.Controls.Add(PanelControls)
        KryptonPanel.Controls.Add(PanelHeader)
        KryptonPanel.Dock = DockStyle.Fill
        KryptonPanel.Location = New Point(0, 0)
        KryptonPanel.Name = "KryptonPanel"
        KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        KryptonPanel.Size = New Size(696, 414)
        KryptonPanel.TabIndex = 2
        ' 
        ' PanelControls
        ' 
        PanelControls.AutoScroll = True
        PanelControls.Dock = DockStyle.Fill
        PanelControls.Location = New Point(0, 30)
        PanelControls.Margin = New Padding(3, 3, 3, 6)
        PanelControls.Name = "PanelControls"
        PanelControls.Padding = New Padding(0, 0, 0, 3)
        PanelControls.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        PanelControls.Size = New Size(696, 384)
        PanelControls.TabIndex = 26
        ' 
        ' PanelHeader
        ' 
        PanelHeader.Controls.Add(HeaderAllgemein)
        PanelHeader.Dock = DockStyle.Top
        PanelHeader.Location = New Point(0, 0)
        PanelHeader.Name = "PanelHeader"
        PanelHeader.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        PanelHeader.Size = New Size(696, 30)
        PanelHeader.TabIndex = 25
        ' 
        ' HeaderAllgemein
        ' 
        HeaderAllgemein.AllowButtonSpecToolTips = True
        HeaderAllgemein.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {ButtonSpecAny1, cmdAddLog})
        HeaderAllgemein.Dock = DockStyle.Top
        HeaderAllgemein.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        HeaderAllgemein.Location = New Point(0, 0)
        HeaderAllgemein.Name = "HeaderAllgemein"
        HeaderAllgemein.Size = New Size(696, 26)
        HeaderAllgemein.TabIndex = 23
        HeaderAllgemein.Values.Description = ""
        HeaderAllgemein.Values.Heading = "Referenzlisteneintrag bearbeiten"
        HeaderAllgemein.Values.Image = Nothing
        ' 
        ' ButtonSpecAny1
        ' 
        ButtonSpecAny1.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        ButtonSpecAny1.Image = My.Resources.Resources.Empty
        ButtonSpecAny1.UniqueName = "8020C70C0D4F42A9598EBE5BE90B256F"
        ' 
        ' cmdAddLog
        ' 
        cmdAddLog.ToolTipTitle = "Änderungsprotokolleintrag hinzufügen"
        cmdAddLog.UniqueName = "f07ab29adcb048d1ba96c2789271e0a6"
        ' 
        ' frmEditReferenzListItem
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(696, 452)
        Controls.Add(KryptonPanel)
        Controls.Add(FormFooter)
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditReferenzListItem"
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "MultiBaseCS"
        CType(KryptonPanel, ComponentModel.ISupportInitialize).EndInit()
        KryptonPanel.ResumeLayout(False)
        CType(PanelControls, ComponentModel.ISupportInitialize).EndInit()
        CType(PanelHeader, ComponentModel.ISupportInitialize).EndInit()
        PanelHeader.ResumeLayout(False)
        PanelHeader.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderAllgemein As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents ButtonSpecAny1 As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents PanelHeader As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents PanelControls As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdAddLog As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
End Namespace
