<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPRJCreator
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
    Me.chkSubDirectorys = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkShapes = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkImages = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.chkOverwrite = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.txtMainDirectory = New NORNERIO.Standard.Controls.Eingabe()
    Me.cboEPSG = New NORNERIO.Standard.GIS.Combo_EPSG()
    Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
    Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
    Me.HeaderMap = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
    CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.KryptonPanel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'chkSubDirectorys
    '
    Me.chkSubDirectorys.Location = New System.Drawing.Point(140, 60)
    Me.chkSubDirectorys.Name = "chkSubDirectorys"
    Me.chkSubDirectorys.Size = New System.Drawing.Size(198, 20)
    Me.chkSubDirectorys.TabIndex = 6
    Me.chkSubDirectorys.Values.Text = "Unterverzeichnisse durchsuchen"
    '
    'chkShapes
    '
    Me.chkShapes.Location = New System.Drawing.Point(140, 106)
    Me.chkShapes.Name = "chkShapes"
    Me.chkShapes.Size = New System.Drawing.Size(126, 20)
    Me.chkShapes.TabIndex = 5
    Me.chkShapes.Values.Text = "Alle Shape Dateien"
    '
    'chkImages
    '
    Me.chkImages.Location = New System.Drawing.Point(140, 83)
    Me.chkImages.Name = "chkImages"
    Me.chkImages.Size = New System.Drawing.Size(108, 20)
    Me.chkImages.TabIndex = 4
    Me.chkImages.Values.Text = "Alle Bilddateien"
    '
    'chkOverwrite
    '
    Me.chkOverwrite.Location = New System.Drawing.Point(140, 129)
    Me.chkOverwrite.Name = "chkOverwrite"
    Me.chkOverwrite.Size = New System.Drawing.Size(236, 20)
    Me.chkOverwrite.TabIndex = 3
    Me.chkOverwrite.Values.Text = "Bestehende PRJ Dateien überschreiben"
    '
    'txtMainDirectory
    '
    Me.txtMainDirectory.AllowedChars = ""
    Me.txtMainDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtMainDirectory.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtMainDirectory.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtMainDirectory.BackGroundColor = System.Drawing.Color.Empty
    Me.txtMainDirectory.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
    Me.txtMainDirectory.ButtonTabStop = False
    Me.txtMainDirectory.ButtonToolTip = ""
    Me.txtMainDirectory.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
    Me.txtMainDirectory.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
    Me.txtMainDirectory.ContextMenuInt = Nothing
    Me.txtMainDirectory.DisplayMember = ""
    Me.txtMainDirectory.DisplayText = ""
    Me.txtMainDirectory.DropDownWidth = 80
    Me.txtMainDirectory.EingabeToolTip = ""
    Me.txtMainDirectory.Einheit = "Label1"
    Me.txtMainDirectory.EinheitWidth = 30
    Me.txtMainDirectory.ForeColor = System.Drawing.Color.Coral
    Me.txtMainDirectory.IsButtonEnabled = True
    Me.txtMainDirectory.IsButtonVisible = True
    Me.txtMainDirectory.IsCheckForDistinctValues = True
    Me.txtMainDirectory.IsCheckForListItems = False
    Me.txtMainDirectory.IsDisableEvents = False
    Me.txtMainDirectory.IsEinheitVisible = False
    Me.txtMainDirectory.IsLabelBold = False
    Me.txtMainDirectory.IsLabelVisible = True
    Me.txtMainDirectory.IsMultiLine = False
    Me.txtMainDirectory.IsReadOnly = True
    Me.txtMainDirectory.IsShowActiveBackColor = False
    Me.txtMainDirectory.IsSorted = True
    Me.txtMainDirectory.IsUseAdjustWidthComboBox = True
    Me.txtMainDirectory.Label = "Stammverzeichnis"
    Me.txtMainDirectory.LabelWidth = 130
    Me.txtMainDirectory.Location = New System.Drawing.Point(9, 6)
    Me.txtMainDirectory.MaxLength = 32767
    Me.txtMainDirectory.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtMainDirectory.Name = "txtMainDirectory"
    Me.txtMainDirectory.OLEDBConnection = Nothing
    Me.txtMainDirectory.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtMainDirectory.SelectOnFocus = True
    Me.txtMainDirectory.SelectSQL = ""
    Me.txtMainDirectory.Size = New System.Drawing.Size(416, 21)
    Me.txtMainDirectory.TabIndex = 1
    Me.txtMainDirectory.TextActiveBackColor = System.Drawing.Color.White
    Me.txtMainDirectory.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtMainDirectory.TextBackColor = System.Drawing.SystemColors.ControlLightLight
    Me.txtMainDirectory.TextColor = System.Drawing.Color.Black
    Me.txtMainDirectory.TextReadOnlyColor = System.Drawing.Color.Black
    Me.txtMainDirectory.Type = NORNERIO.Standard.Controls.Eingabe.eType.TextBox
    Me.txtMainDirectory.Value = ""
    Me.txtMainDirectory.ValueMember = ""
    '
    'cboEPSG
    '
    Me.cboEPSG.AllowedSystems = ""
    Me.cboEPSG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
    Me.cboEPSG.IsLabelBold = False
    Me.cboEPSG.IsLabelVisible = True
    Me.cboEPSG.Label = "Referenzsystem"
    Me.cboEPSG.LabelWidth = 130
    Me.cboEPSG.Location = New System.Drawing.Point(9, 33)
    Me.cboEPSG.Margin = New System.Windows.Forms.Padding(2)
    Me.cboEPSG.Name = "cboEPSG"
    Me.cboEPSG.NotAllowedSystems = ""
    Me.cboEPSG.Size = New System.Drawing.Size(416, 21)
    Me.cboEPSG.TabIndex = 0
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
    Me.FormFooter.Location = New System.Drawing.Point(0, 187)
    Me.FormFooter.Margin = New System.Windows.Forms.Padding(4)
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
    Me.FormFooter.Size = New System.Drawing.Size(434, 38)
    Me.FormFooter.TabIndex = 1
    '
    'KryptonPanel1
    '
    Me.KryptonPanel1.Controls.Add(Me.cboEPSG)
    Me.KryptonPanel1.Controls.Add(Me.txtMainDirectory)
    Me.KryptonPanel1.Controls.Add(Me.chkOverwrite)
    Me.KryptonPanel1.Controls.Add(Me.chkImages)
    Me.KryptonPanel1.Controls.Add(Me.chkShapes)
    Me.KryptonPanel1.Controls.Add(Me.chkSubDirectorys)
    Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.KryptonPanel1.Location = New System.Drawing.Point(0, 31)
    Me.KryptonPanel1.Name = "KryptonPanel1"
    Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
    Me.KryptonPanel1.Size = New System.Drawing.Size(434, 156)
    Me.KryptonPanel1.TabIndex = 2
    '
    'HeaderMap
    '
    Me.HeaderMap.Dock = System.Windows.Forms.DockStyle.Top
    Me.HeaderMap.Location = New System.Drawing.Point(0, 0)
    Me.HeaderMap.Name = "HeaderMap"
    Me.HeaderMap.Size = New System.Drawing.Size(434, 31)
    Me.HeaderMap.TabIndex = 3
    Me.HeaderMap.Values.Description = ""
    Me.HeaderMap.Values.Heading = "Projektionsdateien erstellen"
    Me.HeaderMap.Values.Image = Nothing
    '
    'frmPRJCreator
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(434, 225)
    Me.Controls.Add(Me.KryptonPanel1)
    Me.Controls.Add(Me.HeaderMap)
    Me.Controls.Add(Me.FormFooter)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmPRJCreator"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "MultiBaseCS"
    Me.TopMost = True
    CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.KryptonPanel1.ResumeLayout(False)
    Me.KryptonPanel1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents FormFooter As Standard.Controls.FormFooter
  Friend WithEvents chkShapes As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkImages As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents chkOverwrite As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents txtMainDirectory As Standard.Controls.Eingabe
  Friend WithEvents cboEPSG As Standard.GIS.Combo_EPSG
  Friend WithEvents chkSubDirectorys As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
  Friend WithEvents HeaderMap As ComponentFactory.Krypton.Toolkit.KryptonHeader
End Class
