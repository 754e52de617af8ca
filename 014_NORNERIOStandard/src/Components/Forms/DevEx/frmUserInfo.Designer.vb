Imports System.ComponentModel
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors

Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserInfo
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
        Me.components = New System.ComponentModel.Container()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.lblUserInfo = New DevExpress.XtraEditors.LabelControl()
        Me.lstUserRights = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemUserInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemRights = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.lstUserRights, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemUserInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.lblUserInfo)
        Me.LayoutControl.Controls.Add(Me.lstUserRights)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Header
        Me.LayoutControl.Size = New System.Drawing.Size(524, 399)
        Me.LayoutControl.TabIndex = 0
        '
        'lblUserInfo
        '
        Me.lblUserInfo.AccessibleDescription = "Letzte Anmeldung und Zustand des Kontos."
        Me.lblUserInfo.AccessibleName = "Angaben zum Benutzer"
        Me.lblUserInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblUserInfo.Location = New System.Drawing.Point(11, 33)
        Me.lblUserInfo.Name = "lblUserInfo"
        Me.lblUserInfo.Size = New System.Drawing.Size(502, 13)
        Me.lblUserInfo.StyleController = Me.LayoutControl
        Me.lblUserInfo.TabIndex = 0
        '
        'lstUserRights
        '
        Me.lstUserRights.AccessibleDescription = "Liste der Rechte des Benutzers."
        Me.lstUserRights.AccessibleName = "Rechte"
        Me.lstUserRights.Location = New System.Drawing.Point(11, 67)
        Me.lstUserRights.Name = "lstUserRights"
        Me.lstUserRights.Size = New System.Drawing.Size(502, 321)
        Me.lstUserRights.StyleController = Me.LayoutControl
        Me.lstUserRights.TabIndex = 1
        '
        'Header
        '
        Me.Header.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Header.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemUserInfo, Me.LayoutControlItemRights})
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(524, 399)
        Me.Header.Text = "Benutzer"
        '
        'LayoutControlItemUserInfo
        '
        Me.LayoutControlItemUserInfo.Control = Me.lblUserInfo
        Me.LayoutControlItemUserInfo.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemUserInfo.Name = "LayoutControlItemUserInfo"
        Me.LayoutControlItemUserInfo.Size = New System.Drawing.Size(506, 17)
        Me.LayoutControlItemUserInfo.TextVisible = False
        '
        'LayoutControlItemRights
        '
        Me.LayoutControlItemRights.Control = Me.lstUserRights
        Me.LayoutControlItemRights.Location = New System.Drawing.Point(0, 17)
        Me.LayoutControlItemRights.Name = "LayoutControlItemRights"
        Me.LayoutControlItemRights.Size = New System.Drawing.Size(506, 342)
        Me.LayoutControlItemRights.Text = "Rechte"
        Me.LayoutControlItemRights.TextLocation = DevExpress.Utils.Locations.Top
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit der Schaltfläche zum Schließen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.AutoMinimumSize = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = False
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 399)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Schließen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(524, 44)
        Me.FormFooter.TabIndex = 1
        '
        'frmUserInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 443)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserInfo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzerinformationen"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.lstUserRights, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemUserInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lblUserInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lstUserRights As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents LayoutControlItemUserInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemRights As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
End Namespace
