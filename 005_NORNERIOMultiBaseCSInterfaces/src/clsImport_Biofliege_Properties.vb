' Holds two settings, a connection string and a year, which the constructor sets to an empty
' string and 0.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses

Public Class clsImport_Biofliege_Properties

    Public Sub New()
        ConnectionString = ""
        Jahr = 0
    End Sub

    Public Property ConnectionString As String
    Public Property Jahr As Integer

End Class
