Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowLogsSimple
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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.lstItems = New DevExpress.XtraEditors.ListBoxControl()
        Me.lblStatus = New DevExpress.XtraEditors.LabelControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemList = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.lstItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit der Schaltfläche zum Schließen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = False
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 300)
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
        Me.FormFooter.Size = New System.Drawing.Size(496, 44)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.lblStatus)
        Me.LayoutMain.Controls.Add(Me.lstItems)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(496, 300)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'lstItems
        '
        Me.lstItems.AccessibleDescription = "Listet die Meldungen des Vorgangs in ihrer zeitlichen Reihenfolge auf."
        Me.lstItems.AccessibleName = "Meldungen"
        Me.lstItems.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstItems.Location = New System.Drawing.Point(2, 35)
        Me.lstItems.Name = "lstItems"
        Me.lstItems.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstItems.Size = New System.Drawing.Size(492, 263)
        Me.lstItems.StyleController = Me.LayoutMain
        Me.lstItems.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.AccessibleDescription = "Fasst das Ergebnis des Vorgangs in einem Satz zusammen."
        Me.lblStatus.AccessibleName = "Zusammenfassung"
        Me.lblStatus.Location = New System.Drawing.Point(2, 2)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(492, 13)
        Me.lblStatus.StyleController = Me.LayoutMain
        Me.lblStatus.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemStatus, Me.itemList})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(496, 300)
        Me.Root.Text = "Importzusammenfassung"
        '
        'itemStatus
        '
        Me.itemStatus.Control = Me.lblStatus
        Me.itemStatus.Location = New System.Drawing.Point(0, 0)
        Me.itemStatus.Name = "itemStatus"
        Me.itemStatus.Size = New System.Drawing.Size(476, 17)
        Me.itemStatus.TextVisible = False
        '
        'itemList
        '
        Me.itemList.Control = Me.lstItems
        Me.itemList.Location = New System.Drawing.Point(0, 17)
        Me.itemList.Name = "itemList"
        Me.itemList.Size = New System.Drawing.Size(476, 253)
        Me.itemList.TextVisible = False
        '
        'frmShowLogsSimple
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 344)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowLogsSimple"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.lstItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstItems As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lblStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemStatus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemList As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
