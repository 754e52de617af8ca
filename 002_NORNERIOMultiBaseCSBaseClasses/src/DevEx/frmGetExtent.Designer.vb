Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetExtent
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

    'Erforderlich für den Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtyMaxWGS84 = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtyMinWGS84 = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtxMaxWGS84 = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtxMinWGS84 = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemxMin = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemxMax = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemyMin = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemyMax = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblHinweis = New DevExpress.XtraLayout.SimpleLabelItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtyMaxWGS84, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtyMinWGS84, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtxMaxWGS84, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtxMinWGS84, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemxMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemxMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemyMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemyMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 158)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(438, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtxMinWGS84)
        Me.LayoutMain.Controls.Add(Me.txtxMaxWGS84)
        Me.LayoutMain.Controls.Add(Me.txtyMinWGS84)
        Me.LayoutMain.Controls.Add(Me.txtyMaxWGS84)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(438, 158)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtyMaxWGS84
        '
        Me.txtyMaxWGS84.AccessibleDescription = "Nimmt die nördliche Grenze des Bereichs in WGS84 auf."
        Me.txtyMaxWGS84.AccessibleName = "Nordgrenze (Breite)"
        Me.txtyMaxWGS84.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtyMaxWGS84.IsReadOnly = False
        Me.txtyMaxWGS84.Location = New System.Drawing.Point(120, 83)
        Me.txtyMaxWGS84.Name = "txtyMaxWGS84"
        Me.txtyMaxWGS84.Size = New System.Drawing.Size(316, 20)
        Me.txtyMaxWGS84.TabIndex = 3
        Me.txtyMaxWGS84.Value = ""
        '
        'txtyMinWGS84
        '
        Me.txtyMinWGS84.AccessibleDescription = "Nimmt die südliche Grenze des Bereichs in WGS84 auf."
        Me.txtyMinWGS84.AccessibleName = "Südgrenze (Breite)"
        Me.txtyMinWGS84.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtyMinWGS84.IsReadOnly = False
        Me.txtyMinWGS84.Location = New System.Drawing.Point(120, 56)
        Me.txtyMinWGS84.Name = "txtyMinWGS84"
        Me.txtyMinWGS84.Size = New System.Drawing.Size(316, 20)
        Me.txtyMinWGS84.TabIndex = 2
        Me.txtyMinWGS84.Value = ""
        '
        'txtxMaxWGS84
        '
        Me.txtxMaxWGS84.AccessibleDescription = "Nimmt die östliche Grenze des Bereichs in WGS84 auf."
        Me.txtxMaxWGS84.AccessibleName = "Ostgrenze (Länge)"
        Me.txtxMaxWGS84.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtxMaxWGS84.IsReadOnly = False
        Me.txtxMaxWGS84.Location = New System.Drawing.Point(120, 29)
        Me.txtxMaxWGS84.Name = "txtxMaxWGS84"
        Me.txtxMaxWGS84.Size = New System.Drawing.Size(316, 20)
        Me.txtxMaxWGS84.TabIndex = 1
        Me.txtxMaxWGS84.Value = ""
        '
        'txtxMinWGS84
        '
        Me.txtxMinWGS84.AccessibleDescription = "Nimmt die westliche Grenze des Bereichs in WGS84 auf."
        Me.txtxMinWGS84.AccessibleName = "Westgrenze (Länge)"
        Me.txtxMinWGS84.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtxMinWGS84.IsReadOnly = False
        Me.txtxMinWGS84.Location = New System.Drawing.Point(120, 2)
        Me.txtxMinWGS84.Name = "txtxMinWGS84"
        Me.txtxMinWGS84.Size = New System.Drawing.Size(316, 20)
        Me.txtxMinWGS84.TabIndex = 0
        Me.txtxMinWGS84.Value = ""
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemxMin, Me.itemxMax, Me.itemyMin, Me.itemyMax, Me.lblHinweis})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(438, 158)
        Me.Root.Text = "Räumlichen Bereich festlegen"
        '
        'itemxMin
        '
        Me.itemxMin.Control = Me.txtxMinWGS84
        Me.itemxMin.Location = New System.Drawing.Point(0, 0)
        Me.itemxMin.Name = "itemxMin"
        Me.itemxMin.Size = New System.Drawing.Size(418, 27)
        Me.itemxMin.Text = "&Westgrenze (Länge)"
        '
        'itemxMax
        '
        Me.itemxMax.Control = Me.txtxMaxWGS84
        Me.itemxMax.Location = New System.Drawing.Point(0, 27)
        Me.itemxMax.Name = "itemxMax"
        Me.itemxMax.Size = New System.Drawing.Size(418, 27)
        Me.itemxMax.Text = "Ost&grenze (Länge)"
        '
        'itemyMin
        '
        Me.itemyMin.Control = Me.txtyMinWGS84
        Me.itemyMin.Location = New System.Drawing.Point(0, 54)
        Me.itemyMin.Name = "itemyMin"
        Me.itemyMin.Size = New System.Drawing.Size(418, 27)
        Me.itemyMin.Text = "&Südgrenze (Breite)"
        '
        'itemyMax
        '
        Me.itemyMax.Control = Me.txtyMaxWGS84
        Me.itemyMax.Location = New System.Drawing.Point(0, 81)
        Me.itemyMax.Name = "itemyMax"
        Me.itemyMax.Size = New System.Drawing.Size(418, 27)
        Me.itemyMax.Text = "&Nordgrenze (Breite)"
        '
        'lblHinweis
        '
        Me.lblHinweis.AllowHotTrack = False
        Me.lblHinweis.Location = New System.Drawing.Point(0, 108)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(418, 30)
        Me.lblHinweis.Text = "Dezimalgrad nach WGS84, etwa 13,75. Ein leeres Feld begrenzt nicht."
        Me.lblHinweis.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        '
        'frmGetExtent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(438, 202)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGetExtent"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Räumlicher Bereich"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtyMaxWGS84, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtyMinWGS84, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtxMaxWGS84, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtxMinWGS84, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemxMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemxMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemyMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemyMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtyMaxWGS84 As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtyMinWGS84 As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtxMaxWGS84 As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtxMinWGS84 As Standard.Controls.DevEx.EingabeText
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemxMin As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemxMax As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemyMin As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemyMax As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblHinweis As DevExpress.XtraLayout.SimpleLabelItem
End Class
End Namespace
