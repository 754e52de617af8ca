Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiDeleteOrt
    Inherits Standard.Controls.DevEx.frmBase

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
        WizardControl = New Standard.Controls.DevEx.WizardEx()
        Page_Main = New DevExpress.XtraWizard.WizardPage()
        LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        DataGridView = New Standard.Controls.DevEx.GridEx()
        optReplaceOrt = New DevExpress.XtraEditors.CheckEdit()
        optForceDelete = New DevExpress.XtraEditors.CheckEdit()
        txtReplaceOrt = New Standard.Controls.DevEx.EingabeTextButton()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        grpAuswahl = New DevExpress.XtraLayout.LayoutControlGroup()
        itemReplaceOrt = New DevExpress.XtraLayout.LayoutControlItem()
        itemTxtReplaceOrt = New DevExpress.XtraLayout.LayoutControlItem()
        itemForceDelete = New DevExpress.XtraLayout.LayoutControlItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_Main.SuspendLayout()
        CType(LayoutControl, ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl.SuspendLayout()
        CType(DataGridView, ComponentModel.ISupportInitialize).BeginInit()
        CType(optReplaceOrt.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(optForceDelete.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtReplaceOrt, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpAuswahl, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemReplaceOrt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTxtReplaceOrt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemForceDelete, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent zum Löschen eines Ortes, der in der Datenbank verwendet wird."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_Main)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_Main})
        WizardControl.Size = New Size(634, 500)
        WizardControl.TabIndex = 0
        ' 
        ' Page_Main
        ' 
        Page_Main.Controls.Add(LayoutControl)
        Page_Main.DescriptionText = "Der zu löschende Ort wird in der Datenbank verwendet. Wie möchten Sie vorgehen?"
        Page_Main.Name = "Page_Main"
        Page_Main.Size = New Size(600, 333)
        Page_Main.Text = "Ort wird verwendet"
        ' 
        ' LayoutControl
        ' 
        LayoutControl.Controls.Add(DataGridView)
        LayoutControl.Controls.Add(optReplaceOrt)
        LayoutControl.Controls.Add(txtReplaceOrt)
        LayoutControl.Controls.Add(optForceDelete)
        LayoutControl.Dock = DockStyle.Fill
        LayoutControl.Location = New Point(0, 0)
        LayoutControl.Name = "LayoutControl"
        LayoutControl.Root = Root
        LayoutControl.Size = New Size(600, 333)
        LayoutControl.TabIndex = 0
        LayoutControl.Text = "LayoutControl"
        ' 
        ' DataGridView
        ' 
        DataGridView.AccessibleDescription = "Zeigt, an welchen Stellen der Datenbank der Ort verwendet wird."
        DataGridView.AccessibleName = "Verwendung des Ortes"
        DataGridView.AccessibleRole = AccessibleRole.Table
        DataGridView.Location = New Point(14, 14)
        DataGridView.Name = "DataGridView"
        DataGridView.Size = New Size(572, 196)
        DataGridView.TabIndex = 0
        ' 
        ' optReplaceOrt
        ' 
        optReplaceOrt.AccessibleDescription = "Ersetzt den Ort in allen abhängigen Daten durch einen anderen Ort."
        optReplaceOrt.AccessibleName = "Ort ersetzen"
        optReplaceOrt.AccessibleRole = AccessibleRole.RadioButton
        optReplaceOrt.Location = New Point(26, 240)
        optReplaceOrt.Name = "optReplaceOrt"
        optReplaceOrt.Properties.Caption = "Ort &ersetzen"
        optReplaceOrt.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        optReplaceOrt.Properties.RadioGroupIndex = 1
        optReplaceOrt.Size = New Size(548, 20)
        optReplaceOrt.TabIndex = 1
        optReplaceOrt.TabStop = False
        ' 
        ' optForceDelete
        ' 
        optForceDelete.AccessibleDescription = "Löscht den Ort und hebt die Zuordnung in den abhängigen Daten auf."
        optForceDelete.AccessibleName = "Ort trotzdem löschen"
        optForceDelete.AccessibleRole = AccessibleRole.RadioButton
        optForceDelete.Location = New Point(26, 289)
        optForceDelete.Name = "optForceDelete"
        optForceDelete.Properties.Caption = "Ort &trotzdem löschen"
        optForceDelete.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        optForceDelete.Properties.RadioGroupIndex = 1
        optForceDelete.Size = New Size(548, 20)
        optForceDelete.TabIndex = 3
        optForceDelete.TabStop = False
        ' 
        ' txtReplaceOrt
        ' 
        txtReplaceOrt.AccessibleDescription = "Der Ort, der an die Stelle des gelöschten Ortes tritt."
        txtReplaceOrt.AccessibleName = "Neuer Ort"
        txtReplaceOrt.AccessibleRole = AccessibleRole.Text
        txtReplaceOrt.AllowedChars = ""
        txtReplaceOrt.IsReadOnly = True
        txtReplaceOrt.Location = New Point(104, 264)
        txtReplaceOrt.MaxLength = 0
        txtReplaceOrt.Name = "txtReplaceOrt"
        txtReplaceOrt.SelectOnFocus = True
        txtReplaceOrt.Size = New Size(470, 21)
        txtReplaceOrt.TabIndex = 2
        txtReplaceOrt.Value = ""
        ' 
        ' Root
        ' 
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGrid, grpAuswahl})
        Root.Name = "Root"
        Root.Size = New Size(600, 333)
        Root.TextVisible = False
        ' 
        ' itemGrid
        ' 
        itemGrid.Control = DataGridView
        itemGrid.Location = New Point(0, 0)
        itemGrid.Name = "itemGrid"
        itemGrid.Size = New Size(580, 200)
        itemGrid.TextVisible = False
        ' 
        ' grpAuswahl
        ' 
        grpAuswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemReplaceOrt, itemTxtReplaceOrt, itemForceDelete})
        grpAuswahl.Location = New Point(0, 200)
        grpAuswahl.Name = "grpAuswahl"
        grpAuswahl.Size = New Size(580, 113)
        grpAuswahl.Text = "Bitte treffen Sie eine Auswahl"
        ' 
        ' itemReplaceOrt
        ' 
        itemReplaceOrt.Control = optReplaceOrt
        itemReplaceOrt.Location = New Point(0, 0)
        itemReplaceOrt.MaxSize = New Size(0, 25)
        itemReplaceOrt.MinSize = New Size(54, 25)
        itemReplaceOrt.Name = "itemReplaceOrt"
        itemReplaceOrt.Size = New Size(556, 25)
        itemReplaceOrt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemReplaceOrt.TextVisible = False
        ' 
        ' itemTxtReplaceOrt
        ' 
        itemTxtReplaceOrt.Control = txtReplaceOrt
        itemTxtReplaceOrt.Location = New Point(0, 24)
        itemTxtReplaceOrt.MaxSize = New Size(0, 25)
        itemTxtReplaceOrt.MinSize = New Size(104, 25)
        itemTxtReplaceOrt.Name = "itemTxtReplaceOrt"
        itemTxtReplaceOrt.Size = New Size(556, 25)
        itemTxtReplaceOrt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemTxtReplaceOrt.Text = "&Neuer Ort"
        ' 
        ' itemForceDelete
        ' 
        itemForceDelete.Control = optForceDelete
        itemForceDelete.Location = New Point(0, 49)
        itemForceDelete.MaxSize = New Size(0, 25)
        itemForceDelete.MinSize = New Size(54, 25)
        itemForceDelete.Name = "itemForceDelete"
        itemForceDelete.Size = New Size(556, 25)
        itemForceDelete.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemForceDelete.TextVisible = False
        ' 
        ' frmAssiDeleteOrt
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(634, 500)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiDeleteOrt"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Ort löschen"
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_Main.ResumeLayout(False)
        CType(LayoutControl, ComponentModel.ISupportInitialize).EndInit()
        LayoutControl.ResumeLayout(False)
        CType(DataGridView, ComponentModel.ISupportInitialize).EndInit()
        CType(optReplaceOrt.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(optForceDelete.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtReplaceOrt, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).EndInit()
        CType(grpAuswahl, ComponentModel.ISupportInitialize).EndInit()
        CType(itemReplaceOrt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTxtReplaceOrt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemForceDelete, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
	Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
	Friend WithEvents DataGridView As Standard.Controls.DevEx.GridEx
	Friend WithEvents optReplaceOrt As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents optForceDelete As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents txtReplaceOrt As Standard.Controls.DevEx.EingabeTextButton
	Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents grpAuswahl As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents itemReplaceOrt As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemTxtReplaceOrt As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents itemForceDelete As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
