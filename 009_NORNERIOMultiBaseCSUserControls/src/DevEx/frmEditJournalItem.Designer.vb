Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditJournalItem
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

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtBeschreibung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtDetailTyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtDatum = New DevExpress.XtraEditors.DateEdit()
        Me.txtDatumEnde = New DevExpress.XtraEditors.DateEdit()
        Me.txtStatusMaßnahme = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtKostenMaßnahme = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.FileViewer = New NORNERIO.MultiBaseCS.UserControls.DevEx.FileViewer()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDetailTyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumEnde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStatusMaßnahme = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKostenMaßnahme = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpDateien = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileViewer = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDetailTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumEnde.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumEnde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStatusMaßnahme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKostenMaßnahme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDetailTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStatusMaßnahme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKostenMaßnahme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDateien, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 562)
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
        Me.LayoutMain.Controls.Add(Me.txtBeschreibung)
        Me.LayoutMain.Controls.Add(Me.txtDetailTyp)
        Me.LayoutMain.Controls.Add(Me.txtDatum)
        Me.LayoutMain.Controls.Add(Me.txtDatumEnde)
        Me.LayoutMain.Controls.Add(Me.txtStatusMaßnahme)
        Me.LayoutMain.Controls.Add(Me.txtKostenMaßnahme)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Controls.Add(Me.FileViewer)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 562)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.AccessibleDescription = "Bezeichnung des Journaleintrags."
        Me.txtBeschreibung.AccessibleDescriptionTextBox = "Bezeichnung des Journaleintrags."
        Me.txtBeschreibung.AccessibleName = "Bezeichnung"
        Me.txtBeschreibung.AccessibleNameTextBox = "Bezeichnung"
        Me.txtBeschreibung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBeschreibung.IsReadOnly = False
        Me.txtBeschreibung.Location = New System.Drawing.Point(154, 44)
        Me.txtBeschreibung.MaxLength = 255
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.SelectOnFocus = True
        Me.txtBeschreibung.Size = New System.Drawing.Size(394, 22)
        Me.txtBeschreibung.TabIndex = 0
        Me.txtBeschreibung.Value = ""
        '
        'txtDetailTyp
        '
        Me.txtDetailTyp.AccessibleDescription = "Art des Journaleintrags."
        Me.txtDetailTyp.AccessibleName = "Detail-Typ"
        Me.txtDetailTyp.Location = New System.Drawing.Point(154, 70)
        Me.txtDetailTyp.Name = "txtDetailTyp"
        Me.txtDetailTyp.Size = New System.Drawing.Size(394, 22)
        Me.txtDetailTyp.TabIndex = 1
        Me.txtDetailTyp.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleDescription = "Datum, an dem der Eintrag gilt."
        Me.txtDatum.AccessibleName = "Datum"
        Me.txtDatum.EditValue = Nothing
        Me.txtDatum.Location = New System.Drawing.Point(154, 96)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Properties.AccessibleDescription = "Datum, an dem der Eintrag gilt."
        Me.txtDatum.Properties.AccessibleName = "Datum"
        Me.txtDatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.txtDatum.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatum.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatum.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatum.Properties.NullText = ""
        Me.txtDatum.Properties.ShowClear = True
        Me.txtDatum.Properties.ShowToday = True
        Me.txtDatum.Size = New System.Drawing.Size(394, 20)
        Me.txtDatum.StyleController = Me.LayoutMain
        Me.txtDatum.TabIndex = 2
        '
        'txtDatumEnde
        '
        Me.txtDatumEnde.AccessibleDescription = "Datum, bis zu dem die Maßnahme läuft."
        Me.txtDatumEnde.AccessibleName = "Datum (bis)"
        Me.txtDatumEnde.EditValue = Nothing
        Me.txtDatumEnde.Location = New System.Drawing.Point(154, 122)
        Me.txtDatumEnde.Name = "txtDatumEnde"
        Me.txtDatumEnde.Properties.AccessibleDescription = "Datum, bis zu dem die Maßnahme läuft."
        Me.txtDatumEnde.Properties.AccessibleName = "Datum (bis)"
        Me.txtDatumEnde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatumEnde.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.txtDatumEnde.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatumEnde.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatumEnde.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatumEnde.Properties.NullText = ""
        Me.txtDatumEnde.Properties.ShowClear = True
        Me.txtDatumEnde.Properties.ShowToday = True
        Me.txtDatumEnde.Size = New System.Drawing.Size(394, 20)
        Me.txtDatumEnde.StyleController = Me.LayoutMain
        Me.txtDatumEnde.TabIndex = 3
        '
        'txtStatusMaßnahme
        '
        Me.txtStatusMaßnahme.AccessibleDescription = "Stand der Maßnahme."
        Me.txtStatusMaßnahme.AccessibleName = "Status der Maßnahme"
        Me.txtStatusMaßnahme.Location = New System.Drawing.Point(154, 148)
        Me.txtStatusMaßnahme.Name = "txtStatusMaßnahme"
        Me.txtStatusMaßnahme.Size = New System.Drawing.Size(394, 22)
        Me.txtStatusMaßnahme.TabIndex = 4
        Me.txtStatusMaßnahme.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtKostenMaßnahme
        '
        Me.txtKostenMaßnahme.AccessibleDescription = "Kosten der Maßnahme."
        Me.txtKostenMaßnahme.AccessibleDescriptionTextBox = "Kosten der Maßnahme."
        Me.txtKostenMaßnahme.AccessibleName = "Kosten der Maßnahme"
        Me.txtKostenMaßnahme.AccessibleNameTextBox = "Kosten der Maßnahme"
        Me.txtKostenMaßnahme.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtKostenMaßnahme.AllowedChars = "0123456789,"
        Me.txtKostenMaßnahme.IsCheckForNumericFormat = True
        Me.txtKostenMaßnahme.IsReadOnly = False
        Me.txtKostenMaßnahme.Location = New System.Drawing.Point(154, 174)
        Me.txtKostenMaßnahme.MaxLength = 0
        Me.txtKostenMaßnahme.Name = "txtKostenMaßnahme"
        Me.txtKostenMaßnahme.SelectOnFocus = True
        Me.txtKostenMaßnahme.Size = New System.Drawing.Size(394, 22)
        Me.txtKostenMaßnahme.TabIndex = 5
        Me.txtKostenMaßnahme.Value = ""
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Ergänzende Bemerkung zum Eintrag."
        Me.txtBemerkung.AccessibleDescriptionTextBox = "Ergänzende Bemerkung zum Eintrag."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.AccessibleNameTextBox = "Bemerkung"
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.Location = New System.Drawing.Point(154, 200)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(394, 84)
        Me.txtBemerkung.TabIndex = 6
        Me.txtBemerkung.Value = ""
        '
        'FileViewer
        '
        Me.FileViewer.AccessibleDescription = "Zeigt die dem Eintrag zugeordneten Dateien."
        Me.FileViewer.AccessibleName = "Zugeordnete Dateien"
        Me.FileViewer.IsShowHeader = False
        Me.FileViewer.ListeRahmenSichtbar = False
        Me.FileViewer.Location = New System.Drawing.Point(14, 338)
        Me.FileViewer.Name = "FileViewer"
        Me.FileViewer.Size = New System.Drawing.Size(534, 210)
        Me.FileViewer.TabIndex = 10
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDaten, Me.grpDateien})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 562)
        Me.Root.Text = "Journaleintrag"
        Me.Root.TextVisible = True
        '
        'grpDaten
        '
        Me.grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeschreibung, Me.itemDetailTyp, Me.itemDatum, Me.itemDatumEnde, Me.itemStatusMaßnahme, Me.itemKostenMaßnahme, Me.itemBemerkung})
        Me.grpDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpDaten.Name = "grpDaten"
        Me.grpDaten.Size = New System.Drawing.Size(540, 268)
        Me.grpDaten.TextVisible = False
        '
        'itemBeschreibung
        '
        Me.itemBeschreibung.Control = Me.txtBeschreibung
        Me.itemBeschreibung.Location = New System.Drawing.Point(0, 0)
        Me.itemBeschreibung.Name = "itemBeschreibung"
        Me.itemBeschreibung.Size = New System.Drawing.Size(536, 26)
        Me.itemBeschreibung.Text = "Be&zeichnung"
        '
        'itemDetailTyp
        '
        Me.itemDetailTyp.Control = Me.txtDetailTyp
        Me.itemDetailTyp.Location = New System.Drawing.Point(0, 26)
        Me.itemDetailTyp.Name = "itemDetailTyp"
        Me.itemDetailTyp.Size = New System.Drawing.Size(536, 26)
        Me.itemDetailTyp.Text = "Detail-&Typ"
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.txtDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 52)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.Size = New System.Drawing.Size(536, 26)
        Me.itemDatum.Text = "&Datum"
        '
        'itemDatumEnde
        '
        Me.itemDatumEnde.Control = Me.txtDatumEnde
        Me.itemDatumEnde.Location = New System.Drawing.Point(0, 78)
        Me.itemDatumEnde.Name = "itemDatumEnde"
        Me.itemDatumEnde.Size = New System.Drawing.Size(536, 26)
        Me.itemDatumEnde.Text = "Datum (&bis)"
        '
        'itemStatusMaßnahme
        '
        Me.itemStatusMaßnahme.Control = Me.txtStatusMaßnahme
        Me.itemStatusMaßnahme.Location = New System.Drawing.Point(0, 104)
        Me.itemStatusMaßnahme.Name = "itemStatusMaßnahme"
        Me.itemStatusMaßnahme.Size = New System.Drawing.Size(536, 26)
        Me.itemStatusMaßnahme.Text = "&Status der Maßnahme"
        '
        'itemKostenMaßnahme
        '
        Me.itemKostenMaßnahme.Control = Me.txtKostenMaßnahme
        Me.itemKostenMaßnahme.Location = New System.Drawing.Point(0, 130)
        Me.itemKostenMaßnahme.Name = "itemKostenMaßnahme"
        Me.itemKostenMaßnahme.Size = New System.Drawing.Size(536, 26)
        Me.itemKostenMaßnahme.Text = "&Kosten der Maßnahme (€)"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 156)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(536, 88)
        Me.itemBemerkung.Text = "Be&merkung"
        '
        'grpDateien
        '
        Me.grpDateien.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileViewer})
        Me.grpDateien.Location = New System.Drawing.Point(0, 268)
        Me.grpDateien.Name = "grpDateien"
        Me.grpDateien.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpDateien.Size = New System.Drawing.Size(540, 254)
        Me.grpDateien.Text = "Zugeordnete Dateien"
        '
        'itemFileViewer
        '
        Me.itemFileViewer.Control = Me.FileViewer
        Me.itemFileViewer.Location = New System.Drawing.Point(0, 0)
        Me.itemFileViewer.Name = "itemFileViewer"
        Me.itemFileViewer.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemFileViewer.Size = New System.Drawing.Size(536, 214)
        Me.itemFileViewer.TextVisible = False
        '
        'frmEditJournalItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoAcceptButton = False
        Me.ClientSize = New System.Drawing.Size(560, 606)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditJournalItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Journaleintrag bearbeiten"
        Me.AccessibleName = "Journaleintrag bearbeiten"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDetailTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumEnde.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumEnde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStatusMaßnahme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKostenMaßnahme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDetailTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStatusMaßnahme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKostenMaßnahme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDateien, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBeschreibung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtDetailTyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtDatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtDatumEnde As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtStatusMaßnahme As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtKostenMaßnahme As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents FileViewer As FileViewer
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDetailTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStatusMaßnahme As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKostenMaßnahme As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpDateien As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileViewer As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
