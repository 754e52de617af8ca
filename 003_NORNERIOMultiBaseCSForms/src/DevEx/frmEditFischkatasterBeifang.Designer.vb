Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditFischkatasterBeifang
    Inherits Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtMasseKgGesamt = New Standard.Controls.DevEx.Eingabe()
        txtAnzahlGesamt = New Standard.Controls.DevEx.Eingabe()
        txtEinheit = New Standard.Controls.DevEx.FilterTextBox()
        txtAnzahlMaennlich = New Standard.Controls.DevEx.Eingabe()
        txtAnzahlWeiblich = New Standard.Controls.DevEx.Eingabe()
        txtVerhalten = New Standard.Controls.DevEx.FilterTextBox()
        txtQualitaet = New Standard.Controls.DevEx.FilterTextBox()
        txtReproduktion = New Standard.Controls.DevEx.FilterTextBox()
        txtBemerkung = New Standard.Controls.DevEx.Eingabe()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemMasseKgGesamt = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnzahlGesamt = New DevExpress.XtraLayout.LayoutControlItem()
        itemEinheit = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnzahlMaennlich = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnzahlWeiblich = New DevExpress.XtraLayout.LayoutControlItem()
        itemVerhalten = New DevExpress.XtraLayout.LayoutControlItem()
        itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
        itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooter = New Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtMasseKgGesamt, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAnzahlGesamt, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtEinheit, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAnzahlMaennlich, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAnzahlWeiblich, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtVerhalten, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtQualitaet, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtReproduktion, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMasseKgGesamt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahlGesamt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEinheit, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahlMaennlich, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahlWeiblich, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVerhalten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemQualitaet, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemReproduktion, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtMasseKgGesamt)
        LayoutMain.Controls.Add(txtAnzahlGesamt)
        LayoutMain.Controls.Add(txtEinheit)
        LayoutMain.Controls.Add(txtAnzahlMaennlich)
        LayoutMain.Controls.Add(txtAnzahlWeiblich)
        LayoutMain.Controls.Add(txtVerhalten)
        LayoutMain.Controls.Add(txtQualitaet)
        LayoutMain.Controls.Add(txtReproduktion)
        LayoutMain.Controls.Add(txtBemerkung)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(650, 511)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtMasseKgGesamt
        ' 
        txtMasseKgGesamt.AccessibleDescription = "Das Gesamtgewicht des Beifangs in Kilogramm."
        txtMasseKgGesamt.AccessibleName = "Gesamtgewicht"
        txtMasseKgGesamt.Location = New Point(160, 40)
        txtMasseKgGesamt.MinimumSize = New Size(120, 0)
        txtMasseKgGesamt.Name = "txtMasseKgGesamt"
        txtMasseKgGesamt.Size = New Size(470, 21)
        txtMasseKgGesamt.TabIndex = 0
        txtMasseKgGesamt.Type = Standard.Controls.DevEx.Eingabe.eType.Number
        ' 
        ' txtAnzahlGesamt
        ' 
        txtAnzahlGesamt.AccessibleDescription = "Die Zahl der Tiere im Beifang."
        txtAnzahlGesamt.AccessibleName = "Anzahl"
        txtAnzahlGesamt.Location = New Point(160, 65)
        txtAnzahlGesamt.MinimumSize = New Size(120, 0)
        txtAnzahlGesamt.Name = "txtAnzahlGesamt"
        txtAnzahlGesamt.Size = New Size(470, 21)
        txtAnzahlGesamt.TabIndex = 1
        txtAnzahlGesamt.Type = Standard.Controls.DevEx.Eingabe.eType.Number
        ' 
        ' txtEinheit
        ' 
        txtEinheit.AccessibleDescription = "Die Einheit, in der die Anzahl angegeben ist."
        txtEinheit.AccessibleName = "Einheit"
        txtEinheit.Location = New Point(160, 90)
        txtEinheit.MinimumSize = New Size(120, 0)
        txtEinheit.Name = "txtEinheit"
        txtEinheit.Size = New Size(470, 21)
        txtEinheit.TabIndex = 2
        ' 
        ' txtAnzahlMaennlich
        ' 
        txtAnzahlMaennlich.AccessibleDescription = "Die Zahl der männlichen Tiere."
        txtAnzahlMaennlich.AccessibleName = "Anzahl männlich"
        txtAnzahlMaennlich.Location = New Point(160, 115)
        txtAnzahlMaennlich.MinimumSize = New Size(120, 0)
        txtAnzahlMaennlich.Name = "txtAnzahlMaennlich"
        txtAnzahlMaennlich.Size = New Size(470, 21)
        txtAnzahlMaennlich.TabIndex = 3
        txtAnzahlMaennlich.Type = Standard.Controls.DevEx.Eingabe.eType.Number
        ' 
        ' txtAnzahlWeiblich
        ' 
        txtAnzahlWeiblich.AccessibleDescription = "Die Zahl der weiblichen Tiere."
        txtAnzahlWeiblich.AccessibleName = "Anzahl weiblich"
        txtAnzahlWeiblich.Location = New Point(160, 140)
        txtAnzahlWeiblich.MinimumSize = New Size(120, 0)
        txtAnzahlWeiblich.Name = "txtAnzahlWeiblich"
        txtAnzahlWeiblich.Size = New Size(470, 21)
        txtAnzahlWeiblich.TabIndex = 4
        txtAnzahlWeiblich.Type = Standard.Controls.DevEx.Eingabe.eType.Number
        ' 
        ' txtVerhalten
        ' 
        txtVerhalten.AccessibleDescription = "Das beobachtete Verhalten."
        txtVerhalten.AccessibleName = "Verhalten"
        txtVerhalten.Location = New Point(160, 165)
        txtVerhalten.MinimumSize = New Size(120, 0)
        txtVerhalten.Name = "txtVerhalten"
        txtVerhalten.Size = New Size(470, 21)
        txtVerhalten.TabIndex = 5
        ' 
        ' txtQualitaet
        ' 
        txtQualitaet.AccessibleDescription = "Die Qualität der Angabe."
        txtQualitaet.AccessibleName = "Qualität"
        txtQualitaet.Location = New Point(160, 190)
        txtQualitaet.MinimumSize = New Size(120, 0)
        txtQualitaet.Name = "txtQualitaet"
        txtQualitaet.Size = New Size(470, 21)
        txtQualitaet.TabIndex = 6
        ' 
        ' txtReproduktion
        ' 
        txtReproduktion.AccessibleDescription = "Der Reproduktionsnachweis."
        txtReproduktion.AccessibleName = "Reproduktion"
        txtReproduktion.Location = New Point(160, 215)
        txtReproduktion.MinimumSize = New Size(120, 0)
        txtReproduktion.Name = "txtReproduktion"
        txtReproduktion.Size = New Size(470, 21)
        txtReproduktion.TabIndex = 7
        ' 
        ' txtBemerkung
        ' 
        txtBemerkung.AccessibleDescription = "Freier Text zum Beifang."
        txtBemerkung.AccessibleName = "Bemerkung"
        txtBemerkung.IsMultiLine = True
        txtBemerkung.Location = New Point(160, 240)
        txtBemerkung.MinimumSize = New Size(120, 0)
        txtBemerkung.Name = "txtBemerkung"
        txtBemerkung.Size = New Size(470, 21)
        txtBemerkung.TabIndex = 8
        txtBemerkung.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemMasseKgGesamt, itemAnzahlGesamt, itemEinheit, itemAnzahlMaennlich, itemAnzahlWeiblich, itemVerhalten, itemQualitaet, itemReproduktion, itemBemerkung})
        Root.Name = "Root"
        Root.Size = New Size(650, 511)
        Root.Text = "Beifang erfassen"
        Root.TextVisible = True
        ' 
        ' itemMasseKgGesamt
        ' 
        itemMasseKgGesamt.Control = txtMasseKgGesamt
        itemMasseKgGesamt.Location = New Point(0, 0)
        itemMasseKgGesamt.Name = "itemMasseKgGesamt"
        itemMasseKgGesamt.Size = New Size(630, 25)
        itemMasseKgGesamt.Text = "&Gesamtgewicht"
        ' 
        ' itemAnzahlGesamt
        ' 
        itemAnzahlGesamt.Control = txtAnzahlGesamt
        itemAnzahlGesamt.Location = New Point(0, 25)
        itemAnzahlGesamt.Name = "itemAnzahlGesamt"
        itemAnzahlGesamt.Size = New Size(630, 25)
        itemAnzahlGesamt.Text = "&Anzahl"
        ' 
        ' itemEinheit
        ' 
        itemEinheit.Control = txtEinheit
        itemEinheit.Location = New Point(0, 50)
        itemEinheit.Name = "itemEinheit"
        itemEinheit.Size = New Size(630, 25)
        itemEinheit.Text = "&Einheit"
        ' 
        ' itemAnzahlMaennlich
        ' 
        itemAnzahlMaennlich.Control = txtAnzahlMaennlich
        itemAnzahlMaennlich.Location = New Point(0, 75)
        itemAnzahlMaennlich.Name = "itemAnzahlMaennlich"
        itemAnzahlMaennlich.Size = New Size(630, 25)
        itemAnzahlMaennlich.Text = "Anzahl &männlich"
        ' 
        ' itemAnzahlWeiblich
        ' 
        itemAnzahlWeiblich.Control = txtAnzahlWeiblich
        itemAnzahlWeiblich.Location = New Point(0, 100)
        itemAnzahlWeiblich.Name = "itemAnzahlWeiblich"
        itemAnzahlWeiblich.Size = New Size(630, 25)
        itemAnzahlWeiblich.Text = "Anzahl &weiblich"
        ' 
        ' itemVerhalten
        ' 
        itemVerhalten.Control = txtVerhalten
        itemVerhalten.Location = New Point(0, 125)
        itemVerhalten.Name = "itemVerhalten"
        itemVerhalten.Size = New Size(630, 25)
        itemVerhalten.Text = "&Verhalten"
        ' 
        ' itemQualitaet
        ' 
        itemQualitaet.Control = txtQualitaet
        itemQualitaet.Location = New Point(0, 150)
        itemQualitaet.Name = "itemQualitaet"
        itemQualitaet.Size = New Size(630, 25)
        itemQualitaet.Text = "&Qualität"
        ' 
        ' itemReproduktion
        ' 
        itemReproduktion.Control = txtReproduktion
        itemReproduktion.Location = New Point(0, 175)
        itemReproduktion.Name = "itemReproduktion"
        itemReproduktion.Size = New Size(630, 25)
        itemReproduktion.Text = "&Reproduktion"
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
        itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        itemBemerkung.Control = txtBemerkung
        itemBemerkung.Location = New Point(0, 200)
        itemBemerkung.MaxSize = Size.Empty
        itemBemerkung.MinSize = New Size(0, 80)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Size = New Size(630, 291)
        itemBemerkung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemBemerkung.Text = "&Bemerkung"
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen zum Speichern oder Verwerfen des Beifangs."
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
        FormFooter.Location = New Point(0, 511)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(650, 38)
        FormFooter.TabIndex = 9
        ' 
        ' frmEditFischkatasterBeifang
        ' 
        AccessibleDescription = "Dialog zum Erfassen eines Beifangs."
        AccessibleName = "Beifang erfassen"
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(650, 549)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MinimizeBox = False
        Name = "frmEditFischkatasterBeifang"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Beifang"
        CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemReproduktion, ComponentModel.ISupportInitialize).EndInit()
        CType(itemQualitaet, ComponentModel.ISupportInitialize).EndInit()
        CType(itemVerhalten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahlWeiblich, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahlMaennlich, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEinheit, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahlGesamt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemMasseKgGesamt, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(txtReproduktion, ComponentModel.ISupportInitialize).EndInit()
        CType(txtQualitaet, ComponentModel.ISupportInitialize).EndInit()
        CType(txtVerhalten, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAnzahlWeiblich, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAnzahlMaennlich, ComponentModel.ISupportInitialize).EndInit()
        CType(txtEinheit, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAnzahlGesamt, ComponentModel.ISupportInitialize).EndInit()
        CType(txtMasseKgGesamt, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents txtMasseKgGesamt As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemMasseKgGesamt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlGesamt As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahlGesamt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtEinheit As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemEinheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlMaennlich As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahlMaennlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnzahlWeiblich As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemAnzahlWeiblich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtVerhalten As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemVerhalten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtQualitaet As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemQualitaet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtReproduktion As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
