' Holds one tblRegionen region with its Kuerzel, Regiontyp and names in four languages, and counts
' its direct child regions on demand. The constructor sets every string to empty and IsGroup to
' False. NumChilds is queried once on the first read and then kept.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsRegionDaten
    Private _App As clsApplication

    Public Property GUID_Region As String
    Public Property GUID_Zentrale As String
    Public Property IsGroup As Boolean
    Public Property Region As String
    Public Property Kuerzel As String
    Public Property Regiontyp As String

    Public Property Region_German As String
    Public Property Region_English As String
    Public Property Region_French As String
    Public Property Region_Spanish As String

    Private _NumChilds As Integer = -1
    Public Property NumChilds As Integer
        Get
            ' -1 marks the count as not yet loaded; only visible, non-deleted rows whose
            ' GUID_Parent equals GUID_Region are counted.
            If _NumChilds = -1 Then
                _NumChilds = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT COUNT(*) FROM tblRegionen WHERE Flag_Deleted=0 AND Flag_Visible=1 AND GUID_Parent=" & FormatGUID(GUID_Region, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            End If
            Return _NumChilds
        End Get
        Set(ByVal value As Integer)
            ' A preset count skips the query.
            _NumChilds = value
        End Set
    End Property
    Public Sub New(ByVal Application As clsApplication)
        GUID_Region = ""
        GUID_Zentrale = ""
        IsGroup = False
        Region = ""
        Kuerzel = ""
        Regiontyp = ""
        Region_German = ""
        Region_English = ""
        Region_French = ""
        Region_Spanish = ""
        _App = Application
    End Sub
End Class
