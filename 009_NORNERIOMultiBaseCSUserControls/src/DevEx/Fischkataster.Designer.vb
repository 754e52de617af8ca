Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fischkataster
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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

    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.Genehmigung = New NORNERIO.MultiBaseCS.UserControls.DevEx.Fischkataster_Genehmigung()
        Me.Probestelle = New NORNERIO.MultiBaseCS.UserControls.DevEx.Fischkataster_Probestelle()
        Me.Befischung = New NORNERIO.MultiBaseCS.UserControls.DevEx.Fischkataster_Befischung()
        Me.Beobachtungswerte = New NORNERIO.MultiBaseCS.UserControls.DevEx.Fischkataster_Beobachtungswerte()
        Me.Karte = New NORNERIO.MultiBaseCS.UserControls.DevEx.Fischkataster_Karte()
        Me.Standardwerte = New NORNERIO.MultiBaseCS.UserControls.DevEx.Fischkataster_Standardwerte()
        Me.Fangprotokoll = New NORNERIO.MultiBaseCS.UserControls.DevEx.Fischkataster_Fangprotokoll()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOben = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatenLinks = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGenehmigung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemProbestelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceLinks = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.grpDatenRechts = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBefischung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeobachtungswerte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRechts = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.splitterSpalten = New DevExpress.XtraLayout.SplitterItem()
        Me.grpDetail = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemKarte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStandardwerte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.splitterZeilen = New DevExpress.XtraLayout.SplitterItem()
        Me.itemFangprotokoll = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGenehmigung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemProbestelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenRechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBefischung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachtungswerte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitterSpalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStandardwerte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitterZeilen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFangprotokoll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.Genehmigung)
        Me.LayoutMain.Controls.Add(Me.Probestelle)
        Me.LayoutMain.Controls.Add(Me.Befischung)
        Me.LayoutMain.Controls.Add(Me.Beobachtungswerte)
        Me.LayoutMain.Controls.Add(Me.Karte)
        Me.LayoutMain.Controls.Add(Me.Standardwerte)
        Me.LayoutMain.Controls.Add(Me.Fangprotokoll)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(1100, 700)
        Me.LayoutMain.TabIndex = 0
        '
        'Genehmigung
        '
        Me.Genehmigung.AccessibleDescription = "Angaben zur Genehmigung des Fangprotokolls"
        Me.Genehmigung.AccessibleName = "Genehmigung"
        Me.Genehmigung.Location = New System.Drawing.Point(16, 44)
        Me.Genehmigung.Name = "Genehmigung"
        Me.Genehmigung.Size = New System.Drawing.Size(348, 150)
        Me.Genehmigung.TabIndex = 0
        '
        'Probestelle
        '
        Me.Probestelle.AccessibleDescription = "Angaben zur Probestelle des Fangprotokolls"
        Me.Probestelle.AccessibleName = "Probestelle"
        Me.Probestelle.Location = New System.Drawing.Point(16, 206)
        Me.Probestelle.Name = "Probestelle"
        Me.Probestelle.Size = New System.Drawing.Size(348, 198)
        Me.Probestelle.TabIndex = 1
        '
        'Befischung
        '
        Me.Befischung.AccessibleDescription = "Angaben zur Befischung"
        Me.Befischung.AccessibleName = "Befischung"
        Me.Befischung.Location = New System.Drawing.Point(376, 44)
        Me.Befischung.Name = "Befischung"
        Me.Befischung.Size = New System.Drawing.Size(336, 250)
        Me.Befischung.TabIndex = 2
        '
        'Beobachtungswerte
        '
        Me.Beobachtungswerte.AccessibleDescription = "Werte, die für alle Beobachtungen des Fangprotokolls gelten"
        Me.Beobachtungswerte.AccessibleName = "Werte für alle Beobachtungen"
        Me.Beobachtungswerte.Location = New System.Drawing.Point(376, 306)
        Me.Beobachtungswerte.Name = "Beobachtungswerte"
        Me.Beobachtungswerte.Size = New System.Drawing.Size(336, 118)
        Me.Beobachtungswerte.TabIndex = 3
        '
        'Karte
        '
        Me.Karte.AccessibleDescription = "Gewässer und Startpunkt auf der Übersichtskarte"
        Me.Karte.AccessibleName = "Übersichtskarte"
        Me.Karte.Location = New System.Drawing.Point(742, 44)
        Me.Karte.Name = "Karte"
        Me.Karte.Size = New System.Drawing.Size(338, 384)
        Me.Karte.TabIndex = 4
        '
        'Standardwerte
        '
        Me.Standardwerte.AccessibleDescription = "Standardwerte für neue Einträge im Fischkataster"
        Me.Standardwerte.AccessibleName = "Standardwerte"
        Me.Standardwerte.Location = New System.Drawing.Point(742, 44)
        Me.Standardwerte.Name = "Standardwerte"
        Me.Standardwerte.Size = New System.Drawing.Size(338, 384)
        Me.Standardwerte.TabIndex = 5
        '
        'Fangprotokoll
        '
        Me.Fangprotokoll.AccessibleDescription = "Beobachtungen des Fangprotokolls"
        Me.Fangprotokoll.AccessibleName = "Fangprotokoll"
        Me.Fangprotokoll.Location = New System.Drawing.Point(4, 444)
        Me.Fangprotokoll.Name = "Fangprotokoll"
        Me.Fangprotokoll.Size = New System.Drawing.Size(1092, 252)
        Me.Fangprotokoll.TabIndex = 6
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOben, Me.splitterZeilen, Me.itemFangprotokoll})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.Root.Size = New System.Drawing.Size(1100, 700)
        Me.Root.TextVisible = False
        '
        'grpOben
        '
        Me.grpOben.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpOben.GroupBordersVisible = False
        Me.grpOben.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDaten, Me.splitterSpalten, Me.grpDetail})
        Me.grpOben.Location = New System.Drawing.Point(0, 0)
        Me.grpOben.Name = "grpOben"
        Me.grpOben.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpOben.Size = New System.Drawing.Size(1092, 430)
        Me.grpOben.TextVisible = False
        '
        'grpDaten
        '
        Me.grpDaten.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.grpDaten.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenLinks, Me.grpDatenRechts})
        Me.grpDaten.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.grpDaten.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}})
        Me.grpDaten.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.Height = 100.0R, .SizeType = System.Windows.Forms.SizeType.Percent}})
        Me.grpDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpDaten.Name = "grpDaten"
        Me.grpDaten.Size = New System.Drawing.Size(720, 430)
        Me.grpDaten.Text = "Daten zum Fangprotokoll"
        '
        'grpDatenLinks
        '
        Me.grpDatenLinks.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpDatenLinks.GroupBordersVisible = False
        Me.grpDatenLinks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGenehmigung, Me.itemProbestelle, Me.spaceLinks})
        Me.grpDatenLinks.Location = New System.Drawing.Point(0, 0)
        Me.grpDatenLinks.Name = "grpDatenLinks"
        Me.grpDatenLinks.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 6, 0, 0)
        Me.grpDatenLinks.Size = New System.Drawing.Size(348, 384)
        Me.grpDatenLinks.TextVisible = False
        '
        'itemGenehmigung
        '
        Me.itemGenehmigung.Control = Me.Genehmigung
        Me.itemGenehmigung.Location = New System.Drawing.Point(0, 0)
        Me.itemGenehmigung.Name = "itemGenehmigung"
        Me.itemGenehmigung.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGenehmigung.Size = New System.Drawing.Size(348, 150)
        Me.itemGenehmigung.TextVisible = False
        '
        'itemProbestelle
        '
        Me.itemProbestelle.Control = Me.Probestelle
        Me.itemProbestelle.Location = New System.Drawing.Point(0, 150)
        Me.itemProbestelle.Name = "itemProbestelle"
        Me.itemProbestelle.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        Me.itemProbestelle.Size = New System.Drawing.Size(348, 210)
        Me.itemProbestelle.TextVisible = False
        '
        'spaceLinks
        '
        Me.spaceLinks.AllowHotTrack = False
        Me.spaceLinks.Location = New System.Drawing.Point(0, 360)
        Me.spaceLinks.Name = "spaceLinks"
        Me.spaceLinks.Size = New System.Drawing.Size(348, 24)
        '
        'grpDatenRechts
        '
        Me.grpDatenRechts.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpDatenRechts.GroupBordersVisible = False
        Me.grpDatenRechts.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBefischung, Me.itemBeobachtungswerte, Me.spaceRechts})
        Me.grpDatenRechts.Location = New System.Drawing.Point(348, 0)
        Me.grpDatenRechts.Name = "grpDatenRechts"
        Me.grpDatenRechts.OptionsTableLayoutItem.ColumnIndex = 1
        Me.grpDatenRechts.Padding = New DevExpress.XtraLayout.Utils.Padding(6, 0, 0, 0)
        Me.grpDatenRechts.Size = New System.Drawing.Size(348, 384)
        Me.grpDatenRechts.TextVisible = False
        '
        'itemBefischung
        '
        Me.itemBefischung.Control = Me.Befischung
        Me.itemBefischung.Location = New System.Drawing.Point(0, 0)
        Me.itemBefischung.Name = "itemBefischung"
        Me.itemBefischung.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemBefischung.Size = New System.Drawing.Size(336, 250)
        Me.itemBefischung.TextVisible = False
        '
        'itemBeobachtungswerte
        '
        Me.itemBeobachtungswerte.Control = Me.Beobachtungswerte
        Me.itemBeobachtungswerte.Location = New System.Drawing.Point(0, 250)
        Me.itemBeobachtungswerte.Name = "itemBeobachtungswerte"
        Me.itemBeobachtungswerte.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 12, 0)
        Me.itemBeobachtungswerte.Size = New System.Drawing.Size(336, 130)
        Me.itemBeobachtungswerte.TextVisible = False
        '
        'spaceRechts
        '
        Me.spaceRechts.AllowHotTrack = False
        Me.spaceRechts.Location = New System.Drawing.Point(0, 380)
        Me.spaceRechts.Name = "spaceRechts"
        Me.spaceRechts.Size = New System.Drawing.Size(336, 4)
        '
        'splitterSpalten
        '
        Me.splitterSpalten.Location = New System.Drawing.Point(720, 0)
        Me.splitterSpalten.Name = "splitterSpalten"
        Me.splitterSpalten.ShowSplitGlyph = DevExpress.Utils.DefaultBoolean.[True]
        Me.splitterSpalten.Size = New System.Drawing.Size(10, 430)
        '
        'grpDetail
        '
        Me.grpDetail.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.grpDetail.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemKarte, Me.itemStandardwerte})
        Me.grpDetail.Location = New System.Drawing.Point(730, 0)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpDetail.Size = New System.Drawing.Size(362, 430)
        Me.grpDetail.Text = "Übersichtskarte"
        '
        'itemKarte
        '
        Me.itemKarte.Control = Me.Karte
        Me.itemKarte.Location = New System.Drawing.Point(0, 0)
        Me.itemKarte.Name = "itemKarte"
        Me.itemKarte.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemKarte.Size = New System.Drawing.Size(338, 384)
        Me.itemKarte.TextVisible = False
        '
        'itemStandardwerte
        '
        Me.itemStandardwerte.Control = Me.Standardwerte
        Me.itemStandardwerte.Location = New System.Drawing.Point(0, 0)
        Me.itemStandardwerte.Name = "itemStandardwerte"
        Me.itemStandardwerte.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemStandardwerte.Size = New System.Drawing.Size(338, 384)
        Me.itemStandardwerte.TextVisible = False
        Me.itemStandardwerte.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'splitterZeilen
        '
        Me.splitterZeilen.Location = New System.Drawing.Point(0, 430)
        Me.splitterZeilen.FixedStyle = DevExpress.XtraLayout.SplitterItemFixedStyles.LeftTop
        Me.splitterZeilen.Name = "splitterZeilen"
        Me.splitterZeilen.ShowSplitGlyph = DevExpress.Utils.DefaultBoolean.[True]
        Me.splitterZeilen.Size = New System.Drawing.Size(1092, 10)
        '
        'itemFangprotokoll
        '
        Me.itemFangprotokoll.Control = Me.Fangprotokoll
        Me.itemFangprotokoll.Location = New System.Drawing.Point(0, 440)
        Me.itemFangprotokoll.Name = "itemFangprotokoll"
        Me.itemFangprotokoll.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemFangprotokoll.Size = New System.Drawing.Size(1092, 252)
        Me.itemFangprotokoll.TextVisible = False
        '
        'Fischkataster
        '
        Me.AutoLayoutZeilen = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "Fischkataster"
        Me.Size = New System.Drawing.Size(1100, 700)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGenehmigung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemProbestelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenRechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBefischung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachtungswerte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitterSpalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStandardwerte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitterZeilen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFangprotokoll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOben As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenLinks As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenRechts As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDetail As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents splitterSpalten As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents splitterZeilen As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents Genehmigung As Fischkataster_Genehmigung
    Friend WithEvents Probestelle As Fischkataster_Probestelle
    Friend WithEvents Befischung As Fischkataster_Befischung
    Friend WithEvents Beobachtungswerte As Fischkataster_Beobachtungswerte
    Friend WithEvents Karte As Fischkataster_Karte
    Friend WithEvents Standardwerte As Fischkataster_Standardwerte
    Friend WithEvents Fangprotokoll As Fischkataster_Fangprotokoll
    Friend WithEvents itemGenehmigung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemProbestelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBefischung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeobachtungswerte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKarte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStandardwerte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFangprotokoll As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceLinks As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents spaceRechts As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
