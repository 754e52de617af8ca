Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmReferenzAddArtFromEOL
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
        txtKategorie = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        txtArtentyp = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        txtArtWissenschaftlich = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemKategorie = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtentyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtWissenschaftlich = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtArtentyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtentyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtWissenschaftlich, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtKategorie)
        LayoutMain.Controls.Add(txtArtentyp)
        LayoutMain.Controls.Add(txtArtWissenschaftlich)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(514, 357)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtKategorie
        ' 
        txtKategorie.AccessibleDescription = "Kategorie, in der die neuen Taxa angelegt werden."
        txtKategorie.AccessibleName = "Kategorie"
        txtKategorie.Location = New Point(140, 32)
        txtKategorie.Name = "txtKategorie"
        txtKategorie.Size = New Size(362, 21)
        txtKategorie.TabIndex = 0
        ' 
        ' txtArtentyp
        ' 
        txtArtentyp.AccessibleDescription = "Taxon-Typ, den die neuen Taxa bekommen."
        txtArtentyp.AccessibleName = "Taxon-Typ"
        txtArtentyp.Location = New Point(140, 57)
        txtArtentyp.Name = "txtArtentyp"
        txtArtentyp.Size = New Size(362, 21)
        txtArtentyp.TabIndex = 1
        ' 
        ' txtArtWissenschaftlich
        ' 
        txtArtWissenschaftlich.AccessibleDescription = "Wissenschaftliche Bezeichnungen der Taxa, die bei EOL.org gesucht werden; je Zeile eine."
        txtArtWissenschaftlich.AccessibleName = "Art Wissenschaftlich"
        txtArtWissenschaftlich.Location = New Point(140, 82)
        txtArtWissenschaftlich.MaxLength = 0
        txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        txtArtWissenschaftlich.Size = New Size(362, 263)
        txtArtWissenschaftlich.TabIndex = 2
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemKategorie, itemArtentyp, itemArtWissenschaftlich})
        Root.Name = "Root"
        Root.Size = New Size(514, 357)
        Root.Text = "Neue Arten aus EOL.org hinzufügen"
        Root.TextVisible = True
        ' 
        ' itemKategorie
        ' 
        itemKategorie.Control = txtKategorie
        itemKategorie.Location = New Point(0, 0)
        itemKategorie.Name = "itemKategorie"
        itemKategorie.Size = New Size(494, 25)
        itemKategorie.Text = "&Kategorie"
        ' 
        ' itemArtentyp
        ' 
        itemArtentyp.Control = txtArtentyp
        itemArtentyp.Location = New Point(0, 25)
        itemArtentyp.Name = "itemArtentyp"
        itemArtentyp.Size = New Size(494, 25)
        itemArtentyp.Text = "&Taxon-Typ"
        ' 
        ' itemArtWissenschaftlich
        ' 
        itemArtWissenschaftlich.Control = txtArtWissenschaftlich
        itemArtWissenschaftlich.Location = New Point(0, 50)
        itemArtWissenschaftlich.Name = "itemArtWissenschaftlich"
        itemArtWissenschaftlich.Size = New Size(494, 287)
        itemArtWissenschaftlich.Text = "Art &Wissenschaftlich"
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen zum Starten der Suche bei EOL.org oder zum Abbrechen."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Schließen"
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
        FormFooter.Location = New Point(0, 357)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(514, 38)
        FormFooter.TabIndex = 1
        ' 
        ' frmReferenzAddArtFromEOL
        ' 
        AutoAcceptButton = False
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(514, 395)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        FormBorderStyle = FormBorderStyle.FixedDialog
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmReferenzAddArtFromEOL"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Taxa hinzufügen"
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtArtentyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtentyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtWissenschaftlich, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtKategorie As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtArtentyp As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemKategorie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtentyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtWissenschaftlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
