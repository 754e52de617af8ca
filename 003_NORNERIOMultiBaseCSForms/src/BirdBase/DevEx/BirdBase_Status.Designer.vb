Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BirdBase_Status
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
    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtBStatus1 = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBrutstatus = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBStatus3 = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBStatus4 = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtQualitaetBeringung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBrutstatusFund = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtFundstatus = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtFundzustand = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtFundursache = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtQualitaetFund = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeBeringung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeFund = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBStatus1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBrutstatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBStatus3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBStatus4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQualitaetBeringung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBrutstatusFund = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFundstatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFundzustand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFundursache = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQualitaetFund = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeBeringung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeFund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBStatus1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBrutstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBStatus3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBStatus4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQualitaetBeringung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBrutstatusFund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundzustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundursache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQualitaetFund, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(420, 175)
        Me.PanelScroll.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Controls.Add(Me.txtBStatus1)
        Me.LayoutMain.Controls.Add(Me.txtBrutstatus)
        Me.LayoutMain.Controls.Add(Me.txtBStatus3)
        Me.LayoutMain.Controls.Add(Me.txtBStatus4)
        Me.LayoutMain.Controls.Add(Me.txtQualitaetBeringung)
        Me.LayoutMain.Controls.Add(Me.txtBrutstatusFund)
        Me.LayoutMain.Controls.Add(Me.txtFundstatus)
        Me.LayoutMain.Controls.Add(Me.txtFundzustand)
        Me.LayoutMain.Controls.Add(Me.txtFundursache)
        Me.LayoutMain.Controls.Add(Me.txtQualitaetFund)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(420, 175)
        Me.LayoutMain.TabIndex = 0
        '
        'txtBStatus1
        '
        Me.txtBStatus1.AccessibleDescription = "Erste EURING-Kennzahl zum Brutstatus"
        Me.txtBStatus1.AccessibleName = "BStatus 1"
        Me.txtBStatus1.Location = New System.Drawing.Point(139, 32)
        Me.txtBStatus1.Name = "txtBStatus1"
        Me.txtBStatus1.Size = New System.Drawing.Size(267, 22)
        Me.txtBStatus1.TabIndex = 0
        '
        'txtBrutstatus
        '
        Me.txtBrutstatus.AccessibleDescription = "Brutstatus zum Zeitpunkt der Beringung"
        Me.txtBrutstatus.AccessibleName = "Brutstatus"
        Me.txtBrutstatus.Location = New System.Drawing.Point(139, 58)
        Me.txtBrutstatus.Name = "txtBrutstatus"
        Me.txtBrutstatus.Size = New System.Drawing.Size(267, 22)
        Me.txtBrutstatus.TabIndex = 1
        '
        'txtBStatus3
        '
        Me.txtBStatus3.AccessibleDescription = "Dritte EURING-Kennzahl zum Brutstatus"
        Me.txtBStatus3.AccessibleName = "BStatus 3"
        Me.txtBStatus3.Location = New System.Drawing.Point(139, 84)
        Me.txtBStatus3.Name = "txtBStatus3"
        Me.txtBStatus3.Size = New System.Drawing.Size(267, 22)
        Me.txtBStatus3.TabIndex = 2
        '
        'txtBStatus4
        '
        Me.txtBStatus4.AccessibleDescription = "Vierte EURING-Kennzahl zum Brutstatus"
        Me.txtBStatus4.AccessibleName = "BStatus 4"
        Me.txtBStatus4.Location = New System.Drawing.Point(139, 110)
        Me.txtBStatus4.Name = "txtBStatus4"
        Me.txtBStatus4.Size = New System.Drawing.Size(267, 22)
        Me.txtBStatus4.TabIndex = 3
        '
        'txtQualitaetBeringung
        '
        Me.txtQualitaetBeringung.AccessibleDescription = "Verlässlichkeit der Angaben zur Beringung"
        Me.txtQualitaetBeringung.AccessibleName = "Qualität"
        Me.txtQualitaetBeringung.Location = New System.Drawing.Point(139, 136)
        Me.txtQualitaetBeringung.Name = "txtQualitaetBeringung"
        Me.txtQualitaetBeringung.Size = New System.Drawing.Size(267, 22)
        Me.txtQualitaetBeringung.TabIndex = 4
        '
        'txtBrutstatusFund
        '
        Me.txtBrutstatusFund.AccessibleDescription = "Brutstatus zum Zeitpunkt des Fundes"
        Me.txtBrutstatusFund.AccessibleName = "Brutstatus"
        Me.txtBrutstatusFund.Location = New System.Drawing.Point(139, 32)
        Me.txtBrutstatusFund.Name = "txtBrutstatusFund"
        Me.txtBrutstatusFund.Size = New System.Drawing.Size(267, 22)
        Me.txtBrutstatusFund.TabIndex = 5
        '
        'txtFundstatus
        '
        Me.txtFundstatus.AccessibleDescription = "Was mit dem Vogel nach dem Fund geschah"
        Me.txtFundstatus.AccessibleName = "Fundstatus"
        Me.txtFundstatus.Location = New System.Drawing.Point(139, 58)
        Me.txtFundstatus.Name = "txtFundstatus"
        Me.txtFundstatus.Size = New System.Drawing.Size(267, 22)
        Me.txtFundstatus.TabIndex = 6
        '
        'txtFundzustand
        '
        Me.txtFundzustand.AccessibleDescription = "Zustand des Vogels beim Fund"
        Me.txtFundzustand.AccessibleName = "Fundzustand"
        Me.txtFundzustand.Location = New System.Drawing.Point(139, 84)
        Me.txtFundzustand.Name = "txtFundzustand"
        Me.txtFundzustand.Size = New System.Drawing.Size(267, 22)
        Me.txtFundzustand.TabIndex = 7
        '
        'txtFundursache
        '
        Me.txtFundursache.AccessibleDescription = "Ursache des Fundes"
        Me.txtFundursache.AccessibleName = "Fundursache"
        Me.txtFundursache.Location = New System.Drawing.Point(139, 110)
        Me.txtFundursache.Name = "txtFundursache"
        Me.txtFundursache.Size = New System.Drawing.Size(267, 22)
        Me.txtFundursache.TabIndex = 8
        '
        'txtQualitaetFund
        '
        Me.txtQualitaetFund.AccessibleDescription = "Verlässlichkeit der Angaben zum Fund"
        Me.txtQualitaetFund.AccessibleName = "Qualität"
        Me.txtQualitaetFund.Location = New System.Drawing.Point(139, 136)
        Me.txtQualitaetFund.Name = "txtQualitaetFund"
        Me.txtQualitaetFund.Size = New System.Drawing.Size(267, 22)
        Me.txtQualitaetFund.TabIndex = 9
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.GruppeBeringung, Me.GruppeFund})
        Me.Root.Name = "Root"
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(420, 175)
        Me.Root.Text = "Statusangaben"
        Me.Root.TextVisible = True
        '
        'GruppeBeringung
        '
        Me.GruppeBeringung.GroupBordersVisible = False
        Me.GruppeBeringung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBStatus1, Me.itemBrutstatus, Me.itemBStatus3, Me.itemBStatus4, Me.itemQualitaetBeringung})
        Me.GruppeBeringung.Location = New System.Drawing.Point(0, 0)
        Me.GruppeBeringung.Name = "GruppeBeringung"
        Me.GruppeBeringung.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.GruppeBeringung.Size = New System.Drawing.Size(396, 130)
        Me.GruppeBeringung.TextVisible = False
        '
        'GruppeFund
        '
        Me.GruppeFund.GroupBordersVisible = False
        Me.GruppeFund.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBrutstatusFund, Me.itemFundstatus, Me.itemFundzustand, Me.itemFundursache, Me.itemQualitaetFund})
        Me.GruppeFund.Location = New System.Drawing.Point(0, 130)
        Me.GruppeFund.Name = "GruppeFund"
        Me.GruppeFund.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.GruppeFund.Size = New System.Drawing.Size(396, 130)
        Me.GruppeFund.TextVisible = False
        '
        'itemBStatus1
        '
        Me.itemBStatus1.Control = Me.txtBStatus1
        Me.itemBStatus1.Location = New System.Drawing.Point(0, 0)
        Me.itemBStatus1.Name = "itemBStatus1"
        Me.itemBStatus1.Size = New System.Drawing.Size(396, 26)
        Me.itemBStatus1.Text = "BStatus &1"
        '
        'itemBrutstatus
        '
        Me.itemBrutstatus.Control = Me.txtBrutstatus
        Me.itemBrutstatus.Location = New System.Drawing.Point(0, 26)
        Me.itemBrutstatus.Name = "itemBrutstatus"
        Me.itemBrutstatus.Size = New System.Drawing.Size(396, 26)
        Me.itemBrutstatus.Text = "&Brutstatus"
        '
        'itemBStatus3
        '
        Me.itemBStatus3.Control = Me.txtBStatus3
        Me.itemBStatus3.Location = New System.Drawing.Point(0, 52)
        Me.itemBStatus3.Name = "itemBStatus3"
        Me.itemBStatus3.Size = New System.Drawing.Size(396, 26)
        Me.itemBStatus3.Text = "BStatus &3"
        '
        'itemBStatus4
        '
        Me.itemBStatus4.Control = Me.txtBStatus4
        Me.itemBStatus4.Location = New System.Drawing.Point(0, 78)
        Me.itemBStatus4.Name = "itemBStatus4"
        Me.itemBStatus4.Size = New System.Drawing.Size(396, 26)
        Me.itemBStatus4.Text = "BStatus &4"
        '
        'itemQualitaetBeringung
        '
        Me.itemQualitaetBeringung.Control = Me.txtQualitaetBeringung
        Me.itemQualitaetBeringung.Location = New System.Drawing.Point(0, 104)
        Me.itemQualitaetBeringung.Name = "itemQualitaetBeringung"
        Me.itemQualitaetBeringung.Size = New System.Drawing.Size(396, 26)
        Me.itemQualitaetBeringung.Text = "&Qualität"
        '
        'itemBrutstatusFund
        '
        Me.itemBrutstatusFund.Control = Me.txtBrutstatusFund
        Me.itemBrutstatusFund.Location = New System.Drawing.Point(0, 0)
        Me.itemBrutstatusFund.Name = "itemBrutstatusFund"
        Me.itemBrutstatusFund.Size = New System.Drawing.Size(396, 26)
        Me.itemBrutstatusFund.Text = "&Brutstatus"
        '
        'itemFundstatus
        '
        Me.itemFundstatus.Control = Me.txtFundstatus
        Me.itemFundstatus.Location = New System.Drawing.Point(0, 26)
        Me.itemFundstatus.Name = "itemFundstatus"
        Me.itemFundstatus.Size = New System.Drawing.Size(396, 26)
        Me.itemFundstatus.Text = "Fund&status"
        '
        'itemFundzustand
        '
        Me.itemFundzustand.Control = Me.txtFundzustand
        Me.itemFundzustand.Location = New System.Drawing.Point(0, 52)
        Me.itemFundzustand.Name = "itemFundzustand"
        Me.itemFundzustand.Size = New System.Drawing.Size(396, 26)
        Me.itemFundzustand.Text = "Fund&zustand"
        '
        'itemFundursache
        '
        Me.itemFundursache.Control = Me.txtFundursache
        Me.itemFundursache.Location = New System.Drawing.Point(0, 78)
        Me.itemFundursache.Name = "itemFundursache"
        Me.itemFundursache.Size = New System.Drawing.Size(396, 26)
        Me.itemFundursache.Text = "Fund&ursache"
        '
        'itemQualitaetFund
        '
        Me.itemQualitaetFund.Control = Me.txtQualitaetFund
        Me.itemQualitaetFund.Location = New System.Drawing.Point(0, 104)
        Me.itemQualitaetFund.Name = "itemQualitaetFund"
        Me.itemQualitaetFund.Size = New System.Drawing.Size(396, 26)
        Me.itemQualitaetFund.Text = "&Qualität"
        '
        'BirdBase_Status
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "BirdBase_Status"
        Me.Size = New System.Drawing.Size(420, 175)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeBeringung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeFund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBStatus1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBrutstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBStatus3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBStatus4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQualitaetBeringung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBrutstatusFund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundzustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundursache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQualitaetFund, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GruppeBeringung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GruppeFund As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtBStatus1 As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBrutstatus As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBStatus3 As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBStatus4 As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtQualitaetBeringung As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBrutstatusFund As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtFundstatus As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtFundzustand As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtFundursache As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtQualitaetFund As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBStatus1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBrutstatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBStatus3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBStatus4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQualitaetBeringung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBrutstatusFund As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFundstatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFundzustand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFundursache As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQualitaetFund As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
