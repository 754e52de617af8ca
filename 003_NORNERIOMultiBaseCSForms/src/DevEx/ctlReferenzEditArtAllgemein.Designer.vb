Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlReferenzEditArtAllgemein
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtPfad = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtWissenschaftlich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtArtSubgenus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAutor = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtArtDeutsch = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtArtKuerzel = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtSecundum = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtArtenTyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtTaxaStatus = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.PropertyGrid = New NORNERIO.Standard.Controls.DevEx.PropertyGrid()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpLinks = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemPfad = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtWissenschaftlich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtSubgenus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAutor = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtDeutsch = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtKuerzel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSecundum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtenTyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTaxaStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceLinks = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemPropertyGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPfad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtWissenschaftlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtSubgenus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtDeutsch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSecundum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtenTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTaxaStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPropertyGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtPfad)
        Me.LayoutMain.Controls.Add(Me.txtArtWissenschaftlich)
        Me.LayoutMain.Controls.Add(Me.txtArtSubgenus)
        Me.LayoutMain.Controls.Add(Me.txtAutor)
        Me.LayoutMain.Controls.Add(Me.txtArtDeutsch)
        Me.LayoutMain.Controls.Add(Me.txtArtKuerzel)
        Me.LayoutMain.Controls.Add(Me.txtSecundum)
        Me.LayoutMain.Controls.Add(Me.txtArtenTyp)
        Me.LayoutMain.Controls.Add(Me.txtTaxaStatus)
        Me.LayoutMain.Controls.Add(Me.PropertyGrid)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(821, 279)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtPfad
        '
        Me.txtPfad.AccessibleDescription = "Stellung der Art in der Systematik."
        Me.txtPfad.AccessibleName = "Pfad"
        Me.txtPfad.Location = New System.Drawing.Point(150, 30)
        Me.txtPfad.MaxLength = 32767
        Me.txtPfad.Name = "txtPfad"
        Me.txtPfad.SelectOnFocus = True
        Me.txtPfad.Size = New System.Drawing.Size(255, 22)
        Me.txtPfad.TabIndex = 0
        '
        'txtArtWissenschaftlich
        '
        Me.txtArtWissenschaftlich.AccessibleDescription = "Wissenschaftlicher Name der Art; die Schaltflaeche schlaegt ihn vor."
        Me.txtArtWissenschaftlich.AccessibleName = "Art Wissenschaftlich"
        Me.txtArtWissenschaftlich.Location = New System.Drawing.Point(150, 56)
        Me.txtArtWissenschaftlich.MaxLength = 255
        Me.txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
        Me.txtArtWissenschaftlich.SelectOnFocus = True
        Me.txtArtWissenschaftlich.Size = New System.Drawing.Size(255, 22)
        Me.txtArtWissenschaftlich.TabIndex = 1
        Me.txtArtWissenschaftlich.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.MemoFeld
        Me.txtArtWissenschaftlich.IsButtonVisible = True
        '
        'txtArtSubgenus
        '
        Me.txtArtSubgenus.AccessibleDescription = "Wissenschaftlicher Name mit Untergattung; die Schaltflaeche schlaegt ihn vor."
        Me.txtArtSubgenus.AccessibleName = "Art mit Untergattung"
        Me.txtArtSubgenus.Location = New System.Drawing.Point(150, 82)
        Me.txtArtSubgenus.MaxLength = 255
        Me.txtArtSubgenus.Name = "txtArtSubgenus"
        Me.txtArtSubgenus.SelectOnFocus = True
        Me.txtArtSubgenus.Size = New System.Drawing.Size(255, 22)
        Me.txtArtSubgenus.TabIndex = 2
        Me.txtArtSubgenus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.MemoFeld
        Me.txtArtSubgenus.IsButtonVisible = True
        '
        'txtAutor
        '
        Me.txtAutor.AccessibleDescription = "Autor der Erstbeschreibung."
        Me.txtAutor.AccessibleName = "Autor"
        Me.txtAutor.Location = New System.Drawing.Point(150, 108)
        Me.txtAutor.MaxLength = 255
        Me.txtAutor.Name = "txtAutor"
        Me.txtAutor.SelectOnFocus = True
        Me.txtAutor.Size = New System.Drawing.Size(255, 22)
        Me.txtAutor.TabIndex = 3
        '
        'txtArtDeutsch
        '
        Me.txtArtDeutsch.AccessibleDescription = "Deutscher Name der Art; die Schaltflaeche schlaegt ihn vor."
        Me.txtArtDeutsch.AccessibleName = "Art Deutsch"
        Me.txtArtDeutsch.Location = New System.Drawing.Point(150, 134)
        Me.txtArtDeutsch.MaxLength = 255
        Me.txtArtDeutsch.Name = "txtArtDeutsch"
        Me.txtArtDeutsch.SelectOnFocus = True
        Me.txtArtDeutsch.Size = New System.Drawing.Size(255, 22)
        Me.txtArtDeutsch.TabIndex = 4
        Me.txtArtDeutsch.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.MemoFeld
        Me.txtArtDeutsch.IsButtonVisible = True
        '
        'txtArtKuerzel
        '
        Me.txtArtKuerzel.AccessibleDescription = "Kuerzel der Art."
        Me.txtArtKuerzel.AccessibleName = "Art Kürzel"
        Me.txtArtKuerzel.Location = New System.Drawing.Point(150, 160)
        Me.txtArtKuerzel.MaxLength = 255
        Me.txtArtKuerzel.Name = "txtArtKuerzel"
        Me.txtArtKuerzel.SelectOnFocus = True
        Me.txtArtKuerzel.Size = New System.Drawing.Size(255, 22)
        Me.txtArtKuerzel.TabIndex = 5
        '
        'txtSecundum
        '
        Me.txtSecundum.AccessibleDescription = "Quelle, nach der die Art gefuehrt wird."
        Me.txtSecundum.AccessibleName = "Secundum"
        Me.txtSecundum.Location = New System.Drawing.Point(150, 186)
        Me.txtSecundum.Name = "txtSecundum"
        Me.txtSecundum.Size = New System.Drawing.Size(255, 22)
        Me.txtSecundum.TabIndex = 6
        '
        'txtArtenTyp
        '
        Me.txtArtenTyp.AccessibleDescription = "Typ des Taxons."
        Me.txtArtenTyp.AccessibleName = "Taxon-Typ"
        Me.txtArtenTyp.Location = New System.Drawing.Point(150, 212)
        Me.txtArtenTyp.Name = "txtArtenTyp"
        Me.txtArtenTyp.Size = New System.Drawing.Size(255, 22)
        Me.txtArtenTyp.TabIndex = 7
        '
        'txtTaxaStatus
        '
        Me.txtTaxaStatus.AccessibleDescription = "Status des Taxons."
        Me.txtTaxaStatus.AccessibleName = "Taxon-Status"
        Me.txtTaxaStatus.Location = New System.Drawing.Point(150, 238)
        Me.txtTaxaStatus.Name = "txtTaxaStatus"
        Me.txtTaxaStatus.Size = New System.Drawing.Size(255, 22)
        Me.txtTaxaStatus.TabIndex = 8
        '
        'PropertyGrid
        '
        Me.PropertyGrid.AccessibleDescription = "Kennungen, Kategorie und Artengruppe der Art."
        Me.PropertyGrid.AccessibleName = "Kennungen"
        Me.PropertyGrid.Location = New System.Drawing.Point(416, 30)
        Me.PropertyGrid.Name = "PropertyGrid"
        Me.PropertyGrid.Size = New System.Drawing.Size(392, 237)
        Me.PropertyGrid.TabIndex = 9
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpLinks, Me.itemPropertyGrid})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(821, 279)
        Me.Root.Text = "Allgemeine Daten"
        '
        'grpLinks
        '
        Me.grpLinks.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpLinks.GroupBordersVisible = False
        Me.grpLinks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPfad, Me.itemArtWissenschaftlich, Me.itemArtSubgenus, Me.itemAutor, Me.itemArtDeutsch, Me.itemArtKuerzel, Me.itemSecundum, Me.itemArtenTyp, Me.itemTaxaStatus, Me.spaceLinks})
        Me.grpLinks.Location = New System.Drawing.Point(0, 0)
        Me.grpLinks.Name = "grpLinks"
        Me.grpLinks.Size = New System.Drawing.Size(400, 249)
        Me.grpLinks.TextVisible = False
        '
        'itemPfad
        '
        Me.itemPfad.Control = Me.txtPfad
        Me.itemPfad.Location = New System.Drawing.Point(0, 0)
        Me.itemPfad.Name = "itemPfad"
        Me.itemPfad.Size = New System.Drawing.Size(400, 26)
        Me.itemPfad.Text = "&Pfad"
        '
        'itemArtWissenschaftlich
        '
        Me.itemArtWissenschaftlich.Control = Me.txtArtWissenschaftlich
        Me.itemArtWissenschaftlich.Location = New System.Drawing.Point(0, 26)
        Me.itemArtWissenschaftlich.Name = "itemArtWissenschaftlich"
        Me.itemArtWissenschaftlich.Size = New System.Drawing.Size(400, 26)
        Me.itemArtWissenschaftlich.Text = "Art &Wissenschaftlich"
        '
        'itemArtSubgenus
        '
        Me.itemArtSubgenus.Control = Me.txtArtSubgenus
        Me.itemArtSubgenus.Location = New System.Drawing.Point(0, 52)
        Me.itemArtSubgenus.Name = "itemArtSubgenus"
        Me.itemArtSubgenus.Size = New System.Drawing.Size(400, 26)
        Me.itemArtSubgenus.Text = "Art mit &Untergattung"
        '
        'itemAutor
        '
        Me.itemAutor.Control = Me.txtAutor
        Me.itemAutor.Location = New System.Drawing.Point(0, 78)
        Me.itemAutor.Name = "itemAutor"
        Me.itemAutor.Size = New System.Drawing.Size(400, 26)
        Me.itemAutor.Text = "&Autor"
        '
        'itemArtDeutsch
        '
        Me.itemArtDeutsch.Control = Me.txtArtDeutsch
        Me.itemArtDeutsch.Location = New System.Drawing.Point(0, 104)
        Me.itemArtDeutsch.Name = "itemArtDeutsch"
        Me.itemArtDeutsch.Size = New System.Drawing.Size(400, 26)
        Me.itemArtDeutsch.Text = "Art &Deutsch"
        '
        'itemArtKuerzel
        '
        Me.itemArtKuerzel.Control = Me.txtArtKuerzel
        Me.itemArtKuerzel.Location = New System.Drawing.Point(0, 130)
        Me.itemArtKuerzel.Name = "itemArtKuerzel"
        Me.itemArtKuerzel.Size = New System.Drawing.Size(400, 26)
        Me.itemArtKuerzel.Text = "Art &Kürzel"
        '
        'itemSecundum
        '
        Me.itemSecundum.Control = Me.txtSecundum
        Me.itemSecundum.Location = New System.Drawing.Point(0, 156)
        Me.itemSecundum.Name = "itemSecundum"
        Me.itemSecundum.Size = New System.Drawing.Size(400, 26)
        Me.itemSecundum.Text = "&Secundum"
        '
        'itemArtenTyp
        '
        Me.itemArtenTyp.Control = Me.txtArtenTyp
        Me.itemArtenTyp.Location = New System.Drawing.Point(0, 182)
        Me.itemArtenTyp.Name = "itemArtenTyp"
        Me.itemArtenTyp.Size = New System.Drawing.Size(400, 26)
        Me.itemArtenTyp.Text = "&Taxon-Typ"
        '
        'itemTaxaStatus
        '
        Me.itemTaxaStatus.Control = Me.txtTaxaStatus
        Me.itemTaxaStatus.Location = New System.Drawing.Point(0, 208)
        Me.itemTaxaStatus.Name = "itemTaxaStatus"
        Me.itemTaxaStatus.Size = New System.Drawing.Size(400, 26)
        Me.itemTaxaStatus.Text = "Taxon-S&tatus"
        '
        'spaceLinks
        '
        Me.spaceLinks.AllowHotTrack = False
        Me.spaceLinks.Location = New System.Drawing.Point(0, 234)
        Me.spaceLinks.Name = "spaceLinks"
        Me.spaceLinks.Size = New System.Drawing.Size(400, 15)
        '
        'itemPropertyGrid
        '
        Me.itemPropertyGrid.Control = Me.PropertyGrid
        Me.itemPropertyGrid.Location = New System.Drawing.Point(400, 0)
        Me.itemPropertyGrid.Name = "itemPropertyGrid"
        Me.itemPropertyGrid.Size = New System.Drawing.Size(401, 249)
        Me.itemPropertyGrid.TextVisible = False
        '
        'ctlReferenzEditArtAllgemein
        '
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlReferenzEditArtAllgemein"
        Me.Size = New System.Drawing.Size(821, 279)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPfad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtWissenschaftlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtSubgenus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtDeutsch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSecundum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtenTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTaxaStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPropertyGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtPfad As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtWissenschaftlich As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtArtSubgenus As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtArtDeutsch As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtArtKuerzel As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtSecundum As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtArtenTyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtTaxaStatus As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents PropertyGrid As NORNERIO.Standard.Controls.DevEx.PropertyGrid
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpLinks As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemPfad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtWissenschaftlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtSubgenus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAutor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtDeutsch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtKuerzel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSecundum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtenTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTaxaStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceLinks As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemPropertyGrid As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
