' Lays out an analysis view: a KryptonPanel fills the control and holds a header strip, a
' read-only grid, a Sankey diagram and a progress panel that starts hidden. The header carries
' three button specs with tooltips for saving the analysis as an Excel, PDF or image file. Besides
' the layout, the class exposes a busy flag, a location GUID that is normalized on read, a mode, a
' cancel flag and a LoadFFHData event.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Drawing.Imaging
Imports DevExpress.XtraCharts.Sankey


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlFFHAnalysisLRT
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' InitializeComponent never assigns components, so it can be Nothing here. Managed
            ' components are released only when disposing is True, not from the finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base control is still disposed even if disposing the
            ' component list throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlFFHAnalysisLRT))
        Me.KryptonPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.GridControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        Me.cmdExportXLS = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.cmdExportPDF = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        Me.PanelProgress = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.SankeyDiagramControl = New DevExpress.XtraCharts.Sankey.SankeyDiagramControl()
        Me.cmdExportImage = New ComponentFactory.Krypton.Toolkit.ButtonSpecAny()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.GridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel
        '
        Me.KryptonPanel.Controls.Add(Me.SankeyDiagramControl)
        Me.KryptonPanel.Controls.Add(Me.GridControl)
        Me.KryptonPanel.Controls.Add(Me.Header)
        Me.KryptonPanel.Controls.Add(Me.PanelProgress)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.KryptonPanel.Size = New System.Drawing.Size(792, 591)
        Me.KryptonPanel.TabIndex = 5
        '
        'GridControl
        '
        Me.GridControl.AllColumns = CType(resources.GetObject("GridControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridControl.AllowDropDBFFiles = True
        Me.GridControl.AllowUserEditColumnPositions = True
        Me.GridControl.AllowUserResizeColumns = True
        Me.GridControl.AllowUserResizeRows = False
        Me.GridControl.AllwaysVisibleColumns = CType(resources.GetObject("GridControl.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridControl.AppTitle = ""
        Me.GridControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridControl.ColumnCaptions = CType(resources.GetObject("GridControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridControl.ColumnMinWidth = 100
        Me.GridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl.ExcludeColumns = CType(resources.GetObject("GridControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.DefaultFilter
        Me.GridControl.HeaderTextColor = System.Drawing.Color.Black
        Me.GridControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridControl.IsCanEditCell = False
        Me.GridControl.IsReadOnly = True
        Me.GridControl.IsSetColumnsCaptions = True
        Me.GridControl.IsSetColumnsPosition = True
        Me.GridControl.IsSetColumnsWidth = True
        Me.GridControl.IsSetVisibleColumns = True
        Me.GridControl.IsShowFilterBar = True
        Me.GridControl.IsToolTipVisible = True
        Me.GridControl.IsUseAlternatingRowColor = True
        Me.GridControl.IsUseAutoColumnWidths = False
        Me.GridControl.IsUseGridLines = False
        Me.GridControl.IsUseInternColumnRemove = False
        Me.GridControl.IsUseInternColumnSelection = False
        Me.GridControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.[Default]
        Me.GridControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.[Default]
        Me.GridControl.Location = New System.Drawing.Point(0, 26)
        Me.GridControl.MaxRowsFilterBar = 50000
        Me.GridControl.MultiSelect = True
        Me.GridControl.Name = "GridControl"
        Me.GridControl.RegistryName = ""
        Me.GridControl.RegistryType = ""
        Me.GridControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridControl.SelectionTextColor = System.Drawing.Color.Black
        Me.GridControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.HideAlways
        Me.GridControl.Size = New System.Drawing.Size(792, 534)
        Me.GridControl.StandardColumns = CType(resources.GetObject("GridControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridControl.TabIndex = 7
        Me.GridControl.TableDescriptor.AllowEdit = False
        Me.GridControl.TableOptions.DrawTextWithGdiInterop = True
        Me.GridControl.Text = "GridGroupingEx1"
        Me.GridControl.TextColor = System.Drawing.Color.Black
        Me.GridControl.TopRowIndex = 2
        Me.GridControl.UseRightToLeftCompatibleTextBox = True
        Me.GridControl.VersionInfo = "1.0.5.968"
        Me.GridControl.WantTabKey = False
        '
        'Header
        '
        Me.Header.AllowButtonSpecToolTips = True
        Me.Header.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecAny() {Me.cmdExportXLS, Me.cmdExportPDF, Me.cmdExportImage})
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(792, 26)
        Me.Header.TabIndex = 3
        Me.Header.UseWaitCursor = True
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "FFH-LRT-Auswertungen"
        Me.Header.Values.Image = Nothing
        '
        'cmdExportXLS
        '
        Me.cmdExportXLS.Image = My.Resources.Resources.add
        Me.cmdExportXLS.ToolTipTitle = "Auswertung als Excel-Datei speichern"
        Me.cmdExportXLS.UniqueName = "4812101D4B054099368591427AF29A52"
        '
        'cmdExportPDF
        '
        Me.cmdExportPDF.Image = My.Resources.Resources.add
        Me.cmdExportPDF.ToolTipTitle = "Auswertung als PDF-Datei speichern"
        Me.cmdExportPDF.UniqueName = "223B7116A12B4E0E02AB3743B4E21B47"
        '
        'PanelProgress
        '
        Me.PanelProgress.Controls.Add(Me.cmdCancel)
        Me.PanelProgress.Controls.Add(Me.ProgressBar)
        Me.PanelProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelProgress.Location = New System.Drawing.Point(0, 560)
        Me.PanelProgress.Name = "PanelProgress"
        Me.PanelProgress.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
        Me.PanelProgress.Size = New System.Drawing.Size(792, 31)
        Me.PanelProgress.TabIndex = 2
        Me.PanelProgress.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(648, 3)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(141, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Values.Text = "Abbrechen"
        '
        'ProgressBar
        '
        Me.ProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar.Location = New System.Drawing.Point(3, 3)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(639, 25)
        Me.ProgressBar.TabIndex = 1
        '
        'SankeyDiagramControl
        '
        Me.SankeyDiagramControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SankeyDiagramControl.Location = New System.Drawing.Point(0, 26)
        Me.SankeyDiagramControl.Name = "SankeyDiagramControl"
        Me.SankeyDiagramControl.Size = New System.Drawing.Size(792, 534)
        Me.SankeyDiagramControl.TabIndex = 8
        Me.SankeyDiagramControl.Text = "SankeyDiagramControl1"
        '
        'cmdExportImage
        '
        Me.cmdExportImage.ToolTipTitle = "Auswertung als Bild-Datei speichern"
        Me.cmdExportImage.UniqueName = "51fa537598934ca1be77ff5017e56e7a"
        '
        'ctlFFHAnalysisLRT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.KryptonPanel)
        Me.Name = "ctlFFHAnalysisLRT"
        Me.Size = New System.Drawing.Size(792, 591)
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        CType(Me.GridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelProgress.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents KryptonPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' InitializeComponent sets this panel's Visible to False. Once shown, its bottom docking takes
    ''' 31 pixels from the area shared by the grid and the diagram.
    ''' </summary>
    Friend WithEvents PanelProgress As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdExportXLS As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdExportPDF As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents GridControl As NORNERIO.Standard.Controls.GridGroupingEx
    ''' <summary>
    ''' The diagram and the grid both dock Fill below the 26-pixel header, so they cover the same
    ''' 792 x 534 area. The diagram is added to the panel first, which puts it in front, so the grid
    ''' is seen only where the diagram is hidden.
    ''' </summary>
    Friend WithEvents SankeyDiagramControl As DevExpress.XtraCharts.Sankey.SankeyDiagramControl
    Friend WithEvents cmdExportImage As ComponentFactory.Krypton.Toolkit.ButtonSpecAny

    Private _App As clsApplication


    Public Event LoadFFHData As LoadFFHDataEventHandler

    Private Const cMenu_Export_XLS = 100001
    Private Const cMenu_Export_PDF = 100002

    ''' <summary>
    ''' Ermittelt ob sich die FFH-Analyse in einem der Arbeiten befindet
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DoWork As Boolean
        Get
            Return _DoWork
        End Get
    End Property

    Public Property GUID_Ort As String
        Get
            ' Every read passes the stored value through FormatGUID_Std, while the setter stores
            ' it unchanged, so the value read back can differ from the one assigned.
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            _GUID_Ort = value
        End Set
    End Property

    Public Property Mode As clsEnums.eFFHMode
    Public Property CancelRequested As Boolean
    Public Property IsUseTGInfos As Boolean
End Class
