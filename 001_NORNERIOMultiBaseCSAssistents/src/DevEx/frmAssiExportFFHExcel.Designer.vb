Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportFFHExcel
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
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Main = New DevExpress.XtraWizard.WizardPage()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.cboJahr = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboExportType = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Main = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportType = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMain = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Main.SuspendLayout()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboExportType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export der FFH-Bewertungsdaten."
        Me.WizardControl.AccessibleName = "Export-Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Main)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Main})
        Me.WizardControl.Size = New System.Drawing.Size(560, 380)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Main
        '
        Me.Page_Main.Controls.Add(Me.LayoutControl)
        Me.Page_Main.Name = "Page_Main"
        Me.Page_Main.Size = New System.Drawing.Size(526, 213)
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.txtFileName)
        Me.LayoutControl.Controls.Add(Me.cboJahr)
        Me.LayoutControl.Controls.Add(Me.cboExportType)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Root
        Me.LayoutControl.Size = New System.Drawing.Size(526, 213)
        Me.LayoutControl.TabIndex = 0
        Me.LayoutControl.Text = "LayoutControl"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Datei, in die die Bewertungsdaten geschrieben werden."
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.Location = New System.Drawing.Point(160, 44)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(342, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'cboJahr
        '
        Me.cboJahr.AccessibleDescription = "Berichtszeitraum, dessen Bewertungsdaten exportiert werden."
        Me.cboJahr.AccessibleName = "Berichtszeitraum"
        Me.cboJahr.IsReadOnly = False
        Me.cboJahr.Location = New System.Drawing.Point(160, 69)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.Size = New System.Drawing.Size(342, 21)
        Me.cboJahr.TabIndex = 1
        '
        'cboExportType
        '
        Me.cboExportType.AccessibleDescription = "Umfang der zu exportierenden Bewertungsdaten."
        Me.cboExportType.AccessibleName = "Exportmodus"
        Me.cboExportType.IsReadOnly = False
        Me.cboExportType.Location = New System.Drawing.Point(160, 94)
        Me.cboExportType.Name = "cboExportType"
        Me.cboExportType.Size = New System.Drawing.Size(342, 21)
        Me.cboExportType.TabIndex = 2
        '
        'Root
        '
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Main})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(526, 213)
        Me.Root.TextVisible = False
        '
        'grp_Main
        '
        Me.grp_Main.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.itemJahr, Me.itemExportType, Me.leerMain})
        Me.grp_Main.Location = New System.Drawing.Point(0, 0)
        Me.grp_Main.Name = "grp_Main"
        Me.grp_Main.Size = New System.Drawing.Size(506, 193)
        Me.grp_Main.Text = "Ausgabeoptionen"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(482, 25)
        Me.itemFileName.Text = "&Ausgabedatei"
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.cboJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 25)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.Size = New System.Drawing.Size(482, 25)
        Me.itemJahr.Text = "&Berichtszeitraum"
        '
        'itemExportType
        '
        Me.itemExportType.Control = Me.cboExportType
        Me.itemExportType.Location = New System.Drawing.Point(0, 50)
        Me.itemExportType.Name = "itemExportType"
        Me.itemExportType.Size = New System.Drawing.Size(482, 25)
        Me.itemExportType.Text = "&Exportmodus"
        '
        'leerMain
        '
        Me.leerMain.AllowHotTrack = False
        Me.leerMain.Location = New System.Drawing.Point(0, 75)
        Me.leerMain.Name = "leerMain"
        Me.leerMain.Size = New System.Drawing.Size(482, 114)
        '
        'frmAssiExportFFHExcel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 380)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportFFHExcel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bewertungsdaten exportieren (Arten)"
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Main, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboExportType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Main.ResumeLayout(False)
        Me.WizardControl.ResumeLayout(False)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents cboJahr As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboExportType As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Main As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemExportType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMain As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
