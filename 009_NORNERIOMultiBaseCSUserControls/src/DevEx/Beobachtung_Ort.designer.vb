Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Beobachtung_Ort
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
        Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtSynonymeNummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtMTB = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtX = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtLAEA = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtY = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtToleranz = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtRegion = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtShapeInfo = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtHoehe = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBiotop = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSynonymeNummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMTB = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemX = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLAEA = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemY = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemToleranz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShapeInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHoehe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiotop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSynonymeNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLAEA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHoehe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.txtSynonymeNummer)
        Me.LayoutMain.Controls.Add(Me.txtMTB)
        Me.LayoutMain.Controls.Add(Me.txtX)
        Me.LayoutMain.Controls.Add(Me.txtLAEA)
        Me.LayoutMain.Controls.Add(Me.txtY)
        Me.LayoutMain.Controls.Add(Me.txtToleranz)
        Me.LayoutMain.Controls.Add(Me.txtRegion)
        Me.LayoutMain.Controls.Add(Me.txtShapeInfo)
        Me.LayoutMain.Controls.Add(Me.txtHoehe)
        Me.LayoutMain.Controls.Add(Me.txtBiotop)
        Me.LayoutMain.AutoScroll = False
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(518, 252)
        Me.LayoutMain.TabIndex = 0
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Bezeichnung des Fundortes"
        Me.txtOrtsbezeichnung.AccessibleName = "Ortsbezeichnung"
        Me.txtOrtsbezeichnung.ButtonToolTip = "Fundort suchen..."
        Me.txtOrtsbezeichnung.IsButtonVisible = True
        Me.txtOrtsbezeichnung.IsCheckForListItems = False
        Me.txtOrtsbezeichnung.MaxLength = 255
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.TabIndex = 0
        Me.txtOrtsbezeichnung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtSynonymeNummer
        '
        Me.txtSynonymeNummer.AccessibleDescription = "Synonyme und Nummer des Fundortes"
        Me.txtSynonymeNummer.AccessibleName = "Synonyme/Nummer"
        Me.txtSynonymeNummer.IsButtonVisible = False
        Me.txtSynonymeNummer.IsReadOnly = True
        Me.txtSynonymeNummer.Name = "txtSynonymeNummer"
        Me.txtSynonymeNummer.TabIndex = 1
        Me.txtSynonymeNummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtMTB
        '
        Me.txtMTB.AccessibleDescription = "Messtischblatt mit Quadrant"
        Me.txtMTB.AccessibleName = "MTB/Q"
        Me.txtMTB.IsButtonVisible = False
        Me.txtMTB.IsReadOnly = True
        Me.txtMTB.Name = "txtMTB"
        Me.txtMTB.TabIndex = 2
        Me.txtMTB.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtX
        '
        Me.txtX.AccessibleDescription = "X-Koordinate des Fundpunktes"
        Me.txtX.AccessibleName = "X"
        Me.txtX.IsButtonVisible = False
        Me.txtX.IsReadOnly = True
        Me.txtX.Name = "txtX"
        Me.txtX.TabIndex = 3
        Me.txtX.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtLAEA
        '
        Me.txtLAEA.AccessibleDescription = "LAEA-Rasterzelle des Fundpunktes"
        Me.txtLAEA.AccessibleName = "LAEA"
        Me.txtLAEA.IsButtonVisible = False
        Me.txtLAEA.IsReadOnly = True
        Me.txtLAEA.Name = "txtLAEA"
        Me.txtLAEA.TabIndex = 4
        Me.txtLAEA.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtY
        '
        Me.txtY.AccessibleDescription = "Y-Koordinate des Fundpunktes"
        Me.txtY.AccessibleName = "Y"
        Me.txtY.IsButtonVisible = False
        Me.txtY.IsReadOnly = True
        Me.txtY.Name = "txtY"
        Me.txtY.TabIndex = 5
        Me.txtY.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtToleranz
        '
        Me.txtToleranz.AccessibleDescription = "Genauigkeit der Ortsangabe"
        Me.txtToleranz.AccessibleName = "Toleranz"
        Me.txtToleranz.ButtonToolTip = "Toleranz suchen..."
        Me.txtToleranz.Name = "txtToleranz"
        Me.txtToleranz.TabIndex = 6
        Me.txtToleranz.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtRegion
        '
        Me.txtRegion.AccessibleDescription = "Region des Fundortes"
        Me.txtRegion.AccessibleName = "Region"
        Me.txtRegion.ButtonToolTip = "Region suchen..."
        Me.txtRegion.MaxLength = 255
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.TabIndex = 7
        Me.txtRegion.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtShapeInfo
        '
        Me.txtShapeInfo.AccessibleDescription = "Angaben aus der hinterlegten Shape-Datei"
        Me.txtShapeInfo.AccessibleName = "Shape-Information"
        Me.txtShapeInfo.IsButtonVisible = False
        Me.txtShapeInfo.IsReadOnly = True
        Me.txtShapeInfo.Name = "txtShapeInfo"
        Me.txtShapeInfo.TabIndex = 8
        Me.txtShapeInfo.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtHoehe
        '
        Me.txtHoehe.AccessibleDescription = "Höhe des Fundortes über dem Meeresspiegel"
        Me.txtHoehe.AccessibleName = "Höhe"
        Me.txtHoehe.AllowedChars = "0123456789-"
        Me.txtHoehe.ButtonToolTip = "Höhe ermitteln..."
        Me.txtHoehe.Einheit = "m"
        Me.txtHoehe.IsButtonVisible = True
        Me.txtHoehe.Name = "txtHoehe"
        Me.txtHoehe.TabIndex = 9
        Me.txtHoehe.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtBiotop
        '
        Me.txtBiotop.AccessibleDescription = "Biotoptyp am Fundort"
        Me.txtBiotop.AccessibleName = "Biotop"
        Me.txtBiotop.ButtonToolTip = "Biotop suchen..."
        Me.txtBiotop.Name = "txtBiotop"
        Me.txtBiotop.TabIndex = 10
        Me.txtBiotop.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrtsbezeichnung, Me.itemSynonymeNummer, Me.itemMTB, Me.itemX, Me.itemLAEA, Me.itemY, Me.itemToleranz, Me.itemRegion, Me.itemShapeInfo, Me.itemHoehe, Me.itemBiotop})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(518, 252)
        Me.Root.Text = "Ort"
        Me.Root.TextVisible = True
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 0)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemOrtsbezeichnung.OptionsTableLayoutItem.RowIndex = 0
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(518, 24)
        Me.itemOrtsbezeichnung.Text = "Ortsbezeichnung"
        '
        'itemSynonymeNummer
        '
        Me.itemSynonymeNummer.Control = Me.txtSynonymeNummer
        Me.itemSynonymeNummer.Location = New System.Drawing.Point(0, 24)
        Me.itemSynonymeNummer.Name = "itemSynonymeNummer"
        Me.itemSynonymeNummer.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemSynonymeNummer.OptionsTableLayoutItem.RowIndex = 1
        Me.itemSynonymeNummer.Size = New System.Drawing.Size(518, 24)
        Me.itemSynonymeNummer.Text = "Synonyme/Nr."
        '
        'itemMTB
        '
        Me.itemMTB.Control = Me.txtMTB
        Me.itemMTB.Location = New System.Drawing.Point(0, 48)
        Me.itemMTB.Name = "itemMTB"
        Me.itemMTB.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemMTB.OptionsTableLayoutItem.RowIndex = 2
        Me.itemMTB.Size = New System.Drawing.Size(259, 24)
        Me.itemMTB.Text = "MTB/Q"
        '
        'itemX
        '
        Me.itemX.Control = Me.txtX
        Me.itemX.Location = New System.Drawing.Point(259, 48)
        Me.itemX.Name = "itemX"
        Me.itemX.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemX.OptionsTableLayoutItem.RowIndex = 2
        Me.itemX.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemX.Size = New System.Drawing.Size(259, 24)
        Me.itemX.Text = "Länge"
        '
        'itemLAEA
        '
        Me.itemLAEA.Control = Me.txtLAEA
        Me.itemLAEA.Location = New System.Drawing.Point(0, 72)
        Me.itemLAEA.Name = "itemLAEA"
        Me.itemLAEA.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemLAEA.OptionsTableLayoutItem.RowIndex = 3
        Me.itemLAEA.Size = New System.Drawing.Size(259, 24)
        Me.itemLAEA.Text = "LAEA"
        '
        'itemY
        '
        Me.itemY.Control = Me.txtY
        Me.itemY.Location = New System.Drawing.Point(259, 72)
        Me.itemY.Name = "itemY"
        Me.itemY.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemY.OptionsTableLayoutItem.RowIndex = 3
        Me.itemY.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemY.Size = New System.Drawing.Size(259, 24)
        Me.itemY.Text = "Breite"
        '
        'itemToleranz
        '
        Me.itemToleranz.Control = Me.txtToleranz
        Me.itemToleranz.Location = New System.Drawing.Point(0, 96)
        Me.itemToleranz.Name = "itemToleranz"
        Me.itemToleranz.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemToleranz.OptionsTableLayoutItem.RowIndex = 4
        Me.itemToleranz.Size = New System.Drawing.Size(518, 24)
        Me.itemToleranz.Text = "Toleranz"
        '
        'itemRegion
        '
        Me.itemRegion.Control = Me.txtRegion
        Me.itemRegion.Location = New System.Drawing.Point(0, 120)
        Me.itemRegion.Name = "itemRegion"
        Me.itemRegion.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemRegion.OptionsTableLayoutItem.RowIndex = 5
        Me.itemRegion.Size = New System.Drawing.Size(259, 24)
        Me.itemRegion.Text = "Region"
        '
        'itemShapeInfo
        '
        Me.itemShapeInfo.Control = Me.txtShapeInfo
        Me.itemShapeInfo.Location = New System.Drawing.Point(259, 120)
        Me.itemShapeInfo.Name = "itemShapeInfo"
        Me.itemShapeInfo.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemShapeInfo.OptionsTableLayoutItem.RowIndex = 5
        Me.itemShapeInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        Me.itemShapeInfo.Size = New System.Drawing.Size(259, 24)
        Me.itemShapeInfo.Text = "Shape-Info"
        '
        'itemHoehe
        '
        Me.itemHoehe.Control = Me.txtHoehe
        Me.itemHoehe.Location = New System.Drawing.Point(0, 144)
        Me.itemHoehe.Name = "itemHoehe"
        Me.itemHoehe.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemHoehe.OptionsTableLayoutItem.RowIndex = 6
        Me.itemHoehe.Size = New System.Drawing.Size(518, 24)
        Me.itemHoehe.Text = "Höhe"
        '
        'itemBiotop
        '
        Me.itemBiotop.Control = Me.txtBiotop
        Me.itemBiotop.Location = New System.Drawing.Point(0, 168)
        Me.itemBiotop.Name = "itemBiotop"
        Me.itemBiotop.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemBiotop.OptionsTableLayoutItem.RowIndex = 7
        Me.itemBiotop.Size = New System.Drawing.Size(518, 24)
        Me.itemBiotop.Text = "Biotop"
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(518, 252)
        Me.PanelScroll.TabIndex = 1
        Me.PanelScroll.TabStop = False
        '
        'Beobachtung_Ort
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "Beobachtung_Ort"
        Me.Size = New System.Drawing.Size(518, 252)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSynonymeNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLAEA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHoehe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelScroll.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtOrtsbezeichnung As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtSynonymeNummer As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtMTB As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtX As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtLAEA As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtY As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtToleranz As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtRegion As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtShapeInfo As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtHoehe As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtBiotop As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSynonymeNummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMTB As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemX As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLAEA As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemY As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHoehe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiotop As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
