Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditReferenzListItem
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
        Me.PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.PanelScroll.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelScroll
        '
        Me.PanelScroll.Controls.Add(Me.LayoutMain)
        Me.PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScroll.Location = New System.Drawing.Point(0, 0)
        Me.PanelScroll.Name = "PanelScroll"
        Me.PanelScroll.Size = New System.Drawing.Size(696, 414)
        Me.PanelScroll.TabIndex = 0
        '
        'LayoutMain
        '
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(696, 414)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(696, 414)
        Me.Root.Text = "Referenzlisteneintrag bearbeiten"
        Me.Root.TextVisible = True
        '
        'FormFooter
        '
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 414)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(696, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditReferenzListItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 452)
        Me.Controls.Add(Me.PanelScroll)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditReferenzListItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Referenzlisteneintrag"
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.PanelScroll.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
