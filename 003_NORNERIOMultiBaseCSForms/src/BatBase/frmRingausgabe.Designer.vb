Imports System.ComponentModel
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit
Imports Syncfusion.Windows.Forms.Grid.Grouping

Namespace BatBase
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRingausgabe
    Inherits KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <DebuggerNonUserCode()> _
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
    Private components As IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As ComponentResourceManager = New ComponentResourceManager(GetType(frmRingausgabe))
        Me.FormFooter = New FormFooter()
        Me.Header = New KryptonHeader()
        Me.cmdAdd = New ButtonSpecAny()
        Me.cmdEdit = New ButtonSpecAny()
        Me.cmdDelete = New ButtonSpecAny()
        Me.GridGroupingEx = New GridGroupingEx()
        Me.cmdCheckRinge = New ButtonSpecAny()
        CType(Me.GridGroupingEx, ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = SystemColors.Control
        Me.FormFooter.BackgroundColor = SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Schließen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = SystemColors.ControlDarkDark
        Me.FormFooter.Location = New Point(0, 396)
        Me.FormFooter.Margin = New Padding(4)
        Me.FormFooter.MaximumSize = New Size(2000, 38)
        Me.FormFooter.MinimumSize = New Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New Size(793, 38)
        Me.FormFooter.TabIndex = 13
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.AutoSizeMode = AutoSizeMode.GrowOnly
        Me.Header.ButtonSpecs.AddRange(New ButtonSpecAny() {Me.cmdAdd, Me.cmdEdit, Me.cmdDelete, Me.cmdCheckRinge})
        Me.Header.Dock = DockStyle.Top
        Me.Header.Location = New Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New Size(793, 31)
        Me.Header.TabIndex = 14
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Ringausgabe bearbeiten"
        Me.Header.Values.Image = Nothing
        '
        'cmdAdd
        '
        Me.cmdAdd.Image = My.Resources.add
        Me.cmdAdd.ToolTipTitle = "Ringausgabe hinzufügen"
        Me.cmdAdd.UniqueName = "3E2D61AABB1E4BAC96A3B61124230C9C"
        '
        'cmdEdit
        '
        Me.cmdEdit.ToolTipTitle = "Ringausgabe bearbeiten"
        Me.cmdEdit.UniqueName = "21771C7F57DB4B994994042799EC469D"
        '
        'cmdDelete
        '
        Me.cmdDelete.ToolTipTitle = "Ringausgabe löschen"
        Me.cmdDelete.UniqueName = "A693F65B118C4A7BA3A0853756D84B09"
        '
        'GridGroupingEx
        '
        Me.GridGroupingEx.AllColumns = CType(resources.GetObject("GridGroupingEx.AllColumns"), List(Of String))
        Me.GridGroupingEx.AllowDropDBFFiles = False
        Me.GridGroupingEx.AllowUserEditColumnPositions = True
        Me.GridGroupingEx.AllowUserResizeColumns = True
        Me.GridGroupingEx.AllowUserResizeRows = False
        Me.GridGroupingEx.AlphaBlendSelectionColor = Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingEx.AlternatingRowColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingEx.AppTitle = ""
        Me.GridGroupingEx.BackColor = SystemColors.Window
        Me.GridGroupingEx.BorderStyle = BorderStyle.None
        Me.GridGroupingEx.ColumnCaptions = CType(resources.GetObject("GridGroupingEx.ColumnCaptions"), Dictionary(Of String, String))
        Me.GridGroupingEx.ColumnMinWidth = 100
        Me.GridGroupingEx.Dock = DockStyle.Fill
        Me.GridGroupingEx.ExcludeColumns = CType(resources.GetObject("GridGroupingEx.ExcludeColumns"), List(Of String))
        Me.GridGroupingEx.FilterBarModus = GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingEx.IsCanEditCell = False
        Me.GridGroupingEx.IsReadOnly = False
        Me.GridGroupingEx.IsSetColumnsCaptions = True
        Me.GridGroupingEx.IsSetColumnsPosition = True
        Me.GridGroupingEx.IsSetColumnsWidth = True
        Me.GridGroupingEx.IsSetVisibleColumns = True
        Me.GridGroupingEx.IsShowFilterBar = False
        Me.GridGroupingEx.IsToolTipVisible = True
        Me.GridGroupingEx.IsUseAlternatingRowColor = True
        Me.GridGroupingEx.IsUseAutoColumnWidths = False
        Me.GridGroupingEx.IsUseGridLines = False
        Me.GridGroupingEx.IsUseInternColumnRemove = False
        Me.GridGroupingEx.IsUseInternColumnSelection = False
        Me.GridGroupingEx.ListItemFont = GridGroupingEx.eListItemFont.[Default]
        Me.GridGroupingEx.ListItemSize = GridGroupingEx.eListItemSize.[Default]
        Me.GridGroupingEx.Location = New Point(0, 31)
        Me.GridGroupingEx.MaxRowsFilterBar = 50000
        Me.GridGroupingEx.MultiSelect = True
        Me.GridGroupingEx.Name = "GridGroupingEx"
        Me.GridGroupingEx.RegistryName = ""
        Me.GridGroupingEx.RegistryType = ""
        Me.GridGroupingEx.SelectionBackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingEx.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.Office2007
        Me.GridGroupingEx.Size = New Size(793, 365)
        Me.GridGroupingEx.StandardColumns = CType(resources.GetObject("GridGroupingEx.StandardColumns"), List(Of String))
        Me.GridGroupingEx.TabIndex = 15
        Me.GridGroupingEx.Text = "GridGroupingEx1"
        Me.GridGroupingEx.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingEx.VersionInfo = "1.0.5.973"
        '
        'cmdCheckRinge
        '
        Me.cmdCheckRinge.ToolTipTitle = "Ringserie auf fehlende Ringe prüfen"
        Me.cmdCheckRinge.UniqueName = "f5f23e9ceccd4a018f77eb185502f08c"
        '
        'frmRingausgabe
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(793, 434)
        Me.Controls.Add(Me.GridGroupingEx)
        Me.Controls.Add(Me.Header)
        Me.Controls.Add(Me.FormFooter)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRingausgabe"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.GridGroupingEx, ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents FormFooter As FormFooter

    Friend WithEvents Header As KryptonHeader

    Friend WithEvents cmdAdd As ButtonSpecAny

    Friend WithEvents cmdDelete As ButtonSpecAny

    Friend WithEvents GridGroupingEx As GridGroupingEx

    Friend WithEvents cmdEdit As ButtonSpecAny

    Friend WithEvents cmdCheckRinge As ButtonSpecAny

End Class
End Namespace
