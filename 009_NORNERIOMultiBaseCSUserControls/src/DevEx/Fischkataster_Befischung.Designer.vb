Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Fischkataster_Befischung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtDatumBefischung = New DevExpress.XtraEditors.DateEdit()
        Me.txtBefischer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtWeitereBefischer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtGeraet = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStromart = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtFangeffektivitaet = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtErfassungstyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBemerkungen = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatumBefischung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBefischer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWeitereBefischer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeraet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStromart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFangeffektivitaet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemErfassungstyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtDatumBefischung.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumBefischung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBefischer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWeitereBefischer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGeraet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStromart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFangeffektivitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErfassungstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumBefischung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBefischer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWeitereBefischer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeraet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStromart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFangeffektivitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemErfassungstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(400, 280)
        Me.PanelScroll.TabIndex = 0
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtDatumBefischung)
        Me.LayoutMain.Controls.Add(Me.txtBefischer)
        Me.LayoutMain.Controls.Add(Me.txtWeitereBefischer)
        Me.LayoutMain.Controls.Add(Me.txtGeraet)
        Me.LayoutMain.Controls.Add(Me.txtStromart)
        Me.LayoutMain.Controls.Add(Me.txtFangeffektivitaet)
        Me.LayoutMain.Controls.Add(Me.txtErfassungstyp)
        Me.LayoutMain.Controls.Add(Me.txtBemerkungen)
        Me.LayoutMain.AutoScroll = False
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(400, 280)
        Me.LayoutMain.TabIndex = 0
        '
        'txtDatumBefischung
        '
        Me.txtDatumBefischung.AccessibleDescription = "Datum, an dem befischt wurde."
        Me.txtDatumBefischung.AccessibleName = "Datum Befischung"
        Me.txtDatumBefischung.EditValue = Nothing
        Me.txtDatumBefischung.Name = "txtDatumBefischung"
        Me.txtDatumBefischung.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatumBefischung.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatumBefischung.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDatumBefischung.Properties.DisplayFormat.FormatString = "dd.MM.yyyy"
        Me.txtDatumBefischung.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.txtDatumBefischung.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatumBefischung.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatumBefischung.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatumBefischung.Properties.MaxLength = 10
        Me.txtDatumBefischung.Properties.NullText = ""
        Me.txtDatumBefischung.Properties.ShowClear = True
        Me.txtDatumBefischung.Properties.ShowToday = True
        Me.txtDatumBefischung.TabIndex = 0
        '
        'txtBefischer
        '
        Me.txtBefischer.AccessibleDescription = "Person, die die Befischung geleitet hat."
        Me.txtBefischer.AccessibleName = "Befischer"
        Me.txtBefischer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBefischer.ButtonToolTip = "Befischer auswählen"
        Me.txtBefischer.Name = "txtBefischer"
        Me.txtBefischer.TabIndex = 1
        Me.txtBefischer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtWeitereBefischer
        '
        Me.txtWeitereBefischer.AccessibleDescription = "Weitere Personen, die an der Befischung beteiligt waren."
        Me.txtWeitereBefischer.AccessibleName = "Weitere Befischer"
        Me.txtWeitereBefischer.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWeitereBefischer.Name = "txtWeitereBefischer"
        Me.txtWeitereBefischer.SelectOnFocus = True
        Me.txtWeitereBefischer.TabIndex = 2
        Me.txtWeitereBefischer.Value = ""
        '
        'txtGeraet
        '
        Me.txtGeraet.AccessibleDescription = "Gerät, mit dem befischt wurde."
        Me.txtGeraet.AccessibleName = "Gerät"
        Me.txtGeraet.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeraet.Name = "txtGeraet"
        Me.txtGeraet.SelectOnFocus = True
        Me.txtGeraet.TabIndex = 3
        Me.txtGeraet.Value = ""
        '
        'txtStromart
        '
        Me.txtStromart.AccessibleDescription = "Stromart des Befischungsgerätes."
        Me.txtStromart.AccessibleName = "Stromart"
        Me.txtStromart.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtStromart.ButtonToolTip = "Stromart auswählen"
        Me.txtStromart.Name = "txtStromart"
        Me.txtStromart.TabIndex = 4
        Me.txtStromart.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtFangeffektivitaet
        '
        Me.txtFangeffektivitaet.AccessibleDescription = "Geschätzte Fangeffektivität in Prozent."
        Me.txtFangeffektivitaet.AccessibleName = "Fangeffektivität (%)"
        Me.txtFangeffektivitaet.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFangeffektivitaet.AllowedChars = "0123456789"
        Me.txtFangeffektivitaet.Name = "txtFangeffektivitaet"
        Me.txtFangeffektivitaet.SelectOnFocus = True
        Me.txtFangeffektivitaet.TabIndex = 5
        Me.txtFangeffektivitaet.Value = ""
        '
        'txtErfassungstyp
        '
        Me.txtErfassungstyp.AccessibleDescription = "Art der Erfassung bei dieser Befischung."
        Me.txtErfassungstyp.AccessibleName = "Erfassungstyp"
        Me.txtErfassungstyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtErfassungstyp.ButtonToolTip = "Erfassungstyp auswählen"
        Me.txtErfassungstyp.Name = "txtErfassungstyp"
        Me.txtErfassungstyp.TabIndex = 6
        Me.txtErfassungstyp.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtBemerkungen
        '
        Me.txtBemerkungen.AccessibleDescription = "Freie Bemerkungen zur Befischung."
        Me.txtBemerkungen.AccessibleName = "Bemerkungen"
        Me.txtBemerkungen.IsReadOnly = False
        Me.txtBemerkungen.MaxLength = 0
        Me.txtBemerkungen.Name = "txtBemerkungen"
        Me.txtBemerkungen.TabIndex = 7
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatumBefischung, Me.itemBefischer, Me.itemWeitereBefischer, Me.itemGeraet, Me.itemStromart, Me.itemFangeffektivitaet, Me.itemErfassungstyp, Me.itemBemerkungen})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(400, 280)
        Me.Root.Text = "Befischung"
        Me.Root.TextVisible = False
        '
        'itemDatumBefischung
        '
        Me.itemDatumBefischung.Control = Me.txtDatumBefischung
        Me.itemDatumBefischung.Location = New System.Drawing.Point(0, 0)
        Me.itemDatumBefischung.Name = "itemDatumBefischung"
        Me.itemDatumBefischung.Size = New System.Drawing.Size(380, 24)
        Me.itemDatumBefischung.Text = "&Datum Befischung"
        '
        'itemBefischer
        '
        Me.itemBefischer.Control = Me.txtBefischer
        Me.itemBefischer.Location = New System.Drawing.Point(0, 24)
        Me.itemBefischer.Name = "itemBefischer"
        Me.itemBefischer.OptionsTableLayoutItem.RowIndex = 1
        Me.itemBefischer.Size = New System.Drawing.Size(380, 24)
        Me.itemBefischer.Text = "&Befischer"
        '
        'itemWeitereBefischer
        '
        Me.itemWeitereBefischer.Control = Me.txtWeitereBefischer
        Me.itemWeitereBefischer.Location = New System.Drawing.Point(0, 48)
        Me.itemWeitereBefischer.Name = "itemWeitereBefischer"
        Me.itemWeitereBefischer.OptionsTableLayoutItem.RowIndex = 2
        Me.itemWeitereBefischer.Size = New System.Drawing.Size(380, 24)
        Me.itemWeitereBefischer.Text = "&Weitere Befischer"
        '
        'itemGeraet
        '
        Me.itemGeraet.Control = Me.txtGeraet
        Me.itemGeraet.Location = New System.Drawing.Point(0, 72)
        Me.itemGeraet.Name = "itemGeraet"
        Me.itemGeraet.OptionsTableLayoutItem.RowIndex = 3
        Me.itemGeraet.Size = New System.Drawing.Size(380, 24)
        Me.itemGeraet.Text = "Ger&ät"
        '
        'itemStromart
        '
        Me.itemStromart.Control = Me.txtStromart
        Me.itemStromart.Location = New System.Drawing.Point(0, 96)
        Me.itemStromart.Name = "itemStromart"
        Me.itemStromart.OptionsTableLayoutItem.RowIndex = 4
        Me.itemStromart.Size = New System.Drawing.Size(380, 24)
        Me.itemStromart.Text = "&Stromart"
        '
        'itemFangeffektivitaet
        '
        Me.itemFangeffektivitaet.Control = Me.txtFangeffektivitaet
        Me.itemFangeffektivitaet.Location = New System.Drawing.Point(0, 120)
        Me.itemFangeffektivitaet.Name = "itemFangeffektivitaet"
        Me.itemFangeffektivitaet.OptionsTableLayoutItem.RowIndex = 5
        Me.itemFangeffektivitaet.Size = New System.Drawing.Size(380, 24)
        Me.itemFangeffektivitaet.Text = "&Fangeffektivität (%)"
        '
        'itemErfassungstyp
        '
        Me.itemErfassungstyp.Control = Me.txtErfassungstyp
        Me.itemErfassungstyp.Location = New System.Drawing.Point(0, 144)
        Me.itemErfassungstyp.Name = "itemErfassungstyp"
        Me.itemErfassungstyp.OptionsTableLayoutItem.RowIndex = 6
        Me.itemErfassungstyp.Size = New System.Drawing.Size(380, 24)
        Me.itemErfassungstyp.Text = "&Erfassungstyp"
        '
        'itemBemerkungen
        '
        Me.itemBemerkungen.Control = Me.txtBemerkungen
        Me.itemBemerkungen.Location = New System.Drawing.Point(0, 168)
        Me.itemBemerkungen.Name = "itemBemerkungen"
        Me.itemBemerkungen.OptionsTableLayoutItem.RowIndex = 7
        Me.itemBemerkungen.Size = New System.Drawing.Size(380, 64)
        Me.itemBemerkungen.Text = "Be&merkungen"
        '
        'Fischkataster_Befischung
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "Fischkataster_Befischung"
        Me.Size = New System.Drawing.Size(400, 280)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtDatumBefischung.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumBefischung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBefischer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWeitereBefischer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGeraet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStromart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFangeffektivitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErfassungstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumBefischung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBefischer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWeitereBefischer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeraet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStromart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFangeffektivitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemErfassungstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtDatumBefischung As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtBefischer As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtWeitereBefischer As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtGeraet As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtStromart As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtFangeffektivitaet As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtErfassungstyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBemerkungen As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemDatumBefischung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBefischer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWeitereBefischer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeraet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStromart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFangeffektivitaet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemErfassungstyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkungen As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
