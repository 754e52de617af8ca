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
        txtKartenparameter = New NORNERIO.Standard.Controls.Eingabe
        cboSpeicheroption = New NORNERIO.Standard.Controls.Eingabe
        txtKartenverzeichnis = New NORNERIO.Standard.Controls.Eingabe
        cmdReadMapDir = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        lblPathXML = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        lblSpeicherort = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        chkSearchSubDir = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        lblPathMapDir = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        SuspendLayout()
        ' 
        ' txtKartenparameter
        ' 
        txtKartenparameter.AccessibleName = "Label1"
        txtKartenparameter.AccessibleRole = AccessibleRole.Text
        txtKartenparameter.AllowedChars = ""
        txtKartenparameter.AutoCompleteMode = AutoCompleteMode.None
        txtKartenparameter.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtKartenparameter.BackGroundColor = Color.Empty
        txtKartenparameter.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.User
        txtKartenparameter.ButtonImageUser = Nothing
        txtKartenparameter.ButtonTabStop = False
        txtKartenparameter.ButtonToolTip = ""
        txtKartenparameter.CharacterCasing = CharacterCasing.Normal
        txtKartenparameter.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        txtKartenparameter.ContextMenuInt = Nothing
        txtKartenparameter.DisplayMember = ""
        txtKartenparameter.DisplayText = ""
        txtKartenparameter.DropDownWidth = 80
        txtKartenparameter.EingabeToolTip = ""
        txtKartenparameter.Einheit = "Label1"
        txtKartenparameter.EinheitWidth = 30
        txtKartenparameter.FileDialog_FileFilter = "Alle Dateien|*.*"
        txtKartenparameter.FileDialog_FilterIndex = 1
        txtKartenparameter.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        txtKartenparameter.FileDialog_ShowNewFolderButton = True
        txtKartenparameter.ForeColor = Color.Coral
        txtKartenparameter.IsButtonEnabled = True
        txtKartenparameter.IsButtonVisible = True
        txtKartenparameter.IsCheckForDistinctValues = True
        txtKartenparameter.IsCheckForListItems = False
        txtKartenparameter.IsDisableEvents = False
        txtKartenparameter.IsEinheitVisible = False
        txtKartenparameter.IsLabelBold = False
        txtKartenparameter.IsLabelVisible = False
        txtKartenparameter.IsMultiLine = False
        txtKartenparameter.IsReadOnly = False
        txtKartenparameter.IsShowActiveBackColor = False
        txtKartenparameter.IsShowReadOnlyBackColor = True
        txtKartenparameter.IsSorted = True
        txtKartenparameter.IsUseAdjustWidthComboBox = True
        txtKartenparameter.Label = "Label1"
        txtKartenparameter.LabelWidth = 120
        txtKartenparameter.Location = New Point(217, 79)
        txtKartenparameter.Margin = New Padding(1)
        txtKartenparameter.MaxLength = 0
        txtKartenparameter.MinimumSize = New Size(0, 21)
        txtKartenparameter.Name = "txtKartenparameter"
        txtKartenparameter.OLEDBConnection = Nothing
        txtKartenparameter.Scrollbars = ScrollBars.None
        txtKartenparameter.SelectOnFocus = True
        txtKartenparameter.SelectSQL = ""
        txtKartenparameter.Size = New Size(317, 21)
        txtKartenparameter.TabIndex = 6
        txtKartenparameter.TagExt = Nothing
        txtKartenparameter.TextActiveBackColor = Color.White
        txtKartenparameter.TextAlign = HorizontalAlignment.Left
        txtKartenparameter.TextBackColor = Color.White
        txtKartenparameter.TextBorderColor = Nothing
        txtKartenparameter.TextColor = Color.Black
        txtKartenparameter.TextReadOnlyBackColor = Color.FromArgb(248, 248, 248)
        txtKartenparameter.TextReadOnlyColor = Color.Gray
        txtKartenparameter.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        txtKartenparameter.Value = ""
        txtKartenparameter.ValueMember = ""
        ' 
        ' cboSpeicheroption
        ' 
        cboSpeicheroption.AccessibleName = "Label1"
        cboSpeicheroption.AccessibleRole = AccessibleRole.DropList
        cboSpeicheroption.AllowedChars = ""
        cboSpeicheroption.AutoCompleteMode = AutoCompleteMode.None
        cboSpeicheroption.AutoSizeMode = AutoSizeMode.GrowAndShrink
        cboSpeicheroption.BackGroundColor = Color.Empty
        cboSpeicheroption.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.User
        cboSpeicheroption.ButtonImageUser = Nothing
        cboSpeicheroption.ButtonTabStop = False
        cboSpeicheroption.ButtonToolTip = ""
        cboSpeicheroption.CharacterCasing = CharacterCasing.Normal
        cboSpeicheroption.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        cboSpeicheroption.ContextMenuInt = Nothing
        cboSpeicheroption.DisplayMember = ""
        cboSpeicheroption.DisplayText = ""
        cboSpeicheroption.DropDownWidth = 80
        cboSpeicheroption.EingabeToolTip = ""
        cboSpeicheroption.Einheit = "Label1"
        cboSpeicheroption.EinheitWidth = 30
        cboSpeicheroption.FileDialog_FileFilter = "Alle Dateien|*.*"
        cboSpeicheroption.FileDialog_FilterIndex = 1
        cboSpeicheroption.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        cboSpeicheroption.FileDialog_ShowNewFolderButton = True
        cboSpeicheroption.ForeColor = Color.Coral
        cboSpeicheroption.IsButtonEnabled = True
        cboSpeicheroption.IsButtonVisible = False
        cboSpeicheroption.IsCheckForDistinctValues = True
        cboSpeicheroption.IsCheckForListItems = False
        cboSpeicheroption.IsDisableEvents = False
        cboSpeicheroption.IsEinheitVisible = False
        cboSpeicheroption.IsLabelBold = False
        cboSpeicheroption.IsLabelVisible = False
        cboSpeicheroption.IsMultiLine = False
        cboSpeicheroption.IsReadOnly = False
        cboSpeicheroption.IsShowActiveBackColor = False
        cboSpeicheroption.IsShowReadOnlyBackColor = True
        cboSpeicheroption.IsSorted = True
        cboSpeicheroption.IsUseAdjustWidthComboBox = True
        cboSpeicheroption.Label = "Label1"
        cboSpeicheroption.LabelWidth = 120
        cboSpeicheroption.Location = New Point(217, 52)
        cboSpeicheroption.Margin = New Padding(1)
        cboSpeicheroption.MaxLength = 0
        cboSpeicheroption.MinimumSize = New Size(0, 21)
        cboSpeicheroption.Name = "cboSpeicheroption"
        cboSpeicheroption.OLEDBConnection = Nothing
        cboSpeicheroption.Scrollbars = ScrollBars.None
        cboSpeicheroption.SelectOnFocus = True
        cboSpeicheroption.SelectSQL = ""
        cboSpeicheroption.Size = New Size(317, 21)
        cboSpeicheroption.TabIndex = 4
        cboSpeicheroption.TagExt = Nothing
        cboSpeicheroption.TextActiveBackColor = Color.White
        cboSpeicheroption.TextAlign = HorizontalAlignment.Left
        cboSpeicheroption.TextBackColor = Color.White
        cboSpeicheroption.TextBorderColor = Nothing
        cboSpeicheroption.TextColor = Color.Black
        cboSpeicheroption.TextReadOnlyBackColor = Color.FromArgb(248, 248, 248)
        cboSpeicheroption.TextReadOnlyColor = Color.Gray
        cboSpeicheroption.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        cboSpeicheroption.Value = ""
        cboSpeicheroption.ValueMember = ""
        ' 
        ' txtKartenverzeichnis
        ' 
        txtKartenverzeichnis.AccessibleName = "Label1"
        txtKartenverzeichnis.AccessibleRole = AccessibleRole.Text
        txtKartenverzeichnis.AllowedChars = ""
        txtKartenverzeichnis.AutoCompleteMode = AutoCompleteMode.None
        txtKartenverzeichnis.AutoSizeMode = AutoSizeMode.GrowAndShrink
        txtKartenverzeichnis.BackGroundColor = Color.Empty
        txtKartenverzeichnis.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.User
        txtKartenverzeichnis.ButtonImageUser = Nothing
        txtKartenverzeichnis.ButtonTabStop = False
        txtKartenverzeichnis.ButtonToolTip = ""
        txtKartenverzeichnis.CharacterCasing = CharacterCasing.Normal
        txtKartenverzeichnis.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        txtKartenverzeichnis.ContextMenuInt = Nothing
        txtKartenverzeichnis.DisplayMember = ""
        txtKartenverzeichnis.DisplayText = ""
        txtKartenverzeichnis.DropDownWidth = 80
        txtKartenverzeichnis.EingabeToolTip = ""
        txtKartenverzeichnis.Einheit = "Label1"
        txtKartenverzeichnis.EinheitWidth = 30
        txtKartenverzeichnis.FileDialog_FileFilter = "Alle Dateien|*.*"
        txtKartenverzeichnis.FileDialog_FilterIndex = 1
        txtKartenverzeichnis.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        txtKartenverzeichnis.FileDialog_ShowNewFolderButton = True
        txtKartenverzeichnis.ForeColor = Color.Coral
        txtKartenverzeichnis.IsButtonEnabled = True
        txtKartenverzeichnis.IsButtonVisible = True
        txtKartenverzeichnis.IsCheckForDistinctValues = True
        txtKartenverzeichnis.IsCheckForListItems = False
        txtKartenverzeichnis.IsDisableEvents = False
        txtKartenverzeichnis.IsEinheitVisible = False
        txtKartenverzeichnis.IsLabelBold = False
        txtKartenverzeichnis.IsLabelVisible = False
        txtKartenverzeichnis.IsMultiLine = False
        txtKartenverzeichnis.IsReadOnly = False
        txtKartenverzeichnis.IsShowActiveBackColor = False
        txtKartenverzeichnis.IsShowReadOnlyBackColor = True
        txtKartenverzeichnis.IsSorted = True
        txtKartenverzeichnis.IsUseAdjustWidthComboBox = True
        txtKartenverzeichnis.Label = "Label1"
        txtKartenverzeichnis.LabelWidth = 120
        txtKartenverzeichnis.Location = New Point(217, 0)
        txtKartenverzeichnis.Margin = New Padding(1)
        txtKartenverzeichnis.MaxLength = 32767
        txtKartenverzeichnis.MinimumSize = New Size(0, 21)
        txtKartenverzeichnis.Name = "txtKartenverzeichnis"
        txtKartenverzeichnis.OLEDBConnection = Nothing
        txtKartenverzeichnis.Scrollbars = ScrollBars.None
        txtKartenverzeichnis.SelectOnFocus = True
        txtKartenverzeichnis.SelectSQL = ""
        txtKartenverzeichnis.Size = New Size(317, 21)
        txtKartenverzeichnis.TabIndex = 1
        txtKartenverzeichnis.TagExt = Nothing
        txtKartenverzeichnis.TextActiveBackColor = Color.White
        txtKartenverzeichnis.TextAlign = HorizontalAlignment.Left
        txtKartenverzeichnis.TextBackColor = Color.White
        txtKartenverzeichnis.TextBorderColor = Nothing
        txtKartenverzeichnis.TextColor = Color.Black
        txtKartenverzeichnis.TextReadOnlyBackColor = Color.FromArgb(248, 248, 248)
        txtKartenverzeichnis.TextReadOnlyColor = Color.Gray
        txtKartenverzeichnis.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        txtKartenverzeichnis.Value = ""
        txtKartenverzeichnis.ValueMember = ""
        ' 
        ' cmdReadMapDir
        ' 
        cmdReadMapDir.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cmdReadMapDir.Location = New Point(318, 105)
        cmdReadMapDir.Name = "cmdReadMapDir"
        cmdReadMapDir.Size = New Size(216, 25)
        cmdReadMapDir.TabIndex = 7
        cmdReadMapDir.Values.Text = "Kartenverzeichnis neu einlesen"
        ' 
        ' lblPathXML
        ' 
        lblPathXML.Location = New Point(0, 78)
        lblPathXML.Name = "lblPathXML"
        lblPathXML.Size = New Size(188, 20)
        lblPathXML.TabIndex = 5
        lblPathXML.Values.Text = "Pfad zur Karten-Parameter-Datei"
        ' 
        ' lblSpeicherort
        ' 
        lblSpeicherort.Location = New Point(0, 52)
        lblSpeicherort.Name = "lblSpeicherort"
        lblSpeicherort.Size = New Size(191, 20)
        lblSpeicherort.TabIndex = 3
        lblSpeicherort.Values.Text = "Speicherort für Karten-Parameter"
        ' 
        ' chkSearchSubDir
        ' 
        chkSearchSubDir.Location = New Point(217, 26)
        chkSearchSubDir.Name = "chkSearchSubDir"
        chkSearchSubDir.Size = New Size(198, 20)
        chkSearchSubDir.TabIndex = 2
        chkSearchSubDir.Values.Text = "Unterverzeichnisse durchsuchen"
        ' 
        ' lblPathMapDir
        ' 
        lblPathMapDir.Location = New Point(0, 0)
        lblPathMapDir.Name = "lblPathMapDir"
        lblPathMapDir.Size = New Size(160, 20)
        lblPathMapDir.TabIndex = 0
        lblPathMapDir.Values.Text = "Pfad zum Kartenverzeichnis"
        ' 
        ' ctlSubKarten
        ' 
        AutoScaleMode = AutoScaleMode.None
        BackColor = SystemColors.Window
        Controls.Add(txtKartenparameter)
        Controls.Add(cboSpeicheroption)
        Controls.Add(txtKartenverzeichnis)
        Controls.Add(cmdReadMapDir)
        Controls.Add(lblPathXML)
        Controls.Add(lblSpeicherort)
        Controls.Add(chkSearchSubDir)
        Controls.Add(lblPathMapDir)
        Name = "ctlSubKarten"
        Size = New Size(534, 136)
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents txtKartenparameter As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboSpeicheroption As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtKartenverzeichnis As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cmdReadMapDir As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lblPathXML As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblSpeicherort As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents chkSearchSubDir As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lblPathMapDir As ComponentFactory.Krypton.Toolkit.KryptonLabel

End Class
