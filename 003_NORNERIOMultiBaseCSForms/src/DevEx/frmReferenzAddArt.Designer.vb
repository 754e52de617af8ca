Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmReferenzAddArt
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
        txtParent = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtArtWissenschaftlich = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtAutor = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtArtDeutsch = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtArtKuerzel = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtSecundum = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtArtenTyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtTaxaStatus = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemParent = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtWissenschaftlich = New DevExpress.XtraLayout.LayoutControlItem()
        itemAutor = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtDeutsch = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtKuerzel = New DevExpress.XtraLayout.LayoutControlItem()
        itemSecundum = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtenTyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemTaxaStatus = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemParent, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtWissenschaftlich, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAutor, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtDeutsch, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtKuerzel, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSecundum, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtenTyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTaxaStatus, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtParent)
        LayoutMain.Controls.Add(txtArtWissenschaftlich)
        LayoutMain.Controls.Add(txtAutor)
        LayoutMain.Controls.Add(txtArtDeutsch)
        LayoutMain.Controls.Add(txtArtKuerzel)
        LayoutMain.Controls.Add(txtSecundum)
        LayoutMain.Controls.Add(txtArtenTyp)
        LayoutMain.Controls.Add(txtTaxaStatus)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(514, 253)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtParent
        ' 
        txtParent.AccessibleDescription = "Der Knoten der Referenz, unter dem das neue Taxon angelegt wird; nur zur Anzeige."
        txtParent.AccessibleName = "Elternelement"
        txtParent.IsReadOnly = True
        txtParent.Location = New Point(140, 32)
        txtParent.MaxLength = 32767
        txtParent.Name = "txtParent"
        txtParent.Size = New Size(362, 21)
        txtParent.TabIndex = 0
        ' 
        ' txtArtWissenschaftlich
        ' 
        txtArtWissenschaftlich.AccessibleDescription = "Wissenschaftliche Bezeichnung des neuen Taxons."
        txtArtWissenschaftlich.AccessibleName = "Art Wissenschaftlich"
        txtArtWissenschaftlich.Location = New Point(140, 57)
        txtArtWissenschaftlich.MaxLength = 255
        txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        txtArtWissenschaftlich.Size = New Size(362, 21)
        txtArtWissenschaftlich.TabIndex = 1
        ' 
        ' txtAutor
        ' 
        txtAutor.AccessibleDescription = "Autor der wissenschaftlichen Bezeichnung."
        txtAutor.AccessibleName = "Autor"
        txtAutor.Location = New Point(140, 82)
        txtAutor.MaxLength = 255
        txtAutor.Name = "txtAutor"
        txtAutor.Size = New Size(362, 21)
        txtAutor.TabIndex = 2
        ' 
        ' txtArtDeutsch
        ' 
        txtArtDeutsch.AccessibleDescription = "Deutsche Bezeichnung des neuen Taxons."
        txtArtDeutsch.AccessibleName = "Art Deutsch"
        txtArtDeutsch.Location = New Point(140, 107)
        txtArtDeutsch.MaxLength = 255
        txtArtDeutsch.Name = "txtArtDeutsch"
        txtArtDeutsch.Size = New Size(362, 21)
        txtArtDeutsch.TabIndex = 3
        ' 
        ' txtArtKuerzel
        ' 
        txtArtKuerzel.AccessibleDescription = "Kürzel des neuen Taxons."
        txtArtKuerzel.AccessibleName = "Art Kürzel"
        txtArtKuerzel.Location = New Point(140, 132)
        txtArtKuerzel.MaxLength = 255
        txtArtKuerzel.Name = "txtArtKuerzel"
        txtArtKuerzel.Size = New Size(362, 21)
        txtArtKuerzel.TabIndex = 4
        ' 
        ' txtSecundum
        ' 
        txtSecundum.AccessibleDescription = "Secundum, unter dem das neue Taxon geführt wird; gewählt aus der Liste der Referenz."
        txtSecundum.AccessibleName = "Secundum"
        txtSecundum.ButtonToolTip = "Secundum auswählen..."
        txtSecundum.IsResetTextOnValidate = True
        txtSecundum.Location = New Point(140, 157)
        txtSecundum.Name = "txtSecundum"
        txtSecundum.SearchInText = True
        txtSecundum.SearchInValueMember = True
        txtSecundum.Size = New Size(362, 22)
        txtSecundum.TabIndex = 5
        txtSecundum.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.List
        ' 
        ' txtArtenTyp
        ' 
        txtArtenTyp.AccessibleDescription = "Taxon-Typ des neuen Taxons; gewählt aus der Liste der Referenz."
        txtArtenTyp.AccessibleName = "Taxon-Typ"
        txtArtenTyp.ButtonToolTip = "Taxon-Typ auswählen..."
        txtArtenTyp.IsResetTextOnValidate = True
        txtArtenTyp.Location = New Point(140, 183)
        txtArtenTyp.Name = "txtArtenTyp"
        txtArtenTyp.SearchInText = True
        txtArtenTyp.SearchInValueMember = True
        txtArtenTyp.Size = New Size(362, 22)
        txtArtenTyp.TabIndex = 6
        txtArtenTyp.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.List
        ' 
        ' txtTaxaStatus
        ' 
        txtTaxaStatus.AccessibleDescription = "Status des neuen Taxons; gewählt aus der Liste der Referenz."
        txtTaxaStatus.AccessibleName = "Taxon-Status"
        txtTaxaStatus.ButtonToolTip = "Taxon-Status auswählen..."
        txtTaxaStatus.IsResetTextOnValidate = True
        txtTaxaStatus.Location = New Point(140, 209)
        txtTaxaStatus.Name = "txtTaxaStatus"
        txtTaxaStatus.SearchInText = True
        txtTaxaStatus.SearchInValueMember = True
        txtTaxaStatus.Size = New Size(362, 22)
        txtTaxaStatus.TabIndex = 7
        txtTaxaStatus.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.List
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.False
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.BeforeText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemParent, itemArtWissenschaftlich, itemAutor, itemArtDeutsch, itemArtKuerzel, itemSecundum, itemArtenTyp, itemTaxaStatus, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(514, 253)
        Root.Text = "Neue Art hinzufügen"
        Root.TextVisible = True
        ' 
        ' itemParent
        ' 
        itemParent.Control = txtParent
        itemParent.Location = New Point(0, 0)
        itemParent.Name = "itemParent"
        itemParent.Size = New Size(494, 25)
        itemParent.Text = "&Elternelement"
        ' 
        ' itemArtWissenschaftlich
        ' 
        itemArtWissenschaftlich.Control = txtArtWissenschaftlich
        itemArtWissenschaftlich.Location = New Point(0, 25)
        itemArtWissenschaftlich.Name = "itemArtWissenschaftlich"
        itemArtWissenschaftlich.Size = New Size(494, 25)
        itemArtWissenschaftlich.Text = "Art &Wissenschaftlich"
        ' 
        ' itemAutor
        ' 
        itemAutor.Control = txtAutor
        itemAutor.Location = New Point(0, 50)
        itemAutor.Name = "itemAutor"
        itemAutor.Size = New Size(494, 25)
        itemAutor.Text = "&Autor"
        ' 
        ' itemArtDeutsch
        ' 
        itemArtDeutsch.Control = txtArtDeutsch
        itemArtDeutsch.Location = New Point(0, 75)
        itemArtDeutsch.Name = "itemArtDeutsch"
        itemArtDeutsch.Size = New Size(494, 25)
        itemArtDeutsch.Text = "Art &Deutsch"
        ' 
        ' itemArtKuerzel
        ' 
        itemArtKuerzel.Control = txtArtKuerzel
        itemArtKuerzel.Location = New Point(0, 100)
        itemArtKuerzel.Name = "itemArtKuerzel"
        itemArtKuerzel.Size = New Size(494, 25)
        itemArtKuerzel.Text = "Art &Kürzel"
        ' 
        ' itemSecundum
        ' 
        itemSecundum.Control = txtSecundum
        itemSecundum.Location = New Point(0, 125)
        itemSecundum.Name = "itemSecundum"
        itemSecundum.Size = New Size(494, 26)
        itemSecundum.Text = "&Secundum"
        ' 
        ' itemArtenTyp
        ' 
        itemArtenTyp.Control = txtArtenTyp
        itemArtenTyp.Location = New Point(0, 151)
        itemArtenTyp.Name = "itemArtenTyp"
        itemArtenTyp.Size = New Size(494, 26)
        itemArtenTyp.Text = "&Taxon-Typ"
        ' 
        ' itemTaxaStatus
        ' 
        itemTaxaStatus.Control = txtTaxaStatus
        itemTaxaStatus.Location = New Point(0, 177)
        itemTaxaStatus.Name = "itemTaxaStatus"
        itemTaxaStatus.Size = New Size(494, 26)
        itemTaxaStatus.Text = "Taxon-&Status"
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 203)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(494, 30)
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen zum Anlegen des Taxons oder zum Abbrechen."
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
        FormFooter.Location = New Point(0, 253)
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
        ' frmReferenzAddArt
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(514, 291)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        FormBorderStyle = FormBorderStyle.FixedDialog
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmReferenzAddArt"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Taxa hinzufügen"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemParent, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtWissenschaftlich, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAutor, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtDeutsch, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtKuerzel, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSecundum, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtenTyp, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTaxaStatus, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtParent As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtDeutsch As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtKuerzel As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSecundum As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtArtenTyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtTaxaStatus As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemParent As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtWissenschaftlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAutor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtDeutsch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtKuerzel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSecundum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtenTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTaxaStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
