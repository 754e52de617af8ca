Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzmodule_Daten_Grossvoegel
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
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtRegion = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMTB = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBetreuer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMTB = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBetreuer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBetreuer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.txtRegion)
        Me.LayoutMain.Controls.Add(Me.txtMTB)
        Me.LayoutMain.Controls.Add(Me.txtBetreuer)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(666, 214)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Bezeichnung des Horstes; nur zur Anzeige."
        Me.txtOrtsbezeichnung.AccessibleName = "Fundort"
        Me.txtOrtsbezeichnung.IsReadOnly = True
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(114, 12)
        Me.txtOrtsbezeichnung.MaxLength = 32767
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(536, 21)
        Me.txtOrtsbezeichnung.TabIndex = 0
        '
        'txtRegion
        '
        Me.txtRegion.AccessibleDescription = "Region des Horstes; nur zur Anzeige."
        Me.txtRegion.AccessibleName = "Region"
        Me.txtRegion.IsReadOnly = True
        Me.txtRegion.Location = New System.Drawing.Point(114, 37)
        Me.txtRegion.MaxLength = 32767
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.Size = New System.Drawing.Size(536, 21)
        Me.txtRegion.TabIndex = 1
        '
        'txtMTB
        '
        Me.txtMTB.AccessibleDescription = "Messtischblatt und Quadrant des Horstes; nur zur Anzeige."
        Me.txtMTB.AccessibleName = "MTB/MTBQ"
        Me.txtMTB.IsReadOnly = True
        Me.txtMTB.Location = New System.Drawing.Point(114, 62)
        Me.txtMTB.MaxLength = 32767
        Me.txtMTB.Name = "txtMTB"
        Me.txtMTB.Size = New System.Drawing.Size(536, 21)
        Me.txtMTB.TabIndex = 2
        '
        'txtBetreuer
        '
        Me.txtBetreuer.AccessibleDescription = "Betreuer des Horstes; nur zur Anzeige."
        Me.txtBetreuer.AccessibleName = "Betreuer"
        Me.txtBetreuer.IsReadOnly = True
        Me.txtBetreuer.Location = New System.Drawing.Point(114, 87)
        Me.txtBetreuer.MaxLength = 32767
        Me.txtBetreuer.Name = "txtBetreuer"
        Me.txtBetreuer.Size = New System.Drawing.Size(536, 21)
        Me.txtBetreuer.TabIndex = 3
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Bemerkung zum Horst; nur zur Anzeige."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.IsReadOnly = True
        Me.txtBemerkung.Location = New System.Drawing.Point(114, 112)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(536, 90)
        Me.txtBemerkung.TabIndex = 4
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrtsbezeichnung, Me.itemRegion, Me.itemMTB, Me.itemBetreuer, Me.itemBemerkung})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(666, 214)
        Me.Root.TextVisible = False
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 0)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(646, 25)
        Me.itemOrtsbezeichnung.Text = "Fundort"
        '
        'itemRegion
        '
        Me.itemRegion.Control = Me.txtRegion
        Me.itemRegion.Location = New System.Drawing.Point(0, 25)
        Me.itemRegion.Name = "itemRegion"
        Me.itemRegion.Size = New System.Drawing.Size(646, 25)
        Me.itemRegion.Text = "Region"
        '
        'itemMTB
        '
        Me.itemMTB.Control = Me.txtMTB
        Me.itemMTB.Location = New System.Drawing.Point(0, 50)
        Me.itemMTB.Name = "itemMTB"
        Me.itemMTB.Size = New System.Drawing.Size(646, 25)
        Me.itemMTB.Text = "MTB/MTBQ"
        '
        'itemBetreuer
        '
        Me.itemBetreuer.Control = Me.txtBetreuer
        Me.itemBetreuer.Location = New System.Drawing.Point(0, 75)
        Me.itemBetreuer.Name = "itemBetreuer"
        Me.itemBetreuer.Size = New System.Drawing.Size(646, 25)
        Me.itemBetreuer.Text = "Betreuer"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 100)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(646, 94)
        Me.itemBemerkung.Text = "Bemerkung"
        '
        'Zusatzmodule_Daten_Grossvoegel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Zusatzmodule_Daten_Grossvoegel"
        Me.Size = New System.Drawing.Size(666, 214)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBetreuer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRegion As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMTB As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemMTB As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBetreuer As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemBetreuer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup

End Class
End Namespace
