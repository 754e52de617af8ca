<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportShapeFile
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
        Me.txtFileName = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBuffer = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSG()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 98)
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
        Me.FormFooter.Size = New System.Drawing.Size(484, 38)
        Me.FormFooter.TabIndex = 14
        '
        'txtFileName
        '
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFileName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtFileName.BackGroundColor = System.Drawing.Color.Empty
        Me.txtFileName.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtFileName.ButtonTabStop = False
        Me.txtFileName.ButtonToolTip = ""
        Me.txtFileName.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtFileName.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtFileName.ContextMenuInt = Nothing
        Me.txtFileName.DisplayText = ""
        Me.txtFileName.EingabeToolTip = ""
        Me.txtFileName.Einheit = "Label1"
        Me.txtFileName.EinheitWidth = 30
        Me.txtFileName.ForeColor = System.Drawing.Color.Coral
        Me.txtFileName.IsButtonEnabled = True
        Me.txtFileName.IsButtonVisible = True
        Me.txtFileName.IsCheckForDistinctValues = True
        Me.txtFileName.IsCheckForListItems = False
        Me.txtFileName.IsDisableEvents = False
        Me.txtFileName.IsEinheitVisible = False
        Me.txtFileName.IsLabelBold = False
        Me.txtFileName.IsLabelVisible = True
        Me.txtFileName.IsMultiLine = False
        Me.txtFileName.IsReadOnly = True
        Me.txtFileName.IsShowActiveBackColor = False
        Me.txtFileName.IsSorted = True
        Me.txtFileName.Label = "Dateiname"
        Me.txtFileName.LabelWidth = 140
        Me.txtFileName.Location = New System.Drawing.Point(12, 12)
        Me.txtFileName.MaxLength = 32767
        Me.txtFileName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OLEDBConnection = Nothing
        Me.txtFileName.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.SelectSQL = ""
        Me.txtFileName.Size = New System.Drawing.Size(463, 21)
        Me.txtFileName.TabIndex = 15
        Me.txtFileName.TabStop = False
        Me.txtFileName.TextActiveBackColor = System.Drawing.Color.White
        Me.txtFileName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFileName.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtFileName.TextColor = System.Drawing.Color.Black
        Me.txtFileName.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtFileName.Type = NORNERIO.Standard.Controls.Eingabe.eType.FileSave
        Me.txtFileName.Value = ""
        '
        'txtBuffer
        '
        Me.txtBuffer.AllowedChars = "0123456789"
        Me.txtBuffer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBuffer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBuffer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBuffer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBuffer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBuffer.ButtonTabStop = False
        Me.txtBuffer.ButtonToolTip = ""
        Me.txtBuffer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBuffer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBuffer.ContextMenuInt = Nothing
        Me.txtBuffer.DisplayText = ""
        Me.txtBuffer.EingabeToolTip = ""
        Me.txtBuffer.Einheit = "Label1"
        Me.txtBuffer.EinheitWidth = 30
        Me.txtBuffer.ForeColor = System.Drawing.Color.Coral
        Me.txtBuffer.IsButtonEnabled = True
        Me.txtBuffer.IsButtonVisible = False
        Me.txtBuffer.IsCheckForDistinctValues = True
        Me.txtBuffer.IsCheckForListItems = False
        Me.txtBuffer.IsDisableEvents = False
        Me.txtBuffer.IsEinheitVisible = False
        Me.txtBuffer.IsLabelBold = False
        Me.txtBuffer.IsLabelVisible = True
        Me.txtBuffer.IsMultiLine = False
        Me.txtBuffer.IsReadOnly = False
        Me.txtBuffer.IsShowActiveBackColor = False
        Me.txtBuffer.IsSorted = True
        Me.txtBuffer.Label = "Pufferweite (optional)"
        Me.txtBuffer.LabelWidth = 140
        Me.txtBuffer.Location = New System.Drawing.Point(12, 65)
        Me.txtBuffer.MaxLength = 32767
        Me.txtBuffer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBuffer.Name = "txtBuffer"
        Me.txtBuffer.OLEDBConnection = Nothing
        Me.txtBuffer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBuffer.SelectOnFocus = True
        Me.txtBuffer.SelectSQL = ""
        Me.txtBuffer.Size = New System.Drawing.Size(463, 21)
        Me.txtBuffer.TabIndex = 16
        Me.txtBuffer.TabStop = False
        Me.txtBuffer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBuffer.TextBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtBuffer.TextColor = System.Drawing.Color.Black
        Me.txtBuffer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBuffer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBuffer.Value = ""
        '
        'cboEPSG
        '
        Me.cboEPSG.AllowedSystems = ""
        Me.cboEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Unbekannt
        Me.cboEPSG.IsLabelBold = False
        Me.cboEPSG.IsLabelVisible = True
        Me.cboEPSG.Label = "Referenzsystem"
        Me.cboEPSG.LabelWidth = 140
        Me.cboEPSG.Location = New System.Drawing.Point(12, 38)
        Me.cboEPSG.Margin = New System.Windows.Forms.Padding(2)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.NotAllowedSystems = ""
        Me.cboEPSG.Size = New System.Drawing.Size(463, 22)
        Me.cboEPSG.TabIndex = 0
        '
        'frmExportShapeFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(484, 136)
        Me.Controls.Add(Me.txtBuffer)
        Me.Controls.Add(Me.cboEPSG)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExportShapeFile"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shape-Datei exportieren"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Combo_EPSG
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBuffer As NORNERIO.Standard.Controls.Eingabe
End Class
