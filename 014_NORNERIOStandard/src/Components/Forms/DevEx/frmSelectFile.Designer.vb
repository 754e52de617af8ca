Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectFile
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
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.txtCaption = New DevExpress.XtraEditors.LabelControl()
        Me.txtFile = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemCaption = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemFile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.txtFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemCaption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.txtCaption)
        Me.LayoutControl.Controls.Add(Me.txtFile)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Header
        Me.LayoutControl.Size = New System.Drawing.Size(441, 112)
        Me.LayoutControl.TabIndex = 0
        '
        'txtCaption
        '
        Me.txtCaption.AccessibleDescription = "Erläuterung zur erwarteten Datei."
        Me.txtCaption.AccessibleName = "Erläuterung"
        Me.txtCaption.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.txtCaption.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.txtCaption.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.txtCaption.Location = New System.Drawing.Point(11, 33)
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.Size = New System.Drawing.Size(419, 45)
        Me.txtCaption.StyleController = Me.LayoutControl
        Me.txtCaption.TabIndex = 0
        '
        'txtFile
        '
        Me.txtFile.AccessibleDescription = "Ausgewählte Datei; die Schaltfläche öffnet den Dateidialog."
        Me.txtFile.AccessibleName = "Datei"
        Me.txtFile.AllowedChars = ""
        Me.txtFile.IsReadOnly = True
        Me.txtFile.Location = New System.Drawing.Point(11, 82)
        Me.txtFile.MaxLength = 32767
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(419, 20)
        Me.txtFile.TabIndex = 1
        Me.txtFile.Value = ""
        '
        'Header
        '
        Me.Header.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Header.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemCaption, Me.LayoutControlItemFile})
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(441, 112)
        Me.Header.Text = "Datei auswählen"
        '
        'LayoutControlItemCaption
        '
        Me.LayoutControlItemCaption.Control = Me.txtCaption
        Me.LayoutControlItemCaption.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemCaption.Name = "LayoutControlItemCaption"
        Me.LayoutControlItemCaption.Size = New System.Drawing.Size(423, 49)
        Me.LayoutControlItemCaption.TextVisible = False
        '
        'LayoutControlItemFile
        '
        Me.LayoutControlItemFile.Control = Me.txtFile
        Me.LayoutControlItemFile.Location = New System.Drawing.Point(0, 49)
        Me.LayoutControlItemFile.MaxSize = New System.Drawing.Size(0, 25)
        Me.LayoutControlItemFile.MinSize = New System.Drawing.Size(1, 25)
        Me.LayoutControlItemFile.Name = "LayoutControlItemFile"
        Me.LayoutControlItemFile.Size = New System.Drawing.Size(423, 25)
        Me.LayoutControlItemFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemFile.TextVisible = False
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.AutoMinimumSize = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 112)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(411, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(441, 44)
        Me.FormFooter.TabIndex = 1
        '
        'frmSelectFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 156)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectFile"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datei auswählen"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.txtFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemCaption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFile As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents LayoutControlItemCaption As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemFile As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
