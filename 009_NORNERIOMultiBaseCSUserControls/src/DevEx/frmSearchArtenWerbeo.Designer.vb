Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSearchArtenWerbeo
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
    Me.components = New System.ComponentModel.Container
    Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter
    Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl
    Me.txtSuchwert = New NORNERIO.Standard.Controls.DevEx.EingabeText
    Me.DataGrid_ArtMapping = New NORNERIO.Standard.Controls.DevEx.GridEx
    Me.Root = New DevExpress.XtraLayout.LayoutControlGroup
    Me.itemSuchwert = New DevExpress.XtraLayout.LayoutControlItem
    Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem
    Me.Timer = New System.Windows.Forms.Timer(Me.components)
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutMain.SuspendLayout()
    CType(Me.txtSuchwert, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemSuchwert, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.FormFooter.Location = New System.Drawing.Point(0, 406)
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
    Me.FormFooter.Size = New System.Drawing.Size(800, 44)
    Me.FormFooter.TabIndex = 1
    '
    'LayoutMain
    '
    Me.LayoutMain.Controls.Add(Me.txtSuchwert)
    Me.LayoutMain.Controls.Add(Me.DataGrid_ArtMapping)
    Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
    Me.LayoutMain.Name = "LayoutMain"
    Me.LayoutMain.Root = Me.Root
    Me.LayoutMain.Size = New System.Drawing.Size(800, 406)
    Me.LayoutMain.TabIndex = 0
    Me.LayoutMain.Text = "LayoutMain"
    '
    'txtSuchwert
    '
    Me.txtSuchwert.AccessibleDescription = "Nimmt den Suchbegriff auf; die Trefferliste folgt der Eingabe."
    Me.txtSuchwert.AccessibleDescriptionTextBox = "Nimmt den Suchbegriff auf; die Trefferliste folgt der Eingabe."
    Me.txtSuchwert.AccessibleName = "Suchwert"
    Me.txtSuchwert.AccessibleNameTextBox = "Suchwert"
    Me.txtSuchwert.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtSuchwert.IsReadOnly = False
    Me.txtSuchwert.Location = New System.Drawing.Point(102, 22)
    Me.txtSuchwert.MaxLength = 0
    Me.txtSuchwert.Name = "txtSuchwert"
    Me.txtSuchwert.SelectOnFocus = True
    Me.txtSuchwert.Size = New System.Drawing.Size(696, 22)
    Me.txtSuchwert.TabIndex = 0
    Me.txtSuchwert.Value = ""
    '
    'DataGrid_ArtMapping
    '
    Me.DataGrid_ArtMapping.AccessibleDescription = "Zeigt die gefundenen Arten aus WerBeo."
    Me.DataGrid_ArtMapping.AccessibleName = "Trefferliste"
    Me.DataGrid_ArtMapping.Location = New System.Drawing.Point(2, 48)
    Me.DataGrid_ArtMapping.Name = "DataGrid_ArtMapping"
    Me.DataGrid_ArtMapping.Size = New System.Drawing.Size(796, 356)
    Me.DataGrid_ArtMapping.TabIndex = 1
    '
    'Root
    '
    Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
    Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
    Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSuchwert, Me.itemGrid})
    Me.Root.Name = "Root"
    Me.Root.Size = New System.Drawing.Size(800, 406)
    Me.Root.Text = "Art suchen"
    '
    'itemSuchwert
    '
    Me.itemSuchwert.Control = Me.txtSuchwert
    Me.itemSuchwert.Location = New System.Drawing.Point(0, 0)
    Me.itemSuchwert.Name = "itemSuchwert"
    Me.itemSuchwert.Size = New System.Drawing.Size(800, 26)
    Me.itemSuchwert.Text = "&Suchwert"
    '
    'itemGrid
    '
    Me.itemGrid.Control = Me.DataGrid_ArtMapping
    Me.itemGrid.Location = New System.Drawing.Point(0, 26)
    Me.itemGrid.Name = "itemGrid"
    Me.itemGrid.Size = New System.Drawing.Size(800, 360)
    Me.itemGrid.TextVisible = False
    '
    'Timer
    '
    '
    'frmSearchArtenWerbeo
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoAcceptButton = False
    Me.KeyPreview = True
    Me.ClientSize = New System.Drawing.Size(800, 450)
    Me.Controls.Add(Me.LayoutMain)
    Me.Controls.Add(Me.FormFooter)
    Me.IconOptions.ShowIcon = False
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmSearchArtenWerbeo"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Artensuche WerBeo"
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutMain.ResumeLayout(False)
    CType(Me.txtSuchwert, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemSuchwert, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter


  Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents txtSuchwert As Standard.Controls.DevEx.EingabeText
  Friend WithEvents DataGrid_ArtMapping As Standard.Controls.DevEx.GridEx
  Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents itemSuchwert As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents Timer As System.Windows.Forms.Timer
End Class
End Namespace
