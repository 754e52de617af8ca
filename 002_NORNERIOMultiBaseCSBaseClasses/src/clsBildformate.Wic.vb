Partial Public NotInheritable Class clsBildformate

    ''' <summary>
    ''' Loads a HEIC/HEIF/WebP picture. The Windows Imaging Component does not exist here, so the file goes to
    ''' GDI+ (libgdiplus), which decodes it where its build supports the format; Nothing if it cannot.
    ''' </summary>
    Private Shared Function LadeUeberWic(Dateipfad As String) As Image
        Try
            Return Image.FromFile(Dateipfad)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
