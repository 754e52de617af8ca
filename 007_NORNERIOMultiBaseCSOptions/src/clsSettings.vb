' Holds two settings objects that a host reaches through COM, each bound to a clsApplication:
' cloud account settings kept as parameters in the application database, and add-in options kept
' through the application's registry helper under the application title. Both classes follow the
' same cycle: the constructor or the Application setter calls LoadData, which overwrites the
' in-memory values from storage; callers then change properties, and Store writes every value
' back. Load and store report failure only through a False return, so a missing application, a
' missing connection or any exception leaves the object holding whatever values it had reached.
' The cloud password is kept only as an MD5 hex digest.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' COM clients bind to these three fixed identifiers, so changing any of them breaks existing
''' registrations of the class.
''' </summary>
<ComClass(clsCloudSettings.ClassId, clsCloudSettings.InterfaceId, clsCloudSettings.EventsId)> _
Public Class clsCloudSettings
    Public Const ClassId As String = "CE1971E5-D8E0-450F-9833-1A73683A54B1"
    Public Const InterfaceId As String = "74AD994E-7ACC-4EA5-9CBB-57BFB474E56C"
    Public Const EventsId As String = "EE2F1B04-A2D3-4ED6-849B-C81A7580CB70"
    Private Const cSection As String = "CloudSettings"

    ' Declaration of Private Module Variables
    Private _App As clsApplication
    ''' <summary>
    ''' Holds the account name exactly as read from or written to the CloudUser parameter.
    ''' </summary>
    Private _CloudUser As String = ""
    ''' <summary>
    ''' Always holds a hex digest, never the clear text, because both password setters write here
    ''' and only CloudPassword hashes.
    ''' </summary>
    Private _CloudPassword As String = ""
    Private _IsCloudActive As Boolean = False

    ' Declaration of Properties dedicated to Cloud server

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' Setting Application reloads at once, so any property changes not yet passed to Store
            ' are replaced by the stored values; the load result is discarded.
            LoadData()
        End Set
    End Property

    Public Property CloudUser() As String
        Get
            Return _CloudUser
        End Get
        Set(ByVal value As String)
            _CloudUser = value
        End Set
    End Property

    Public WriteOnly Property CloudPassword() As String
        Set(ByVal value As String)
            ' Reading back through CloudPasswordMD5 gives the 32-character digest of this value,
            ' not the value itself.
            _CloudPassword = MD5StringHash(value)
        End Set
    End Property

    ''' <summary>
    ''' Takes an already hashed value unchanged; ReadFromDataBase loads through here because the
    ''' database holds the digest, and hashing it again would produce a different string.
    ''' </summary>
    Public Property CloudPasswordMD5() As String
        Get
            Return _CloudPassword
        End Get
        Set(ByVal value As String)
            _CloudPassword = value
        End Set
    End Property

    Public Property IsCloudActive() As Boolean
        Get
            Return _IsCloudActive
        End Get
        Set(ByVal value As Boolean)
            _IsCloudActive = value
        End Set
    End Property

    ' Declaration of module functions
    Private Function LoadData() As Boolean
        Return ReadFromDataBase()
    End Function

    Private Function MD5StringHash(ByVal strString As String) As String
        ' dim md5 object
        Dim objMD5 As MD5CryptoServiceProvider
        objMD5 = New MD5CryptoServiceProvider()
        ' Perform the hash on the string using the 
        ' ComputeHash Method.
        Dim objBytesToHash As [Byte]()
        ' Encoding.ASCII turns every non-ASCII character into '?', so passwords differing only in
        ' such characters give the same digest; a Nothing value makes GetBytes throw, and the
        ' setter does not catch it.
        objBytesToHash = Encoding.ASCII.GetBytes(strString)
        Dim objHashedBytes As [Byte]()
        objHashedBytes = objMD5.ComputeHash(objBytesToHash)
        ' Once the byte array has been returned, convert
        ' each item in the byte array to a String and append
        ' it to the strReturnValue variable. 
        Dim strReturnValue As String = ""
        Dim t As String = ""
        ' Hex gives uppercase digits without a leading zero, so single digits are padded to keep
        ' two characters per byte: byte 10 gives "A" then "0A", byte 171 gives "AB", and the 16
        ' hash bytes give 32 characters.
        For i = 0 To objHashedBytes.Length - 1
            t = Hex(objHashedBytes(i))
            If Len(t) = 1 Then t = "0" & t
            strReturnValue += t
        Next
        ' Return the hash
        Return (strReturnValue)
    End Function

    Private Function ReadFromDataBase() As Boolean
        Try
            ' Without an application or an open connection nothing is read and the current values
            ' stay; if Database itself is Nothing, the resulting exception is caught below and
            ' also gives False.
            If _App Is Nothing Then Return False
            If _App.Database.OLEDBConnection Is Nothing Then Return False

            ' User and digest are assigned before the active flag is read, so if that third read
            ' throws, both are already updated while IsCloudActive keeps its old value.
            CloudUser = _App.Database.Parameter.GetParameter(clsEnums.eParameter.CloudUser)
            CloudPasswordMD5 = _App.Database.Parameter.GetParameter(clsEnums.eParameter.CloudPassword)
            ' Only "1" after trimming counts as active: " 1 " gives True, while "true", "0" or an
            ' empty value give False; a Nothing value throws on Trim and the method returns False.
            If _App.Database.Parameter.GetParameter(clsEnums.eParameter.CloudActive).Trim().ToLower() = "1" Then
                IsCloudActive = True
            Else
                IsCloudActive = False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Function Store() As Boolean
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        Dim CountButtons As Integer = 0

        Try
            If _App Is Nothing Then Return False
            If _App.Database.OLEDBConnection Is Nothing Then Return False

            ' Each parameter is written separately, so an exception on a later call leaves the
            ' earlier parameters already saved while Store returns False.
            _App.Database.Parameter.SetParameter(clsEnums.eParameter.CloudUser, Me.CloudUser)
            _App.Database.Parameter.SetParameter(clsEnums.eParameter.CloudPassword, Me.CloudPasswordMD5)
            ' Writes "1" or "0", the only forms ReadFromDataBase checks, so the flag survives a
            ' store and reload.
            If IsCloudActive = True Then
                _App.Database.Parameter.SetParameter(clsEnums.eParameter.CloudActive, "1")
            Else
                _App.Database.Parameter.SetParameter(clsEnums.eParameter.CloudActive, "0")
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Declaration of Constructors/Destructors
    Public Sub New(ByVal Application As clsApplication)
        Me._App = Application
        ' The load result is ignored; if loading fails the object keeps its initial values, an
        ' empty user, an empty digest and inactive.
        LoadData()
    End Sub

End Class

''' <summary>
''' Fixed COM identifiers of its own, separate from those of clsCloudSettings.
''' </summary>
<ComClass(clsAddInSettings.ClassId, clsAddInSettings.InterfaceId, clsAddInSettings.EventsId)> _
Public Class clsAddInSettings
    Public Const ClassId As String = "74C441D3-9F27-4A01-B3C4-24498C971D4D"
    Public Const InterfaceId As String = "5BB9F4DE-0826-4539-B285-E515EB8628B8"
    Public Const EventsId As String = "1B4982EC-0EA0-4E34-BAD1-3E5096E7F7F6"
    Private Const cSection As String = "AddInSettings"

    ' Declaration of Private Module Variables
    Private _App As clsApplication

    ''' <summary>
    ''' These initial values are what each LoadData read receives as its last argument, and they
    ''' stay in place until a stored setting replaces them.
    ''' </summary>
    Private _IsSortAlphabetic As Boolean = False
    Private _IsOnlyReviere As Boolean = True
    Private _IsOnlyQuartiere As Boolean = True
    Private _IsTastenkuerzel As Boolean = True
    Private _IsJahrAutomatisch As Boolean = True
    ''' <summary>
    ''' Starts at 2012 and changes only through LoadData or the Jahr setter; nothing here derives it
    ''' from the clock or from IsJahrAutomatisch.
    ''' </summary>
    Private _Jahr As Integer = 2012
    Private _IsShowModul_Eingabe As Boolean = True
    Private _IsShowModul_Erweiterungen As Boolean = True
    Private _IsShowModul_BatBase As Boolean = False
    Private _IsShowModul_BirdBase As Boolean = False
    Private _IsShowModul_MonitoringWolf As Boolean = False
    Private _IsShowModul_Monitoring As Boolean = False
    Private _IsShowModul_Karte As Boolean = True
    Private _IsShowModul_Gis As Boolean = True
    Private _IsShowModul_Gruppenansicht As Boolean = True
    Private _IsShowModul_Zusatzfelder As Boolean = True
    Private _IsShowModul_WebTileKarte As Boolean = True

    ' Property to access Settings
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' Reloads every option from the registry helper, passing the current in-memory values
            ' as the last argument of each read; the result is discarded.
            LoadData()
        End Set
    End Property

    Public Property IsSortAlphabetic() As Boolean
        Get
            Return _IsSortAlphabetic
        End Get
        Set(ByVal value As Boolean)
            _IsSortAlphabetic = value
        End Set
    End Property

    Public Property IsOnlyReviere() As Boolean
        Get
            Return _IsOnlyReviere
        End Get
        Set(ByVal value As Boolean)
            _IsOnlyReviere = value
        End Set
    End Property

    Public Property IsTastenkuerzel() As Boolean
        Get
            Return _IsTastenkuerzel
        End Get
        Set(ByVal value As Boolean)
            _IsTastenkuerzel = value
        End Set
    End Property

    Public Property IsJahrAutomatisch() As Boolean
        Get
            Return _IsJahrAutomatisch
        End Get
        Set(ByVal value As Boolean)
            _IsJahrAutomatisch = value
        End Set
    End Property

    Public Property IsOnlyQuartiere() As Boolean
        Get
            Return _IsOnlyQuartiere
        End Get
        Set(ByVal value As Boolean)
            _IsOnlyQuartiere = value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Integer with no range check, and Store writes it unchanged.
    ''' </summary>
    Public Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal value As Integer)
            _Jahr = value
        End Set
    End Property

    Public Property IsShowModul_Eingabe() As Boolean
        Get
            Return _IsShowModul_Eingabe
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_Eingabe = value
        End Set
    End Property

    Public Property IsShowModul_Erweiterungen() As Boolean
        Get
            Return _IsShowModul_Erweiterungen
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_Erweiterungen = value
        End Set
    End Property

    Public Property IsShowModul_BatBase() As Boolean
        Get
            Return _IsShowModul_BatBase
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_BatBase = value
        End Set
    End Property

    Public Property IsShowModul_BirdBase() As Boolean
        Get
            Return _IsShowModul_BirdBase
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_BirdBase = value
        End Set
    End Property
    Public Property IsShowModul_Karte() As Boolean
        Get
            Return _IsShowModul_Karte
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_Karte = value
        End Set
    End Property
    Public Property IsShowModul_WebTileKarte() As Boolean
        Get
            Return _IsShowModul_WebTileKarte
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_WebTileKarte = value
        End Set
    End Property

    Public Property IsShowModul_MonitoringWolf() As Boolean
        Get
            Return _IsShowModul_MonitoringWolf
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_MonitoringWolf = value
        End Set
    End Property

    Public Property IsShowModul_Monitoring() As Boolean
        Get
            Return _IsShowModul_Monitoring
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_Monitoring = value
        End Set
    End Property

    Public Property IsShowModul_Gis() As Boolean
        Get
            Return _IsShowModul_Gis
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_Gis = value
        End Set
    End Property

    Public Property IsShowModul_Gruppenansicht() As Boolean
        Get
            Return _IsShowModul_Gruppenansicht
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_Gruppenansicht = value
        End Set
    End Property

    Public Property IsShowModul_Zusatzfelder() As Boolean
        Get
            Return _IsShowModul_Zusatzfelder
        End Get
        Set(ByVal value As Boolean)
            _IsShowModul_Zusatzfelder = value
        End Set
    End Property

    ' Declaration of module functions
    Private Function LoadData() As Boolean
        Try
            If _App Is Nothing Then Return False

            ' Every key string equals its property name and sits in section "AddInSettings" under
            ' the application title; renaming a key here without the same change in Store means
            ' the option is saved under one key and read from another.
            IsSortAlphabetic = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsSortAlphabetic", IsSortAlphabetic)
            IsOnlyReviere = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsOnlyReviere", IsOnlyReviere)
            IsOnlyQuartiere = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsOnlyQuartiere", IsOnlyQuartiere)
            IsTastenkuerzel = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsTastenkuerzel", IsTastenkuerzel)
            IsJahrAutomatisch = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsJahrAutomatisch", IsJahrAutomatisch)
            ' Val parses the leading number of the returned value's text form, so "2015" gives
            ' 2015 and "abc" or "" gives 0; the result is then converted to Integer.
            Jahr = Val(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Jahr", Jahr))
            IsShowModul_Eingabe = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Eingabe", IsShowModul_Eingabe)
            IsShowModul_Erweiterungen = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Erweiterungen", IsShowModul_Erweiterungen)
            IsShowModul_BatBase = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_BatBase", IsShowModul_BatBase)
            IsShowModul_BirdBase = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_BirdBase", IsShowModul_BirdBase)
            IsShowModul_MonitoringWolf = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_MonitoringWolf", IsShowModul_MonitoringWolf)
            IsShowModul_Monitoring = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Monitoring", IsShowModul_Monitoring)
            IsShowModul_Karte = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Karte", IsShowModul_Karte)
            IsShowModul_Gis = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Gis", IsShowModul_Gis)
            IsShowModul_Gruppenansicht = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Gruppenansicht", IsShowModul_Gruppenansicht)
            IsShowModul_Zusatzfelder = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Zusatzfelder", IsShowModul_Zusatzfelder)
            IsShowModul_WebTileKarte = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_WebTileKarte", IsShowModul_WebTileKarte)
            ' Reads run in the order above, so an exception part way leaves earlier options loaded
            ' and later ones unchanged, and the caller only sees False.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes every option back under the same keys LoadData reads; order does not matter because
    ''' each key is separate, but an exception part way leaves earlier keys saved and returns False.
    ''' </summary>
    Function Store() As Boolean
        Try
            If _App Is Nothing Then Return False
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsSortAlphabetic", IsSortAlphabetic)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsOnlyReviere", IsOnlyReviere)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsOnlyQuartiere", IsOnlyQuartiere)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsTastenkuerzel", IsTastenkuerzel)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsJahrAutomatisch", IsJahrAutomatisch)
            ' Stored as an Integer and read back through Val, so the value round-trips unchanged.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Jahr", Jahr)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Eingabe", IsShowModul_Eingabe)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Erweiterungen", IsShowModul_Erweiterungen)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_BatBase", IsShowModul_BatBase)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_BirdBase", IsShowModul_BirdBase)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_MonitoringWolf", IsShowModul_MonitoringWolf)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Monitoring", IsShowModul_Monitoring)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Gis", IsShowModul_Gis)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Gruppenansicht", IsShowModul_Gruppenansicht)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Zusatzfelder", IsShowModul_Zusatzfelder)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_WebTileKarte", IsShowModul_WebTileKarte)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsShowModul_Karte", IsShowModul_Karte)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Declaration of Constructors/Destructors
    Public Sub New(ByVal Application As clsApplication)
        Me._App = Application
        ' As in the cloud class, a failed load is not reported here, and the initial field values
        ' remain.
        LoadData()
    End Sub
End Class
