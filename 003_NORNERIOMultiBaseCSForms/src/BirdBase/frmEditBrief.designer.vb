Namespace BirdBase

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditBrief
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
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.lstItems = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.txtContent = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdAddItem = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdDeleteItem = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdMoveUp = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdMoveDown = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdMenuSprache = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdBold = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdItalic = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdUnderline = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.IsSplitterFixed = True
        Me.SplitterMain.Location = New System.Drawing.Point(0, 31)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.lstItems)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom2
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.txtContent)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelCustom2
        Me.SplitterMain.Size = New System.Drawing.Size(885, 521)
        Me.SplitterMain.SplitterDistance = 295
        Me.SplitterMain.TabIndex = 0
        '
        'lstItems
        '
        Me.lstItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstItems.Location = New System.Drawing.Point(0, 0)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.Size = New System.Drawing.Size(295, 521)
        Me.lstItems.TabIndex = 0
        '
        'txtContent
        '
        Me.txtContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtContent.Location = New System.Drawing.Point(0, 0)
        Me.txtContent.Multiline = True
        Me.txtContent.Name = "txtContent"
        Me.txtContent.Size = New System.Drawing.Size(585, 521)
        Me.txtContent.TabIndex = 0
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
        Me.FormFooter.CancelButtonVisible = False
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Vorschau anzeigen"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 552)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Schließen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(885, 38)
        Me.FormFooter.TabIndex = 3
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdAddItem, Me.cmdDeleteItem, Me.cmdMoveUp, Me.cmdMoveDown, Me.cmdBold, Me.cmdItalic, Me.cmdUnderline, Me.cmdMenuSprache})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(885, 31)
        Me.KryptonHeader.TabIndex = 7
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Brief bearbeiten"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'cmdAddItem
        '
        Me.cmdAddItem.Image = My.Resources.Resources.add
        Me.cmdAddItem.ToolTipTitle = "Neuen Textbaustein hinzufügen"
        Me.cmdAddItem.UniqueName = "3AAE81D4DF104DF1078081CF583373AB"
        '
        'cmdDeleteItem
        '
        Me.cmdDeleteItem.ToolTipTitle = "Textbaustein entfernen"
        Me.cmdDeleteItem.UniqueName = "17AF4C3B1AB74FEC729D9F3346E1AE39"
        '
        'cmdMoveUp
        '
        Me.cmdMoveUp.Image = My.Resources.Resources.add
        Me.cmdMoveUp.ToolTipTitle = "Textbaustein nach oben schieben"
        Me.cmdMoveUp.UniqueName = "AD3D049ECA374750CAA5CCEB34BDA480"
        '
        'cmdMoveDown
        '
        Me.cmdMoveDown.Image = My.Resources.Resources.add
        Me.cmdMoveDown.ToolTipTitle = "Textbaustein nach unten schieben"
        Me.cmdMoveDown.UniqueName = "776A788344CE472779A86A059D745E06"
        '
        'cmdMenuSprache
        '
        Me.cmdMenuSprache.Image = My.Resources.Resources.add
        Me.cmdMenuSprache.ToolTipTitle = "Sprachauswahl"
        Me.cmdMenuSprache.UniqueName = "214A1CAF60CC4052E9A52DD2C12BF04D"
        '
        'cmdBold
        '
        Me.cmdBold.Image = My.Resources.Resources.add
        Me.cmdBold.ToolTipTitle = "Textbaustein für Fettdruck markieren"
        Me.cmdBold.UniqueName = "E7E1375EE9B64BC4EE938B4849056121"
        '
        'cmdItalic
        '
        Me.cmdItalic.Image = My.Resources.Resources.add
        Me.cmdItalic.ToolTipTitle = "Textbaustein für Kursivdruck markieren"
        Me.cmdItalic.UniqueName = "F00B22021D1342BFA98A46270F1D3757"
        '
        'cmdUnderline
        '
        Me.cmdUnderline.Image = My.Resources.Resources.add
        Me.cmdUnderline.ToolTipTitle = "Textbaustein für unterstrichenen Druck markieren"
        Me.cmdUnderline.UniqueName = "075C58CA7D8F41A475A60F4466F1F33D"
        '
        'frmEditBrief
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(885, 590)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditBrief"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        Me.SplitterMain.Panel2.PerformLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents FormFooter As Standard.Controls.FormFooter
    Friend WithEvents lstItems As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdAddItem As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdDeleteItem As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdMoveUp As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdMoveDown As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdMenuSprache As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents txtContent As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents cmdBold As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdItalic As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdUnderline As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
End Namespace
