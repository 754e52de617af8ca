<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnzahlSchnelleingabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form overrides dispose to clean up the component list.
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
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter
        Me.panMain = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.lblCaption = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader
        Me.txtAnzahl = New NORNERIO.Standard.Controls.Eingabe
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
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
        Me.FormFooter.HelpButtonVisible = True
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 158)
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
        Me.FormFooter.Size = New System.Drawing.Size(373, 38)
        Me.FormFooter.TabIndex = 3
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.lblCaption)
        Me.panMain.Controls.Add(Me.KryptonHeader)
        Me.panMain.Controls.Add(Me.txtAnzahl)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 0)
        Me.panMain.Name = "panMain"
        Me.panMain.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panMain.Size = New System.Drawing.Size(373, 158)
        Me.panMain.TabIndex = 5
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(12, 37)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(340, 84)
        Me.lblCaption.TabIndex = 5
        Me.lblCaption.Values.Text = "Eingabeformat:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<Anzahl Männlich>,<Anzahl Weiblich>+<Anzahl Jungtiere>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-: Negativnachweis" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "nk: Nicht kartierte Ar" & _
            "t"
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(373, 31)
        Me.KryptonHeader.TabIndex = 4
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Neue Anzahl erfassen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'txtAnzahl
        '
        Me.txtAnzahl.AllowedChars = "0123456789,-+nk"
        Me.txtAnzahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahl.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahl.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahl.ButtonTabStop = False
        Me.txtAnzahl.ButtonToolTip = ""
        Me.txtAnzahl.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahl.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAnzahl.ContextMenuInt = Nothing
        Me.txtAnzahl.DisplayMember = ""
        Me.txtAnzahl.DisplayText = ""
        Me.txtAnzahl.EingabeToolTip = ""
        Me.txtAnzahl.Einheit = "Label1"
        Me.txtAnzahl.EinheitWidth = 30
        Me.txtAnzahl.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahl.IsButtonEnabled = True
        Me.txtAnzahl.IsButtonVisible = False
        Me.txtAnzahl.IsCheckForDistinctValues = True
        Me.txtAnzahl.IsCheckForListItems = False
        Me.txtAnzahl.IsDisableEvents = False
        Me.txtAnzahl.IsEinheitVisible = False
        Me.txtAnzahl.IsLabelBold = True
        Me.txtAnzahl.IsLabelVisible = False
        Me.txtAnzahl.IsMultiLine = False
        Me.txtAnzahl.IsReadOnly = False
        Me.txtAnzahl.IsShowActiveBackColor = False
        Me.txtAnzahl.IsSorted = True
        Me.txtAnzahl.Label = "Zusatzfeld"
        Me.txtAnzahl.LabelWidth = 120
        Me.txtAnzahl.Location = New System.Drawing.Point(12, 127)
        Me.txtAnzahl.MaxLength = 0
        Me.txtAnzahl.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahl.Name = "txtAnzahl"
        Me.txtAnzahl.OLEDBConnection = Nothing
        Me.txtAnzahl.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahl.SelectOnFocus = True
        Me.txtAnzahl.SelectSQL = ""
        Me.txtAnzahl.Size = New System.Drawing.Size(349, 21)
        Me.txtAnzahl.TabIndex = 2
        Me.txtAnzahl.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahl.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahl.TextColor = System.Drawing.Color.Black
        Me.txtAnzahl.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAnzahl.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahl.Value = ""
        Me.txtAnzahl.ValueMember = ""
        '
        'frmAnzahlSchnelleingabe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(373, 196)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAnzahlSchnelleingabe"
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents panMain As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtAnzahl As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblCaption As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
