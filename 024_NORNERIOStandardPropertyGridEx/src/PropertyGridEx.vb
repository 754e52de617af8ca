Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' A PropertyGrid that shows rows added in code (Items) instead of an object's properties once
''' ShowCustomProperties is set.
''' </summary>
Public Class PropertyGridEx
    Inherits PropertyGrid

    Private ReadOnly _Items As New CustomPropertyCollection
    Private _ShowCustomProperties As Boolean
    Private ReadOnly _DocCommentTitle As New Label
    Private ReadOnly _DocCommentDescription As New Label
    Private _ToolStrip As ToolStrip

    ''' <summary>Raised when the user double-clicks inside the grid.</summary>
    Public Event ControlDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Public ReadOnly Property Items As CustomPropertyCollection
        Get
            Return _Items
        End Get
    End Property

    ''' <summary>True shows the rows of Items; False leaves SelectedObject to the caller.</summary>
    Public Property ShowCustomProperties As Boolean
        Get
            Return _ShowCustomProperties
        End Get
        Set(ByVal value As Boolean)
            _ShowCustomProperties = value
            If value Then
                MyBase.SelectedObject = _Items
            ElseIf MyBase.SelectedObject Is _Items Then
                MyBase.SelectedObject = Nothing
            End If
        End Set
    End Property

    ''' <summary>Whether the label column should size to its rows; callers set False, which leaves the splitter where it is.</summary>
    Public Property AutoSizeProperties As Boolean

    ''' <summary>Re-reads the rows of Items, so rows added or cleared since show up.</summary>
    Public Overrides Sub Refresh()
        If _ShowCustomProperties Then
            MyBase.SelectedObject = Nothing
            MyBase.SelectedObject = _Items
        End If
        MyBase.Refresh()
    End Sub

    ''' <summary>Selects the first row (in any category) whose name is Name.</summary>
    Public Sub SelectPropertyGridItem(ByVal Name As String)
        Dim Root As GridItem = SelectedGridItem
        If Root Is Nothing Then Return
        While Root.Parent IsNot Nothing
            Root = Root.Parent
        End While
        Dim Found As GridItem = FindGridItem(Root, Name)
        If Found IsNot Nothing Then SelectedGridItem = Found
    End Sub

    Private Shared Function FindGridItem(ByVal Parent As GridItem, ByVal Name As String) As GridItem
        For Each Child As GridItem In Parent.GridItems
            If Child.GridItemType = GridItemType.Property AndAlso Child.Label = Name Then Return Child
            Dim Found As GridItem = FindGridItem(Child, Name)
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

    ''' <summary>Moves the splitter between names and values to X pixels, where the grid allows it.</summary>
    Public Sub MoveSplitterTo(ByVal X As Integer)
        For Each Child As Control In Controls
            Dim Method As MethodInfo = Child.GetType().GetMethod("MoveSplitterTo", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {GetType(Integer)}, Nothing)
            If Method IsNot Nothing Then
                Method.Invoke(Child, New Object() {X})
                Return
            End If
        Next
    End Sub

    ''' <summary>The grid's own tool bar, or a detached one where the grid has none.</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property ToolStrip As ToolStrip
        Get
            If _ToolStrip Is Nothing Then
                _ToolStrip = Controls.OfType(Of ToolStrip)().FirstOrDefault()
                If _ToolStrip Is Nothing Then _ToolStrip = New ToolStrip
            End If
            Return _ToolStrip
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property DocCommentTitle As Label
        Get
            Return _DocCommentTitle
        End Get
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property DocCommentDescription As Label
        Get
            Return _DocCommentDescription
        End Get
    End Property

    Public Property DocCommentImage As Image

    ' Colours kept by the grid for its callers. The SelectedItem/DisabledItem colours also exist on
    ' newer PropertyGrids, but not on every runtime (Mono), so they are held here.
    Public Property TextColor As Color = SystemColors.ControlText
    Public Property SelectionTextColor As Color = SystemColors.HighlightText
    Public Property SelectionBackColor As Color = SystemColors.Highlight
    Public Shadows Property SelectedItemWithFocusForeColor As Color = SystemColors.HighlightText
    Public Shadows Property SelectedItemWithFocusBackColor As Color = SystemColors.Highlight
    Public Shadows Property DisabledItemForeColor As Color = SystemColors.GrayText

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        AddHandler e.Control.MouseDoubleClick, AddressOf Child_MouseDoubleClick
    End Sub

    Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
        RemoveHandler e.Control.MouseDoubleClick, AddressOf Child_MouseDoubleClick
        MyBase.OnControlRemoved(e)
    End Sub

    Private Sub Child_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent ControlDoubleClick(Me, e)
    End Sub

End Class
