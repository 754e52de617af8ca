Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzmodule_Daten
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtNummer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtLandschaftstyp = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtNaturraum = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtGewaesser = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtGewaessertyp = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtEinzugsgebiet = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLandschaftstyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNaturraum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGewaesser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGewaessertyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEinzugsgebiet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLandschaftstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNaturraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGewaesser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGewaessertyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEinzugsgebiet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.txtNummer)
        Me.LayoutMain.Controls.Add(Me.txtLandschaftstyp)
        Me.LayoutMain.Controls.Add(Me.txtNaturraum)
        Me.LayoutMain.Controls.Add(Me.txtGewaesser)
        Me.LayoutMain.Controls.Add(Me.txtGewaessertyp)
        Me.LayoutMain.Controls.Add(Me.txtEinzugsgebiet)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(526, 262)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Bezeichnung des Fundortes; nur zur Anzeige."
        Me.txtOrtsbezeichnung.AccessibleName = "Fundort"
        Me.txtOrtsbezeichnung.IsReadOnly = True
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(104, 12)
        Me.txtOrtsbezeichnung.MaxLength = 32767
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(410, 21)
        Me.txtOrtsbezeichnung.TabIndex = 0
        '
        'txtNummer
        '
        Me.txtNummer.AccessibleDescription = "Nummer des Fundortes; nur zur Anzeige."
        Me.txtNummer.AccessibleName = "Nummer"
        Me.txtNummer.IsReadOnly = True
        Me.txtNummer.Location = New System.Drawing.Point(104, 37)
        Me.txtNummer.MaxLength = 32767
        Me.txtNummer.Name = "txtNummer"
        Me.txtNummer.Size = New System.Drawing.Size(410, 21)
        Me.txtNummer.TabIndex = 1
        '
        'txtLandschaftstyp
        '
        Me.txtLandschaftstyp.AccessibleDescription = "Landschaftstyp des Fundortes; nur zur Anzeige."
        Me.txtLandschaftstyp.AccessibleName = "Landschaftstyp"
        Me.txtLandschaftstyp.IsReadOnly = True
        Me.txtLandschaftstyp.Location = New System.Drawing.Point(104, 62)
        Me.txtLandschaftstyp.MaxLength = 32767
        Me.txtLandschaftstyp.Name = "txtLandschaftstyp"
        Me.txtLandschaftstyp.Size = New System.Drawing.Size(410, 21)
        Me.txtLandschaftstyp.TabIndex = 2
        '
        'txtNaturraum
        '
        Me.txtNaturraum.AccessibleDescription = "Naturraum des Fundortes; nur zur Anzeige."
        Me.txtNaturraum.AccessibleName = "Naturraum"
        Me.txtNaturraum.IsReadOnly = True
        Me.txtNaturraum.Location = New System.Drawing.Point(104, 87)
        Me.txtNaturraum.MaxLength = 32767
        Me.txtNaturraum.Name = "txtNaturraum"
        Me.txtNaturraum.Size = New System.Drawing.Size(410, 21)
        Me.txtNaturraum.TabIndex = 3
        '
        'txtGewaesser
        '
        Me.txtGewaesser.AccessibleDescription = "Gewässer des Fundortes; nur zur Anzeige."
        Me.txtGewaesser.AccessibleName = "Gewässer"
        Me.txtGewaesser.IsReadOnly = True
        Me.txtGewaesser.Location = New System.Drawing.Point(104, 112)
        Me.txtGewaesser.MaxLength = 32767
        Me.txtGewaesser.Name = "txtGewaesser"
        Me.txtGewaesser.Size = New System.Drawing.Size(410, 21)
        Me.txtGewaesser.TabIndex = 4
        '
        'txtGewaessertyp
        '
        Me.txtGewaessertyp.AccessibleDescription = "Gewässertyp des Fundortes; nur zur Anzeige."
        Me.txtGewaessertyp.AccessibleName = "Gewässertyp"
        Me.txtGewaessertyp.IsReadOnly = True
        Me.txtGewaessertyp.Location = New System.Drawing.Point(104, 137)
        Me.txtGewaessertyp.MaxLength = 32767
        Me.txtGewaessertyp.Name = "txtGewaessertyp"
        Me.txtGewaessertyp.Size = New System.Drawing.Size(410, 21)
        Me.txtGewaessertyp.TabIndex = 5
        '
        'txtEinzugsgebiet
        '
        Me.txtEinzugsgebiet.AccessibleDescription = "Einzugsgebiet des Fundortes; nur zur Anzeige."
        Me.txtEinzugsgebiet.AccessibleName = "Einzugsgebiet"
        Me.txtEinzugsgebiet.IsReadOnly = True
        Me.txtEinzugsgebiet.Location = New System.Drawing.Point(104, 162)
        Me.txtEinzugsgebiet.MaxLength = 32767
        Me.txtEinzugsgebiet.Name = "txtEinzugsgebiet"
        Me.txtEinzugsgebiet.Size = New System.Drawing.Size(410, 21)
        Me.txtEinzugsgebiet.TabIndex = 6
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Bemerkung zum Fundort; nur zur Anzeige."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.IsReadOnly = True
        Me.txtBemerkung.Location = New System.Drawing.Point(104, 187)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(410, 63)
        Me.txtBemerkung.TabIndex = 7
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrtsbezeichnung, Me.itemNummer, Me.itemLandschaftstyp, Me.itemNaturraum, Me.itemGewaesser, Me.itemGewaessertyp, Me.itemEinzugsgebiet, Me.itemBemerkung})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(526, 262)
        Me.Root.TextVisible = False
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 0)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(506, 25)
        Me.itemOrtsbezeichnung.Text = "Fundort"
        '
        'itemNummer
        '
        Me.itemNummer.Control = Me.txtNummer
        Me.itemNummer.Location = New System.Drawing.Point(0, 25)
        Me.itemNummer.Name = "itemNummer"
        Me.itemNummer.Size = New System.Drawing.Size(506, 25)
        Me.itemNummer.Text = "Nummer"
        '
        'itemLandschaftstyp
        '
        Me.itemLandschaftstyp.Control = Me.txtLandschaftstyp
        Me.itemLandschaftstyp.Location = New System.Drawing.Point(0, 50)
        Me.itemLandschaftstyp.Name = "itemLandschaftstyp"
        Me.itemLandschaftstyp.Size = New System.Drawing.Size(506, 25)
        Me.itemLandschaftstyp.Text = "Landschaftstyp"
        '
        'itemNaturraum
        '
        Me.itemNaturraum.Control = Me.txtNaturraum
        Me.itemNaturraum.Location = New System.Drawing.Point(0, 75)
        Me.itemNaturraum.Name = "itemNaturraum"
        Me.itemNaturraum.Size = New System.Drawing.Size(506, 25)
        Me.itemNaturraum.Text = "Naturraum"
        '
        'itemGewaesser
        '
        Me.itemGewaesser.Control = Me.txtGewaesser
        Me.itemGewaesser.Location = New System.Drawing.Point(0, 100)
        Me.itemGewaesser.Name = "itemGewaesser"
        Me.itemGewaesser.Size = New System.Drawing.Size(506, 25)
        Me.itemGewaesser.Text = "Gewässer"
        '
        'itemGewaessertyp
        '
        Me.itemGewaessertyp.Control = Me.txtGewaessertyp
        Me.itemGewaessertyp.Location = New System.Drawing.Point(0, 125)
        Me.itemGewaessertyp.Name = "itemGewaessertyp"
        Me.itemGewaessertyp.Size = New System.Drawing.Size(506, 25)
        Me.itemGewaessertyp.Text = "Gewässertyp"
        '
        'itemEinzugsgebiet
        '
        Me.itemEinzugsgebiet.Control = Me.txtEinzugsgebiet
        Me.itemEinzugsgebiet.Location = New System.Drawing.Point(0, 150)
        Me.itemEinzugsgebiet.Name = "itemEinzugsgebiet"
        Me.itemEinzugsgebiet.Size = New System.Drawing.Size(506, 25)
        Me.itemEinzugsgebiet.Text = "Einzugsgebiet"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 175)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(506, 67)
        Me.itemBemerkung.Text = "Bemerkung"
        '
        'Zusatzmodule_Daten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Zusatzmodule_Daten"
        Me.Size = New System.Drawing.Size(526, 262)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLandschaftstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNaturraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGewaesser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGewaessertyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEinzugsgebiet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtOrtsbezeichnung As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtNummer As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtLandschaftstyp As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtNaturraum As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtGewaesser As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtGewaessertyp As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtEinzugsgebiet As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLandschaftstyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNaturraum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGewaesser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGewaessertyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEinzugsgebiet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
