' Shows the weather data stored under a GUID in the inherited info grid; a missing application or
' a GUID judged empty by GUID_Empty clears the grid instead.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Namespace DevEx
Public Class Daten_WetterInfo
    Inherits Daten_InfoGrid


    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub RefreshData(GUID_Daten As String)
        If (_App Is Nothing) Then
            Clear()
            Return
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
            Clear()
            Return
        End If

        SetDataTable(_App.NetObjects.Functions.GetWetterData(_App, GUID_Daten))
    End Sub


End Class
End Namespace
