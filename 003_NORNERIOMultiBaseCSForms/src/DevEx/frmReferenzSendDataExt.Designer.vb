Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenzSendDataExt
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.lstData = New DevExpress.XtraTreeList.TreeList()
        Me.colBezeichnung = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colHinweis = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.lblInfo = New DevExpress.XtraEditors.LabelControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBaum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.lstData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBaum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.lstData)
        Me.LayoutMain.Controls.Add(Me.lblInfo)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(633, 432)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'lstData
        '
        Me.lstData.AccessibleDescription = "Tabellen mit ausstehenden Änderungen und die Änderungen selbst. Angehakte Einträ" &
    "ge werden veröffentlicht oder zurückgesetzt."
        Me.lstData.AccessibleName = "Ausstehende Änderungen"
        Me.lstData.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colBezeichnung, Me.colHinweis})
        Me.lstData.Location = New System.Drawing.Point(12, 12)
        Me.lstData.Name = "lstData"
        Me.lstData.OptionsBehavior.Editable = False
        Me.lstData.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.lstData.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.RowFocus
        Me.lstData.OptionsView.ShowCheckBoxes = True
        Me.lstData.OptionsView.ShowIndicator = False
        Me.lstData.Size = New System.Drawing.Size(609, 408)
        Me.lstData.TabIndex = 0
        '
        'colBezeichnung
        '
        Me.colBezeichnung.Caption = "Tabelle"
        Me.colBezeichnung.FieldName = "Bezeichnung"
        Me.colBezeichnung.MinWidth = 120
        Me.colBezeichnung.Name = "colBezeichnung"
        Me.colBezeichnung.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.colBezeichnung.Visible = True
        Me.colBezeichnung.VisibleIndex = 0
        Me.colBezeichnung.Width = 420
        '
        'colHinweis
        '
        Me.colHinweis.Caption = "Umfang"
        Me.colHinweis.FieldName = "Hinweis"
        Me.colHinweis.MinWidth = 80
        Me.colHinweis.Name = "colHinweis"
        Me.colHinweis.Visible = True
        Me.colHinweis.VisibleIndex = 1
        Me.colHinweis.Width = 160
        '
        'lblInfo
        '
        Me.lblInfo.AccessibleDescription = "Hinweis, dass es nichts zu veröffentlichen gibt."
        Me.lblInfo.AccessibleName = "Hinweis"
        Me.lblInfo.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblInfo.Location = New System.Drawing.Point(12, 12)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(609, 408)
        Me.lblInfo.TabIndex = 1
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBaum, Me.itemInfo})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(633, 432)
        Me.Root.Text = "Änderungen veröffentlichen"
        Me.Root.TextVisible = True
        '
        'itemBaum
        '
        Me.itemBaum.Control = Me.lstData
        Me.itemBaum.Location = New System.Drawing.Point(0, 0)
        Me.itemBaum.Name = "itemBaum"
        Me.itemBaum.Size = New System.Drawing.Size(613, 412)
        Me.itemBaum.TextVisible = False
        '
        'itemInfo
        '
        Me.itemInfo.Control = Me.lblInfo
        Me.itemInfo.Location = New System.Drawing.Point(0, 0)
        Me.itemInfo.Name = "itemInfo"
        Me.itemInfo.Size = New System.Drawing.Size(613, 412)
        Me.itemInfo.TextVisible = False
        Me.itemInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Schließen"
        Me.FormFooter.ApplyButtonVisible = True
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Zurücksetzen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 432)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Veröffentlichen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 1
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(633, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmReferenzSendDataExt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(633, 470)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReferenzSendDataExt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Referenzlistenpflege"
        CType(Me.itemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBaum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lstData As DevExpress.XtraTreeList.TreeList
    Friend WithEvents colBezeichnung As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents colHinweis As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents lblInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents itemBaum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
