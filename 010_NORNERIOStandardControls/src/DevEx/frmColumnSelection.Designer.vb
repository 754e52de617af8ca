Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColumnSelection
    Inherits frmBase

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
        Me.FormFooter = New FormFooter
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl
        Me.DataGridView = New GridEx
        Me.cmdOFF = New DevExpress.XtraEditors.SimpleButton
        Me.cmdON = New DevExpress.XtraEditors.SimpleButton
        Me.cboTypes = New DevExpress.XtraEditors.ComboBoxEdit
        Me.txtFilter = New DevExpress.XtraEditors.ButtonEdit
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemTypes = New DevExpress.XtraLayout.LayoutControlItem
        Me.grpKopf = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemON = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemOFF = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKopf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOFF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen, Abbrechen und Überne" & _
            "hmen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 442)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(348, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.cboTypes)
        Me.LayoutMain.Controls.Add(Me.cmdON)
        Me.LayoutMain.Controls.Add(Me.cmdOFF)
        Me.LayoutMain.Controls.Add(Me.txtFilter)
        Me.LayoutMain.Controls.Add(Me.DataGridView)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(348, 442)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'DataGridView
        '
        Me.DataGridView.AccessibleDescription = "Listet die Spalten der gewählten Tabelle auf und zeigt je Spalte, ob sie sichtbar" & _
            " ist."
        Me.DataGridView.AccessibleName = "Spaltenliste"
        Me.DataGridView.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.DataGridView.AllowUserResizeColumns = False
        Me.DataGridView.AllowUserResizeRows = False
        Me.DataGridView.BildlaufSenkrecht = GridEx.eBildlauf.BeiBedarf
        Me.DataGridView.BildlaufWaagerecht = GridEx.eBildlauf.Aus
        Me.DataGridView.BreiteAusfuellen = GridEx.eBreiteAusfuellen.Verteilt
        Me.DataGridView.FilterfussSichtbar = False
        Me.DataGridView.IsCanEditCell = False
        Me.DataGridView.IsReadOnly = True
        Me.DataGridView.IsUseAlternatingRowColor = True
        Me.DataGridView.Location = New System.Drawing.Point(2, 64)
        Me.DataGridView.MultiSelect = True
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.ShowColumnHeaders = False
        Me.DataGridView.ShowRowHeaders = False
        Me.DataGridView.Size = New System.Drawing.Size(344, 376)
        Me.DataGridView.TabIndex = 4
        '
        'cmdOFF
        '
        Me.cmdOFF.AccessibleDescription = "Entfernt das Häkchen bei allen ausgewählten Spalten."
        Me.cmdOFF.AccessibleName = "Ausgewählte Spalten ausschalten"
        Me.cmdOFF.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdOFF.Location = New System.Drawing.Point(313, 33)
        Me.cmdOFF.Name = "cmdOFF"
        Me.cmdOFF.Size = New System.Drawing.Size(33, 27)
        Me.cmdOFF.StyleController = Me.LayoutMain
        Me.cmdOFF.TabIndex = 3
        Me.cmdOFF.ToolTip = "Entfernt das Häkchen bei allen ausgewählten Spalten."
        Me.cmdOFF.ToolTipTitle = "Ausgewählte Spalten ausschalten"
        '
        'cmdON
        '
        Me.cmdON.AccessibleDescription = "Setzt das Häkchen bei allen ausgewählten Spalten."
        Me.cmdON.AccessibleName = "Ausgewählte Spalten einschalten"
        Me.cmdON.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdON.Location = New System.Drawing.Point(276, 33)
        Me.cmdON.Name = "cmdON"
        Me.cmdON.Size = New System.Drawing.Size(33, 27)
        Me.cmdON.StyleController = Me.LayoutMain
        Me.cmdON.TabIndex = 2
        Me.cmdON.ToolTip = "Setzt das Häkchen bei allen ausgewählten Spalten."
        Me.cmdON.ToolTipTitle = "Ausgewählte Spalten einschalten"
        '
        'cboTypes
        '
        Me.cboTypes.AccessibleDescription = "Wählt die Tabelle, deren Spalten eingestellt werden."
        Me.cboTypes.AccessibleName = "Tabelle"
        Me.cboTypes.Location = New System.Drawing.Point(2, 2)
        Me.cboTypes.Name = "cboTypes"
        Me.cboTypes.Properties.AccessibleDescription = "Wählt die Tabelle, deren Spalten eingestellt werden."
        Me.cboTypes.Properties.AccessibleName = "Tabelle"
        Me.cboTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTypes.Properties.Sorted = True
        Me.cboTypes.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboTypes.Size = New System.Drawing.Size(344, 20)
        Me.cboTypes.StyleController = Me.LayoutMain
        Me.cboTypes.TabIndex = 0
        '
        'txtFilter
        '
        Me.txtFilter.AccessibleDescription = "Schränkt die Spaltenliste auf die Namen ein, die den eingegebenen Text enthalten" & _
            "."
        Me.txtFilter.AccessibleName = "Spaltenfilter"
        Me.txtFilter.Location = New System.Drawing.Point(2, 33)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Properties.AccessibleDescription = "Schränkt die Spaltenliste auf die Namen ein, die den eingegebenen Text enthalten" & _
            "."
        Me.txtFilter.Properties.AccessibleName = "Spaltenfilter"
        Me.txtFilter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.txtFilter.Properties.NullValuePrompt = "Spalten filtern"
        Me.txtFilter.Properties.NullValuePromptShowForEmptyValue = True
        Me.txtFilter.Size = New System.Drawing.Size(270, 20)
        Me.txtFilter.StyleController = Me.LayoutMain
        Me.txtFilter.TabIndex = 1
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemTypes, Me.grpKopf, Me.itemGrid})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(348, 442)
        Me.Root.TextVisible = False
        '
        'itemTypes
        '
        Me.itemTypes.Control = Me.cboTypes
        Me.itemTypes.Location = New System.Drawing.Point(0, 0)
        Me.itemTypes.Name = "itemTypes"
        Me.itemTypes.Size = New System.Drawing.Size(348, 31)
        Me.itemTypes.TextVisible = False
        '
        'grpKopf
        '
        Me.grpKopf.GroupBordersVisible = False
        Me.grpKopf.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter, Me.itemON, Me.itemOFF})
        Me.grpKopf.Location = New System.Drawing.Point(0, 31)
        Me.grpKopf.Name = "grpKopf"
        Me.grpKopf.Size = New System.Drawing.Size(348, 31)
        Me.grpKopf.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpKopf.TextVisible = False
        '
        'itemFilter
        '
        Me.itemFilter.Control = Me.txtFilter
        Me.itemFilter.Location = New System.Drawing.Point(0, 0)
        Me.itemFilter.Name = "itemFilter"
        Me.itemFilter.Size = New System.Drawing.Size(274, 31)
        Me.itemFilter.TextVisible = False
        '
        'itemON
        '
        Me.itemON.Control = Me.cmdON
        Me.itemON.Location = New System.Drawing.Point(274, 0)
        Me.itemON.Name = "itemON"
        Me.itemON.Size = New System.Drawing.Size(37, 31)
        Me.itemON.TextVisible = False
        '
        'itemOFF
        '
        Me.itemOFF.Control = Me.cmdOFF
        Me.itemOFF.Location = New System.Drawing.Point(311, 0)
        Me.itemOFF.Name = "itemOFF"
        Me.itemOFF.Size = New System.Drawing.Size(37, 31)
        Me.itemOFF.TextVisible = False
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.DataGridView
        Me.itemGrid.Location = New System.Drawing.Point(0, 62)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Size = New System.Drawing.Size(348, 380)
        Me.itemGrid.TextVisible = False
        '
        'frmColumnSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(348, 486)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmColumnSelection"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Spaltenkonfiguration"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKopf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOFF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DataGridView As GridEx
    Friend WithEvents cmdOFF As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdON As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboTypes As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtFilter As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemTypes As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpKopf As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemON As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOFF As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
