Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowMsg
    Inherits Controls.DevEx.frmBase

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
        Me.BrowserMsg = New System.Windows.Forms.WebBrowser()
        Me.picIcon = New DevExpress.XtraEditors.PictureEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpIcon = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemIcon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceIcon = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemBrowser = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.picIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBrowser, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 270)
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
        Me.FormFooter.Size = New System.Drawing.Size(603, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.picIcon)
        Me.LayoutMain.Controls.Add(Me.BrowserMsg)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(603, 270)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'BrowserMsg
        '
        Me.BrowserMsg.AccessibleDescription = "Zeigt den Meldungstext an."
        Me.BrowserMsg.AccessibleName = "Meldung"
        Me.BrowserMsg.Location = New System.Drawing.Point(96, 2)
        Me.BrowserMsg.MinimumSize = New System.Drawing.Size(20, 20)
        Me.BrowserMsg.Name = "BrowserMsg"
        Me.BrowserMsg.Size = New System.Drawing.Size(505, 266)
        Me.BrowserMsg.TabIndex = 1
        '
        'picIcon
        '
        Me.picIcon.AccessibleDescription = "Zeigt an, ob es sich um einen Hinweis oder eine Warnung handelt."
        Me.picIcon.AccessibleName = "Meldungssymbol"
        Me.picIcon.Location = New System.Drawing.Point(2, 2)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Properties.AccessibleDescription = "Zeigt an, ob es sich um einen Hinweis oder eine Warnung handelt."
        Me.picIcon.Properties.AccessibleName = "Meldungssymbol"
        Me.picIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picIcon.Properties.Appearance.Options.UseBackColor = True
        Me.picIcon.Properties.NullText = " "
        Me.picIcon.Properties.ShowMenu = False
        Me.picIcon.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.picIcon.Size = New System.Drawing.Size(90, 90)
        Me.picIcon.StyleController = Me.LayoutMain
        Me.picIcon.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpIcon, Me.itemBrowser})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(603, 270)
        Me.Root.TextVisible = False
        '
        'grpIcon
        '
        Me.grpIcon.GroupBordersVisible = False
        Me.grpIcon.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemIcon, Me.spaceIcon})
        Me.grpIcon.Location = New System.Drawing.Point(0, 0)
        Me.grpIcon.Name = "grpIcon"
        Me.grpIcon.Size = New System.Drawing.Size(94, 270)
        Me.grpIcon.TextVisible = False
        '
        'itemIcon
        '
        Me.itemIcon.Control = Me.picIcon
        Me.itemIcon.Location = New System.Drawing.Point(0, 0)
        Me.itemIcon.Name = "itemIcon"
        Me.itemIcon.Size = New System.Drawing.Size(94, 94)
        Me.itemIcon.TextVisible = False
        '
        'spaceIcon
        '
        Me.spaceIcon.AllowHotTrack = False
        Me.spaceIcon.Location = New System.Drawing.Point(0, 94)
        Me.spaceIcon.Name = "spaceIcon"
        Me.spaceIcon.Size = New System.Drawing.Size(94, 176)
        '
        'itemBrowser
        '
        Me.itemBrowser.Control = Me.BrowserMsg
        Me.itemBrowser.Location = New System.Drawing.Point(94, 0)
        Me.itemBrowser.Name = "itemBrowser"
        Me.itemBrowser.Size = New System.Drawing.Size(509, 270)
        Me.itemBrowser.TextVisible = False
        '
        'frmShowMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(603, 314)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowMsg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Meldung"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.picIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBrowser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents FormFooter As Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents BrowserMsg As System.Windows.Forms.WebBrowser
    Friend WithEvents picIcon As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpIcon As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemIcon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceIcon As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemBrowser As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
