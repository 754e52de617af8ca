' Stand-in for DevExpress (LookAndFeel.SkinStyle), written from this repository's callers.
Namespace DevExpress.LookAndFeel

    ''' <summary>A named skin; the program picks one of the shared instances.</summary>
    Partial Public NotInheritable Class SkinStyle
        ''' <summary>
        ''' Only these four skins exist here, unlike DevExpress, which offers many more shared skin
        ''' styles.
        ''' </summary>
        Public Shared ReadOnly Office2010Blue As New SkinStyle("Office 2010 Blue")
        Public Shared ReadOnly Office2010Black As New SkinStyle("Office 2010 Black")
        Public Shared ReadOnly Office2010Silver As New SkinStyle("Office 2010 Silver")
        Public Shared ReadOnly Office2019White As New SkinStyle("Office 2019 White")

        Public ReadOnly Property Name As String

        Private Sub New(Name As String)
            Me.Name = Name
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraLayout

    Public Enum TextAlignMode
        AlignInLayoutControl
        AlignInGroups
        AlignInGroupsRecursive
        AutoSize
        CustomSize
    End Enum

    ''' <summary>A caption-only item of a layout.</summary>
    Partial Public Class SimpleLabelItem
        Inherits LayoutControlItem
    End Class

    Partial Public Class LayoutControlOptionsItemText
        Public Property TextAlignMode As TextAlignMode = TextAlignMode.AlignInLayoutControl
        Public Property TextToControlDistance As Integer = 5
    End Class

    ''' <summary>Brings an item's control into the visible part of its layout control.</summary>
    Partial Public Class LayoutFocusHelper
        Private ReadOnly _Owner As LayoutControl
        Public Sub New(Owner As LayoutControl)
            _Owner = Owner
        End Sub
        Public Sub PlaceItemIntoView(Item As BaseLayoutItem)
            Dim Ctl As Control = TryCast(Item, LayoutControlItem)?.Control
            If Ctl IsNot Nothing AndAlso _Owner.AutoScroll Then _Owner.ScrollControlIntoView(Ctl)
        End Sub
    End Class

    Partial Public Class LayoutControlGroup
        Public ReadOnly Property IsInTabbedGroup As Boolean
            Get
                Return ParentTabbedGroup IsNot Nothing
            End Get
        End Property
    End Class

    Partial Public Class LayoutControl
        Public ReadOnly Property OptionsItemText As New LayoutControlOptionsItemText
        Private _FocusHelper As LayoutFocusHelper
        Public ReadOnly Property FocusHelper As LayoutFocusHelper
            Get
                If _FocusHelper Is Nothing Then _FocusHelper = New LayoutFocusHelper(Me)
                Return _FocusHelper
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraSplashScreen

    Public Interface IOverlaySplashScreenHandle
        ReadOnly Property Owner As Control
    End Interface

    ''' <summary>Shows a wait overlay over a control (a panel on top of it with the wait cursor) until it is closed.</summary>
    Public NotInheritable Class SplashScreenManager

        Private NotInheritable Class OverlayHandle
            Implements IOverlaySplashScreenHandle
            Public Property Panel As Panel
            Public Property Owner As Control Implements IOverlaySplashScreenHandle.Owner
        End Class

        Public Shared Function ShowOverlayForm(Owner As Control) As IOverlaySplashScreenHandle
            ' An opaque panel added as the owner's child hides the owner's content, unlike
            ' DevExpress, whose overlay is a separate semi-transparent form with an animated wait
            ' indicator over the control.
            Dim Panel As New Panel With {.Dock = DockStyle.Fill, .Cursor = Cursors.WaitCursor, .BackColor = SystemColors.ControlLight}
            Owner.Controls.Add(Panel)
            Panel.BringToFront()
            Return New OverlayHandle With {.Panel = Panel, .Owner = Owner}
        End Function

        Public Shared Sub CloseOverlayForm(Handle As IOverlaySplashScreenHandle)
            Dim H = TryCast(Handle, OverlayHandle)
            If H Is Nothing OrElse H.Panel Is Nothing Then Return
            H.Owner.Controls.Remove(H.Panel)
            H.Panel.Dispose()
            H.Panel = Nothing
        End Sub

    End Class

End Namespace
