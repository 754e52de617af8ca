''' <summary>
''' Collects WinForms helpers: a visual-styles check through uxtheme's IsThemeActive, factories that
''' build ToolStripButton and ToolStripMenuItem objects, overloads that build such an item and
''' attach it to a ContextMenuStrip, MenuStrip, ToolStrip or a menu item's drop-down list, separator
''' helpers, a right-click row selection handler for DataGridView and a byte-count formatter. Every
''' Add overload goes through the matching Create function, so the empty-name rule and the text
''' fallback apply to every added item. Failures come back as Nothing or False rather than as
''' exceptions, so callers must check the result.
''' </summary>
Module mdlFunctions
    ''' <summary>
    ''' Native call into uxtheme.dll; a nonzero return means visual styles are active for the
    ''' application.
    ''' </summary>
    Private Declare Function IsThemeActive Lib "uxtheme.dll" () As Int32

    ''' <summary>
    ''' Returns True only when IsThemeActive returns nonzero; if the DLL or its entry point cannot
    ''' be loaded, the call throws and the catch reports False.
    ''' </summary>
    Public Function IsThemeActivated() As Boolean
        Dim xResult As Int32 = 0

        Try

            xResult = IsThemeActive()
            ' CBool maps any nonzero value to True and 0 to False.
            Return CBool(xResult)

        Catch
            ' xResult still holds its initial 0 when the native call itself threw, so this yields
            ' False.
            Return CBool(xResult)
        End Try

    End Function


    ''' <summary>
    ''' Builds an unattached ToolStripButton; an empty Name returns Nothing, and Text falls back to
    ''' Name. Image is declared ByRef but only read. The Add overloads rely on the Nothing result to
    ''' skip adding.
    ''' </summary>
    Public Function CreateToolStripButton(ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText) As ToolStripButton

        ' In VB string comparison Nothing = "" is True, so a Nothing name is rejected as well as
        ' an empty one.
        If Name = "" Then Return Nothing

        ' Example: Name "btnSave" with Text left at "" gives a button captioned "btnSave".
        If Text = "" Then Text = Name

        Try
            Dim xButton As New ToolStripButton

            With xButton

                .Name = Name
                .Text = Text
                .Tag = Tag
                .ToolTipText = ToolTipText
                .DisplayStyle = DisplayStyle
                ' When no image is passed, the button keeps its default empty image instead of
                ' being assigned Nothing.
                If Not Image Is Nothing Then .Image = Image

            End With

            Return xButton


        Catch ex As Exception
            ' Any exception during construction is swallowed, and the caller sees the same Nothing
            ' as for an empty name.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same rules as CreateToolStripButton, including the Nothing result for an empty name and the
    ''' Name fallback for Text, but produces a ToolStripMenuItem. The two functions should change
    ''' together.
    ''' </summary>
    Public Function CreateToolStripMenuItem(ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText) As ToolStripMenuItem

        If Name = "" Then Return Nothing

        If Text = "" Then Text = Name

        Try
            Dim xButton As New ToolStripMenuItem

            With xButton

                .Name = Name
                .Text = Text
                .Tag = Tag
                .ToolTipText = ToolTipText
                .DisplayStyle = DisplayStyle
                If Not Image Is Nothing Then .Image = Image

            End With

            Return xButton


        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Creates the button, appends it to the end of the context menu's Items, then wires the
    ''' optional Click handler. Returns the added button, or Nothing when Name is empty or any step
    ''' throws, for example when Menu is Nothing.
    ''' </summary>
    Public Function AddToolStripButton(ByRef Menu As ContextMenuStrip, ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As ToolStripButton

        Try
            Dim xButton As ToolStripButton = CreateToolStripButton(Name, Text, Tag, Image, ToolTipText, DisplayStyle)

            If Not xButton Is Nothing Then

                Menu.Items.Add(xButton)

                ' Each call adds one subscription, so passing the same handler to several items
                ' makes it fire for each of them. The handler receives the clicked button as
                ' sender and can tell items apart by Name or Tag.
                If Not ClickHandler Is Nothing Then AddHandler xButton.Click, ClickHandler

                Return xButton

            Else

                Return Nothing

            End If


        Catch s As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' MenuStrip variant; the button goes into the top-level bar rather than into a drop-down.
    ''' </summary>
    Public Function AddToolStripButton(ByRef Menu As MenuStrip, ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As ToolStripButton

        Try
            Dim xButton As ToolStripButton = CreateToolStripButton(Name, Text, Tag, Image, ToolTipText, DisplayStyle)

            If Not xButton Is Nothing Then

                Menu.Items.Add(xButton)

                If Not ClickHandler Is Nothing Then AddHandler xButton.Click, ClickHandler

                Return xButton

            Else

                Return Nothing

            End If


        Catch s As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Adds to DropDownItems, so the button appears in the submenu that opens from this menu item.
    ''' </summary>
    Public Function AddToolStripButton(ByRef Menu As ToolStripMenuItem, ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As ToolStripButton

        Try
            Dim xButton As ToolStripButton = CreateToolStripButton(Name, Text, Tag, Image, ToolTipText, DisplayStyle)

            If Not xButton Is Nothing Then

                Menu.DropDownItems.Add(xButton)

                If Not ClickHandler Is Nothing Then AddHandler xButton.Click, ClickHandler

                Return xButton

            Else

                Return Nothing

            End If


        Catch s As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' ContextMenuStrip and MenuStrip both derive from ToolStrip, so this overload also accepts
    ''' them when the argument's declared type is ToolStrip. Overload resolution picks the more
    ''' specific overloads when the declared type matches them.
    ''' </summary>
    Public Function AddToolStripButton(ByRef Menu As ToolStrip, ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As ToolStripButton

        Try
            Dim xButton As ToolStripButton = CreateToolStripButton(Name, Text, Tag, Image, ToolTipText, DisplayStyle)

            If Not xButton Is Nothing Then

                Menu.Items.Add(xButton)

                If Not ClickHandler Is Nothing Then AddHandler xButton.Click, ClickHandler

                Return xButton

            Else

                Return Nothing

            End If


        Catch s As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Menu-item counterpart of AddToolStripButton: create through CreateToolStripMenuItem, append,
    ''' then wire Click. Returns Nothing when Name is empty or on failure.
    ''' </summary>
    Public Function AddToolStripMenuItem(ByRef Menu As ContextMenuStrip, ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As ToolStripMenuItem

        Try
            Dim xButton As ToolStripMenuItem = CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle)

            If Not xButton Is Nothing Then

                Menu.Items.Add(xButton)

                If Not ClickHandler Is Nothing Then AddHandler xButton.Click, ClickHandler

                Return xButton

            Else

                Return Nothing

            End If


        Catch s As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Top-level MenuStrip entry, typically a header that later receives children through the
    ''' ToolStripMenuItem overload.
    ''' </summary>
    Public Function AddToolStripMenuItem(ByRef Menu As MenuStrip, ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As ToolStripMenuItem

        Try
            Dim xButton As ToolStripMenuItem = CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle)

            If Not xButton Is Nothing Then

                Menu.Items.Add(xButton)

                If Not ClickHandler Is Nothing Then AddHandler xButton.Click, ClickHandler

                Return xButton

            Else

                Return Nothing

            End If


        Catch s As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Appends to this item's DropDownItems. Chaining calls on the returned item builds nested
    ''' submenus of any depth.
    ''' </summary>
    Public Function AddToolStripMenuItem(ByRef Menu As ToolStripMenuItem, ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As ToolStripMenuItem

        Try
            Dim xButton As ToolStripMenuItem = CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle)

            If Not xButton Is Nothing Then

                Menu.DropDownItems.Add(xButton)

                If Not ClickHandler Is Nothing Then AddHandler xButton.Click, ClickHandler

                Return xButton

            Else

                Return Nothing

            End If


        Catch s As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Appends to a ToolStrip's Items; see the note on the ToolStrip button overload about overload
    ''' selection.
    ''' </summary>
    Public Function AddToolStripMenuItem(ByRef Menu As ToolStrip, ByVal Name As String, Optional ByVal Text As String = "", Optional ByVal Tag As Object = Nothing, Optional ByRef Image As Image = Nothing, Optional ByVal ToolTipText As String = "", Optional ByVal DisplayStyle As ToolStripItemDisplayStyle = ToolStripItemDisplayStyle.ImageAndText, Optional ByRef ClickHandler As EventHandler = Nothing) As ToolStripMenuItem

        Try
            Dim xButton As ToolStripMenuItem = CreateToolStripMenuItem(Name, Text, Tag, Image, ToolTipText, DisplayStyle)

            If Not xButton Is Nothing Then

                Menu.Items.Add(xButton)

                If Not ClickHandler Is Nothing Then AddHandler xButton.Click, ClickHandler

                Return xButton

            Else

                Return Nothing

            End If


        Catch s As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This is the only separator overload that takes a name; the default "" leaves the separator
    ''' unnamed. Returns True once the separator is added, or False if adding throws, for example
    ''' when Menu is Nothing.
    ''' </summary>
    Public Function AddToolStripSeparator(ByRef Menu As ContextMenuStrip, Optional ByVal Name As String = "") As Boolean
        Dim xSep As New ToolStripSeparator
        Try

            xSep.Name = Name

            Menu.Items.Add(xSep)

            Return True


        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Unnamed separator at the end of the menu bar's Items; returns False on failure.
    ''' </summary>
    Public Function AddToolStripSeparator(ByRef Menu As MenuStrip) As Boolean
        Dim xSep As New ToolStripSeparator
        Try

            Menu.Items.Add(xSep)

            Return True


        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Separator inside this item's drop-down list rather than beside the item.
    ''' </summary>
    Public Function AddToolStripSeparator(ByRef Menu As ToolStripMenuItem) As Boolean
        Dim xSep As New ToolStripSeparator
        Try

            Menu.DropDownItems.Add(xSep)

            Return True


        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same as the other separator overloads, for any ToolStrip.
    ''' </summary>
    Public Function AddToolStripSeparator(ByRef Menu As ToolStrip) As Boolean
        Dim xSep As New ToolStripSeparator
        Try

            Menu.Items.Add(xSep)

            Return True


        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Has an event-handler signature for wiring to a DataGridView mouse event; any other sender is
    ''' ignored. It acts only on the right button, so a context menu opened on that click targets
    ''' the row under the pointer.
    ''' </summary>
    Public Sub SetMouseButtonSelection(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim xGrid As DataGridView = TryCast(sender, DataGridView)

        If Not xGrid Is Nothing Then

            ' With no rows there is nothing to select or clear, and the hit test is skipped.
            If xGrid.Rows.Count = 0 Then Return
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right
                    Dim xHitTest As DataGridView.HitTestInfo = xGrid.HitTest(e.X, e.Y)
                    If xHitTest Is DataGridView.HitTestInfo.Nowhere Then
                        For i As Integer = 0 To xGrid.Rows.Count - 1
                            If xGrid.Rows(i).Selected AndAlso xHitTest.RowIndex <> i Then
                                xGrid.Rows(i).Selected = False
                            End If
                        Next
                    Else
                        ' A row index of -1 (column headers, or empty space below the last row)
                        ' fails this check, so the whole selection is cleared.
                        If xHitTest.RowIndex > -1 AndAlso xHitTest.RowIndex < xGrid.Rows.Count Then

                            ' A right-click on a row that is already selected keeps the existing
                            ' multi-selection. Example: with rows 2, 3 and 5 selected,
                            ' right-clicking row 3 leaves all three selected.
                            Dim xState As Boolean = xGrid.Rows(xHitTest.RowIndex).Selected
                            If xState = False Then
                                For i As Integer = 0 To xGrid.Rows.Count - 1
                                    If xGrid.Rows(i).Selected AndAlso xHitTest.RowIndex <> i Then
                                        xGrid.Rows(i).Selected = False
                                    End If
                                Next
                                ' Example: with rows 2 and 3 selected, right-clicking row 7 first
                                ' deselects 2 and 3, then selects 7 alone.
                                xGrid.Rows(xHitTest.RowIndex).Selected = True
                            End If

                        Else

                            xGrid.ClearSelection()

                        End If

                    End If
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Formats a byte count with the largest unit that keeps the value at 1 or above, to two
    ''' decimals. Example: 1536 / 1024 = 1.5, giving "1.50 KB"; 5242880 gives "5.00 MB". Because the
    ''' parameter is an Integer, the GB branch covers only 1073741824 up to Integer.MaxValue, about
    ''' "2.00 GB".
    ''' </summary>
    Public Function GetFileSize(ByVal FileSize As Integer) As String

        Select Case FileSize

            ' Plain bytes are shown without decimals, for example "512 Bytes".
            Case 0 To 1023 : Return FileSize & " Bytes"

            Case 1024 To 1048575 : Return Format(FileSize / 1024, "###0.00") & " KB"

            Case 1048576 To 1073741823 : Return Format(FileSize / 1048576, "###0.00") & " MB"

            Case Is > 1073741823 : Return Format(FileSize / 1073741824, "###0.00") & " GB"

            ' Only negative values reach this case, and they come back as the bare number with no
            ' unit.
            Case Else : Return FileSize.ToString
        End Select

    End Function


End Module
