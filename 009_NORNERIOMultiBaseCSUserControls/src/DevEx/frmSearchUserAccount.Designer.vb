Imports DevExpress.XtraLayout
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSearchUserAccount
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
		Me.lstBeobachter = New NORNERIO.Standard.Controls.DevEx.GridEx()
		Me.lblTreffer = New DevExpress.XtraEditors.LabelControl()
		Me.txtSuchwert = New DevExpress.XtraEditors.TextEdit()
		Me.cmdSearch = New DevExpress.XtraEditors.SimpleButton()
		Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.itemListe = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemTreffer = New DevExpress.XtraLayout.LayoutControlItem()
		Me.grpSuche = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.itemSuchwert = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemSuchen = New DevExpress.XtraLayout.LayoutControlItem()
		Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
		CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.LayoutMain.SuspendLayout()
		CType(Me.lstBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSuchwert.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemListe, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemTreffer, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grpSuche, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemSuchwert, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemSuchen, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'LayoutMain
		'
		Me.LayoutMain.Controls.Add(Me.lstBeobachter)
		Me.LayoutMain.Controls.Add(Me.lblTreffer)
		Me.LayoutMain.Controls.Add(Me.txtSuchwert)
		Me.LayoutMain.Controls.Add(Me.cmdSearch)
		Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
		Me.LayoutMain.Name = "LayoutMain"
		Me.LayoutMain.Root = Me.Root
		Me.LayoutMain.Size = New System.Drawing.Size(803, 483)
		Me.LayoutMain.TabIndex = 0
		'
		'lstBeobachter
		'
		Me.lstBeobachter.AccessibleDescription = "Treffer aus dem öffentlichen Beobachterverzeichnis; ein Doppelklick übernimmt de" &
    "n Beobachter"
		Me.lstBeobachter.AccessibleName = "Beobachter"
		Me.lstBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
		Me.lstBeobachter.AllowUserEditColumnPositions = True
		Me.lstBeobachter.AllowUserResizeColumns = True
		Me.lstBeobachter.AllowUserResizeRows = False
		Me.lstBeobachter.AppTitle = ""
		Me.lstBeobachter.ColumnMinWidth = 100
		Me.lstBeobachter.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.Simple
		Me.lstBeobachter.InternContextmenuOnHeaders_Enabled = False
		Me.lstBeobachter.InternContextmenuOnHeaders_ShowColumnSchema = False
		Me.lstBeobachter.InternContextmenuOnHeaders_ShowColumnSelector = False
		Me.lstBeobachter.InternContextmenuOnHeaders_ShowEnableFilterBar = False
		Me.lstBeobachter.InternContextmenuOnHeaders_ShowRemoveColumn = False
		Me.lstBeobachter.InternContextmenuOnHeaders_ShowRenameColumn = False
		Me.lstBeobachter.IsCanEditCell = False
		Me.lstBeobachter.IsReadOnly = False
		Me.lstBeobachter.IsSetColumnsCaptions = True
		Me.lstBeobachter.IsSetColumnsPosition = True
		Me.lstBeobachter.IsSetColumnsWidth = True
		Me.lstBeobachter.IsSetVisibleColumns = True
		Me.lstBeobachter.IsShowFilterBar = False
		Me.lstBeobachter.IsToolTipVisible = True
		Me.lstBeobachter.IsUseAlternatingRowColor = True
		Me.lstBeobachter.IsUseAutoColumnWidths = False
		Me.lstBeobachter.IsUseGridLines = False
		Me.lstBeobachter.IsUseInternColumnRemove = False
		Me.lstBeobachter.IsUseInternColumnSelection = False
		Me.lstBeobachter.Location = New System.Drawing.Point(8, 28)
		Me.lstBeobachter.MaxRowsFilterBar = 50000
		Me.lstBeobachter.MultiSelect = False
		Me.lstBeobachter.Name = "lstBeobachter"
		Me.lstBeobachter.RegistryName = ""
		Me.lstBeobachter.RegistryType = ""
		Me.lstBeobachter.Size = New System.Drawing.Size(787, 381)
		Me.lstBeobachter.TabIndex = 0
		'
		'lblTreffer
		'
		Me.lblTreffer.AccessibleDescription = "Zeigt, wie viele Beobachter die Suche gefunden hat."
		Me.lblTreffer.AccessibleName = "Trefferzahl"
		Me.lblTreffer.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
		Me.lblTreffer.Location = New System.Drawing.Point(8, 409)
		Me.lblTreffer.Name = "lblTreffer"
		Me.lblTreffer.Size = New System.Drawing.Size(787, 17)
		Me.lblTreffer.StyleController = Me.LayoutMain
		Me.lblTreffer.TabIndex = 3
		Me.lblTreffer.Text = ""
		'
		'txtSuchwert
		'
		Me.txtSuchwert.AccessibleDescription = "Suchbegriff für das öffentliche Verzeichnis, mindestens drei Zeichen; die Eingab" &
    "etaste startet die Suche"
		Me.txtSuchwert.AccessibleName = "Suchwert"
		Me.txtSuchwert.Location = New System.Drawing.Point(92, 438)
		Me.txtSuchwert.Name = "txtSuchwert"
		Me.txtSuchwert.Size = New System.Drawing.Size(611, 20)
		Me.txtSuchwert.StyleController = Me.LayoutMain
		Me.txtSuchwert.TabIndex = 1
		'
		'cmdSearch
		'
		Me.cmdSearch.AccessibleDescription = "Sucht den Suchbegriff im öffentlichen Verzeichnis"
		Me.cmdSearch.AccessibleName = "Suchen"
		Me.cmdSearch.Location = New System.Drawing.Point(707, 438)
		Me.cmdSearch.Name = "cmdSearch"
		Me.cmdSearch.Size = New System.Drawing.Size(80, 22)
		Me.cmdSearch.StyleController = Me.LayoutMain
		Me.cmdSearch.TabIndex = 2
		Me.cmdSearch.Text = "Suche&n"
		'
		'Root
		'
		Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
		Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
		Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemListe, Me.itemTreffer, Me.grpSuche})
		Me.Root.Name = "Root"
		Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(8, 8, 8, 5)
		Me.Root.Size = New System.Drawing.Size(803, 483)
		Me.Root.Text = "Beobachter in öffentlichem Verzeichnis suchen"
		Me.Root.TextVisible = True
		'
		'itemListe
		'
		Me.itemListe.Control = Me.lstBeobachter
		Me.itemListe.Location = New System.Drawing.Point(0, 0)
		Me.itemListe.Name = "itemListe"
		Me.itemListe.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
		Me.itemListe.Size = New System.Drawing.Size(787, 381)
		Me.itemListe.TextVisible = False
		'
		'itemTreffer
		'
		Me.itemTreffer.Control = Me.lblTreffer
		Me.itemTreffer.Location = New System.Drawing.Point(0, 381)
		Me.itemTreffer.MaxSize = New System.Drawing.Size(0, 17)
		Me.itemTreffer.MinSize = New System.Drawing.Size(54, 17)
		Me.itemTreffer.Name = "itemTreffer"
		Me.itemTreffer.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
		Me.itemTreffer.Size = New System.Drawing.Size(787, 17)
		Me.itemTreffer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
		Me.itemTreffer.TextVisible = False
		'
		'grpSuche
		'
		Me.grpSuche.GroupStyle = DevExpress.Utils.GroupStyle.Title
		Me.grpSuche.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSuchwert, Me.itemSuchen})
		Me.grpSuche.Location = New System.Drawing.Point(0, 398)
		Me.grpSuche.MaxSize = New System.Drawing.Size(0, 44)
		Me.grpSuche.MinSize = New System.Drawing.Size(54, 44)
		Me.grpSuche.Name = "grpSuche"
		Me.grpSuche.Size = New System.Drawing.Size(787, 44)
		Me.grpSuche.TextVisible = False
		'
		'itemSuchwert
		'
		Me.itemSuchwert.Control = Me.txtSuchwert
		Me.itemSuchwert.Location = New System.Drawing.Point(0, 0)
		Me.itemSuchwert.Name = "itemSuchwert"
		Me.itemSuchwert.Size = New System.Drawing.Size(679, 26)
		Me.itemSuchwert.Text = "&Suchwert"
		'
		'itemSuchen
		'
		Me.itemSuchen.Control = Me.cmdSearch
		Me.itemSuchen.Location = New System.Drawing.Point(679, 0)
		Me.itemSuchen.Name = "itemSuchen"
		Me.itemSuchen.Size = New System.Drawing.Size(84, 26)
		Me.itemSuchen.TextVisible = False
		'
		'FormFooter
		'
		Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen des markierten Beobachters oder zum Abbrechen"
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
		Me.FormFooter.Location = New System.Drawing.Point(0, 483)
		Me.FormFooter.Name = "FormFooter"
		Me.FormFooter.OKButtonEnabled = True
		Me.FormFooter.OKButtonText = "&OK"
		Me.FormFooter.OKButtonVisible = True
		Me.FormFooter.ProgressMaximum = 100
		Me.FormFooter.ProgressMinimum = 0
		Me.FormFooter.ProgressStep = 10
		Me.FormFooter.ProgressValue = 0
		Me.FormFooter.ProgressVisible = False
		Me.FormFooter.Size = New System.Drawing.Size(803, 38)
		Me.FormFooter.TabIndex = 1
		'
		'frmSearchUserAccount
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoAcceptButton = False
		Me.ClientSize = New System.Drawing.Size(803, 521)
		Me.Controls.Add(Me.LayoutMain)
		Me.Controls.Add(Me.FormFooter)
		Me.IconOptions.ShowIcon = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSearchUserAccount"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Benutzerkonto suchen"
		CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
		Me.LayoutMain.ResumeLayout(False)
		CType(Me.lstBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSuchwert.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemListe, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemTreffer, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grpSuche, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemSuchwert, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemSuchen, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

End Sub

    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents lstBeobachter As Standard.Controls.DevEx.GridEx
    Friend WithEvents lblTreffer As LabelControl
    Friend WithEvents txtSuchwert As TextEdit
    Friend WithEvents cmdSearch As SimpleButton
    Friend WithEvents itemListe As LayoutControlItem
    Friend WithEvents itemTreffer As LayoutControlItem
    Friend WithEvents grpSuche As LayoutControlGroup
    Friend WithEvents itemSuchwert As LayoutControlItem
    Friend WithEvents itemSuchen As LayoutControlItem
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class

End Namespace
