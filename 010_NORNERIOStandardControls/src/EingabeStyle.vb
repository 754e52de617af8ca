' Combines a caption label, a plain text box, a date text box, a combo box and a side button into
' one labelled input. The Type property decides which single editor RefreshDesign shows and where
' it sits. The committed entry lives in _Value as a trimmed string: the Value setter, the
' TextChanged handler, SetNewSelectedValue and the file button write it, and each compares against
' _ValueBack before raising ValueChanged. Combo entries come from AddItem as ListViewItem objects
' carrying Text and Tag, or from a DataSet or DataTable routed through _BindingSource, possibly
' loaded by FillDatasource from SelectSQL over an OleDb or SqlClient connection. _IsLoading is
' raised around programmatic combo changes so the change handlers ignore them, and
' _IsRefreshDesign keeps layout changes from re-entering RefreshDesign through the size handler.
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' Kapselung von TextBox und ComboBox und Datum als eine Eingabe
''' </summary>
Public Class EingabeStyle

    ''' <summary>
    ''' Raised only by the button handler, and only when no FileDialog handler set Cancel to False,
    ''' so it is the plain click path when no file or folder dialog is wanted.
    ''' </summary>
    Public Event ButtonClick(Sender As Object)
    ''' <summary>
    ''' Raised by the Value setter, the TextChanged handler and SetNewSelectedValue, each time after
    ''' _Value was updated and only when the new value differs from the one last reported in
    ''' _ValueBack.
    ''' </summary>
    Public Event ValueChanged(Sender As Object)
    ''' <summary>
    ''' Raised from the combo's Validating handler when CheckListItemsMode is CancelEvent and the
    ''' typed text matches no entry; Cancel arrives as True, and a handler that leaves it True keeps
    ''' the focus in the combo and skips committing the text.
    ''' </summary>
    Public Event ItemNotInList(Sender As Object, ByRef Cancel As Boolean)
    ''' <summary>
    ''' Raised first on every button click with Cancel set to True and a filter for all files at
    ''' index 1; a handler that sets Cancel to False must also choose DialogType and may preset the
    ''' title, filter, index and a starting path in sFileName.
    ''' </summary>
    Public Event FileDialog(ByRef Cancel As Boolean, ByRef DialogType As EingabeStyle.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String)

    ''' <summary>
    ''' Forwarded from the key-down handlers of all three editors with this control as sender; the
    ''' same event args object is passed on, so a handler setting Handled affects the inner editor's
    ''' key handling.
    ''' </summary>
    Public Event ControlKeyDown(Sender As Object, e As System.Windows.Forms.KeyEventArgs)
    Public Event ControlMouseClick(Sender As Object, e As System.Windows.Forms.MouseEventArgs)
    Public Event ControlMouseDoubleClick(Sender As Object, e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>
    ''' Raised when any part of the control takes focus, label and button included; for the two text
    ''' boxes it is skipped while _HasFocus is still set from an earlier keyboard focus.
    ''' </summary>
    Public Event GotFocusEx(Sender As Object)

    ''' <summary>
    ''' Chooses the picture on the side button in RefreshDesign: Points loads the _3Point resource,
    ''' Hide clears the image, and Dropdown leaves whatever image the button already has.
    ''' </summary>
    Public Enum eButtonImage
        Points = 1
        Hide = 2
        Dropdown = 3
    End Enum

    ''' <summary>
    ''' Values 1 to 5 are the distinct editor kinds RefreshDesign switches on; the last three
    ''' members share a number with one of them.
    ''' </summary>
    Public Enum eType
        Textbox = 1
        DropDown = 2
        DropDownList = 3
        DropDownListExt = 4
        Datum = 5
        ''' <summary>
        ''' File and EMail equal Textbox by value, so every Select Case branch and comparison treats
        ''' them exactly like a plain text box.
        ''' </summary>
        File = Textbox
        EMail = Textbox
        ''' <summary>
        ''' Numeric equals DropDown, so it gets the editable combo with DropDown behaviour,
        ''' including the CheckText character filter through AllowedChars.
        ''' </summary>
        Numeric = DropDown
    End Enum

    ''' <summary>
    ''' Read by the combo's Validating handler once the typed text matched no entry: CancelEvent
    ''' raises ItemNotInList, UseFirst jumps to the first matching entry, and any other mode goes on
    ''' to SetNewSelectedValue with the text as typed.
    ''' </summary>
    Public Enum eCheckListItemsMode
        CancelEvent = 1
        UseFirst = 2
        Off = 3
        GrayBackColor = 4
        Suggest = 5
    End Enum

    ''' <summary>
    ''' Picks the standard dialog the button opens after a FileDialog handler sets Cancel to False;
    ''' the button handler starts from the default 0, which matches none of these members.
    ''' </summary>
    Public Enum eDialogType
        OpenFileDialog = 1
        OpenSaveDialog = 2
        FolderBrowserDialog = 3
    End Enum

    ''' <summary>
    ''' Characters CheckText lets through, compared without case; empty means no filtering. Ignored
    ''' for Datum, which uses the fixed digits-and-dot set from the AllowedChars getter.
    ''' </summary>
    Private _AllowedChars As String = ""

    Private _ContextMenuInt As System.Windows.Forms.ContextMenuStrip = Nothing

    ''' <summary>
    ''' The same strip is attached to all three editors, so the right-click menu does not depend on
    ''' which editor the current Type shows.
    ''' </summary>
    Public Property ContextMenuInt As System.Windows.Forms.ContextMenuStrip
        Get
            Return _ContextMenuInt
        End Get
        Set(value As System.Windows.Forms.ContextMenuStrip)
            _ContextMenuInt = value
            Me.txtDatum.ContextMenuStrip = _ContextMenuInt
            Me.txtEingabe.ContextMenuStrip = _ContextMenuInt
            Me.cboEingabe.ContextMenuStrip = _ContextMenuInt
        End Set
    End Property

    ''' <summary>
    ''' Applies only to txtEingabe; the date box and the combo are not affected.
    ''' </summary>
    Public Property Scrollbars As System.Windows.Forms.ScrollBars
        Get
            Return CType(Me.txtEingabe.ScrollBars, System.Windows.Forms.ScrollBars)
        End Get
        Set(value As System.Windows.Forms.ScrollBars)
            Me.txtEingabe.ScrollBars = value
        End Set
    End Property

    ''' <summary>
    ''' The setter paints both the Krypton panel and the control's own BackColor so the area around
    ''' the editors matches; the getter reads the panel colour only.
    ''' </summary>
    Public Property BackGroundColor As Color
        Get
            Return Me.KryptonPanel.StateNormal.Color1
        End Get
        Set(value As Color)
            Me.KryptonPanel.StateNormal.Color1 = value
            Me.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 for Textbox and the combo's entry count for every other type, Datum included,
    ''' whether the entries came from AddItem or from a bound source.
    ''' </summary>
    Public ReadOnly Property CountItems As Integer
        Get
            Select Case Me._Type
                Case eType.Textbox
                    Return 0
                Case Else
                    Return Me.cboEingabe.Items.Count
            End Select
        End Get
    End Property

    ''' <summary>
    ''' _TextBackColor is the editors' normal background; _TextActiveBackColor is used by
    ''' SetBackColor only for the focused editor and only while IsShowActiveBackColor is True.
    ''' </summary>
    Private _TextBackColor As Color = Drawing.Color.White
    Private _TextActiveBackColor As Color = Drawing.Color.White

    Public Property TextBackColor As Color
        Get
            Return _TextBackColor
        End Get
        Set(value As Color)
            _TextBackColor = value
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

    ''' <summary>
    ''' Switching this on or off recolours at once through SetBackColor, so an editor that already
    ''' has focus changes colour without waiting for the next focus event.
    ''' </summary>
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
    ''' Recolours each of the three editors on its own: the focused one gets TextActiveBackColor
    ''' when the active colour is on, every other one gets TextBackColor. Called from every GotFocus
    ''' and LostFocus handler of the editors and from the three colour properties, so colours follow
    ''' focus without extra bookkeeping.
    ''' </summary>
    Private Sub SetBackColor()

        If Me.txtEingabe.Focused And _IsShowActiveColor = True Then
            Me.txtEingabe.StateCommon.Back.Color1 = Me._TextActiveBackColor
        Else
            Me.txtEingabe.StateCommon.Back.Color1 = Me._TextBackColor
        End If

        If Me.cboEingabe.Focused And _IsShowActiveColor = True Then
            Me.cboEingabe.StateCommon.ComboBox.Back.Color1 = Me._TextActiveBackColor
        Else
            Me.cboEingabe.StateCommon.ComboBox.Back.Color1 = Me._TextBackColor
        End If

        If Me.txtDatum.Focused And _IsShowActiveColor = True Then
            Me.txtDatum.StateCommon.Back.Color1 = Me._TextActiveBackColor
        Else
            Me.txtDatum.StateCommon.Back.Color1 = Me._TextBackColor
        End If

    End Sub

    ''' <summary>
    ''' _DisplayMember and _ValueMember name the columns of a bound table used for the shown text
    ''' and for the value; for AddItem lists the combo uses the ListViewItem's Text and Tag
    ''' properties instead.
    ''' </summary>
    Private _DisplayMember As String = ""
    Private _ValueMember As String = ""
    ''' <summary>
    ''' _Value is the committed, trimmed value the Value property reports; _LastValue holds the
    ''' value before the latest change made through the Value setter or TextChanged, and
    ''' SetNewSelectedValue does not update it.
    ''' </summary>
    Private _Value As String = ""
    Private _LastValue As String = ""
    ''' <summary>
    ''' Text shown for the current value in a read-only combo type; SelectValue fills it from the
    ''' matching entry or falls back to _Value itself when a non-empty list has no match.
    ''' </summary>
    Private _DisplayText As String = ""
    ''' <summary>
    ''' Source as handed over by the caller or loaded by FillDatasource; FillDatasource runs a query
    ''' only while this is Nothing, which is why the SelectSQL setter resets it.
    ''' </summary>
    Private _Datasource As Object = Nothing
    Private _Connection As Object = Nothing
    Private _SelectSQL As String = ""

    ''' <summary>
    ''' _Type drives nearly every branch in this class; _LabelWidth is the left offset in pixels at
    ''' which the editors start while the label is visible.
    ''' </summary>
    Private _Type As eType = eType.Textbox
    Private _LabelWidth As Integer = 120

    ''' <summary>
    ''' When True, AddItem rejects a second entry with exactly the same text, compared with case.
    ''' </summary>
    Private _IsCheckForDistinctValues As Boolean = True
    ''' <summary>
    ''' For the DropDown type only, turns on the match-against-list check in the Validating handler;
    ''' DropDownList and DropDownListExt are checked whatever this flag says.
    ''' </summary>
    Private _IsCheckForListItems As Boolean = False

    ''' <summary>
    ''' Texts added by AddItem, used for its duplicate check and by IsSelectedTextInList; only
    ''' AddItem adds to it and only Clear empties it, so rows of a bound source do not appear here.
    ''' </summary>
    Private _DistinctValuesList As New Generic.List(Of String)()

    ''' <summary>
    ''' Last value announced through ValueChanged. Change handlers compare the editor text against
    ''' this rather than against _Value, so the event fires only when the visible text moved away
    ''' from what listeners were last told.
    ''' </summary>
    Private _ValueBack As String = ""

    Private _ButtonToolTip As String = ""
    Private _ButtonImage As eButtonImage = eButtonImage.Points
    Private _EingabeToolTip As String = ""

    'Properties
    Public Property ButtonToolTip As String
        Get
            Return _ButtonToolTip
        End Get
        Set(value As String)
            _ButtonToolTip = value
            Me.ToolTip.SetToolTip(Me.btnEingabe, _ButtonToolTip)
        End Set
    End Property


    Public Property EingabeToolTip As String
        Get
            Return _EingabeToolTip
        End Get
        Set(value As String)
            _EingabeToolTip = value
            Me.ToolTip.SetToolTip(Me.cboEingabe, _EingabeToolTip)
            Me.ToolTip.SetToolTip(Me.txtEingabe, _EingabeToolTip)
            Me.ToolTip.SetToolTip(Me.txtDatum, _EingabeToolTip)
        End Set
    End Property


    ''' <summary>
    ''' Defaults to CancelEvent, so with no ItemNotInList handler an unknown entry in a list combo
    ''' keeps the focus in the combo until it is corrected.
    ''' </summary>
    Private _CheckListItemsMode As eCheckListItemsMode = eCheckListItemsMode.CancelEvent

    Public Property CheckListItemsMode As eCheckListItemsMode
        Get
            Return _CheckListItemsMode
        End Get
        Set(value As eCheckListItemsMode)
            _CheckListItemsMode = value
        End Set
    End Property

    ''' <summary>
    ''' For Datum the getter reports the fixed digits-and-dot set and the setter discards the value,
    ''' so a custom set sticks only when assigned while Type is a non-date type; switching Type back
    ''' makes the stored set visible again.
    ''' </summary>
    Public Property AllowedChars As String
        Get
            Select Case Me._Type
                Case eType.Datum
                    Return "0123456789."
                Case Else
                    Return _AllowedChars
            End Select
        End Get
        Set(value As String)
            Select Case Me._Type
                Case eType.Datum
                Case Else
                    _AllowedChars = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Masks the plain text box only; the date box and the combo keep showing their text.
    ''' </summary>
    Public Property UseSystemPasswortChar As Boolean
        Get
            Return Me.txtEingabe.UseSystemPasswordChar
        End Get
        Set(value As Boolean)
            Me.txtEingabe.UseSystemPasswordChar = value
        End Set
    End Property


    Public Property IsCheckForDistinctValues() As Boolean
        Get
            Return _IsCheckForDistinctValues
        End Get
        Set(value As Boolean)
            _IsCheckForDistinctValues = value
        End Set
    End Property

    Private _IsLabelBold As Boolean = False

    Public Property IsLabelBold As Boolean
        Get
            Return _IsLabelBold
        End Get
        Set(value As Boolean)
            _IsLabelBold = value
            RefreshDesign(False)
        End Set
    End Property

    ''' <summary>
    ''' Applied to txtEingabe by RefreshDesign, and it also decides whether RefreshDesign keeps the
    ''' control's height for Textbox and Datum or forces it to 21 pixels.
    ''' </summary>
    Private _IsMultiLine As Boolean = False

    Public Property IsMultiLine As Boolean
        Get
            Return _IsMultiLine
        End Get
        Set(value As Boolean)
            _IsMultiLine = value
            RefreshDesign(False)
        End Set
    End Property

    Public Property IsCheckForListItems As Boolean
        Get
            Return _IsCheckForListItems
        End Get
        Set(value As Boolean)
            _IsCheckForListItems = value
        End Set
    End Property

    Private _IsLabelVisible As Boolean = True

    Public Property IsLabelVisible As Boolean
        Get
            Return _IsLabelVisible
        End Get
        Set(value As Boolean)
            _IsLabelVisible = value
            RefreshDesign(False)
        End Set
    End Property


    ''' <summary>
    ''' _SelectOnFocus makes a keyboard-driven focus select the whole text; _HasFocus records that
    ''' this selection happened so the text boxes do not redo it on repeated GotFocus events until
    ''' LostFocus or Leave clears it.
    ''' </summary>
    Private _SelectOnFocus As Boolean = True
    Private _HasFocus As Boolean = False

    Public Property SelectOnFocus As Boolean
        Get
            Return _SelectOnFocus
        End Get
        Set(value As Boolean)
            _SelectOnFocus = value
        End Set
    End Property

    ''' <summary>
    ''' Only the plain text box has an adjustable limit: the getter reports 0 for DropDown and
    ''' DropDownList and the date box's own limit for Datum, and the setter changes nothing for any
    ''' type but Textbox.
    ''' </summary>
    Public Property MaxLength As Integer
        Get
            Select Case Me._Type
                Case Is = eType.DropDown, eType.DropDownList
                    Return 0
                Case Is = eType.Textbox
                    Return Me.txtEingabe.MaxLength
                Case Is = eType.Datum
                    Return Me.txtDatum.MaxLength
            End Select
        End Get
        Set(value As Integer)
            Select Case Me._Type
                Case Is = eType.Textbox
                    Me.txtEingabe.MaxLength = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Alignment reaches the text box or the date box for their types; DropDown and DropDownList
    ''' report Left and ignore the setter.
    ''' </summary>
    Public Property TextAlign As HorizontalAlignment
        Get
            Select Case Me._Type
                Case Is = eType.DropDown, eType.DropDownList
                    Return HorizontalAlignment.Left
                Case Is = eType.Textbox
                    Return Me.txtEingabe.TextAlign
                Case Is = eType.Datum
                    Return Me.txtDatum.TextAlign
            End Select
        End Get
        Set(value As HorizontalAlignment)
            Select Case Me._Type
                Case Is = eType.Textbox
                    Me.txtEingabe.TextAlign = value
                Case Is = eType.Datum
                    Me.txtDatum.TextAlign = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Remembered autocomplete mode for the combo; the drop-down handler switches the combo to None
    ''' while its list is open, and SelectedValueChanged and the Enter and Escape keys restore it
    ''' from this field.
    ''' </summary>
    Private _AutoCompleteMode As System.Windows.Forms.AutoCompleteMode = Windows.Forms.AutoCompleteMode.None

    ' Intellisense
    Public Property AutoCompleteMode As System.Windows.Forms.AutoCompleteMode
        Get
            Select Case Me._Type
                Case Is = eType.DropDown, eType.DropDownList
                    Return _AutoCompleteMode
                Case Else
                    Return Windows.Forms.AutoCompleteMode.None
            End Select
        End Get
        Set(value As System.Windows.Forms.AutoCompleteMode)
            ' Only DropDown and DropDownList store the mode; for any other type the field is reset
            ' to None, so Type should be set before this property. If the combo rejects the mode,
            ' the exception is swallowed and the field keeps its old value.
            Select Case Me._Type
                Case Is = eType.DropDown, eType.DropDownList
                    Try
                        Me.cboEingabe.AutoCompleteMode = value
                        Me._AutoCompleteMode = value
                    Catch ex As Exception

                    End Try
                Case Else
                    _AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
            End Select
        End Set
    End Property

    ' Hier wird der Fokus offensichtlich auf einen gerade unsichtbaren Teil des EingabeStyle
    ' gesetzt, der Focus wird daher an das aktuelle Child-Element weiter gegeben.
    Public Overloads Sub Focus()
        ' Sends focus to the inner editor that the current Type and read-only state make visible;
        ' a read-only combo type is displayed through txtEingabe, so that box receives it.
        Select Case Me._Type
            Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                If Me._IsReadOnly Then
                    Me.txtEingabe.Focus()
                Else
                    Me.cboEingabe.Focus()
                End If
            Case eType.Datum
                Me.txtDatum.Focus()
            Case eType.Textbox
                Me.txtEingabe.Focus()
        End Select
    End Sub

    Private _ButtonTabStop As Boolean = False

    Public Property ButtonTabStop As Boolean
        Get
            Return _ButtonTabStop
        End Get
        Set(value As Boolean)
            _ButtonTabStop = value
            RefreshDesign(False)
        End Set
    End Property


    Private _IsButtonVisible As Boolean = True

    Public Property IsButtonVisible As Boolean
        Get
            Return _IsButtonVisible
        End Get
        Set(value As Boolean)
            _IsButtonVisible = value
            RefreshDesign(False)
        End Set
    End Property

    ''' <summary>
    ''' Unlike most setters here this one does not run RefreshDesign; it only toggles the button's
    ''' Enabled state, and an unchanged value returns early.
    ''' </summary>
    Private _IsButtonEnabled As Boolean = True

    Public Property IsButtonEnabled As Boolean
        Get
            Return _IsButtonEnabled
        End Get
        Set(value As Boolean)
            If _IsButtonEnabled = value Then
                Exit Property
            End If
            _IsButtonEnabled = value
            btnEingabe.Enabled = _IsButtonEnabled
        End Set
    End Property

    ''' <summary>
    ''' The early return on an unchanged value avoids a full RefreshDesign, which for combo types
    ''' may run FillDatasource and SelectValue again.
    ''' </summary>
    Private _IsReadOnly As Boolean = False

    Public Property IsReadOnly As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(value As Boolean)
            If _IsReadOnly = value Then
                Exit Property
            End If

            _IsReadOnly = value
            RefreshDesign(False)
        End Set
    End Property

    ''' <summary>
    ''' Used by FillData, RefreshDesign and SetNewComboFilter: with a bound table it sorts the
    ''' BindingSource by DisplayMember, otherwise it sets the combo's own Sorted flag.
    ''' </summary>
    Private _IsSorted As Boolean = True

    Public Property IsSorted As Boolean
        Get
            Return _IsSorted
        End Get
        Set(value As Boolean)
            _IsSorted = value
            RefreshDesign(False)
        End Set
    End Property
    ''' <summary>
    ''' Starts True so designer changes made inside InitializeComponent do not reach the change
    ''' handlers; the constructor clears it afterwards. FillData, SelectValue, AddItem,
    ''' SetNewSelectedValue, SetNewComboFilter and the member setters raise it around their
    ''' programmatic combo changes.
    ''' </summary>
    Private _IsLoading As Boolean = True
    Private _IsShowActiveColor As Boolean = False
    ''' <summary>
    ''' Set for the duration of RefreshDesign so the SizeChanged and StyleChanged handler ignores
    ''' the resizes RefreshDesign itself causes.
    ''' </summary>
    Private _IsRefreshDesign As Boolean = False


    Public Property ButtonImage As eButtonImage
        Get
            Return _ButtonImage
        End Get
        Set(value As eButtonImage)
            _ButtonImage = value
            RefreshDesign(False)
        End Set
    End Property


    ''' <summary>
    ''' Accepts any object, but FillDatasource only queries OleDbConnection and SqlConnection
    ''' instances.
    ''' </summary>
    Public Property OLEDBConnection As Object
        Get
            Return _Connection
        End Get
        Set(value As Object)
            _Connection = value
        End Set
    End Property

    ''' <summary>
    ''' Clearing _Datasource lets FillDatasource run the new query; the FillData call here only
    ''' empties the combo's binding, and the query itself runs on the next RefreshDesign of a combo
    ''' type, so the connection must be set by then.
    ''' </summary>
    Public Property SelectSQL As String
        Get
            Return _SelectSQL
        End Get
        Set(value As String)
            _SelectSQL = value
            _Datasource = Nothing
            Me.FillData()
        End Set
    End Property


    Public Property LabelWidth As Integer
        Get
            Return _LabelWidth
        End Get
        Set(value As Integer)
            _LabelWidth = value
            RefreshDesign(False)
        End Set
    End Property

    ''' <summary>
    ''' The previous _IsLoading state is saved and restored rather than reset to False, so a rebind
    ''' inside an outer load stays guarded and the combo's reaction to the new member does not reach
    ''' the change handlers.
    ''' </summary>
    Public Property DisplayMember As String
        Get
            Return _DisplayMember
        End Get
        Set(value As String)
            _DisplayMember = value.Trim()
            Dim tmp As Boolean = _IsLoading
            _IsLoading = True
            Me.cboEingabe.DisplayMember = value.Trim()
            _IsLoading = tmp
        End Set
    End Property

    Public Property ValueMember As String
        Get
            Return _ValueMember
        End Get
        Set(value As String)
            _ValueMember = value.Trim()
            Dim tmp As Boolean = _IsLoading
            _IsLoading = True
            Me.cboEingabe.ValueMember = value.Trim()
            _IsLoading = tmp
        End Set
    End Property


    ''' <summary>
    ''' Trims the caption; the editors still start at LabelWidth whatever the caption's length.
    ''' </summary>
    Public Property Label As String
        Get
            Return lblLabel.Text
        End Get
        Set(value As String)
            lblLabel.Text = value.Trim()
        End Set
    End Property


    ''' <summary>
    ''' The getter returns the combo's DataSource, which after a DataSet or DataTable is the
    ''' internal BindingSource, not the object that was assigned.
    ''' </summary>
    Public Property Datasource As Object
        Get
            Return cboEingabe.DataSource
        End Get
        Set(value As Object)
            ' Assigning Nothing leaves a list built by AddItem in place, and the SetFirstValue
            ' call at the end of FillData then selects its first entry.
            _Datasource = value
            Me.FillData()
        End Set
    End Property


    Public Property Type As eType
        Get
            Return _Type
        End Get
        Set(value As eType)
            _Type = value
            RefreshDesign(False)
        End Set
    End Property


    ''' <summary>
    ''' Matters mainly for read-only combo types, where RefreshDesign shows this text in txtEingabe
    ''' and only looks it up through SelectValue when it is empty but a value exists.
    ''' </summary>
    Public Property DisplayText As String
        Get
            Return _DisplayText
        End Get
        Set(value As String)
            _DisplayText = value.Trim()
            RefreshDesign(False)
        End Set
    End Property

    ''' <summary>
    ''' Reads the text actually on screen from whichever editor the current Type and read-only state
    ''' display; this can differ from DisplayText, which is only refreshed through SelectValue and
    ''' SetNewSelectedValue.
    ''' </summary>
    Public ReadOnly Property DisplayTextInt As String
        Get
            Select Case Me._Type
                Case eType.Textbox
                    Return Me.txtEingabe.Text
                Case Is = eType.DropDown, eType.DropDownList, eType.DropDownListExt
                    If _IsReadOnly Then
                        Return Me.txtEingabe.Text
                    Else
                        Return Me.cboEingabe.Text
                    End If
                Case eType.Datum
                    Return Me.txtDatum.Text
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Checks the combo text, with case, against the AddItem text list, so for a combo filled from
    ''' a bound table it is True only for texts that were also added through AddItem.
    ''' </summary>
    Public ReadOnly Property IsSelectedTextInList() As Boolean
        Get
            Select Case Me._Type
                Case eType.Textbox
                    Return True
                Case Is = eType.DropDown, eType.DropDownList, eType.DropDownListExt
                    Return Me._DistinctValuesList.Contains(Me.cboEingabe.Text)
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The comparison ignores case and surrounding spaces: assigning "ABC " while the value is
    ''' "abc" changes nothing and raises no event. A real change stores the trimmed text, keeps the
    ''' old one in _LastValue, syncs _ValueBack and runs RefreshDesign with SetValue True so a
    ''' read-only combo looks up its new display text.
    ''' </summary>
    Public Property Value As String
        Get
            Return _Value
        End Get
        Set(value As String)
            If _Value.Trim.ToLower <> value.Trim.ToLower Then
                _LastValue = _Value
                _Value = value.Trim()
                _ValueBack = _Value
                RefreshDesign(True)
                RaiseEvent ValueChanged(Me)
            End If
        End Set
    End Property


    Public ReadOnly Property LastValue As String
        Get
            Return _LastValue
        End Get
    End Property

    ''' <summary>
    ''' Binds the combo to _Datasource: a DataSet contributes its first table and a DataTable
    ''' itself, both through _BindingSource so filtering and sorting work on the view, while any
    ''' other object is bound directly with the combo's Sorted flag instead. Autocomplete comes from
    ''' the list entries for DropDown and DropDownList and is off for other types. Errors are
    ''' swallowed, and the Finally block, which also runs after the early exit for Nothing, clears
    ''' _IsLoading and selects the first entry.
    ''' </summary>
    Private Sub FillData()
        Try
            cboEingabe.DataSource = Nothing
            If _Datasource Is Nothing Then
                Exit Sub
            End If
            _IsLoading = True
            If TypeOf _Datasource Is System.Data.DataSet Then
                Me._BindingSource.DataSource = CType(_Datasource, System.Data.DataSet).Tables(0)
            ElseIf TypeOf _Datasource Is System.Data.DataTable Then
                Me._BindingSource.DataSource = CType(_Datasource, System.Data.DataTable)
            Else
                Me._BindingSource.DataSource = Nothing
            End If
            Me.cboEingabe.SuspendLayout()
            If _DisplayMember.Trim() <> "" Then
                cboEingabe.DisplayMember = _DisplayMember
            End If
            If _ValueMember.Trim() <> "" Then
                cboEingabe.ValueMember = _ValueMember
            End If
            If Me._BindingSource.DataSource IsNot Nothing Then

                ' A filter left by SetNewComboFilter is dropped so a reload shows every row.
                Me._BindingSource.Filter = ""
                If _IsSorted = True Then
                    Me._BindingSource.Sort = Me.DisplayMember
                End If
                cboEingabe.DataSource = _BindingSource
            Else
                ' A source that is neither DataSet nor DataTable is bound as it is, so sorting
                ' falls to the combo's own Sorted flag.
                cboEingabe.DataSource = _Datasource
                cboEingabe.Sorted = _IsSorted
            End If
            ' Applied again after the DataSource assignment so the newly bound list uses these
            ' members.
            If _DisplayMember.Trim() <> "" Then
                cboEingabe.DisplayMember = _DisplayMember
            End If
            If _ValueMember.Trim() <> "" Then
                cboEingabe.ValueMember = _ValueMember
            End If
            Select Case Me._Type
                Case Is = eType.DropDown, eType.DropDownList
                    cboEingabe.AutoCompleteMode = _AutoCompleteMode
                    cboEingabe.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
                Case Else
                    cboEingabe.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
                    cboEingabe.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
            End Select
        Catch ex As Exception

        Finally
            Me.cboEingabe.ResumeLayout()
            _IsLoading = False
            ' _IsLoading is already False here, so if the selection change SetFirstValue makes
            ' raises SelectedValueChanged, the handler runs and takes the first row as the value.
            SetFirstValue()
        End Try

    End Sub

    ''' <summary>
    ''' Empties the text editors, the combo and the AddItem bookkeeping and forgets members, SQL and
    ''' the value fields; _Datasource, the connection and _ValueBack are not reset.
    ''' </summary>
    Public Sub Clear()
        Try
            txtEingabe.Text = ""
            ' Resets the date box to its empty mask pattern of spaces and dots rather than to an
            ' empty string.
            txtDatum.Text = "  .  ."
            Me.cboEingabe.DataSource = Nothing
            Me.cboEingabe.Items.Clear()
            _SelectSQL = ""
            _DistinctValuesList.Clear()
            _AutoCompleteSource.Clear()
            _DisplayMember = ""
            _ValueMember = ""
            _Value = ""
            _LastValue = ""
            _DisplayText = ""
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Selects the text in every visible editor; RefreshDesign makes only one of them visible at a
    ''' time.
    ''' </summary>
    Public Sub SelectAll()
        If Me.txtEingabe.Visible Then
            Me.txtEingabe.SelectAll()
        End If
        If Me.cboEingabe.Visible Then
            Me.cboEingabe.SelectAll()
        End If
        If Me.txtDatum.Visible Then
            Me.txtDatum.SelectAll()
        End If
    End Sub

    'Neue Items bzw. einfügen
    Public Function AddItem(ByVal Value As Object, ByVal Text As String) As Boolean
        ' Adds an entry to an unbound combo as a ListViewItem whose Text is shown and whose Tag
        ' carries the value, e.g. AddItem(7, "Red") shows Red and later yields Value "7" through
        ' TagText. Returns False when the combo is bound, when the text is a duplicate while the
        ' distinct check is on, or on an exception; on success the text also joins the duplicate
        ' list and the custom autocomplete source.
        Dim l As System.Windows.Forms.ListViewItem
        Try
            If Not Me.cboEingabe.DataSource Is Nothing Then
                Return False
            End If

            If _IsCheckForDistinctValues Then
                If Me._DistinctValuesList.Contains(Text) Then
                    Return False
                End If
            End If

            _IsLoading = True
            l = New System.Windows.Forms.ListViewItem
            With l
                .Text = Text
                .Tag = Value
            End With
            Me.cboEingabe.Items.Add(l)
            ' Display and value members point at the ListViewItem's Text and Tag properties, which
            ' SelectValue and SetNewSelectedValue read back.
            Me.cboEingabe.DisplayMember = "Text"
            Me.cboEingabe.ValueMember = "Tag"

            Me._DistinctValuesList.Add(Text)
            _IsLoading = False

            Me._AutoCompleteSource.Add(Text)
            ' Switches the combo to the custom source built from AddItem texts, replacing the
            ' ListItems source FillData may have set.
            Me.cboEingabe.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
            Me.cboEingabe.AutoCompleteMode = _AutoCompleteMode
            Me.cboEingabe.AutoCompleteCustomSource = _AutoCompleteSource
            Return True

        Catch ex As Exception
            _IsLoading = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moving the selection to -1 first forces a selection change even when entry 0 was already
    ''' selected, so the selection handlers see the first entry again. Does nothing on an empty
    ''' combo and swallows errors.
    ''' </summary>
    Public Sub SetFirstValue()
        Try
            If Me.cboEingabe.Items.Count > 0 Then
                Me.cboEingabe.SelectedIndex = -1
                Me.cboEingabe.SelectedIndex = 0
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Strips every character not in AllowedChars from the editor of the current Type, writes the
    ''' result back and returns True only when nothing was removed and no error occurred; an empty
    ''' AllowedChars returns True at once. For Datum it also shapes the text as day, month and year
    ''' with dots. Example for Textbox with AllowedChars "0123456789": "12a3" with the caret at 3
    ''' becomes "123" and the caret moves to 2.
    ''' </summary>
    Private Function CheckText() As Boolean
        Dim TextToCheck As String = ""
        Dim DisplayText As String = ""
        Dim Position As Integer = 0

        Dim IsRemoved As Boolean = False
        Dim CheckLength As Integer = 0
        Dim CheckChar As String = ""
        Dim IsOK As Boolean

        Try
            If Me.AllowedChars.Trim = "" Then
                Return True
            End If

            ' Only Textbox, Datum and DropDown are read; for the other types the locals stay
            ' empty, the loop does nothing, nothing is written back and the result is True.
            Select Case _Type
                Case eType.Textbox
                    TextToCheck = txtEingabe.Text
                    DisplayText = txtEingabe.Text
                    Position = txtEingabe.SelectionStart
                    CheckLength = txtEingabe.Text.Length
                Case eType.Datum
                    TextToCheck = txtDatum.Text
                    DisplayText = txtDatum.Text
                    Position = txtDatum.SelectionStart
                    CheckLength = txtDatum.Text.Length
                Case eType.DropDown
                    TextToCheck = cboEingabe.Text
                    DisplayText = cboEingabe.Text
                    Position = cboEingabe.SelectionStart
                    CheckLength = cboEingabe.Text.Length
            End Select

            For i As Integer = 0 To CheckLength - 1
                CheckChar = TextToCheck.Substring(i, 1)
                If Not (Me.AllowedChars.ToLower().Contains(CheckChar.ToLower())) Then
                    ' Replace removes every occurrence of the rejected character, so a character
                    ' that appears several times is gone in one step.
                    DisplayText = DisplayText.Replace(CheckChar, String.Empty)
                    IsRemoved = True
                End If
            Next

            Select Case _Type
                Case eType.Textbox
                    txtEingabe.Text = DisplayText
                    ' CInt(True) is -1 in Visual Basic, so the caret steps back one place when
                    ' something was removed and stays put otherwise.
                    txtEingabe.Select(Position + CInt(IsRemoved), 0)

                Case eType.Datum
                    ' Date shaping works on the filtered text by length: two characters forming a
                    ' day from 1 to 31 get a dot appended and the caret moves past it, while a
                    ' number outside that range keeps only its first digit; e.g. "12" becomes
                    ' "12." and "45" becomes "4".
                    Select Case DisplayText.Length
                        Case Is = 0, 1
                            DisplayText = DisplayText
                        Case Is = 2
                            If IsNumeric(DisplayText) Then
                                If CInt(DisplayText) > 31 Or CInt(DisplayText) < 1 Then
                                    DisplayText = DisplayText.Substring(0, 1)
                                Else
                                    If Not DisplayText.EndsWith(".") Then
                                        DisplayText = DisplayText & "."
                                        Position = Position + 1
                                    End If
                                End If
                            End If
                        Case Else
                            ' Past the day, the part after the first dot is treated as the month:
                            ' two digits from 1 to 12 get a dot, any other number loses its last
                            ' character, so "12.13" becomes "12.1" and "12.05" becomes "12.05.".
                            Dim x As Integer = DisplayText.IndexOf(".")
                            Dim tmpDate As String = DisplayText.Substring(x + 1)
                            Select Case tmpDate.Length
                                Case 0, 1
                                    DisplayText = DisplayText
                                Case 2
                                    If IsNumeric(tmpDate) Then
                                        If (CInt(tmpDate) > 12 Or CInt((tmpDate)) < 1) Then
                                            DisplayText = DisplayText.Substring(0, DisplayText.Length - 1)
                                        Else
                                            If Not DisplayText.EndsWith(".") Then
                                                DisplayText = DisplayText & "."
                                                Position = Position + 1
                                            End If
                                        End If
                                    End If
                                ' With day and month present, the text after the second dot is the
                                ' year, held to four characters by dropping the last one typed;
                                ' e.g. "12.05.20245" becomes "12.05.2024".
                                Case Else
                                    x = tmpDate.IndexOf(".")
                                    tmpDate = tmpDate.Substring(x + 1)
                                    If tmpDate.Length > 4 Then
                                        DisplayText = DisplayText.Substring(0, DisplayText.Length - 1)
                                    End If
                            End Select
                    End Select
                    ' Collapses a doubled dot; e.g. typing a dot after the one the mask appended
                    ' gives "12.." which becomes "12.".
                    DisplayText = DisplayText.Replace("..", ".")
                    txtDatum.Text = DisplayText
                    txtDatum.Select(Position + CInt(IsRemoved), 0)
                ' For DropDown and its alias Numeric only the character filter applies, with no
                ' further shaping.
                Case eType.DropDown
                    cboEingabe.Text = DisplayText
                    cboEingabe.Select(Position + CInt(IsRemoved), 0)
            End Select

            IsOK = Not IsRemoved

        Catch ex As Exception
            IsOK = False
        End Try

        Return IsOK
    End Function

    'Daten aus der Datenbank übernehmen
    Private Sub FillDatasource()
        ' Loads the first result table of SelectSQL into _Datasource and binds it through
        ' FillData, but only while no source is set and both a connection and SQL exist.
        ' RefreshDesign calls it on each refresh of an editable combo, so the query runs once
        ' until the SelectSQL setter clears _Datasource again.
        Dim myDataset As New DataSet

        Try
            If _Datasource IsNot Nothing Then
                Exit Sub
            End If

            If _Connection Is Nothing Then
                Exit Sub
            End If

            If _SelectSQL = "" Then
                Exit Sub
            End If

            If TypeOf _Connection Is OleDbConnection Then
                Dim myOleDbconnection = CType(_Connection, OleDbConnection)
                ' A closed connection is opened here and stays open after the fill; a connection
                ' in any other state is used as it is.
                Select Case myOleDbconnection.State
                    Case ConnectionState.Closed
                        myOleDbconnection.Open()
                End Select
                Dim myOleDBCommand As New OleDbCommand(_SelectSQL, myOleDbconnection)
                Dim myOleDbDataAdapter As New OleDbDataAdapter
                myOleDbDataAdapter.SelectCommand = myOleDBCommand
                myOleDbDataAdapter.Fill(myDataset)
                myOleDbDataAdapter.Dispose()
            ElseIf TypeOf _Connection Is SqlClient.SqlConnection Then
                Dim mySQLDBConnection = CType(_Connection, SqlClient.SqlConnection)
                Select Case mySQLDBConnection.State
                    Case ConnectionState.Closed
                        mySQLDBConnection.Open()
                End Select
                Dim mySQLCommand As New SqlClient.SqlCommand(_SelectSQL, mySQLDBConnection)
                Dim mySQLDataAdapter As New SqlClient.SqlDataAdapter
                mySQLDataAdapter.SelectCommand = mySQLCommand
                mySQLDataAdapter.Fill(myDataset)
                mySQLDataAdapter.Dispose()
            End If
            ' With a connection of any other type no table was filled, so Tables(0) throws and the
            ' catch leaves _Datasource as Nothing.
            _Datasource = myDataset.Tables(0)
            FillData()
        Catch ex As Exception

        End Try
    End Sub

    'Nach Vorgabe die Werte anzeigen
    Private Sub SelectValue()
        ' Finds the entry whose value matches _Value, selects it and sets _DisplayText from it;
        ' bound rows are read through the ValueMember column, AddItem entries through TagText of
        ' their Tag. Both sides are trimmed, lower-cased and stripped of curly braces, so a value
        ' of "{AB-12}" matches a column holding "ab-12". With no match in a non-empty list, the
        ' display text falls back to _Value and the selection is cleared to -1.
        Dim iFound As Integer = -1                      'Ergebniss der Suche
        Dim drv As System.Data.DataRowView = Nothing    'Temporär
        Try
            _IsLoading = True
            If Not Me.cboEingabe.DataSource Is Nothing Then ' Datenbankgebunden
                For x As Integer = 0 To Me.cboEingabe.Items.Count - 1

                    drv = TryCast(Me.cboEingabe.Items.Item(x), System.Data.DataRowView)
                    If drv Is Nothing Then
                        Continue For
                    End If
                    If drv.Item(Me._ValueMember).ToString.Trim.ToLower.Replace("{", "").Replace("}", "") = _Value.Trim.ToLower.Replace("{", "").Replace("}", "") Then
                        _DisplayText = drv.Item(Me._DisplayMember).ToString
                        iFound = x
                        Exit For
                    End If
                Next
                If iFound = -1 Then
                    _DisplayText = _Value
                End If
            Else 'Interne Listenwerte
                If Me.cboEingabe.Items.Count > 0 Then
                    Dim lv As System.Windows.Forms.ListViewItem
                    For x As Integer = 0 To Me.cboEingabe.Items.Count - 1
                        lv = TryCast(Me.cboEingabe.Items.Item(x), System.Windows.Forms.ListViewItem)
                        If lv Is Nothing Then
                            Continue For
                        End If
                        If TagText(lv.Tag).Trim.ToLower.Replace("{", "").Replace("}", "") = _Value.Trim.ToLower.Replace("{", "").Replace("}", "") Then
                            _DisplayText = lv.Text
                            iFound = x
                            Exit For
                        End If
                    Next
                    If iFound = -1 Then
                        _DisplayText = _Value
                    End If
                End If
            End If
            ' iFound is -1 or a valid index here, so the selection becomes the match or is
            ' cleared; _IsLoading keeps this change away from SetNewSelectedValue.
            If Me.cboEingabe.Items.Count > iFound And iFound >= -1 Then
                Me.cboEingabe.SelectedIndex = iFound
            End If
        Catch ex As Exception

        Finally
            _IsLoading = False
        End Try


    End Sub

    ' Nach Änderung des Datenfeldes die Darstellung des Controls ändern
    Private Sub RefreshDesign(Optional ByVal SetValue As Boolean = False)
        ' Applies every display setting: shows the one editor the Type needs, pushes value,
        ' read-only state and colours into it, loads and selects combo data, then lays out label,
        ' editor and button. SetValue is True only from the Value setter and forces a read-only
        ' combo to look up its display text again. Called by most property setters and by the size
        ' handler, and wrapped in _IsRefreshDesign so its own resizing does not call it again.
        Dim Position As Point
        Dim LabelTemp As Point
        Dim Size As Size
        Dim MaxHeight As Integer = 0
        Dim TopPosition As Integer = 0
        Dim WidthOffset As Integer
        Try
            _IsRefreshDesign = True
            btnEingabe.Visible = _IsButtonVisible
            lblLabel.Visible = _IsLabelVisible
            Select Case _ButtonImage
                Case eButtonImage.Points
                    Me.btnEingabe.Values.Image = My.Resources._3Point
                Case eButtonImage.Hide
                    Me.btnEingabe.Values.Image = Nothing
            End Select
            Select Case _Type
                Case eType.Textbox
                    txtEingabe.Visible = True
                    txtDatum.Visible = False
                    cboEingabe.Visible = False

                    txtEingabe.ReadOnly = _IsReadOnly
                    txtEingabe.Multiline = _IsMultiLine
                    txtEingabe.Text = _Value
                    ' Read-only text is drawn black and editable text gray; each branch below
                    ' applies the same rule to its editor.
                    If (_IsReadOnly) Then
                        txtEingabe.ForeColor = Color.Black
                    Else
                        txtEingabe.ForeColor = Color.Gray
                    End If
                Case eType.Datum
                    txtEingabe.Visible = False
                    txtDatum.Visible = True
                    cboEingabe.Visible = False

                    txtDatum.ReadOnly = _IsReadOnly
                    txtDatum.Text = _Value
                    If (_IsReadOnly) Then
                        txtDatum.ForeColor = Color.Black
                    Else
                        txtDatum.ForeColor = Color.Gray
                    End If


                Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                    ' A read-only combo type is displayed through the plain text box, so the list
                    ' is neither shown nor opened; the data lookup runs only when the display text
                    ' is still missing for an existing value or a new value was just assigned.
                    If _IsReadOnly = True Then
                        'Aktualisierung des Displayed-Textes von einer komplexen Combo ausgehend
                        If _DisplayText.Trim = "" And Not _Value.Trim = "" Or SetValue = True Then
                            FillDatasource()
                            SelectValue()
                        End If
                        txtEingabe.Visible = True
                        txtDatum.Visible = False
                        cboEingabe.Visible = False
                        txtEingabe.ReadOnly = True
                        txtEingabe.Multiline = False
                        txtEingabe.Text = _DisplayText
                        If (_IsReadOnly) Then
                            txtEingabe.ForeColor = Color.Black
                        Else
                            txtEingabe.ForeColor = Color.Gray
                        End If
                    Else
                        ' An editable combo loads its data if needed and selects the entry
                        ' matching _Value before it is made visible.
                        FillDatasource()
                        Me.cboEingabe.Enabled = True
                        Me.cboEingabe.BackColor = Color.White
                        cboEingabe.Sorted = _IsSorted
                        SelectValue()
                        txtEingabe.Visible = False
                        txtDatum.Visible = False
                        cboEingabe.Visible = True
                        Select Case _Type
                            Case eType.DropDownList
                                cboEingabe.DropDownStyle = ComboBoxStyle.DropDownList
                            Case Else
                                cboEingabe.DropDownStyle = ComboBoxStyle.DropDown
                                ' For DropDown and DropDownListExt a value that matches no entry
                                ' is still shown as raw text in the editable box; the DropDownList
                                ' style cannot show text outside its list.
                                If cboEingabe.SelectedValue Is Nothing And cboEingabe.SelectedIndex = -1 Then
                                    cboEingabe.Text = _Value
                                End If
                        End Select
                        If (_IsReadOnly) Then
                            cboEingabe.ForeColor = Color.Black
                        Else
                            cboEingabe.ForeColor = Color.Gray
                        End If
                    End If
            End Select
            ' Height rule: combo types keep the control's height but at least 21 pixels,
            ' single-line text and date boxes are fixed at 21, and a multi-line text box keeps the
            ' height the control already has.
            MaxHeight = Me.Height
            Select Case _Type
                Case Is = eType.DropDown, eType.DropDownList, eType.DropDownListExt
                    If MaxHeight < 21 Then
                        MaxHeight = 21
                    End If
                Case Is = eType.Textbox, eType.Datum
                    If Not Me.IsMultiLine Then
                        MaxHeight = 21
                    End If
            End Select
            If Me.Height <> MaxHeight Then
                Me.Height = MaxHeight
            End If
            txtEingabe.Size = New System.Drawing.Size(txtEingabe.Width, MaxHeight)
            cboEingabe.Size = New System.Drawing.Size(cboEingabe.Width, MaxHeight)
            ' The button is 30 by 20 below a height of 21 and 30 by 21 otherwise; with the rule
            ' above only a multi-line box shorter than 21 gets the smaller button.
            If MaxHeight < 21 Then
                btnEingabe.Size = New System.Drawing.Size(30, 20)
            End If
            If MaxHeight > 20 Then
                btnEingabe.Size = New System.Drawing.Size(30, 21)
            End If
            ' Centres the label vertically but caps its top at 2 pixels; e.g. a height of 21 with
            ' a 13 pixel label gives 4, which is cut to 2.
            TopPosition = CInt(Me.Height - lblLabel.Height) / 2
            If TopPosition > 2 Then
                TopPosition = 2
            End If
            lblLabel.Location = New System.Drawing.Point(2, TopPosition)
            ' The editors start at LabelWidth while the label is visible and at 0 otherwise;
            ' WidthOffset collects the width taken from them, here the label plus one pixel.
            If _IsLabelVisible = True Then
                LabelTemp = New Point(LabelWidth, 0)
                WidthOffset = LabelWidth + 1
            Else
                LabelTemp = New Point(0, 0)
                WidthOffset = 1
            End If
            If _IsLabelBold Then
                lblLabel.Font = New Drawing.Font(lblLabel.Font.FontFamily, lblLabel.Font.Size, FontStyle.Bold)
            Else
                lblLabel.Font = New Drawing.Font(lblLabel.Font.FontFamily, lblLabel.Font.Size, FontStyle.Regular)
            End If
            ' The button adds its width plus 5 pixels, and its X comes out as Width minus button
            ' width minus 1 in both branches; e.g. Width 300, LabelWidth 120, button 30 give
            ' WidthOffset 156, the button at 269 and the editors 144 pixels wide from 120. The
            ' one-argument Point constructor takes X from the low 16 bits and Y from the high 16
            ' bits, so for these small sums Y is 0.
            If _IsButtonVisible Then
                WidthOffset = WidthOffset + btnEingabe.Width + 5
                If _IsLabelVisible Then
                    Position = New Point(LabelWidth + Me.Width - WidthOffset + 5)
                Else
                    Position = New Point(0 + Me.Width - WidthOffset + 5)
                End If
                btnEingabe.Location = Position
            End If
            ' All three editors get the same place and size, so whichever one is visible fills the
            ' same space.
            Size = New System.Drawing.Size(Me.Width - WidthOffset, Me.Height)
            txtEingabe.Location = LabelTemp
            txtEingabe.Size = Size
            txtDatum.Location = LabelTemp
            txtDatum.Size = Size
            cboEingabe.Location = LabelTemp
            cboEingabe.Size = Size
            btnEingabe.TabStop = _ButtonTabStop
        Catch ex As Exception
        Finally
            _IsRefreshDesign = False
        End Try

    End Sub


    ''' <summary>
    ''' A read-only combo closes its list the moment it opens. Otherwise the list is widened to fit
    ''' its longest entry and autocomplete is turned off while it is open, to be restored from
    ''' _AutoCompleteMode by SelectedValueChanged or the Enter and Escape keys.
    ''' </summary>
    Private Sub AdjustWidthComboBox_DropDown(sender As Object, e As System.EventArgs) Handles cboEingabe.DropDown
        If _IsReadOnly Then
            Me.cboEingabe.DroppedDown = False
        Else
            AdjustWidthComboBox(sender, e)
            Me.cboEingabe.AutoCompleteMode = Windows.Forms.AutoCompleteMode.None
        End If
    End Sub

    ''' <summary>
    ''' The text boxes select all only when focus arrived with no mouse button held, so a click can
    ''' still place the caret where it lands; after such a selection _HasFocus suppresses both the
    ''' selection and GotFocusEx on further GotFocus events until LostFocus or Leave.
    ''' </summary>
    Private Sub txtEingabe_GotFocus(sender As Object, e As System.EventArgs) Handles txtEingabe.GotFocus
        SetBackColor()
        If _HasFocus = True Then
            Exit Sub
        End If

        If Me._SelectOnFocus Then
            _HasFocus = False
            If Control.MouseButtons = 0 Then
                Me.txtEingabe.SelectAll()
                _HasFocus = True
            End If
        End If
        RaiseEvent GotFocusEx(Me)
    End Sub


    ''' <summary>
    ''' Same focus rule as the plain text box, applied to the date box.
    ''' </summary>
    Private Sub txtDatum_GotFocus(sender As Object, e As System.EventArgs) Handles txtDatum.GotFocus
        SetBackColor()
        If _HasFocus = True Then
            Exit Sub
        End If

        If Me._SelectOnFocus Then
            _HasFocus = False
            If Control.MouseButtons = 0 Then
                Me.txtDatum.SelectAll()
                _HasFocus = True
            End If
        End If
        RaiseEvent GotFocusEx(Me)
    End Sub


    ''' <summary>
    ''' Unlike the text boxes, the combo does not check _HasFocus first, so it selects its text and
    ''' raises GotFocusEx on every keyboard focus.
    ''' </summary>
    Private Sub cboEingabe_GotFocus(sender As Object, e As System.EventArgs) Handles cboEingabe.GotFocus
        SetBackColor()
        If Me._SelectOnFocus Then
            _HasFocus = False
            If Control.MouseButtons = 0 Then
                Me.cboEingabe.SelectAll()
                _HasFocus = True
            End If
        End If
        RaiseEvent GotFocusEx(Me)
    End Sub

    ''' <summary>
    ''' Any size or style change of the control or its editors lays the control out again, except
    ''' while data is loading or RefreshDesign itself is running.
    ''' </summary>
    Private Sub Form_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged, cboEingabe.SizeChanged, txtEingabe.SizeChanged, txtDatum.SizeChanged, cboEingabe.StyleChanged, txtDatum.StyleChanged, txtEingabe.StyleChanged
        If _IsLoading Then Exit Sub
        If _IsRefreshDesign Then Exit Sub
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' One handler for all three editors: it acts only when the sender is the editor the current
    ''' Type shows, filters the text through CheckText where that applies and moves a changed text
    ''' into _Value, _LastValue and _ValueBack before raising ValueChanged. Changes made under
    ''' _IsLoading are ignored.
    ''' </summary>
    Private Sub txtEingabe_TextChanged(sender As Object, e As System.EventArgs) Handles cboEingabe.TextChanged, txtEingabe.TextChanged, txtDatum.TextChanged
        Try
            If _IsLoading Then
                Exit Sub
            End If
            With Me
                Select Case .Type
                    Case eType.Textbox
                        If sender Is Me.txtEingabe Then
                            ' When CheckText strips characters it returns False and this pass
                            ' ends; the cleaned text it wrote back raises TextChanged again and is
                            ' taken as the value on that pass.
                            If CheckText() Then
                                If Not Me._ValueBack.Trim = Me.txtEingabe.Text.Trim Then
                                    _LastValue = _Value

                                    _Value = Me.txtEingabe.Text.Trim
                                    _ValueBack = _Value.Trim
                                    RaiseEvent ValueChanged(Me)
                                End If
                            End If
                        End If
                    Case eType.Datum
                        If sender Is Me.txtDatum Then
                            ' The date mask in CheckText runs only when the text grew past the
                            ' last reported value, i.e. while typing forward; e.g. "12." to "12.0"
                            ' is masked, while deleting back from "12.0" to "12." takes the text
                            ' as it is.
                            If Me._ValueBack.Length < Me.txtDatum.Text.Trim.Length Then
                                ' A text of only dots and spaces is accepted too, so the empty
                                ' mask can become the value even when CheckText stripped its
                                ' spaces.
                                If CheckText() Or Me.txtDatum.Text.Replace(".", "").Trim = "" Then
                                    If Not Me._ValueBack.Trim = Me.txtDatum.Text.Trim Then
                                        _LastValue = _Value

                                        _Value = Me.txtDatum.Text.Trim
                                        _ValueBack = _Value.Trim
                                        RaiseEvent ValueChanged(Me)
                                    End If
                                End If
                            Else
                                If Not Me._ValueBack.Trim = Me.txtDatum.Text.Trim Then
                                    _LastValue = _Value

                                    _Value = Me.txtDatum.Text.Trim
                                    _ValueBack = _Value.Trim
                                    RaiseEvent ValueChanged(Me)
                                End If
                            End If

                        End If
                    ' Takes the value from the selected ListViewItem's Tag, then from the selected
                    ' row's ValueMember column, and finally from the typed text; the first of
                    ' these that differs from _ValueBack is taken and ends the Select.
                    Case eType.DropDown
                        If sender Is Me.cboEingabe Then
                            If CheckText() Then
                                If Not Me.cboEingabe.SelectedItem Is Nothing Then

                                    Dim itm As System.Windows.Forms.ListViewItem
                                    itm = TryCast(Me.cboEingabe.SelectedItem, System.Windows.Forms.ListViewItem)
                                    If Not itm Is Nothing Then
                                        If Not Me._ValueBack.Trim = TagText(itm.Tag).Trim Then
                                            _LastValue = _Value

                                            _Value = TagText(itm.Tag)
                                            _ValueBack = _Value.Trim
                                            RaiseEvent ValueChanged(Me)
                                            Exit Select
                                        End If
                                    End If

                                    Dim drv As System.Data.DataRowView
                                    drv = TryCast(Me.cboEingabe.SelectedItem, System.Data.DataRowView)
                                    If Not drv Is Nothing Then
                                        If Not Me._ValueBack.Trim = drv.Item(_ValueMember).ToString.Trim Then
                                            _LastValue = _Value

                                            _Value = drv.Item(_ValueMember).ToString.Trim
                                            _ValueBack = _Value.Trim
                                            RaiseEvent ValueChanged(Me)
                                            Exit Select
                                        End If
                                    End If

                                End If
                                ' Hier Erkennung endlich erfolgreich
                                If Not Me._ValueBack.Trim = Me.cboEingabe.Text.Trim Then
                                    _LastValue = _Value

                                    _Value = Me.cboEingabe.Text.Trim
                                    _ValueBack = _Value.Trim
                                    RaiseEvent ValueChanged(Me)
                                End If
                            End If
                        End If
                    ' List-only types take their value through SelectedValueChanged,
                    ' DropDownClosed, the Enter key and Validating instead of through text
                    ' changes.
                    Case eType.DropDownList, eType.DropDownListExt
                        'Browse only
                End Select
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The button first asks FileDialog handlers whether to show a dialog; when none sets Cancel to
    ''' False, ButtonClick is raised instead. Otherwise an empty filter and title get defaults, the
    ''' dialog starts from the folder and name of the preset path, and the path the user confirms
    ''' goes to Value, which raises ValueChanged when it differs in more than case. Leaving
    ''' DialogType at 0 shows no dialog and assigns the preset path directly.
    ''' </summary>
    Private Sub btnEingabe_FileDialog(sender As Object, e As System.EventArgs) Handles btnEingabe.Click
        Dim Cancel As Boolean = True
        Dim Dialog As System.Windows.Forms.DialogResult
        Dim DialogType As EingabeStyle.eDialogType
        Dim DialogText As String = ""
        Dim DialogFilter As String = "Alle Dateien|*.*"
        Dim DialogFilterIndex As Integer = 1
        Dim DialogTitle As String = ""
        Try
            RaiseEvent FileDialog(Cancel, DialogType, DialogTitle, DialogFilter, DialogFilterIndex, DialogText)
            If Cancel Then
                RaiseEvent ButtonClick(Me)
                Exit Sub
            End If

            If DialogFilter = "" Then
                DialogFilter = "Alle Dateien|*.*"
                DialogFilterIndex = 1
            End If

            ' Filter indexes of the file dialogs are 1-based, so 0 or negative values are raised
            ' to 1.
            If DialogFilterIndex <= 1 Then
                DialogFilterIndex = 1
            End If

            If DialogTitle = "" Then
                Select Case DialogType
                    Case EingabeStyle.eDialogType.FolderBrowserDialog
                        DialogTitle = "Verzeichnis wählen"
                    Case EingabeStyle.eDialogType.OpenFileDialog
                        DialogTitle = "Datei öffnen..."
                    Case EingabeStyle.eDialogType.OpenSaveDialog
                        DialogTitle = "Datei speichern..."
                End Select
            End If

            Select Case DialogType
                Case EingabeStyle.eDialogType.FolderBrowserDialog
                    Dim myOpenFileDialog As New System.Windows.Forms.FolderBrowserDialog
                    With myOpenFileDialog
                        .Description = DialogTitle
                        .ShowNewFolderButton = True

                        ' The preset path is read as a file path, so a folder path starts the
                        ' browser in its parent unless it ends with a separator; e.g.
                        ' "C:\Data\Old" starts in "C:\Data".
                        If Not DialogText.Trim = "" Then
                            Dim FI As New System.IO.FileInfo(DialogText)
                            If System.IO.Directory.Exists(FI.DirectoryName) Then
                                .SelectedPath = FI.DirectoryName
                            End If
                        End If


                        'Verzeichnis wählen
                        Dialog = .ShowDialog(Me)
                        If Dialog <> System.Windows.Forms.DialogResult.OK Then
                            Exit Sub
                        End If
                        DialogText = .SelectedPath
                    End With

                Case EingabeStyle.eDialogType.OpenFileDialog
                    Dim myOpenFileDialog As New System.Windows.Forms.OpenFileDialog
                    With myOpenFileDialog

                        If Not DialogText.Trim = "" Then
                            Dim FI As New System.IO.FileInfo(DialogText)
                            If System.IO.Directory.Exists(FI.DirectoryName) Then
                                .InitialDirectory = FI.DirectoryName
                            End If
                            ' The file name from the preset path is proposed even when its folder
                            ' does not exist.
                            .FileName = FI.Name
                        End If
                        .Filter = DialogFilter
                        .FilterIndex = DialogFilterIndex
                        .Title = DialogTitle
                        .CheckPathExists = True
                        .RestoreDirectory = True

                        'Datei laden
                        Dialog = .ShowDialog(Me)
                        If Dialog <> System.Windows.Forms.DialogResult.OK Then
                            Exit Sub
                        End If
                        DialogText = .FileName
                        If DialogText = "" Then
                            Exit Sub
                        End If
                    End With
                Case EingabeStyle.eDialogType.OpenSaveDialog
                    Dim myOpenFileDialog As New System.Windows.Forms.SaveFileDialog
                    With myOpenFileDialog
                        .InitialDirectory = ""

                        If Not DialogText.Trim = "" Then
                            Dim FI As New System.IO.FileInfo(DialogText)
                            If System.IO.Directory.Exists(FI.DirectoryName) Then
                                .InitialDirectory = FI.DirectoryName
                            End If
                            .FileName = FI.Name
                        End If
                        .Filter = DialogFilter
                        .FilterIndex = DialogFilterIndex
                        .Title = DialogTitle
                        .CheckPathExists = True
                        .RestoreDirectory = True

                        'Datei speichern
                        Dialog = .ShowDialog(Me)
                        If Dialog <> System.Windows.Forms.DialogResult.OK Then
                            Exit Sub
                        End If
                        DialogText = .FileName
                        If DialogText = "" Then
                            Exit Sub
                        End If
                    End With
            End Select
            ' Reached only after a confirmed dialog, or directly when no dialog type matched.
            Value = DialogText
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Widens the drop-down list of the combo passed as sender to its widest entry; other senders
    ''' are ignored. It starts from the current DropDownWidth, so this method only grows the list,
    ''' and adds the scroll bar width when there are more entries than MaxDropDownItems. Example:
    ''' widest text 180 pixels, 12 entries, MaxDropDownItems 8 and a 17 pixel scroll bar give 197,
    ''' replacing a width of 150.
    ''' </summary>
    Public Sub AdjustWidthComboBox(sender As Object, e As System.EventArgs)
        ' Make sure the sender object actually is a combobox

        Dim senderComboBox As System.Windows.Forms.ComboBox = TryCast(sender, System.Windows.Forms.ComboBox)

        If senderComboBox Is Nothing Then
            Return
        End If

        Try
            ' Der Maximalwert, der für die Breite verwendet werden kann
            Dim MaxWidth As Integer = senderComboBox.DropDownWidth
            ' Graphics-Objekt für die Messung
            Using g As Graphics = senderComboBox.CreateGraphics()
            ' Aktuelle Schriftart der ComboBox
            Dim f As Font = senderComboBox.Font

            ' Falls eine Bildlaufleiste vorhanden ist 
            Dim vertScrollBarWidth As Integer = If(senderComboBox.Items.Count > senderComboBox.MaxDropDownItems, System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 0)

            ' Nun muss ermittelt werden welches Elemente am breitesten ist 
            Dim newWidth As Integer
            Dim temp As Object
            Dim t As System.Windows.Forms.ListViewItem
            Dim xdr As System.Data.DataRowView

            ' AddItem entries are measured by Text and bound rows by their DisplayMember column;
            ' an entry of another kind leaves newWidth at the previous entry's width.
            For Each temp In senderComboBox.Items
                t = TryCast(temp, System.Windows.Forms.ListViewItem)
                If Not t Is Nothing Then
                    newWidth = CInt(g.MeasureString(t.Text, f).Width) + vertScrollBarWidth
                Else
                    xdr = TryCast(temp, System.Data.DataRowView)
                    If Not xdr Is Nothing Then
                        newWidth = CInt(g.MeasureString(xdr.Item(senderComboBox.DisplayMember).ToString, f).Width) + vertScrollBarWidth
                    End If
                End If
                If MaxWidth < newWidth Then
                    MaxWidth = newWidth
                End If
            Next
            End Using

            senderComboBox.DropDownWidth = MaxWidth
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Commits a user selection through SetNewSelectedValue and, once the list is closed, restores
    ''' the autocomplete mode the drop-down handler switched off.
    ''' </summary>
    Private Sub cboEingabe_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboEingabe.SelectedValueChanged
        If _IsLoading Then Exit Sub
        SetNewSelectedValue()
        If Me.cboEingabe.DroppedDown = False Then
            Me.cboEingabe.AutoCompleteMode = Me._AutoCompleteMode
        End If
    End Sub

    ''' <summary>
    ''' Wert eines Eintrags als Text: ein Enum-Wert gibt seine Zahl (CStr), nicht seinen Namen
    ''' </summary>
    Private Shared Function TagText(Tag As Object) As String
        ' SelectValue and the change handlers compare against this text, so an entry tagged with
        ' an enum member of value 3 matches a Value of "3".
        Return If(TypeOf Tag Is [Enum], CStr(Tag), Tag.ToString())
    End Function

    ''' <summary>
    ''' Commits the combo's current state into _Value and _DisplayText and raises ValueChanged when
    ''' the value differs from _ValueBack; does nothing while the list is open. Typed text with no
    ''' selected entry becomes a new entry: a ListViewItem in an unbound combo, or, for a bound
    ''' DropDown, a new row in the bound DataTable whose display and value columns both hold the
    ''' text, after which SelectValue selects it. _LastValue is not touched here.
    ''' </summary>
    Private Sub SetNewSelectedValue()
        Try
            If Me.cboEingabe.DroppedDown Then Exit Sub
            If Me.cboEingabe.DataSource Is Nothing Then
                If Not Me.cboEingabe.SelectedItem Is Nothing Then
                    Dim itm As System.Windows.Forms.ListViewItem = TryCast(Me.cboEingabe.SelectedItem, System.Windows.Forms.ListViewItem)
                    _Value = TagText(itm.Tag)
                    _DisplayText = itm.Text
                Else
                    _Value = Me.cboEingabe.Text.Trim()
                    _DisplayText = Me.cboEingabe.Text.Trim()
                    _IsLoading = True
                    Dim itm As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(_DisplayText)
                    itm.Tag = _Value
                    ' The new entry is not added to _DistinctValuesList or the autocomplete
                    ' source, unlike entries from AddItem.
                    Me.cboEingabe.Items.Add(itm)
                    Me.cboEingabe.DisplayMember = "Text"
                    Me.cboEingabe.ValueMember = "Tag"
                    SelectValue()
                End If
            Else
                If Not Me.cboEingabe.SelectedItem Is Nothing Then
                    Dim drv As System.Data.DataRowView
                    drv = TryCast(Me.cboEingabe.SelectedItem, System.Data.DataRowView)
                    _Value = drv.Item(Me._ValueMember).ToString
                    _DisplayText = drv.Item(Me._DisplayMember).ToString
                Else
                    ' Only DropDown adds rows to the table; a bound DropDownList or
                    ' DropDownListExt with nothing selected keeps its old _Value.
                    If _Type = eType.DropDown Then
                        _Value = Me.cboEingabe.Text.Trim()
                        _DisplayText = Me.cboEingabe.Text.Trim()
                        _IsLoading = True
                        Dim dt As System.Data.DataTable = TryCast(Me._BindingSource.DataSource, System.Data.DataTable)
                        Dim dr As System.Data.DataRow
                        dr = dt.Rows.Add()
                        With dr
                            .Item(Me._DisplayMember) = _DisplayText
                            .Item(Me._ValueMember) = _Value
                        End With
                        ' Rebinding with an empty filter and the sort reapplied puts the new row
                        ' in its sorted place before SelectValue looks for it.
                        Me._BindingSource.DataSource = dt
                        Me._BindingSource.Filter = ""
                        If Me._IsSorted = True Then
                            Me._BindingSource.Sort = Me.DisplayMember
                        End If
                        Me.cboEingabe.DataSource = Me._BindingSource
                        SelectValue()
                    End If
                End If
            End If
            ' Compared after trimming, so a change in surrounding spaces alone raises no event.
            If Not Me._ValueBack.Trim = _Value.Trim Then
                Me._ValueBack = Me.Value
                RaiseEvent ValueChanged(Me)
            End If
        Catch ex As Exception
        Finally
            _IsLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Custom autocomplete source built from AddItem texts; Clear empties it.
    ''' </summary>
    Dim _AutoCompleteSource As New System.Windows.Forms.AutoCompleteStringCollection

    ''' <summary>
    ''' Used by the UseFirst check mode: selects the first entry, in list order, whose shown text
    ''' starts with Value ignoring case, or else the very first entry; e.g. "ap" against Banana,
    ''' Apple, Apricot picks Apple. It writes _Value directly and calls SelectValue, so ValueChanged
    ''' comes later from the SetNewSelectedValue call in the Validating handler. For AddItem lists
    ''' the entry's Text, not its Tag, becomes _Value, and an empty list ends in the exception from
    ''' Items(0), which is swallowed.
    ''' </summary>
    Private Sub SelectFirstItem(Value As String)

        Try
            If Me.cboEingabe.DataSource Is Nothing Then
                Dim itm As System.Windows.Forms.ListViewItem
                For Each elem In Me.cboEingabe.Items
                    itm = elem
                    If itm.Text.ToString.ToLower.StartsWith(Value.Trim().ToLower()) Then
                        _Value = itm.Text
                        SelectValue()
                        Exit Sub
                    End If
                Next
            Else
                Dim drv As System.Data.DataRowView
                For Each elem In Me.cboEingabe.Items
                    drv = elem
                    If drv.Item(Me._DisplayMember).ToString.ToLower.StartsWith(Value.Trim().ToLower()) Then
                        _Value = drv.Item(Me._ValueMember)
                        SelectValue()
                        Exit Sub
                    End If
                Next
            End If

            ' Kompletten Suchdurchgang gescheitert
            If Me.cboEingabe.DataSource Is Nothing Then
                Dim itm As System.Windows.Forms.ListViewItem
                itm = Me.cboEingabe.Items(0)
                _Value = itm.Text
                SelectValue()
            Else
                Dim drv As System.Data.DataRowView
                drv = Me.cboEingabe.Items(0)
                _Value = drv.Item(Me._ValueMember)
                SelectValue()
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Checks, on leaving the combo, whether its text names an existing entry. Textbox ends at
    ''' once, DropDown without IsCheckForListItems commits the typed text straight away, and empty
    ''' text in an empty list is accepted as it is. Otherwise the text is compared without case and
    ''' surrounding spaces to the shown text of every entry, and an unmatched text is handled by
    ''' CheckListItemsMode before SetNewSelectedValue commits the result.
    ''' </summary>
    Private Sub cboEingabe_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cboEingabe.Validating
        Dim ok As Boolean = False
        Dim IsCanceled As Boolean = True

        Select Case Me._Type
            Case eType.Textbox
                Exit Sub
            Case eType.DropDown
                If Not _IsCheckForListItems Then
                    Me.SetNewSelectedValue()
                    Exit Sub
                End If
        End Select

        If Me.cboEingabe.Items.Count = 0 And Me.cboEingabe.Text.Trim = "" Then
            Exit Sub
        End If

        Try
            If Me.cboEingabe.DataSource Is Nothing Then
                Dim itm As System.Windows.Forms.ListViewItem
                For Each elem In Me.cboEingabe.Items
                    itm = elem
                    If itm.Text.ToString.Trim.ToLower = Me.cboEingabe.Text.Trim.ToLower Then
                        ok = True
                        Exit For
                    End If
                Next
            Else
                Dim drv As System.Data.DataRowView
                For Each elem In Me.cboEingabe.Items
                    drv = elem
                    If drv.Item(Me._DisplayMember).ToString.Trim.ToLower = Me.cboEingabe.Text.Trim.ToLower Then
                        ok = True
                        Exit For
                    End If
                Next
            End If

            ' Compare Items count but not found...
            If ok = False Then
                Select Case Me._CheckListItemsMode
                    Case eCheckListItemsMode.CancelEvent
                        ' IsCanceled starts True, so unless a handler clears it the focus stays in
                        ' the combo and nothing is committed; a handler that sets it False lets
                        ' the unmatched text through to SetNewSelectedValue.
                        RaiseEvent ItemNotInList(Me, IsCanceled)
                        e.Cancel = IsCanceled
                        If IsCanceled Then
                            Exit Sub
                        End If
                    Case eCheckListItemsMode.UseFirst
                        Me.SelectFirstItem(Me.cboEingabe.Text.Trim.ToLower())
                End Select
            End If
            Me.SetNewSelectedValue()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sucht nach dem Text und übernimmt ihn als neuen Filter
    ''' </summary>
    ''' <param name="FilterText">Filtertext</param>
    ''' <param name="SetLastItemAktive">Wenn True, dann auf den letzten Treffer gehen, sonst auf den ersten</param>
    Private Sub SetNewComboFilter(ByVal FilterText As String, ByVal SetLastItemAktive As Boolean)
        ' Narrows a bound combo to the rows matching FilterText through the BindingSource filter
        ' built by GetFilterText, driven by DropDownListExt typing. A filter with no hits is
        ' removed again, and so is one with a single hit whose shown text equals FilterText, so a
        ' complete entry brings back the full list. The typed text is then restored with the caret
        ' at its end, and with exactly one row left the list is closed.
        Dim drv As System.Data.DataRowView
        Try
            If Me._BindingSource Is Nothing Then
                Exit Sub
            End If
            If Me._BindingSource.DataSource Is Nothing Then
                Exit Sub
            End If
            If Me._BindingSource.Count = 0 Then
                Exit Sub
            End If

            _IsLoading = True
            Me._BindingSource.Filter = GetFilterText(FilterText)
            Select Case Me._BindingSource.Count
                Case Is = 0
                    Me._BindingSource.Filter = ""
                Case Is = 1
                    drv = TryCast(Me._BindingSource.Item(0), System.Data.DataRowView)
                    If Not drv Is Nothing Then
                        If drv.Item(Me._DisplayMember).ToString.Trim.ToLower = FilterText.ToLower.Trim Then
                            Me._BindingSource.Filter = ""
                        End If
                    Else
                        Me._BindingSource.Filter = ""
                    End If
            End Select

            If _IsSorted = True Then
                Me._BindingSource.Sort = Me.DisplayMember
            End If
            Me.cboEingabe.SuspendLayout()
            Select Case Me._BindingSource.Count
                Case Is = 1
                    Me.cboEingabe.Text = FilterText
                    Me.cboEingabe.DroppedDown = False
                    Me.cboEingabe.SelectionStart = Me.cboEingabe.Text.Length
                    Me.cboEingabe.SelectionLength = 0
                Case Is < 20
                    Me.cboEingabe.Text = FilterText
                    Me.cboEingabe.SelectionStart = Me.cboEingabe.Text.Length
                    Me.cboEingabe.SelectionLength = 0
                Case Else
                    Me.cboEingabe.Text = FilterText
                    Me.cboEingabe.SelectionStart = Me.cboEingabe.Text.Length
                    Me.cboEingabe.SelectionLength = 0
            End Select
        Catch ex As Exception

        Finally
            Me.cboEingabe.ResumeLayout()
            _IsLoading = False

        End Try
    End Sub


    ''' <summary>
    ''' Prüft, ob Col vom Datentyp Numeric ist
    ''' </summary>
    ''' <param name="oColumn">Prüft Datensäule</param>
    ''' <returns>True, wenn der Typ Numeric ist</returns>
    Private Function IsColNumeric(ByVal oColumn As System.Data.DataColumn) As Boolean
        ' Matches the column's type name against the integer, floating-point and Decimal types, so
        ' GetFilterText compares such columns with = instead of LIKE; a Nothing column counts as
        ' not numeric.
        If oColumn Is Nothing Then
            Return False
        End If
        Select Case oColumn.DataType.ToString
            Case GetType(Byte).ToString : Return True
            Case GetType(Decimal).ToString : Return True
            Case GetType(Double).ToString : Return True
            Case GetType(Int16).ToString : Return True
            Case GetType(Int32).ToString : Return True
            Case GetType(Int64).ToString : Return True
            Case GetType(SByte).ToString : Return True
            Case GetType(Single).ToString : Return True
            Case GetType(UInt16).ToString : Return True
            Case GetType(UInt32).ToString : Return True
            Case GetType(UInt64).ToString : Return True
            Case Else : Return False
        End Select
    End Function

    'Text markieren
    Public Sub SelectText(ByVal Start As Integer, ByVal Length As Integer)
        ' Applied to both text boxes whatever the Type, while the combo's selection is not
        ' changed.
        Me.txtEingabe.Select(Start, Length)
        Me.txtDatum.Select(Start, Length)
    End Sub

    'Text für einen Filterausdruck maskieren
    Private Function EscapeFilterValue(ByVal FilterValue As String, ByVal IsLike As Boolean) As String
        ' Makes a value fit inside a quoted DataView filter: single quotes are doubled, and for
        ' LIKE the characters [, ], * and % are wrapped in brackets so they match literally; e.g.
        ' "it's 50%" becomes "it''s 50[%]" for LIKE.
        Dim Result As New StringBuilder
        For Each c As Char In FilterValue
            Select Case c
                Case "'"c
                    Result.Append("''")
                Case "["c, "]"c, "*"c, "%"c
                    If IsLike Then
                        Result.Append("[").Append(c).Append("]")
                    Else
                        Result.Append(c)
                    End If
                Case Else
                    Result.Append(c)
            End Select
        Next
        Return Result.ToString()
    End Function

    'Filter für Suche anlegen 
    Private Function GetFilterText(ByVal FilterText As String) As String
        ' Builds one DataView filter that ORs a condition per column of the bound table: numeric
        ' columns compare with = only when FilterText is numeric, Boolean columns only for the
        ' recognised words, Guid columns only for 36 character text, and every other column uses
        ' LIKE with wildcards on both sides. Example with an Int32 Id and a String Name: "12"
        ' gives "[Id] = 12 OR [Name] LIKE '%12%'", while "ab" gives "[Name] LIKE '%ab%'". Returns
        ' an empty string, meaning no filter, for a missing or empty table, when no column
        ' applies, or on error.
        Dim TmpString As New StringBuilder
        Dim Text As String

        Try
            ' Alle StringSpalten nach FilterText-Strings durchsuchen 
            Dim dt As System.Data.DataTable = TryCast(Me._BindingSource.DataSource, System.Data.DataTable)
            If dt Is Nothing Then
                Return ""
            End If
            If dt.Rows.Count = 0 Then
                Return ""
            End If
            For i As Integer = 0 To dt.Columns.Count - 1

                If IsColNumeric(dt.Columns(i)) Then
                    If IsNumeric(FilterText) Then
                        If TmpString.ToString() = "" Then
                            ' Numeric text goes in unquoted, exactly as IsNumeric accepted it.
                            TmpString.Append("[" & dt.Columns(i).ColumnName & "] = " & FilterText)
                        Else
                            TmpString.Append(" OR [" & dt.Columns(i).ColumnName & "] = " & FilterText)
                        End If
                    End If
                Else
                    If dt.Columns(i).DataType.ToString = GetType(Boolean).ToString Then
                        ' The first three words map to 1 and the last three to 0, compared
                        ' lower-cased and trimmed; any other text adds nothing for a Boolean
                        ' column.
                        Select Case FilterText.ToLower.Trim
                            Case Is = "ja"
                                Text = "1"
                            Case Is = "true"
                                Text = "1"
                            Case Is = "wahr"
                                Text = "1"
                            Case Is = "nein"
                                Text = "0"
                            Case Is = "false"
                                Text = "0"
                            Case Is = "falsch"
                                Text = "0"
                            Case Else
                                Text = ""
                        End Select
                        If Text <> "" Then
                            If TmpString.ToString() = "" Then
                                TmpString.Append("[" & dt.Columns(i).ColumnName & "] = " & Text)
                            Else
                                TmpString.Append(" OR [" & dt.Columns(i).ColumnName & "] = " & Text)
                            End If
                        End If
                    Else
                        If dt.Columns(i).DataType.ToString = GetType(System.Guid).ToString Then
                            'Suche nach GUID'
                            If FilterText.Trim.Length = 36 Then
                                If TmpString.ToString() = "" Then
                                    TmpString.Append("[" & dt.Columns(i).ColumnName & "] = '" & EscapeFilterValue(FilterText, False) & "'")
                                Else
                                    TmpString.Append(" OR [" & dt.Columns(i).ColumnName & "] = '" & EscapeFilterValue(FilterText, False) & "'")
                                End If
                            End If
                        Else
                            If TmpString.ToString() = "" Then
                                TmpString.Append("[" & dt.Columns(i).ColumnName & "] LIKE '%" & EscapeFilterValue(FilterText, True) & "%'")
                            Else
                                TmpString.Append(" OR [" & dt.Columns(i).ColumnName & "] LIKE '%" & EscapeFilterValue(FilterText, True) & "%'")
                            End If
                        End If
                    End If
                End If
            Next

            Return TmpString.ToString()
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' For DropDown and DropDownList, Enter commits the entry and Escape returns the selection to
    ''' the value held before the key; both restore autocomplete. For DropDownListExt, letters and
    ''' Back or Delete refilter the list with the current text, using the text KeyDown saved in Tag
    ''' to see whether it grew.
    ''' </summary>
    Private Sub cboEingabe_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboEingabe.KeyUp
        Dim Filter As Boolean = False
        Dim CurrentText As String
        Try
            Select Case Me._Type
                Case eType.DropDown, eType.DropDownList
                    Select Case e.KeyCode
                        Case Is = System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.Return
                            If Me.cboEingabe.DroppedDown Then
                                Me.cboEingabe.DroppedDown = False
                            End If
                            SetNewSelectedValue()
                            Me.cboEingabe.AutoCompleteMode = Me._AutoCompleteMode
                        Case System.Windows.Forms.Keys.Escape
                            ' The value is captured before the list is closed because closing a
                            ' DropDownList runs DropDownClosed, which commits the highlighted
                            ' entry; restoring it afterwards and calling SelectValue puts the old
                            ' entry back.
                            CurrentText = Me._Value

                            If Me.cboEingabe.DroppedDown Then
                                Me.cboEingabe.DroppedDown = False
                            End If
                            _Value = CurrentText
                            Me.SelectValue()
                            Me.cboEingabe.AutoCompleteMode = Me._AutoCompleteMode
                    End Select
                Case eType.DropDownListExt
                    CurrentText = Me.cboEingabe.Text
                    If CurrentText.Length > Me.cboEingabe.Tag.ToString.Length Then
                        Filter = True
                    End If

                    ' Only letter keys and the two delete keys refilter; digits and other
                    ' characters do not.
                    Select Case e.KeyCode
                        Case System.Windows.Forms.Keys.A To System.Windows.Forms.Keys.Z
                            SetNewComboFilter(CurrentText, Filter)
                        Case System.Windows.Forms.Keys.Back, System.Windows.Forms.Keys.Delete
                            SetNewComboFilter(CurrentText, Filter)
                        Case System.Windows.Forms.Keys.Enter, System.Windows.Forms.Keys.Return
                            If Me.cboEingabe.DroppedDown Then
                                Me.cboEingabe.DroppedDown = False
                            End If
                    End Select
            End Select

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' For DropDownListExt a closing list drops the typing filter so every row is back, and shows
    ''' the chosen row's text with the caret at its end; DropDownList commits the selection here.
    ''' </summary>
    Private Sub cboEingabe_DropDownClosed(sender As Object, e As System.EventArgs) Handles cboEingabe.DropDownClosed
        Dim drv As System.Data.DataRowView
        Try
            Select Case Me._Type
                Case eType.DropDownListExt
                    drv = TryCast(Me.cboEingabe.SelectedItem, System.Data.DataRowView)
                    If drv Is Nothing Then
                        Exit Sub
                    End If
                    Me._BindingSource.Filter = ""
                    Me.cboEingabe.Text = drv.Item(Me._DisplayMember)
                    Me.cboEingabe.SelectionStart = Me.cboEingabe.Text.Length
                    Me.cboEingabe.SelectionLength = 0
                Case eType.DropDownList
                    SetNewSelectedValue()
            End Select
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' View between a bound DataTable and the combo; FillData, SetNewSelectedValue and
    ''' SetNewComboFilter set its source, filter and sort, and GetFilterText reads the table back
    ''' from it.
    ''' </summary>
    Private _BindingSource As New System.Windows.Forms.BindingSource

    ''' <summary>
    ''' True when an entry's shown text starts with sText, ignoring case and spaces around sText;
    ''' empty input and any casting error give False. The KeyPress handler uses it to block letters
    ''' no entry could continue with.
    ''' </summary>
    Private Function ListStartsWith(sText As String) As Boolean
        Try
            If sText.Trim = "" Then
                Return False
            End If

            If Me.cboEingabe.DataSource Is Nothing Then
                Dim itm As System.Windows.Forms.ListViewItem
                For Each elem In Me.cboEingabe.Items
                    itm = elem
                    If itm.Text.ToString.ToLower.StartsWith(sText.Trim.ToLower()) Then
                        Return True
                    End If
                Next
            Else
                Dim drv As System.Data.DataRowView
                For Each elem In Me.cboEingabe.Items
                    drv = elem
                    If drv.Item(Me._DisplayMember).ToString.ToLower.StartsWith(sText.Trim.ToLower()) Then
                        Return True
                    End If
                Next
            End If

            ' If not found
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same scan as ListStartsWith but for an exact, case-insensitive match against the trimmed
    ''' sText; the entry text itself is not trimmed.
    ''' </summary>
    Private Function ListContains(sText As String) As Boolean
        Try
            If sText.Trim = "" Then
                Return False
            End If

            If Me.cboEingabe.DataSource Is Nothing Then
                Dim itm As System.Windows.Forms.ListViewItem
                For Each elem In Me.cboEingabe.Items
                    itm = elem
                    If itm.Text.ToString.ToLower = sText.Trim.ToLower() Then
                        Return True
                    End If
                Next
            Else
                Dim drv As System.Data.DataRowView
                For Each elem In Me.cboEingabe.Items
                    drv = elem
                    If drv.Item(Me._DisplayMember).ToString.ToLower = sText.Trim.ToLower() Then
                        Return True
                    End If
                Next
            End If

            ' If not found
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Checks each typed character before the combo takes it; characters outside the local set,
    ''' which shadows the AllowedChars property, pass through untouched. In DropDownListExt a key is
    ''' swallowed once the text before the caret already equals an entry; in DropDownList a letter
    ''' is swallowed when no entry starts with the text up to the caret plus that letter, or with
    ''' the letter alone when the caret is at the start or the end.
    ''' </summary>
    Private Sub cboEingabe_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboEingabe.KeyPress
        Dim sTextNew As String = ""
        Dim sTextCurrent As String = ""
        Dim JumpOverList As Boolean = True
        Dim AllowedChars As String = "abcdefghijklmnopqrstuvwxyz1234567890ß@€<>,;.:-_#'+*´`?=)(/&%$§""!"
        Dim CursorPosition As Integer
        Try
            CursorPosition = Me.cboEingabe.SelectionStart

            If CursorPosition > 0 And CursorPosition <= Me.cboEingabe.Text.Length Then
                sTextCurrent = Me.cboEingabe.Text.Substring(0, CursorPosition)
            Else
                sTextCurrent = Me.cboEingabe.Text
            End If

            If Not AllowedChars.Contains(e.KeyChar.ToString.ToLower) Then
                Exit Sub
            End If

            If CursorPosition > 0 And CursorPosition < Me.cboEingabe.Text.Length Then
                sTextNew = Me.cboEingabe.Text.Substring(0, CursorPosition) & e.KeyChar.ToString
            End If

            Select Case Me._Type
                Case eType.DropDownListExt
                    If JumpOverList Then
                        If ListContains(sTextCurrent) Then
                            e.Handled = True
                            Exit Sub
                        End If
                    End If
                Case eType.DropDownList
                    ' Only ASCII letters, codes 65 to 90 and 97 to 122, are checked against the
                    ' list. Example with entries Apple and Banana: with the caret at 0, typing c
                    ' is swallowed; with the caret at 2 in "Apx", typing p tests "App" and is let
                    ' through.
                    If (Asc(e.KeyChar) > 64 And Asc(e.KeyChar) < 91) Or (Asc(e.KeyChar) > 96 And Asc(e.KeyChar) < 123) Then
                        If sTextNew.Trim = "" Then
                            If Not Me.ListStartsWith(e.KeyChar.ToString) Then
                                e.Handled = True
                                Exit Sub
                            End If
                        Else
                            If Not Me.ListStartsWith(sTextNew) Then
                                e.Handled = True
                                Exit Sub
                            End If
                        End If
                    End If
            End Select

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboEingabe_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboEingabe.KeyDown
        ' Keeps the text from before the keystroke so KeyUp can tell whether DropDownListExt text
        ' grew.
        cboEingabe.Tag = cboEingabe.Text
        If sender Is Me.cboEingabe Then
            RaiseEvent ControlKeyDown(Me, e)
            If e.Handled Then
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the designer setup, the mouse handlers are also attached to the inner TextBox and
    ''' ComboBox of the Krypton editors, which is why those handlers accept either the wrapper or
    ''' its inner control as sender. _IsLoading is cleared last so only changes after construction
    ''' reach the change handlers.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        AddHandler Me.txtEingabe.TextBox.MouseClick, AddressOf Me.txtEingabe_MouseClick
        AddHandler Me.txtEingabe.TextBox.MouseDoubleClick, AddressOf Me.txtEingabe_MouseDoubleClick
        AddHandler Me.txtDatum.TextBox.MouseClick, AddressOf Me.txtDatum_MouseClick
        AddHandler Me.txtDatum.TextBox.MouseDoubleClick, AddressOf Me.txtDatum_MouseDoubleClick

        AddHandler Me.cboEingabe.ComboBox.MouseClick, AddressOf Me.cboEingabe_MouseClick
        AddHandler Me.cboEingabe.ComboBox.MouseDoubleClick, AddressOf Me.cboEingabe_MouseDoubleClick

        _IsLoading = False
    End Sub

    Private Sub txtEingabe_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtEingabe.KeyDown
        If sender Is Me.txtEingabe Then
            RaiseEvent ControlKeyDown(Me, e)
            If e.Handled Then
                Exit Sub
            End If
        End If
    End Sub


    Private Sub txtDatum_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        If sender Is Me.txtDatum Then
            RaiseEvent ControlKeyDown(Me, e)
            If e.Handled Then
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving an editor resets _HasFocus so the next keyboard focus selects all again, and
    ''' restores the normal background.
    ''' </summary>
    Private Sub cboEingabe_LostFocus(sender As Object, e As System.EventArgs) Handles cboEingabe.LostFocus
        _HasFocus = False
        SetBackColor()
    End Sub

    Private Sub txtEingabe_LostFocus(sender As Object, e As System.EventArgs) Handles txtEingabe.LostFocus
        _HasFocus = False
        SetBackColor()
    End Sub

    Private Sub txtDatum_LostFocus(sender As Object, e As System.EventArgs) Handles txtDatum.LostFocus
        _HasFocus = False
        SetBackColor()
    End Sub


    ''' <summary>
    ''' Leave resets the same flag as LostFocus.
    ''' </summary>
    Private Sub txtEingabe_Leave(sender As Object, e As System.EventArgs) Handles txtEingabe.Leave
        _HasFocus = False
    End Sub

    Private Sub txtDatum_Leave(sender As Object, e As System.EventArgs) Handles txtDatum.Leave
        _HasFocus = False
    End Sub

    Private Sub cboEingabe_Leave(sender As Object, e As System.EventArgs) Handles cboEingabe.Leave
        _HasFocus = False
    End Sub


    ''' <summary>
    ''' Focus on the button or the label is reported as focus of the whole control.
    ''' </summary>
    Private Sub btnEingabe_GotFocus(sender As Object, e As System.EventArgs) Handles btnEingabe.GotFocus
        RaiseEvent GotFocusEx(Me)
    End Sub

    Private Sub lblLabel_GotFocus(sender As Object, e As System.EventArgs) Handles lblLabel.GotFocus
        RaiseEvent GotFocusEx(Me)
    End Sub

    ''' <summary>
    ''' Mouse clicks are forwarded with this control as sender, whether the Krypton wrapper or its
    ''' inner control raised them.
    ''' </summary>
    Private Sub cboEingabe_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cboEingabe.MouseClick
        If sender Is Me.cboEingabe Or sender Is Me.cboEingabe.ComboBox Then
            RaiseEvent ControlMouseClick(Me, e)
        End If
    End Sub


    Private Sub cboEingabe_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cboEingabe.MouseDoubleClick
        If sender Is Me.cboEingabe Or sender Is Me.cboEingabe.ComboBox Then
            RaiseEvent ControlMouseDoubleClick(Me, e)
        End If

    End Sub

    Private Sub txtDatum_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtDatum.MouseClick
        If sender Is Me.txtDatum Or sender Is Me.txtDatum.TextBox Then
            RaiseEvent ControlMouseClick(Me, e)
        End If
    End Sub


    Private Sub txtDatum_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtDatum.MouseDoubleClick
        If sender Is Me.txtDatum Or sender Is Me.txtDatum.TextBox Then
            RaiseEvent ControlMouseDoubleClick(Me, e)
        End If
    End Sub

    Private Sub txtEingabe_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtEingabe.MouseClick
        If sender Is Me.txtEingabe Or sender Is Me.txtEingabe.TextBox Then
            RaiseEvent ControlMouseClick(Me, e)
        End If
    End Sub

    Private Sub txtEingabe_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles txtEingabe.MouseDoubleClick
        If sender Is Me.txtEingabe Or sender Is Me.txtEingabe.TextBox Then
            RaiseEvent ControlMouseDoubleClick(Me, e)
        End If
    End Sub
End Class
