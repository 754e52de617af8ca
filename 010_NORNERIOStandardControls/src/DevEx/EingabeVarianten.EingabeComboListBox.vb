Namespace DevEx

    Partial Public Class EingabeComboListBox
        ''' <summary>
        ''' Bilder der Listeneinträge; AddItem mit Bildnummer nimmt das Bild von hier.
        ''' </summary>
        Public Property Bildsammlung As DevExpress.Utils.ImageCollection

        Public Overloads Function AddItem(ByVal Value As Object, ByVal Text As String, ByVal Bildnummer As Integer) As Boolean
            Dim Bild As System.Drawing.Image = Nothing
            If Bildsammlung IsNot Nothing AndAlso Bildnummer >= 0 AndAlso Bildnummer < Bildsammlung.Images.Count Then Bild = Bildsammlung.Images(Bildnummer)
            Return AddItem(Value, Text, "", Bild)
        End Function
    End Class

End Namespace
