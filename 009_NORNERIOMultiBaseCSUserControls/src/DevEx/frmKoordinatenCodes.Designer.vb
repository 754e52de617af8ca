Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKoordinatenCodes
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.cboSystem = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtWert = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtKoordinaten = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSystem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWert = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKoordinaten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.cboSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Übernehmen und Abbrechen."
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 126)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Übernehmen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(454, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.cboSystem)
        Me.LayoutMain.Controls.Add(Me.txtWert)
        Me.LayoutMain.Controls.Add(Me.txtKoordinaten)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(454, 126)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'cboSystem
        '
        Me.cboSystem.AccessibleDescription = "System, in dem der Wert angegeben ist."
        Me.cboSystem.AccessibleDescriptionComboBox = "System, in dem der Wert angegeben ist."
        Me.cboSystem.AccessibleName = "System"
        Me.cboSystem.AccessibleNameComboBox = "System"
        Me.cboSystem.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboSystem.IsReadOnly = False
        Me.cboSystem.Location = New System.Drawing.Point(104, 22)
        Me.cboSystem.Name = "cboSystem"
        Me.cboSystem.Size = New System.Drawing.Size(348, 22)
        Me.cboSystem.TabIndex = 0
        '
        'txtWert
        '
        Me.txtWert.AccessibleDescription = "Der Code oder die Koordinate im gewählten System."
        Me.txtWert.AccessibleDescriptionTextBox = "Der Code oder die Koordinate im gewählten System."
        Me.txtWert.AccessibleName = "Wert"
        Me.txtWert.AccessibleNameTextBox = "Wert"
        Me.txtWert.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWert.IsReadOnly = False
        Me.txtWert.Location = New System.Drawing.Point(104, 48)
        Me.txtWert.MaxLength = 0
        Me.txtWert.Name = "txtWert"
        Me.txtWert.SelectOnFocus = True
        Me.txtWert.Size = New System.Drawing.Size(348, 22)
        Me.txtWert.TabIndex = 1
        Me.txtWert.Value = ""
        '
        'txtKoordinaten
        '
        Me.txtKoordinaten.AccessibleDescription = "Zeigt die aus dem Wert berechnete Koordinate in Breite und Länge."
        Me.txtKoordinaten.AccessibleDescriptionTextBox = "Zeigt die aus dem Wert berechnete Koordinate in Breite und Länge."
        Me.txtKoordinaten.AccessibleName = "Koordinate"
        Me.txtKoordinaten.AccessibleNameTextBox = "Koordinate"
        Me.txtKoordinaten.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtKoordinaten.IsReadOnly = True
        Me.txtKoordinaten.Location = New System.Drawing.Point(104, 74)
        Me.txtKoordinaten.MaxLength = 0
        Me.txtKoordinaten.Name = "txtKoordinaten"
        Me.txtKoordinaten.Size = New System.Drawing.Size(348, 22)
        Me.txtKoordinaten.TabIndex = 2
        Me.txtKoordinaten.Value = ""
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = CType(3, DevExpress.Utils.GroupStyle)
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSystem, Me.itemWert, Me.itemKoordinaten, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(454, 126)
        Me.Root.Text = "Code oder Koordinate eingeben"
        '
        'itemSystem
        '
        Me.itemSystem.Control = Me.cboSystem
        Me.itemSystem.Location = New System.Drawing.Point(0, 0)
        Me.itemSystem.Name = "itemSystem"
        Me.itemSystem.Size = New System.Drawing.Size(454, 26)
        Me.itemSystem.Text = "&System"
        '
        'itemWert
        '
        Me.itemWert.Control = Me.txtWert
        Me.itemWert.Location = New System.Drawing.Point(0, 26)
        Me.itemWert.Name = "itemWert"
        Me.itemWert.Size = New System.Drawing.Size(454, 26)
        Me.itemWert.Text = "&Wert"
        '
        'itemKoordinaten
        '
        Me.itemKoordinaten.Control = Me.txtKoordinaten
        Me.itemKoordinaten.Location = New System.Drawing.Point(0, 52)
        Me.itemKoordinaten.Name = "itemKoordinaten"
        Me.itemKoordinaten.Size = New System.Drawing.Size(454, 26)
        Me.itemKoordinaten.Text = "&Koordinate"
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 78)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(454, 28)
        '
        'frmKoordinatenCodes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 170)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKoordinatenCodes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Koordinate übernehmen"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.cboSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboSystem As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtWert As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtKoordinaten As Standard.Controls.DevEx.EingabeText
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSystem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKoordinaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
