Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditQueryMultiValues
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.cboSuchfeld = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cboRelation = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.lstSearchValues = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSuchfeld = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRelation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpWerte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemWerte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.cboSuchfeld.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRelation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSuchfeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRelation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWerte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWerte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.cboSuchfeld)
        Me.LayoutMain.Controls.Add(Me.cboRelation)
        Me.LayoutMain.Controls.Add(Me.lstSearchValues)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(497, 368)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'cboSuchfeld
        '
        Me.cboSuchfeld.AccessibleDescription = "Feld, auf das der Filter wirkt."
        Me.cboSuchfeld.AccessibleName = "Suchfeld"
        Me.cboSuchfeld.Location = New System.Drawing.Point(96, 40)
        Me.cboSuchfeld.Name = "cboSuchfeld"
        Me.cboSuchfeld.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.cboSuchfeld.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSuchfeld.Size = New System.Drawing.Size(389, 20)
        Me.cboSuchfeld.TabIndex = 0
        '
        'cboRelation
        '
        Me.cboRelation.AccessibleDescription = "Vergleich zwischen Suchfeld und Suchwerten."
        Me.cboRelation.AccessibleName = "Relation"
        Me.cboRelation.Location = New System.Drawing.Point(96, 64)
        Me.cboRelation.Name = "cboRelation"
        Me.cboRelation.Size = New System.Drawing.Size(389, 21)
        Me.cboRelation.TabIndex = 1
        Me.cboRelation.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Combo
        '
        'lstSearchValues
        '
        Me.lstSearchValues.AccessibleDescription = "Die Werte, nach denen gefiltert wird."
        Me.lstSearchValues.AccessibleName = "Vorhandene Suchwerte"
        Me.lstSearchValues.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstSearchValues.Location = New System.Drawing.Point(14, 113)
        Me.lstSearchValues.Name = "lstSearchValues"
        Me.lstSearchValues.Size = New System.Drawing.Size(471, 245)
        Me.lstSearchValues.Sorted = True
        Me.lstSearchValues.TabIndex = 2
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSuchfeld, Me.itemRelation, Me.grpWerte})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(497, 368)
        Me.Root.Text = "Filter definieren"
        Me.Root.TextVisible = True
        '
        'itemSuchfeld
        '
        Me.itemSuchfeld.Control = Me.cboSuchfeld
        Me.itemSuchfeld.Location = New System.Drawing.Point(0, 0)
        Me.itemSuchfeld.Name = "itemSuchfeld"
        Me.itemSuchfeld.Size = New System.Drawing.Size(477, 24)
        Me.itemSuchfeld.Text = "&Suchfeld"
        '
        'itemRelation
        '
        Me.itemRelation.Control = Me.cboRelation
        Me.itemRelation.Location = New System.Drawing.Point(0, 24)
        Me.itemRelation.Name = "itemRelation"
        Me.itemRelation.Size = New System.Drawing.Size(477, 25)
        Me.itemRelation.Text = "&Relation"
        '
        'grpWerte
        '
        Me.grpWerte.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpWerte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemWerte})
        Me.grpWerte.Location = New System.Drawing.Point(0, 49)
        Me.grpWerte.Name = "grpWerte"
        Me.grpWerte.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpWerte.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpWerte.Size = New System.Drawing.Size(477, 299)
        Me.grpWerte.Text = "Vorhandene Suchwerte"
        '
        'itemWerte
        '
        Me.itemWerte.Control = Me.lstSearchValues
        Me.itemWerte.Location = New System.Drawing.Point(0, 0)
        Me.itemWerte.Name = "itemWerte"
        Me.itemWerte.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemWerte.Size = New System.Drawing.Size(475, 249)
        Me.itemWerte.TextVisible = False
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen oder Verwerfen des Filters."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = False
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 368)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(497, 38)
        Me.FormFooter.TabIndex = 3
        '
        'frmEditQueryMultiValues
        '
        Me.AccessibleDescription = "Dialog, der einen Filter aus Suchfeld, Relation und mehreren Suchwerten zusammen" &
    "stellt."
        Me.AccessibleName = "Filter definieren"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 406)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditQueryMultiValues"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Filterkriterium hinzufügen"
        CType(Me.itemWerte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWerte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRelation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSuchfeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRelation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSuchfeld.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents cboSuchfeld As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents itemSuchfeld As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboRelation As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemRelation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpWerte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lstSearchValues As Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents itemWerte As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
