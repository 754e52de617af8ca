<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditLiteratur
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
    End Sub 'Dispose

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.txtVermerk = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtBandNr = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtJournal = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkGeprueft = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.cboVorhanden = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSchlagwort = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSignatur = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDateiname = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboZeitschrift = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboDokumententyp = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboAutor = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtVerlag = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtSeiten = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHeft = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtJahrgang = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtJahr = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtUntertitel = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkIsVisible = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.txtTitel = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGUIDLiteratur = New NORNERIO.Standard.Controls.Eingabe()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 312)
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
        Me.FormFooter.Size = New System.Drawing.Size(834, 38)
        Me.FormFooter.TabIndex = 0
        '
        'txtVermerk
        '
        Me.txtVermerk.AllowedChars = ""
        Me.txtVermerk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVermerk.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtVermerk.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtVermerk.BackGroundColor = System.Drawing.Color.Empty
        Me.txtVermerk.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtVermerk.ButtonImageUser = Nothing
        Me.txtVermerk.ButtonTabStop = False
        Me.txtVermerk.ButtonToolTip = ""
        Me.txtVermerk.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVermerk.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtVermerk.ContextMenuInt = Nothing
        Me.txtVermerk.DisplayMember = ""
        Me.txtVermerk.DisplayText = ""
        Me.txtVermerk.DropDownWidth = 80
        Me.txtVermerk.EingabeToolTip = ""
        Me.txtVermerk.Einheit = "Label1"
        Me.txtVermerk.EinheitWidth = 30
        Me.txtVermerk.ForeColor = System.Drawing.Color.Coral
        Me.txtVermerk.IsButtonEnabled = True
        Me.txtVermerk.IsButtonVisible = False
        Me.txtVermerk.IsCheckForDistinctValues = True
        Me.txtVermerk.IsCheckForListItems = False
        Me.txtVermerk.IsDisableEvents = False
        Me.txtVermerk.IsEinheitVisible = False
        Me.txtVermerk.IsLabelBold = False
        Me.txtVermerk.IsLabelVisible = True
        Me.txtVermerk.IsMultiLine = False
        Me.txtVermerk.IsReadOnly = False
        Me.txtVermerk.IsShowActiveBackColor = False
        Me.txtVermerk.IsShowReadOnlyBackColor = True
        Me.txtVermerk.IsSorted = True
        Me.txtVermerk.IsUseAdjustWidthComboBox = True
        Me.txtVermerk.Label = "Vermerk"
        Me.txtVermerk.LabelWidth = 120
        Me.txtVermerk.Location = New System.Drawing.Point(4, 168)
        Me.txtVermerk.MaxLength = 32767
        Me.txtVermerk.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVermerk.Name = "txtVermerk"
        Me.txtVermerk.OLEDBConnection = Nothing
        Me.txtVermerk.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtVermerk.SelectOnFocus = True
        Me.txtVermerk.SelectSQL = ""
        Me.txtVermerk.Size = New System.Drawing.Size(402, 21)
        Me.txtVermerk.TabIndex = 17
        Me.txtVermerk.TagExt = Nothing
        Me.txtVermerk.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVermerk.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtVermerk.TextBackColor = System.Drawing.Color.White
        Me.txtVermerk.TextBorderColor = Nothing
        Me.txtVermerk.TextColor = System.Drawing.Color.Black
        Me.txtVermerk.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVermerk.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtVermerk.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtVermerk.Value = ""
        Me.txtVermerk.ValueMember = ""
        '
        'txtBandNr
        '
        Me.txtBandNr.AllowedChars = ""
        Me.txtBandNr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBandNr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBandNr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBandNr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBandNr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBandNr.ButtonImageUser = Nothing
        Me.txtBandNr.ButtonTabStop = False
        Me.txtBandNr.ButtonToolTip = ""
        Me.txtBandNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBandNr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtBandNr.ContextMenuInt = Nothing
        Me.txtBandNr.DisplayMember = ""
        Me.txtBandNr.DisplayText = ""
        Me.txtBandNr.DropDownWidth = 80
        Me.txtBandNr.EingabeToolTip = ""
        Me.txtBandNr.Einheit = "Label1"
        Me.txtBandNr.EinheitWidth = 30
        Me.txtBandNr.ForeColor = System.Drawing.Color.Coral
        Me.txtBandNr.IsButtonEnabled = True
        Me.txtBandNr.IsButtonVisible = False
        Me.txtBandNr.IsCheckForDistinctValues = True
        Me.txtBandNr.IsCheckForListItems = False
        Me.txtBandNr.IsDisableEvents = False
        Me.txtBandNr.IsEinheitVisible = False
        Me.txtBandNr.IsLabelBold = False
        Me.txtBandNr.IsLabelVisible = True
        Me.txtBandNr.IsMultiLine = False
        Me.txtBandNr.IsReadOnly = False
        Me.txtBandNr.IsShowActiveBackColor = False
        Me.txtBandNr.IsShowReadOnlyBackColor = True
        Me.txtBandNr.IsSorted = True
        Me.txtBandNr.IsUseAdjustWidthComboBox = True
        Me.txtBandNr.Label = "Band"
        Me.txtBandNr.LabelWidth = 120
        Me.txtBandNr.Location = New System.Drawing.Point(4, 33)
        Me.txtBandNr.MaxLength = 32767
        Me.txtBandNr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBandNr.Name = "txtBandNr"
        Me.txtBandNr.OLEDBConnection = Nothing
        Me.txtBandNr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBandNr.SelectOnFocus = True
        Me.txtBandNr.SelectSQL = ""
        Me.txtBandNr.Size = New System.Drawing.Size(402, 21)
        Me.txtBandNr.TabIndex = 12
        Me.txtBandNr.TagExt = Nothing
        Me.txtBandNr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBandNr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBandNr.TextBackColor = System.Drawing.Color.White
        Me.txtBandNr.TextBorderColor = Nothing
        Me.txtBandNr.TextColor = System.Drawing.Color.Black
        Me.txtBandNr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBandNr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtBandNr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBandNr.Value = ""
        Me.txtBandNr.ValueMember = ""
        '
        'txtJournal
        '
        Me.txtJournal.AllowedChars = ""
        Me.txtJournal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJournal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJournal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJournal.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJournal.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJournal.ButtonImageUser = Nothing
        Me.txtJournal.ButtonTabStop = False
        Me.txtJournal.ButtonToolTip = ""
        Me.txtJournal.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJournal.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtJournal.ContextMenuInt = Nothing
        Me.txtJournal.DisplayMember = ""
        Me.txtJournal.DisplayText = ""
        Me.txtJournal.DropDownWidth = 80
        Me.txtJournal.EingabeToolTip = ""
        Me.txtJournal.Einheit = "Label1"
        Me.txtJournal.EinheitWidth = 30
        Me.txtJournal.ForeColor = System.Drawing.Color.Coral
        Me.txtJournal.IsButtonEnabled = True
        Me.txtJournal.IsButtonVisible = False
        Me.txtJournal.IsCheckForDistinctValues = True
        Me.txtJournal.IsCheckForListItems = False
        Me.txtJournal.IsDisableEvents = False
        Me.txtJournal.IsEinheitVisible = False
        Me.txtJournal.IsLabelBold = False
        Me.txtJournal.IsLabelVisible = True
        Me.txtJournal.IsMultiLine = False
        Me.txtJournal.IsReadOnly = False
        Me.txtJournal.IsShowActiveBackColor = False
        Me.txtJournal.IsShowReadOnlyBackColor = True
        Me.txtJournal.IsSorted = True
        Me.txtJournal.IsUseAdjustWidthComboBox = True
        Me.txtJournal.Label = "Journal"
        Me.txtJournal.LabelWidth = 120
        Me.txtJournal.Location = New System.Drawing.Point(3, 222)
        Me.txtJournal.MaxLength = 32767
        Me.txtJournal.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJournal.Name = "txtJournal"
        Me.txtJournal.OLEDBConnection = Nothing
        Me.txtJournal.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJournal.SelectOnFocus = True
        Me.txtJournal.SelectSQL = ""
        Me.txtJournal.Size = New System.Drawing.Size(395, 21)
        Me.txtJournal.TabIndex = 9
        Me.txtJournal.TagExt = Nothing
        Me.txtJournal.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJournal.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJournal.TextBackColor = System.Drawing.Color.White
        Me.txtJournal.TextBorderColor = Nothing
        Me.txtJournal.TextColor = System.Drawing.Color.Black
        Me.txtJournal.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtJournal.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJournal.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtJournal.Value = ""
        Me.txtJournal.ValueMember = ""
        '
        'chkGeprueft
        '
        Me.chkGeprueft.Location = New System.Drawing.Point(123, 223)
        Me.chkGeprueft.Name = "chkGeprueft"
        Me.chkGeprueft.Size = New System.Drawing.Size(159, 20)
        Me.chkGeprueft.TabIndex = 19
        Me.chkGeprueft.Values.Text = "Zitat geprüft am Original"
        '
        'cboVorhanden
        '
        Me.cboVorhanden.AllowedChars = ""
        Me.cboVorhanden.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVorhanden.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVorhanden.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboVorhanden.BackGroundColor = System.Drawing.Color.Empty
        Me.cboVorhanden.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboVorhanden.ButtonImageUser = Nothing
        Me.cboVorhanden.ButtonTabStop = False
        Me.cboVorhanden.ButtonToolTip = ""
        Me.cboVorhanden.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboVorhanden.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboVorhanden.ContextMenuInt = Nothing
        Me.cboVorhanden.DisplayMember = ""
        Me.cboVorhanden.DisplayText = ""
        Me.cboVorhanden.DropDownWidth = 80
        Me.cboVorhanden.EingabeToolTip = ""
        Me.cboVorhanden.Einheit = "Label1"
        Me.cboVorhanden.EinheitWidth = 30
        Me.cboVorhanden.ForeColor = System.Drawing.Color.Coral
        Me.cboVorhanden.IsButtonEnabled = True
        Me.cboVorhanden.IsButtonVisible = False
        Me.cboVorhanden.IsCheckForDistinctValues = True
        Me.cboVorhanden.IsCheckForListItems = False
        Me.cboVorhanden.IsDisableEvents = False
        Me.cboVorhanden.IsEinheitVisible = False
        Me.cboVorhanden.IsLabelBold = False
        Me.cboVorhanden.IsLabelVisible = True
        Me.cboVorhanden.IsMultiLine = False
        Me.cboVorhanden.IsReadOnly = False
        Me.cboVorhanden.IsShowActiveBackColor = False
        Me.cboVorhanden.IsShowReadOnlyBackColor = True
        Me.cboVorhanden.IsSorted = True
        Me.cboVorhanden.IsUseAdjustWidthComboBox = True
        Me.cboVorhanden.Label = "Vorhanden"
        Me.cboVorhanden.LabelWidth = 120
        Me.cboVorhanden.Location = New System.Drawing.Point(4, 195)
        Me.cboVorhanden.MaxLength = 0
        Me.cboVorhanden.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboVorhanden.Name = "cboVorhanden"
        Me.cboVorhanden.OLEDBConnection = Nothing
        Me.cboVorhanden.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboVorhanden.SelectOnFocus = True
        Me.cboVorhanden.SelectSQL = ""
        Me.cboVorhanden.Size = New System.Drawing.Size(402, 21)
        Me.cboVorhanden.TabIndex = 18
        Me.cboVorhanden.TagExt = Nothing
        Me.cboVorhanden.TextActiveBackColor = System.Drawing.Color.White
        Me.cboVorhanden.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboVorhanden.TextBackColor = System.Drawing.Color.White
        Me.cboVorhanden.TextBorderColor = Nothing
        Me.cboVorhanden.TextColor = System.Drawing.Color.Black
        Me.cboVorhanden.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboVorhanden.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboVorhanden.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboVorhanden.Value = ""
        Me.cboVorhanden.ValueMember = ""
        '
        'txtSchlagwort
        '
        Me.txtSchlagwort.AllowedChars = ""
        Me.txtSchlagwort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSchlagwort.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSchlagwort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSchlagwort.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSchlagwort.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSchlagwort.ButtonImageUser = Nothing
        Me.txtSchlagwort.ButtonTabStop = False
        Me.txtSchlagwort.ButtonToolTip = ""
        Me.txtSchlagwort.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSchlagwort.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSchlagwort.ContextMenuInt = Nothing
        Me.txtSchlagwort.DisplayMember = ""
        Me.txtSchlagwort.DisplayText = ""
        Me.txtSchlagwort.DropDownWidth = 80
        Me.txtSchlagwort.EingabeToolTip = ""
        Me.txtSchlagwort.Einheit = "Label1"
        Me.txtSchlagwort.EinheitWidth = 30
        Me.txtSchlagwort.ForeColor = System.Drawing.Color.Coral
        Me.txtSchlagwort.IsButtonEnabled = True
        Me.txtSchlagwort.IsButtonVisible = False
        Me.txtSchlagwort.IsCheckForDistinctValues = True
        Me.txtSchlagwort.IsCheckForListItems = False
        Me.txtSchlagwort.IsDisableEvents = False
        Me.txtSchlagwort.IsEinheitVisible = False
        Me.txtSchlagwort.IsLabelBold = False
        Me.txtSchlagwort.IsLabelVisible = True
        Me.txtSchlagwort.IsMultiLine = False
        Me.txtSchlagwort.IsReadOnly = False
        Me.txtSchlagwort.IsShowActiveBackColor = False
        Me.txtSchlagwort.IsShowReadOnlyBackColor = True
        Me.txtSchlagwort.IsSorted = True
        Me.txtSchlagwort.IsUseAdjustWidthComboBox = True
        Me.txtSchlagwort.Label = "Schlagwort"
        Me.txtSchlagwort.LabelWidth = 120
        Me.txtSchlagwort.Location = New System.Drawing.Point(4, 141)
        Me.txtSchlagwort.MaxLength = 32767
        Me.txtSchlagwort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSchlagwort.Name = "txtSchlagwort"
        Me.txtSchlagwort.OLEDBConnection = Nothing
        Me.txtSchlagwort.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSchlagwort.SelectOnFocus = True
        Me.txtSchlagwort.SelectSQL = ""
        Me.txtSchlagwort.Size = New System.Drawing.Size(402, 21)
        Me.txtSchlagwort.TabIndex = 16
        Me.txtSchlagwort.TagExt = Nothing
        Me.txtSchlagwort.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSchlagwort.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSchlagwort.TextBackColor = System.Drawing.Color.White
        Me.txtSchlagwort.TextBorderColor = Nothing
        Me.txtSchlagwort.TextColor = System.Drawing.Color.Black
        Me.txtSchlagwort.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSchlagwort.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSchlagwort.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSchlagwort.Value = ""
        Me.txtSchlagwort.ValueMember = ""
        '
        'txtSignatur
        '
        Me.txtSignatur.AllowedChars = ""
        Me.txtSignatur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSignatur.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSignatur.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSignatur.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSignatur.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSignatur.ButtonImageUser = Nothing
        Me.txtSignatur.ButtonTabStop = False
        Me.txtSignatur.ButtonToolTip = ""
        Me.txtSignatur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSignatur.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSignatur.ContextMenuInt = Nothing
        Me.txtSignatur.DisplayMember = ""
        Me.txtSignatur.DisplayText = ""
        Me.txtSignatur.DropDownWidth = 80
        Me.txtSignatur.EingabeToolTip = ""
        Me.txtSignatur.Einheit = "Label1"
        Me.txtSignatur.EinheitWidth = 30
        Me.txtSignatur.ForeColor = System.Drawing.Color.Coral
        Me.txtSignatur.IsButtonEnabled = True
        Me.txtSignatur.IsButtonVisible = False
        Me.txtSignatur.IsCheckForDistinctValues = True
        Me.txtSignatur.IsCheckForListItems = False
        Me.txtSignatur.IsDisableEvents = False
        Me.txtSignatur.IsEinheitVisible = False
        Me.txtSignatur.IsLabelBold = False
        Me.txtSignatur.IsLabelVisible = True
        Me.txtSignatur.IsMultiLine = False
        Me.txtSignatur.IsReadOnly = False
        Me.txtSignatur.IsShowActiveBackColor = False
        Me.txtSignatur.IsShowReadOnlyBackColor = True
        Me.txtSignatur.IsSorted = True
        Me.txtSignatur.IsUseAdjustWidthComboBox = True
        Me.txtSignatur.Label = "Signatur"
        Me.txtSignatur.LabelWidth = 120
        Me.txtSignatur.Location = New System.Drawing.Point(4, 114)
        Me.txtSignatur.MaxLength = 32767
        Me.txtSignatur.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSignatur.Name = "txtSignatur"
        Me.txtSignatur.OLEDBConnection = Nothing
        Me.txtSignatur.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSignatur.SelectOnFocus = True
        Me.txtSignatur.SelectSQL = ""
        Me.txtSignatur.Size = New System.Drawing.Size(402, 21)
        Me.txtSignatur.TabIndex = 15
        Me.txtSignatur.TagExt = Nothing
        Me.txtSignatur.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSignatur.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSignatur.TextBackColor = System.Drawing.Color.White
        Me.txtSignatur.TextBorderColor = Nothing
        Me.txtSignatur.TextColor = System.Drawing.Color.Black
        Me.txtSignatur.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSignatur.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSignatur.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSignatur.Value = ""
        Me.txtSignatur.ValueMember = ""
        '
        'txtDateiname
        '
        Me.txtDateiname.AllowedChars = ""
        Me.txtDateiname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDateiname.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDateiname.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDateiname.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDateiname.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDateiname.ButtonImageUser = Nothing
        Me.txtDateiname.ButtonTabStop = False
        Me.txtDateiname.ButtonToolTip = ""
        Me.txtDateiname.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDateiname.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDateiname.ContextMenuInt = Nothing
        Me.txtDateiname.DisplayMember = ""
        Me.txtDateiname.DisplayText = ""
        Me.txtDateiname.DropDownWidth = 80
        Me.txtDateiname.EingabeToolTip = ""
        Me.txtDateiname.Einheit = "Label1"
        Me.txtDateiname.EinheitWidth = 30
        Me.txtDateiname.ForeColor = System.Drawing.Color.Coral
        Me.txtDateiname.IsButtonEnabled = True
        Me.txtDateiname.IsButtonVisible = True
        Me.txtDateiname.IsCheckForDistinctValues = True
        Me.txtDateiname.IsCheckForListItems = False
        Me.txtDateiname.IsDisableEvents = False
        Me.txtDateiname.IsEinheitVisible = False
        Me.txtDateiname.IsLabelBold = False
        Me.txtDateiname.IsLabelVisible = True
        Me.txtDateiname.IsMultiLine = False
        Me.txtDateiname.IsReadOnly = True
        Me.txtDateiname.IsShowActiveBackColor = False
        Me.txtDateiname.IsShowReadOnlyBackColor = True
        Me.txtDateiname.IsSorted = True
        Me.txtDateiname.IsUseAdjustWidthComboBox = True
        Me.txtDateiname.Label = "Dateiname"
        Me.txtDateiname.LabelWidth = 120
        Me.txtDateiname.Location = New System.Drawing.Point(4, 87)
        Me.txtDateiname.MaxLength = 32767
        Me.txtDateiname.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDateiname.Name = "txtDateiname"
        Me.txtDateiname.OLEDBConnection = Nothing
        Me.txtDateiname.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDateiname.SelectOnFocus = True
        Me.txtDateiname.SelectSQL = ""
        Me.txtDateiname.Size = New System.Drawing.Size(402, 21)
        Me.txtDateiname.TabIndex = 14
        Me.txtDateiname.TagExt = Nothing
        Me.txtDateiname.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDateiname.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDateiname.TextBackColor = System.Drawing.Color.White
        Me.txtDateiname.TextBorderColor = Nothing
        Me.txtDateiname.TextColor = System.Drawing.Color.Black
        Me.txtDateiname.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDateiname.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDateiname.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDateiname.Value = ""
        Me.txtDateiname.ValueMember = ""
        '
        'cboZeitschrift
        '
        Me.cboZeitschrift.AllowedChars = ""
        Me.cboZeitschrift.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboZeitschrift.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboZeitschrift.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboZeitschrift.BackGroundColor = System.Drawing.Color.Empty
        Me.cboZeitschrift.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboZeitschrift.ButtonImageUser = Nothing
        Me.cboZeitschrift.ButtonTabStop = False
        Me.cboZeitschrift.ButtonToolTip = ""
        Me.cboZeitschrift.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboZeitschrift.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboZeitschrift.ContextMenuInt = Nothing
        Me.cboZeitschrift.DisplayMember = ""
        Me.cboZeitschrift.DisplayText = ""
        Me.cboZeitschrift.DropDownWidth = 80
        Me.cboZeitschrift.EingabeToolTip = ""
        Me.cboZeitschrift.Einheit = "Label1"
        Me.cboZeitschrift.EinheitWidth = 30
        Me.cboZeitschrift.ForeColor = System.Drawing.Color.Coral
        Me.cboZeitschrift.IsButtonEnabled = True
        Me.cboZeitschrift.IsButtonVisible = False
        Me.cboZeitschrift.IsCheckForDistinctValues = True
        Me.cboZeitschrift.IsCheckForListItems = False
        Me.cboZeitschrift.IsDisableEvents = False
        Me.cboZeitschrift.IsEinheitVisible = False
        Me.cboZeitschrift.IsLabelBold = False
        Me.cboZeitschrift.IsLabelVisible = True
        Me.cboZeitschrift.IsMultiLine = False
        Me.cboZeitschrift.IsReadOnly = False
        Me.cboZeitschrift.IsShowActiveBackColor = False
        Me.cboZeitschrift.IsShowReadOnlyBackColor = True
        Me.cboZeitschrift.IsSorted = True
        Me.cboZeitschrift.IsUseAdjustWidthComboBox = True
        Me.cboZeitschrift.Label = "Zeitschrift"
        Me.cboZeitschrift.LabelWidth = 120
        Me.cboZeitschrift.Location = New System.Drawing.Point(3, 168)
        Me.cboZeitschrift.MaxLength = 0
        Me.cboZeitschrift.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboZeitschrift.Name = "cboZeitschrift"
        Me.cboZeitschrift.OLEDBConnection = Nothing
        Me.cboZeitschrift.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboZeitschrift.SelectOnFocus = True
        Me.cboZeitschrift.SelectSQL = ""
        Me.cboZeitschrift.Size = New System.Drawing.Size(395, 21)
        Me.cboZeitschrift.TabIndex = 7
        Me.cboZeitschrift.TagExt = Nothing
        Me.cboZeitschrift.TextActiveBackColor = System.Drawing.Color.White
        Me.cboZeitschrift.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboZeitschrift.TextBackColor = System.Drawing.Color.White
        Me.cboZeitschrift.TextBorderColor = Nothing
        Me.cboZeitschrift.TextColor = System.Drawing.Color.Black
        Me.cboZeitschrift.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboZeitschrift.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboZeitschrift.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboZeitschrift.Value = ""
        Me.cboZeitschrift.ValueMember = ""
        '
        'cboDokumententyp
        '
        Me.cboDokumententyp.AllowedChars = ""
        Me.cboDokumententyp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDokumententyp.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDokumententyp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDokumententyp.BackGroundColor = System.Drawing.Color.Empty
        Me.cboDokumententyp.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboDokumententyp.ButtonImageUser = Nothing
        Me.cboDokumententyp.ButtonTabStop = False
        Me.cboDokumententyp.ButtonToolTip = ""
        Me.cboDokumententyp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboDokumententyp.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboDokumententyp.ContextMenuInt = Nothing
        Me.cboDokumententyp.DisplayMember = ""
        Me.cboDokumententyp.DisplayText = ""
        Me.cboDokumententyp.DropDownWidth = 80
        Me.cboDokumententyp.EingabeToolTip = ""
        Me.cboDokumententyp.Einheit = "Label1"
        Me.cboDokumententyp.EinheitWidth = 30
        Me.cboDokumententyp.ForeColor = System.Drawing.Color.Coral
        Me.cboDokumententyp.IsButtonEnabled = True
        Me.cboDokumententyp.IsButtonVisible = False
        Me.cboDokumententyp.IsCheckForDistinctValues = True
        Me.cboDokumententyp.IsCheckForListItems = False
        Me.cboDokumententyp.IsDisableEvents = False
        Me.cboDokumententyp.IsEinheitVisible = False
        Me.cboDokumententyp.IsLabelBold = False
        Me.cboDokumententyp.IsLabelVisible = True
        Me.cboDokumententyp.IsMultiLine = False
        Me.cboDokumententyp.IsReadOnly = False
        Me.cboDokumententyp.IsShowActiveBackColor = False
        Me.cboDokumententyp.IsShowReadOnlyBackColor = True
        Me.cboDokumententyp.IsSorted = True
        Me.cboDokumententyp.IsUseAdjustWidthComboBox = True
        Me.cboDokumententyp.Label = "Dokumententyp"
        Me.cboDokumententyp.LabelWidth = 120
        Me.cboDokumententyp.Location = New System.Drawing.Point(3, 141)
        Me.cboDokumententyp.MaxLength = 0
        Me.cboDokumententyp.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDokumententyp.Name = "cboDokumententyp"
        Me.cboDokumententyp.OLEDBConnection = Nothing
        Me.cboDokumententyp.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboDokumententyp.SelectOnFocus = True
        Me.cboDokumententyp.SelectSQL = ""
        Me.cboDokumententyp.Size = New System.Drawing.Size(395, 21)
        Me.cboDokumententyp.TabIndex = 6
        Me.cboDokumententyp.TagExt = Nothing
        Me.cboDokumententyp.TextActiveBackColor = System.Drawing.Color.White
        Me.cboDokumententyp.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboDokumententyp.TextBackColor = System.Drawing.Color.White
        Me.cboDokumententyp.TextBorderColor = Nothing
        Me.cboDokumententyp.TextColor = System.Drawing.Color.Black
        Me.cboDokumententyp.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboDokumententyp.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboDokumententyp.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboDokumententyp.Value = ""
        Me.cboDokumententyp.ValueMember = ""
        '
        'cboAutor
        '
        Me.cboAutor.AllowedChars = ""
        Me.cboAutor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAutor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAutor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboAutor.BackGroundColor = System.Drawing.Color.Empty
        Me.cboAutor.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboAutor.ButtonImageUser = Nothing
        Me.cboAutor.ButtonTabStop = False
        Me.cboAutor.ButtonToolTip = ""
        Me.cboAutor.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboAutor.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboAutor.ContextMenuInt = Nothing
        Me.cboAutor.DisplayMember = ""
        Me.cboAutor.DisplayText = ""
        Me.cboAutor.DropDownWidth = 80
        Me.cboAutor.EingabeToolTip = ""
        Me.cboAutor.Einheit = "Label1"
        Me.cboAutor.EinheitWidth = 30
        Me.cboAutor.ForeColor = System.Drawing.Color.Coral
        Me.cboAutor.IsButtonEnabled = True
        Me.cboAutor.IsButtonVisible = False
        Me.cboAutor.IsCheckForDistinctValues = True
        Me.cboAutor.IsCheckForListItems = False
        Me.cboAutor.IsDisableEvents = False
        Me.cboAutor.IsEinheitVisible = False
        Me.cboAutor.IsLabelBold = False
        Me.cboAutor.IsLabelVisible = True
        Me.cboAutor.IsMultiLine = False
        Me.cboAutor.IsReadOnly = False
        Me.cboAutor.IsShowActiveBackColor = False
        Me.cboAutor.IsShowReadOnlyBackColor = True
        Me.cboAutor.IsSorted = True
        Me.cboAutor.IsUseAdjustWidthComboBox = True
        Me.cboAutor.Label = "Autor(en)"
        Me.cboAutor.LabelWidth = 120
        Me.cboAutor.Location = New System.Drawing.Point(3, 59)
        Me.cboAutor.MaxLength = 0
        Me.cboAutor.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboAutor.Name = "cboAutor"
        Me.cboAutor.OLEDBConnection = Nothing
        Me.cboAutor.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboAutor.SelectOnFocus = True
        Me.cboAutor.SelectSQL = ""
        Me.cboAutor.Size = New System.Drawing.Size(395, 21)
        Me.cboAutor.TabIndex = 3
        Me.cboAutor.TagExt = Nothing
        Me.cboAutor.TextActiveBackColor = System.Drawing.Color.White
        Me.cboAutor.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboAutor.TextBackColor = System.Drawing.Color.White
        Me.cboAutor.TextBorderColor = Nothing
        Me.cboAutor.TextColor = System.Drawing.Color.Black
        Me.cboAutor.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboAutor.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboAutor.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDown
        Me.cboAutor.Value = ""
        Me.cboAutor.ValueMember = ""
        '
        'txtVerlag
        '
        Me.txtVerlag.AllowedChars = ""
        Me.txtVerlag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerlag.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtVerlag.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtVerlag.BackGroundColor = System.Drawing.Color.Empty
        Me.txtVerlag.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtVerlag.ButtonImageUser = Nothing
        Me.txtVerlag.ButtonTabStop = False
        Me.txtVerlag.ButtonToolTip = ""
        Me.txtVerlag.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtVerlag.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtVerlag.ContextMenuInt = Nothing
        Me.txtVerlag.DisplayMember = ""
        Me.txtVerlag.DisplayText = ""
        Me.txtVerlag.DropDownWidth = 80
        Me.txtVerlag.EingabeToolTip = ""
        Me.txtVerlag.Einheit = "Label1"
        Me.txtVerlag.EinheitWidth = 30
        Me.txtVerlag.ForeColor = System.Drawing.Color.Coral
        Me.txtVerlag.IsButtonEnabled = True
        Me.txtVerlag.IsButtonVisible = False
        Me.txtVerlag.IsCheckForDistinctValues = True
        Me.txtVerlag.IsCheckForListItems = False
        Me.txtVerlag.IsDisableEvents = False
        Me.txtVerlag.IsEinheitVisible = False
        Me.txtVerlag.IsLabelBold = False
        Me.txtVerlag.IsLabelVisible = True
        Me.txtVerlag.IsMultiLine = False
        Me.txtVerlag.IsReadOnly = False
        Me.txtVerlag.IsShowActiveBackColor = False
        Me.txtVerlag.IsShowReadOnlyBackColor = True
        Me.txtVerlag.IsSorted = True
        Me.txtVerlag.IsUseAdjustWidthComboBox = True
        Me.txtVerlag.Label = "Verlag"
        Me.txtVerlag.LabelWidth = 120
        Me.txtVerlag.Location = New System.Drawing.Point(4, 60)
        Me.txtVerlag.MaxLength = 32767
        Me.txtVerlag.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtVerlag.Name = "txtVerlag"
        Me.txtVerlag.OLEDBConnection = Nothing
        Me.txtVerlag.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtVerlag.SelectOnFocus = True
        Me.txtVerlag.SelectSQL = ""
        Me.txtVerlag.Size = New System.Drawing.Size(402, 21)
        Me.txtVerlag.TabIndex = 13
        Me.txtVerlag.TagExt = Nothing
        Me.txtVerlag.TextActiveBackColor = System.Drawing.Color.White
        Me.txtVerlag.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtVerlag.TextBackColor = System.Drawing.Color.White
        Me.txtVerlag.TextBorderColor = Nothing
        Me.txtVerlag.TextColor = System.Drawing.Color.Black
        Me.txtVerlag.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtVerlag.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtVerlag.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtVerlag.Value = ""
        Me.txtVerlag.ValueMember = ""
        '
        'txtSeiten
        '
        Me.txtSeiten.AllowedChars = ""
        Me.txtSeiten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSeiten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSeiten.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSeiten.BackGroundColor = System.Drawing.Color.Empty
        Me.txtSeiten.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtSeiten.ButtonImageUser = Nothing
        Me.txtSeiten.ButtonTabStop = False
        Me.txtSeiten.ButtonToolTip = ""
        Me.txtSeiten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtSeiten.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtSeiten.ContextMenuInt = Nothing
        Me.txtSeiten.DisplayMember = ""
        Me.txtSeiten.DisplayText = ""
        Me.txtSeiten.DropDownWidth = 80
        Me.txtSeiten.EingabeToolTip = ""
        Me.txtSeiten.Einheit = "Label1"
        Me.txtSeiten.EinheitWidth = 30
        Me.txtSeiten.ForeColor = System.Drawing.Color.Coral
        Me.txtSeiten.IsButtonEnabled = True
        Me.txtSeiten.IsButtonVisible = False
        Me.txtSeiten.IsCheckForDistinctValues = True
        Me.txtSeiten.IsCheckForListItems = False
        Me.txtSeiten.IsDisableEvents = False
        Me.txtSeiten.IsEinheitVisible = False
        Me.txtSeiten.IsLabelBold = False
        Me.txtSeiten.IsLabelVisible = True
        Me.txtSeiten.IsMultiLine = False
        Me.txtSeiten.IsReadOnly = False
        Me.txtSeiten.IsShowActiveBackColor = False
        Me.txtSeiten.IsShowReadOnlyBackColor = True
        Me.txtSeiten.IsSorted = True
        Me.txtSeiten.IsUseAdjustWidthComboBox = True
        Me.txtSeiten.Label = "Seiten"
        Me.txtSeiten.LabelWidth = 120
        Me.txtSeiten.Location = New System.Drawing.Point(4, 7)
        Me.txtSeiten.MaxLength = 32767
        Me.txtSeiten.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtSeiten.Name = "txtSeiten"
        Me.txtSeiten.OLEDBConnection = Nothing
        Me.txtSeiten.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtSeiten.SelectOnFocus = True
        Me.txtSeiten.SelectSQL = ""
        Me.txtSeiten.Size = New System.Drawing.Size(402, 21)
        Me.txtSeiten.TabIndex = 11
        Me.txtSeiten.TagExt = Nothing
        Me.txtSeiten.TextActiveBackColor = System.Drawing.Color.White
        Me.txtSeiten.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSeiten.TextBackColor = System.Drawing.Color.White
        Me.txtSeiten.TextBorderColor = Nothing
        Me.txtSeiten.TextColor = System.Drawing.Color.Black
        Me.txtSeiten.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtSeiten.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtSeiten.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtSeiten.Value = ""
        Me.txtSeiten.ValueMember = ""
        '
        'txtHeft
        '
        Me.txtHeft.AllowedChars = ""
        Me.txtHeft.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHeft.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHeft.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHeft.BackGroundColor = System.Drawing.Color.Empty
        Me.txtHeft.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtHeft.ButtonImageUser = Nothing
        Me.txtHeft.ButtonTabStop = False
        Me.txtHeft.ButtonToolTip = ""
        Me.txtHeft.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHeft.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtHeft.ContextMenuInt = Nothing
        Me.txtHeft.DisplayMember = ""
        Me.txtHeft.DisplayText = ""
        Me.txtHeft.DropDownWidth = 80
        Me.txtHeft.EingabeToolTip = ""
        Me.txtHeft.Einheit = "Label1"
        Me.txtHeft.EinheitWidth = 30
        Me.txtHeft.ForeColor = System.Drawing.Color.Coral
        Me.txtHeft.IsButtonEnabled = True
        Me.txtHeft.IsButtonVisible = False
        Me.txtHeft.IsCheckForDistinctValues = True
        Me.txtHeft.IsCheckForListItems = False
        Me.txtHeft.IsDisableEvents = False
        Me.txtHeft.IsEinheitVisible = False
        Me.txtHeft.IsLabelBold = False
        Me.txtHeft.IsLabelVisible = True
        Me.txtHeft.IsMultiLine = False
        Me.txtHeft.IsReadOnly = False
        Me.txtHeft.IsShowActiveBackColor = False
        Me.txtHeft.IsShowReadOnlyBackColor = True
        Me.txtHeft.IsSorted = True
        Me.txtHeft.IsUseAdjustWidthComboBox = True
        Me.txtHeft.Label = "Heft"
        Me.txtHeft.LabelWidth = 120
        Me.txtHeft.Location = New System.Drawing.Point(3, 249)
        Me.txtHeft.MaxLength = 32767
        Me.txtHeft.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHeft.Name = "txtHeft"
        Me.txtHeft.OLEDBConnection = Nothing
        Me.txtHeft.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtHeft.SelectOnFocus = True
        Me.txtHeft.SelectSQL = ""
        Me.txtHeft.Size = New System.Drawing.Size(395, 21)
        Me.txtHeft.TabIndex = 10
        Me.txtHeft.TagExt = Nothing
        Me.txtHeft.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHeft.TextBackColor = System.Drawing.Color.White
        Me.txtHeft.TextBorderColor = Nothing
        Me.txtHeft.TextColor = System.Drawing.Color.Black
        Me.txtHeft.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHeft.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtHeft.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtHeft.Value = ""
        Me.txtHeft.ValueMember = ""
        '
        'txtJahrgang
        '
        Me.txtJahrgang.AllowedChars = ""
        Me.txtJahrgang.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJahrgang.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahrgang.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahrgang.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahrgang.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJahrgang.ButtonImageUser = Nothing
        Me.txtJahrgang.ButtonTabStop = False
        Me.txtJahrgang.ButtonToolTip = ""
        Me.txtJahrgang.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahrgang.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtJahrgang.ContextMenuInt = Nothing
        Me.txtJahrgang.DisplayMember = ""
        Me.txtJahrgang.DisplayText = ""
        Me.txtJahrgang.DropDownWidth = 80
        Me.txtJahrgang.EingabeToolTip = ""
        Me.txtJahrgang.Einheit = "Label1"
        Me.txtJahrgang.EinheitWidth = 30
        Me.txtJahrgang.ForeColor = System.Drawing.Color.Coral
        Me.txtJahrgang.IsButtonEnabled = True
        Me.txtJahrgang.IsButtonVisible = False
        Me.txtJahrgang.IsCheckForDistinctValues = True
        Me.txtJahrgang.IsCheckForListItems = False
        Me.txtJahrgang.IsDisableEvents = False
        Me.txtJahrgang.IsEinheitVisible = False
        Me.txtJahrgang.IsLabelBold = False
        Me.txtJahrgang.IsLabelVisible = True
        Me.txtJahrgang.IsMultiLine = False
        Me.txtJahrgang.IsReadOnly = False
        Me.txtJahrgang.IsShowActiveBackColor = False
        Me.txtJahrgang.IsShowReadOnlyBackColor = True
        Me.txtJahrgang.IsSorted = True
        Me.txtJahrgang.IsUseAdjustWidthComboBox = True
        Me.txtJahrgang.Label = "Jahrgang"
        Me.txtJahrgang.LabelWidth = 120
        Me.txtJahrgang.Location = New System.Drawing.Point(3, 195)
        Me.txtJahrgang.MaxLength = 32767
        Me.txtJahrgang.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahrgang.Name = "txtJahrgang"
        Me.txtJahrgang.OLEDBConnection = Nothing
        Me.txtJahrgang.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahrgang.SelectOnFocus = True
        Me.txtJahrgang.SelectSQL = ""
        Me.txtJahrgang.Size = New System.Drawing.Size(395, 21)
        Me.txtJahrgang.TabIndex = 8
        Me.txtJahrgang.TagExt = Nothing
        Me.txtJahrgang.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahrgang.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahrgang.TextBackColor = System.Drawing.Color.White
        Me.txtJahrgang.TextBorderColor = Nothing
        Me.txtJahrgang.TextColor = System.Drawing.Color.Black
        Me.txtJahrgang.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtJahrgang.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJahrgang.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtJahrgang.Value = ""
        Me.txtJahrgang.ValueMember = ""
        '
        'txtJahr
        '
        Me.txtJahr.AllowedChars = "0123456789"
        Me.txtJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtJahr.ButtonImageUser = Nothing
        Me.txtJahr.ButtonTabStop = False
        Me.txtJahr.ButtonToolTip = ""
        Me.txtJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtJahr.ContextMenuInt = Nothing
        Me.txtJahr.DisplayMember = ""
        Me.txtJahr.DisplayText = ""
        Me.txtJahr.DropDownWidth = 80
        Me.txtJahr.EingabeToolTip = ""
        Me.txtJahr.Einheit = "Label1"
        Me.txtJahr.EinheitWidth = 30
        Me.txtJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtJahr.IsButtonEnabled = True
        Me.txtJahr.IsButtonVisible = False
        Me.txtJahr.IsCheckForDistinctValues = True
        Me.txtJahr.IsCheckForListItems = False
        Me.txtJahr.IsDisableEvents = False
        Me.txtJahr.IsEinheitVisible = False
        Me.txtJahr.IsLabelBold = False
        Me.txtJahr.IsLabelVisible = True
        Me.txtJahr.IsMultiLine = False
        Me.txtJahr.IsReadOnly = False
        Me.txtJahr.IsShowActiveBackColor = False
        Me.txtJahr.IsShowReadOnlyBackColor = True
        Me.txtJahr.IsSorted = True
        Me.txtJahr.IsUseAdjustWidthComboBox = True
        Me.txtJahr.Label = "Jahr"
        Me.txtJahr.LabelWidth = 120
        Me.txtJahr.Location = New System.Drawing.Point(3, 114)
        Me.txtJahr.MaxLength = 32767
        Me.txtJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.OLEDBConnection = Nothing
        Me.txtJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtJahr.SelectOnFocus = True
        Me.txtJahr.SelectSQL = ""
        Me.txtJahr.Size = New System.Drawing.Size(395, 21)
        Me.txtJahr.TabIndex = 5
        Me.txtJahr.TagExt = Nothing
        Me.txtJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtJahr.TextBackColor = System.Drawing.Color.White
        Me.txtJahr.TextBorderColor = Nothing
        Me.txtJahr.TextColor = System.Drawing.Color.Black
        Me.txtJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtJahr.Value = ""
        Me.txtJahr.ValueMember = ""
        '
        'txtUntertitel
        '
        Me.txtUntertitel.AllowedChars = ""
        Me.txtUntertitel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUntertitel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUntertitel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUntertitel.BackGroundColor = System.Drawing.Color.Empty
        Me.txtUntertitel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtUntertitel.ButtonImageUser = Nothing
        Me.txtUntertitel.ButtonTabStop = False
        Me.txtUntertitel.ButtonToolTip = ""
        Me.txtUntertitel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtUntertitel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtUntertitel.ContextMenuInt = Nothing
        Me.txtUntertitel.DisplayMember = ""
        Me.txtUntertitel.DisplayText = ""
        Me.txtUntertitel.DropDownWidth = 80
        Me.txtUntertitel.EingabeToolTip = ""
        Me.txtUntertitel.Einheit = "Label1"
        Me.txtUntertitel.EinheitWidth = 30
        Me.txtUntertitel.ForeColor = System.Drawing.Color.Coral
        Me.txtUntertitel.IsButtonEnabled = True
        Me.txtUntertitel.IsButtonVisible = False
        Me.txtUntertitel.IsCheckForDistinctValues = True
        Me.txtUntertitel.IsCheckForListItems = False
        Me.txtUntertitel.IsDisableEvents = False
        Me.txtUntertitel.IsEinheitVisible = False
        Me.txtUntertitel.IsLabelBold = False
        Me.txtUntertitel.IsLabelVisible = True
        Me.txtUntertitel.IsMultiLine = False
        Me.txtUntertitel.IsReadOnly = False
        Me.txtUntertitel.IsShowActiveBackColor = False
        Me.txtUntertitel.IsShowReadOnlyBackColor = True
        Me.txtUntertitel.IsSorted = True
        Me.txtUntertitel.IsUseAdjustWidthComboBox = True
        Me.txtUntertitel.Label = "Untertitel"
        Me.txtUntertitel.LabelWidth = 120
        Me.txtUntertitel.Location = New System.Drawing.Point(3, 87)
        Me.txtUntertitel.MaxLength = 32767
        Me.txtUntertitel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUntertitel.Name = "txtUntertitel"
        Me.txtUntertitel.OLEDBConnection = Nothing
        Me.txtUntertitel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtUntertitel.SelectOnFocus = True
        Me.txtUntertitel.SelectSQL = ""
        Me.txtUntertitel.Size = New System.Drawing.Size(395, 21)
        Me.txtUntertitel.TabIndex = 4
        Me.txtUntertitel.TagExt = Nothing
        Me.txtUntertitel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtUntertitel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUntertitel.TextBackColor = System.Drawing.Color.White
        Me.txtUntertitel.TextBorderColor = Nothing
        Me.txtUntertitel.TextColor = System.Drawing.Color.Black
        Me.txtUntertitel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtUntertitel.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtUntertitel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtUntertitel.Value = ""
        Me.txtUntertitel.ValueMember = ""
        '
        'chkIsVisible
        '
        Me.chkIsVisible.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsVisible.Location = New System.Drawing.Point(330, 6)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Size = New System.Drawing.Size(68, 20)
        Me.chkIsVisible.TabIndex = 1
        Me.chkIsVisible.Values.Text = "Sichtbar"
        '
        'txtTitel
        '
        Me.txtTitel.AllowedChars = ""
        Me.txtTitel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTitel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTitel.BackGroundColor = System.Drawing.Color.Empty
        Me.txtTitel.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtTitel.ButtonImageUser = Nothing
        Me.txtTitel.ButtonTabStop = False
        Me.txtTitel.ButtonToolTip = ""
        Me.txtTitel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtTitel.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtTitel.ContextMenuInt = Nothing
        Me.txtTitel.DisplayMember = ""
        Me.txtTitel.DisplayText = ""
        Me.txtTitel.DropDownWidth = 80
        Me.txtTitel.EingabeToolTip = ""
        Me.txtTitel.Einheit = "Label1"
        Me.txtTitel.EinheitWidth = 30
        Me.txtTitel.ForeColor = System.Drawing.Color.Coral
        Me.txtTitel.IsButtonEnabled = True
        Me.txtTitel.IsButtonVisible = False
        Me.txtTitel.IsCheckForDistinctValues = True
        Me.txtTitel.IsCheckForListItems = False
        Me.txtTitel.IsDisableEvents = False
        Me.txtTitel.IsEinheitVisible = False
        Me.txtTitel.IsLabelBold = True
        Me.txtTitel.IsLabelVisible = True
        Me.txtTitel.IsMultiLine = False
        Me.txtTitel.IsReadOnly = False
        Me.txtTitel.IsShowActiveBackColor = False
        Me.txtTitel.IsShowReadOnlyBackColor = True
        Me.txtTitel.IsSorted = True
        Me.txtTitel.IsUseAdjustWidthComboBox = True
        Me.txtTitel.Label = "Titel"
        Me.txtTitel.LabelWidth = 120
        Me.txtTitel.Location = New System.Drawing.Point(3, 32)
        Me.txtTitel.MaxLength = 32767
        Me.txtTitel.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtTitel.Name = "txtTitel"
        Me.txtTitel.OLEDBConnection = Nothing
        Me.txtTitel.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtTitel.SelectOnFocus = True
        Me.txtTitel.SelectSQL = ""
        Me.txtTitel.Size = New System.Drawing.Size(395, 21)
        Me.txtTitel.TabIndex = 2
        Me.txtTitel.TagExt = Nothing
        Me.txtTitel.TextActiveBackColor = System.Drawing.Color.White
        Me.txtTitel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTitel.TextBackColor = System.Drawing.Color.White
        Me.txtTitel.TextBorderColor = Nothing
        Me.txtTitel.TextColor = System.Drawing.Color.Black
        Me.txtTitel.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtTitel.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtTitel.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtTitel.Value = ""
        Me.txtTitel.ValueMember = ""
        '
        'txtGUIDLiteratur
        '
        Me.txtGUIDLiteratur.AllowedChars = ""
        Me.txtGUIDLiteratur.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGUIDLiteratur.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGUIDLiteratur.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGUIDLiteratur.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGUIDLiteratur.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGUIDLiteratur.ButtonImageUser = Nothing
        Me.txtGUIDLiteratur.ButtonTabStop = False
        Me.txtGUIDLiteratur.ButtonToolTip = ""
        Me.txtGUIDLiteratur.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGUIDLiteratur.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtGUIDLiteratur.ContextMenuInt = Nothing
        Me.txtGUIDLiteratur.DisplayMember = ""
        Me.txtGUIDLiteratur.DisplayText = ""
        Me.txtGUIDLiteratur.DropDownWidth = 80
        Me.txtGUIDLiteratur.EingabeToolTip = ""
        Me.txtGUIDLiteratur.Einheit = "Label1"
        Me.txtGUIDLiteratur.EinheitWidth = 30
        Me.txtGUIDLiteratur.ForeColor = System.Drawing.Color.Coral
        Me.txtGUIDLiteratur.IsButtonEnabled = True
        Me.txtGUIDLiteratur.IsButtonVisible = False
        Me.txtGUIDLiteratur.IsCheckForDistinctValues = True
        Me.txtGUIDLiteratur.IsCheckForListItems = False
        Me.txtGUIDLiteratur.IsDisableEvents = False
        Me.txtGUIDLiteratur.IsEinheitVisible = False
        Me.txtGUIDLiteratur.IsLabelBold = False
        Me.txtGUIDLiteratur.IsLabelVisible = True
        Me.txtGUIDLiteratur.IsMultiLine = False
        Me.txtGUIDLiteratur.IsReadOnly = True
        Me.txtGUIDLiteratur.IsShowActiveBackColor = False
        Me.txtGUIDLiteratur.IsShowReadOnlyBackColor = True
        Me.txtGUIDLiteratur.IsSorted = True
        Me.txtGUIDLiteratur.IsUseAdjustWidthComboBox = True
        Me.txtGUIDLiteratur.Label = "GUID-Literatur"
        Me.txtGUIDLiteratur.LabelWidth = 120
        Me.txtGUIDLiteratur.Location = New System.Drawing.Point(3, 6)
        Me.txtGUIDLiteratur.MaxLength = 32767
        Me.txtGUIDLiteratur.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGUIDLiteratur.Name = "txtGUIDLiteratur"
        Me.txtGUIDLiteratur.OLEDBConnection = Nothing
        Me.txtGUIDLiteratur.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGUIDLiteratur.SelectOnFocus = True
        Me.txtGUIDLiteratur.SelectSQL = ""
        Me.txtGUIDLiteratur.Size = New System.Drawing.Size(321, 21)
        Me.txtGUIDLiteratur.TabIndex = 0
        Me.txtGUIDLiteratur.TagExt = Nothing
        Me.txtGUIDLiteratur.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGUIDLiteratur.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGUIDLiteratur.TextBackColor = System.Drawing.Color.White
        Me.txtGUIDLiteratur.TextBorderColor = Nothing
        Me.txtGUIDLiteratur.TextColor = System.Drawing.Color.Black
        Me.txtGUIDLiteratur.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGUIDLiteratur.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtGUIDLiteratur.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGUIDLiteratur.Value = ""
        Me.txtGUIDLiteratur.ValueMember = ""
        '
        'Header
        '
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(834, 31)
        Me.Header.TabIndex = 19
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Literatur bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'SplitterMain
        '
        Me.SplitterMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.Location = New System.Drawing.Point(0, 31)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.txtGUIDLiteratur)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtTitel)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtHeft)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtJournal)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtUntertitel)
        Me.SplitterMain.Panel1.Controls.Add(Me.cboAutor)
        Me.SplitterMain.Panel1.Controls.Add(Me.chkIsVisible)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtJahr)
        Me.SplitterMain.Panel1.Controls.Add(Me.txtJahrgang)
        Me.SplitterMain.Panel1.Controls.Add(Me.cboDokumententyp)
        Me.SplitterMain.Panel1.Controls.Add(Me.cboZeitschrift)
        Me.SplitterMain.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.txtVermerk)
        Me.SplitterMain.Panel2.Controls.Add(Me.chkGeprueft)
        Me.SplitterMain.Panel2.Controls.Add(Me.txtBandNr)
        Me.SplitterMain.Panel2.Controls.Add(Me.txtSeiten)
        Me.SplitterMain.Panel2.Controls.Add(Me.txtVerlag)
        Me.SplitterMain.Panel2.Controls.Add(Me.txtDateiname)
        Me.SplitterMain.Panel2.Controls.Add(Me.cboVorhanden)
        Me.SplitterMain.Panel2.Controls.Add(Me.txtSignatur)
        Me.SplitterMain.Panel2.Controls.Add(Me.txtSchlagwort)
        Me.SplitterMain.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.SplitterMain.Size = New System.Drawing.Size(834, 281)
        Me.SplitterMain.SplitterDistance = 411
        Me.SplitterMain.TabIndex = 20
        '
        'frmEditLiteratur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 350)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditLiteratur"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        Me.SplitterMain.Panel1.PerformLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        Me.SplitterMain.Panel2.PerformLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents chkGeprueft As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents cboVorhanden As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSchlagwort As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSignatur As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDateiname As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboZeitschrift As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboDokumententyp As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboAutor As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtVerlag As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtSeiten As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtHeft As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtJahrgang As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtUntertitel As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkIsVisible As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtTitel As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGUIDLiteratur As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtVermerk As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtBandNr As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtJournal As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents SplitterMain As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
End Class
