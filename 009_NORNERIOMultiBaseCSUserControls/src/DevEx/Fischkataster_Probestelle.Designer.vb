Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Fischkataster_Probestelle
    Inherits ctlBase

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtGewaesser = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.txtLagebeschreibung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtAbschnitt = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStreckenlaenge = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStreckenbreite = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtKoordinate = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtProbestellenID = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGewaesser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLagebeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAbschnitt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStreckenlaenge = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStreckenbreite = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKoordinate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemProbestellenID = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtGewaesser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLagebeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAbschnitt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStreckenlaenge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStreckenbreite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKoordinate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProbestellenID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGewaesser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLagebeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAbschnitt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStreckenlaenge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStreckenbreite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKoordinate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemProbestellenID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(400, 220)
        Me.PanelScroll.TabIndex = 0
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtGewaesser)
        Me.LayoutMain.Controls.Add(Me.txtLagebeschreibung)
        Me.LayoutMain.Controls.Add(Me.txtAbschnitt)
        Me.LayoutMain.Controls.Add(Me.txtStreckenlaenge)
        Me.LayoutMain.Controls.Add(Me.txtStreckenbreite)
        Me.LayoutMain.Controls.Add(Me.txtKoordinate)
        Me.LayoutMain.Controls.Add(Me.txtProbestellenID)
        Me.LayoutMain.AutoScroll = False
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(400, 220)
        Me.LayoutMain.TabIndex = 0
        '
        'txtGewaesser
        '
        Me.txtGewaesser.AccessibleDescription = "Gewässer, an dem befischt wurde; wird über die Schaltfläche gewählt."
        Me.txtGewaesser.AccessibleName = "Gewässer"
        Me.txtGewaesser.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtGewaesser.AllowedChars = ""
        Me.txtGewaesser.ButtonToolTip = "Gewässer auswählen"
        Me.txtGewaesser.IsReadOnly = True
        Me.txtGewaesser.MaxLength = 0
        Me.txtGewaesser.Name = "txtGewaesser"
        Me.txtGewaesser.SelectOnFocus = True
        Me.txtGewaesser.TabIndex = 0
        Me.txtGewaesser.Value = ""
        '
        'txtLagebeschreibung
        '
        Me.txtLagebeschreibung.AccessibleDescription = "Beschreibung der Probestelle und ihrer Lage."
        Me.txtLagebeschreibung.AccessibleName = "Probestelle / Lage"
        Me.txtLagebeschreibung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLagebeschreibung.Name = "txtLagebeschreibung"
        Me.txtLagebeschreibung.SelectOnFocus = True
        Me.txtLagebeschreibung.TabIndex = 1
        Me.txtLagebeschreibung.Value = ""
        '
        'txtAbschnitt
        '
        Me.txtAbschnitt.AccessibleDescription = "Befischter Abschnitt des Gewässers."
        Me.txtAbschnitt.AccessibleName = "Abschnitt"
        Me.txtAbschnitt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtAbschnitt.Name = "txtAbschnitt"
        Me.txtAbschnitt.SelectOnFocus = True
        Me.txtAbschnitt.TabIndex = 2
        Me.txtAbschnitt.Value = ""
        '
        'txtStreckenlaenge
        '
        Me.txtStreckenlaenge.AccessibleDescription = "Länge der befischten Strecke in Metern."
        Me.txtStreckenlaenge.AccessibleName = "Streckenlänge (m)"
        Me.txtStreckenlaenge.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStreckenlaenge.AllowedChars = "0123456789,"
        Me.txtStreckenlaenge.Name = "txtStreckenlaenge"
        Me.txtStreckenlaenge.SelectOnFocus = True
        Me.txtStreckenlaenge.TabIndex = 3
        Me.txtStreckenlaenge.Value = ""
        '
        'txtStreckenbreite
        '
        Me.txtStreckenbreite.AccessibleDescription = "Breite der befischten Strecke in Metern."
        Me.txtStreckenbreite.AccessibleName = "Streckenbreite (m)"
        Me.txtStreckenbreite.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStreckenbreite.AllowedChars = "0123456789,"
        Me.txtStreckenbreite.Name = "txtStreckenbreite"
        Me.txtStreckenbreite.SelectOnFocus = True
        Me.txtStreckenbreite.TabIndex = 4
        Me.txtStreckenbreite.Value = ""
        '
        'txtKoordinate
        '
        Me.txtKoordinate.AccessibleDescription = "Koordinate des Startpunktes; wird über die Kopfzeile gesetzt."
        Me.txtKoordinate.AccessibleName = "Koordinate Startpunkt"
        Me.txtKoordinate.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtKoordinate.IsReadOnly = True
        Me.txtKoordinate.Name = "txtKoordinate"
        Me.txtKoordinate.SelectOnFocus = True
        Me.txtKoordinate.TabIndex = 5
        Me.txtKoordinate.Value = ""
        '
        'txtProbestellenID
        '
        Me.txtProbestellenID.AccessibleDescription = "Kennung der Probestelle."
        Me.txtProbestellenID.AccessibleName = "Probestellen-ID"
        Me.txtProbestellenID.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtProbestellenID.Name = "txtProbestellenID"
        Me.txtProbestellenID.SelectOnFocus = True
        Me.txtProbestellenID.TabIndex = 6
        Me.txtProbestellenID.Value = ""
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGewaesser, Me.itemLagebeschreibung, Me.itemAbschnitt, Me.itemStreckenlaenge, Me.itemStreckenbreite, Me.itemKoordinate, Me.itemProbestellenID})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(400, 220)
        Me.Root.Text = "Probestelle"
        Me.Root.TextVisible = False
        '
        'itemGewaesser
        '
        Me.itemGewaesser.Control = Me.txtGewaesser
        Me.itemGewaesser.Location = New System.Drawing.Point(0, 0)
        Me.itemGewaesser.Name = "itemGewaesser"
        Me.itemGewaesser.Size = New System.Drawing.Size(380, 24)
        Me.itemGewaesser.Text = "Ge&wässer"
        '
        'itemLagebeschreibung
        '
        Me.itemLagebeschreibung.Control = Me.txtLagebeschreibung
        Me.itemLagebeschreibung.Location = New System.Drawing.Point(0, 24)
        Me.itemLagebeschreibung.Name = "itemLagebeschreibung"
        Me.itemLagebeschreibung.OptionsTableLayoutItem.RowIndex = 1
        Me.itemLagebeschreibung.Size = New System.Drawing.Size(380, 24)
        Me.itemLagebeschreibung.Text = "Probestelle / &Lage"
        '
        'itemAbschnitt
        '
        Me.itemAbschnitt.Control = Me.txtAbschnitt
        Me.itemAbschnitt.Location = New System.Drawing.Point(0, 48)
        Me.itemAbschnitt.Name = "itemAbschnitt"
        Me.itemAbschnitt.OptionsTableLayoutItem.RowIndex = 2
        Me.itemAbschnitt.Size = New System.Drawing.Size(380, 24)
        Me.itemAbschnitt.Text = "A&bschnitt"
        '
        'itemStreckenlaenge
        '
        Me.itemStreckenlaenge.Control = Me.txtStreckenlaenge
        Me.itemStreckenlaenge.Location = New System.Drawing.Point(0, 72)
        Me.itemStreckenlaenge.Name = "itemStreckenlaenge"
        Me.itemStreckenlaenge.OptionsTableLayoutItem.RowIndex = 3
        Me.itemStreckenlaenge.Size = New System.Drawing.Size(380, 24)
        Me.itemStreckenlaenge.Text = "Streckenlän&ge (m)"
        '
        'itemStreckenbreite
        '
        Me.itemStreckenbreite.Control = Me.txtStreckenbreite
        Me.itemStreckenbreite.Location = New System.Drawing.Point(0, 96)
        Me.itemStreckenbreite.Name = "itemStreckenbreite"
        Me.itemStreckenbreite.OptionsTableLayoutItem.RowIndex = 4
        Me.itemStreckenbreite.Size = New System.Drawing.Size(380, 24)
        Me.itemStreckenbreite.Text = "Streckenb&reite (m)"
        '
        'itemKoordinate
        '
        Me.itemKoordinate.Control = Me.txtKoordinate
        Me.itemKoordinate.Location = New System.Drawing.Point(0, 120)
        Me.itemKoordinate.Name = "itemKoordinate"
        Me.itemKoordinate.OptionsTableLayoutItem.RowIndex = 5
        Me.itemKoordinate.Size = New System.Drawing.Size(380, 24)
        Me.itemKoordinate.Text = "&Koordinate Startpunkt"
        '
        'itemProbestellenID
        '
        Me.itemProbestellenID.Control = Me.txtProbestellenID
        Me.itemProbestellenID.Location = New System.Drawing.Point(0, 144)
        Me.itemProbestellenID.Name = "itemProbestellenID"
        Me.itemProbestellenID.OptionsTableLayoutItem.RowIndex = 6
        Me.itemProbestellenID.Size = New System.Drawing.Size(380, 24)
        Me.itemProbestellenID.Text = "Probestellen-&ID"
        '
        'Fischkataster_Probestelle
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "Fischkataster_Probestelle"
        Me.Size = New System.Drawing.Size(400, 220)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtGewaesser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLagebeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAbschnitt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStreckenlaenge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStreckenbreite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKoordinate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProbestellenID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGewaesser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLagebeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAbschnitt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStreckenlaenge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStreckenbreite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKoordinate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemProbestellenID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtGewaesser As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents txtLagebeschreibung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtAbschnitt As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtStreckenlaenge As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtStreckenbreite As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtKoordinate As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtProbestellenID As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGewaesser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLagebeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAbschnitt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStreckenlaenge As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStreckenbreite As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKoordinate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemProbestellenID As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
