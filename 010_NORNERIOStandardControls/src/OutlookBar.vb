''' <summary>
''' Shows a Krypton-styled navigation bar that keeps a list of keyed items, and gives each one a
''' full-width button, a small icon button with a tooltip, and a content panel. All three controls
''' are tagged with the item key and found again by a trimmed, case-insensitive comparison. A split
''' container divides the content area from the button area. RefreshDesign sizes that split from the
''' selected item's minimum panel height, the item height and the number of visible items, then
''' shows the first items that fit as full buttons and the rest as icons in the minimized strip.
''' Clicking either kind of button sets SelectedItemKey, which runs SetSelected (fallback to a
''' visible item, cancellable SelectedItemChanging, panel switch, SelectedItemChanged) and then
''' RefreshDesign to resync the checked buttons. AddItem is the only path into _Items and Clear
''' removes controls and items together, so each listed item has the three controls that
''' RefreshDesign relies on.
''' </summary>
Public Class OutlookBar

#Region "Events"

    ''' <summary>
    ''' Raised at the end of SetSelected, after the matching content panel has been shown and the
    ''' others hidden; it is not raised when the change is cancelled.
    ''' </summary>
    Public Event SelectedItemChanged()
    ''' <summary>
    ''' Raised before the selection changes, with the key SetSelected resolved (possibly a fallback
    ''' to the first visible item); a handler sets bCancel to True to keep the current key and
    ''' panels unchanged.
    ''' </summary>
    Public Event SelectedItemChanging(ByVal NewSelectedKey As String, ByRef bCancel As Boolean)

#End Region 'Events

#Region "Properties"

    Public Property HeaderText() As String
        Get
            Return KryptonHeader.Values.Heading
        End Get
        Set(ByVal value As String)
            KryptonHeader.Values.Heading = value
        End Set
    End Property

    Public Property HeaderDescription() As String
        Get
            Return KryptonDescription.Values.Heading
        End Get
        Set(ByVal value As String)
            KryptonDescription.Values.Heading = value
            ' The description line is always blanked, so only the heading text shows in this
            ' header.
            KryptonDescription.Values.Description = ""
        End Set
    End Property

    Public Property HeaderImage() As Image
        Get
            Return KryptonHeader.Values.Image
        End Get
        Set(ByVal value As Image)
            KryptonHeader.Values.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the key SetSelected resolved, which can differ from the assigned value when that value
    ''' is unknown or belongs to a hidden item.
    ''' </summary>
    Public Property SelectedItemKey() As String
        Get
            Return _SelectedItemKey
        End Get

        Set(ByVal value As String)
            ' RefreshDesign runs even when SelectedItemChanging cancels, so the layout and checked
            ' states are re-synced either way; this also undoes the Checked toggle a check button
            ' makes on its own when clicked.
            SetSelected(value)
            RefreshDesign()
        End Set

    End Property

    Public Property MinVisibleButtons() As Integer
        Get
            Return _MinVisibleButtons
        End Get
        Set(ByVal value As Integer)
            If _MinVisibleButtons = value Then Exit Property
            _MinVisibleButtons = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Changing it relays out the split, but buttons already created keep the height they were
    ''' given in AddItem.
    ''' </summary>
    Public Property ItemHeight() As Integer
        Get
            Return _ItemHeigt
        End Get
        Set(ByVal value As Integer)
            If _ItemHeigt = value Then Exit Property
            _ItemHeigt = value
            RefreshDesign()
        End Set
    End Property

#End Region 'Properties

#Region "Member"

    ''' <summary>
    ''' Kept in insertion order; this order decides which visible items get full buttons and which
    ''' drop into the minimized strip.
    ''' </summary>
    Private _Items As New List(Of OutlookBarItem)
    ''' <summary>
    ''' One tooltip shared by all icon buttons; it is disposed together with the control through the
    ''' handler added in the constructor.
    ''' </summary>
    Private _ToolTip As New ToolTip()

    ''' <summary>
    ''' Pixel height of one full button, used both when buttons are created and in the button-area
    ''' arithmetic of RefreshDesign.
    ''' </summary>
    Private _ItemHeigt As Integer = 25
    Private _SelectedItemKey As String = ""
    Private _MinVisibleButtons As Integer = 2

