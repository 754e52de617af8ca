Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Daten_AdditionalFields
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
    Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
    Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
    Me.txtDurchgang = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txtGeprueftAm = New DevExpress.XtraEditors.DateEdit()
    Me.txtGeprueftVon = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
    Me.txtGeprueftInfo = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txtMasse = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txtLenUnterarm = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txtLen5Finger = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txtLenDaumen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txtMerkmal = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemDurchgang = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemGeprueftAm = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemGeprueftVon = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemGeprueftInfo = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemMasse = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemLenUnterarm = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemLen5Finger = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemLenDaumen = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemMerkmal = New DevExpress.XtraLayout.LayoutControlItem()
    CType(Me.txtGeprueftAm.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtGeprueftAm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PanelScroll.SuspendLayout()
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutMain.SuspendLayout()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemDurchgang, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemGeprueftAm, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemGeprueftVon, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemGeprueftInfo, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemMasse, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemLenUnterarm, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemLen5Finger, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemLenDaumen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemMerkmal, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LayoutMain
    '
    Me.LayoutMain.Controls.Add(Me.txtDurchgang)
    Me.LayoutMain.Controls.Add(Me.txtGeprueftAm)
    Me.LayoutMain.Controls.Add(Me.txtGeprueftVon)
    Me.LayoutMain.Controls.Add(Me.txtGeprueftInfo)
    Me.LayoutMain.Controls.Add(Me.txtMasse)
    Me.LayoutMain.Controls.Add(Me.txtLenUnterarm)
    Me.LayoutMain.Controls.Add(Me.txtLen5Finger)
    Me.LayoutMain.Controls.Add(Me.txtLenDaumen)
    Me.LayoutMain.Controls.Add(Me.txtMerkmal)
    Me.LayoutMain.AutoSize = True
    Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
    Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
    Me.LayoutMain.Name = "LayoutMain"
    Me.LayoutMain.Root = Me.Root
    Me.LayoutMain.Size = New System.Drawing.Size(257, 273)
    Me.LayoutMain.TabIndex = 0
    '
    'txtDurchgang
    '
    Me.txtDurchgang.AccessibleDescription = "Nummer des Durchgangs, in dem die Beobachtung erfasst wurde."
    Me.txtDurchgang.AccessibleName = "Durchgang"
    Me.txtDurchgang.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtDurchgang.AllowedChars = "0123456789"
    Me.txtDurchgang.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.txtDurchgang.IsButtonVisible = False
    Me.txtDurchgang.Location = New System.Drawing.Point(126, 14)
    Me.txtDurchgang.Name = "txtDurchgang"
    Me.txtDurchgang.Size = New System.Drawing.Size(117, 21)
    Me.txtDurchgang.TabIndex = 0
    Me.txtDurchgang.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    Me.txtDurchgang.Value = ""
    '
    'txtGeprueftAm
    '
    Me.txtGeprueftAm.AccessibleDescription = "Datum, an dem die Beobachtung geprüft wurde."
    Me.txtGeprueftAm.AccessibleName = "Geprüft am"
    Me.txtGeprueftAm.EditValue = Nothing
    Me.txtGeprueftAm.Location = New System.Drawing.Point(126, 39)
    Me.txtGeprueftAm.Name = "txtGeprueftAm"
    Me.txtGeprueftAm.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.txtGeprueftAm.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.txtGeprueftAm.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
    Me.txtGeprueftAm.Properties.Mask.EditMask = "dd.MM.yyyy"
    Me.txtGeprueftAm.Properties.Mask.UseMaskAsDisplayFormat = True
    Me.txtGeprueftAm.Properties.NullText = ""
    Me.txtGeprueftAm.Properties.ShowClear = True
    Me.txtGeprueftAm.Properties.ShowToday = True
    Me.txtGeprueftAm.Size = New System.Drawing.Size(117, 21)
    Me.txtGeprueftAm.TabIndex = 1
    '
    'txtGeprueftVon
    '
    Me.txtGeprueftVon.AccessibleDescription = "Person, welche die Beobachtung geprüft hat."
    Me.txtGeprueftVon.AccessibleName = "Geprüft von"
    Me.txtGeprueftVon.AccessibleRole = System.Windows.Forms.AccessibleRole.List
    Me.txtGeprueftVon.Location = New System.Drawing.Point(126, 64)
    Me.txtGeprueftVon.Name = "txtGeprueftVon"
    Me.txtGeprueftVon.Size = New System.Drawing.Size(117, 21)
    Me.txtGeprueftVon.TabIndex = 2
    Me.txtGeprueftVon.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
    '
    'txtGeprueftInfo
    '
    Me.txtGeprueftInfo.AccessibleDescription = "Ergänzende Angabe zur Prüfung der Beobachtung."
    Me.txtGeprueftInfo.AccessibleName = "Geprüft (Info)"
    Me.txtGeprueftInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtGeprueftInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.txtGeprueftInfo.IsButtonVisible = False
    Me.txtGeprueftInfo.Location = New System.Drawing.Point(126, 89)
    Me.txtGeprueftInfo.MaxLength = 255
    Me.txtGeprueftInfo.Name = "txtGeprueftInfo"
    Me.txtGeprueftInfo.Size = New System.Drawing.Size(117, 21)
    Me.txtGeprueftInfo.TabIndex = 3
    Me.txtGeprueftInfo.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    Me.txtGeprueftInfo.Value = ""
    '
    'txtMasse
    '
    Me.txtMasse.AccessibleDescription = "Gewicht des beobachteten Tieres."
    Me.txtMasse.AccessibleName = "Gewicht"
    Me.txtMasse.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtMasse.AllowedChars = "0123456789,."
    Me.txtMasse.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.txtMasse.IsButtonVisible = False
    Me.txtMasse.Location = New System.Drawing.Point(126, 114)
    Me.txtMasse.Name = "txtMasse"
    Me.txtMasse.Size = New System.Drawing.Size(117, 21)
    Me.txtMasse.TabIndex = 4
    Me.txtMasse.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    Me.txtMasse.Value = ""
    '
    'txtLenUnterarm
    '
    Me.txtLenUnterarm.AccessibleDescription = "Länge des Unterarms in Millimetern."
    Me.txtLenUnterarm.AccessibleName = "Länge Unterarm"
    Me.txtLenUnterarm.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtLenUnterarm.AllowedChars = "0123456789,."
    Me.txtLenUnterarm.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.txtLenUnterarm.IsButtonVisible = False
    Me.txtLenUnterarm.Location = New System.Drawing.Point(126, 139)
    Me.txtLenUnterarm.Name = "txtLenUnterarm"
    Me.txtLenUnterarm.Size = New System.Drawing.Size(117, 21)
    Me.txtLenUnterarm.TabIndex = 5
    Me.txtLenUnterarm.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    Me.txtLenUnterarm.Value = ""
    '
    'txtLen5Finger
    '
    Me.txtLen5Finger.AccessibleDescription = "Länge des fünften Fingers in Millimetern."
    Me.txtLen5Finger.AccessibleName = "Länge 5. Finger"
    Me.txtLen5Finger.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtLen5Finger.AllowedChars = "0123456789,."
    Me.txtLen5Finger.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.txtLen5Finger.IsButtonVisible = False
    Me.txtLen5Finger.Location = New System.Drawing.Point(126, 164)
    Me.txtLen5Finger.Name = "txtLen5Finger"
    Me.txtLen5Finger.Size = New System.Drawing.Size(117, 21)
    Me.txtLen5Finger.TabIndex = 6
    Me.txtLen5Finger.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    Me.txtLen5Finger.Value = ""
    '
    'txtLenDaumen
    '
    Me.txtLenDaumen.AccessibleDescription = "Länge des Daumens in Millimetern."
    Me.txtLenDaumen.AccessibleName = "Länge Daumen"
    Me.txtLenDaumen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtLenDaumen.AllowedChars = "0123456789,."
    Me.txtLenDaumen.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.txtLenDaumen.IsButtonVisible = False
    Me.txtLenDaumen.Location = New System.Drawing.Point(126, 189)
    Me.txtLenDaumen.Name = "txtLenDaumen"
    Me.txtLenDaumen.Size = New System.Drawing.Size(117, 21)
    Me.txtLenDaumen.TabIndex = 7
    Me.txtLenDaumen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    Me.txtLenDaumen.Value = ""
    '
    'txtMerkmal
    '
    Me.txtMerkmal.AccessibleDescription = "Besonderes Merkmal des beobachteten Tieres."
    Me.txtMerkmal.AccessibleName = "Merkmal"
    Me.txtMerkmal.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtMerkmal.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.txtMerkmal.IsButtonVisible = False
    Me.txtMerkmal.Location = New System.Drawing.Point(126, 214)
    Me.txtMerkmal.MaxLength = 255
    Me.txtMerkmal.Name = "txtMerkmal"
    Me.txtMerkmal.Size = New System.Drawing.Size(117, 21)
    Me.txtMerkmal.TabIndex = 8
    Me.txtMerkmal.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
    Me.txtMerkmal.Value = ""
    '
    'Root
    '
    Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
    Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
    Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDurchgang, Me.itemGeprueftAm, Me.itemGeprueftVon, Me.itemGeprueftInfo, Me.itemMasse, Me.itemLenUnterarm, Me.itemLen5Finger, Me.itemLenDaumen, Me.itemMerkmal})
    Me.Root.Name = "Root"
    Me.Root.Size = New System.Drawing.Size(257, 273)
    Me.Root.Text = "Weitere Eingabefelder"
    Me.Root.TextVisible = True
    '
    'itemDurchgang
    '
    Me.itemDurchgang.Control = Me.txtDurchgang
    Me.itemDurchgang.Location = New System.Drawing.Point(0, 0)
    Me.itemDurchgang.Name = "itemDurchgang"
    Me.itemDurchgang.Size = New System.Drawing.Size(233, 25)
    Me.itemDurchgang.Text = "Durchgang"
    '
    'itemGeprueftAm
    '
    Me.itemGeprueftAm.Control = Me.txtGeprueftAm
    Me.itemGeprueftAm.Location = New System.Drawing.Point(0, 25)
    Me.itemGeprueftAm.Name = "itemGeprueftAm"
    Me.itemGeprueftAm.Size = New System.Drawing.Size(233, 25)
    Me.itemGeprueftAm.Text = "Geprüft am"
    '
    'itemGeprueftVon
    '
    Me.itemGeprueftVon.Control = Me.txtGeprueftVon
    Me.itemGeprueftVon.Location = New System.Drawing.Point(0, 50)
    Me.itemGeprueftVon.Name = "itemGeprueftVon"
    Me.itemGeprueftVon.Size = New System.Drawing.Size(233, 25)
    Me.itemGeprueftVon.Text = "Geprüft von"
    '
    'itemGeprueftInfo
    '
    Me.itemGeprueftInfo.Control = Me.txtGeprueftInfo
    Me.itemGeprueftInfo.Location = New System.Drawing.Point(0, 75)
    Me.itemGeprueftInfo.Name = "itemGeprueftInfo"
    Me.itemGeprueftInfo.Size = New System.Drawing.Size(233, 25)
    Me.itemGeprueftInfo.Text = "Geprüft (Info)"
    '
    'itemMasse
    '
    Me.itemMasse.Control = Me.txtMasse
    Me.itemMasse.Location = New System.Drawing.Point(0, 100)
    Me.itemMasse.Name = "itemMasse"
    Me.itemMasse.Size = New System.Drawing.Size(233, 25)
    Me.itemMasse.Text = "Gewicht"
    '
    'itemLenUnterarm
    '
    Me.itemLenUnterarm.Control = Me.txtLenUnterarm
    Me.itemLenUnterarm.Location = New System.Drawing.Point(0, 125)
    Me.itemLenUnterarm.Name = "itemLenUnterarm"
    Me.itemLenUnterarm.Size = New System.Drawing.Size(233, 25)
    Me.itemLenUnterarm.Text = "Länge Unterarm"
    '
    'itemLen5Finger
    '
    Me.itemLen5Finger.Control = Me.txtLen5Finger
    Me.itemLen5Finger.Location = New System.Drawing.Point(0, 150)
    Me.itemLen5Finger.Name = "itemLen5Finger"
    Me.itemLen5Finger.Size = New System.Drawing.Size(233, 25)
    Me.itemLen5Finger.Text = "Länge 5. Finger"
    '
    'itemLenDaumen
    '
    Me.itemLenDaumen.Control = Me.txtLenDaumen
    Me.itemLenDaumen.Location = New System.Drawing.Point(0, 175)
    Me.itemLenDaumen.Name = "itemLenDaumen"
    Me.itemLenDaumen.Size = New System.Drawing.Size(233, 25)
    Me.itemLenDaumen.Text = "Länge Daumen"
    '
    'itemMerkmal
    '
    Me.itemMerkmal.Control = Me.txtMerkmal
    Me.itemMerkmal.Location = New System.Drawing.Point(0, 200)
    Me.itemMerkmal.Name = "itemMerkmal"
    Me.itemMerkmal.Size = New System.Drawing.Size(233, 25)
    Me.itemMerkmal.Text = "Merkmal"
    '
    'PanelScroll
    '
    Me.PanelScroll.AutoScroll = True
    Me.PanelScroll.Controls.Add(Me.LayoutMain)
    Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
    Me.PanelScroll.Name = "PanelScroll"
    Me.PanelScroll.Size = New System.Drawing.Size(257, 273)
    Me.PanelScroll.TabIndex = 1
    '
    'Daten_AdditionalFields
    '
    Me.Controls.Add(Me.PanelScroll)
    Me.Name = "Daten_AdditionalFields"
    Me.Size = New System.Drawing.Size(257, 273)
    CType(Me.txtGeprueftAm.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtGeprueftAm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutMain.ResumeLayout(False)
    CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemDurchgang, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemGeprueftAm, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemGeprueftVon, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemGeprueftInfo, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemMasse, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemLenUnterarm, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemLen5Finger, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemLenDaumen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemMerkmal, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelScroll.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
  Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents txtDurchgang As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents txtGeprueftAm As DevExpress.XtraEditors.DateEdit
  Friend WithEvents txtGeprueftVon As NORNERIO.Standard.Controls.DevEx.FilterTextBox
  Friend WithEvents txtGeprueftInfo As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents txtMasse As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents txtLenUnterarm As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents txtLen5Finger As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents txtLenDaumen As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents txtMerkmal As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents itemDurchgang As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemGeprueftAm As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemGeprueftVon As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemGeprueftInfo As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemMasse As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemLenUnterarm As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemLen5Finger As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemLenDaumen As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemMerkmal As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
