Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiExportFFHShape
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.Page_Main = New DevExpress.XtraWizard.WizardPage()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.txtLayerName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        Me.cboJahr = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboBundesmonitoring = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboCheckFFHData = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpExportoptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLayerName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBundesmonitoring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCheckFFHData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMain = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Main.SuspendLayout()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBundesmonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCheckFFHData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpExportoptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundesmonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckFFHData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent zum Export der FFH-Untersuchungsgebiete."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Main)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Main})
        Me.WizardControl.Size = New System.Drawing.Size(634, 408)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Main
        '
        Me.Page_Main.Controls.Add(Me.LayoutControl)
        Me.Page_Main.DescriptionText = "Legen Sie Datei, Referenzsystem und Berichtszeitraum fest."
        Me.Page_Main.Name = "Page_Main"
        Me.Page_Main.Size = New System.Drawing.Size(600, 241)
        Me.Page_Main.Text = "Angaben zum Export"
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.txtFileName)
        Me.LayoutControl.Controls.Add(Me.txtLayerName)
        Me.LayoutControl.Controls.Add(Me.cboEPSG)
        Me.LayoutControl.Controls.Add(Me.cboJahr)
        Me.LayoutControl.Controls.Add(Me.cboBundesmonitoring)
        Me.LayoutControl.Controls.Add(Me.cboCheckFFHData)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Root
        Me.LayoutControl.Size = New System.Drawing.Size(600, 241)
        Me.LayoutControl.TabIndex = 0
        Me.LayoutControl.Text = "LayoutControl"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Datei, in die die Untersuchungsgebiete geschrieben werden."
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.Location = New System.Drawing.Point(136, 38)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.Size = New System.Drawing.Size(438, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'txtLayerName
        '
        Me.txtLayerName.AccessibleDescription = "Name der Ebene in der Geopackage-Datei."
        Me.txtLayerName.AccessibleName = "Layername"
        Me.txtLayerName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLayerName.AllowedChars = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
        Me.txtLayerName.IsReadOnly = False
        Me.txtLayerName.Location = New System.Drawing.Point(136, 63)
        Me.txtLayerName.MaxLength = 0
        Me.txtLayerName.Name = "txtLayerName"
        Me.txtLayerName.Size = New System.Drawing.Size(438, 21)
        Me.txtLayerName.TabIndex = 1
        Me.txtLayerName.Value = ""
        '
        'cboEPSG
        '
        Me.cboEPSG.AccessibleDescription = "Koordinatensystem, in dem die Geometrien geschrieben werden."
        Me.cboEPSG.AccessibleName = "Referenzsystem"
        Me.cboEPSG.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboEPSG.Location = New System.Drawing.Point(136, 88)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.Size = New System.Drawing.Size(438, 21)
        Me.cboEPSG.TabIndex = 2
        '
        'cboJahr
        '
        Me.cboJahr.AccessibleDescription = "Berichtszeitraum, für den exportiert wird."
        Me.cboJahr.AccessibleName = "Berichtszeitraum"
        Me.cboJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboJahr.IsReadOnly = False
        Me.cboJahr.Location = New System.Drawing.Point(136, 113)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.SelectOnFocus = True
        Me.cboJahr.Size = New System.Drawing.Size(438, 21)
        Me.cboJahr.TabIndex = 3
        '
        'cboBundesmonitoring
        '
        Me.cboBundesmonitoring.AccessibleDescription = "Schränkt den Export auf Untersuchungsgebiete des Bundesmonitorings ein."
        Me.cboBundesmonitoring.AccessibleName = "Nur Bundesmonitoring"
        Me.cboBundesmonitoring.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBundesmonitoring.Location = New System.Drawing.Point(26, 138)
        Me.cboBundesmonitoring.Name = "cboBundesmonitoring"
        Me.cboBundesmonitoring.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboBundesmonitoring.Size = New System.Drawing.Size(548, 21)
        Me.cboBundesmonitoring.TabIndex = 4
        '
        'cboCheckFFHData
        '
        Me.cboCheckFFHData.AccessibleDescription = "Prüft die FFH-Bewertungen, bevor exportiert wird."
        Me.cboCheckFFHData.AccessibleName = "FFH-Bewertungen prüfen"
        Me.cboCheckFFHData.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboCheckFFHData.Location = New System.Drawing.Point(26, 162)
        Me.cboCheckFFHData.Name = "cboCheckFFHData"
        Me.cboCheckFFHData.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboCheckFFHData.Size = New System.Drawing.Size(548, 21)
        Me.cboCheckFFHData.TabIndex = 5
        '
        'Root
        '
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpExportoptionen})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(600, 241)
        Me.Root.TextVisible = False
        '
        'grpExportoptionen
        '
        Me.grpExportoptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.itemLayerName, Me.itemEPSG, Me.itemJahr, Me.itemBundesmonitoring, Me.itemCheckFFHData, Me.leerMain})
        Me.grpExportoptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpExportoptionen.Name = "grpExportoptionen"
        Me.grpExportoptionen.Size = New System.Drawing.Size(580, 221)
        Me.grpExportoptionen.Text = "Exportoptionen"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFileName.MinSize = New System.Drawing.Size(136, 25)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(556, 25)
        Me.itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFileName.Text = "&Ausgabedatei"
        '
        'itemLayerName
        '
        Me.itemLayerName.Control = Me.txtLayerName
        Me.itemLayerName.Location = New System.Drawing.Point(0, 25)
        Me.itemLayerName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLayerName.MinSize = New System.Drawing.Size(136, 25)
        Me.itemLayerName.Name = "itemLayerName"
        Me.itemLayerName.Size = New System.Drawing.Size(556, 25)
        Me.itemLayerName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLayerName.Text = "&Layername"
        '
        'itemEPSG
        '
        Me.itemEPSG.Control = Me.cboEPSG
        Me.itemEPSG.Location = New System.Drawing.Point(0, 50)
        Me.itemEPSG.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemEPSG.MinSize = New System.Drawing.Size(136, 25)
        Me.itemEPSG.Name = "itemEPSG"
        Me.itemEPSG.Size = New System.Drawing.Size(556, 25)
        Me.itemEPSG.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEPSG.Text = "&Referenzsystem"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.cboJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 75)
        Me.itemJahr.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJahr.MinSize = New System.Drawing.Size(136, 25)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.Size = New System.Drawing.Size(556, 25)
        Me.itemJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJahr.Text = "&Berichtszeitraum"
        '
        'itemBundesmonitoring
        '
        Me.itemBundesmonitoring.Control = Me.cboBundesmonitoring
        Me.itemBundesmonitoring.Location = New System.Drawing.Point(0, 100)
        Me.itemBundesmonitoring.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBundesmonitoring.MinSize = New System.Drawing.Size(136, 25)
        Me.itemBundesmonitoring.Name = "itemBundesmonitoring"
        Me.itemBundesmonitoring.Size = New System.Drawing.Size(556, 25)
        Me.itemBundesmonitoring.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBundesmonitoring.OptionsToolTip.ToolTip = "Nur als Bundesmonitoring gekennzeichnete Untersuchungsgebiete verwenden"
        Me.itemBundesmonitoring.Text = "Nur &Bundesmonitoring"
        '
        'itemCheckFFHData
        '
        Me.itemCheckFFHData.Control = Me.cboCheckFFHData
        Me.itemCheckFFHData.Location = New System.Drawing.Point(0, 124)
        Me.itemCheckFFHData.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemCheckFFHData.MinSize = New System.Drawing.Size(136, 25)
        Me.itemCheckFFHData.Name = "itemCheckFFHData"
        Me.itemCheckFFHData.Size = New System.Drawing.Size(556, 25)
        Me.itemCheckFFHData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCheckFFHData.OptionsToolTip.ToolTip = "FFH-Bewertungen vor dem Export prüfen"
        Me.itemCheckFFHData.Text = "Bewertungen &prüfen"
        '
        'leerMain
        '
        Me.leerMain.AllowHotTrack = False
        Me.leerMain.Location = New System.Drawing.Point(0, 148)
        Me.leerMain.Name = "leerMain"
        Me.leerMain.Size = New System.Drawing.Size(556, 50)
        '
        'frmAssiExportFFHShape
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportFFHShape"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FFH-Untersuchungsgebiete exportieren (Arten)"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Main.ResumeLayout(False)
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBundesmonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCheckFFHData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpExportoptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundesmonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckFFHData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents txtLayerName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents cboJahr As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboBundesmonitoring As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboCheckFFHData As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpExportoptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLayerName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBundesmonitoring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCheckFFHData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMain As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
