Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlFundpunktverortung
    Inherits ctlOptionsseite

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Die Timer-Komponente wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.chkBestaetigung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAutoOrtsbezeichnung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAutoHoehe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOpenMapAfterSetBasisort = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNoCheckWebConnection = New DevExpress.XtraEditors.CheckEdit()
        Me.txtMaxKachelAge = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.lblInfoAge = New DevExpress.XtraEditors.LabelControl()
        Me.txtMaxKachelCount = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.lblInfoCount = New DevExpress.XtraEditors.LabelControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpVerortung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBestaetigung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAutoOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAutoHoehe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOpenMapAfterSetBasisort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpKarte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemNoCheckWebConnection = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMaxKachelAge = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInfoAge = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMaxKachelCount = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInfoCount = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBestaetigung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoOrtsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoHoehe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpenMapAfterSetBasisort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNoCheckWebConnection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpVerortung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBestaetigung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAutoOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAutoHoehe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOpenMapAfterSetBasisort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpKarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNoCheckWebConnection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMaxKachelAge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInfoAge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMaxKachelCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInfoCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkBestaetigung)
        Me.LayoutMain.Controls.Add(Me.chkAutoOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.chkAutoHoehe)
        Me.LayoutMain.Controls.Add(Me.chkOpenMapAfterSetBasisort)
        Me.LayoutMain.Controls.Add(Me.chkNoCheckWebConnection)
        Me.LayoutMain.Controls.Add(Me.txtMaxKachelAge)
        Me.LayoutMain.Controls.Add(Me.lblInfoAge)
        Me.LayoutMain.Controls.Add(Me.txtMaxKachelCount)
        Me.LayoutMain.Controls.Add(Me.lblInfoCount)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkBestaetigung
        '
        Me.chkBestaetigung.AccessibleDescription = "Fragt vor dem Übernehmen einer Koordinate nach."
        Me.chkBestaetigung.AccessibleName = "Koordinatenübernahme bestätigen"
        Me.chkBestaetigung.Location = New System.Drawing.Point(12, 35)
        Me.chkBestaetigung.Name = "chkBestaetigung"
        Me.chkBestaetigung.Properties.Caption = "&Koordinatenübernahme bestätigen"
        Me.chkBestaetigung.Size = New System.Drawing.Size(536, 20)
        Me.chkBestaetigung.StyleController = Me.LayoutMain
        Me.chkBestaetigung.TabIndex = 0
        '
        'chkAutoOrtsbezeichnung
        '
        Me.chkAutoOrtsbezeichnung.AccessibleDescription = "Ermittelt die Ortsbezeichnung zur gesetzten Koordinate selbsttätig."
        Me.chkAutoOrtsbezeichnung.AccessibleName = "Ortsbezeichnung automatisch ermitteln"
        Me.chkAutoOrtsbezeichnung.Location = New System.Drawing.Point(12, 59)
        Me.chkAutoOrtsbezeichnung.Name = "chkAutoOrtsbezeichnung"
        Me.chkAutoOrtsbezeichnung.Properties.Caption = "&Ortsbezeichnung automatisch ermitteln"
        Me.chkAutoOrtsbezeichnung.Size = New System.Drawing.Size(536, 20)
        Me.chkAutoOrtsbezeichnung.StyleController = Me.LayoutMain
        Me.chkAutoOrtsbezeichnung.TabIndex = 1
        '
        'chkAutoHoehe
        '
        Me.chkAutoHoehe.AccessibleDescription = "Ermittelt die Höhe über dem Meeresspiegel zur gesetzten Koordinate selbsttätig."
        Me.chkAutoHoehe.AccessibleName = "Höhe automatisch ermitteln"
        Me.chkAutoHoehe.Location = New System.Drawing.Point(12, 83)
        Me.chkAutoHoehe.Name = "chkAutoHoehe"
        Me.chkAutoHoehe.Properties.Caption = "&Höhe automatisch ermitteln"
        Me.chkAutoHoehe.Size = New System.Drawing.Size(536, 20)
        Me.chkAutoHoehe.StyleController = Me.LayoutMain
        Me.chkAutoHoehe.TabIndex = 2
        '
        'chkOpenMapAfterSetBasisort
        '
        Me.chkOpenMapAfterSetBasisort.AccessibleDescription = "Öffnet die Fundpunktverortung, sobald ein Basisort gewählt wurde."
        Me.chkOpenMapAfterSetBasisort.AccessibleName = "Fundpunktverortung nach Auswahl eines Basisortes automatisch öffnen"
        Me.chkOpenMapAfterSetBasisort.Location = New System.Drawing.Point(12, 107)
        Me.chkOpenMapAfterSetBasisort.Name = "chkOpenMapAfterSetBasisort"
        Me.chkOpenMapAfterSetBasisort.Properties.Caption = "&Fundpunktverortung nach Auswahl eines Basisortes automatisch öffnen"
        Me.chkOpenMapAfterSetBasisort.Size = New System.Drawing.Size(536, 20)
        Me.chkOpenMapAfterSetBasisort.StyleController = Me.LayoutMain
        Me.chkOpenMapAfterSetBasisort.TabIndex = 3
        '
        'chkNoCheckWebConnection
        '
        Me.chkNoCheckWebConnection.AccessibleDescription = "Verzichtet auf die Prüfung, ob eine Internetverbindung besteht."
        Me.chkNoCheckWebConnection.AccessibleName = "Nicht auf bestehende Internetverbindung prüfen"
        Me.chkNoCheckWebConnection.Location = New System.Drawing.Point(12, 154)
        Me.chkNoCheckWebConnection.Name = "chkNoCheckWebConnection"
        Me.chkNoCheckWebConnection.Properties.Caption = "&Nicht auf bestehende Internetverbindung prüfen"
        Me.chkNoCheckWebConnection.Size = New System.Drawing.Size(536, 20)
        Me.chkNoCheckWebConnection.StyleController = Me.LayoutMain
        Me.chkNoCheckWebConnection.TabIndex = 4
        '
        'txtMaxKachelAge
        '
        Me.txtMaxKachelAge.AccessibleDescription = "Legt fest, nach wie vielen Tagen eine zwischengespeicherte Kartenkachel verworfe" &
    "n wird."
        Me.txtMaxKachelAge.AccessibleName = "Maximales Kachelalter in Tagen"
        Me.txtMaxKachelAge.Location = New System.Drawing.Point(196, 180)
        Me.txtMaxKachelAge.Name = "txtMaxKachelAge"
        Me.txtMaxKachelAge.Size = New System.Drawing.Size(352, 22)
        Me.txtMaxKachelAge.TabIndex = 5
        '
        'lblInfoAge
        '
        Me.lblInfoAge.AccessibleDescription = "Erläutert die Bedeutung des Wertes null beim Kachelalter."
        Me.lblInfoAge.AccessibleName = "Hinweis zum Kachelalter"
        Me.lblInfoAge.Location = New System.Drawing.Point(196, 206)
        Me.lblInfoAge.Name = "lblInfoAge"
        Me.lblInfoAge.Size = New System.Drawing.Size(352, 13)
        Me.lblInfoAge.StyleController = Me.LayoutMain
        Me.lblInfoAge.TabIndex = 6
        Me.lblInfoAge.Text = "[0] für unbegrenztes Alter der Kartenkacheln"
        '
        'txtMaxKachelCount
        '
        Me.txtMaxKachelCount.AccessibleDescription = "Legt fest, wie viele Kartenkacheln höchstens zwischengespeichert werden."
        Me.txtMaxKachelCount.AccessibleName = "Maximale Kachelanzahl"
        Me.txtMaxKachelCount.Location = New System.Drawing.Point(196, 223)
        Me.txtMaxKachelCount.Name = "txtMaxKachelCount"
        Me.txtMaxKachelCount.Size = New System.Drawing.Size(352, 22)
        Me.txtMaxKachelCount.TabIndex = 7
        '
        'lblInfoCount
        '
        Me.lblInfoCount.AccessibleDescription = "Erläutert die Bedeutung des Wertes null bei der Kachelanzahl."
        Me.lblInfoCount.AccessibleName = "Hinweis zur Kachelanzahl"
        Me.lblInfoCount.Location = New System.Drawing.Point(196, 249)
        Me.lblInfoCount.Name = "lblInfoCount"
        Me.lblInfoCount.Size = New System.Drawing.Size(352, 13)
        Me.lblInfoCount.StyleController = Me.LayoutMain
        Me.lblInfoCount.TabIndex = 8
        Me.lblInfoCount.Text = "[0] für unbegrenzte Anzahl an Kartenkacheln"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpVerortung, Me.grpKarte, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpVerortung
        '
        Me.grpVerortung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpVerortung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBestaetigung, Me.itemAutoOrtsbezeichnung, Me.itemAutoHoehe, Me.itemOpenMapAfterSetBasisort})
        Me.grpVerortung.Location = New System.Drawing.Point(0, 0)
        Me.grpVerortung.Name = "grpVerortung"
        Me.grpVerortung.Size = New System.Drawing.Size(560, 119)
        Me.grpVerortung.Text = "Einstellungen der Fundpunktverortung"
        '
        'itemBestaetigung
        '
        Me.itemBestaetigung.Control = Me.chkBestaetigung
        Me.itemBestaetigung.Location = New System.Drawing.Point(0, 0)
        Me.itemBestaetigung.Name = "itemBestaetigung"
        Me.itemBestaetigung.Size = New System.Drawing.Size(540, 24)
        Me.itemBestaetigung.TextVisible = False
        '
        'itemAutoOrtsbezeichnung
        '
        Me.itemAutoOrtsbezeichnung.Control = Me.chkAutoOrtsbezeichnung
        Me.itemAutoOrtsbezeichnung.Location = New System.Drawing.Point(0, 24)
        Me.itemAutoOrtsbezeichnung.Name = "itemAutoOrtsbezeichnung"
        Me.itemAutoOrtsbezeichnung.Size = New System.Drawing.Size(540, 24)
        Me.itemAutoOrtsbezeichnung.TextVisible = False
        '
        'itemAutoHoehe
        '
        Me.itemAutoHoehe.Control = Me.chkAutoHoehe
        Me.itemAutoHoehe.Location = New System.Drawing.Point(0, 48)
        Me.itemAutoHoehe.Name = "itemAutoHoehe"
        Me.itemAutoHoehe.Size = New System.Drawing.Size(540, 24)
        Me.itemAutoHoehe.TextVisible = False
        '
        'itemOpenMapAfterSetBasisort
        '
        Me.itemOpenMapAfterSetBasisort.Control = Me.chkOpenMapAfterSetBasisort
        Me.itemOpenMapAfterSetBasisort.Location = New System.Drawing.Point(0, 72)
        Me.itemOpenMapAfterSetBasisort.Name = "itemOpenMapAfterSetBasisort"
        Me.itemOpenMapAfterSetBasisort.Size = New System.Drawing.Size(540, 24)
        Me.itemOpenMapAfterSetBasisort.TextVisible = False
        '
        'grpKarte
        '
        Me.grpKarte.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpKarte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNoCheckWebConnection, Me.itemMaxKachelAge, Me.itemInfoAge, Me.itemMaxKachelCount, Me.itemInfoCount})
        Me.grpKarte.Location = New System.Drawing.Point(0, 119)
        Me.grpKarte.Name = "grpKarte"
        Me.grpKarte.Size = New System.Drawing.Size(560, 155)
        Me.grpKarte.Text = "WebTileServer-Kartenanzeige"
        '
        'itemNoCheckWebConnection
        '
        Me.itemNoCheckWebConnection.Control = Me.chkNoCheckWebConnection
        Me.itemNoCheckWebConnection.Location = New System.Drawing.Point(0, 0)
        Me.itemNoCheckWebConnection.Name = "itemNoCheckWebConnection"
        Me.itemNoCheckWebConnection.Size = New System.Drawing.Size(540, 26)
        Me.itemNoCheckWebConnection.TextVisible = False
        '
        'itemMaxKachelAge
        '
        Me.itemMaxKachelAge.Control = Me.txtMaxKachelAge
        Me.itemMaxKachelAge.Location = New System.Drawing.Point(0, 26)
        Me.itemMaxKachelAge.Name = "itemMaxKachelAge"
        Me.itemMaxKachelAge.Size = New System.Drawing.Size(540, 26)
        Me.itemMaxKachelAge.Text = "Maximales Kachel&alter in Tagen"
        '
        'itemInfoAge
        '
        Me.itemInfoAge.Control = Me.lblInfoAge
        Me.itemInfoAge.Location = New System.Drawing.Point(0, 52)
        Me.itemInfoAge.Name = "itemInfoAge"
        Me.itemInfoAge.Size = New System.Drawing.Size(540, 17)
        Me.itemInfoAge.TextVisible = False
        '
        'itemMaxKachelCount
        '
        Me.itemMaxKachelCount.Control = Me.txtMaxKachelCount
        Me.itemMaxKachelCount.Location = New System.Drawing.Point(0, 69)
        Me.itemMaxKachelCount.Name = "itemMaxKachelCount"
        Me.itemMaxKachelCount.Size = New System.Drawing.Size(540, 26)
        Me.itemMaxKachelCount.Text = "Maximale Kachel&anzahl"
        '
        'itemInfoCount
        '
        Me.itemInfoCount.Control = Me.lblInfoCount
        Me.itemInfoCount.Location = New System.Drawing.Point(0, 95)
        Me.itemInfoCount.Name = "itemInfoCount"
        Me.itemInfoCount.Size = New System.Drawing.Size(540, 17)
        Me.itemInfoCount.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 274)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 146)
        '
        'ctlFundpunktverortung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlFundpunktverortung"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkBestaetigung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoOrtsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoHoehe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpenMapAfterSetBasisort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoCheckWebConnection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpVerortung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBestaetigung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAutoOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAutoHoehe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOpenMapAfterSetBasisort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpKarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNoCheckWebConnection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMaxKachelAge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInfoAge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMaxKachelCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInfoCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkBestaetigung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAutoOrtsbezeichnung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAutoHoehe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOpenMapAfterSetBasisort As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNoCheckWebConnection As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtMaxKachelAge As Standard.Controls.DevEx.EingabeText
    Friend WithEvents lblInfoAge As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtMaxKachelCount As Standard.Controls.DevEx.EingabeText
    Friend WithEvents lblInfoCount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpVerortung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBestaetigung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAutoOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAutoHoehe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOpenMapAfterSetBasisort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpKarte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemNoCheckWebConnection As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMaxKachelAge As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInfoAge As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMaxKachelCount As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInfoCount As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
