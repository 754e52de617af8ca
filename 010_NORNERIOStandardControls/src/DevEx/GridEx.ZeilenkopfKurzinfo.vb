' Adds row-header symbols and tooltips to the inner DevExpress grid (_GridDev) and its view
' (_ViewDev), and passes data source, header visibility and a sort lock through to them. Handlers
' for ZeilenkopfSymbol are kept in the delegate field _ZeilenkopfSymbol. Each time a handler is
' added or removed, the code decides again whether the row indicator is shown, and it hooks the
' tooltip controller once. When an indicator is painted, or when the tooltip controller asks what
' is under the mouse, a ZeilenkopfSymbolEventArgs is built for that row and the event is raised;
' the returned Bild or Kurzinfo is then used. Cell tooltips come from DevZellformatHolen, or else
' from the cell's display text.
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils
Imports DevExpress.XtraDialogs
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DevEx

    Partial Public Class GridEx : Inherits ctlBase : Implements System.ComponentModel.ISupportInitialize

#Region "Declarations"

#End Region

#Region "Events"

#End Region

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' Repaints only the inner grid, and does nothing while it does not exist yet.
        ''' </summary>
        Public Overloads Sub Invalidate()
            If _GridDev IsNot Nothing Then _GridDev.Invalidate()
        End Sub

        Public Property DataSource As Object
            Get
                Return _GridDev.DataSource
            End Get
            Set(value As Object)
                _GridDev.DataSource = value
                ' With a view, columns are regenerated from the new source before the post-binding
                ' setup and the filter bar refresh run. Without a view, only a column snapshot is
                ' taken.
                If _ViewDev IsNot Nothing Then
                    _ViewDev.PopulateColumns()

                    DevNachBindungEinrichten()
                    UpdateFilterBar()
                Else
                    DevSpaltenSchnappschuss()
                End If
            End Set
        End Property

        Public Property ShowColumnHeaders As Boolean
            Get
                ' Without a view this reads False, and the setter drops the value, so it is not
                ' remembered for a view created later.
                If _ViewDev Is Nothing Then
                    Return False
                Else
                    Return _ViewDev.OptionsView.ShowColumnHeaders
                End If
            End Get
            Set(value As Boolean)
                If _ViewDev Is Nothing Then Exit Property
                _ViewDev.OptionsView.ShowColumnHeaders = value
            End Set
        End Property

        Public Property SortierenErlaubt As Boolean
            Get
                Return _SortierenErlaubt
            End Get
            Set(value As Boolean)
                ' The field is stored first so that DevSortierverbotAnwenden reads the new value.
                ' It is kept even when no view exists yet.
                _SortierenErlaubt = value
                DevSortierverbotAnwenden()
            End Set
        End Property

        ''' <summary>
        ''' Handlers are stored in a field so the code can test whether anyone listens. Every add
        ''' and remove calls ZeilenkopfAnpassen, so the indicator appears with the first handler and
        ''' disappears after the last.
        ''' </summary>
        Public Custom Event ZeilenkopfSymbol As ZeilenkopfSymbolHandler
            AddHandler(value As ZeilenkopfSymbolHandler)
                _ZeilenkopfSymbol = CType(System.Delegate.Combine(_ZeilenkopfSymbol, value), ZeilenkopfSymbolHandler)
                ZeilenkopfAnpassen()
            End AddHandler
            RemoveHandler(value As ZeilenkopfSymbolHandler)
                _ZeilenkopfSymbol = CType(System.Delegate.Remove(_ZeilenkopfSymbol, value), ZeilenkopfSymbolHandler)
                ZeilenkopfAnpassen()
            End RemoveHandler
            RaiseEvent(e As ZeilenkopfSymbolEventArgs)
                If _ZeilenkopfSymbol IsNot Nothing Then _ZeilenkopfSymbol.Invoke(e)
            End RaiseEvent
        End Event

        Private Sub ZeilenkopfAnpassen()
            If _ViewDev Is Nothing Then Exit Sub
            ' The indicator is shown only if at least one handler exists and _ShowRowHeaders is
            ' True. View options are assigned only when they differ.
            Dim blnZeilenköpfeAnzeigen As Boolean = _ZeilenkopfSymbol IsNot Nothing AndAlso _ShowRowHeaders
            If _ViewDev.OptionsView.ShowIndicator <> blnZeilenköpfeAnzeigen Then _ViewDev.OptionsView.ShowIndicator = blnZeilenköpfeAnzeigen
            If blnZeilenköpfeAnzeigen Then
                If _ViewDev.IndicatorWidth <> cZeilenkopfBreite Then _ViewDev.IndicatorWidth = cZeilenkopfBreite
            End If
            ' This runs on hide as well. KurzinfoEinrichten guards itself, so repeated calls are
            ' harmless.
            KurzinfoEinrichten()
        End Sub

        Private Sub KurzinfoEinrichten()
            If _GridDev Is Nothing Then Exit Sub
            ' The flag makes sure GetActiveObjectInfo is subscribed only once, even though every
            ' handler change comes through here. A controller is created if the grid has none.
            If _KurzinfoEingehaengt Then Exit Sub
            If _GridDev.ToolTipController Is Nothing Then _GridDev.ToolTipController = New DevExpress.Utils.ToolTipController
            AddHandler _GridDev.ToolTipController.GetActiveObjectInfo, AddressOf KurzinfoGesucht
            _KurzinfoEingehaengt = True
        End Sub

        Private Sub KurzinfoGesucht(sender As Object, e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs)
            If _ViewDev Is Nothing Then Exit Sub
            ' Requests from other controls that share the controller are ignored.
            If e Is Nothing OrElse e.SelectedControl IsNot _GridDev Then Exit Sub
            Dim Info As GridHitInfo = _ViewDev.CalcHitInfo(e.ControlMousePosition)
            Select Case Info.HitTest
                Case GridHitTest.RowIndicator
                    If _ZeilenkopfSymbol Is Nothing Then Exit Sub
                    ' Negative handles, such as group or special rows, get no header tooltip.
                    If Info.RowHandle < 0 Then Exit Sub
                    Dim Zeilenhandle As Integer = Info.RowHandle
                    Dim Zeilennummer As Integer = HandleZuZeilennummer(Zeilenhandle)
                    ' The lambda lets the handler read field values of this row by name, only when
                    ' it asks for them.
                    Dim eSymbol As ZeilenkopfSymbolEventArgs = ZeilenkopfSymbolHolen(Zeilennummer, Function(Reserve As String) DevFeldwertAusQuelle(Zeilennummer, Reserve))
                    If eSymbol Is Nothing Then Exit Sub
                    If eSymbol.Kurzinfo.Trim = "" Then Exit Sub
                    ' The key includes the handle, for example "Zeilenkopf5", so moving to another
                    ' row is seen as a new object and the tooltip text changes.
                    e.Info = New DevExpress.Utils.ToolTipControlInfo("Zeilenkopf" & Zeilenhandle.ToString, eSymbol.Kurzinfo)
                Case GridHitTest.RowCell
                    ' Cell tooltips appear only while IsToolTipVisible is True.
                    If Not IsToolTipVisible Then Exit Sub
                    If Info.RowHandle < 0 OrElse Info.Column Is Nothing Then Exit Sub
                    Dim Zeilenhandle As Integer = Info.RowHandle
                    Dim GridSpalte As GridColumn = Info.Column
                    Dim Kurzinfo As String = ""
                    ' The cell format is requested for the purpose "Kurzinfo". Non-editable
                    ' columns are passed as read-only, with neutral colors and font.
                    Dim eZelle As ZellFormatEventArgs = DevZellformatHolen(GridSpalte.FieldName, GridSpalte.ColumnType, HandleZuZeilennummer(Zeilenhandle), Function(Reserve As String) DevFeldwertAusQuelle(Zeilenhandle, Reserve), Not GridSpalte.OptionsColumn.AllowEdit, "Kurzinfo", Color.Empty, Color.Empty, FontStyle.Regular)
                    If eZelle IsNot Nothing Then Kurzinfo = clsFunctions.NZ(eZelle.Kurzinfo, "").ToString
                    ' If no tooltip text was supplied, the display text is used, except for binary
                    ' columns. It is cut to 255 characters, so a 300-character value shows its
                    ' first 255.
                    If Kurzinfo.Trim = "" AndAlso GridSpalte.ColumnType IsNot GetType(Byte()) Then
                        Kurzinfo = clsFunctions.NZ(_ViewDev.GetRowCellDisplayText(Zeilenhandle, GridSpalte), "").ToString
                        If Kurzinfo.Length > 255 Then Kurzinfo = Kurzinfo.Substring(0, 255)
                    End If
                    If Kurzinfo.Trim = "" Then Exit Sub
                    ' The key combines handle and field, for example "Zelle3|Name", so each cell
                    ' is a distinct tooltip object.
                    e.Info = New DevExpress.Utils.ToolTipControlInfo("Zelle" & Zeilenhandle.ToString & "|" & GridSpalte.FieldName, Kurzinfo)
            End Select
        End Sub

        ''' <summary>
        ''' Returns Nothing when nobody listens or when a handler throws. The exception message goes
        ''' to AddTraceLog instead of escaping into painting or tooltip code.
        ''' </summary>
        Private Function ZeilenkopfSymbolHolen(Zeilennummer As Integer, WertLeser As Func(Of String, Object)) As ZeilenkopfSymbolEventArgs
            If _ZeilenkopfSymbol Is Nothing Then Return Nothing
            Dim e As New ZeilenkopfSymbolEventArgs(Zeilennummer, WertLeser)
            Try
                RaiseEvent ZeilenkopfSymbol(e)
            Catch ex As Exception
                RaiseEvent AddTraceLog("ZeilenkopfSymbol: " & ex.Message)
                Return Nothing
            End Try
            Return e
        End Function

        Private Sub _ViewDev_CustomDrawRowIndicator(sender As Object, e As RowIndicatorCustomDrawEventArgs) Handles _ViewDev.CustomDrawRowIndicator
            If _ZeilenkopfSymbol Is Nothing Then Exit Sub
            If e.Bounds.Width <= 0 OrElse e.Bounds.Height <= 0 Then Exit Sub

            ' The standard indicator is drawn without its image and marked handled, so the grid
            ' does not paint over the symbol. Rows with negative handles get only this background.
            e.Info.ImageIndex = -1
            e.Painter.DrawObject(e.Info)
            e.Handled = True

            If e.RowHandle < 0 Then Exit Sub

            Dim Zeilenhandle As Integer = e.RowHandle
            Dim Zeilennummer As Integer = HandleZuZeilennummer(Zeilenhandle)
            Dim eSymbol As ZeilenkopfSymbolEventArgs = ZeilenkopfSymbolHolen(Zeilennummer, Function(Reserve As String) DevFeldwertAusQuelle(Zeilennummer, Reserve))
            If eSymbol Is Nothing Then Exit Sub

            Dim Symbol As Image = eSymbol.Bild
            If Symbol Is Nothing Then Exit Sub

            ' The symbol is clipped to the cell and centered. For a width of 30 and an image of
            ' 16, the offset is CInt(14/2) = 7. For a width of 31, CInt(7.5) rounds to 8.
            Dim SymbolBreite As Integer = Math.Min(Symbol.Width, e.Bounds.Width)
            Dim SymbolHoehe As Integer = Math.Min(Symbol.Height, e.Bounds.Height)
            If SymbolBreite <= 0 OrElse SymbolHoehe <= 0 Then Exit Sub

            Dim AnzeigeBereich As New Rectangle(e.Bounds.Left + Math.Max(0, CInt((e.Bounds.Width - SymbolBreite) / 2)), e.Bounds.Top + Math.Max(0, CInt((e.Bounds.Height - SymbolHoehe) / 2)), SymbolBreite, SymbolHoehe)
            e.Cache.DrawImage(Symbol, AnzeigeBereich)
        End Sub

        Private Sub DevSortierverbotAnwenden()
            If _ViewDev Is Nothing Then Exit Sub

            ' Re-allowing sorting only sets the view-level option. Per-column AllowSort values set
            ' to False here are not restored.
            _ViewDev.OptionsCustomization.AllowSort = _SortierenErlaubt
            If _SortierenErlaubt Then Exit Sub
            For Each GridSpalte As GridColumn In _ViewDev.Columns
                GridSpalte.OptionsColumn.AllowSort = DefaultBoolean.False
            Next
        End Sub

    End Class

End Namespace
