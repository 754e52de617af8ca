' Properties of a user control that shows master data in a grouping grid, with an optional species
' tree, a filter bar and an SQL filter panel. Most public properties pass straight through to
' GridGroupingEx or to the clsMasterData object that Data creates on first use. Setting
' Application drops that data object and the column selection, so both are rebuilt for the new
' application. Type reads the data's TypeTag to choose the record type. Only certain record types
' allow the SQL filter panel or the species tree. Switching the SQL filter rearranges the split
' container, then prepares and clears the filter in that order.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.GridExCellStyles
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports DevExpress.Utils.Drawing
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.Tables
Imports Syncfusion.GridHelperClasses.Windows
Imports System.Runtime.InteropServices
Imports Syncfusion.Chart.Windows

Partial Public Class ctlMasterData
    Inherits System.Windows.Forms.UserControl

#Region "public events"

#End Region

#Region "private properties"

    ''' <summary>
    ''' Created on first access by Data and set back to Nothing whenever a new Application is
    ''' assigned.
    ''' </summary>
    Private WithEvents _Data As clsMasterData
    Private WithEvents _ContextMenu As ContextMenuStrip
    Private WithEvents _ColSelection As frmColumnSelection

    Private WithEvents _ContextMenuFilterBar As ContextMenuStrip
    Private WithEvents _EditDataUser As frmEditDataUser

#End Region

