''' <summary>
''' Provides a filter input bar with a header, a text box prefilled with "WHERE ", a syntax-help
''' combo box and buttons, and turns user actions into events rather than running anything itself.
''' Apply and Enter sort the text by prefix: "CMD:" goes to ExecuteCommand, leading UPDATE, DELETE,
''' INSERT or SELECT go to ExecuteSQLCommand, and anything else loses a leading WHERE and goes to
''' ApplyFilterClicked. Check repeats that path for plain filters only. Syntax entries can insert
''' text at the caret through AddFilterText, and a flag keeps programmatic splitter moves from
''' raising SplitterMoved.
''' </summary>
Public Class FilterBarStyle

#Region "Events"

    Public Event ApplyFilterClicked(ByVal FilterText As String)
    Public Event CheckFilterClicked(ByVal FilterText As String)
    Public Event LoadFilterClicked()
    Public Event SaveFilterClicked()

    Public Enum eCommandType
        SQL_Select = 1
        SQL_Update = 2
        SQL_Insert = 3
        SQL_Delete = 4
    End Enum

    ''' <summary>
    ''' Raised by Apply only, carrying the untrimmed, original-case text of the box.
    ''' </summary>
    Public Event ExecuteSQLCommand(ByVal CommandType As eCommandType, ByVal Command As String)
    ''' <summary>
    ''' Raised with the text after "CMD:", uppercased and trimmed.
    ''' </summary>
    Public Event ExecuteCommand(ByVal Command As String)

    ''' <summary>
    ''' Raised after a "#ADDTOFILTER#" syntax entry was inserted; Tag then holds the inserted text
    ''' without the marker.
    ''' </summary>
    Public Event SyntaxAdded(ByVal ShortText As String, ByVal Tag As Object)
    Public Event SyntaxClicked(ByVal ShortText As String, ByVal Tag As Object)

    Public Event TextFontChanged(ByVal Font As Font)

    ''' <summary>
    ''' Not raised while the SplitterDistance setter runs, so handlers that store the distance and
    ''' set it back do not loop.
    ''' </summary>
    Public Event SplitterMoved(SplitterWidth As Int32)

#End Region

#Region "Property"

    Private _Res As New Ressourcen16.clsRessources

    Public Property ContextMenuHeader As ContextMenuStrip
        Get
            Return _ContextMenu
        End Get
        Set(ByVal value As ContextMenuStrip)
            ' The menu button is visible exactly while a menu is assigned, which keeps
            ' cmd_Menu_Click from being reached with no menu to show.
            _ContextMenu = value

            Me.cmd_Menu.Visible = Not _ContextMenu Is Nothing
        End Set
    End Property
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

    Public Property SplitterDistance As Int32
        Get
            Return Me.SplitContainer.SplitterDistance
        End Get
        Set(ByVal value As Int32)
            ' The flag is read by SplitContainer_SplitterMoved; it is reset right after, so only
            ' moves made outside this setter raise the event.
            _NoSplitterMovedEvent = True
            Me.SplitContainer.SplitterDistance = value
            _NoSplitterMovedEvent = False
        End Set
    End Property

    Private _NoSplitterMovedEvent As Boolean = False

    Public Property HeaderIcon As Image
        Get
            Return Me.Header.Values.Image
        End Get
        Set(ByVal value As Image)
            Me.Header.Values.Image = value
        End Set
    End Property


    Public Property HeaderTitle As String
        Get
            Return Me.Header.Values.Heading
        End Get
        Set(ByVal value As String)
            Me.Header.Values.Heading = value
        End Set
    End Property

    Public Property HeaderDescription As String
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
            Me.KryptonManager.GlobalPaletteMode = value
        End Set
    End Property

    Public Property Image As Image
        Get
            Return Me.PictureBox.Image
        End Get
        Set(ByVal value As Image)
            Me.PictureBox.Image = value
        End Set
    End Property

    Public ReadOnly Property SyntaxItems As FilterBarSyntaxCollection
        Get
            ' Each read returns a new wrapper around cbo_Syntaxhilfe, so no state is kept in this
            ' property between calls.
            Dim newCollection As New FilterBarSyntaxCollection(Me.cbo_Syntaxhilfe)
            Return newCollection
        End Get
    End Property


    Public Property IsLoadSaveVisible As Boolean
        Get
            ' Load and Save are always set together, so reading the Load button is enough.
            Return Me.cmd_Load.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.cmd_Load.Visible = value
            Me.cmd_Save.Visible = value
        End Set
    End Property

    Public Property IsSyntaxVisible As Boolean
        Get
            Return Me.cbo_Syntaxhilfe.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.cbo_Syntaxhilfe.Visible = value
        End Set
    End Property

    Public Property TextFont As Font
        Get
            ' Reads the normal state, while the setter writes all four states so the font does not
            ' change when the box gains focus or is disabled.
            Return Me.txt_Filter.StateNormal.Content.Font
        End Get
        Set(ByVal value As Font)
            Me.txt_Filter.StateActive.Content.Font = value
            Me.txt_Filter.StateCommon.Content.Font = value
            Me.txt_Filter.StateDisabled.Content.Font = value
            Me.txt_Filter.StateNormal.Content.Font = value
        End Set
    End Property


    Public Property FilterText As String
        Get
            Return Me.txt_Filter.Text
        End Get
        Set(ByVal value As String)
            Me.txt_Filter.Text = value
            ' Puts the caret at the end with nothing selected, so typing continues after the
            ' assigned text.
            Me.txt_Filter.SelectionStart = Len(Me.txt_Filter.Text)
            Me.txt_Filter.SelectionLength = 0
        End Set
    End Property

    Public Property BackgroundColor As Color
        Get
            Return Me.BackColor
        End Get
        Set(ByVal value As Color)
            Try
                ' When IsThemeActivated returns False the requested color is ignored and the
                ' system Control color is used; the same fallback applies if anything throws.
                If IsThemeActivated() = False Then Me.BackColor = Color.FromKnownColor(KnownColor.Control) : Exit Property
                Me.BackColor = value
            Catch ex As Exception
                Me.BackColor = Color.FromKnownColor(KnownColor.Control)
            End Try
        End Set
    End Property

#End Region

#Region "Control Events"

    Private Sub cmd_Apply_Click(sender As Object, e As EventArgs) Handles cmd_Apply.Click
        Try
            ' Example: an empty box becomes "WHERE ", which is trimmed to "WHERE", stripped to ""
            ' and raised as ApplyFilterClicked(""). Text of only spaces is not replaced and passes
            ' through unchanged.
            Dim sSQL As String = Me.txt_Filter.Text

            'Wenn leerer Text, den text einfügen
            If sSQL = "" Then Me.txt_Filter.Text = "WHERE " : sSQL = "WHERE "

            'Sonderkommandos, wenn mit KOMMANDO: beginnt
            If sSQL.Trim.ToUpper.StartsWith("CMD:") Then

                ' "cmd: reload" becomes "CMD: RELOAD", then " RELOAD", then "RELOAD"; the whole
                ' command is uppercased and every "CMD:" in it is removed.
                sSQL = sSQL.ToUpper.Replace("CMD:", "").Trim
                RaiseEvent ExecuteCommand(sSQL)

                Exit Sub
            End If

            'Hier nicht mehr default-Aktionen anbieten
            If sSQL.Trim.ToUpper.StartsWith("UPDATE") Then
                RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Update, sSQL)
                Exit Sub
            ElseIf sSQL.Trim.ToUpper.StartsWith("DELETE") Then
                RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Delete, sSQL)
                Exit Sub
            ElseIf sSQL.Trim.ToUpper.StartsWith("INSERT") Then
                RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Insert, sSQL)
                Exit Sub
            ElseIf sSQL.Trim.ToUpper.StartsWith("SELECT") Then
                RaiseEvent ExecuteSQLCommand(eCommandType.SQL_Select, sSQL)
                Exit Sub
            End If


            ' "  where name='x'" is trimmed, the five characters of WHERE are cut, and "name='x'"
            ' is raised. The check is on the prefix only, so any text starting with those letters
            ' loses them.
            If sSQL.Trim.ToUpper.StartsWith("WHERE") Then
                sSQL = sSQL.Trim.Substring(5)
                sSQL = sSQL.Trim
            End If

            RaiseEvent ApplyFilterClicked(sSQL)

        Catch ex As Exception

        End Try
    End Sub


    Public Sub EditFont()
        Try
            ' Kept in a WithEvents field so _FontDialog_Apply can react to the Apply button while
            ' the modal dialog is still open.
            _FontDialog = New FontDialog()
            With _FontDialog
                .Font = Me.txt_Filter.StateNormal.Content.Font
                .ShowApply = True
                .ShowColor = False
                .ShowEffects = False
                .ShowHelp = False

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.txt_Filter.StateActive.Content.Font = .Font
                    Me.txt_Filter.StateCommon.Content.Font = .Font
                    Me.txt_Filter.StateDisabled.Content.Font = .Font
                    Me.txt_Filter.StateNormal.Content.Font = .Font

                    ' With Apply used, TextFontChanged may be raised several times, once per Apply
                    ' and again on OK.
                    RaiseEvent TextFontChanged(.Font)
                End If

                .Dispose()
            End With
            _FontDialog = Nothing
        Catch ex As Exception
            If _FontDialog IsNot Nothing Then _FontDialog.Dispose() : _FontDialog = Nothing
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private WithEvents _FontDialog As FontDialog
    ''' <summary>
    ''' Inserts text at the caret and returns False if anything throws. Example: "WHERE a=1" with
    ''' the caret at 5 and "AND b=2" gives "WHERE AND b=2 a=1" and a caret at 5 + 8 = 13, just after
    ''' the insert. Both sides are trimmed, so with spaces around the caret the new caret can land
    ''' off the inserted text.
    ''' </summary>
    Public Function AddFilterText(ByVal sSQL As String) As Boolean
        Try

            Dim SelStart As Int32 = txt_Filter.SelectionStart

            Dim FrontPart As String = Me.txt_Filter.Text.Substring(0, SelStart)
            Dim BackPart As String = Me.txt_Filter.Text.Substring(SelStart, Me.txt_Filter.Text.Length - SelStart)


            ' Exactly one space is placed on each side of the inserted text, and the outer Trim
            ' drops those spaces when either side is empty.
            Me.txt_Filter.Text = (FrontPart.Trim & " " & sSQL.Trim & " " & BackPart.Trim).Trim
            Me.txt_Filter.Focus()

            Me.txt_Filter.SelectionStart = SelStart + (sSQL.Trim & " ").Length
            Me.txt_Filter.SelectionLength = 0
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub cbo_Syntaxhilfe_DropDown(sender As Object, e As EventArgs)

    End Sub

#End Region

#Region "Initialisierungen"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Try
            If IsThemeActivated() = False Then Me.BackgroundColor = Color.FromKnownColor(KnownColor.Control)
        Catch ex As Exception
            Me.BackgroundColor = Color.FromKnownColor(KnownColor.Control)
        End Try

        Me.cmd_Menu.Image = _Res.GetImage(Ressourcen16.eMultiBaseCSIcons.frueherer_termin)


        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Dim lst_newItem As New ListViewItem

        ' Index 0 is a heading and index 1 a separator, both with a Nothing tag, so choosing them
        ' raises nothing; the selection handler returns to index 0 after each pick.
        Me.cbo_Syntaxhilfe.Items.Clear()

        With lst_newItem
            .Tag = Nothing
            .Text = "Syntaxhilfe"
        End With
        Me.cbo_Syntaxhilfe.Items.Add(lst_newItem)

        lst_newItem = New ListViewItem

        With lst_newItem
            .Tag = Nothing
            .Text = "--------------------"
        End With
        Me.cbo_Syntaxhilfe.Items.Add(lst_newItem)

        ' Shows each ListViewItem by its Text, while the Tag holds the action.
        Me.cbo_Syntaxhilfe.DisplayMember = "Text"


        ' Starts with "WHERE " and the caret after it, the same text Apply and Check put into an
        ' empty box.
        Me.txt_Filter.Text = "WHERE "
        Me.txt_Filter.SelectionStart = Len(Me.txt_Filter.Text)
        Me.txt_Filter.SelectionLength = 0

    End Sub

#End Region

#Region "Control Ereignisse"

    Private Sub cmd_Save_Click(sender As Object, e As EventArgs) Handles cmd_Save.Click
        RaiseEvent SaveFilterClicked()
    End Sub

    Private Sub cmd_Load_Click(sender As Object, e As EventArgs) Handles cmd_Load.Click
        RaiseEvent LoadFilterClicked()
    End Sub

    ''' <summary>
    ''' Handles the Check button with the same prefix rules as Apply, but commands and full SQL
    ''' statements are dropped silently instead of being raised.
    ''' </summary>
    Private Sub cmd_Font_Click(sender As Object, e As EventArgs) Handles cmd_Check.Click
        Try
            Dim sSQL As String = Me.txt_Filter.Text

            'Wenn leerer Text, den text einfügen
            If sSQL = "" Then Me.txt_Filter.Text = "WHERE " : sSQL = "WHERE "


            'Sonderkommandos, wenn mit KOMMANDO: beginnt
            If sSQL.Trim.ToUpper.StartsWith("CMD:") Then Exit Sub

            'Hier nicht mehr default-Aktionen anbieten
            If sSQL.Trim.ToUpper.StartsWith("UPDATE") Then Exit Sub
            If sSQL.Trim.ToUpper.StartsWith("DELETE") Then Exit Sub
            If sSQL.Trim.ToUpper.StartsWith("INSERT") Then Exit Sub
            If sSQL.Trim.ToUpper.StartsWith("SELECT") Then Exit Sub


            If sSQL.Trim.ToUpper.StartsWith("WHERE") Then
                sSQL = sSQL.Trim.Substring(5)
                sSQL = sSQL.Trim
            End If

            RaiseEvent CheckFilterClicked(sSQL)


        Catch ex As Exception

        End Try
    End Sub

    Private Sub _FontDialog_Apply(sender As Object, e As EventArgs) Handles _FontDialog.Apply
        Me.txt_Filter.StateActive.Content.Font = _FontDialog.Font
        Me.txt_Filter.StateCommon.Content.Font = _FontDialog.Font
        Me.txt_Filter.StateDisabled.Content.Font = _FontDialog.Font
        Me.txt_Filter.StateNormal.Content.Font = _FontDialog.Font

        ' Applies the dialog's current font while it is still open and writes the same four states
        ' as EditFont.
        RaiseEvent TextFontChanged(_FontDialog.Font)
    End Sub


    Private Sub cbo_Syntaxhilfe_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbo_Syntaxhilfe.SelectionChangeCommitted

        Try
            ' A Tag that is not a String is raised as-is through SyntaxClicked. A String tag
            ' containing "#ADDTOFILTER#" is inserted at the caret, and any other String tag goes
            ' to SyntaxClicked.
            Dim item As ListViewItem = TryCast(Me.cbo_Syntaxhilfe.Items(Me.cbo_Syntaxhilfe.SelectedIndex), ListViewItem)

            Me.cbo_Syntaxhilfe.DroppedDown = False

            If item Is Nothing Then Exit Sub
            If item.Tag Is Nothing Then Exit Sub

            'Das nicht SQL ist kein String, daher kein SQL, daher direkter Event Aufruf
            If Not TypeOf item.Tag Is String Then
                RaiseEvent SyntaxClicked(item.Text, item.Tag)

                ' Reset to the heading before raising, and DoEvents handles pending messages, so
                ' the combo shows "Syntaxhilfe" again after each choice.
                Me.cbo_Syntaxhilfe.SelectedIndex = 0
                Application.DoEvents()
                Exit Sub
            End If

            'Nun sollte es ein SQL sein
            Dim sSQL As String = item.Tag.ToString.Trim

            Me.cbo_Syntaxhilfe.SelectedIndex = 0
            Application.DoEvents()

            If sSQL.Contains("#ADDTOFILTER#") Then
                ' Example: a tag "AND Status = 1 #ADDTOFILTER#" is trimmed and the marker removed,
                ' and AddFilterText receives "AND Status = 1 ", which it trims again.
                sSQL = sSQL.Replace("#ADDTOFILTER#", "")
                AddFilterText(sSQL)
                RaiseEvent SyntaxAdded(item.Text, sSQL)
            Else
                ' Passes the original tag, with the marker-free check already done, so handlers
                ' get the untrimmed object.
                RaiseEvent SyntaxClicked(item.Text, item.Tag)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private _IsReturnHandled As Boolean
    Private Sub txt_Filter_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filter.KeyDown
        ' Set in KeyDown and read by the KeyPress that follows, since KeyDown's Handled alone does
        ' not stop the character from reaching the text box.
        _IsReturnHandled = False
        Select Case e.KeyCode
            Case Keys.Return
                ' Plain Enter applies the filter, while Ctrl+Enter is left for the text box to
                ' handle itself.
                If e.Control = False Then
                    e.Handled = True
                    _IsReturnHandled = True
                    Me.cmd_Apply_Click(Nothing, Nothing)
                End If
            Case Keys.A
                If e.Control = True Then
                    txt_Filter.SelectAll()
                End If
        End Select
    End Sub

    Private Sub txt_Filter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filter.KeyPress
        e.Handled = _IsReturnHandled
    End Sub

    Private Sub SplitContainer_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer.SplitterMoved
        If _NoSplitterMovedEvent = True Then Exit Sub
        RaiseEvent SplitterMoved(Me.SplitContainer.SplitterDistance)
    End Sub

    Private Sub cmd_Menu_Click(sender As Object, e As EventArgs) Handles cmd_Menu.Click
        ' Builds a point near the header's right edge, 5 pixels in and 24 down, converts it
        ' through Header.PointToScreen and opens the menu growing up and to the left from it.
        Dim pt As New Point(Me.Header.Left + Me.Header.Width - 5, Me.Header.Top + 24)
        pt = Me.Header.PointToScreen(pt)
        Me._ContextMenu.Show(pt, ToolStripDropDownDirection.AboveLeft)
    End Sub


#End Region

End Class
