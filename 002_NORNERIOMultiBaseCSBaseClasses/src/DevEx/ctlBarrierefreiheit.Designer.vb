Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlBarrierefreiheit
    Inherits NORNERIO.MultiBaseCS.BaseClasses.DevEx.ctlOptionsseite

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
        Me.chkTabulatorAlleSpalten = New DevExpress.XtraEditors.CheckEdit()
        Me.lblHinweisTabulator = New DevExpress.XtraEditors.LabelControl()
        Me.lblHinweisPfeiltasten = New DevExpress.XtraEditors.LabelControl()
        Me.lblSprachausgabe = New DevExpress.XtraEditors.LabelControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpTastatur = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemTabulatorAlleSpalten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweisTabulator = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweisPfeiltasten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSprachausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTabulatorAlleSpalten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTastatur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTabulatorAlleSpalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweisTabulator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweisPfeiltasten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSprachausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkTabulatorAlleSpalten)
        Me.LayoutMain.Controls.Add(Me.lblHinweisTabulator)
        Me.LayoutMain.Controls.Add(Me.lblHinweisPfeiltasten)
        Me.LayoutMain.Controls.Add(Me.lblSprachausgabe)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkTabulatorAlleSpalten
        '
        Me.chkTabulatorAlleSpalten.AccessibleDescription = "Läßt die Tabulatortaste in Tabellen jede Spalte anlaufen, statt Merkmals- und Sym" &
    "bolspalten zu überspringen."
        Me.chkTabulatorAlleSpalten.AccessibleName = "Alle Spalten auch mit der Tabulatortaste anlaufen"
        Me.chkTabulatorAlleSpalten.Location = New System.Drawing.Point(12, 35)
        Me.chkTabulatorAlleSpalten.Name = "chkTabulatorAlleSpalten"
        Me.chkTabulatorAlleSpalten.Properties.Caption = "Alle Spalten auch mit der &Tabulatortaste anlaufen"
        Me.chkTabulatorAlleSpalten.Size = New System.Drawing.Size(536, 20)
        Me.chkTabulatorAlleSpalten.StyleController = Me.LayoutMain
        Me.chkTabulatorAlleSpalten.TabIndex = 0
        '
        'lblHinweisTabulator
        '
        Me.lblHinweisTabulator.AccessibleDescription = "Erläuterung zur Tabulatortaste."
        Me.lblHinweisTabulator.AccessibleName = "Erläuterung Tabulatortaste"
        Me.lblHinweisTabulator.Appearance.Options.UseTextOptions = True
        Me.lblHinweisTabulator.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHinweisTabulator.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHinweisTabulator.Location = New System.Drawing.Point(12, 59)
        Me.lblHinweisTabulator.Name = "lblHinweisTabulator"
        Me.lblHinweisTabulator.Size = New System.Drawing.Size(536, 44)
        Me.lblHinweisTabulator.StyleController = Me.LayoutMain
        Me.lblHinweisTabulator.TabIndex = 1
        Me.lblHinweisTabulator.Text = "Ohne diese Einstellung führt die Tabulatortaste von einem Eingabefeld zum nächste" &
    "n und überspringt Spalten, in denen es nichts einzugeben gibt — etwa die Merkmal" &
    "sbezeichnung und die Symbolspalten."
        '
        'lblHinweisPfeiltasten
        '
        Me.lblHinweisPfeiltasten.AccessibleDescription = "Erläuterung zu den Pfeiltasten."
        Me.lblHinweisPfeiltasten.AccessibleName = "Erläuterung Pfeiltasten"
        Me.lblHinweisPfeiltasten.Appearance.Options.UseTextOptions = True
        Me.lblHinweisPfeiltasten.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHinweisPfeiltasten.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHinweisPfeiltasten.Location = New System.Drawing.Point(12, 107)
        Me.lblHinweisPfeiltasten.Name = "lblHinweisPfeiltasten"
        Me.lblHinweisPfeiltasten.Size = New System.Drawing.Size(536, 44)
        Me.lblHinweisPfeiltasten.StyleController = Me.LayoutMain
        Me.lblHinweisPfeiltasten.TabIndex = 2
        Me.lblHinweisPfeiltasten.Text = "Mit den Pfeiltasten ist jede Zelle unabhängig davon erreichbar. Nur was den Einga" &
    "befokus bekommt, kann eine Sprachausgabe vorlesen; deshalb lässt sich das nicht " &
    "abschalten."
        '
        'lblSprachausgabe
        '
        Me.lblSprachausgabe.AccessibleDescription = "Meldet, ob Windows zurzeit eine Sprachausgabe führt."
        Me.lblSprachausgabe.AccessibleName = "Stand der Sprachausgabe"
        Me.lblSprachausgabe.Appearance.Options.UseTextOptions = True
        Me.lblSprachausgabe.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblSprachausgabe.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblSprachausgabe.Location = New System.Drawing.Point(12, 174)
        Me.lblSprachausgabe.Name = "lblSprachausgabe"
        Me.lblSprachausgabe.Size = New System.Drawing.Size(536, 26)
        Me.lblSprachausgabe.StyleController = Me.LayoutMain
        Me.lblSprachausgabe.TabIndex = 3
        Me.lblSprachausgabe.Text = "Windows meldet zurzeit keine laufende Sprachausgabe."
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpTastatur, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpTastatur
        '
        Me.grpTastatur.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpTastatur.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemTabulatorAlleSpalten, Me.itemHinweisTabulator, Me.itemHinweisPfeiltasten, Me.itemSprachausgabe})
        Me.grpTastatur.Location = New System.Drawing.Point(0, 0)
        Me.grpTastatur.Name = "grpTastatur"
        Me.grpTastatur.Size = New System.Drawing.Size(560, 193)
        Me.grpTastatur.Text = "Tastaturbedienung in Tabellen"
        '
        'itemTabulatorAlleSpalten
        '
        Me.itemTabulatorAlleSpalten.Control = Me.chkTabulatorAlleSpalten
        Me.itemTabulatorAlleSpalten.Location = New System.Drawing.Point(0, 0)
        Me.itemTabulatorAlleSpalten.Name = "itemTabulatorAlleSpalten"
        Me.itemTabulatorAlleSpalten.Size = New System.Drawing.Size(540, 24)
        Me.itemTabulatorAlleSpalten.TextVisible = False
        '
        'itemHinweisTabulator
        '
        Me.itemHinweisTabulator.Control = Me.lblHinweisTabulator
        Me.itemHinweisTabulator.Location = New System.Drawing.Point(0, 24)
        Me.itemHinweisTabulator.Name = "itemHinweisTabulator"
        Me.itemHinweisTabulator.Size = New System.Drawing.Size(540, 48)
        Me.itemHinweisTabulator.TextVisible = False
        '
        'itemHinweisPfeiltasten
        '
        Me.itemHinweisPfeiltasten.Control = Me.lblHinweisPfeiltasten
        Me.itemHinweisPfeiltasten.Location = New System.Drawing.Point(0, 72)
        Me.itemHinweisPfeiltasten.Name = "itemHinweisPfeiltasten"
        Me.itemHinweisPfeiltasten.Size = New System.Drawing.Size(540, 48)
        Me.itemHinweisPfeiltasten.TextVisible = False
        '
        'itemSprachausgabe
        '
        Me.itemSprachausgabe.Control = Me.lblSprachausgabe
        Me.itemSprachausgabe.Location = New System.Drawing.Point(0, 120)
        Me.itemSprachausgabe.Name = "itemSprachausgabe"
        Me.itemSprachausgabe.Size = New System.Drawing.Size(540, 30)
        Me.itemSprachausgabe.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 193)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 227)
        '
        'ctlBarrierefreiheit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlBarrierefreiheit"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkTabulatorAlleSpalten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTastatur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTabulatorAlleSpalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHinweisTabulator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHinweisPfeiltasten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSprachausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkTabulatorAlleSpalten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblHinweisTabulator As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblHinweisPfeiltasten As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSprachausgabe As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpTastatur As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemTabulatorAlleSpalten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisTabulator As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisPfeiltasten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSprachausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
