' Declares the designer layout and the working state of ctlImportBirdBase, a user control with a
' file grid above a 130-pixel progress panel that holds two progress bars, a status label and a
' cancel button. The fields hold counters, flags, log settings, data tables, lookup collections
' and XPath objects shared by the control's methods. The helper objects (functions, check,
' mappings, converter and log writer) are built lazily on first access and then cached. Each
' helper takes _App when it is built, so Application should be assigned before any helper is used.
' Assigning Application runs Init, and assigning FolderMode reloads the file list.
#Region "Imports"
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.XPath

Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Database
Imports NORNERIO.Standard.Internet
Imports NORNERIO.Standard.KryptonEx

Imports ComponentFactory.Krypton.Toolkit

Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ctlImportBirdBase
    Inherits System.Windows.Forms.UserControl

#Region "Designer"
    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when the designer created no components, so the check
            ' avoids a NullReferenceException.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base control is disposed even if disposing the components
            ' throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlImportBirdBase))
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.PanelProgress = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdCancel = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lblStatus = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.Progress = New System.Windows.Forms.ProgressBar()
        Me.ProgressMaster = New System.Windows.Forms.ProgressBar()
        Me.Header = New ComponentFactory.Krypton.Toolkit.KryptonHeader()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 100
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Small
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = CType(4, Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder)
        Me.GridGroupingControl.Size = New System.Drawing.Size(924, 386)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 3
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "1.0.5.973"
        '
        'PanelProgress
        '
        Me.PanelProgress.Controls.Add(Me.cmdCancel)
        Me.PanelProgress.Controls.Add(Me.lblStatus)
        Me.PanelProgress.Controls.Add(Me.Progress)
        Me.PanelProgress.Controls.Add(Me.ProgressMaster)
        Me.PanelProgress.Controls.Add(Me.Header)
        Me.PanelProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelProgress.Location = New System.Drawing.Point(0, 386)
        Me.PanelProgress.Name = "PanelProgress"
        Me.PanelProgress.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.PanelProgress.Size = New System.Drawing.Size(924, 130)
        Me.PanelProgress.TabIndex = 19
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(773, 95)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(136, 25)
        Me.cmdCancel.TabIndex = 23
        Me.cmdCancel.Values.Text = "&Abbrechen"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(13, 95)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(44, 20)
        Me.lblStatus.TabIndex = 22
        Me.lblStatus.Values.Text = "Status"
        '
        'Progress
        '
        Me.Progress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Progress.Location = New System.Drawing.Point(13, 66)
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(896, 23)
        Me.Progress.TabIndex = 21
        '
        'ProgressMaster
        '
        Me.ProgressMaster.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressMaster.Location = New System.Drawing.Point(13, 37)
        Me.ProgressMaster.Name = "ProgressMaster"
        Me.ProgressMaster.Size = New System.Drawing.Size(896, 23)
        Me.ProgressMaster.TabIndex = 20
        '
        'Header
        '
        Me.Header.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowOnly
        Me.Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.Header.HeaderStyle = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.Header.Location = New System.Drawing.Point(0, 0)
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(924, 22)
        Me.Header.TabIndex = 18
        Me.Header.Values.Description = ""
        Me.Header.Values.Heading = "Bearbeitungsfortschritt"
        Me.Header.Values.Image = Nothing
        '
        'ctlImportBirdBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridGroupingControl)
        Me.Controls.Add(Me.PanelProgress)
        Me.Name = "ctlImportBirdBase"
        Me.Size = New System.Drawing.Size(924, 516)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelProgress.ResumeLayout(False)
        Me.PanelProgress.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Docked to Fill. PanelProgress is added to Controls after it, so WinForms docks the panel to
    ''' the bottom first and the grid gets only the space that is left.
    ''' </summary>
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.GridGroupingEx
    Friend WithEvents PanelProgress As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents Header As ComponentFactory.Krypton.Toolkit.KryptonHeader
    ''' <summary>
    ''' Both bars are anchored left and right and stretch with the control's width. ProgressMaster
    ''' sits above Progress, at y 37 against y 66.
    ''' </summary>
    Friend WithEvents Progress As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressMaster As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As ComponentFactory.Krypton.Toolkit.KryptonLabel
    ''' <summary>
    ''' Anchored top and right, so it stays at the right edge of the panel when the control is
    ''' resized. Its DialogResult is Cancel.
    ''' </summary>
    Friend WithEvents cmdCancel As ComponentFactory.Krypton.Toolkit.KryptonButton
#End Region

#Region "Variablen"
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    Private _App As clsApplication = Nothing
    Private _Func As clsBirdBaseFunctions = Nothing
    ''' <summary>
    ''' Starts as Nothing, like the writer, line list and line table below it, so code must create
    ''' these before using them.
    ''' </summary>
    Private _DataTable As DataTable = Nothing
    Private _Writer As StreamWriter = Nothing
    Private _Lines As List(Of String) = Nothing
    Private _LinesDataTable As DataTable = Nothing

    Private _Mapping As clsMapping_BirdBase = Nothing
    Private _Mapping_Geese As clsMapping_Geese = Nothing
    Private _CheckBeobachtung As clsCheckBirdBaseBeobachtung = Nothing

    Private _Converter As clsConverter_BirdBase = Nothing

    ''' <summary>
    ''' Starts empty. The Writer property passes it straight to StreamWriter, which throws an
    ''' ArgumentException for an empty path, so a real file name has to be stored here before the
    ''' first log write.
    ''' </summary>
    Private _LogFileName As String = ""
    ''' <summary>
    ''' Counters start at zero and _IsCanceled starts False. They only hold values that other code
    ''' in the class stores.
    ''' </summary>
    Private _LogCounter As Integer = 0
    Private _ImportCounter As Integer = 0
    Private _Zentrale As String = ""
    Private _IsCanceled As Boolean = False

    ''' <summary>
    ''' Until FolderMode is set, the list shows files with the unchecked status.
    ''' </summary>
    Private _FolderMode As clsEnums.eTypeBirdBaseStatus = clsEnums.eTypeBirdBaseStatus.Ungeprueft
    Private _Ribbon As New clsRibbon
    ''' <summary>
    ''' Starts as Cancel, so it reports Cancel until something assigns a different result.
    ''' </summary>
    Private _DialogResult As DialogResult = Windows.Forms.DialogResult.Cancel
    Private _IsDoWork As Boolean = False
    ''' <summary>
    ''' Starts at zero until code in the class records a start value.
    ''' </summary>
    Private _Ticks_Start As Long = 0

    Private _ImportNestverweiseWithBeobachtung As Boolean = True
    ''' <summary>
    ''' The XPath document, navigator, node iterator and namespace manager are kept as fields, so
    ''' methods of the class can share one parsed document. All four start as Nothing.
    ''' </summary>
    Private _XmlPath As XPathDocument
    Private _XMLNavi As XPathNavigator
    Private _XmlNI As XPathNodeIterator
    Private _NameMrg As XmlNamespaceManager
    ''' <summary>
    ''' These six bulk tables have no New at declaration and start as Nothing. Each one must be
    ''' created, with its columns, before rows are added.
    ''' </summary>
    Private _Bulk_tblDaten As DataTable
    Private _Bulk_tblDetails As DataTable
    Private _Bulk_tblDatenZusatz As DataTable
    Private _Bulk_tblRingnummerAlias As DataTable
    Private _Bulk_tblNestverweise As DataTable
    Private _Bulk_tblDatenLog As DataTable

    ''' <summary>
    ''' Two start and end pairs, one for Home and one for NotHome. All four start as empty strings.
    ''' </summary>
    Private _Aktenzeichen_Start_Home As String = ""
    Private _Aktenzeichen_Ende_Home As String = ""
    Private _Aktenzeichen_Start_NotHome As String = ""
    Private _Aktenzeichen_Ende_NotHome As String = ""

    ''' <summary>
    ''' These collections are created at declaration, so they exist from construction and need no
    ''' Nothing check. Dictionary.Add throws an ArgumentException on a key that is already present,
    ''' while assigning through the indexer overwrites the old value.
    ''' </summary>
    Private _KontrolllisteItems As New Dictionary(Of String, clsKontrolllisteItem)
    Private _ListNestverweise As New Dictionary(Of String, String)
    Private _ListNestverweiseData As New Dictionary(Of String, udtNestverweisData)
    Private _ListDaten As New List(Of String)
    Private _ListHomeZentrale As New Dictionary(Of String, Boolean)
    Private _ListFundtypen As New Dictionary(Of String, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp)
    Private _ValidRingnummerText As New List(Of String)
    Private _Update_SQLs As New List(Of String)
    Private _RingeVerloren As New List(Of clsBirdBaseRingnummer)
    Private _Beringungen_Ringserie As New Dictionary(Of String, List(Of String))

    ''' <summary>
    ''' Created at construction. WithEvents lets Handles clauses in the class attach to its events.
    ''' </summary>
    Private WithEvents _ContextMenu As New ContextMenuStrip

    ''' <summary>
    ''' Both error flags start False because Boolean fields default to False.
    ''' </summary>
    Private _HasMainErrors As Boolean
    Private _HasMainErrorsData As Boolean

    ''' <summary>
    ''' Hosts subscribe to these events. The control raises them and does not refer to the host
    ''' directly.
    ''' </summary>
    Public Event RefreshButtons As RefreshButtonsEventHandler
    Public Event RefreshStatusBar As RefreshStatusBarEventHandler

    ''' <summary>
    ''' Grid menu ids run from 10001 to 10011 and folder group ids from 11000 to 11004. The two
    ''' ranges do not overlap, and new ids should keep it that way.
    ''' </summary>
    Private Const cMenu_DataGrid_OpenFolder As Integer = 10001
    Private Const cMenu_DataGrid_OpenSDF As Integer = 10002
    Private Const cMenu_DataGrid_Move_Ungeprueft As Integer = 10003
    Private Const cMenu_DataGrid_OpenErrorLog As Integer = 10004
    Private Const cMenu_DataGrid_CheckFiles As Integer = 10005
    Private Const cMenu_DataGrid_ImportFiles As Integer = 10006
    Private Const cMenu_DataGrid_WorkSeperator As Integer = 10007
    Private Const cMenu_DataGrid_OpenKontrollliste As Integer = 10008
    Private Const cMenu_DataGrid_OpenRingbestand As Integer = 10009
    Private Const cMenu_DataGrid_CreateEMail As Integer = 10010
    Private Const cMenu_DataGrid_UpdateSDF As Integer = 10011

    ''' <summary>
    ''' Heads the folder range. The four folder ids that follow run from 11001 to 11004.
    ''' </summary>
    Private Const cRibbon_Group_Import_Verzeichnisse As Integer = 11000
    Private Const cMenu_Folders_Files_Unchecked As Integer = 11001
    Private Const cMenu_Folders_Files_Checked_OK As Integer = 11002
    Private Const cMenu_Folders_Files_Checked_False As Integer = 11003
    Private Const cMenu_Folders_Files_Imported As Integer = 11004

#End Region

#Region "Properties"
    ''' <summary>
    ''' Read-only for callers, so only code inside the class changes _IsDoWork.
    ''' </summary>
    ReadOnly Property IsDoWork As Boolean
        Get
            Return _IsDoWork
        End Get
    End Property

    ''' <summary>
    ''' Read from GridGroupingControl.Table on every call and never cached, so the value always
    ''' matches the grid's current selection.
    ''' </summary>
    ReadOnly Property NumSelectedRows As Integer
        Get
            Return GridGroupingControl.Table.SelectedRecords.Count
        End Get
    End Property

    ''' <summary>
    ''' Counts the records of the grid's Table at the moment of the call.
    ''' </summary>
    ReadOnly Property NumRows As Integer
        Get
            Return GridGroupingControl.Table.Records.Count
        End Get
    End Property

    Property FolderMode As clsEnums.eTypeBirdBaseStatus
        Get
            Return _FolderMode
        End Get
        Set(value As clsEnums.eTypeBirdBaseStatus)
            _FolderMode = value
            ' Every assignment reloads the file list, even when the value is unchanged.
            RefreshFilesList()
        End Set
    End Property

    ''' <summary>
    ''' The check looks only at _Func and not at _App. Once created, the instance is reused whatever
    ''' _App holds at the time of the call.
    ''' </summary>
    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Func Is Nothing Then
                ' Created once with the current _App. Every later call returns the cached
                ' instance.
                _Func = New clsBirdBaseFunctions(_App)
            End If
            Return _Func
        End Get
    End Property

    ''' <summary>
    ''' Follows the same lazy pattern as Functions. The first access builds the instance with the
    ''' _App value of that moment, and later accesses return the cached object.
    ''' </summary>
    Private ReadOnly Property CheckBeobachtung As clsCheckBirdBaseBeobachtung
        Get
            If _CheckBeobachtung Is Nothing Then
                _CheckBeobachtung = New clsCheckBirdBaseBeobachtung(_App)
            End If
            Return _CheckBeobachtung
        End Get
    End Property

    Private ReadOnly Property Converter As clsConverter_BirdBase
        Get
            If _Converter Is Nothing Then
                ' First access also creates Mapping and Mapping_Geese. All three take _App as it
                ' is at that moment, so Application should be assigned before any of them is used.
                _Converter = New clsConverter_BirdBase(_App, Mapping, Nothing, Mapping_Geese)
            End If
            Return _Converter
        End Get
    End Property

    Private ReadOnly Property Writer As StreamWriter
        Get
            If _Writer Is Nothing Then
                ' Opened in append mode on first access, so _LogFileName must be set before then.
                ' Later changes to _LogFileName do not reach a writer that is already open.
                _Writer = New StreamWriter(_LogFileName, True)
            End If
            Return _Writer
        End Get
    End Property

    ''' <summary>
    ''' The first instance can be created here or through Converter. Whichever happens first, the
    ''' converter and later callers share the same cached object.
    ''' </summary>
    Private ReadOnly Property Mapping As clsMapping_BirdBase
        Get
            If _Mapping Is Nothing Then
                _Mapping = New clsMapping_BirdBase(_App)
            End If
            Return _Mapping
        End Get
    End Property

    ''' <summary>
    ''' Can also be created indirectly on the first access to Converter, and it is then shared in
    ''' the same way as Mapping.
    ''' </summary>
    Private ReadOnly Property Mapping_Geese As clsMapping_Geese
        Get
            If _Mapping_Geese Is Nothing Then
                _Mapping_Geese = New clsMapping_Geese(_App)
            End If
            Return _Mapping_Geese
        End Get
    End Property

    ''' <summary>
    ''' The getter returns _App unchanged and is Nothing until a value is assigned.
    ''' </summary>
    Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Init runs on every assignment, including one that repeats the same object.
            Init()
        End Set
    End Property
#End Region

End Class
