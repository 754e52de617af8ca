Imports NORNERIO.Standard.Controls.DevEx
Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSearchArt
    Inherits frmBase

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        components = New ComponentModel.Container()
        FormFooter = New FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        cboKategorie = New Eingabe()
        lstArten = New GridEx()
        txtSuchwert = New EingabeText()
        cboArtenTyp = New Eingabe()
        cboUmfang = New Eingabe()
        lblTreffer = New DevExpress.XtraEditors.LabelControl()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemKategorie = New DevExpress.XtraLayout.LayoutControlItem()
        itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        grpFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        itemSuchwert = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtenTyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemUmfang = New DevExpress.XtraLayout.LayoutControlItem()
        itemTreffer = New DevExpress.XtraLayout.LayoutControlItem()
        picWait = New DevExpress.XtraEditors.PictureEdit()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(cboKategorie, ComponentModel.ISupportInitialize).BeginInit()
        CType(lstArten, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSuchwert, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboArtenTyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboUmfang, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemKategorie, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpFilter, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSuchwert, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtenTyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUmfang, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTreffer, ComponentModel.ISupportInitialize).BeginInit()
        CType(picWait.Properties, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 476)
        FormFooter.MaximumSize = New Size(0, 44)
        FormFooter.MinimumSize = New Size(300, 44)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(800, 44)
        FormFooter.TabIndex = 1
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(cboKategorie)
        LayoutMain.Controls.Add(lstArten)
        LayoutMain.Controls.Add(txtSuchwert)
        LayoutMain.Controls.Add(cboArtenTyp)
        LayoutMain.Controls.Add(cboUmfang)
        LayoutMain.Controls.Add(lblTreffer)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(800, 476)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' cboKategorie
        ' 
        cboKategorie.AccessibleDescription = "Artengruppe, in der gesucht wird."
        cboKategorie.AccessibleName = "Kategorie"
        cboKategorie.AccessibleRole = AccessibleRole.DropList
        cboKategorie.AllowedChars = ""
        cboKategorie.AutoCompleteMode = AutoCompleteMode.None
        cboKategorie.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        cboKategorie.ButtonImage = Eingabe.eButtonImage.Standard
        cboKategorie.ButtonImageUser = Nothing
        cboKategorie.ButtonTabStop = False
        cboKategorie.ButtonToolTip = ""
        cboKategorie.CharacterCasing = CharacterCasing.Normal
        cboKategorie.CheckListItemsMode = Eingabe.eCheckListItemsMode.CancelEvent
        cboKategorie.DisplayMember = ""
        cboKategorie.DisplayText = ""
        cboKategorie.DropDownWidth = 80
        cboKategorie.EingabeToolTip = ""
        cboKategorie.IsButtonEnabled = True
        cboKategorie.IsButtonVisible = False
        cboKategorie.IsCheckForDistinctValues = True
        cboKategorie.IsCheckForListItems = False
        cboKategorie.IsDisableEvents = False
        cboKategorie.IsMultiLine = False
        cboKategorie.IsReadOnly = False
        cboKategorie.IsSorted = True
        cboKategorie.IsUseAdjustWidthComboBox = True
        cboKategorie.Location = New Point(84, 24)
        cboKategorie.MaxLength = 0
        cboKategorie.Name = "cboKategorie"
        cboKategorie.OLEDBConnection = Nothing
        cboKategorie.Scrollbars = ScrollBars.None
        cboKategorie.SelectOnFocus = True
        cboKategorie.SelectSQL = ""
        cboKategorie.Size = New Size(704, 20)
        cboKategorie.TabIndex = 0
        cboKategorie.TagExt = Nothing
        cboKategorie.TextAlign = HorizontalAlignment.Left
        cboKategorie.TextBorderColor = Nothing
        cboKategorie.Type = Eingabe.eType.DropDown
        cboKategorie.Value = ""
        cboKategorie.ValueMember = ""
        ' 
        ' lstArten
        ' 
        lstArten.AccessibleDescription = "Zeigt die gefundenen Arten; die Auswahl wird beim Bestätigen übernommen."
        lstArten.AccessibleName = "Trefferliste"
        lstArten.AllowUserEditColumnPositions = True
        lstArten.AllowUserResizeColumns = True
        lstArten.AllowUserResizeRows = False
        lstArten.ColumnMinWidth = 100
        lstArten.FilterBarModus = GridEx.eFilterBarModus.DropDown
        lstArten.IsShowFilterBar = False
        lstArten.IsToolTipVisible = True
        lstArten.Location = New Point(2, 48)
        lstArten.MaxRowsFilterBar = 50000
        lstArten.MultiSelect = True
        lstArten.Name = "lstArten"
        lstArten.RegistryName = ""
        lstArten.RegistryType = ""
        lstArten.Size = New Size(796, 300)
        lstArten.TabIndex = 1
        ' 
        ' txtSuchwert
        ' 
        txtSuchwert.AccessibleDescription = "Nimmt den Suchbegriff auf; die Trefferliste folgt der Eingabe."
        txtSuchwert.AccessibleDescriptionTextBox = "Nimmt den Suchbegriff auf; die Trefferliste folgt der Eingabe."
        txtSuchwert.AccessibleName = "Suchwert"
        txtSuchwert.AccessibleNameTextBox = "Suchwert"
        txtSuchwert.AccessibleRole = AccessibleRole.Text
        txtSuchwert.IsReadOnly = False
        txtSuchwert.Location = New Point(84, 372)
        txtSuchwert.MaxLength = 0
        txtSuchwert.Name = "txtSuchwert"
        txtSuchwert.SelectOnFocus = True
        txtSuchwert.Size = New Size(704, 22)
        txtSuchwert.TabIndex = 2
        txtSuchwert.Value = ""
        ' 
        ' cboArtenTyp
        ' 
        cboArtenTyp.AccessibleDescription = "Schränkt die Trefferliste auf einen Taxon-Typ ein."
        cboArtenTyp.AccessibleName = "Taxon-Typ"
        cboArtenTyp.AccessibleRole = AccessibleRole.DropList
        cboArtenTyp.AllowedChars = ""
        cboArtenTyp.AutoCompleteMode = AutoCompleteMode.None
        cboArtenTyp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        cboArtenTyp.ButtonImage = Eingabe.eButtonImage.Standard
        cboArtenTyp.ButtonImageUser = Nothing
        cboArtenTyp.ButtonTabStop = False
        cboArtenTyp.ButtonToolTip = ""
        cboArtenTyp.CharacterCasing = CharacterCasing.Normal
        cboArtenTyp.CheckListItemsMode = Eingabe.eCheckListItemsMode.CancelEvent
        cboArtenTyp.DisplayMember = ""
        cboArtenTyp.DisplayText = ""
        cboArtenTyp.DropDownWidth = 80
        cboArtenTyp.EingabeToolTip = ""
        cboArtenTyp.IsButtonEnabled = True
        cboArtenTyp.IsButtonVisible = False
        cboArtenTyp.IsCheckForDistinctValues = True
        cboArtenTyp.IsCheckForListItems = False
        cboArtenTyp.IsDisableEvents = False
        cboArtenTyp.IsMultiLine = False
        cboArtenTyp.IsReadOnly = False
        cboArtenTyp.IsSorted = False
        cboArtenTyp.IsUseAdjustWidthComboBox = True
        cboArtenTyp.Location = New Point(84, 398)
        cboArtenTyp.MaxLength = 0
        cboArtenTyp.Name = "cboArtenTyp"
        cboArtenTyp.OLEDBConnection = Nothing
        cboArtenTyp.Scrollbars = ScrollBars.None
        cboArtenTyp.SelectOnFocus = True
        cboArtenTyp.SelectSQL = ""
        cboArtenTyp.Size = New Size(704, 20)
        cboArtenTyp.TabIndex = 3
        cboArtenTyp.TagExt = Nothing
        cboArtenTyp.TextAlign = HorizontalAlignment.Left
        cboArtenTyp.TextBorderColor = Nothing
        cboArtenTyp.Type = Eingabe.eType.DropDown
        cboArtenTyp.Value = ""
        cboArtenTyp.ValueMember = ""
        ' 
        ' cboUmfang
        ' 
        cboUmfang.AccessibleDescription = "Legt fest, ob die untergeordneten Arten des Treffers in die Suche des Aufrufers einbezogen werden."
        cboUmfang.AccessibleName = "Umfang"
        cboUmfang.AccessibleRole = AccessibleRole.DropList
        cboUmfang.AllowedChars = ""
        cboUmfang.AutoCompleteMode = AutoCompleteMode.None
        cboUmfang.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        cboUmfang.ButtonImage = Eingabe.eButtonImage.Standard
        cboUmfang.ButtonImageUser = Nothing
        cboUmfang.ButtonTabStop = False
        cboUmfang.ButtonToolTip = ""
        cboUmfang.CharacterCasing = CharacterCasing.Normal
        cboUmfang.CheckListItemsMode = Eingabe.eCheckListItemsMode.CancelEvent
        cboUmfang.DisplayMember = ""
        cboUmfang.DisplayText = ""
        cboUmfang.DropDownWidth = 80
        cboUmfang.EingabeToolTip = ""
        cboUmfang.IsButtonEnabled = True
        cboUmfang.IsButtonVisible = False
        cboUmfang.IsCheckForDistinctValues = True
        cboUmfang.IsCheckForListItems = False
        cboUmfang.IsDisableEvents = False
        cboUmfang.IsMultiLine = False
        cboUmfang.IsReadOnly = False
        cboUmfang.IsSorted = False
        cboUmfang.IsUseAdjustWidthComboBox = True
        cboUmfang.Location = New Point(84, 424)
        cboUmfang.MaxLength = 0
        cboUmfang.Name = "cboUmfang"
        cboUmfang.OLEDBConnection = Nothing
        cboUmfang.Scrollbars = ScrollBars.None
        cboUmfang.SelectOnFocus = True
        cboUmfang.SelectSQL = ""
        cboUmfang.Size = New Size(704, 20)
        cboUmfang.TabIndex = 4
        cboUmfang.TagExt = Nothing
        cboUmfang.TextAlign = HorizontalAlignment.Left
        cboUmfang.TextBorderColor = Nothing
        cboUmfang.Type = Eingabe.eType.DropDown
        cboUmfang.Value = ""
        cboUmfang.ValueMember = ""
        ' 
        ' lblTreffer
        ' 
        lblTreffer.AccessibleDescription = "Zeigt, wie viele Arten die Suche gefunden hat."
        lblTreffer.AccessibleName = "Trefferzahl"
        lblTreffer.AccessibleRole = AccessibleRole.StaticText
        lblTreffer.Location = New Point(12, 342)
        lblTreffer.Name = "lblTreffer"
        lblTreffer.Size = New Size(776, 17)
        lblTreffer.StyleController = LayoutMain
        lblTreffer.TabIndex = 5
        lblTreffer.Text = ""
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange({itemKategorie, itemGrid, itemTreffer, grpFilter})
        Root.Name = "Root"
        Root.Size = New Size(800, 476)
        Root.Text = "Artensuche"
        ' 
        ' itemKategorie
        ' 
        itemKategorie.Control = cboKategorie
        itemKategorie.Location = New Point(0, 0)
        itemKategorie.MaxSize = New Size(0, 26)
        itemKategorie.MinSize = New Size(54, 26)
        itemKategorie.Name = "itemKategorie"
        itemKategorie.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemKategorie.Size = New Size(800, 26)
        itemKategorie.Text = "&Kategorie"
        ' 
        ' itemGrid
        ' 
        itemGrid.Control = lstArten
        itemGrid.Location = New Point(0, 26)
        itemGrid.Name = "itemGrid"
        itemGrid.Size = New Size(800, 304)
        itemGrid.TextVisible = False
        ' 
        ' grpFilter
        ' 
        grpFilter.Items.AddRange({itemSuchwert, itemArtenTyp, itemUmfang})
        grpFilter.Location = New Point(0, 347)
        grpFilter.MaxSize = New Size(0, 114)
        grpFilter.MinSize = New Size(54, 114)
        grpFilter.Name = "grpFilter"
        grpFilter.Size = New Size(800, 120)
        grpFilter.Text = "Liste filtern"
        ' 
        ' itemSuchwert
        ' 
        itemSuchwert.Control = txtSuchwert
        itemSuchwert.Location = New Point(0, 0)
        itemSuchwert.MaxSize = New Size(0, 26)
        itemSuchwert.MinSize = New Size(54, 26)
        itemSuchwert.Name = "itemSuchwert"
        itemSuchwert.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemSuchwert.Size = New Size(776, 26)
        itemSuchwert.Text = "&Suchwert"
        ' 
        ' itemArtenTyp
        ' 
        itemArtenTyp.Control = cboArtenTyp
        itemArtenTyp.Location = New Point(0, 26)
        itemArtenTyp.MaxSize = New Size(0, 26)
        itemArtenTyp.MinSize = New Size(54, 26)
        itemArtenTyp.Name = "itemArtenTyp"
        itemArtenTyp.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemArtenTyp.Size = New Size(776, 26)
        itemArtenTyp.Text = "&Taxon-Typ"
        ' 
        ' itemUmfang
        ' 
        itemUmfang.Control = cboUmfang
        itemUmfang.Location = New Point(0, 52)
        itemUmfang.MaxSize = New Size(0, 26)
        itemUmfang.MinSize = New Size(54, 26)
        itemUmfang.Name = "itemUmfang"
        itemUmfang.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUmfang.Size = New Size(776, 26)
        itemUmfang.Text = "&Umfang"
        ' 
        ' itemTreffer
        ' 
        itemTreffer.Control = lblTreffer
        itemTreffer.Location = New Point(0, 330)
        itemTreffer.MaxSize = New Size(0, 17)
        itemTreffer.MinSize = New Size(54, 17)
        itemTreffer.Name = "itemTreffer"
        itemTreffer.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemTreffer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemTreffer.Size = New Size(800, 17)
        itemTreffer.TextVisible = False
        ' 
        ' picWait
        ' 
        picWait.AccessibleDescription = "Zeigt an, dass die Trefferliste gerade neu aufgebaut wird."
        picWait.AccessibleName = "Wartehinweis"
        picWait.EditValue = My.Resources.Resources.loadera64
        picWait.Location = New Point(0, 0)
        picWait.Name = "picWait"
        picWait.Size = New Size(98, 88)
        picWait.Properties.AllowFocused = False
        picWait.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        picWait.Properties.ShowMenu = False
        picWait.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Clip
        picWait.TabIndex = 2
        picWait.TabStop = False
        ' 
        ' frmSearchArt
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        KeyPreview = True
        ClientSize = New Size(800, 520)
        Controls.Add(picWait)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmSearchArt"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "MultiBaseCS"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(cboKategorie, ComponentModel.ISupportInitialize).EndInit()
        CType(lstArten, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSuchwert, ComponentModel.ISupportInitialize).EndInit()
        CType(cboArtenTyp, ComponentModel.ISupportInitialize).EndInit()
        CType(cboUmfang, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemKategorie, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGrid, ComponentModel.ISupportInitialize).EndInit()
        CType(grpFilter, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSuchwert, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtenTyp, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUmfang, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTreffer, ComponentModel.ISupportInitialize).EndInit()
        CType(picWait.Properties, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooter As FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboKategorie As Eingabe
    Friend WithEvents lstArten As GridEx
    Friend WithEvents txtSuchwert As EingabeText
    Friend WithEvents cboArtenTyp As Eingabe
    Friend WithEvents cboUmfang As Eingabe
    Friend WithEvents lblTreffer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemKategorie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSuchwert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtenTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUmfang As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTreffer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents picWait As DevExpress.XtraEditors.PictureEdit
End Class
End Namespace
