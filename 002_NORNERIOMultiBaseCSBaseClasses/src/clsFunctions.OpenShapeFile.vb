Partial Public Class clsFunctions

    ''' <summary>Opens a shape file as Vektorsatz; Nothing when it cannot be read.</summary>
    Public Shared Function OpenShapeFile(ByVal sFile As String) As NORNERIO.Standard.GIS.Vektorsatz
        Dim Datei = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(sFile)
        If Datei Is Nothing Then Return Nothing
        Return Datei
    End Function

End Class
