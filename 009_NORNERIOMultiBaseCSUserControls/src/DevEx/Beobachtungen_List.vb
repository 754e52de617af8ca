' Designer half of a user control that lays out a list of observations: a vertical split container
' whose first panel holds a read-only, multi-select grid with a hidden hint label docked above it.
' The second panel starts hidden. The class also declares four public events, a constant, a
' nullable filter-mode field and one German culture shared by every instance.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls.SortableCollection
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.Standard
Imports DevExpress.Utils.Menu
Imports NORNERIO.MultiBaseCS.BaseClasses.ToolbarDock
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Data
Imports System.Text.Json

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Beobachtungen_List
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, so managed components
            ' must not be touched; components stays Nothing if the designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose runs in Finally so the inherited control is still cleaned up even
            ' if disposing the components throws.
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
        components = New ComponentModel.Container()
        SplitterMain = New Standard.Controls.DevEx.SplitterEx()
        GridGroupingControl = New Standard.Controls.DevEx.GridEx()
        lblHinweis = New DevExpress.XtraEditors.LabelControl()
        DirectCast(SplitterMain, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(SplitterMain, DevExpress.XtraEditors.SplitContainerControl).Panel1.SuspendLayout()
        SplitterMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' SplitterMain
        ' 
        SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        SplitterMain.Dock = DockStyle.Fill
        SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        SplitterMain.Horizontal = False
        SplitterMain.Location = New Point(0, 0)
        SplitterMain.Name = "SplitterMain"
        ' 
        ' SplitterMain.Panel1
        ' 
        DirectCast(SplitterMain, DevExpress.XtraEditors.SplitContainerControl).Panel1.Controls.Add(GridGroupingControl)
        DirectCast(SplitterMain, DevExpress.XtraEditors.SplitContainerControl).Panel1.Controls.Add(lblHinweis)
        DirectCast(SplitterMain, DevExpress.XtraEditors.SplitContainerControl).Panel1.Text = "Panel1"
        ' 
        ' SplitterMain.Panel2
        ' 
        DirectCast(SplitterMain, DevExpress.XtraEditors.SplitContainerControl).Panel2.MinSize = 140
        DirectCast(SplitterMain, DevExpress.XtraEditors.SplitContainerControl).Panel2.Text = "Panel2"
        SplitterMain.Size = New Size(794, 459)
        SplitterMain.SplitterPosition = 140
        SplitterMain.TabIndex = 0
        ' 
        ' GridGroupingControl
        ' 
        GridGroupingControl.AccessibleDescription = "Liste der Beobachtungen; Doppelklick öffnet eine Beobachtung, das Kontextmenü bearbeitet, exportiert und löscht"
        GridGroupingControl.AccessibleName = "Beobachtungen"
        GridGroupingControl.AccessibleRole = AccessibleRole.Table
        GridGroupingControl.AllowDropDBFFiles = True
        GridGroupingControl.AllowUserEditColumnPositions = True
        GridGroupingControl.AllowUserResizeColumns = True
        GridGroupingControl.AllowUserResizeRows = False
        GridGroupingControl.AppTitle = ""
        GridGroupingControl.ColumnMinWidth = 100
        GridGroupingControl.Dock = DockStyle.Fill
        GridGroupingControl.FilterBarModus = Standard.Controls.DevEx.GridEx.eFilterBarModus.Extended
        GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        GridGroupingControl.IsCanEditCell = False
        GridGroupingControl.IsReadOnly = True
        GridGroupingControl.IsSetColumnsCaptions = True
        GridGroupingControl.IsSetColumnsPosition = True
        GridGroupingControl.IsSetColumnsWidth = True
        GridGroupingControl.IsSetVisibleColumns = True
        GridGroupingControl.IsShowFilterBar = True
        GridGroupingControl.IsToolTipVisible = True
        GridGroupingControl.IsUseAlternatingRowColor = True
        GridGroupingControl.IsUseAutoColumnWidths = False
        GridGroupingControl.IsUseGridLines = False
        GridGroupingControl.IsUseInternColumnRemove = False
        GridGroupingControl.IsUseInternColumnSelection = False
        GridGroupingControl.Location = New Point(0, 24)
        GridGroupingControl.MaxRowsFilterBar = CUInt(50000)
        GridGroupingControl.MultiSelect = True
        GridGroupingControl.Name = "GridGroupingControl"
        GridGroupingControl.RegistryName = ""
        GridGroupingControl.RegistryType = ""
        GridGroupingControl.Size = New Size(794, 435)
        GridGroupingControl.TabIndex = 1
        ' 
        ' lblHinweis
        ' 
        lblHinweis.AccessibleDescription = "Erklärt, warum die Filterzeile der Liste nicht zur Verfügung steht"
        lblHinweis.AccessibleName = "Hinweis zur Filterzeile"
        lblHinweis.AccessibleRole = AccessibleRole.StaticText
        lblHinweis.Appearance.BackColor = Color.LightGoldenrodYellow
        lblHinweis.Appearance.ForeColor = Color.Black
        lblHinweis.Appearance.Options.UseBackColor = True
        lblHinweis.Appearance.Options.UseForeColor = True
        lblHinweis.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        lblHinweis.Dock = DockStyle.Top
        lblHinweis.ImageAlignToText = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        lblHinweis.Location = New Point(0, 0)
        lblHinweis.Name = "lblHinweis"
        lblHinweis.Padding = New Padding(4)
        lblHinweis.Size = New Size(794, 24)
        lblHinweis.TabIndex = 0
        lblHinweis.Text = "Filterzeile nicht aktiv"
        lblHinweis.Visible = False
        ' 
        ' Beobachtungen_List
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(SplitterMain)
        Name = "Beobachtungen_List"
        Size = New Size(794, 459)
        DirectCast(SplitterMain, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(SplitterMain, DevExpress.XtraEditors.SplitContainerControl).Panel1.ResumeLayout(False)
        SplitterMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' PanelVisibility is Panel1, so Panel2 (fixed, minimum size 140) stays hidden until that
    ''' setting changes.
    ''' </summary>
    Friend WithEvents SplitterMain As Standard.Controls.DevEx.SplitterEx
    ''' <summary>
    ''' Editing is off in two ways (IsReadOnly and IsCanEditCell) and every header context-menu
    ''' option is disabled, so users can only select rows, move columns and resize columns.
    ''' </summary>
    Friend WithEvents GridGroupingControl As Standard.Controls.DevEx.GridEx
    ''' <summary>
    ''' The label is docked Top and starts invisible; the grid's Location of 0,24 matches the
    ''' label's 24-pixel height, and the grid fills the remaining space beneath it.
    ''' </summary>
    Friend WithEvents lblHinweis As DevExpress.XtraEditors.LabelControl

#Region "Private Constants"
    Private Const cRegistryName As String = "UserControls.Beobachtungen_List"
#End Region

#Region " Events "

    Public Event ShowEingabe As ShowEingabeEventHandler
    Public Event ShowGroup As ShowGroupEventHandler
    Public Event ShowAddIn As ShowAddInEventHandler
    Public Event EditItems As EditItemsEventHandler
#End Region

#Region "Private Fields"
    ''' <summary>
    ''' Nullable, so Nothing is a distinct state from every filter mode.
    ''' </summary>
    Private _FilterZeileModus As clsBeobachtungenList.eFilterModus?

    ''' <summary>
    ''' Created once and shared by all instances; formatting with it gives German number and date
    ''' output whatever the thread culture is.
    ''' </summary>
    Private Shared ReadOnly _CultureDE As Globalization.CultureInfo = Globalization.CultureInfo.CreateSpecificCulture("de-DE")
#End Region


End Class
End Namespace
