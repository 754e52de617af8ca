Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchRegion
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
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    LayoutMain = New DevExpress.XtraLayout.LayoutControl()
    lstRegionen = New NORNERIO.Standard.Controls.DevEx.GridEx()
    lblTreffer = New DevExpress.XtraEditors.LabelControl()
    trvRegionen = New DevExpress.XtraTreeList.TreeList()
    colBezeichnung = New DevExpress.XtraTreeList.Columns.TreeListColumn()
    txtSuchwert = New NORNERIO.Standard.Controls.DevEx.EingabeText()
    cboRegionenTyp = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
    Root = New DevExpress.XtraLayout.LayoutControlGroup()
    grpAnsicht = New DevExpress.XtraLayout.LayoutControlGroup()
    itemListe = New DevExpress.XtraLayout.LayoutControlItem()
    itemTreffer = New DevExpress.XtraLayout.LayoutControlItem()
    itemBaum = New DevExpress.XtraLayout.LayoutControlItem()
    grpFilter = New DevExpress.XtraLayout.LayoutControlGroup()
    itemSuchwert = New DevExpress.XtraLayout.LayoutControlItem()
    itemRegionenTyp = New DevExpress.XtraLayout.LayoutControlItem()
    FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
    CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
    LayoutMain.SuspendLayout()
    CType(trvRegionen, ComponentModel.ISupportInitialize).BeginInit()
    CType(txtSuchwert, ComponentModel.ISupportInitialize).BeginInit()
    CType(cboRegionenTyp, ComponentModel.ISupportInitialize).BeginInit()
    CType(Root, ComponentModel.ISupportInitialize).BeginInit()
    CType(grpAnsicht, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemListe, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemTreffer, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBaum, ComponentModel.ISupportInitialize).BeginInit()
    CType(grpFilter, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemSuchwert, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemRegionenTyp, ComponentModel.ISupportInitialize).BeginInit()
    SuspendLayout()
    ' 
    ' LayoutMain
    ' 
    LayoutMain.Controls.Add(lstRegionen)
    LayoutMain.Controls.Add(lblTreffer)
    LayoutMain.Controls.Add(trvRegionen)
    LayoutMain.Controls.Add(txtSuchwert)
    LayoutMain.Controls.Add(cboRegionenTyp)
    LayoutMain.Dock = DockStyle.Fill
    LayoutMain.Location = New Point(0, 0)
    LayoutMain.Name = "LayoutMain"
    LayoutMain.Root = Root
    LayoutMain.Size = New Size(803, 483)
    LayoutMain.TabIndex = 0
    LayoutMain.Text = "LayoutMain"
    ' 
    ' lstRegionen
    ' 
    lstRegionen.AccessibleDescription = "Gefundene räumliche Einheiten; ein Doppelklick übernimmt die Einheit."
    lstRegionen.AccessibleName = "Trefferliste"
    lstRegionen.ColumnMinWidth = 100
    lstRegionen.IsReadOnly = True
    lstRegionen.Location = New Point(12, 30)
    lstRegionen.MultiSelect = True
    lstRegionen.Name = "lstRegionen"
    lstRegionen.Size = New Size(779, 200)
    lstRegionen.TabIndex = 0
    ' 
    ' lblTreffer
    ' 
    lblTreffer.AccessibleDescription = "Zeigt, wie viele räumliche Einheiten der Filter übrig lässt."
    lblTreffer.AccessibleName = "Trefferzahl"
    lblTreffer.AccessibleRole = AccessibleRole.StaticText
    lblTreffer.Location = New Point(12, 234)
    lblTreffer.Name = "lblTreffer"
    lblTreffer.Size = New Size(779, 17)
    lblTreffer.StyleController = LayoutMain
    lblTreffer.TabIndex = 1
    lblTreffer.Text = ""
    ' 
    ' trvRegionen
    ' 
    trvRegionen.AccessibleName = "Baumansicht"
    trvRegionen.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {colBezeichnung})
    trvRegionen.Location = New Point(12, 255)
    trvRegionen.Name = "trvRegionen"
    trvRegionen.OptionsBehavior.Editable = False
    trvRegionen.OptionsMenu.EnableColumnMenu = False
    trvRegionen.OptionsMenu.EnableFooterMenu = False
    trvRegionen.OptionsMenu.EnableNodeMenu = False
    trvRegionen.OptionsSelection.EnableAppearanceFocusedCell = False
    trvRegionen.OptionsSelection.MultiSelect = False
    trvRegionen.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.RowFullFocus
    trvRegionen.OptionsView.ShowColumns = False
    trvRegionen.OptionsView.ShowHorzLines = False
    trvRegionen.OptionsView.ShowIndicator = False
    trvRegionen.OptionsView.ShowVertLines = False
    trvRegionen.Size = New Size(779, 120)
    trvRegionen.TabIndex = 2
    ' 
    ' colBezeichnung
    ' 
    colBezeichnung.Caption = "Bezeichnung"
    colBezeichnung.FieldName = "Bezeichnung"
    colBezeichnung.Name = "colBezeichnung"
    colBezeichnung.SortOrder = SortOrder.Ascending
    colBezeichnung.Visible = True
    colBezeichnung.VisibleIndex = 0
    ' 
    ' txtSuchwert
    ' 
    txtSuchwert.AccessibleDescription = "Nimmt den Suchbegriff auf; die Trefferliste folgt der Eingabe."
    txtSuchwert.AccessibleDescriptionTextBox = "Nimmt den Suchbegriff auf; die Trefferliste folgt der Eingabe."
    txtSuchwert.AccessibleName = "Suchwert"
    txtSuchwert.AccessibleNameTextBox = "Suchwert"
    txtSuchwert.AccessibleRole = AccessibleRole.Text
    txtSuchwert.IsReadOnly = False
    txtSuchwert.Location = New Point(96, 384)
    txtSuchwert.MaxLength = 0
    txtSuchwert.Name = "txtSuchwert"
    txtSuchwert.SelectOnFocus = True
    txtSuchwert.Size = New Size(683, 22)
    txtSuchwert.TabIndex = 3
    txtSuchwert.Value = ""
    ' 
    ' cboRegionenTyp
    ' 
    cboRegionenTyp.AccessibleDescription = "Beschränkt die Liste auf räumliche Einheiten des gewählten Typs."
    cboRegionenTyp.AccessibleName = "Regiontyp"
    cboRegionenTyp.Location = New Point(96, 410)
    cboRegionenTyp.Name = "cboRegionenTyp"
    cboRegionenTyp.Size = New Size(683, 22)
    cboRegionenTyp.TabIndex = 4
    ' 
    ' Root
    ' 
    Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
    Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
    Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpAnsicht, grpFilter})
    Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
    Root.Name = "Root"
    Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.True
    Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 100.0R}})
    Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.Percent, .Height = 100.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize}})
    Root.Size = New Size(803, 483)
    Root.Text = "Räumliche Einheit suchen"
    ' 
    ' grpAnsicht
    ' 
    grpAnsicht.GroupBordersVisible = False
    grpAnsicht.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemListe, itemTreffer, itemBaum})
    grpAnsicht.Location = New Point(0, 0)
    grpAnsicht.Name = "grpAnsicht"
    grpAnsicht.OptionsTableLayoutItem.ColumnIndex = 0
    grpAnsicht.OptionsTableLayoutItem.RowIndex = 0
    grpAnsicht.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
    grpAnsicht.Size = New Size(783, 328)
    grpAnsicht.TextVisible = False
    ' 
    ' itemListe
    ' 
    itemListe.Control = lstRegionen
    itemListe.Location = New Point(0, 0)
    itemListe.Name = "itemListe"
    itemListe.Size = New Size(783, 204)
    itemListe.TextVisible = False
    ' 
    ' itemTreffer
    ' 
    itemTreffer.Control = lblTreffer
    itemTreffer.Location = New Point(0, 204)
    itemTreffer.MaxSize = New Size(0, 17)
    itemTreffer.MinSize = New Size(54, 17)
    itemTreffer.Name = "itemTreffer"
    itemTreffer.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
    itemTreffer.Size = New Size(783, 17)
    itemTreffer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    itemTreffer.TextVisible = False
    ' 
    ' itemBaum
    ' 
    itemBaum.Control = trvRegionen
    itemBaum.Location = New Point(0, 221)
    itemBaum.Name = "itemBaum"
    itemBaum.Size = New Size(783, 124)
    itemBaum.TextVisible = False
    ' 
    ' grpFilter
    ' 
    grpFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemSuchwert, itemRegionenTyp})
    grpFilter.Location = New Point(0, 328)
    grpFilter.Name = "grpFilter"
    grpFilter.OptionsTableLayoutItem.ColumnIndex = 0
    grpFilter.OptionsTableLayoutItem.RowIndex = 1
    grpFilter.Size = New Size(783, 94)
    grpFilter.Text = "Liste filtern"
    ' 
    ' itemSuchwert
    ' 
    itemSuchwert.Control = txtSuchwert
    itemSuchwert.Location = New Point(0, 0)
    itemSuchwert.Name = "itemSuchwert"
    itemSuchwert.Size = New Size(771, 26)
    itemSuchwert.Text = "&Suchwert"
    ' 
    ' itemRegionenTyp
    ' 
    itemRegionenTyp.Control = cboRegionenTyp
    itemRegionenTyp.Location = New Point(0, 26)
    itemRegionenTyp.Name = "itemRegionenTyp"
    itemRegionenTyp.Size = New Size(771, 26)
    itemRegionenTyp.Text = "&Regiontyp"
    ' 
    ' FormFooter
    ' 
    FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen der markierten räumlichen Einheit oder zum Abbrechen der Suche."
    FormFooter.AccessibleName = "Fußleiste"
    FormFooter.ApplyButtonEnabled = True
    FormFooter.ApplyButtonText = "&Übernehmen"
    FormFooter.ApplyButtonVisible = False
    FormFooter.CancelButtonEnabled = True
    FormFooter.CancelButtonText = "&Abbrechen"
    FormFooter.CancelButtonVisible = True
    FormFooter.Dock = DockStyle.Bottom
    FormFooter.HelpButtonEnabled = True
    FormFooter.HelpButtonText = "&Hilfe"
    FormFooter.HelpButtonVisible = False
    FormFooter.LabelText = ""
    FormFooter.LabelVisible = False
    FormFooter.Location = New Point(0, 483)
    FormFooter.Name = "FormFooter"
    FormFooter.OKButtonEnabled = True
    FormFooter.OKButtonText = "&OK"
    FormFooter.OKButtonVisible = True
    FormFooter.ProgressMaximum = 100
    FormFooter.ProgressMinimum = 0
    FormFooter.ProgressStep = 10
    FormFooter.ProgressValue = 0
    FormFooter.ProgressVisible = False
    FormFooter.Size = New Size(803, 38)
    FormFooter.TabIndex = 1
    ' 
    ' frmSearchRegion
    ' 
    AutoScaleDimensions = New SizeF(6F, 13F)
    AutoScaleMode = AutoScaleMode.Font
    AutoAcceptButton = False
    ClientSize = New Size(803, 521)
    Controls.Add(LayoutMain)
    Controls.Add(FormFooter)
    IconOptions.ShowIcon = False
    MaximizeBox = False
    MinimizeBox = False
    Name = "frmSearchRegion"
    ShowInTaskbar = False
    StartPosition = FormStartPosition.CenterScreen
    Text = "Räumliche Einheit"
    CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
    LayoutMain.ResumeLayout(False)
    CType(trvRegionen, ComponentModel.ISupportInitialize).EndInit()
    CType(txtSuchwert, ComponentModel.ISupportInitialize).EndInit()
    CType(cboRegionenTyp, ComponentModel.ISupportInitialize).EndInit()
    CType(Root, ComponentModel.ISupportInitialize).EndInit()
    CType(grpAnsicht, ComponentModel.ISupportInitialize).EndInit()
    CType(itemListe, ComponentModel.ISupportInitialize).EndInit()
    CType(itemTreffer, ComponentModel.ISupportInitialize).EndInit()
    CType(itemBaum, ComponentModel.ISupportInitialize).EndInit()
    CType(grpFilter, ComponentModel.ISupportInitialize).EndInit()
    CType(itemSuchwert, ComponentModel.ISupportInitialize).EndInit()
    CType(itemRegionenTyp, ComponentModel.ISupportInitialize).EndInit()
    ResumeLayout(False)
  End Sub
  Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents lstRegionen As NORNERIO.Standard.Controls.DevEx.GridEx
  Friend WithEvents trvRegionen As DevExpress.XtraTreeList.TreeList
  Friend WithEvents colBezeichnung As DevExpress.XtraTreeList.Columns.TreeListColumn
  Friend WithEvents txtSuchwert As NORNERIO.Standard.Controls.DevEx.EingabeText
  Friend WithEvents cboRegionenTyp As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
  Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents grpAnsicht As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents itemListe As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents lblTreffer As DevExpress.XtraEditors.LabelControl
  Friend WithEvents itemTreffer As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemBaum As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents grpFilter As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents itemSuchwert As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemRegionenTyp As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
