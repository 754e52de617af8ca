<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Map_DataTable
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Map_DataTable))
        Me.HeaderTable = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.cmdEditData = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdEditDataCommit = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdEditDataCancel = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdAddField = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdShowSelected = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.cmdCloseTable = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.GridGrouping = New NORNERIO.Standard.Controls.GridGroupingEx()
        CType(Me.HeaderTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderTable.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderTable.Panel.SuspendLayout()
        Me.HeaderTable.SuspendLayout()
        CType(Me.GridGrouping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderTable
        '
        Me.HeaderTable.AllowButtonSpecToolTips = True
        Me.HeaderTable.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.cmdEditData, Me.cmdEditDataCommit, Me.cmdEditDataCancel, Me.cmdAddField, Me.cmdShowSelected, Me.cmdCloseTable})
        Me.HeaderTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderTable.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderTable.Location = New System.Drawing.Point(0, 0)
        Me.HeaderTable.Name = "HeaderTable"
        '
        'HeaderTable.Panel
        '
        Me.HeaderTable.Panel.Controls.Add(Me.GridGrouping)
        Me.HeaderTable.Size = New System.Drawing.Size(775, 255)
        Me.HeaderTable.TabIndex = 1
        Me.HeaderTable.ValuesPrimary.Image = Nothing
        '
        'cmdEditData
        '
        Me.cmdEditData.ToolTipTitle = "Bearbeitung starten"
        Me.cmdEditData.UniqueName = "A30FCE44E6D54E7C17B24A670E450407"
        '
        'cmdEditDataCommit
        '
        Me.cmdEditDataCommit.ToolTipTitle = "Änderungen übernehmen"
        Me.cmdEditDataCommit.UniqueName = "62B5B5829CAD4033E0BDA3B2F53822DB"
        '
        'cmdEditDataCancel
        '
        Me.cmdEditDataCancel.ToolTipTitle = "Änderungen verwerfen"
        Me.cmdEditDataCancel.UniqueName = "43AF4F57CB354636A4A40A1D1FDBF7DE"
        '
        'cmdAddField
        '
        Me.cmdAddField.ToolTipTitle = "Feld hinzufügen"
        Me.cmdAddField.UniqueName = "425959681446437545B1B66B15890875"
        '
        'cmdShowSelected
        '
        Me.cmdShowSelected.ToolTipTitle = "Nur ausgewählte Elemente anzeigen"
        Me.cmdShowSelected.UniqueName = "7F09CA3D6D0C41B1D7A74D14F8A8B066"
        '
        'cmdCloseTable
        '
        Me.cmdCloseTable.ToolTipTitle = "Fenster schließen"
        Me.cmdCloseTable.UniqueName = "3F55D201E50F4000F3BFC61C4C04AF3E"
        '
        'GridGrouping
        '
        Me.GridGrouping.AllColumns = CType(resources.GetObject("GridGrouping.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGrouping.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGrouping.AppTitle = ""
        Me.GridGrouping.BackColor = System.Drawing.SystemColors.Window
        Me.GridGrouping.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGrouping.ColumnCaptions = CType(resources.GetObject("GridGrouping.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGrouping.ColumnMinWidth = 80
        Me.GridGrouping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGrouping.ExcludeColumns = CType(resources.GetObject("GridGrouping.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGrouping.ExportFileName = ""
        Me.GridGrouping.FreezeCaption = False
        Me.GridGrouping.InternContextmenuOnHeaders_Enabled = False
        Me.GridGrouping.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGrouping.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGrouping.IsReadOnly = False
        Me.GridGrouping.IsShowFilterBar = False
        Me.GridGrouping.IsToolTipVisible = True
        Me.GridGrouping.IsUseAlternatingRowColor = False
        Me.GridGrouping.IsUseAutoColumnWidths = False
        Me.GridGrouping.IsUseGridLines = False
        Me.GridGrouping.Location = New System.Drawing.Point(0, 0)
        Me.GridGrouping.MaxRowsFilterBar = 50000
        Me.GridGrouping.MultiSelect = True
        Me.GridGrouping.Name = "GridGrouping"
        Me.GridGrouping.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGrouping.RegistryName = ""
        Me.GridGrouping.RegistryType = ""
        Me.GridGrouping.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGrouping.Size = New System.Drawing.Size(773, 211)
        Me.GridGrouping.StandardColumns = CType(resources.GetObject("GridGrouping.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGrouping.TabIndex = 0
        Me.GridGrouping.Text = "GridGroupingEx1"
        Me.GridGrouping.VersionInfo = "1.2.0.227"
        '
        'Map_DataTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HeaderTable)
        Me.Name = "Map_DataTable"
        Me.Size = New System.Drawing.Size(775, 255)
        CType(Me.HeaderTable.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderTable.Panel.ResumeLayout(False)
        CType(Me.HeaderTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderTable.ResumeLayout(False)
        CType(Me.GridGrouping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HeaderTable As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents cmdCloseTable As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents GridGrouping As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents cmdEditData As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdAddField As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdShowSelected As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdEditDataCommit As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents cmdEditDataCancel As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup

End Class
