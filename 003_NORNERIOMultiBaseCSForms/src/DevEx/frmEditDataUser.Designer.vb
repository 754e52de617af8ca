Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditDataUser
    Inherits Standard.Controls.DevEx.frmBase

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.cboField = New Standard.Controls.DevEx.Eingabe()
        Me.txtWertText = New Standard.Controls.DevEx.Eingabe()
        Me.txtWert = New Standard.Controls.DevEx.FilterTextBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemField = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWertText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWert = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FormFooter = New Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.cboField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWertText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWertText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.cboField)
        Me.LayoutMain.Controls.Add(Me.txtWertText)
        Me.LayoutMain.Controls.Add(Me.txtWert)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(494, 97)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'cboField
        '
        Me.cboField.AccessibleDescription = "Feld, dessen Wert für alle gewählten Benutzer gesetzt wird."
        Me.cboField.AccessibleName = "Feld"
        Me.cboField.Location = New System.Drawing.Point(122, 40)
        Me.cboField.Name = "cboField"
        Me.cboField.Size = New System.Drawing.Size(360, 21)
        Me.cboField.TabIndex = 0
        Me.cboField.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Liste
        '
        'txtWertText
        '
        Me.txtWertText.AccessibleDescription = "Der Wert, der für alle gewählten Benutzer eingetragen wird."
        Me.txtWertText.AccessibleName = "Wert"
        Me.txtWertText.Location = New System.Drawing.Point(122, 65)
        Me.txtWertText.Name = "txtWertText"
        Me.txtWertText.Size = New System.Drawing.Size(360, 21)
        Me.txtWertText.TabIndex = 1
        Me.txtWertText.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        '
        'txtWert
        '
        Me.txtWert.AccessibleDescription = "Der Wert, der für alle gewählten Benutzer eingetragen wird."
        Me.txtWert.AccessibleName = "Wert"
        Me.txtWert.Location = New System.Drawing.Point(122, 65)
        Me.txtWert.Name = "txtWert"
        Me.txtWert.Size = New System.Drawing.Size(360, 21)
        Me.txtWert.TabIndex = 2
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemField, Me.itemWertText, Me.itemWert, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(494, 97)
        Me.Root.Text = "Wert für alle markierten Benutzer setzen"
        Me.Root.TextVisible = True
        '
        'itemField
        '
        Me.itemField.Control = Me.cboField
        Me.itemField.Location = New System.Drawing.Point(0, 0)
        Me.itemField.Name = "itemField"
        Me.itemField.Size = New System.Drawing.Size(474, 25)
        Me.itemField.Text = "&Feld"
        '
        'itemWertText
        '
        Me.itemWertText.Control = Me.txtWertText
        Me.itemWertText.Location = New System.Drawing.Point(0, 25)
        Me.itemWertText.Name = "itemWertText"
        Me.itemWertText.Size = New System.Drawing.Size(474, 25)
        Me.itemWertText.Text = "&Wert"
        '
        'itemWert
        '
        Me.itemWert.Control = Me.txtWert
        Me.itemWert.Location = New System.Drawing.Point(0, 50)
        Me.itemWert.Name = "itemWert"
        Me.itemWert.Size = New System.Drawing.Size(474, 25)
        Me.itemWert.Text = "&Wert"
        Me.itemWert.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 75)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(474, 12)
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Speichern, Übernehmen oder Verwerfen der Änderung."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Zusatz"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 97)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(494, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditDataUser
        '
        Me.AccessibleDescription = "Dialog zum Setzen eines Feldwerts für mehrere Benutzer auf einmal."
        Me.AccessibleName = "Benutzerdaten bearbeiten"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 135)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditDataUser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzer bearbeiten"
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWertText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWertText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents cboField As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemField As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtWertText As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemWertText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtWert As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemWert As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
