Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiExportMBFiles
    Inherits Standard.Controls.DevEx.frmBase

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
        Me.WizardControl = New Standard.Controls.DevEx.WizardEx()
        Me.Page_Main = New DevExpress.XtraWizard.WizardPage()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New Standard.Controls.DevEx.EingabeTextButton()
        Me.chkUseTimeLineItems = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUseJournalItems = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Main = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTimeLineItems = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJournalItems = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMain = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Main.SuspendLayout()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseTimeLineItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseJournalItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTimeLineItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJournalItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export von Bildern und Dokumenten."
        Me.WizardControl.AccessibleName = "Export-Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Main)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Main})
        Me.WizardControl.Size = New System.Drawing.Size(600, 380)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Main
        '
        Me.Page_Main.Controls.Add(Me.LayoutControl)
        Me.Page_Main.DescriptionText = "Legen Sie die Exportdatei und den Umfang des Exports fest."
        Me.Page_Main.Name = "Page_Main"
        Me.Page_Main.Size = New System.Drawing.Size(566, 213)
        Me.Page_Main.Text = "Exportoptionen"
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.txtFileName)
        Me.LayoutControl.Controls.Add(Me.chkUseTimeLineItems)
        Me.LayoutControl.Controls.Add(Me.chkUseJournalItems)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Root
        Me.LayoutControl.Size = New System.Drawing.Size(566, 213)
        Me.LayoutControl.TabIndex = 0
        Me.LayoutControl.Text = "LayoutControl"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Datei, in die Bilder und Dokumente geschrieben werden."
        Me.txtFileName.AccessibleName = "Exportdatei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.IsReadOnly = False
        Me.txtFileName.Location = New System.Drawing.Point(112, 44)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(430, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'chkUseTimeLineItems
        '
        Me.chkUseTimeLineItems.AccessibleDescription = "Nimmt die Bilder und Dokumente aus der Dokumentation zu den Orten mit auf."
        Me.chkUseTimeLineItems.AccessibleName = "Dokumentation zu den Orten einschließen"
        Me.chkUseTimeLineItems.Location = New System.Drawing.Point(24, 69)
        Me.chkUseTimeLineItems.Name = "chkUseTimeLineItems"
        Me.chkUseTimeLineItems.Properties.Caption = "Bilder und Dokumente aus der &Dokumentation zu den Orten einschließen"
        Me.chkUseTimeLineItems.Size = New System.Drawing.Size(518, 20)
        Me.chkUseTimeLineItems.StyleController = Me.LayoutControl
        Me.chkUseTimeLineItems.TabIndex = 1
        '
        'chkUseJournalItems
        '
        Me.chkUseJournalItems.AccessibleDescription = "Nimmt die Bilder und Dokumente aus Gefährdungen, Konflikten und Maßnahmen mit au" &
    "f."
        Me.chkUseJournalItems.AccessibleName = "Gefährdungen, Konflikte und Maßnahmen einschließen"
        Me.chkUseJournalItems.Location = New System.Drawing.Point(24, 94)
        Me.chkUseJournalItems.Name = "chkUseJournalItems"
        Me.chkUseJournalItems.Properties.Caption = "Bilder und Dokumente aus &Gefährdungen, Konflikten und Maßnahmen einschließen"
        Me.chkUseJournalItems.Size = New System.Drawing.Size(518, 20)
        Me.chkUseJournalItems.StyleController = Me.LayoutControl
        Me.chkUseJournalItems.TabIndex = 2
        '
        'Root
        '
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Main})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(566, 213)
        Me.Root.TextVisible = False
        '
        'grp_Main
        '
        Me.grp_Main.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.itemTimeLineItems, Me.itemJournalItems, Me.leerMain})
        Me.grp_Main.Location = New System.Drawing.Point(0, 0)
        Me.grp_Main.Name = "grp_Main"
        Me.grp_Main.Size = New System.Drawing.Size(546, 193)
        Me.grp_Main.Text = "Exportdatei und Umfang"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(522, 25)
        Me.itemFileName.Text = "&Exportdatei"
        '
        'itemTimeLineItems
        '
        Me.itemTimeLineItems.Control = Me.chkUseTimeLineItems
        Me.itemTimeLineItems.Location = New System.Drawing.Point(0, 25)
        Me.itemTimeLineItems.Name = "itemTimeLineItems"
        Me.itemTimeLineItems.Size = New System.Drawing.Size(522, 24)
        Me.itemTimeLineItems.TextVisible = False
        '
        'itemJournalItems
        '
        Me.itemJournalItems.Control = Me.chkUseJournalItems
        Me.itemJournalItems.Location = New System.Drawing.Point(0, 49)
        Me.itemJournalItems.Name = "itemJournalItems"
        Me.itemJournalItems.Size = New System.Drawing.Size(522, 24)
        Me.itemJournalItems.TextVisible = False
        '
        'leerMain
        '
        Me.leerMain.AllowHotTrack = False
        Me.leerMain.Location = New System.Drawing.Point(0, 73)
        Me.leerMain.Name = "leerMain"
        Me.leerMain.Size = New System.Drawing.Size(522, 116)
        '
        'frmAssiExportMBFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 380)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportMBFiles"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bilder und Dokumente exportieren"
        CType(Me.leerMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJournalItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTimeLineItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Main, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseJournalItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseTimeLineItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Main.ResumeLayout(False)
        Me.WizardControl.ResumeLayout(False)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents chkUseTimeLineItems As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseJournalItems As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Main As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTimeLineItems As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJournalItems As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMain As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