#End Region 'Member

#Region "Private Properties"

    ''' <summary>
    ''' Counts items whose IsVisible is set, whether they currently show as full buttons or as
    ''' icons.
    ''' </summary>
    Private ReadOnly Property ButtonsVisibleCount() As Integer

        Get

            Dim Result As Integer = 0

            For Each rItem As OutlookBarItem In _Items
                If rItem.IsVisible Then Result += 1
            Next

            Return Result
        End Get

    End Property

    ''' <summary>
    ''' Zero when no item matches the selected key, so RefreshDesign then sets no minimum for the
    ''' content area.
    ''' </summary>
    Private ReadOnly Property SelectedPanelMinHeight() As Integer
        Get
            Dim oItem As OutlookBarItem

            oItem = GetItem(SelectedItemKey)
            If oItem Is Nothing Then
                Return 0
            Else
                Return oItem.MinHeight
            End If

        End Get
    End Property

    ''' <summary>
    ''' Default property, so oBar("key") returns that item's content panel for hosting controls;
    ''' Nothing when no panel carries the key.
    ''' </summary>
    Default Public ReadOnly Property Panel(ByVal Key As String) As ComponentFactory.Krypton.Toolkit.KryptonPanel
        Get
            Return GetPanel(Key)
        End Get
    End Property

    ''' <summary>
    ''' For a blank key or one not in _Items, the getter returns False and the setter does nothing;
    ''' any exception, such as Trim on a Nothing key, is swallowed the same way.
    ''' </summary>
    Public Property ItemVisible(ByVal Key As String) As Boolean
        Get

            Dim rItem As OutlookBarItem

            Try
                If Key.Trim = "" Then Return False

                rItem = GetItem(Key)
                If rItem Is Nothing Then Return False
                Return rItem.IsVisible

            Catch ex As Exception
                Return False
            End Try

        End Get
        Set(ByVal value As Boolean)
            Dim rItem As OutlookBarItem

            Try
                If Key.Trim = "" Then Exit Property

                rItem = GetItem(Key)
                If rItem Is Nothing Then Exit Property
                ' Skipping unchanged values avoids a needless relayout.
                If rItem.IsVisible = value Then Exit Property
                rItem.IsVisible = value
                RefreshDesign()

            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Same handling of blank keys, unknown keys and exceptions as ItemVisible; while this item is
    ''' selected, the value feeds SelectedPanelMinHeight.
    ''' </summary>
    Public Property ItemMinHeight(ByVal Key As String) As Integer
        Get

            Dim rItem As OutlookBarItem

            Try
                If Key.Trim = "" Then Return 0

                rItem = GetItem(Key)
                If rItem Is Nothing Then Return 0
                Return rItem.MinHeight

            Catch ex As Exception
                Return 0
            End Try

        End Get
        Set(ByVal value As Integer)
            Dim rItem As OutlookBarItem

            Try
                If Key.Trim = "" Then Exit Property

                rItem = GetItem(Key)
                If rItem Is Nothing Then Exit Property
                If rItem.MinHeight = value Then Exit Property
                rItem.MinHeight = value
                RefreshDesign()

            Catch ex As Exception
            End Try

        End Set
    End Property

#End Region 'Private Properties

