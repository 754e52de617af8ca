Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmKoordinate
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtX = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtY = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cmdRasterAssistent = New DevExpress.XtraEditors.SimpleButton()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemX = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemY = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRasterAssistent = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRasterAssistent = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRasterAssistent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRasterAssistent, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 128)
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
        Me.FormFooter.Size = New System.Drawing.Size(403, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtX)
        Me.LayoutMain.Controls.Add(Me.txtY)
        Me.LayoutMain.Controls.Add(Me.cmdRasterAssistent)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(403, 128)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtX
        '
        Me.txtX.AccessibleDescription = "Nimmt den Rechtswert oder die geographische Länge auf."
        Me.txtX.AccessibleDescriptionTextBox = "Nimmt den Rechtswert oder die geographische Länge auf."
        Me.txtX.AccessibleName = "X (RW oder Länge)"
        Me.txtX.AccessibleNameTextBox = "X (RW oder Länge)"
        Me.txtX.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtX.IsReadOnly = False
        Me.txtX.Location = New System.Drawing.Point(122, 22)
        Me.txtX.MaxLength = 0
        Me.txtX.Name = "txtX"
        Me.txtX.SelectOnFocus = True
        Me.txtX.Size = New System.Drawing.Size(279, 22)
        Me.txtX.TabIndex = 0
        Me.txtX.Value = ""
        '
        'txtY
        '
        Me.txtY.AccessibleDescription = "Nimmt den Hochwert oder die geographische Breite auf."
        Me.txtY.AccessibleDescriptionTextBox = "Nimmt den Hochwert oder die geographische Breite auf."
        Me.txtY.AccessibleName = "Y (HW oder Breite)"
        Me.txtY.AccessibleNameTextBox = "Y (HW oder Breite)"
        Me.txtY.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtY.IsReadOnly = False
        Me.txtY.Location = New System.Drawing.Point(122, 48)
        Me.txtY.MaxLength = 0
        Me.txtY.Name = "txtY"
        Me.txtY.SelectOnFocus = True
        Me.txtY.Size = New System.Drawing.Size(279, 22)
        Me.txtY.TabIndex = 1
        Me.txtY.Value = ""
        '
        'cmdRasterAssistent
        '
        Me.cmdRasterAssistent.AccessibleDescription = "Öffnet den Koordinaten- und Rasterassistenten und übernimmt dessen Ergebnis."
        Me.cmdRasterAssistent.AccessibleName = "Koordinaten- und Rasterassistent"
        Me.cmdRasterAssistent.Location = New System.Drawing.Point(2, 74)
        Me.cmdRasterAssistent.Name = "cmdRasterAssistent"
        Me.cmdRasterAssistent.Size = New System.Drawing.Size(22, 22)
        Me.cmdRasterAssistent.StyleController = Me.LayoutMain
        Me.cmdRasterAssistent.TabIndex = 2
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemX, Me.itemY, Me.itemRasterAssistent, Me.spaceRasterAssistent, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(403, 128)
        Me.Root.Text = "Koordinate in allen bekannten Bezugssystemen"
        '
        'itemX
        '
        Me.itemX.Control = Me.txtX
        Me.itemX.Location = New System.Drawing.Point(0, 0)
        Me.itemX.Name = "itemX"
        Me.itemX.Size = New System.Drawing.Size(403, 26)
        Me.itemX.Text = "&X (RW oder Länge)"
        '
        'itemY
        '
        Me.itemY.Control = Me.txtY
        Me.itemY.Location = New System.Drawing.Point(0, 26)
        Me.itemY.Name = "itemY"
        Me.itemY.Size = New System.Drawing.Size(403, 26)
        Me.itemY.Text = "&Y (HW oder Breite)"
        '
        'itemRasterAssistent
        '
        Me.itemRasterAssistent.Control = Me.cmdRasterAssistent
        Me.itemRasterAssistent.Location = New System.Drawing.Point(0, 52)
        Me.itemRasterAssistent.Name = "itemRasterAssistent"
        Me.itemRasterAssistent.Size = New System.Drawing.Size(26, 26)
        Me.itemRasterAssistent.TextVisible = False
        '
        'spaceRasterAssistent
        '
        Me.spaceRasterAssistent.AllowHotTrack = False
        Me.spaceRasterAssistent.Location = New System.Drawing.Point(26, 52)
        Me.spaceRasterAssistent.Name = "spaceRasterAssistent"
        Me.spaceRasterAssistent.Size = New System.Drawing.Size(377, 26)
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 78)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(403, 28)
        '
        'frmKoordinate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(403, 172)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKoordinate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Koordinate anzeigen"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRasterAssistent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRasterAssistent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtX As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtY As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cmdRasterAssistent As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemX As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemY As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRasterAssistent As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRasterAssistent As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
