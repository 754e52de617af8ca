Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditHTML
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
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.KryptonRichTextBox = New ComponentFactory.Krypton.Toolkit.KryptonRichTextBox()
        Me.ExtendedWebBrowser = New ZetaHtmlEditControl.UI.EditControlBases.ExtendedWebBrowser()
        Me.HtmlEditUserControl = New ZetaHtmlEditControl.UI.HtmlEditUserControl()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdHTMLEdit = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdHTMLText = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdBrowserView = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 499)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(993, 38)
        Me.FormFooter.TabIndex = 4
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.KryptonRichTextBox)
        Me.KryptonPanel.Controls.Add(Me.ExtendedWebBrowser)
        Me.KryptonPanel.Controls.Add(Me.HtmlEditUserControl)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 31)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormMain
        Me.KryptonPanel.Size = New System.Drawing.Size(993, 468)
        Me.KryptonPanel.TabIndex = 5
        '
        'KryptonRichTextBox
        '
        Me.KryptonRichTextBox.Location = New System.Drawing.Point(735, 3)
        Me.KryptonRichTextBox.Name = "KryptonRichTextBox"
        Me.KryptonRichTextBox.Size = New System.Drawing.Size(246, 209)
        Me.KryptonRichTextBox.TabIndex = 2
        Me.KryptonRichTextBox.Text = "KryptonRichTextBox1"
        '
        'ExtendedWebBrowser
        '
        Me.ExtendedWebBrowser.Location = New System.Drawing.Point(450, 6)
        Me.ExtendedWebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.ExtendedWebBrowser.Name = "ExtendedWebBrowser"
        Me.ExtendedWebBrowser.Size = New System.Drawing.Size(250, 209)
        Me.ExtendedWebBrowser.TabIndex = 1
        '
        'HtmlEditUserControl
        '
        Me.HtmlEditUserControl.IsToolbarVisible = True
        Me.HtmlEditUserControl.Location = New System.Drawing.Point(12, 6)
        Me.HtmlEditUserControl.Name = "HtmlEditUserControl"
        Me.HtmlEditUserControl.Size = New System.Drawing.Size(425, 209)
        Me.HtmlEditUserControl.TabIndex = 0
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdHTMLEdit, Me.cmdHTMLText, Me.cmdBrowserView})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(993, 31)
        Me.KryptonHeader.TabIndex = 0
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "HTML-Editor"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'cmdHTMLEdit
        '
        Me.cmdHTMLEdit.Image = My.Resources.Resources.check
        Me.cmdHTMLEdit.ToolTipTitle = "HTML-Editor-Ansicht"
        Me.cmdHTMLEdit.UniqueName = "F487A90D10D14B8C14865778E7E9FBE2"
        '
        'cmdHTMLText
        '
        Me.cmdHTMLText.Image = My.Resources.Resources.check
        Me.cmdHTMLText.ToolTipTitle = "HTML-Quellcode-Ansicht"
        Me.cmdHTMLText.UniqueName = "143DB76B01EE4E910B91E881CBBDF45F"
        '
        'cmdBrowserView
        '
        Me.cmdBrowserView.Image = My.Resources.Resources.check
        Me.cmdBrowserView.ToolTipTitle = "WebBrowser-Ansicht"
        Me.cmdBrowserView.UniqueName = "72EAA4FDC6A646570AA2A6EA526EF53F"
        Me.cmdBrowserView.Visible = False
        '
        'frmEditHTML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(993, 537)
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.KryptonHeader)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditHTML"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HTML-Editor"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonRichTextBox As ComponentFactory.Krypton.Toolkit.KryptonRichTextBox
    Friend WithEvents ExtendedWebBrowser As ZetaHtmlEditControl.UI.EditControlBases.ExtendedWebBrowser
    Friend WithEvents HtmlEditUserControl As ZetaHtmlEditControl.UI.HtmlEditUserControl
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdHTMLEdit As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdHTMLText As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdBrowserView As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
End Namespace
