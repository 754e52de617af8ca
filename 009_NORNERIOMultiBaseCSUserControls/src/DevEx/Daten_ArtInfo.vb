' Fills the inherited info grid with species data, fetched through the application's functions for
' one ID plus optional further IDs and a string.
Namespace DevEx
Public Class Daten_ArtInfo
    Inherits Daten_InfoGrid

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public Sub RefreshData(ID_Art As Integer,
                           Optional ID_Art_Negativnachweis As Integer = 0,
                           Optional ID_Art_NichtKartiert As Integer = 0,
                           Optional DummyArt As String = "")

        ' Without an assigned application nothing can be queried, so the grid is emptied.
        If (_App Is Nothing) Then
            Clear()
            Return
        End If

        SetDataTable(_App.NetObjects.Functions.GetArtData(_App, ID_Art, ID_Art_Negativnachweis, ID_Art_NichtKartiert, DummyArt))

    End Sub


End Class
End Namespace
