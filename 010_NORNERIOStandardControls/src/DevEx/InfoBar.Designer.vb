Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class InfoBar
    Inherits ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.picSinnbild = New DevExpress.XtraEditors.PictureEdit()
        Me.lblTitel = New DevExpress.XtraEditors.LabelControl()
        Me.lblZusatz = New DevExpress.XtraEditors.LabelControl()
        Me.lblBeschreibung = New DevExpress.XtraEditors.LabelControl()
        Me.lblWert00 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWert01 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWert02 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWert10 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWert11 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWert12 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWert20 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWert21 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWert22 = New DevExpress.XtraEditors.LabelControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSinnbild = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpText = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemTitel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZusatz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpWerte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemWert00 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWert01 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWert02 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWert10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWert11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWert12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWert20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWert21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWert22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.emptyFuss = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSinnbild.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSinnbild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTitel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWerte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert00, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.emptyFuss, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.picSinnbild)
        Me.LayoutMain.Controls.Add(Me.lblTitel)
        Me.LayoutMain.Controls.Add(Me.lblZusatz)
        Me.LayoutMain.Controls.Add(Me.lblBeschreibung)
        Me.LayoutMain.Controls.Add(Me.lblWert00)
        Me.LayoutMain.Controls.Add(Me.lblWert01)
        Me.LayoutMain.Controls.Add(Me.lblWert02)
        Me.LayoutMain.Controls.Add(Me.lblWert10)
        Me.LayoutMain.Controls.Add(Me.lblWert11)
        Me.LayoutMain.Controls.Add(Me.lblWert12)
        Me.LayoutMain.Controls.Add(Me.lblWert20)
        Me.LayoutMain.Controls.Add(Me.lblWert21)
        Me.LayoutMain.Controls.Add(Me.lblWert22)
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(616, 128)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'picSinnbild
        '
        Me.picSinnbild.AccessibleDescription = "Sinnbild zur angezeigten Angabe."
        Me.picSinnbild.AccessibleName = "Sinnbild"
        Me.picSinnbild.Location = New System.Drawing.Point(6, 6)
        Me.picSinnbild.Name = "picSinnbild"
        Me.picSinnbild.Properties.AllowFocused = False
        Me.picSinnbild.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picSinnbild.Properties.Appearance.Options.UseBackColor = True
        Me.picSinnbild.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picSinnbild.Properties.PictureAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.picSinnbild.Properties.ShowMenu = False
        Me.picSinnbild.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.picSinnbild.Size = New System.Drawing.Size(96, 96)
        Me.picSinnbild.StyleController = Me.LayoutMain
        Me.picSinnbild.TabIndex = 0
        Me.picSinnbild.TabStop = False
        '
        'lblTitel
        '
        Me.lblTitel.AccessibleDescription = "Bezeichnung der angezeigten Angabe."
        Me.lblTitel.AccessibleName = "Titel"
        Me.lblTitel.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lblTitel.Appearance.Options.UseFont = True
        Me.lblTitel.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblTitel.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblTitel.Location = New System.Drawing.Point(116, 6)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Size = New System.Drawing.Size(60, 16)
        Me.lblTitel.StyleController = Me.LayoutMain
        Me.lblTitel.TabIndex = 1
        Me.lblTitel.Text = "Beschriftung"
        '
        'lblZusatz
        '
        Me.lblZusatz.AccessibleDescription = "Zusätzliche Angabe neben dem Titel."
        Me.lblZusatz.AccessibleName = "Zusatz"
        Me.lblZusatz.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblZusatz.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblZusatz.Location = New System.Drawing.Point(116, 26)
        Me.lblZusatz.Name = "lblZusatz"
        Me.lblZusatz.Size = New System.Drawing.Size(60, 13)
        Me.lblZusatz.StyleController = Me.LayoutMain
        Me.lblZusatz.TabIndex = 2
        Me.lblZusatz.Text = ""
        '
        'lblBeschreibung
        '
        Me.lblBeschreibung.AccessibleDescription = "Erläuterung zur angezeigten Angabe."
        Me.lblBeschreibung.AccessibleName = "Beschreibung"
        Me.lblBeschreibung.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblBeschreibung.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblBeschreibung.Location = New System.Drawing.Point(116, 45)
        Me.lblBeschreibung.Name = "lblBeschreibung"
        Me.lblBeschreibung.Size = New System.Drawing.Size(60, 13)
        Me.lblBeschreibung.StyleController = Me.LayoutMain
        Me.lblBeschreibung.TabIndex = 3
        Me.lblBeschreibung.Text = ""
        '
        'lblWert00
        '
        Me.lblWert00.AccessibleName = "Wert"
        Me.lblWert00.AccessibleDescription = "Angabe der Informationsleiste."
        Me.lblWert00.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblWert00.Location = New System.Drawing.Point(116, 74)
        Me.lblWert00.Name = "lblWert00"
        Me.lblWert00.Size = New System.Drawing.Size(80, 13)
        Me.lblWert00.StyleController = Me.LayoutMain
        Me.lblWert00.TabIndex = 4
        Me.lblWert00.Text = ""
        '
        'lblWert01
        '
        Me.lblWert01.AccessibleName = "Wert"
        Me.lblWert01.AccessibleDescription = "Angabe der Informationsleiste."
        Me.lblWert01.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblWert01.Location = New System.Drawing.Point(276, 74)
        Me.lblWert01.Name = "lblWert01"
        Me.lblWert01.Size = New System.Drawing.Size(80, 13)
        Me.lblWert01.StyleController = Me.LayoutMain
        Me.lblWert01.TabIndex = 5
        Me.lblWert01.Text = ""
        '
        'lblWert02
        '
        Me.lblWert02.AccessibleName = "Wert"
        Me.lblWert02.AccessibleDescription = "Angabe der Informationsleiste."
        Me.lblWert02.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblWert02.Location = New System.Drawing.Point(436, 74)
        Me.lblWert02.Name = "lblWert02"
        Me.lblWert02.Size = New System.Drawing.Size(80, 13)
        Me.lblWert02.StyleController = Me.LayoutMain
        Me.lblWert02.TabIndex = 6
        Me.lblWert02.Text = ""
        '
        'lblWert10
        '
        Me.lblWert10.AccessibleName = "Wert"
        Me.lblWert10.AccessibleDescription = "Angabe der Informationsleiste."
        Me.lblWert10.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblWert10.Location = New System.Drawing.Point(116, 92)
        Me.lblWert10.Name = "lblWert10"
        Me.lblWert10.Size = New System.Drawing.Size(80, 13)
        Me.lblWert10.StyleController = Me.LayoutMain
        Me.lblWert10.TabIndex = 7
        Me.lblWert10.Text = ""
        '
        'lblWert11
        '
        Me.lblWert11.AccessibleName = "Wert"
        Me.lblWert11.AccessibleDescription = "Angabe der Informationsleiste."
        Me.lblWert11.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblWert11.Location = New System.Drawing.Point(276, 92)
        Me.lblWert11.Name = "lblWert11"
        Me.lblWert11.Size = New System.Drawing.Size(80, 13)
        Me.lblWert11.StyleController = Me.LayoutMain
        Me.lblWert11.TabIndex = 8
        Me.lblWert11.Text = ""
        '
        'lblWert12
        '
        Me.lblWert12.AccessibleName = "Wert"
        Me.lblWert12.AccessibleDescription = "Angabe der Informationsleiste."
        Me.lblWert12.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblWert12.Location = New System.Drawing.Point(436, 92)
        Me.lblWert12.Name = "lblWert12"
        Me.lblWert12.Size = New System.Drawing.Size(80, 13)
        Me.lblWert12.StyleController = Me.LayoutMain
        Me.lblWert12.TabIndex = 9
        Me.lblWert12.Text = ""
        '
        'lblWert20
        '
        Me.lblWert20.AccessibleName = "Wert"
        Me.lblWert20.AccessibleDescription = "Angabe der Informationsleiste."
        Me.lblWert20.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblWert20.Location = New System.Drawing.Point(116, 110)
        Me.lblWert20.Name = "lblWert20"
        Me.lblWert20.Size = New System.Drawing.Size(80, 13)
        Me.lblWert20.StyleController = Me.LayoutMain
        Me.lblWert20.TabIndex = 10
        Me.lblWert20.Text = ""
        '
        'lblWert21
        '
        Me.lblWert21.AccessibleName = "Wert"
        Me.lblWert21.AccessibleDescription = "Angabe der Informationsleiste."
        Me.lblWert21.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblWert21.Location = New System.Drawing.Point(276, 110)
        Me.lblWert21.Name = "lblWert21"
        Me.lblWert21.Size = New System.Drawing.Size(80, 13)
        Me.lblWert21.StyleController = Me.LayoutMain
        Me.lblWert21.TabIndex = 11
        Me.lblWert21.Text = ""
        '
        'lblWert22
        '
        Me.lblWert22.AccessibleName = "Wert"
        Me.lblWert22.AccessibleDescription = "Angabe der Informationsleiste."
        Me.lblWert22.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblWert22.Location = New System.Drawing.Point(436, 110)
        Me.lblWert22.Name = "lblWert22"
        Me.lblWert22.Size = New System.Drawing.Size(80, 13)
        Me.lblWert22.StyleController = Me.LayoutMain
        Me.lblWert22.TabIndex = 12
        Me.lblWert22.Text = ""
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSinnbild, Me.grpText})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.Root.Size = New System.Drawing.Size(616, 128)
        Me.Root.TextVisible = False
        '
        'itemSinnbild
        '
        Me.itemSinnbild.Control = Me.picSinnbild
        Me.itemSinnbild.Location = New System.Drawing.Point(0, 0)
        Me.itemSinnbild.MaxSize = New System.Drawing.Size(104, 0)
        Me.itemSinnbild.MinSize = New System.Drawing.Size(104, 104)
        Me.itemSinnbild.Name = "itemSinnbild"
        Me.itemSinnbild.Size = New System.Drawing.Size(104, 120)
        Me.itemSinnbild.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSinnbild.TextVisible = False
        '
        'grpText
        '
        Me.grpText.GroupBordersVisible = False
        Me.grpText.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemTitel, Me.itemZusatz, Me.itemBeschreibung, Me.grpWerte, Me.emptyFuss})
        Me.grpText.Location = New System.Drawing.Point(104, 0)
        Me.grpText.Name = "grpText"
        Me.grpText.Size = New System.Drawing.Size(504, 120)
        Me.grpText.TextVisible = False
        '
        'itemTitel
        '
        Me.itemTitel.Control = Me.lblTitel
        Me.itemTitel.Location = New System.Drawing.Point(0, 0)
        Me.itemTitel.Name = "itemTitel"
        Me.itemTitel.Size = New System.Drawing.Size(504, 20)
        Me.itemTitel.TextVisible = False
        '
        'itemZusatz
        '
        Me.itemZusatz.Control = Me.lblZusatz
        Me.itemZusatz.Location = New System.Drawing.Point(0, 20)
        Me.itemZusatz.Name = "itemZusatz"
        Me.itemZusatz.Size = New System.Drawing.Size(504, 17)
        Me.itemZusatz.TextVisible = False
        '
        'itemBeschreibung
        '
        Me.itemBeschreibung.Control = Me.lblBeschreibung
        Me.itemBeschreibung.Location = New System.Drawing.Point(0, 37)
        Me.itemBeschreibung.Name = "itemBeschreibung"
        Me.itemBeschreibung.Size = New System.Drawing.Size(504, 17)
        Me.itemBeschreibung.TextVisible = False
        '
        'grpWerte
        '
        Me.grpWerte.GroupBordersVisible = False
        Me.grpWerte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemWert00, Me.itemWert01, Me.itemWert02, Me.itemWert10, Me.itemWert11, Me.itemWert12, Me.itemWert20, Me.itemWert21, Me.itemWert22})
        Me.grpWerte.Location = New System.Drawing.Point(0, 54)
        Me.grpWerte.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.grpWerte.Name = "grpWerte"
        Me.grpWerte.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 33.330000000000002R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 33.330000000000002R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 33.330000000000002R}})
        Me.grpWerte.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.grpWerte.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpWerte.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.grpWerte.Size = New System.Drawing.Size(504, 51)
        Me.grpWerte.TextVisible = False
        '
        'emptyFuss
        '
        Me.emptyFuss.AllowHotTrack = False
        Me.emptyFuss.Location = New System.Drawing.Point(0, 105)
        Me.emptyFuss.MinSize = New System.Drawing.Size(1, 1)
        Me.emptyFuss.Name = "emptyFuss"
        Me.emptyFuss.Size = New System.Drawing.Size(504, 15)
        Me.emptyFuss.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.emptyFuss.TextSize = New System.Drawing.Size(0, 0)
        '
        'itemWert00
        '
        Me.itemWert00.Control = Me.lblWert00
        Me.itemWert00.Location = New System.Drawing.Point(0, 0)
        Me.itemWert00.Name = "itemWert00"
        Me.itemWert00.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemWert00.OptionsTableLayoutItem.RowIndex = 0
        Me.itemWert00.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 2, 2)
        Me.itemWert00.Size = New System.Drawing.Size(160, 17)
        Me.itemWert00.Text = ""
        Me.itemWert00.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.itemWert00.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemWert00.TextVisible = False
        '
        'itemWert01
        '
        Me.itemWert01.Control = Me.lblWert01
        Me.itemWert01.Location = New System.Drawing.Point(160, 0)
        Me.itemWert01.Name = "itemWert01"
        Me.itemWert01.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemWert01.OptionsTableLayoutItem.RowIndex = 0
        Me.itemWert01.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 2, 2)
        Me.itemWert01.Size = New System.Drawing.Size(160, 17)
        Me.itemWert01.Text = ""
        Me.itemWert01.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.itemWert01.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemWert01.TextVisible = False
        '
        'itemWert02
        '
        Me.itemWert02.Control = Me.lblWert02
        Me.itemWert02.Location = New System.Drawing.Point(320, 0)
        Me.itemWert02.Name = "itemWert02"
        Me.itemWert02.OptionsTableLayoutItem.ColumnIndex = 2
        Me.itemWert02.OptionsTableLayoutItem.RowIndex = 0
        Me.itemWert02.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 2, 2)
        Me.itemWert02.Size = New System.Drawing.Size(160, 17)
        Me.itemWert02.Text = ""
        Me.itemWert02.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.itemWert02.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemWert02.TextVisible = False
        '
        'itemWert10
        '
        Me.itemWert10.Control = Me.lblWert10
        Me.itemWert10.Location = New System.Drawing.Point(0, 17)
        Me.itemWert10.Name = "itemWert10"
        Me.itemWert10.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemWert10.OptionsTableLayoutItem.RowIndex = 1
        Me.itemWert10.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 2, 2)
        Me.itemWert10.Size = New System.Drawing.Size(160, 17)
        Me.itemWert10.Text = ""
        Me.itemWert10.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.itemWert10.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemWert10.TextVisible = False
        '
        'itemWert11
        '
        Me.itemWert11.Control = Me.lblWert11
        Me.itemWert11.Location = New System.Drawing.Point(160, 17)
        Me.itemWert11.Name = "itemWert11"
        Me.itemWert11.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemWert11.OptionsTableLayoutItem.RowIndex = 1
        Me.itemWert11.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 2, 2)
        Me.itemWert11.Size = New System.Drawing.Size(160, 17)
        Me.itemWert11.Text = ""
        Me.itemWert11.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.itemWert11.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemWert11.TextVisible = False
        '
        'itemWert12
        '
        Me.itemWert12.Control = Me.lblWert12
        Me.itemWert12.Location = New System.Drawing.Point(320, 17)
        Me.itemWert12.Name = "itemWert12"
        Me.itemWert12.OptionsTableLayoutItem.ColumnIndex = 2
        Me.itemWert12.OptionsTableLayoutItem.RowIndex = 1
        Me.itemWert12.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 2, 2)
        Me.itemWert12.Size = New System.Drawing.Size(160, 17)
        Me.itemWert12.Text = ""
        Me.itemWert12.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.itemWert12.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemWert12.TextVisible = False
        '
        'itemWert20
        '
        Me.itemWert20.Control = Me.lblWert20
        Me.itemWert20.Location = New System.Drawing.Point(0, 34)
        Me.itemWert20.Name = "itemWert20"
        Me.itemWert20.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemWert20.OptionsTableLayoutItem.RowIndex = 2
        Me.itemWert20.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 2, 2)
        Me.itemWert20.Size = New System.Drawing.Size(160, 17)
        Me.itemWert20.Text = ""
        Me.itemWert20.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.itemWert20.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemWert20.TextVisible = False
        '
        'itemWert21
        '
        Me.itemWert21.Control = Me.lblWert21
        Me.itemWert21.Location = New System.Drawing.Point(160, 34)
        Me.itemWert21.Name = "itemWert21"
        Me.itemWert21.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemWert21.OptionsTableLayoutItem.RowIndex = 2
        Me.itemWert21.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 2, 2)
        Me.itemWert21.Size = New System.Drawing.Size(160, 17)
        Me.itemWert21.Text = ""
        Me.itemWert21.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.itemWert21.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemWert21.TextVisible = False
        '
        'itemWert22
        '
        Me.itemWert22.Control = Me.lblWert22
        Me.itemWert22.Location = New System.Drawing.Point(320, 34)
        Me.itemWert22.Name = "itemWert22"
        Me.itemWert22.OptionsTableLayoutItem.ColumnIndex = 2
        Me.itemWert22.OptionsTableLayoutItem.RowIndex = 2
        Me.itemWert22.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 2, 2)
        Me.itemWert22.Size = New System.Drawing.Size(160, 17)
        Me.itemWert22.Text = ""
        Me.itemWert22.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.itemWert22.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemWert22.TextVisible = False
        '
        'InfoBar
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "InfoBar"
        Me.Size = New System.Drawing.Size(616, 128)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSinnbild.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSinnbild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTitel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWerte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert00, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.emptyFuss, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents picSinnbild As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblTitel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblZusatz As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblBeschreibung As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWert00 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWert01 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWert02 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWert10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWert11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWert12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWert20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWert21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWert22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpText As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpWerte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSinnbild As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTitel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemZusatz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWert00 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWert01 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWert02 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWert10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWert11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWert12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWert20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWert21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWert22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents emptyFuss As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
