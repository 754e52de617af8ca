Imports System.ComponentModel

Namespace DevEx
Public Class EingabeDev

    ''' <summary>
    ''' Raised from the button click when the click does not open a dialog: for Password, date and
    ''' list types, and for Textbox when no FileDialog handler sets Cancel to False.
    ''' </summary>
    Public Event ButtonClick(Sender As Object)
    Public Event ValueChanged(Sender As Object)
    ''' <summary>
    ''' Raised by cboEingabe_Validating in CancelEvent mode. Cancel arrives as True, and the host
    ''' sets it to False to let the typed entry be committed.
    ''' </summary>
    Public Event ItemNotInList(Sender As Object, ByRef Cancel As Boolean)
    ''' <summary>
    ''' Raised only for the Textbox type when the button is clicked. Every argument is ByRef, so a
    ''' handler sets Cancel to False and fills in the dialog kind, title, filter, filter index,
    ''' start path and overwrite flag, which btnEingabe_FileDialog then hands to ShowFileDialog.
    ''' </summary>
    Public Event FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean)
    ''' <summary>
    ''' Raised by ShowFileDialog only after a dialog returned OK and the chosen path was written
    ''' into Value; it does not check IsDisableEvents.
    ''' </summary>
    Public Event FileDialogFinished()
    ''' <summary>
    ''' The key and mouse events below forward the inner editor's events with this control as
    ''' sender. The same args object is passed on, so a handler that sets Handled acts on the inner
    ''' editor as well.
    ''' </summary>
    Public Event ControlKeyDown(Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event ControlKeyPress(Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Public Event ControlKeyUp(Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event ControlMouseClick(Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event ControlMouseDoubleClick(Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>
    ''' Raised from the GotFocus handlers of the three editors, the button and the label, so the
    ''' host sees a single focus event for the whole input.
    ''' </summary>
    Public Event GotFocusEx(Sender As Object)
    ''' <summary>
    ''' Raised while txtEingabe validates a file type, after the built-in existence check has
    ''' passed. Setting Cancel to True blocks leaving the field and puts focus back in the text box.
    ''' </summary>
    Public Event FileValidating(sender As Object, ByRef Cancel As Boolean)
    ''' <summary>
    ''' Picks the visible editor. Textbox, Password and the three file types use txtEingabe, Datum
    ''' and DatumUhrzeit use txtDatum, and the three list types use cboEingabe, or a read-only
    ''' txtEingabe when IsReadOnly is set. DropDownList hides the combo's text editor, and
    ''' DropDownListExt filters its list while typing.
    ''' </summary>
    Public Enum eType
        Textbox = 1
        DropDown = 2
        DropDownList = 3
        DropDownListExt = 4
        Datum = 5
        DatumUhrzeit = 6
        Password = 7
        FileOpen = 8
        FileSave = 9
        FolderSelect = 10
    End Enum
    ''' <summary>
    ''' Read in cboEingabe_Validating when list checking applies. CancelEvent leaves the decision to
    ''' the host through ItemNotInList, and UseFirst calls SelectFirstItem before committing.
    ''' </summary>
    Public Enum eCheckListItemsMode
        CancelEvent = 1
        UseFirst = 2
    End Enum
    ''' <summary>
    ''' Chooses the dialog class in ShowFileDialog; OpenSaveDialog maps to a SaveFileDialog.
    ''' </summary>
    Public Enum eDialogType
        OpenFileDialog = 1
        OpenSaveDialog = 2
        FolderBrowserDialog = 3
    End Enum
    ''' <summary>
    ''' Read by RefreshDesign through ButtonImageInt. Standard shows the eye image for Password and
    ''' the text "..." for all other types; User shows ButtonImageUser.
    ''' </summary>
    Public Enum eButtonImage
        Standard = 0
        Points = 1
        Eye = 2
        User = 3
    End Enum
#Region "PraivateVariables"

    ''' <summary>
    ''' An empty string turns the character filter in CheckText off. The date types never read this
    ''' field, because the AllowedChars getter returns a fixed set for them.
    ''' </summary>
    Private _AllowedChars As String = ""
    Private _IsLabelBold As Boolean = False
    Private _IsLabelVisible As Boolean = True
    Private _IsEinheitVisible As Boolean = False
    Private _IsButtonVisible As Boolean = True
    Private _IsButtonEnabled As Boolean = True
    Private _IsMultiLine As Boolean = False
    Private _IsReadOnly As Boolean = False
    Private _IsSorted As Boolean = True
    ''' <summary>
    ''' Starts as True so that size, style and text events raised while InitializeComponent builds
    ''' the editors are ignored; the constructor clears it as its last step. It is also raised
    ''' around programmatic rebinding and filtering so that TextChanged does not treat those changes
    ''' as typing.
    ''' </summary>
    Private _IsLoading As Boolean = True
    Private _IsShowActiveColor As Boolean = False
    Private _IsShowReadonlyColor As Boolean = True
    ''' <summary>
    ''' True while RefreshDesign runs. RefreshDesign resizes the editors and the control, and that
    ''' raises SizeChanged; Form_SizeChanged checks this flag so it does not start RefreshDesign
    ''' again from inside itself.
    ''' </summary>
    Private _IsRefreshDesign As Boolean = False
    ''' <summary>
    ''' Tracks whether the pointer is over the button, so that txtEingabe_Validating skips the path
    ''' check when focus leaves the text box because the user is about to click the dialog button.
    ''' </summary>
    Private _IsButtonMouseOver As Boolean = False
    Private _CheckListItemsMode As eCheckListItemsMode = eCheckListItemsMode.CancelEvent
    Private _ButtonTabStop As Boolean = False
    Private _SelectOnFocus As Boolean = True
    ''' <summary>
    ''' Set once the editor's text has been fully selected on entry, and cleared again on LostFocus
    ''' and Leave. It lets the GotFocus and MouseUp handlers agree on select-all-on-entry.
    ''' </summary>
    Private _HasFocus As Boolean = False
    ''' <summary>
    ''' Suppresses most outward events. FileValidating and FileDialogFinished are raised without
    ''' checking it.
    ''' </summary>
    Private _IsDisableEvents As Boolean = False
    Private _IsUseAdjustWidthComboBox As Boolean = True
    Private _AccessibleName As String = ""
    ''' <summary>
    ''' Nothing means the role is derived from Type in the AccessibleRole getter.
    ''' </summary>
    Private _AccessibleRole As AccessibleRole? = Nothing
    Private _DisplayMember As String = ""
    Private _ValueMember As String = ""
    ''' <summary>
    ''' The committed value, stored trimmed. For list types it holds the value-member content, not
    ''' the text shown to the user.
    ''' </summary>
    Private _Value As String = ""
    ''' <summary>
    ''' Receives the previous _Value just before the Value setter or the TextChanged handler commits
    ''' a new one.
    ''' </summary>
    Private _LastValue As String = ""
    ''' <summary>
    ''' The text that the read-only text box shows in place of the combo for list types.
    ''' </summary>
    Private _DisplayText As String = ""
    ''' <summary>
    ''' Uses the dialog Filter format of description|pattern pairs.
    ''' </summary>
    Private _FileDialog_FileFilter As String = "Alle Dateien|*.*"
    Private _FileDialog_FilterIndex As Integer = 1
    Private _FileDialog_ShowNewFolderButton As Boolean = True
    Private _FileDialog_FolderBrowserDescription As String = "Bitte wählen Sie ein Verzeichnis aus."


    ''' <summary>
    ''' The source exactly as it was handed over: a DataSet, a DataTable or any other object. While
    ''' it is set, FillDatasource does not query. The SelectSQL setter and Clear reset it to
    ''' Nothing.
    ''' </summary>
    Private _Datasource As Object = Nothing
    ''' <summary>
    ''' Typed as Object. FillDatasource queries through it only when it is an OleDbConnection or a
    ''' SqlConnection.
    ''' </summary>
    Private _Connection As Object = Nothing
    Private _SelectSQL As String = ""
    Private _Type As eType = eType.Textbox

    Private _TextBackColor As Color = Color.White
    Private _TextActiveBackColor As Color = Color.White
    Private _TextReadOnlyColor As Color = Color.Black
    Private _TextColor As Color = Color.Black
    Private _TextReadonlyBackColor As Color = Color.FromArgb(248, 248, 248)
    ''' <summary>
    ''' Nothing means that no border colour has been chosen.
    ''' </summary>
    Private _TextBorderColor As Color? = Nothing
    Private _LabelWidth As Integer = 120
    Private _EinheitWidth As Integer = 30
    ''' <summary>
    ''' When True, AddItem rejects any text for which DisplayTextExists returns True.
    ''' </summary>
    Private _IsCheckForDistinctValues As Boolean = True
    ''' <summary>
    ''' When False, a DropDown commits its entry on Validating without any list check.
    ''' </summary>
    Private _IsCheckForListItems As Boolean = False
    ''' <summary>
    ''' Trimmed copy of the value last committed. The TextChanged handler compares the editor text
    ''' against it, so the echo of RefreshDesign writing _Value into the editor does not raise
    ''' ValueChanged a second time.
    ''' </summary>
    Private _ValueBack As String = ""
    Private _ButtonToolTip As String = ""
    Private _ButtonImage As eButtonImage = eButtonImage.Standard
    Private _ButtonImageUser As Image = Nothing
    Private _EingabeToolTip As String = ""
    Private _AutoCompleteMode As AutoCompleteMode = AutoCompleteMode.None
    ''' <summary>
    ''' Collects every text passed to AddItem; Clear empties it.
    ''' </summary>
    Private _AutoCompleteSource As New AutoCompleteStringCollection
    ''' <summary>
    ''' Wraps the bound DataTable so that sorting and the typing filter of SetNewComboFilter change
    ''' the view only, never the table's rows.
    ''' </summary>
    Private _BindingSource As New BindingSource
    ''' <summary>
    ''' One menu shared by all three editors.
    ''' </summary>
    Private _ContextMenuInt As ContextMenuStrip = Nothing

#End Region

    Public Property TagExt As Object = Nothing

#Region "PublicProperties"

    Public ReadOnly Property IsDroppedDown As Boolean
        Get
            Select Case Type
                Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Passed to the folder browser in ShowFileDialog.
    ''' </summary>
    Public Property FileDialog_ShowNewFolderButton As Boolean
        Get
            Return _FileDialog_ShowNewFolderButton
        End Get
        Set(ByVal value As Boolean)
            _FileDialog_ShowNewFolderButton = value
        End Set
    End Property
    ''' <summary>
    ''' ShowFileDialog assigns this text to the folder browser's Description.
    ''' </summary>
    Public Property FileDialog_FolderBrowserDescription As String
        Get
            Return _FileDialog_FolderBrowserDescription
        End Get
        Set(ByVal value As String)
            _FileDialog_FolderBrowserDescription = value
        End Set
    End Property
    ''' <summary>
    ''' Used for FileOpen and FileSave, and as the starting filter handed to the FileDialog event.
    ''' ShowFileDialog replaces an empty filter with the all-files filter.
    ''' </summary>
    Public Property FileDialog_FileFilter As String
        Get
            Return _FileDialog_FileFilter
        End Get
        Set(ByVal value As String)
            _FileDialog_FileFilter = value
        End Set
    End Property
    ''' <summary>
    ''' One-based. ShowFileDialog raises any value of 1 or less to 1.
    ''' </summary>
    Public Property FileDialog_FilterIndex As Integer
        Get
            Return _FileDialog_FilterIndex
        End Get
        Set(ByVal value As Integer)
            _FileDialog_FilterIndex = value
        End Set
    End Property
    Public Property IsUseAdjustWidthComboBox As Boolean
        Get
            Return _IsUseAdjustWidthComboBox
        End Get
        Set(ByVal value As Boolean)
            _IsUseAdjustWidthComboBox = value
        End Set
    End Property
    ''' <summary>
    ''' Passes straight through to txtEingabe, so the date box and the combo keep their own casing.
    ''' </summary>
    Public Property CharacterCasing As CharacterCasing
        Get
            Return txtEingabe.Properties.CharacterCasing
        End Get
        Set(ByVal value As CharacterCasing)
            txtEingabe.Properties.CharacterCasing = value
        End Set
    End Property
    Public Property IsDisableEvents As Boolean
        Get
            Return _IsDisableEvents
        End Get
        Set(ByVal value As Boolean)
            _IsDisableEvents = value
        End Set
    End Property
    ''' <summary>
    ''' Assigned to all three editors, so the same menu appears whichever one is visible.
    ''' </summary>
    Public Property ContextMenuInt As ContextMenuStrip
        Get
            Return _ContextMenuInt
        End Get
        Set(value As ContextMenuStrip)
            _ContextMenuInt = value
            txtDatum.ContextMenuStrip = _ContextMenuInt
            txtEingabe.ContextMenuStrip = _ContextMenuInt
            cboEingabe.ContextMenuStrip = _ContextMenuInt
        End Set
    End Property
    ''' <summary>
    ''' The getter reads the panel's colour; the setter colours both the panel and the control
    ''' itself so that no edge shows a different shade.
    ''' </summary>
    Public Property BackGroundColor As Color
        Get
            Return KryptonPanel.BackColor
        End Get
        Set(ByVal value As Color)
            KryptonPanel.BackColor = value
            Me.BackColor = value
        End Set
    End Property
    Public ReadOnly Property CountItems As Integer
        Get
            Select Case _Type
                Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect, eType.Datum, eType.DatumUhrzeit
                    Return 0
                Case Else
                    Return 0
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Two Nothing values count as equal, and two colours are compared by ARGB, so SetBorderColor
    ''' runs only on a real change. Color.Red and Color.FromArgb(255, 0, 0) give the same ARGB, so
    ''' assigning one after the other does nothing.
    ''' </summary>
    Public Property TextBorderColor As Color?
        Get
            Return _TextBorderColor
        End Get
        Set(ByVal Value As Color?)
            If Value IsNot Nothing Then
                If _TextBorderColor IsNot Nothing Then
                    If _TextBorderColor.Value.ToArgb = Value.Value.ToArgb Then Exit Property
                End If
            Else
                If _TextBorderColor Is Nothing Then Exit Property
            End If
            _TextBorderColor = Value
            SetBorderColor()
        End Set
    End Property
    ''' <summary>
    ''' Compared by ARGB, like the other colour setters, so a named colour and the same ARGB value
    ''' count as unchanged.
    ''' </summary>
    Public Property TextBackColor As Color
        Get
            Return _TextBackColor
        End Get
        Set(ByVal Value As Color)
            If _TextBackColor.ToArgb = Value.ToArgb Then Exit Property
            _TextBackColor = Value
            SetBackColor()
        End Set
    End Property
    Public Property TextReadOnlyBackColor As Color
        Get
            Return _TextReadonlyBackColor
        End Get
        Set(ByVal Value As Color)
            If _TextReadonlyBackColor.ToArgb = Value.ToArgb Then Exit Property
            _TextReadonlyBackColor = Value
            SetBackColor()
        End Set
    End Property
    ''' <summary>
    ''' RefreshDesign applies this as the fore colour of whichever editor is read-only, including
    ''' the read-only text box used for list types.
    ''' </summary>
    Public Property TextReadOnlyColor As Color
        Get
            Return _TextReadOnlyColor
        End Get
        Set(ByVal Value As Color)
            If _TextReadOnlyColor.ToArgb = Value.ToArgb Then Exit Property
            _TextReadOnlyColor = Value
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' RefreshDesign applies this only to txtEingabe when it is editable; an editable date box or
    ''' combo is always drawn in black.
    ''' </summary>
    Public Property TextColor As Color
        Get
            Return _TextColor
        End Get
        Set(ByVal Value As Color)
            If _TextColor.ToArgb = Value.ToArgb Then Exit Property
            _TextColor = Value
            RefreshDesign()
        End Set
    End Property
    Public Property TextActiveBackColor As Color
        Get
            Return _TextActiveBackColor
        End Get
        Set(ByVal Value As Color)
            If _TextActiveBackColor.ToArgb = Value.ToArgb Then Exit Property
            _TextActiveBackColor = Value
            SetBackColor()
        End Set
    End Property
    Public Property IsShowActiveBackColor As Boolean
        Get
            Return _IsShowActiveColor
        End Get
        Set(ByVal Value As Boolean)
            If _IsShowActiveColor = Value Then Exit Property
            _IsShowActiveColor = Value
            SetBackColor()
        End Set
    End Property
    Public Property IsShowReadOnlyBackColor As Boolean
        Get
            Return _IsShowReadonlyColor
        End Get
        Set(ByVal Value As Boolean)
            If _IsShowReadonlyColor = Value Then Exit Property
            _IsShowReadonlyColor = Value
            SetBackColor()
        End Set
    End Property
    ''' <summary>
    ''' The value held before the latest commit by the Value setter or the TextChanged handler.
    ''' </summary>
    Public ReadOnly Property LastValue As String
        Get
            Return _LastValue
        End Get
    End Property
    ''' <summary>
    ''' Written straight to the button without a RefreshDesign pass.
    ''' </summary>
    Public Property IsButtonEnabled As Boolean
        Get
            Return _IsButtonEnabled
        End Get
        Set(ByVal Value As Boolean)
            If _IsButtonEnabled = Value Then Exit Property
            _IsButtonEnabled = Value
            btnEingabe.Enabled = _IsButtonEnabled
        End Set
    End Property
    ''' <summary>
    ''' RefreshDesign sets ReadOnly on the text and date editors, and for list types it replaces the
    ''' combo with a read-only text box that shows _DisplayText.
    ''' </summary>
    Public Property IsReadOnly As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal Value As Boolean)
            If _IsReadOnly = Value Then Exit Property
            _IsReadOnly = Value
            RefreshDesign()
            SetBackColor()
        End Set
    End Property
    ''' <summary>
    ''' The image choice RefreshDesign actually uses. User without an image drops back to Standard,
    ''' so the button is not left without an image or text.
    ''' </summary>
    Private ReadOnly Property ButtonImageInt As eButtonImage
        Get
            If ButtonImage = eButtonImage.User Then
                If ButtonImageUser Is Nothing Then
                    Return eButtonImage.Standard
                End If
            End If
            Return ButtonImage
        End Get
    End Property
    Public Property ButtonImage As eButtonImage
        Get
            Return _ButtonImage
        End Get
        Set(ByVal Value As eButtonImage)
            If _ButtonImage = Value Then Exit Property
            _ButtonImage = Value
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the designer and the property grid. The setter always refreshes, even when the
    ''' same image is assigned again.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)> Public Property ButtonImageUser As Image
        Get
            Return _ButtonImageUser
        End Get
        Set(ByVal Value As Image)
            _ButtonImageUser = Value
            RefreshDesign()
        End Set
    End Property

    Public Property DropDownWidth As Integer
        Get
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' FillDatasource queries through this object when it is an OleDbConnection or a SqlConnection.
    ''' </summary>
    Public Property OLEDBConnection As Object
        Get
            Return _Connection
        End Get
        Set(ByVal Value As Object)
            _Connection = Value
        End Set
    End Property

    Public ReadOnly Property Items As List(Of ComponentFactory.Krypton.Toolkit.KryptonListItem)
        Get
            Dim ListItems As New List(Of ComponentFactory.Krypton.Toolkit.KryptonListItem)

            Return ListItems
        End Get
    End Property
    ''' <summary>
    ''' Clears _Datasource so that FillDatasource will query again; FillData then only removes the
    ''' combo's current binding. The query itself runs on the next RefreshDesign pass for an
    ''' editable list type, or for a read-only one whose display text needs resolving.
    ''' </summary>
    Public Property SelectSQL As String
        Get
            Return _SelectSQL
        End Get
        Set(ByVal Value As String)
            _SelectSQL = Value
            _Datasource = Nothing
            FillData()
        End Set
    End Property
    ''' <summary>
    ''' Password always gets the fixed reveal tooltip. The file types get a default text while the
    ''' stored text is blank, and every other type shows the stored text as it is.
    ''' </summary>
    Public Property ButtonToolTip As String
        Get
            Select Case Type
                Case eType.Password
                    Return "Kennwort anzeigen"
                Case eType.FileSave
                    If _ButtonToolTip.Trim = "" Then Return "Dateidialog öffnen"
                Case eType.FileOpen
                    If _ButtonToolTip.Trim = "" Then Return "Dateidialog öffnen"
                Case eType.FolderSelect
                    If _ButtonToolTip.Trim = "" Then Return "Verzeichnisdialog öffnen"
            End Select
            Return _ButtonToolTip
        End Get
        Set(ByVal Value As String)
            ' Compared trimmed and case-insensitively, so changing "Open" to "open " is ignored
            ' and the old text is kept.
            If _ButtonToolTip.Trim.ToLower = Value.Trim.ToLower Then Exit Property
            _ButtonToolTip = Value
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' Applied to all three editors so the tooltip follows whichever one is visible; the comparison
    ''' is trimmed and case-insensitive, as for ButtonToolTip.
    ''' </summary>
    Public Property EingabeToolTip As String
        Get
            Return _EingabeToolTip
        End Get
        Set(ByVal Value As String)
            If _EingabeToolTip.Trim.ToLower = Value.Trim.ToLower Then Exit Property
            _EingabeToolTip = Value
            Dim tt As New ToolTip
            tt.SetToolTip(cboEingabe, _EingabeToolTip)
            tt.SetToolTip(txtEingabe, _EingabeToolTip)
            tt.SetToolTip(txtDatum, _EingabeToolTip)
        End Set
    End Property
    Public Property CheckListItemsMode As eCheckListItemsMode
        Get
            Return _CheckListItemsMode
        End Get
        Set(ByVal Value As eCheckListItemsMode)
            _CheckListItemsMode = Value
        End Set
    End Property
    ''' <summary>
    ''' The date types report a fixed set of digits, dot, and for DatumUhrzeit also colon and space,
    ''' and the setter ignores values for them. CheckText compares case-insensitively, so
    ''' AllowedChars "abc" also lets "A" through.
    ''' </summary>
    Public Property AllowedChars As String
        Get
            Select Case _Type
                Case eType.Datum
                    Return "0123456789."
                Case eType.DatumUhrzeit
                    Return "0123456789.: "
                Case Else
                    Return _AllowedChars
            End Select
        End Get
        Set(ByVal Value As String)
            Select Case _Type
                Case eType.Datum
                Case eType.DatumUhrzeit
                Case Else
                    _AllowedChars = Value
            End Select
        End Set
    End Property
    Public Property IsCheckForDistinctValues As Boolean
        Get
            Return _IsCheckForDistinctValues
        End Get
        Set(ByVal Value As Boolean)
            _IsCheckForDistinctValues = Value
        End Set
    End Property
    Public Property IsLabelBold As Boolean
        Get
            Return _IsLabelBold
        End Get
        Set(ByVal Value As Boolean)
            If _IsLabelBold = Value Then Exit Property
            _IsLabelBold = Value
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' Always False for the date, file and Password types, and the setter ignores values for them.
    ''' RefreshDesign reads it only to stop a Textbox from being forced to a height of 21.
    ''' </summary>
    Public Property IsMultiLine As Boolean
        Get
            Select Case Type
                Case eType.Datum, eType.DatumUhrzeit, eType.FileOpen, eType.FileSave, eType.FolderSelect, eType.Password
                    Return False
                Case Else
                    Return _IsMultiLine
            End Select
        End Get
        Set(ByVal Value As Boolean)
            Select Case Type
                Case eType.Datum, eType.DatumUhrzeit, eType.FileOpen, eType.FileSave, eType.FolderSelect, eType.Password
                    Exit Property
            End Select
            If _IsMultiLine = Value Then Exit Property
            _IsMultiLine = Value
            RefreshDesign()
        End Set
    End Property
    Public Property IsCheckForListItems As Boolean
        Get
            Return _IsCheckForListItems
        End Get
        Set(ByVal Value As Boolean)
            _IsCheckForListItems = Value
        End Set
    End Property
    Public Property IsEinheitVisible As Boolean
        Get
            Return _IsEinheitVisible
        End Get
        Set(ByVal Value As Boolean)
            If _IsEinheitVisible = Value Then Exit Property
            _IsEinheitVisible = Value
            RefreshDesign()
        End Set
    End Property
    Public Property IsLabelVisible As Boolean
        Get
            Return _IsLabelVisible
        End Get
        Set(ByVal Value As Boolean)
            If _IsLabelVisible = Value Then Exit Property
            _IsLabelVisible = Value
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' Read by the GotFocus handlers to decide whether entering the field selects all of its text.
    ''' </summary>
    Public Property SelectOnFocus As Boolean
        Get
            Return _SelectOnFocus
        End Get
        Set(ByVal Value As Boolean)
            _SelectOnFocus = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter has no branch for DropDownListExt, so that type reports 0, the Integer default.
    ''' The setter ignores the date types, whose limits RefreshDesign fixes at 10 and 16, and the
    ''' file types, which always report 255.
    ''' </summary>
    Public Property MaxLength As Integer
        Get
            Select Case _Type
                Case eType.DropDown, eType.DropDownList
                    Return 0
                Case eType.Textbox, eType.Password
                    Return txtEingabe.Properties.MaxLength
                Case eType.FileOpen, eType.FileSave, eType.FolderSelect
                    Return 255
                Case eType.Datum, eType.DatumUhrzeit
                    Return txtDatum.Properties.MaxLength
            End Select
        End Get
        Set(ByVal Value As Integer)
            Select Case _Type
                Case eType.Datum, eType.DatumUhrzeit
                Case eType.Textbox, eType.Password
                    txtEingabe.Properties.MaxLength = Value
                Case eType.FileOpen, eType.FileSave, eType.FolderSelect
            End Select
        End Set
    End Property
    ''' <summary>
    ''' The list types report the enum's default value and the setter ignores them; the other types
    ''' read and write the visible editor's horizontal text alignment.
    ''' </summary>
    Public Property TextAlign As DevExpress.Utils.HorzAlignment
        Get
            Select Case _Type
                Case eType.DropDown, eType.DropDownList
                    Return Nothing
                Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                    Return txtEingabe.Properties.Appearance.TextOptions.HAlignment
                Case eType.Datum, eType.DatumUhrzeit
                    Return txtDatum.Properties.Appearance.TextOptions.HAlignment
            End Select
        End Get
        Set(ByVal Value As DevExpress.Utils.HorzAlignment)
            Select Case _Type
                Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                    txtEingabe.Properties.Appearance.TextOptions.HAlignment = Value
                Case eType.Datum, eType.DatumUhrzeit
                    txtDatum.Properties.Appearance.TextOptions.HAlignment = Value
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Kept only for DropDown and DropDownList. Every other type reports None and stores None
    ''' whatever value is assigned.
    ''' </summary>
    Public Property AutoCompleteMode As AutoCompleteMode
        Get
            Select Case _Type
                Case eType.DropDown, eType.DropDownList
                    Return _AutoCompleteMode
                Case Else
                    Return AutoCompleteMode.None
            End Select
        End Get
        Set(ByVal Value As AutoCompleteMode)
            Select Case _Type
                Case eType.DropDown, eType.DropDownList
                    Try
                        _AutoCompleteMode = Value
                    Catch ex As Exception
                    End Try
                Case Else
                    _AutoCompleteMode = AutoCompleteMode.None
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Sends focus to the editor that RefreshDesign shows. A read-only list type is displayed
    ''' through txtEingabe, so focus goes there rather than to the hidden combo.
    ''' </summary>
    Overloads Sub Focus()
        Select Case _Type
            Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                If _IsReadOnly Then
                    txtEingabe.Focus()
                Else
                    cboEingabe.Focus()
                End If
            Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                txtEingabe.Focus()
            Case eType.Datum, eType.DatumUhrzeit
                txtDatum.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Applied at the end of RefreshDesign. With the default of False, the Tab key moves past the
    ''' button.
    ''' </summary>
    Public Property ButtonTabStop As Boolean
        Get
            Return _ButtonTabStop
        End Get
        Set(ByVal Value As Boolean)
            If _ButtonTabStop = Value Then Exit Property
            _ButtonTabStop = Value
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' Password always reports True because its button is what reveals the text; the setter still
    ''' stores the value for the other types.
    ''' </summary>
    Public Property IsButtonVisible As Boolean
        Get
            Select Case _Type
                Case eType.Password
                    Return True
                Case Else
                    Return _IsButtonVisible
            End Select
        End Get
        Set(ByVal Value As Boolean)
            If _IsButtonVisible = Value Then Exit Property
            _IsButtonVisible = Value
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' When set, FillData, SetNewSelectedValue and SetNewComboFilter sort the BindingSource by
    ''' DisplayMember.
    ''' </summary>
    Public Property IsSorted As Boolean
        Get
            Return _IsSorted
        End Get
        Set(ByVal Value As Boolean)
            If _IsSorted = Value Then Exit Property
            _IsSorted = Value
            RefreshDesign()
        End Set
    End Property
    Public Property EinheitWidth As Integer
        Get
            Return _EinheitWidth
        End Get
        Set(ByVal Value As Integer)
            If _EinheitWidth = Value Then Exit Property
            _EinheitWidth = Value
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' When the label is visible, RefreshDesign starts the editor at this x position and takes this
    ''' many pixels off the editor's width.
    ''' </summary>
    Public Property LabelWidth As Integer
        Get
            Return _LabelWidth
        End Get
        Set(ByVal Value As Integer)
            If _LabelWidth = Value Then Exit Property
            _LabelWidth = Value
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' Always stored, but passed to the combo only when not blank, so a blank value leaves the
    ''' combo's earlier member in place; ValueMember behaves the same way.
    ''' </summary>
    Public Property DisplayMember As String
        Get
            Return _DisplayMember
        End Get
        Set(ByVal Value As String)
            _DisplayMember = Value
            If _DisplayMember.Trim = "" Then Exit Property
            cboEingabe.Properties.DisplayMember = _DisplayMember
        End Set
    End Property
    Public Property ValueMember As String
        Get
            Return _ValueMember
        End Get
        Set(ByVal Value As String)
            _ValueMember = Value
            If _ValueMember.Trim = "" Then Exit Property
            cboEingabe.Properties.ValueMember = _ValueMember
        End Set
    End Property
    Public Property Einheit As String
        Get
            Return lblEinheit.Text
        End Get
        Set(ByVal Value As String)
            lblEinheit.Text = Value.Trim
        End Set
    End Property
    Public Property Label As String
        Get
            Return lblLabel.Text
        End Get
        Set(ByVal Value As String)
            lblLabel.Text = Value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Falls back to the caption text while no name of its own is set, and the value is stored
    ''' trimmed.
    ''' </summary>
    Overloads Property AccessibleName As String
        Get
            If _AccessibleName.Trim = "" Then
                Return lblLabel.Text
            Else
                Return _AccessibleName
            End If
        End Get
        Set(ByVal Value As String)
            _AccessibleName = Value.Trim
        End Set
    End Property
    ''' <summary>
    ''' An explicit value wins. Otherwise the list types report DropList and every other type
    ''' reports Text.
    ''' </summary>
    Public Property AccessibleRole As AccessibleRole
        Get
            If _AccessibleRole IsNot Nothing Then
                Return _AccessibleRole
            Else
                Select Case Type
                    Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                        Return AccessibleRole.DropList
                    Case Else
                        Return AccessibleRole.Text
                End Select
            End If
        End Get
        Set(ByVal Value As AccessibleRole)
            _AccessibleRole = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads the combo's binding. After FillData this is usually the internal BindingSource rather
    ''' than the object that was passed to SetDataSource.
    ''' </summary>
    Public ReadOnly Property Datasource As Object
        Get
            Return cboEingabe.Properties.DataSource
        End Get
    End Property

    Public Property Type As eType
        Get
            Return _Type
        End Get
        Set(ByVal Value As eType)
            If _Type = Value Then Exit Property
            _Type = Value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Compared trimmed and case-insensitively, and stored trimmed; a change triggers a
    ''' RefreshDesign pass.
    ''' </summary>
    Public Property DisplayText As String
        Get
            Return _DisplayText
        End Get
        Set(ByVal Value As String)
            If _DisplayText.Trim.ToLower = Value.Trim.ToLower Then Exit Property
            _DisplayText = Value.Trim
            RefreshDesign()
        End Set
    End Property
    ''' <summary>
    ''' Reads the text of the editor RefreshDesign currently shows for the type, which is the
    ''' read-only text box for a read-only list type.
    ''' </summary>
    Public ReadOnly Property DisplayTextInt As String
        Get
            Select Case _Type
                Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                    Return txtEingabe.Text
                Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                    If _IsReadOnly Then
                        Return txtEingabe.Text
                    Else
                        Return cboEingabe.Text
                    End If
                Case eType.Datum, eType.DatumUhrzeit
                    Return txtDatum.Text
            End Select
            Return ""
        End Get
    End Property
    Public Property Value As String
        Get
            Return _Value
        End Get
        Set(ByVal Value As String)
            ' Nothing is treated as an empty string, so clearing with Nothing and clearing with ""
            ' behave the same.
            If Value Is Nothing Then Value = ""
            ' Compared trimmed and case-insensitively, so "Abc" replacing "abc " counts as no
            ' change: nothing is stored and no event is raised.
            If _Value.Trim.ToLower = Value.Trim.ToLower Then Exit Property
            ' For the list-only types, a value is stored only when ValueExists accepts it;
            ' otherwise the assignment is dropped without an event.
            Select Case Type
                Case eType.DropDownList, eType.DropDownListExt
                    If Not ValueExists(Value) Then Exit Property
            End Select
            ' The order matters. The old value moves to _LastValue, the trimmed new value goes
            ' into both _Value and _ValueBack, and only then does RefreshDesign write it into the
            ' editor, so the TextChanged that this write raises sees its own value in _ValueBack
            ' and returns.
            _LastValue = _Value
            _Value = Value.Trim
            _ValueBack = _Value
            ' Passing True makes a read-only list type re-query its data and resolve the display
            ' text for the new value.
            RefreshDesign(True)
            If _IsDisableEvents = False Then RaiseEvent ValueChanged(Me)
        End Set
    End Property

#End Region
#Region "PublicSub"
    Private Sub SetBorderColor()
        If Not _TextBorderColor.HasValue Then
        Else
        End If
    End Sub
    Private Sub SetBackColor()

    End Sub
    ''' <summary>
    ''' Sets the member fields directly, without the property setters; FillData applies them to the
    ''' combo. A DataSet contributes only its first table.
    ''' </summary>
    Sub SetDataSource(oDataSource As Object, sValueMember As String, sDisplayMember As String)

        _ValueMember = sValueMember
        _DisplayMember = sDisplayMember
        _Datasource = oDataSource
        FillData()
    End Sub
    Private Sub FillData()
        ' The old binding is removed first, so the list is empty even when no new source follows.
        cboEingabe.Properties.DataSource = Nothing
        If _Datasource Is Nothing Then Exit Sub
        ' Keeps the combo's TextChanged from acting as typing while it is rebound.
        _IsLoading = True
        ' DataSet and DataTable are bound through the BindingSource. Any other object is bound to
        ' the combo directly, so sorting and filtering do not apply to it.
        If TypeOf _Datasource Is DataSet Then
            _BindingSource.DataSource = CType(_Datasource, DataSet).Tables(0)
        ElseIf TypeOf _Datasource Is DataTable Then
            _BindingSource.DataSource = CType(_Datasource, DataTable)
        Else
            _BindingSource.DataSource = Nothing
        End If
        Me.cboEingabe.SuspendLayout()
        If _DisplayMember.Trim <> "" Then cboEingabe.Properties.DisplayMember = _DisplayMember
        If _ValueMember.Trim <> "" Then cboEingabe.Properties.ValueMember = _ValueMember

        If _BindingSource.DataSource IsNot Nothing Then
            ' Resets any filter left over from DropDownListExt typing before the new table is
            ' shown.
            _BindingSource.Filter = ""
            If _IsSorted = True Then _BindingSource.Sort = DisplayMember
            cboEingabe.Properties.DataSource = _BindingSource
        Else
            cboEingabe.Properties.DataSource = _Datasource
        End If
        If _DisplayMember.Trim <> "" Then cboEingabe.Properties.DisplayMember = _DisplayMember
        If _ValueMember.Trim <> "" Then cboEingabe.Properties.ValueMember = _ValueMember

        Me.cboEingabe.ResumeLayout()
        _IsLoading = False
        SetFirstValue()
    End Sub
    ''' <summary>
    ''' Resets the editors and all value state without raising ValueChanged. The date box gets the
    ''' blank day.month.year pattern "  .  .", which the TextChanged date branch accepts because it
    ''' consists only of dots and spaces.
    ''' </summary>
    Sub Clear()
        txtEingabe.Text = ""
        txtDatum.Text = "  .  ."
        cboEingabe.Properties.DataSource = Nothing
        _AutoCompleteSource.Clear()
        _SelectSQL = ""
        _DisplayMember = ""
        _ValueMember = ""
        _Value = ""
        _LastValue = ""
        _DisplayText = ""
        _Datasource = Nothing
    End Sub
    ''' <summary>
    ''' Selects the text in every editor that is currently visible.
    ''' </summary>
    Sub SelectAll()
        If txtEingabe.Visible = True Then
            txtEingabe.SelectAll()
        End If
        If cboEingabe.Visible = True Then
            cboEingabe.SelectAll()
        End If
        If txtDatum.Visible = True Then
            txtDatum.SelectAll()
        End If

    End Sub
    ''' <summary>
    ''' Returns False when the distinct check rejects the text, and True otherwise.
    ''' </summary>
    Function AddItem(Value As Object, Text As String, Optional Description As String = "", Optional Image As Image = Nothing) As Boolean

        If _IsCheckForDistinctValues = True Then
            If DisplayTextExists(Text) = True Then
                Return False
            End If
        End If
        _IsLoading = True
        ' The value travels in Tag and the caption in ShortText, with the description in LongText.
        Dim NewItem As New ComponentFactory.Krypton.Toolkit.KryptonListItem
        With NewItem
            .ShortText = Text
            .Image = Image
            .Tag = Value
            .LongText = Description
        End With
        ' The combo's members are switched to the KryptonListItem property names, so its value is
        ' read from Tag and its caption from ShortText.
        With Me.cboEingabe
            .Properties.DisplayMember = "ShortText"
            .Properties.ValueMember = "Tag"
        End With
        _IsLoading = False
        ' The caption is added to the autocomplete list whether or not it was there before.
        _AutoCompleteSource.Add(Text)

        _IsLoading = False
        Return True
    End Function
    Sub SetFirstValue()
    End Sub
    ''' <summary>
    ''' Removes characters not in AllowedChars from the visible editor and, for the date types,
    ''' shapes the text into day.month.year or day.month.year hh:mm while the user types. Returns
    ''' True only when no character had to be removed; a cleaned text is written back to the editor.
    ''' </summary>
    Private Function CheckText() As Boolean

        Dim FullText As String = ""
        Dim NewText As String = ""
        Dim ValueField As String = ""
        Dim SelStart As Integer = 0
        Dim TextLength As Integer = 0
        Dim CharCounter As Integer = 0
        Dim Invalid As Boolean = False

        Dim NewDay As Integer
        Dim NewMonth As Integer
        Dim DatePart As String

        Dim NewTime As Integer
        Dim TimePart As String
        Dim DateTimePart As String = ""

        ' With no character set configured, nothing is filtered or shaped.
        If AllowedChars.Trim = "" Then Return True

        Select Case _Type
            Case eType.FileOpen, eType.FileSave, eType.FolderSelect
                FullText = txtEingabe.Text
                NewText = txtEingabe.Text
                SelStart = txtEingabe.SelectionStart
                TextLength = txtEingabe.Text.Length

            Case eType.Textbox, eType.Password
                FullText = txtEingabe.Text
                NewText = txtEingabe.Text
                SelStart = txtEingabe.SelectionStart
                TextLength = txtEingabe.Text.Length
            Case eType.Datum, eType.DatumUhrzeit
                FullText = txtDatum.Text
                NewText = txtDatum.Text
                SelStart = txtDatum.SelectionStart
                TextLength = txtDatum.Text.Length
            Case eType.DropDown
                FullText = cboEingabe.Text
                NewText = cboEingabe.Text
                SelStart = cboEingabe.SelectionStart
                TextLength = cboEingabe.Text.Length
        End Select

        ' Each character of the original text is tested case-insensitively, and every occurrence
        ' of a rejected one is removed with Replace. With AllowedChars "0123456789", the text
        ' "12a3" becomes "123" and Invalid is set.
        For CharCounter = 0 To TextLength - 1
            ValueField = FullText.Substring(CharCounter, 1)
            If AllowedChars.ToLower.Contains(ValueField.ToLower) = False Then
                NewText = NewText.Replace(ValueField, String.Empty)
                Invalid = True
            End If
        Next

        ' The cleaned text is written back only when it differs, so an unchanged editor keeps its
        ' caret where it was.
        Select Case _Type
            Case eType.Textbox, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect
                If txtEingabe.Text <> NewText Then
                    txtEingabe.Text = NewText
                    txtEingabe.Select(SelStart - Invalid, 0)
                End If
            ' Doubled colons collapse first. The scan then looks for the longest date prefix: it
            ' tests prefixes from 8 characters upward and keeps the first one that IsDate accepts
            ' whose part after the last dot has exactly four characters. "12.05.2023 14" yields
            ' the date part "12.05.2023".
            Case eType.DatumUhrzeit
                NewText = NewText.Replace("::", ":")
                Dim DatumTest As String
                If NewText.Length > 8 Then
                    For c As Integer = 8 To NewText.Length
                        DatumTest = NewText.Substring(0, c)
                        If IsDate(DatumTest) Then
                            DateTimePart = DatumTest.Substring(DatumTest.LastIndexOf(".") + 1)
                            If DateTimePart.Length = 4 Then
                                DateTimePart = DatumTest
                                Exit For
                            Else
                                DateTimePart = ""
                            End If
                        End If
                    Next
                End If
                ' Whatever follows the date part is treated as the time. Two digits up to 24 get a
                ' colon, so "14" becomes "14:", while "25" is cut back to "2".
                If DateTimePart <> "" Then
                    TimePart = NewText.Replace(DateTimePart, "").Trim
                    Select Case TimePart.Length
                        Case 0
                            TimePart = TimePart
                        Case 1
                            TimePart = TimePart
                        Case 2
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(TimePart) = True Then
                                If CInt(TimePart) > 24 Or CInt(TimePart) < 0 Then
                                    TimePart = TimePart.Substring(0, 1)
                                Else
                                    If TimePart.EndsWith(":") = False Then TimePart += ":"
                                End If
                            End If
                        ' From the third character on, the digits after the first colon are the
                        ' minutes. A two-digit value above 59 loses its last digit, so "14:75"
                        ' becomes "14:7", and the caret moves to the end.
                        Case Else
                            NewTime = TimePart.IndexOf(":")
                            DatePart = TimePart.Substring(NewTime + 1)
                            Select Case DatePart.Length
                                Case 0, 1
                                    TimePart = TimePart
                                Case Else
                                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DatePart) = True Then
                                        If CInt(DatePart) > 59 Or CInt(DatePart) < 0 Then
                                            TimePart = TimePart.Substring(0, TimePart.Length - 1)
                                        End If
                                    End If
                            End Select
                    End Select
                    NewText = DateTimePart & " " & TimePart
                    SelStart = NewText.Length
                Else
                    ' With no complete date yet, the same day and month shaping as for Datum
                    ' applies to the whole text.
                    Select Case NewText.Length
                        Case 0, 1
                            NewText = NewText
                        Case 2
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NewText) = True Then
                                If CInt(NewText) > 31 Or CInt(NewText) < 1 Then
                                    NewText = NewText.Substring(0, 1)
                                Else
                                    If NewText.EndsWith(".") = False Then
                                        NewText &= "."
                                        SelStart += 1
                                    End If
                                End If
                            End If
                        Case Else
                            NewDay = NewText.IndexOf(".")
                            DatePart = NewText.Substring(NewDay + 1)
                            Select Case DatePart.Length
                                Case 0, 1
                                    NewText = NewText
                                Case 2
                                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DatePart) = True Then
                                        If CInt(DatePart) > 12 Or CInt(DatePart) < 1 Then
                                            NewText = NewText.Substring(0, NewText.Length - 1)
                                        Else
                                            If NewText.EndsWith(".") = False Then
                                                NewText &= "."
                                                SelStart += 1
                                            End If
                                        End If
                                    End If
                                Case Else
                                    NewMonth = DatePart.IndexOf(".")
                                    DatePart = DatePart.Substring(NewMonth + 1)
                                    If DatePart.Length > 4 Then
                                        NewText = NewText.Substring(0, NewText.Length - 1)
                                    End If
                            End Select
                    End Select
                End If
                ' Removes the extra dot produced when the user types a dot right after one that
                ' was added automatically.
                NewText = NewText.Replace("..", ".")
                If txtDatum.Text <> NewText Then
                    txtDatum.Text = NewText
                    txtDatum.Select(SelStart - Invalid, 0)
                End If
            Case eType.Datum
                ' Day shaping: two digits from 1 to 31 get a dot and the caret moves past it, so
                ' "12" becomes "12.", while "32" and "00" are cut back to their first digit.
                Select Case NewText.Length
                    Case 0, 1
                        NewText = NewText
                    Case 2
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NewText) = True Then
                            If CInt(NewText) > 31 Or CInt(NewText) < 1 Then
                                NewText = NewText.Substring(0, 1)
                            Else
                                If NewText.EndsWith(".") = False Then
                                    NewText &= "."
                                    SelStart += 1
                                End If
                            End If
                        End If
                    Case Else
                        ' The text after the first dot is the month. Two digits from 1 to 12 get a
                        ' dot, so "12.05" becomes "12.05.", while "12.13" loses its last digit and
                        ' becomes "12.1".
                        NewDay = NewText.IndexOf(".")
                        DatePart = NewText.Substring(NewDay + 1)
                        Select Case DatePart.Length
                            Case 0, 1
                                NewText = NewText
                            Case 2
                                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DatePart) = True Then
                                    If CInt(DatePart) > 12 Or CInt(DatePart) < 1 Then
                                        NewText = NewText.Substring(0, NewText.Length - 1)
                                    Else
                                        If NewText.EndsWith(".") = False Then
                                            NewText &= "."
                                            SelStart += 1
                                        End If
                                    End If
                                End If
                            ' After the second dot is the year, which may have at most four
                            ' digits: "12.05.20231" is cut back to "12.05.2023".
                            Case Else
                                NewMonth = DatePart.IndexOf(".")
                                DatePart = DatePart.Substring(NewMonth + 1)
                                If DatePart.Length > 4 Then
                                    NewText = NewText.Substring(0, NewText.Length - 1)
                                End If
                        End Select
                End Select
                ' "12.." becomes "12." here: the month part ".." is not numeric, so only this
                ' replacement changes the text.
                NewText = NewText.Replace("..", ".")
                If txtDatum.Text <> NewText Then
                    txtDatum.Text = NewText
                    txtDatum.Select(SelStart - Invalid, 0)
                End If
            Case eType.DropDown
                If cboEingabe.Text <> NewText Then
                    cboEingabe.Text = NewText
                    cboEingabe.Select(SelStart - Invalid, 0)
                End If
            Case Else
        End Select
        Return IIf(Invalid = True, False, True)

    End Function
    Function ValueExists(ByVal CheckValue As String) As Boolean
        Return False
    End Function
    Function DisplayTextExists(ByVal CheckValue As String) As Boolean
        If CheckValue Is Nothing Then Return False
        Return False
    End Function
#End Region
#Region "PrivateSub"

    ''' <summary>
    ''' Runs SelectSQL once and binds the result. It does nothing while data is already present, or
    ''' when the connection or the SQL is missing. Clearing _Datasource, as the SelectSQL setter
    ''' does, is what makes it query again.
    ''' </summary>
    Private Sub FillDatasource()
        Dim ds As New DataSet
        If _Datasource IsNot Nothing Then Exit Sub
        If _Connection Is Nothing Then Exit Sub
        If _SelectSQL = "" Then Exit Sub
        If TypeOf _Connection Is OleDb.OleDbConnection Then
            Dim oOleDbConnection As OleDb.OleDbConnection = _Connection

            ' A closed connection is opened before the query runs.
            Select Case oOleDbConnection.State
                Case ConnectionState.Closed
                    oOleDbConnection.Open()
            End Select

            Dim oOleDbCommand As New OleDb.OleDbCommand(_SelectSQL, oOleDbConnection)

            Dim da As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
            With da
                .SelectCommand = oOleDbCommand
                .Fill(ds)
                .Dispose()
            End With
        ElseIf TypeOf _Connection Is SqlClient.SqlConnection Then
            Dim oSqlConnection As SqlClient.SqlConnection = _Connection

            Select Case oSqlConnection.State
                Case ConnectionState.Closed
                    oSqlConnection.Open()
            End Select

            Dim oSqlCommand As New SqlClient.SqlCommand(_SelectSQL, oSqlConnection)

            Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter
            With da
                .SelectCommand = oSqlCommand
                .Fill(ds)
                .Dispose()
            End With
        End If
        ' Only the first result table is kept, and FillData binds it through the BindingSource.
        _Datasource = ds.Tables(0)
        FillData()
    End Sub


    ''' <summary>
    ''' Runs with _IsLoading set, so the combo changes it causes are not taken as typing. When a
    ''' source is bound and ValueMember is set, DropDown copies _Value into _DisplayText, and the
    ''' list-only types assign FirstListItem through Value, which the setter turns into an empty
    ''' string.
    ''' </summary>
    Private Sub SelectValue()
        Dim Index As Integer = -1
        Dim FirstListItem As String = Nothing

        _IsLoading = True
        If cboEingabe.Properties.DataSource IsNot Nothing Then
            If _ValueMember.Trim <> "" Then
                If Index = -1 Then
                    Select Case Type
                        Case eType.DropDown
                            _DisplayText = _Value
                        Case eType.DropDownList, eType.DropDownListExt
                            Value = FirstListItem
                            _IsLoading = False
                            Exit Sub
                    End Select
                End If
            End If
        End If

        _IsLoading = False
    End Sub
    ''' <summary>
    ''' Brings the child controls in line with the current state: which parts are visible, the
    ''' button image, password masking, which editor shows and what it holds, then the height and
    ''' the horizontal layout. SetValue is True only when called from the Value setter.
    ''' </summary>
    Private Sub RefreshDesign(Optional ByVal SetValue As Boolean = False)
        Dim EingabeSize As System.Drawing.Size
        Dim LabelPoint As System.Drawing.Point
        Dim EinheitPoint As System.Drawing.Point
        Dim ButtonPoint As System.Drawing.Point

        Dim LabelSize As Integer = 0
        Dim EinheitSize As Integer = 0
        Dim NewHeight As Integer = 0
        Dim NewHalf As Integer = 0

        Dim ToolTips As New ToolTip

        ' Guards against the SizeChanged events that the resizing below raises.
        _IsRefreshDesign = True

        '***Objektvisibility
        btnEingabe.Visible = IsButtonVisible
        lblLabel.Visible = IsLabelVisible
        lblEinheit.Visible = IsEinheitVisible

        Select Case ButtonImageInt
            Case eButtonImage.Standard
                Select Case Type
                    Case eType.Password
                        btnEingabe.Image = My.Resources.Eye
                        btnEingabe.Text = ""
                    Case Else
                        btnEingabe.Image = Nothing
                        btnEingabe.Text = "..."
                End Select
            Case eButtonImage.Points
                btnEingabe.Image = My.Resources._3Point
                btnEingabe.Text = ""
            Case eButtonImage.Eye
                btnEingabe.Image = My.Resources.Eye
                btnEingabe.Text = ""
            Case eButtonImage.User
                btnEingabe.Image = _ButtonImageUser
                btnEingabe.Text = ""
        End Select

        ' The button's MouseDown and MouseUp handlers lift this masking only while the button is
        ' held down.
        Select Case Type
            Case eType.Password
                txtEingabe.Properties.UseSystemPasswordChar = (True)
            Case Else
                txtEingabe.Properties.UseSystemPasswordChar = (False)
        End Select

        ToolTips.SetToolTip(btnEingabe, ButtonToolTip)

        Select Case Type
            Case eType.FileOpen, eType.FileSave, eType.FolderSelect
                txtEingabe.Visible = (True)
                txtDatum.Visible = (False)
                cboEingabe.Visible = (False)
                txtEingabe.Properties.ReadOnly = IsReadOnly
                ' Writing _Value raises TextChanged, which returns early because _ValueBack
                ' already holds the same text.
                txtEingabe.Text = _Value
                If _IsReadOnly = False Then
                    txtEingabe.ForeColor = _TextColor
                Else
                    txtEingabe.ForeColor = _TextReadOnlyColor
                End If
            Case eType.Textbox, eType.Password
                txtEingabe.Visible = (True)
                txtDatum.Visible = (False)
                cboEingabe.Visible = (False)
                txtEingabe.Properties.ReadOnly = IsReadOnly
                txtEingabe.Text = _Value
                If _IsReadOnly = False Then
                    txtEingabe.ForeColor = _TextColor
                Else
                    txtEingabe.ForeColor = _TextReadOnlyColor
                End If
            Case eType.Datum, eType.DatumUhrzeit
                txtEingabe.Visible = (False)
                txtDatum.Visible = (True)
                cboEingabe.Visible = (False)
                txtDatum.Properties.ReadOnly = IsReadOnly
                txtDatum.Text = _Value
                If _IsReadOnly = False Then
                    txtDatum.ForeColor = Color.Black
                Else
                    txtDatum.ForeColor = _TextReadOnlyColor
                End If
                ' Ten characters fit dd.mm.yyyy, as in "12.05.2023", and sixteen fit dd.mm.yyyy
                ' hh:mm, as in "12.05.2023 14:30".
                Select Case _Type
                    Case eType.Datum
                        txtDatum.Properties.MaxLength = 10
                    Case eType.DatumUhrzeit
                        txtDatum.Properties.MaxLength = 16
                End Select

            Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                ' A read-only list re-queries and resolves its display text only when a value has
                ' no display text yet, or when the Value setter asks for it, so plain layout
                ' passes avoid the query.
                If _IsReadOnly Then
                    If (_DisplayText.Trim = "" AndAlso _Value.Trim <> "") OrElse SetValue Then
                        FillDatasource()
                        SelectValue()
                    End If

                    txtEingabe.Visible = (True)
                    txtDatum.Visible = (False)
                    cboEingabe.Visible = (False)
                    txtEingabe.Properties.ReadOnly = (True)
                    txtEingabe.Text = _DisplayText
                    txtEingabe.ForeColor = _TextReadOnlyColor
                Else
                    ' Called on every pass, but it returns at once after the first load because
                    ' _Datasource is then set.
                    FillDatasource()
                    cboEingabe.Enabled = (True)
                    cboEingabe.BackColor = Color.White

                    SelectValue()


                    txtEingabe.Visible = (False)
                    txtDatum.Visible = (False)
                    cboEingabe.Visible = (True)
                    Select Case Type
                        Case eType.DropDownList
                            ' DropDownList only allows picking from the list. The other list types
                            ' accept typing, and when nothing is selected they show _Value as free
                            ' text.
                            cboEingabe.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
                        Case Else
                            cboEingabe.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                            If cboEingabe.EditValue Is Nothing Then cboEingabe.Text = _Value
                    End Select
                    cboEingabe.ForeColor = Color.Black
                End If
        End Select
        ' Every type gets at least 21 pixels, and a single-line Textbox is held at exactly 21. The
        ' new height is written back to the control only when it differs, which avoids a needless
        ' SizeChanged.
        NewHeight = Me.Height
        Select Case _Type
            Case eType.DropDown, eType.DropDownList, eType.DropDownListExt
                If NewHeight < 21 Then NewHeight = 21
            Case eType.Datum, eType.DatumUhrzeit, eType.Password, eType.FileOpen, eType.FileSave, eType.FolderSelect

                If NewHeight < 21 Then NewHeight = 21
            Case eType.Textbox
                If IsMultiLine = False Then NewHeight = 21
        End Select

        If Me.Height <> NewHeight Then
            Me.Height = NewHeight
        End If
        txtEingabe.Size = New System.Drawing.Size(txtEingabe.Width, NewHeight)
        cboEingabe.Size = New System.Drawing.Size(cboEingabe.Width, NewHeight)
        ' The button is 20 pixels high for control heights up to 21 and 21 pixels high above that.
        If NewHeight < 22 Then
            btnEingabe.Size = New System.Drawing.Size(30, 20)
        End If
        If NewHeight > 21 Then
            btnEingabe.Size = New System.Drawing.Size(30, 21)
        End If
        ' Centres the caption vertically but never lower than y = 2. With a height of 21 and a
        ' label 13 pixels high, (21 - 13) / 2 gives 4, which is capped to 2.
        NewHalf = CInt((Me.Height - lblLabel.Height) / 2)
        If NewHalf > 2 Then NewHalf = 2
        lblLabel.Location = (New Point(2, NewHalf))

        ' With a visible label, the editor starts at x = LabelWidth and loses that many pixels of
        ' width; with no label it starts at 0.
        If IsLabelVisible Then
            LabelPoint = New System.Drawing.Point(_LabelWidth, 0)
            LabelSize = _LabelWidth
        Else
            LabelPoint = New System.Drawing.Point(0, 0)
        End If
        If IsLabelBold Then
            lblLabel.Appearance.Font = New Font(lblLabel.Font, FontStyle.Bold)
        Else
            lblLabel.Appearance.Font = Nothing
        End If

        ' Space reserved on the right: the unit width if the unit is shown, plus the button width
        ' and 5 pixels of gap if the button is shown.
        If IsEinheitVisible Then
            EinheitSize += _EinheitWidth
        End If
        If IsButtonVisible Then
            EinheitSize += btnEingabe.Width + 5
        End If


        ' With Width 300, LabelWidth 120, unit 30 and a 30-pixel button, the reserve is 65, the
        ' unit sits at x = 235, the button at x = 269 and the editor spans from 120 to 235, 115
        ' pixels wide.
        If IsEinheitVisible Then
            EinheitPoint = New System.Drawing.Point(Me.Width - EinheitSize, 0)
            lblEinheit.Location = EinheitPoint
        End If
        If IsButtonVisible Then
            ButtonPoint = New System.Drawing.Point(Me.Width - btnEingabe.Width - 1, 0)
            btnEingabe.Location = ButtonPoint
        End If
        ' All three editors get the same box, so switching Type needs no extra layout.
        EingabeSize = New System.Drawing.Size(Me.Width - LabelSize - EinheitSize, Me.Height)
        txtEingabe.Location = (LabelPoint)
        txtEingabe.Size = EingabeSize
        txtDatum.Location = (LabelPoint)
        txtDatum.Size = EingabeSize

        cboEingabe.Location = (LabelPoint)
        cboEingabe.Size = EingabeSize


        '***ButtonTabstop
        btnEingabe.TabStop = ButtonTabStop
        _IsRefreshDesign = False
    End Sub

#End Region
#Region "Control - Events"
#Region "GotFocus"
    ''' <summary>
    ''' Re-lays out the parts when the control or an editor changes size or style, except during
    ''' loading or while RefreshDesign itself is running.
    ''' </summary>
    Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged, cboEingabe.StyleChanged, cboEingabe.SizeChanged, txtDatum.SizeChanged, txtDatum.StyleChanged, txtEingabe.SizeChanged, txtEingabe.StyleChanged
        If _IsLoading = True Then Exit Sub
        If _IsRefreshDesign = True Then Exit Sub
        RefreshDesign()
    End Sub
#Region "txtEingabe"
    ''' <summary>
    ''' Entering by keyboard, with no mouse button pressed, selects all the text at once. Entering
    ''' with the mouse leaves the selection to MouseUp, so the click can still place the caret.
    ''' While _HasFocus is already set the handler returns early, and GotFocusEx is not raised.
    ''' </summary>
    Private Sub txtEingabe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEingabe.GotFocus
        SetBackColor()
        If _HasFocus = True Then
            Exit Sub
        Else
            If _SelectOnFocus = True Then
                _HasFocus = False
                If Control.MouseButtons = MouseButtons.None Then
                    txtEingabe.SelectAll()
                    _HasFocus = (True)
                End If
            End If
        End If
        If _IsDisableEvents = False Then RaiseEvent GotFocusEx(Me)
    End Sub
#End Region
#Region "txtDatum"
    ''' <summary>
    ''' Same entry behaviour as txtEingabe_GotFocus, applied to the date box.
    ''' </summary>
    Private Sub txtDatum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.GotFocus
        SetBackColor()
        If _HasFocus = True Then
            Exit Sub
        Else
            If _SelectOnFocus = True Then
                _HasFocus = False
                If Control.MouseButtons = MouseButtons.None Then
                    txtDatum.SelectAll()
                    _HasFocus = (True)
                End If
            End If
        End If

        If _IsDisableEvents = False Then RaiseEvent GotFocusEx(Me)
    End Sub
#End Region
#Region "cboEingabe"
    ''' <summary>
    ''' Unlike the text editors, the combo does not return early when _HasFocus is already set, so
    ''' it selects again and always raises GotFocusEx.
    ''' </summary>
    Private Sub cboEingabe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEingabe.GotFocus
        SetBackColor()
        If _SelectOnFocus = True Then
            _HasFocus = False
            If Control.MouseButtons = MouseButtons.None Then
                cboEingabe.SelectAll()
                _HasFocus = (True)
            End If
        End If

        If _IsDisableEvents = False Then RaiseEvent GotFocusEx(Me)
    End Sub
#End Region
#End Region
#Region "SelectAll"
#Region "txtDatum"
    ''' <summary>
    ''' Completes the select-on-entry that a mouse click deferred. It runs only while the text is
    ''' not yet selected and the user did not drag out a selection of their own.
    ''' </summary>
    Private Sub txtDatum_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDatum.MouseUp
        If sender Is txtDatum Then
            If (Not _HasFocus) And txtDatum.SelectionLength = 0 Then
                txtDatum.SelectAll()
                _HasFocus = (True)
            End If
        End If
    End Sub
#End Region
#Region "txtEingabe"

    Private Sub txtEingabe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtEingabe.MouseUp
        If sender Is txtEingabe Then
            If (Not _HasFocus) And txtEingabe.SelectionLength = 0 Then
                txtEingabe.SelectAll()
                _HasFocus = (True)
            End If
        End If
    End Sub
#End Region
#Region "CboEingabe"
    Private Sub cboEingabe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboEingabe.MouseUp
        If sender Is cboEingabe Then
            If (Not _HasFocus) And cboEingabe.SelectionLength = 0 Then
                cboEingabe.SelectAll()
                _HasFocus = (True)
            End If
        End If
    End Sub
#End Region
#End Region
#Region "Validating"
    ''' <summary>
    ''' Checks the typed path for the file types when focus leaves the text box; an empty path
    ''' passes without any check.
    ''' </summary>
    Private Sub txtEingabe_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEingabe.Validating


        Dim FilePath As String = ""
        Dim bCancel As Boolean = False

        ' Skipped while loading, so programmatic changes are not validated.
        If _IsLoading = True Then Exit Sub
        Select Case Type
            Case eType.FileOpen
                FilePath = Value
                ' When the pointer is over the button, the check is skipped so that a bad or
                ' unfinished path does not block the click that opens the dialog.
                If _IsButtonMouseOver = True Then  'Ja, das brauchen wir
                    FilePath = ""
                End If
                ' FileOpen needs an existing file. The host can still refuse the path through
                ' FileValidating, which also puts focus back in the text box.
                If FilePath.Trim <> "" Then
                    If IO.File.Exists(FilePath) = False Then
                        MessageBox.Show("Bitte geben Sie eine gültige Datei an.", "Datei öffnen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True
                    Else
                        RaiseEvent FileValidating(Me, bCancel)
                        If bCancel = True Then
                            e.Cancel = True
                            txtEingabe.Focus()
                        Else
                        End If
                    End If
                Else

                End If

            Case eType.FileSave
                FilePath = Value
                If _IsButtonMouseOver = True Then  'Ja, das brauchen wir
                    FilePath = ""
                End If
                If FilePath.Trim <> "" Then
                    ' FileSave needs only the folder of the path to exist: for "C:\Temp\a.txt"
                    ' that is "C:\Temp". A bare file name gives an empty folder name, which fails
                    ' the check.
                    If IO.Directory.Exists(IO.Path.GetDirectoryName(FilePath)) = False Then
                        MessageBox.Show("Bitte geben Sie einen gültigen Dateipfad an.", "Datei speichern", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True
                    Else
                        RaiseEvent FileValidating(Me, bCancel)
                        If bCancel = True Then
                            e.Cancel = True
                            txtEingabe.Focus()
                        Else
                        End If
                    End If
                Else

                End If
            Case eType.FolderSelect
                FilePath = Value
                If _IsButtonMouseOver = True Then  'Ja, das brauchen wir
                    FilePath = ""
                End If
                If FilePath.Trim <> "" Then
                    ' FolderSelect needs the folder itself to exist before the host is asked
                    ' through FileValidating.
                    If IO.Directory.Exists(FilePath) = False Then
                        MessageBox.Show("Bitte geben Sie ein gültiges Verzeichnis an.", "Verzeichnis auswählen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True
                    Else
                        RaiseEvent FileValidating(Me, bCancel)
                        If bCancel = True Then
                            e.Cancel = True
                            txtEingabe.Focus()
                        Else
                        End If
                    End If
                Else

                End If
        End Select
    End Sub
#End Region
#Region "TextChanged"

    ''' <summary>
    ''' One handler serves all three editors. The sender checks make only the editor of the current
    ''' type commit, because RefreshDesign also writes text into the hidden ones. DropDownList and
    ''' DropDownListExt are not handled here; they commit through Validating and the Return key.
    ''' </summary>
    Private Sub txtEingabe_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEingabe.TextChanged, txtDatum.TextChanged, cboEingabe.TextChanged
        If _IsLoading = True Then Exit Sub
        Dim NewItem As System.Data.DataRowView
        Dim ListItem As ComponentFactory.Krypton.Toolkit.KryptonListItem
        Dim ItemOK As Boolean
        Select Case Type
            Case eType.FileOpen, eType.FileSave, eType.FolderSelect
                If sender IsNot txtEingabe Then Exit Sub
                ' A False result means characters were removed and the cleaned text was written
                ' back; if writing Text raises TextChanged again, that nested pass commits the
                ' cleaned text.
                If CheckText() = False Then Exit Sub
                ' Text equal to the last committed value is an echo or a change of whitespace
                ' only, so nothing is raised.
                If _ValueBack.Trim = txtEingabe.Text.Trim Then Exit Sub

                _LastValue = _Value
                _Value = txtEingabe.Text.Trim
                _ValueBack = _Value.Trim
                If _IsDisableEvents = False Then RaiseEvent ValueChanged(Me)

            Case eType.Textbox, eType.Password
                If sender IsNot txtEingabe Then Exit Sub
                If CheckText() = False Then Exit Sub
                If _ValueBack.Trim = txtEingabe.Text.Trim Then Exit Sub

                _LastValue = _Value
                _Value = txtEingabe.Text.Trim
                _ValueBack = _Value.Trim
                If _IsDisableEvents = False Then RaiseEvent ValueChanged(Me)

            Case eType.Datum, eType.DatumUhrzeit
                If sender IsNot txtDatum Then Exit Sub
                ' Shaping runs only while the text grows. On deletion the text is committed
                ' unshaped, which lets the user delete a dot that was added automatically. Or
                ' evaluates both sides, so CheckText runs even when the text is only dots and
                ' spaces.
                If _ValueBack.Length < txtDatum.Text.Length Then
                    If CheckText() Or txtDatum.Text.Replace(".", "").Trim = "" Then
                        If _ValueBack.Trim <> txtDatum.Text.Trim Then
                            _LastValue = _Value
                            _Value = txtDatum.Text.Trim
                            _ValueBack = _Value.Trim
                            If _IsDisableEvents = False Then RaiseEvent ValueChanged(Me)
                        End If
                    End If
                Else
                    If _ValueBack.Trim <> txtDatum.Text.Trim Then
                        _LastValue = _Value
                        _Value = txtDatum.Text.Trim
                        _ValueBack = _Value.Trim
                        If _IsDisableEvents = False Then RaiseEvent ValueChanged(Me)
                    End If
                End If

            Case eType.DropDown
                If sender IsNot cboEingabe Then Exit Sub
                If CheckText() = False Then Exit Sub

                ItemOK = False
                ' A selected KryptonListItem commits its Tag, and a selected data row commits its
                ' ValueMember column. Anything else, including no selection at all, commits the
                ' typed text.
                If cboEingabe.EditValue IsNot Nothing Then

                    If TypeOf cboEingabe.EditValue Is ComponentFactory.Krypton.Toolkit.KryptonListItem Then
                        ListItem = cboEingabe.EditValue
                        ItemOK = True
                        If _ValueBack.Trim <> ListItem.Tag.ToString.Trim Then
                            _LastValue = _Value
                            _Value = ListItem.Tag.ToString
                            _ValueBack = _Value.Trim
                            If _IsDisableEvents = False Then RaiseEvent ValueChanged(Me)
                            Exit Sub
                        End If
                    End If
                    If TypeOf cboEingabe.EditValue Is System.Data.DataRowView Then
                        NewItem = cboEingabe.EditValue
                        ItemOK = True
                        If _ValueMember.Trim <> "" Then
                            If _ValueBack.Trim <> NewItem(_ValueMember).ToString.Trim Then
                                _LastValue = _Value
                                _Value = NewItem(_ValueMember).ToString.Trim
                                _ValueBack = _Value.Trim
                                If _IsDisableEvents = False Then RaiseEvent ValueChanged(Me)
                                Exit Sub
                            End If
                        End If
                    End If
                    If Not ItemOK Then
                        If _ValueBack.Trim <> cboEingabe.Text.Trim Then
                            _LastValue = _Value
                            _Value = cboEingabe.Text.Trim
                            _ValueBack = _Value.Trim
                            If _IsDisableEvents = False Then RaiseEvent ValueChanged(Me)
                        Else
                        End If
                    Else
                    End If
                Else

                    If _ValueBack.Trim <> cboEingabe.Text.Trim Then
                        _LastValue = _Value
                        _Value = cboEingabe.Text.Trim
                        _ValueBack = _Value.Trim
                        If _IsDisableEvents = False Then RaiseEvent ValueChanged(Me)
                    Else
                    End If
                End If
        End Select
    End Sub
#End Region
#Region "Click - Buttons"

#End Region
#Region "Button - Dialog"
    Sub ShowFileDialog(ByVal nDialogType As eDialogType, ByVal sTitle As String, ByVal sFile As String, ByVal sFileFilter As String, ByVal nFilterIndex As Integer, Optional ByVal OverwritePrompt As Boolean = True)
        Dim oFileInfo As System.IO.FileInfo

        If sFileFilter = "" Then
            sFileFilter = "Alle Dateien|*.*"
            nFilterIndex = 1
        ElseIf nFilterIndex <= 1 Then
            nFilterIndex = 1
        End If

        If sTitle.Trim = "" Then
            Select Case nDialogType
                Case eDialogType.FolderBrowserDialog
                    sTitle = "Verzeichnis wählen"
                Case eDialogType.OpenFileDialog
                    sTitle = "Datei öffnen..."
                Case eDialogType.OpenSaveDialog
                    sTitle = "Datei speichern..."
            End Select
        End If

        Select Case nDialogType
            Case eDialogType.FolderBrowserDialog
                Dim fbd As New FolderBrowserDialog
                With fbd
                    .Description = sTitle
                    .ShowNewFolderButton = FileDialog_ShowNewFolderButton
                    .Description = FileDialog_FolderBrowserDescription
                    If sFile.Trim <> "" Then
                        oFileInfo = New IO.FileInfo(sFile)
                        If IO.Directory.Exists(oFileInfo.DirectoryName) Then
                            .SelectedPath = oFileInfo.DirectoryName
                        End If
                    End If
                    If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                    sFile = .SelectedPath
                End With
            Case eDialogType.OpenFileDialog
                Dim openfiledialog As New OpenFileDialog
                With openfiledialog

                    If sFile.Trim <> "" Then
                        oFileInfo = New IO.FileInfo(sFile)
                        If IO.Directory.Exists(oFileInfo.DirectoryName) Then
                            .InitialDirectory = oFileInfo.DirectoryName
                        End If
                        .FileName = oFileInfo.Name
                    End If

                    .Filter = sFileFilter
                    .FilterIndex = nFilterIndex
                    .Title = sTitle
                    .CheckPathExists = True
                    .RestoreDirectory = True
                    If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                    sFile = .FileName
                    If sFile = "" Then Exit Sub
                End With
            Case eDialogType.OpenSaveDialog
                Dim savefiledialog As New SaveFileDialog
                With savefiledialog
                    If sFile.Trim <> "" Then
                        oFileInfo = New IO.FileInfo(sFile)
                        If IO.Directory.Exists(oFileInfo.DirectoryName) Then
                            .InitialDirectory = oFileInfo.DirectoryName
                        End If
                        .FileName = oFileInfo.Name
                    End If
                    .Filter = sFileFilter
                    .FilterIndex = nFilterIndex
                    .Title = sTitle
                    .CheckPathExists = True
                    .RestoreDirectory = True
                    .CheckFileExists = False
                    .OverwritePrompt = OverwritePrompt
                    If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                    sFile = .FileName
                    If sFile = "" Then Exit Sub
                End With
        End Select
        Value = sFile
        RaiseEvent FileDialogFinished()
        txtEingabe.Focus()
    End Sub

    Private Sub btnEingabe_FileDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEingabe.Click
        Dim DialogType As Eingabe.eDialogType
        Dim OverwritePrompt As Boolean
        Dim Cancel As Boolean = True
        Dim InitialDirectory As String = ""
        Dim Title As String = ""
        Dim FileFilter As String = FileDialog_FileFilter
        Dim FilterIndex As Integer = FileDialog_FilterIndex
        Select Case Type
            Case eType.Textbox
                If _IsDisableEvents = False Then RaiseEvent FileDialog(Cancel, DialogType, Title, FileFilter, FilterIndex, InitialDirectory, OverwritePrompt)
            Case eType.FolderSelect
                DialogType = Eingabe.eDialogType.FolderBrowserDialog
                InitialDirectory = txtEingabe.Text
            Case eType.FileSave
                DialogType = Eingabe.eDialogType.SaveFileDialog
                FileFilter = FileDialog_FileFilter
                FilterIndex = FileDialog_FilterIndex
                InitialDirectory = txtEingabe.Text
            Case eType.FileOpen
                DialogType = Eingabe.eDialogType.OpenFileDialog
                FileFilter = FileDialog_FileFilter
                FilterIndex = FileDialog_FilterIndex
                InitialDirectory = txtEingabe.Text
        End Select

        Select Case Type
            Case eType.FolderSelect, eType.FileOpen, eType.FileSave
            Case Else
                If Cancel = True Then
                    If _IsDisableEvents = False Then RaiseEvent ButtonClick(Me)
                    Exit Sub
                End If
        End Select
        ShowFileDialog(DialogType, Title, InitialDirectory, FileFilter, FilterIndex, OverwritePrompt)
    End Sub

#End Region

#Region "Validating"
    ''' <summary>
    ''' Turns the combo's current state into _Value and _DisplayText, and raises ValueChanged when
    ''' the result differs from _ValueBack. _LastValue is not touched here.
    ''' </summary>
    Private Sub SetNewSelectedValue()
        Dim dt As DataTable
        Dim dr As DataRow

        ' An unbound combo reads the KryptonListItem in EditValue. With no selection, the typed
        ' text becomes both the value and the display text.
        If cboEingabe.Properties.DataSource Is Nothing Then
            If cboEingabe.EditValue IsNot Nothing Then
                Dim li As ComponentFactory.Krypton.Toolkit.KryptonListItem = TryCast(cboEingabe.EditValue, ComponentFactory.Krypton.Toolkit.KryptonListItem)
                _Value = li.Tag.ToString
                _DisplayText = li.ShortText
            Else
                _Value = cboEingabe.Text.Trim
                _DisplayText = cboEingabe.Text.Trim
                _IsLoading = True
                Dim c As New ComponentFactory.Krypton.Toolkit.KryptonListItem(_DisplayText)
                c.Tag = _Value
                cboEingabe.Properties.DisplayMember = "ShortText"
                cboEingabe.Properties.ValueMember = "Tag"
                SelectValue()
            End If

        Else
            ' A bound combo with a selected row takes the value and the display text from the
            ' member columns, each only if that column exists in the row's table.
            If cboEingabe.EditValue IsNot Nothing Then
                Dim dr2 As DataRowView = TryCast(cboEingabe.EditValue, DataRowView)
                If dr2.Row.Table.Columns.Contains(_ValueMember) Then
                    _Value = dr2(_ValueMember).ToString
                End If
                If dr2.Row.Table.Columns.Contains(_DisplayMember) Then
                    _DisplayText = dr2(_DisplayMember).ToString
                End If
            Else
                ' Typed text in a bound DropDown is added to the table as a new row with the same
                ' value and display text, unless a row with that value already exists.
                If _Type = eType.DropDown Then
                    _Value = cboEingabe.Text.Trim
                    _DisplayText = cboEingabe.Text.Trim
                    _IsLoading = True
                    dt = TryCast(_BindingSource.DataSource, DataTable)
                    If dt.Columns.Contains(_DisplayMember) And dt.Columns.Contains(_ValueMember) Then
                        ' Single quotes are doubled for the DataTable.Select expression, so the
                        ' value O'Neil gives the filter [column]='O''Neil'.
                        If dt.Select(_ValueMember & "='" & _Value.Replace("'", "''") & "'").Length = 0 Then
                            dr = dt.Rows.Add()
                            With dr
                                .Item(_DisplayMember) = _DisplayText
                                .Item(_ValueMember) = _Value
                            End With
                        End If
                    End If
                    ' Rebinding resets the filter and the sort, so the newly added row appears in
                    ' the list at its sorted place.
                    _BindingSource.DataSource = dt
                    _BindingSource.Filter = ""
                    If _IsSorted = True Then _BindingSource.Sort = DisplayMember
                    cboEingabe.Properties.DataSource = _BindingSource
                    SelectValue()
                End If
            End If
        End If
        If _ValueBack.Trim <> _Value.Trim Then
            _ValueBack = Value
            If _IsDisableEvents = False Then RaiseEvent ValueChanged(Me)
        Else
        End If
        _IsLoading = False
    End Sub

    Private Sub SelectFirstItem(ByVal Value As String)
    End Sub


    ''' <summary>
    ''' Textbox and Password do no list work. A DropDown without IsCheckForListItems commits its
    ''' entry at once. Every other case goes through CheckListItemsMode.
    ''' </summary>
    Private Sub cboEingabe_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cboEingabe.Validating
        Dim Cancel As Boolean = False
        Dim CancelNotInList As Boolean = True
        Select Case _Type
            Case eType.Textbox, eType.Password
                Exit Sub
            Case eType.DropDown
                If _IsCheckForListItems = False Then
                    SetNewSelectedValue()
                    Exit Sub
                End If
        End Select
        If Cancel = False Then
            Select Case _CheckListItemsMode
                Case eCheckListItemsMode.CancelEvent
                    ' CancelNotInList starts as True, so the entry is refused unless a handler
                    ' sets it to False. With IsDisableEvents set, no handler runs, and the
                    ' validation is therefore cancelled.
                    If _IsDisableEvents = False Then RaiseEvent ItemNotInList(Me, CancelNotInList)
                    e.Cancel = CancelNotInList
                    If CancelNotInList = True Then
                        Exit Sub
                    End If
                Case eCheckListItemsMode.UseFirst
                    SelectFirstItem(cboEingabe.Text.Trim.ToLower)
            End Select
        End If
        ' Reached only when the entry is accepted, either by UseFirst or by a handler that cleared
        ' CancelNotInList.
        SetNewSelectedValue()
    End Sub
#End Region
#Region "Popup"

    ''' <summary>
    ''' Narrows the DropDownListExt list to the rows matching the typed text, then puts the typed
    ''' text back with the caret at its end.
    ''' </summary>
    Private Sub SetNewComboFilter(ByVal FilterText As String)

        ' Does nothing without a bound source or when the source has no rows.
        If _BindingSource Is Nothing Then Exit Sub
        If _BindingSource.DataSource Is Nothing Then Exit Sub
        If _BindingSource.Count = 0 Then Exit Sub
        _IsLoading = True
        _BindingSource.Filter = GetFilterText(FilterText)
        Dim LastRowView As DataRowView

        ' No match shows the full list again. A single match whose display text equals the input
        ' also shows the full list. With rows Berlin, Bern and Bonn, "Ber" leaves two rows, while
        ' "Bonn" and "xyz" both show all three.
        Select Case _BindingSource.Count
            Case 0
                _BindingSource.Filter = ""
            Case 1
                LastRowView = TryCast(_BindingSource(0), DataRowView)
                If LastRowView IsNot Nothing Then
                    If LastRowView(_DisplayMember).ToString.Trim.ToLower = FilterText.ToLower.Trim Then
                        _BindingSource.Filter = ""
                    End If
                Else
                    _BindingSource.Filter = ""
                End If

        End Select
        If _IsSorted = True Then _BindingSource.Sort = DisplayMember
        cboEingabe.SuspendLayout()

        ' The text is written back because filtering the list can change the combo's text; the
        ' caret goes to the end and nothing stays selected, so the user can keep typing.
        Select Case _BindingSource.Count
            Case 1
                cboEingabe.Text = FilterText
                cboEingabe.SelectionStart = cboEingabe.Text.Length
                cboEingabe.SelectionLength = 0
            Case Is < 20
                cboEingabe.Text = FilterText
                cboEingabe.SelectionStart = cboEingabe.Text.Length
                cboEingabe.SelectionLength = 0
            Case Else
                cboEingabe.Text = FilterText
                cboEingabe.SelectionStart = cboEingabe.Text.Length
                cboEingabe.SelectionLength = 0
        End Select

        cboEingabe.ResumeLayout()
        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Decides by type name whether a column holds integral or floating-point numbers.
    ''' GetFilterText compares such columns by equality instead of LIKE.
    ''' </summary>
    Private Function IsColNumeric(oColumn As DataColumn) As Boolean
        If oColumn Is Nothing Then Return False
        Dim DataType As String = oColumn.DataType.ToString
        If DataType = GetType(System.Byte).ToString Then Return True
        If DataType = GetType(System.Decimal).ToString Then Return True
        If DataType = GetType(System.Double).ToString Then Return True
        If DataType = GetType(System.Int16).ToString Then Return True
        If DataType = GetType(System.Int32).ToString Then Return True
        If DataType = GetType(System.Int64).ToString Then Return True
        If DataType = GetType(System.SByte).ToString Then Return True
        If DataType = GetType(System.Single).ToString Then Return True
        If DataType = GetType(System.UInt16).ToString Then Return True
        If DataType = GetType(System.UInt32).ToString Then Return True
        If DataType = GetType(System.UInt64).ToString Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Acts on all three editors, hidden ones included; SelectText does the same with the given
    ''' start and length.
    ''' </summary>
    Public Sub ClearSelection()
        txtEingabe.Select(0, 0)
        txtDatum.Select(0, 0)
        cboEingabe.Select(0, 0)
    End Sub
    Public Sub SelectText(Start As Integer, Length As Integer)
        txtEingabe.Select(Start, Length)
        txtDatum.Select(Start, Length)
        cboEingabe.Select(Start, Length)

    End Sub
    ''' <summary>
    ''' Builds a DataView filter that ORs one test per column of the bound table, and returns an
    ''' empty string, meaning no filter, for a missing or empty table.
    ''' </summary>
    Private Function GetFilterText(ByVal FilterText As String) As String
        Dim oSb As New System.Text.StringBuilder
        Dim Weert As String
        Dim dt As DataTable = TryCast(_BindingSource.DataSource, DataTable)

        If dt Is Nothing Then Return ""
        If dt.Rows.Count = 0 Then Return ""

        ' Numeric columns are compared with = only when the input is a number. Boolean columns
        ' take ja, true or wahr as 1 and nein, false or falsch as 0. Guid columns are tested only
        ' for 36-character input, and all other columns use LIKE '%text%' with single quotes
        ' doubled.
        For ColIndex As Integer = 0 To dt.Columns.Count - 1
            If IsColNumeric(dt.Columns(ColIndex)) Then
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(FilterText) = True Then
                    If oSb.ToString = "" Then
                        oSb.Append("[" & dt.Columns(ColIndex).ColumnName & "] = " & FilterText)
                    Else
                        oSb.Append(" OR [" & dt.Columns(ColIndex).ColumnName & "] = " & FilterText)
                    End If
                End If
            Else
                If dt.Columns(ColIndex).DataType.ToString = GetType(System.Boolean).ToString Then
                    Select Case FilterText.ToLower.Trim
                        Case "ja"
                            Weert = "1"
                        Case "true"
                            Weert = "1"
                        Case "wahr"
                            Weert = "1"
                        Case "nein"
                            Weert = "0"
                        Case "false"
                            Weert = "0"
                        Case "falsch"
                            Weert = "0"
                        Case Else
                            Weert = ""
                    End Select
                    If Weert <> "" Then
                        If oSb.ToString = "" Then
                            oSb.Append("[" & dt.Columns(ColIndex).ColumnName & "] = " & Weert)
                        Else
                            oSb.Append(" OR [" & dt.Columns(ColIndex).ColumnName & "] = " & Weert)
                        End If
                    End If
                Else
                    If dt.Columns(ColIndex).DataType.ToString = GetType(System.Guid).ToString Then
                        If FilterText.Trim.Length = 36 Then
                            If oSb.ToString = "" Then
                                oSb.Append("[" & dt.Columns(ColIndex).ColumnName & "] = '" & FilterText.Replace("'", "''") & "'")
                            Else
                                oSb.Append(" OR [" & dt.Columns(ColIndex).ColumnName & "] = '" & FilterText.Replace("'", "''") & "'")
                            End If
                        End If
                    Else
                        ' For columns Id (Int32), Name (String) and Active (Boolean), the input
                        ' "ja" gives "[Name] LIKE '%ja%' OR [Active] = 1", and the input "12"
                        ' gives "[Id] = 12 OR [Name] LIKE '%12%'".
                        If oSb.ToString = "" Then
                            oSb.Append("[" & dt.Columns(ColIndex).ColumnName & "] LIKE '%" & FilterText.Replace("'", "''") & "%'")
                        Else
                            oSb.Append(" OR [" & dt.Columns(ColIndex).ColumnName & "] LIKE '%" & FilterText.Replace("'", "''") & "%'")
                        End If
                    End If
                End If
            End If
        Next
        Return oSb.ToString
    End Function
#End Region
#Region "Eingabe"
    ''' <summary>
    ''' For DropDown and DropDownList, Return commits the entry and Escape reselects the committed
    ''' value. For DropDownListExt, only letters, Backspace and Delete refilter the list, so typing
    ''' a digit leaves the filter as it was.
    ''' </summary>
    Private Sub cboEingabe_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboEingabe.KeyUp
        Dim ComboText As String

        Select Case _Type
            Case eType.DropDown, eType.DropDownList
                Select Case e.KeyCode
                    Case Keys.Return
                        SetNewSelectedValue()
                    Case Keys.Escape
                        ComboText = _Value
                        _Value = ComboText
                        SelectValue()
                End Select
            Case eType.DropDownListExt
                ComboText = cboEingabe.Text
                Select Case e.KeyCode
                    Case Keys.A To Keys.Z
                        SetNewComboFilter(ComboText)
                    Case Keys.Back, Keys.Delete
                        SetNewComboFilter(ComboText)
                    Case Keys.Return
                End Select
        End Select
    End Sub

    Private Function ListStartsWith(ByVal sText As String) As Boolean
        If sText.Trim = "" Then Return False
        Return False
    End Function

    Private Function ListContains(ByVal sText As String) As Boolean
        If sText.Trim = "" Then Return False
        Return False
    End Function

    ''' <summary>
    ''' Before a key reaches the combo, works out the text in front of the caret and the text that
    ''' would result, and may suppress the key for the list-only types.
    ''' </summary>
    Private Sub cboEingabe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboEingabe.KeyPress
        Dim NewText As String = ""
        Dim StartText As String
        Dim IsCheck As Boolean = True
        Dim ValidChars As String = "abcdefghijklmnopqrstuvwxyz1234567890ß@€<>,;.:-_#'+*´`?=)(/&%$§""!"
        Dim SelStart As Integer = cboEingabe.SelectionStart

        ' The caret at 0 or past the end falls back to the whole text.
        If SelStart > 0 And SelStart <= cboEingabe.Text.Length Then
            StartText = cboEingabe.Text.Substring(0, SelStart)
        Else
            StartText = cboEingabe.Text
        End If
        ' Keys outside this set, such as Backspace, pass through unchecked. The comparison uses
        ' lower case, so capitals count as their lower-case letters.
        If Not ValidChars.Contains(e.KeyChar.ToString.ToLower) Then Exit Sub
        ' The resulting text is built only while the caret is strictly inside the text; otherwise
        ' it stays empty and the single key is checked instead.
        If SelStart > 0 And SelStart < cboEingabe.Text.Length Then NewText = cboEingabe.Text.Substring(0, SelStart) & e.KeyChar.ToString

        Select Case _Type
            Case eType.DropDownListExt
                If IsCheck Then
                    If ListContains(StartText) Then e.Handled = True
                End If
            Case eType.DropDownList
                ' DropDownList checks only the ASCII letters A to Z and a to z, codes 65 to 90 and
                ' 97 to 122, and suppresses the key when no list entry starts with the result.
                If (Asc(e.KeyChar) > 64 And Asc(e.KeyChar) < 91) Or (Asc(e.KeyChar) > 96 And Asc(e.KeyChar) < 123) Then
                    If NewText.Trim = "" Then
                        If Not ListStartsWith(e.KeyChar.ToString) Then e.Handled = True
                    Else
                        If Not ListStartsWith(NewText) Then e.Handled = True
                    End If
                End If
        End Select
    End Sub

#End Region

    Private Sub cboEingabe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboEingabe.KeyDown
        ' Saves the text as it was before the key changed it, in the combo's Tag.
        cboEingabe.Tag = cboEingabe.Text
        If sender Is cboEingabe Then
            If _IsDisableEvents = False Then RaiseEvent ControlKeyDown(Me, e)
            If e.Handled = True Then Exit Sub
        End If
    End Sub
#Region "New"
    ''' <summary>
    ''' InitializeComponent builds the child controls while _IsLoading is still True, so their setup
    ''' events are ignored; mouse handlers are then attached to each editor, and loading ends on the
    ''' last line.
    ''' </summary>
    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        AddHandler txtEingabe.MouseClick, AddressOf txtEingabe_MouseClick
        AddHandler txtEingabe.MouseDoubleClick, AddressOf txtEingabe_MouseDoubleClick
        AddHandler txtEingabe.MouseUp, AddressOf txtEingabe_MouseUp

        AddHandler txtDatum.MouseClick, AddressOf txtDatum_MouseClick
        AddHandler txtDatum.MouseDoubleClick, AddressOf txtDatum_MouseDoubleClick
        AddHandler txtDatum.MouseUp, AddressOf txtDatum_MouseUp

        AddHandler cboEingabe.MouseClick, AddressOf cboEingabe_MouseClick
        AddHandler cboEingabe.MouseDoubleClick, AddressOf cboEingabe_MouseDoubleClick
        AddHandler cboEingabe.MouseUp, AddressOf cboEingabe_MouseUp

        _IsLoading = False
    End Sub
#End Region

    Private Sub txtEingabe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEingabe.KeyDown
        If sender Is txtEingabe Then
            If _IsDisableEvents = False Then RaiseEvent ControlKeyDown(Me, e)
            If e.Handled = True Then Exit Sub
        End If
    End Sub

    Private Sub txtEingabe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEingabe.KeyPress
        If sender Is txtEingabe Then
            If _IsDisableEvents = False Then RaiseEvent ControlKeyPress(Me, e)
            If e.Handled = True Then Exit Sub
        End If
    End Sub

    Private Sub txtEingabe_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEingabe.KeyUp
        If sender Is txtEingabe Then
            If _IsDisableEvents = False Then RaiseEvent ControlKeyUp(Me, e)
            If e.Handled = True Then Exit Sub
        End If
    End Sub
    Private Sub txtDatum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyDown
        If sender Is txtDatum Then
            If _IsDisableEvents = False Then RaiseEvent ControlKeyDown(Me, e)
            If e.Handled = True Then Exit Sub
        End If
    End Sub

    Private Sub txtDatum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDatum.KeyPress
        If sender Is txtDatum Then
            If _IsDisableEvents = False Then RaiseEvent ControlKeyPress(Me, e)
            If e.Handled = True Then Exit Sub
        End If
    End Sub

    Private Sub txtDatum_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDatum.KeyUp
        If sender Is txtDatum Then
            If _IsDisableEvents = False Then RaiseEvent ControlKeyUp(Me, e)
            If e.Handled = True Then Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Clearing _HasFocus on LostFocus and Leave makes the next entry select all the text again.
    ''' </summary>
    Private Sub cboEingabe_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEingabe.LostFocus
        _HasFocus = False
        SetBackColor()
    End Sub
    Private Sub txtEingabe_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEingabe.LostFocus
        _HasFocus = False
        SetBackColor()
    End Sub
    Private Sub txtDatum_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.LostFocus
        _HasFocus = False
        SetBackColor()
    End Sub
    Private Sub txtEingabe_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEingabe.Leave
        _HasFocus = False
    End Sub
    Private Sub txtDatum_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatum.Leave
        _HasFocus = False
    End Sub
    Private Sub cboEingabe_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEingabe.Leave
        _HasFocus = False
    End Sub


    ''' <summary>
    ''' Focus on the button or the label also reaches the host as GotFocusEx.
    ''' </summary>
    Private Sub btnEingabe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEingabe.GotFocus
        If _IsDisableEvents = False Then RaiseEvent GotFocusEx(Me)
    End Sub

    Private Sub lblLabel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblLabel.GotFocus
        If _IsDisableEvents = False Then RaiseEvent GotFocusEx(Me)
    End Sub

    Private Sub cboEingabe_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboEingabe.MouseClick
        If sender Is cboEingabe Then
            If _IsDisableEvents = False Then RaiseEvent ControlMouseClick(Me, e)
        End If
    End Sub

    Private Sub cboEingabe_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboEingabe.MouseDoubleClick
        If sender Is cboEingabe Then
            If _IsDisableEvents = False Then RaiseEvent ControlMouseDoubleClick(Me, e)
        End If
    End Sub

    Private Sub txtDatum_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDatum.MouseClick
        If sender Is txtDatum Then
            If _IsDisableEvents = False Then RaiseEvent ControlMouseClick(Me, e)
        End If
    End Sub

    Private Sub txtDatum_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDatum.MouseDoubleClick
        If sender Is txtDatum Then
            If _IsDisableEvents = False Then RaiseEvent ControlMouseDoubleClick(Me, e)
        End If
    End Sub

    Private Sub txtEingabe_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtEingabe.MouseClick
        If sender Is txtEingabe Then
            If _IsDisableEvents = False Then RaiseEvent ControlMouseClick(Me, e)
        End If
    End Sub

    Private Sub txtEingabe_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtEingabe.MouseDoubleClick
        If sender Is txtEingabe Then
            If _IsDisableEvents = False Then RaiseEvent ControlMouseDoubleClick(Me, e)
        End If
    End Sub

    ''' <summary>
    ''' For Password, the text is readable only while the button is held down; MouseUp masks it
    ''' again.
    ''' </summary>
    Private Sub btnEingabe_MouseDown(sender As Object, e As MouseEventArgs) Handles btnEingabe.MouseDown
        If Type = eType.Password Then
            txtEingabe.Properties.UseSystemPasswordChar = False
        End If
    End Sub

    Private Sub btnEingabe_MouseUp(sender As Object, e As MouseEventArgs) Handles btnEingabe.MouseUp
        If Type = eType.Password Then
            txtEingabe.Properties.UseSystemPasswordChar = True
        End If
    End Sub

    ''' <summary>
    ''' Feeds _IsButtonMouseOver, which txtEingabe_Validating uses to let a click on the dialog
    ''' button through without a path warning.
    ''' </summary>
    Private Sub btnEingabe_MouseEnter(sender As Object, e As EventArgs) Handles btnEingabe.MouseEnter
        _IsButtonMouseOver = True
    End Sub

    Private Sub btnEingabe_MouseLeave(sender As Object, e As EventArgs) Handles btnEingabe.MouseLeave
        _IsButtonMouseOver = False
    End Sub
#End Region
End Class
End Namespace
