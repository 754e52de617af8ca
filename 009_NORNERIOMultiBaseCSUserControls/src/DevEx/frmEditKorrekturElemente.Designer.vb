Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditKorrekturElemente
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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtStatus = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 185)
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
        Me.FormFooter.Size = New System.Drawing.Size(493, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtStatus)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(493, 185)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtStatus
        '
        Me.txtStatus.AccessibleDescription = "Bearbeitungsstatus, den die gewählten Korrektureinträge erhalten."
        Me.txtStatus.AccessibleName = "Bearbeitungsstatus"
        Me.txtStatus.Location = New System.Drawing.Point(152, 22)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(339, 22)
        Me.txtStatus.TabIndex = 0
        Me.txtStatus.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Bemerkung, die für alle gewählten Korrektureinträge übernommen wird."
        Me.txtBemerkung.AccessibleDescriptionTextBox = "Bemerkung, die für alle gewählten Korrektureinträge übernommen wird."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.AccessibleNameTextBox = "Bemerkung"
        Me.txtBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBemerkung.IsReadOnly = False
        Me.txtBemerkung.Location = New System.Drawing.Point(152, 48)
        Me.txtBemerkung.MaxLength = 4000
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(339, 135)
        Me.txtBemerkung.TabIndex = 1
        Me.txtBemerkung.Value = ""
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemStatus, Me.itemBemerkung})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(493, 185)
        Me.Root.Text = "Status und Bemerkung"
        '
        'itemStatus
        '
        Me.itemStatus.Control = Me.txtStatus
        Me.itemStatus.Location = New System.Drawing.Point(0, 0)
        Me.itemStatus.Name = "itemStatus"
        Me.itemStatus.Size = New System.Drawing.Size(493, 26)
        Me.itemStatus.Text = "&Bearbeitungsstatus"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 26)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(493, 139)
        Me.itemBemerkung.Text = "Be&merkung"
        '
        'frmEditKorrekturElemente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoAcceptButton = False
        Me.ClientSize = New System.Drawing.Size(493, 229)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditKorrekturElemente"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Korrektureinträge bearbeiten"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.txtStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtStatus As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
