Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportWinArt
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
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.PageFiles = New DevExpress.XtraWizard.WizardPage()
        Me.lcFiles = New DevExpress.XtraLayout.LayoutControl()
        Me.lstFiles = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.rootFiles = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFiles = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFiles = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PageProperties = New DevExpress.XtraWizard.WizardPage()
        Me.lcProperties = New DevExpress.XtraLayout.LayoutControl()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtKategorie = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtMapping = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKategorie = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMapping = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerProperties = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.PageFiles.SuspendLayout()
        CType(Me.lcFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFiles.SuspendLayout()
        CType(Me.rootFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageProperties.SuspendLayout()
        CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcProperties.SuspendLayout()
        CType(Me.txtHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Import aus einer WinArt-Datenbank."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.PageFiles)
        Me.WizardControl.Controls.Add(Me.PageProperties)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.PageFiles, Me.PageProperties})
        Me.WizardControl.Size = New System.Drawing.Size(634, 448)
        Me.WizardControl.TabIndex = 0
        '
        'PageFiles
        '
        Me.PageFiles.Controls.Add(Me.lcFiles)
        Me.PageFiles.DescriptionText = "Wählen Sie alle vorhandenen Dateien einer WinArt-Datenbank aus."
        Me.PageFiles.Name = "PageFiles"
        Me.PageFiles.Size = New System.Drawing.Size(600, 281)
        Me.PageFiles.Text = "Dateien auswählen"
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
        Me.lstFiles.AccessibleDescription = "Dateien, aus denen die WinArt-Daten gelesen werden."
        Me.lstFiles.AccessibleName = "Gewählte Dateien"
        Me.lstFiles.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstFiles.Location = New System.Drawing.Point(26, 67)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFiles.Size = New System.Drawing.Size(548, 190)
        Me.lstFiles.TabIndex = 3
        '
        'rootFiles
        '
        Me.rootFiles.GroupBordersVisible = False
        Me.rootFiles.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFiles})
        Me.rootFiles.Name = "rootFiles"
        Me.rootFiles.Size = New System.Drawing.Size(600, 281)
        Me.rootFiles.TextVisible = False
        '
        'grpFiles
        '
        Me.grpFiles.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFiles})
        Me.grpFiles.Location = New System.Drawing.Point(0, 0)
        Me.grpFiles.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFiles.Name = "grpFiles"
        Me.grpFiles.Size = New System.Drawing.Size(580, 261)
        Me.grpFiles.Text = "WinArt-Dateien"
        '
        'itemFiles
        '
        Me.itemFiles.Control = Me.lstFiles
        Me.itemFiles.Location = New System.Drawing.Point(0, 0)
        Me.itemFiles.Name = "itemFiles"
        Me.itemFiles.Size = New System.Drawing.Size(556, 206)
        Me.itemFiles.TextVisible = False
        '
        'PageProperties
        '
        Me.PageProperties.Controls.Add(Me.lcProperties)
        Me.PageProperties.DescriptionText = "Legen Sie weitere Importoptionen fest."
        Me.PageProperties.Name = "PageProperties"
        Me.PageProperties.Size = New System.Drawing.Size(600, 281)
        Me.PageProperties.Text = "Weitere Optionen"
        '
        'lcProperties
        '
        Me.lcProperties.Controls.Add(Me.txtHerkunft)
        Me.lcProperties.Controls.Add(Me.txtKategorie)
        Me.lcProperties.Controls.Add(Me.txtMapping)
        Me.lcProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcProperties.Location = New System.Drawing.Point(0, 0)
        Me.lcProperties.Name = "lcProperties"
        Me.lcProperties.Root = Me.rootProperties
        Me.lcProperties.Size = New System.Drawing.Size(600, 281)
        Me.lcProperties.TabIndex = 0
        Me.lcProperties.Text = "lcProperties"
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Herkunft, der die importierten Daten zugeordnet werden."
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtHerkunft.Location = New System.Drawing.Point(178, 38)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.SelectOnFocus = True
        Me.txtHerkunft.Size = New System.Drawing.Size(396, 21)
        Me.txtHerkunft.TabIndex = 0
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Standard
        '
        'txtKategorie
        '
        Me.txtKategorie.AccessibleDescription = "Kategorie, unter der die Beobachtungsdaten abgelegt werden."
        Me.txtKategorie.AccessibleName = "Kategorie"
        Me.txtKategorie.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtKategorie.AllowedChars = ""
        Me.txtKategorie.Location = New System.Drawing.Point(178, 63)
        Me.txtKategorie.Name = "txtKategorie"
        Me.txtKategorie.SelectOnFocus = True
        Me.txtKategorie.Size = New System.Drawing.Size(396, 21)
        Me.txtKategorie.TabIndex = 1
        Me.txtKategorie.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'txtMapping
        '
        Me.txtMapping.AccessibleDescription = "Regelwerk, nach dem die WinArt-Werte übersetzt werden."
        Me.txtMapping.AccessibleName = "Mapping-Tabellen"
        Me.txtMapping.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtMapping.AllowedChars = ""
        Me.txtMapping.Location = New System.Drawing.Point(178, 88)
        Me.txtMapping.Name = "txtMapping"
        Me.txtMapping.SelectOnFocus = True
        Me.txtMapping.Size = New System.Drawing.Size(396, 21)
        Me.txtMapping.TabIndex = 2
        Me.txtMapping.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'rootProperties
        '
        Me.rootProperties.GroupBordersVisible = False
        Me.rootProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpProperties})
        Me.rootProperties.Name = "rootProperties"
        Me.rootProperties.Size = New System.Drawing.Size(600, 281)
        Me.rootProperties.TextVisible = False
        '
        'grpProperties
        '
        Me.grpProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemHerkunft, Me.itemKategorie, Me.itemMapping, Me.leerProperties})
        Me.grpProperties.Location = New System.Drawing.Point(0, 0)
        Me.grpProperties.Name = "grpProperties"
        Me.grpProperties.Size = New System.Drawing.Size(580, 261)
        Me.grpProperties.Text = "Importeigenschaften"
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 0)
        Me.itemHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(556, 25)
        Me.itemHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHerkunft.Text = "&Herkunft"
        '
        'itemKategorie
        '
        Me.itemKategorie.Control = Me.txtKategorie
        Me.itemKategorie.Location = New System.Drawing.Point(0, 25)
        Me.itemKategorie.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemKategorie.MinSize = New System.Drawing.Size(54, 25)
        Me.itemKategorie.Name = "itemKategorie"
        Me.itemKategorie.Size = New System.Drawing.Size(556, 25)
        Me.itemKategorie.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemKategorie.Text = "&Kategorie"
        '
        'itemMapping
        '
        Me.itemMapping.Control = Me.txtMapping
        Me.itemMapping.Location = New System.Drawing.Point(0, 50)
        Me.itemMapping.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMapping.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMapping.Name = "itemMapping"
        Me.itemMapping.Size = New System.Drawing.Size(556, 25)
        Me.itemMapping.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMapping.Text = "&Zuordnungstabellen"
        '
        'leerProperties
        '
        Me.leerProperties.AllowHotTrack = False
        Me.leerProperties.Location = New System.Drawing.Point(0, 75)
        Me.leerProperties.Name = "leerProperties"
        Me.leerProperties.Size = New System.Drawing.Size(556, 161)
        '
        'frmAssiImportWinArt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportWinArt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import aus einer WinArt-Datenbank"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.PageFiles.ResumeLayout(False)
        CType(Me.lcFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFiles.ResumeLayout(False)
        CType(Me.rootFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageProperties.ResumeLayout(False)
        CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcProperties.ResumeLayout(False)
        CType(Me.txtHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents PageFiles As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFiles As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstFiles As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents rootFiles As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFiles As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFiles As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PageProperties As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcProperties As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtKategorie As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtMapping As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKategorie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMapping As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerProperties As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
