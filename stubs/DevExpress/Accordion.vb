' Stand-in for DevExpress (the accordion control: elements, content containers, context buttons), written from this repository's callers.
Imports System.Collections.ObjectModel

Namespace DevExpress.Utils

    Public Class ContextItemClickEventArgs
        Inherits EventArgs
        Public Sub New(item As Object)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As Object
    End Class

    Public Delegate Sub ContextItemClickEventHandler(sender As Object, e As ContextItemClickEventArgs)

End Namespace

Namespace DevExpress.XtraBars.Navigation

    Public Enum ScrollBarMode
        [Default]
        Auto
        Touch
        Hidden
    End Enum

    Public Enum ElementStyle
        Group
        Item
    End Enum

    Public Enum AccordionContentContainerSizeMode
        [Default]
        Stretch
    End Enum

    ''' <summary>An accordion: a panel that shows each element's header and, while it is expanded, its content container.</summary>
    Partial Public Class AccordionControl
        Inherits Panel

        Public Sub New()
            Elements = New AccordionControlElementCollection(Me)
        End Sub

        Public ReadOnly Property Elements As AccordionControlElementCollection
        ''' <summary>
        ''' ScrollBarMode and the two expand-button flags are stored but never read here, so they
        ''' change nothing, while DevExpress uses them for its scroll bar and for the expand buttons
        ''' in the element headers.
        ''' </summary>
        Public Property ScrollBarMode As ScrollBarMode
        Public Property ShowGroupExpandButtons As Boolean = True
        Public Property ShowItemExpandButtons As Boolean = True

        ''' <summary>Lays the elements out from top to bottom: header, then the content while expanded.</summary>
        Friend Sub Anordnen()
            SuspendLayout()
            Controls.Clear()
            For Each el In Elements.Reverse()
                If el.Expanded AndAlso el.ContentContainer IsNot Nothing Then
                    el.ContentContainer.Dock = If(el.ContentContainer.SizeMode = AccordionContentContainerSizeMode.Stretch, DockStyle.Fill, DockStyle.Top)
                    el.ContentContainer.Visible = el.Visible
                    Controls.Add(el.ContentContainer)
                End If
                ' Only the header label goes on the panel, with its text and its enabled and
                ' visible state. The image, appearances, context buttons and expand buttons are
                ' not drawn, and clicking the header does nothing, so an element expands only when
                ' Expanded is set and a context button fires only through PerformClick; DevExpress
                ' draws these in the header and toggles a group when its header is clicked.
                Controls.Add(el.Kopf)
            Next
            ResumeLayout()
        End Sub
    End Class

    Public Class AccordionControlElementCollection
        Inherits Collection(Of AccordionControlElement)
        Private ReadOnly _Owner As AccordionControl
        Friend Sub New(owner As AccordionControl)
            _Owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As AccordionControlElement)
            MyBase.InsertItem(index, item)
            item.Owner = _Owner
            _Owner.Anordnen()
        End Sub
    End Class

    Public Class AccordionElementAppearances
        Public ReadOnly Property Normal As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property Hovered As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property Pressed As New DevExpress.Utils.AppearanceObject
    End Class

    Partial Public Class AccordionControlElement
        Private _Expanded As Boolean
        Friend ReadOnly Kopf As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft}
        Friend Property Owner As AccordionControl

        Public Property Style As ElementStyle = ElementStyle.Group
        Public ReadOnly Property ImageOptions As New DevExpress.Utils.ImageOptions
        Public ReadOnly Property Appearance As New AccordionElementAppearances
        Public ReadOnly Property ContextButtons As New List(Of AccordionContextButton)
        Public Property ContentContainer As AccordionContentContainer

        Public Property Text As String
            Get
                Return Kopf.Text
            End Get
            Set(value As String)
                Kopf.Text = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Kopf.Visible
            End Get
            Set(value As Boolean)
                Kopf.Visible = value
                If ContentContainer IsNot Nothing Then ContentContainer.Visible = value
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return Kopf.Enabled
            End Get
            Set(value As Boolean)
                Kopf.Enabled = value
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return _Expanded
            End Get
            Set(value As Boolean)
                If value = _Expanded Then Return
                _Expanded = value
                If Owner IsNot Nothing Then Owner.Anordnen() : Owner.MeldeExpandStateChanged()
            End Set
        End Property
    End Class

    Partial Public Class AccordionContentContainer
        Inherits Panel
        Public Property SizeMode As AccordionContentContainerSizeMode
    End Class

    ''' <summary>Image options of a context button by state name ("ItemNormal", ...).</summary>
    Public Class ContextItemImageOptionsCollection
        Private ReadOnly _Optionen As New Dictionary(Of String, DevExpress.Utils.ImageOptions)
        Default Public ReadOnly Property Item(name As String) As DevExpress.Utils.ImageOptions
            Get
                If Not _Optionen.ContainsKey(name) Then _Optionen(name) = New DevExpress.Utils.ImageOptions
                Return _Optionen(name)
            End Get
        End Property
    End Class

    Partial Public Class AccordionContextButton
        Public Property Id As Guid
        Public Property Tag As Object
        Public Property Caption As String = ""
        Public Property Visibility As DevExpress.Utils.ContextItemVisibility = DevExpress.Utils.ContextItemVisibility.Auto
        Public Property Enabled As Boolean = True
        Public Property SuperTip As DevExpress.Utils.SuperToolTip
        Public ReadOnly Property ImageOptionsCollection As New ContextItemImageOptionsCollection
        Public Event Click As DevExpress.Utils.ContextItemClickEventHandler

        ''' <summary>Clicks the button (only while enabled).</summary>
        Public Sub PerformClick()
            If Enabled Then RaiseEvent Click(Me, New DevExpress.Utils.ContextItemClickEventArgs(Me))
        End Sub
    End Class

End Namespace
