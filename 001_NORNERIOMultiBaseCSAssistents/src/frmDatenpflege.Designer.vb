<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatenpflege
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatenpflege))
        Me.InfoLabelBar = New NORNERIO.Standard.Controls.InfoLabelBar()
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.lstDatenpflege = New ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdDatenpflege = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdSpecialFunctions = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdAllOn = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdAllOff = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'InfoLabelBar
        '
        Me.InfoLabelBar.BackColor = System.Drawing.Color.Transparent
        Me.InfoLabelBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.InfoLabelBar.Image = CType(resources.GetObject("InfoLabelBar.Image"), System.Drawing.Image)
        Me.InfoLabelBar.InfoText = " "
        Me.InfoLabelBar.Location = New System.Drawing.Point(0, 297)
        Me.InfoLabelBar.MinimumSize = New System.Drawing.Size(0, 110)
        Me.InfoLabelBar.Name = "InfoLabelBar"
        Me.InfoLabelBar.Size = New System.Drawing.Size(655, 110)
        Me.InfoLabelBar.TabIndex = 1
        Me.InfoLabelBar.Title = ""
        Me.InfoLabelBar.TitleDescription = "         "
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.lstDatenpflege)
        Me.KryptonPanel.Controls.Add(Me.KryptonHeader)
        Me.KryptonPanel.Controls.Add(Me.InfoLabelBar)
        Me.KryptonPanel.Controls.Add(Me.FormFooterStyle)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.FormLowProfile
        Me.KryptonPanel.Size = New System.Drawing.Size(655, 445)
        Me.KryptonPanel.TabIndex = 2
        '
        'lstDatenpflege
        '
        Me.lstDatenpflege.CheckOnClick = True
        Me.lstDatenpflege.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDatenpflege.Location = New System.Drawing.Point(0, 31)
        Me.lstDatenpflege.Name = "lstDatenpflege"
        Me.lstDatenpflege.ScrollAlwaysVisible = True
        Me.lstDatenpflege.Size = New System.Drawing.Size(655, 266)
        Me.lstDatenpflege.Sorted = True
        Me.lstDatenpflege.TabIndex = 3
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdDatenpflege, Me.cmdSpecialFunctions, Me.cmdAllOn, Me.cmdAllOff})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(655, 31)
        Me.KryptonHeader.TabIndex = 4
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Datenpflege durchführen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'cmdDatenpflege
        '
        Me.cmdDatenpflege.Image = Nothing
        Me.cmdDatenpflege.ToolTipTitle = "Datenpflegefunktionen anzeigen"
        Me.cmdDatenpflege.UniqueName = "FCA31D3B032D4BA5358D0E81F8836AEB"
        '
        'cmdSpecialFunctions
        '
        Me.cmdSpecialFunctions.Image = Nothing
        Me.cmdSpecialFunctions.ToolTipTitle = "Datenbankfunktionen anzeigen"
        Me.cmdSpecialFunctions.UniqueName = "A09CFB373CB146245A8BC1CE5587E183"
        '
        'cmdAllOn
        '
        Me.cmdAllOn.ToolTipTitle = "Alle Datenpflegeroutinen auswählen"
        Me.cmdAllOn.UniqueName = "6897AE920DA846939290B729F94FA03F"
        '
        'cmdAllOff
        '
        Me.cmdAllOff.ToolTipTitle = "Keine Datenpflegeroutinen auswählen"
        Me.cmdAllOff.UniqueName = "1CA034C3808E485687992A70E3647713"
        '
        'FormFooterStyle
        '
        Me.FormFooterStyle.ApplyButtonEnabled = True
        Me.FormFooterStyle.ApplyButtonText = "&Übernehmen"
        Me.FormFooterStyle.ApplyButtonVisible = False
        Me.FormFooterStyle.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooterStyle.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooterStyle.CancelButtonEnabled = True
        Me.FormFooterStyle.CancelButtonText = "&Abbrechen"
        Me.FormFooterStyle.CancelButtonVisible = True
        Me.FormFooterStyle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooterStyle.HelpButtonEnabled = True
        Me.FormFooterStyle.HelpButtonText = "&Hilfe"
        Me.FormFooterStyle.HelpButtonVisible = True
        Me.FormFooterStyle.LabelText = ""
        Me.FormFooterStyle.LabelVisible = False
        Me.FormFooterStyle.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 407)
        Me.FormFooterStyle.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooterStyle.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooterStyle.Name = "FormFooterStyle"
        Me.FormFooterStyle.OKButtonEnabled = True
        Me.FormFooterStyle.OKButtonText = "&Datenpflege starten"
        Me.FormFooterStyle.OKButtonVisible = True
        Me.FormFooterStyle.ProgressMaximum = 100
        Me.FormFooterStyle.ProgressMinimum = 0
        Me.FormFooterStyle.ProgressStep = 10
        Me.FormFooterStyle.ProgressValue = 0
        Me.FormFooterStyle.ProgressVisible = False
        Me.FormFooterStyle.Size = New System.Drawing.Size(655, 38)
        Me.FormFooterStyle.TabIndex = 2
        '
        'frmDatenpflege
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(655, 445)
        Me.Controls.Add(Me.KryptonPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatenpflege"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS - Datenpflege"
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents InfoLabelBar As Standard.Controls.InfoLabelBar
    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents lstDatenpflege As ComponentFactory.Krypton.Toolkit.KryptonCheckedListBox
    Friend WithEvents FormFooterStyle As Standard.Controls.FormFooter
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdAllOn As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdAllOff As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdDatenpflege As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdSpecialFunctions As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
End Class
