Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiDeleteItem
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
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New Standard.Controls.DevEx.WizardEx()
        Me.Page_Main = New DevExpress.XtraWizard.WizardPage()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.DataGridView = New Standard.Controls.DevEx.GridEx()
        Me.optReplaceItem = New DevExpress.XtraEditors.CheckEdit()
        Me.optForceDelete = New DevExpress.XtraEditors.CheckEdit()
        Me.txtReplace = New Standard.Controls.DevEx.EingabeTextButton()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpAuswahl = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemReplaceItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTxtReplace = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemForceDelete = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Main.SuspendLayout()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReplaceItem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optForceDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReplace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemReplaceItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTxtReplace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemForceDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent zum Löschen eines Elementes, das in der Datenbank verwendet wird."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Main)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Main})
        Me.WizardControl.Size = New System.Drawing.Size(634, 500)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Main
        '
        Me.Page_Main.Controls.Add(Me.LayoutControl)
        Me.Page_Main.DescriptionText = "Das zu löschende Element wird in der Datenbank verwendet."
        Me.Page_Main.Name = "Page_Main"
        Me.Page_Main.Size = New System.Drawing.Size(600, 333)
        Me.Page_Main.Text = "Element ersetzen"
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.DataGridView)
        Me.LayoutControl.Controls.Add(Me.optReplaceItem)
        Me.LayoutControl.Controls.Add(Me.txtReplace)
        Me.LayoutControl.Controls.Add(Me.optForceDelete)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Root
        Me.LayoutControl.Size = New System.Drawing.Size(600, 333)
        Me.LayoutControl.TabIndex = 0
        Me.LayoutControl.Text = "LayoutControl"
        '
        'DataGridView
        '
        Me.DataGridView.AccessibleDescription = "Zeigt, an welchen Stellen der Datenbank das Element verwendet wird."
        Me.DataGridView.AccessibleName = "Verwendung des Elementes"
        Me.DataGridView.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.DataGridView.Location = New System.Drawing.Point(14, 14)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.Size = New System.Drawing.Size(572, 196)
        Me.DataGridView.TabIndex = 0
        '
        'optReplaceItem
        '
        Me.optReplaceItem.AccessibleDescription = "Ersetzt das Element in allen abhängigen Daten durch ein anderes."
        Me.optReplaceItem.AccessibleName = "Element ersetzen"
        Me.optReplaceItem.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optReplaceItem.Location = New System.Drawing.Point(26, 240)
        Me.optReplaceItem.Name = "optReplaceItem"
        Me.optReplaceItem.Properties.Caption = "Element &ersetzen"
        Me.optReplaceItem.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optReplaceItem.Properties.RadioGroupIndex = 1
        Me.optReplaceItem.Size = New System.Drawing.Size(548, 20)
        Me.optReplaceItem.TabIndex = 1
        Me.optReplaceItem.TabStop = False
        '
        'optForceDelete
        '
        Me.optForceDelete.AccessibleDescription = "Löscht das Element und hebt die Zuordnung in den abhängigen Daten auf."
        Me.optForceDelete.AccessibleName = "Element trotzdem löschen"
        Me.optForceDelete.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optForceDelete.Location = New System.Drawing.Point(26, 289)
        Me.optForceDelete.Name = "optForceDelete"
        Me.optForceDelete.Properties.Caption = "Element &trotzdem löschen"
        Me.optForceDelete.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optForceDelete.Properties.RadioGroupIndex = 1
        Me.optForceDelete.Size = New System.Drawing.Size(548, 20)
        Me.optForceDelete.TabIndex = 3
        Me.optForceDelete.TabStop = False
        '
        'txtReplace
        '
        Me.txtReplace.AccessibleDescription = "Das Element, das an die Stelle des gelöschten Elementes tritt."
        Me.txtReplace.AccessibleName = "Neues Element"
        Me.txtReplace.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.txtReplace.AllowedChars = ""
        Me.txtReplace.IsReadOnly = True
        Me.txtReplace.Location = New System.Drawing.Point(134, 264)
        Me.txtReplace.MaxLength = 0
        Me.txtReplace.Name = "txtReplace"
        Me.txtReplace.SelectOnFocus = True
        Me.txtReplace.Size = New System.Drawing.Size(440, 21)
        Me.txtReplace.TabIndex = 2
        Me.txtReplace.Value = ""
        '
        'Root
        '
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid, Me.grpAuswahl})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(600, 333)
        Me.Root.TextVisible = False
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.DataGridView
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Size = New System.Drawing.Size(580, 200)
        Me.itemGrid.TextVisible = False
        '
        'grpAuswahl
        '
        Me.grpAuswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemReplaceItem, Me.itemTxtReplace, Me.itemForceDelete})
        Me.grpAuswahl.Location = New System.Drawing.Point(0, 200)
        Me.grpAuswahl.Name = "grpAuswahl"
        Me.grpAuswahl.Size = New System.Drawing.Size(580, 113)
        Me.grpAuswahl.Text = "Bitte treffen Sie eine Auswahl"
        '
        'itemReplaceItem
        '
        Me.itemReplaceItem.Control = Me.optReplaceItem
        Me.itemReplaceItem.Location = New System.Drawing.Point(0, 0)
        Me.itemReplaceItem.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemReplaceItem.MinSize = New System.Drawing.Size(54, 25)
        Me.itemReplaceItem.Name = "itemReplaceItem"
        Me.itemReplaceItem.Size = New System.Drawing.Size(556, 25)
        Me.itemReplaceItem.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemReplaceItem.TextVisible = False
        '
        'itemTxtReplace
        '
        Me.itemTxtReplace.Control = Me.txtReplace
        Me.itemTxtReplace.Location = New System.Drawing.Point(0, 24)
        Me.itemTxtReplace.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemTxtReplace.MinSize = New System.Drawing.Size(134, 25)
        Me.itemTxtReplace.Name = "itemTxtReplace"
        Me.itemTxtReplace.Size = New System.Drawing.Size(556, 25)
        Me.itemTxtReplace.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemTxtReplace.Text = "&Neues Element"
        '
        'itemForceDelete
        '
        Me.itemForceDelete.Control = Me.optForceDelete
        Me.itemForceDelete.Location = New System.Drawing.Point(0, 49)
        Me.itemForceDelete.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemForceDelete.MinSize = New System.Drawing.Size(54, 25)
        Me.itemForceDelete.Name = "itemForceDelete"
        Me.itemForceDelete.Size = New System.Drawing.Size(556, 25)
        Me.itemForceDelete.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemForceDelete.TextVisible = False
        '
        'frmAssiDeleteItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 500)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiDeleteItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Element löschen"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Main.ResumeLayout(False)
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReplaceItem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optForceDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReplace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemReplaceItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTxtReplace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemForceDelete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Main As DevExpress.XtraWizard.WizardPage
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DataGridView As Standard.Controls.DevEx.GridEx
    Friend WithEvents optReplaceItem As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optForceDelete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtReplace As Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpAuswahl As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemReplaceItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTxtReplace As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemForceDelete As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
