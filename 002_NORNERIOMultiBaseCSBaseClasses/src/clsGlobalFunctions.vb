Imports NORNERIO.Standard.Components

''' <summary>
''' The MultiBaseCS helpers; callers in 002 write them as clsGlobalFunctions.X and other parts as
''' NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.X. Every general helper (FormatGUID, NZ, ...)
''' is inherited from NORNERIO.Standard.Components.clsGlobalFunctions; the helpers that need the session
''' (clsApplication) stand in clsGlobalFunctions.Session.vb.
''' </summary>
Partial Public Class clsGlobalFunctions
    Inherits NORNERIO.Standard.Components.clsGlobalFunctions

    ' Placeholder species (tblArten): per category (eKategorie 1 to 7) one "Dummy-Art" for species not yet
    ' in the list (9999991..), one negative record "Kein Nachweis" (10000001..) and one "Nicht kartierte Art"
    ' (10000011..), each range ten wide, as clsBeobachtung.Set_Negativnachweis/Set_NichtKartiert and
    ' clsMapService read them.
    Public Const cID_Art_DummyArt_Base As Integer = 9999990
    Public Const cID_Art_Negativnachweis_Base As Integer = 10000000
    Public Const cID_Art_NichtKartiert_Base As Integer = 10000010

    Public Shared Function IsDummyArt(ID_Art As Integer) As Boolean
        Return ID_Art > cID_Art_DummyArt_Base AndAlso ID_Art <= cID_Art_DummyArt_Base + 10
    End Function

    Public Shared Function IsNegativnachweis(ID_Art As Integer) As Boolean
        Return ID_Art > cID_Art_Negativnachweis_Base AndAlso ID_Art <= cID_Art_Negativnachweis_Base + 10
    End Function

    Public Shared Function IsNichtKartiert(ID_Art As Integer) As Boolean
        Return ID_Art > cID_Art_NichtKartiert_Base AndAlso ID_Art <= cID_Art_NichtKartiert_Base + 10
    End Function

    ' 025's helpers (NORNERIO.Standard.BaseClasses.clsGlobalFunctions, not imported: see the .vbproj) that
    ' the files call unqualified.
    Public Shared Function CDbl_DE(ByVal Value As Object) As Double
        Return NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Value)
    End Function

    Public Overloads Shared Function Contains(ByVal list As List(Of String), ByVal value As String, Optional ignoreCase As Boolean = True) As Boolean
        Return NORNERIO.Standard.BaseClasses.clsGlobalFunctions.Contains(list, value, ignoreCase)
    End Function

    Public Overloads Shared Function Contains(ByVal list As NORNERIO.Standard.BaseClasses.clsCollection, ByVal value As String, Optional ignoreCase As Boolean = True) As Boolean
        Return NORNERIO.Standard.BaseClasses.clsGlobalFunctions.Contains(list, value, ignoreCase)
    End Function

    Public Shared Sub RemoveItem(ByVal list As List(Of String), ByVal value As String, Optional ignoreCase As Boolean = True)
        NORNERIO.Standard.BaseClasses.clsGlobalFunctions.RemoveItem(list, value, ignoreCase)
    End Sub

End Class
