Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportDarwinCore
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
        Dim ButtonImageOptions1 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions2 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions3 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Filename = New DevExpress.XtraWizard.WizardPage()
        Me.lcFilename = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.rootFilename = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFilename = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFilename = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_MappingFields = New DevExpress.XtraWizard.WizardPage()
        Me.lcMappingFields = New DevExpress.XtraLayout.LayoutControl()
        Me.txt_FieldName_Art = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootMappingFields = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMappingFields = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFieldNameArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMappingFields = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_MappingValues = New DevExpress.XtraWizard.WizardPage()
        Me.lcMappingValues = New DevExpress.XtraLayout.LayoutControl()
        Me.cboValueMapping = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.DataGrid_ValueMapping = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.rootMappingValues = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_ReferenceMapping = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemValueMapping = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemValueMappingGrid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_UserFields = New DevExpress.XtraWizard.WizardPage()
        Me.lcUserFields = New DevExpress.XtraLayout.LayoutControl()
        Me.lstUserFields = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.rootUserFields = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpUserFields = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUserFields = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Filename.SuspendLayout()
        CType(Me.lcFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFilename.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MappingFields.SuspendLayout()
        CType(Me.lcMappingFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMappingFields.SuspendLayout()
        CType(Me.txt_FieldName_Art, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootMappingFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMappingFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFieldNameArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMappingFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MappingValues.SuspendLayout()
        CType(Me.lcMappingValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMappingValues.SuspendLayout()
        CType(Me.cboValueMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGrid_ValueMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootMappingValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_ReferenceMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemValueMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemValueMappingGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_UserFields.SuspendLayout()
        CType(Me.lcUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcUserFields.SuspendLayout()
        CType(Me.lstUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.Controls.Add(Me.Page_Filename)
        Me.WizardControl.Controls.Add(Me.Page_MappingFields)
        Me.WizardControl.Controls.Add(Me.Page_MappingValues)
        Me.WizardControl.Controls.Add(Me.Page_UserFields)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Filename, Me.Page_MappingFields, Me.Page_MappingValues, Me.Page_UserFields})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Filename
        '
        Me.Page_Filename.Controls.Add(Me.lcFilename)
        Me.Page_Filename.DescriptionText = "Wählen Sie ein Darwin Core-Archiv für den Import aus."
        Me.Page_Filename.Name = "Page_Filename"
        Me.Page_Filename.Size = New System.Drawing.Size(666, 353)
        Me.Page_Filename.Text = "Darwin Core-Archiv auswählen"
        '
        'lcFilename
        '
        Me.lcFilename.Controls.Add(Me.txtFileName)
        Me.lcFilename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFilename.Location = New System.Drawing.Point(0, 0)
        Me.lcFilename.Name = "lcFilename"
        Me.lcFilename.Root = Me.rootFilename
        Me.lcFilename.Size = New System.Drawing.Size(666, 353)
        Me.lcFilename.TabIndex = 0
        Me.lcFilename.Text = "lcFilename"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Zip-Datei mit dem Darwin Core-Archiv, das eingelesen wird."
        Me.txtFileName.AccessibleName = "Importdatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.IsReadOnly = True
        Me.txtFileName.Location = New System.Drawing.Point(139, 38)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.Size = New System.Drawing.Size(503, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'rootFilename
        '
        Me.rootFilename.GroupBordersVisible = False
        Me.rootFilename.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFilename})
        Me.rootFilename.Name = "rootFilename"
        Me.rootFilename.Size = New System.Drawing.Size(666, 353)
        Me.rootFilename.TextVisible = False
        '
        'grpFilename
        '
        Me.grpFilename.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.leerFilename})
        Me.grpFilename.Location = New System.Drawing.Point(0, 0)
        Me.grpFilename.Name = "grpFilename"
        Me.grpFilename.Size = New System.Drawing.Size(646, 333)
        Me.grpFilename.Text = "Darwin Core-Archiv"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFileName.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(622, 25)
        Me.itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFileName.Text = "&Importdatei"
        '
        'leerFilename
        '
        Me.leerFilename.AllowHotTrack = False
        Me.leerFilename.Location = New System.Drawing.Point(0, 25)
        Me.leerFilename.Name = "leerFilename"
        Me.leerFilename.Size = New System.Drawing.Size(622, 283)
        '
        'Page_MappingFields
        '
        Me.Page_MappingFields.Controls.Add(Me.lcMappingFields)
        Me.Page_MappingFields.DescriptionText = "Legen Sie die Feldzuordnung für den Import fest."
        Me.Page_MappingFields.Name = "Page_MappingFields"
        Me.Page_MappingFields.Size = New System.Drawing.Size(666, 353)
        Me.Page_MappingFields.Text = "Feldzuordnung festlegen"
        '
        'lcMappingFields
        '
        Me.lcMappingFields.Controls.Add(Me.txt_FieldName_Art)
        Me.lcMappingFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMappingFields.Location = New System.Drawing.Point(0, 0)
        Me.lcMappingFields.Name = "lcMappingFields"
        Me.lcMappingFields.Root = Me.rootMappingFields
        Me.lcMappingFields.Size = New System.Drawing.Size(666, 353)
        Me.lcMappingFields.TabIndex = 0
        Me.lcMappingFields.Text = "lcMappingFields"
        '
        'txt_FieldName_Art
        '
        Me.txt_FieldName_Art.AccessibleDescription = "Feld der Quelldatei, aus dem der Artname gelesen wird."
        Me.txt_FieldName_Art.AccessibleName = "Art"
        Me.txt_FieldName_Art.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txt_FieldName_Art.ButtonToolTip = "Enthaltene Werte anzeigen"
        Me.txt_FieldName_Art.IsButtonVisible = True
        Me.txt_FieldName_Art.Location = New System.Drawing.Point(139, 38)
        Me.txt_FieldName_Art.Name = "txt_FieldName_Art"
        Me.txt_FieldName_Art.Size = New System.Drawing.Size(503, 21)
        Me.txt_FieldName_Art.TabIndex = 0
        Me.txt_FieldName_Art.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.txt_FieldName_Art.Value = ""
        '
        'rootMappingFields
        '
        Me.rootMappingFields.GroupBordersVisible = False
        Me.rootMappingFields.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMappingFields})
        Me.rootMappingFields.Name = "rootMappingFields"
        Me.rootMappingFields.Size = New System.Drawing.Size(666, 353)
        Me.rootMappingFields.TextVisible = False
        '
        'grpMappingFields
        '
        Me.grpMappingFields.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFieldNameArt, Me.leerMappingFields})
        Me.grpMappingFields.Location = New System.Drawing.Point(0, 0)
        Me.grpMappingFields.Name = "grpMappingFields"
        Me.grpMappingFields.Size = New System.Drawing.Size(646, 333)
        Me.grpMappingFields.Text = "Feldzuordnung"
        '
        'itemFieldNameArt
        '
        Me.itemFieldNameArt.Control = Me.txt_FieldName_Art
        Me.itemFieldNameArt.Location = New System.Drawing.Point(0, 0)
        Me.itemFieldNameArt.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFieldNameArt.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFieldNameArt.Name = "itemFieldNameArt"
        Me.itemFieldNameArt.Size = New System.Drawing.Size(622, 25)
        Me.itemFieldNameArt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFieldNameArt.Text = "&Art"
        '
        'leerMappingFields
        '
        Me.leerMappingFields.AllowHotTrack = False
        Me.leerMappingFields.Location = New System.Drawing.Point(0, 25)
        Me.leerMappingFields.Name = "leerMappingFields"
        Me.leerMappingFields.Size = New System.Drawing.Size(622, 283)
        '
        'Page_MappingValues
        '
        Me.Page_MappingValues.Controls.Add(Me.lcMappingValues)
        Me.Page_MappingValues.DescriptionText = "Legen Sie die Wertzuordnung für den Import fest."
        Me.Page_MappingValues.Name = "Page_MappingValues"
        Me.Page_MappingValues.Size = New System.Drawing.Size(666, 353)
        Me.Page_MappingValues.Text = "Wertzuordnung festlegen"
        '
        'lcMappingValues
        '
        Me.lcMappingValues.Controls.Add(Me.cboValueMapping)
        Me.lcMappingValues.Controls.Add(Me.DataGrid_ValueMapping)
        Me.lcMappingValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMappingValues.Location = New System.Drawing.Point(0, 0)
        Me.lcMappingValues.Name = "lcMappingValues"
        Me.lcMappingValues.Root = Me.rootMappingValues
        Me.lcMappingValues.Size = New System.Drawing.Size(666, 353)
        Me.lcMappingValues.TabIndex = 0
        Me.lcMappingValues.Text = "lcMappingValues"
        '
        'cboValueMapping
        '
        Me.cboValueMapping.AccessibleDescription = "Zielfeld, dessen Werte zugeordnet werden."
        Me.cboValueMapping.AccessibleName = "Zielfeld"
        Me.cboValueMapping.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboValueMapping.IsButtonVisible = False
        Me.cboValueMapping.Location = New System.Drawing.Point(139, 38)
        Me.cboValueMapping.Name = "cboValueMapping"
        Me.cboValueMapping.Size = New System.Drawing.Size(503, 21)
        Me.cboValueMapping.TabIndex = 0
        Me.cboValueMapping.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        Me.cboValueMapping.Value = ""
        '
        'DataGrid_ValueMapping
        '
        Me.DataGrid_ValueMapping.AccessibleDescription = "Zuordnung der Werte aus der Quelldatei zu den Werten in MultiBaseCS."
        Me.DataGrid_ValueMapping.AccessibleName = "Wertzuordnung"
        Me.DataGrid_ValueMapping.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.DataGrid_ValueMapping.Location = New System.Drawing.Point(26, 67)
        Me.DataGrid_ValueMapping.Name = "DataGrid_ValueMapping"
        Me.DataGrid_ValueMapping.Size = New System.Drawing.Size(616, 264)
        Me.DataGrid_ValueMapping.TabIndex = 1
        '
        'rootMappingValues
        '
        Me.rootMappingValues.GroupBordersVisible = False
        Me.rootMappingValues.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_ReferenceMapping})
        Me.rootMappingValues.Name = "rootMappingValues"
        Me.rootMappingValues.Size = New System.Drawing.Size(666, 353)
        Me.rootMappingValues.TextVisible = False
        '
        'grp_ReferenceMapping
        '
        Me.grp_ReferenceMapping.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Wertezuordnungen aus einer XML-Datei importieren", -1, True, Nothing, True, False, True, "ImportMapping", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions2, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Wertezuordnungen in eine XML-Datei exportieren", -1, True, Nothing, True, False, True, "ExportMapping", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions3, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Wertzuordnungen exportieren", -1, True, Nothing, True, False, True, "ExportMappingItems", -1)})
        Me.grp_ReferenceMapping.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grp_ReferenceMapping.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemValueMapping, Me.itemValueMappingGrid})
        Me.grp_ReferenceMapping.Location = New System.Drawing.Point(0, 0)
        Me.grp_ReferenceMapping.Name = "grp_ReferenceMapping"
        Me.grp_ReferenceMapping.Size = New System.Drawing.Size(646, 333)
        Me.grp_ReferenceMapping.Text = "Wertzuordnung"
        '
        'itemValueMapping
        '
        Me.itemValueMapping.Control = Me.cboValueMapping
        Me.itemValueMapping.Location = New System.Drawing.Point(0, 0)
        Me.itemValueMapping.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemValueMapping.MinSize = New System.Drawing.Size(54, 25)
        Me.itemValueMapping.Name = "itemValueMapping"
        Me.itemValueMapping.Size = New System.Drawing.Size(622, 25)
        Me.itemValueMapping.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemValueMapping.Text = "&Zielfeld"
        '
        'itemValueMappingGrid
        '
        Me.itemValueMappingGrid.Control = Me.DataGrid_ValueMapping
        Me.itemValueMappingGrid.Location = New System.Drawing.Point(0, 25)
        Me.itemValueMappingGrid.Name = "itemValueMappingGrid"
        Me.itemValueMappingGrid.Size = New System.Drawing.Size(622, 283)
        Me.itemValueMappingGrid.TextVisible = False
        '
        'Page_UserFields
        '
        Me.Page_UserFields.Controls.Add(Me.lcUserFields)
        Me.Page_UserFields.DescriptionText = "Legen Sie fest, welche weiteren Felder übernommen werden sollen."
        Me.Page_UserFields.Name = "Page_UserFields"
        Me.Page_UserFields.Size = New System.Drawing.Size(666, 353)
        Me.Page_UserFields.Text = "Zusatzfelder auswählen"
        '
        'lcUserFields
        '
        Me.lcUserFields.Controls.Add(Me.lstUserFields)
        Me.lcUserFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcUserFields.Location = New System.Drawing.Point(0, 0)
        Me.lcUserFields.Name = "lcUserFields"
        Me.lcUserFields.Root = Me.rootUserFields
        Me.lcUserFields.Size = New System.Drawing.Size(666, 353)
        Me.lcUserFields.TabIndex = 0
        Me.lcUserFields.Text = "lcUserFields"
        '
        'lstUserFields
        '
        Me.lstUserFields.AccessibleDescription = "Zusatzfelder der Quelldatei, die mit übernommen werden."
        Me.lstUserFields.AccessibleName = "Zusatzfelder"
        Me.lstUserFields.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstUserFields.CheckOnClick = True
        Me.lstUserFields.Location = New System.Drawing.Point(26, 38)
        Me.lstUserFields.Name = "lstUserFields"
        Me.lstUserFields.Size = New System.Drawing.Size(616, 293)
        Me.lstUserFields.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstUserFields.StyleController = Me.lcUserFields
        Me.lstUserFields.TabIndex = 0
        '
        'rootUserFields
        '
        Me.rootUserFields.GroupBordersVisible = False
        Me.rootUserFields.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpUserFields})
        Me.rootUserFields.Name = "rootUserFields"
        Me.rootUserFields.Size = New System.Drawing.Size(666, 353)
        Me.rootUserFields.TextVisible = False
        '
        'grpUserFields
        '
        Me.grpUserFields.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUserFields})
        Me.grpUserFields.Location = New System.Drawing.Point(0, 0)
        Me.grpUserFields.Name = "grpUserFields"
        Me.grpUserFields.Size = New System.Drawing.Size(646, 333)
        Me.grpUserFields.Text = "Zusatzfelder übernehmen"
        '
        'itemUserFields
        '
        Me.itemUserFields.Control = Me.lstUserFields
        Me.itemUserFields.Location = New System.Drawing.Point(0, 0)
        Me.itemUserFields.Name = "itemUserFields"
        Me.itemUserFields.Size = New System.Drawing.Size(622, 308)
        Me.itemUserFields.TextVisible = False
        '
        'frmAssiImportDarwinCore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportDarwinCore"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import eines Darwin Core-Archivs"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Filename.ResumeLayout(False)
        CType(Me.lcFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFilename.ResumeLayout(False)
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MappingFields.ResumeLayout(False)
        CType(Me.lcMappingFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMappingFields.ResumeLayout(False)
        CType(Me.txt_FieldName_Art, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootMappingFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMappingFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFieldNameArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerMappingFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MappingValues.ResumeLayout(False)
        CType(Me.lcMappingValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMappingValues.ResumeLayout(False)
        CType(Me.cboValueMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGrid_ValueMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootMappingValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_ReferenceMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemValueMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemValueMappingGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_UserFields.ResumeLayout(False)
        CType(Me.lcUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcUserFields.ResumeLayout(False)
        CType(Me.lstUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Filename As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFilename As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents rootFilename As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFilename As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFilename As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_MappingFields As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcMappingFields As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txt_FieldName_Art As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootMappingFields As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMappingFields As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFieldNameArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMappingFields As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_MappingValues As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcMappingValues As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboValueMapping As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents DataGrid_ValueMapping As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents rootMappingValues As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_ReferenceMapping As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemValueMapping As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemValueMappingGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_UserFields As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcUserFields As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstUserFields As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents rootUserFields As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpUserFields As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUserFields As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
