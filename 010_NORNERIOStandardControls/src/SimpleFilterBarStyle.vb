' A search bar control that lets the user filter the rows of DataTable by typing text and
' optionally choosing one column in a combo box. Typing restarts a 700 ms timer. When the timer
' fires, or the combo text changes, FilterChanged is raised. The control handles that event
' itself: SetBindingSource builds a new BindingSource whose Filter comes from GetWhereClause, and
' BindingSourceChanged is raised with it. WhereClause builds the same condition for a database
' query instead, without brackets and with the boolean and GUID literals that DBMS selects.
' DataTable must be set before any filtering, because every clause is built from its columns.
Imports System.Text

Public Class SimpleFilterBarStyle

    'Declaration of Events
    Public Event FilterChanged(ByVal FilterText As String, ByVal FilterField As String)
    Public Event BindingSourceChanged(ByVal BindingSource As BindingSource)

    'Declaration of Properties
    Private _IsLoaded As Boolean = False
    Private _AppTitle As String
    Private _DataTable As DataTable
    Private _ReturnBindingSource As Boolean = True
    ''' <summary>
    ''' Keys and items are full type names such as "System.Int32", added in the constructor.
    ''' IsColNumeric matches a column's DataType.ToString against the keys.
    ''' </summary>
    Private _NumericColumns As New Collection  '<--- String
    Private _ShowFieldSelector As Boolean = True
    Private _MaxRows As Integer = 0
    Private _KeyFieldName As String = ""
    Private _AllowKlammern As Boolean = True
    ''' <summary>
    ''' Holds the BindingSource last built by SetBindingSource. Each rebuild disposes the previous
    ''' instance, including one already handed out through BindingSource or BindingSourceChanged.
    ''' </summary>
    Private _Binding As BindingSource = Nothing

    '=== Umwandlung eines Date, Byte-, Bool-Feldes, GUID etc. ================================
    Private _DBMS As BaseClasses.Enums.eDBMS = BaseClasses.Enums.eDBMS.eUnbekannt
    '========================================================================================

    Private _InVisibleFields As New List(Of String)
    ''' <summary>
    ''' Maps column name (key) to the caption shown in the combo. The reverse lookup uses
    ''' IndexOfValue, which finds the first matching value in key order, so when two columns share a
    ''' caption the one with the lower column name wins.
    ''' </summary>
    Private _FieldCaptions As New SortedList(Of String, String)

    Private Sub AdjustWidthComboBox_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSuchfeld.DropDown
        clsFunctions.AdjustWidthComboBox(sender)
    End Sub

    Public Property DBMS() As BaseClasses.Enums.eDBMS
        Get
            Return Me._DBMS
        End Get
        Set(ByVal value As BaseClasses.Enums.eDBMS)
            Me._DBMS = value
        End Set
    End Property
    Public Property KeyFieldName() As String
        Get
            Return Me._KeyFieldName
        End Get
        Set(ByVal value As String)
            Me._KeyFieldName = value
        End Set
    End Property
    Public Property AllowKlammern() As Boolean
        Get
            Return Me._AllowKlammern
        End Get
        Set(ByVal value As Boolean)
            Me._AllowKlammern = value
        End Set
    End Property
    Public Property MaxRows() As Integer
        Get
            Return Me._MaxRows
        End Get
        Set(ByVal value As Integer)
            Me._MaxRows = value
        End Set
    End Property
    Public Property InVisibleFields() As List(Of String)
        Get
            Return Me._InVisibleFields
        End Get
        Set(ByVal value As List(Of String))
            Me._InVisibleFields = value
        End Set
    End Property
    Public Property FieldCaptions() As SortedList(Of String, String)
        Get
            Return Me._FieldCaptions
        End Get
        Set(ByVal value As SortedList(Of String, String))
            Me._FieldCaptions = value
        End Set
    End Property
    Public Property ShowFieldSelector() As Boolean
        Get
            Return Me._ShowFieldSelector
        End Get
        Set(ByVal value As Boolean)
            Me._ShowFieldSelector = value
            ' Hiding the combo does not reset its text, so a field chosen before hiding still
            ' restricts the filter.
            Me.cboSuchfeld.Visible = Me._ShowFieldSelector
            Me.lblFilterField.Visible = Me._ShowFieldSelector
        End Set
    End Property
    ''' <summary>
    ''' When False, SetBindingSource only disposes the old binding and returns False. BindingSource
    ''' then returns Nothing and BindingSourceChanged is not raised, while FilterChanged is still
    ''' raised for subscribers.
    ''' </summary>
    Public Property ReturnBindingSource() As Boolean
        Get
            Return Me._ReturnBindingSource
        End Get
        Set(ByVal value As Boolean)
            Me._ReturnBindingSource = value
        End Set
    End Property
    Public Property HeaderIcon() As System.Drawing.Image
        Get
            Return Me.Header.Values.Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            Me.Header.Values.Image = value
        End Set
    End Property
    Public Property HeaderTitle() As String
        Get
            Return Me.Header.Values.Heading
        End Get
        Set(ByVal value As String)
            Me.Header.Values.Heading = value
        End Set
    End Property
    Public Shadows Property BackgroundColor() As System.Drawing.Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' The value is applied only when a theme is active. Otherwise, or if the theme check
            ' throws, the system Control colour is used.
            Try
                If Not IsThemeActivated() Then
                    Me.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
                Else
                    Me.BackColor = value
                End If
            Catch ex As Exception
                Me.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            End Try
        End Set
    End Property
    Public Property HeaderDescription() As String
        Get
            Return Me.Header.Values.Description
        End Get
        Set(ByVal value As String)
            Me.Header.Values.Description = value
        End Set
    End Property
    Public Property GlobalPaletteMode() As ComponentFactory.Krypton.Toolkit.PaletteModeManager
        Get
            Return Me.KryptonManager.GlobalPaletteMode
        End Get
        Set(ByVal value As ComponentFactory.Krypton.Toolkit.PaletteModeManager)
            ' Forwards to the KryptonManager component, so the palette mode is changed through it
            ' rather than stored here.
            Me.KryptonManager.GlobalPaletteMode = value
        End Set
    End Property
    Public Property Image() As System.Drawing.Image
        Get
            Return Me.PictureBox.Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            Me.PictureBox.Image = value
        End Set
    End Property
    Public Property FilterText() As String
        Get
            Return Me.txtSuchtext.Text
        End Get
        Set(ByVal value As String)
            Me.txtSuchtext.Text = value
        End Set
    End Property
    Public Property DataTable() As DataTable
        Get
            Return _DataTable
        End Get
        Set(ByVal value As DataTable)
            Me._DataTable = value
            ' Rebuilding on every assignment keeps the combo in step with the table. Assigning
            ' Nothing leaves only the all-fields entry.
            Call InitDataTable()
        End Set
    End Property
    ''' <summary>
    ''' Lists in the combo every non-DateTime column that is not in InVisibleFields, showing its
    ''' caption if one exists. The entries are sorted by column name, because the SortedList is
    ''' keyed on it. Afterwards it reselects the previous field if that field still exists, and the
    ''' all-fields entry if not.
    ''' </summary>
    Private Sub InitDataTable()
        Dim FieldCollection As New SortedList
        ' Read before the list is cleared so the previous choice can be restored; a caption is
        ' mapped back to its column name before it is compared with the column names.
        Dim strWhere As String = Me.cboSuchfeld.Text.Trim
        Dim IsValidField As Boolean = False

        ' Set before Items.Clear, because clearing and re-adding items changes the combo text and
        ' fires TextChanged, which would otherwise raise FilterChanged mid-rebuild.
        _IsLoaded = True

        Me.cboSuchfeld.Items.Clear()
        Me.cboSuchfeld.Items.Add("- Alle Felder -")

        Try
            ' Exiting here still runs Finally, which sets the combo to the all-fields entry and
            ' clears _IsLoaded.
            If Me._DataTable Is Nothing Then Exit Sub

            For Each column As DataColumn In Me._DataTable.Columns
                'Don´t Show Date Fields...

                If Not IsColDate(column) Then
                    If Not Me._InVisibleFields.Contains(column.ColumnName) Then
                        If Me._FieldCaptions.ContainsKey(column.ColumnName) Then
                            FieldCollection.Add(column.ColumnName, Me._FieldCaptions(column.ColumnName))
                        Else
                            FieldCollection.Add(column.ColumnName, column.ColumnName)
                        End If

                        ' Example: if the combo showed the caption "Customer" for column
                        ' "CustName", GetFieldName returns "CustName". It matches this column
                        ' case-insensitively, so "Customer" is restored afterwards.
                        If column.ColumnName.ToLower.Trim = GetFieldName(strWhere).ToLower.Trim Then
                            IsValidField = True
                        End If
                    End If
                End If
            Next

            ' Captions are added in column-name order, not in the table's column order.
            For Each derEntry As DictionaryEntry In FieldCollection
                Me.cboSuchfeld.Items.Add(derEntry.Value)
            Next
            Exit Sub
        Catch ex As Exception
        Finally
            ' The text is set while _IsLoaded is still True, so restoring the selection raises no
            ' filter event. If an exception stopped the loop before a match, the all-fields entry
            ' is used.
            If IsValidField Then
                Me.cboSuchfeld.Text = strWhere
            Else
                Me.cboSuchfeld.Text = "- Alle Felder -"
            End If
            ' Cleared only after the combo text is final. The next user change then raises filter
            ' events normally.
            _IsLoaded = False
        End Try
    End Sub
    ''' <summary>
    ''' Raises FilterChanged at once, without waiting for the timer. It passes the trimmed text with
    ''' any curly braces left in, whatever AllowKlammern is set to.
    ''' </summary>
    Public Sub ApplyFilterText()
        Dim strFilterField As String

        Try
            If _IsLoaded Then Exit Sub

            strFilterField = ""

            If Not Me.cboSuchfeld.Text.Trim = "- Alle Felder -" Then
                If Me._FieldCaptions.ContainsValue(Me.cboSuchfeld.Text.Trim) Then
                    ' The same caption-to-column mapping as GetFieldName: a shown caption is
                    ' turned back into its column name, and text without a caption passes through
                    ' as the column name.
                    strFilterField = Me._FieldCaptions.Keys(Me._FieldCaptions.IndexOfValue(Me.cboSuchfeld.Text.Trim))
                Else
                    strFilterField = Me.cboSuchfeld.Text.Trim
                End If
            End If

            RaiseEvent FilterChanged(Me.txtSuchtext.Text.Trim, strFilterField)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the column whose caption equals the text exactly, case-sensitively. Any other text,
    ''' including a raw column name, is returned unchanged.
    ''' </summary>
    Private Function GetFieldName(ByVal sFieldText As String) As String
        If Me._FieldCaptions.ContainsValue(sFieldText) Then
            Return Me._FieldCaptions.Keys(Me._FieldCaptions.IndexOfValue(sFieldText))
        End If
        Return sFieldText
    End Function
    Public Sub SetFocusToFilterText()
        Me.txtSuchtext.Focus()
    End Sub
    Private Sub txtSuchtext_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSuchtext.TextChanged
        ' Debounce: each keystroke stops and restarts the 700 ms timer. Typing "abc" quickly
        ' therefore produces one Tick, 700 ms after the "c".
        Me.Timer.Enabled = False
        Me.Timer.Stop()
        Me.Timer.Interval = 700
        Me.Timer.Enabled = True
        Me.Timer.Start()
    End Sub
    Private Function IsColNumeric(ByVal col As DataColumn) As Boolean
        If col Is Nothing Then Return False

        ' Only the eleven type names added in the constructor count as numeric. Other types, such
        ' as String or Boolean, return False.
        Return (Me._NumericColumns.Contains(col.DataType.ToString()))
    End Function
    Private Function IsColDate(ByVal col As DataColumn) As Boolean
        Dim strColName As String

        If col Is Nothing Then Return False

        ' Type names are lowercased and compared, so only System.DateTime columns count as dates.
        ' Those columns are hidden from the combo and never get a filter term.
        strColName = col.DataType.ToString.Trim.ToLower

        If strColName = GetType(DateTime).ToString.Trim.ToLower Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Every read builds a new BindingSource from the current text and field, and disposes the
    ''' previous one. The text is passed untrimmed and with braces left in.
    ''' </summary>
    Public ReadOnly Property BindingSource() As BindingSource
        Get
            Dim strFilterField As String = ""

            Try
                If Not Me.cboSuchfeld.Text.Trim = "- Alle Felder -" Then
                    strFilterField = GetFieldName(Me.cboSuchfeld.Text.Trim)
                End If

                If SetBindingSource(Me.txtSuchtext.Text, strFilterField) = True Then
                    Return Me._Binding
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public ReadOnly Property WhereClause() As String
        Get
            Dim strFilterField As String = ""

            Try
                If Not Me.cboSuchfeld.Text.Trim = "- Alle Felder -" Then
                    strFilterField = GetFieldName(Me.cboSuchfeld.Text.Trim)
                End If

                ' True selects database mode: no square brackets, and DBMS-specific boolean and
                ' GUID literals. Empty filter text gives an empty string.
                Return GetWhereClause(Me.txtSuchtext.Text, strFilterField, True)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Ignores both event arguments and rereads the controls. So the brace stripping in Timer_Tick
    ''' affects only outside subscribers, while the binding filter uses the raw text.
    ''' </summary>
    Private Sub SimpleFilterBar_FilterChanged(ByVal FilterText As String, ByVal FilterField As String) Handles Me.FilterChanged
        Dim strFilterField As String = ""

        Try
            If Not Me.cboSuchfeld.Text.Trim = "- Alle Felder -" Then
                strFilterField = GetFieldName(Me.cboSuchfeld.Text.Trim)
            End If

            If SetBindingSource(Me.txtSuchtext.Text, strFilterField) = True Then
                RaiseEvent BindingSourceChanged(Me._Binding)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds either an OR-joined condition across all columns (no field given) or a condition on
    ''' one named column. Numeric columns compare with =, booleans map yes/no words to 1 or 0, full
    ''' GUIDs compare with =, and other non-date columns use LIKE '%text%'. Example: columns Id
    ''' Int32, Name String, Active Boolean, with text "true". Id is skipped because "true" is not
    ''' numeric, so the result is "[Name] LIKE '%true%' OR [Active] = 1".
    ''' </summary>
    Private Function GetWhereClause(ByVal sFilterText As String, ByVal sFilterField As String, ByVal IsUseForDataBase As Boolean) As String
        Dim strReturn As New StringBuilder
        Dim strExpression As String
        Dim i As Integer

        ' Brackets let DataView filters handle column names with spaces. In database mode they are
        ' dropped so the names go into the clause bare.
        Dim pGChar As String = "["
        Dim pDChar As String = "]"

        Try
            '=== Umwandlung eines Date-Feldes, GUID etc. ====================================
            If IsUseForDataBase Then pGChar = "" : pDChar = ""

            '=== Falls ein Suchstring eingegeben wurde, alle numerischen Spalten durchsuchen
            '=== und eine "OR" verknüpfte WHERE-Klausel dafür erstellen.

            If Not sFilterText = "" And sFilterField = "" Then
                For i = 0 To Me._DataTable.Columns.Count - 1
                    If Me.IsColNumeric(Me._DataTable.Columns(i)) Then
                        ' Numeric columns get a term only for numeric text. IsNumeric follows the
                        ' current culture, while CDec(...).ToString(InvariantCulture) always
                        ' writes a dot. Under a German culture, "1,5" becomes "[Price] = 1.5".
                        If IsNumeric(sFilterText) Then
                            If strReturn.ToString = "" Then
                                strReturn.Append(pGChar + Me._DataTable.Columns(i).ColumnName + pDChar & " = " & CDec(sFilterText).ToString(System.Globalization.CultureInfo.InvariantCulture))
                            Else
                                strReturn.Append(" OR " + pGChar + Me._DataTable.Columns(i).ColumnName + pDChar & " = " & CDec(sFilterText).ToString(System.Globalization.CultureInfo.InvariantCulture))
                            End If
                        End If
                    Else
                        Select Case Me._DataTable.Columns(i).DataType.ToString
                            ' Only the six listed words are recognised, in any case. Other text
                            ' gives an empty expression and no term for this column.
                            Case GetType(Boolean).ToString
                                Select Case sFilterText.ToLower.Trim
                                    Case "ja"
                                        strExpression = "1"
                                    Case "true"
                                        strExpression = "1"
                                    Case "wahr"
                                        strExpression = "1"
                                    Case "nein"
                                        strExpression = "0"
                                    Case "false"
                                        strExpression = "0"
                                    Case "falsch"
                                        strExpression = "0"
                                    Case Else
                                        strExpression = ""
                                End Select

                                '=== Umwandlung eines Boolean-Feldes ==================================
                                If IsUseForDataBase AndAlso Not strExpression = "" Then strExpression = CStr(Me.FormatBoolean(strExpression))
                                '=======================================================================

                                If Not strExpression = "" Then
                                    If strReturn.ToString = "" Then
                                        strReturn.Append(pGChar + Me._DataTable.Columns(i).ColumnName + pDChar & " = " & strExpression)
                                    Else
                                        strReturn.Append(" OR " + pGChar + Me._DataTable.Columns(i).ColumnName + pDChar & " = " & strExpression)
                                    End If
                                End If
                            Case GetType(Guid).ToString
                                ' Only a 36-character text (a hyphenated GUID without braces) is
                                ' compared. Partial GUID text produces no term for GUID columns.
                                If sFilterText.Trim.Length = 36 Then    'VoLL-GUID
                                    '=== Umwandlung eines GUID-Feldes ============================================
                                    If IsUseForDataBase Then
                                        ' FormatGUID wraps the value in braces, quoted unless the
                                        ' DBMS is Access, and uppercases it.
                                        strExpression = Me.FormatGUID(sFilterText, Me._DBMS)
                                    Else
                                        ' For the DataView filter, the GUID is quoted as a string
                                        ' literal with embedded quotes doubled.
                                        strExpression = "'" + sFilterText.Replace("'", "''") + "'"
                                    End If
                                    '=============================================================================

                                    If strReturn.ToString = "" Then
                                        strReturn.Append(pGChar + Me._DataTable.Columns(i).ColumnName + pDChar & " = " & strExpression)
                                    Else
                                        strReturn.Append(" OR " + pGChar + Me._DataTable.Columns(i).ColumnName + pDChar & " = " & strExpression)
                                    End If
                                End If
                            Case Else
                                If Not Me.IsColDate(Me._DataTable.Columns(i)) Then
                                    ' Single quotes are doubled so the text stays inside the
                                    ' literal: "O'Neil" becomes LIKE '%O''Neil%'.
                                    strExpression = " LIKE " + "'%" & sFilterText.Replace("'", "''") & "%'"
                                    If strReturn.ToString = "" Then
                                        strReturn.Append(pGChar + Me._DataTable.Columns(i).ColumnName + pDChar & strExpression)
                                    Else
                                        strReturn.Append(" OR " + pGChar + Me._DataTable.Columns(i).ColumnName + pDChar & strExpression)
                                    End If
                                End If
                        End Select
                    End If
                Next
            Else
                If Not sFilterText = "" And Not sFilterField = "" Then
                    'Filtert das eingegebene Feld
                    If Me.IsColNumeric(Me._DataTable.Columns(sFilterField)) Then
                        If IsNumeric(sFilterText) Then
                            strReturn.Append(pGChar + sFilterField + pDChar & " = " & CDec(sFilterText).ToString(System.Globalization.CultureInfo.InvariantCulture))
                        End If
                    Else
                        Select Case Me._DataTable.Columns(sFilterField).DataType.ToString
                            Case GetType(Boolean).ToString
                                Select Case sFilterText.ToLower.Trim
                                    Case "ja"
                                        strExpression = "1"
                                    Case "true"
                                        strExpression = "1"
                                    Case "wahr"
                                        strExpression = "1"
                                    Case "nein"
                                        strExpression = "0"
                                    Case "false"
                                        strExpression = "0"
                                    Case "falsch"
                                        strExpression = "0"
                                    Case Else
                                        strExpression = ""
                                End Select

                                '=== Umwandlung des Boolean-Feldes ========================================
                                If IsUseForDataBase AndAlso Not strExpression = "" Then strExpression = CStr(Me.FormatBoolean(strExpression))
                                '==========================================================================

                                If Not strExpression = "" Then
                                    strReturn.Append(pGChar + Me._DataTable.Columns(sFilterField).ColumnName + pDChar & " = " & strExpression)
                                End If
                            Case GetType(Guid).ToString
                                If sFilterText.Trim.Length = 36 Then    'VoLL-GUID

                                    '=== Umwandlung des Guid-Feldes ===========================================
                                    If IsUseForDataBase Then
                                        strExpression = Me.FormatGUID(sFilterText, Me._DBMS)
                                    Else
                                        strExpression = "'" + sFilterText.Replace("'", "''") + "'"
                                    End If
                                    '==========================================================================

                                    strReturn.Append(pGChar + Me._DataTable.Columns(sFilterField).ColumnName + pDChar & " = " & strExpression)
                                End If
                            Case Else
                                If Not Me.IsColDate(Me._DataTable.Columns(sFilterField)) Then
                                    strExpression = " LIKE " + "'%" & sFilterText.Replace("'", "''") & "%'"
                                    strReturn.Append(pGChar + Me._DataTable.Columns(sFilterField).ColumnName + pDChar & strExpression)
                                End If
                        End Select
                    End If
                End If
            End If

            ' Empty when the filter text is empty or no column could take a term. SetBindingSource
            ' relies on this to tell "no filter" from "nothing matches".
            Return strReturn.ToString()
        Catch ex As Exception
            ' Any failure, including DataTable being Nothing, yields an empty string instead of an
            ' exception.
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns True once a new BindingSource over DataTable has been created. When text was entered
    ''' but GetWhereClause found no usable term, it sets a condition on the first column that can
    ''' never be true, so the view shows no rows instead of all rows. Example: with a single Int32
    ''' column Id and text "abc", the filter becomes "[Id] &lt; 0 AND [Id] &gt; 0".
    ''' </summary>
    Private Function SetBindingSource(ByVal sFilterText As String, ByVal sFilterField As String) As Boolean
        Dim strWhereClause As String = ""

        Try
            If Not Me._Binding Is Nothing Then
                Me._Binding.Dispose()
                Me._Binding = Nothing
            End If

            ' The old binding is disposed before this check, so turning the option off also drops
            ' the last BindingSource.
            If Me._ReturnBindingSource = False Then Return False

            strWhereClause = GetWhereClause(sFilterText, sFilterField, False)

            Me._Binding = New BindingSource

            Me._Binding.DataSource = Me._DataTable

            Try
                If Not sFilterText = "" And strWhereClause = "" Then
                    If Me.IsColNumeric(Me._DataTable.Columns(0)) Then
                        strWhereClause = "[" + Me._DataTable.Columns(0).ColumnName + "] < 0 AND [" + Me._DataTable.Columns(0).ColumnName + "] > 0"
                    Else
                        ' If the first column is a DateTime, no impossible condition is added and
                        ' the empty filter shows all rows.
                        If Not Me.IsColDate(Me._DataTable.Columns(0)) Then
                            If Me._DataTable.Columns(0).DataType.ToString = GetType(Boolean).ToString Then
                                strWhereClause = "[" + Me._DataTable.Columns(0).ColumnName + "] = 0 AND [" + Me._DataTable.Columns(0).ColumnName + "] <> 0"
                            Else
                                strWhereClause = "[" + Me._DataTable.Columns(0).ColumnName + "] = '' AND [" + Me._DataTable.Columns(0).ColumnName + "] <> ''"
                            End If
                        End If
                    End If
                End If
                Me._Binding.Filter = strWhereClause
            Catch ex As Exception
                ' If the fallback throws, for example on a table without columns, the clause built
                ' so far is still applied. An invalid expression throws here again, and the outer
                ' Catch returns False.
                Me._Binding.Filter = strWhereClause
            End Try

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        ' Stopped first, so one Tick serves a whole burst of typing until the next TextChanged
        ' restarts it.
        Me.Timer.Stop()

        Try
            If Not _IsLoaded Then
                Dim strFilterField As String = ""

                If Not Me.cboSuchfeld.Text.Trim = "- Alle Felder -" Then
                    strFilterField = GetFieldName(Me.cboSuchfeld.Text.Trim)
                End If

                If Me._AllowKlammern Then
                    RaiseEvent FilterChanged(Me.txtSuchtext.Text.Trim, strFilterField)
                Else
                    ' When AllowKlammern is False, curly braces are removed from the text passed
                    ' to subscribers.
                    RaiseEvent FilterChanged(Me.txtSuchtext.Text.Trim.Replace("{", "").Replace("}", ""), strFilterField)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Handles TextChanged despite its name. It fires without the timer on every change of the
    ''' combo text, including typing into it.
    ''' </summary>
    Private Sub cboSuchfeld_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSuchfeld.TextChanged
        Try
            If Not _IsLoaded Then
                Dim strFilterField As String = ""

                If Not Me.cboSuchfeld.Text.Trim = "- Alle Felder -" Then
                    strFilterField = GetFieldName(Me.cboSuchfeld.Text.Trim)
                End If

                If Me._AllowKlammern Then
                    RaiseEvent FilterChanged(Me.txtSuchtext.Text.Trim, strFilterField)
                Else
                    RaiseEvent FilterChanged(Me.txtSuchtext.Text.Trim.Replace("{", "").Replace("}", ""), strFilterField)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SimpleFilterBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtSuchtext.Focus()
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Call InitializeComponent()

        Try
            ' The same theme check as BackgroundColor: the Control colour is used when no theme is
            ' active or the check throws.
            If Not IsThemeActivated() Then
                Me.BackgroundColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            End If
        Catch ex As Exception
            Me.BackgroundColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        End Try

        Me._NumericColumns.Clear()

        ' The key and the item are both the full type name, because IsColNumeric looks columns up
        ' by DataType.ToString.
        Me._NumericColumns.Add(GetType(Byte).ToString, GetType(Byte).ToString)
        Me._NumericColumns.Add(GetType(Decimal).ToString, GetType(Decimal).ToString)
        Me._NumericColumns.Add(GetType(Double).ToString, GetType(Double).ToString)
        Me._NumericColumns.Add(GetType(Int16).ToString, GetType(Int16).ToString)
        Me._NumericColumns.Add(GetType(Int32).ToString, GetType(Int32).ToString)
        Me._NumericColumns.Add(GetType(Int64).ToString, GetType(Int64).ToString)
        Me._NumericColumns.Add(GetType(SByte).ToString, GetType(SByte).ToString)
        Me._NumericColumns.Add(GetType(Single).ToString, GetType(Single).ToString)
        Me._NumericColumns.Add(GetType(UInt16).ToString, GetType(UInt16).ToString)
        Me._NumericColumns.Add(GetType(UInt32).ToString, GetType(UInt32).ToString)
        Me._NumericColumns.Add(GetType(UInt64).ToString, GetType(UInt64).ToString)
    End Sub

#Region "Umwandlung eines Date, Byte-, Bool-Feldes, GUID etc."
    ''' <summary>
    ''' Takes "1" or "0" from GetWhereClause. CType reads the numeric string as a Boolean. Access
    ''' gets -1 for true and every other DBMS gets 1; false is always 0.
    ''' </summary>
    Private Function FormatBoolean(ByVal Value As String) As Integer
        Select Case Me._DBMS
            Case BaseClasses.Enums.eDBMS.eAccess
                '2013.07.08:
                'Da Access Expression-Ausdrücke mit -1 statt 1 für true benötigt,
                'habe ich das hier eingeführt. Das passiert in der UI-Schicht,
                'weil speziell die ListView-Datenanbindung zweigeteilt wird.

                If CType(Value, Boolean) = True Then
                    Return -1
                Else
                    Return 0
                End If
            Case BaseClasses.Enums.eDBMS.eSQLServer
                If CType(Value, Boolean) = True Then
                    Return 1
                Else
                    Return 0
                End If
            Case BaseClasses.Enums.eDBMS.eSQLServerCompact
                If CType(Value, Boolean) = True Then
                    Return 1
                Else
                    Return 0
                End If
            Case Else
                If CType(Value, Boolean) = True Then
                    Return 1
                Else
                    Return 0
                End If
        End Select
    End Function
    ''' <summary>
    ''' Splits the input on the first character of Seperator and formats each entry. The formatted
    ''' entries are joined with Seperator again. Example, non-Access DBMS with input "x,,y": the
    ''' result is "'{X}',NULL,'{Y}'".
    ''' </summary>
    Private Function FormatGUID(ByVal sGUID As String, ByVal oDBMS As BaseClasses.Enums.eDBMS, Optional ByVal Seperator As String = ",", Optional ByVal SetNULLValue As Boolean = True) As String

        '2013.06.25:
        'Damit ID-Felder richtig formatiert werden, muss man durch
        'Satzzeichen und Co. getrennte Einträge übergeben können,
        'die dann formatiert zurückgegeben werden.
        '======================================================
        Dim aryGUIDs() As String
        Dim strGUID As String
        Dim SB As New StringBuilder

        strGUID = sGUID

        aryGUIDs = strGUID.Split(Chr(Asc(Seperator)))

        For Each sVal As String In aryGUIDs
            strGUID = sVal

            '2014.09.14:
            'Wir prüfen jetzt nur gegen leere Werte und '00000000-0000-0000-0000-000000000000'.
            'Zu Vergleichszwecken müssen beide Seiten im Kleinbuchstaben ausgewertet werden.
            '======================================================================================
            If (strGUID.Trim = "") Or (strGUID.Trim.ToLower = Guid.Empty.ToString.Trim.ToLower) Then
                'Native Funktion 5:
                If SetNULLValue Then
                    Select Case oDBMS
                        Case BaseClasses.Enums.eDBMS.eAccess
                            strGUID = "NULL"
                        Case Else
                            strGUID = "NULL"
                    End Select
                    'ENDE: Native Funktion 5
                    If SB.ToString = "" Then
                        SB.Append(strGUID)
                    Else
                        SB.Append(Seperator + strGUID)
                    End If
                End If
            Else
                'Enfernt geschweifte Klammern {...} etc.
                strGUID = strGUID.Replace("{", "")
                strGUID = strGUID.Replace("}", "")
                ' Existing braces and quotes are removed first, so input that is already wrapped
                ' or quoted is not wrapped twice.
                strGUID = strGUID.Replace("'", "")


                Select Case oDBMS
                    Case BaseClasses.Enums.eDBMS.eAccess
                        ' Access takes the braced GUID unquoted; every other DBMS gets it inside
                        ' single quotes.
                        strGUID = "{" + strGUID + "}"
                    Case Else
                        strGUID = "'{" + strGUID + "}'"
                End Select

                If SB.ToString = "" Then
                    SB.Append(strGUID)
                Else
                    SB.Append(Seperator + strGUID)
                End If
            End If
        Next

        ' The whole result is uppercased, including the braces, quotes and NULL entries.
        Return SB.ToString.ToUpper
    End Function

#End Region

End Class
