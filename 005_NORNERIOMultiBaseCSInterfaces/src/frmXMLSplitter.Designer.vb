<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmXMLSplitter
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.panXMLSplitter = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.chkOnlyNew = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblHinweis = New ComponentFactory.Krypton.Toolkit.KryptonWrapLabel()
        Me.chkTransaktion = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtIndexStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtIndexEnd = New NORNERIO.Standard.Controls.Eingabe()
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.FormFooter()
        CType(Me.panXMLSplitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panXMLSplitter.SuspendLayout()
        Me.SuspendLayout()
        '
        'panXMLSplitter
        '
        Me.panXMLSplitter.Controls.Add(Me.chkOnlyNew)
        Me.panXMLSplitter.Controls.Add(Me.lblHinweis)
        Me.panXMLSplitter.Controls.Add(Me.chkTransaktion)
        Me.panXMLSplitter.Controls.Add(Me.KryptonHeader)
        Me.panXMLSplitter.Controls.Add(Me.txtIndexStart)
        Me.panXMLSplitter.Controls.Add(Me.txtIndexEnd)
        Me.panXMLSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panXMLSplitter.Location = New System.Drawing.Point(0, 0)
        Me.panXMLSplitter.Name = "panXMLSplitter"
        Me.panXMLSplitter.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.panXMLSplitter.Size = New System.Drawing.Size(397, 225)
        Me.panXMLSplitter.TabIndex = 0
        '
        'chkOnlyNew
        '
        Me.chkOnlyNew.Checked = True
        Me.chkOnlyNew.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOnlyNew.Location = New System.Drawing.Point(113, 122)
        Me.chkOnlyNew.Name = "chkOnlyNew"
        Me.chkOnlyNew.Size = New System.Drawing.Size(205, 20)
        Me.chkOnlyNew.TabIndex = 6
        Me.chkOnlyNew.Values.Text = "Nur neue Datensätze importieren"
        '
        'lblHinweis
        '
        Me.lblHinweis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHinweis.AutoSize = False
        Me.lblHinweis.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblHinweis.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.lblHinweis.Location = New System.Drawing.Point(12, 149)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(373, 35)
        Me.lblHinweis.Text = "Hinweis: Die erste Beobachtung hat den Index 0, die letzte Beobachtung den Index 1" &
    "000."
        '
        'chkTransaktion
        '
        Me.chkTransaktion.Checked = True
        Me.chkTransaktion.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTransaktion.Location = New System.Drawing.Point(113, 96)
        Me.chkTransaktion.Name = "chkTransaktion"
        Me.chkTransaktion.Size = New System.Drawing.Size(218, 20)
        Me.chkTransaktion.TabIndex = 2
        Me.chkTransaktion.Values.Text = "Import mit Transaktion durchführen"
        '
        'KryptonHeader
        '
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(397, 31)
        Me.KryptonHeader.TabIndex = 5
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "XML-Datei aufteilen"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'txtIndexStart
        '
        Me.txtIndexStart.AllowedChars = "0123456789"
        Me.txtIndexStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIndexStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtIndexStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtIndexStart.BackColor = System.Drawing.Color.White
        Me.txtIndexStart.BackGroundColor = System.Drawing.Color.White
        Me.txtIndexStart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtIndexStart.ButtonTabStop = False
        Me.txtIndexStart.ButtonToolTip = ""
        Me.txtIndexStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtIndexStart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtIndexStart.ContextMenuInt = Nothing
        Me.txtIndexStart.DisplayMember = ""
        Me.txtIndexStart.DisplayText = ""
        Me.txtIndexStart.EingabeToolTip = ""
        Me.txtIndexStart.Einheit = "Label1"
        Me.txtIndexStart.EinheitWidth = 30
        Me.txtIndexStart.ForeColor = System.Drawing.Color.Coral
        Me.txtIndexStart.IsButtonEnabled = True
        Me.txtIndexStart.IsButtonVisible = False
        Me.txtIndexStart.IsCheckForDistinctValues = True
        Me.txtIndexStart.IsCheckForListItems = False
        Me.txtIndexStart.IsDisableEvents = False
        Me.txtIndexStart.IsEinheitVisible = False
        Me.txtIndexStart.IsLabelBold = False
        Me.txtIndexStart.IsLabelVisible = True
        Me.txtIndexStart.IsMultiLine = False
        Me.txtIndexStart.IsReadOnly = False
        Me.txtIndexStart.IsShowActiveBackColor = False
        Me.txtIndexStart.IsSorted = True
        Me.txtIndexStart.Label = "Start-Index"
        Me.txtIndexStart.LabelWidth = 100
        Me.txtIndexStart.Location = New System.Drawing.Point(12, 42)
        Me.txtIndexStart.MaxLength = 32767
        Me.txtIndexStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtIndexStart.Name = "txtIndexStart"
        Me.txtIndexStart.OLEDBConnection = Nothing
        Me.txtIndexStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtIndexStart.SelectOnFocus = True
        Me.txtIndexStart.SelectSQL = ""
        Me.txtIndexStart.Size = New System.Drawing.Size(373, 21)
        Me.txtIndexStart.TabIndex = 0
        Me.txtIndexStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtIndexStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtIndexStart.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtIndexStart.TextColor = System.Drawing.Color.Black
        Me.txtIndexStart.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtIndexStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtIndexStart.Value = ""
        Me.txtIndexStart.ValueMember = ""
        '
        'txtIndexEnd
        '
        Me.txtIndexEnd.AllowedChars = "0123456789"
        Me.txtIndexEnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIndexEnd.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtIndexEnd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtIndexEnd.BackGroundColor = System.Drawing.Color.Empty
        Me.txtIndexEnd.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtIndexEnd.ButtonTabStop = False
        Me.txtIndexEnd.ButtonToolTip = ""
        Me.txtIndexEnd.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtIndexEnd.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtIndexEnd.ContextMenuInt = Nothing
        Me.txtIndexEnd.DisplayMember = ""
        Me.txtIndexEnd.DisplayText = ""
        Me.txtIndexEnd.EingabeToolTip = ""
        Me.txtIndexEnd.Einheit = "Label1"
        Me.txtIndexEnd.EinheitWidth = 30
        Me.txtIndexEnd.ForeColor = System.Drawing.Color.Coral
        Me.txtIndexEnd.IsButtonEnabled = True
        Me.txtIndexEnd.IsButtonVisible = False
        Me.txtIndexEnd.IsCheckForDistinctValues = True
        Me.txtIndexEnd.IsCheckForListItems = False
        Me.txtIndexEnd.IsDisableEvents = False
        Me.txtIndexEnd.IsEinheitVisible = False
        Me.txtIndexEnd.IsLabelBold = False
        Me.txtIndexEnd.IsLabelVisible = True
        Me.txtIndexEnd.IsMultiLine = False
        Me.txtIndexEnd.IsReadOnly = False
        Me.txtIndexEnd.IsShowActiveBackColor = False
        Me.txtIndexEnd.IsSorted = True
        Me.txtIndexEnd.Label = "Ende-Index"
        Me.txtIndexEnd.LabelWidth = 100
        Me.txtIndexEnd.Location = New System.Drawing.Point(12, 69)
        Me.txtIndexEnd.MaxLength = 32767
        Me.txtIndexEnd.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtIndexEnd.Name = "txtIndexEnd"
        Me.txtIndexEnd.OLEDBConnection = Nothing
        Me.txtIndexEnd.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtIndexEnd.SelectOnFocus = True
        Me.txtIndexEnd.SelectSQL = ""
        Me.txtIndexEnd.Size = New System.Drawing.Size(373, 21)
        Me.txtIndexEnd.TabIndex = 1
        Me.txtIndexEnd.TextActiveBackColor = System.Drawing.Color.White
        Me.txtIndexEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtIndexEnd.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtIndexEnd.TextColor = System.Drawing.Color.Black
        Me.txtIndexEnd.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtIndexEnd.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtIndexEnd.Value = ""
        Me.txtIndexEnd.ValueMember = ""
        '
        'FormFooterStyle
        '
        Me.FormFooterStyle.ApplyButtonEnabled = True
        Me.FormFooterStyle.ApplyButtonText = "&Übernehmen"
        Me.FormFooterStyle.ApplyButtonVisible = True
        Me.FormFooterStyle.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooterStyle.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooterStyle.CancelButtonEnabled = True
        Me.FormFooterStyle.CancelButtonText = "&Abbrechen"
        Me.FormFooterStyle.CancelButtonVisible = True
        Me.FormFooterStyle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooterStyle.HelpButtonEnabled = True
        Me.FormFooterStyle.HelpButtonText = "Hilfe"
        Me.FormFooterStyle.HelpButtonVisible = False
        Me.FormFooterStyle.LabelText = ""
        Me.FormFooterStyle.LabelVisible = False
        Me.FormFooterStyle.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 187)
        Me.FormFooterStyle.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooterStyle.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooterStyle.Name = "FormFooterStyle"
        Me.FormFooterStyle.OKButtonEnabled = True
        Me.FormFooterStyle.OKButtonText = "&OK"
        Me.FormFooterStyle.OKButtonVisible = False
        Me.FormFooterStyle.ProgressMaximum = 100
        Me.FormFooterStyle.ProgressMinimum = 0
        Me.FormFooterStyle.ProgressStep = 10
        Me.FormFooterStyle.ProgressValue = 0
        Me.FormFooterStyle.ProgressVisible = False
        Me.FormFooterStyle.Size = New System.Drawing.Size(397, 38)
        Me.FormFooterStyle.TabIndex = 1
        '
        'frmXMLSplitter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 225)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.Controls.Add(Me.panXMLSplitter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmXMLSplitter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.panXMLSplitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panXMLSplitter.ResumeLayout(False)
        Me.panXMLSplitter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panXMLSplitter As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents chkTransaktion As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtIndexEnd As Standard.Controls.Eingabe
    Friend WithEvents txtIndexStart As Standard.Controls.Eingabe
    Friend WithEvents FormFooterStyle As Standard.Controls.FormFooter
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents lblHinweis As ComponentFactory.Krypton.Toolkit.KryptonWrapLabel
    Friend WithEvents chkOnlyNew As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
