Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils

Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmShowTable
  Inherits Controls.DevEx.frmBase

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(disposing As Boolean)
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
    Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
    Me.GridGroupingEx = New NORNERIO.Standard.Controls.DevEx.GridEx()
    Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.LayoutControlItemGrid = New DevExpress.XtraLayout.LayoutControlItem()
    Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
    CType(Me.LayoutControl, ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutControl.SuspendLayout()
    CType(Me.GridGroupingEx, ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Header, ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.LayoutControlItemGrid, ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LayoutControl
    '
    Me.LayoutControl.Controls.Add(Me.GridGroupingEx)
    Me.LayoutControl.Dock = Windows.Forms.DockStyle.Fill
    Me.LayoutControl.Location = New Drawing.Point(0, 0)
    Me.LayoutControl.Name = "LayoutControl"
    Me.LayoutControl.Root = Me.Header
    Me.LayoutControl.Size = New Drawing.Size(846, 443)
    Me.LayoutControl.TabIndex = 0
    '
    'GridGroupingEx
    '
    Me.GridGroupingEx.AccessibleDescription = "Gitter mit den angezeigten Daten."
    Me.GridGroupingEx.AccessibleName = "Tabelle"
    Me.GridGroupingEx.AllowUserEditColumnPositions = True
    Me.GridGroupingEx.AllowUserResizeColumns = True
    Me.GridGroupingEx.AllowUserResizeRows = True
    Me.GridGroupingEx.AlternatingRowColor = Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
    Me.GridGroupingEx.AppTitle = ""
    Me.GridGroupingEx.BackColor = Drawing.SystemColors.Window
    Me.GridGroupingEx.ColumnMinWidth = 80
    Me.GridGroupingEx.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.WennSichtbar
    Me.GridGroupingEx.FusszeileSichtbar = True
    Me.GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
    Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSchema = False
    Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
    Me.GridGroupingEx.InternContextmenuOnHeaders_ShowEnableFilterBar = False
    Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
    Me.GridGroupingEx.IsCanEditCell = False
    Me.GridGroupingEx.IsReadOnly = False
    Me.GridGroupingEx.IsSetColumnsPosition = True
    Me.GridGroupingEx.IsSetColumnsWidth = True
    Me.GridGroupingEx.IsSetVisibleColumns = True
    Me.GridGroupingEx.IsShowFilterBar = False
    Me.GridGroupingEx.IsToolTipVisible = True
    Me.GridGroupingEx.IsUseAlternatingRowColor = True
    Me.GridGroupingEx.IsUseAutoColumnWidths = False
    Me.GridGroupingEx.IsUseInternColumnRemove = False
    Me.GridGroupingEx.IsUseInternColumnSelection = False
    Me.GridGroupingEx.Location = New Drawing.Point(11, 33)
    Me.GridGroupingEx.MaxRowsFilterBar = 50000
    Me.GridGroupingEx.MultiSelect = True
    Me.GridGroupingEx.Name = "GridGroupingEx"
    Me.GridGroupingEx.RegistryName = ""
    Me.GridGroupingEx.RegistryType = ""
    Me.GridGroupingEx.SelectionBackColor = Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
    Me.GridGroupingEx.Size = New Drawing.Size(824, 399)
    Me.GridGroupingEx.TabIndex = 1
    '
    'Header
    '
    Me.Header.EnableIndentsWithoutBorders = DefaultBoolean.[True]
    Me.Header.GroupStyle = GroupStyle.Light
    Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemGrid})
    Me.Header.Name = "Header"
    Me.Header.Size = New Drawing.Size(846, 443)
    Me.Header.Text = "Tabelle"
    '
    'LayoutControlItemGrid
    '
    Me.LayoutControlItemGrid.Control = Me.GridGroupingEx
    Me.LayoutControlItemGrid.Location = New Drawing.Point(0, 0)
    Me.LayoutControlItemGrid.Name = "LayoutControlItemGrid"
    Me.LayoutControlItemGrid.Size = New Drawing.Size(828, 403)
    Me.LayoutControlItemGrid.TextVisible = False
    '
    'FormFooter
    '
    Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Schließen und Abbrechen."
    Me.FormFooter.AccessibleName = "Fußleiste"
    Me.FormFooter.ApplyButtonEnabled = True
    Me.FormFooter.ApplyButtonText = "&Übernehmen"
    Me.FormFooter.ApplyButtonVisible = False
    Me.FormFooter.AutoMinimumSize = False
    Me.FormFooter.CancelButtonEnabled = True
    Me.FormFooter.CancelButtonText = "&Abbrechen"
    Me.FormFooter.CancelButtonVisible = False
    Me.FormFooter.Dock = Windows.Forms.DockStyle.Bottom
    Me.FormFooter.HelpButtonEnabled = True
    Me.FormFooter.HelpButtonText = "&Hilfe"
    Me.FormFooter.HelpButtonVisible = False
    Me.FormFooter.LabelText = ""
    Me.FormFooter.LabelVisible = False
    Me.FormFooter.Location = New Drawing.Point(0, 443)
    Me.FormFooter.MaximumSize = New Drawing.Size(0, 44)
    Me.FormFooter.MinimumSize = New Drawing.Size(300, 44)
    Me.FormFooter.Name = "FormFooter"
    Me.FormFooter.OKButtonEnabled = True
    Me.FormFooter.OKButtonText = "&Schließen"
    Me.FormFooter.OKButtonVisible = True
    Me.FormFooter.ProgressMaximum = 100
    Me.FormFooter.ProgressMinimum = 0
    Me.FormFooter.ProgressStep = 10
    Me.FormFooter.ProgressValue = 0
    Me.FormFooter.ProgressVisible = False
    Me.FormFooter.Size = New Drawing.Size(846, 44)
    Me.FormFooter.TabIndex = 1
    '
    'frmShowTable
    '
    Me.AutoScaleDimensions = New Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New Drawing.Size(846, 487)
    Me.Controls.Add(Me.LayoutControl)
    Me.Controls.Add(Me.FormFooter)
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmShowTable"
    Me.ShowIcon = False
    Me.ShowInTaskbar = False
    Me.StartPosition = Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Tabelle"
    CType(Me.LayoutControl, ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutControl.ResumeLayout(False)
    CType(Me.GridGroupingEx, ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Header, ComponentModel.ISupportInitialize).EndInit()
    CType(Me.LayoutControlItemGrid, ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents FormFooter As Controls.DevEx.FormFooter
  Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
  Public WithEvents GridGroupingEx As Controls.DevEx.GridEx
  Friend WithEvents LayoutControlItemGrid As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
