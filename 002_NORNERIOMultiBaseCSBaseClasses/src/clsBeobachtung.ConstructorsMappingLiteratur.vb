' Loads an observation record and manages its list of linked literature GUIDs. Each constructor
' sets the identity fields for one lookup path (own data GUID, origin-database ID or GUID plus
' reference ID, or none) and then calls ReadFromDatabase, which runs only once those fields are
' set. The literature list is filled lazily by FillMappingLiteratur on first use, and every member
' below goes through that same check.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.Tables
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Utilities
Imports System.ComponentModel
Imports NetTopologySuite.Algorithm
Imports GMap.NET
Partial Public Class clsBeobachtung
    Sub New(ByVal Application As clsApplication, ByVal GUID_Daten As String)
        _App = Application
        ' The GUID is normalized with FormatGUID_Std before loading, so differently formatted
        ' input is stored in one standard form.
        _GUID_Daten = FormatGUID_Std(GUID_Daten)
        _ID_Daten = 0
        _RefID = 0
        _GUID_Datenbankherkunft = ""
        ReadFromDatabase()
    End Sub
    Sub New(Application As clsApplication, ID_DBHerkunft As Integer, RefID As Integer)
        ' Only an integer origin ID is given, so a clsDatenbankherkunft is built from it to obtain
        ' the origin GUID stored below.
        Dim temp As New clsDatenbankherkunft(Application, ID_DBHerkunft)
        _App = Application
        _GUID_Daten = ""
        _ID_Daten = 0
        _RefID = RefID
        _GUID_Datenbankherkunft = FormatGUID_Std(temp.GUID_Datenbankherkunft)

        ReadFromDatabase()
    End Sub
    Sub New(Application As clsApplication, GUID_DBHerkunft As String, RefID As Integer)
        _App = Application
        _GUID_Daten = ""
        _ID_Daten = 0
        _RefID = RefID
        _GUID_Datenbankherkunft = FormatGUID_Std(GUID_DBHerkunft)

        ReadFromDatabase()
    End Sub
    Sub New(Application As clsApplication)
        _App = Application
        _GUID_Daten = ""
        _ID_Daten = 0
        _RefID = 0
        _GUID_Datenbankherkunft = ""
        ReadFromDatabase()
    End Sub


    Public Function Mapping_Literatur_Add(ByVal GUID_Literatur As String) As Boolean
        If _Mapping_Literatur Is Nothing Then Call FillMappingLiteratur()
        ' Both the check and the stored value use FormatGUID_Std, so the same GUID written two
        ' ways counts as a duplicate and is not added twice.
        If Not _Mapping_Literatur.Contains(FormatGUID_Std(GUID_Literatur)) Then
            _Mapping_Literatur.Add(FormatGUID_Std(GUID_Literatur))
            _HasChanges_MappingLiteratur = True
        End If
        ' Returns True whether or not the GUID was new; a duplicate leaves the list and the change
        ' flag untouched.
        Return True
    End Function

    Public ReadOnly Property Mapping_Literatur As List(Of String)
        Get
            If _Mapping_Literatur Is Nothing Then Call FillMappingLiteratur()
            Return _Mapping_Literatur
        End Get
    End Property
    Public ReadOnly Property Mapping_Literatur_INSQL As String
        Get
            If _Mapping_Literatur Is Nothing Then Call FillMappingLiteratur()
            If _Mapping_Literatur Is Nothing Then
                Return ""
            Else
                Dim temp As New Text.StringBuilder
                For Each item As String In _Mapping_Literatur
                    ' Only the first item is written without a leading comma, so two items give
                    ' "a,b", with each part being FormatGUID output for the current OLEDB
                    ' connection.
                    If temp.Length = 0 Then
                        temp.Append(FormatGUID(item, _App.Database.OLEDBConnection, ",", True))
                    Else
                        temp.Append("," & FormatGUID(item, _App.Database.OLEDBConnection, ",", True))
                    End If
                Next
                Return temp.ToString
            End If
        End Get
    End Property
    Public ReadOnly Property Mapping_Literatur_Count As Integer
        Get
            If _Mapping_Literatur Is Nothing Then Call FillMappingLiteratur()
            Return _Mapping_Literatur.Count
        End Get
    End Property
    Default Public ReadOnly Property Mapping_Literatur_Item_GUID(ByVal Index As Integer) As String
        Get
            If _Mapping_Literatur Is Nothing Then Call FillMappingLiteratur()
            ' An out-of-range index returns an empty string instead of raising an error; for
            ' example, index 3 on a list of count 3 gives "".
            If Index < 0 Or Index >= Mapping_Literatur_Count Then
                Return ""
            Else
                Return _Mapping_Literatur.Item(Index)
            End If
        End Get
    End Property

End Class
