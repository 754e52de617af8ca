<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlBirdBase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlBirdBase))
        Me.PanelMain = New System.Windows.Forms.Panel()
        Me.GroupPanel = New System.Windows.Forms.Panel()
        Me.chkUseAbgeschriebenRingserie = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseAbgeschriebenBeobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseBirdBaseMode_BStatus_2 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseBirdBaseMode_Beobachter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonHeader3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.chkShowVectorAsGrad = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowVectorAsMeter = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkShowKreisOnReferenzort = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.lblTextEditor = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtPfadEditor = New NORNERIO.Standard.Controls.Eingabe()
        Me.chkUpdateKorrekturData = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkUseKAForNotHomeZentralen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonHeader2 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.txtPfadImporte = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblPfadImporte = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtPfadBriefe = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblPfadBriefe = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonHeader1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtPraefixWiederfundNotHome = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtPraefixWiederfundHome = New NORNERIO.Standard.Controls.Eingabe()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtPraefixBeringungNotHome = New NORNERIO.Standard.Controls.Eingabe()
        Me.lblBeringer = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtPraefixBeringungHome = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboBeobachter = New NORNERIO.Standard.Controls.FilterTextBox()
        Me.Header1 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.Header3 = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.PanelMain.SuspendLayout()
        Me.GroupPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelMain
        '
        Me.PanelMain.AutoScroll = True
        Me.PanelMain.Controls.Add(Me.GroupPanel)
        Me.PanelMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMain.Location = New System.Drawing.Point(0, 0)
        Me.PanelMain.Name = "PanelMain"
        Me.PanelMain.Size = New System.Drawing.Size(767, 754)
        Me.PanelMain.TabIndex = 41
        '
        'GroupPanel
        '
        Me.GroupPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel.Controls.Add(Me.chkUseAbgeschriebenRingserie)
        Me.GroupPanel.Controls.Add(Me.chkUseAbgeschriebenBeobachter)
        Me.GroupPanel.Controls.Add(Me.chkUseBirdBaseMode_BStatus_2)
        Me.GroupPanel.Controls.Add(Me.chkUseBirdBaseMode_Beobachter)
        Me.GroupPanel.Controls.Add(Me.KryptonHeader3)
        Me.GroupPanel.Controls.Add(Me.chkShowVectorAsGrad)
        Me.GroupPanel.Controls.Add(Me.chkShowVectorAsMeter)
        Me.GroupPanel.Controls.Add(Me.chkShowKreisOnReferenzort)
        Me.GroupPanel.Controls.Add(Me.lblTextEditor)
        Me.GroupPanel.Controls.Add(Me.txtPfadEditor)
        Me.GroupPanel.Controls.Add(Me.chkUpdateKorrekturData)
        Me.GroupPanel.Controls.Add(Me.chkUseKAForNotHomeZentralen)
        Me.GroupPanel.Controls.Add(Me.KryptonHeader2)
        Me.GroupPanel.Controls.Add(Me.txtPfadImporte)
        Me.GroupPanel.Controls.Add(Me.lblPfadImporte)
        Me.GroupPanel.Controls.Add(Me.txtPfadBriefe)
        Me.GroupPanel.Controls.Add(Me.lblPfadBriefe)
        Me.GroupPanel.Controls.Add(Me.KryptonHeader1)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel4)
        Me.GroupPanel.Controls.Add(Me.txtPraefixWiederfundNotHome)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel3)
        Me.GroupPanel.Controls.Add(Me.txtPraefixWiederfundHome)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel2)
        Me.GroupPanel.Controls.Add(Me.txtPraefixBeringungNotHome)
        Me.GroupPanel.Controls.Add(Me.lblBeringer)
        Me.GroupPanel.Controls.Add(Me.KryptonLabel1)
        Me.GroupPanel.Controls.Add(Me.txtPraefixBeringungHome)
        Me.GroupPanel.Controls.Add(Me.cboBeobachter)
        Me.GroupPanel.Controls.Add(Me.Header1)
        Me.GroupPanel.Controls.Add(Me.Header3)
        Me.GroupPanel.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel.Name = "GroupPanel"
        Me.GroupPanel.Size = New System.Drawing.Size(767, 745)
        Me.GroupPanel.TabIndex = 43
        '
        'chkUseAbgeschriebenRingserie
        '
        Me.chkUseAbgeschriebenRingserie.Location = New System.Drawing.Point(20, 602)
        Me.chkUseAbgeschriebenRingserie.Name = "chkUseAbgeschriebenRingserie"
        Me.chkUseAbgeschriebenRingserie.Size = New System.Drawing.Size(374, 20)
        Me.chkUseAbgeschriebenRingserie.TabIndex = 15
        Me.chkUseAbgeschriebenRingserie.Values.Text = "Abgeschriebene Ringe in der Ringliste für die Zentrale aufführen"
        '
        'chkUseAbgeschriebenBeobachter
        '
        Me.chkUseAbgeschriebenBeobachter.Location = New System.Drawing.Point(20, 576)
        Me.chkUseAbgeschriebenBeobachter.Name = "chkUseAbgeschriebenBeobachter"
        Me.chkUseAbgeschriebenBeobachter.Size = New System.Drawing.Size(379, 20)
        Me.chkUseAbgeschriebenBeobachter.TabIndex = 14
        Me.chkUseAbgeschriebenBeobachter.Values.Text = "Abgeschriebene Ringe in der Ringliste für den Beringer aufführen"
        '
        'chkUseBirdBaseMode_BStatus_2
        '
        Me.chkUseBirdBaseMode_BStatus_2.Location = New System.Drawing.Point(20, 716)
        Me.chkUseBirdBaseMode_BStatus_2.Name = "chkUseBirdBaseMode_BStatus_2"
        Me.chkUseBirdBaseMode_BStatus_2.Size = New System.Drawing.Size(78, 20)
        Me.chkUseBirdBaseMode_BStatus_2.TabIndex = 17
        Me.chkUseBirdBaseMode_BStatus_2.Values.Text = "Brutstatus"
        '
        'chkUseBirdBaseMode_Beobachter
        '
        Me.chkUseBirdBaseMode_Beobachter.Location = New System.Drawing.Point(20, 690)
        Me.chkUseBirdBaseMode_Beobachter.Name = "chkUseBirdBaseMode_Beobachter"
        Me.chkUseBirdBaseMode_Beobachter.Size = New System.Drawing.Size(171, 20)
        Me.chkUseBirdBaseMode_Beobachter.TabIndex = 16
        Me.chkUseBirdBaseMode_Beobachter.Values.Text = "Beringer / Finder / Zentrale"
        '
        'KryptonHeader3
        '
        Me.KryptonHeader3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeader3.AutoSize = False
        Me.KryptonHeader3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader3.Location = New System.Drawing.Point(0, 654)
        Me.KryptonHeader3.Name = "KryptonHeader3"
        Me.KryptonHeader3.Size = New System.Drawing.Size(767, 30)
        Me.KryptonHeader3.TabIndex = 69
        Me.KryptonHeader3.TabStop = False
        Me.KryptonHeader3.Values.Description = ""
        Me.KryptonHeader3.Values.Heading = "Verhalten von Auswahllisten: BirdBase individuelle Einstellungen verwenden"
        Me.KryptonHeader3.Values.Image = Nothing
        '
        'chkShowVectorAsGrad
        '
        Me.chkShowVectorAsGrad.Location = New System.Drawing.Point(20, 498)
        Me.chkShowVectorAsGrad.Name = "chkShowVectorAsGrad"
        Me.chkShowVectorAsGrad.Size = New System.Drawing.Size(250, 20)
        Me.chkShowVectorAsGrad.TabIndex = 11
        Me.chkShowVectorAsGrad.Values.Text = "Vektorangabe: Richtung in Grad anzeigen"
        '
        'chkShowVectorAsMeter
        '
        Me.chkShowVectorAsMeter.Location = New System.Drawing.Point(20, 472)
        Me.chkShowVectorAsMeter.Name = "chkShowVectorAsMeter"
        Me.chkShowVectorAsMeter.Size = New System.Drawing.Size(275, 20)
        Me.chkShowVectorAsMeter.TabIndex = 10
        Me.chkShowVectorAsMeter.Values.Text = "Vektorangabe: Entfernung in Metern anzeigen"
        '
        'chkShowKreisOnReferenzort
        '
        Me.chkShowKreisOnReferenzort.Location = New System.Drawing.Point(20, 550)
        Me.chkShowKreisOnReferenzort.Name = "chkShowKreisOnReferenzort"
        Me.chkShowKreisOnReferenzort.Size = New System.Drawing.Size(290, 20)
        Me.chkShowKreisOnReferenzort.TabIndex = 13
        Me.chkShowKreisOnReferenzort.Values.Text = "Kreis-/Euring-Zuordnung beim Fundort anzeigen"
        '
        'lblTextEditor
        '
        Me.lblTextEditor.Location = New System.Drawing.Point(20, 354)
        Me.lblTextEditor.Name = "lblTextEditor"
        Me.lblTextEditor.Size = New System.Drawing.Size(119, 20)
        Me.lblTextEditor.TabIndex = 68
        Me.lblTextEditor.Values.Text = "Externer Text-Editor"
        '
        'txtPfadEditor
        '
        Me.txtPfadEditor.AllowedChars = ""
        Me.txtPfadEditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPfadEditor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPfadEditor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPfadEditor.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPfadEditor.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPfadEditor.ButtonImageUser = Nothing
        Me.txtPfadEditor.ButtonTabStop = False
        Me.txtPfadEditor.ButtonToolTip = ""
        Me.txtPfadEditor.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPfadEditor.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtPfadEditor.ContextMenuInt = Nothing
        Me.txtPfadEditor.DisplayMember = ""
        Me.txtPfadEditor.DisplayText = ""
        Me.txtPfadEditor.DropDownWidth = 80
        Me.txtPfadEditor.EingabeToolTip = ""
        Me.txtPfadEditor.Einheit = "Label1"
        Me.txtPfadEditor.EinheitWidth = 30
        Me.txtPfadEditor.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPfadEditor.FileDialog_FilterIndex = 1
        Me.txtPfadEditor.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPfadEditor.FileDialog_ShowNewFolderButton = True
        Me.txtPfadEditor.ForeColor = System.Drawing.Color.Coral
        Me.txtPfadEditor.IsButtonEnabled = True
        Me.txtPfadEditor.IsButtonVisible = True
        Me.txtPfadEditor.IsCheckForDistinctValues = True
        Me.txtPfadEditor.IsCheckForListItems = False
        Me.txtPfadEditor.IsDisableEvents = False
        Me.txtPfadEditor.IsEinheitVisible = False
        Me.txtPfadEditor.IsLabelBold = False
        Me.txtPfadEditor.IsLabelVisible = False
        Me.txtPfadEditor.IsMultiLine = False
        Me.txtPfadEditor.IsReadOnly = False
        Me.txtPfadEditor.IsShowActiveBackColor = False
        Me.txtPfadEditor.IsShowReadOnlyBackColor = True
        Me.txtPfadEditor.IsSorted = True
        Me.txtPfadEditor.IsUseAdjustWidthComboBox = True
        Me.txtPfadEditor.Label = "Label1"
        Me.txtPfadEditor.LabelWidth = 120
        Me.txtPfadEditor.Location = New System.Drawing.Point(285, 354)
        Me.txtPfadEditor.MaxLength = 32767
        Me.txtPfadEditor.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPfadEditor.Name = "txtPfadEditor"
        Me.txtPfadEditor.OLEDBConnection = Nothing
        Me.txtPfadEditor.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPfadEditor.SelectOnFocus = True
        Me.txtPfadEditor.SelectSQL = ""
        Me.txtPfadEditor.Size = New System.Drawing.Size(463, 21)
        Me.txtPfadEditor.TabIndex = 7
        Me.txtPfadEditor.TagExt = Nothing
        Me.txtPfadEditor.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPfadEditor.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPfadEditor.TextBackColor = System.Drawing.Color.White
        Me.txtPfadEditor.TextBorderColor = Nothing
        Me.txtPfadEditor.TextColor = System.Drawing.Color.Black
        Me.txtPfadEditor.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPfadEditor.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPfadEditor.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPfadEditor.Value = ""
        Me.txtPfadEditor.ValueMember = ""
        '
        'chkUpdateKorrekturData
        '
        Me.chkUpdateKorrekturData.Location = New System.Drawing.Point(20, 524)
        Me.chkUpdateKorrekturData.Name = "chkUpdateKorrekturData"
        Me.chkUpdateKorrekturData.Size = New System.Drawing.Size(400, 20)
        Me.chkUpdateKorrekturData.TabIndex = 12
        Me.chkUpdateKorrekturData.Values.Text = "Korrekturinformationen beim Öffnen einer Ringnummer aktualisieren"
        '
        'chkUseKAForNotHomeZentralen
        '
        Me.chkUseKAForNotHomeZentralen.Location = New System.Drawing.Point(20, 446)
        Me.chkUseKAForNotHomeZentralen.Name = "chkUseKAForNotHomeZentralen"
        Me.chkUseKAForNotHomeZentralen.Size = New System.Drawing.Size(446, 20)
        Me.chkUseKAForNotHomeZentralen.TabIndex = 8
        Me.chkUseKAForNotHomeZentralen.Values.Text = "Keine Ringserien für ausländische Zentralen verwenden (»K.A.« als Platzhalter)"
        '
        'KryptonHeader2
        '
        Me.KryptonHeader2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeader2.AutoSize = False
        Me.KryptonHeader2.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader2.Location = New System.Drawing.Point(0, 408)
        Me.KryptonHeader2.Name = "KryptonHeader2"
        Me.KryptonHeader2.Size = New System.Drawing.Size(767, 30)
        Me.KryptonHeader2.TabIndex = 54
        Me.KryptonHeader2.TabStop = False
        Me.KryptonHeader2.Values.Description = ""
        Me.KryptonHeader2.Values.Heading = "Weitere Optionen"
        Me.KryptonHeader2.Values.Image = Nothing
        '
        'txtPfadImporte
        '
        Me.txtPfadImporte.AllowedChars = ""
        Me.txtPfadImporte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPfadImporte.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPfadImporte.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPfadImporte.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPfadImporte.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPfadImporte.ButtonImageUser = Nothing
        Me.txtPfadImporte.ButtonTabStop = False
        Me.txtPfadImporte.ButtonToolTip = ""
        Me.txtPfadImporte.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPfadImporte.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtPfadImporte.ContextMenuInt = Nothing
        Me.txtPfadImporte.DisplayMember = ""
        Me.txtPfadImporte.DisplayText = ""
        Me.txtPfadImporte.DropDownWidth = 80
        Me.txtPfadImporte.EingabeToolTip = ""
        Me.txtPfadImporte.Einheit = "Label1"
        Me.txtPfadImporte.EinheitWidth = 30
        Me.txtPfadImporte.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPfadImporte.FileDialog_FilterIndex = 1
        Me.txtPfadImporte.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPfadImporte.FileDialog_ShowNewFolderButton = True
        Me.txtPfadImporte.ForeColor = System.Drawing.Color.Coral
        Me.txtPfadImporte.IsButtonEnabled = True
        Me.txtPfadImporte.IsButtonVisible = True
        Me.txtPfadImporte.IsCheckForDistinctValues = True
        Me.txtPfadImporte.IsCheckForListItems = False
        Me.txtPfadImporte.IsDisableEvents = False
        Me.txtPfadImporte.IsEinheitVisible = False
        Me.txtPfadImporte.IsLabelBold = False
        Me.txtPfadImporte.IsLabelVisible = False
        Me.txtPfadImporte.IsMultiLine = False
        Me.txtPfadImporte.IsReadOnly = False
        Me.txtPfadImporte.IsShowActiveBackColor = False
        Me.txtPfadImporte.IsShowReadOnlyBackColor = True
        Me.txtPfadImporte.IsSorted = True
        Me.txtPfadImporte.IsUseAdjustWidthComboBox = True
        Me.txtPfadImporte.Label = "Label1"
        Me.txtPfadImporte.LabelWidth = 120
        Me.txtPfadImporte.Location = New System.Drawing.Point(285, 327)
        Me.txtPfadImporte.MaxLength = 32767
        Me.txtPfadImporte.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPfadImporte.Name = "txtPfadImporte"
        Me.txtPfadImporte.OLEDBConnection = Nothing
        Me.txtPfadImporte.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPfadImporte.SelectOnFocus = True
        Me.txtPfadImporte.SelectSQL = ""
        Me.txtPfadImporte.Size = New System.Drawing.Size(463, 21)
        Me.txtPfadImporte.TabIndex = 6
        Me.txtPfadImporte.TagExt = Nothing
        Me.txtPfadImporte.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPfadImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPfadImporte.TextBackColor = System.Drawing.Color.White
        Me.txtPfadImporte.TextBorderColor = Nothing
        Me.txtPfadImporte.TextColor = System.Drawing.Color.Black
        Me.txtPfadImporte.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPfadImporte.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPfadImporte.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPfadImporte.Value = ""
        Me.txtPfadImporte.ValueMember = ""
        '
        'lblPfadImporte
        '
        Me.lblPfadImporte.Location = New System.Drawing.Point(20, 327)
        Me.lblPfadImporte.Name = "lblPfadImporte"
        Me.lblPfadImporte.Size = New System.Drawing.Size(137, 20)
        Me.lblPfadImporte.TabIndex = 52
        Me.lblPfadImporte.Values.Text = "Verzeichnis für Importe"
        '
        'txtPfadBriefe
        '
        Me.txtPfadBriefe.AllowedChars = ""
        Me.txtPfadBriefe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPfadBriefe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPfadBriefe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPfadBriefe.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPfadBriefe.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPfadBriefe.ButtonImageUser = Nothing
        Me.txtPfadBriefe.ButtonTabStop = False
        Me.txtPfadBriefe.ButtonToolTip = ""
        Me.txtPfadBriefe.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPfadBriefe.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtPfadBriefe.ContextMenuInt = Nothing
        Me.txtPfadBriefe.DisplayMember = ""
        Me.txtPfadBriefe.DisplayText = ""
        Me.txtPfadBriefe.DropDownWidth = 80
        Me.txtPfadBriefe.EingabeToolTip = ""
        Me.txtPfadBriefe.Einheit = "Label1"
        Me.txtPfadBriefe.EinheitWidth = 30
        Me.txtPfadBriefe.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPfadBriefe.FileDialog_FilterIndex = 1
        Me.txtPfadBriefe.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPfadBriefe.FileDialog_ShowNewFolderButton = True
        Me.txtPfadBriefe.ForeColor = System.Drawing.Color.Coral
        Me.txtPfadBriefe.IsButtonEnabled = True
        Me.txtPfadBriefe.IsButtonVisible = True
        Me.txtPfadBriefe.IsCheckForDistinctValues = True
        Me.txtPfadBriefe.IsCheckForListItems = False
        Me.txtPfadBriefe.IsDisableEvents = False
        Me.txtPfadBriefe.IsEinheitVisible = False
        Me.txtPfadBriefe.IsLabelBold = False
        Me.txtPfadBriefe.IsLabelVisible = False
        Me.txtPfadBriefe.IsMultiLine = False
        Me.txtPfadBriefe.IsReadOnly = False
        Me.txtPfadBriefe.IsShowActiveBackColor = False
        Me.txtPfadBriefe.IsShowReadOnlyBackColor = True
        Me.txtPfadBriefe.IsSorted = True
        Me.txtPfadBriefe.IsUseAdjustWidthComboBox = True
        Me.txtPfadBriefe.Label = "Label1"
        Me.txtPfadBriefe.LabelWidth = 120
        Me.txtPfadBriefe.Location = New System.Drawing.Point(285, 300)
        Me.txtPfadBriefe.MaxLength = 32767
        Me.txtPfadBriefe.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPfadBriefe.Name = "txtPfadBriefe"
        Me.txtPfadBriefe.OLEDBConnection = Nothing
        Me.txtPfadBriefe.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPfadBriefe.SelectOnFocus = True
        Me.txtPfadBriefe.SelectSQL = ""
        Me.txtPfadBriefe.Size = New System.Drawing.Size(463, 21)
        Me.txtPfadBriefe.TabIndex = 5
        Me.txtPfadBriefe.TagExt = Nothing
        Me.txtPfadBriefe.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPfadBriefe.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPfadBriefe.TextBackColor = System.Drawing.Color.White
        Me.txtPfadBriefe.TextBorderColor = Nothing
        Me.txtPfadBriefe.TextColor = System.Drawing.Color.Black
        Me.txtPfadBriefe.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPfadBriefe.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPfadBriefe.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPfadBriefe.Value = ""
        Me.txtPfadBriefe.ValueMember = ""
        '
        'lblPfadBriefe
        '
        Me.lblPfadBriefe.Location = New System.Drawing.Point(20, 300)
        Me.lblPfadBriefe.Name = "lblPfadBriefe"
        Me.lblPfadBriefe.Size = New System.Drawing.Size(125, 20)
        Me.lblPfadBriefe.TabIndex = 50
        Me.lblPfadBriefe.Values.Text = "Verzeichnis für Briefe"
        '
        'KryptonHeader1
        '
        Me.KryptonHeader1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeader1.AutoSize = False
        Me.KryptonHeader1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeader1.Location = New System.Drawing.Point(0, 264)
        Me.KryptonHeader1.Name = "KryptonHeader1"
        Me.KryptonHeader1.Size = New System.Drawing.Size(767, 30)
        Me.KryptonHeader1.TabIndex = 49
        Me.KryptonHeader1.TabStop = False
        Me.KryptonHeader1.Values.Description = ""
        Me.KryptonHeader1.Values.Heading = "Datenverzeichnisse & Pfade"
        Me.KryptonHeader1.Values.Image = Nothing
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(20, 211)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(125, 20)
        Me.KryptonLabel4.TabIndex = 48
        Me.KryptonLabel4.Values.Text = "Wiederfund, Ausland"
        '
        'txtPraefixWiederfundNotHome
        '
        Me.txtPraefixWiederfundNotHome.AllowedChars = ""
        Me.txtPraefixWiederfundNotHome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPraefixWiederfundNotHome.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPraefixWiederfundNotHome.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPraefixWiederfundNotHome.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPraefixWiederfundNotHome.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPraefixWiederfundNotHome.ButtonImageUser = Nothing
        Me.txtPraefixWiederfundNotHome.ButtonTabStop = False
        Me.txtPraefixWiederfundNotHome.ButtonToolTip = ""
        Me.txtPraefixWiederfundNotHome.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPraefixWiederfundNotHome.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtPraefixWiederfundNotHome.ContextMenuInt = Nothing
        Me.txtPraefixWiederfundNotHome.DisplayMember = ""
        Me.txtPraefixWiederfundNotHome.DisplayText = ""
        Me.txtPraefixWiederfundNotHome.DropDownWidth = 80
        Me.txtPraefixWiederfundNotHome.EingabeToolTip = ""
        Me.txtPraefixWiederfundNotHome.Einheit = "Label1"
        Me.txtPraefixWiederfundNotHome.EinheitWidth = 30
        Me.txtPraefixWiederfundNotHome.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPraefixWiederfundNotHome.FileDialog_FilterIndex = 1
        Me.txtPraefixWiederfundNotHome.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPraefixWiederfundNotHome.FileDialog_ShowNewFolderButton = True
        Me.txtPraefixWiederfundNotHome.ForeColor = System.Drawing.Color.Coral
        Me.txtPraefixWiederfundNotHome.IsButtonEnabled = True
        Me.txtPraefixWiederfundNotHome.IsButtonVisible = False
        Me.txtPraefixWiederfundNotHome.IsCheckForDistinctValues = True
        Me.txtPraefixWiederfundNotHome.IsCheckForListItems = False
        Me.txtPraefixWiederfundNotHome.IsDisableEvents = False
        Me.txtPraefixWiederfundNotHome.IsEinheitVisible = False
        Me.txtPraefixWiederfundNotHome.IsLabelBold = False
        Me.txtPraefixWiederfundNotHome.IsLabelVisible = False
        Me.txtPraefixWiederfundNotHome.IsMultiLine = False
        Me.txtPraefixWiederfundNotHome.IsReadOnly = False
        Me.txtPraefixWiederfundNotHome.IsShowActiveBackColor = False
        Me.txtPraefixWiederfundNotHome.IsShowReadOnlyBackColor = True
        Me.txtPraefixWiederfundNotHome.IsSorted = True
        Me.txtPraefixWiederfundNotHome.IsUseAdjustWidthComboBox = True
        Me.txtPraefixWiederfundNotHome.Label = ""
        Me.txtPraefixWiederfundNotHome.LabelWidth = 120
        Me.txtPraefixWiederfundNotHome.Location = New System.Drawing.Point(285, 210)
        Me.txtPraefixWiederfundNotHome.MaxLength = 10
        Me.txtPraefixWiederfundNotHome.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPraefixWiederfundNotHome.Name = "txtPraefixWiederfundNotHome"
        Me.txtPraefixWiederfundNotHome.OLEDBConnection = Nothing
        Me.txtPraefixWiederfundNotHome.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPraefixWiederfundNotHome.SelectOnFocus = True
        Me.txtPraefixWiederfundNotHome.SelectSQL = ""
        Me.txtPraefixWiederfundNotHome.Size = New System.Drawing.Size(463, 21)
        Me.txtPraefixWiederfundNotHome.TabIndex = 4
        Me.txtPraefixWiederfundNotHome.TagExt = Nothing
        Me.txtPraefixWiederfundNotHome.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPraefixWiederfundNotHome.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPraefixWiederfundNotHome.TextBackColor = System.Drawing.Color.White
        Me.txtPraefixWiederfundNotHome.TextBorderColor = Nothing
        Me.txtPraefixWiederfundNotHome.TextColor = System.Drawing.Color.Black
        Me.txtPraefixWiederfundNotHome.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPraefixWiederfundNotHome.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPraefixWiederfundNotHome.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPraefixWiederfundNotHome.Value = ""
        Me.txtPraefixWiederfundNotHome.ValueMember = ""
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(20, 184)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(163, 20)
        Me.KryptonLabel3.TabIndex = 46
        Me.KryptonLabel3.Values.Text = "Wiederfund, Heimatzentrale"
        '
        'txtPraefixWiederfundHome
        '
        Me.txtPraefixWiederfundHome.AllowedChars = ""
        Me.txtPraefixWiederfundHome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPraefixWiederfundHome.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPraefixWiederfundHome.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPraefixWiederfundHome.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPraefixWiederfundHome.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPraefixWiederfundHome.ButtonImageUser = Nothing
        Me.txtPraefixWiederfundHome.ButtonTabStop = False
        Me.txtPraefixWiederfundHome.ButtonToolTip = ""
        Me.txtPraefixWiederfundHome.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPraefixWiederfundHome.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtPraefixWiederfundHome.ContextMenuInt = Nothing
        Me.txtPraefixWiederfundHome.DisplayMember = ""
        Me.txtPraefixWiederfundHome.DisplayText = ""
        Me.txtPraefixWiederfundHome.DropDownWidth = 80
        Me.txtPraefixWiederfundHome.EingabeToolTip = ""
        Me.txtPraefixWiederfundHome.Einheit = "Label1"
        Me.txtPraefixWiederfundHome.EinheitWidth = 30
        Me.txtPraefixWiederfundHome.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPraefixWiederfundHome.FileDialog_FilterIndex = 1
        Me.txtPraefixWiederfundHome.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPraefixWiederfundHome.FileDialog_ShowNewFolderButton = True
        Me.txtPraefixWiederfundHome.ForeColor = System.Drawing.Color.Coral
        Me.txtPraefixWiederfundHome.IsButtonEnabled = True
        Me.txtPraefixWiederfundHome.IsButtonVisible = False
        Me.txtPraefixWiederfundHome.IsCheckForDistinctValues = True
        Me.txtPraefixWiederfundHome.IsCheckForListItems = False
        Me.txtPraefixWiederfundHome.IsDisableEvents = False
        Me.txtPraefixWiederfundHome.IsEinheitVisible = False
        Me.txtPraefixWiederfundHome.IsLabelBold = False
        Me.txtPraefixWiederfundHome.IsLabelVisible = False
        Me.txtPraefixWiederfundHome.IsMultiLine = False
        Me.txtPraefixWiederfundHome.IsReadOnly = False
        Me.txtPraefixWiederfundHome.IsShowActiveBackColor = False
        Me.txtPraefixWiederfundHome.IsShowReadOnlyBackColor = True
        Me.txtPraefixWiederfundHome.IsSorted = True
        Me.txtPraefixWiederfundHome.IsUseAdjustWidthComboBox = True
        Me.txtPraefixWiederfundHome.Label = ""
        Me.txtPraefixWiederfundHome.LabelWidth = 120
        Me.txtPraefixWiederfundHome.Location = New System.Drawing.Point(285, 183)
        Me.txtPraefixWiederfundHome.MaxLength = 10
        Me.txtPraefixWiederfundHome.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPraefixWiederfundHome.Name = "txtPraefixWiederfundHome"
        Me.txtPraefixWiederfundHome.OLEDBConnection = Nothing
        Me.txtPraefixWiederfundHome.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPraefixWiederfundHome.SelectOnFocus = True
        Me.txtPraefixWiederfundHome.SelectSQL = ""
        Me.txtPraefixWiederfundHome.Size = New System.Drawing.Size(463, 21)
        Me.txtPraefixWiederfundHome.TabIndex = 3
        Me.txtPraefixWiederfundHome.TagExt = Nothing
        Me.txtPraefixWiederfundHome.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPraefixWiederfundHome.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPraefixWiederfundHome.TextBackColor = System.Drawing.Color.White
        Me.txtPraefixWiederfundHome.TextBorderColor = Nothing
        Me.txtPraefixWiederfundHome.TextColor = System.Drawing.Color.Black
        Me.txtPraefixWiederfundHome.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPraefixWiederfundHome.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPraefixWiederfundHome.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPraefixWiederfundHome.Value = ""
        Me.txtPraefixWiederfundHome.ValueMember = ""
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(20, 157)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(117, 20)
        Me.KryptonLabel2.TabIndex = 44
        Me.KryptonLabel2.Values.Text = "Beringung, Ausland"
        '
        'txtPraefixBeringungNotHome
        '
        Me.txtPraefixBeringungNotHome.AllowedChars = ""
        Me.txtPraefixBeringungNotHome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPraefixBeringungNotHome.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPraefixBeringungNotHome.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPraefixBeringungNotHome.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPraefixBeringungNotHome.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPraefixBeringungNotHome.ButtonImageUser = Nothing
        Me.txtPraefixBeringungNotHome.ButtonTabStop = False
        Me.txtPraefixBeringungNotHome.ButtonToolTip = ""
        Me.txtPraefixBeringungNotHome.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPraefixBeringungNotHome.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtPraefixBeringungNotHome.ContextMenuInt = Nothing
        Me.txtPraefixBeringungNotHome.DisplayMember = ""
        Me.txtPraefixBeringungNotHome.DisplayText = ""
        Me.txtPraefixBeringungNotHome.DropDownWidth = 80
        Me.txtPraefixBeringungNotHome.EingabeToolTip = ""
        Me.txtPraefixBeringungNotHome.Einheit = "Label1"
        Me.txtPraefixBeringungNotHome.EinheitWidth = 30
        Me.txtPraefixBeringungNotHome.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPraefixBeringungNotHome.FileDialog_FilterIndex = 1
        Me.txtPraefixBeringungNotHome.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPraefixBeringungNotHome.FileDialog_ShowNewFolderButton = True
        Me.txtPraefixBeringungNotHome.ForeColor = System.Drawing.Color.Coral
        Me.txtPraefixBeringungNotHome.IsButtonEnabled = True
        Me.txtPraefixBeringungNotHome.IsButtonVisible = False
        Me.txtPraefixBeringungNotHome.IsCheckForDistinctValues = True
        Me.txtPraefixBeringungNotHome.IsCheckForListItems = False
        Me.txtPraefixBeringungNotHome.IsDisableEvents = False
        Me.txtPraefixBeringungNotHome.IsEinheitVisible = False
        Me.txtPraefixBeringungNotHome.IsLabelBold = False
        Me.txtPraefixBeringungNotHome.IsLabelVisible = False
        Me.txtPraefixBeringungNotHome.IsMultiLine = False
        Me.txtPraefixBeringungNotHome.IsReadOnly = False
        Me.txtPraefixBeringungNotHome.IsShowActiveBackColor = False
        Me.txtPraefixBeringungNotHome.IsShowReadOnlyBackColor = True
        Me.txtPraefixBeringungNotHome.IsSorted = True
        Me.txtPraefixBeringungNotHome.IsUseAdjustWidthComboBox = True
        Me.txtPraefixBeringungNotHome.Label = ""
        Me.txtPraefixBeringungNotHome.LabelWidth = 120
        Me.txtPraefixBeringungNotHome.Location = New System.Drawing.Point(285, 156)
        Me.txtPraefixBeringungNotHome.MaxLength = 10
        Me.txtPraefixBeringungNotHome.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPraefixBeringungNotHome.Name = "txtPraefixBeringungNotHome"
        Me.txtPraefixBeringungNotHome.OLEDBConnection = Nothing
        Me.txtPraefixBeringungNotHome.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPraefixBeringungNotHome.SelectOnFocus = True
        Me.txtPraefixBeringungNotHome.SelectSQL = ""
        Me.txtPraefixBeringungNotHome.Size = New System.Drawing.Size(463, 21)
        Me.txtPraefixBeringungNotHome.TabIndex = 2
        Me.txtPraefixBeringungNotHome.TagExt = Nothing
        Me.txtPraefixBeringungNotHome.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPraefixBeringungNotHome.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPraefixBeringungNotHome.TextBackColor = System.Drawing.Color.White
        Me.txtPraefixBeringungNotHome.TextBorderColor = Nothing
        Me.txtPraefixBeringungNotHome.TextColor = System.Drawing.Color.Black
        Me.txtPraefixBeringungNotHome.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPraefixBeringungNotHome.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPraefixBeringungNotHome.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPraefixBeringungNotHome.Value = ""
        Me.txtPraefixBeringungNotHome.ValueMember = ""
        '
        'lblBeringer
        '
        Me.lblBeringer.Location = New System.Drawing.Point(20, 39)
        Me.lblBeringer.Name = "lblBeringer"
        Me.lblBeringer.Size = New System.Drawing.Size(56, 20)
        Me.lblBeringer.TabIndex = 42
        Me.lblBeringer.Values.Text = "Beringer"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(20, 129)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(156, 20)
        Me.KryptonLabel1.TabIndex = 41
        Me.KryptonLabel1.Values.Text = "Beringung, Heimatzentrale"
        '
        'txtPraefixBeringungHome
        '
        Me.txtPraefixBeringungHome.AllowedChars = ""
        Me.txtPraefixBeringungHome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPraefixBeringungHome.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPraefixBeringungHome.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPraefixBeringungHome.BackGroundColor = System.Drawing.Color.Empty
        Me.txtPraefixBeringungHome.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtPraefixBeringungHome.ButtonImageUser = Nothing
        Me.txtPraefixBeringungHome.ButtonTabStop = False
        Me.txtPraefixBeringungHome.ButtonToolTip = ""
        Me.txtPraefixBeringungHome.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtPraefixBeringungHome.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.UseFirst
        Me.txtPraefixBeringungHome.ContextMenuInt = Nothing
        Me.txtPraefixBeringungHome.DisplayMember = ""
        Me.txtPraefixBeringungHome.DisplayText = ""
        Me.txtPraefixBeringungHome.DropDownWidth = 80
        Me.txtPraefixBeringungHome.EingabeToolTip = ""
        Me.txtPraefixBeringungHome.Einheit = "Label1"
        Me.txtPraefixBeringungHome.EinheitWidth = 30
        Me.txtPraefixBeringungHome.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtPraefixBeringungHome.FileDialog_FilterIndex = 1
        Me.txtPraefixBeringungHome.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtPraefixBeringungHome.FileDialog_ShowNewFolderButton = True
        Me.txtPraefixBeringungHome.ForeColor = System.Drawing.Color.Coral
        Me.txtPraefixBeringungHome.IsButtonEnabled = True
        Me.txtPraefixBeringungHome.IsButtonVisible = False
        Me.txtPraefixBeringungHome.IsCheckForDistinctValues = True
        Me.txtPraefixBeringungHome.IsCheckForListItems = False
        Me.txtPraefixBeringungHome.IsDisableEvents = False
        Me.txtPraefixBeringungHome.IsEinheitVisible = False
        Me.txtPraefixBeringungHome.IsLabelBold = False
        Me.txtPraefixBeringungHome.IsLabelVisible = False
        Me.txtPraefixBeringungHome.IsMultiLine = False
        Me.txtPraefixBeringungHome.IsReadOnly = False
        Me.txtPraefixBeringungHome.IsShowActiveBackColor = False
        Me.txtPraefixBeringungHome.IsShowReadOnlyBackColor = True
        Me.txtPraefixBeringungHome.IsSorted = True
        Me.txtPraefixBeringungHome.IsUseAdjustWidthComboBox = True
        Me.txtPraefixBeringungHome.Label = ""
        Me.txtPraefixBeringungHome.LabelWidth = 120
        Me.txtPraefixBeringungHome.Location = New System.Drawing.Point(285, 129)
        Me.txtPraefixBeringungHome.MaxLength = 10
        Me.txtPraefixBeringungHome.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPraefixBeringungHome.Name = "txtPraefixBeringungHome"
        Me.txtPraefixBeringungHome.OLEDBConnection = Nothing
        Me.txtPraefixBeringungHome.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtPraefixBeringungHome.SelectOnFocus = True
        Me.txtPraefixBeringungHome.SelectSQL = ""
        Me.txtPraefixBeringungHome.Size = New System.Drawing.Size(463, 21)
        Me.txtPraefixBeringungHome.TabIndex = 1
        Me.txtPraefixBeringungHome.TagExt = Nothing
        Me.txtPraefixBeringungHome.TextActiveBackColor = System.Drawing.Color.White
        Me.txtPraefixBeringungHome.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPraefixBeringungHome.TextBackColor = System.Drawing.Color.White
        Me.txtPraefixBeringungHome.TextBorderColor = Nothing
        Me.txtPraefixBeringungHome.TextColor = System.Drawing.Color.Black
        Me.txtPraefixBeringungHome.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtPraefixBeringungHome.TextReadOnlyColor = System.Drawing.Color.Gray
        Me.txtPraefixBeringungHome.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtPraefixBeringungHome.Value = ""
        Me.txtPraefixBeringungHome.ValueMember = ""
        '
        'cboBeobachter
        '
        Me.cboBeobachter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBeobachter.ButtonTabStop = False
        Me.cboBeobachter.ButtonToolTip = "Beringer suchen..."
        Me.cboBeobachter.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboBeobachter.DataFilter = ""
        Me.cboBeobachter.DataTable = Nothing
        Me.cboBeobachter.DataTableModus = NORNERIO.Standard.Controls.FilterTextBox.eDataTableModus.Filter
        Me.cboBeobachter.DisplayMember = ""
        Me.cboBeobachter.ExcludeSearchColumns = CType(resources.GetObject("cboBeobachter.ExcludeSearchColumns"),System.Collections.Generic.List(Of String))
        Me.cboBeobachter.InfoText = ""
        Me.cboBeobachter.IsButtonEnabled = True
        Me.cboBeobachter.IsClosePopupIfNone = True
        Me.cboBeobachter.IsLabelBold = False
        Me.cboBeobachter.IsLabelVisible = False
        Me.cboBeobachter.IsOpenPopupIfNone = True
        Me.cboBeobachter.IsReadOnly = False
        Me.cboBeobachter.IsResetTextOnValidate = True
        Me.cboBeobachter.IsShowActiveBackColor = False
        Me.cboBeobachter.IsShowAllIfNone = True
        Me.cboBeobachter.IsShowAllIfOnlyOneLeft = False
        Me.cboBeobachter.IsShowInfoTextTooltip = False
        Me.cboBeobachter.IsShowListToolTips = True
        Me.cboBeobachter.IsShowReadOnlyBackColor = True
        Me.cboBeobachter.IsSorted = True
        Me.cboBeobachter.Label = "Beobachter"
        Me.cboBeobachter.LabelWidth = 80
        Me.cboBeobachter.ListTimerInterval = 200
        Me.cboBeobachter.ListToolTipsDelay = 1000
        Me.cboBeobachter.ListToolTipsPositionDelta_X = 10
        Me.cboBeobachter.ListToolTipsPositionDelta_Y = 24
        Me.cboBeobachter.Location = New System.Drawing.Point(285, 39)
        Me.cboBeobachter.Margin = New System.Windows.Forms.Padding(1)
        Me.cboBeobachter.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboBeobachter.Name = "cboBeobachter"
        Me.cboBeobachter.OnlySearchColumns = CType(resources.GetObject("cboBeobachter.OnlySearchColumns"),System.Collections.Generic.List(Of String))
        Me.cboBeobachter.OwnerForm = Nothing
        Me.cboBeobachter.PopupMinimumWidth = 300
        Me.cboBeobachter.SearchInText = True
        Me.cboBeobachter.SearchInValueMember = True
        Me.cboBeobachter.SearchOnlyDisplayMember = False
        Me.cboBeobachter.SelectOnFocus = True
        Me.cboBeobachter.Size = New System.Drawing.Size(463, 21)
        Me.cboBeobachter.SortDirection = System.ComponentModel.ListSortDirection.Ascending
        Me.cboBeobachter.SortedColumn = ""
        Me.cboBeobachter.TabIndex = 0
        Me.cboBeobachter.TagExt = Nothing
        Me.cboBeobachter.TextActiveBackColor = System.Drawing.Color.White
        Me.cboBeobachter.TextBackColor = System.Drawing.Color.White
        Me.cboBeobachter.TextBorderColor = Nothing
        Me.cboBeobachter.TextColor = System.Drawing.Color.Black
        Me.cboBeobachter.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cboBeobachter.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboBeobachter.Ticks = 0L
        Me.cboBeobachter.Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
        Me.cboBeobachter.Value = ""
        Me.cboBeobachter.ValueMember = ""
        Me.cboBeobachter.VisibleColumns = CType(resources.GetObject("cboBeobachter.VisibleColumns"),System.Collections.Generic.List(Of String))
        Me.cboBeobachter.WatermarkText = ""
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.AutoSize = False
        Me.Header1.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header1.Location = New System.Drawing.Point(0, 3)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(767, 30)
        Me.Header1.TabIndex = 37
        Me.Header1.TabStop = False
        Me.Header1.Values.Description = ""
        Me.Header1.Values.Heading = "Optionen für die Erfassung"
        Me.Header1.Values.Image = Nothing
        '
        'Header3
        '
        Me.Header3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header3.AutoSize = False
        Me.Header3.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header3.Location = New System.Drawing.Point(0, 93)
        Me.Header3.Name = "Header3"
        Me.Header3.Size = New System.Drawing.Size(767, 30)
        Me.Header3.TabIndex = 39
        Me.Header3.TabStop = False
        Me.Header3.Values.Description = ""
        Me.Header3.Values.Heading = "Präfix für Vorgangsnummer (Aktenzeichen)"
        Me.Header3.Values.Image = Nothing
        '
        'ctlBirdBase
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.PanelMain)
        Me.Name = "ctlBirdBase"
        Me.Size = New System.Drawing.Size(767, 754)
        Me.PanelMain.ResumeLayout(false)
        Me.GroupPanel.ResumeLayout(false)
        Me.GroupPanel.PerformLayout
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents PanelMain As Panel
    Friend WithEvents GroupPanel As Panel
    Friend WithEvents chkUseKAForNotHomeZentralen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonHeader2 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtPfadImporte As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblPfadImporte As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtPfadBriefe As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblPfadBriefe As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonHeader1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents KryptonLabel4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtPraefixWiederfundNotHome As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtPraefixWiederfundHome As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtPraefixBeringungNotHome As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents lblBeringer As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtPraefixBeringungHome As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents cboBeobachter As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents Header1 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents Header3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkUpdateKorrekturData As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents lblTextEditor As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtPfadEditor As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents chkShowKreisOnReferenzort As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowVectorAsMeter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkShowVectorAsGrad As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseBirdBaseMode_BStatus_2 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseBirdBaseMode_Beobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonHeader3 As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents chkUseAbgeschriebenRingserie As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkUseAbgeschriebenBeobachter As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
End Class
