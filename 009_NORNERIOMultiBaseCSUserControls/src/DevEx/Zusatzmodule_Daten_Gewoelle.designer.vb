Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzmodule_Daten_Gewoelle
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
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtDatum = New DevExpress.XtraEditors.DateEdit()
        Me.txtMonat = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBestimmer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBeutegreifer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtSammlung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMonat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeutegreifer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeutegreifer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.txtDatum)
        Me.LayoutMain.Controls.Add(Me.txtMonat)
        Me.LayoutMain.Controls.Add(Me.txtBeobachter)
        Me.LayoutMain.Controls.Add(Me.txtBestimmer)
        Me.LayoutMain.Controls.Add(Me.txtBeutegreifer)
        Me.LayoutMain.Controls.Add(Me.txtSammlung)
        Me.LayoutMain.Controls.Add(Me.txtHerkunft)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(526, 250)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Fundort der Gewölleprobe; die Schaltfläche öffnet die Ortssuche."
        Me.txtOrtsbezeichnung.AccessibleName = "Ortsbezeichnung"
        Me.txtOrtsbezeichnung.ButtonImage = NORNERIO.Standard.Controls.DevEx.Eingabe.eButtonImage.Lupe
        Me.txtOrtsbezeichnung.ButtonToolTip = "Ort suchen..."
        Me.txtOrtsbezeichnung.IsButtonVisible = True
        Me.txtOrtsbezeichnung.IsReadOnly = True
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(114, 12)
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(396, 21)
        Me.txtOrtsbezeichnung.TabIndex = 0
        Me.txtOrtsbezeichnung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleDescription = "Datum der Probe."
        Me.txtDatum.AccessibleName = "Datum"
        Me.txtDatum.EditValue = Nothing
        Me.txtDatum.Location = New System.Drawing.Point(114, 37)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Properties.AccessibleDescription = "Datum der Probe."
        Me.txtDatum.Properties.AccessibleName = "Datum"
        Me.txtDatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatum.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDatum.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatum.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatum.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatum.Properties.NullText = ""
        Me.txtDatum.Properties.ShowClear = True
        Me.txtDatum.Properties.ShowToday = True
        Me.txtDatum.Size = New System.Drawing.Size(168, 22)
        Me.txtDatum.StyleController = Me.LayoutMain
        Me.txtDatum.TabIndex = 1
        '
        'txtMonat
        '
        Me.txtMonat.AccessibleDescription = "Monat und Jahr der Probe, wenn kein genaues Datum vorliegt; nur zur Anzeige."
        Me.txtMonat.AccessibleName = "Monat/Jahr"
        Me.txtMonat.IsReadOnly = True
        Me.txtMonat.Location = New System.Drawing.Point(358, 37)
        Me.txtMonat.MaxLength = 32767
        Me.txtMonat.Name = "txtMonat"
        Me.txtMonat.Size = New System.Drawing.Size(148, 21)
        Me.txtMonat.TabIndex = 2
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleDescription = "Person, die die Probe gesammelt hat; gew\xC3\xA4hlt aus der Beobachterliste."
        Me.txtBeobachter.AccessibleName = "Sammler der Probe"
        Me.txtBeobachter.ButtonToolTip = "Sammler der Probe auswählen..."
        Me.txtBeobachter.IsResetTextOnValidate = True
        Me.txtBeobachter.Location = New System.Drawing.Point(114, 62)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.SearchInText = True
        Me.txtBeobachter.SearchInValueMember = True
        Me.txtBeobachter.Size = New System.Drawing.Size(396, 22)
        Me.txtBeobachter.TabIndex = 3
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtBestimmer
        '
        Me.txtBestimmer.AccessibleDescription = "Person, die die Beutetiere bestimmt hat; gew\xC3\xA4hlt aus der Beobachterliste."
        Me.txtBestimmer.AccessibleName = "Bestimmer"
        Me.txtBestimmer.ButtonToolTip = "Bestimmer auswählen..."
        Me.txtBestimmer.IsResetTextOnValidate = True
        Me.txtBestimmer.Location = New System.Drawing.Point(114, 87)
        Me.txtBestimmer.Name = "txtBestimmer"
        Me.txtBestimmer.SearchInText = True
        Me.txtBestimmer.SearchInValueMember = True
        Me.txtBestimmer.Size = New System.Drawing.Size(396, 22)
        Me.txtBestimmer.TabIndex = 4
        Me.txtBestimmer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtBeutegreifer
        '
        Me.txtBeutegreifer.AccessibleDescription = "Art des Beutegreifers, von dem das Gew\xC3\xB6lle stammt."
        Me.txtBeutegreifer.AccessibleName = "Beutegreifer"
        Me.txtBeutegreifer.ButtonToolTip = "Beutegreifer auswählen..."
        Me.txtBeutegreifer.IsResetTextOnValidate = True
        Me.txtBeutegreifer.Location = New System.Drawing.Point(114, 112)
        Me.txtBeutegreifer.Name = "txtBeutegreifer"
        Me.txtBeutegreifer.SearchInText = True
        Me.txtBeutegreifer.SearchInValueMember = True
        Me.txtBeutegreifer.Size = New System.Drawing.Size(396, 22)
        Me.txtBeutegreifer.TabIndex = 5
        Me.txtBeutegreifer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtSammlung
        '
        Me.txtSammlung.AccessibleDescription = "Sammlung, in der die Probe liegt."
        Me.txtSammlung.AccessibleName = "Sammlung"
        Me.txtSammlung.ButtonToolTip = "Sammlung auswählen..."
        Me.txtSammlung.IsResetTextOnValidate = True
        Me.txtSammlung.Location = New System.Drawing.Point(114, 137)
        Me.txtSammlung.Name = "txtSammlung"
        Me.txtSammlung.SearchInText = True
        Me.txtSammlung.SearchInValueMember = True
        Me.txtSammlung.Size = New System.Drawing.Size(396, 22)
        Me.txtSammlung.TabIndex = 6
        Me.txtSammlung.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Herkunft der Probe."
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.ButtonToolTip = "Herkunft auswählen..."
        Me.txtHerkunft.IsResetTextOnValidate = True
        Me.txtHerkunft.Location = New System.Drawing.Point(114, 162)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.SearchInText = True
        Me.txtHerkunft.SearchInValueMember = True
        Me.txtHerkunft.Size = New System.Drawing.Size(396, 22)
        Me.txtHerkunft.TabIndex = 7
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Bemerkung zur Probe."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.Location = New System.Drawing.Point(114, 187)
        Me.txtBemerkung.MaxLength = 0
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(396, 51)
        Me.txtBemerkung.TabIndex = 8
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrtsbezeichnung, Me.itemDatum, Me.itemMonat, Me.itemBeobachter, Me.itemBestimmer, Me.itemBeutegreifer, Me.itemSammlung, Me.itemHerkunft, Me.itemBemerkung})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(526, 250)
        Me.Root.TextVisible = False
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 0)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(506, 25)
        Me.itemOrtsbezeichnung.Text = "Ortsbezeichnung"
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.txtDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 25)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.Size = New System.Drawing.Size(278, 25)
        Me.itemDatum.Text = "Datum"
        '
        'itemMonat
        '
        Me.itemMonat.Control = Me.txtMonat
        Me.itemMonat.Location = New System.Drawing.Point(278, 25)
        Me.itemMonat.Name = "itemMonat"
        Me.itemMonat.Size = New System.Drawing.Size(228, 25)
        Me.itemMonat.Text = "Monat/Jahr"
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.txtBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 50)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.Size = New System.Drawing.Size(506, 25)
        Me.itemBeobachter.Text = "Sammler der Probe"
        '
        'itemBestimmer
        '
        Me.itemBestimmer.Control = Me.txtBestimmer
        Me.itemBestimmer.Location = New System.Drawing.Point(0, 75)
        Me.itemBestimmer.Name = "itemBestimmer"
        Me.itemBestimmer.Size = New System.Drawing.Size(506, 25)
        Me.itemBestimmer.Text = "Bestimmer"
        '
        'itemBeutegreifer
        '
        Me.itemBeutegreifer.Control = Me.txtBeutegreifer
        Me.itemBeutegreifer.Location = New System.Drawing.Point(0, 100)
        Me.itemBeutegreifer.Name = "itemBeutegreifer"
        Me.itemBeutegreifer.Size = New System.Drawing.Size(506, 25)
        Me.itemBeutegreifer.Text = "Beutegreifer"
        '
        'itemSammlung
        '
        Me.itemSammlung.Control = Me.txtSammlung
        Me.itemSammlung.Location = New System.Drawing.Point(0, 125)
        Me.itemSammlung.Name = "itemSammlung"
        Me.itemSammlung.Size = New System.Drawing.Size(506, 25)
        Me.itemSammlung.Text = "Sammlung"
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 150)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(506, 25)
        Me.itemHerkunft.Text = "Herkunft"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 175)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(506, 55)
        Me.itemBemerkung.Text = "Bemerkung"
        '
        'Zusatzmodule_Daten_Gewoelle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Zusatzmodule_Daten_Gewoelle"
        Me.Size = New System.Drawing.Size(526, 250)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeutegreifer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtOrtsbezeichnung As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMonat As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemMonat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBeobachter As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBestimmer As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBeutegreifer As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBeutegreifer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSammlung As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtHerkunft As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup

End Class
End Namespace
