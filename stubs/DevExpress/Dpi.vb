' Stand-in for DevExpress WinForms (DPI members of the form and control bases), written from this repository's callers (part 010); not the vendor's code.
' Mono's WinForms has no DeviceDpi, LogicalToDeviceUnits, OnDpiChanged nor DpiChangedEventArgs (.NET 4.7):
' the DevExpress bases give them here, so the derived forms and controls bind to these and also load under Mono.

Namespace DevExpress.XtraEditors

    Friend Module DpiHilfe
        Private _Dpi As Integer = 0

        ''' <summary>The screen DPI (96 when it cannot be read).</summary>
        Friend Function BildschirmDpi() As Integer
            If _Dpi = 0 Then
                Try
                    Using g = Graphics.FromHwnd(IntPtr.Zero)
                        _Dpi = CInt(Math.Round(g.DpiX))
                    End Using
                Catch
                End Try
                If _Dpi <= 0 Then _Dpi = 96
            End If
            Return _Dpi
        End Function

        Friend Function Skalieren(value As Integer) As Integer
            Return CInt(Math.Round(value * BildschirmDpi() / 96.0))
        End Function
    End Module

    ''' <summary>Old and new DPI of a form whose screen DPI changed.</summary>
    Public Class DpiChangedEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Sub New(oldDpi As Integer, newDpi As Integer)
            DeviceDpiOld = oldDpi
            DeviceDpiNew = newDpi
        End Sub
        Public ReadOnly Property DeviceDpiOld As Integer
        Public ReadOnly Property DeviceDpiNew As Integer
    End Class

    Partial Public Class XtraForm
        Public Shadows ReadOnly Property DeviceDpi As Integer
            Get
                Return BildschirmDpi()
            End Get
        End Property

        Public Shadows Function LogicalToDeviceUnits(value As Integer) As Integer
            Return Skalieren(value)
        End Function

        Public Event DpiChanged As EventHandler(Of DpiChangedEventArgs)

        ''' <summary>Called when the form moves to a screen of another DPI.</summary>
        Protected Overridable Shadows Sub OnDpiChanged(e As DpiChangedEventArgs)
            RaiseEvent DpiChanged(Me, e)
        End Sub
    End Class

    Partial Public Class XtraUserControl
        Public Shadows ReadOnly Property DeviceDpi As Integer
            Get
                Return BildschirmDpi()
            End Get
        End Property

        Public Shadows Function LogicalToDeviceUnits(value As Integer) As Integer
            Return Skalieren(value)
        End Function
    End Class

    Partial Public Class BaseControl
        Public Shadows ReadOnly Property DeviceDpi As Integer
            Get
                Return BildschirmDpi()
            End Get
        End Property

        Public Shadows Function LogicalToDeviceUnits(value As Integer) As Integer
            Return Skalieren(value)
        End Function
    End Class

    Partial Public Class PanelControl
        Public Shadows ReadOnly Property DeviceDpi As Integer
            Get
                Return BildschirmDpi()
            End Get
        End Property

        Public Shadows Function LogicalToDeviceUnits(value As Integer) As Integer
            Return Skalieren(value)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Partial Public Class PanelControl
        Implements System.ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
