Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportFFHPDF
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
        Me.Page_Main = New DevExpress.XtraWizard.WizardPage()
        Me.lcMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtAusgabePfad = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland()
        Me.cboJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtLRT = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.cboExportMode = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboExportDocumentType = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootMain = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMain = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAusgabePfad = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportMode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportDocumentType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMain = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Main.SuspendLayout()
        CType(Me.lcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMain.SuspendLayout()
        CType(Me.txtAusgabePfad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboExportMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboExportDocumentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAusgabePfad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportDocumentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export der PDF-Dokumente zum FFH-Monitoring."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Main)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Main})
        Me.WizardControl.Size = New System.Drawing.Size(634, 448)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Main
        '
        Me.Page_Main.Controls.Add(Me.lcMain)
        Me.Page_Main.DescriptionText = "Legen Sie Verzeichnis, Berichtszeitraum und Umfang der PDF-Dateien fest."
        Me.Page_Main.Name = "Page_Main"
        Me.Page_Main.Size = New System.Drawing.Size(600, 281)
        Me.Page_Main.Text = "Angaben zum Export"
        '
        'lcMain
        '
        Me.lcMain.Controls.Add(Me.txtAusgabePfad)
        Me.lcMain.Controls.Add(Me.cboBundesland)
        Me.lcMain.Controls.Add(Me.cboJahr)
        Me.lcMain.Controls.Add(Me.txtArt)
        Me.lcMain.Controls.Add(Me.txtLRT)
        Me.lcMain.Controls.Add(Me.cboExportMode)
        Me.lcMain.Controls.Add(Me.cboExportDocumentType)
        Me.lcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMain.Location = New System.Drawing.Point(0, 0)
        Me.lcMain.Name = "lcMain"
        Me.lcMain.Root = Me.rootMain
        Me.lcMain.Size = New System.Drawing.Size(600, 281)
        Me.lcMain.TabIndex = 0
        Me.lcMain.Text = "lcMain"
        '
        'txtAusgabePfad
        '
        Me.txtAusgabePfad.AccessibleDescription = "Verzeichnis, in das die PDF-Dokumente geschrieben werden."
        Me.txtAusgabePfad.AccessibleName = "Ausgabeverzeichnis"
        Me.txtAusgabePfad.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAusgabePfad.AllowedChars = ""
        Me.txtAusgabePfad.DialogType = NORNERIO.Standard.Controls.DevEx.EingabeFileDialog.eDialogType.FolderBrowserDialog
        Me.txtAusgabePfad.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtAusgabePfad.FileDialog_ShowNewFolderButton = True
        Me.txtAusgabePfad.Location = New System.Drawing.Point(208, 38)
        Me.txtAusgabePfad.MaxLength = 0
        Me.txtAusgabePfad.Name = "txtAusgabePfad"
        Me.txtAusgabePfad.SelectOnFocus = True
        Me.txtAusgabePfad.Size = New System.Drawing.Size(366, 21)
        Me.txtAusgabePfad.TabIndex = 0
        Me.txtAusgabePfad.Value = ""
        '
        'cboBundesland
        '
        Me.cboBundesland.AccessibleDescription = "Bundesland, für das die Dokumente erzeugt werden."
        Me.cboBundesland.AccessibleName = "Bundesland"
        Me.cboBundesland.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBundesland.IsLabelVisible = False
        Me.cboBundesland.Location = New System.Drawing.Point(208, 63)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(366, 21)
        Me.cboBundesland.TabIndex = 1
        '
        'cboJahr
        '
        Me.cboJahr.AccessibleDescription = "Berichtszeitraum, für den die Dokumente erzeugt werden."
        Me.cboJahr.AccessibleName = "Berichtszeitraum"
        Me.cboJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboJahr.AllowedChars = ""
        Me.cboJahr.Location = New System.Drawing.Point(208, 88)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.SelectOnFocus = True
        Me.cboJahr.Size = New System.Drawing.Size(366, 21)
        Me.cboJahr.TabIndex = 2
        Me.cboJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'txtArt
        '
        Me.txtArt.AccessibleDescription = "Art, für die die Dokumente erzeugt werden."
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtArt.Location = New System.Drawing.Point(208, 113)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.SelectOnFocus = True
        Me.txtArt.Size = New System.Drawing.Size(366, 21)
        Me.txtArt.TabIndex = 3
        Me.txtArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtLRT
        '
        Me.txtLRT.AccessibleDescription = "Lebensraumtyp, für den die Dokumente erzeugt werden."
        Me.txtLRT.AccessibleName = "LRT"
        Me.txtLRT.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtLRT.Location = New System.Drawing.Point(208, 138)
        Me.txtLRT.Name = "txtLRT"
        Me.txtLRT.SelectOnFocus = True
        Me.txtLRT.Size = New System.Drawing.Size(366, 21)
        Me.txtLRT.TabIndex = 4
        Me.txtLRT.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'cboExportMode
        '
        Me.cboExportMode.AccessibleDescription = "Schränkt die Ausgabe auf Monitoring- oder Managementdaten ein."
        Me.cboExportMode.AccessibleName = "Exportmodus"
        Me.cboExportMode.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboExportMode.AllowedChars = ""
        Me.cboExportMode.Location = New System.Drawing.Point(208, 163)
        Me.cboExportMode.Name = "cboExportMode"
        Me.cboExportMode.SelectOnFocus = True
        Me.cboExportMode.Size = New System.Drawing.Size(366, 21)
        Me.cboExportMode.TabIndex = 5
        Me.cboExportMode.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'cboExportDocumentType
        '
        Me.cboExportDocumentType.AccessibleDescription = "Legt fest, ob Erfassungsbogen oder Zusammenfassung ausgegeben wird."
        Me.cboExportDocumentType.AccessibleName = "Dokumententyp"
        Me.cboExportDocumentType.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboExportDocumentType.AllowedChars = ""
        Me.cboExportDocumentType.Location = New System.Drawing.Point(208, 188)
        Me.cboExportDocumentType.Name = "cboExportDocumentType"
        Me.cboExportDocumentType.SelectOnFocus = True
        Me.cboExportDocumentType.Size = New System.Drawing.Size(366, 21)
        Me.cboExportDocumentType.TabIndex = 6
        Me.cboExportDocumentType.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'rootMain
        '
        Me.rootMain.GroupBordersVisible = False
        Me.rootMain.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMain})
        Me.rootMain.Name = "rootMain"
        Me.rootMain.Size = New System.Drawing.Size(600, 281)
        Me.rootMain.TextVisible = False
        '
        'grpMain
        '
        Me.grpMain.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAusgabePfad, Me.itemBundesland, Me.itemJahr, Me.itemArt, Me.itemLRT, Me.itemExportMode, Me.itemExportDocumentType, Me.leerMain})
        Me.grpMain.Location = New System.Drawing.Point(0, 0)
        Me.grpMain.Name = "grpMain"
        Me.grpMain.Size = New System.Drawing.Size(580, 261)
        Me.grpMain.Text = "Ausgabeoptionen"
        '
        'itemAusgabePfad
        '
        Me.itemAusgabePfad.Control = Me.txtAusgabePfad
        Me.itemAusgabePfad.Location = New System.Drawing.Point(0, 0)
        Me.itemAusgabePfad.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAusgabePfad.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAusgabePfad.Name = "itemAusgabePfad"
        Me.itemAusgabePfad.Size = New System.Drawing.Size(556, 25)
        Me.itemAusgabePfad.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAusgabePfad.Text = "&Ausgabeverzeichnis"
        '
        'itemBundesland
        '
        Me.itemBundesland.Control = Me.cboBundesland
        Me.itemBundesland.Location = New System.Drawing.Point(0, 25)
        Me.itemBundesland.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBundesland.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBundesland.Name = "itemBundesland"
        Me.itemBundesland.Size = New System.Drawing.Size(556, 25)
        Me.itemBundesland.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBundesland.Text = "&Bundesland"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.cboJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 50)
        Me.itemJahr.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJahr.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.Size = New System.Drawing.Size(556, 25)
        Me.itemJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJahr.Text = "Berichts&zeitraum"
        '
        'itemArt
        '
        Me.itemArt.Control = Me.txtArt
        Me.itemArt.Location = New System.Drawing.Point(0, 75)
        Me.itemArt.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemArt.MinSize = New System.Drawing.Size(54, 25)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(556, 25)
        Me.itemArt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemArt.Text = "A&rt"
        '
        'itemLRT
        '
        Me.itemLRT.Control = Me.txtLRT
        Me.itemLRT.Location = New System.Drawing.Point(0, 100)
        Me.itemLRT.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLRT.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLRT.Name = "itemLRT"
        Me.itemLRT.Size = New System.Drawing.Size(556, 25)
        Me.itemLRT.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLRT.Text = "&LRT"
        '
        'itemExportMode
        '
        Me.itemExportMode.Control = Me.cboExportMode
        Me.itemExportMode.Location = New System.Drawing.Point(0, 125)
        Me.itemExportMode.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportMode.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportMode.Name = "itemExportMode"
        Me.itemExportMode.Size = New System.Drawing.Size(556, 25)
        Me.itemExportMode.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportMode.Text = "&Exportmodus"
        '
        'itemExportDocumentType
        '
        Me.itemExportDocumentType.Control = Me.cboExportDocumentType
        Me.itemExportDocumentType.Location = New System.Drawing.Point(0, 150)
        Me.itemExportDocumentType.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportDocumentType.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportDocumentType.Name = "itemExportDocumentType"
        Me.itemExportDocumentType.Size = New System.Drawing.Size(556, 25)
        Me.itemExportDocumentType.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportDocumentType.Text = "&Dokumententyp"
        '
        'leerMain
        '
        Me.leerMain.AllowHotTrack = False
        Me.leerMain.Location = New System.Drawing.Point(0, 175)
        Me.leerMain.Name = "leerMain"
        Me.leerMain.Size = New System.Drawing.Size(556, 61)
        '
        'frmAssiExportFFHPDF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportFFHPDF"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FFH-PDF-Dateien exportieren (Arten)"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Main.ResumeLayout(False)
        CType(Me.lcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMain.ResumeLayout(False)
        CType(Me.txtAusgabePfad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboExportMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboExportDocumentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAusgabePfad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportDocumentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtAusgabePfad As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland
    Friend WithEvents cboJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtLRT As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents cboExportMode As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboExportDocumentType As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootMain As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMain As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemAusgabePfad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBundesland As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLRT As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemExportMode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemExportDocumentType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMain As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
