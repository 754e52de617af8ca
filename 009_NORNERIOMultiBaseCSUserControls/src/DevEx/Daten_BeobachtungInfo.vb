' Shows the detail rows of one observation object in the inherited info grid, emptying the grid
' when no application is set or the object is Nothing.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Public Class Daten_BeobachtungInfo
    Inherits Daten_InfoGrid

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub RefreshData(oBeobachtung As clsBeobachtung)
        If (_App Is Nothing) Then
            Clear()
            Return
        End If

        If (oBeobachtung Is Nothing) Then
            Clear()
            Return
        End If

        SetDataTable(_App.NetObjects.Functions.GetDetailData(oBeobachtung))

    End Sub


End Class
End Namespace
