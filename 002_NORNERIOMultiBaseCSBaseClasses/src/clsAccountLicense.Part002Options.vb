Imports System.IO

Partial Public Class clsAccountLicense

    ''' <summary>The licence server marks no licence as unlimited in the data this class keeps; a licence always runs to ValidMonth/ValidYear.</summary>
    Public ReadOnly Property IsUnlimited As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>Day of the last successful online check (the licence file is written then); Nothing without a licence file.</summary>
    Public ReadOnly Property LetzteOnlinepruefung As Date
        Get
            If Not File.Exists(LicenseFile) Then Return Nothing
            Return File.GetLastWriteTime(LicenseFile).Date
        End Get
    End Property

    ''' <summary>Last day the licence file is accepted without a new online check (30 days after it, as HasValidLicenseFile checks).</summary>
    Public ReadOnly Property OfflineNutzbarBis As Date
        Get
            If LetzteOnlinepruefung = Nothing Then Return Nothing
            Return LetzteOnlinepruefung.AddDays(30)
        End Get
    End Property

    ''' <summary>Removes the login and licence data of this computer; False when a file is still there.</summary>
    Public Function LoescheLizenzdaten() As Boolean
        Username = ""
        AccessToken = ""
        RefreshToken = ""
        _AppRights = ""
        _AppRightsList.Clear()
        For Each Datei As String In {LicenseFile, LicenseDataFile}
            Try
                If File.Exists(Datei) Then File.Delete(Datei)
            Catch ex As Exception
            End Try
            If File.Exists(Datei) Then Return False
        Next
        Return True
    End Function

End Class
