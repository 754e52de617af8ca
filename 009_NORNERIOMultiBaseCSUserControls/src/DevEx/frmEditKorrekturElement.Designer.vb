Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditKorrekturElement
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtGUIDKorrekturElement = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtKorrekturInfo = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        txtStatus = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtEigentuemer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGUIDKorrekturElement = New DevExpress.XtraLayout.LayoutControlItem()
        itemKorrekturInfo = New DevExpress.XtraLayout.LayoutControlItem()
        itemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        itemEigentuemer = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtGUIDKorrekturElement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtKorrekturInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtEigentuemer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGUIDKorrekturElement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemKorrekturInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEigentuemer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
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
        FormFooter.Location = New Point(0, 338)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(493, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtGUIDKorrekturElement)
        LayoutMain.Controls.Add(txtKorrekturInfo)
        LayoutMain.Controls.Add(txtStatus)
        LayoutMain.Controls.Add(txtEigentuemer)
        LayoutMain.Controls.Add(txtBemerkung)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(493, 338)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtGUIDKorrekturElement
        ' 
        txtGUIDKorrekturElement.AccessibleDescription = "Zeigt die Kennung des Korrektureintrags."
        txtGUIDKorrekturElement.AccessibleDescriptionTextBox = "Zeigt die Kennung des Korrektureintrags."
        txtGUIDKorrekturElement.AccessibleName = "GUID-Korrektureintrag"
        txtGUIDKorrekturElement.AccessibleNameTextBox = "GUID-Korrektureintrag"
        txtGUIDKorrekturElement.AccessibleRole = AccessibleRole.Text
        txtGUIDKorrekturElement.IsReadOnly = True
        txtGUIDKorrekturElement.Location = New Point(152, 22)
        txtGUIDKorrekturElement.MaxLength = 0
        txtGUIDKorrekturElement.Name = "txtGUIDKorrekturElement"
        txtGUIDKorrekturElement.Size = New Size(339, 22)
        txtGUIDKorrekturElement.TabIndex = 0
        txtGUIDKorrekturElement.Value = ""
        ' 
        ' txtKorrekturInfo
        ' 
        txtKorrekturInfo.AccessibleDescription = "Beschreibt, was am Datensatz zu korrigieren ist."
        txtKorrekturInfo.AccessibleDescriptionTextBox = "Beschreibt, was am Datensatz zu korrigieren ist."
        txtKorrekturInfo.AccessibleName = "Korrektureintrag"
        txtKorrekturInfo.AccessibleNameTextBox = "Korrektureintrag"
        txtKorrekturInfo.AccessibleRole = AccessibleRole.Text
        txtKorrekturInfo.IsReadOnly = False
        txtKorrekturInfo.Location = New Point(152, 48)
        txtKorrekturInfo.MaxLength = 4000
        txtKorrekturInfo.Name = "txtKorrekturInfo"
        txtKorrekturInfo.Size = New Size(339, 118)
        txtKorrekturInfo.TabIndex = 1
        txtKorrekturInfo.Value = ""
        ' 
        ' txtStatus
        ' 
        txtStatus.AccessibleDescription = "Bearbeitungsstatus des Korrektureintrags."
        txtStatus.AccessibleName = "Bearbeitungsstatus"
        txtStatus.Location = New Point(152, 170)
        txtStatus.Name = "txtStatus"
        txtStatus.Size = New Size(339, 22)
        txtStatus.TabIndex = 2
        txtStatus.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        ' 
        ' txtEigentuemer
        ' 
        txtEigentuemer.AccessibleDescription = "Zeigt den Eigentümer des Korrektureintrags."
        txtEigentuemer.AccessibleDescriptionTextBox = "Zeigt den Eigentümer des Korrektureintrags."
        txtEigentuemer.AccessibleName = "Eigentümer"
        txtEigentuemer.AccessibleNameTextBox = "Eigentümer"
        txtEigentuemer.AccessibleRole = AccessibleRole.Text
        txtEigentuemer.IsReadOnly = True
        txtEigentuemer.Location = New Point(152, 196)
        txtEigentuemer.MaxLength = 0
        txtEigentuemer.Name = "txtEigentuemer"
        txtEigentuemer.Size = New Size(339, 22)
        txtEigentuemer.TabIndex = 3
        txtEigentuemer.Value = ""
        ' 
        ' txtBemerkung
        ' 
        txtBemerkung.AccessibleDescription = "Nimmt eine Bemerkung zum Korrektureintrag auf."
        txtBemerkung.AccessibleDescriptionTextBox = "Nimmt eine Bemerkung zum Korrektureintrag auf."
        txtBemerkung.AccessibleName = "Bemerkung"
        txtBemerkung.AccessibleNameTextBox = "Bemerkung"
        txtBemerkung.AccessibleRole = AccessibleRole.Text
        txtBemerkung.IsReadOnly = False
        txtBemerkung.Location = New Point(152, 222)
        txtBemerkung.MaxLength = 4000
        txtBemerkung.Name = "txtBemerkung"
        txtBemerkung.Size = New Size(339, 114)
        txtBemerkung.TabIndex = 4
        txtBemerkung.Value = ""
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpDaten})
        Root.Name = "Root"
        Root.Size = New Size(493, 338)
        Root.Text = "Korrektureintrag"
        Root.TextVisible = True
        ' 
        ' grpDaten
        ' 
        grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGUIDKorrekturElement, itemKorrekturInfo, itemStatus, itemEigentuemer, itemBemerkung})
        grpDaten.Location = New Point(0, 0)
        grpDaten.Name = "grpDaten"
        grpDaten.GroupBordersVisible = False
        grpDaten.TextVisible = False
        ' 
        ' itemGUIDKorrekturElement
        ' 
        itemGUIDKorrekturElement.Control = txtGUIDKorrekturElement
        itemGUIDKorrekturElement.Location = New Point(0, 0)
        itemGUIDKorrekturElement.Name = "itemGUIDKorrekturElement"
        itemGUIDKorrekturElement.Size = New Size(493, 26)
        itemGUIDKorrekturElement.Text = "&GUID-Korrektureintrag"
        ' 
        ' itemKorrekturInfo
        ' 
        itemKorrekturInfo.Control = txtKorrekturInfo
        itemKorrekturInfo.Location = New Point(0, 26)
        itemKorrekturInfo.Name = "itemKorrekturInfo"
        itemKorrekturInfo.Size = New Size(493, 122)
        itemKorrekturInfo.Text = "&Korrektureintrag"
        ' 
        ' itemStatus
        ' 
        itemStatus.Control = txtStatus
        itemStatus.Location = New Point(0, 148)
        itemStatus.Name = "itemStatus"
        itemStatus.Size = New Size(493, 26)
        itemStatus.Text = "&Bearbeitungsstatus"
        ' 
        ' itemEigentuemer
        ' 
        itemEigentuemer.Control = txtEigentuemer
        itemEigentuemer.Location = New Point(0, 174)
        itemEigentuemer.Name = "itemEigentuemer"
        itemEigentuemer.Size = New Size(493, 26)
        itemEigentuemer.Text = "&Eigentümer"
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.Control = txtBemerkung
        itemBemerkung.Location = New Point(0, 200)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Size = New Size(493, 118)
        itemBemerkung.Text = "Be&merkung"
        ' 
        ' frmEditKorrekturElement
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        AutoAcceptButton = False
        ClientSize = New Size(493, 382)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditKorrekturElement"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Korrektureintrag bearbeiten"

        CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtGUIDKorrekturElement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtKorrekturInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtEigentuemer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemGUIDKorrekturElement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemKorrekturInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemEigentuemer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtGUIDKorrekturElement As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtKorrekturInfo As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents txtStatus As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtEigentuemer As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGUIDKorrekturElement As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKorrekturInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEigentuemer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
