Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiImportImages
	Inherits NORNERIO.Standard.Controls.DevEx.frmBase

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
		Me.Page_Files = New DevExpress.XtraWizard.WizardPage()
		Me.lcFiles = New DevExpress.XtraLayout.LayoutControl()
		Me.lstFiles = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
		Me.rootFiles = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.grpDateien = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.itemFiles = New DevExpress.XtraLayout.LayoutControlItem()
		Me.Page_Kategorie = New DevExpress.XtraWizard.WizardPage()
		Me.lcKategorie = New DevExpress.XtraLayout.LayoutControl()
		Me.txtKategorie = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
		Me.rootKategorie = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.grpKategorie = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.itemKategorie = New DevExpress.XtraLayout.LayoutControlItem()
		Me.leerKategorie = New DevExpress.XtraLayout.EmptySpaceItem()
		CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.WizardControl.SuspendLayout()
		Me.Page_Files.SuspendLayout()
		CType(Me.lcFiles, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.lcFiles.SuspendLayout()
		CType(Me.rootFiles, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grpDateien, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemFiles, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Page_Kategorie.SuspendLayout()
		CType(Me.lcKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.lcKategorie.SuspendLayout()
		CType(Me.txtKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.rootKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grpKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.leerKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'WizardControl
		'
		Me.WizardControl.AccessibleDescription = "Assistent für den Import von Bilddateien."
		Me.WizardControl.AccessibleName = "Assistent"
		Me.WizardControl.Controls.Add(Me.Page_Files)
		Me.WizardControl.Controls.Add(Me.Page_Kategorie)
		Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
		Me.WizardControl.Location = New System.Drawing.Point(0, 0)
		Me.WizardControl.Name = "WizardControl"
		Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Files, Me.Page_Kategorie})
		Me.WizardControl.Size = New System.Drawing.Size(634, 448)
		Me.WizardControl.TabIndex = 0
		'
		'Page_Files
		'
		Me.Page_Files.Controls.Add(Me.lcFiles)
		Me.Page_Files.DescriptionText = "Fügen Sie die zu importierenden Bilder der Dateiliste hinzu."
		Me.Page_Files.Name = "Page_Files"
		Me.Page_Files.Size = New System.Drawing.Size(600, 281)
		Me.Page_Files.Text = "Bilddateien auswählen"
		'
		'lcFiles
		'
		Me.lcFiles.Controls.Add(Me.lstFiles)
		Me.lcFiles.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lcFiles.Location = New System.Drawing.Point(0, 0)
		Me.lcFiles.Name = "lcFiles"
		Me.lcFiles.Root = Me.rootFiles
		Me.lcFiles.Size = New System.Drawing.Size(600, 281)
		Me.lcFiles.TabIndex = 0
		Me.lcFiles.Text = "lcFiles"
		'
		'lstFiles
		'
		Me.lstFiles.AccessibleDescription = "Die Bilddateien, die importiert werden."
		Me.lstFiles.AccessibleName = "Bilddateien"
		Me.lstFiles.AccessibleRole = System.Windows.Forms.AccessibleRole.List
		Me.lstFiles.Location = New System.Drawing.Point(26, 68)
		Me.lstFiles.Name = "lstFiles"
		Me.lstFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.lstFiles.Size = New System.Drawing.Size(548, 189)
		Me.lstFiles.TabIndex = 3
		'
		'rootFiles
		'
		Me.rootFiles.GroupBordersVisible = False
		Me.rootFiles.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDateien})
		Me.rootFiles.Name = "rootFiles"
		Me.rootFiles.Size = New System.Drawing.Size(600, 281)
		Me.rootFiles.TextVisible = False
		'
		'grpDateien
		'
		Me.grpDateien.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFiles})
		Me.grpDateien.Location = New System.Drawing.Point(0, 0)
		Me.grpDateien.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
		Me.grpDateien.Name = "grpDateien"
		Me.grpDateien.Size = New System.Drawing.Size(580, 261)
		Me.grpDateien.Text = "Bilddateien"
		'
		'itemFiles
		'
		Me.itemFiles.Control = Me.lstFiles
		Me.itemFiles.Location = New System.Drawing.Point(0, 0)
		Me.itemFiles.Name = "itemFiles"
		Me.itemFiles.Size = New System.Drawing.Size(556, 193)
		Me.itemFiles.TextVisible = False
		'
		'Page_Kategorie
		'
		Me.Page_Kategorie.Controls.Add(Me.lcKategorie)
		Me.Page_Kategorie.DescriptionText = "Legen Sie die Kategorie für den Import fest."
		Me.Page_Kategorie.Name = "Page_Kategorie"
		Me.Page_Kategorie.Size = New System.Drawing.Size(600, 281)
		Me.Page_Kategorie.Text = "Kategorie festlegen"
		'
		'lcKategorie
		'
		Me.lcKategorie.Controls.Add(Me.txtKategorie)
		Me.lcKategorie.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lcKategorie.Location = New System.Drawing.Point(0, 0)
		Me.lcKategorie.Name = "lcKategorie"
		Me.lcKategorie.Root = Me.rootKategorie
		Me.lcKategorie.Size = New System.Drawing.Size(600, 281)
		Me.lcKategorie.TabIndex = 0
		Me.lcKategorie.Text = "lcKategorie"
		'
		'txtKategorie
		'
		Me.txtKategorie.AccessibleDescription = "Kategorie, der die importierten Bilder zugeordnet werden."
		Me.txtKategorie.AccessibleName = "Kategorie"
		Me.txtKategorie.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
		Me.txtKategorie.IsReadOnly = False
		Me.txtKategorie.Location = New System.Drawing.Point(26, 38)
		Me.txtKategorie.Name = "txtKategorie"
		Me.txtKategorie.SelectOnFocus = True
		Me.txtKategorie.Size = New System.Drawing.Size(548, 21)
		Me.txtKategorie.TabIndex = 0
		'
		'rootKategorie
		'
		Me.rootKategorie.GroupBordersVisible = False
		Me.rootKategorie.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpKategorie})
		Me.rootKategorie.Name = "rootKategorie"
		Me.rootKategorie.Size = New System.Drawing.Size(600, 281)
		Me.rootKategorie.TextVisible = False
		'
		'grpKategorie
		'
		Me.grpKategorie.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemKategorie, Me.leerKategorie})
		Me.grpKategorie.Location = New System.Drawing.Point(0, 0)
		Me.grpKategorie.Name = "grpKategorie"
		Me.grpKategorie.Size = New System.Drawing.Size(580, 261)
		Me.grpKategorie.Text = "Kategorie"
		'
		'itemKategorie
		'
		Me.itemKategorie.Control = Me.txtKategorie
		Me.itemKategorie.Location = New System.Drawing.Point(0, 0)
		Me.itemKategorie.MaxSize = New System.Drawing.Size(0, 25)
		Me.itemKategorie.MinSize = New System.Drawing.Size(54, 25)
		Me.itemKategorie.Name = "itemKategorie"
		Me.itemKategorie.Size = New System.Drawing.Size(556, 25)
		Me.itemKategorie.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
		Me.itemKategorie.TextVisible = False
		'
		'leerKategorie
		'
		Me.leerKategorie.AllowHotTrack = False
		Me.leerKategorie.Location = New System.Drawing.Point(0, 25)
		Me.leerKategorie.Name = "leerKategorie"
		Me.leerKategorie.Size = New System.Drawing.Size(556, 213)
		'
		'frmAssiImportImages
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(634, 448)
		Me.Controls.Add(Me.WizardControl)
		Me.IconOptions.ShowIcon = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmAssiImportImages"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Bilder importieren"
		CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
		Me.WizardControl.ResumeLayout(False)
		Me.Page_Files.ResumeLayout(False)
		CType(Me.lcFiles, System.ComponentModel.ISupportInitialize).EndInit()
		Me.lcFiles.ResumeLayout(False)
		CType(Me.rootFiles, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grpDateien, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemFiles, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Page_Kategorie.ResumeLayout(False)
		CType(Me.lcKategorie, System.ComponentModel.ISupportInitialize).EndInit()
		Me.lcKategorie.ResumeLayout(False)
		CType(Me.txtKategorie, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.rootKategorie, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grpKategorie, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemKategorie, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.leerKategorie, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Files As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFiles As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstFiles As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents rootFiles As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDateien As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFiles As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_Kategorie As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcKategorie As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtKategorie As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents rootKategorie As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpKategorie As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemKategorie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerKategorie As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
