Imports System.ComponentModel

Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchRing
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.LayoutSuche = New DevExpress.XtraLayout.LayoutControl()
        Me.txtZentrale = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtRingserie = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtRingnummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAktenzeichen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cmdSearchRing = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSearchBeobachtungen = New DevExpress.XtraEditors.SimpleButton()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.FormFooterStyle = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemZentrale = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRingserie = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRingnummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAktenzeichen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpSchaltflaechen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.spaceSchaltflaechen = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemSearchRing = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSearchBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.SuspendLayout()
        CType(Me.LayoutSuche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutSuche.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingserie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAktenzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSchaltflaechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceSchaltflaechen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSearchRing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSearchBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.Horizontal = False
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.LayoutSuche)
        Me.SplitterMain.Panel1.Text = "Panel1"
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.GridGroupingControl)
        Me.SplitterMain.Panel2.Text = "Panel2"
        Me.SplitterMain.Size = New System.Drawing.Size(784, 516)
        Me.SplitterMain.Panel1.MinSize = 240
        Me.SplitterMain.SplitterPosition = 240
        Me.SplitterMain.TabIndex = 0
        '
        'LayoutSuche
        '
        Me.LayoutSuche.Controls.Add(Me.txtZentrale)
        Me.LayoutSuche.Controls.Add(Me.txtRingserie)
        Me.LayoutSuche.Controls.Add(Me.txtRingnummer)
        Me.LayoutSuche.Controls.Add(Me.txtAktenzeichen)
        Me.LayoutSuche.Controls.Add(Me.cmdSearchRing)
        Me.LayoutSuche.Controls.Add(Me.cmdSearchBeobachtungen)
        Me.LayoutSuche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutSuche.Location = New System.Drawing.Point(0, 0)
        Me.LayoutSuche.Name = "LayoutSuche"
        Me.LayoutSuche.Root = Me.Root
        Me.LayoutSuche.Size = New System.Drawing.Size(784, 240)
        Me.LayoutSuche.TabIndex = 0
        Me.LayoutSuche.Text = "LayoutSuche"
        '
        'txtZentrale
        '
        Me.txtZentrale.AccessibleDescription = "Beringungszentrale, in deren Bestand gesucht wird."
        Me.txtZentrale.AccessibleName = "Zentrale"
        Me.txtZentrale.Location = New System.Drawing.Point(140, 32)
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.Size = New System.Drawing.Size(632, 22)
        Me.txtZentrale.TabIndex = 0
        Me.txtZentrale.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Liste
        '
        'txtRingserie
        '
        Me.txtRingserie.AccessibleDescription = "Ringserie, in der gesucht wird."
        Me.txtRingserie.AccessibleName = "Ringserie"
        Me.txtRingserie.Location = New System.Drawing.Point(140, 58)
        Me.txtRingserie.Name = "txtRingserie"
        Me.txtRingserie.Size = New System.Drawing.Size(632, 22)
        Me.txtRingserie.TabIndex = 1
        Me.txtRingserie.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Liste
        '
        'txtRingnummer
        '
        Me.txtRingnummer.AccessibleDescription = "Gesuchte Ringnummer; der Stern steht fuer beliebige Zeichen."
        Me.txtRingnummer.AccessibleName = "Ringnummer"
        Me.txtRingnummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRingnummer.Location = New System.Drawing.Point(140, 84)
        Me.txtRingnummer.Name = "txtRingnummer"
        Me.txtRingnummer.SelectOnFocus = True
        Me.txtRingnummer.Size = New System.Drawing.Size(632, 22)
        Me.txtRingnummer.TabIndex = 2
        Me.txtRingnummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Sternpräfix
        '
        'txtAktenzeichen
        '
        Me.txtAktenzeichen.AccessibleDescription = "Gesuchtes Aktenzeichen; der Stern steht fuer beliebige Zeichen."
        Me.txtAktenzeichen.AccessibleName = "Aktenzeichen"
        Me.txtAktenzeichen.Location = New System.Drawing.Point(140, 110)
        Me.txtAktenzeichen.Name = "txtAktenzeichen"
        Me.txtAktenzeichen.SelectOnFocus = True
        Me.txtAktenzeichen.Size = New System.Drawing.Size(632, 22)
        Me.txtAktenzeichen.TabIndex = 3
        Me.txtAktenzeichen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Sternpräfix
        '
        'cmdSearchRing
        '
        Me.cmdSearchRing.AccessibleDescription = "Sucht Ringe, die zu den Angaben passen."
        Me.cmdSearchRing.AccessibleName = "Ringe suchen"
        Me.cmdSearchRing.Location = New System.Drawing.Point(452, 136)
        Me.cmdSearchRing.Name = "cmdSearchRing"
        Me.cmdSearchRing.Size = New System.Drawing.Size(160, 26)
        Me.cmdSearchRing.TabIndex = 4
        Me.cmdSearchRing.Text = "&Ringe suchen"
        '
        'cmdSearchBeobachtungen
        '
        Me.cmdSearchBeobachtungen.AccessibleDescription = "Sucht Beobachtungen, die zu den Angaben passen."
        Me.cmdSearchBeobachtungen.AccessibleName = "Beobachtungen suchen"
        Me.cmdSearchBeobachtungen.Location = New System.Drawing.Point(616, 136)
        Me.cmdSearchBeobachtungen.Name = "cmdSearchBeobachtungen"
        Me.cmdSearchBeobachtungen.Size = New System.Drawing.Size(160, 26)
        Me.cmdSearchBeobachtungen.TabIndex = 5
        Me.cmdSearchBeobachtungen.Text = "&Beobachtungen suchen"
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AccessibleDescription = "Gefundene Ringe oder Beobachtungen."
        Me.GridGroupingControl.AccessibleName = "Suchergebnis"
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.Size = New System.Drawing.Size(784, 331)
        Me.GridGroupingControl.TabIndex = 0
        '
        'FormFooterStyle
        '
        Me.FormFooterStyle.ApplyButtonVisible = False
        Me.FormFooterStyle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooterStyle.Location = New System.Drawing.Point(0, 516)
        Me.FormFooterStyle.Name = "FormFooterStyle"
        Me.FormFooterStyle.Size = New System.Drawing.Size(784, 45)
        Me.FormFooterStyle.TabIndex = 1
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemZentrale, Me.itemRingserie, Me.itemRingnummer, Me.itemAktenzeichen, Me.grpSchaltflaechen})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(784, 240)
        Me.Root.Text = "Ring oder Beobachtung suchen"
        '
        'itemZentrale
        '
        Me.itemZentrale.Control = Me.txtZentrale
        Me.itemZentrale.Location = New System.Drawing.Point(0, 0)
        Me.itemZentrale.Name = "itemZentrale"
        Me.itemZentrale.Size = New System.Drawing.Size(764, 26)
        Me.itemZentrale.Text = "&Zentrale"
        '
        'itemRingserie
        '
        Me.itemRingserie.Control = Me.txtRingserie
        Me.itemRingserie.Location = New System.Drawing.Point(0, 26)
        Me.itemRingserie.Name = "itemRingserie"
        Me.itemRingserie.Size = New System.Drawing.Size(764, 26)
        Me.itemRingserie.Text = "R&ingserie"
        '
        'itemRingnummer
        '
        Me.itemRingnummer.Control = Me.txtRingnummer
        Me.itemRingnummer.Location = New System.Drawing.Point(0, 52)
        Me.itemRingnummer.Name = "itemRingnummer"
        Me.itemRingnummer.Size = New System.Drawing.Size(764, 26)
        Me.itemRingnummer.Text = "Ring&nummer"
        '
        'itemAktenzeichen
        '
        Me.itemAktenzeichen.Control = Me.txtAktenzeichen
        Me.itemAktenzeichen.Location = New System.Drawing.Point(0, 78)
        Me.itemAktenzeichen.Name = "itemAktenzeichen"
        Me.itemAktenzeichen.Size = New System.Drawing.Size(764, 26)
        Me.itemAktenzeichen.Text = "&Aktenzeichen"
        '
        'grpSchaltflaechen
        '
        Me.grpSchaltflaechen.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpSchaltflaechen.GroupBordersVisible = False
        Me.grpSchaltflaechen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.spaceSchaltflaechen, Me.itemSearchRing, Me.itemSearchBeobachtungen})
        Me.grpSchaltflaechen.Location = New System.Drawing.Point(0, 104)
        Me.grpSchaltflaechen.Name = "grpSchaltflaechen"
        Me.grpSchaltflaechen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpSchaltflaechen.Size = New System.Drawing.Size(764, 30)
        Me.grpSchaltflaechen.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpSchaltflaechen.TextVisible = False
        '
        'spaceSchaltflaechen
        '
        Me.spaceSchaltflaechen.AllowHotTrack = False
        Me.spaceSchaltflaechen.Location = New System.Drawing.Point(0, 0)
        Me.spaceSchaltflaechen.Name = "spaceSchaltflaechen"
        Me.spaceSchaltflaechen.Size = New System.Drawing.Size(440, 30)
        '
        'itemSearchRing
        '
        Me.itemSearchRing.Control = Me.cmdSearchRing
        Me.itemSearchRing.Location = New System.Drawing.Point(440, 0)
        Me.itemSearchRing.Name = "itemSearchRing"
        Me.itemSearchRing.Size = New System.Drawing.Size(164, 30)
        Me.itemSearchRing.TextVisible = False
        '
        'itemSearchBeobachtungen
        '
        Me.itemSearchBeobachtungen.Control = Me.cmdSearchBeobachtungen
        Me.itemSearchBeobachtungen.Location = New System.Drawing.Point(604, 0)
        Me.itemSearchBeobachtungen.Name = "itemSearchBeobachtungen"
        Me.itemSearchBeobachtungen.Size = New System.Drawing.Size(164, 30)
        Me.itemSearchBeobachtungen.TextVisible = False
        '
        'frmSearchRing
        '
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.SplitterMain)
        Me.Controls.Add(Me.FormFooterStyle)
        Me.IconOptions.ShowIcon = False
        Me.Name = "frmSearchRing"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ringsuche"
        CType(Me.itemSearchBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSearchRing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceSchaltflaechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSchaltflaechen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAktenzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingserie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutSuche.ResumeLayout(False)
        CType(Me.LayoutSuche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitterMain As Standard.Controls.DevEx.SplitterEx
    Friend WithEvents LayoutSuche As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtZentrale As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtRingserie As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtRingnummer As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtAktenzeichen As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cmdSearchRing As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSearchBeobachtungen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GridGroupingControl As Standard.Controls.DevEx.GridEx
    Friend WithEvents FormFooterStyle As Standard.Controls.DevEx.FormFooter
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemZentrale As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRingserie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRingnummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAktenzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpSchaltflaechen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents spaceSchaltflaechen As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemSearchRing As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSearchBeobachtungen As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
