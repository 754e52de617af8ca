Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditTimeLineItem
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
        components = New ComponentModel.Container()
        FormFooter = New Standard.Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtBeschreibung = New Standard.Controls.DevEx.EingabeText()
        cboTimeLineTyp = New Standard.Controls.DevEx.Eingabe()
        txtDatum = New DevExpress.XtraEditors.DateEdit()
        txtBemerkung = New Standard.Controls.DevEx.EingabeTextMemo()
        FileViewer = New FileViewer()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        itemBeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
        itemTimeLineTyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        grpDateien = New DevExpress.XtraLayout.LayoutControlGroup()
        itemFileViewer = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtBeschreibung, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboTimeLineTyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatum.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDatum.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpDaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBeschreibung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTimeLineTyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatum, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpDateien, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemFileViewer, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = True
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 562)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(560, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtBeschreibung)
        LayoutMain.Controls.Add(cboTimeLineTyp)
        LayoutMain.Controls.Add(txtDatum)
        LayoutMain.Controls.Add(txtBemerkung)
        LayoutMain.Controls.Add(FileViewer)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(560, 562)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtBeschreibung
        ' 
        txtBeschreibung.AccessibleDescription = "Kurze Beschreibung des Dokumentationseintrags."
        txtBeschreibung.AccessibleDescriptionTextBox = "Kurze Beschreibung des Dokumentationseintrags."
        txtBeschreibung.AccessibleName = "Beschreibung"
        txtBeschreibung.AccessibleNameTextBox = "Beschreibung"
        txtBeschreibung.AccessibleRole = AccessibleRole.Text
        txtBeschreibung.IsReadOnly = False
        txtBeschreibung.Location = New Point(154, 44)
        txtBeschreibung.MaxLength = 255
        txtBeschreibung.Name = "txtBeschreibung"
        txtBeschreibung.SelectOnFocus = True
        txtBeschreibung.Size = New Size(394, 22)
        txtBeschreibung.TabIndex = 0
        txtBeschreibung.Value = ""
        ' 
        ' cboTimeLineTyp
        ' 
        cboTimeLineTyp.AccessibleDescription = "Art der Dokumentation."
        cboTimeLineTyp.AccessibleName = "Art der Dokumentation"
        cboTimeLineTyp.AccessibleRole = AccessibleRole.ComboBox
        cboTimeLineTyp.IsButtonVisible = False
        cboTimeLineTyp.IsReadOnly = False
        cboTimeLineTyp.Location = New Point(154, 70)
        cboTimeLineTyp.Name = "cboTimeLineTyp"
        cboTimeLineTyp.Size = New Size(394, 22)
        cboTimeLineTyp.TabIndex = 1
        cboTimeLineTyp.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        cboTimeLineTyp.Value = ""
        ' 
        ' txtDatum
        ' 
        txtDatum.AccessibleDescription = "Datum, auf das sich der Dokumentationseintrag bezieht."
        txtDatum.AccessibleName = "Datum"
        txtDatum.EditValue = Nothing
        txtDatum.Location = New Point(154, 96)
        txtDatum.Name = "txtDatum"
        txtDatum.Properties.AccessibleDescription = "Datum, auf das sich der Dokumentationseintrag bezieht."
        txtDatum.Properties.AccessibleName = "Datum"
        txtDatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        txtDatum.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        txtDatum.Properties.Mask.EditMask = "dd.MM.yyyy"
        txtDatum.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        txtDatum.Properties.Mask.UseMaskAsDisplayFormat = True
        txtDatum.Properties.NullText = ""
        txtDatum.Properties.ShowClear = True
        txtDatum.Properties.ShowToday = True
        txtDatum.Size = New Size(394, 20)
        txtDatum.StyleController = LayoutMain
        txtDatum.TabIndex = 2
        ' 
        ' txtBemerkung
        ' 
        txtBemerkung.AccessibleDescription = "Ergänzende Bemerkung zum Dokumentationseintrag."
        txtBemerkung.AccessibleDescriptionTextBox = "Ergänzende Bemerkung zum Dokumentationseintrag."
        txtBemerkung.AccessibleName = "Bemerkung"
        txtBemerkung.AccessibleNameTextBox = "Bemerkung"
        txtBemerkung.AccessibleRole = AccessibleRole.Text
        txtBemerkung.IsReadOnly = False
        txtBemerkung.Location = New Point(154, 122)
        txtBemerkung.MaxLength = 0
        txtBemerkung.Name = "txtBemerkung"
        txtBemerkung.Size = New Size(394, 114)
        txtBemerkung.TabIndex = 3
        txtBemerkung.Value = ""
        ' 
        ' FileViewer
        ' 
        FileViewer.AccessibleDescription = "Zeigt die dem Eintrag zugeordneten Dateien."
        FileViewer.AccessibleName = "Zugeordnete Dateien"
        FileViewer.IsShowHeader = False
        FileViewer.ListeRahmenSichtbar = False
        FileViewer.Location = New Point(14, 290)
        FileViewer.Name = "FileViewer"
        FileViewer.Size = New Size(534, 258)
        FileViewer.TabIndex = 7
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpDaten, grpDateien})
        Root.Name = "Root"
        Root.Size = New Size(560, 562)
        Root.Text = "Dokumentation"
        Root.TextVisible = True
        ' 
        ' grpDaten
        ' 
        grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBeschreibung, itemTimeLineTyp, itemDatum, itemBemerkung})
        grpDaten.Location = New Point(0, 0)
        grpDaten.Name = "grpDaten"
        grpDaten.Size = New Size(540, 220)
        grpDaten.TextVisible = False
        ' 
        ' itemBeschreibung
        ' 
        itemBeschreibung.Control = txtBeschreibung
        itemBeschreibung.Location = New Point(0, 0)
        itemBeschreibung.Name = "itemBeschreibung"
        itemBeschreibung.Size = New Size(536, 26)
        itemBeschreibung.Text = "Be&schreibung"
        ' 
        ' itemTimeLineTyp
        ' 
        itemTimeLineTyp.Control = cboTimeLineTyp
        itemTimeLineTyp.Location = New Point(0, 26)
        itemTimeLineTyp.Name = "itemTimeLineTyp"
        itemTimeLineTyp.Size = New Size(536, 26)
        itemTimeLineTyp.Text = "&Art der Dokumentation"
        ' 
        ' itemDatum
        ' 
        itemDatum.Control = txtDatum
        itemDatum.Location = New Point(0, 52)
        itemDatum.Name = "itemDatum"
        itemDatum.Size = New Size(536, 26)
        itemDatum.Text = "&Datum"
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.Control = txtBemerkung
        itemBemerkung.Location = New Point(0, 78)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Size = New Size(536, 118)
        itemBemerkung.Text = "Be&merkung"
        ' 
        ' grpDateien
        ' 
        grpDateien.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemFileViewer})
        grpDateien.Location = New Point(0, 220)
        grpDateien.Name = "grpDateien"
        grpDateien.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpDateien.Size = New Size(540, 302)
        grpDateien.Text = "Zugeordnete Dateien"
        ' 
        ' itemFileViewer
        ' 
        itemFileViewer.Control = FileViewer
        itemFileViewer.Location = New Point(0, 0)
        itemFileViewer.Name = "itemFileViewer"
        itemFileViewer.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemFileViewer.Size = New Size(536, 262)
        itemFileViewer.TextVisible = False
        ' 
        ' frmEditTimeLineItem
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        AutoAcceptButton = False
        ClientSize = New Size(560, 606)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditTimeLineItem"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Dokumentation bearbeiten"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtBeschreibung, ComponentModel.ISupportInitialize).EndInit()
        CType(cboTimeLineTyp, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatum.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDatum.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(grpDaten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBeschreibung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTimeLineTyp, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatum, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(grpDateien, ComponentModel.ISupportInitialize).EndInit()
        CType(itemFileViewer, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBeschreibung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboTimeLineTyp As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtDatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents FileViewer As FileViewer
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTimeLineTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpDateien As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileViewer As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
