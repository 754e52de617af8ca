Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzmodule_Daten_Fische_Standard
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtNummer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtHierarchie = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtGewaesser = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtProbestrecke = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtDatum = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtAnlass = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtDurchfuehrender = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtErfassungskategorie = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBewirtschaftungsart = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.itemNummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHierarchie = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGewaesser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemProbestrecke = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnlass = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDurchfuehrender = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemErfassungskategorie = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBewirtschaftungsart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.itemNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHierarchie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGewaesser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemProbestrecke, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnlass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDurchfuehrender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemErfassungskategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBewirtschaftungsart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtNummer)
        Me.LayoutMain.Controls.Add(Me.txtHierarchie)
        Me.LayoutMain.Controls.Add(Me.txtGewaesser)
        Me.LayoutMain.Controls.Add(Me.txtProbestrecke)
        Me.LayoutMain.Controls.Add(Me.txtDatum)
        Me.LayoutMain.Controls.Add(Me.txtAnlass)
        Me.LayoutMain.Controls.Add(Me.txtDurchfuehrender)
        Me.LayoutMain.Controls.Add(Me.txtErfassungskategorie)
        Me.LayoutMain.Controls.Add(Me.txtBewirtschaftungsart)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(666, 231)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtNummer
        '
        Me.txtNummer.AccessibleDescription = "Nummer der Probestelle; nur zur Anzeige."
        Me.txtNummer.AccessibleName = "Probestellen-Nr."
        Me.txtNummer.IsReadOnly = True
        Me.txtNummer.Location = New System.Drawing.Point(114, 12)
        Me.txtNummer.MaxLength = 32767
        Me.txtNummer.Name = "txtNummer"
        Me.txtNummer.Size = New System.Drawing.Size(536, 21)
        Me.txtNummer.TabIndex = 0
        '
        'txtHierarchie
        '
        Me.txtHierarchie.AccessibleDescription = "Pfad der Probestelle in der Ortshierarchie; nur zur Anzeige."
        Me.txtHierarchie.AccessibleName = "Hierarchie"
        Me.txtHierarchie.IsReadOnly = True
        Me.txtHierarchie.Location = New System.Drawing.Point(114, 37)
        Me.txtHierarchie.MaxLength = 32767
        Me.txtHierarchie.Name = "txtHierarchie"
        Me.txtHierarchie.Size = New System.Drawing.Size(536, 21)
        Me.txtHierarchie.TabIndex = 1
        '
        'txtGewaesser
        '
        Me.txtGewaesser.AccessibleDescription = "Gewässer der Probestelle; nur zur Anzeige."
        Me.txtGewaesser.AccessibleName = "Gewässer"
        Me.txtGewaesser.IsReadOnly = True
        Me.txtGewaesser.Location = New System.Drawing.Point(114, 62)
        Me.txtGewaesser.MaxLength = 32767
        Me.txtGewaesser.Name = "txtGewaesser"
        Me.txtGewaesser.Size = New System.Drawing.Size(536, 21)
        Me.txtGewaesser.TabIndex = 2
        '
        'txtProbestrecke
        '
        Me.txtProbestrecke.AccessibleDescription = "Bezeichnung der Probestrecke; nur zur Anzeige."
        Me.txtProbestrecke.AccessibleName = "Probestrecke"
        Me.txtProbestrecke.IsReadOnly = True
        Me.txtProbestrecke.Location = New System.Drawing.Point(114, 87)
        Me.txtProbestrecke.MaxLength = 32767
        Me.txtProbestrecke.Name = "txtProbestrecke"
        Me.txtProbestrecke.Size = New System.Drawing.Size(536, 21)
        Me.txtProbestrecke.TabIndex = 3
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleDescription = "Datum der Befischung; nur zur Anzeige."
        Me.txtDatum.AccessibleName = "Datum"
        Me.txtDatum.IsReadOnly = True
        Me.txtDatum.Location = New System.Drawing.Point(114, 112)
        Me.txtDatum.MaxLength = 32767
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(536, 21)
        Me.txtDatum.TabIndex = 4
        '
        'txtAnlass
        '
        Me.txtAnlass.AccessibleDescription = "Anlass der Befischung aus den Aufnahmedetails; nur zur Anzeige."
        Me.txtAnlass.AccessibleName = "Anlass der Befischung"
        Me.txtAnlass.IsReadOnly = True
        Me.txtAnlass.Location = New System.Drawing.Point(114, 137)
        Me.txtAnlass.MaxLength = 32767
        Me.txtAnlass.Name = "txtAnlass"
        Me.txtAnlass.Size = New System.Drawing.Size(536, 21)
        Me.txtAnlass.TabIndex = 5
        '
        'txtDurchfuehrender
        '
        Me.txtDurchfuehrender.AccessibleDescription = "Durchführender der Befischung; nur zur Anzeige."
        Me.txtDurchfuehrender.AccessibleName = "Durchführender"
        Me.txtDurchfuehrender.IsReadOnly = True
        Me.txtDurchfuehrender.Location = New System.Drawing.Point(114, 162)
        Me.txtDurchfuehrender.MaxLength = 32767
        Me.txtDurchfuehrender.Name = "txtDurchfuehrender"
        Me.txtDurchfuehrender.Size = New System.Drawing.Size(536, 21)
        Me.txtDurchfuehrender.TabIndex = 6
        '
        'txtErfassungskategorie
        '
        Me.txtErfassungskategorie.AccessibleDescription = "Erfassungskategorie aus den Aufnahmedetails; nur zur Anzeige."
        Me.txtErfassungskategorie.AccessibleName = "Erfassungskategorie"
        Me.txtErfassungskategorie.IsReadOnly = True
        Me.txtErfassungskategorie.Location = New System.Drawing.Point(114, 187)
        Me.txtErfassungskategorie.MaxLength = 32767
        Me.txtErfassungskategorie.Name = "txtErfassungskategorie"
        Me.txtErfassungskategorie.Size = New System.Drawing.Size(536, 21)
        Me.txtErfassungskategorie.TabIndex = 7
        '
        'txtBewirtschaftungsart
        '
        Me.txtBewirtschaftungsart.AccessibleDescription = "Bewirtschaftungsart aus den Aufnahmedetails; nur zur Anzeige."
        Me.txtBewirtschaftungsart.AccessibleName = "Bewirtschaftungsart"
        Me.txtBewirtschaftungsart.IsReadOnly = True
        Me.txtBewirtschaftungsart.Location = New System.Drawing.Point(114, 212)
        Me.txtBewirtschaftungsart.MaxLength = 32767
        Me.txtBewirtschaftungsart.Name = "txtBewirtschaftungsart"
        Me.txtBewirtschaftungsart.Size = New System.Drawing.Size(536, 21)
        Me.txtBewirtschaftungsart.TabIndex = 8
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNummer, Me.itemHierarchie, Me.itemGewaesser, Me.itemProbestrecke, Me.itemDatum, Me.itemAnlass, Me.itemDurchfuehrender, Me.itemErfassungskategorie, Me.itemBewirtschaftungsart, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(666, 231)
        Me.Root.TextVisible = False
        '
        'itemNummer
        '
        Me.itemNummer.Control = Me.txtNummer
        Me.itemNummer.Location = New System.Drawing.Point(0, 0)
        Me.itemNummer.Name = "itemNummer"
        Me.itemNummer.Size = New System.Drawing.Size(646, 25)
        Me.itemNummer.Text = "Probestellen-Nr."
        '
        'itemHierarchie
        '
        Me.itemHierarchie.Control = Me.txtHierarchie
        Me.itemHierarchie.Location = New System.Drawing.Point(0, 25)
        Me.itemHierarchie.Name = "itemHierarchie"
        Me.itemHierarchie.Size = New System.Drawing.Size(646, 25)
        Me.itemHierarchie.Text = "Hierarchie"
        '
        'itemGewaesser
        '
        Me.itemGewaesser.Control = Me.txtGewaesser
        Me.itemGewaesser.Location = New System.Drawing.Point(0, 50)
        Me.itemGewaesser.Name = "itemGewaesser"
        Me.itemGewaesser.Size = New System.Drawing.Size(646, 25)
        Me.itemGewaesser.Text = "Gewässer"
        '
        'itemProbestrecke
        '
        Me.itemProbestrecke.Control = Me.txtProbestrecke
        Me.itemProbestrecke.Location = New System.Drawing.Point(0, 75)
        Me.itemProbestrecke.Name = "itemProbestrecke"
        Me.itemProbestrecke.Size = New System.Drawing.Size(646, 25)
        Me.itemProbestrecke.Text = "Probestrecke"
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.txtDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 100)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.Size = New System.Drawing.Size(646, 25)
        Me.itemDatum.Text = "Datum"
        '
        'itemAnlass
        '
        Me.itemAnlass.Control = Me.txtAnlass
        Me.itemAnlass.Location = New System.Drawing.Point(0, 125)
        Me.itemAnlass.Name = "itemAnlass"
        Me.itemAnlass.Size = New System.Drawing.Size(646, 25)
        Me.itemAnlass.Text = "Anlass der Befischung"
        '
        'itemDurchfuehrender
        '
        Me.itemDurchfuehrender.Control = Me.txtDurchfuehrender
        Me.itemDurchfuehrender.Location = New System.Drawing.Point(0, 150)
        Me.itemDurchfuehrender.Name = "itemDurchfuehrender"
        Me.itemDurchfuehrender.Size = New System.Drawing.Size(646, 25)
        Me.itemDurchfuehrender.Text = "Durchführender"
        '
        'itemErfassungskategorie
        '
        Me.itemErfassungskategorie.Control = Me.txtErfassungskategorie
        Me.itemErfassungskategorie.Location = New System.Drawing.Point(0, 175)
        Me.itemErfassungskategorie.Name = "itemErfassungskategorie"
        Me.itemErfassungskategorie.Size = New System.Drawing.Size(646, 25)
        Me.itemErfassungskategorie.Text = "Erfassungskategorie"
        '
        'itemBewirtschaftungsart
        '
        Me.itemBewirtschaftungsart.Control = Me.txtBewirtschaftungsart
        Me.itemBewirtschaftungsart.Location = New System.Drawing.Point(0, 200)
        Me.itemBewirtschaftungsart.Name = "itemBewirtschaftungsart"
        Me.itemBewirtschaftungsart.Size = New System.Drawing.Size(646, 25)
        Me.itemBewirtschaftungsart.Text = "Bewirtschaftungsart"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 225)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(646, 10)
        '
        'Zusatzmodule_Daten_Fische_Standard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Zusatzmodule_Daten_Fische_Standard"
        Me.Size = New System.Drawing.Size(666, 231)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.itemNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHierarchie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGewaesser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemProbestrecke, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnlass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDurchfuehrender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemErfassungskategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBewirtschaftungsart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtNummer As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemNummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtHierarchie As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemHierarchie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtGewaesser As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGewaesser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtProbestrecke As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemProbestrecke As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDatum As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAnlass As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemAnlass As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDurchfuehrender As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemDurchfuehrender As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtErfassungskategorie As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemErfassungskategorie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBewirtschaftungsart As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemBewirtschaftungsart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
End Class
End Namespace
