Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditLockStatus
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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

    ' Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        lblAnzahl = New DevExpress.XtraEditors.LabelControl()
        cboLockType = New Standard.Controls.DevEx.EingabeComboListBox()
        txtBemerkung = New Standard.Controls.DevEx.EingabeTextMemo()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        itemLockType = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooter = New Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(cboLockType, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahl, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLockType, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(lblAnzahl)
        LayoutMain.Controls.Add(cboLockType)
        LayoutMain.Controls.Add(txtBemerkung)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(565, 190)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' lblAnzahl
        ' 
        lblAnzahl.AccessibleDescription = "Zahl der Elemente, die neu unter Änderungsschutz gestellt werden."
        lblAnzahl.AccessibleName = "Anzahl der Elemente"
        lblAnzahl.Location = New Point(12, 40)
        lblAnzahl.Name = "lblAnzahl"
        lblAnzahl.Size = New Size(120, 13)
        lblAnzahl.TabIndex = 0
        lblAnzahl.Text = "Keine neuen Elemente"
        ' 
        ' cboLockType
        ' 
        cboLockType.AccessibleDescription = "Grund, aus dem die Elemente vor Änderungen geschützt werden."
        cboLockType.AccessibleName = "Grund des Änderungsschutzes"
        cboLockType.Location = New Point(212, 61)
        cboLockType.Name = "cboLockType"
        cboLockType.Size = New Size(341, 21)
        cboLockType.TabIndex = 1
        ' 
        ' txtBemerkung
        ' 
        txtBemerkung.AccessibleDescription = "Freier Text zum Änderungsschutz, höchstens 255 Zeichen."
        txtBemerkung.AccessibleName = "Beschreibung"
        txtBemerkung.Location = New Point(212, 86)
        txtBemerkung.MaxLength = 255
        txtBemerkung.Name = "txtBemerkung"
        txtBemerkung.Size = New Size(341, 92)
        txtBemerkung.TabIndex = 2
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemAnzahl, itemLockType, itemBemerkung})
        Root.Name = "Root"
        Root.Size = New Size(565, 190)
        Root.Text = "Änderungsschutz einschalten"
        Root.TextVisible = True
        ' 
        ' itemAnzahl
        ' 
        itemAnzahl.Control = lblAnzahl
        itemAnzahl.Location = New Point(0, 0)
        itemAnzahl.Name = "itemAnzahl"
        itemAnzahl.Size = New Size(545, 21)
        itemAnzahl.TextVisible = False
        ' 
        ' itemLockType
        ' 
        itemLockType.Control = cboLockType
        itemLockType.Location = New Point(0, 21)
        itemLockType.Name = "itemLockType"
        itemLockType.Size = New Size(545, 25)
        itemLockType.Text = "&Grund des Änderungsschutzes"
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
        itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        itemBemerkung.Control = txtBemerkung
        itemBemerkung.Location = New Point(0, 46)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Size = New Size(545, 124)
        itemBemerkung.Text = "&Beschreibung (optional)"
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen zum Einschalten des Änderungsschutzes oder zum Abbrechen."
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
        FormFooter.Location = New Point(0, 190)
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
        ' frmEditLockStatus
        ' 
        AccessibleDescription = "Dialog zum Einschalten des Änderungsschutzes für ausgewählte Elemente."
        AccessibleName = "Änderungsschutz einschalten"
        AutoAcceptButton = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(565, 228)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditLockStatus"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Änderungsschutz einschalten"
        CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLockType, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahl, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(cboLockType, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents lblAnzahl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents itemAnzahl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cboLockType As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents itemLockType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
