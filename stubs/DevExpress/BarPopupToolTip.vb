' Stand-in for DevExpress WinForms, written from this repository's callers (part 015 MapViewer); not the vendor's code.
Namespace DevExpress.XtraBars

    Partial Public Class Bar
        Private _Visible As Boolean = True

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                Strip.Visible = value
            End Set
        End Property
    End Class

    Partial Public Class BarSubItem
        ''' <summary>Raised when the sub-menu opens, before its entries are shown.</summary>
        Public Event Popup As EventHandler

        Friend Sub OnPopup()
            RaiseEvent Popup(Me, EventArgs.Empty)
        End Sub
    End Class

    Partial Public Class BarManager
        Public Sub BeginUpdate()
            Form?.SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            Form?.ResumeLayout(True)
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils

    Partial Public Class AppearanceObject
        Public Shared ReadOnly Property DefaultMenuFont As Font
            Get
                Return SystemFonts.MenuFont
            End Get
        End Property
    End Class

    Partial Public Class ToolTipController
        Private _HintWindow As IWin32Window

        ''' <summary>Shows the text as a hint at the screen point on the active form.</summary>
        Public Sub ShowHint(text As String, screenPoint As Point)
            HideHint()
            Dim f As Form = Form.ActiveForm
            If f Is Nothing OrElse String.IsNullOrEmpty(text) Then Return
            _HintWindow = f
            Dim p As Point = f.PointToClient(screenPoint)
            _Tip.Show(text, f, p.X + 16, p.Y + 16)
        End Sub

        Public Sub HideHint()
            If _HintWindow IsNot Nothing Then _Tip.Hide(_HintWindow)
            _HintWindow = Nothing
        End Sub
    End Class

End Namespace
