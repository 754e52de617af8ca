Imports NORNERIO.Standard.Components

Partial Class frmAssiKoordinaten
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Public WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

    Private ReadOnly Property Functions As NORNERIO.Standard.GIS.clsFunctions
        Get
            If _Func Is Nothing Then
                _Func = New NORNERIO.Standard.GIS.clsFunctions()
            End If
            Return _Func
        End Get
    End Property
End Class
