' Thin wrappers over shared NORNERIO, DotSpatial and .NET helpers that turn every exception into a
' neutral return value (0, -1, False, an empty string or Nothing), so callers test results instead
' of catching. Each method works on its own, and the class keeps no state between calls.
Imports System.Net.Mail
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Topology
Imports System.IO
Imports System.Data.OleDb
Imports NORNERIO.Standard.BaseClasses
Imports System.Runtime.InteropServices
Imports System.Diagnostics

Public Class clsFunctions

#Region "Constructor"

    Public Sub New()

    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns the length in bytes, or 0 when the file is missing or any step throws. A length
    ''' beyond Integer range makes CInt throw, so such files also report 0.
    ''' </summary>
    Public Function GetFileSize(FileName As String) As Integer
        Try
            If File.Exists(FileName) = False Then
                Return 0
            End If
            Dim oInfo As New System.IO.FileInfo(FileName)
            Return CInt(oInfo.Length)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The outputs are written only when geocoding yields a coordinate, X to xWGS84 and Y to
    ''' yWGS84. On a False result the caller's variables keep their prior values.
    ''' </summary>
    Public Function GetGeocodePoint(PointText As String, ByRef xWGS84 As Double, ByRef yWGS84 As Double) As Boolean
        Try
            Dim Punkt As Coordinate = NORNERIO.Standard.GIS.clsFunctions.GetGeocodePoint(PointText)
            If Punkt IsNot Nothing Then
                xWGS84 = Punkt.X
                yWGS84 = Punkt.Y
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any exception from the GeoNames lookup is reported as 0, so a failed call cannot be told
    ''' apart from an elevation of 0.
    ''' </summary>
    Public Function GetPointElevation(xWGS84 As Double, yWGS84 As Double) As Integer

        Dim oGeoNames As New clsGeoNames

        Try
            Return oGeoNames.GetElevation(xWGS84, yWGS84, "")
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' The counter reports bytes, which are divided by 1024*1024 to give megabytes, e.g. 2147483648
    ''' bytes gives 2048. -1 marks a failure, such as the counter being unavailable.
    ''' </summary>
    Public Function GetFreeMemoryInMB() As Single
        Try
            Using Performancecounter As New System.Diagnostics.PerformanceCounter("Memory", "Available Bytes")
                Return Performancecounter.NextValue / (1024.0F * 1024.0F)
            End Using
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' An exception from the shared lookup becomes an empty string.
    ''' </summary>
    Public Function GetApplicationGUID(AppName As String, Optional AppVersion As String = "") As String
        Try
            Return Standard.Components.clsGlobalFunctions.GetApplicationGUID(AppName, AppVersion)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetApplicationInstallDate(AppName As String, Optional AppVersion As String = "") As DateTime
        Try
            Dim InstallDate As DateTime?
            Dim GUID As String = Standard.Components.clsGlobalFunctions.GetApplicationGUID(AppName, AppVersion)
            If InstallDate IsNot Nothing Then
                Return CDate(InstallDate)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Forwards every argument unchanged, plus a fixed trailing 15, to clsAccess.CreateUDLFile. A
    ''' thrown exception becomes False.
    ''' </summary>
    Public Function CreateUDLFile(Path As String, UDLType As Standard.BaseClasses.Enums.eUDLType, DataSource As String, Optional InitialCatalog As String = "", Optional IntegratedSecurity As Boolean = True, Optional Username As String = "", Optional Password As String = "") As Boolean
        Dim oAccess As New Standard.Components.clsAccess
        Try
            Return oAccess.CreateUDLFile(Path, UDLType, DataSource, InitialCatalog, IntegratedSecurity, Username, Password, 15)
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
