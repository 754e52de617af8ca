Imports NORNERIO.Standard.Components

''' <summary>
''' The fixed register of the known origin databases (ID, GUID, name) that data maintenance keeps
''' in tblDatenbankherkunft. The entries themselves are not part of this repository, so the
''' register is empty here: every GUID resolves to ID 0 and every ID to an empty GUID and name.
''' </summary>
Public NotInheritable Class clsDatenbankherkunftData
    Private Shared ReadOnly _GUIDs As New Dictionary(Of Integer, String)
    Private Shared ReadOnly _Names As New Dictionary(Of Integer, String)

    Public Shared ReadOnly Property ID_Datenbankherkunft_Min As Integer = 1

    Public Shared ReadOnly Property ID_Datenbankherkunft_Max As Integer
        Get
            Return If(_GUIDs.Count = 0, 0, _GUIDs.Keys.Max)
        End Get
    End Property

    Public Shared ReadOnly Property GUID_Datenbankherkunft(ByVal ID As Integer) As String
        Get
            Return If(_GUIDs.ContainsKey(ID), _GUIDs(ID), "")
        End Get
    End Property

    Public Shared ReadOnly Property ID_Datenbankherkunft(ByVal GUID As String) As Integer
        Get
            For Each kvp As KeyValuePair(Of Integer, String) In _GUIDs
                If clsGlobalFunctions.GUID_Equal(kvp.Value, GUID) Then Return kvp.Key
            Next
            Return 0
        End Get
    End Property

    Public Shared Function GetDBName(ByVal ID As Integer) As String
        Return If(_Names.ContainsKey(ID), _Names(ID), "")
    End Function
End Class
