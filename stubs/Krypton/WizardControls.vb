' Stand-in for ComponentFactory.Krypton.Toolkit (types the 001 wizards use), written from this repository's callers.
Namespace ComponentFactory.Krypton.Toolkit
    ''' <summary>A list of items with check boxes (CheckedItems, CheckOnClick) as the WinForms CheckedListBox keeps them.</summary>
    Partial Public Class KryptonCheckedListBox
        Inherits CheckedListBox
    End Class
End Namespace

Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonForm
        ''' <summary>Scales a length given at 96 DPI to the DPI of the screen (Mono's Form has no LogicalToDeviceUnits).</summary>
        Public Shadows Function LogicalToDeviceUnits(value As Integer) As Integer
            Dim dpi As Single = 96
            Try
                Using g = Graphics.FromHwnd(IntPtr.Zero)
                    dpi = g.DpiX
                End Using
            Catch
            End Try
            Return CInt(Math.Round(value * dpi / 96.0))
        End Function
    End Class
End Namespace

Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonHeaderGroup
        Public Property GroupBackStyle As PaletteBackStyle = PaletteBackStyle.ControlClient
    End Class
End Namespace

Namespace ComponentFactory.Krypton.Toolkit
    Partial Public Class KryptonGroupBox
        Private _Values As GroupBoxValues
        ''' <summary>The caption of the group box: Heading is the GroupBox's Text.</summary>
        Public ReadOnly Property Values As GroupBoxValues
            Get
                If _Values Is Nothing Then _Values = New GroupBoxValues(Me)
                Return _Values
            End Get
        End Property
    End Class

    Public Class GroupBoxValues
        Private ReadOnly _Owner As Control
        Public Sub New(owner As Control)
            _Owner = owner
        End Sub
        Public Property Heading As String
            Get
                Return _Owner.Text
            End Get
            Set(value As String)
                _Owner.Text = value
            End Set
        End Property
        Public Property Description As String = ""
        Public Property Image As Image
    End Class
End Namespace
