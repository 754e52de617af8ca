Partial Class frmAssiHerausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssiHerausgabe))
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer
        Me.Page_Modus = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.txtModusInfo = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.cboModus = New NORNERIO.Standard.Controls.Eingabe
        Me.Page_MTB = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox19 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdMTBAdd = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cboMTBQ = New NORNERIO.Standard.Controls.Eingabe
        Me.txtMTB = New NORNERIO.Standard.Controls.Eingabe
        Me.KryptonGroupBox18 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdMTBClear = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdMTBDelete = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.lstMTB = New ComponentFactory.Krypton.Toolkit.KryptonListBox
        Me.Page_MonitoringUGs = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.Panel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox17 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdFFHUGsClear = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdFFHUGsDelete = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdFFHUGsAdd = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.lstFFHUGs = New ComponentFactory.Krypton.Toolkit.KryptonListBox
        Me.Page_Geometriequelle = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel11 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox20 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.optRaeumlicherFilter = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.optShapeFile = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.Page_Shape_Datei = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel10 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox16 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.optAllShapes = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.optSingleShapes = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.KryptonGroupBox15 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.txtShapeFile = New NORNERIO.Standard.Controls.Eingabe
        Me.cboEPSGFilterShape = New NORNERIO.Standard.GIS.Combo_EPSG
        Me.Page_Shape_Feld_Wert = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel9 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox14 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cboShapeField = New NORNERIO.Standard.Controls.Eingabe
        Me.cboShapeValue = New NORNERIO.Standard.Controls.Eingabe
        Me.Page_RaemlicherFilter = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel12 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox21 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdPasteGeometry = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.txtSpatialQuery = New ComponentFactory.Krypton.Toolkit.KryptonTextBox
        Me.cmdSetSpatialQuery = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdDeleteSpatialQuery = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.Page_Puffer = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel8 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox13 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.chkAddBuffer = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.cboBuffer = New NORNERIO.Standard.Controls.Eingabe
        Me.Page_MonitoringArtenModus = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel7 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox12 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.optFFHArtenAlle = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.optFFHArtenBestimmte = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
        Me.Page_MonitoringArten = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel6 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox11 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdFFHArtenClear = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdFFHArtenDelete = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdFFHArtenAdd = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.lstFFHArten = New ComponentFactory.Krypton.Toolkit.KryptonListBox
        Me.Page_Artenauswahl = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel5 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox8 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cboArtenModus = New NORNERIO.Standard.Controls.Eingabe
        Me.KryptonGroupBox9 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdArtenAddArt = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdArtenAddArtengruppe = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdArtenAddStoerungsempfindliche = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdArtenAddSchutzstatus = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.KryptonGroupBox10 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cmdArtenDelete = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.cmdArtenClear = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.lstArten = New ComponentFactory.Krypton.Toolkit.KryptonListBox
        Me.Page_Eigenschaften = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel4 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox7 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.chkVerwendung_Reduziert = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkVerwendung_KeineHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkHerausgabe = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.KryptonGroupBox6 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.txtEndJahr = New NORNERIO.Standard.Controls.Eingabe
        Me.txtStartJahr = New NORNERIO.Standard.Controls.Eingabe
        Me.cboMinTolerance = New NORNERIO.Standard.Controls.Eingabe
        Me.Page_MonitoringEigenschaften = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox4 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.txtStartJahrFFH = New NORNERIO.Standard.Controls.Eingabe
        Me.txtEndJahrFFH = New NORNERIO.Standard.Controls.Eingabe
        Me.KryptonGroupBox5 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.chkFFHBerichtKurz = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkFFHBerichtPeriod = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.Page_Ausgabepfad = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox3 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.cboEPSGExport = New NORNERIO.Standard.GIS.Combo_EPSG
        Me.chkFormatMBCS = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.chkFormatShapeFile = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.txtAusgabePath = New NORNERIO.Standard.Controls.Eingabe
        Me.Page_Zusammenfassung = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonGroupBox2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.ListInfo = New NORNERIO.Standard.Controls.ListInfo
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.PictureBox = New System.Windows.Forms.PictureBox
        Me.Wizzard = New Syncfusion.Windows.Forms.Tools.WizardControl
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Modus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Modus.SuspendLayout()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox1.Panel.SuspendLayout()
        Me.KryptonGroupBox1.SuspendLayout()
        CType(Me.Page_MTB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MTB.SuspendLayout()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.KryptonGroupBox19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox19.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox19.Panel.SuspendLayout()
        Me.KryptonGroupBox19.SuspendLayout()
        CType(Me.KryptonGroupBox18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox18.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox18.Panel.SuspendLayout()
        Me.KryptonGroupBox18.SuspendLayout()
        CType(Me.Page_MonitoringUGs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MonitoringUGs.SuspendLayout()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.KryptonGroupBox17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox17.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox17.Panel.SuspendLayout()
        Me.KryptonGroupBox17.SuspendLayout()
        CType(Me.Page_Geometriequelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Geometriequelle.SuspendLayout()
        CType(Me.KryptonPanel11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel11.SuspendLayout()
        CType(Me.KryptonGroupBox20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox20.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox20.Panel.SuspendLayout()
        Me.KryptonGroupBox20.SuspendLayout()
        CType(Me.Page_Shape_Datei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Shape_Datei.SuspendLayout()
        CType(Me.KryptonPanel10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel10.SuspendLayout()
        CType(Me.KryptonGroupBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox16.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox16.Panel.SuspendLayout()
        Me.KryptonGroupBox16.SuspendLayout()
        CType(Me.KryptonGroupBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox15.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox15.Panel.SuspendLayout()
        Me.KryptonGroupBox15.SuspendLayout()
        CType(Me.Page_Shape_Feld_Wert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Shape_Feld_Wert.SuspendLayout()
        CType(Me.KryptonPanel9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel9.SuspendLayout()
        CType(Me.KryptonGroupBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox14.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox14.Panel.SuspendLayout()
        Me.KryptonGroupBox14.SuspendLayout()
        CType(Me.Page_RaemlicherFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_RaemlicherFilter.SuspendLayout()
        CType(Me.KryptonPanel12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel12.SuspendLayout()
        CType(Me.KryptonGroupBox21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox21.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox21.Panel.SuspendLayout()
        Me.KryptonGroupBox21.SuspendLayout()
        CType(Me.Page_Puffer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Puffer.SuspendLayout()
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel8.SuspendLayout()
        CType(Me.KryptonGroupBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox13.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox13.Panel.SuspendLayout()
        Me.KryptonGroupBox13.SuspendLayout()
        CType(Me.Page_MonitoringArtenModus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MonitoringArtenModus.SuspendLayout()
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel7.SuspendLayout()
        CType(Me.KryptonGroupBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox12.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox12.Panel.SuspendLayout()
        Me.KryptonGroupBox12.SuspendLayout()
        CType(Me.Page_MonitoringArten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MonitoringArten.SuspendLayout()
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel6.SuspendLayout()
        CType(Me.KryptonGroupBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox11.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox11.Panel.SuspendLayout()
        Me.KryptonGroupBox11.SuspendLayout()
        CType(Me.Page_Artenauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Artenauswahl.SuspendLayout()
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel5.SuspendLayout()
        CType(Me.KryptonGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox8.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox8.Panel.SuspendLayout()
        Me.KryptonGroupBox8.SuspendLayout()
        CType(Me.KryptonGroupBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox9.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox9.Panel.SuspendLayout()
        Me.KryptonGroupBox9.SuspendLayout()
        CType(Me.KryptonGroupBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox10.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox10.Panel.SuspendLayout()
        Me.KryptonGroupBox10.SuspendLayout()
        CType(Me.Page_Eigenschaften, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Eigenschaften.SuspendLayout()
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel4.SuspendLayout()
        CType(Me.KryptonGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox7.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox7.Panel.SuspendLayout()
        Me.KryptonGroupBox7.SuspendLayout()
        CType(Me.KryptonGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox6.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox6.Panel.SuspendLayout()
        Me.KryptonGroupBox6.SuspendLayout()
        CType(Me.Page_MonitoringEigenschaften, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MonitoringEigenschaften.SuspendLayout()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox4.Panel.SuspendLayout()
        Me.KryptonGroupBox4.SuspendLayout()
        CType(Me.KryptonGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox5.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox5.Panel.SuspendLayout()
        Me.KryptonGroupBox5.SuspendLayout()
        CType(Me.Page_Ausgabepfad, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Ausgabepfad.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox3.Panel.SuspendLayout()
        Me.KryptonGroupBox3.SuspendLayout()
        CType(Me.Page_Zusammenfassung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Zusammenfassung.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroupBox2.Panel.SuspendLayout()
        Me.KryptonGroupBox2.SuspendLayout()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Wizzard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Wizzard.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wizzard.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Modus)
        Me.WizardContainer.Controls.Add(Me.Page_MTB)
        Me.WizardContainer.Controls.Add(Me.Page_MonitoringUGs)
        Me.WizardContainer.Controls.Add(Me.Page_Geometriequelle)
        Me.WizardContainer.Controls.Add(Me.Page_Shape_Datei)
        Me.WizardContainer.Controls.Add(Me.Page_Shape_Feld_Wert)
        Me.WizardContainer.Controls.Add(Me.Page_RaemlicherFilter)
        Me.WizardContainer.Controls.Add(Me.Page_Puffer)
        Me.WizardContainer.Controls.Add(Me.Page_MonitoringArtenModus)
        Me.WizardContainer.Controls.Add(Me.Page_MonitoringArten)
        Me.WizardContainer.Controls.Add(Me.Page_Artenauswahl)
        Me.WizardContainer.Controls.Add(Me.Page_Eigenschaften)
        Me.WizardContainer.Controls.Add(Me.Page_MonitoringEigenschaften)
        Me.WizardContainer.Controls.Add(Me.Page_Ausgabepfad)
        Me.WizardContainer.Controls.Add(Me.Page_Zusammenfassung)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(484, 299)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Modus
        '
        Me.Page_Modus.BackEnabled = False
        Me.Page_Modus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Modus.CancelOverFinish = False
        Me.Page_Modus.Controls.Add(Me.Panel2)
        Me.Page_Modus.Description = "Wählen Sie den Modus für die Herausgabe."
        Me.Page_Modus.FinishEnabled = False
        Me.Page_Modus.FullPage = False
        Me.Page_Modus.HelpEnabled = False
        Me.Page_Modus.HelpVisible = False
        Me.Page_Modus.LayoutName = "Card1"
        Me.Page_Modus.Location = New System.Drawing.Point(0, 0)
        Me.Page_Modus.Name = "Page_Modus"
        Me.Page_Modus.NextPage = Me.Page_MTB
        Me.Page_Modus.PreviousPage = Nothing
        Me.Page_Modus.Size = New System.Drawing.Size(484, 299)
        Me.Page_Modus.TabIndex = 0
        Me.Page_Modus.Title = "Herausgabemodus"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.KryptonGroupBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel2.Size = New System.Drawing.Size(484, 299)
        Me.Panel2.TabIndex = 1
        '
        'KryptonGroupBox1
        '
        Me.KryptonGroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox1.HeaderVisibleSecondary = False
        Me.KryptonGroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox1.Name = "KryptonGroupBox1"
        '
        'KryptonGroupBox1.Panel
        '
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.txtModusInfo)
        Me.KryptonGroupBox1.Panel.Controls.Add(Me.cboModus)
        Me.KryptonGroupBox1.Size = New System.Drawing.Size(460, 290)
        Me.KryptonGroupBox1.TabIndex = 1
        Me.KryptonGroupBox1.ValuesPrimary.Heading = "Herausgabemodus"
        Me.KryptonGroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtModusInfo
        '
        Me.txtModusInfo.Location = New System.Drawing.Point(11, 48)
        Me.txtModusInfo.Multiline = True
        Me.txtModusInfo.Name = "txtModusInfo"
        Me.txtModusInfo.ReadOnly = True
        Me.txtModusInfo.Size = New System.Drawing.Size(438, 201)
        Me.txtModusInfo.TabIndex = 1
        '
        'cboModus
        '
        Me.cboModus.AllowedChars = ""
        Me.cboModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboModus.ButtonImageUser = Nothing
        Me.cboModus.ButtonTabStop = False
        Me.cboModus.ButtonToolTip = ""
        Me.cboModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboModus.ContextMenuInt = Nothing
        Me.cboModus.DisplayMember = ""
        Me.cboModus.DisplayText = ""
        Me.cboModus.DropDownWidth = 80
        Me.cboModus.EingabeToolTip = ""
        Me.cboModus.Einheit = "Label1"
        Me.cboModus.EinheitWidth = 30
        Me.cboModus.ForeColor = System.Drawing.Color.Coral
        Me.cboModus.IsButtonEnabled = True
        Me.cboModus.IsButtonVisible = False
        Me.cboModus.IsCheckForDistinctValues = True
        Me.cboModus.IsCheckForListItems = False
        Me.cboModus.IsDisableEvents = False
        Me.cboModus.IsEinheitVisible = False
        Me.cboModus.IsLabelBold = False
        Me.cboModus.IsLabelVisible = False
        Me.cboModus.IsMultiLine = False
        Me.cboModus.IsReadOnly = False
        Me.cboModus.IsShowActiveBackColor = False
        Me.cboModus.IsShowReadOnlyBackColor = True
        Me.cboModus.IsSorted = True
        Me.cboModus.IsUseAdjustWidthComboBox = True
        Me.cboModus.Label = "Label1"
        Me.cboModus.LabelWidth = 120
        Me.cboModus.Location = New System.Drawing.Point(11, 15)
        Me.cboModus.Margin = New System.Windows.Forms.Padding(0)
        Me.cboModus.MaxLength = 0
        Me.cboModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboModus.Name = "cboModus"
        Me.cboModus.OLEDBConnection = Nothing
        Me.cboModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboModus.SelectOnFocus = True
        Me.cboModus.SelectSQL = ""
        Me.cboModus.Size = New System.Drawing.Size(438, 21)
        Me.cboModus.TabIndex = 0
        Me.cboModus.TagExt = Nothing
        Me.cboModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboModus.TextBackColor = System.Drawing.Color.White
        Me.cboModus.TextColor = System.Drawing.Color.Black
        Me.cboModus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboModus.Value = ""
        Me.cboModus.ValueMember = ""
        '
        'Page_MTB
        '
        Me.Page_MTB.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MTB.CancelOverFinish = False
        Me.Page_MTB.Controls.Add(Me.Panel1)
        Me.Page_MTB.Description = "Fügen Sie Messtischblätter und Quadranten für die Filterung hinzu."
        Me.Page_MTB.FinishEnabled = False
        Me.Page_MTB.FullPage = False
        Me.Page_MTB.HelpEnabled = False
        Me.Page_MTB.HelpVisible = False
        Me.Page_MTB.LayoutName = "Card2"
        Me.Page_MTB.Location = New System.Drawing.Point(0, 0)
        Me.Page_MTB.Name = "Page_MTB"
        Me.Page_MTB.NextPage = Nothing
        Me.Page_MTB.PreviousPage = Me.Page_Modus
        Me.Page_MTB.Size = New System.Drawing.Size(484, 299)
        Me.Page_MTB.TabIndex = 1
        Me.Page_MTB.Title = "MTB / MTBQ"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.KryptonGroupBox19)
        Me.Panel1.Controls.Add(Me.KryptonGroupBox18)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel1.Size = New System.Drawing.Size(484, 299)
        Me.Panel1.TabIndex = 9
        '
        'KryptonGroupBox19
        '
        Me.KryptonGroupBox19.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox19.HeaderVisibleSecondary = False
        Me.KryptonGroupBox19.Location = New System.Drawing.Point(257, 6)
        Me.KryptonGroupBox19.Name = "KryptonGroupBox19"
        '
        'KryptonGroupBox19.Panel
        '
        Me.KryptonGroupBox19.Panel.Controls.Add(Me.cmdMTBAdd)
        Me.KryptonGroupBox19.Panel.Controls.Add(Me.cboMTBQ)
        Me.KryptonGroupBox19.Panel.Controls.Add(Me.txtMTB)
        Me.KryptonGroupBox19.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox19.Size = New System.Drawing.Size(215, 290)
        Me.KryptonGroupBox19.TabIndex = 19
        Me.KryptonGroupBox19.ValuesPrimary.Heading = "MTB / MTBQ hinzufügen"
        Me.KryptonGroupBox19.ValuesPrimary.Image = Nothing
        '
        'cmdMTBAdd
        '
        Me.cmdMTBAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMTBAdd.Location = New System.Drawing.Point(172, 60)
        Me.cmdMTBAdd.Name = "cmdMTBAdd"
        Me.cmdMTBAdd.Size = New System.Drawing.Size(35, 25)
        Me.cmdMTBAdd.TabIndex = 6
        Me.cmdMTBAdd.Values.Image = Nothing
        Me.cmdMTBAdd.Values.Text = ""
        '
        'cboMTBQ
        '
        Me.cboMTBQ.AllowedChars = ""
        Me.cboMTBQ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMTBQ.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMTBQ.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboMTBQ.BackGroundColor = System.Drawing.Color.Empty
        Me.cboMTBQ.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboMTBQ.ButtonImageUser = Nothing
        Me.cboMTBQ.ButtonTabStop = False
        Me.cboMTBQ.ButtonToolTip = ""
        Me.cboMTBQ.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMTBQ.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboMTBQ.ContextMenuInt = Nothing
        Me.cboMTBQ.DisplayMember = ""
        Me.cboMTBQ.DisplayText = ""
        Me.cboMTBQ.DropDownWidth = 80
        Me.cboMTBQ.EingabeToolTip = ""
        Me.cboMTBQ.Einheit = "Label1"
        Me.cboMTBQ.EinheitWidth = 30
        Me.cboMTBQ.ForeColor = System.Drawing.Color.Coral
        Me.cboMTBQ.IsButtonEnabled = True
        Me.cboMTBQ.IsButtonVisible = False
        Me.cboMTBQ.IsCheckForDistinctValues = True
        Me.cboMTBQ.IsCheckForListItems = False
        Me.cboMTBQ.IsDisableEvents = False
        Me.cboMTBQ.IsEinheitVisible = False
        Me.cboMTBQ.IsLabelBold = False
        Me.cboMTBQ.IsLabelVisible = True
        Me.cboMTBQ.IsMultiLine = False
        Me.cboMTBQ.IsReadOnly = False
        Me.cboMTBQ.IsShowActiveBackColor = False
        Me.cboMTBQ.IsShowReadOnlyBackColor = True
        Me.cboMTBQ.IsSorted = True
        Me.cboMTBQ.IsUseAdjustWidthComboBox = True
        Me.cboMTBQ.Label = "Quadrant:"
        Me.cboMTBQ.LabelWidth = 70
        Me.cboMTBQ.Location = New System.Drawing.Point(6, 33)
        Me.cboMTBQ.MaxLength = 0
        Me.cboMTBQ.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboMTBQ.Name = "cboMTBQ"
        Me.cboMTBQ.OLEDBConnection = Nothing
        Me.cboMTBQ.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboMTBQ.SelectOnFocus = True
        Me.cboMTBQ.SelectSQL = ""
        Me.cboMTBQ.Size = New System.Drawing.Size(201, 21)
        Me.cboMTBQ.TabIndex = 8
        Me.cboMTBQ.TagExt = Nothing
        Me.cboMTBQ.TextActiveBackColor = System.Drawing.Color.White
        Me.cboMTBQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboMTBQ.TextBackColor = System.Drawing.Color.White
        Me.cboMTBQ.TextColor = System.Drawing.Color.Black
        Me.cboMTBQ.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboMTBQ.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboMTBQ.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboMTBQ.Value = ""
        Me.cboMTBQ.ValueMember = ""
        '
        'txtMTB
        '
        Me.txtMTB.AllowedChars = "0123456789"
        Me.txtMTB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMTB.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMTB.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMTB.BackGroundColor = System.Drawing.Color.Empty
        Me.txtMTB.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtMTB.ButtonImageUser = Nothing
        Me.txtMTB.ButtonTabStop = False
        Me.txtMTB.ButtonToolTip = ""
        Me.txtMTB.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtMTB.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtMTB.ContextMenuInt = Nothing
        Me.txtMTB.DisplayMember = ""
        Me.txtMTB.DisplayText = ""
        Me.txtMTB.DropDownWidth = 80
        Me.txtMTB.EingabeToolTip = ""
        Me.txtMTB.Einheit = "Label1"
        Me.txtMTB.EinheitWidth = 30
        Me.txtMTB.ForeColor = System.Drawing.Color.Coral
        Me.txtMTB.IsButtonEnabled = True
        Me.txtMTB.IsButtonVisible = False
        Me.txtMTB.IsCheckForDistinctValues = True
        Me.txtMTB.IsCheckForListItems = False
        Me.txtMTB.IsDisableEvents = False
        Me.txtMTB.IsEinheitVisible = False
        Me.txtMTB.IsLabelBold = False
        Me.txtMTB.IsLabelVisible = True
        Me.txtMTB.IsMultiLine = False
        Me.txtMTB.IsReadOnly = False
        Me.txtMTB.IsShowActiveBackColor = False
        Me.txtMTB.IsShowReadOnlyBackColor = True
        Me.txtMTB.IsSorted = True
        Me.txtMTB.IsUseAdjustWidthComboBox = True
        Me.txtMTB.Label = "MTB:"
        Me.txtMTB.LabelWidth = 70
        Me.txtMTB.Location = New System.Drawing.Point(6, 6)
        Me.txtMTB.MaxLength = 4
        Me.txtMTB.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtMTB.Name = "txtMTB"
        Me.txtMTB.OLEDBConnection = Nothing
        Me.txtMTB.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtMTB.SelectOnFocus = True
        Me.txtMTB.SelectSQL = ""
        Me.txtMTB.Size = New System.Drawing.Size(201, 21)
        Me.txtMTB.TabIndex = 7
        Me.txtMTB.TagExt = Nothing
        Me.txtMTB.TextActiveBackColor = System.Drawing.Color.White
        Me.txtMTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMTB.TextBackColor = System.Drawing.Color.White
        Me.txtMTB.TextColor = System.Drawing.Color.Black
        Me.txtMTB.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtMTB.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtMTB.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtMTB.Value = ""
        Me.txtMTB.ValueMember = ""
        '
        'KryptonGroupBox18
        '
        Me.KryptonGroupBox18.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox18.HeaderVisibleSecondary = False
        Me.KryptonGroupBox18.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox18.Name = "KryptonGroupBox18"
        '
        'KryptonGroupBox18.Panel
        '
        Me.KryptonGroupBox18.Panel.Controls.Add(Me.cmdMTBClear)
        Me.KryptonGroupBox18.Panel.Controls.Add(Me.cmdMTBDelete)
        Me.KryptonGroupBox18.Panel.Controls.Add(Me.lstMTB)
        Me.KryptonGroupBox18.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox18.Size = New System.Drawing.Size(239, 290)
        Me.KryptonGroupBox18.TabIndex = 18
        Me.KryptonGroupBox18.ValuesPrimary.Heading = "Suchgebiet"
        Me.KryptonGroupBox18.ValuesPrimary.Image = Nothing
        '
        'cmdMTBClear
        '
        Me.cmdMTBClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMTBClear.Location = New System.Drawing.Point(194, 6)
        Me.cmdMTBClear.Name = "cmdMTBClear"
        Me.cmdMTBClear.Size = New System.Drawing.Size(35, 25)
        Me.cmdMTBClear.TabIndex = 7
        Me.cmdMTBClear.Values.Text = ""
        '
        'cmdMTBDelete
        '
        Me.cmdMTBDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdMTBDelete.Location = New System.Drawing.Point(153, 6)
        Me.cmdMTBDelete.Name = "cmdMTBDelete"
        Me.cmdMTBDelete.Size = New System.Drawing.Size(35, 25)
        Me.cmdMTBDelete.TabIndex = 8
        Me.cmdMTBDelete.Values.Text = ""
        '
        'lstMTB
        '
        Me.lstMTB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstMTB.FormattingEnabled = True
        Me.lstMTB.Location = New System.Drawing.Point(6, 37)
        Me.lstMTB.Name = "lstMTB"
        Me.lstMTB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMTB.Size = New System.Drawing.Size(223, 224)
        Me.lstMTB.TabIndex = 10
        '
        'Page_MonitoringUGs
        '
        Me.Page_MonitoringUGs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MonitoringUGs.CancelOverFinish = False
        Me.Page_MonitoringUGs.Controls.Add(Me.Panel3)
        Me.Page_MonitoringUGs.Description = "Legen Sie fest, welche FFH-Untersuchungsgebiete exportiert werden sollen."
        Me.Page_MonitoringUGs.FinishEnabled = False
        Me.Page_MonitoringUGs.FullPage = False
        Me.Page_MonitoringUGs.HelpVisible = False
        Me.Page_MonitoringUGs.LayoutName = "Card3"
        Me.Page_MonitoringUGs.Location = New System.Drawing.Point(0, 0)
        Me.Page_MonitoringUGs.Name = "Page_MonitoringUGs"
        Me.Page_MonitoringUGs.NextPage = Nothing
        Me.Page_MonitoringUGs.PreviousPage = Nothing
        Me.Page_MonitoringUGs.Size = New System.Drawing.Size(484, 299)
        Me.Page_MonitoringUGs.TabIndex = 12
        Me.Page_MonitoringUGs.Title = "Untersuchungsgebiete auswählen"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.KryptonGroupBox17)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.Panel3.Size = New System.Drawing.Size(484, 299)
        Me.Panel3.TabIndex = 12
        '
        'KryptonGroupBox17
        '
        Me.KryptonGroupBox17.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox17.HeaderVisibleSecondary = False
        Me.KryptonGroupBox17.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox17.Name = "KryptonGroupBox17"
        '
        'KryptonGroupBox17.Panel
        '
        Me.KryptonGroupBox17.Panel.Controls.Add(Me.cmdFFHUGsClear)
        Me.KryptonGroupBox17.Panel.Controls.Add(Me.cmdFFHUGsDelete)
        Me.KryptonGroupBox17.Panel.Controls.Add(Me.cmdFFHUGsAdd)
        Me.KryptonGroupBox17.Panel.Controls.Add(Me.lstFFHUGs)
        Me.KryptonGroupBox17.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox17.Size = New System.Drawing.Size(460, 290)
        Me.KryptonGroupBox17.TabIndex = 18
        Me.KryptonGroupBox17.ValuesPrimary.Heading = "Untersuchungsgebiete"
        Me.KryptonGroupBox17.ValuesPrimary.Image = Nothing
        '
        'cmdFFHUGsClear
        '
        Me.cmdFFHUGsClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFFHUGsClear.Location = New System.Drawing.Point(415, 6)
        Me.cmdFFHUGsClear.Name = "cmdFFHUGsClear"
        Me.cmdFFHUGsClear.Size = New System.Drawing.Size(35, 25)
        Me.cmdFFHUGsClear.TabIndex = 7
        Me.cmdFFHUGsClear.Values.Text = ""
        '
        'cmdFFHUGsDelete
        '
        Me.cmdFFHUGsDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFFHUGsDelete.Location = New System.Drawing.Point(374, 6)
        Me.cmdFFHUGsDelete.Name = "cmdFFHUGsDelete"
        Me.cmdFFHUGsDelete.Size = New System.Drawing.Size(35, 25)
        Me.cmdFFHUGsDelete.TabIndex = 8
        Me.cmdFFHUGsDelete.Values.Text = ""
        '
        'cmdFFHUGsAdd
        '
        Me.cmdFFHUGsAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFFHUGsAdd.Location = New System.Drawing.Point(333, 6)
        Me.cmdFFHUGsAdd.Name = "cmdFFHUGsAdd"
        Me.cmdFFHUGsAdd.Size = New System.Drawing.Size(35, 25)
        Me.cmdFFHUGsAdd.TabIndex = 11
        Me.cmdFFHUGsAdd.Values.Image = Nothing
        Me.cmdFFHUGsAdd.Values.Text = ""
        '
        'lstFFHUGs
        '
        Me.lstFFHUGs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFFHUGs.FormattingEnabled = True
        Me.lstFFHUGs.Location = New System.Drawing.Point(6, 37)
        Me.lstFFHUGs.Name = "lstFFHUGs"
        Me.lstFFHUGs.Padding = New System.Windows.Forms.Padding(3)
        Me.lstFFHUGs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFFHUGs.Size = New System.Drawing.Size(444, 223)
        Me.lstFFHUGs.TabIndex = 10
        '
        'Page_Geometriequelle
        '
        Me.Page_Geometriequelle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Geometriequelle.CancelOverFinish = False
        Me.Page_Geometriequelle.Controls.Add(Me.KryptonPanel11)
        Me.Page_Geometriequelle.Description = "Wählen Sie eine Quelle für Ihre Suchgeometrie aus."
        Me.Page_Geometriequelle.FinishEnabled = False
        Me.Page_Geometriequelle.FullPage = False
        Me.Page_Geometriequelle.HelpEnabled = False
        Me.Page_Geometriequelle.HelpVisible = False
        Me.Page_Geometriequelle.LayoutName = "Card4"
        Me.Page_Geometriequelle.Location = New System.Drawing.Point(0, 0)
        Me.Page_Geometriequelle.Name = "Page_Geometriequelle"
        Me.Page_Geometriequelle.NextPage = Nothing
        Me.Page_Geometriequelle.PreviousPage = Nothing
        Me.Page_Geometriequelle.Size = New System.Drawing.Size(484, 299)
        Me.Page_Geometriequelle.TabIndex = 13
        Me.Page_Geometriequelle.Title = "Geometriequelle festlegen"
        '
        'KryptonPanel11
        '
        Me.KryptonPanel11.Controls.Add(Me.KryptonGroupBox20)
        Me.KryptonPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel11.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel11.Name = "KryptonPanel11"
        Me.KryptonPanel11.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel11.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel11.TabIndex = 4
        '
        'KryptonGroupBox20
        '
        Me.KryptonGroupBox20.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox20.HeaderVisibleSecondary = False
        Me.KryptonGroupBox20.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox20.Name = "KryptonGroupBox20"
        '
        'KryptonGroupBox20.Panel
        '
        Me.KryptonGroupBox20.Panel.Controls.Add(Me.optRaeumlicherFilter)
        Me.KryptonGroupBox20.Panel.Controls.Add(Me.optShapeFile)
        Me.KryptonGroupBox20.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox20.Size = New System.Drawing.Size(460, 290)
        Me.KryptonGroupBox20.TabIndex = 17
        Me.KryptonGroupBox20.ValuesPrimary.Heading = "Geometriequelle"
        Me.KryptonGroupBox20.ValuesPrimary.Image = Nothing
        '
        'optRaeumlicherFilter
        '
        Me.optRaeumlicherFilter.Location = New System.Drawing.Point(14, 40)
        Me.optRaeumlicherFilter.Name = "optRaeumlicherFilter"
        Me.optRaeumlicherFilter.Size = New System.Drawing.Size(178, 20)
        Me.optRaeumlicherFilter.TabIndex = 1
        Me.optRaeumlicherFilter.Values.Text = "Suchgeometrie digitalisieren"
        '
        'optShapeFile
        '
        Me.optShapeFile.Checked = True
        Me.optShapeFile.Location = New System.Drawing.Point(14, 14)
        Me.optShapeFile.Name = "optShapeFile"
        Me.optShapeFile.Size = New System.Drawing.Size(202, 20)
        Me.optShapeFile.TabIndex = 2
        Me.optShapeFile.Values.Text = "Polygon-Shape-Datei verwenden"
        '
        'Page_Shape_Datei
        '
        Me.Page_Shape_Datei.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Shape_Datei.CancelOverFinish = False
        Me.Page_Shape_Datei.Controls.Add(Me.KryptonPanel10)
        Me.Page_Shape_Datei.Description = "Wählen Sie eine Polygon Shape-Datei für die Filterung. Geben Sie das Referenzsys" & _
            "tem an, wenn dieses nicht erkannt wird."
        Me.Page_Shape_Datei.FinishEnabled = False
        Me.Page_Shape_Datei.FullPage = False
        Me.Page_Shape_Datei.HelpEnabled = False
        Me.Page_Shape_Datei.HelpVisible = False
        Me.Page_Shape_Datei.LayoutName = "Card5"
        Me.Page_Shape_Datei.Location = New System.Drawing.Point(0, 0)
        Me.Page_Shape_Datei.Name = "Page_Shape_Datei"
        Me.Page_Shape_Datei.NextPage = Nothing
        Me.Page_Shape_Datei.PreviousPage = Nothing
        Me.Page_Shape_Datei.Size = New System.Drawing.Size(484, 299)
        Me.Page_Shape_Datei.TabIndex = 2
        Me.Page_Shape_Datei.Title = "Polygon Shape-Datei"
        '
        'KryptonPanel10
        '
        Me.KryptonPanel10.Controls.Add(Me.KryptonGroupBox16)
        Me.KryptonPanel10.Controls.Add(Me.KryptonGroupBox15)
        Me.KryptonPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel10.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel10.Name = "KryptonPanel10"
        Me.KryptonPanel10.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel10.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel10.TabIndex = 3
        '
        'KryptonGroupBox16
        '
        Me.KryptonGroupBox16.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox16.HeaderVisibleSecondary = False
        Me.KryptonGroupBox16.Location = New System.Drawing.Point(12, 106)
        Me.KryptonGroupBox16.Name = "KryptonGroupBox16"
        '
        'KryptonGroupBox16.Panel
        '
        Me.KryptonGroupBox16.Panel.Controls.Add(Me.optAllShapes)
        Me.KryptonGroupBox16.Panel.Controls.Add(Me.optSingleShapes)
        Me.KryptonGroupBox16.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox16.Size = New System.Drawing.Size(460, 190)
        Me.KryptonGroupBox16.TabIndex = 17
        Me.KryptonGroupBox16.ValuesPrimary.Heading = "Polygonauswahl"
        Me.KryptonGroupBox16.ValuesPrimary.Image = Nothing
        '
        'optAllShapes
        '
        Me.optAllShapes.Checked = True
        Me.optAllShapes.Location = New System.Drawing.Point(14, 14)
        Me.optAllShapes.Name = "optAllShapes"
        Me.optAllShapes.Size = New System.Drawing.Size(250, 20)
        Me.optAllShapes.TabIndex = 1
        Me.optAllShapes.Values.Text = "Alle Elemente für die Filterung verwenden"
        '
        'optSingleShapes
        '
        Me.optSingleShapes.Location = New System.Drawing.Point(14, 40)
        Me.optSingleShapes.Name = "optSingleShapes"
        Me.optSingleShapes.Size = New System.Drawing.Size(275, 20)
        Me.optSingleShapes.TabIndex = 2
        Me.optSingleShapes.Values.Text = "Einzelne Elemente für die Filterung verwenden"
        '
        'KryptonGroupBox15
        '
        Me.KryptonGroupBox15.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox15.HeaderVisibleSecondary = False
        Me.KryptonGroupBox15.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox15.Name = "KryptonGroupBox15"
        '
        'KryptonGroupBox15.Panel
        '
        Me.KryptonGroupBox15.Panel.Controls.Add(Me.txtShapeFile)
        Me.KryptonGroupBox15.Panel.Controls.Add(Me.cboEPSGFilterShape)
        Me.KryptonGroupBox15.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox15.Size = New System.Drawing.Size(460, 94)
        Me.KryptonGroupBox15.TabIndex = 16
        Me.KryptonGroupBox15.ValuesPrimary.Heading = "Shape-Datei"
        Me.KryptonGroupBox15.ValuesPrimary.Image = Nothing
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShapeFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtShapeFile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtShapeFile.BackGroundColor = System.Drawing.Color.Empty
        Me.txtShapeFile.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtShapeFile.ButtonImageUser = Nothing
        Me.txtShapeFile.ButtonTabStop = False
        Me.txtShapeFile.ButtonToolTip = "Shape-Datei öffnen"
        Me.txtShapeFile.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtShapeFile.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtShapeFile.ContextMenuInt = Nothing
        Me.txtShapeFile.DisplayMember = ""
        Me.txtShapeFile.DisplayText = ""
        Me.txtShapeFile.DropDownWidth = 80
        Me.txtShapeFile.EingabeToolTip = ""
        Me.txtShapeFile.Einheit = "Label1"
        Me.txtShapeFile.EinheitWidth = 30
        Me.txtShapeFile.ForeColor = System.Drawing.Color.Coral
        Me.txtShapeFile.IsButtonEnabled = True
        Me.txtShapeFile.IsButtonVisible = True
        Me.txtShapeFile.IsCheckForDistinctValues = True
        Me.txtShapeFile.IsCheckForListItems = False
        Me.txtShapeFile.IsDisableEvents = False
        Me.txtShapeFile.IsEinheitVisible = False
        Me.txtShapeFile.IsLabelBold = False
        Me.txtShapeFile.IsLabelVisible = True
        Me.txtShapeFile.IsMultiLine = False
        Me.txtShapeFile.IsReadOnly = False
        Me.txtShapeFile.IsShowActiveBackColor = False
        Me.txtShapeFile.IsShowReadOnlyBackColor = True
        Me.txtShapeFile.IsSorted = True
        Me.txtShapeFile.IsUseAdjustWidthComboBox = True
        Me.txtShapeFile.Label = "Shape-Datei:"
        Me.txtShapeFile.LabelWidth = 120
        Me.txtShapeFile.Location = New System.Drawing.Point(14, 11)
        Me.txtShapeFile.MaxLength = 32767
        Me.txtShapeFile.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.OLEDBConnection = Nothing
        Me.txtShapeFile.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.SelectSQL = ""
        Me.txtShapeFile.Size = New System.Drawing.Size(431, 21)
        Me.txtShapeFile.TabIndex = 0
        Me.txtShapeFile.TagExt = Nothing
        Me.txtShapeFile.TextActiveBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtShapeFile.TextBackColor = System.Drawing.Color.White
        Me.txtShapeFile.TextColor = System.Drawing.Color.Black
        Me.txtShapeFile.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtShapeFile.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtShapeFile.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtShapeFile.Value = ""
        Me.txtShapeFile.ValueMember = ""
        '
        'cboEPSGFilterShape
        '
        Me.cboEPSGFilterShape.AllowedSystems = ""
        Me.cboEPSGFilterShape.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSGFilterShape.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Me.cboEPSGFilterShape.IsLabelBold = False
        Me.cboEPSGFilterShape.IsLabelVisible = True
        Me.cboEPSGFilterShape.Label = "Referenzsystem:"
        Me.cboEPSGFilterShape.LabelWidth = 120
        Me.cboEPSGFilterShape.Location = New System.Drawing.Point(14, 38)
        Me.cboEPSGFilterShape.Margin = New System.Windows.Forms.Padding(2)
        Me.cboEPSGFilterShape.Name = "cboEPSGFilterShape"
        Me.cboEPSGFilterShape.NotAllowedSystems = ""
        Me.cboEPSGFilterShape.Size = New System.Drawing.Size(431, 21)
        Me.cboEPSGFilterShape.TabIndex = 4
        '
        'Page_Shape_Feld_Wert
        '
        Me.Page_Shape_Feld_Wert.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Shape_Feld_Wert.CancelOverFinish = False
        Me.Page_Shape_Feld_Wert.Controls.Add(Me.KryptonPanel9)
        Me.Page_Shape_Feld_Wert.Description = "Wählen Sie über die Feld/Wert Kombination die gewünschten Parameter für die Filte" & _
            "rung."
        Me.Page_Shape_Feld_Wert.FinishEnabled = False
        Me.Page_Shape_Feld_Wert.FullPage = False
        Me.Page_Shape_Feld_Wert.HelpEnabled = False
        Me.Page_Shape_Feld_Wert.HelpVisible = False
        Me.Page_Shape_Feld_Wert.LayoutName = "Card6"
        Me.Page_Shape_Feld_Wert.Location = New System.Drawing.Point(0, 0)
        Me.Page_Shape_Feld_Wert.Name = "Page_Shape_Feld_Wert"
        Me.Page_Shape_Feld_Wert.NextPage = Nothing
        Me.Page_Shape_Feld_Wert.PreviousPage = Nothing
        Me.Page_Shape_Feld_Wert.Size = New System.Drawing.Size(484, 299)
        Me.Page_Shape_Feld_Wert.TabIndex = 4
        Me.Page_Shape_Feld_Wert.Title = "Elemente auswählen"
        '
        'KryptonPanel9
        '
        Me.KryptonPanel9.Controls.Add(Me.KryptonGroupBox14)
        Me.KryptonPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel9.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel9.Name = "KryptonPanel9"
        Me.KryptonPanel9.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel9.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel9.TabIndex = 2
        '
        'KryptonGroupBox14
        '
        Me.KryptonGroupBox14.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox14.HeaderVisibleSecondary = False
        Me.KryptonGroupBox14.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox14.Name = "KryptonGroupBox14"
        '
        'KryptonGroupBox14.Panel
        '
        Me.KryptonGroupBox14.Panel.Controls.Add(Me.cboShapeField)
        Me.KryptonGroupBox14.Panel.Controls.Add(Me.cboShapeValue)
        Me.KryptonGroupBox14.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox14.Size = New System.Drawing.Size(460, 290)
        Me.KryptonGroupBox14.TabIndex = 15
        Me.KryptonGroupBox14.ValuesPrimary.Heading = "Feld / Wert Kombination"
        Me.KryptonGroupBox14.ValuesPrimary.Image = Nothing
        '
        'cboShapeField
        '
        Me.cboShapeField.AllowedChars = ""
        Me.cboShapeField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboShapeField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeField.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeField.ButtonImageUser = Nothing
        Me.cboShapeField.ButtonTabStop = False
        Me.cboShapeField.ButtonToolTip = ""
        Me.cboShapeField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeField.ContextMenuInt = Nothing
        Me.cboShapeField.DisplayMember = ""
        Me.cboShapeField.DisplayText = ""
        Me.cboShapeField.DropDownWidth = 80
        Me.cboShapeField.EingabeToolTip = ""
        Me.cboShapeField.Einheit = "Label1"
        Me.cboShapeField.EinheitWidth = 30
        Me.cboShapeField.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeField.IsButtonEnabled = True
        Me.cboShapeField.IsButtonVisible = False
        Me.cboShapeField.IsCheckForDistinctValues = True
        Me.cboShapeField.IsCheckForListItems = False
        Me.cboShapeField.IsDisableEvents = False
        Me.cboShapeField.IsEinheitVisible = False
        Me.cboShapeField.IsLabelBold = False
        Me.cboShapeField.IsLabelVisible = True
        Me.cboShapeField.IsMultiLine = False
        Me.cboShapeField.IsReadOnly = False
        Me.cboShapeField.IsShowActiveBackColor = False
        Me.cboShapeField.IsShowReadOnlyBackColor = True
        Me.cboShapeField.IsSorted = True
        Me.cboShapeField.IsUseAdjustWidthComboBox = True
        Me.cboShapeField.Label = "Shape-Feld:"
        Me.cboShapeField.LabelWidth = 120
        Me.cboShapeField.Location = New System.Drawing.Point(14, 11)
        Me.cboShapeField.MaxLength = 0
        Me.cboShapeField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeField.Name = "cboShapeField"
        Me.cboShapeField.OLEDBConnection = Nothing
        Me.cboShapeField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeField.SelectOnFocus = True
        Me.cboShapeField.SelectSQL = ""
        Me.cboShapeField.Size = New System.Drawing.Size(431, 21)
        Me.cboShapeField.TabIndex = 0
        Me.cboShapeField.TagExt = Nothing
        Me.cboShapeField.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeField.TextBackColor = System.Drawing.Color.White
        Me.cboShapeField.TextColor = System.Drawing.Color.Black
        Me.cboShapeField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboShapeField.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeField.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboShapeField.Value = ""
        Me.cboShapeField.ValueMember = ""
        '
        'cboShapeValue
        '
        Me.cboShapeValue.AllowedChars = ""
        Me.cboShapeValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboShapeValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboShapeValue.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboShapeValue.BackGroundColor = System.Drawing.Color.Empty
        Me.cboShapeValue.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboShapeValue.ButtonImageUser = Nothing
        Me.cboShapeValue.ButtonTabStop = False
        Me.cboShapeValue.ButtonToolTip = ""
        Me.cboShapeValue.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboShapeValue.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboShapeValue.ContextMenuInt = Nothing
        Me.cboShapeValue.DisplayMember = ""
        Me.cboShapeValue.DisplayText = ""
        Me.cboShapeValue.DropDownWidth = 80
        Me.cboShapeValue.EingabeToolTip = ""
        Me.cboShapeValue.Einheit = "Label1"
        Me.cboShapeValue.EinheitWidth = 30
        Me.cboShapeValue.ForeColor = System.Drawing.Color.Coral
        Me.cboShapeValue.IsButtonEnabled = True
        Me.cboShapeValue.IsButtonVisible = False
        Me.cboShapeValue.IsCheckForDistinctValues = True
        Me.cboShapeValue.IsCheckForListItems = False
        Me.cboShapeValue.IsDisableEvents = False
        Me.cboShapeValue.IsEinheitVisible = False
        Me.cboShapeValue.IsLabelBold = False
        Me.cboShapeValue.IsLabelVisible = True
        Me.cboShapeValue.IsMultiLine = False
        Me.cboShapeValue.IsReadOnly = False
        Me.cboShapeValue.IsShowActiveBackColor = False
        Me.cboShapeValue.IsShowReadOnlyBackColor = True
        Me.cboShapeValue.IsSorted = True
        Me.cboShapeValue.IsUseAdjustWidthComboBox = True
        Me.cboShapeValue.Label = "Wert:"
        Me.cboShapeValue.LabelWidth = 120
        Me.cboShapeValue.Location = New System.Drawing.Point(14, 38)
        Me.cboShapeValue.MaxLength = 0
        Me.cboShapeValue.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboShapeValue.Name = "cboShapeValue"
        Me.cboShapeValue.OLEDBConnection = Nothing
        Me.cboShapeValue.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboShapeValue.SelectOnFocus = True
        Me.cboShapeValue.SelectSQL = ""
        Me.cboShapeValue.Size = New System.Drawing.Size(431, 21)
        Me.cboShapeValue.TabIndex = 1
        Me.cboShapeValue.TagExt = Nothing
        Me.cboShapeValue.TextActiveBackColor = System.Drawing.Color.White
        Me.cboShapeValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboShapeValue.TextBackColor = System.Drawing.Color.White
        Me.cboShapeValue.TextColor = System.Drawing.Color.Black
        Me.cboShapeValue.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboShapeValue.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboShapeValue.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboShapeValue.Value = ""
        Me.cboShapeValue.ValueMember = ""
        '
        'Page_RaemlicherFilter
        '
        Me.Page_RaemlicherFilter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_RaemlicherFilter.CancelOverFinish = False
        Me.Page_RaemlicherFilter.Controls.Add(Me.KryptonPanel12)
        Me.Page_RaemlicherFilter.Description = "Erstellen Sie eine Suchgeometrie."
        Me.Page_RaemlicherFilter.FinishEnabled = False
        Me.Page_RaemlicherFilter.FullPage = False
        Me.Page_RaemlicherFilter.HelpEnabled = False
        Me.Page_RaemlicherFilter.HelpVisible = False
        Me.Page_RaemlicherFilter.LayoutName = "Card7"
        Me.Page_RaemlicherFilter.Location = New System.Drawing.Point(0, 0)
        Me.Page_RaemlicherFilter.Name = "Page_RaemlicherFilter"
        Me.Page_RaemlicherFilter.NextPage = Nothing
        Me.Page_RaemlicherFilter.PreviousPage = Nothing
        Me.Page_RaemlicherFilter.Size = New System.Drawing.Size(484, 299)
        Me.Page_RaemlicherFilter.TabIndex = 14
        Me.Page_RaemlicherFilter.Title = "Suchgeometrie erstellen"
        '
        'KryptonPanel12
        '
        Me.KryptonPanel12.Controls.Add(Me.KryptonGroupBox21)
        Me.KryptonPanel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel12.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel12.Name = "KryptonPanel12"
        Me.KryptonPanel12.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel12.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel12.TabIndex = 6
        '
        'KryptonGroupBox21
        '
        Me.KryptonGroupBox21.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroupBox21.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox21.HeaderVisibleSecondary = False
        Me.KryptonGroupBox21.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox21.Name = "KryptonGroupBox21"
        '
        'KryptonGroupBox21.Panel
        '
        Me.KryptonGroupBox21.Panel.Controls.Add(Me.cmdPasteGeometry)
        Me.KryptonGroupBox21.Panel.Controls.Add(Me.txtSpatialQuery)
        Me.KryptonGroupBox21.Panel.Controls.Add(Me.cmdSetSpatialQuery)
        Me.KryptonGroupBox21.Panel.Controls.Add(Me.cmdDeleteSpatialQuery)
        Me.KryptonGroupBox21.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox21.Size = New System.Drawing.Size(460, 290)
        Me.KryptonGroupBox21.TabIndex = 3
        Me.KryptonGroupBox21.ValuesPrimary.Heading = "Räumlicher Filter"
        Me.KryptonGroupBox21.ValuesPrimary.Image = Nothing
        '
        'cmdPasteGeometry
        '
        Me.cmdPasteGeometry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPasteGeometry.Location = New System.Drawing.Point(364, 10)
        Me.cmdPasteGeometry.Name = "cmdPasteGeometry"
        Me.cmdPasteGeometry.Size = New System.Drawing.Size(35, 25)
        Me.cmdPasteGeometry.TabIndex = 47
        Me.cmdPasteGeometry.Values.Text = ""
        '
        'txtSpatialQuery
        '
        Me.txtSpatialQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSpatialQuery.Location = New System.Drawing.Point(14, 11)
        Me.txtSpatialQuery.MinimumSize = New System.Drawing.Size(4, 21)
        Me.txtSpatialQuery.Name = "txtSpatialQuery"
        Me.txtSpatialQuery.ReadOnly = True
        Me.txtSpatialQuery.Size = New System.Drawing.Size(303, 23)
        Me.txtSpatialQuery.TabIndex = 44
        '
        'cmdSetSpatialQuery
        '
        Me.cmdSetSpatialQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSetSpatialQuery.Location = New System.Drawing.Point(323, 10)
        Me.cmdSetSpatialQuery.Name = "cmdSetSpatialQuery"
        Me.cmdSetSpatialQuery.Size = New System.Drawing.Size(35, 25)
        Me.cmdSetSpatialQuery.TabIndex = 45
        Me.cmdSetSpatialQuery.Values.Text = ""
        '
        'cmdDeleteSpatialQuery
        '
        Me.cmdDeleteSpatialQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteSpatialQuery.Location = New System.Drawing.Point(405, 10)
        Me.cmdDeleteSpatialQuery.Name = "cmdDeleteSpatialQuery"
        Me.cmdDeleteSpatialQuery.Size = New System.Drawing.Size(35, 25)
        Me.cmdDeleteSpatialQuery.TabIndex = 46
        Me.cmdDeleteSpatialQuery.Values.Text = ""
        '
        'Page_Puffer
        '
        Me.Page_Puffer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Puffer.CancelOverFinish = False
        Me.Page_Puffer.Controls.Add(Me.KryptonPanel8)
        Me.Page_Puffer.Description = "Fügen Sie bei Bedarf einen Puffer hinzu."
        Me.Page_Puffer.FinishEnabled = False
        Me.Page_Puffer.FullPage = False
        Me.Page_Puffer.HelpEnabled = False
        Me.Page_Puffer.HelpVisible = False
        Me.Page_Puffer.LayoutName = "Card8"
        Me.Page_Puffer.Location = New System.Drawing.Point(0, 0)
        Me.Page_Puffer.Name = "Page_Puffer"
        Me.Page_Puffer.NextPage = Nothing
        Me.Page_Puffer.PreviousPage = Nothing
        Me.Page_Puffer.Size = New System.Drawing.Size(484, 299)
        Me.Page_Puffer.TabIndex = 5
        Me.Page_Puffer.Title = "Puffer hinzufügen"
        '
        'KryptonPanel8
        '
        Me.KryptonPanel8.Controls.Add(Me.KryptonGroupBox13)
        Me.KryptonPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel8.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel8.Name = "KryptonPanel8"
        Me.KryptonPanel8.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel8.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel8.TabIndex = 2
        '
        'KryptonGroupBox13
        '
        Me.KryptonGroupBox13.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox13.HeaderVisibleSecondary = False
        Me.KryptonGroupBox13.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox13.Name = "KryptonGroupBox13"
        '
        'KryptonGroupBox13.Panel
        '
        Me.KryptonGroupBox13.Panel.Controls.Add(Me.chkAddBuffer)
        Me.KryptonGroupBox13.Panel.Controls.Add(Me.cboBuffer)
        Me.KryptonGroupBox13.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox13.Size = New System.Drawing.Size(460, 289)
        Me.KryptonGroupBox13.TabIndex = 14
        Me.KryptonGroupBox13.ValuesPrimary.Heading = "Puffer hinzufügen"
        Me.KryptonGroupBox13.ValuesPrimary.Image = Nothing
        '
        'chkAddBuffer
        '
        Me.chkAddBuffer.Location = New System.Drawing.Point(14, 11)
        Me.chkAddBuffer.Name = "chkAddBuffer"
        Me.chkAddBuffer.Size = New System.Drawing.Size(177, 20)
        Me.chkAddBuffer.TabIndex = 0
        Me.chkAddBuffer.Values.Text = "Puffer hinzufügen (in Meter)"
        '
        'cboBuffer
        '
        Me.cboBuffer.AllowedChars = "0123456789"
        Me.cboBuffer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBuffer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBuffer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBuffer.BackGroundColor = System.Drawing.Color.Empty
        Me.cboBuffer.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboBuffer.ButtonImageUser = Nothing
        Me.cboBuffer.ButtonTabStop = False
        Me.cboBuffer.ButtonToolTip = ""
        Me.cboBuffer.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBuffer.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboBuffer.ContextMenuInt = Nothing
        Me.cboBuffer.DisplayMember = ""
        Me.cboBuffer.DisplayText = ""
        Me.cboBuffer.DropDownWidth = 80
        Me.cboBuffer.EingabeToolTip = ""
        Me.cboBuffer.Einheit = "Label1"
        Me.cboBuffer.EinheitWidth = 30
        Me.cboBuffer.ForeColor = System.Drawing.Color.Coral
        Me.cboBuffer.IsButtonEnabled = True
        Me.cboBuffer.IsButtonVisible = False
        Me.cboBuffer.IsCheckForDistinctValues = True
        Me.cboBuffer.IsCheckForListItems = False
        Me.cboBuffer.IsDisableEvents = False
        Me.cboBuffer.IsEinheitVisible = False
        Me.cboBuffer.IsLabelBold = False
        Me.cboBuffer.IsLabelVisible = False
        Me.cboBuffer.IsMultiLine = False
        Me.cboBuffer.IsReadOnly = False
        Me.cboBuffer.IsShowActiveBackColor = False
        Me.cboBuffer.IsShowReadOnlyBackColor = True
        Me.cboBuffer.IsSorted = False
        Me.cboBuffer.IsUseAdjustWidthComboBox = True
        Me.cboBuffer.Label = "Pufferweite in m"
        Me.cboBuffer.LabelWidth = 85
        Me.cboBuffer.Location = New System.Drawing.Point(12, 37)
        Me.cboBuffer.MaxLength = 0
        Me.cboBuffer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBuffer.Name = "cboBuffer"
        Me.cboBuffer.OLEDBConnection = Nothing
        Me.cboBuffer.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboBuffer.SelectOnFocus = True
        Me.cboBuffer.SelectSQL = ""
        Me.cboBuffer.Size = New System.Drawing.Size(431, 21)
        Me.cboBuffer.TabIndex = 1
        Me.cboBuffer.TagExt = Nothing
        Me.cboBuffer.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboBuffer.TextBackColor = System.Drawing.Color.White
        Me.cboBuffer.TextColor = System.Drawing.Color.Black
        Me.cboBuffer.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBuffer.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboBuffer.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboBuffer.Value = ""
        Me.cboBuffer.ValueMember = ""
        '
        'Page_MonitoringArtenModus
        '
        Me.Page_MonitoringArtenModus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MonitoringArtenModus.CancelOverFinish = False
        Me.Page_MonitoringArtenModus.Controls.Add(Me.KryptonPanel7)
        Me.Page_MonitoringArtenModus.Description = "Legen Sie fest, ob alle oder nur ausgewählte FFH-Arten exportiert werden sollen."
        Me.Page_MonitoringArtenModus.FinishEnabled = False
        Me.Page_MonitoringArtenModus.FullPage = False
        Me.Page_MonitoringArtenModus.HelpVisible = False
        Me.Page_MonitoringArtenModus.LayoutName = "Card9"
        Me.Page_MonitoringArtenModus.Location = New System.Drawing.Point(0, 0)
        Me.Page_MonitoringArtenModus.Name = "Page_MonitoringArtenModus"
        Me.Page_MonitoringArtenModus.NextPage = Nothing
        Me.Page_MonitoringArtenModus.PreviousPage = Nothing
        Me.Page_MonitoringArtenModus.Size = New System.Drawing.Size(484, 299)
        Me.Page_MonitoringArtenModus.TabIndex = 13
        Me.Page_MonitoringArtenModus.Title = "Artenfiltermodus"
        '
        'KryptonPanel7
        '
        Me.KryptonPanel7.Controls.Add(Me.KryptonGroupBox12)
        Me.KryptonPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel7.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel7.Name = "KryptonPanel7"
        Me.KryptonPanel7.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel7.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel7.TabIndex = 3
        '
        'KryptonGroupBox12
        '
        Me.KryptonGroupBox12.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox12.HeaderVisibleSecondary = False
        Me.KryptonGroupBox12.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox12.Name = "KryptonGroupBox12"
        '
        'KryptonGroupBox12.Panel
        '
        Me.KryptonGroupBox12.Panel.Controls.Add(Me.optFFHArtenAlle)
        Me.KryptonGroupBox12.Panel.Controls.Add(Me.optFFHArtenBestimmte)
        Me.KryptonGroupBox12.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox12.Size = New System.Drawing.Size(460, 289)
        Me.KryptonGroupBox12.TabIndex = 13
        Me.KryptonGroupBox12.ValuesPrimary.Heading = "Artenfiltermodus"
        Me.KryptonGroupBox12.ValuesPrimary.Image = Nothing
        '
        'optFFHArtenAlle
        '
        Me.optFFHArtenAlle.Checked = True
        Me.optFFHArtenAlle.Location = New System.Drawing.Point(14, 14)
        Me.optFFHArtenAlle.Name = "optFFHArtenAlle"
        Me.optFFHArtenAlle.Size = New System.Drawing.Size(245, 20)
        Me.optFFHArtenAlle.TabIndex = 1
        Me.optFFHArtenAlle.Values.Text = "Alle zugeordneten FFH-Arten verwenden"
        '
        'optFFHArtenBestimmte
        '
        Me.optFFHArtenBestimmte.Location = New System.Drawing.Point(14, 40)
        Me.optFFHArtenBestimmte.Name = "optFFHArtenBestimmte"
        Me.optFFHArtenBestimmte.Size = New System.Drawing.Size(237, 20)
        Me.optFFHArtenBestimmte.TabIndex = 2
        Me.optFFHArtenBestimmte.Values.Text = "Nur ausgewählte FFH-Arten verwenden"
        '
        'Page_MonitoringArten
        '
        Me.Page_MonitoringArten.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MonitoringArten.CancelOverFinish = False
        Me.Page_MonitoringArten.Controls.Add(Me.KryptonPanel6)
        Me.Page_MonitoringArten.Description = "Legen Sie fest, welche FFH-Arten exportiert werden sollen."
        Me.Page_MonitoringArten.FinishEnabled = False
        Me.Page_MonitoringArten.FullPage = False
        Me.Page_MonitoringArten.HelpVisible = False
        Me.Page_MonitoringArten.LayoutName = "Card10"
        Me.Page_MonitoringArten.Location = New System.Drawing.Point(0, 0)
        Me.Page_MonitoringArten.Name = "Page_MonitoringArten"
        Me.Page_MonitoringArten.NextPage = Nothing
        Me.Page_MonitoringArten.PreviousPage = Nothing
        Me.Page_MonitoringArten.Size = New System.Drawing.Size(484, 299)
        Me.Page_MonitoringArten.TabIndex = 11
        Me.Page_MonitoringArten.Title = "Artenkorb festlegen"
        '
        'KryptonPanel6
        '
        Me.KryptonPanel6.Controls.Add(Me.KryptonGroupBox11)
        Me.KryptonPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel6.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel6.Name = "KryptonPanel6"
        Me.KryptonPanel6.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel6.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel6.TabIndex = 12
        '
        'KryptonGroupBox11
        '
        Me.KryptonGroupBox11.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox11.HeaderVisibleSecondary = False
        Me.KryptonGroupBox11.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox11.Name = "KryptonGroupBox11"
        '
        'KryptonGroupBox11.Panel
        '
        Me.KryptonGroupBox11.Panel.Controls.Add(Me.cmdFFHArtenClear)
        Me.KryptonGroupBox11.Panel.Controls.Add(Me.cmdFFHArtenDelete)
        Me.KryptonGroupBox11.Panel.Controls.Add(Me.cmdFFHArtenAdd)
        Me.KryptonGroupBox11.Panel.Controls.Add(Me.lstFFHArten)
        Me.KryptonGroupBox11.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox11.Size = New System.Drawing.Size(460, 289)
        Me.KryptonGroupBox11.TabIndex = 12
        Me.KryptonGroupBox11.ValuesPrimary.Heading = "FFH-Monitoring Arten"
        Me.KryptonGroupBox11.ValuesPrimary.Image = Nothing
        '
        'cmdFFHArtenClear
        '
        Me.cmdFFHArtenClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFFHArtenClear.Location = New System.Drawing.Point(415, 6)
        Me.cmdFFHArtenClear.Name = "cmdFFHArtenClear"
        Me.cmdFFHArtenClear.Size = New System.Drawing.Size(35, 25)
        Me.cmdFFHArtenClear.TabIndex = 7
        Me.cmdFFHArtenClear.Values.Text = ""
        '
        'cmdFFHArtenDelete
        '
        Me.cmdFFHArtenDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFFHArtenDelete.Location = New System.Drawing.Point(374, 6)
        Me.cmdFFHArtenDelete.Name = "cmdFFHArtenDelete"
        Me.cmdFFHArtenDelete.Size = New System.Drawing.Size(35, 25)
        Me.cmdFFHArtenDelete.TabIndex = 8
        Me.cmdFFHArtenDelete.Values.Text = ""
        '
        'cmdFFHArtenAdd
        '
        Me.cmdFFHArtenAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFFHArtenAdd.Location = New System.Drawing.Point(333, 6)
        Me.cmdFFHArtenAdd.Name = "cmdFFHArtenAdd"
        Me.cmdFFHArtenAdd.Size = New System.Drawing.Size(35, 25)
        Me.cmdFFHArtenAdd.TabIndex = 11
        Me.cmdFFHArtenAdd.Values.Image = Nothing
        Me.cmdFFHArtenAdd.Values.Text = ""
        '
        'lstFFHArten
        '
        Me.lstFFHArten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFFHArten.FormattingEnabled = True
        Me.lstFFHArten.Location = New System.Drawing.Point(6, 37)
        Me.lstFFHArten.Name = "lstFFHArten"
        Me.lstFFHArten.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFFHArten.Size = New System.Drawing.Size(444, 222)
        Me.lstFFHArten.TabIndex = 10
        '
        'Page_Artenauswahl
        '
        Me.Page_Artenauswahl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Artenauswahl.CancelOverFinish = False
        Me.Page_Artenauswahl.Controls.Add(Me.KryptonPanel5)
        Me.Page_Artenauswahl.Description = "Legen Sie bei Bedarf die Filterkriterien für die Herausgabe fest."
        Me.Page_Artenauswahl.FinishEnabled = False
        Me.Page_Artenauswahl.FullPage = False
        Me.Page_Artenauswahl.HelpEnabled = False
        Me.Page_Artenauswahl.HelpVisible = False
        Me.Page_Artenauswahl.LayoutName = "Card11"
        Me.Page_Artenauswahl.Location = New System.Drawing.Point(0, 0)
        Me.Page_Artenauswahl.Name = "Page_Artenauswahl"
        Me.Page_Artenauswahl.NextPage = Nothing
        Me.Page_Artenauswahl.PreviousPage = Nothing
        Me.Page_Artenauswahl.Size = New System.Drawing.Size(484, 299)
        Me.Page_Artenauswahl.TabIndex = 9
        Me.Page_Artenauswahl.Title = "Arten / Artengruppen"
        '
        'KryptonPanel5
        '
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox8)
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox9)
        Me.KryptonPanel5.Controls.Add(Me.KryptonGroupBox10)
        Me.KryptonPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel5.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel5.Name = "KryptonPanel5"
        Me.KryptonPanel5.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel5.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel5.TabIndex = 11
        '
        'KryptonGroupBox8
        '
        Me.KryptonGroupBox8.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox8.HeaderVisibleSecondary = False
        Me.KryptonGroupBox8.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox8.Name = "KryptonGroupBox8"
        '
        'KryptonGroupBox8.Panel
        '
        Me.KryptonGroupBox8.Panel.Controls.Add(Me.cboArtenModus)
        Me.KryptonGroupBox8.Size = New System.Drawing.Size(460, 67)
        Me.KryptonGroupBox8.TabIndex = 3
        Me.KryptonGroupBox8.ValuesPrimary.Heading = "Filtermodus auswählen"
        Me.KryptonGroupBox8.ValuesPrimary.Image = Nothing
        '
        'cboArtenModus
        '
        Me.cboArtenModus.AllowedChars = ""
        Me.cboArtenModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboArtenModus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboArtenModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboArtenModus.BackGroundColor = System.Drawing.Color.Empty
        Me.cboArtenModus.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboArtenModus.ButtonImageUser = Nothing
        Me.cboArtenModus.ButtonTabStop = False
        Me.cboArtenModus.ButtonToolTip = ""
        Me.cboArtenModus.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboArtenModus.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboArtenModus.ContextMenuInt = Nothing
        Me.cboArtenModus.DisplayMember = ""
        Me.cboArtenModus.DisplayText = ""
        Me.cboArtenModus.DropDownWidth = 80
        Me.cboArtenModus.EingabeToolTip = ""
        Me.cboArtenModus.Einheit = "Label1"
        Me.cboArtenModus.EinheitWidth = 30
        Me.cboArtenModus.ForeColor = System.Drawing.Color.Coral
        Me.cboArtenModus.IsButtonEnabled = True
        Me.cboArtenModus.IsButtonVisible = False
        Me.cboArtenModus.IsCheckForDistinctValues = True
        Me.cboArtenModus.IsCheckForListItems = False
        Me.cboArtenModus.IsDisableEvents = False
        Me.cboArtenModus.IsEinheitVisible = False
        Me.cboArtenModus.IsLabelBold = False
        Me.cboArtenModus.IsLabelVisible = True
        Me.cboArtenModus.IsMultiLine = False
        Me.cboArtenModus.IsReadOnly = False
        Me.cboArtenModus.IsShowActiveBackColor = False
        Me.cboArtenModus.IsShowReadOnlyBackColor = True
        Me.cboArtenModus.IsSorted = True
        Me.cboArtenModus.IsUseAdjustWidthComboBox = True
        Me.cboArtenModus.Label = "Filtermodus:"
        Me.cboArtenModus.LabelWidth = 120
        Me.cboArtenModus.Location = New System.Drawing.Point(14, 11)
        Me.cboArtenModus.Margin = New System.Windows.Forms.Padding(0)
        Me.cboArtenModus.MaxLength = 0
        Me.cboArtenModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboArtenModus.Name = "cboArtenModus"
        Me.cboArtenModus.OLEDBConnection = Nothing
        Me.cboArtenModus.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboArtenModus.SelectOnFocus = True
        Me.cboArtenModus.SelectSQL = ""
        Me.cboArtenModus.Size = New System.Drawing.Size(431, 21)
        Me.cboArtenModus.TabIndex = 12
        Me.cboArtenModus.TagExt = Nothing
        Me.cboArtenModus.TextActiveBackColor = System.Drawing.Color.White
        Me.cboArtenModus.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboArtenModus.TextBackColor = System.Drawing.Color.White
        Me.cboArtenModus.TextColor = System.Drawing.Color.Black
        Me.cboArtenModus.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboArtenModus.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboArtenModus.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboArtenModus.Value = ""
        Me.cboArtenModus.ValueMember = ""
        '
        'KryptonGroupBox9
        '
        Me.KryptonGroupBox9.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox9.HeaderVisibleSecondary = False
        Me.KryptonGroupBox9.Location = New System.Drawing.Point(326, 79)
        Me.KryptonGroupBox9.Name = "KryptonGroupBox9"
        '
        'KryptonGroupBox9.Panel
        '
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.cmdArtenAddArt)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.cmdArtenAddArtengruppe)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.cmdArtenAddStoerungsempfindliche)
        Me.KryptonGroupBox9.Panel.Controls.Add(Me.cmdArtenAddSchutzstatus)
        Me.KryptonGroupBox9.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox9.Size = New System.Drawing.Size(146, 217)
        Me.KryptonGroupBox9.TabIndex = 4
        Me.KryptonGroupBox9.ValuesPrimary.Heading = "Hinzufügen"
        Me.KryptonGroupBox9.ValuesPrimary.Image = Nothing
        '
        'cmdArtenAddArt
        '
        Me.cmdArtenAddArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdArtenAddArt.Location = New System.Drawing.Point(6, 6)
        Me.cmdArtenAddArt.Name = "cmdArtenAddArt"
        Me.cmdArtenAddArt.Size = New System.Drawing.Size(130, 30)
        Me.cmdArtenAddArt.TabIndex = 11
        Me.cmdArtenAddArt.Values.Text = "Art"
        '
        'cmdArtenAddArtengruppe
        '
        Me.cmdArtenAddArtengruppe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdArtenAddArtengruppe.Location = New System.Drawing.Point(6, 42)
        Me.cmdArtenAddArtengruppe.Name = "cmdArtenAddArtengruppe"
        Me.cmdArtenAddArtengruppe.Size = New System.Drawing.Size(130, 30)
        Me.cmdArtenAddArtengruppe.TabIndex = 12
        Me.cmdArtenAddArtengruppe.Values.Text = "Artengruppe"
        '
        'cmdArtenAddStoerungsempfindliche
        '
        Me.cmdArtenAddStoerungsempfindliche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdArtenAddStoerungsempfindliche.Location = New System.Drawing.Point(6, 114)
        Me.cmdArtenAddStoerungsempfindliche.Name = "cmdArtenAddStoerungsempfindliche"
        Me.cmdArtenAddStoerungsempfindliche.Size = New System.Drawing.Size(130, 30)
        Me.cmdArtenAddStoerungsempfindliche.TabIndex = 15
        Me.cmdArtenAddStoerungsempfindliche.Values.Text = "Störungsempfindliche"
        '
        'cmdArtenAddSchutzstatus
        '
        Me.cmdArtenAddSchutzstatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdArtenAddSchutzstatus.Location = New System.Drawing.Point(6, 78)
        Me.cmdArtenAddSchutzstatus.Name = "cmdArtenAddSchutzstatus"
        Me.cmdArtenAddSchutzstatus.Size = New System.Drawing.Size(130, 30)
        Me.cmdArtenAddSchutzstatus.TabIndex = 14
        Me.cmdArtenAddSchutzstatus.Values.Text = "Schutzstatus"
        '
        'KryptonGroupBox10
        '
        Me.KryptonGroupBox10.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox10.HeaderVisibleSecondary = False
        Me.KryptonGroupBox10.Location = New System.Drawing.Point(12, 79)
        Me.KryptonGroupBox10.Name = "KryptonGroupBox10"
        '
        'KryptonGroupBox10.Panel
        '
        Me.KryptonGroupBox10.Panel.Controls.Add(Me.cmdArtenDelete)
        Me.KryptonGroupBox10.Panel.Controls.Add(Me.cmdArtenClear)
        Me.KryptonGroupBox10.Panel.Controls.Add(Me.lstArten)
        Me.KryptonGroupBox10.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox10.Size = New System.Drawing.Size(308, 217)
        Me.KryptonGroupBox10.TabIndex = 5
        Me.KryptonGroupBox10.ValuesPrimary.Heading = "Filterelemente"
        Me.KryptonGroupBox10.ValuesPrimary.Image = Nothing
        '
        'cmdArtenDelete
        '
        Me.cmdArtenDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdArtenDelete.Location = New System.Drawing.Point(222, 6)
        Me.cmdArtenDelete.Name = "cmdArtenDelete"
        Me.cmdArtenDelete.Size = New System.Drawing.Size(35, 25)
        Me.cmdArtenDelete.TabIndex = 10
        Me.cmdArtenDelete.Values.Text = ""
        '
        'cmdArtenClear
        '
        Me.cmdArtenClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdArtenClear.Location = New System.Drawing.Point(263, 6)
        Me.cmdArtenClear.Name = "cmdArtenClear"
        Me.cmdArtenClear.Size = New System.Drawing.Size(35, 25)
        Me.cmdArtenClear.TabIndex = 9
        Me.cmdArtenClear.Values.Text = ""
        '
        'lstArten
        '
        Me.lstArten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstArten.FormattingEnabled = True
        Me.lstArten.Location = New System.Drawing.Point(6, 38)
        Me.lstArten.Name = "lstArten"
        Me.lstArten.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstArten.Size = New System.Drawing.Size(294, 150)
        Me.lstArten.TabIndex = 0
        '
        'Page_Eigenschaften
        '
        Me.Page_Eigenschaften.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Eigenschaften.CancelOverFinish = False
        Me.Page_Eigenschaften.Controls.Add(Me.KryptonPanel4)
        Me.Page_Eigenschaften.Description = "Legen Sie weitere Herausgabeoptionen fest."
        Me.Page_Eigenschaften.FinishEnabled = False
        Me.Page_Eigenschaften.FullPage = False
        Me.Page_Eigenschaften.HelpEnabled = False
        Me.Page_Eigenschaften.HelpVisible = False
        Me.Page_Eigenschaften.LayoutName = "Card12"
        Me.Page_Eigenschaften.Location = New System.Drawing.Point(0, 0)
        Me.Page_Eigenschaften.Name = "Page_Eigenschaften"
        Me.Page_Eigenschaften.NextPage = Nothing
        Me.Page_Eigenschaften.PreviousPage = Nothing
        Me.Page_Eigenschaften.Size = New System.Drawing.Size(484, 299)
        Me.Page_Eigenschaften.TabIndex = 7
        Me.Page_Eigenschaften.Title = "Weitere Eigenschaften"
        '
        'KryptonPanel4
        '
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox7)
        Me.KryptonPanel4.Controls.Add(Me.KryptonGroupBox6)
        Me.KryptonPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel4.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel4.Name = "KryptonPanel4"
        Me.KryptonPanel4.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel4.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel4.TabIndex = 20
        '
        'KryptonGroupBox7
        '
        Me.KryptonGroupBox7.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox7.HeaderVisibleSecondary = False
        Me.KryptonGroupBox7.Location = New System.Drawing.Point(12, 135)
        Me.KryptonGroupBox7.Name = "KryptonGroupBox7"
        '
        'KryptonGroupBox7.Panel
        '
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.chkVerwendung_Reduziert)
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.chkVerwendung_KeineHerausgabe)
        Me.KryptonGroupBox7.Panel.Controls.Add(Me.chkHerausgabe)
        Me.KryptonGroupBox7.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox7.Size = New System.Drawing.Size(460, 161)
        Me.KryptonGroupBox7.TabIndex = 4
        Me.KryptonGroupBox7.ValuesPrimary.Heading = "Weitere Herausgabeoptionen"
        Me.KryptonGroupBox7.ValuesPrimary.Image = Nothing
        '
        'chkVerwendung_Reduziert
        '
        Me.chkVerwendung_Reduziert.Checked = True
        Me.chkVerwendung_Reduziert.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVerwendung_Reduziert.Location = New System.Drawing.Point(14, 37)
        Me.chkVerwendung_Reduziert.Name = "chkVerwendung_Reduziert"
        Me.chkVerwendung_Reduziert.Size = New System.Drawing.Size(390, 20)
        Me.chkVerwendung_Reduziert.TabIndex = 19
        Me.chkVerwendung_Reduziert.Values.Text = "Verwendung beachten (Herausgabe mit reduzierten Informationen)"
        '
        'chkVerwendung_KeineHerausgabe
        '
        Me.chkVerwendung_KeineHerausgabe.Checked = True
        Me.chkVerwendung_KeineHerausgabe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVerwendung_KeineHerausgabe.Location = New System.Drawing.Point(14, 11)
        Me.chkVerwendung_KeineHerausgabe.Name = "chkVerwendung_KeineHerausgabe"
        Me.chkVerwendung_KeineHerausgabe.Size = New System.Drawing.Size(255, 20)
        Me.chkVerwendung_KeineHerausgabe.TabIndex = 0
        Me.chkVerwendung_KeineHerausgabe.Values.Text = "Verwendung beachten (keine Herausgabe)"
        '
        'chkHerausgabe
        '
        Me.chkHerausgabe.Checked = True
        Me.chkHerausgabe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHerausgabe.Location = New System.Drawing.Point(14, 63)
        Me.chkHerausgabe.Name = "chkHerausgabe"
        Me.chkHerausgabe.Size = New System.Drawing.Size(207, 20)
        Me.chkHerausgabe.TabIndex = 16
        Me.chkHerausgabe.Values.Text = "Herausgabegenauigkeit beachten"
        '
        'KryptonGroupBox6
        '
        Me.KryptonGroupBox6.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox6.HeaderVisibleSecondary = False
        Me.KryptonGroupBox6.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox6.Name = "KryptonGroupBox6"
        '
        'KryptonGroupBox6.Panel
        '
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.txtEndJahr)
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.txtStartJahr)
        Me.KryptonGroupBox6.Panel.Controls.Add(Me.cboMinTolerance)
        Me.KryptonGroupBox6.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox6.Size = New System.Drawing.Size(460, 123)
        Me.KryptonGroupBox6.TabIndex = 3
        Me.KryptonGroupBox6.ValuesPrimary.Heading = "Weitere Filteroptionen"
        Me.KryptonGroupBox6.ValuesPrimary.Image = Nothing
        '
        'txtEndJahr
        '
        Me.txtEndJahr.AllowedChars = "0123456789"
        Me.txtEndJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEndJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEndJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEndJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEndJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEndJahr.ButtonImageUser = Nothing
        Me.txtEndJahr.ButtonTabStop = False
        Me.txtEndJahr.ButtonToolTip = ""
        Me.txtEndJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEndJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtEndJahr.ContextMenuInt = Nothing
        Me.txtEndJahr.DisplayMember = ""
        Me.txtEndJahr.DisplayText = ""
        Me.txtEndJahr.DropDownWidth = 80
        Me.txtEndJahr.EingabeToolTip = ""
        Me.txtEndJahr.Einheit = "Label1"
        Me.txtEndJahr.EinheitWidth = 30
        Me.txtEndJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtEndJahr.IsButtonEnabled = True
        Me.txtEndJahr.IsButtonVisible = False
        Me.txtEndJahr.IsCheckForDistinctValues = True
        Me.txtEndJahr.IsCheckForListItems = False
        Me.txtEndJahr.IsDisableEvents = False
        Me.txtEndJahr.IsEinheitVisible = False
        Me.txtEndJahr.IsLabelBold = False
        Me.txtEndJahr.IsLabelVisible = True
        Me.txtEndJahr.IsMultiLine = False
        Me.txtEndJahr.IsReadOnly = False
        Me.txtEndJahr.IsShowActiveBackColor = False
        Me.txtEndJahr.IsShowReadOnlyBackColor = True
        Me.txtEndJahr.IsSorted = True
        Me.txtEndJahr.IsUseAdjustWidthComboBox = True
        Me.txtEndJahr.Label = "End-Jahr:"
        Me.txtEndJahr.LabelWidth = 120
        Me.txtEndJahr.Location = New System.Drawing.Point(14, 65)
        Me.txtEndJahr.MaxLength = 4
        Me.txtEndJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEndJahr.Name = "txtEndJahr"
        Me.txtEndJahr.OLEDBConnection = Nothing
        Me.txtEndJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEndJahr.SelectOnFocus = True
        Me.txtEndJahr.SelectSQL = ""
        Me.txtEndJahr.Size = New System.Drawing.Size(431, 21)
        Me.txtEndJahr.TabIndex = 15
        Me.txtEndJahr.TagExt = Nothing
        Me.txtEndJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEndJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEndJahr.TextBackColor = System.Drawing.Color.White
        Me.txtEndJahr.TextColor = System.Drawing.Color.Black
        Me.txtEndJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEndJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEndJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEndJahr.Value = ""
        Me.txtEndJahr.ValueMember = ""
        '
        'txtStartJahr
        '
        Me.txtStartJahr.AllowedChars = "0123456789"
        Me.txtStartJahr.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartJahr.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartJahr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartJahr.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartJahr.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartJahr.ButtonImageUser = Nothing
        Me.txtStartJahr.ButtonTabStop = False
        Me.txtStartJahr.ButtonToolTip = ""
        Me.txtStartJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartJahr.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStartJahr.ContextMenuInt = Nothing
        Me.txtStartJahr.DisplayMember = ""
        Me.txtStartJahr.DisplayText = ""
        Me.txtStartJahr.DropDownWidth = 80
        Me.txtStartJahr.EingabeToolTip = ""
        Me.txtStartJahr.Einheit = "Label1"
        Me.txtStartJahr.EinheitWidth = 30
        Me.txtStartJahr.ForeColor = System.Drawing.Color.Coral
        Me.txtStartJahr.IsButtonEnabled = True
        Me.txtStartJahr.IsButtonVisible = False
        Me.txtStartJahr.IsCheckForDistinctValues = True
        Me.txtStartJahr.IsCheckForListItems = False
        Me.txtStartJahr.IsDisableEvents = False
        Me.txtStartJahr.IsEinheitVisible = False
        Me.txtStartJahr.IsLabelBold = False
        Me.txtStartJahr.IsLabelVisible = True
        Me.txtStartJahr.IsMultiLine = False
        Me.txtStartJahr.IsReadOnly = False
        Me.txtStartJahr.IsShowActiveBackColor = False
        Me.txtStartJahr.IsShowReadOnlyBackColor = True
        Me.txtStartJahr.IsSorted = True
        Me.txtStartJahr.IsUseAdjustWidthComboBox = True
        Me.txtStartJahr.Label = "Start-Jahr:"
        Me.txtStartJahr.LabelWidth = 120
        Me.txtStartJahr.Location = New System.Drawing.Point(14, 38)
        Me.txtStartJahr.MaxLength = 4
        Me.txtStartJahr.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStartJahr.Name = "txtStartJahr"
        Me.txtStartJahr.OLEDBConnection = Nothing
        Me.txtStartJahr.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartJahr.SelectOnFocus = True
        Me.txtStartJahr.SelectSQL = ""
        Me.txtStartJahr.Size = New System.Drawing.Size(431, 21)
        Me.txtStartJahr.TabIndex = 14
        Me.txtStartJahr.TagExt = Nothing
        Me.txtStartJahr.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartJahr.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartJahr.TextBackColor = System.Drawing.Color.White
        Me.txtStartJahr.TextColor = System.Drawing.Color.Black
        Me.txtStartJahr.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStartJahr.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartJahr.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStartJahr.Value = ""
        Me.txtStartJahr.ValueMember = ""
        '
        'cboMinTolerance
        '
        Me.cboMinTolerance.AllowedChars = ""
        Me.cboMinTolerance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMinTolerance.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMinTolerance.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboMinTolerance.BackGroundColor = System.Drawing.Color.Empty
        Me.cboMinTolerance.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboMinTolerance.ButtonImageUser = Nothing
        Me.cboMinTolerance.ButtonTabStop = False
        Me.cboMinTolerance.ButtonToolTip = ""
        Me.cboMinTolerance.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboMinTolerance.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboMinTolerance.ContextMenuInt = Nothing
        Me.cboMinTolerance.DisplayMember = ""
        Me.cboMinTolerance.DisplayText = ""
        Me.cboMinTolerance.DropDownWidth = 80
        Me.cboMinTolerance.EingabeToolTip = ""
        Me.cboMinTolerance.Einheit = "Label1"
        Me.cboMinTolerance.EinheitWidth = 30
        Me.cboMinTolerance.ForeColor = System.Drawing.Color.Coral
        Me.cboMinTolerance.IsButtonEnabled = True
        Me.cboMinTolerance.IsButtonVisible = False
        Me.cboMinTolerance.IsCheckForDistinctValues = True
        Me.cboMinTolerance.IsCheckForListItems = False
        Me.cboMinTolerance.IsDisableEvents = False
        Me.cboMinTolerance.IsEinheitVisible = False
        Me.cboMinTolerance.IsLabelBold = False
        Me.cboMinTolerance.IsLabelVisible = True
        Me.cboMinTolerance.IsMultiLine = False
        Me.cboMinTolerance.IsReadOnly = False
        Me.cboMinTolerance.IsShowActiveBackColor = False
        Me.cboMinTolerance.IsShowReadOnlyBackColor = True
        Me.cboMinTolerance.IsSorted = True
        Me.cboMinTolerance.IsUseAdjustWidthComboBox = True
        Me.cboMinTolerance.Label = "Mindesttoleranz:"
        Me.cboMinTolerance.LabelWidth = 120
        Me.cboMinTolerance.Location = New System.Drawing.Point(14, 11)
        Me.cboMinTolerance.MaxLength = 0
        Me.cboMinTolerance.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboMinTolerance.Name = "cboMinTolerance"
        Me.cboMinTolerance.OLEDBConnection = Nothing
        Me.cboMinTolerance.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboMinTolerance.SelectOnFocus = True
        Me.cboMinTolerance.SelectSQL = ""
        Me.cboMinTolerance.Size = New System.Drawing.Size(431, 21)
        Me.cboMinTolerance.TabIndex = 13
        Me.cboMinTolerance.TagExt = Nothing
        Me.cboMinTolerance.TextActiveBackColor = System.Drawing.Color.White
        Me.cboMinTolerance.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboMinTolerance.TextBackColor = System.Drawing.Color.White
        Me.cboMinTolerance.TextColor = System.Drawing.Color.Black
        Me.cboMinTolerance.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboMinTolerance.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.cboMinTolerance.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboMinTolerance.Value = ""
        Me.cboMinTolerance.ValueMember = ""
        '
        'Page_MonitoringEigenschaften
        '
        Me.Page_MonitoringEigenschaften.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_MonitoringEigenschaften.CancelOverFinish = False
        Me.Page_MonitoringEigenschaften.Controls.Add(Me.KryptonPanel3)
        Me.Page_MonitoringEigenschaften.Description = "Legen Sie weitere Herausgabeoptionen fest."
        Me.Page_MonitoringEigenschaften.FinishEnabled = False
        Me.Page_MonitoringEigenschaften.FullPage = False
        Me.Page_MonitoringEigenschaften.HelpVisible = False
        Me.Page_MonitoringEigenschaften.LayoutName = "Card13"
        Me.Page_MonitoringEigenschaften.Location = New System.Drawing.Point(0, 0)
        Me.Page_MonitoringEigenschaften.Name = "Page_MonitoringEigenschaften"
        Me.Page_MonitoringEigenschaften.NextPage = Nothing
        Me.Page_MonitoringEigenschaften.PreviousPage = Nothing
        Me.Page_MonitoringEigenschaften.Size = New System.Drawing.Size(484, 299)
        Me.Page_MonitoringEigenschaften.TabIndex = 13
        Me.Page_MonitoringEigenschaften.Title = "Weitere Eigenschaften"
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.KryptonGroupBox4)
        Me.KryptonPanel3.Controls.Add(Me.KryptonGroupBox5)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel3.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel3.TabIndex = 2
        '
        'KryptonGroupBox4
        '
        Me.KryptonGroupBox4.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox4.HeaderVisibleSecondary = False
        Me.KryptonGroupBox4.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox4.Name = "KryptonGroupBox4"
        '
        'KryptonGroupBox4.Panel
        '
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtStartJahrFFH)
        Me.KryptonGroupBox4.Panel.Controls.Add(Me.txtEndJahrFFH)
        Me.KryptonGroupBox4.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox4.Size = New System.Drawing.Size(460, 97)
        Me.KryptonGroupBox4.TabIndex = 20
        Me.KryptonGroupBox4.ValuesPrimary.Heading = "Weitere Filteroptionen"
        Me.KryptonGroupBox4.ValuesPrimary.Image = Nothing
        '
        'txtStartJahrFFH
        '
        Me.txtStartJahrFFH.AllowedChars = "0123456789"
        Me.txtStartJahrFFH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStartJahrFFH.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStartJahrFFH.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtStartJahrFFH.BackGroundColor = System.Drawing.Color.Empty
        Me.txtStartJahrFFH.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtStartJahrFFH.ButtonImageUser = Nothing
        Me.txtStartJahrFFH.ButtonTabStop = False
        Me.txtStartJahrFFH.ButtonToolTip = ""
        Me.txtStartJahrFFH.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtStartJahrFFH.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtStartJahrFFH.ContextMenuInt = Nothing
        Me.txtStartJahrFFH.DisplayMember = ""
        Me.txtStartJahrFFH.DisplayText = ""
        Me.txtStartJahrFFH.DropDownWidth = 80
        Me.txtStartJahrFFH.EingabeToolTip = ""
        Me.txtStartJahrFFH.Einheit = "Label1"
        Me.txtStartJahrFFH.EinheitWidth = 30
        Me.txtStartJahrFFH.ForeColor = System.Drawing.Color.Coral
        Me.txtStartJahrFFH.IsButtonEnabled = True
        Me.txtStartJahrFFH.IsButtonVisible = False
        Me.txtStartJahrFFH.IsCheckForDistinctValues = True
        Me.txtStartJahrFFH.IsCheckForListItems = False
        Me.txtStartJahrFFH.IsDisableEvents = False
        Me.txtStartJahrFFH.IsEinheitVisible = False
        Me.txtStartJahrFFH.IsLabelBold = False
        Me.txtStartJahrFFH.IsLabelVisible = True
        Me.txtStartJahrFFH.IsMultiLine = False
        Me.txtStartJahrFFH.IsReadOnly = False
        Me.txtStartJahrFFH.IsShowActiveBackColor = False
        Me.txtStartJahrFFH.IsShowReadOnlyBackColor = True
        Me.txtStartJahrFFH.IsSorted = True
        Me.txtStartJahrFFH.IsUseAdjustWidthComboBox = True
        Me.txtStartJahrFFH.Label = "Start-Jahr:"
        Me.txtStartJahrFFH.LabelWidth = 120
        Me.txtStartJahrFFH.Location = New System.Drawing.Point(14, 11)
        Me.txtStartJahrFFH.MaxLength = 4
        Me.txtStartJahrFFH.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtStartJahrFFH.Name = "txtStartJahrFFH"
        Me.txtStartJahrFFH.OLEDBConnection = Nothing
        Me.txtStartJahrFFH.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtStartJahrFFH.SelectOnFocus = True
        Me.txtStartJahrFFH.SelectSQL = ""
        Me.txtStartJahrFFH.Size = New System.Drawing.Size(431, 21)
        Me.txtStartJahrFFH.TabIndex = 14
        Me.txtStartJahrFFH.TagExt = Nothing
        Me.txtStartJahrFFH.TextActiveBackColor = System.Drawing.Color.White
        Me.txtStartJahrFFH.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStartJahrFFH.TextBackColor = System.Drawing.Color.White
        Me.txtStartJahrFFH.TextColor = System.Drawing.Color.Black
        Me.txtStartJahrFFH.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtStartJahrFFH.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtStartJahrFFH.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtStartJahrFFH.Value = ""
        Me.txtStartJahrFFH.ValueMember = ""
        '
        'txtEndJahrFFH
        '
        Me.txtEndJahrFFH.AllowedChars = "0123456789"
        Me.txtEndJahrFFH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEndJahrFFH.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEndJahrFFH.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtEndJahrFFH.BackGroundColor = System.Drawing.Color.Empty
        Me.txtEndJahrFFH.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtEndJahrFFH.ButtonImageUser = Nothing
        Me.txtEndJahrFFH.ButtonTabStop = False
        Me.txtEndJahrFFH.ButtonToolTip = ""
        Me.txtEndJahrFFH.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtEndJahrFFH.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtEndJahrFFH.ContextMenuInt = Nothing
        Me.txtEndJahrFFH.DisplayMember = ""
        Me.txtEndJahrFFH.DisplayText = ""
        Me.txtEndJahrFFH.DropDownWidth = 80
        Me.txtEndJahrFFH.EingabeToolTip = ""
        Me.txtEndJahrFFH.Einheit = "Label1"
        Me.txtEndJahrFFH.EinheitWidth = 30
        Me.txtEndJahrFFH.ForeColor = System.Drawing.Color.Coral
        Me.txtEndJahrFFH.IsButtonEnabled = True
        Me.txtEndJahrFFH.IsButtonVisible = False
        Me.txtEndJahrFFH.IsCheckForDistinctValues = True
        Me.txtEndJahrFFH.IsCheckForListItems = False
        Me.txtEndJahrFFH.IsDisableEvents = False
        Me.txtEndJahrFFH.IsEinheitVisible = False
        Me.txtEndJahrFFH.IsLabelBold = False
        Me.txtEndJahrFFH.IsLabelVisible = True
        Me.txtEndJahrFFH.IsMultiLine = False
        Me.txtEndJahrFFH.IsReadOnly = False
        Me.txtEndJahrFFH.IsShowActiveBackColor = False
        Me.txtEndJahrFFH.IsShowReadOnlyBackColor = True
        Me.txtEndJahrFFH.IsSorted = True
        Me.txtEndJahrFFH.IsUseAdjustWidthComboBox = True
        Me.txtEndJahrFFH.Label = "End-Jahr:"
        Me.txtEndJahrFFH.LabelWidth = 120
        Me.txtEndJahrFFH.Location = New System.Drawing.Point(14, 38)
        Me.txtEndJahrFFH.MaxLength = 4
        Me.txtEndJahrFFH.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtEndJahrFFH.Name = "txtEndJahrFFH"
        Me.txtEndJahrFFH.OLEDBConnection = Nothing
        Me.txtEndJahrFFH.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtEndJahrFFH.SelectOnFocus = True
        Me.txtEndJahrFFH.SelectSQL = ""
        Me.txtEndJahrFFH.Size = New System.Drawing.Size(431, 21)
        Me.txtEndJahrFFH.TabIndex = 15
        Me.txtEndJahrFFH.TagExt = Nothing
        Me.txtEndJahrFFH.TextActiveBackColor = System.Drawing.Color.White
        Me.txtEndJahrFFH.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEndJahrFFH.TextBackColor = System.Drawing.Color.White
        Me.txtEndJahrFFH.TextColor = System.Drawing.Color.Black
        Me.txtEndJahrFFH.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtEndJahrFFH.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtEndJahrFFH.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtEndJahrFFH.Value = ""
        Me.txtEndJahrFFH.ValueMember = ""
        '
        'KryptonGroupBox5
        '
        Me.KryptonGroupBox5.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox5.HeaderVisibleSecondary = False
        Me.KryptonGroupBox5.Location = New System.Drawing.Point(12, 109)
        Me.KryptonGroupBox5.Name = "KryptonGroupBox5"
        '
        'KryptonGroupBox5.Panel
        '
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkFFHBerichtKurz)
        Me.KryptonGroupBox5.Panel.Controls.Add(Me.chkFFHBerichtPeriod)
        Me.KryptonGroupBox5.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox5.Size = New System.Drawing.Size(460, 187)
        Me.KryptonGroupBox5.TabIndex = 21
        Me.KryptonGroupBox5.ValuesPrimary.Heading = "Weitere Herausgabeoptionen"
        Me.KryptonGroupBox5.ValuesPrimary.Image = Nothing
        '
        'chkFFHBerichtKurz
        '
        Me.chkFFHBerichtKurz.Checked = True
        Me.chkFFHBerichtKurz.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFFHBerichtKurz.Location = New System.Drawing.Point(14, 11)
        Me.chkFFHBerichtKurz.Name = "chkFFHBerichtKurz"
        Me.chkFFHBerichtKurz.Size = New System.Drawing.Size(210, 20)
        Me.chkFFHBerichtKurz.TabIndex = 0
        Me.chkFFHBerichtKurz.Values.Text = "FFH-Bericht in Kurzform ausgeben"
        '
        'chkFFHBerichtPeriod
        '
        Me.chkFFHBerichtPeriod.Checked = True
        Me.chkFFHBerichtPeriod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFFHBerichtPeriod.Location = New System.Drawing.Point(14, 37)
        Me.chkFFHBerichtPeriod.Name = "chkFFHBerichtPeriod"
        Me.chkFFHBerichtPeriod.Size = New System.Drawing.Size(308, 20)
        Me.chkFFHBerichtPeriod.TabIndex = 1
        Me.chkFFHBerichtPeriod.Values.Text = "Zusätzlich FFH-Bericht für Berichtsperiode ausgeben"
        '
        'Page_Ausgabepfad
        '
        Me.Page_Ausgabepfad.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Ausgabepfad.CancelOverFinish = False
        Me.Page_Ausgabepfad.Controls.Add(Me.KryptonPanel2)
        Me.Page_Ausgabepfad.Description = "Legen Sie den Ausgabepfad und die Ausgabeformate fest."
        Me.Page_Ausgabepfad.FinishEnabled = False
        Me.Page_Ausgabepfad.FullPage = False
        Me.Page_Ausgabepfad.HelpEnabled = False
        Me.Page_Ausgabepfad.HelpVisible = False
        Me.Page_Ausgabepfad.LayoutName = "Card14"
        Me.Page_Ausgabepfad.Location = New System.Drawing.Point(0, 0)
        Me.Page_Ausgabepfad.Name = "Page_Ausgabepfad"
        Me.Page_Ausgabepfad.NextPage = Nothing
        Me.Page_Ausgabepfad.PreviousPage = Nothing
        Me.Page_Ausgabepfad.Size = New System.Drawing.Size(484, 299)
        Me.Page_Ausgabepfad.TabIndex = 10
        Me.Page_Ausgabepfad.Title = "Ausgabepfad und Ausgabeformate"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonGroupBox3)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel2.TabIndex = 11
        '
        'KryptonGroupBox3
        '
        Me.KryptonGroupBox3.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox3.HeaderVisibleSecondary = False
        Me.KryptonGroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox3.Name = "KryptonGroupBox3"
        '
        'KryptonGroupBox3.Panel
        '
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.cboEPSGExport)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkFormatMBCS)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.chkFormatShapeFile)
        Me.KryptonGroupBox3.Panel.Controls.Add(Me.txtAusgabePath)
        Me.KryptonGroupBox3.Panel.Padding = New System.Windows.Forms.Padding(3)
        Me.KryptonGroupBox3.Size = New System.Drawing.Size(460, 289)
        Me.KryptonGroupBox3.TabIndex = 3
        Me.KryptonGroupBox3.ValuesPrimary.Heading = "Ausgabepfad und Ausgabeformate"
        Me.KryptonGroupBox3.ValuesPrimary.Image = Nothing
        '
        'cboEPSGExport
        '
        Me.cboEPSGExport.AllowedSystems = ""
        Me.cboEPSGExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEPSGExport.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        Me.cboEPSGExport.IsLabelBold = False
        Me.cboEPSGExport.IsLabelVisible = True
        Me.cboEPSGExport.Label = "Referenzsystem"
        Me.cboEPSGExport.LabelWidth = 120
        Me.cboEPSGExport.Location = New System.Drawing.Point(14, 80)
        Me.cboEPSGExport.Margin = New System.Windows.Forms.Padding(4)
        Me.cboEPSGExport.Name = "cboEPSGExport"
        Me.cboEPSGExport.NotAllowedSystems = ""
        Me.cboEPSGExport.Size = New System.Drawing.Size(431, 21)
        Me.cboEPSGExport.TabIndex = 10
        '
        'chkFormatMBCS
        '
        Me.chkFormatMBCS.Location = New System.Drawing.Point(19, 108)
        Me.chkFormatMBCS.Name = "chkFormatMBCS"
        Me.chkFormatMBCS.Size = New System.Drawing.Size(236, 20)
        Me.chkFormatMBCS.TabIndex = 9
        Me.chkFormatMBCS.Values.Text = "MultiBaseCS Austauschformat erstellen"
        '
        'chkFormatShapeFile
        '
        Me.chkFormatShapeFile.Location = New System.Drawing.Point(19, 53)
        Me.chkFormatShapeFile.Name = "chkFormatShapeFile"
        Me.chkFormatShapeFile.Size = New System.Drawing.Size(140, 20)
        Me.chkFormatShapeFile.TabIndex = 8
        Me.chkFormatShapeFile.Values.Text = "Shape-Datei erstellen"
        '
        'txtAusgabePath
        '
        Me.txtAusgabePath.AllowedChars = ""
        Me.txtAusgabePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAusgabePath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAusgabePath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAusgabePath.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAusgabePath.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAusgabePath.ButtonImageUser = Nothing
        Me.txtAusgabePath.ButtonTabStop = False
        Me.txtAusgabePath.ButtonToolTip = "Ausgabepfad festlegen"
        Me.txtAusgabePath.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAusgabePath.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAusgabePath.ContextMenuInt = Nothing
        Me.txtAusgabePath.DisplayMember = ""
        Me.txtAusgabePath.DisplayText = ""
        Me.txtAusgabePath.DropDownWidth = 80
        Me.txtAusgabePath.EingabeToolTip = ""
        Me.txtAusgabePath.Einheit = "Label1"
        Me.txtAusgabePath.EinheitWidth = 30
        Me.txtAusgabePath.ForeColor = System.Drawing.Color.Coral
        Me.txtAusgabePath.IsButtonEnabled = True
        Me.txtAusgabePath.IsButtonVisible = True
        Me.txtAusgabePath.IsCheckForDistinctValues = True
        Me.txtAusgabePath.IsCheckForListItems = False
        Me.txtAusgabePath.IsDisableEvents = False
        Me.txtAusgabePath.IsEinheitVisible = False
        Me.txtAusgabePath.IsLabelBold = False
        Me.txtAusgabePath.IsLabelVisible = True
        Me.txtAusgabePath.IsMultiLine = False
        Me.txtAusgabePath.IsReadOnly = False
        Me.txtAusgabePath.IsShowActiveBackColor = False
        Me.txtAusgabePath.IsShowReadOnlyBackColor = True
        Me.txtAusgabePath.IsSorted = True
        Me.txtAusgabePath.IsUseAdjustWidthComboBox = True
        Me.txtAusgabePath.Label = "Ausgabepfad:"
        Me.txtAusgabePath.LabelWidth = 120
        Me.txtAusgabePath.Location = New System.Drawing.Point(14, 11)
        Me.txtAusgabePath.Margin = New System.Windows.Forms.Padding(0)
        Me.txtAusgabePath.MaxLength = 32767
        Me.txtAusgabePath.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAusgabePath.Name = "txtAusgabePath"
        Me.txtAusgabePath.OLEDBConnection = Nothing
        Me.txtAusgabePath.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAusgabePath.SelectOnFocus = True
        Me.txtAusgabePath.SelectSQL = ""
        Me.txtAusgabePath.Size = New System.Drawing.Size(431, 21)
        Me.txtAusgabePath.TabIndex = 2
        Me.txtAusgabePath.TagExt = Nothing
        Me.txtAusgabePath.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAusgabePath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAusgabePath.TextBackColor = System.Drawing.Color.White
        Me.txtAusgabePath.TextColor = System.Drawing.Color.Black
        Me.txtAusgabePath.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAusgabePath.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtAusgabePath.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAusgabePath.Value = ""
        Me.txtAusgabePath.ValueMember = ""
        '
        'Page_Zusammenfassung
        '
        Me.Page_Zusammenfassung.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Zusammenfassung.CancelOverFinish = False
        Me.Page_Zusammenfassung.Controls.Add(Me.KryptonPanel1)
        Me.Page_Zusammenfassung.Description = "Überprüfen Sie die Ausgabeparameter und starten Sie die Herausgabe."
        Me.Page_Zusammenfassung.FullPage = False
        Me.Page_Zusammenfassung.HelpEnabled = False
        Me.Page_Zusammenfassung.HelpVisible = False
        Me.Page_Zusammenfassung.LayoutName = "Card15"
        Me.Page_Zusammenfassung.Location = New System.Drawing.Point(0, 0)
        Me.Page_Zusammenfassung.Name = "Page_Zusammenfassung"
        Me.Page_Zusammenfassung.NextEnabled = False
        Me.Page_Zusammenfassung.NextPage = Nothing
        Me.Page_Zusammenfassung.PreviousPage = Nothing
        Me.Page_Zusammenfassung.Size = New System.Drawing.Size(484, 299)
        Me.Page_Zusammenfassung.TabIndex = 10
        Me.Page_Zusammenfassung.Title = "Zusammenfassung"
        Me.Page_Zusammenfassung.Visible = False
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonGroupBox2)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(484, 299)
        Me.KryptonPanel1.TabIndex = 2
        '
        'KryptonGroupBox2
        '
        Me.KryptonGroupBox2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonGroupBox2.HeaderVisibleSecondary = False
        Me.KryptonGroupBox2.Location = New System.Drawing.Point(12, 6)
        Me.KryptonGroupBox2.Name = "KryptonGroupBox2"
        '
        'KryptonGroupBox2.Panel
        '
        Me.KryptonGroupBox2.Panel.Controls.Add(Me.ListInfo)
        Me.KryptonGroupBox2.Size = New System.Drawing.Size(460, 289)
        Me.KryptonGroupBox2.TabIndex = 2
        Me.KryptonGroupBox2.ValuesPrimary.Heading = "Zusammenfassung"
        Me.KryptonGroupBox2.ValuesPrimary.Image = Nothing
        '
        'ListInfo
        '
        Me.ListInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListInfo.IsToolTipVisible = False
        Me.ListInfo.Location = New System.Drawing.Point(4, 4)
        Me.ListInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.ListInfo.Name = "ListInfo"
        Me.ListInfo.Size = New System.Drawing.Size(448, 257)
        Me.ListInfo.TabIndex = 1
        '
        'GradientPanel
        '
        Me.GradientPanel.BackColor = System.Drawing.SystemColors.Window
        Me.GradientPanel.Border3DStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.GradientPanel.BorderSides = System.Windows.Forms.Border3DSide.Bottom
        Me.GradientPanel.Controls.Add(Me.lblTitle)
        Me.GradientPanel.Controls.Add(Me.lblDescription)
        Me.GradientPanel.Controls.Add(Me.PictureBox)
        Me.GradientPanel.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel.Name = "GradientPanel"
        Me.GradientPanel.Size = New System.Drawing.Size(484, 70)
        Me.GradientPanel.TabIndex = 12
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(10, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(136, 13)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Weitere Eigenschaften"
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(20, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(217, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Legen Sie weitere Herausgabeoptionen fest."
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(416, 1)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(61, 61)
        Me.PictureBox.TabIndex = 0
        Me.PictureBox.TabStop = False
        Me.PictureBox.Visible = False
        '
        'Wizzard
        '
        Me.Wizzard.AutoSize = True
        Me.Wizzard.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        '
        '
        '
        Me.Wizzard.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Wizzard.BackButton.Location = New System.Drawing.Point(249, 382)
        Me.Wizzard.BackButton.Name = "backButton"
        Me.Wizzard.BackButton.Text = "<< Zurück"
        Me.Wizzard.Banner = Nothing
        Me.Wizzard.BannerPanel = Me.GradientPanel
        '
        '
        '
        Me.Wizzard.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Wizzard.CancelButton.CausesValidation = False
        Me.Wizzard.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Wizzard.CancelButton.Location = New System.Drawing.Point(169, 382)
        Me.Wizzard.CancelButton.Name = "cancelButton"
        Me.Wizzard.CancelButton.Text = "Abbrechen"
        Me.Wizzard.Controls.Add(Me.WizardContainer)
        Me.Wizzard.Controls.Add(Me.GradientPanel)
        Me.Wizzard.Description = Me.lblDescription
        Me.Wizzard.Dock = System.Windows.Forms.DockStyle.Fill
        '
        '
        '
        Me.Wizzard.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Wizzard.FinishButton.Enabled = False
        Me.Wizzard.FinishButton.Location = New System.Drawing.Point(404, 382)
        Me.Wizzard.FinishButton.Name = "finishButton"
        Me.Wizzard.FinishButton.Text = "Fertigstellen"
        Me.Wizzard.GridBagLayout.ContainerControl = Me.Wizzard
        '
        '
        '
        Me.Wizzard.HelpButton.Enabled = False
        Me.Wizzard.HelpButton.Location = New System.Drawing.Point(404, 382)
        Me.Wizzard.HelpButton.Name = "helpButton"
        Me.Wizzard.HelpButton.Text = "Help"
        Me.Wizzard.HelpButton.Visible = False
        Me.Wizzard.Location = New System.Drawing.Point(0, 0)
        Me.Wizzard.Name = "Wizzard"
        '
        '
        '
        Me.Wizzard.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Wizzard.NextButton.Location = New System.Drawing.Point(324, 382)
        Me.Wizzard.NextButton.Name = "nextButton"
        Me.Wizzard.NextButton.Text = "Weiter >>"
        Me.Wizzard.SelectedWizardPage = Me.Page_Eigenschaften
        Me.Wizzard.Size = New System.Drawing.Size(484, 410)
        Me.Wizzard.TabIndex = 1
        Me.Wizzard.Title = Me.lblTitle
        Me.Wizzard.WizardPageContainer = Me.WizardContainer
        Me.Wizzard.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Modus, Me.Page_MTB, Me.Page_MonitoringUGs, Me.Page_Geometriequelle, Me.Page_Shape_Datei, Me.Page_Shape_Feld_Wert, Me.Page_RaemlicherFilter, Me.Page_Puffer, Me.Page_MonitoringArtenModus, Me.Page_MonitoringArten, Me.Page_Artenauswahl, Me.Page_Eigenschaften, Me.Page_MonitoringEigenschaften, Me.Page_Ausgabepfad, Me.Page_Zusammenfassung}
        '
        'frmAssiHerausgabe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 410)
        Me.Controls.Add(Me.Wizzard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiHerausgabe"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmAssiHerausgabe"
        Me.WizardContainer.ResumeLayout(False)
        CType(Me.Page_Modus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Modus.ResumeLayout(False)
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.KryptonGroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.Panel.ResumeLayout(False)
        Me.KryptonGroupBox1.Panel.PerformLayout()
        CType(Me.KryptonGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox1.ResumeLayout(False)
        CType(Me.Page_MTB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MTB.ResumeLayout(False)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.KryptonGroupBox19.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox19.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox19, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox19.ResumeLayout(False)
        CType(Me.KryptonGroupBox18.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox18.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox18, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox18.ResumeLayout(False)
        CType(Me.Page_MonitoringUGs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MonitoringUGs.ResumeLayout(False)
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.KryptonGroupBox17.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox17.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox17, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox17.ResumeLayout(False)
        CType(Me.Page_Geometriequelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Geometriequelle.ResumeLayout(False)
        CType(Me.KryptonPanel11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel11.ResumeLayout(False)
        CType(Me.KryptonGroupBox20.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox20.Panel.ResumeLayout(False)
        Me.KryptonGroupBox20.Panel.PerformLayout()
        CType(Me.KryptonGroupBox20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox20.ResumeLayout(False)
        CType(Me.Page_Shape_Datei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Shape_Datei.ResumeLayout(False)
        CType(Me.KryptonPanel10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel10.ResumeLayout(False)
        CType(Me.KryptonGroupBox16.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox16.Panel.ResumeLayout(False)
        Me.KryptonGroupBox16.Panel.PerformLayout()
        CType(Me.KryptonGroupBox16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox16.ResumeLayout(False)
        CType(Me.KryptonGroupBox15.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox15.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox15.ResumeLayout(False)
        CType(Me.Page_Shape_Feld_Wert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Shape_Feld_Wert.ResumeLayout(False)
        CType(Me.KryptonPanel9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel9.ResumeLayout(False)
        CType(Me.KryptonGroupBox14.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox14.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox14.ResumeLayout(False)
        CType(Me.Page_RaemlicherFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_RaemlicherFilter.ResumeLayout(False)
        CType(Me.KryptonPanel12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel12.ResumeLayout(False)
        CType(Me.KryptonGroupBox21.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox21.Panel.ResumeLayout(False)
        Me.KryptonGroupBox21.Panel.PerformLayout()
        CType(Me.KryptonGroupBox21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox21.ResumeLayout(False)
        CType(Me.Page_Puffer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Puffer.ResumeLayout(False)
        CType(Me.KryptonPanel8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel8.ResumeLayout(False)
        CType(Me.KryptonGroupBox13.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox13.Panel.ResumeLayout(False)
        Me.KryptonGroupBox13.Panel.PerformLayout()
        CType(Me.KryptonGroupBox13, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox13.ResumeLayout(False)
        CType(Me.Page_MonitoringArtenModus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MonitoringArtenModus.ResumeLayout(False)
        CType(Me.KryptonPanel7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel7.ResumeLayout(False)
        CType(Me.KryptonGroupBox12.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox12.Panel.ResumeLayout(False)
        Me.KryptonGroupBox12.Panel.PerformLayout()
        CType(Me.KryptonGroupBox12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox12.ResumeLayout(False)
        CType(Me.Page_MonitoringArten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MonitoringArten.ResumeLayout(False)
        CType(Me.KryptonPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel6.ResumeLayout(False)
        CType(Me.KryptonGroupBox11.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox11.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox11.ResumeLayout(False)
        CType(Me.Page_Artenauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Artenauswahl.ResumeLayout(False)
        CType(Me.KryptonPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel5.ResumeLayout(False)
        CType(Me.KryptonGroupBox8.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox8.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox8.ResumeLayout(False)
        CType(Me.KryptonGroupBox9.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox9.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox9.ResumeLayout(False)
        CType(Me.KryptonGroupBox10.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox10.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox10.ResumeLayout(False)
        CType(Me.Page_Eigenschaften, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Eigenschaften.ResumeLayout(False)
        CType(Me.KryptonPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel4.ResumeLayout(False)
        CType(Me.KryptonGroupBox7.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox7.Panel.ResumeLayout(False)
        Me.KryptonGroupBox7.Panel.PerformLayout()
        CType(Me.KryptonGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox7.ResumeLayout(False)
        CType(Me.KryptonGroupBox6.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox6.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox6.ResumeLayout(False)
        CType(Me.Page_MonitoringEigenschaften, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MonitoringEigenschaften.ResumeLayout(False)
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        CType(Me.KryptonGroupBox4.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox4.ResumeLayout(False)
        CType(Me.KryptonGroupBox5.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox5.Panel.ResumeLayout(False)
        Me.KryptonGroupBox5.Panel.PerformLayout()
        CType(Me.KryptonGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox5.ResumeLayout(False)
        CType(Me.Page_Ausgabepfad, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Ausgabepfad.ResumeLayout(False)
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        CType(Me.KryptonGroupBox3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.Panel.ResumeLayout(False)
        Me.KryptonGroupBox3.Panel.PerformLayout()
        CType(Me.KryptonGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox3.ResumeLayout(False)
        CType(Me.Page_Zusammenfassung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Zusammenfassung.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonGroupBox2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.Panel.ResumeLayout(False)
        CType(Me.KryptonGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroupBox2.ResumeLayout(False)
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel.ResumeLayout(False)
        Me.GradientPanel.PerformLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Wizzard.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Wizzard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wizzard.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
