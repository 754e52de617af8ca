' Stand-in for DevExpress WinForms (popup editors base, layout/item extras), written from this repository's callers (part 010); not the vendor's code.
Imports System.ComponentModel

Namespace DevExpress.XtraEditors

    ''' <summary>Editor with a drop-down part; QueryPopUp may refuse to open it.</summary>
    Partial Public Class PopupBaseEdit
        Inherits ButtonEdit

        Protected Sub New(inner As Control, properties As Repository.RepositoryItemButtonEdit)
            MyBase.New(inner, properties)
        End Sub

        Public Event QueryPopUp As CancelEventHandler

        ''' <summary>Asks QueryPopUp whether the drop-down may open.</summary>
        Protected Function PopupAllowed() As Boolean
            Dim e As New CancelEventArgs
            RaiseEvent QueryPopUp(Me, e)
            Return Not e.Cancel
        End Function
    End Class

    Public Enum ImageAlignToText
        None
        LeftTop
        LeftCenter
        LeftBottom
        RightTop
        RightCenter
        RightBottom
        TopLeft
        TopCenter
        TopRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum

    Partial Public Class XtraForm
        Public ReadOnly Property IconOptions As New DevExpress.XtraEditors.FormIconOptions(Me)
    End Class

    ''' <summary>Icon settings of a form, handed on to the form.</summary>
    Partial Public Class FormIconOptions
        Private ReadOnly _Form As Form

        Public Sub New(form As Form)
            _Form = form
        End Sub

        Public Property ShowIcon As Boolean
            Get
                Return _Form.ShowIcon
            End Get
            Set(value As Boolean)
                _Form.ShowIcon = value
            End Set
        End Property

        Public Property Icon As Icon
            Get
                Return _Form.Icon
            End Get
            Set(value As Icon)
                _Form.Icon = value
            End Set
        End Property

        ''' <summary>
        ''' Image is only stored here and does not change the form's icon, whereas in DevExpress an
        ''' image set here is shown as the form's icon.
        ''' </summary>
        Public Property Image As Image
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItem
        Public Property AccessibleRole As AccessibleRole = AccessibleRole.Default
    End Class

    Partial Public Class RepositoryItemPictureEdit
        Public Property AllowFocused As Boolean = True
        Public Property PictureAlignment As ContentAlignment = ContentAlignment.MiddleCenter
    End Class

End Namespace

Namespace DevExpress.Utils

    Partial Public Class AppearanceObject
        ''' <summary>Style added to the font of the element (e.g. Bold for a caption).</summary>
        Public Property FontStyleDelta As FontStyle = FontStyle.Regular
    End Class

    Public Enum Locations
        [Default]
        Top
        Bottom
        Left
        Right
    End Enum

End Namespace

Namespace DevExpress.XtraLayout

    Partial Public Class BaseLayoutItem
        Public Property AccessibleDescription As String = ""
        Public Property AccessibleName As String = ""
        Public Property AllowHotTrack As Boolean = True
    End Class

    Partial Public Class LayoutControlItem
        Public Property ContentVertAlignment As DevExpress.Utils.VertAlignment = DevExpress.Utils.VertAlignment.Default
        Public Property ContentHorzAlignment As DevExpress.Utils.HorzAlignment = DevExpress.Utils.HorzAlignment.Default
    End Class

    Partial Public Class LayoutControl
        ''' <summary>Raised after the items were placed.</summary>
        Public Event LayoutUpdate As EventHandler

        Protected Sub OnLayoutUpdate()
            RaiseEvent LayoutUpdate(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Menu

    ''' <summary>The menu manager a control's context menus go through.</summary>
    Public Interface IDXMenuManager
        Sub ShowPopupMenu(menu As DXPopupMenu, control As Control, pos As Point)
    End Interface

    ''' <summary>Plain menu manager: shows DXPopupMenus as WinForms context menus.</summary>
    Partial Public Class StandardMenuManager
        Implements IDXMenuManager

        Public Shared ReadOnly Property [Default] As New StandardMenuManager

        Public Sub ShowPopupMenu(menu As DXPopupMenu, control As Control, pos As Point) Implements IDXMenuManager.ShowPopupMenu
            menu.ShowPopup(control, pos)
        End Sub
    End Class

    Partial Public NotInheritable Class MenuManagerHelper
        Private Sub New()
        End Sub

        ''' <summary>The manager of the control: one set on the control (a MenuManager property), else the standard one.</summary>
        Public Shared Function GetMenuManager(lookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel, control As Control) As IDXMenuManager
            Dim c = control
            While c IsNot Nothing
                Dim p = c.GetType().GetProperty("MenuManager")
                If p IsNot Nothing AndAlso GetType(IDXMenuManager).IsAssignableFrom(p.PropertyType) Then
                    Dim m = TryCast(p.GetValue(c), IDXMenuManager)
                    If m IsNot Nothing Then Return m
                End If
                c = c.Parent
            End While
            Return StandardMenuManager.Default
        End Function

        Public Shared Function IsStandardContextMenuManager(manager As IDXMenuManager) As Boolean
            Return TypeOf manager Is StandardMenuManager
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Public Enum ImageLocation
        [Default]
        TopLeft
        TopCenter
        TopRight
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum

End Namespace

Namespace DevExpress.Utils

    Partial Public Class ImageOptions
        Public Property Location As DevExpress.XtraEditors.ImageLocation = DevExpress.XtraEditors.ImageLocation.Default

        Public ReadOnly Property HasImage As Boolean
            Get
                Return Image IsNot Nothing OrElse SvgImage IsNot Nothing
            End Get
        End Property
    End Class

End Namespace
