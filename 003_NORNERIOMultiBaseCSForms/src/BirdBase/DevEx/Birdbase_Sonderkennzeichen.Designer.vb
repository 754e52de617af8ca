Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraLayout

Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BirdBase_Sonderkennzeichen
    Inherits Standard.Controls.DevEx.ctlBase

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
        Me.txtSonderkennzeichenArt = New Standard.Controls.DevEx.FilterTextBox()
        Me.txtSonderkennzeichenInhalt = New Standard.Controls.DevEx.FilterTextBox()
        Me.txtSonderkennzeichen = New Standard.Controls.DevEx.Eingabe()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSonderkennzeichenArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSonderkennzeichenInhalt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSonderkennzeichen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSonderkennzeichenArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSonderkennzeichenInhalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSonderkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelScroll
        '
        Me.PanelScroll.AutoScroll = True
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(420, 120)
        Me.PanelScroll.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Controls.Add(Me.txtSonderkennzeichenArt)
        Me.LayoutMain.Controls.Add(Me.txtSonderkennzeichenInhalt)
        Me.LayoutMain.Controls.Add(Me.txtSonderkennzeichen)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(420, 120)
        Me.LayoutMain.TabIndex = 0
        '
        'txtSonderkennzeichenArt
        '
        Me.txtSonderkennzeichenArt.AccessibleDescription = "Art des Sonderkennzeichens, etwa Farbring oder Sender"
        Me.txtSonderkennzeichenArt.AccessibleName = "Art"
        Me.txtSonderkennzeichenArt.Location = New System.Drawing.Point(139, 32)
        Me.txtSonderkennzeichenArt.Name = "txtSonderkennzeichenArt"
        Me.txtSonderkennzeichenArt.Size = New System.Drawing.Size(267, 22)
        Me.txtSonderkennzeichenArt.TabIndex = 0
        '
        'txtSonderkennzeichenInhalt
        '
        Me.txtSonderkennzeichenInhalt.AccessibleDescription = "Was das Sonderkennzeichen trägt, etwa Farbe oder Beschriftung"
        Me.txtSonderkennzeichenInhalt.AccessibleName = "Inhalt"
        Me.txtSonderkennzeichenInhalt.Location = New System.Drawing.Point(139, 58)
        Me.txtSonderkennzeichenInhalt.Name = "txtSonderkennzeichenInhalt"
        Me.txtSonderkennzeichenInhalt.Size = New System.Drawing.Size(267, 22)
        Me.txtSonderkennzeichenInhalt.TabIndex = 1
        '
        'txtSonderkennzeichen
        '
        Me.txtSonderkennzeichen.AccessibleDescription = "Die Kennzeichnung selbst, in Großbuchstaben"
        Me.txtSonderkennzeichen.AccessibleName = "Kennzeichnung"
        Me.txtSonderkennzeichen.Location = New System.Drawing.Point(139, 84)
        Me.txtSonderkennzeichen.MaxLength = 255
        Me.txtSonderkennzeichen.Name = "txtSonderkennzeichen"
        Me.txtSonderkennzeichen.Size = New System.Drawing.Size(267, 22)
        Me.txtSonderkennzeichen.TabIndex = 2
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSonderkennzeichenArt, Me.itemSonderkennzeichenInhalt, Me.itemSonderkennzeichen})
        Me.Root.Name = "Root"
        Me.Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Me.Root.Size = New System.Drawing.Size(420, 120)
        Me.Root.Text = "Sonderkennzeichen"
        Me.Root.TextVisible = True
        '
        'itemSonderkennzeichenArt
        '
        Me.itemSonderkennzeichenArt.Control = Me.txtSonderkennzeichenArt
        Me.itemSonderkennzeichenArt.Location = New System.Drawing.Point(0, 0)
        Me.itemSonderkennzeichenArt.Name = "itemSonderkennzeichenArt"
        Me.itemSonderkennzeichenArt.Size = New System.Drawing.Size(396, 26)
        Me.itemSonderkennzeichenArt.Text = "&Art"
        '
        'itemSonderkennzeichenInhalt
        '
        Me.itemSonderkennzeichenInhalt.Control = Me.txtSonderkennzeichenInhalt
        Me.itemSonderkennzeichenInhalt.Location = New System.Drawing.Point(0, 26)
        Me.itemSonderkennzeichenInhalt.Name = "itemSonderkennzeichenInhalt"
        Me.itemSonderkennzeichenInhalt.Size = New System.Drawing.Size(396, 26)
        Me.itemSonderkennzeichenInhalt.Text = "&Inhalt"
        '
        'itemSonderkennzeichen
        '
        Me.itemSonderkennzeichen.Control = Me.txtSonderkennzeichen
        Me.itemSonderkennzeichen.Location = New System.Drawing.Point(0, 52)
        Me.itemSonderkennzeichen.Name = "itemSonderkennzeichen"
        Me.itemSonderkennzeichen.Size = New System.Drawing.Size(396, 26)
        Me.itemSonderkennzeichen.Text = "&Kennzeichnung"
        '
        'BirdBase_Sonderkennzeichen
        '
        Me.AutoInhaltshoehe = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelScroll)
        Me.Name = "BirdBase_Sonderkennzeichen"
        Me.Size = New System.Drawing.Size(420, 120)
        Me.PanelScroll.ResumeLayout(False)
        Me.PanelScroll.PerformLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSonderkennzeichenArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSonderkennzeichenInhalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSonderkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents txtSonderkennzeichenArt As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtSonderkennzeichenInhalt As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtSonderkennzeichen As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemSonderkennzeichenArt As LayoutControlItem
    Friend WithEvents itemSonderkennzeichenInhalt As LayoutControlItem
    Friend WithEvents itemSonderkennzeichen As LayoutControlItem
End Class
End Namespace
