Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmChangeKategorie
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Hinweis: Die Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Visual Basic Designer möglich.  
    'Nicht mit dem Code-Editor bearbeiten.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl
        Me.cboNewKategorie = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemNewKategorie = New DevExpress.XtraLayout.LayoutControlItem
        Me.grpDaten = New DevExpress.XtraLayout.LayoutControlGroup
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.cboNewKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNewKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FormFooter.LabelText = "Die gewählte Art wird zurückgesetzt."
        Me.FormFooter.LabelVisible = True
        Me.FormFooter.Location = New System.Drawing.Point(0, 74)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(480, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.cboNewKategorie)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(480, 74)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'cboNewKategorie
        '
        Me.cboNewKategorie.AccessibleDescription = "Kategorie, der die Beobachtung künftig zugeordnet wird. Die gewählte Art wird dab" & _
            "ei zurückgesetzt."
        Me.cboNewKategorie.AccessibleDescriptionComboBox = "Kategorie, der die Beobachtung künftig zugeordnet wird. Die gewählte Art wird dab" & _
            "ei zurückgesetzt."
        Me.cboNewKategorie.AccessibleName = "Neue Kategorie"
        Me.cboNewKategorie.AccessibleNameComboBox = "Neue Kategorie"
        Me.cboNewKategorie.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboNewKategorie.IsReadOnly = False
        Me.cboNewKategorie.Location = New System.Drawing.Point(122, 28)
        Me.cboNewKategorie.Name = "cboNewKategorie"
        Me.cboNewKategorie.Size = New System.Drawing.Size(356, 22)
        Me.cboNewKategorie.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDaten})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(480, 74)
        Me.Root.Text = "Bisherige Kategorie"
        Me.Root.TextVisible = True
        '
        'grpDaten
        '
        Me.grpDaten.GroupBordersVisible = False
        Me.grpDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNewKategorie})
        Me.grpDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpDaten.Name = "grpDaten"
        Me.grpDaten.TextVisible = False
        '
        'itemNewKategorie
        '
        Me.itemNewKategorie.Control = Me.cboNewKategorie
        Me.itemNewKategorie.Location = New System.Drawing.Point(0, 0)
        Me.itemNewKategorie.Name = "itemNewKategorie"
        Me.itemNewKategorie.Size = New System.Drawing.Size(460, 26)
        Me.itemNewKategorie.Text = "Neue &Kategorie"
        '
        'frmChangeKategorie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 118)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeKategorie"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kategorie ändern"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.cboNewKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNewKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboNewKategorie As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemNewKategorie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpDaten As DevExpress.XtraLayout.LayoutControlGroup
End Class
End Namespace
