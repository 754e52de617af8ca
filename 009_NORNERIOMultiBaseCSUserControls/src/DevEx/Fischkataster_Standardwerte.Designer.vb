Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Fischkataster_Standardwerte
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtBefischer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtErfassungstyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGeraet = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtHerausgabe = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtNachweistyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtVerwendung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBefischer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemErfassungstyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeraet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachweistyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtBefischer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtErfassungstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGeraet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBefischer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemErfassungstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeraet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtBefischer)
        Me.LayoutMain.Controls.Add(Me.txtErfassungstyp)
        Me.LayoutMain.Controls.Add(Me.txtGeraet)
        Me.LayoutMain.Controls.Add(Me.txtHerausgabe)
        Me.LayoutMain.Controls.Add(Me.txtHerkunft)
        Me.LayoutMain.Controls.Add(Me.txtNachweistyp)
        Me.LayoutMain.Controls.Add(Me.txtVerwendung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(715, 202)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtBefischer
        '
        Me.txtBefischer.AccessibleDescription = "Befischer, der bei neuen Einträgen im Fischkataster vorbelegt wird."
        Me.txtBefischer.AccessibleName = "Befischer"
        Me.txtBefischer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBefischer.Name = "txtBefischer"
        Me.txtBefischer.TabIndex = 0
        Me.txtBefischer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtErfassungstyp
        '
        Me.txtErfassungstyp.AccessibleDescription = "Erfassungstyp, der bei neuen Einträgen im Fischkataster vorbelegt wird."
        Me.txtErfassungstyp.AccessibleName = "Erfassungstyp"
        Me.txtErfassungstyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtErfassungstyp.Name = "txtErfassungstyp"
        Me.txtErfassungstyp.TabIndex = 1
        Me.txtErfassungstyp.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtGeraet
        '
        Me.txtGeraet.AccessibleDescription = "Gerät, das bei neuen Einträgen im Fischkataster vorbelegt wird."
        Me.txtGeraet.AccessibleName = "Gerät"
        Me.txtGeraet.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGeraet.Name = "txtGeraet"
        Me.txtGeraet.SelectOnFocus = True
        Me.txtGeraet.TabIndex = 2
        Me.txtGeraet.Value = ""
        '
        'txtHerausgabe
        '
        Me.txtHerausgabe.AccessibleDescription = "Herausgabegenauigkeit, die bei neuen Einträgen im Fischkataster vorbelegt wird."
        Me.txtHerausgabe.AccessibleName = "Herausgabe"
        Me.txtHerausgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerausgabe.Name = "txtHerausgabe"
        Me.txtHerausgabe.TabIndex = 3
        Me.txtHerausgabe.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Herkunft, die bei neuen Einträgen im Fischkataster vorbelegt wird."
        Me.txtHerkunft.AccessibleName = "Herkunft"
        Me.txtHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.TabIndex = 4
        Me.txtHerkunft.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtNachweistyp
        '
        Me.txtNachweistyp.AccessibleDescription = "Nachweistyp, der bei neuen Einträgen im Fischkataster vorbelegt wird."
        Me.txtNachweistyp.AccessibleName = "Nachweistyp"
        Me.txtNachweistyp.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtNachweistyp.Name = "txtNachweistyp"
        Me.txtNachweistyp.TabIndex = 5
        Me.txtNachweistyp.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'txtVerwendung
        '
        Me.txtVerwendung.AccessibleDescription = "Verwendung, die bei neuen Einträgen im Fischkataster vorbelegt wird."
        Me.txtVerwendung.AccessibleName = "Verwendung"
        Me.txtVerwendung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtVerwendung.Name = "txtVerwendung"
        Me.txtVerwendung.TabIndex = 6
        Me.txtVerwendung.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBefischer, Me.itemErfassungstyp, Me.itemGeraet, Me.itemHerausgabe, Me.itemHerkunft, Me.itemNachweistyp, Me.itemVerwendung, Me.spaceRest})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Size = New System.Drawing.Size(715, 202)
        Me.Root.TextVisible = False
        '
        'itemBefischer
        '
        Me.itemBefischer.Control = Me.txtBefischer
        Me.itemBefischer.Location = New System.Drawing.Point(0, 0)
        Me.itemBefischer.Name = "itemBefischer"
        Me.itemBefischer.Size = New System.Drawing.Size(695, 24)
        Me.itemBefischer.Text = "&Befischer"
        '
        'itemErfassungstyp
        '
        Me.itemErfassungstyp.Control = Me.txtErfassungstyp
        Me.itemErfassungstyp.Location = New System.Drawing.Point(0, 24)
        Me.itemErfassungstyp.Name = "itemErfassungstyp"
        Me.itemErfassungstyp.OptionsTableLayoutItem.RowIndex = 1
        Me.itemErfassungstyp.Size = New System.Drawing.Size(695, 24)
        Me.itemErfassungstyp.Text = "&Erfassungstyp"
        '
        'itemGeraet
        '
        Me.itemGeraet.Control = Me.txtGeraet
        Me.itemGeraet.Location = New System.Drawing.Point(0, 48)
        Me.itemGeraet.Name = "itemGeraet"
        Me.itemGeraet.OptionsTableLayoutItem.RowIndex = 2
        Me.itemGeraet.Size = New System.Drawing.Size(695, 24)
        Me.itemGeraet.Text = "&Gerät"
        '
        'itemHerausgabe
        '
        Me.itemHerausgabe.Control = Me.txtHerausgabe
        Me.itemHerausgabe.Location = New System.Drawing.Point(0, 72)
        Me.itemHerausgabe.Name = "itemHerausgabe"
        Me.itemHerausgabe.OptionsTableLayoutItem.RowIndex = 3
        Me.itemHerausgabe.Size = New System.Drawing.Size(695, 24)
        Me.itemHerausgabe.Text = "He&rausgabe"
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 96)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.OptionsTableLayoutItem.RowIndex = 4
        Me.itemHerkunft.Size = New System.Drawing.Size(695, 24)
        Me.itemHerkunft.Text = "Her&kunft"
        '
        'itemNachweistyp
        '
        Me.itemNachweistyp.Control = Me.txtNachweistyp
        Me.itemNachweistyp.Location = New System.Drawing.Point(0, 120)
        Me.itemNachweistyp.Name = "itemNachweistyp"
        Me.itemNachweistyp.OptionsTableLayoutItem.RowIndex = 5
        Me.itemNachweistyp.Size = New System.Drawing.Size(695, 24)
        Me.itemNachweistyp.Text = "&Nachweistyp"
        '
        'itemVerwendung
        '
        Me.itemVerwendung.Control = Me.txtVerwendung
        Me.itemVerwendung.Location = New System.Drawing.Point(0, 144)
        Me.itemVerwendung.Name = "itemVerwendung"
        Me.itemVerwendung.OptionsTableLayoutItem.RowIndex = 6
        Me.itemVerwendung.Size = New System.Drawing.Size(695, 24)
        Me.itemVerwendung.Text = "&Verwendung"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 168)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.OptionsTableLayoutItem.RowIndex = 7
        Me.spaceRest.Size = New System.Drawing.Size(695, 14)
        '
        'Fischkataster_Standardwerte
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Fischkataster_Standardwerte"
        Me.Size = New System.Drawing.Size(715, 202)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtBefischer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtErfassungstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGeraet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBefischer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemErfassungstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeraet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBefischer As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtErfassungstyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtGeraet As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtHerausgabe As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtNachweistyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtVerwendung As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBefischer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemErfassungstyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeraet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweistyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerwendung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
