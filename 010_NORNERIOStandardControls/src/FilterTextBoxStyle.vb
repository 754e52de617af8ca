' A labelled text box with a button that filters a DataTable as the user types and shows the
' matching rows in a drop-down grid, mapping between a display column and a value column. Rows
' come from AddDataTable, AddDataView or AddItem, after which Refresh must be called to build the
' BindingSource, the KryptonDataGridView and the ToolStripDropDown; until then _Popup is Nothing
' and the popup and value-setting methods exit early. Typing restarts Timer through
' FilterTextChanged, and its tick calls SetFilter, which applies GetFilterText through the
' BindingSource and then opens, resizes or closes the popup. Picking a row, Enter, Tab and
' validation all go through SetNewValue, which updates _Value, _Text and _LastValue and raises
' ValueChanged. Code that writes the text box first stores the new text in _DisableFilterText, so
' the TextChanged it causes does not start another filter pass.
Imports System.Text
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class FilterTextBoxStyle
#Region " Fields and Properties "
    ''' <summary>
    ''' DropDown accepts free text as the value when no row matches; DropDownList snaps typed text
    ''' to a row through CheckText and GetFirstValue.
    ''' </summary>
    Private _Type As eType = eType.DropDown
    Private _BindingSource As BindingSource = Nothing
    ''' <summary>
    ''' Table given by AddDataTable, AddDataView or the DataTable property; when it is Nothing,
    ''' Refresh binds _DataTableItems instead.
    ''' </summary>
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Two-column string table built by AddItem, with columns named "DisplayMember" and
    ''' "ValueMember".
    ''' </summary>
    Private _DataTableItems As DataTable = Nothing
    ''' <summary>
    ''' Entries are compared with trimmed, lowercased column names in SetDataGridStyle, so an entry
    ''' matches only if it is lowercase.
    ''' </summary>
    Private _VisibleColumns As New List(Of String)
    Private _DisplayMember As String = ""
    Private _ValueMember As String = ""
    ''' <summary>
    ''' Form whose events close the popup; set through OwnerForm, which falls back to ParentForm
    ''' when given Nothing.
    ''' </summary>
    Private _OwnerForm As Form = Nothing
    ''' <summary>
    ''' Last pointer position inside a grid cell, so CellMouseMove reselects only when the pointer
    ''' has really moved.
    ''' </summary>
    Private _MousePosX As Integer = 0
    Private _MousePosY As Integer = 0
    ''' <summary>
    ''' True while the pointer is over the popup, host or grid; FormClicked and FormDeactivate then
    ''' leave the popup open.
    ''' </summary>
    Private _MouseOverPopup As Boolean = False
    ''' <summary>
    ''' Guard set for the whole of RefreshDesign, so the SizeChanged events raised by its own
    ''' resizing do not run it again.
    ''' </summary>
    Private _IsRefreshDesign As Boolean = False
    Private _SelectOnFocus As Boolean = True
    Private _ButtonTabStop As Boolean = False
    Private _IsShowAllIfOnlyOne As Boolean = True
    Private _IsShowAllIfNone As Boolean = True
    Private _ButtonToolTip As String = ""
    Private _IsLabelBold As Boolean = False
    Private _IsLabelVisible As Boolean = True
    Private _IsReadOnly As Boolean = False
    Private _IsButtonEnabled As Boolean = True
    Private _IsShowActiveColor As Boolean = False
    Private _IsPopupOpen As Boolean = False
    Private _IsResetTextOnValidate As Boolean = True
    Private _LabelWidth As Integer = 120
    Private _MinTableWidth As Integer = 300
    ''' <summary>
    ''' Value column content of the chosen row, or the typed text itself for DropDown when no row
    ''' matches.
    ''' </summary>
    Private _Value As String = ""
    ''' <summary>
    ''' Value held just before the last change, kept for handlers of ValueChanged.
    ''' </summary>
    Private _LastValue As String = ""
    ''' <summary>
    ''' Display text that belongs to _Value; Escape, the button and validation restore the text box
    ''' to it.
    ''' </summary>
    Private _Text As String = ""
    ''' <summary>
    ''' Text the code is about to write into the text box; FilterTextChanged clears it and skips the
    ''' filter timer when the box shows this text, so only user edits start a filter pass.
    ''' </summary>
    Private _DisableFilterText As String = Nothing
    ''' <summary>
    ''' Set when the data or the column setup changes and cleared at the end of Refresh, telling
    ''' callers the grid must be rebuilt.
    ''' </summary>
    Private _MustRefresh As Boolean = False
    ''' <summary>
    ''' Tells txtEingabe_MouseUp whether the text was already selected when focus arrived; false
    ''' means the first click selects all.
    ''' </summary>
    Private _HasFocus As Boolean = False
    Private _IsShowListToolTips As Boolean = True
    Private _ListToolTipsDelay As Integer = 1000
    Private _ListToolTipsPositionDelta_X As Integer = 10
    Private _ListToolTipsPositionDelta_Y As Integer = 24
    Private _ListToolTipText As String = ""
    ''' <summary>
    ''' Milliseconds of typing pause before Timer_Tick applies the filter.
    ''' </summary>
    Private _ListTimerInterval As Integer = 400
    Private _TextBackColor As Color = Color.White
    Private _TextActiveBackColor As Color = Color.White

    Public Event ValueChanged(Sender As Object)
    Public Event ValidatingError(Sender As Object)
    Public Event ControlKeyDown(Sender As Object, e As KeyEventArgs)
    Public Event GotFocusEx(Sender As Object)
    Public Event ShowToolTipText(ToolTipText As String, Location As Point)
    Public Event HideToolTipText()
    Public Event PopupOpened()
    Public Event PopupClosed()

    ''' <summary>
    ''' Built by Refresh and disposed by ClearDataTable; every popup method checks it for Nothing
    ''' first.
    ''' </summary>
    Private WithEvents _Popup As ToolStripDropDown = Nothing
    Private WithEvents _Host As ToolStripControlHost = Nothing
    Private WithEvents _DataGridView As KryptonDataGridView

    ''' <summary>
    ''' Reports false before Refresh has built the popup, else the flag kept by the PopupOpened and
    ''' PopupClosed handlers.
    ''' </summary>
    Public ReadOnly Property IsPopupOpen As Boolean
        Get
            If _Popup Is Nothing Then Return False
            Return _IsPopupOpen
        End Get
    End Property
    Public Property ListToolTipsDelay As Integer
        Get
            Return _ListToolTipsDelay
        End Get
        Set(value As Integer)
            ' The new delay is put on TimerToolTip at once, and a tooltip already waiting is
            ' cancelled.
            _ListToolTipsDelay = value
            If TimerToolTip IsNot Nothing Then
                TimerToolTip.Interval = _ListToolTipsDelay
                TimerToolTip.Stop()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Lower bound for the popup width in SetPopUpSize, unless the room to the right of the field
    ''' is smaller.
    ''' </summary>
    Public Property PopupMinimumWidth As Integer
        Get
            Return _MinTableWidth
        End Get
        Set(value As Integer)
            _MinTableWidth = value
        End Set
    End Property
    Public Property ListToolTipsPositionDelta_X As Integer
        Get
            Return _ListToolTipsPositionDelta_X
        End Get
        Set(value As Integer)
            _ListToolTipsPositionDelta_X = value
        End Set
    End Property
    Public Property ListTimerInterval As Integer
        Get
            Return _ListTimerInterval
        End Get
        Set(value As Integer)
            _ListTimerInterval = value
        End Set
    End Property
    Public Property ListToolTipsPositionDelta_Y As Integer
        Get
            Return _ListToolTipsPositionDelta_Y
        End Get
        Set(value As Integer)
            _ListToolTipsPositionDelta_Y = value
        End Set
    End Property
    Public Property IsShowListToolTips As Boolean
        Get
            Return _IsShowListToolTips
        End Get
        Set(value As Boolean)
            _IsShowListToolTips = value
        End Set
    End Property
    Public Property IsResetTextOnValidate As Boolean
        Get
            Return _IsResetTextOnValidate
        End Get
        Set(value As Boolean)
            _IsResetTextOnValidate = value
        End Set
    End Property
    Public ReadOnly Property MustRefresh As Boolean
        Get
            Return _MustRefresh
        End Get
    End Property
    Public Property TextBackColor As Color
        Get
            Return _TextBackColor
        End Get
        Set(value As Color)
            _TextBackColor = value
            ' Colour is applied at once, choosing between the two colours by current focus.
            SetBackColor()
        End Set
    End Property
    Public Property TextActiveBackColor As Color
        Get
            Return _TextActiveBackColor
        End Get
        Set(value As Color)
            _TextActiveBackColor = value
            SetBackColor()
        End Set
    End Property
    Public Property IsShowActiveBackColor As Boolean
        Get
            Return _IsShowActiveColor
        End Get
        Set(value As Boolean)
            _IsShowActiveColor = value
            SetBackColor()
        End Set
    End Property
    ''' <summary>
    ''' Normalizes the member names against the new table's columns but does not set MustRefresh;
    ''' the grid still shows the old rows until Refresh runs.
    ''' </summary>
    Public Property DataTable As DataTable
        Get
            Return _DataTable
        End Get
        Set(value As DataTable)
            _DataTable = value
            CheckDisplayMember()
            CheckValueMember()
        End Set
    End Property
    Public Property OwnerForm As Form
        Get
            Return _OwnerForm
        End Get
        Set(value As Form)
            ' Every set adds these handlers again to the form; a form move, hide, disable or close
            ' shuts the popup, while Deactivate and MouseClick keep it open when the pointer is
            ' over it.
            If value IsNot Nothing Then
                _OwnerForm = value
            Else
                _OwnerForm = Me.ParentForm
            End If
            If _OwnerForm IsNot Nothing Then
                AddHandler _OwnerForm.VisibleChanged, Sub() ClosePopup()
                AddHandler _OwnerForm.Move, Sub() ClosePopup()
                AddHandler _OwnerForm.Deactivate, Sub() FormDeactivate()
                AddHandler _OwnerForm.FormClosing, Sub() ClosePopup()
                AddHandler _OwnerForm.EnabledChanged, Sub() ClosePopup()
                AddHandler _OwnerForm.MouseClick, Sub() FormClicked()
            End If
        End Set
    End Property
    Public ReadOnly Property LastValue As String
        Get
            Return _LastValue
        End Get
    End Property
    ''' <summary>
    ''' Setting the value looks up the display text and shows it without starting the filter timer;
    ''' no ValueChanged is raised.
    ''' </summary>
    Public Property Value As String
        Get
            Return _Value
        End Get
        Set(value As String)
            ' Or evaluates all three tests; the value is rewritten when it differs, when the old
            ' value is blank, or when the shown text no longer matches the row for the new value,
            ' so a reload of the table refreshes the text.
            If value.Trim <> _Value.Trim Or _Value.Trim = "" Or _Text.Trim <> GetText(value) Then
                _LastValue = _Value
                _Value = value
                _Text = GetText(_Value)
                _DisableFilterText = _Text
                ' The marker set just above makes the TextChanged caused here skip the filter
                ' timer.
                txtEingabe.Text = _Text
            End If
        End Set
    End Property
    Public ReadOnly Property ValueText As String
        Get
            Return GetText(Value)
        End Get
    End Property
    ''' <summary>
    ''' Only DropDownList can report invalid text: the box must show exactly the display text of the
    ''' current value, ignoring outer spaces; other types always report true.
    ''' </summary>
    Public ReadOnly Property IsTextValid As Boolean
        Get
            Select Case _Type
                Case eType.DropDownList
                    If txtEingabe.Text.Trim <> GetText(Value).Trim Then
                        Return False
                    End If
            End Select
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Getter reads the live text box; the setter maps the text to a value with an exact display
    ''' match.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return txtEingabe.Text
        End Get
        Set(value As String)
            If value.Trim <> _Text.Trim Then
                _Text = value
                _LastValue = _Value
                _Value = GetValue(_Text)
                ' GetValue returns Nothing when no row has this display text, so the value becomes
                ' blank rather than Nothing.
                If _Value Is Nothing Then _Value = ""
                _DisableFilterText = _Text
                txtEingabe.Text = _Text
            End If
        End Set
    End Property
    Public Property IsButtonEnabled As Boolean
        Get
            Return _IsButtonEnabled
        End Get
        Set(value As Boolean)
            _IsButtonEnabled = value
            btnEingabe.Enabled = _IsButtonEnabled
        End Set
    End Property
    Public Property Label As String
        Get
            Return lblLabel.Text
        End Get
        Set(value As String)
            ' Surrounding spaces are removed, so the getter may not return exactly what was set.
            lblLabel.Text = value.Trim
        End Set
    End Property
    Public Property LabelWidth As Integer
        Get
            Return _LabelWidth
        End Get
        Set(value As Integer)
            ' Width in pixels at which the text box starts when the label is shown.
            _LabelWidth = value
            RefreshDesign()
        End Set
    End Property
    Public Property ButtonToolTip As String
        Get
            Return _ButtonToolTip
        End Get
        Set(value As String)
            _ButtonToolTip = value
            ToolTip.SetToolTip(btnEingabe, _ButtonToolTip)
        End Set
    End Property
    Public Property Type As eType
        Get
            Return _Type
        End Get
        Set(value As eType)
            _Type = value
            RefreshDesign()
        End Set
    End Property
    Public Property SelectOnFocus As Boolean
        Get
            Return _SelectOnFocus
        End Get
        Set(value As Boolean)
            _SelectOnFocus = value
        End Set
    End Property
    Public Property ButtonTabStop As Boolean
        Get
            Return _ButtonTabStop
        End Get
        Set(value As Boolean)
            ' Unchanged values return early so the layout is not redone needlessly; the same
            ' pattern is used by the label and read-only setters.
            If _ButtonTabStop = value Then Exit Property
            _ButtonTabStop = value
            RefreshDesign()
        End Set
    End Property
    Public Property IsShowAllIfOnlyOneLeft As Boolean
        Get
            Return _IsShowAllIfOnlyOne
        End Get
        Set(value As Boolean)
            _IsShowAllIfOnlyOne = value
        End Set
    End Property
    Public Property OpenPopupIfNoneLeft As Boolean
        Get
            Return _IsShowAllIfNone
        End Get
        Set(value As Boolean)
            _IsShowAllIfNone = value
        End Set
    End Property
    Public Property IsLabelVisible As Boolean
        Get
            Return _IsLabelVisible
        End Get
        Set(value As Boolean)
            If _IsLabelVisible = value Then Exit Property
            _IsLabelVisible = value
            RefreshDesign()
        End Set
    End Property
    Public Property IsLabelBold As Boolean
        Get
            Return _IsLabelBold
        End Get
        Set(value As Boolean)
            If _IsLabelBold = value Then Exit Property
            _IsLabelBold = value
            RefreshDesign()
        End Set
    End Property
    Public Property IsReadOnly As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(value As Boolean)
            If _IsReadOnly = value Then Exit Property
            _IsReadOnly = value
            RefreshDesign()
        End Set
    End Property
    Public Property DisplayMember As String
        Get
            Return _DisplayMember
        End Get
        Set(Value As String)
            ' Names are compared without case or outer spaces; an unchanged name does nothing,
            ' otherwise MustRefresh is set and the layout redone.
            If Value.Trim.ToLower <> _DisplayMember.Trim.ToLower Then
                _DisplayMember = Value.Trim
                _MustRefresh = True
                CheckDisplayMember()
                RefreshDesign()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Old and new lists are compared as sets of lowercased names, so order, case and duplicates do
    ''' not count as a change; e.g. {"Name"} replacing {"name"} changes nothing.
    ''' </summary>
    Public Property VisibleColumns As List(Of String)
        Get
            Return _VisibleColumns
        End Get
        Set(Value As List(Of String))
            Dim bChanged As Boolean = False
            Dim newVisibleColumns As New List(Of String)
            For Each s As String In Value
                newVisibleColumns.Add(s.Trim.ToLower)
            Next
            ' bChanged is still false here, so this first comparison always runs.
            If Not bChanged Then
                For Each s As String In _VisibleColumns
                    If Not newVisibleColumns.Contains(s.Trim.ToLower) Then
                        bChanged = True
                        Exit For
                    End If
                Next
            End If
            If Not bChanged Then
                For Each s As String In newVisibleColumns
                    If Not _VisibleColumns.Contains(s.Trim.ToLower) Then
                        bChanged = True
                        Exit For
                    End If
                Next
            End If
            If bChanged Then
                _VisibleColumns = newVisibleColumns
                _MustRefresh = True
                RefreshDesign()
            End If
        End Set

    End Property

    ''' <summary>
    ''' The active colour is used only while the text box has focus and IsShowActiveBackColor is on;
    ''' called from focus events and the colour setters.
    ''' </summary>
    Private Sub SetBackColor()
        If txtEingabe.Focused And _IsShowActiveColor Then
            txtEingabe.StateCommon.Back.Color1 = _TextActiveBackColor
        Else
            txtEingabe.StateCommon.Back.Color1 = _TextBackColor
        End If

    End Sub
    ''' <summary>
    ''' Replaces _DisplayMember with the column's own spelling when a column of the table matches
    ''' it; when nothing matches, the name stays as it was and errors are swallowed.
    ''' </summary>
    Private Sub CheckDisplayMember()
        Try
            If _DataTable Is Nothing Then Exit Sub
            If _DisplayMember.Trim = "" Then Exit Sub
            For Each col As DataColumn In _DataTable.Columns
                If col.ColumnName.Trim.ToLower = _DisplayMember Then
                    _DisplayMember = col.ColumnName
                    Exit Sub
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CheckValueMember()
        Try
            If _DataTable Is Nothing Then Exit Sub
            If _ValueMember.Trim = "" Then Exit Sub
            For Each col As DataColumn In _DataTable.Columns
                If col.ColumnName.Trim.ToLower = _ValueMember Then
                    _ValueMember = col.ColumnName
                    Exit Sub
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns whether the text exactly matches a display value. For DropDownList a failed match is
    ''' not reported: the nearest row from GetFirstValue is put into the box and value, with
    ''' ValueChanged, and true is returned. Any other type returns true, and only an exception
    ''' returns false.
    ''' </summary>
    Private Function CheckText(Value As String) As Boolean
        Dim cVal As String
        Try
            Select Case _Type
                Case eType.DropDownList
                    cVal = GetValue(Value)
                    If cVal IsNot Nothing Then
                        Return True
                    Else
                        ' GetFirstValue returns "" when it finds nothing, and then the text and
                        ' value are left alone.
                        cVal = GetFirstValue(Value)
                        If cVal.Trim <> "" Then
                            _Text = GetText(cVal)
                            _DisableFilterText = _Text.Trim
                            txtEingabe.Text = _Text.Trim
                            If _Value.Trim.ToLower <> cVal.Trim.ToLower Then
                                _LastValue = _Value
                                _Value = cVal
                                RaiseEvent ValueChanged(Me)
                            End If
                        End If
                    End If
                Case eType.DropDown
                    cVal = GetValue(Value)
                    If cVal IsNot Nothing Then
                        Return True
                    Else
                        Return False
                    End If
            End Select
            ' Reached by DropDownList after the nearest-row fallback and by any type not named
            ' above.
            Return True
        Catch e As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Looks up the display text for a value. A numeric value column gets an unquoted equality
    ''' filter and only numeric input; a text column is tried as given, then lowercased with braces
    ''' removed. No table, no match or an error gives "".
    ''' </summary>
    Private Function GetText(Value As String) As String
        Try
            If _DataTable Is Nothing Then Return ""
            Dim row() As DataRow
            ' A non-numeric value for a numeric column returns "" before any filter is built.
            If IsColNumeric(_DataTable.Columns(_ValueMember)) Then
                If Not IsNumeric(Value) Then Return ""
                row = _DataTable.Select(_ValueMember & "=" & Value)
                If row.Length > 0 Then
                    Return row(0).Item(_DisplayMember).ToString.Trim
                Else
                    Return ""
                End If
            Else
                ' Single quotes are removed rather than doubled, so a value holding a quote is
                ' looked up without it.
                Value = Value.Replace("'", "")
                row = _DataTable.Select(_ValueMember & "='" & Value & "'")
                If row.Length > 0 Then
                    Return row(0).Item(_DisplayMember).ToString.Trim
                End If
                ' Second try for values written with braces or in another case, e.g. "{AB-12}" is
                ' looked up again as "ab-12".
                row = _DataTable.Select(_ValueMember & "='" & Value.ToLower.Replace("{", "").Replace("}", "").Trim & "'")
                If row.Length > 0 Then
                    Return row(0).Item(_DisplayMember).ToString.Trim
                Else
                    Return ""
                End If
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Finds a value for text that matches no row exactly: tries an exact and then a prefix match,
    ''' dropping one trailing character per round. E.g. "Mülx" fails as "Mülx" and "Mülx%", then
    ''' "Mül" matches "Müller" through "Mül%", whose value is returned.
    ''' </summary>
    Private Function GetFirstValue(Text As String) As String
        Try
            Dim CharLen As Integer = Text.Length
            Dim ResultRows() As DataRow
            Dim SearchText As String = Text.Substring(0, CharLen)
            Do
                ResultRows = _DataTable.Select(_DisplayMember & " = '" & SearchText.Replace("'", "''") & "'")
                If ResultRows.Length > 0 Then
                    Return ResultRows(0).Item(_ValueMember).ToString.Trim
                End If

                ' Single quotes are doubled, so the text is matched literally inside the quoted
                ' LIKE pattern.
                ResultRows = _DataTable.Select(_DisplayMember & " LIKE '" & SearchText.Replace("'", "''") & "%'")
                If ResultRows.Length > 0 Then
                    Return ResultRows(0).Item(_ValueMember).ToString.Trim
                End If
                CharLen = CharLen - 1
                SearchText = Text.Substring(0, CharLen)
            Loop Until SearchText.Trim = ""
            ' When every shortened form fails, the first row's value is taken; an empty table
            ' throws here and the result is "".
            Return _DataTable.Rows(0).Item(_ValueMember).ToString.Trim
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the value of the first row whose display text equals the text exactly; Nothing means
    ''' no match, while "" means no table is set, and callers such as CheckText rely on that
    ''' difference.
    ''' </summary>
    Private Function GetValue(Text As String) As String
        Try
            If _DataTable Is Nothing Then Return ""
            Dim ResultRows() As DataRow = _DataTable.Select(_DisplayMember & "='" & Text.Replace("'", "''") & "'")
            If ResultRows.Length > 0 Then
                Return ResultRows(0).Item(_ValueMember).ToString.Trim
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Leaving the control, or losing focus, closes an open popup.
    ''' </summary>
    Private Sub FilterTextBoxStyle_LostFocus(sender As Object, e As EventArgs) Handles Me.Leave, Me.LostFocus
        Try
            If _Popup Is Nothing Then Exit Sub
            If _Popup.Visible Then
                ClosePopup()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub _DataGridView_CellMouseLeave(Sender As Object, e As DataGridViewCellEventArgs) Handles _DataGridView.CellMouseLeave
        If _IsShowListToolTips Then
            RaiseEvent HideToolTipText()
        End If
    End Sub
    Private Sub _DataGridView_CellToolTipTextNeeded(Sender As Object, e As DataGridViewCellToolTipTextNeededEventArgs) Handles _DataGridView.CellToolTipTextNeeded
    End Sub
    ''' <summary>
    ''' Wheel down moves the selection one row down and wheel up one row up, only while the popup is
    ''' shown; before Refresh the Nothing popup throws and the error is swallowed.
    ''' </summary>
    Private Sub FilterTextBoxStyle_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel, _DataGridView.MouseWheel
        Try
            If _Popup.Visible Then
                If e.Delta < 0 Then
                    MoveSelectionDown()
                ElseIf e.Delta > 0 Then
                    MoveSelectionUp()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtEingabe_Leave(sender As Object, e As EventArgs) Handles txtEingabe.Leave
        _HasFocus = False
    End Sub
    ''' <summary>
    ''' Validation never cancels. For DropDownList, text without an exact display match is put back
    ''' to the last accepted text when IsResetTextOnValidate is set; both branches below behave
    ''' alike, and other types take the value through SetNewValue.
    ''' </summary>
    Private Sub txtEingabe_Validating(sender As Object, e As CancelEventArgs) Handles txtEingabe.Validating
        Console.WriteLine("txtEingabe_Validating")
        Dim cValue As String
        Dim cValue2 As String
        Select Case _Type
            Case eType.DropDownList
                If txtEingabe.Text = "" Then
                    cValue = GetValue(txtEingabe.Text)
                    If cValue Is Nothing Then
                        If IsResetTextOnValidate Then
                            _DisableFilterText = _Text
                            txtEingabe.Text = _Text
                        End If
                        e.Cancel = False
                    Else
                        e.Cancel = False
                    End If
                Else
                    cValue2 = GetValue(txtEingabe.Text)
                    If cValue2 Is Nothing Then
                        If IsResetTextOnValidate Then
                            _DisableFilterText = _Text
                            txtEingabe.Text = _Text
                        End If
                        e.Cancel = False
                    Else
                        e.Cancel = False
                    End If
                End If
            Case Else
                SetNewValue()
        End Select

    End Sub
    ''' <summary>
    ''' The popup is closed first so SetNewValue uses the typed text and not the grid's selection.
    ''' </summary>
    Private Function txtEingabe_Validate() As Boolean
        Try
            ClosePopup()
            Select Case _Type
                Case eType.DropDownList
                    If CheckText(txtEingabe.Text) = True Then
                        SetNewValue()
                    Else
                        ' Handlers get ValidatingError only when CheckText returns false, which
                        ' for DropDownList happens only through an exception.
                        RaiseEvent ValidatingError(Me)
                        Return True
                    End If
                Case eType.DropDown
                    SetNewValue()
            End Select

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Scales the size with the location when the parent scales, as Windows does: Mono moves a user control
    ''' in an autoscaling parent but keeps its width, so a field anchored left and right lost that growth
    ''' to its right distance and was squeezed on narrower pages (BatBase, BirdBase ringing form).
    ''' </summary>
    Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
        MyBase.ScaleControl(factor, specified Or BoundsSpecified.Size)
    End Sub
    ''' <summary>
    ''' Also runs on the text box's size and style changes; the guard stops the loop caused by
    ''' RefreshDesign's own resizing.
    ''' </summary>
    Private Sub Form_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged, txtEingabe.StyleChanged, txtEingabe.SizeChanged
        If _IsRefreshDesign Then Exit Sub
        RefreshDesign()
    End Sub
    ''' <summary>
    ''' Lays out label, text box and button in the control's width and applies the read-only,
    ''' bold-label and button tab-stop settings; exceptions are swallowed and the guard flag is
    ''' always cleared.
    ''' </summary>
    Private Sub RefreshDesign()
        Dim ButtonLoc As Point
        Dim LabelLoc As Point
        Dim TextBoxSize As Size
        Dim PanelHeight As Integer = 0
        Dim TextBoxHeight As Integer = 0
        Dim LabelTop As Integer = 0
        Dim RaisingPos As Integer = 0
        Dim UsedWidth As Integer

        Try
            _IsRefreshDesign = True
            lblLabel.Visible = _IsLabelVisible
            btnEingabe.Values.Image = My.Resources.Resources._3Point
            txtEingabe.ReadOnly = _IsReadOnly

            ' A single-line box sets the control to the box height plus one and the box height to
            ' 21; a multiline box keeps the control height and fills it.
            PanelHeight = txtEingabe.Height - 1
            TextBoxHeight = 21
            If txtEingabe.Multiline = False Then
                Me.Size = New Size(Me.Width, PanelHeight + 2)
                Me.MinimumSize = New Size(0, TextBoxHeight)
                txtEingabe.Size = New Size(txtEingabe.Width, TextBoxHeight)
                RaisingPos = 0
            Else
                Me.MinimumSize = New Size(0, TextBoxHeight)
                txtEingabe.Size = New Size(txtEingabe.Width, PanelHeight)
                RaisingPos = 0
            End If
            btnEingabe.Size = New Size(30, 20)

            ' Integer rounding follows the Double division, then the top is capped at 2; e.g.
            ' height 22 and label 15 give 3.5, rounded to 4, capped to 2.
            LabelTop = (Me.Height - lblLabel.Height) / 2
            If LabelTop > 2 Then LabelTop = 2

            lblLabel.Location = New Point(2, LabelTop)
            If _IsLabelVisible Then
                LabelLoc = New Point(LabelWidth, 0)
                UsedWidth = LabelWidth + 1
            Else
                LabelLoc = New Point(0, 0)
                UsedWidth = 1
            End If
            If _IsLabelBold Then
                lblLabel.Font = New Font(lblLabel.Font.FontFamily, lblLabel.Font.Size, FontStyle.Bold)
            Else
                lblLabel.Font = New Font(lblLabel.Font.FontFamily, lblLabel.Font.Size, FontStyle.Regular)
            End If


            ' UsedWidth is the label width plus one, plus the 30-pixel button and 5 pixels of gap;
            ' e.g. label 120 gives 156, leaving a 244-pixel text box in a 400-pixel control.
            UsedWidth = UsedWidth + btnEingabe.Width + 5
            If _IsLabelVisible Then
                ' The single-integer Point constructor takes X from the low 16 bits and Y from the
                ' high 16 bits; with the numbers above X is 120 + 400 - 156 + 5 = 369 and Y is 0.
                ButtonLoc = New Point(LabelWidth + Me.Width - UsedWidth + 5)
            Else
                ButtonLoc = New Point(0 + Me.Width - UsedWidth + 5)
            End If
            btnEingabe.Location = ButtonLoc
            ' The text box takes the full control height; its x position is the label width or 0.
            TextBoxSize = New Size(Me.Width - UsedWidth, Me.Height)

            txtEingabe.Location = LabelLoc
            txtEingabe.Size = TextBoxSize
            btnEingabe.Enabled = Not _IsReadOnly
            btnEingabe.TabStop = _ButtonTabStop


            ' Read-only text is drawn black and editable text gray.
            If _IsReadOnly Then
                txtEingabe.ForeColor = Color.Black
            Else
                txtEingabe.ForeColor = Color.Gray
            End If
        Catch ex As Exception
        Finally
            _IsRefreshDesign = False
        End Try
    End Sub

    ''' <summary>
    ''' Replaces all data: ClearDataTable disposes the previous table, grid and popup before the new
    ''' table is stored, so the control owns the tables given to it. Refresh must follow before the
    ''' popup can open; errors return false.
    ''' </summary>
    Public Function AddDataTable(DataTable As DataTable, DisplayMember As String, ValueMember As String, VisibleColumns As List(Of String)) As Boolean
        Dim newVisibleColumns As New List(Of String)
        Dim s As String
        Try
            ClearDataTable()
            _DataTable = DataTable
            _DisplayMember = DisplayMember
            _ValueMember = ValueMember

            CheckDisplayMember()
            CheckValueMember()

            For Each s In VisibleColumns
                newVisibleColumns.Add(s.Trim.ToLower)
            Next
            _VisibleColumns = newVisibleColumns
            ' Tells callers that Refresh is needed to build the grid over the new table.
            _MustRefresh = True
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies the view's rows into a new table with ToTable and then disposes the view given, so
    ''' callers must not use that DataView afterwards.
    ''' </summary>
    Public Function AddDataView(DataView As DataView, DisplayMember As String, ValueMember As String, VisibleColumns As List(Of String)) As Boolean
        Try
            ClearDataTable()
            _DataTable = DataView.ToTable
            _DisplayMember = DisplayMember
            _ValueMember = ValueMember
            ' The list is stored as given, without lowercasing, unlike AddDataTable.
            _VisibleColumns = VisibleColumns

            CheckDisplayMember()
            CheckValueMember()
            DataView.Dispose()
            DataView = Nothing
            _MustRefresh = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Disposes every data and popup object and sets each to Nothing; any error returns false.
    ''' </summary>
    Public Function ClearDataTable() As Boolean
        Try
            If _DataTable IsNot Nothing Then
                _DataTable.Dispose()
                _DataTable = Nothing
            End If
            If _DataTableItems IsNot Nothing Then
                _DataTableItems.Dispose()
                _DataTableItems = Nothing
            End If
            If _BindingSource IsNot Nothing Then
                _BindingSource.Dispose()
                _BindingSource = Nothing
            End If
            If _DataGridView IsNot Nothing Then
                If _DataGridView.DataSource IsNot Nothing Then
                    ' DataSource is typed Object, so Dispose is found at run time on whatever the
                    ' grid is bound to.
                    _DataGridView.DataSource.Dispose()
                    _DataGridView.DataSource = Nothing
                End If
                _DataGridView.Dispose()
                _DataGridView = Nothing
            End If
            If _Popup IsNot Nothing Then
                _Popup.Dispose()
                _Popup = Nothing
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Appends one row to the item table, creating it on the first call; the fixed column names
    ''' become display and value members, and only the display column is listed as visible.
    ''' </summary>
    Public Function AddItem(Text As String, Value As String) As Boolean
        Try
            ' Only the reference to the earlier table is dropped, so Refresh binds the item table
            ' instead.
            _DataTable = Nothing
            _BindingSource = Nothing
            If _DataTableItems Is Nothing Then
                _DataTableItems = New DataTable
                _DataTableItems.Columns.Add("DisplayMember", System.Type.GetType("System.String"))
                _DataTableItems.Columns.Add("ValueMember", System.Type.GetType("System.String"))
            End If

            _DataTableItems.Rows.Add(Text, Value)
            _DisplayMember = "DisplayMember"
            _ValueMember = "ValueMember"
            _VisibleColumns = New List(Of String)
            _VisibleColumns.Add("DisplayMember")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Sub SelectAll()
        If txtEingabe.Visible = True Then
            txtEingabe.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the layout, a new BindingSource over the table or the item table, a new grid bound
    ''' to it and a new popup hosting the grid, then clears MustRefresh; any error leaves the build
    ''' half done and is swallowed.
    ''' </summary>
    Public Overrides Sub Refresh()
        Try

            RefreshDesign()

            _BindingSource = New BindingSource
            If _DataTable IsNot Nothing Then
                _BindingSource.DataSource = _DataTable
            ElseIf _DataTableItems IsNot Nothing Then
                _BindingSource.DataSource = _DataTableItems
            End If
            _DataGridView = New KryptonDataGridView
            _DataGridView.Margin = New Padding(1)
            ' The grid is a child of this control only while it is bound and hosted, and is
            ' removed again at the end of Refresh.
            Me.Controls.Add(_DataGridView)
            _DataGridView.DataSource = _BindingSource
            _BindingSource.Filter = WithDataFilter(Nothing)


            _Popup = New ToolStripDropDown

            ' With the host's 1-pixel margin and the popup 2 pixels larger than the grid, this
            ' colour shows as a thin border around the list.
            _Popup.BackColor = Color.Black


            _Popup.AutoSize = False
            _Popup.Margin = Padding.Empty
            _Popup.Padding = Padding.Empty

            _Host = New ToolStripControlHost(_DataGridView)
            With _Host
                .Margin = New Padding(1)
                .Padding = Padding.Empty
                .AutoSize = False
                .Size = New Size(_DataGridView.Width + 2, _DataGridView.Height + 2)
            End With

            ' These first sizes come from the unsized grid; SetPopUpSize sets the real sizes each
            ' time the popup opens.
            _Popup.Size = New Size(_DataGridView.Width + 2, _DataGridView.Height + 2)
            _Popup.Items.Add(_Host)
            SetDataGridStyle()
            Me.Controls.Remove(_DataGridView)
            _MustRefresh = False
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fixed look for the list: no headers, read-only whole-row single selection, 21-pixel rows,
    ''' columns filling the width; columns not named in the visible list are hidden.
    ''' </summary>
    Private Sub SetDataGridStyle()
        Dim i As Integer
        Try
            With _DataGridView
                .ColumnHeadersVisible = False
                .RowHeadersVisible = False
                .AutoSize = True
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .Dock = DockStyle.Fill
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                .ScrollBars = ScrollBars.Vertical
                .HideOuterBorders = True
                .ReadOnly = True
                .RowsDefaultCellStyle.WrapMode = DataGridViewTriState.False
                .RowsDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .RowTemplate.Height = 21
                .AllowUserToDeleteRows = False
                .AllowUserToAddRows = False
                .AllowUserToOrderColumns = False
                .AllowUserToResizeColumns = False
                .AllowUserToResizeRows = False
                .StateNormal.DataCell.Border.Width = 0
                .StateSelected.DataCell.Border.Width = 0
                .StateNormal.Background.Color1 = Color.White
            End With
            If _VisibleColumns IsNot Nothing Then
                For i = 0 To _DataGridView.Columns.Count - 1
                    If _VisibleColumns.Contains(_DataGridView.Columns(i).Name.Trim.ToLower) Then
                        _DataGridView.Columns(i).Visible = True
                    Else
                        _DataGridView.Columns(i).Visible = False
                    End If
                Next
            Else
                ' Reached only when the visible list is Nothing: the value column is hidden unless
                ' it is also the display column.
                If _DisplayMember <> _ValueMember Then
                    _DataGridView.Columns(_ValueMember).Visible = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Selects the first row when nothing is selected; otherwise moves one row up and scrolls so
    ''' the new row is not above the view. An empty grid throws and is ignored.
    ''' </summary>
    Private Sub MoveSelectionUp()
        Try
            If _DataGridView.SelectedRows.Count = 0 Then
                _DataGridView.Rows(0).Selected = True
            Else
                Dim act As Integer
                act = _DataGridView.SelectedRows(0).Index
                If act > 0 Then
                    _DataGridView.Rows(act).Selected = False
                    _DataGridView.Rows(act - 1).Selected = True
                    If _DataGridView.FirstDisplayedScrollingRowIndex > (act - 1) Then
                        _DataGridView.FirstDisplayedScrollingRowIndex = (act - 1)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Moves one row down and scrolls when the new row falls below the last fully shown row; the
    ''' last row stays selected at the end.
    ''' </summary>
    Private Sub MoveSelectionDown()
        Try
            If _DataGridView.SelectedRows.Count = 0 Then
                _DataGridView.Rows(0).Selected = True
            Else
                Dim act As Integer
                Dim CountVisibleRows As Integer
                Dim lastdisp As Integer
                act = _DataGridView.SelectedRows(0).Index
                If act < _DataGridView.Rows.Count - 1 Then
                    _DataGridView.Rows(act).Selected = False
                    _DataGridView.Rows(act + 1).Selected = True
                    ' Whole rows that fit, e.g. a 147-pixel grid with 21-pixel rows shows 7; if
                    ' the first shown row is 3 the last is 9, and moving to row 10 sets the first
                    ' shown row to 10 - 7 + 1 = 4.
                    CountVisibleRows = Math.Floor(_DataGridView.Height / _DataGridView.Rows(0).Height)
                    lastdisp = _DataGridView.FirstDisplayedScrollingRowIndex + (CountVisibleRows) - 1
                    If act + 1 > lastdisp Then
                        _DataGridView.FirstDisplayedScrollingRowIndex = (act + 1) - CountVisibleRows + 1
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Tab is taken here because the text box's KeyDown may not see it; the typed text is used even
    ''' when a row is selected.
    ''' </summary>
    Private Sub txtEingabe_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles txtEingabe.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Tab
                SetNewValue(True, True, True)
                ClosePopup()
        End Select
    End Sub
    ''' <summary>
    ''' Shared by the text box and the grid, so keys work the same while the grid has focus.
    ''' </summary>
    Private Sub txtEingabe_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEingabe.KeyDown, _DataGridView.KeyDown
        If Me.Enabled = False Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Down
                ' Alt+Down opens the full list unfiltered; plain Down only moves the selection of
                ' an open list and is marked handled.
                If e.Alt Then
                    If _IsReadOnly = False Then
                        OpenPopup(True)
                    End If
                Else
                    If _Popup IsNot Nothing AndAlso _Popup.Visible Then
                        MoveSelectionDown()
                        e.Handled = True
                    End If
                End If
            Case Keys.Up
                If e.Alt Then
                    ClosePopup()
                Else
                    If _Popup IsNot Nothing AndAlso _Popup.Visible Then
                        MoveSelectionUp()
                        e.Handled = True
                    End If
                End If
            Case Keys.Enter
                SetNewValue(False, True, True)
                ClosePopup()
            ' Escape puts back the last accepted text without starting the timer, then SetFilter
            ' with true closes the popup first and rebuilds the filter without reopening it.
            Case Keys.Escape
                If _Popup IsNot Nothing AndAlso _Popup.Visible Then
                    ClosePopup()
                End If
                _DisableFilterText = _Text
                txtEingabe.Text = _Text
                SetFilter(True)
            Case Keys.Tab

                SetNewValue(True, True, True)
                ClosePopup()
            ' Any other key restarts the filter timer and is passed on through ControlKeyDown,
            ' only when it came from the text box; the key has not yet changed the text at this
            ' point.
            Case Else
                If e.Alt Then Exit Sub
                If sender Is txtEingabe Then
                    FilterTextChanged()
                    RaiseEvent ControlKeyDown(Me, e)
                    If e.Handled Then Exit Sub
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Takes the new value from the grid's selected row while the popup is shown, otherwise from
    ''' the typed text. UseTextBoxValue makes DropDown use the text even with a row selected;
    ''' DoNotOpenPopup keeps SetFilter from opening the list; DoNotStartTimer marks the new text so
    ''' it starts no filter pass.
    ''' </summary>
    Private Sub SetNewValue(Optional UseTextBoxValue As Boolean = False, Optional DoNotOpenPopup As Boolean = False, Optional DoNotStartTimer As Boolean = False)
        Dim nValue As String = ""
        Dim nText As String = ""
        Try
            ' Before Refresh nothing is taken, so typing cannot change the value.
            If _Popup Is Nothing Then Exit Sub
            If _Popup.Visible Then
                Select Case _Type
                    Case eType.DropDown
                        If _DataGridView.SelectedRows.Count > 0 And UseTextBoxValue = False Then
                            nValue = _DataGridView.SelectedRows(0).Cells(_ValueMember).Value.ToString.Trim
                            nText = GetText(nValue)
                        Else
                            nValue = txtEingabe.Text.Trim
                            nText = txtEingabe.Text.Trim
                        End If
                    ' With the popup open and no row selected, DropDownList ends with a blank
                    ' value and text, which clears a value that was set.
                    Case eType.DropDownList
                        If _DataGridView.SelectedRows.Count > 0 Then
                            nValue = _DataGridView.SelectedRows(0).Cells(_ValueMember).Value.ToString.Trim
                            nText = GetText(nValue)
                        End If
                End Select
            Else
                ' Closed popup: DropDown keeps an exact match's value, else the text itself
                ' becomes the value.
                Select Case _Type
                    Case eType.DropDown
                        If CheckText(txtEingabe.Text.Trim) Then
                            nValue = GetValue(txtEingabe.Text.Trim)
                            If nValue Is Nothing Then nValue = ""
                            nText = txtEingabe.Text.Trim
                        Else
                            nValue = txtEingabe.Text.Trim
                            nText = txtEingabe.Text.Trim
                        End If
                    Case eType.DropDownList
                        ' CheckText may already have replaced the text with the nearest row, so
                        ' the trimmed text is read again here and maps to that row's value.
                        If CheckText(txtEingabe.Text.Trim) Then
                            nValue = GetValue(txtEingabe.Text.Trim)
                            If nValue Is Nothing Then nValue = ""
                            nText = txtEingabe.Text.Trim
                        End If
                End Select
            End If
            ' Only a changed value, ignoring case and outer spaces, or a changed text leads to an
            ' update and ValueChanged.
            If _Value.Trim.ToLower <> nValue.Trim.ToLower Or nText <> txtEingabe.Text Then
                If DoNotStartTimer Then
                    _DisableFilterText = nText
                End If
                _Text = nText
                _LastValue = _Value
                _Value = nValue

                ' A different text is written with the timer marker set; an equal text causes no
                ' TextChanged, so the filter is applied directly.
                If txtEingabe.Text <> nText Then
                    _DisableFilterText = nText
                    txtEingabe.Text = nText
                Else
                    SetFilter(DoNotOpenPopup)
                End If
                RaiseEvent ValueChanged(Me)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' A click on the owner form closes the popup unless the pointer is over it.
    ''' </summary>
    Private Sub FormClicked()
        Try
            If _MouseOverPopup Then Exit Sub
            ClosePopup()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Deactivation of the owner form closes the popup under the same pointer rule.
    ''' </summary>
    Private Sub FormDeactivate()
        Try
            If _MouseOverPopup Then Exit Sub
            ClosePopup()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Safe to call at any time: exits when there is no popup or it is hidden, otherwise restores
    ''' AutoClose, hides it, resets the pointer flag and raises PopupClosed.
    ''' </summary>
    Public Sub ClosePopup()
        Try
            If _Popup Is Nothing Then Exit Sub
            If _Popup.Visible = False Then Exit Sub
            _Popup.AutoClose = True
            _Popup.Visible = False
            _Popup.Hide()
            _MouseOverPopup = False
            RaiseEvent PopupClosed()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shows the grid below the text box, sized to the rows left by the filter and with the row
    ''' matching the text selected; does nothing before Refresh or when read-only.
    ''' </summary>
    Private Sub OpenPopup(Optional ShowAllItems As Boolean = False)
        Dim iRow As Integer
        Try
            If _Popup Is Nothing Then Exit Sub
            If _IsReadOnly Then Exit Sub
            ' AutoClose is off while shown so the drop-down does not close when focus goes back to
            ' the text box below; ClosePopup turns it on again.
            _Popup.AutoClose = False
            If ShowAllItems Then
                _BindingSource.Filter = WithDataFilter(Nothing)
            End If

            ' With no rows left the whole list is shown when OpenPopupIfNoneLeft is set; with one
            ' row that already equals the typed text the whole list is shown when
            ' IsShowAllIfOnlyOneLeft is set, so the user sees the other choices.
            Select Case _BindingSource.Count
                Case 0
                    If _IsShowAllIfNone Then
                        _BindingSource.Filter = WithDataFilter(Nothing)
                    End If
                Case 1
                    If _IsShowAllIfOnlyOne Then
                        If _DataGridView.Rows(0).Cells(_DisplayMember).Value.ToString.Trim = txtEingabe.Text.Trim Then
                            _BindingSource.Filter = WithDataFilter(Nothing)
                        End If
                    End If
            End Select


            With _DataGridView
                .ShowCellToolTips = True
                .HideOuterBorders = False
            End With
            ' Mono builds a bound grid's columns anew, all visible, when its handle is made (a list built
            ' while its page was hidden showed every column, blank and narrow): the handle is made and the
            ' columns hidden first, so the size below fills the columns shown.
            _DataGridView.CreateControl()
            SetDataGridStyle()
            SetPopUpSize()
            SetDataGridStyle()
            ' Coordinates are relative to this control: the text box's left edge, one pixel below
            ' its bottom.
            _Popup.Show(Me, txtEingabe.Left, txtEingabe.Bottom + 1)
            If _IsSorted Then SortList()
            ' Selects and scrolls to the first row whose display text equals the current text,
            ' ignoring case and outer spaces; no selection is made when none matches.
            For iRow = 0 To _DataGridView.Rows.Count - 1
                If _DataGridView.Rows(iRow).Cells(_DisplayMember).Value.ToString.Trim.ToLower = Text.Trim.ToLower Then
                    _DataGridView.FirstDisplayedScrollingRowIndex = iRow
                    _DataGridView.ClearSelection()
                    _DataGridView.Rows(iRow).Selected = True
                    Exit For
                End If
            Next
            ' Focus returns to the text box so typing goes on while the list is open. Mono's drop-down takes the
            ' program's keyboard when shown and keeps it when hidden (typed keys, in this field or after a pick in
            ' the next one, went nowhere): it lets the keyboard go here.
            GetType(ToolStrip).GetProperty("KeyboardActive", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.SetValue(_Popup, False)
            txtEingabe.Focus()


            RaiseEvent PopupOpened()
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Debounces typing: each call stops and restarts Timer, so SetFilter runs only after
    ''' _ListTimerInterval milliseconds without another change. A text equal to _DisableFilterText
    ''' clears the marker and skips the restart.
    ''' </summary>
    Private Sub FilterTextChanged()
        If _DisableFilterText IsNot Nothing Then
            If _DisableFilterText.Trim = txtEingabe.Text.Trim Then
                _DisableFilterText = Nothing
                Exit Sub
            End If
        End If
        If Timer IsNot Nothing Then
            Timer.Stop()
            Timer.Enabled = False
            Timer.Interval = 2000
            Timer.Interval = _ListTimerInterval
            Timer.Enabled = True
            Timer.Start()
        End If
    End Sub
    Private Sub txtEingabe_TextChanged(sender As Object, e As EventArgs) Handles txtEingabe.TextChanged
        FilterTextChanged()
    End Sub
    ''' <summary>
    ''' A click on a row takes that row's value, without reopening the list, then closes the popup.
    ''' </summary>
    Private Sub _DataGridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles _DataGridView.CellContentClick, _DataGridView.CellClick
        Try
            SetNewValue(False, True, True)
            ClosePopup()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub _DataGridView_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles _DataGridView.CellMouseMove
        Try
            ' Selection follows the pointer only when its position in the cell has changed, so a
            ' row scrolled under a still pointer is not selected.
            If (e.X <> _MousePosX) Or (e.Y <> _MousePosY) Then
                _MousePosX = e.X
                _MousePosY = e.Y
                If _DataGridView.SelectedRows.Count = 0 Then
                    _DataGridView.Rows(e.RowIndex).Selected = True
                ElseIf _DataGridView.SelectedRows(0).Index <> e.RowIndex Then
                    _DataGridView.ClearSelection()
                    _DataGridView.Rows(e.RowIndex).Selected = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the selected row in view by scrolling it to the top or the bottom edge.
    ''' </summary>
    Private Sub _DataGridView_SelectionChanged(sender As Object, e As EventArgs) Handles _DataGridView.SelectionChanged
        Try
            Dim VisibleRows As Integer
            Dim FirstVisibleIndex As Integer
            Dim LastVisibleRow As Integer
            If _DataGridView.SelectedRows.Count > 0 Then
                ' Integer assignment rounds the division, e.g. 157 / 21 = 7.48 gives 7 rows and
                ' 168 / 21 gives 8.
                VisibleRows = _DataGridView.Height / _DataGridView.RowTemplate.Height
                FirstVisibleIndex = _DataGridView.FirstDisplayedScrollingRowIndex
                LastVisibleRow = FirstVisibleIndex + (VisibleRows) - 1
                If _DataGridView.SelectedRows(0).Index < FirstVisibleIndex Then
                    _DataGridView.FirstDisplayedScrollingRowIndex = _DataGridView.SelectedRows(0).Index
                ElseIf _DataGridView.SelectedRows(0).Index > LastVisibleRow Then
                    _DataGridView.FirstDisplayedScrollingRowIndex = _DataGridView.SelectedRows(0).Index - VisibleRows + 1
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sizes the popup from the number of filtered rows and the room on the screen below and to the
    ''' right of the text box; the grid fills the popup minus a 1-pixel edge.
    ''' </summary>
    Private Sub SetPopUpSize()
        Dim iScreenW As Integer
        Dim iScreenH As Integer
        Dim iPRow As Integer
        Dim PopupScreenHeight As Integer
        Dim PopupScreenWidth As Integer
        Dim RowHeight As Integer = 21
        Dim PopupHeight As Integer
        Dim PopupWidth As Integer
        Dim TextWidth As Integer
        Dim Location As Point
        Try
            If _DataGridView.Rows.Count > 0 Then
                RowHeight = _DataGridView.Rows(0).Height
            End If
            ' Height of all filtered rows, at least four rows; e.g. 2 rows of 21 pixels give 84.
            PopupHeight = _BindingSource.Count * RowHeight
            If PopupHeight < RowHeight * 4 Then PopupHeight = RowHeight * 4

            Location = Me.PointToScreen(New Point(txtEingabe.Left, txtEingabe.Bottom))
            ' iScreenW holds the working area's height and iScreenH its width.
            iScreenW = Screen.GetWorkingArea(Location).Height

            ' Subtracting whole screen heights brings Y into one screen band, leaving the space
            ' below the field in PopupScreenHeight.
            iPRow = Math.Floor(Location.Y / iScreenW)
            Location.Y -= (iPRow * iScreenW)
            PopupScreenHeight = iScreenW - Location.Y

            iScreenH = Screen.GetWorkingArea(Location).Width

            iPRow = Math.Floor(Location.X / iScreenH)
            Location.X -= (iPRow * iScreenH)
            PopupScreenWidth = iScreenH - Location.X

            ' PopupWidth holds a height: the rows' height, at most the room below, which is
            ' clamped to 4 to 14 rows; e.g. 30 rows give 630, and 500 pixels of room clamp to 294,
            ' so the popup is 297 high.
            PopupWidth = PopupHeight
            If PopupScreenHeight > 14 * RowHeight Then PopupScreenHeight = 14 * RowHeight
            If PopupScreenHeight < 4 * RowHeight Then PopupScreenHeight = 4 * RowHeight
            If PopupWidth > PopupScreenHeight Then PopupWidth = PopupScreenHeight

            TextWidth = txtEingabe.Width
            ' Width is the text box width, at least PopupMinimumWidth and at most the room to the
            ' right; e.g. 200 becomes 300.
            If TextWidth < _MinTableWidth Then TextWidth = _MinTableWidth
            If TextWidth > PopupScreenWidth Then TextWidth = PopupScreenWidth

            With _Popup
                .Width = TextWidth
                .Height = PopupWidth + 3
            End With
            With _DataGridView
                .Size = New Size(_Popup.Width - 2, _Popup.Height - 2)
                ' Mono centres the grid in its host item, which keeps its first size: the rows lay below
                ' the list's edge (only its first row showed). The grid sits at the one-pixel edge.
                .Location = New Point(1, 1)
            End With

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Filters the list on the typed text and then opens, resizes or closes the popup by the number
    ''' of rows left. With ClosePopupFirst an open popup is closed and a closed one is not reopened.
    ''' </summary>
    Private Sub SetFilter(Optional ClosePopupFirst As Boolean = False)
        Dim FilterString As String = ""
        Try
            If _BindingSource Is Nothing Then Exit Sub
            If ClosePopupFirst And _Popup.Visible Then
                ClosePopup()
            End If
            FilterString = GetFilterText(txtEingabe.Text.Trim)
            If FilterString = "" Then
                ' An empty filter on an unfiltered list changes nothing and returns without
                ' touching the popup.
                If _BindingSource.Filter Is Nothing Then Exit Sub
                _BindingSource.Filter = WithDataFilter(Nothing)
            Else
                _BindingSource.Filter = WithDataFilter(FilterString)
            End If
            Select Case _BindingSource.Count
                Case 0
                    ' No match: DropDownList with OpenPopupIfNoneLeft opens the list, which
                    ' OpenPopup then refills unfiltered; otherwise the popup may close.
                    If _IsShowAllIfNone And _Type = eType.DropDownList Then
                        OpenPopup(False)
                    ElseIf _IsClosePopupIfNone Then
                        ClosePopup()
                    End If
                ' One or more rows: an open popup is resized to the new count, a closed one is
                ' opened unless ClosePopupFirst was given.
                Case 1
                    If _Popup.Visible Then
                        SetPopUpSize()
                    Else
                        If Not ClosePopupFirst Then
                            OpenPopup(False)
                        End If
                    End If
                Case Else
                    If _Popup.Visible Then
                        SetPopUpSize()
                    Else
                        If Not ClosePopupFirst Then
                            OpenPopup(False)
                        End If
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' One-shot: the timer disables itself, and a hidden control skips the filter.
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        Try
            Timer.Enabled = False
            If Me.Visible = False Then Exit Sub
            SetFilter()
            Exit Sub
        Catch ex As Exception
        End Try
    End Sub
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The MouseUp of the text box inside the Krypton control is hooked as well, so a click on
        ' the text reaches txtEingabe_MouseUp.
        AddHandler txtEingabe.TextBox.MouseUp, AddressOf txtEingabe_MouseUp
    End Sub
    ''' <summary>
    ''' Toggles the list: closing puts back the last accepted text without a filter pass, opening
    ''' focuses the text box and shows every row.
    ''' </summary>
    Private Sub btnEingabe_Click(sender As Object, e As EventArgs) Handles btnEingabe.Click
        Console.WriteLine("btnEingabe_Click")
        If _IsReadOnly Then Exit Sub
        If _Popup Is Nothing Then Exit Sub
        If _Popup.Visible Then
            ClosePopup()
            _DisableFilterText = _Text
            txtEingabe.Text = _Text
        Else
            txtEingabe.Focus()
            SetFilter()
            OpenPopup(True)
        End If
    End Sub
    ''' <summary>
    ''' Numeric means one of the integer, floating or decimal CLR types, matched by type name;
    ''' Nothing, Boolean, Guid and String are not numeric.
    ''' </summary>
    Private Function IsColNumeric(oColumn As DataColumn) As Boolean
        If oColumn Is Nothing Then
            Return False
        Else
            Select Case oColumn.DataType.ToString
                Case GetType(Byte).ToString
                    Return True
                Case GetType(Decimal).ToString
                    Return True
                Case GetType(Double).ToString
                    Return True
                Case GetType(Int16).ToString
                    Return True
                Case GetType(Int32).ToString
                    Return True
                Case GetType(Int64).ToString
                    Return True
                Case GetType(SByte).ToString
                    Return True
                Case GetType(Single).ToString
                    Return True
                Case GetType(UInt16).ToString
                    Return True
                Case GetType(UInt32).ToString
                    Return True
                Case GetType(UInt64).ToString
                    Return True
                Case Else
                    Return False
            End Select
        End If
    End Function
    ''' <summary>
    ''' Builds a BindingSource filter that ORs a test for each searchable column, in column order;
    ''' e.g. "12" on an Int32 Id and a String Name gives "[Id] = 12 OR [Name] LIKE '12%'". Blank
    ''' text, the "- keine Auswahl -" text, a source that is no DataTable, an empty table or an
    ''' error give "".
    ''' </summary>
    Private Function GetFilterText(FilterText As String) As String
        Dim FilterString As New StringBuilder
        Try
            Dim iCol As Integer
            Dim SqlValue As String
            Dim btable As DataTable
            If FilterText.Trim.ToLower = "- keine Auswahl -".ToLower Then Return ""
            If FilterText.Trim.ToLower = "" Then Return ""
            If _BindingSource Is Nothing Then Return ""
            btable = TryCast(_BindingSource.DataSource, DataTable)
            If btable Is Nothing Then Return ""
            If btable.Rows.Count = 0 Then Return ""
            For iCol = 0 To btable.Columns.Count - 1
                ' Columns rejected by IsSearchColumn add nothing to the filter.
                If Not IsSearchColumn(btable.Columns(iCol).ColumnName) Then Continue For
                If IsColNumeric(btable.Columns(iCol)) Then
                    If IsNumeric(FilterText) Then
                        If FilterString.ToString = "" Then FilterString.Append("[" & btable.Columns(iCol).ColumnName & "] = " & FilterText) Else FilterString.Append(" OR [" & btable.Columns(iCol).ColumnName & "] = " & FilterText)
                    End If
                Else
                    If btable.Columns(iCol).DataType.ToString = GetType(Boolean).ToString Then

                        ' Boolean columns are searched only for the words below, mapped to 1 or 0;
                        ' other text skips the column.
                        Select Case FilterText.ToLower.Trim
                            Case "ja"
                                SqlValue = "1"
                            Case "true"
                                SqlValue = "1"
                            Case "wahr"
                                SqlValue = "1"
                            Case "nein"
                                SqlValue = "0"
                            Case "false"
                                SqlValue = "0"
                            Case "falsch"
                                SqlValue = "0"
                            Case Else
                                SqlValue = ""
                        End Select
                        If SqlValue <> "" Then
                            If FilterString.ToString = "" Then FilterString.Append("[" & btable.Columns(iCol).ColumnName & "] = " & SqlValue) Else FilterString.Append(" OR [" & btable.Columns(iCol).ColumnName & "] = " & SqlValue)
                        End If
                    ElseIf btable.Columns(iCol).DataType.ToString = GetType(System.Guid).ToString Then
                        ' Guid columns are compared only when the trimmed text has the 36
                        ' characters of a hyphenated Guid.
                        If FilterText.Trim.Length = 36 Then
                            If FilterString.ToString = "" Then FilterString.Append("[" & btable.Columns(iCol).ColumnName & "] = '" & FilterText.Replace("'", "''") & "'") Else FilterString.Append(" OR [" & btable.Columns(iCol).ColumnName & "] = '" & FilterText.Replace("'", "''") & "'")
                        End If
                    Else
                        ' Other columns use a prefix LIKE, with a leading % as well when
                        ' _SearchInText is set, so the text may match inside the value; single
                        ' quotes are doubled.
                        If FilterString.ToString = "" Then FilterString.Append("[" & btable.Columns(iCol).ColumnName & "] LIKE '" & If(_SearchInText, "%", "") & FilterText.Replace("'", "''") & "%'") Else FilterString.Append(" OR [" & btable.Columns(iCol).ColumnName & "] LIKE '" & If(_SearchInText, "%", "") & FilterText.Replace("'", "''") & "%'")
                    End If
                End If
            Next
            Return FilterString.ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Stores the cell's text, blank for null, and restarts TimerToolTip so the tooltip shows only
    ''' after the pointer has rested for ListToolTipsDelay milliseconds.
    ''' </summary>
    Private Sub _DataGridView_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles _DataGridView.CellMouseEnter
        Try
            If _IsShowListToolTips = False Then Exit Sub


            _ListToolTipText = NZ(_DataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, "").ToString
            TimerToolTip.Enabled = False
            TimerToolTip.Stop()
            TimerToolTip.Interval = _ListToolTipsDelay
            TimerToolTip.Enabled = True
            TimerToolTip.Start()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Any entry into the popup, host, grid or a cell marks the pointer as over the popup.
    ''' </summary>
    Private Sub _Popup_MouseEnter(sender As Object, e As EventArgs) Handles _Popup.MouseEnter, _Host.MouseEnter, _DataGridView.CellMouseEnter, _DataGridView.MouseEnter
        _MouseOverPopup = True
    End Sub
    Private Sub _Popup_MouseLeave(sender As Object, e As EventArgs) Handles _Popup.MouseLeave, _Host.MouseLeave, _DataGridView.MouseLeave
        _MouseOverPopup = False
    End Sub
    Private Sub txtEingabe_LostFocus(sender As Object, e As EventArgs) Handles txtEingabe.LostFocus
        _HasFocus = False
        SetBackColor()
    End Sub
    ''' <summary>
    ''' Focus taken without a mouse button held, e.g. by Tab, selects all text at once; a mouse
    ''' focus leaves the selection to the first MouseUp.
    ''' </summary>
    Private Sub txtEingabe_GotFocus(sender As Object, e As EventArgs) Handles txtEingabe.GotFocus
        Console.WriteLine("txtEingabe_GotFocus")
        SetBackColor()
        If _SelectOnFocus Then
            _HasFocus = False
            If MouseButtons = Windows.Forms.MouseButtons.None Then
                txtEingabe.SelectAll()
                _HasFocus = True
            End If
        End If
        RaiseEvent GotFocusEx(Me)
    End Sub
    ''' <summary>
    ''' After a mouse focus, the first click that leaves no selection selects all; later clicks
    ''' place the caret normally.
    ''' </summary>
    Private Sub txtEingabe_MouseUp(sender As Object, e As MouseEventArgs) Handles txtEingabe.MouseUp
        If _HasFocus = False And txtEingabe.SelectionLength = 0 Then
            txtEingabe.SelectAll()
            _HasFocus = True
        End If
    End Sub
    Private Sub btnEingabe_GotFocus(sender As Object, e As EventArgs) Handles btnEingabe.GotFocus, lblLabel.GotFocus
        RaiseEvent GotFocusEx(Me)
    End Sub
    ''' <summary>
    ''' Turns Nothing and DBNull into the default, "" unless one is given.
    ''' </summary>
    Private Function NZ(oValue As Object, Optional ValueIfNull As Object = "") As Object
        Try

            If oValue Is Nothing Then
                Return ValueIfNull
            ElseIf oValue Is DBNull.Value Then
                Return ValueIfNull
            Else
                Return oValue
            End If
        Catch ex As Exception
            Return ValueIfNull
        End Try
    End Function
    ''' <summary>
    ''' One-shot: shows the stored cell text once, placed at the pointer position in this control's
    ''' coordinates plus the two deltas, then clears it so the next display needs a new cell entry.
    ''' </summary>
    Private Sub TimerToolTip_Tick(sender As Object, e As EventArgs) Handles TimerToolTip.Tick
        Dim mpo As Point
        Try
            TimerToolTip.Enabled = False
            TimerToolTip.Stop()
            If _IsShowListToolTips = False Then Exit Sub
            If _ListToolTipText = "" Then Exit Sub

            mpo = Me.PointToClient(Control.MousePosition)
            RaiseEvent ShowToolTipText(_ListToolTipText, New Point(mpo.X + _ListToolTipsPositionDelta_X, mpo.Y + _ListToolTipsPositionDelta_Y))
            _ListToolTipText = ""
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' These two handlers keep IsPopupOpen in step with the events raised by OpenPopup and
    ''' ClosePopup.
    ''' </summary>
    Private Sub FilterTextBoxStyle_PopupOpened() Handles Me.PopupOpened
        _IsPopupOpen = True
    End Sub
    Private Sub FilterTextBoxStyle_PopupClosed() Handles Me.PopupClosed
        _IsPopupOpen = False
    End Sub

    Public Enum eType As Integer
        DropDown = 1
        DropDownList = 2
        Entry = 3
        ' The callers' plain list field: it takes a picked row as DropDown does.
        Normal = DropDown
        ''' <summary>
        ''' Alias with the same value as DropDownList, so it behaves as DropDownList everywhere.
        ''' </summary>
        NotSortableFilterListWithTextField = DropDownList
    End Enum
End Class
