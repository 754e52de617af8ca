' Stand-in additions for DevExpress used by 009's map pages (place search, shape info), written from their calls.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.XtraEditors
    Partial Public Class TextEdit
        ''' <summary>Scrolls the hosted text box to its caret.</summary>
        Public Sub ScrollToCaret()
            Dim t = TryCast(Inner, TextBoxBase)
            If t IsNot Nothing Then t.ScrollToCaret()
        End Sub
        ''' <summary>Clears the selection of the hosted text box.</summary>
        Public Sub DeselectAll()
            Dim t = TryCast(Inner, TextBoxBase)
            If t IsNot Nothing Then t.DeselectAll()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraLayout.ViewInfo
    ''' <summary>Where a group's caption parts are painted (in the library under DevExpress.Utils.Drawing, a namespace
    ''' that would hide System.Drawing from files importing DevExpress.Utils).</summary>
    Public Class GroupObjectInfoArgs
        Public Property CaptionBounds As Rectangle
        Public Property TextBounds As Rectangle
        Public Property ButtonsPanelBounds As Rectangle
        Public Property AppearanceCaption As DevExpress.Utils.AppearanceObject
    End Class

    Public Class LayoutControlGroupViewInfo
        Public Property BorderInfo As GroupObjectInfoArgs
    End Class
End Namespace

Namespace DevExpress.XtraLayout
    Partial Public Class LayoutControlGroup
        ''' <summary>The painted layout of the group; this stand-in paints no caption of its own, so there is none.</summary>
        Public ReadOnly Property ViewInfo As DevExpress.XtraLayout.ViewInfo.LayoutControlGroupViewInfo
            Get
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
