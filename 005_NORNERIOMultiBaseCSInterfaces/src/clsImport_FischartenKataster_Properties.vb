''' <summary>
''' Holds the settings for a FischartenKataster import, which the constructor sets to zero, False
''' and empty text.
''' </summary>
Public Class clsImport_FischartenKataster_Properties

    Public Sub New()

        MyBase.New()

        PufferToleranz = 0
        UpdateProbestellenzuordnung = False
        FischkatasterWhereClause = ""

    End Sub

    Public Property PufferToleranz As Integer
    Public Property UpdateProbestellenzuordnung As Boolean
    Public Property FischkatasterWhereClause As String

End Class