#Region "Private Methods"

    ''' <summary>
    ''' Resolves the requested key, lets listeners veto it, then shows only the content panel whose
    ''' tag matches.
    ''' </summary>
    Private Sub SetSelected(ByVal NewSelectedKey As String)

        Dim rItem As OutlookBarItem
        Dim bCancel As Boolean = False

        ' An unknown key falls back to the first visible item in list order; when no item is
        ' visible, the key passes through unchanged.
        rItem = GetItem(NewSelectedKey)
        If rItem Is Nothing Then

            For Each rItem In _Items
                If rItem.IsVisible Then
                    NewSelectedKey = rItem.Key
                    Exit For
                End If
            Next

        Else
            ' A known but hidden item is replaced the same way, so the selection lands on an item
            ' whose button can be shown.
            If Not rItem.IsVisible Then
                For Each rItem In _Items
                    If rItem.IsVisible Then
                        NewSelectedKey = rItem.Key
                        Exit For
                    End If
                Next
            End If
        End If

        RaiseEvent SelectedItemChanging(NewSelectedKey, bCancel)
        If bCancel Then Exit Sub

        _SelectedItemKey = NewSelectedKey

        ' Each Krypton panel in Panel_Panels is shown or hidden by comparing its tag with the new
        ' key, trimmed and lower-cased; if no panel has that tag, all of them end up hidden.
        For Each rO In Panel_Panels.Controls

            If TypeOf rO Is ComponentFactory.Krypton.Toolkit.KryptonPanel Then

                If CType(rO, ComponentFactory.Krypton.Toolkit.KryptonPanel).Tag.ToString.Trim.ToLower = _SelectedItemKey.Trim.ToLower Then
                    CType(rO, ComponentFactory.Krypton.Toolkit.KryptonPanel).Visible = True
                Else
                    CType(rO, ComponentFactory.Krypton.Toolkit.KryptonPanel).Visible = False
                End If

            End If

        Next

        RaiseEvent SelectedItemChanged()
    End Sub

    ''' <summary>
    ''' Linear search with a trimmed, case-insensitive comparison, so " Mail" and "mail" name the
    ''' same item; returns Nothing when no item matches.
    ''' </summary>
    Private Function GetItem(ByVal Key As String) As OutlookBarItem

        If _Items.Count = 0 Then Return Nothing

        For Each rItem As OutlookBarItem In _Items
            If rItem.Key.Trim.ToLower = Key.Trim.ToLower Then
                Return rItem
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Finds the content panel through the tag AddItem stored, using the same key comparison as
    ''' GetItem; Nothing if absent.
    ''' </summary>
    Public Function GetPanel(ByVal Key As String) As ComponentFactory.Krypton.Toolkit.KryptonPanel
        For Each rO In Panel_Panels.Controls

            If TypeOf rO Is ComponentFactory.Krypton.Toolkit.KryptonPanel Then

                If CType(rO, ComponentFactory.Krypton.Toolkit.KryptonPanel).Tag.ToString.Trim.ToLower = Key.Trim.ToLower Then
                    Return CType(rO, ComponentFactory.Krypton.Toolkit.KryptonPanel)
                End If

            End If

        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Searches Panel_Buttons only, so it returns the full-size button and never the icon button
    ''' with the same key.
    ''' </summary>
    Public Function GetButton(ByVal Key As String) As ComponentFactory.Krypton.Toolkit.KryptonCheckButton
        For Each rO In Panel_Buttons.Controls

            If TypeOf rO Is ComponentFactory.Krypton.Toolkit.KryptonCheckButton Then

                If CType(rO, ComponentFactory.Krypton.Toolkit.KryptonCheckButton).Tag.ToString.Trim.ToLower = Key.Trim.ToLower Then
                    Return CType(rO, ComponentFactory.Krypton.Toolkit.KryptonCheckButton)
                End If

            End If

        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Counterpart of GetButton for the icon buttons held in Panel_Minimized.
    ''' </summary>
    Public Function GetMinimizedButton(ByVal Key As String) As ComponentFactory.Krypton.Toolkit.KryptonCheckButton
        For Each rO In Panel_Minimized.Controls

            If TypeOf rO Is ComponentFactory.Krypton.Toolkit.KryptonCheckButton Then

                If CType(rO, ComponentFactory.Krypton.Toolkit.KryptonCheckButton).Tag.ToString.Trim.ToLower = Key.Trim.ToLower Then
                    Return CType(rO, ComponentFactory.Krypton.Toolkit.KryptonCheckButton)
                End If

            End If

        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Gives icon buttons a content padding of 8 on the left and -1 on the other sides, set
    ''' identically in all six normal, pressed, tracking and checked states, so the padding does not
    ''' change with the state.
    ''' </summary>
    Private Sub SetButtonStyleMinimized(ByVal oButton As ComponentFactory.Krypton.Toolkit.KryptonCheckButton)
        With oButton.StateNormal
            With .Content
                .Padding = New System.Windows.Forms.Padding(8, -1, -1, -1)
            End With
        End With

        With oButton.StatePressed
            With .Content
                .Padding = New System.Windows.Forms.Padding(8, -1, -1, -1)
            End With
        End With

        With oButton.StateTracking
            With .Content
                .Padding = New System.Windows.Forms.Padding(8, -1, -1, -1)
            End With
        End With

        With oButton.StateCheckedNormal
            With .Content
                .Padding = New System.Windows.Forms.Padding(8, -1, -1, -1)
            End With
        End With

        With oButton.StateCheckedPressed
            With .Content
                .Padding = New System.Windows.Forms.Padding(8, -1, -1, -1)
            End With
        End With

        With oButton.StateCheckedTracking
            With .Content
                .Padding = New System.Windows.Forms.Padding(8, -1, -1, -1)
            End With
        End With

    End Sub

    ''' <summary>
    ''' Draws a one-pixel border on the bottom, left and right edges in all six states and leaves
    ''' out the top, so between two stacked buttons only the upper one's bottom line is drawn; the
    ''' colour matches the border set on Panel_Bottons_Ex in the constructor.
    ''' </summary>
    Private Sub SetButtonStyle(ByVal oButton As ComponentFactory.Krypton.Toolkit.KryptonCheckButton)

        With oButton
            With .StateNormal
                With .Border
                    .Color1 = Color.FromArgb(133, 158, 191)
                    .Draw = ComponentFactory.Krypton.Toolkit.InheritBool.True
                    .Width = 1
                    .DrawBorders = ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right
                End With
            End With

            With .StatePressed
                With .Border
                    .Color1 = Color.FromArgb(133, 158, 191)
                    .Draw = ComponentFactory.Krypton.Toolkit.InheritBool.True
                    .Width = 1
                    .DrawBorders = ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right
                End With
            End With

            With .StateTracking
                With .Border
                    .Color1 = Color.FromArgb(133, 158, 191)
                    .Draw = ComponentFactory.Krypton.Toolkit.InheritBool.True
                    .Width = 1
                    .DrawBorders = ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right
                End With
            End With

            With .StateCheckedNormal
                With .Border
                    .Color1 = Color.FromArgb(133, 158, 191)
                    .Draw = ComponentFactory.Krypton.Toolkit.InheritBool.True
                    .Width = 1
                    .DrawBorders = ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right
                End With
            End With

            With .StateCheckedPressed
                With .Border
                    .Color1 = Color.FromArgb(133, 158, 191)
                    .Draw = ComponentFactory.Krypton.Toolkit.InheritBool.True
                    .Width = 1
                    .DrawBorders = ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right
                End With
            End With

            With .StateCheckedTracking
                With .Border
                    .Color1 = Color.FromArgb(133, 158, 191)
                    .Draw = ComponentFactory.Krypton.Toolkit.InheritBool.True
                    .Width = 1
                    .DrawBorders = ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Bottom Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Left Or ComponentFactory.Krypton.Toolkit.PaletteDrawBorders.Right
                End With
            End With
        End With

    End Sub

#End Region 'Private Methods

#Region "Public Methods"

    ''' <summary>
    ''' Removes and disposes each item's three controls, then empties the list; _SelectedItemKey
    ''' keeps its previous value.
    ''' </summary>
    Public Sub Clear()
        For Each rItem As OutlookBarItem In _Items
            Dim oButton As ComponentFactory.Krypton.Toolkit.KryptonCheckButton = GetButton(rItem.Key)
            If oButton IsNot Nothing Then
                Panel_Buttons.Controls.Remove(oButton)
                oButton.Dispose()
            End If
            Dim oMinButton As ComponentFactory.Krypton.Toolkit.KryptonCheckButton = GetMinimizedButton(rItem.Key)
            If oMinButton IsNot Nothing Then
                ' Detaches the icon button from the shared tooltip before disposing it, because
                ' _ToolTip outlives the items.
                _ToolTip.SetToolTip(oMinButton, Nothing)
                Panel_Minimized.Controls.Remove(oMinButton)
                oMinButton.Dispose()
            End If
            Dim oPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel = GetPanel(rItem.Key)
            If oPanel IsNot Nothing Then
                Panel_Panels.Controls.Remove(oPanel)
                oPanel.Dispose()
            End If
        Next
        _Items.Clear()
    End Sub

    ''' <summary>
    ''' Returns False and creates nothing when the key already exists under the trimmed,
    ''' case-insensitive comparison; otherwise it adds the item plus its full button, icon button
    ''' and content panel, each tagged with the key.
    ''' </summary>
    Public Function AddItem(ByVal Key As String, ByVal Caption As String, ByVal Image As Image) As Boolean
        Dim NewItem As OutlookBarItem
        Dim oButton As ComponentFactory.Krypton.Toolkit.KryptonCheckButton
        Dim oMinButton As ComponentFactory.Krypton.Toolkit.KryptonCheckButton
        Dim oPanel As ComponentFactory.Krypton.Toolkit.KryptonPanel
        Dim ToolTip1 As ToolTip = _ToolTip
        If GetItem(Key) Is Nothing Then

            NewItem = New OutlookBarItem(Key, Caption, Image)
            _Items.Add(NewItem)

            oButton = New ComponentFactory.Krypton.Toolkit.KryptonCheckButton
            With oButton
                .ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.ListItem
                .Values.Image = NewItem.Image
                .Values.Text = NewItem.Caption
                ' The height comes from the current item height; the width does not matter,
                ' because docking to the bottom stretches the button across its panel.
                .Size = New Size(100, _ItemHeigt)
                .Dock = DockStyle.Bottom
                ' All three new controls start hidden; RefreshDesign and SetSelected decide later
                ' which of them appear.
                .Visible = False
                .Tag = NewItem.Key
            End With
            SetButtonStyle(oButton)
            ' Both buttons share one click handler, which reads the item key back from Tag.
            AddHandler oButton.Click, AddressOf KryptonCheckButton_Click
            Panel_Buttons.Controls.Add(oButton)


            oMinButton = New ComponentFactory.Krypton.Toolkit.KryptonCheckButton
            With oMinButton
                .ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.ListItem
                .Values.Image = NewItem.Image
                .Values.Text = ""
                .Size = New Size(32, 32)
                .Dock = DockStyle.Right
                .Visible = False
                .Tag = NewItem.Key

            End With
            SetButtonStyleMinimized(oMinButton)
            AddHandler oMinButton.Click, AddressOf KryptonCheckButton_Click
            Panel_Minimized.Controls.Add(oMinButton)
            ' On the icon button, whose own text is empty, the caption appears only as a tooltip.
            ToolTip1.SetToolTip(oMinButton, NewItem.Caption)
            ToolTip1.UseAnimation = True
            ToolTip1.UseFading = True
            oPanel = New ComponentFactory.Krypton.Toolkit.KryptonPanel
            With oPanel
                .Dock = DockStyle.Fill
                .Visible = False
                .Tag = NewItem.Key
                .PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelStandalone
            End With
            Panel_Panels.Controls.Add(oPanel)


            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Sizes the button area to fit every visible item and then lets RefreshDesign adjust it; for
    ''' example, a height of 400, a splitter width of 4 and five visible items of 25 pixels give 125
    ''' and a splitter distance of 400 - 125 - 4 = 271.
    ''' </summary>
    Public Sub ShowAllItems()

        Dim Height As Integer = ButtonsVisibleCount * _ItemHeigt
        Splitter.SplitterDistance = Splitter.Height - Height - Splitter.SplitterWidth

        RefreshDesign()

    End Sub

    ''' <summary>
    ''' Recomputes the split between the content area (pHeight, which becomes the splitter distance)
    ''' and the button area (eHeight), then decides for each item whether its full button or its
    ''' icon is shown.
    ''' </summary>
    Public Sub RefreshDesign()

        Dim Count As Integer
        Dim Min As Integer
        Dim i As Integer = 0
        Dim sDistance As Integer = 0
        Dim eHeight As Integer = 0
        Dim pHeight As Integer = 0
        Dim iTest As Integer = 0

        'Splitheight
        eHeight = Splitter.Height - Splitter.SplitterDistance - Splitter.SplitterWidth

        '1.Option
        pHeight = Splitter.Height - eHeight - Splitter.SplitterWidth

        'ist min gegeben ?
        iTest = SelectedPanelMinHeight
        ' A selected item with a larger minimum height grows the content area to that minimum, and
        ' the button area gets what remains.
        If iTest > pHeight Then
            pHeight = iTest
            eHeight = Splitter.Height - pHeight - Splitter.SplitterWidth
        End If

        ' Height needed to show every visible item as a full button.
        iTest = ButtonsVisibleCount * _ItemHeigt

        'Style 1 alle Buttons
        If iTest < eHeight Then
            ' When all buttons fit in less space, the button area is cut to exactly their height
            ' and the content area takes the rest.
            eHeight = iTest
            pHeight = Splitter.Height - eHeight - Splitter.SplitterWidth
        End If

        Min = ButtonsVisibleCount
        ' Number of whole buttons that fit; "/" divides as floating point and Floor drops a
        ' partial button, so a height of 400, a splitter width of 4 and a splitter distance of 300
        ' give eHeight 96 and, with 25-pixel items, Count = 3.
        Count = CInt(Math.Floor(eHeight / _ItemHeigt))
        If Count < Min Then

            ' At least two full buttons are kept, even if that overrides the selected panel's
            ' minimum height.
            If Count < 2 Then
                Count = 2

            End If
            ' Snaps the button area to whole buttons; continuing the example with five visible
            ' items, eHeight = 75, pHeight = 400 - 75 - 4 = 321 and Min = 3, so three items get
            ' full buttons and two become icons.
            eHeight = Count * _ItemHeigt
            pHeight = Splitter.Height - eHeight - Splitter.SplitterWidth
            Min = Count
        End If

        Splitter.SplitterDistance = pHeight

        ' Visible items are counted in list order: the first Min get full buttons, the later ones
        ' icons, and hidden items lose both; whichever control is shown is checked only when its
        ' key matches the selection.
        For Each rItem As OutlookBarItem In _Items
            If rItem.IsVisible = False Then
                GetButton(rItem.Key).Visible = False
                GetMinimizedButton(rItem.Key).Visible = False
            Else
                i += 1
                If i <= Min Then
                    GetButton(rItem.Key).Visible = True
                    GetButton(rItem.Key).Checked = (rItem.Key.Trim.ToLower = _SelectedItemKey.Trim.ToLower)
                    GetMinimizedButton(rItem.Key).Visible = False
                Else
                    GetButton(rItem.Key).Visible = False
                    GetMinimizedButton(rItem.Key).Visible = True
                    GetMinimizedButton(rItem.Key).Checked = (rItem.Key.Trim.ToLower = _SelectedItemKey.Trim.ToLower)
                End If
            End If
        Next


        ' Repaints both button strips and the control after the visibility changes.
        Panel_Buttons.Invalidate()
        Panel_Minimized.Invalidate()
        Invalidate()

    End Sub

