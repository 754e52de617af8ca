Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditCaption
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
        Me.cmdFont = New DevExpress.XtraEditors.SimpleButton()
        Me.txtInputText = New DevExpress.XtraEditors.MemoEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemText = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceFont = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemFont = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtInputText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceFont, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFont, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 204)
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
        Me.FormFooter.Size = New System.Drawing.Size(409, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtInputText)
        Me.LayoutMain.Controls.Add(Me.cmdFont)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(409, 204)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'cmdFont
        '
        Me.cmdFont.AccessibleDescription = "Öffnet die Auswahl von Schriftart, Schriftgröße und Schriftfarbe."
        Me.cmdFont.AccessibleName = "Schriftart und -größe festlegen"
        Me.cmdFont.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdFont.Location = New System.Drawing.Point(189, 169)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Size = New System.Drawing.Size(218, 25)
        Me.cmdFont.StyleController = Me.LayoutMain
        Me.cmdFont.TabIndex = 1
        Me.cmdFont.Text = "&Schriftart und -größe festlegen"
        '
        'txtInputText
        '
        Me.txtInputText.AccessibleDescription = "Nimmt den Beschriftungstext auf. Mehrzeilige Eingabe ist möglich."
        Me.txtInputText.AccessibleName = "Beschriftung"
        Me.txtInputText.Location = New System.Drawing.Point(2, 2)
        Me.txtInputText.Name = "txtInputText"
        Me.txtInputText.Properties.AccessibleDescription = "Nimmt den Beschriftungstext auf. Mehrzeilige Eingabe ist möglich."
        Me.txtInputText.Properties.AccessibleName = "Beschriftung"
        Me.txtInputText.Size = New System.Drawing.Size(405, 163)
        Me.txtInputText.StyleController = Me.LayoutMain
        Me.txtInputText.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.False
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemText, Me.spaceFont, Me.itemFont})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(409, 204)
        Me.Root.Text = "Beschriftung"
        '
        'itemText
        '
        Me.itemText.Control = Me.txtInputText
        Me.itemText.Location = New System.Drawing.Point(0, 0)
        Me.itemText.Name = "itemText"
        Me.itemText.Size = New System.Drawing.Size(409, 167)
        Me.itemText.TextVisible = False
        '
        'spaceFont
        '
        Me.spaceFont.AllowHotTrack = False
        Me.spaceFont.Location = New System.Drawing.Point(0, 167)
        Me.spaceFont.Name = "spaceFont"
        Me.spaceFont.Size = New System.Drawing.Size(187, 29)
        '
        'itemFont
        '
        Me.itemFont.Control = Me.cmdFont
        Me.itemFont.Location = New System.Drawing.Point(187, 167)
        Me.itemFont.Name = "itemFont"
        Me.itemFont.Size = New System.Drawing.Size(222, 29)
        Me.itemFont.TextVisible = False
        '
        'frmEditCaption
        '
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 248)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditCaption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Beschriftung"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtInputText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceFont, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFont, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cmdFont As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtInputText As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemText As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceFont As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemFont As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
