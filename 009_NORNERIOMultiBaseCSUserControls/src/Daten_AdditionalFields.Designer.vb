<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Daten_AdditionalFields
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Daten_AdditionalFields))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.tlpDaten = New System.Windows.Forms.TableLayoutPanel()
        Me.txtMerkmal = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblMerkmal = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGeprueftInfo = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblMasse = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLen5Finger = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLenDaumen = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblLenUnterarm = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGeprueftVon = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblGeprueftAm = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtGeprueftInfo = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtGeprueftVon = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.txtGeprueftAm = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtMasse = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtLen5Finger = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtLenDaumen = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtLenUnterarm = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonHeader = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdMenu = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.lblDurchgang = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtDurchgang = New NORNERIO.Standard.Controls.Eingabe()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        Me.tlpDaten.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.AutoScroll = True
        Me.KryptonPanel.Controls.Add(Me.tlpDaten)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 22)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel.Size = New System.Drawing.Size(257, 251)
        Me.KryptonPanel.TabIndex = 0
        '
        'tlpDaten
        '
        Me.tlpDaten.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlpDaten.ColumnCount = 2
        Me.tlpDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpDaten.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDaten.Controls.Add(Me.txtDurchgang, 1, 0)
        Me.tlpDaten.Controls.Add(Me.lblDurchgang, 0, 0)
        Me.tlpDaten.Controls.Add(Me.txtMerkmal, 1, 8)
        Me.tlpDaten.Controls.Add(Me.lblMerkmal, 0, 8)
        Me.tlpDaten.Controls.Add(Me.lblGeprueftInfo, 0, 7)
        Me.tlpDaten.Controls.Add(Me.lblMasse, 0, 6)
        Me.tlpDaten.Controls.Add(Me.lblLen5Finger, 0, 5)
        Me.tlpDaten.Controls.Add(Me.lblLenDaumen, 0, 4)
        Me.tlpDaten.Controls.Add(Me.lblLenUnterarm, 0, 3)
        Me.tlpDaten.Controls.Add(Me.lblGeprueftVon, 0, 2)
        Me.tlpDaten.Controls.Add(Me.lblGeprueftAm, 0, 1)
        Me.tlpDaten.Controls.Add(Me.txtGeprueftInfo, 1, 7)
        Me.tlpDaten.Controls.Add(Me.txtGeprueftVon, 1, 2)
        Me.tlpDaten.Controls.Add(Me.txtGeprueftAm, 1, 1)
        Me.tlpDaten.Controls.Add(Me.txtMasse, 1, 6)
        Me.tlpDaten.Controls.Add(Me.txtLen5Finger, 1, 5)
        Me.tlpDaten.Controls.Add(Me.txtLenDaumen, 1, 4)
        Me.tlpDaten.Controls.Add(Me.txtLenUnterarm, 1, 3)
        Me.tlpDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpDaten.Location = New System.Drawing.Point(0, 0)
        Me.tlpDaten.Margin = New System.Windows.Forms.Padding(6)
        Me.tlpDaten.Name = "tlpDaten"
        Me.tlpDaten.Padding = New System.Windows.Forms.Padding(6)
        Me.tlpDaten.RowCount = 10
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpDaten.Size = New System.Drawing.Size(257, 251)
        Me.tlpDaten.TabIndex = 0
        '
        'txtMerkmal
        '
        Me.txtMerkmal.AccessibleName = "Merkmal"
        Me.txtMerkmal.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMerkmal.AllowedChars = ""
        Me.txtMerkmal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMerkmal.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMerkmal.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMerkmal.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMerkmal.ButtonImageUser = Nothing
        Me.txtMerkmal.ButtonTabStop = False
        Me.txtMerkmal.ButtonToolTip = ""
        Me.txtMerkmal.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMerkmal.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMerkmal.ContextMenuInt = Nothing
        Me.txtMerkmal.DisplayMember = ""
        Me.txtMerkmal.DisplayText = ""
        Me.txtMerkmal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMerkmal.DropDownWidth = 80
        Me.txtMerkmal.EingabeToolTip = ""
        Me.txtMerkmal.Einheit = "mm"
        Me.txtMerkmal.EinheitWidth = 35
        Me.txtMerkmal.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMerkmal.FileDialog_FilterIndex = 1
        Me.txtMerkmal.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMerkmal.FileDialog_ShowNewFolderButton = True
        Me.txtMerkmal.ForeColor = System.Drawing.Color.Coral
        Me.txtMerkmal.IsButtonEnabled = True
        Me.txtMerkmal.IsButtonVisible = False
        Me.txtMerkmal.IsCheckForDistinctValues = True
        Me.txtMerkmal.IsCheckForListItems = False
        Me.txtMerkmal.IsDisableEvents = False
        Me.txtMerkmal.IsEinheitVisible = False
        Me.txtMerkmal.IsLabelBold = False
        Me.txtMerkmal.IsLabelVisible = False
        Me.txtMerkmal.IsMultiLine = False
        Me.txtMerkmal.IsReadOnly = False
        Me.txtMerkmal.IsShowActiveBackColor = False
        Me.txtMerkmal.IsShowReadOnlyBackColor = True
        Me.txtMerkmal.IsSorted = True
        Me.txtMerkmal.IsUseAdjustWidthComboBox = True
        Me.txtMerkmal.Label = "Merkmal"
        Me.txtMerkmal.LabelWidth = 120
        Me.txtMerkmal.Location = New System.Drawing.Point(126, 198)
        Me.txtMerkmal.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMerkmal.MaxLength = 32767
        Me.txtMerkmal.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMerkmal.Name = "txtMerkmal"
        Me.txtMerkmal.OLEDBConnection = Nothing
        Me.txtMerkmal.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMerkmal.SelectOnFocus = True
        Me.txtMerkmal.SelectSQL = ""
        Me.txtMerkmal.Size = New System.Drawing.Size(125, 21)
        Me.txtMerkmal.TabIndex = 17
        Me.txtMerkmal.TagExt = Nothing
        Me.txtMerkmal.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMerkmal.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMerkmal.TextBackColor = System.Drawing.Color.White
        Me.txtMerkmal.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtMerkmal.TextColor = System.Drawing.Color.Black
        Me.txtMerkmal.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMerkmal.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMerkmal.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMerkmal.Value = ""
        Me.txtMerkmal.ValueMember = ""
        '
        'lblMerkmal
        '
        Me.lblMerkmal.Location = New System.Drawing.Point(9, 198)
        Me.lblMerkmal.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblMerkmal.Name = "lblMerkmal"
        Me.lblMerkmal.Size = New System.Drawing.Size(58, 20)
        Me.lblMerkmal.TabIndex = 16
        Me.lblMerkmal.Values.Text = "Merkmal"
        '
        'lblGeprueftInfo
        '
        Me.lblGeprueftInfo.Location = New System.Drawing.Point(9, 174)
        Me.lblGeprueftInfo.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGeprueftInfo.Name = "lblGeprueftInfo"
        Me.lblGeprueftInfo.Size = New System.Drawing.Size(84, 20)
        Me.lblGeprueftInfo.TabIndex = 14
        Me.lblGeprueftInfo.Values.Text = "Geprüft (Info)"
        '
        'lblMasse
        '
        Me.lblMasse.Location = New System.Drawing.Point(9, 150)
        Me.lblMasse.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblMasse.Name = "lblMasse"
        Me.lblMasse.Size = New System.Drawing.Size(54, 20)
        Me.lblMasse.TabIndex = 12
        Me.lblMasse.Values.Text = "Gewicht"
        '
        'lblLen5Finger
        '
        Me.lblLen5Finger.Location = New System.Drawing.Point(9, 126)
        Me.lblLen5Finger.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLen5Finger.Name = "lblLen5Finger"
        Me.lblLen5Finger.Size = New System.Drawing.Size(94, 20)
        Me.lblLen5Finger.TabIndex = 10
        Me.lblLen5Finger.Values.Text = "Länge 5. Finger"
        '
        'lblLenDaumen
        '
        Me.lblLenDaumen.Location = New System.Drawing.Point(9, 102)
        Me.lblLenDaumen.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLenDaumen.Name = "lblLenDaumen"
        Me.lblLenDaumen.Size = New System.Drawing.Size(93, 20)
        Me.lblLenDaumen.TabIndex = 8
        Me.lblLenDaumen.Values.Text = "Länge Daumen"
        '
        'lblLenUnterarm
        '
        Me.lblLenUnterarm.Location = New System.Drawing.Point(9, 78)
        Me.lblLenUnterarm.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblLenUnterarm.Name = "lblLenUnterarm"
        Me.lblLenUnterarm.Size = New System.Drawing.Size(98, 20)
        Me.lblLenUnterarm.TabIndex = 6
        Me.lblLenUnterarm.Values.Text = "Länge Unterarm"
        '
        'lblGeprueftVon
        '
        Me.lblGeprueftVon.Location = New System.Drawing.Point(9, 54)
        Me.lblGeprueftVon.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGeprueftVon.Name = "lblGeprueftVon"
        Me.lblGeprueftVon.Size = New System.Drawing.Size(76, 20)
        Me.lblGeprueftVon.TabIndex = 4
        Me.lblGeprueftVon.Values.Text = "Geprüft von"
        '
        'lblGeprueftAm
        '
        Me.lblGeprueftAm.Location = New System.Drawing.Point(9, 30)
        Me.lblGeprueftAm.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblGeprueftAm.Name = "lblGeprueftAm"
        Me.lblGeprueftAm.Size = New System.Drawing.Size(72, 20)
        Me.lblGeprueftAm.TabIndex = 2
        Me.lblGeprueftAm.Values.Text = "Geprüft am"
        '
        'txtGeprueftInfo
        '
        Me.txtGeprueftInfo.AccessibleName = "Geprüft (Info)"
        Me.txtGeprueftInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeprueftInfo.AllowedChars = ""
        Me.txtGeprueftInfo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeprueftInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeprueftInfo.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeprueftInfo.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeprueftInfo.ButtonImageUser = Nothing
        Me.txtGeprueftInfo.ButtonTabStop = False
        Me.txtGeprueftInfo.ButtonToolTip = ""
        Me.txtGeprueftInfo.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeprueftInfo.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGeprueftInfo.ContextMenuInt = Nothing
        Me.txtGeprueftInfo.DisplayMember = ""
        Me.txtGeprueftInfo.DisplayText = ""
        Me.txtGeprueftInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGeprueftInfo.DropDownWidth = 80
        Me.txtGeprueftInfo.EingabeToolTip = ""
        Me.txtGeprueftInfo.Einheit = "mm"
        Me.txtGeprueftInfo.EinheitWidth = 35
        Me.txtGeprueftInfo.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeprueftInfo.FileDialog_FilterIndex = 1
        Me.txtGeprueftInfo.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeprueftInfo.FileDialog_ShowNewFolderButton = True
        Me.txtGeprueftInfo.ForeColor = System.Drawing.Color.Coral
        Me.txtGeprueftInfo.IsButtonEnabled = True
        Me.txtGeprueftInfo.IsButtonVisible = False
        Me.txtGeprueftInfo.IsCheckForDistinctValues = True
        Me.txtGeprueftInfo.IsCheckForListItems = False
        Me.txtGeprueftInfo.IsDisableEvents = False
        Me.txtGeprueftInfo.IsEinheitVisible = False
        Me.txtGeprueftInfo.IsLabelBold = False
        Me.txtGeprueftInfo.IsLabelVisible = False
        Me.txtGeprueftInfo.IsMultiLine = False
        Me.txtGeprueftInfo.IsReadOnly = False
        Me.txtGeprueftInfo.IsShowActiveBackColor = False
        Me.txtGeprueftInfo.IsShowReadOnlyBackColor = True
        Me.txtGeprueftInfo.IsSorted = True
        Me.txtGeprueftInfo.IsUseAdjustWidthComboBox = True
        Me.txtGeprueftInfo.Label = "Geprüft (Info)"
        Me.txtGeprueftInfo.LabelWidth = 120
        Me.txtGeprueftInfo.Location = New System.Drawing.Point(126, 174)
        Me.txtGeprueftInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGeprueftInfo.MaxLength = 32767
        Me.txtGeprueftInfo.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeprueftInfo.Name = "txtGeprueftInfo"
        Me.txtGeprueftInfo.OLEDBConnection = Nothing
        Me.txtGeprueftInfo.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeprueftInfo.SelectOnFocus = True
        Me.txtGeprueftInfo.SelectSQL = ""
        Me.txtGeprueftInfo.Size = New System.Drawing.Size(125, 21)
        Me.txtGeprueftInfo.TabIndex = 15
        Me.txtGeprueftInfo.TagExt = Nothing
        Me.txtGeprueftInfo.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeprueftInfo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeprueftInfo.TextBackColor = System.Drawing.Color.White
        Me.txtGeprueftInfo.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtGeprueftInfo.TextColor = System.Drawing.Color.Black
        Me.txtGeprueftInfo.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeprueftInfo.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeprueftInfo.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtGeprueftInfo.Value = ""
        Me.txtGeprueftInfo.ValueMember = ""
        '
        'txtGeprueftVon
        '
        Me.txtGeprueftVon.AccessibleName = "Geprüft von"
        Me.txtGeprueftVon.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtGeprueftVon.BackColor = System.Drawing.Color.White
        Me.txtGeprueftVon.ButtonTabStop = False
        Me.txtGeprueftVon.ButtonToolTip = "Person suchen ..."
        Me.txtGeprueftVon.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeprueftVon.DataFilter = ""
        Me.txtGeprueftVon.DataTable = Nothing
        Me.txtGeprueftVon.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.FilterRows
        Me.txtGeprueftVon.DisplayMember = ""
        Me.txtGeprueftVon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGeprueftVon.ExcludeSearchColumns = CType(resources.GetObject("txtGeprueftVon.ExcludeSearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeprueftVon.InfoText = ""
        Me.txtGeprueftVon.IsButtonEnabled = True
        Me.txtGeprueftVon.IsClosePopupIfNone = True
        Me.txtGeprueftVon.IsLabelBold = False
        Me.txtGeprueftVon.IsLabelVisible = False
        Me.txtGeprueftVon.IsOpenPopupIfNone = True
        Me.txtGeprueftVon.IsReadOnly = False
        Me.txtGeprueftVon.IsResetTextOnValidate = True
        Me.txtGeprueftVon.IsShowActiveBackColor = False
        Me.txtGeprueftVon.IsShowAllIfNone = True
        Me.txtGeprueftVon.IsShowAllIfOnlyOneLeft = False
        Me.txtGeprueftVon.IsShowInfoTextTooltip = False
        Me.txtGeprueftVon.IsShowListToolTips = True
        Me.txtGeprueftVon.IsShowReadOnlyBackColor = True
        Me.txtGeprueftVon.IsSorted = True
        Me.txtGeprueftVon.Label = "Geprüft von"
        Me.txtGeprueftVon.LabelWidth = 120
        Me.txtGeprueftVon.ListTimerInterval = 200
        Me.txtGeprueftVon.ListToolTipsDelay = 1000
        Me.txtGeprueftVon.ListToolTipsPositionDelta_X = 10
        Me.txtGeprueftVon.ListToolTipsPositionDelta_Y = 24
        Me.txtGeprueftVon.Location = New System.Drawing.Point(126, 54)
        Me.txtGeprueftVon.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGeprueftVon.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeprueftVon.Name = "txtGeprueftVon"
        Me.txtGeprueftVon.OnlySearchColumns = CType(resources.GetObject("txtGeprueftVon.OnlySearchColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeprueftVon.OwnerForm = Nothing
        Me.txtGeprueftVon.PopupMinimumWidth = 300
        Me.txtGeprueftVon.SearchInText = True
        Me.txtGeprueftVon.SearchInValueMember = True
        Me.txtGeprueftVon.SearchOnlyDisplayMember = False
        Me.txtGeprueftVon.SelectOnFocus = True
        Me.txtGeprueftVon.Size = New System.Drawing.Size(125, 24)
        Me.txtGeprueftVon.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.txtGeprueftVon.SortedColumn = ""
        Me.txtGeprueftVon.TabIndex = 5
        Me.txtGeprueftVon.TagExt = Nothing
        Me.txtGeprueftVon.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeprueftVon.TextBackColor = System.Drawing.Color.White
        Me.txtGeprueftVon.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtGeprueftVon.TextColor = System.Drawing.Color.Black
        Me.txtGeprueftVon.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeprueftVon.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeprueftVon.Ticks = 0L
        Me.txtGeprueftVon.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.CheckInList
        Me.txtGeprueftVon.Value = ""
        Me.txtGeprueftVon.ValueMember = ""
        Me.txtGeprueftVon.VisibleColumns = CType(resources.GetObject("txtGeprueftVon.VisibleColumns"), System.Collections.Generic.List(Of String))
        Me.txtGeprueftVon.WatermarkText = ""
        '
        'txtGeprueftAm
        '
        Me.txtGeprueftAm.AccessibleName = "Geprüft am"
        Me.txtGeprueftAm.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeprueftAm.AllowedChars = "0123456789."
        Me.txtGeprueftAm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGeprueftAm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGeprueftAm.BackGroundColor = System.Drawing.Color.Empty
        Me.txtGeprueftAm.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtGeprueftAm.ButtonImageUser = Nothing
        Me.txtGeprueftAm.ButtonTabStop = False
        Me.txtGeprueftAm.ButtonToolTip = ""
        Me.txtGeprueftAm.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtGeprueftAm.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtGeprueftAm.ContextMenuInt = Nothing
        Me.txtGeprueftAm.DisplayMember = ""
        Me.txtGeprueftAm.DisplayText = ""
        Me.txtGeprueftAm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGeprueftAm.DropDownWidth = 80
        Me.txtGeprueftAm.EingabeToolTip = ""
        Me.txtGeprueftAm.Einheit = "mm"
        Me.txtGeprueftAm.EinheitWidth = 30
        Me.txtGeprueftAm.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtGeprueftAm.FileDialog_FilterIndex = 1
        Me.txtGeprueftAm.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtGeprueftAm.FileDialog_ShowNewFolderButton = True
        Me.txtGeprueftAm.ForeColor = System.Drawing.Color.Coral
        Me.txtGeprueftAm.IsButtonEnabled = True
        Me.txtGeprueftAm.IsButtonVisible = True
        Me.txtGeprueftAm.IsCheckForDistinctValues = True
        Me.txtGeprueftAm.IsCheckForListItems = False
        Me.txtGeprueftAm.IsDisableEvents = False
        Me.txtGeprueftAm.IsEinheitVisible = False
        Me.txtGeprueftAm.IsLabelBold = False
        Me.txtGeprueftAm.IsLabelVisible = False
        Me.txtGeprueftAm.IsMultiLine = False
        Me.txtGeprueftAm.IsReadOnly = False
        Me.txtGeprueftAm.IsShowActiveBackColor = False
        Me.txtGeprueftAm.IsShowReadOnlyBackColor = True
        Me.txtGeprueftAm.IsSorted = True
        Me.txtGeprueftAm.IsUseAdjustWidthComboBox = True
        Me.txtGeprueftAm.Label = "Geprüft am"
        Me.txtGeprueftAm.LabelWidth = 120
        Me.txtGeprueftAm.Location = New System.Drawing.Point(126, 30)
        Me.txtGeprueftAm.Margin = New System.Windows.Forms.Padding(0)
        Me.txtGeprueftAm.MaxLength = 10
        Me.txtGeprueftAm.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtGeprueftAm.Name = "txtGeprueftAm"
        Me.txtGeprueftAm.OLEDBConnection = Nothing
        Me.txtGeprueftAm.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtGeprueftAm.SelectOnFocus = True
        Me.txtGeprueftAm.SelectSQL = ""
        Me.txtGeprueftAm.Size = New System.Drawing.Size(125, 24)
        Me.txtGeprueftAm.TabIndex = 3
        Me.txtGeprueftAm.TagExt = Nothing
        Me.txtGeprueftAm.TextActiveBackColor = System.Drawing.Color.White
        Me.txtGeprueftAm.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGeprueftAm.TextBackColor = System.Drawing.Color.White
        Me.txtGeprueftAm.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtGeprueftAm.TextColor = System.Drawing.Color.Black
        Me.txtGeprueftAm.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtGeprueftAm.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtGeprueftAm.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtGeprueftAm.Value = ""
        Me.txtGeprueftAm.ValueMember = ""
        '
        'txtMasse
        '
        Me.txtMasse.AccessibleName = "Gewicht"
        Me.txtMasse.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMasse.AllowedChars = "0123456789,"
        Me.txtMasse.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMasse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMasse.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMasse.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMasse.ButtonImageUser = Nothing
        Me.txtMasse.ButtonTabStop = False
        Me.txtMasse.ButtonToolTip = ""
        Me.txtMasse.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMasse.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtMasse.ContextMenuInt = Nothing
        Me.txtMasse.DisplayMember = ""
        Me.txtMasse.DisplayText = ""
        Me.txtMasse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMasse.DropDownWidth = 80
        Me.txtMasse.EingabeToolTip = ""
        Me.txtMasse.Einheit = "g"
        Me.txtMasse.EinheitWidth = 35
        Me.txtMasse.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtMasse.FileDialog_FilterIndex = 1
        Me.txtMasse.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtMasse.FileDialog_ShowNewFolderButton = True
        Me.txtMasse.ForeColor = System.Drawing.Color.Coral
        Me.txtMasse.IsButtonEnabled = True
        Me.txtMasse.IsButtonVisible = False
        Me.txtMasse.IsCheckForDistinctValues = True
        Me.txtMasse.IsCheckForListItems = False
        Me.txtMasse.IsDisableEvents = False
        Me.txtMasse.IsEinheitVisible = True
        Me.txtMasse.IsLabelBold = False
        Me.txtMasse.IsLabelVisible = False
        Me.txtMasse.IsMultiLine = False
        Me.txtMasse.IsReadOnly = False
        Me.txtMasse.IsShowActiveBackColor = False
        Me.txtMasse.IsShowReadOnlyBackColor = True
        Me.txtMasse.IsSorted = True
        Me.txtMasse.IsUseAdjustWidthComboBox = True
        Me.txtMasse.Label = "Gewicht"
        Me.txtMasse.LabelWidth = 120
        Me.txtMasse.Location = New System.Drawing.Point(126, 150)
        Me.txtMasse.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMasse.MaxLength = 32767
        Me.txtMasse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMasse.Name = "txtMasse"
        Me.txtMasse.OLEDBConnection = Nothing
        Me.txtMasse.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMasse.SelectOnFocus = True
        Me.txtMasse.SelectSQL = ""
        Me.txtMasse.Size = New System.Drawing.Size(125, 21)
        Me.txtMasse.TabIndex = 13
        Me.txtMasse.TagExt = Nothing
        Me.txtMasse.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMasse.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMasse.TextBackColor = System.Drawing.Color.White
        Me.txtMasse.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtMasse.TextColor = System.Drawing.Color.Black
        Me.txtMasse.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMasse.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtMasse.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMasse.Value = ""
        Me.txtMasse.ValueMember = ""
        '
        'txtLen5Finger
        '
        Me.txtLen5Finger.AccessibleName = "Länge 5. Finger"
        Me.txtLen5Finger.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLen5Finger.AllowedChars = "0123456789,"
        Me.txtLen5Finger.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLen5Finger.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLen5Finger.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLen5Finger.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLen5Finger.ButtonImageUser = Nothing
        Me.txtLen5Finger.ButtonTabStop = False
        Me.txtLen5Finger.ButtonToolTip = ""
        Me.txtLen5Finger.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLen5Finger.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtLen5Finger.ContextMenuInt = Nothing
        Me.txtLen5Finger.DisplayMember = ""
        Me.txtLen5Finger.DisplayText = ""
        Me.txtLen5Finger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLen5Finger.DropDownWidth = 80
        Me.txtLen5Finger.EingabeToolTip = ""
        Me.txtLen5Finger.Einheit = "mm"
        Me.txtLen5Finger.EinheitWidth = 35
        Me.txtLen5Finger.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtLen5Finger.FileDialog_FilterIndex = 1
        Me.txtLen5Finger.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtLen5Finger.FileDialog_ShowNewFolderButton = True
        Me.txtLen5Finger.ForeColor = System.Drawing.Color.Coral
        Me.txtLen5Finger.IsButtonEnabled = True
        Me.txtLen5Finger.IsButtonVisible = False
        Me.txtLen5Finger.IsCheckForDistinctValues = True
        Me.txtLen5Finger.IsCheckForListItems = False
        Me.txtLen5Finger.IsDisableEvents = False
        Me.txtLen5Finger.IsEinheitVisible = True
        Me.txtLen5Finger.IsLabelBold = False
        Me.txtLen5Finger.IsLabelVisible = False
        Me.txtLen5Finger.IsMultiLine = False
        Me.txtLen5Finger.IsReadOnly = False
        Me.txtLen5Finger.IsShowActiveBackColor = False
        Me.txtLen5Finger.IsShowReadOnlyBackColor = True
        Me.txtLen5Finger.IsSorted = True
        Me.txtLen5Finger.IsUseAdjustWidthComboBox = True
        Me.txtLen5Finger.Label = "Länge 5. Finger"
        Me.txtLen5Finger.LabelWidth = 120
        Me.txtLen5Finger.Location = New System.Drawing.Point(126, 126)
        Me.txtLen5Finger.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLen5Finger.MaxLength = 32767
        Me.txtLen5Finger.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLen5Finger.Name = "txtLen5Finger"
        Me.txtLen5Finger.OLEDBConnection = Nothing
        Me.txtLen5Finger.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLen5Finger.SelectOnFocus = True
        Me.txtLen5Finger.SelectSQL = ""
        Me.txtLen5Finger.Size = New System.Drawing.Size(125, 21)
        Me.txtLen5Finger.TabIndex = 11
        Me.txtLen5Finger.TagExt = Nothing
        Me.txtLen5Finger.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLen5Finger.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLen5Finger.TextBackColor = System.Drawing.Color.White
        Me.txtLen5Finger.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtLen5Finger.TextColor = System.Drawing.Color.Black
        Me.txtLen5Finger.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLen5Finger.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLen5Finger.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtLen5Finger.Value = ""
        Me.txtLen5Finger.ValueMember = ""
        '
        'txtLenDaumen
        '
        Me.txtLenDaumen.AccessibleName = "Länge Daumen"
        Me.txtLenDaumen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLenDaumen.AllowedChars = "0123456789,"
        Me.txtLenDaumen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLenDaumen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLenDaumen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLenDaumen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLenDaumen.ButtonImageUser = Nothing
        Me.txtLenDaumen.ButtonTabStop = False
        Me.txtLenDaumen.ButtonToolTip = ""
        Me.txtLenDaumen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLenDaumen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtLenDaumen.ContextMenuInt = Nothing
        Me.txtLenDaumen.DisplayMember = ""
        Me.txtLenDaumen.DisplayText = ""
        Me.txtLenDaumen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLenDaumen.DropDownWidth = 80
        Me.txtLenDaumen.EingabeToolTip = ""
        Me.txtLenDaumen.Einheit = "mm"
        Me.txtLenDaumen.EinheitWidth = 35
        Me.txtLenDaumen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtLenDaumen.FileDialog_FilterIndex = 1
        Me.txtLenDaumen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtLenDaumen.FileDialog_ShowNewFolderButton = True
        Me.txtLenDaumen.ForeColor = System.Drawing.Color.Coral
        Me.txtLenDaumen.IsButtonEnabled = True
        Me.txtLenDaumen.IsButtonVisible = False
        Me.txtLenDaumen.IsCheckForDistinctValues = True
        Me.txtLenDaumen.IsCheckForListItems = False
        Me.txtLenDaumen.IsDisableEvents = False
        Me.txtLenDaumen.IsEinheitVisible = True
        Me.txtLenDaumen.IsLabelBold = False
        Me.txtLenDaumen.IsLabelVisible = False
        Me.txtLenDaumen.IsMultiLine = False
        Me.txtLenDaumen.IsReadOnly = False
        Me.txtLenDaumen.IsShowActiveBackColor = False
        Me.txtLenDaumen.IsShowReadOnlyBackColor = True
        Me.txtLenDaumen.IsSorted = True
        Me.txtLenDaumen.IsUseAdjustWidthComboBox = True
        Me.txtLenDaumen.Label = "Länge Daumen"
        Me.txtLenDaumen.LabelWidth = 120
        Me.txtLenDaumen.Location = New System.Drawing.Point(126, 102)
        Me.txtLenDaumen.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLenDaumen.MaxLength = 32767
        Me.txtLenDaumen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLenDaumen.Name = "txtLenDaumen"
        Me.txtLenDaumen.OLEDBConnection = Nothing
        Me.txtLenDaumen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLenDaumen.SelectOnFocus = True
        Me.txtLenDaumen.SelectSQL = ""
        Me.txtLenDaumen.Size = New System.Drawing.Size(125, 21)
        Me.txtLenDaumen.TabIndex = 9
        Me.txtLenDaumen.TagExt = Nothing
        Me.txtLenDaumen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLenDaumen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLenDaumen.TextBackColor = System.Drawing.Color.White
        Me.txtLenDaumen.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtLenDaumen.TextColor = System.Drawing.Color.Black
        Me.txtLenDaumen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLenDaumen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLenDaumen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtLenDaumen.Value = ""
        Me.txtLenDaumen.ValueMember = ""
        '
        'txtLenUnterarm
        '
        Me.txtLenUnterarm.AccessibleName = "Länge Unterarm"
        Me.txtLenUnterarm.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLenUnterarm.AllowedChars = "0123456789,"
        Me.txtLenUnterarm.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLenUnterarm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLenUnterarm.BackGroundColor = System.Drawing.Color.Empty
        Me.txtLenUnterarm.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtLenUnterarm.ButtonImageUser = Nothing
        Me.txtLenUnterarm.ButtonTabStop = False
        Me.txtLenUnterarm.ButtonToolTip = ""
        Me.txtLenUnterarm.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtLenUnterarm.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtLenUnterarm.ContextMenuInt = Nothing
        Me.txtLenUnterarm.DisplayMember = ""
        Me.txtLenUnterarm.DisplayText = ""
        Me.txtLenUnterarm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLenUnterarm.DropDownWidth = 80
        Me.txtLenUnterarm.EingabeToolTip = ""
        Me.txtLenUnterarm.Einheit = "mm"
        Me.txtLenUnterarm.EinheitWidth = 35
        Me.txtLenUnterarm.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtLenUnterarm.FileDialog_FilterIndex = 1
        Me.txtLenUnterarm.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtLenUnterarm.FileDialog_ShowNewFolderButton = True
        Me.txtLenUnterarm.ForeColor = System.Drawing.Color.Coral
        Me.txtLenUnterarm.IsButtonEnabled = True
        Me.txtLenUnterarm.IsButtonVisible = False
        Me.txtLenUnterarm.IsCheckForDistinctValues = True
        Me.txtLenUnterarm.IsCheckForListItems = False
        Me.txtLenUnterarm.IsDisableEvents = False
        Me.txtLenUnterarm.IsEinheitVisible = True
        Me.txtLenUnterarm.IsLabelBold = False
        Me.txtLenUnterarm.IsLabelVisible = False
        Me.txtLenUnterarm.IsMultiLine = False
        Me.txtLenUnterarm.IsReadOnly = False
        Me.txtLenUnterarm.IsShowActiveBackColor = False
        Me.txtLenUnterarm.IsShowReadOnlyBackColor = True
        Me.txtLenUnterarm.IsSorted = True
        Me.txtLenUnterarm.IsUseAdjustWidthComboBox = True
        Me.txtLenUnterarm.Label = "Länge Unterarm"
        Me.txtLenUnterarm.LabelWidth = 120
        Me.txtLenUnterarm.Location = New System.Drawing.Point(126, 78)
        Me.txtLenUnterarm.Margin = New System.Windows.Forms.Padding(0)
        Me.txtLenUnterarm.MaxLength = 32767
        Me.txtLenUnterarm.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtLenUnterarm.Name = "txtLenUnterarm"
        Me.txtLenUnterarm.OLEDBConnection = Nothing
        Me.txtLenUnterarm.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtLenUnterarm.SelectOnFocus = True
        Me.txtLenUnterarm.SelectSQL = ""
        Me.txtLenUnterarm.Size = New System.Drawing.Size(125, 21)
        Me.txtLenUnterarm.TabIndex = 7
        Me.txtLenUnterarm.TagExt = Nothing
        Me.txtLenUnterarm.TextActiveBackColor = System.Drawing.Color.White
        Me.txtLenUnterarm.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLenUnterarm.TextBackColor = System.Drawing.Color.White
        Me.txtLenUnterarm.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtLenUnterarm.TextColor = System.Drawing.Color.Black
        Me.txtLenUnterarm.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtLenUnterarm.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtLenUnterarm.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtLenUnterarm.Value = ""
        Me.txtLenUnterarm.ValueMember = ""
        '
        'KryptonHeader
        '
        Me.KryptonHeader.AllowButtonSpecToolTips = True
        Me.KryptonHeader.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdMenu})
        Me.KryptonHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonHeader.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeader.Name = "KryptonHeader"
        Me.KryptonHeader.Size = New System.Drawing.Size(257, 22)
        Me.KryptonHeader.TabIndex = 6
        Me.KryptonHeader.Values.Description = ""
        Me.KryptonHeader.Values.Heading = "Weitere Eingabefelder"
        Me.KryptonHeader.Values.Image = Nothing
        '
        'cmdMenu
        '
        Me.cmdMenu.ToolTipTitle = "Sichtbarkeit von Eingabefeldern"
        Me.cmdMenu.UniqueName = "3547AE5012C046E95C847A912455F411"
        '
        'lblDurchgang
        '
        Me.lblDurchgang.Location = New System.Drawing.Point(9, 6)
        Me.lblDurchgang.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblDurchgang.Name = "lblDurchgang"
        Me.lblDurchgang.Size = New System.Drawing.Size(71, 20)
        Me.lblDurchgang.TabIndex = 0
        Me.lblDurchgang.Values.Text = "Durchgang"
        '
        'txtDurchgang
        '
        Me.txtDurchgang.AccessibleName = "Merkmal"
        Me.txtDurchgang.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDurchgang.AllowedChars = "0123456789"
        Me.txtDurchgang.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDurchgang.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDurchgang.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDurchgang.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDurchgang.ButtonImageUser = Nothing
        Me.txtDurchgang.ButtonTabStop = False
        Me.txtDurchgang.ButtonToolTip = ""
        Me.txtDurchgang.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDurchgang.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtDurchgang.ContextMenuInt = Nothing
        Me.txtDurchgang.DisplayMember = ""
        Me.txtDurchgang.DisplayText = ""
        Me.txtDurchgang.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDurchgang.DropDownWidth = 80
        Me.txtDurchgang.EingabeToolTip = ""
        Me.txtDurchgang.Einheit = "mm"
        Me.txtDurchgang.EinheitWidth = 35
        Me.txtDurchgang.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDurchgang.FileDialog_FilterIndex = 1
        Me.txtDurchgang.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDurchgang.FileDialog_ShowNewFolderButton = True
        Me.txtDurchgang.ForeColor = System.Drawing.Color.Coral
        Me.txtDurchgang.IsButtonEnabled = True
        Me.txtDurchgang.IsButtonVisible = False
        Me.txtDurchgang.IsCheckForDistinctValues = True
        Me.txtDurchgang.IsCheckForListItems = False
        Me.txtDurchgang.IsDisableEvents = False
        Me.txtDurchgang.IsEinheitVisible = False
        Me.txtDurchgang.IsLabelBold = False
        Me.txtDurchgang.IsLabelVisible = False
        Me.txtDurchgang.IsMultiLine = False
        Me.txtDurchgang.IsReadOnly = False
        Me.txtDurchgang.IsShowActiveBackColor = False
        Me.txtDurchgang.IsShowReadOnlyBackColor = True
        Me.txtDurchgang.IsSorted = True
        Me.txtDurchgang.IsUseAdjustWidthComboBox = True
        Me.txtDurchgang.Label = "Merkmal"
        Me.txtDurchgang.LabelWidth = 120
        Me.txtDurchgang.Location = New System.Drawing.Point(126, 6)
        Me.txtDurchgang.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDurchgang.MaxLength = 3
        Me.txtDurchgang.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDurchgang.Name = "txtDurchgang"
        Me.txtDurchgang.OLEDBConnection = Nothing
        Me.txtDurchgang.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDurchgang.SelectOnFocus = True
        Me.txtDurchgang.SelectSQL = ""
        Me.txtDurchgang.Size = New System.Drawing.Size(125, 21)
        Me.txtDurchgang.TabIndex = 1
        Me.txtDurchgang.TagExt = Nothing
        Me.txtDurchgang.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDurchgang.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDurchgang.TextBackColor = System.Drawing.Color.White
        Me.txtDurchgang.TextBorderColor = New System.Nullable(Of System.Drawing.Color)()
        Me.txtDurchgang.TextColor = System.Drawing.Color.Black
        Me.txtDurchgang.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtDurchgang.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDurchgang.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtDurchgang.Value = ""
        Me.txtDurchgang.ValueMember = ""
        '
        'Daten_AdditionalFields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.KryptonPanel)
        Me.Controls.Add(Me.KryptonHeader)
        Me.Name = "Daten_AdditionalFields"
        Me.Size = New System.Drawing.Size(257, 273)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.tlpDaten.ResumeLayout(False)
        Me.tlpDaten.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonHeader As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdMenu As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents tlpDaten As TableLayoutPanel
    Friend WithEvents txtMasse As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtLen5Finger As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtLenDaumen As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtLenUnterarm As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGeprueftVon As NORNERIO.Standard.Controls.FilterTextBox
    Public WithEvents txtGeprueftAm As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtGeprueftInfo As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents lblGeprueftInfo As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblMasse As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblLen5Finger As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblLenDaumen As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblLenUnterarm As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblGeprueftVon As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Private WithEvents lblGeprueftAm As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtMerkmal As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents lblMerkmal As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtDurchgang As NORNERIO.Standard.Controls.Eingabe
    Private WithEvents lblDurchgang As ComponentFactory.Krypton.Toolkit.KryptonLabel
End Class