#Region "public properties"

    Public Property MaxListCount() As Integer
        Get
            Return Data.MaxRows
        End Get
        Set(ByVal Value As Integer)
            Data.MaxRows = Value
        End Set
    End Property

    Public ReadOnly Property IsGridVisible As Object
        Get
            Return PanelGrid.Visible
        End Get
    End Property

    ''' <summary>
    ''' Gives the stored tree flag only for the listed record types and False for every other type.
    ''' </summary>
    Private ReadOnly Property IsPanelArtenTreeVisible As Object
        Get
            Dim MditDaten = Type()
            Select Case MditDaten
                ' This empty branch lets the matching types fall through to the final Return.
                Case eMasterData.Observations, eMasterData.TaxaDetail, eMasterData.ParameterValues, eMasterData.ParameterTable, eMasterData.MitParameterTable1, eMasterData.MitParameterTable2, eMasterData.ParameterTable2, eMasterData.Images
                Case Else
                    Return False
            End Select
            Return IsShowArtenAsTree
        End Get
    End Property

    Public Property IsShowArtenAsTree() As Boolean
        Get
            Return _IsShowArtenAsTree
        End Get
        Set(ByVal Value As Boolean)

            ' Leaving early when nothing changed stops RefreshDesign from running again for the
            ' same value.
            If _IsShowArtenAsTree = Value Then
                Exit Property
            End If

            _IsShowArtenAsTree = Value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Shared, so one painter serves every instance; it is built on first access from the
    ''' "LockStatusProvider." prefix and this control's assembly.
    ''' </summary>
    Private Shared ReadOnly Property IconPainter As Syncfusion.Drawing.IconPaint
        Get
            Dim sDescriptorString As String = "LockStatusProvider"

            If _IconPainter Is Nothing Then _IconPainter = New Syncfusion.Drawing.IconPaint(sDescriptorString & ".", GetType(ctlMasterData).Assembly)
            Return _IconPainter

        End Get
    End Property

#End Region

#Region "other"


    ''' <summary>
    ''' Returns Nothing while no application is set; once one is set, the editor is created once and
    ''' reused.
    ''' </summary>
    Private ReadOnly Property BriefEditor As clsBriefEditor
        Get
            If _App Is Nothing Then Return Nothing
            If _BriefEditor Is Nothing Then _BriefEditor = New clsBriefEditor(_App)
            Return _BriefEditor
        End Get
    End Property

    ''' <summary>
    ''' Reads the first visible column, so at least one column must be visible when this is called.
    ''' </summary>
    Private ReadOnly Property FirstVisibleField As String
        Get
            Return GridGroupingEx.TableDescriptor.VisibleColumns(0).Name
        End Get
    End Property


    Public Property MaxRowsFilterBar() As Integer
        Get
            Return GridGroupingEx.MaxRowsFilterBar
        End Get
        Set(ByVal Value As Integer)
            GridGroupingEx.MaxRowsFilterBar = Value
        End Set
    End Property

    ''' <summary>
    ''' True as soon as the table descriptor holds at least one record filter from the filter bar.
    ''' </summary>
    Public ReadOnly Property HasFilterBarFilters() As Boolean
        Get
            If GridGroupingEx.TableDescriptor.RecordFilters.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property HasFilter() As Boolean
        Get
            ' A filter made only of whitespace counts as no filter.
            Return (Data.SQLFilter.Trim <> "")
        End Get
    End Property

    ''' <summary>
    ''' Built with whatever _App holds at first access, and kept until Application replaces it.
    ''' </summary>
    Public ReadOnly Property Data() As clsMasterData
        Get
            If _Data Is Nothing Then _Data = New clsMasterData(_App)
            Return _Data
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get

        Set(ByVal Value As clsApplication)
            ' Assigning Nothing is ignored, so the current application and its data stay in place.
            If Value Is Nothing Then Exit Property
            _App = Value
            ' Clearing these makes Data build a new clsMasterData for the new application on its
            ' next access.
            _Data = Nothing
            _ColSelection = Nothing
            Arten_Tree.Application = _App
        End Set
    End Property

    Default Public ReadOnly Property ColumnName(ByVal ColIndex As Integer) As String
        Get
            Return GridGroupingEx.ColumnName(ColIndex)
        End Get
    End Property

    Public Property CellValue(ByVal RowIndex As Integer, ByVal ColIndex As Integer) As String
        Get
            Return GridGroupingEx.CellValue(RowIndex, ColIndex)
        End Get
        Set(ByVal value As String)
            GridGroupingEx.CellValue(RowIndex, ColIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Liefert den Spaltenindex anhand des Spaltennamens
    ''' </summary>
    ''' <param name="ColumnName">Spaltenname</param>
    ''' <returns>Spaltenindex</returns>
    Public ReadOnly Property ColumnIndex(ColumnName As String) As Integer
        Get
            Return GridGroupingEx.ColumnIndex(ColumnName)
        End Get
    End Property

    Public Property IsToolTipVisible As Boolean
        Get
            Return GridGroupingEx.IsToolTipVisible
        End Get
        Set(value As Boolean)
            GridGroupingEx.IsToolTipVisible = value
        End Set
    End Property

    Public Property DisableContextMenuIntern As Boolean
        Get
            Return _DisableContextMenuIntern
        End Get
        Set(value As Boolean)
            _DisableContextMenuIntern = value
        End Set
    End Property

    Public Property AllowMultiSelect() As Boolean
        Get
            Return GridGroupingEx.MultiSelect
        End Get
        Set(ByVal Value As Boolean)
            GridGroupingEx.MultiSelect = Value
        End Set
    End Property

    Public Property IsContextMenuEnabled() As Boolean
        Get
            Return _IsContextMenuEnabled
        End Get
        Set(ByVal Value As Boolean)
            _IsContextMenuEnabled = Value
        End Set
    End Property

    Public ReadOnly Property hWnd() As Integer
        Get
            Return CInt(Me.Handle)
        End Get
    End Property

    Public ReadOnly Property TypeTag() As Object
        Get
            If Data Is Nothing Then Return Nothing Else Return Data.TypeTag
        End Get
    End Property

    ''' <summary>
    ''' The result depends only on Data.TypeTag, because the Tag argument is overwritten with it
    ''' before the lookup.
    ''' </summary>
    Public ReadOnly Property Type(Optional Tag As Object = Nothing) As eMasterData
        Get
            If Data Is Nothing Then Return Nothing
            Tag = Data.TypeTag
            Return Data.Type(Tag)
        End Get
    End Property

    ''' <summary>
    ''' The getter reads only PanelSearch, while the setter colours all three filter areas alike.
    ''' </summary>
    Public Property SQLBackColor As Color
        Get
            Return PanelSearch.BackColor
        End Get
        Set(value As Color)
            PanelSearch.BackColor = value
            SimpleFilterBar.BackColor = value
            FilterBar.BackColor = value
        End Set
    End Property

    Public Property IsShowFilterBar() As Boolean
        Get
            Return GridGroupingEx.IsShowFilterBar
        End Get
        Set(ByVal Value As Boolean)
            If GridGroupingEx.IsShowFilterBar = Value Then Exit Property

            GridGroupingEx.IsShowFilterBar = Value

            ' Hiding the filter bar also removes its filters, so rows are not held back by filters
            ' the user can no longer see.
            If (GridGroupingEx.IsShowFilterBar = False) And HasFilterBarFilters Then ClearFilterBarFilters()
        End Set
    End Property

    ''' <summary>
    ''' With the SQL filter shown, the bottom panel takes its height from the "SplitterBottom"
    ''' registry setting (130 by default), and the user can drag the splitter. For example, a
    ''' control 600 high with 200 stored gets a splitter distance of 400. Without the SQL filter,
    ''' the bottom panel is fixed at 100, which gives 500.
    ''' </summary>
    Private Sub RefreshSplitContainer()
        Dim reg As New clsRegistry
        If IsShowSQLFilter Then
            SplitContainer.IsSplitterFixed = False
            SplitContainer.FixedPanel = FixedPanel.Panel2
            Dim pos = 130
            ' The stored setting is converted with CInt, so it must be a number.
            pos = CInt(reg.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterBottom", CStr(pos)))
            SplitContainer.Panel2MinSize = 130
            SplitContainer.SplitterDistance = Me.Height - pos
        Else
            SplitContainer.IsSplitterFixed = True
            SplitContainer.FixedPanel = FixedPanel.Panel2
            SplitContainer.Panel2MinSize = 100
            SplitContainer.SplitterDistance = Me.Height - 100
        End If
    End Sub


    ''' <summary>
    ''' Returns False for any type other than Observations, TaxaDetail or Images, whatever value was
    ''' stored.
    ''' </summary>
    Public Property IsShowSQLFilter() As Boolean
        Get
            Dim MditDaten = Type()
            Select Case MditDaten
                Case eMasterData.Observations, eMasterData.TaxaDetail, eMasterData.Images
                Case Else
                    Return False
            End Select
            Return _ShowSQLFilter
        End Get

        Set(ByVal Value As Boolean)
            Dim MditDaten = Type()
            ' The comparison uses the effective getter value. So for an unsupported type, False
            ' leaves here, and True leaves at the Select below without being stored.
            If IsShowSQLFilter = Value Then
                Exit Property
            End If
            Select Case MditDaten
                Case eMasterData.Observations, eMasterData.TaxaDetail, eMasterData.Images
                Case Else
                    Exit Property
            End Select

            ' The flag is raised only while the splitter is rearranged and is cleared again before
            ' the filter work starts.
            _InitFormInProgress = True
            _ShowSQLFilter = Value
            RefreshSplitContainer()
            _InitFormInProgress = False
            ' The filter is prepared against the new layout first, and only then cleared with
            ' True.
            PrepareFilter(False)
            ClearFilter(True)
        End Set
    End Property


#End Region


End Class
