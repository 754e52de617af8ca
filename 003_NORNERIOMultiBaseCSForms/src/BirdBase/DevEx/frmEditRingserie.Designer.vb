Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditRingserie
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

    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtGUIDRingserie = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtRingserie = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtZentrale = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMinDigits = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMaxDigits = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtDurchmesser = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtHoehe = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGUIDRingserie = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRingserie = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZentrale = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMinDigits = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMaxDigits = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDurchmesser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHoehe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtGUIDRingserie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRingserie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinDigits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxDigits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDurchmesser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHoehe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGUIDRingserie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingserie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMinDigits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMaxDigits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDurchmesser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHoehe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtGUIDRingserie)
        Me.LayoutMain.Controls.Add(Me.txtRingserie)
        Me.LayoutMain.Controls.Add(Me.txtZentrale)
        Me.LayoutMain.Controls.Add(Me.txtMinDigits)
        Me.LayoutMain.Controls.Add(Me.txtMaxDigits)
        Me.LayoutMain.Controls.Add(Me.txtDurchmesser)
        Me.LayoutMain.Controls.Add(Me.txtHoehe)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(620, 418)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtGUIDRingserie
        '
        Me.txtGUIDRingserie.AccessibleDescription = "Kennung der Ringserie. Sie wird vergeben und kann nicht geändert werden."
        Me.txtGUIDRingserie.AccessibleName = "GUID-Ringserie"
        Me.txtGUIDRingserie.IsReadOnly = True
        Me.txtGUIDRingserie.Location = New System.Drawing.Point(200, 12)
        Me.txtGUIDRingserie.MaxLength = 32767
        Me.txtGUIDRingserie.Name = "txtGUIDRingserie"
        Me.txtGUIDRingserie.Size = New System.Drawing.Size(408, 22)
        Me.txtGUIDRingserie.TabIndex = 0
        '
        'itemGUIDRingserie
        '
        Me.itemGUIDRingserie.Control = Me.txtGUIDRingserie
        Me.itemGUIDRingserie.Location = New System.Drawing.Point(0, 0)
        Me.itemGUIDRingserie.Name = "itemGUIDRingserie"
        Me.itemGUIDRingserie.Size = New System.Drawing.Size(596, 26)
        Me.itemGUIDRingserie.Text = "&GUID-Ringserie"
        '
        'txtRingserie
        '
        Me.txtRingserie.AccessibleDescription = "Kennzeichen der Ringserie."
        Me.txtRingserie.AccessibleName = "Ringserie"
        Me.txtRingserie.Location = New System.Drawing.Point(200, 38)
        Me.txtRingserie.MaxLength = 10
        Me.txtRingserie.Name = "txtRingserie"
        Me.txtRingserie.SelectOnFocus = True
        Me.txtRingserie.Size = New System.Drawing.Size(408, 22)
        Me.txtRingserie.TabIndex = 1
        '
        'itemRingserie
        '
        Me.itemRingserie.Control = Me.txtRingserie
        Me.itemRingserie.Location = New System.Drawing.Point(0, 26)
        Me.itemRingserie.Name = "itemRingserie"
        Me.itemRingserie.Size = New System.Drawing.Size(596, 26)
        Me.itemRingserie.Text = "&Ringserie"
        '
        'txtZentrale
        '
        Me.txtZentrale.AccessibleDescription = "Kennzeichen der Beringungszentrale, zu der die Serie gehört."
        Me.txtZentrale.AccessibleName = "Zentrale"
        Me.txtZentrale.Location = New System.Drawing.Point(200, 64)
        Me.txtZentrale.MaxLength = 5
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.SelectOnFocus = True
        Me.txtZentrale.Size = New System.Drawing.Size(408, 22)
        Me.txtZentrale.TabIndex = 2
        '
        'itemZentrale
        '
        Me.itemZentrale.Control = Me.txtZentrale
        Me.itemZentrale.Location = New System.Drawing.Point(0, 52)
        Me.itemZentrale.Name = "itemZentrale"
        Me.itemZentrale.Size = New System.Drawing.Size(596, 26)
        Me.itemZentrale.Text = "&Zentrale"
        '
        'txtMinDigits
        '
        Me.txtMinDigits.AccessibleDescription = "Kleinste Anzahl Stellen einer Ringnummer dieser Serie."
        Me.txtMinDigits.AccessibleName = "Stellenanzahl Minimum"
        Me.txtMinDigits.AllowedChars = "0123456789"
        Me.txtMinDigits.Location = New System.Drawing.Point(200, 90)
        Me.txtMinDigits.MaxLength = 32767
        Me.txtMinDigits.Name = "txtMinDigits"
        Me.txtMinDigits.SelectOnFocus = True
        Me.txtMinDigits.Size = New System.Drawing.Size(408, 22)
        Me.txtMinDigits.TabIndex = 3
        '
        'itemMinDigits
        '
        Me.itemMinDigits.Control = Me.txtMinDigits
        Me.itemMinDigits.Location = New System.Drawing.Point(0, 78)
        Me.itemMinDigits.Name = "itemMinDigits"
        Me.itemMinDigits.Size = New System.Drawing.Size(596, 26)
        Me.itemMinDigits.Text = "Stellenanzahl (Mi&nimum)"
        '
        'txtMaxDigits
        '
        Me.txtMaxDigits.AccessibleDescription = "Größte Anzahl Stellen einer Ringnummer dieser Serie."
        Me.txtMaxDigits.AccessibleName = "Stellenanzahl Maximum"
        Me.txtMaxDigits.AllowedChars = "0123456789"
        Me.txtMaxDigits.Location = New System.Drawing.Point(200, 116)
        Me.txtMaxDigits.MaxLength = 32767
        Me.txtMaxDigits.Name = "txtMaxDigits"
        Me.txtMaxDigits.SelectOnFocus = True
        Me.txtMaxDigits.Size = New System.Drawing.Size(408, 22)
        Me.txtMaxDigits.TabIndex = 4
        '
        'itemMaxDigits
        '
        Me.itemMaxDigits.Control = Me.txtMaxDigits
        Me.itemMaxDigits.Location = New System.Drawing.Point(0, 104)
        Me.itemMaxDigits.Name = "itemMaxDigits"
        Me.itemMaxDigits.Size = New System.Drawing.Size(596, 26)
        Me.itemMaxDigits.Text = "Stellenanzahl (Ma&ximum)"
        '
        'txtDurchmesser
        '
        Me.txtDurchmesser.AccessibleDescription = "Durchmesser der Ringe in Millimetern."
        Me.txtDurchmesser.AccessibleName = "Durchmesser"
        Me.txtDurchmesser.AllowedChars = "0123456789"
        Me.txtDurchmesser.Location = New System.Drawing.Point(200, 142)
        Me.txtDurchmesser.MaxLength = 32767
        Me.txtDurchmesser.Name = "txtDurchmesser"
        Me.txtDurchmesser.SelectOnFocus = True
        Me.txtDurchmesser.Size = New System.Drawing.Size(408, 22)
        Me.txtDurchmesser.TabIndex = 5
        '
        'itemDurchmesser
        '
        Me.itemDurchmesser.Control = Me.txtDurchmesser
        Me.itemDurchmesser.Location = New System.Drawing.Point(0, 130)
        Me.itemDurchmesser.Name = "itemDurchmesser"
        Me.itemDurchmesser.Size = New System.Drawing.Size(596, 26)
        Me.itemDurchmesser.Text = "&Durchmesser (mm)"
        '
        'txtHoehe
        '
        Me.txtHoehe.AccessibleDescription = "Höhe der Ringe in Millimetern."
        Me.txtHoehe.AccessibleName = "Höhe"
        Me.txtHoehe.AllowedChars = "0123456789"
        Me.txtHoehe.Location = New System.Drawing.Point(200, 168)
        Me.txtHoehe.MaxLength = 32767
        Me.txtHoehe.Name = "txtHoehe"
        Me.txtHoehe.SelectOnFocus = True
        Me.txtHoehe.Size = New System.Drawing.Size(408, 22)
        Me.txtHoehe.TabIndex = 6
        '
        'itemHoehe
        '
        Me.itemHoehe.Control = Me.txtHoehe
        Me.itemHoehe.Location = New System.Drawing.Point(0, 156)
        Me.itemHoehe.Name = "itemHoehe"
        Me.itemHoehe.Size = New System.Drawing.Size(596, 26)
        Me.itemHoehe.Text = "&Höhe (mm)"
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Freier Text zur Ringserie."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.Location = New System.Drawing.Point(200, 194)
        Me.txtBemerkung.MaxLength = 255
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(408, 212)
        Me.txtBemerkung.TabIndex = 7
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 182)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(596, 224)
        Me.itemBemerkung.Text = "&Bemerkung"
        Me.itemBemerkung.TextLocation = DevExpress.Utils.Locations.Top
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGUIDRingserie, Me.itemRingserie, Me.itemZentrale, Me.itemMinDigits, Me.itemMaxDigits, Me.itemDurchmesser, Me.itemHoehe, Me.itemBemerkung})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(620, 418)
        Me.Root.Text = "Ringserie"
        Me.Root.TextVisible = True
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 418)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(620, 42)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditRingserie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoAcceptButton = False
        Me.ClientSize = New System.Drawing.Size(620, 460)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditRingserie"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ringserie bearbeiten"
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHoehe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDurchmesser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMaxDigits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMinDigits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingserie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGUIDRingserie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHoehe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDurchmesser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxDigits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinDigits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRingserie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGUIDRingserie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtGUIDRingserie As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGUIDRingserie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRingserie As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRingserie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtZentrale As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemZentrale As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMinDigits As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemMinDigits As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMaxDigits As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemMaxDigits As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDurchmesser As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemDurchmesser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtHoehe As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemHoehe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
