Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Monitoring_Wolf_Genetik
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
        Me.txtStatusGenetikprobe = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGenetikprobe = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGenetikID = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtProtokollNr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahlProben = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtKoerperstellen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtIndividuum = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtHaplotyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtVater = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtMutter = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtErgebnis = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemStatusGenetikprobe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGenetikprobe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGenetikID = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemProtokollNr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahlProben = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKoerperstellen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemIndividuum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHaplotyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVater = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMutter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemErgebnis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStatusGenetikprobe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGenetikprobe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGenetikID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemProtokollNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlProben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKoerperstellen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIndividuum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHaplotyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVater, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMutter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemErgebnis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtStatusGenetikprobe)
        Me.LayoutMain.Controls.Add(Me.txtGenetikprobe)
        Me.LayoutMain.Controls.Add(Me.txtGenetikID)
        Me.LayoutMain.Controls.Add(Me.txtProtokollNr)
        Me.LayoutMain.Controls.Add(Me.txtAnzahlProben)
        Me.LayoutMain.Controls.Add(Me.txtKoerperstellen)
        Me.LayoutMain.Controls.Add(Me.txtIndividuum)
        Me.LayoutMain.Controls.Add(Me.txtHaplotyp)
        Me.LayoutMain.Controls.Add(Me.txtVater)
        Me.LayoutMain.Controls.Add(Me.txtMutter)
        Me.LayoutMain.Controls.Add(Me.txtErgebnis)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(664, 231)
        Me.LayoutMain.TabIndex = 0
        '
        'txtStatusGenetikprobe
        '
        Me.txtStatusGenetikprobe.AccessibleDescription = "Bearbeitungsstand der Genetikprobe"
        Me.txtStatusGenetikprobe.AccessibleName = "Status Genetikprobe"
        Me.txtStatusGenetikprobe.ButtonToolTip = "Status auswählen"
        Me.txtStatusGenetikprobe.IsSorted = False
        Me.txtStatusGenetikprobe.Name = "txtStatusGenetikprobe"
        Me.txtStatusGenetikprobe.TabIndex = 0
        Me.txtStatusGenetikprobe.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtGenetikprobe
        '
        Me.txtGenetikprobe.AccessibleDescription = "Material der Genetikprobe"
        Me.txtGenetikprobe.AccessibleName = "Material"
        Me.txtGenetikprobe.ButtonToolTip = "Material auswählen"
        Me.txtGenetikprobe.IsSorted = False
        Me.txtGenetikprobe.Name = "txtGenetikprobe"
        Me.txtGenetikprobe.TabIndex = 1
        Me.txtGenetikprobe.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtGenetikID
        '
        Me.txtGenetikID.AccessibleDescription = "Kennung der Genetikprobe"
        Me.txtGenetikID.AccessibleName = "Genetik-ID"
        Me.txtGenetikID.IsButtonVisible = False
        Me.txtGenetikID.IsSorted = False
        Me.txtGenetikID.MaxLength = 4000
        Me.txtGenetikID.Name = "txtGenetikID"
        Me.txtGenetikID.TabIndex = 2
        Me.txtGenetikID.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtProtokollNr
        '
        Me.txtProtokollNr.AccessibleDescription = "Nummer des Laborprotokolls"
        Me.txtProtokollNr.AccessibleName = "Protokoll-Nr."
        Me.txtProtokollNr.IsButtonVisible = False
        Me.txtProtokollNr.IsSorted = False
        Me.txtProtokollNr.MaxLength = 4000
        Me.txtProtokollNr.Name = "txtProtokollNr"
        Me.txtProtokollNr.TabIndex = 3
        Me.txtProtokollNr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtAnzahlProben
        '
        Me.txtAnzahlProben.AccessibleDescription = "Anzahl der genommenen Proben"
        Me.txtAnzahlProben.AccessibleName = "Anzahl Proben"
        Me.txtAnzahlProben.AllowedChars = "0123456789"
        Me.txtAnzahlProben.IsButtonVisible = False
        Me.txtAnzahlProben.IsSorted = False
        Me.txtAnzahlProben.Name = "txtAnzahlProben"
        Me.txtAnzahlProben.TabIndex = 4
        Me.txtAnzahlProben.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtKoerperstellen
        '
        Me.txtKoerperstellen.AccessibleDescription = "Körperstellen, an denen Proben genommen wurden"
        Me.txtKoerperstellen.AccessibleName = "Körperstellen"
        Me.txtKoerperstellen.IsButtonVisible = False
        Me.txtKoerperstellen.IsSorted = False
        Me.txtKoerperstellen.MaxLength = 4000
        Me.txtKoerperstellen.Name = "txtKoerperstellen"
        Me.txtKoerperstellen.TabIndex = 5
        Me.txtKoerperstellen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtIndividuum
        '
        Me.txtIndividuum.AccessibleDescription = "Kennung des nachgewiesenen Individuums"
        Me.txtIndividuum.AccessibleName = "Individuum"
        Me.txtIndividuum.IsButtonVisible = False
        Me.txtIndividuum.IsSorted = False
        Me.txtIndividuum.MaxLength = 4000
        Me.txtIndividuum.Name = "txtIndividuum"
        Me.txtIndividuum.TabIndex = 6
        Me.txtIndividuum.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtHaplotyp
        '
        Me.txtHaplotyp.AccessibleDescription = "Haplotyp des nachgewiesenen Individuums"
        Me.txtHaplotyp.AccessibleName = "Haplo-Typ"
        Me.txtHaplotyp.ButtonToolTip = "Haplotyp auswählen"
        Me.txtHaplotyp.IsSorted = False
        Me.txtHaplotyp.Name = "txtHaplotyp"
        Me.txtHaplotyp.TabIndex = 7
        Me.txtHaplotyp.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtVater
        '
        Me.txtVater.AccessibleDescription = "Kennung des Vatertiers"
        Me.txtVater.AccessibleName = "Elterntier: Vater"
        Me.txtVater.IsButtonVisible = False
        Me.txtVater.IsSorted = False
        Me.txtVater.MaxLength = 4000
        Me.txtVater.Name = "txtVater"
        Me.txtVater.TabIndex = 8
        Me.txtVater.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtMutter
        '
        Me.txtMutter.AccessibleDescription = "Kennung des Muttertiers"
        Me.txtMutter.AccessibleName = "Elterntier: Mutter"
        Me.txtMutter.IsButtonVisible = False
        Me.txtMutter.IsSorted = False
        Me.txtMutter.MaxLength = 4000
        Me.txtMutter.Name = "txtMutter"
        Me.txtMutter.TabIndex = 9
        Me.txtMutter.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtErgebnis
        '
        Me.txtErgebnis.AccessibleDescription = "Ergebnis der genetischen Untersuchung"
        Me.txtErgebnis.AccessibleName = "Ergebnis"
        Me.txtErgebnis.IsButtonVisible = False
        Me.txtErgebnis.IsSorted = False
        Me.txtErgebnis.MaxLength = 4000
        Me.txtErgebnis.Name = "txtErgebnis"
        Me.txtErgebnis.TabIndex = 10
        Me.txtErgebnis.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Bemerkung zur Genetik; mehrzeilig"
        Me.txtBemerkung.AccessibleName = "Bemerkung Genetik"
        Me.txtBemerkung.IsButtonVisible = False
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.IsSorted = False
        Me.txtBemerkung.MaxLength = 4000
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.TabIndex = 11
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemStatusGenetikprobe, Me.itemGenetikprobe, Me.itemGenetikID, Me.itemProtokollNr, Me.itemAnzahlProben, Me.itemKoerperstellen, Me.itemIndividuum, Me.itemHaplotyp, Me.itemVater, Me.itemMutter, Me.itemErgebnis, Me.itemBemerkung})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(664, 231)
        Me.Root.TextVisible = False
        '
        'itemStatusGenetikprobe
        '
        Me.itemStatusGenetikprobe.Control = Me.txtStatusGenetikprobe
        Me.itemStatusGenetikprobe.Location = New System.Drawing.Point(0, 0)
        Me.itemStatusGenetikprobe.Name = "itemStatusGenetikprobe"
        Me.itemStatusGenetikprobe.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemStatusGenetikprobe.OptionsTableLayoutItem.RowIndex = 0
        Me.itemStatusGenetikprobe.Size = New System.Drawing.Size(332, 24)
        Me.itemStatusGenetikprobe.Text = "Status Genetikprobe"
        '
        'itemGenetikprobe
        '
        Me.itemGenetikprobe.Control = Me.txtGenetikprobe
        Me.itemGenetikprobe.Location = New System.Drawing.Point(332, 0)
        Me.itemGenetikprobe.Name = "itemGenetikprobe"
        Me.itemGenetikprobe.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemGenetikprobe.OptionsTableLayoutItem.RowIndex = 0
        Me.itemGenetikprobe.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemGenetikprobe.Size = New System.Drawing.Size(332, 24)
        Me.itemGenetikprobe.Text = "Material"
        '
        'itemGenetikID
        '
        Me.itemGenetikID.Control = Me.txtGenetikID
        Me.itemGenetikID.Location = New System.Drawing.Point(0, 24)
        Me.itemGenetikID.Name = "itemGenetikID"
        Me.itemGenetikID.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemGenetikID.OptionsTableLayoutItem.RowIndex = 1
        Me.itemGenetikID.Size = New System.Drawing.Size(332, 24)
        Me.itemGenetikID.Text = "Genetik-ID"
        '
        'itemProtokollNr
        '
        Me.itemProtokollNr.Control = Me.txtProtokollNr
        Me.itemProtokollNr.Location = New System.Drawing.Point(332, 24)
        Me.itemProtokollNr.Name = "itemProtokollNr"
        Me.itemProtokollNr.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemProtokollNr.OptionsTableLayoutItem.RowIndex = 1
        Me.itemProtokollNr.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemProtokollNr.Size = New System.Drawing.Size(332, 24)
        Me.itemProtokollNr.Text = "Protokoll-Nr."
        '
        'itemAnzahlProben
        '
        Me.itemAnzahlProben.Control = Me.txtAnzahlProben
        Me.itemAnzahlProben.Location = New System.Drawing.Point(0, 48)
        Me.itemAnzahlProben.Name = "itemAnzahlProben"
        Me.itemAnzahlProben.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemAnzahlProben.OptionsTableLayoutItem.RowIndex = 2
        Me.itemAnzahlProben.Size = New System.Drawing.Size(332, 24)
        Me.itemAnzahlProben.Text = "Anzahl Proben"
        '
        'itemKoerperstellen
        '
        Me.itemKoerperstellen.Control = Me.txtKoerperstellen
        Me.itemKoerperstellen.Location = New System.Drawing.Point(332, 48)
        Me.itemKoerperstellen.Name = "itemKoerperstellen"
        Me.itemKoerperstellen.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemKoerperstellen.OptionsTableLayoutItem.RowIndex = 2
        Me.itemKoerperstellen.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemKoerperstellen.Size = New System.Drawing.Size(332, 24)
        Me.itemKoerperstellen.Text = "Körperstellen"
        '
        'itemIndividuum
        '
        Me.itemIndividuum.Control = Me.txtIndividuum
        Me.itemIndividuum.Location = New System.Drawing.Point(0, 72)
        Me.itemIndividuum.Name = "itemIndividuum"
        Me.itemIndividuum.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemIndividuum.OptionsTableLayoutItem.RowIndex = 3
        Me.itemIndividuum.Size = New System.Drawing.Size(332, 24)
        Me.itemIndividuum.Text = "Individuum"
        '
        'itemHaplotyp
        '
        Me.itemHaplotyp.Control = Me.txtHaplotyp
        Me.itemHaplotyp.Location = New System.Drawing.Point(332, 72)
        Me.itemHaplotyp.Name = "itemHaplotyp"
        Me.itemHaplotyp.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemHaplotyp.OptionsTableLayoutItem.RowIndex = 3
        Me.itemHaplotyp.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemHaplotyp.Size = New System.Drawing.Size(332, 24)
        Me.itemHaplotyp.Text = "Haplo-Typ"
        '
        'itemVater
        '
        Me.itemVater.Control = Me.txtVater
        Me.itemVater.Location = New System.Drawing.Point(0, 96)
        Me.itemVater.Name = "itemVater"
        Me.itemVater.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemVater.OptionsTableLayoutItem.RowIndex = 4
        Me.itemVater.Size = New System.Drawing.Size(332, 24)
        Me.itemVater.Text = "Elterntier: Vater"
        '
        'itemMutter
        '
        Me.itemMutter.Control = Me.txtMutter
        Me.itemMutter.Location = New System.Drawing.Point(332, 96)
        Me.itemMutter.Name = "itemMutter"
        Me.itemMutter.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemMutter.OptionsTableLayoutItem.RowIndex = 4
        Me.itemMutter.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemMutter.Size = New System.Drawing.Size(332, 24)
        Me.itemMutter.Text = "Elterntier: Mutter"
        '
        'itemErgebnis
        '
        Me.itemErgebnis.Control = Me.txtErgebnis
        Me.itemErgebnis.Location = New System.Drawing.Point(0, 120)
        Me.itemErgebnis.Name = "itemErgebnis"
        Me.itemErgebnis.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemErgebnis.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemErgebnis.OptionsTableLayoutItem.RowIndex = 5
        Me.itemErgebnis.Size = New System.Drawing.Size(664, 24)
        Me.itemErgebnis.Text = "Ergebnis"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 144)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemBemerkung.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemBemerkung.OptionsTableLayoutItem.RowIndex = 6
        Me.itemBemerkung.Size = New System.Drawing.Size(664, 87)
        Me.itemBemerkung.Text = "Bemerkung Genetik"
        '
        'Monitoring_Wolf_Genetik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Monitoring_Wolf_Genetik"
        Me.Size = New System.Drawing.Size(664, 231)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStatusGenetikprobe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGenetikprobe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGenetikID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemProtokollNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlProben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKoerperstellen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIndividuum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHaplotyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVater, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMutter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemErgebnis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtStatusGenetikprobe As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtGenetikprobe As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtGenetikID As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtProtokollNr As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtAnzahlProben As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtKoerperstellen As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtIndividuum As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtHaplotyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtVater As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtMutter As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtErgebnis As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemStatusGenetikprobe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGenetikprobe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGenetikID As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemProtokollNr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahlProben As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKoerperstellen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemIndividuum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHaplotyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVater As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMutter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemErgebnis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
