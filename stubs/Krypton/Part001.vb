' Stand-in for ComponentFactory.Krypton.Toolkit (types the 001 wizards use), written from this repository's callers.
Namespace ComponentFactory.Krypton.Toolkit
    ''' <summary>A list of items with check boxes (CheckedItems, CheckOnClick) as the WinForms CheckedListBox keeps them.</summary>
    Public Class KryptonCheckedListBox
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
