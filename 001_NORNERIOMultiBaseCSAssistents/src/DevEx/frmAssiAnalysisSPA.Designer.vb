Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiAnalysisSPA
	Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
		components = New System.ComponentModel.Container()
		WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
		Page_Herkunft = New DevExpress.XtraWizard.WizardPage()
		lcHerkunft = New DevExpress.XtraLayout.LayoutControl()
		txtHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		rootHerkunft = New DevExpress.XtraLayout.LayoutControlGroup()
		grpHerkunft = New DevExpress.XtraLayout.LayoutControlGroup()
		itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
		leerHerkunft = New DevExpress.XtraLayout.EmptySpaceItem()
		Page_Orte = New DevExpress.XtraWizard.WizardPage()
		lcOrte = New DevExpress.XtraLayout.LayoutControl()
		lstOrte = New DevExpress.XtraEditors.CheckedListBoxControl()
		lblOrteStatus = New DevExpress.XtraEditors.LabelControl()
		rootOrte = New DevExpress.XtraLayout.LayoutControlGroup()
		grpOrte = New DevExpress.XtraLayout.LayoutControlGroup()
		itemOrteListe = New DevExpress.XtraLayout.LayoutControlItem()
		itemOrteStatus = New DevExpress.XtraLayout.LayoutControlItem()
		Page_Arten = New DevExpress.XtraWizard.WizardPage()
		lcArten = New DevExpress.XtraLayout.LayoutControl()
		lstArten = New DevExpress.XtraEditors.CheckedListBoxControl()
		lblArtenStatus = New DevExpress.XtraEditors.LabelControl()
		rootArten = New DevExpress.XtraLayout.LayoutControlGroup()
		grpArten = New DevExpress.XtraLayout.LayoutControlGroup()
		itemArtenListe = New DevExpress.XtraLayout.LayoutControlItem()
		itemArtenStatus = New DevExpress.XtraLayout.LayoutControlItem()
		Page_Optionen = New DevExpress.XtraWizard.WizardPage()
		lcOptionen = New DevExpress.XtraLayout.LayoutControl()
		cboSPAAuswertung_Modus = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
		rootOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
		grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
		itemModus = New DevExpress.XtraLayout.LayoutControlItem()
		leerOptionen = New DevExpress.XtraLayout.EmptySpaceItem()
		CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
		WizardControl.SuspendLayout()
		Page_Herkunft.SuspendLayout()
		CType(lcHerkunft, ComponentModel.ISupportInitialize).BeginInit()
		lcHerkunft.SuspendLayout()
		CType(txtHerkunft, ComponentModel.ISupportInitialize).BeginInit()
		CType(rootHerkunft, ComponentModel.ISupportInitialize).BeginInit()
		CType(grpHerkunft, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemHerkunft, ComponentModel.ISupportInitialize).BeginInit()
		CType(leerHerkunft, ComponentModel.ISupportInitialize).BeginInit()
		Page_Orte.SuspendLayout()
		CType(lcOrte, ComponentModel.ISupportInitialize).BeginInit()
		lcOrte.SuspendLayout()
		CType(lstOrte, ComponentModel.ISupportInitialize).BeginInit()
		CType(rootOrte, ComponentModel.ISupportInitialize).BeginInit()
		CType(grpOrte, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemOrteListe, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemOrteStatus, ComponentModel.ISupportInitialize).BeginInit()
		Page_Arten.SuspendLayout()
		CType(lcArten, ComponentModel.ISupportInitialize).BeginInit()
		lcArten.SuspendLayout()
		CType(lstArten, ComponentModel.ISupportInitialize).BeginInit()
		CType(rootArten, ComponentModel.ISupportInitialize).BeginInit()
		CType(grpArten, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemArtenListe, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemArtenStatus, ComponentModel.ISupportInitialize).BeginInit()
		Page_Optionen.SuspendLayout()
		CType(lcOptionen, ComponentModel.ISupportInitialize).BeginInit()
		lcOptionen.SuspendLayout()
		CType(cboSPAAuswertung_Modus, ComponentModel.ISupportInitialize).BeginInit()
		CType(rootOptionen, ComponentModel.ISupportInitialize).BeginInit()
		CType(grpOptionen, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemModus, ComponentModel.ISupportInitialize).BeginInit()
		CType(leerOptionen, ComponentModel.ISupportInitialize).BeginInit()
		SuspendLayout()
		' 
		' WizardControl
		' 
		WizardControl.AccessibleDescription = "Assistent für die SPA-Auswertung."
		WizardControl.AccessibleName = "Assistent"
		WizardControl.Controls.Add(Page_Herkunft)
		WizardControl.Controls.Add(Page_Orte)
		WizardControl.Controls.Add(Page_Arten)
		WizardControl.Controls.Add(Page_Optionen)
		WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
		WizardControl.Location = New System.Drawing.Point(0, 0)
		WizardControl.Name = "WizardControl"
		WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_Herkunft, Page_Orte, Page_Arten, Page_Optionen})
		WizardControl.Size = New System.Drawing.Size(634, 448)
		WizardControl.TabIndex = 0
		' 
		' Page_Herkunft
		' 
		Page_Herkunft.Controls.Add(lcHerkunft)
		Page_Herkunft.DescriptionText = "Legen Sie die Herkunft fest, die für die Auswertung verwendet werden soll."
		Page_Herkunft.Name = "Page_Herkunft"
		Page_Herkunft.Size = New System.Drawing.Size(600, 281)
		Page_Herkunft.Text = "Herkunft auswählen"
		' 
		' lcHerkunft
		' 
		lcHerkunft.Controls.Add(txtHerkunft)
		lcHerkunft.Dock = System.Windows.Forms.DockStyle.Fill
		lcHerkunft.Location = New System.Drawing.Point(0, 0)
		lcHerkunft.Name = "lcHerkunft"
		lcHerkunft.Root = rootHerkunft
		lcHerkunft.Size = New System.Drawing.Size(600, 281)
		lcHerkunft.TabIndex = 0
		lcHerkunft.Text = "lcHerkunft"
		' 
		' txtHerkunft
		' 
		txtHerkunft.AccessibleDescription = "Herkunft, deren Beobachtungen ausgewertet werden."
		txtHerkunft.AccessibleName = "Herkunft"
		txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
		txtHerkunft.Location = New System.Drawing.Point(84, 38)
		txtHerkunft.Name = "txtHerkunft"
		txtHerkunft.SelectOnFocus = True
		txtHerkunft.Size = New System.Drawing.Size(490, 21)
		txtHerkunft.TabIndex = 0
		' 
		' rootHerkunft
		' 
		rootHerkunft.GroupBordersVisible = False
		rootHerkunft.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpHerkunft})
		rootHerkunft.Name = "rootHerkunft"
		rootHerkunft.Size = New System.Drawing.Size(600, 281)
		rootHerkunft.TextVisible = False
		' 
		' grpHerkunft
		' 
		grpHerkunft.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemHerkunft, leerHerkunft})
		grpHerkunft.Location = New System.Drawing.Point(0, 0)
		grpHerkunft.Name = "grpHerkunft"
		grpHerkunft.Size = New System.Drawing.Size(580, 261)
		grpHerkunft.Text = "Herkunft"
		' 
		' itemHerkunft
		' 
		itemHerkunft.Control = txtHerkunft
		itemHerkunft.Location = New System.Drawing.Point(0, 0)
		itemHerkunft.MaxSize = New System.Drawing.Size(0, 25)
		itemHerkunft.MinSize = New System.Drawing.Size(54, 25)
		itemHerkunft.Name = "itemHerkunft"
		itemHerkunft.Size = New System.Drawing.Size(556, 25)
		itemHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
		itemHerkunft.Text = "&Herkunft"
		' 
		' leerHerkunft
		' 
		leerHerkunft.AllowHotTrack = False
		leerHerkunft.Location = New System.Drawing.Point(0, 25)
		leerHerkunft.Name = "leerHerkunft"
		leerHerkunft.Size = New System.Drawing.Size(556, 196)
		' 
		' Page_Orte
		' 
		Page_Orte.Controls.Add(lcOrte)
		Page_Orte.DescriptionText = "Legen Sie fest, welche Orte für die Auswertung verwendet werden sollen."
		Page_Orte.Name = "Page_Orte"
		Page_Orte.Size = New System.Drawing.Size(600, 281)
		Page_Orte.Text = "Orte auswählen"
		' 
		' lcOrte
		' 
		lcOrte.Controls.Add(lstOrte)
		lcOrte.Controls.Add(lblOrteStatus)
		lcOrte.Dock = System.Windows.Forms.DockStyle.Fill
		lcOrte.Location = New System.Drawing.Point(0, 0)
		lcOrte.Name = "lcOrte"
		lcOrte.Root = rootOrte
		lcOrte.Size = New System.Drawing.Size(600, 281)
		lcOrte.TabIndex = 0
		lcOrte.Text = "lcOrte"
		' 
		' lstOrte
		' 
		lstOrte.AccessibleDescription = "Orte, die für die Auswertung verwendet werden."
		lstOrte.AccessibleName = "Orte"
		lstOrte.AccessibleRole = System.Windows.Forms.AccessibleRole.List
		lstOrte.CheckOnClick = True
		lstOrte.Location = New System.Drawing.Point(26, 68)
		lstOrte.Name = "lstOrte"
		lstOrte.Size = New System.Drawing.Size(548, 316)
		lstOrte.StyleController = lcOrte
		lstOrte.TabIndex = 3
		' 
		' lblOrteStatus
		' 
		lblOrteStatus.AccessibleDescription = "Zeigt, wie viele Orte ausgewählt sind und ob ein Filter gesetzt ist."
		lblOrteStatus.AccessibleName = "Auswahlstand der Orte"
		lblOrteStatus.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
		lblOrteStatus.Location = New System.Drawing.Point(26, 388)
		lblOrteStatus.Name = "lblOrteStatus"
		lblOrteStatus.Size = New System.Drawing.Size(548, 13)
		lblOrteStatus.StyleController = lcOrte
		lblOrteStatus.TabIndex = 4
		lblOrteStatus.Text = ""
		' 
		' rootOrte
		' 
		rootOrte.GroupBordersVisible = False
		rootOrte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpOrte})
		rootOrte.Name = "rootOrte"
		rootOrte.Size = New System.Drawing.Size(600, 281)
		rootOrte.TextVisible = False
		' 
		' grpOrte
		' 
		grpOrte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemOrteListe, itemOrteStatus})
		grpOrte.Location = New System.Drawing.Point(0, 0)
		grpOrte.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
		grpOrte.Name = "grpOrte"
		grpOrte.Size = New System.Drawing.Size(580, 261)
		grpOrte.Text = "Orte"
		' 
		' itemOrteListe
		' 
		itemOrteListe.Control = lstOrte
		itemOrteListe.Location = New System.Drawing.Point(0, 0)
		itemOrteListe.Name = "itemOrteListe"
		itemOrteListe.Size = New System.Drawing.Size(556, 174)
		itemOrteListe.TextVisible = False
		' 
		' itemOrteStatus
		' 
		itemOrteStatus.Control = lblOrteStatus
		itemOrteStatus.Location = New System.Drawing.Point(0, 174)
		itemOrteStatus.MaxSize = New System.Drawing.Size(0, 17)
		itemOrteStatus.MinSize = New System.Drawing.Size(54, 17)
		itemOrteStatus.Name = "itemOrteStatus"
		itemOrteStatus.Size = New System.Drawing.Size(556, 17)
		itemOrteStatus.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
		itemOrteStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
		itemOrteStatus.TextVisible = False
		' 
		' Page_Arten
		' 
		Page_Arten.Controls.Add(lcArten)
		Page_Arten.DescriptionText = "Legen Sie fest, welche Arten für die Auswertung verwendet werden sollen."
		Page_Arten.Name = "Page_Arten"
		Page_Arten.Size = New System.Drawing.Size(600, 281)
		Page_Arten.Text = "Arten auswählen"
		' 
		' lcArten
		' 
		lcArten.Controls.Add(lstArten)
		lcArten.Controls.Add(lblArtenStatus)
		lcArten.Dock = System.Windows.Forms.DockStyle.Fill
		lcArten.Location = New System.Drawing.Point(0, 0)
		lcArten.Name = "lcArten"
		lcArten.Root = rootArten
		lcArten.Size = New System.Drawing.Size(600, 281)
		lcArten.TabIndex = 0
		lcArten.Text = "lcArten"
		' 
		' lstArten
		' 
		lstArten.AccessibleDescription = "Arten, die für die Auswertung verwendet werden."
		lstArten.AccessibleName = "Arten"
		lstArten.AccessibleRole = System.Windows.Forms.AccessibleRole.List
		lstArten.CheckOnClick = True
		lstArten.Location = New System.Drawing.Point(26, 68)
		lstArten.Name = "lstArten"
		lstArten.Size = New System.Drawing.Size(548, 316)
		lstArten.StyleController = lcArten
		lstArten.TabIndex = 3
		' 
		' lblArtenStatus
		' 
		lblArtenStatus.AccessibleDescription = "Zeigt, wie viele Arten ausgewählt sind und ob ein Filter gesetzt ist."
		lblArtenStatus.AccessibleName = "Auswahlstand der Arten"
		lblArtenStatus.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
		lblArtenStatus.Location = New System.Drawing.Point(26, 388)
		lblArtenStatus.Name = "lblArtenStatus"
		lblArtenStatus.Size = New System.Drawing.Size(548, 13)
		lblArtenStatus.StyleController = lcArten
		lblArtenStatus.TabIndex = 4
		lblArtenStatus.Text = ""
		' 
		' rootArten
		' 
		rootArten.GroupBordersVisible = False
		rootArten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpArten})
		rootArten.Name = "rootArten"
		rootArten.Size = New System.Drawing.Size(600, 281)
		rootArten.TextVisible = False
		' 
		' grpArten
		' 
		grpArten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemArtenListe, itemArtenStatus})
		grpArten.Location = New System.Drawing.Point(0, 0)
		grpArten.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
		grpArten.Name = "grpArten"
		grpArten.Size = New System.Drawing.Size(580, 261)
		grpArten.Text = "Arten"
		' 
		' itemArtenListe
		' 
		itemArtenListe.Control = lstArten
		itemArtenListe.Location = New System.Drawing.Point(0, 0)
		itemArtenListe.Name = "itemArtenListe"
		itemArtenListe.Size = New System.Drawing.Size(556, 174)
		itemArtenListe.TextVisible = False
		' 
		' itemArtenStatus
		' 
		itemArtenStatus.Control = lblArtenStatus
		itemArtenStatus.Location = New System.Drawing.Point(0, 174)
		itemArtenStatus.MaxSize = New System.Drawing.Size(0, 17)
		itemArtenStatus.MinSize = New System.Drawing.Size(54, 17)
		itemArtenStatus.Name = "itemArtenStatus"
		itemArtenStatus.Size = New System.Drawing.Size(556, 17)
		itemArtenStatus.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
		itemArtenStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
		itemArtenStatus.TextVisible = False
		' 
		' Page_Optionen
		' 
		Page_Optionen.Controls.Add(lcOptionen)
		Page_Optionen.DescriptionText = "Legen Sie weitere Optionen fest."
		Page_Optionen.Name = "Page_Optionen"
		Page_Optionen.Size = New System.Drawing.Size(600, 281)
		Page_Optionen.Text = "Weitere Optionen"
		' 
		' lcOptionen
		' 
		lcOptionen.Controls.Add(cboSPAAuswertung_Modus)
		lcOptionen.Dock = System.Windows.Forms.DockStyle.Fill
		lcOptionen.Location = New System.Drawing.Point(0, 0)
		lcOptionen.Name = "lcOptionen"
		lcOptionen.Root = rootOptionen
		lcOptionen.Size = New System.Drawing.Size(600, 281)
		lcOptionen.TabIndex = 0
		lcOptionen.Text = "lcOptionen"
		' 
		' cboSPAAuswertung_Modus
		' 
		cboSPAAuswertung_Modus.AccessibleDescription = "Legt fest, wie die Bestände zusammengefasst werden."
		cboSPAAuswertung_Modus.AccessibleName = "Auswertungsmodus"
		cboSPAAuswertung_Modus.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
		cboSPAAuswertung_Modus.Location = New System.Drawing.Point(141, 38)
		cboSPAAuswertung_Modus.Name = "cboSPAAuswertung_Modus"
		cboSPAAuswertung_Modus.SelectOnFocus = True
		cboSPAAuswertung_Modus.Size = New System.Drawing.Size(433, 21)
		cboSPAAuswertung_Modus.TabIndex = 0
		' 
		' rootOptionen
		' 
		rootOptionen.GroupBordersVisible = False
		rootOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpOptionen})
		rootOptionen.Name = "rootOptionen"
		rootOptionen.Size = New System.Drawing.Size(600, 281)
		rootOptionen.TextVisible = False
		' 
		' grpOptionen
		' 
		grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemModus, leerOptionen})
		grpOptionen.Location = New System.Drawing.Point(0, 0)
		grpOptionen.Name = "grpOptionen"
		grpOptionen.Size = New System.Drawing.Size(580, 261)
		grpOptionen.Text = "Optionen"
		' 
		' itemModus
		' 
		itemModus.Control = cboSPAAuswertung_Modus
		itemModus.Location = New System.Drawing.Point(0, 0)
		itemModus.MaxSize = New System.Drawing.Size(0, 25)
		itemModus.MinSize = New System.Drawing.Size(54, 25)
		itemModus.Name = "itemModus"
		itemModus.Size = New System.Drawing.Size(556, 25)
		itemModus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
		itemModus.Text = "&Auswertungsmodus"
		' 
		' leerOptionen
		' 
		leerOptionen.AllowHotTrack = False
		leerOptionen.Location = New System.Drawing.Point(0, 25)
		leerOptionen.Name = "leerOptionen"
		leerOptionen.Size = New System.Drawing.Size(556, 196)
		' 
		' frmAssiAnalysisSPA
		' 
		AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
		AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		ClientSize = New System.Drawing.Size(634, 448)
		Controls.Add(WizardControl)
		IconOptions.ShowIcon = False
		MaximizeBox = False
		MinimizeBox = False
		Name = "frmAssiAnalysisSPA"
		ShowInTaskbar = False
		StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Text = "Bestände in Gebieten"
		CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
		WizardControl.ResumeLayout(False)
		Page_Herkunft.ResumeLayout(False)
		CType(lcHerkunft, ComponentModel.ISupportInitialize).EndInit()
		lcHerkunft.ResumeLayout(False)
		CType(txtHerkunft, ComponentModel.ISupportInitialize).EndInit()
		CType(rootHerkunft, ComponentModel.ISupportInitialize).EndInit()
		CType(grpHerkunft, ComponentModel.ISupportInitialize).EndInit()
		CType(itemHerkunft, ComponentModel.ISupportInitialize).EndInit()
		CType(leerHerkunft, ComponentModel.ISupportInitialize).EndInit()
		Page_Orte.ResumeLayout(False)
		CType(lcOrte, ComponentModel.ISupportInitialize).EndInit()
		lcOrte.ResumeLayout(False)
		CType(lstOrte, ComponentModel.ISupportInitialize).EndInit()
		CType(rootOrte, ComponentModel.ISupportInitialize).EndInit()
		CType(grpOrte, ComponentModel.ISupportInitialize).EndInit()
		CType(itemOrteListe, ComponentModel.ISupportInitialize).EndInit()
		CType(itemOrteStatus, ComponentModel.ISupportInitialize).EndInit()
		Page_Arten.ResumeLayout(False)
		CType(lcArten, ComponentModel.ISupportInitialize).EndInit()
		lcArten.ResumeLayout(False)
		CType(lstArten, ComponentModel.ISupportInitialize).EndInit()
		CType(rootArten, ComponentModel.ISupportInitialize).EndInit()
		CType(grpArten, ComponentModel.ISupportInitialize).EndInit()
		CType(itemArtenListe, ComponentModel.ISupportInitialize).EndInit()
		CType(itemArtenStatus, ComponentModel.ISupportInitialize).EndInit()
		Page_Optionen.ResumeLayout(False)
		CType(lcOptionen, ComponentModel.ISupportInitialize).EndInit()
		lcOptionen.ResumeLayout(False)
		CType(cboSPAAuswertung_Modus, ComponentModel.ISupportInitialize).EndInit()
		CType(rootOptionen, ComponentModel.ISupportInitialize).EndInit()
		CType(grpOptionen, ComponentModel.ISupportInitialize).EndInit()
		CType(itemModus, ComponentModel.ISupportInitialize).EndInit()
		CType(leerOptionen, ComponentModel.ISupportInitialize).EndInit()
		ResumeLayout(False)
	End Sub

	Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
	Friend WithEvents Page_Herkunft As DevExpress.XtraWizard.WizardPage
	Friend WithEvents lcHerkunft As DevExpress.XtraLayout.LayoutControl
	Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.DevEx.FilterTextBox
	Friend WithEvents rootHerkunft As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents grpHerkunft As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents leerHerkunft As DevExpress.XtraLayout.EmptySpaceItem
	Friend WithEvents Page_Orte As DevExpress.XtraWizard.WizardPage
	Friend WithEvents lcOrte As DevExpress.XtraLayout.LayoutControl
	Friend WithEvents lstOrte As DevExpress.XtraEditors.CheckedListBoxControl
	Friend WithEvents lblOrteStatus As DevExpress.XtraEditors.LabelControl
	Friend WithEvents rootOrte As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents grpOrte As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents itemOrteListe As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemOrteStatus As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents Page_Arten As DevExpress.XtraWizard.WizardPage
	Friend WithEvents lcArten As DevExpress.XtraLayout.LayoutControl
	Friend WithEvents lstArten As DevExpress.XtraEditors.CheckedListBoxControl
	Friend WithEvents lblArtenStatus As DevExpress.XtraEditors.LabelControl
	Friend WithEvents rootArten As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents grpArten As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents itemArtenListe As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemArtenStatus As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents Page_Optionen As DevExpress.XtraWizard.WizardPage
	Friend WithEvents lcOptionen As DevExpress.XtraLayout.LayoutControl
	Friend WithEvents cboSPAAuswertung_Modus As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
	Friend WithEvents rootOptionen As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents itemModus As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents leerOptionen As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
