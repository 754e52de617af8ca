Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditRegion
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtGUIDRegion = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.chkIsVisible = New DevExpress.XtraEditors.CheckEdit()
        Me.txtRegion = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtKuerzel = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtRegionstyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtDatumStart = New DevExpress.XtraEditors.DateEdit()
        Me.txtEuring = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtZentrale = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtRegion_German = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtRegion_English = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtRegion_French = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtRegion_Spanish = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.chkFlagValid = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFlagBatBase = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFlagBirdBase = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGUIDRegion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemIsVisible = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKuerzel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegionstyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEuring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZentrale = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion_German = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion_English = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion_French = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion_Spanish = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFlagValid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFlagBatBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFlagBirdBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtGUIDRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsVisible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegionstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEuring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegion_German, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegion_English, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegion_French, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRegion_Spanish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFlagValid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFlagBatBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFlagBirdBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGUIDRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIsVisible, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegionstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEuring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion_German, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion_English, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion_French, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion_Spanish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFlagValid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFlagBatBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFlagBirdBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtGUIDRegion)
        Me.LayoutMain.Controls.Add(Me.chkIsVisible)
        Me.LayoutMain.Controls.Add(Me.txtRegion)
        Me.LayoutMain.Controls.Add(Me.txtKuerzel)
        Me.LayoutMain.Controls.Add(Me.txtRegionstyp)
        Me.LayoutMain.Controls.Add(Me.txtDatumStart)
        Me.LayoutMain.Controls.Add(Me.txtEuring)
        Me.LayoutMain.Controls.Add(Me.txtZentrale)
        Me.LayoutMain.Controls.Add(Me.txtRegion_German)
        Me.LayoutMain.Controls.Add(Me.txtRegion_English)
        Me.LayoutMain.Controls.Add(Me.txtRegion_French)
        Me.LayoutMain.Controls.Add(Me.txtRegion_Spanish)
        Me.LayoutMain.Controls.Add(Me.chkFlagValid)
        Me.LayoutMain.Controls.Add(Me.chkFlagBatBase)
        Me.LayoutMain.Controls.Add(Me.chkFlagBirdBase)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(579, 411)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtGUIDRegion
        '
        Me.txtGUIDRegion.AccessibleDescription = "Kennung der räumlichen Einheit. Sie wird vergeben und kann nicht geändert werden."
        Me.txtGUIDRegion.AccessibleName = "GUID-Region"
        Me.txtGUIDRegion.IsReadOnly = True
        Me.txtGUIDRegion.Location = New System.Drawing.Point(162, 40)
        Me.txtGUIDRegion.MaxLength = 32767
        Me.txtGUIDRegion.Name = "txtGUIDRegion"
        Me.txtGUIDRegion.Size = New System.Drawing.Size(311, 21)
        Me.txtGUIDRegion.TabIndex = 0
        '
        'chkIsVisible
        '
        Me.chkIsVisible.AccessibleDescription = "Steuert, ob die räumliche Einheit in Auswahllisten erscheint."
        Me.chkIsVisible.AccessibleName = "Sichtbar"
        Me.chkIsVisible.Location = New System.Drawing.Point(481, 40)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Properties.Caption = "S&ichtbar"
        Me.chkIsVisible.Size = New System.Drawing.Size(86, 20)
        Me.chkIsVisible.TabIndex = 1
        '
        'txtRegion
        '
        Me.txtRegion.AccessibleDescription = "Bezeichnung der räumlichen Einheit."
        Me.txtRegion.AccessibleName = "Bezeichnung"
        Me.txtRegion.Location = New System.Drawing.Point(162, 65)
        Me.txtRegion.MaxLength = 255
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.Size = New System.Drawing.Size(405, 21)
        Me.txtRegion.TabIndex = 2
        '
        'txtKuerzel
        '
        Me.txtKuerzel.AccessibleDescription = "Kurzform der Bezeichnung."
        Me.txtKuerzel.AccessibleName = "Kürzel"
        Me.txtKuerzel.Location = New System.Drawing.Point(162, 90)
        Me.txtKuerzel.MaxLength = 255
        Me.txtKuerzel.Name = "txtKuerzel"
        Me.txtKuerzel.Size = New System.Drawing.Size(405, 21)
        Me.txtKuerzel.TabIndex = 3
        '
        'txtRegionstyp
        '
        Me.txtRegionstyp.AccessibleDescription = "Art der räumlichen Einheit."
        Me.txtRegionstyp.AccessibleName = "Typ"
        Me.txtRegionstyp.Location = New System.Drawing.Point(162, 115)
        Me.txtRegionstyp.Name = "txtRegionstyp"
        Me.txtRegionstyp.Size = New System.Drawing.Size(405, 21)
        Me.txtRegionstyp.TabIndex = 4
        '
        'txtDatumStart
        '
        Me.txtDatumStart.AccessibleDescription = "Erster Tag, an dem die räumliche Einheit gilt."
        Me.txtDatumStart.AccessibleName = "Gültig ab"
        Me.txtDatumStart.EditValue = Nothing
        Me.txtDatumStart.Location = New System.Drawing.Point(162, 140)
        Me.txtDatumStart.Name = "txtDatumStart"
        Me.txtDatumStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.txtDatumStart.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.txtDatumStart.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDatumStart.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatumStart.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatumStart.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatumStart.Properties.NullText = ""
        Me.txtDatumStart.Properties.ShowClear = True
        Me.txtDatumStart.Properties.ShowToday = True
        Me.txtDatumStart.Size = New System.Drawing.Size(405, 21)
        Me.txtDatumStart.StyleController = Me.LayoutMain
        Me.txtDatumStart.TabIndex = 5
        '
        'txtEuring
        '
        Me.txtEuring.AccessibleDescription = "Euring-Kennung der räumlichen Einheit."
        Me.txtEuring.AccessibleName = "Euring"
        Me.txtEuring.Location = New System.Drawing.Point(162, 165)
        Me.txtEuring.MaxLength = 5
        Me.txtEuring.Name = "txtEuring"
        Me.txtEuring.Size = New System.Drawing.Size(405, 21)
        Me.txtEuring.TabIndex = 6
        '
        'txtZentrale
        '
        Me.txtZentrale.AccessibleDescription = "Beringungszentrale, zu der die räumliche Einheit gehört."
        Me.txtZentrale.AccessibleName = "Zentrale"
        Me.txtZentrale.Location = New System.Drawing.Point(162, 190)
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.Size = New System.Drawing.Size(405, 21)
        Me.txtZentrale.TabIndex = 7
        '
        'txtRegion_German
        '
        Me.txtRegion_German.AccessibleDescription = "Deutsche Bezeichnung der räumlichen Einheit."
        Me.txtRegion_German.AccessibleName = "Bezeichnung (Deutsch)"
        Me.txtRegion_German.Location = New System.Drawing.Point(162, 215)
        Me.txtRegion_German.MaxLength = 255
        Me.txtRegion_German.Name = "txtRegion_German"
        Me.txtRegion_German.Size = New System.Drawing.Size(405, 21)
        Me.txtRegion_German.TabIndex = 8
        '
        'txtRegion_English
        '
        Me.txtRegion_English.AccessibleDescription = "Englische Bezeichnung der räumlichen Einheit."
        Me.txtRegion_English.AccessibleName = "Bezeichnung (Englisch)"
        Me.txtRegion_English.Location = New System.Drawing.Point(162, 240)
        Me.txtRegion_English.MaxLength = 255
        Me.txtRegion_English.Name = "txtRegion_English"
        Me.txtRegion_English.Size = New System.Drawing.Size(405, 21)
        Me.txtRegion_English.TabIndex = 9
        '
        'txtRegion_French
        '
        Me.txtRegion_French.AccessibleDescription = "Französische Bezeichnung der räumlichen Einheit."
        Me.txtRegion_French.AccessibleName = "Bezeichnung (Französisch)"
        Me.txtRegion_French.Location = New System.Drawing.Point(162, 265)
        Me.txtRegion_French.MaxLength = 255
        Me.txtRegion_French.Name = "txtRegion_French"
        Me.txtRegion_French.Size = New System.Drawing.Size(405, 21)
        Me.txtRegion_French.TabIndex = 10
        '
        'txtRegion_Spanish
        '
        Me.txtRegion_Spanish.AccessibleDescription = "Spanische Bezeichnung der räumlichen Einheit."
        Me.txtRegion_Spanish.AccessibleName = "Bezeichnung (Spanisch)"
        Me.txtRegion_Spanish.Location = New System.Drawing.Point(162, 290)
        Me.txtRegion_Spanish.MaxLength = 255
        Me.txtRegion_Spanish.Name = "txtRegion_Spanish"
        Me.txtRegion_Spanish.Size = New System.Drawing.Size(405, 21)
        Me.txtRegion_Spanish.TabIndex = 11
        '
        'chkFlagValid
        '
        Me.chkFlagValid.AccessibleDescription = "Kennzeichnet die räumliche Einheit als aktuell gültig."
        Me.chkFlagValid.AccessibleName = "aktuell gültig"
        Me.chkFlagValid.Location = New System.Drawing.Point(162, 315)
        Me.chkFlagValid.Name = "chkFlagValid"
        Me.chkFlagValid.Properties.Caption = "aktuell gü&ltig"
        Me.chkFlagValid.Size = New System.Drawing.Size(405, 20)
        Me.chkFlagValid.TabIndex = 12
        '
        'chkFlagBatBase
        '
        Me.chkFlagBatBase.AccessibleDescription = "Kennzeichnet die räumliche Einheit als BatBase-Element."
        Me.chkFlagBatBase.AccessibleName = "BatBase-Element"
        Me.chkFlagBatBase.Location = New System.Drawing.Point(162, 339)
        Me.chkFlagBatBase.Name = "chkFlagBatBase"
        Me.chkFlagBatBase.Properties.Caption = "BatBase-Ele&ment"
        Me.chkFlagBatBase.Size = New System.Drawing.Size(405, 20)
        Me.chkFlagBatBase.TabIndex = 13
        '
        'chkFlagBirdBase
        '
        Me.chkFlagBirdBase.AccessibleDescription = "Kennzeichnet die räumliche Einheit als BirdBase-Element."
        Me.chkFlagBirdBase.AccessibleName = "BirdBase-Element"
        Me.chkFlagBirdBase.Location = New System.Drawing.Point(162, 363)
        Me.chkFlagBirdBase.Name = "chkFlagBirdBase"
        Me.chkFlagBirdBase.Properties.Caption = "Bi&rdBase-Element"
        Me.chkFlagBirdBase.Size = New System.Drawing.Size(405, 20)
        Me.chkFlagBirdBase.TabIndex = 14
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDaten})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(579, 411)
        Me.Root.Text = "Räumliche Einheit"
        Me.Root.TextVisible = True
        '
        'grpDaten
        '
        Me.grpDaten.GroupBordersVisible = False
        Me.grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGUIDRegion, Me.itemIsVisible, Me.itemRegion, Me.itemKuerzel, Me.itemRegionstyp, Me.itemDatumStart, Me.itemEuring, Me.itemZentrale, Me.itemRegion_German, Me.itemRegion_English, Me.itemRegion_French, Me.itemRegion_Spanish, Me.itemFlagValid, Me.itemFlagBatBase, Me.itemFlagBirdBase})
        Me.grpDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpDaten.Name = "grpDaten"
        Me.grpDaten.TextVisible = False
        '
        'itemGUIDRegion
        '
        Me.itemGUIDRegion.Control = Me.txtGUIDRegion
        Me.itemGUIDRegion.Location = New System.Drawing.Point(0, 0)
        Me.itemGUIDRegion.Name = "itemGUIDRegion"
        Me.itemGUIDRegion.Size = New System.Drawing.Size(469, 25)
        Me.itemGUIDRegion.Text = "&GUID-Region"
        '
        'itemIsVisible
        '
        Me.itemIsVisible.Control = Me.chkIsVisible
        Me.itemIsVisible.Location = New System.Drawing.Point(469, 0)
        Me.itemIsVisible.Name = "itemIsVisible"
        Me.itemIsVisible.Size = New System.Drawing.Size(90, 25)
        Me.itemIsVisible.TextVisible = False
        '
        'itemRegion
        '
        Me.itemRegion.Control = Me.txtRegion
        Me.itemRegion.Location = New System.Drawing.Point(0, 25)
        Me.itemRegion.Name = "itemRegion"
        Me.itemRegion.Size = New System.Drawing.Size(559, 25)
        Me.itemRegion.Text = "&Bezeichnung"
        '
        'itemKuerzel
        '
        Me.itemKuerzel.Control = Me.txtKuerzel
        Me.itemKuerzel.Location = New System.Drawing.Point(0, 50)
        Me.itemKuerzel.Name = "itemKuerzel"
        Me.itemKuerzel.Size = New System.Drawing.Size(559, 25)
        Me.itemKuerzel.Text = "&Kürzel"
        '
        'itemRegionstyp
        '
        Me.itemRegionstyp.Control = Me.txtRegionstyp
        Me.itemRegionstyp.Location = New System.Drawing.Point(0, 75)
        Me.itemRegionstyp.Name = "itemRegionstyp"
        Me.itemRegionstyp.Size = New System.Drawing.Size(559, 25)
        Me.itemRegionstyp.Text = "&Typ"
        '
        'itemDatumStart
        '
        Me.itemDatumStart.Control = Me.txtDatumStart
        Me.itemDatumStart.Location = New System.Drawing.Point(0, 100)
        Me.itemDatumStart.Name = "itemDatumStart"
        Me.itemDatumStart.Size = New System.Drawing.Size(559, 25)
        Me.itemDatumStart.Text = "Gültig &ab"
        '
        'itemEuring
        '
        Me.itemEuring.Control = Me.txtEuring
        Me.itemEuring.Location = New System.Drawing.Point(0, 125)
        Me.itemEuring.Name = "itemEuring"
        Me.itemEuring.Size = New System.Drawing.Size(559, 25)
        Me.itemEuring.Text = "&Euring"
        '
        'itemZentrale
        '
        Me.itemZentrale.Control = Me.txtZentrale
        Me.itemZentrale.Location = New System.Drawing.Point(0, 150)
        Me.itemZentrale.Name = "itemZentrale"
        Me.itemZentrale.Size = New System.Drawing.Size(559, 25)
        Me.itemZentrale.Text = "&Zentrale"
        '
        'itemRegion_German
        '
        Me.itemRegion_German.Control = Me.txtRegion_German
        Me.itemRegion_German.Location = New System.Drawing.Point(0, 175)
        Me.itemRegion_German.Name = "itemRegion_German"
        Me.itemRegion_German.Size = New System.Drawing.Size(559, 25)
        Me.itemRegion_German.Text = "Bezeichnung (&Deutsch)"
        '
        'itemRegion_English
        '
        Me.itemRegion_English.Control = Me.txtRegion_English
        Me.itemRegion_English.Location = New System.Drawing.Point(0, 200)
        Me.itemRegion_English.Name = "itemRegion_English"
        Me.itemRegion_English.Size = New System.Drawing.Size(559, 25)
        Me.itemRegion_English.Text = "Bezeichnung (E&nglisch)"
        '
        'itemRegion_French
        '
        Me.itemRegion_French.Control = Me.txtRegion_French
        Me.itemRegion_French.Location = New System.Drawing.Point(0, 225)
        Me.itemRegion_French.Name = "itemRegion_French"
        Me.itemRegion_French.Size = New System.Drawing.Size(559, 25)
        Me.itemRegion_French.Text = "Bezeichnung (&Französisch)"
        '
        'itemRegion_Spanish
        '
        Me.itemRegion_Spanish.Control = Me.txtRegion_Spanish
        Me.itemRegion_Spanish.Location = New System.Drawing.Point(0, 250)
        Me.itemRegion_Spanish.Name = "itemRegion_Spanish"
        Me.itemRegion_Spanish.Size = New System.Drawing.Size(559, 25)
        Me.itemRegion_Spanish.Text = "Bezeichnung (S&panisch)"
        '
        'itemFlagValid
        '
        Me.itemFlagValid.Control = Me.chkFlagValid
        Me.itemFlagValid.Location = New System.Drawing.Point(0, 275)
        Me.itemFlagValid.Name = "itemFlagValid"
        Me.itemFlagValid.Size = New System.Drawing.Size(559, 24)
        Me.itemFlagValid.Text = " "
        '
        'itemFlagBatBase
        '
        Me.itemFlagBatBase.Control = Me.chkFlagBatBase
        Me.itemFlagBatBase.Location = New System.Drawing.Point(0, 299)
        Me.itemFlagBatBase.Name = "itemFlagBatBase"
        Me.itemFlagBatBase.Size = New System.Drawing.Size(559, 24)
        Me.itemFlagBatBase.Text = " "
        '
        'itemFlagBirdBase
        '
        Me.itemFlagBirdBase.Control = Me.chkFlagBirdBase
        Me.itemFlagBirdBase.Location = New System.Drawing.Point(0, 323)
        Me.itemFlagBirdBase.Name = "itemFlagBirdBase"
        Me.itemFlagBirdBase.Size = New System.Drawing.Size(559, 24)
        Me.itemFlagBirdBase.Text = " "
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Speichern, Speichern und Neuanlegen oder Verwerfen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 411)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(579, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditRegion
        '
        Me.AccessibleDescription = "Dialog zum Anlegen und Bearbeiten einer räumlichen Einheit."
        Me.AccessibleName = "Räumliche Einheit bearbeiten"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(579, 449)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditRegion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Räumliche Einheit bearbeiten"
        CType(Me.itemFlagBirdBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFlagBatBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFlagValid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion_Spanish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion_French, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion_English, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion_German, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEuring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegionstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIsVisible, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGUIDRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFlagBirdBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFlagBatBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFlagValid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegion_Spanish, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegion_French, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegion_English, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegion_German, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEuring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegionstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsVisible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGUIDRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents txtGUIDRegion As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGUIDRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkIsVisible As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemIsVisible As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRegion As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtKuerzel As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemKuerzel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRegionstyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemRegionstyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDatumStart As DevExpress.XtraEditors.DateEdit
    Friend WithEvents itemDatumStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtEuring As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemEuring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtZentrale As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemZentrale As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRegion_German As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRegion_German As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRegion_English As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRegion_English As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRegion_French As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRegion_French As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtRegion_Spanish As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemRegion_Spanish As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkFlagValid As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemFlagValid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkFlagBatBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemFlagBatBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkFlagBirdBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemFlagBirdBase As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
