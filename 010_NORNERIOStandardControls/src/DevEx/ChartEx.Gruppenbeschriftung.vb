Imports DevExpress.XtraCharts

Namespace DevEx

''' <summary>
''' Gruppenbeschriftung: eine zweite waagerechte Achse unter der ersten, die je Gruppe ihren Namen an
''' der angegebenen Argumentposition zeigt. Ohne XY-Diagramm bleiben die Gruppen ausstehend und werden
''' von AusstehendesAnwenden nachgetragen.
''' </summary>
Partial Public Class ChartEx

    Public Sub GruppenbeschriftungSetzen(ByVal Gruppen As List(Of KeyValuePair(Of String, Double)))
        Dim dx As XYDiagram = XyDiagramm()
        If dx Is Nothing Then
            _AusstehendeGruppen = Gruppen
            Return
        End If

        GruppenbeschriftungLeeren()
        If Gruppen Is Nothing OrElse Gruppen.Count = 0 Then Return

        Dim Achse As New SecondaryAxisX("Gruppen")
        For Each dt As KeyValuePair(Of String, Double) In Gruppen
            Achse.CustomLabels.Add(New CustomAxisLabel(dt.Key, dt.Value))
        Next
        dx.SecondaryAxesX.Add(Achse)
    End Sub

End Class

End Namespace
