Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class  frmEditLizenz
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
    LayoutMain = New DevExpress.XtraLayout.LayoutControl()
    txtGUIDLizenz = New NORNERIO.Standard.Controls.DevEx.EingabeText()
    txtDatumStart = New DevExpress.XtraEditors.DateEdit()
    txtDatumEnde = New DevExpress.XtraEditors.DateEdit()
    txtBundesland = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
    txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
    Root = New DevExpress.XtraLayout.LayoutControlGroup()
    itemGUIDLizenz = New DevExpress.XtraLayout.LayoutControlItem()
    itemDatumStart = New DevExpress.XtraLayout.LayoutControlItem()
    itemDatumEnde = New DevExpress.XtraLayout.LayoutControlItem()
    itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
    itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
    FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
    CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
    LayoutMain.SuspendLayout()
    CType(txtGUIDLizenz, ComponentModel.ISupportInitialize).BeginInit()
    CType(txtDatumStart.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
    CType(txtDatumStart.Properties, ComponentModel.ISupportInitialize).BeginInit()
    CType(txtDatumEnde.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
    CType(txtDatumEnde.Properties, ComponentModel.ISupportInitialize).BeginInit()
    CType(txtBundesland, ComponentModel.ISupportInitialize).BeginInit()
    CType(txtBemerkung, ComponentModel.ISupportInitialize).BeginInit()
    CType(Root, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemGUIDLizenz, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemDatumStart, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemDatumEnde, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBundesland, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
    SuspendLayout()
    '
    'LayoutMain
    '
    LayoutMain.Controls.Add(txtGUIDLizenz)
    LayoutMain.Controls.Add(txtDatumStart)
    LayoutMain.Controls.Add(txtDatumEnde)
    LayoutMain.Controls.Add(txtBundesland)
    LayoutMain.Controls.Add(txtBemerkung)
    LayoutMain.Dock = DockStyle.Fill
    LayoutMain.Location = New Point(0, 0)
    LayoutMain.Name = "LayoutMain"
    LayoutMain.Root = Root
    LayoutMain.Size = New Size(565, 282)
    LayoutMain.TabIndex = 0
    LayoutMain.Text = "LayoutMain"
    '
    'txtGUIDLizenz
    '
    txtGUIDLizenz.AccessibleDescription = "Kennung der Lizenz. Sie wird vergeben und kann nicht geändert werden."
    txtGUIDLizenz.AccessibleName = "GUID-Lizenz"
    txtGUIDLizenz.IsReadOnly = True
    txtGUIDLizenz.Location = New Point(152, 40)
    txtGUIDLizenz.MaxLength = 32767
    txtGUIDLizenz.Name = "txtGUIDLizenz"
    txtGUIDLizenz.Size = New Size(401, 21)
    txtGUIDLizenz.TabIndex = 0
    '
    'txtDatumStart
    '
    txtDatumStart.AccessibleDescription = "Erster Tag, an dem die Lizenz gilt."
    txtDatumStart.AccessibleName = "Gültig ab"
    txtDatumStart.EditValue = Nothing
    txtDatumStart.Location = New Point(152, 65)
    txtDatumStart.Name = "txtDatumStart"
    txtDatumStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    txtDatumStart.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    txtDatumStart.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
    txtDatumStart.Properties.Mask.EditMask = "dd.MM.yyyy"
    txtDatumStart.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
    txtDatumStart.Properties.Mask.UseMaskAsDisplayFormat = True
    txtDatumStart.Properties.NullText = ""
    txtDatumStart.Properties.ShowClear = True
    txtDatumStart.Properties.ShowToday = True
    txtDatumStart.Size = New Size(401, 21)
    txtDatumStart.StyleController = LayoutMain
    txtDatumStart.TabIndex = 1
    '
    'txtDatumEnde
    '
    txtDatumEnde.AccessibleDescription = "Letzter Tag, an dem die Lizenz gilt. Bleibt das Feld leer, gilt sie unbefristet."
    txtDatumEnde.AccessibleName = "Gültig bis"
    txtDatumEnde.EditValue = Nothing
    txtDatumEnde.Location = New Point(152, 90)
    txtDatumEnde.Name = "txtDatumEnde"
    txtDatumEnde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    txtDatumEnde.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    txtDatumEnde.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
    txtDatumEnde.Properties.Mask.EditMask = "dd.MM.yyyy"
    txtDatumEnde.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
    txtDatumEnde.Properties.Mask.UseMaskAsDisplayFormat = True
    txtDatumEnde.Properties.NullText = ""
    txtDatumEnde.Properties.ShowClear = True
    txtDatumEnde.Properties.ShowToday = True
    txtDatumEnde.Size = New Size(401, 21)
    txtDatumEnde.StyleController = LayoutMain
    txtDatumEnde.TabIndex = 2
    '
    'txtBundesland
    '
    txtBundesland.AccessibleDescription = "Bundesland, für das die Lizenz gilt."
    txtBundesland.AccessibleName = "Bundesland"
    txtBundesland.Location = New Point(152, 115)
    txtBundesland.Name = "txtBundesland"
    txtBundesland.Size = New Size(401, 21)
    txtBundesland.TabIndex = 3
    '
    'txtBemerkung
    '
    txtBemerkung.AccessibleDescription = "Freier Text zur Lizenz."
    txtBemerkung.AccessibleName = "Bemerkung"
    txtBemerkung.Location = New Point(152, 140)
    txtBemerkung.MaxLength = 32767
    txtBemerkung.Name = "txtBemerkung"
    txtBemerkung.Size = New Size(401, 130)
    txtBemerkung.TabIndex = 4
    '
    'Root
    '
    Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.False
    Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
    Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGUIDLizenz, itemDatumStart, itemDatumEnde, itemBundesland, itemBemerkung})
    Root.Name = "Root"
    Root.Size = New Size(565, 282)
    Root.Text = "Lizenz"
    Root.TextVisible = True
    '
    'itemGUIDLizenz
    '
    itemGUIDLizenz.Control = txtGUIDLizenz
    itemGUIDLizenz.Location = New Point(0, 0)
    itemGUIDLizenz.Name = "itemGUIDLizenz"
    itemGUIDLizenz.Size = New Size(545, 25)
    itemGUIDLizenz.Text = "&GUID-Lizenz"
    '
    'itemDatumStart
    '
    itemDatumStart.Control = txtDatumStart
    itemDatumStart.Location = New Point(0, 25)
    itemDatumStart.Name = "itemDatumStart"
    itemDatumStart.Size = New Size(545, 25)
    itemDatumStart.Text = "Gültig &ab"
    '
    'itemDatumEnde
    '
    itemDatumEnde.Control = txtDatumEnde
    itemDatumEnde.Location = New Point(0, 50)
    itemDatumEnde.Name = "itemDatumEnde"
    itemDatumEnde.Size = New Size(545, 25)
    itemDatumEnde.Text = "Gültig &bis"
    '
    'itemBundesland
    '
    itemBundesland.Control = txtBundesland
    itemBundesland.Location = New Point(0, 75)
    itemBundesland.Name = "itemBundesland"
    itemBundesland.Size = New Size(545, 25)
    itemBundesland.Text = "B&undesland"
    '
    'itemBemerkung
    '
    itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
    itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
    itemBemerkung.Control = txtBemerkung
    itemBemerkung.Location = New Point(0, 100)
    itemBemerkung.Name = "itemBemerkung"
    itemBemerkung.Size = New Size(545, 162)
    itemBemerkung.Text = "Be&merkung"
    '
    'FormFooter
    '
    FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen oder Verwerfen der Lizenz."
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
    FormFooter.Location = New Point(0, 282)
    FormFooter.Name = "FormFooter"
    FormFooter.OKButtonEnabled = True
    FormFooter.OKButtonText = "&OK"
    FormFooter.OKButtonVisible = True
    FormFooter.ProgressMaximum = 100
    FormFooter.ProgressMinimum = 0
    FormFooter.ProgressStep = 10
    FormFooter.ProgressValue = 0
    FormFooter.ProgressVisible = False
    FormFooter.Size = New Size(565, 38)
    FormFooter.TabIndex = 1
    '
    'frmEditLizenz
    '
    AccessibleDescription = "Dialog zum Anlegen und Bearbeiten einer Beobachterlizenz."
    AccessibleName = "Lizenz bearbeiten"
    AutoAcceptButton = False
    AutoScaleDimensions = New SizeF(6F, 13F)
    AutoScaleMode = AutoScaleMode.Font
    ClientSize = New Size(565, 320)
    Controls.Add(LayoutMain)
    Controls.Add(FormFooter)
    IconOptions.ShowIcon = False
    MaximizeBox = False
    MinimizeBox = False
    Name = "frmEditLizenz"
    ShowInTaskbar = False
    StartPosition = FormStartPosition.CenterParent
    Text = "Lizenz bearbeiten"
    CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
    CType(itemBundesland, ComponentModel.ISupportInitialize).EndInit()
    CType(itemDatumEnde, ComponentModel.ISupportInitialize).EndInit()
    CType(itemDatumStart, ComponentModel.ISupportInitialize).EndInit()
    CType(itemGUIDLizenz, ComponentModel.ISupportInitialize).EndInit()
    CType(Root, ComponentModel.ISupportInitialize).EndInit()
    CType(txtBemerkung, ComponentModel.ISupportInitialize).EndInit()
    CType(txtBundesland, ComponentModel.ISupportInitialize).EndInit()
    CType(txtDatumEnde.Properties, ComponentModel.ISupportInitialize).EndInit()
    CType(txtDatumEnde.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
    CType(txtDatumStart.Properties, ComponentModel.ISupportInitialize).EndInit()
    CType(txtDatumStart.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
    CType(txtGUIDLizenz, ComponentModel.ISupportInitialize).EndInit()
    CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
    LayoutMain.ResumeLayout(False)
    ResumeLayout(False)
    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents txtGUIDLizenz As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGUIDLizenz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDatumStart As DevExpress.XtraEditors.DateEdit
    Friend WithEvents itemDatumStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDatumEnde As DevExpress.XtraEditors.DateEdit
    Friend WithEvents itemDatumEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBundesland As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents itemBundesland As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
