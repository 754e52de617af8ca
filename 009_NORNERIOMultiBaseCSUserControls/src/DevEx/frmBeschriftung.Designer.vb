Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBeschriftung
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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.cboFeld = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.edtSchriftart = New DevExpress.XtraEditors.FontEdit()
        Me.spnGroesse = New DevExpress.XtraEditors.SpinEdit()
        Me.edtFarbe = New DevExpress.XtraEditors.ColorPickEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFeld = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSchriftart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGroesse = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFarbe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.cboFeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtSchriftart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnGroesse.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.edtFarbe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSchriftart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGroesse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFarbe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 130)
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
        Me.FormFooter.Size = New System.Drawing.Size(420, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.cboFeld)
        Me.LayoutMain.Controls.Add(Me.edtSchriftart)
        Me.LayoutMain.Controls.Add(Me.spnGroesse)
        Me.LayoutMain.Controls.Add(Me.edtFarbe)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(420, 130)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'cboFeld
        '
        Me.cboFeld.AccessibleDescription = "Das Feld der Ebene, dessen Inhalt als Beschriftung in der Karte steht."
        Me.cboFeld.AccessibleDescriptionComboBox = "Das Feld der Ebene, dessen Inhalt als Beschriftung in der Karte steht."
        Me.cboFeld.AccessibleName = "Beschriftungsfeld"
        Me.cboFeld.AccessibleNameComboBox = "Beschriftungsfeld"
        Me.cboFeld.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboFeld.IsReadOnly = False
        Me.cboFeld.Location = New System.Drawing.Point(124, 22)
        Me.cboFeld.Name = "cboFeld"
        Me.cboFeld.Size = New System.Drawing.Size(292, 22)
        Me.cboFeld.TabIndex = 0
        '
        'edtSchriftart
        '
        Me.edtSchriftart.AccessibleDescription = "Die Schriftart, in der die Beschriftungen dieser Ebene gezeichnet werden."
        Me.edtSchriftart.AccessibleName = "Schriftart"
        Me.edtSchriftart.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.edtSchriftart.Location = New System.Drawing.Point(124, 48)
        Me.edtSchriftart.Name = "edtSchriftart"
        Me.edtSchriftart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtSchriftart.Size = New System.Drawing.Size(292, 20)
        Me.edtSchriftart.StyleController = Me.LayoutMain
        Me.edtSchriftart.TabIndex = 1
        '
        'spnGroesse
        '
        Me.spnGroesse.AccessibleDescription = "Die Schriftgröße in Punkt, zwischen 6 und 72."
        Me.spnGroesse.AccessibleName = "Schriftgröße"
        Me.spnGroesse.AccessibleRole = System.Windows.Forms.AccessibleRole.SpinButton
        Me.spnGroesse.Location = New System.Drawing.Point(124, 74)
        Me.spnGroesse.Name = "spnGroesse"
        Me.spnGroesse.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.spnGroesse.Properties.IsFloatValue = False
        Me.spnGroesse.Properties.MaskSettings.Set("mask", "N00")
        Me.spnGroesse.Properties.MaxValue = New Decimal(New Integer() {72, 0, 0, 0})
        Me.spnGroesse.Properties.MinValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.spnGroesse.Size = New System.Drawing.Size(292, 20)
        Me.spnGroesse.StyleController = Me.LayoutMain
        Me.spnGroesse.TabIndex = 2
        '
        'edtFarbe
        '
        Me.edtFarbe.AccessibleDescription = "Die Farbe der Beschriftung. Der helle Rand um die Schrift bleibt davon unberühr" &
    "t."
        Me.edtFarbe.AccessibleName = "Schriftfarbe"
        Me.edtFarbe.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.edtFarbe.EditValue = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.edtFarbe.Location = New System.Drawing.Point(124, 100)
        Me.edtFarbe.Name = "edtFarbe"
        Me.edtFarbe.Properties.AutomaticColor = System.Drawing.Color.Empty
        Me.edtFarbe.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.edtFarbe.Size = New System.Drawing.Size(292, 20)
        Me.edtFarbe.StyleController = Me.LayoutMain
        Me.edtFarbe.TabIndex = 3
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFeld, Me.itemSchriftart, Me.itemGroesse, Me.itemFarbe, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(420, 130)
        Me.Root.Text = "Beschriftung der Ebene"
        '
        'itemFeld
        '
        Me.itemFeld.Control = Me.cboFeld
        Me.itemFeld.Location = New System.Drawing.Point(0, 0)
        Me.itemFeld.Name = "itemFeld"
        Me.itemFeld.Size = New System.Drawing.Size(420, 26)
        Me.itemFeld.Text = "&Feld"
        '
        'itemSchriftart
        '
        Me.itemSchriftart.Control = Me.edtSchriftart
        Me.itemSchriftart.Location = New System.Drawing.Point(0, 26)
        Me.itemSchriftart.Name = "itemSchriftart"
        Me.itemSchriftart.Size = New System.Drawing.Size(420, 26)
        Me.itemSchriftart.Text = "Schrift&art"
        '
        'itemGroesse
        '
        Me.itemGroesse.Control = Me.spnGroesse
        Me.itemGroesse.Location = New System.Drawing.Point(0, 52)
        Me.itemGroesse.Name = "itemGroesse"
        Me.itemGroesse.Size = New System.Drawing.Size(420, 26)
        Me.itemGroesse.Text = "Schrift&größe"
        '
        'itemFarbe
        '
        Me.itemFarbe.Control = Me.edtFarbe
        Me.itemFarbe.Location = New System.Drawing.Point(0, 78)
        Me.itemFarbe.Name = "itemFarbe"
        Me.itemFarbe.Size = New System.Drawing.Size(420, 26)
        Me.itemFarbe.Text = "Schrift&farbe"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 104)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(420, 26)
        '
        'frmBeschriftung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 174)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBeschriftung"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Beschriftung festlegen"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.cboFeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtSchriftart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnGroesse.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.edtFarbe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSchriftart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGroesse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFarbe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboFeld As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents edtSchriftart As DevExpress.XtraEditors.FontEdit
    Friend WithEvents spnGroesse As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents edtFarbe As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFeld As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSchriftart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGroesse As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFarbe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
