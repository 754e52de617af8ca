Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditBiberrevierItem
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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtNummer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtOrtsstatus = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGueltigAb = New DevExpress.XtraEditors.DateEdit()
        Me.txtGueltigBis = New DevExpress.XtraEditors.DateEdit()
        Me.txtBiberrevierdetail = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrtsstatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGueltigAb = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGueltigBis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiberrevierdetail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrtsstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGueltigAb.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGueltigAb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGueltigBis.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGueltigBis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBiberrevierdetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGueltigAb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGueltigBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiberrevierdetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 332)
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
        Me.FormFooter.Size = New System.Drawing.Size(560, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.txtNummer)
        Me.LayoutMain.Controls.Add(Me.txtOrtsstatus)
        Me.LayoutMain.Controls.Add(Me.txtGueltigAb)
        Me.LayoutMain.Controls.Add(Me.txtGueltigBis)
        Me.LayoutMain.Controls.Add(Me.txtBiberrevierdetail)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 332)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Bezeichnung des Biberreviers."
        Me.txtOrtsbezeichnung.AccessibleDescriptionTextBox = "Bezeichnung des Biberreviers."
        Me.txtOrtsbezeichnung.AccessibleName = "Ortsbezeichnung"
        Me.txtOrtsbezeichnung.AccessibleNameTextBox = "Ortsbezeichnung"
        Me.txtOrtsbezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(154, 22)
        Me.txtOrtsbezeichnung.MaxLength = 255
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.IsReadOnly = False
        Me.txtOrtsbezeichnung.SelectOnFocus = True
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(402, 22)
        Me.txtOrtsbezeichnung.TabIndex = 0
        Me.txtOrtsbezeichnung.Value = ""
        '
        'txtNummer
        '
        Me.txtNummer.AccessibleDescription = "Nummer des Biberreviers."
        Me.txtNummer.AccessibleDescriptionTextBox = "Nummer des Biberreviers."
        Me.txtNummer.AccessibleName = "Nummer"
        Me.txtNummer.AccessibleNameTextBox = "Nummer"
        Me.txtNummer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtNummer.Location = New System.Drawing.Point(154, 48)
        Me.txtNummer.MaxLength = 255
        Me.txtNummer.Name = "txtNummer"
        Me.txtNummer.IsReadOnly = False
        Me.txtNummer.SelectOnFocus = True
        Me.txtNummer.Size = New System.Drawing.Size(402, 22)
        Me.txtNummer.TabIndex = 1
        Me.txtNummer.Value = ""
        '
        'txtOrtsstatus
        '
        Me.txtOrtsstatus.AccessibleDescription = "Status des Ortes."
        Me.txtOrtsstatus.AccessibleName = "Ortsstatus"
        Me.txtOrtsstatus.Location = New System.Drawing.Point(154, 74)
        Me.txtOrtsstatus.Name = "txtOrtsstatus"
        Me.txtOrtsstatus.Size = New System.Drawing.Size(402, 22)
        Me.txtOrtsstatus.TabIndex = 2
        Me.txtOrtsstatus.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtGueltigAb
        '
        Me.txtGueltigAb.AccessibleDescription = "Datum, ab dem der Eintrag gilt."
        Me.txtGueltigAb.AccessibleName = "Gültig ab"
        Me.txtGueltigAb.EditValue = Nothing
        Me.txtGueltigAb.Location = New System.Drawing.Point(154, 100)
        Me.txtGueltigAb.Name = "txtGueltigAb"
        Me.txtGueltigAb.Properties.AccessibleDescription = "Datum, ab dem der Eintrag gilt."
        Me.txtGueltigAb.Properties.AccessibleName = "Gültig ab"
        Me.txtGueltigAb.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtGueltigAb.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.txtGueltigAb.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtGueltigAb.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtGueltigAb.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtGueltigAb.Properties.NullText = ""
        Me.txtGueltigAb.Properties.ShowClear = True
        Me.txtGueltigAb.Properties.ShowToday = True
        Me.txtGueltigAb.Size = New System.Drawing.Size(402, 22)
        Me.txtGueltigAb.StyleController = Me.LayoutMain
        Me.txtGueltigAb.TabIndex = 3
        '
        'txtGueltigBis
        '
        Me.txtGueltigBis.AccessibleDescription = "Datum, bis zu dem der Eintrag gilt."
        Me.txtGueltigBis.AccessibleName = "Gültig bis"
        Me.txtGueltigBis.EditValue = Nothing
        Me.txtGueltigBis.Location = New System.Drawing.Point(154, 126)
        Me.txtGueltigBis.Name = "txtGueltigBis"
        Me.txtGueltigBis.Properties.AccessibleDescription = "Datum, bis zu dem der Eintrag gilt."
        Me.txtGueltigBis.Properties.AccessibleName = "Gültig bis"
        Me.txtGueltigBis.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtGueltigBis.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.txtGueltigBis.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtGueltigBis.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtGueltigBis.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtGueltigBis.Properties.NullText = ""
        Me.txtGueltigBis.Properties.ShowClear = True
        Me.txtGueltigBis.Properties.ShowToday = True
        Me.txtGueltigBis.Size = New System.Drawing.Size(402, 22)
        Me.txtGueltigBis.StyleController = Me.LayoutMain
        Me.txtGueltigBis.TabIndex = 4
        '
        'txtBiberrevierdetail
        '
        Me.txtBiberrevierdetail.AccessibleDescription = "Art des Biberrevierdetails."
        Me.txtBiberrevierdetail.AccessibleName = "Biberrevierdetail"
        Me.txtBiberrevierdetail.Location = New System.Drawing.Point(154, 152)
        Me.txtBiberrevierdetail.Name = "txtBiberrevierdetail"
        Me.txtBiberrevierdetail.Size = New System.Drawing.Size(402, 22)
        Me.txtBiberrevierdetail.TabIndex = 5
        Me.txtBiberrevierdetail.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Ergänzende Bemerkung zum Eintrag."
        Me.txtBemerkung.AccessibleDescriptionTextBox = "Ergänzende Bemerkung zum Eintrag."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.AccessibleNameTextBox = "Bemerkung"
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBemerkung.Location = New System.Drawing.Point(154, 178)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.Size = New System.Drawing.Size(402, 146)
        Me.txtBemerkung.TabIndex = 6
        Me.txtBemerkung.Value = ""
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrtsbezeichnung, Me.itemNummer, Me.itemOrtsstatus, Me.itemGueltigAb, Me.itemGueltigBis, Me.itemBiberrevierdetail, Me.itemBemerkung})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 332)
        Me.Root.Text = "Biberrevierdetail bearbeiten"
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 0)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(560, 26)
        Me.itemOrtsbezeichnung.Text = "&Ortsbezeichnung"
        '
        'itemNummer
        '
        Me.itemNummer.Control = Me.txtNummer
        Me.itemNummer.Location = New System.Drawing.Point(0, 26)
        Me.itemNummer.Name = "itemNummer"
        Me.itemNummer.Size = New System.Drawing.Size(560, 26)
        Me.itemNummer.Text = "&Nummer"
        '
        'itemOrtsstatus
        '
        Me.itemOrtsstatus.Control = Me.txtOrtsstatus
        Me.itemOrtsstatus.Location = New System.Drawing.Point(0, 52)
        Me.itemOrtsstatus.Name = "itemOrtsstatus"
        Me.itemOrtsstatus.Size = New System.Drawing.Size(560, 26)
        Me.itemOrtsstatus.Text = "Orts&status"
        '
        'itemGueltigAb
        '
        Me.itemGueltigAb.Control = Me.txtGueltigAb
        Me.itemGueltigAb.Location = New System.Drawing.Point(0, 78)
        Me.itemGueltigAb.Name = "itemGueltigAb"
        Me.itemGueltigAb.Size = New System.Drawing.Size(560, 26)
        Me.itemGueltigAb.Text = "Gültig &ab"
        '
        'itemGueltigBis
        '
        Me.itemGueltigBis.Control = Me.txtGueltigBis
        Me.itemGueltigBis.Location = New System.Drawing.Point(0, 104)
        Me.itemGueltigBis.Name = "itemGueltigBis"
        Me.itemGueltigBis.Size = New System.Drawing.Size(560, 26)
        Me.itemGueltigBis.Text = "Gültig &bis"
        '
        'itemBiberrevierdetail
        '
        Me.itemBiberrevierdetail.Control = Me.txtBiberrevierdetail
        Me.itemBiberrevierdetail.Location = New System.Drawing.Point(0, 130)
        Me.itemBiberrevierdetail.Name = "itemBiberrevierdetail"
        Me.itemBiberrevierdetail.Size = New System.Drawing.Size(560, 26)
        Me.itemBiberrevierdetail.Text = "Biberrevier&detail"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 156)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(560, 150)
        Me.itemBemerkung.Text = "Be&merkung"
        '
        'frmEditBiberrevierItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoAcceptButton = False
        Me.ClientSize = New System.Drawing.Size(560, 376)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditBiberrevierItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Biberrevierdetail bearbeiten"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrtsstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGueltigAb.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGueltigAb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGueltigBis.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGueltigBis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBiberrevierdetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGueltigAb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGueltigBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiberrevierdetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtOrtsbezeichnung As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtNummer As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtOrtsstatus As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtGueltigAb As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtGueltigBis As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtBiberrevierdetail As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsstatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGueltigAb As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGueltigBis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiberrevierdetail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
