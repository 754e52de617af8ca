Imports DevExpress.XtraLayout
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditLogin
    Inherits frmBase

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
        Me.txtOld = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.txtNew1 = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.txtNew2 = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutItemOld = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutItemNew1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutItemNew2 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.txtOld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNew1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNew2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutItemOld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutItemNew1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutItemNew2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen oder Verwerfen der Kennwortänderung"
        Me.FormFooter.AccessibleName = "Schaltflächenleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.ExtraButtonEnabled = True
        Me.FormFooter.ExtraButtonText = ""
        Me.FormFooter.ExtraButtonVisible = False
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = True
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 128)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(511, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(511, 44)
        Me.FormFooter.TabIndex = 1
        '
        'txtOld
        '
        Me.txtOld.AccessibleDescription = "Bisher gültiges Kennwort des angemeldeten Benutzerkontos"
        Me.txtOld.AccessibleName = "Altes Kennwort"
        Me.txtOld.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtOld.AllowedChars = ""
        Me.txtOld.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtOld.IsReadOnly = False
        Me.txtOld.Location = New System.Drawing.Point(146, 33)
        Me.txtOld.MaxLength = 0
        Me.txtOld.Name = "txtOld"
        Me.txtOld.Size = New System.Drawing.Size(354, 22)
        Me.txtOld.TabIndex = 0
        Me.txtOld.Value = ""
        '
        'txtNew1
        '
        Me.txtNew1.AccessibleDescription = "Neues Kennwort für das Benutzerkonto"
        Me.txtNew1.AccessibleName = "Neues Kennwort"
        Me.txtNew1.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtNew1.AllowedChars = ""
        Me.txtNew1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtNew1.IsReadOnly = False
        Me.txtNew1.Location = New System.Drawing.Point(146, 57)
        Me.txtNew1.MaxLength = 0
        Me.txtNew1.Name = "txtNew1"
        Me.txtNew1.Size = New System.Drawing.Size(354, 22)
        Me.txtNew1.TabIndex = 1
        Me.txtNew1.Value = ""
        '
        'txtNew2
        '
        Me.txtNew2.AccessibleDescription = "Wiederholung des neuen Kennworts zur Kontrolle"
        Me.txtNew2.AccessibleName = "Kennwort (Wiederholung)"
        Me.txtNew2.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtNew2.AllowedChars = ""
        Me.txtNew2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtNew2.IsReadOnly = False
        Me.txtNew2.Location = New System.Drawing.Point(146, 81)
        Me.txtNew2.MaxLength = 0
        Me.txtNew2.Name = "txtNew2"
        Me.txtNew2.Size = New System.Drawing.Size(354, 22)
        Me.txtNew2.TabIndex = 2
        Me.txtNew2.Value = ""
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.txtOld)
        Me.LayoutControl.Controls.Add(Me.txtNew1)
        Me.LayoutControl.Controls.Add(Me.txtNew2)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Header
        Me.LayoutControl.Size = New System.Drawing.Size(511, 128)
        Me.LayoutControl.TabIndex = 0
        Me.LayoutControl.Text = "LayoutControl"
        '
        'Header
        '
        Me.Header.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Header.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutItemOld, Me.LayoutItemNew1, Me.LayoutItemNew2})
        Me.Header.Name = "Root"
        Me.Header.Size = New System.Drawing.Size(511, 128)
        Me.Header.Text = "Kennwort des angemeldeten Benutzers ändern"
        Me.Header.TextVisible = True
        '
        'LayoutItemOld
        '
        Me.LayoutItemOld.Control = Me.txtOld
        Me.LayoutItemOld.MinSize = New System.Drawing.Size(5, 24)
        Me.LayoutItemOld.Location = New System.Drawing.Point(0, 0)
        Me.LayoutItemOld.Name = "LayoutItemOld"
        Me.LayoutItemOld.Size = New System.Drawing.Size(491, 29)
        Me.LayoutItemOld.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutItemOld.Text = "&Altes Kennwort"
        Me.LayoutItemOld.TextSize = New System.Drawing.Size(123, 13)
        '
        'LayoutItemNew1
        '
        Me.LayoutItemNew1.Control = Me.txtNew1
        Me.LayoutItemNew1.MinSize = New System.Drawing.Size(5, 24)
        Me.LayoutItemNew1.Location = New System.Drawing.Point(0, 29)
        Me.LayoutItemNew1.Name = "LayoutItemNew1"
        Me.LayoutItemNew1.Size = New System.Drawing.Size(491, 29)
        Me.LayoutItemNew1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutItemNew1.Text = "&Neues Kennwort"
        Me.LayoutItemNew1.TextSize = New System.Drawing.Size(123, 13)
        '
        'LayoutItemNew2
        '
        Me.LayoutItemNew2.Control = Me.txtNew2
        Me.LayoutItemNew2.MinSize = New System.Drawing.Size(5, 24)
        Me.LayoutItemNew2.Location = New System.Drawing.Point(0, 58)
        Me.LayoutItemNew2.Name = "LayoutItemNew2"
        Me.LayoutItemNew2.Size = New System.Drawing.Size(491, 29)
        Me.LayoutItemNew2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutItemNew2.Text = "Kennwort (&Wiederholung)"
        Me.LayoutItemNew2.TextSize = New System.Drawing.Size(123, 13)
        '
        'frmEditLogin
        '
        Me.AccessibleDescription = "Dialog zum Ändern des Kennworts für das MultiBaseCS-Benutzerkonto"
        Me.AccessibleName = "Kennwort ändern"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(511, 172)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(513, 192)
        Me.Name = "frmEditLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS Kennwort ändern"
        CType(Me.txtOld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNew1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNew2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutItemOld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutItemNew1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutItemNew2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents txtOld As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents txtNew1 As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents txtNew2 As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents LayoutControl As LayoutControl
    Friend WithEvents Header As LayoutControlGroup
    Friend WithEvents LayoutItemOld As LayoutControlItem
    Friend WithEvents LayoutItemNew1 As LayoutControlItem
    Friend WithEvents LayoutItemNew2 As LayoutControlItem
End Class
End Namespace
