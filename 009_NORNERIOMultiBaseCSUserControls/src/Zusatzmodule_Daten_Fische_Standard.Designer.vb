<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzmodule_Daten_Fische_Standard
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tlpAllgemein = New System.Windows.Forms.TableLayoutPanel()
        Me.txtBewirtschaftungsart = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtErfassungskategorie = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDurchfuehrender = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblBewirtschaftungsart = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblErfassungskategorie = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblDurchfuehrender = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtAnlass = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatum = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtNummer = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtHierarchie = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblAnlass = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGewaesser = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblNummer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblProbestrecke = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGewaesser = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtProbestrecke = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblHierarchie = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblDatum = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.tlpAllgemein.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpAllgemein
        '
        Me.tlpAllgemein.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpAllgemein.ColumnCount = 2
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.tlpAllgemein.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpAllgemein.Controls.Add(Me.txtBewirtschaftungsart, 1, 8)
        Me.tlpAllgemein.Controls.Add(Me.txtErfassungskategorie, 1, 7)
        Me.tlpAllgemein.Controls.Add(Me.txtDurchfuehrender, 1, 6)
        Me.tlpAllgemein.Controls.Add(Me.lblBewirtschaftungsart, 0, 8)
        Me.tlpAllgemein.Controls.Add(Me.lblErfassungskategorie, 0, 7)
        Me.tlpAllgemein.Controls.Add(Me.lblDurchfuehrender, 0, 6)
        Me.tlpAllgemein.Controls.Add(Me.txtAnlass, 1, 5)
        Me.tlpAllgemein.Controls.Add(Me.txtDatum, 1, 4)
        Me.tlpAllgemein.Controls.Add(Me.txtNummer, 1, 0)
        Me.tlpAllgemein.Controls.Add(Me.txtHierarchie, 1, 1)
        Me.tlpAllgemein.Controls.Add(Me.lblAnlass, 0, 5)
        Me.tlpAllgemein.Controls.Add(Me.txtGewaesser, 1, 2)
        Me.tlpAllgemein.Controls.Add(Me.lblNummer, 0, 0)
        Me.tlpAllgemein.Controls.Add(Me.lblProbestrecke, 0, 3)
        Me.tlpAllgemein.Controls.Add(Me.lblGewaesser, 0, 2)
        Me.tlpAllgemein.Controls.Add(Me.txtProbestrecke, 1, 3)
        Me.tlpAllgemein.Controls.Add(Me.lblHierarchie, 0, 1)
        Me.tlpAllgemein.Controls.Add(Me.lblDatum, 0, 4)
        Me.tlpAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.tlpAllgemein.Name = "tlpAllgemein"
        Me.tlpAllgemein.Padding = New System.Windows.Forms.Padding(7)
        Me.tlpAllgemein.RowCount = 9
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpAllgemein.Size = New System.Drawing.Size(666, 231)
        Me.tlpAllgemein.TabIndex = 3
        '
        'txtBewirtschaftungsart
        '
        Me.txtBewirtschaftungsart.AccessibleName = ""
        Me.txtBewirtschaftungsart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBewirtschaftungsart.AllowedChars = ""
        Me.txtBewirtschaftungsart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBewirtschaftungsart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBewirtschaftungsart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtBewirtschaftungsart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtBewirtschaftungsart.ButtonImageUser = Nothing
        Me.txtBewirtschaftungsart.ButtonTabStop = False
        Me.txtBewirtschaftungsart.ButtonToolTip = ""
        Me.txtBewirtschaftungsart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtBewirtschaftungsart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtBewirtschaftungsart.ContextMenuInt = Nothing
        Me.txtBewirtschaftungsart.DisplayMember = ""
        Me.txtBewirtschaftungsart.DisplayText = ""
        Me.txtBewirtschaftungsart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtBewirtschaftungsart.DropDownWidth = 80
        Me.txtBewirtschaftungsart.EingabeToolTip = ""
        Me.txtBewirtschaftungsart.Einheit = "Label1"
        Me.txtBewirtschaftungsart.EinheitWidth = 30
        Me.txtBewirtschaftungsart.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtBewirtschaftungsart.FileDialog_FilterIndex = 1
        Me.txtBewirtschaftungsart.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtBewirtschaftungsart.FileDialog_ShowNewFolderButton = True
        Me.txtBewirtschaftungsart.ForeColor = System.Drawing.Color.Coral
        Me.txtBewirtschaftungsart.IsButtonEnabled = True
        Me.txtBewirtschaftungsart.IsButtonVisible = False
        Me.txtBewirtschaftungsart.IsCheckForDistinctValues = True
        Me.txtBewirtschaftungsart.IsCheckForListItems = False
        Me.txtBewirtschaftungsart.IsDisableEvents = False
        Me.txtBewirtschaftungsart.IsEinheitVisible = False
        Me.txtBewirtschaftungsart.IsLabelBold = False
        Me.txtBewirtschaftungsart.IsLabelVisible = False
        Me.txtBewirtschaftungsart.IsMultiLine = False
        Me.txtBewirtschaftungsart.IsReadOnly = True
        Me.txtBewirtschaftungsart.IsShowActiveBackColor = False
        Me.txtBewirtschaftungsart.IsShowReadOnlyBackColor = True
        Me.txtBewirtschaftungsart.IsSorted = True
        Me.txtBewirtschaftungsart.IsUseAdjustWidthComboBox = True
        Me.txtBewirtschaftungsart.Label = ""
        Me.txtBewirtschaftungsart.LabelWidth = 80
        Me.txtBewirtschaftungsart.Location = New System.Drawing.Point(167, 199)
        Me.txtBewirtschaftungsart.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBewirtschaftungsart.MaxLength = 32767
        Me.txtBewirtschaftungsart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBewirtschaftungsart.Name = "txtBewirtschaftungsart"
        Me.txtBewirtschaftungsart.OLEDBConnection = Nothing
        Me.txtBewirtschaftungsart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtBewirtschaftungsart.SelectOnFocus = True
        Me.txtBewirtschaftungsart.SelectSQL = ""
        Me.txtBewirtschaftungsart.Size = New System.Drawing.Size(492, 21)
        Me.txtBewirtschaftungsart.TabIndex = 32
        Me.txtBewirtschaftungsart.TagExt = Nothing
        Me.txtBewirtschaftungsart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtBewirtschaftungsart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBewirtschaftungsart.TextBackColor = System.Drawing.Color.White
        Me.txtBewirtschaftungsart.TextBorderColor = Nothing
        Me.txtBewirtschaftungsart.TextColor = System.Drawing.Color.Black
        Me.txtBewirtschaftungsart.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtBewirtschaftungsart.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtBewirtschaftungsart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtBewirtschaftungsart.Value = ""
        Me.txtBewirtschaftungsart.ValueMember = ""
        '
        'txtErfassungskategorie
        '
        Me.txtErfassungskategorie.AccessibleName = ""
        Me.txtErfassungskategorie.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtErfassungskategorie.AllowedChars = ""
        Me.txtErfassungskategorie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtErfassungskategorie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtErfassungskategorie.BackGroundColor = System.Drawing.Color.Empty
        Me.txtErfassungskategorie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtErfassungskategorie.ButtonImageUser = Nothing
        Me.txtErfassungskategorie.ButtonTabStop = False
        Me.txtErfassungskategorie.ButtonToolTip = ""
        Me.txtErfassungskategorie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtErfassungskategorie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtErfassungskategorie.ContextMenuInt = Nothing
        Me.txtErfassungskategorie.DisplayMember = ""
        Me.txtErfassungskategorie.DisplayText = ""
        Me.txtErfassungskategorie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtErfassungskategorie.DropDownWidth = 80
        Me.txtErfassungskategorie.EingabeToolTip = ""
        Me.txtErfassungskategorie.Einheit = "Label1"
        Me.txtErfassungskategorie.EinheitWidth = 30
        Me.txtErfassungskategorie.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtErfassungskategorie.FileDialog_FilterIndex = 1
        Me.txtErfassungskategorie.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtErfassungskategorie.FileDialog_ShowNewFolderButton = True
        Me.txtErfassungskategorie.ForeColor = System.Drawing.Color.Coral
        Me.txtErfassungskategorie.IsButtonEnabled = True
        Me.txtErfassungskategorie.IsButtonVisible = False
        Me.txtErfassungskategorie.IsCheckForDistinctValues = True
        Me.txtErfassungskategorie.IsCheckForListItems = False
        Me.txtErfassungskategorie.IsDisableEvents = False
        Me.txtErfassungskategorie.IsEinheitVisible = False
        Me.txtErfassungskategorie.IsLabelBold = False
        Me.txtErfassungskategorie.IsLabelVisible = False
        Me.txtErfassungskategorie.IsMultiLine = False
        Me.txtErfassungskategorie.IsReadOnly = True
        Me.txtErfassungskategorie.IsShowActiveBackColor = False
        Me.txtErfassungskategorie.IsShowReadOnlyBackColor = True
        Me.txtErfassungskategorie.IsSorted = True
        Me.txtErfassungskategorie.IsUseAdjustWidthComboBox = True
        Me.txtErfassungskategorie.Label = ""
        Me.txtErfassungskategorie.LabelWidth = 80
        Me.txtErfassungskategorie.Location = New System.Drawing.Point(167, 175)
        Me.txtErfassungskategorie.Margin = New System.Windows.Forms.Padding(0)
        Me.txtErfassungskategorie.MaxLength = 32767
        Me.txtErfassungskategorie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtErfassungskategorie.Name = "txtErfassungskategorie"
        Me.txtErfassungskategorie.OLEDBConnection = Nothing
        Me.txtErfassungskategorie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtErfassungskategorie.SelectOnFocus = True
        Me.txtErfassungskategorie.SelectSQL = ""
        Me.txtErfassungskategorie.Size = New System.Drawing.Size(492, 21)
        Me.txtErfassungskategorie.TabIndex = 31
        Me.txtErfassungskategorie.TagExt = Nothing
        Me.txtErfassungskategorie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtErfassungskategorie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtErfassungskategorie.TextBackColor = System.Drawing.Color.White
        Me.txtErfassungskategorie.TextBorderColor = Nothing
        Me.txtErfassungskategorie.TextColor = System.Drawing.Color.Black
        Me.txtErfassungskategorie.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtErfassungskategorie.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtErfassungskategorie.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtErfassungskategorie.Value = ""
        Me.txtErfassungskategorie.ValueMember = ""
        '
        'txtDurchfuehrender
        '
        Me.txtDurchfuehrender.AccessibleName = ""
        Me.txtDurchfuehrender.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDurchfuehrender.AllowedChars = ""
        Me.txtDurchfuehrender.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDurchfuehrender.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDurchfuehrender.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDurchfuehrender.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDurchfuehrender.ButtonImageUser = Nothing
        Me.txtDurchfuehrender.ButtonTabStop = False
        Me.txtDurchfuehrender.ButtonToolTip = ""
        Me.txtDurchfuehrender.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDurchfuehrender.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDurchfuehrender.ContextMenuInt = Nothing
        Me.txtDurchfuehrender.DisplayMember = ""
        Me.txtDurchfuehrender.DisplayText = ""
        Me.txtDurchfuehrender.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDurchfuehrender.DropDownWidth = 80
        Me.txtDurchfuehrender.EingabeToolTip = ""
        Me.txtDurchfuehrender.Einheit = "Label1"
        Me.txtDurchfuehrender.EinheitWidth = 30
        Me.txtDurchfuehrender.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDurchfuehrender.FileDialog_FilterIndex = 1
        Me.txtDurchfuehrender.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDurchfuehrender.FileDialog_ShowNewFolderButton = True
        Me.txtDurchfuehrender.ForeColor = System.Drawing.Color.Coral
        Me.txtDurchfuehrender.IsButtonEnabled = True
        Me.txtDurchfuehrender.IsButtonVisible = False
        Me.txtDurchfuehrender.IsCheckForDistinctValues = True
        Me.txtDurchfuehrender.IsCheckForListItems = False
        Me.txtDurchfuehrender.IsDisableEvents = False
        Me.txtDurchfuehrender.IsEinheitVisible = False
        Me.txtDurchfuehrender.IsLabelBold = False
        Me.txtDurchfuehrender.IsLabelVisible = False
        Me.txtDurchfuehrender.IsMultiLine = False
        Me.txtDurchfuehrender.IsReadOnly = True
        Me.txtDurchfuehrender.IsShowActiveBackColor = False
        Me.txtDurchfuehrender.IsShowReadOnlyBackColor = True
        Me.txtDurchfuehrender.IsSorted = True
        Me.txtDurchfuehrender.IsUseAdjustWidthComboBox = True
        Me.txtDurchfuehrender.Label = ""
        Me.txtDurchfuehrender.LabelWidth = 80
        Me.txtDurchfuehrender.Location = New System.Drawing.Point(167, 151)
        Me.txtDurchfuehrender.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDurchfuehrender.MaxLength = 32767
        Me.txtDurchfuehrender.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDurchfuehrender.Name = "txtDurchfuehrender"
        Me.txtDurchfuehrender.OLEDBConnection = Nothing
        Me.txtDurchfuehrender.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDurchfuehrender.SelectOnFocus = True
        Me.txtDurchfuehrender.SelectSQL = ""
        Me.txtDurchfuehrender.Size = New System.Drawing.Size(492, 21)
        Me.txtDurchfuehrender.TabIndex = 30
        Me.txtDurchfuehrender.TagExt = Nothing
        Me.txtDurchfuehrender.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDurchfuehrender.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDurchfuehrender.TextBackColor = System.Drawing.Color.White
        Me.txtDurchfuehrender.TextBorderColor = Nothing
        Me.txtDurchfuehrender.TextColor = System.Drawing.Color.Black
        Me.txtDurchfuehrender.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDurchfuehrender.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDurchfuehrender.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDurchfuehrender.Value = ""
        Me.txtDurchfuehrender.ValueMember = ""
        '
        'lblBewirtschaftungsart
        '
        Me.lblBewirtschaftungsart.Location = New System.Drawing.Point(10, 199)
        Me.lblBewirtschaftungsart.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblBewirtschaftungsart.Name = "lblBewirtschaftungsart"
        Me.lblBewirtschaftungsart.Size = New System.Drawing.Size(118, 20)
        Me.lblBewirtschaftungsart.TabIndex = 29
        Me.lblBewirtschaftungsart.Values.Text = "Bewirtschaftungsart"
        '
        'lblErfassungskategorie
        '
        Me.lblErfassungskategorie.Location = New System.Drawing.Point(10, 175)
        Me.lblErfassungskategorie.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblErfassungskategorie.Name = "lblErfassungskategorie"
        Me.lblErfassungskategorie.Size = New System.Drawing.Size(120, 20)
        Me.lblErfassungskategorie.TabIndex = 28
        Me.lblErfassungskategorie.Values.Text = "Erfassungskategorie"
        '
        'lblDurchfuehrender
        '
        Me.lblDurchfuehrender.Location = New System.Drawing.Point(10, 151)
        Me.lblDurchfuehrender.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDurchfuehrender.Name = "lblDurchfuehrender"
        Me.lblDurchfuehrender.Size = New System.Drawing.Size(97, 20)
        Me.lblDurchfuehrender.TabIndex = 27
        Me.lblDurchfuehrender.Values.Text = "Durchführender"
        '
        'txtAnlass
        '
        Me.txtAnlass.AccessibleName = ""
        Me.txtAnlass.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnlass.AllowedChars = ""
        Me.txtAnlass.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnlass.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnlass.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnlass.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnlass.ButtonImageUser = Nothing
        Me.txtAnlass.ButtonTabStop = False
        Me.txtAnlass.ButtonToolTip = ""
        Me.txtAnlass.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnlass.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtAnlass.ContextMenuInt = Nothing
        Me.txtAnlass.DisplayMember = ""
        Me.txtAnlass.DisplayText = ""
        Me.txtAnlass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnlass.DropDownWidth = 80
        Me.txtAnlass.EingabeToolTip = ""
        Me.txtAnlass.Einheit = "Label1"
        Me.txtAnlass.EinheitWidth = 30
        Me.txtAnlass.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnlass.FileDialog_FilterIndex = 1
        Me.txtAnlass.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnlass.FileDialog_ShowNewFolderButton = True
        Me.txtAnlass.ForeColor = System.Drawing.Color.Coral
        Me.txtAnlass.IsButtonEnabled = True
        Me.txtAnlass.IsButtonVisible = False
        Me.txtAnlass.IsCheckForDistinctValues = True
        Me.txtAnlass.IsCheckForListItems = False
        Me.txtAnlass.IsDisableEvents = False
        Me.txtAnlass.IsEinheitVisible = False
        Me.txtAnlass.IsLabelBold = False
        Me.txtAnlass.IsLabelVisible = False
        Me.txtAnlass.IsMultiLine = False
        Me.txtAnlass.IsReadOnly = True
        Me.txtAnlass.IsShowActiveBackColor = False
        Me.txtAnlass.IsShowReadOnlyBackColor = True
        Me.txtAnlass.IsSorted = True
        Me.txtAnlass.IsUseAdjustWidthComboBox = True
        Me.txtAnlass.Label = ""
        Me.txtAnlass.LabelWidth = 80
        Me.txtAnlass.Location = New System.Drawing.Point(167, 127)
        Me.txtAnlass.Margin = New System.Windows.Forms.Padding(0)
        Me.txtAnlass.MaxLength = 32767
        Me.txtAnlass.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnlass.Name = "txtAnlass"
        Me.txtAnlass.OLEDBConnection = Nothing
        Me.txtAnlass.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnlass.SelectOnFocus = True
        Me.txtAnlass.SelectSQL = ""
        Me.txtAnlass.Size = New System.Drawing.Size(492, 21)
        Me.txtAnlass.TabIndex = 5
        Me.txtAnlass.TagExt = Nothing
        Me.txtAnlass.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnlass.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnlass.TextBackColor = System.Drawing.Color.White
        Me.txtAnlass.TextBorderColor = Nothing
        Me.txtAnlass.TextColor = System.Drawing.Color.Black
        Me.txtAnlass.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnlass.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnlass.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnlass.Value = ""
        Me.txtAnlass.ValueMember = ""
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleName = ""
        Me.txtDatum.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatum.AllowedChars = ""
        Me.txtDatum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatum.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatum.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatum.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatum.ButtonImageUser = Nothing
        Me.txtDatum.ButtonTabStop = False
        Me.txtDatum.ButtonToolTip = ""
        Me.txtDatum.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatum.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDatum.ContextMenuInt = Nothing
        Me.txtDatum.DisplayMember = ""
        Me.txtDatum.DisplayText = ""
        Me.txtDatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDatum.DropDownWidth = 80
        Me.txtDatum.EingabeToolTip = ""
        Me.txtDatum.Einheit = "Label1"
        Me.txtDatum.EinheitWidth = 30
        Me.txtDatum.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDatum.FileDialog_FilterIndex = 1
        Me.txtDatum.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatum.FileDialog_ShowNewFolderButton = True
        Me.txtDatum.ForeColor = System.Drawing.Color.Coral
        Me.txtDatum.IsButtonEnabled = True
        Me.txtDatum.IsButtonVisible = False
        Me.txtDatum.IsCheckForDistinctValues = True
        Me.txtDatum.IsCheckForListItems = False
        Me.txtDatum.IsDisableEvents = False
        Me.txtDatum.IsEinheitVisible = False
        Me.txtDatum.IsLabelBold = False
        Me.txtDatum.IsLabelVisible = False
        Me.txtDatum.IsMultiLine = False
        Me.txtDatum.IsReadOnly = True
        Me.txtDatum.IsShowActiveBackColor = False
        Me.txtDatum.IsShowReadOnlyBackColor = True
        Me.txtDatum.IsSorted = True
        Me.txtDatum.IsUseAdjustWidthComboBox = True
        Me.txtDatum.Label = ""
        Me.txtDatum.LabelWidth = 80
        Me.txtDatum.Location = New System.Drawing.Point(167, 103)
        Me.txtDatum.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDatum.MaxLength = 32767
        Me.txtDatum.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.OLEDBConnection = Nothing
        Me.txtDatum.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatum.SelectOnFocus = True
        Me.txtDatum.SelectSQL = ""
        Me.txtDatum.Size = New System.Drawing.Size(492, 21)
        Me.txtDatum.TabIndex = 4
        Me.txtDatum.TagExt = Nothing
        Me.txtDatum.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatum.TextBackColor = System.Drawing.Color.White
        Me.txtDatum.TextBorderColor = Nothing
        Me.txtDatum.TextColor = System.Drawing.Color.Black
        Me.txtDatum.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDatum.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatum.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDatum.Value = ""
        Me.txtDatum.ValueMember = ""
        '
        'txtNummer
        '
        Me.txtNummer.AccessibleName = "Label1"
        Me.txtNummer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtNummer.AllowedChars = ""
        Me.txtNummer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtNummer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtNummer.BackGroundColor = System.Drawing.Color.Empty
        Me.txtNummer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtNummer.ButtonImageUser = Nothing
        Me.txtNummer.ButtonTabStop = False
        Me.txtNummer.ButtonToolTip = ""
        Me.txtNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtNummer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtNummer.ContextMenuInt = Nothing
        Me.txtNummer.DisplayMember = ""
        Me.txtNummer.DisplayText = ""
        Me.txtNummer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNummer.DropDownWidth = 80
        Me.txtNummer.EingabeToolTip = ""
        Me.txtNummer.Einheit = "Label1"
        Me.txtNummer.EinheitWidth = 30
        Me.txtNummer.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtNummer.FileDialog_FilterIndex = 1
        Me.txtNummer.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtNummer.FileDialog_ShowNewFolderButton = True
        Me.txtNummer.ForeColor = System.Drawing.Color.Coral
        Me.txtNummer.IsButtonEnabled = True
        Me.txtNummer.IsButtonVisible = False
        Me.txtNummer.IsCheckForDistinctValues = True
        Me.txtNummer.IsCheckForListItems = False
        Me.txtNummer.IsDisableEvents = False
        Me.txtNummer.IsEinheitVisible = False
        Me.txtNummer.IsLabelBold = False
        Me.txtNummer.IsLabelVisible = False
        Me.txtNummer.IsMultiLine = False
        Me.txtNummer.IsReadOnly = True
        Me.txtNummer.IsShowActiveBackColor = False
        Me.txtNummer.IsShowReadOnlyBackColor = True
        Me.txtNummer.IsSorted = True
        Me.txtNummer.IsUseAdjustWidthComboBox = True
        Me.txtNummer.Label = "Label1"
        Me.txtNummer.LabelWidth = 120
        Me.txtNummer.Location = New System.Drawing.Point(167, 7)
        Me.txtNummer.Margin = New System.Windows.Forms.Padding(0)
        Me.txtNummer.MaxLength = 32767
        Me.txtNummer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtNummer.Name = "txtNummer"
        Me.txtNummer.OLEDBConnection = Nothing
        Me.txtNummer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtNummer.SelectOnFocus = True
        Me.txtNummer.SelectSQL = ""
        Me.txtNummer.Size = New System.Drawing.Size(492, 21)
        Me.txtNummer.TabIndex = 0
        Me.txtNummer.TagExt = Nothing
        Me.txtNummer.TextActiveBackColor = System.Drawing.Color.White
        Me.txtNummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtNummer.TextBackColor = System.Drawing.Color.White
        Me.txtNummer.TextBorderColor = Nothing
        Me.txtNummer.TextColor = System.Drawing.Color.Black
        Me.txtNummer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtNummer.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtNummer.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtNummer.Value = ""
        Me.txtNummer.ValueMember = ""
        '
        'txtHierarchie
        '
        Me.txtHierarchie.AccessibleName = "Label1"
        Me.txtHierarchie.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtHierarchie.AllowedChars = ""
        Me.txtHierarchie.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHierarchie.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHierarchie.BackGroundColor = System.Drawing.Color.Empty
        Me.txtHierarchie.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtHierarchie.ButtonImageUser = Nothing
        Me.txtHierarchie.ButtonTabStop = False
        Me.txtHierarchie.ButtonToolTip = ""
        Me.txtHierarchie.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtHierarchie.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtHierarchie.ContextMenuInt = Nothing
        Me.txtHierarchie.DisplayMember = ""
        Me.txtHierarchie.DisplayText = ""
        Me.txtHierarchie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHierarchie.DropDownWidth = 80
        Me.txtHierarchie.EingabeToolTip = ""
        Me.txtHierarchie.Einheit = "Label1"
        Me.txtHierarchie.EinheitWidth = 30
        Me.txtHierarchie.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtHierarchie.FileDialog_FilterIndex = 1
        Me.txtHierarchie.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtHierarchie.FileDialog_ShowNewFolderButton = True
        Me.txtHierarchie.ForeColor = System.Drawing.Color.Coral
        Me.txtHierarchie.IsButtonEnabled = True
        Me.txtHierarchie.IsButtonVisible = False
        Me.txtHierarchie.IsCheckForDistinctValues = True
        Me.txtHierarchie.IsCheckForListItems = False
        Me.txtHierarchie.IsDisableEvents = False
        Me.txtHierarchie.IsEinheitVisible = False
        Me.txtHierarchie.IsLabelBold = False
        Me.txtHierarchie.IsLabelVisible = False
        Me.txtHierarchie.IsMultiLine = False
        Me.txtHierarchie.IsReadOnly = True
        Me.txtHierarchie.IsShowActiveBackColor = False
        Me.txtHierarchie.IsShowReadOnlyBackColor = True
        Me.txtHierarchie.IsSorted = True
        Me.txtHierarchie.IsUseAdjustWidthComboBox = True
        Me.txtHierarchie.Label = "Label1"
        Me.txtHierarchie.LabelWidth = 120
        Me.txtHierarchie.Location = New System.Drawing.Point(167, 31)
        Me.txtHierarchie.Margin = New System.Windows.Forms.Padding(0)
        Me.txtHierarchie.MaxLength = 32767
        Me.txtHierarchie.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtHierarchie.Name = "txtHierarchie"
        Me.txtHierarchie.OLEDBConnection = Nothing
        Me.txtHierarchie.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtHierarchie.SelectOnFocus = True
        Me.txtHierarchie.SelectSQL = ""
        Me.txtHierarchie.Size = New System.Drawing.Size(492, 21)
        Me.txtHierarchie.TabIndex = 1
        Me.txtHierarchie.TagExt = Nothing
        Me.txtHierarchie.TextActiveBackColor = System.Drawing.Color.White
        Me.txtHierarchie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHierarchie.TextBackColor = System.Drawing.Color.White
        Me.txtHierarchie.TextBorderColor = Nothing
        Me.txtHierarchie.TextColor = System.Drawing.Color.Black
        Me.txtHierarchie.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtHierarchie.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtHierarchie.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtHierarchie.Value = ""
        Me.txtHierarchie.ValueMember = ""
        '
        'lblAnlass
        '
        Me.lblAnlass.Location = New System.Drawing.Point(10, 127)
        Me.lblAnlass.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAnlass.Name = "lblAnlass"
        Me.lblAnlass.Size = New System.Drawing.Size(130, 20)
        Me.lblAnlass.TabIndex = 26
        Me.lblAnlass.Values.Text = "Anlass der Befischung"
        '
        'txtGewaesser
        '
        Me.txtGewaesser.AccessibleName = ""
        Me.txtGewaesser.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGewaesser.AllowedChars = ""
        Me.txtGewaesser.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGewaesser.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGewaesser.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGewaesser.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGewaesser.ButtonImageUser = Nothing
        Me.txtGewaesser.ButtonTabStop = False
        Me.txtGewaesser.ButtonToolTip = ""
        Me.txtGewaesser.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGewaesser.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGewaesser.ContextMenuInt = Nothing
        Me.txtGewaesser.DisplayMember = ""
        Me.txtGewaesser.DisplayText = ""
        Me.txtGewaesser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGewaesser.DropDownWidth = 80
        Me.txtGewaesser.EingabeToolTip = ""
        Me.txtGewaesser.Einheit = "Label1"
        Me.txtGewaesser.EinheitWidth = 30
        Me.txtGewaesser.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGewaesser.FileDialog_FilterIndex = 1
        Me.txtGewaesser.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGewaesser.FileDialog_ShowNewFolderButton = True
        Me.txtGewaesser.ForeColor = System.Drawing.Color.Coral
        Me.txtGewaesser.IsButtonEnabled = True
        Me.txtGewaesser.IsButtonVisible = False
        Me.txtGewaesser.IsCheckForDistinctValues = True
        Me.txtGewaesser.IsCheckForListItems = False
        Me.txtGewaesser.IsDisableEvents = False
        Me.txtGewaesser.IsEinheitVisible = False
        Me.txtGewaesser.IsLabelBold = False
        Me.txtGewaesser.IsLabelVisible = False
        Me.txtGewaesser.IsMultiLine = False
        Me.txtGewaesser.IsReadOnly = True
        Me.txtGewaesser.IsShowActiveBackColor = False
        Me.txtGewaesser.IsShowReadOnlyBackColor = True
        Me.txtGewaesser.IsSorted = True
        Me.txtGewaesser.IsUseAdjustWidthComboBox = True
        Me.txtGewaesser.Label = ""
        Me.txtGewaesser.LabelWidth = 80
        Me.txtGewaesser.Location = New System.Drawing.Point(167, 55)
        Me.txtGewaesser.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGewaesser.MaxLength = 32767
        Me.txtGewaesser.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGewaesser.Name = "txtGewaesser"
        Me.txtGewaesser.OLEDBConnection = Nothing
        Me.txtGewaesser.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGewaesser.SelectOnFocus = True
        Me.txtGewaesser.SelectSQL = ""
        Me.txtGewaesser.Size = New System.Drawing.Size(492, 21)
        Me.txtGewaesser.TabIndex = 2
        Me.txtGewaesser.TagExt = Nothing
        Me.txtGewaesser.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGewaesser.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGewaesser.TextBackColor = System.Drawing.Color.White
        Me.txtGewaesser.TextBorderColor = Nothing
        Me.txtGewaesser.TextColor = System.Drawing.Color.Black
        Me.txtGewaesser.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGewaesser.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGewaesser.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGewaesser.Value = ""
        Me.txtGewaesser.ValueMember = ""
        '
        'lblNummer
        '
        Me.lblNummer.Location = New System.Drawing.Point(10, 7)
        Me.lblNummer.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblNummer.Name = "lblNummer"
        Me.lblNummer.Size = New System.Drawing.Size(99, 20)
        Me.lblNummer.TabIndex = 7
        Me.lblNummer.Values.Text = "Probestellen-Nr."
        '
        'lblProbestrecke
        '
        Me.lblProbestrecke.Location = New System.Drawing.Point(10, 79)
        Me.lblProbestrecke.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblProbestrecke.Name = "lblProbestrecke"
        Me.lblProbestrecke.Size = New System.Drawing.Size(81, 20)
        Me.lblProbestrecke.TabIndex = 6
        Me.lblProbestrecke.Values.Text = "Probestrecke"
        '
        'lblGewaesser
        '
        Me.lblGewaesser.Location = New System.Drawing.Point(10, 55)
        Me.lblGewaesser.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGewaesser.Name = "lblGewaesser"
        Me.lblGewaesser.Size = New System.Drawing.Size(62, 20)
        Me.lblGewaesser.TabIndex = 5
        Me.lblGewaesser.Values.Text = "Gewässer"
        '
        'txtProbestrecke
        '
        Me.txtProbestrecke.AccessibleName = "Herkunft"
        Me.txtProbestrecke.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtProbestrecke.AllowedChars = ""
        Me.txtProbestrecke.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProbestrecke.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtProbestrecke.BackGroundColor = System.Drawing.Color.Empty
        Me.txtProbestrecke.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtProbestrecke.ButtonImageUser = Nothing
        Me.txtProbestrecke.ButtonTabStop = False
        Me.txtProbestrecke.ButtonToolTip = ""
        Me.txtProbestrecke.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtProbestrecke.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtProbestrecke.ContextMenuInt = Nothing
        Me.txtProbestrecke.DisplayMember = ""
        Me.txtProbestrecke.DisplayText = ""
        Me.txtProbestrecke.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtProbestrecke.DropDownWidth = 80
        Me.txtProbestrecke.EingabeToolTip = ""
        Me.txtProbestrecke.Einheit = "Label1"
        Me.txtProbestrecke.EinheitWidth = 30
        Me.txtProbestrecke.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtProbestrecke.FileDialog_FilterIndex = 1
        Me.txtProbestrecke.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtProbestrecke.FileDialog_ShowNewFolderButton = True
        Me.txtProbestrecke.ForeColor = System.Drawing.Color.Coral
        Me.txtProbestrecke.IsButtonEnabled = True
        Me.txtProbestrecke.IsButtonVisible = False
        Me.txtProbestrecke.IsCheckForDistinctValues = True
        Me.txtProbestrecke.IsCheckForListItems = False
        Me.txtProbestrecke.IsDisableEvents = False
        Me.txtProbestrecke.IsEinheitVisible = False
        Me.txtProbestrecke.IsLabelBold = False
        Me.txtProbestrecke.IsLabelVisible = False
        Me.txtProbestrecke.IsMultiLine = False
        Me.txtProbestrecke.IsReadOnly = True
        Me.txtProbestrecke.IsShowActiveBackColor = False
        Me.txtProbestrecke.IsShowReadOnlyBackColor = True
        Me.txtProbestrecke.IsSorted = True
        Me.txtProbestrecke.IsUseAdjustWidthComboBox = True
        Me.txtProbestrecke.Label = "Herkunft"
        Me.txtProbestrecke.LabelWidth = 80
        Me.txtProbestrecke.Location = New System.Drawing.Point(167, 79)
        Me.txtProbestrecke.Margin = New System.Windows.Forms.Padding(0)
        Me.txtProbestrecke.MaxLength = 32767
        Me.txtProbestrecke.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtProbestrecke.Name = "txtProbestrecke"
        Me.txtProbestrecke.OLEDBConnection = Nothing
        Me.txtProbestrecke.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtProbestrecke.SelectOnFocus = True
        Me.txtProbestrecke.SelectSQL = ""
        Me.txtProbestrecke.Size = New System.Drawing.Size(492, 21)
        Me.txtProbestrecke.TabIndex = 3
        Me.txtProbestrecke.TagExt = Nothing
        Me.txtProbestrecke.TextActiveBackColor = System.Drawing.Color.White
        Me.txtProbestrecke.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProbestrecke.TextBackColor = System.Drawing.Color.White
        Me.txtProbestrecke.TextBorderColor = Nothing
        Me.txtProbestrecke.TextColor = System.Drawing.Color.Black
        Me.txtProbestrecke.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtProbestrecke.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtProbestrecke.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtProbestrecke.Value = ""
        Me.txtProbestrecke.ValueMember = ""
        '
        'lblHierarchie
        '
        Me.lblHierarchie.Location = New System.Drawing.Point(10, 31)
        Me.lblHierarchie.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblHierarchie.Name = "lblHierarchie"
        Me.lblHierarchie.Size = New System.Drawing.Size(66, 20)
        Me.lblHierarchie.TabIndex = 4
        Me.lblHierarchie.Values.Text = "Hierarchie"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 103)
        Me.lblDatum.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(47, 20)
        Me.lblDatum.TabIndex = 9
        Me.lblDatum.Values.Text = "Datum"
        '
        'Zusatzmodule_Daten_Fische_Standard
        '
        Me.Controls.Add(Me.tlpAllgemein)
        Me.Name = "Zusatzmodule_Daten_Fische_Standard"
        Me.Size = New System.Drawing.Size(666, 231)
        Me.tlpAllgemein.ResumeLayout(False)
        Me.tlpAllgemein.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpAllgemein As TableLayoutPanel
    Friend WithEvents txtAnlass As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDatum As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtNummer As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtHierarchie As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblAnlass As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtGewaesser As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblNummer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblProbestrecke As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblGewaesser As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtProbestrecke As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblHierarchie As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblDatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtBewirtschaftungsart As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtErfassungskategorie As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDurchfuehrender As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblBewirtschaftungsart As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblErfassungskategorie As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblDurchfuehrender As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
