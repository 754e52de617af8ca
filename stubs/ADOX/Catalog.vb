' Stand-in for the ADOX COM interop (Microsoft ADO Ext.), written from this repository's callers: Catalog.Create hands on to the OLE DB provider named in the connection string.
Namespace ADOX

    ''' <summary>ADOX catalog. Creating a database is the provider's work; Jet/ACE do not exist here, so the provider's own error comes back.</summary>
    <Runtime.InteropServices.ProgId("ADOX.Catalog")>
    Public Class Catalog
        Public Function Create(connectString As String) As Object
            Dim b As New Data.OleDb.OleDbConnectionStringBuilder(connectString)
            ' No OLE DB provider is registered on this system, so every provider is missing.
            Throw New Runtime.InteropServices.COMException("Provider cannot be found. It may not be properly installed: " & b.Provider, &H800A0E7A)
        End Function
    End Class

End Namespace
