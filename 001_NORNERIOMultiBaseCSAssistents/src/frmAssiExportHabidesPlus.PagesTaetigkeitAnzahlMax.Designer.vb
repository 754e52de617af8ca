Partial Class frmAssiExportHabidesPlus
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.Page_Taetigkeit.Location = New System.Drawing.Point(0, 0)
        Me.Page_Taetigkeit.Name = "Page_Taetigkeit"
        Me.Page_Taetigkeit.Size = New System.Drawing.Size(631, 424)
        Me.Page_Taetigkeit.TabIndex = 6
        Me.pan_Taetigkeit.Controls.Add(Me.tlp_Taetigkeit)
        Me.pan_Taetigkeit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Taetigkeit.Location = New System.Drawing.Point(0, 0)
        Me.pan_Taetigkeit.Name = "pan_Taetigkeit"
        Me.pan_Taetigkeit.Padding = New System.Windows.Forms.Padding(9, 3, 9, 0)
        Me.pan_Taetigkeit.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.pan_Taetigkeit.Size = New System.Drawing.Size(631, 424)
        Me.pan_Taetigkeit.TabIndex = 6
        Me.tlp_Taetigkeit.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlp_Taetigkeit.ColumnCount = 1
        Me.tlp_Taetigkeit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlp_Taetigkeit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlp_Taetigkeit.Controls.Add(Me.grp_TaetigkeitBegruendung, 0, 2)
        Me.tlp_Taetigkeit.Controls.Add(Me.grp_WeitereTaetigkeiten, 0, 1)
        Me.tlp_Taetigkeit.Controls.Add(Me.grp_Taetigkeiten, 0, 0)
        Me.tlp_Taetigkeit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Taetigkeit.Location = New System.Drawing.Point(9, 3)
        Me.tlp_Taetigkeit.Name = "tlp_Taetigkeit"
        Me.tlp_Taetigkeit.RowCount = 3
        Me.tlp_Taetigkeit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlp_Taetigkeit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlp_Taetigkeit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlp_Taetigkeit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlp_Taetigkeit.Size = New System.Drawing.Size(613, 421)
        Me.tlp_Taetigkeit.TabIndex = 4
        Me.grp_TaetigkeitBegruendung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_TaetigkeitBegruendung.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_TaetigkeitBegruendung.HeaderVisibleSecondary = False
        Me.grp_TaetigkeitBegruendung.Location = New System.Drawing.Point(3, 283)
        Me.grp_TaetigkeitBegruendung.Name = "grp_TaetigkeitBegruendung"
        '
        'grp_TaetigkeitBegruendung.Panel
        '
        Me.grp_TaetigkeitBegruendung.Panel.Controls.Add(Me.txtTaetigkeitWeitereAngaben)
        Me.grp_TaetigkeitBegruendung.Size = New System.Drawing.Size(607, 135)
        Me.grp_TaetigkeitBegruendung.TabIndex = 7
        Me.grp_TaetigkeitBegruendung.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_TaetigkeitBegruendung.ValuesPrimary.Image = Nothing
        Me.txtTaetigkeitWeitereAngaben.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTaetigkeitWeitereAngaben.Location = New System.Drawing.Point(0, 0)
        Me.txtTaetigkeitWeitereAngaben.Multiline = True
        Me.txtTaetigkeitWeitereAngaben.Name = "txtTaetigkeitWeitereAngaben"
        Me.txtTaetigkeitWeitereAngaben.Size = New System.Drawing.Size(605, 112)
        Me.txtTaetigkeitWeitereAngaben.TabIndex = 0
        Me.grp_WeitereTaetigkeiten.AllowButtonSpecToolTips = True
        Me.grp_WeitereTaetigkeiten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_WeitereTaetigkeiten.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddWeitereTaetigkeiten, Me.cmdRemoveWeitereTaetigkeiten, Me.cmdClearWeitereTaetigkeiten})
        Me.grp_WeitereTaetigkeiten.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_WeitereTaetigkeiten.HeaderVisibleSecondary = False
        Me.grp_WeitereTaetigkeiten.Location = New System.Drawing.Point(3, 143)
        Me.grp_WeitereTaetigkeiten.Name = "grp_WeitereTaetigkeiten"
        '
        'grp_WeitereTaetigkeiten.Panel
        '
        Me.grp_WeitereTaetigkeiten.Panel.Controls.Add(Me.lstWeitereTaetigkeiten)
        Me.grp_WeitereTaetigkeiten.Size = New System.Drawing.Size(607, 134)
        Me.grp_WeitereTaetigkeiten.TabIndex = 5
        Me.grp_WeitereTaetigkeiten.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_WeitereTaetigkeiten.ValuesPrimary.Image = Nothing
        Me.cmdAddWeitereTaetigkeiten.Image = My.Resources.Resources.add
        Me.cmdAddWeitereTaetigkeiten.ToolTipTitle = "Art hinzufügen"
        Me.cmdAddWeitereTaetigkeiten.UniqueName = "300E8C331A4D4EADFE9AC6F84CB19959"
        Me.cmdRemoveWeitereTaetigkeiten.ToolTipTitle = "Ausgewählte Art entfernen"
        Me.cmdRemoveWeitereTaetigkeiten.UniqueName = "3D4BC7582CBC49019991C77DBB3DA350"
        Me.cmdClearWeitereTaetigkeiten.ToolTipTitle = "Alle Arten entfernen"
        Me.cmdClearWeitereTaetigkeiten.UniqueName = "D6200C073C654A5E46AABA18F48B6AB6"
        Me.lstWeitereTaetigkeiten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstWeitereTaetigkeiten.Location = New System.Drawing.Point(0, 0)
        Me.lstWeitereTaetigkeiten.Name = "lstWeitereTaetigkeiten"
        Me.lstWeitereTaetigkeiten.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstWeitereTaetigkeiten.Size = New System.Drawing.Size(605, 107)
        Me.lstWeitereTaetigkeiten.TabIndex = 0
        Me.grp_Taetigkeiten.AllowButtonSpecToolTips = True
        Me.grp_Taetigkeiten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Taetigkeiten.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddTaetigkeiten, Me.cmdRemoveTaetigkeiten, Me.cmdClearTaetigkeiten})
        Me.grp_Taetigkeiten.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Taetigkeiten.HeaderVisibleSecondary = False
        Me.grp_Taetigkeiten.Location = New System.Drawing.Point(3, 3)
        Me.grp_Taetigkeiten.Name = "grp_Taetigkeiten"
        '
        'grp_Taetigkeiten.Panel
        '
        Me.grp_Taetigkeiten.Panel.Controls.Add(Me.lstTaetigkeiten)
        Me.grp_Taetigkeiten.Size = New System.Drawing.Size(607, 134)
        Me.grp_Taetigkeiten.TabIndex = 4
        Me.grp_Taetigkeiten.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Taetigkeiten.ValuesPrimary.Image = Nothing
        Me.cmdAddTaetigkeiten.Image = My.Resources.Resources.add
        Me.cmdAddTaetigkeiten.ToolTipTitle = "Art hinzufügen"
        Me.cmdAddTaetigkeiten.UniqueName = "300E8C331A4D4EADFE9AC6F84CB19959"
        Me.cmdRemoveTaetigkeiten.ToolTipTitle = "Ausgewählte Art entfernen"
        Me.cmdRemoveTaetigkeiten.UniqueName = "3D4BC7582CBC49019991C77DBB3DA350"
        Me.cmdClearTaetigkeiten.ToolTipTitle = "Alle Arten entfernen"
        Me.cmdClearTaetigkeiten.UniqueName = "D6200C073C654A5E46AABA18F48B6AB6"
        Me.lstTaetigkeiten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTaetigkeiten.Location = New System.Drawing.Point(0, 0)
        Me.lstTaetigkeiten.Name = "lstTaetigkeiten"
        Me.lstTaetigkeiten.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstTaetigkeiten.Size = New System.Drawing.Size(605, 107)
        Me.lstTaetigkeiten.TabIndex = 0
        Me.Page_Methoden.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Methoden.CancelOverFinish = False
        Me.Page_Methoden.Controls.Add(Me.pan_Methoden)
        Me.Page_Methoden.FinishEnabled = False
        Me.Page_Methoden.HelpVisible = False
        Me.Page_Methoden.Location = New System.Drawing.Point(0, 0)
        Me.Page_Methoden.Name = "Page_Methoden"
        Me.Page_Methoden.Size = New System.Drawing.Size(631, 424)
        Me.Page_Methoden.TabIndex = 7
        Me.pan_Methoden.Controls.Add(Me.tlp_Methoden)
        Me.pan_Methoden.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Methoden.Location = New System.Drawing.Point(0, 0)
        Me.pan_Methoden.Name = "pan_Methoden"
        Me.pan_Methoden.Padding = New System.Windows.Forms.Padding(9, 3, 9, 0)
        Me.pan_Methoden.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.pan_Methoden.Size = New System.Drawing.Size(631, 424)
        Me.pan_Methoden.TabIndex = 8
        Me.tlp_Methoden.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlp_Methoden.ColumnCount = 1
        Me.tlp_Methoden.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Methoden.Controls.Add(Me.grp_Methoden, 0, 0)
        Me.tlp_Methoden.Controls.Add(Me.grp_MethodenWeiteres, 0, 1)
        Me.tlp_Methoden.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Methoden.Location = New System.Drawing.Point(9, 3)
        Me.tlp_Methoden.Name = "tlp_Methoden"
        Me.tlp_Methoden.RowCount = 2
        Me.tlp_Methoden.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Methoden.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlp_Methoden.Size = New System.Drawing.Size(613, 421)
        Me.tlp_Methoden.TabIndex = 1
        Me.grp_Methoden.AllowButtonSpecToolTips = True
        Me.grp_Methoden.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Methoden.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddMethode, Me.cmdRemoveMethode, Me.cmdClearMethode})
        Me.grp_Methoden.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Methoden.HeaderVisibleSecondary = False
        Me.grp_Methoden.Location = New System.Drawing.Point(3, 3)
        Me.grp_Methoden.Name = "grp_Methoden"
        '
        'grp_Methoden.Panel
        '
        Me.grp_Methoden.Panel.Controls.Add(Me.lstMethoden)
        Me.grp_Methoden.Size = New System.Drawing.Size(607, 204)
        Me.grp_Methoden.TabIndex = 3
        Me.grp_Methoden.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Methoden.ValuesPrimary.Image = Nothing
        Me.cmdAddMethode.Image = My.Resources.Resources.add
        Me.cmdAddMethode.ToolTipTitle = "Begründung hinzufügen"
        Me.cmdAddMethode.UniqueName = "9C1EF1E38DED415597A4367754A386DB"
        Me.cmdRemoveMethode.ToolTipTitle = "Begründung entfernen"
        Me.cmdRemoveMethode.UniqueName = "97D3955A2706411EB092A305375C236B"
        Me.cmdClearMethode.ToolTipTitle = "Alle Begründungen entfernen"
        Me.cmdClearMethode.UniqueName = "8A81BC0D146D478C9D900AFF7EEA2BA0"
        Me.lstMethoden.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMethoden.Location = New System.Drawing.Point(0, 0)
        Me.lstMethoden.Name = "lstMethoden"
        Me.lstMethoden.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMethoden.Size = New System.Drawing.Size(605, 177)
        Me.lstMethoden.TabIndex = 1
        Me.grp_MethodenWeiteres.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_MethodenWeiteres.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_MethodenWeiteres.HeaderVisibleSecondary = False
        Me.grp_MethodenWeiteres.Location = New System.Drawing.Point(3, 213)
        Me.grp_MethodenWeiteres.Name = "grp_MethodenWeiteres"
        '
        'grp_MethodenWeiteres.Panel
        '
        Me.grp_MethodenWeiteres.Panel.Controls.Add(Me.txtMethodeWeiteres)
        Me.grp_MethodenWeiteres.Size = New System.Drawing.Size(607, 205)
        Me.grp_MethodenWeiteres.TabIndex = 6
        Me.grp_MethodenWeiteres.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_MethodenWeiteres.ValuesPrimary.Image = Nothing
        Me.txtMethodeWeiteres.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMethodeWeiteres.Location = New System.Drawing.Point(0, 0)
        Me.txtMethodeWeiteres.Multiline = True
        Me.txtMethodeWeiteres.Name = "txtMethodeWeiteres"
        Me.txtMethodeWeiteres.Size = New System.Drawing.Size(605, 182)
        Me.txtMethodeWeiteres.TabIndex = 0
        Me.Page_Befoerderungsmittel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Befoerderungsmittel.CancelOverFinish = False
        Me.Page_Befoerderungsmittel.Controls.Add(Me.pan_Befoerderungsmittel)
        Me.Page_Befoerderungsmittel.FinishEnabled = False
        Me.Page_Befoerderungsmittel.HelpVisible = False
        Me.Page_Befoerderungsmittel.Location = New System.Drawing.Point(0, 0)
        Me.Page_Befoerderungsmittel.Name = "Page_Befoerderungsmittel"
        Me.Page_Befoerderungsmittel.Size = New System.Drawing.Size(631, 424)
        Me.Page_Befoerderungsmittel.TabIndex = 8
        Me.pan_Befoerderungsmittel.Controls.Add(Me.grp_Befoerderungsmittel)
        Me.pan_Befoerderungsmittel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Befoerderungsmittel.Location = New System.Drawing.Point(0, 0)
        Me.pan_Befoerderungsmittel.Name = "pan_Befoerderungsmittel"
        Me.pan_Befoerderungsmittel.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.pan_Befoerderungsmittel.Size = New System.Drawing.Size(631, 424)
        Me.pan_Befoerderungsmittel.TabIndex = 7
        Me.grp_Befoerderungsmittel.AllowButtonSpecToolTips = True
        Me.grp_Befoerderungsmittel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Befoerderungsmittel.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdAddBefoerderungsmittel, Me.cmdRemoveBefoerderungsmittel, Me.cmdClearBefoerderungsmittel})
        Me.grp_Befoerderungsmittel.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Befoerderungsmittel.HeaderVisibleSecondary = False
        Me.grp_Befoerderungsmittel.Location = New System.Drawing.Point(12, 6)
        Me.grp_Befoerderungsmittel.Name = "grp_Befoerderungsmittel"
        '
        'grp_Befoerderungsmittel.Panel
        '
        Me.grp_Befoerderungsmittel.Panel.Controls.Add(Me.lstBefoerderungsmittel)
        Me.grp_Befoerderungsmittel.Size = New System.Drawing.Size(607, 415)
        Me.grp_Befoerderungsmittel.TabIndex = 3
        Me.grp_Befoerderungsmittel.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Befoerderungsmittel.ValuesPrimary.Image = Nothing
        Me.cmdAddBefoerderungsmittel.Image = My.Resources.Resources.add
        Me.cmdAddBefoerderungsmittel.ToolTipTitle = "Grund hinzufügen"
        Me.cmdAddBefoerderungsmittel.UniqueName = "9C1EF1E38DED415597A4367754A386DB"
        Me.cmdRemoveBefoerderungsmittel.ToolTipTitle = "Grund entfernen"
        Me.cmdRemoveBefoerderungsmittel.UniqueName = "97D3955A2706411EB092A305375C236B"
        Me.cmdClearBefoerderungsmittel.ToolTipTitle = "Alle Gründe entfernen"
        Me.cmdClearBefoerderungsmittel.UniqueName = "8A81BC0D146D478C9D900AFF7EEA2BA0"
        Me.lstBefoerderungsmittel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstBefoerderungsmittel.Location = New System.Drawing.Point(0, 0)
        Me.lstBefoerderungsmittel.Name = "lstBefoerderungsmittel"
        Me.lstBefoerderungsmittel.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstBefoerderungsmittel.Size = New System.Drawing.Size(605, 388)
        Me.lstBefoerderungsmittel.TabIndex = 1
        Me.Page_Anzahl_Max.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Anzahl_Max.CancelOverFinish = False
        Me.Page_Anzahl_Max.Controls.Add(Me.pan_Anzahl_Max)
        Me.Page_Anzahl_Max.FinishEnabled = False
        Me.Page_Anzahl_Max.HelpVisible = False
        Me.Page_Anzahl_Max.Location = New System.Drawing.Point(0, 0)
        Me.Page_Anzahl_Max.Name = "Page_Anzahl_Max"
        Me.Page_Anzahl_Max.Size = New System.Drawing.Size(631, 424)
        Me.Page_Anzahl_Max.TabIndex = 9
        Me.pan_Anzahl_Max.Controls.Add(Me.tlp_Anzahl_Max)
        Me.pan_Anzahl_Max.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Anzahl_Max.Location = New System.Drawing.Point(0, 0)
        Me.pan_Anzahl_Max.Name = "pan_Anzahl_Max"
        Me.pan_Anzahl_Max.Padding = New System.Windows.Forms.Padding(9, 3, 9, 0)
        Me.pan_Anzahl_Max.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.pan_Anzahl_Max.Size = New System.Drawing.Size(631, 424)
        Me.pan_Anzahl_Max.TabIndex = 5
        Me.tlp_Anzahl_Max.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tlp_Anzahl_Max.ColumnCount = 1
        Me.tlp_Anzahl_Max.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlp_Anzahl_Max.Controls.Add(Me.grp_Anzahl_Max_Begruendung, 0, 1)
        Me.tlp_Anzahl_Max.Controls.Add(Me.grp_Anzahl_Max, 0, 0)
        Me.tlp_Anzahl_Max.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Anzahl_Max.Location = New System.Drawing.Point(9, 3)
        Me.tlp_Anzahl_Max.Name = "tlp_Anzahl_Max"
        Me.tlp_Anzahl_Max.RowCount = 2
        Me.tlp_Anzahl_Max.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.tlp_Anzahl_Max.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tlp_Anzahl_Max.Size = New System.Drawing.Size(613, 421)
        Me.tlp_Anzahl_Max.TabIndex = 8
        Me.grp_Anzahl_Max_Begruendung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Anzahl_Max_Begruendung.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Anzahl_Max_Begruendung.HeaderVisibleSecondary = False
        Me.grp_Anzahl_Max_Begruendung.Location = New System.Drawing.Point(3, 255)
        Me.grp_Anzahl_Max_Begruendung.Name = "grp_Anzahl_Max_Begruendung"
        '
        'grp_Anzahl_Max_Begruendung.Panel
        '
        Me.grp_Anzahl_Max_Begruendung.Panel.Controls.Add(Me.txtAnzahlMaxBegruendung)
        Me.grp_Anzahl_Max_Begruendung.Size = New System.Drawing.Size(607, 163)
        Me.grp_Anzahl_Max_Begruendung.TabIndex = 6
        Me.grp_Anzahl_Max_Begruendung.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Anzahl_Max_Begruendung.ValuesPrimary.Image = Nothing
        Me.txtAnzahlMaxBegruendung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAnzahlMaxBegruendung.Location = New System.Drawing.Point(0, 0)
        Me.txtAnzahlMaxBegruendung.Multiline = True
        Me.txtAnzahlMaxBegruendung.Name = "txtAnzahlMaxBegruendung"
        Me.txtAnzahlMaxBegruendung.Size = New System.Drawing.Size(605, 140)
        Me.txtAnzahlMaxBegruendung.TabIndex = 0
        Me.grp_Anzahl_Max.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grp_Anzahl_Max.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.grp_Anzahl_Max.HeaderVisibleSecondary = False
        Me.grp_Anzahl_Max.Location = New System.Drawing.Point(3, 3)
        Me.grp_Anzahl_Max.Name = "grp_Anzahl_Max"
        '
        'grp_Anzahl_Max.Panel
        '
        Me.grp_Anzahl_Max.Panel.Controls.Add(Me.chkAnzahlMaxNoValues)
        Me.grp_Anzahl_Max.Panel.Controls.Add(Me.txtAnzahlMaxAndere)
        Me.grp_Anzahl_Max.Panel.Controls.Add(Me.txtAnzahlMaxRastplaetze)
        Me.grp_Anzahl_Max.Panel.Controls.Add(Me.txtAnzahlMaxBrutstaetten)
        Me.grp_Anzahl_Max.Panel.Controls.Add(Me.txtAnzahlMaxNester)
        Me.grp_Anzahl_Max.Panel.Controls.Add(Me.txtAnzahlMaxEier)
        Me.grp_Anzahl_Max.Panel.Controls.Add(Me.txtAnzahlMaxIndividuen)
        Me.grp_Anzahl_Max.Size = New System.Drawing.Size(607, 246)
        Me.grp_Anzahl_Max.TabIndex = 3
        Me.grp_Anzahl_Max.ValuesPrimary.Heading = "MultiBaseCS Bilder und Dokumente exportieren"
        Me.grp_Anzahl_Max.ValuesPrimary.Image = Nothing
        Me.chkAnzahlMaxNoValues.Location = New System.Drawing.Point(19, 182)
        Me.chkAnzahlMaxNoValues.Name = "chkAnzahlMaxNoValues"
        Me.chkAnzahlMaxNoValues.Size = New System.Drawing.Size(181, 20)
        Me.chkAnzahlMaxNoValues.TabIndex = 6
        Me.chkAnzahlMaxNoValues.Values.Text = "keine Zahlenangabe möglich"
        Me.txtAnzahlMaxAndere.AccessibleName = "Andere (Einheit)"
        Me.txtAnzahlMaxAndere.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlMaxAndere.AllowedChars = ""
        Me.txtAnzahlMaxAndere.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlMaxAndere.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlMaxAndere.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlMaxAndere.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlMaxAndere.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlMaxAndere.ButtonImageUser = Nothing
        Me.txtAnzahlMaxAndere.ButtonTabStop = False
        Me.txtAnzahlMaxAndere.ButtonToolTip = ""
        Me.txtAnzahlMaxAndere.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlMaxAndere.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlMaxAndere.ContextMenuInt = Nothing
        Me.txtAnzahlMaxAndere.DisplayMember = ""
        Me.txtAnzahlMaxAndere.DisplayText = ""
        Me.txtAnzahlMaxAndere.DropDownWidth = 80
        Me.txtAnzahlMaxAndere.EingabeToolTip = ""
        Me.txtAnzahlMaxAndere.Einheit = "Label1"
        Me.txtAnzahlMaxAndere.EinheitWidth = 30
        Me.txtAnzahlMaxAndere.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlMaxAndere.FileDialog_FilterIndex = 1
        Me.txtAnzahlMaxAndere.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlMaxAndere.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlMaxAndere.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlMaxAndere.IsButtonEnabled = True
        Me.txtAnzahlMaxAndere.IsButtonVisible = False
        Me.txtAnzahlMaxAndere.IsCheckForDistinctValues = True
        Me.txtAnzahlMaxAndere.IsCheckForListItems = False
        Me.txtAnzahlMaxAndere.IsDisableEvents = False
        Me.txtAnzahlMaxAndere.IsEinheitVisible = False
        Me.txtAnzahlMaxAndere.IsLabelBold = False
        Me.txtAnzahlMaxAndere.IsLabelVisible = True
        Me.txtAnzahlMaxAndere.IsMultiLine = False
        Me.txtAnzahlMaxAndere.IsReadOnly = False
        Me.txtAnzahlMaxAndere.IsShowActiveBackColor = False
        Me.txtAnzahlMaxAndere.IsShowReadOnlyBackColor = True
        Me.txtAnzahlMaxAndere.IsSorted = True
        Me.txtAnzahlMaxAndere.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlMaxAndere.Label = "Andere (Einheit)"
        Me.txtAnzahlMaxAndere.LabelWidth = 170
        Me.txtAnzahlMaxAndere.Location = New System.Drawing.Point(12, 151)
        Me.txtAnzahlMaxAndere.MaxLength = 32767
        Me.txtAnzahlMaxAndere.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlMaxAndere.Name = "txtAnzahlMaxAndere"
        Me.txtAnzahlMaxAndere.OLEDBConnection = Nothing
        Me.txtAnzahlMaxAndere.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlMaxAndere.SelectOnFocus = True
        Me.txtAnzahlMaxAndere.SelectSQL = ""
        Me.txtAnzahlMaxAndere.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlMaxAndere.TabIndex = 5
        Me.txtAnzahlMaxAndere.TagExt = Nothing
        Me.txtAnzahlMaxAndere.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxAndere.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlMaxAndere.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxAndere.TextBorderColor = Nothing
        Me.txtAnzahlMaxAndere.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxAndere.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlMaxAndere.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxAndere.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlMaxAndere.Value = ""
        Me.txtAnzahlMaxAndere.ValueMember = ""
        Me.txtAnzahlMaxRastplaetze.AccessibleName = "Rastplätze"
        Me.txtAnzahlMaxRastplaetze.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlMaxRastplaetze.AllowedChars = "0123456789"
        Me.txtAnzahlMaxRastplaetze.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlMaxRastplaetze.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlMaxRastplaetze.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlMaxRastplaetze.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlMaxRastplaetze.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlMaxRastplaetze.ButtonImageUser = Nothing
        Me.txtAnzahlMaxRastplaetze.ButtonTabStop = False
        Me.txtAnzahlMaxRastplaetze.ButtonToolTip = ""
        Me.txtAnzahlMaxRastplaetze.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlMaxRastplaetze.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlMaxRastplaetze.ContextMenuInt = Nothing
        Me.txtAnzahlMaxRastplaetze.DisplayMember = ""
        Me.txtAnzahlMaxRastplaetze.DisplayText = ""
        Me.txtAnzahlMaxRastplaetze.DropDownWidth = 80
        Me.txtAnzahlMaxRastplaetze.EingabeToolTip = ""
        Me.txtAnzahlMaxRastplaetze.Einheit = "Label1"
        Me.txtAnzahlMaxRastplaetze.EinheitWidth = 30
        Me.txtAnzahlMaxRastplaetze.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlMaxRastplaetze.FileDialog_FilterIndex = 1
        Me.txtAnzahlMaxRastplaetze.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlMaxRastplaetze.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlMaxRastplaetze.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlMaxRastplaetze.IsButtonEnabled = True
        Me.txtAnzahlMaxRastplaetze.IsButtonVisible = False
        Me.txtAnzahlMaxRastplaetze.IsCheckForDistinctValues = True
        Me.txtAnzahlMaxRastplaetze.IsCheckForListItems = False
        Me.txtAnzahlMaxRastplaetze.IsDisableEvents = False
        Me.txtAnzahlMaxRastplaetze.IsEinheitVisible = False
        Me.txtAnzahlMaxRastplaetze.IsLabelBold = False
        Me.txtAnzahlMaxRastplaetze.IsLabelVisible = True
        Me.txtAnzahlMaxRastplaetze.IsMultiLine = False
        Me.txtAnzahlMaxRastplaetze.IsReadOnly = False
        Me.txtAnzahlMaxRastplaetze.IsShowActiveBackColor = False
        Me.txtAnzahlMaxRastplaetze.IsShowReadOnlyBackColor = True
        Me.txtAnzahlMaxRastplaetze.IsSorted = True
        Me.txtAnzahlMaxRastplaetze.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlMaxRastplaetze.Label = "Rastplätze"
        Me.txtAnzahlMaxRastplaetze.LabelWidth = 170
        Me.txtAnzahlMaxRastplaetze.Location = New System.Drawing.Point(12, 124)
        Me.txtAnzahlMaxRastplaetze.MaxLength = 10
        Me.txtAnzahlMaxRastplaetze.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlMaxRastplaetze.Name = "txtAnzahlMaxRastplaetze"
        Me.txtAnzahlMaxRastplaetze.OLEDBConnection = Nothing
        Me.txtAnzahlMaxRastplaetze.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlMaxRastplaetze.SelectOnFocus = True
        Me.txtAnzahlMaxRastplaetze.SelectSQL = ""
        Me.txtAnzahlMaxRastplaetze.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlMaxRastplaetze.TabIndex = 4
        Me.txtAnzahlMaxRastplaetze.TagExt = Nothing
        Me.txtAnzahlMaxRastplaetze.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxRastplaetze.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlMaxRastplaetze.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxRastplaetze.TextBorderColor = Nothing
        Me.txtAnzahlMaxRastplaetze.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxRastplaetze.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlMaxRastplaetze.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxRastplaetze.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlMaxRastplaetze.Value = ""
        Me.txtAnzahlMaxRastplaetze.ValueMember = ""
        Me.txtAnzahlMaxBrutstaetten.AccessibleName = "Brutstätten"
        Me.txtAnzahlMaxBrutstaetten.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlMaxBrutstaetten.AllowedChars = "0123456789"
        Me.txtAnzahlMaxBrutstaetten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlMaxBrutstaetten.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlMaxBrutstaetten.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlMaxBrutstaetten.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlMaxBrutstaetten.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlMaxBrutstaetten.ButtonImageUser = Nothing
        Me.txtAnzahlMaxBrutstaetten.ButtonTabStop = False
        Me.txtAnzahlMaxBrutstaetten.ButtonToolTip = ""
        Me.txtAnzahlMaxBrutstaetten.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlMaxBrutstaetten.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlMaxBrutstaetten.ContextMenuInt = Nothing
        Me.txtAnzahlMaxBrutstaetten.DisplayMember = ""
        Me.txtAnzahlMaxBrutstaetten.DisplayText = ""
        Me.txtAnzahlMaxBrutstaetten.DropDownWidth = 80
        Me.txtAnzahlMaxBrutstaetten.EingabeToolTip = ""
        Me.txtAnzahlMaxBrutstaetten.Einheit = "Label1"
        Me.txtAnzahlMaxBrutstaetten.EinheitWidth = 30
        Me.txtAnzahlMaxBrutstaetten.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlMaxBrutstaetten.FileDialog_FilterIndex = 1
        Me.txtAnzahlMaxBrutstaetten.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlMaxBrutstaetten.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlMaxBrutstaetten.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlMaxBrutstaetten.IsButtonEnabled = True
        Me.txtAnzahlMaxBrutstaetten.IsButtonVisible = False
        Me.txtAnzahlMaxBrutstaetten.IsCheckForDistinctValues = True
        Me.txtAnzahlMaxBrutstaetten.IsCheckForListItems = False
        Me.txtAnzahlMaxBrutstaetten.IsDisableEvents = False
        Me.txtAnzahlMaxBrutstaetten.IsEinheitVisible = False
        Me.txtAnzahlMaxBrutstaetten.IsLabelBold = False
        Me.txtAnzahlMaxBrutstaetten.IsLabelVisible = True
        Me.txtAnzahlMaxBrutstaetten.IsMultiLine = False
        Me.txtAnzahlMaxBrutstaetten.IsReadOnly = False
        Me.txtAnzahlMaxBrutstaetten.IsShowActiveBackColor = False
        Me.txtAnzahlMaxBrutstaetten.IsShowReadOnlyBackColor = True
        Me.txtAnzahlMaxBrutstaetten.IsSorted = True
        Me.txtAnzahlMaxBrutstaetten.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlMaxBrutstaetten.Label = "Brutstätten"
        Me.txtAnzahlMaxBrutstaetten.LabelWidth = 170
        Me.txtAnzahlMaxBrutstaetten.Location = New System.Drawing.Point(12, 97)
        Me.txtAnzahlMaxBrutstaetten.MaxLength = 10
        Me.txtAnzahlMaxBrutstaetten.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlMaxBrutstaetten.Name = "txtAnzahlMaxBrutstaetten"
        Me.txtAnzahlMaxBrutstaetten.OLEDBConnection = Nothing
        Me.txtAnzahlMaxBrutstaetten.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlMaxBrutstaetten.SelectOnFocus = True
        Me.txtAnzahlMaxBrutstaetten.SelectSQL = ""
        Me.txtAnzahlMaxBrutstaetten.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlMaxBrutstaetten.TabIndex = 3
        Me.txtAnzahlMaxBrutstaetten.TagExt = Nothing
        Me.txtAnzahlMaxBrutstaetten.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxBrutstaetten.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlMaxBrutstaetten.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxBrutstaetten.TextBorderColor = Nothing
        Me.txtAnzahlMaxBrutstaetten.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxBrutstaetten.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlMaxBrutstaetten.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxBrutstaetten.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlMaxBrutstaetten.Value = ""
        Me.txtAnzahlMaxBrutstaetten.ValueMember = ""
        Me.txtAnzahlMaxNester.AccessibleName = "Nester"
        Me.txtAnzahlMaxNester.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlMaxNester.AllowedChars = "0123456789"
        Me.txtAnzahlMaxNester.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlMaxNester.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlMaxNester.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlMaxNester.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlMaxNester.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlMaxNester.ButtonImageUser = Nothing
        Me.txtAnzahlMaxNester.ButtonTabStop = False
        Me.txtAnzahlMaxNester.ButtonToolTip = ""
        Me.txtAnzahlMaxNester.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlMaxNester.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlMaxNester.ContextMenuInt = Nothing
        Me.txtAnzahlMaxNester.DisplayMember = ""
        Me.txtAnzahlMaxNester.DisplayText = ""
        Me.txtAnzahlMaxNester.DropDownWidth = 80
        Me.txtAnzahlMaxNester.EingabeToolTip = ""
        Me.txtAnzahlMaxNester.Einheit = "Label1"
        Me.txtAnzahlMaxNester.EinheitWidth = 30
        Me.txtAnzahlMaxNester.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlMaxNester.FileDialog_FilterIndex = 1
        Me.txtAnzahlMaxNester.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlMaxNester.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlMaxNester.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlMaxNester.IsButtonEnabled = True
        Me.txtAnzahlMaxNester.IsButtonVisible = False
        Me.txtAnzahlMaxNester.IsCheckForDistinctValues = True
        Me.txtAnzahlMaxNester.IsCheckForListItems = False
        Me.txtAnzahlMaxNester.IsDisableEvents = False
        Me.txtAnzahlMaxNester.IsEinheitVisible = False
        Me.txtAnzahlMaxNester.IsLabelBold = False
        Me.txtAnzahlMaxNester.IsLabelVisible = True
        Me.txtAnzahlMaxNester.IsMultiLine = False
        Me.txtAnzahlMaxNester.IsReadOnly = False
        Me.txtAnzahlMaxNester.IsShowActiveBackColor = False
        Me.txtAnzahlMaxNester.IsShowReadOnlyBackColor = True
        Me.txtAnzahlMaxNester.IsSorted = True
        Me.txtAnzahlMaxNester.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlMaxNester.Label = "Nester"
        Me.txtAnzahlMaxNester.LabelWidth = 170
        Me.txtAnzahlMaxNester.Location = New System.Drawing.Point(12, 70)
        Me.txtAnzahlMaxNester.MaxLength = 32767
        Me.txtAnzahlMaxNester.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlMaxNester.Name = "txtAnzahlMaxNester"
        Me.txtAnzahlMaxNester.OLEDBConnection = Nothing
        Me.txtAnzahlMaxNester.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlMaxNester.SelectOnFocus = True
        Me.txtAnzahlMaxNester.SelectSQL = ""
        Me.txtAnzahlMaxNester.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlMaxNester.TabIndex = 2
        Me.txtAnzahlMaxNester.TagExt = Nothing
        Me.txtAnzahlMaxNester.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxNester.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlMaxNester.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxNester.TextBorderColor = Nothing
        Me.txtAnzahlMaxNester.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxNester.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlMaxNester.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxNester.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlMaxNester.Value = ""
        Me.txtAnzahlMaxNester.ValueMember = ""
        Me.txtAnzahlMaxEier.AccessibleName = "Eier"
        Me.txtAnzahlMaxEier.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlMaxEier.AllowedChars = "0123456789"
        Me.txtAnzahlMaxEier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlMaxEier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlMaxEier.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlMaxEier.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlMaxEier.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlMaxEier.ButtonImageUser = Nothing
        Me.txtAnzahlMaxEier.ButtonTabStop = False
        Me.txtAnzahlMaxEier.ButtonToolTip = ""
        Me.txtAnzahlMaxEier.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlMaxEier.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlMaxEier.ContextMenuInt = Nothing
        Me.txtAnzahlMaxEier.DisplayMember = ""
        Me.txtAnzahlMaxEier.DisplayText = ""
        Me.txtAnzahlMaxEier.DropDownWidth = 80
        Me.txtAnzahlMaxEier.EingabeToolTip = ""
        Me.txtAnzahlMaxEier.Einheit = "Label1"
        Me.txtAnzahlMaxEier.EinheitWidth = 30
        Me.txtAnzahlMaxEier.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlMaxEier.FileDialog_FilterIndex = 1
        Me.txtAnzahlMaxEier.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlMaxEier.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlMaxEier.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlMaxEier.IsButtonEnabled = True
        Me.txtAnzahlMaxEier.IsButtonVisible = False
        Me.txtAnzahlMaxEier.IsCheckForDistinctValues = True
        Me.txtAnzahlMaxEier.IsCheckForListItems = False
        Me.txtAnzahlMaxEier.IsDisableEvents = False
        Me.txtAnzahlMaxEier.IsEinheitVisible = False
        Me.txtAnzahlMaxEier.IsLabelBold = False
        Me.txtAnzahlMaxEier.IsLabelVisible = True
        Me.txtAnzahlMaxEier.IsMultiLine = False
        Me.txtAnzahlMaxEier.IsReadOnly = False
        Me.txtAnzahlMaxEier.IsShowActiveBackColor = False
        Me.txtAnzahlMaxEier.IsShowReadOnlyBackColor = True
        Me.txtAnzahlMaxEier.IsSorted = True
        Me.txtAnzahlMaxEier.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlMaxEier.Label = "Eier"
        Me.txtAnzahlMaxEier.LabelWidth = 170
        Me.txtAnzahlMaxEier.Location = New System.Drawing.Point(12, 43)
        Me.txtAnzahlMaxEier.MaxLength = 32767
        Me.txtAnzahlMaxEier.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlMaxEier.Name = "txtAnzahlMaxEier"
        Me.txtAnzahlMaxEier.OLEDBConnection = Nothing
        Me.txtAnzahlMaxEier.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlMaxEier.SelectOnFocus = True
        Me.txtAnzahlMaxEier.SelectSQL = ""
        Me.txtAnzahlMaxEier.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlMaxEier.TabIndex = 1
        Me.txtAnzahlMaxEier.TagExt = Nothing
        Me.txtAnzahlMaxEier.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxEier.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlMaxEier.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxEier.TextBorderColor = Nothing
        Me.txtAnzahlMaxEier.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxEier.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlMaxEier.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxEier.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlMaxEier.Value = ""
        Me.txtAnzahlMaxEier.ValueMember = ""
        Me.txtAnzahlMaxIndividuen.AccessibleName = "Individuen"
        Me.txtAnzahlMaxIndividuen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAnzahlMaxIndividuen.AllowedChars = "0123456789"
        Me.txtAnzahlMaxIndividuen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnzahlMaxIndividuen.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAnzahlMaxIndividuen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAnzahlMaxIndividuen.BackGroundColor = System.Drawing.Color.Empty
        Me.txtAnzahlMaxIndividuen.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtAnzahlMaxIndividuen.ButtonImageUser = Nothing
        Me.txtAnzahlMaxIndividuen.ButtonTabStop = False
        Me.txtAnzahlMaxIndividuen.ButtonToolTip = ""
        Me.txtAnzahlMaxIndividuen.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtAnzahlMaxIndividuen.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtAnzahlMaxIndividuen.ContextMenuInt = Nothing
        Me.txtAnzahlMaxIndividuen.DisplayMember = ""
        Me.txtAnzahlMaxIndividuen.DisplayText = ""
        Me.txtAnzahlMaxIndividuen.DropDownWidth = 80
        Me.txtAnzahlMaxIndividuen.EingabeToolTip = ""
        Me.txtAnzahlMaxIndividuen.Einheit = "Label1"
        Me.txtAnzahlMaxIndividuen.EinheitWidth = 30
        Me.txtAnzahlMaxIndividuen.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtAnzahlMaxIndividuen.FileDialog_FilterIndex = 1
        Me.txtAnzahlMaxIndividuen.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAnzahlMaxIndividuen.FileDialog_ShowNewFolderButton = True
        Me.txtAnzahlMaxIndividuen.ForeColor = System.Drawing.Color.Coral
        Me.txtAnzahlMaxIndividuen.IsButtonEnabled = True
        Me.txtAnzahlMaxIndividuen.IsButtonVisible = False
        Me.txtAnzahlMaxIndividuen.IsCheckForDistinctValues = True
        Me.txtAnzahlMaxIndividuen.IsCheckForListItems = False
        Me.txtAnzahlMaxIndividuen.IsDisableEvents = False
        Me.txtAnzahlMaxIndividuen.IsEinheitVisible = False
        Me.txtAnzahlMaxIndividuen.IsLabelBold = False
        Me.txtAnzahlMaxIndividuen.IsLabelVisible = True
        Me.txtAnzahlMaxIndividuen.IsMultiLine = False
        Me.txtAnzahlMaxIndividuen.IsReadOnly = False
        Me.txtAnzahlMaxIndividuen.IsShowActiveBackColor = False
        Me.txtAnzahlMaxIndividuen.IsShowReadOnlyBackColor = True
        Me.txtAnzahlMaxIndividuen.IsSorted = True
        Me.txtAnzahlMaxIndividuen.IsUseAdjustWidthComboBox = True
        Me.txtAnzahlMaxIndividuen.Label = "Individuen"
        Me.txtAnzahlMaxIndividuen.LabelWidth = 170
        Me.txtAnzahlMaxIndividuen.Location = New System.Drawing.Point(12, 16)
        Me.txtAnzahlMaxIndividuen.MaxLength = 32767
        Me.txtAnzahlMaxIndividuen.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAnzahlMaxIndividuen.Name = "txtAnzahlMaxIndividuen"
        Me.txtAnzahlMaxIndividuen.OLEDBConnection = Nothing
        Me.txtAnzahlMaxIndividuen.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtAnzahlMaxIndividuen.SelectOnFocus = True
        Me.txtAnzahlMaxIndividuen.SelectSQL = ""
        Me.txtAnzahlMaxIndividuen.Size = New System.Drawing.Size(581, 21)
        Me.txtAnzahlMaxIndividuen.TabIndex = 0
        Me.txtAnzahlMaxIndividuen.TagExt = Nothing
        Me.txtAnzahlMaxIndividuen.TextActiveBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxIndividuen.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAnzahlMaxIndividuen.TextBackColor = System.Drawing.Color.White
        Me.txtAnzahlMaxIndividuen.TextBorderColor = Nothing
        Me.txtAnzahlMaxIndividuen.TextColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxIndividuen.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtAnzahlMaxIndividuen.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtAnzahlMaxIndividuen.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtAnzahlMaxIndividuen.Value = ""
        Me.txtAnzahlMaxIndividuen.ValueMember = ""
        Me.Page_Anzahl_Real.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Anzahl_Real.CancelOverFinish = False
        Me.Page_Anzahl_Real.Controls.Add(Me.pan_Anzahl_Real)
        Me.Page_Anzahl_Real.FinishEnabled = False
        Me.Page_Anzahl_Real.HelpVisible = False
        Me.Page_Anzahl_Real.Location = New System.Drawing.Point(0, 0)
        Me.Page_Anzahl_Real.Name = "Page_Anzahl_Real"
        Me.Page_Anzahl_Real.Size = New System.Drawing.Size(631, 424)
        Me.Page_Anzahl_Real.TabIndex = 10
        Me.pan_Anzahl_Real.Controls.Add(Me.tlp_Anzahl_Real)
        Me.pan_Anzahl_Real.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pan_Anzahl_Real.Location = New System.Drawing.Point(0, 0)
        Me.pan_Anzahl_Real.Name = "pan_Anzahl_Real"
        Me.pan_Anzahl_Real.Padding = New System.Windows.Forms.Padding(9, 3, 9, 0)
        Me.pan_Anzahl_Real.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
    End Sub
End Class
