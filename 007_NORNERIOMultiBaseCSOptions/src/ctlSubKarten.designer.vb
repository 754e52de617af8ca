<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSubKarten
  Inherits System.Windows.Forms.UserControl

  'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
    Me.components = New System.ComponentModel.Container()
    Me.txtKartenparameter = New NORNERIO.Standard.Controls.EingabeStyle()
    Me.cboSpeicheroption = New NORNERIO.Standard.Controls.EingabeStyle()
    Me.txtKartenverzeichnis = New NORNERIO.Standard.Controls.EingabeStyle()
    Me.cmdReadMapDir = New ComponentFactory.Krypton.Toolkit.KryptonButton()
    Me.lblPathXML = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.lblSpeicherort = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.chkSearchSubDir = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
    Me.lblPathMapDir = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
    Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
    Me.SuspendLayout()
    '
    'txtKartenparameter
    '
    Me.txtKartenparameter.AllowedChars = ""
    Me.txtKartenparameter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtKartenparameter.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtKartenparameter.BackGroundColor = System.Drawing.Color.Empty
    Me.txtKartenparameter.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.FolderOpen
    Me.txtKartenparameter.ButtonTabStop = False
    Me.txtKartenparameter.ButtonToolTip = ""
    Me.txtKartenparameter.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CheckLogic
    Me.txtKartenparameter.ContextMenuInt = Nothing
    Me.txtKartenparameter.Datasource = Nothing
    Me.txtKartenparameter.DisplayMember = ""
    Me.txtKartenparameter.DisplayText = ""
    Me.txtKartenparameter.EingabeToolTip = ""
    Me.txtKartenparameter.IsButtonEnabled = True
    Me.txtKartenparameter.IsButtonVisible = True
    Me.txtKartenparameter.IsCheckForDistinctValues = True
    Me.txtKartenparameter.IsCheckForListItems = False
    Me.txtKartenparameter.IsLabelBold = False
    Me.txtKartenparameter.IsLabelVisible = False
    Me.txtKartenparameter.IsMultiLine = False
    Me.txtKartenparameter.IsReadOnly = False
    Me.txtKartenparameter.IsShowActiveBackColor = False
    Me.txtKartenparameter.IsSorted = True
    Me.txtKartenparameter.Label = "Label1"
    Me.txtKartenparameter.LabelWidth = 120
    Me.txtKartenparameter.Location = New System.Drawing.Point(217, 79)
    Me.txtKartenparameter.Margin = New System.Windows.Forms.Padding(1)
    Me.txtKartenparameter.MaxLength = 0
    Me.txtKartenparameter.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtKartenparameter.Name = "txtKartenparameter"
    Me.txtKartenparameter.OLEDBConnection = Nothing
    Me.txtKartenparameter.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtKartenparameter.SelectOnFocus = True
    Me.txtKartenparameter.SelectSQL = ""
    Me.txtKartenparameter.Size = New System.Drawing.Size(317, 21)
    Me.txtKartenparameter.TabIndex = 6
    Me.txtKartenparameter.TextActiveBackColor = System.Drawing.Color.White
    Me.txtKartenparameter.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtKartenparameter.TextBackColor = System.Drawing.SystemColors.Window
    Me.txtKartenparameter.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.File
    Me.txtKartenparameter.UseSystemPasswortChar = False
    Me.txtKartenparameter.Value = ""
    Me.txtKartenparameter.ValueMember = ""
    '
    'cboSpeicheroption
    '
    Me.cboSpeicheroption.AllowedChars = ""
    Me.cboSpeicheroption.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboSpeicheroption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.cboSpeicheroption.BackGroundColor = System.Drawing.Color.Empty
    Me.cboSpeicheroption.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.FolderOpen
    Me.cboSpeicheroption.ButtonTabStop = False
    Me.cboSpeicheroption.ButtonToolTip = ""
    Me.cboSpeicheroption.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CheckLogic
    Me.cboSpeicheroption.ContextMenuInt = Nothing
    Me.cboSpeicheroption.Datasource = Nothing
    Me.cboSpeicheroption.DisplayMember = ""
    Me.cboSpeicheroption.DisplayText = ""
    Me.cboSpeicheroption.EingabeToolTip = ""
    Me.cboSpeicheroption.IsButtonEnabled = True
    Me.cboSpeicheroption.IsButtonVisible = False
    Me.cboSpeicheroption.IsCheckForDistinctValues = True
    Me.cboSpeicheroption.IsCheckForListItems = False
    Me.cboSpeicheroption.IsLabelBold = False
    Me.cboSpeicheroption.IsLabelVisible = False
    Me.cboSpeicheroption.IsMultiLine = False
    Me.cboSpeicheroption.IsReadOnly = False
    Me.cboSpeicheroption.IsShowActiveBackColor = False
    Me.cboSpeicheroption.IsSorted = True
    Me.cboSpeicheroption.Label = "Label1"
    Me.cboSpeicheroption.LabelWidth = 120
    Me.cboSpeicheroption.Location = New System.Drawing.Point(217, 52)
    Me.cboSpeicheroption.Margin = New System.Windows.Forms.Padding(1)
    Me.cboSpeicheroption.MaxLength = 0
    Me.cboSpeicheroption.MinimumSize = New System.Drawing.Size(0, 21)
    Me.cboSpeicheroption.Name = "cboSpeicheroption"
    Me.cboSpeicheroption.OLEDBConnection = Nothing
    Me.cboSpeicheroption.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.cboSpeicheroption.SelectOnFocus = True
    Me.cboSpeicheroption.SelectSQL = ""
    Me.cboSpeicheroption.Size = New System.Drawing.Size(317, 21)
    Me.cboSpeicheroption.TabIndex = 4
    Me.cboSpeicheroption.TextActiveBackColor = System.Drawing.Color.White
    Me.cboSpeicheroption.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.cboSpeicheroption.TextBackColor = System.Drawing.Color.White
    Me.cboSpeicheroption.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.ComboBOX
    Me.cboSpeicheroption.UseSystemPasswortChar = False
    Me.cboSpeicheroption.Value = ""
    Me.cboSpeicheroption.ValueMember = ""
    '
    'txtKartenverzeichnis
    '
    Me.txtKartenverzeichnis.AllowedChars = ""
    Me.txtKartenverzeichnis.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtKartenverzeichnis.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.txtKartenverzeichnis.BackGroundColor = System.Drawing.Color.Empty
    Me.txtKartenverzeichnis.ButtonImage = NORNERIO.Standard.Controls.EingabeStyle.eButtonImage.FolderOpen
    Me.txtKartenverzeichnis.ButtonTabStop = False
    Me.txtKartenverzeichnis.ButtonToolTip = ""
    Me.txtKartenverzeichnis.CheckListItemsMode = NORNERIO.Standard.Controls.EingabeStyle.eCheckListItemsMode.CheckLogic
    Me.txtKartenverzeichnis.ContextMenuInt = Nothing
    Me.txtKartenverzeichnis.Datasource = Nothing
    Me.txtKartenverzeichnis.DisplayMember = ""
    Me.txtKartenverzeichnis.DisplayText = ""
    Me.txtKartenverzeichnis.EingabeToolTip = ""
    Me.txtKartenverzeichnis.IsButtonEnabled = True
    Me.txtKartenverzeichnis.IsButtonVisible = True
    Me.txtKartenverzeichnis.IsCheckForDistinctValues = True
    Me.txtKartenverzeichnis.IsCheckForListItems = False
    Me.txtKartenverzeichnis.IsLabelBold = False
    Me.txtKartenverzeichnis.IsLabelVisible = False
    Me.txtKartenverzeichnis.IsMultiLine = False
    Me.txtKartenverzeichnis.IsReadOnly = False
    Me.txtKartenverzeichnis.IsShowActiveBackColor = False
    Me.txtKartenverzeichnis.IsSorted = True
    Me.txtKartenverzeichnis.Label = "Label1"
    Me.txtKartenverzeichnis.LabelWidth = 120
    Me.txtKartenverzeichnis.Location = New System.Drawing.Point(217, 0)
    Me.txtKartenverzeichnis.Margin = New System.Windows.Forms.Padding(1)
    Me.txtKartenverzeichnis.MaxLength = 32767
    Me.txtKartenverzeichnis.MinimumSize = New System.Drawing.Size(0, 21)
    Me.txtKartenverzeichnis.Name = "txtKartenverzeichnis"
    Me.txtKartenverzeichnis.OLEDBConnection = Nothing
    Me.txtKartenverzeichnis.Scrollbars = System.Windows.Forms.ScrollBars.None
    Me.txtKartenverzeichnis.SelectOnFocus = True
    Me.txtKartenverzeichnis.SelectSQL = ""
    Me.txtKartenverzeichnis.Size = New System.Drawing.Size(317, 21)
    Me.txtKartenverzeichnis.TabIndex = 1
    Me.txtKartenverzeichnis.TextActiveBackColor = System.Drawing.Color.White
    Me.txtKartenverzeichnis.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtKartenverzeichnis.TextBackColor = System.Drawing.SystemColors.Window
    Me.txtKartenverzeichnis.Type = NORNERIO.Standard.Controls.EingabeStyle.eType.File
    Me.txtKartenverzeichnis.UseSystemPasswortChar = False
    Me.txtKartenverzeichnis.Value = ""
    Me.txtKartenverzeichnis.ValueMember = ""
    '
    'cmdReadMapDir
    '
    Me.cmdReadMapDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdReadMapDir.Location = New System.Drawing.Point(318, 105)
    Me.cmdReadMapDir.Name = "cmdReadMapDir"
    Me.cmdReadMapDir.PaletteMode = ComponentFactory.Krypton.Toolkit.PaletteMode.Office2007Blue
    Me.cmdReadMapDir.Size = New System.Drawing.Size(216, 25)
    Me.cmdReadMapDir.TabIndex = 7
    Me.cmdReadMapDir.Values.Text = "Kartenverzeichnis neu einlesen"
    '
    'lblPathXML
    '
    Me.lblPathXML.Location = New System.Drawing.Point(0, 78)
    Me.lblPathXML.Name = "lblPathXML"
    Me.lblPathXML.Size = New System.Drawing.Size(188, 20)
    Me.lblPathXML.TabIndex = 5
    Me.lblPathXML.Values.Text = "Pfad zur Karten-Parameter-Datei"
    '
    'lblSpeicherort
    '
    Me.lblSpeicherort.Location = New System.Drawing.Point(0, 52)
    Me.lblSpeicherort.Name = "lblSpeicherort"
    Me.lblSpeicherort.Size = New System.Drawing.Size(191, 20)
    Me.lblSpeicherort.TabIndex = 3
    Me.lblSpeicherort.Values.Text = "Speicherort für Karten-Parameter"
    '
    'chkSearchSubDir
    '
    Me.chkSearchSubDir.Location = New System.Drawing.Point(217, 26)
    Me.chkSearchSubDir.Name = "chkSearchSubDir"
    Me.chkSearchSubDir.Size = New System.Drawing.Size(198, 20)
    Me.chkSearchSubDir.TabIndex = 2
    Me.chkSearchSubDir.Values.Text = "Unterverzeichnisse durchsuchen"
    '
    'lblPathMapDir
    '
    Me.lblPathMapDir.Location = New System.Drawing.Point(0, 0)
    Me.lblPathMapDir.Name = "lblPathMapDir"
    Me.lblPathMapDir.Size = New System.Drawing.Size(160, 20)
    Me.lblPathMapDir.TabIndex = 0
    Me.lblPathMapDir.Values.Text = "Pfad zum Kartenverzeichnis"
    '
    'KryptonManager
    '
    Me.KryptonManager.GlobalAllowFormChrome = False
    Me.KryptonManager.GlobalPaletteMode = ComponentFactory.Krypton.Toolkit.PaletteModeManager.Office2007Blue
    '
    'ctlSubKarten
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.BackColor = System.Drawing.SystemColors.Window
    Me.Controls.Add(Me.txtKartenparameter)
    Me.Controls.Add(Me.cboSpeicheroption)
    Me.Controls.Add(Me.txtKartenverzeichnis)
    Me.Controls.Add(Me.cmdReadMapDir)
    Me.Controls.Add(Me.lblPathXML)
    Me.Controls.Add(Me.lblSpeicherort)
    Me.Controls.Add(Me.chkSearchSubDir)
    Me.Controls.Add(Me.lblPathMapDir)
    Me.Name = "ctlSubKarten"
    Me.Size = New System.Drawing.Size(534, 137)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents txtKartenparameter As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents cboSpeicheroption As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents txtKartenverzeichnis As NORNERIO.Standard.Controls.EingabeStyle
  Friend WithEvents cmdReadMapDir As ComponentFactory.Krypton.Toolkit.KryptonButton
  Friend WithEvents lblPathXML As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents lblSpeicherort As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents chkSearchSubDir As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
  Friend WithEvents lblPathMapDir As ComponentFactory.Krypton.Toolkit.KryptonLabel
  Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

End Class