#End Region 'Public Methods

#Region "Events"

    ''' <summary>
    ''' Any resize or drag of the splitter reapplies the layout rules, so the button area snaps back
    ''' to whole buttons.
    ''' </summary>
    Private Sub Splitter_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Splitter.Resize
        RefreshDesign()
    End Sub

    Private Sub Splitter_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter.SplitterMoved
        RefreshDesign()
    End Sub

#End Region 'Events

#Region "Control Events"

    ''' <summary>
    ''' Shared by full and icon buttons; the Tag set in AddItem carries the item key into
    ''' SelectedItemKey.
    ''' </summary>
    Private Sub KryptonCheckButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not (TypeOf sender Is ComponentFactory.Krypton.Toolkit.KryptonCheckButton) Then Exit Sub
        SelectedItemKey = CType(sender, ComponentFactory.Krypton.Toolkit.KryptonCheckButton).Tag.ToString
    End Sub

#End Region 'Control Events

#Region "Constructors"

    ''' <summary>
    ''' InitializeComponent creates the splitter, panels and headers that every other member uses,
    ''' so it must run before anything else.
    ''' </summary>
    Sub New()

        InitializeComponent()
        ' The shared tooltip is not a child control, so it is disposed explicitly when this
        ' control is disposed.
        AddHandler Me.Disposed, Sub(s As Object, e As EventArgs) _ToolTip.Dispose()
        ' Uses the same RGB values (133, 158, 191) as the button borders in SetButtonStyle.
        Panel_Bottons_Ex.BorderColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(191, Byte), Integer))

    End Sub
#End Region 'Constructors

End Class
