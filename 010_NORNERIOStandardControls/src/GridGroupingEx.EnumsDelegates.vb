' Declares the event delegate types, enumerations and a private style holder used by the partial
' GridGroupingEx grid control, plus the tick handler that turns a one-shot timer into a
' SelectionChanged notification. The delegates define the signatures of the events the control
' raises, and three of them pass Handled ByRef so a subscriber can write a result back to the
' raising code. The timer handler shares the _TimerSelction field with the rest of the class: it
' discards the timer on its first tick and then raises SelectionChanged, so each timer instance
' produces at most one notification.
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.StartPanel
Imports NORNERIO.Standard
Imports DevExpress.XtraExport
Imports DevExpress.XtraInfo
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraVerticalGrid.Rows
Imports DocumentFormat.OpenXml.Spreadsheet
Imports Microsoft.VisualBasic.ApplicationServices
Imports Syncfusion.Windows.Forms.Grid
Imports System.Runtime.Serialization.Formatters.Binary


Partial Public Class GridGroupingEx
    Inherits Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl


#Region "EventHandlers"
    Public Delegate Sub AddTraceLogEventHandler(ByVal LogText As String)
    Public Delegate Sub CellClickEventHandler(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object)
    Public Delegate Sub CellDoubleClickEventHandler(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object)
    Public Delegate Sub DFBFileLoadedEventHandler(ByVal FileName As String)
    ''' <summary>
    ''' Handled is ByRef, as in the load and save variants, so the value a handler assigns is
    ''' visible to the code that raised the event once RaiseEvent returns.
    ''' </summary>
    Public Delegate Sub DeleteColumnSchemaEventHandler(ByRef Handled As Boolean)
    Public Delegate Sub FilterBarValuesChangedEventHandler()
    Public Delegate Sub HeaderCellClickEventHandler(ByVal Button As System.Windows.Forms.MouseButtons, ByVal ColumnIndex As Integer)
    Public Delegate Sub LoadColumnSchemaEventHandler(ByRef Handled As Boolean)
    Public Delegate Sub RecordFiltersChangedEventHandler()
    Public Delegate Sub RefreshGridEventHandler()
    Public Delegate Sub RemoveColumnEventHandler(ByVal ColumnName As String)
    Public Delegate Sub SaveColumnSchemaEventHandler(ByRef Handled As Boolean)
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub ShowColumnSelectorEventHandler()
    Public Delegate Sub TableControlMouseMoveEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

#End Region

#Region "Props"
#End Region

#Region "Eigene Steuerelemente"
#End Region

#Region "Memberdlgarialen"

#End Region

#Region "Enumartionen"

    ''' <summary>
    ''' No member has the value 0, so an unassigned eFilterBarModus variable holds a value that
    ''' matches none of the named modes.
    ''' </summary>
    Public Enum eFilterBarModus As Integer
        Simple = 1
        DropDown = 2
        Extended = 3
        FilterByQueries = 4
        StandardFilters = 5
        DynamicFilter = 6
        DefaultFilter = 7
        Grouping = 8
        GroupingWithDateFilter = 9
    End Enum

    ''' <summary>
    ''' [Default] is 0, the value every unassigned field of this type starts with, so an untouched
    ''' setting reads as Default; eListItemSize follows the same rule.
    ''' </summary>
    Public Enum eListItemFont As Integer
        MicrosoftSansSerif = 1
        SegoeUI = 2
        Calibri = 3
        [Default] = 0
    End Enum

    Public Enum eListItemSize As Integer
        Small = 1
        Medium = 2
        Large = 3
        [Default] = 0
    End Enum

#End Region

#Region "Klassen"

    ''' <summary>
    ''' Pairs a field name and value with an optional font colour and style; the Nullable types let
    ''' Nothing mean that no override is set, distinct from any real colour or style.
    ''' </summary>
    Private Class clsCellStyle
        Public Sub New()
        End Sub
        Public Property FieldName As String = ""
        Public Property FieldValue As String = ""
        Public Property FontColor As System.Nullable(Of System.Drawing.Color) = Nothing
        Public Property FontStyle As System.Nullable(Of System.Drawing.FontStyle) = Nothing

    End Class

#End Region

#Region "Methoden"

#End Region

#Region "Ereignisse"
    Private Sub _TimerSelction_Tick(sender As Object, e As EventArgs) Handles _TimerSelction.Tick

        ' The timer is disposed and the field cleared before the event is raised, so a handler
        ' that starts a new timer in response keeps it.
        If Not _TimerSelction Is Nothing Then
            _TimerSelction.Dispose()
            _TimerSelction = Nothing
        End If
        RaiseEvent SelectionChanged()

    End Sub

#End Region


End Class
