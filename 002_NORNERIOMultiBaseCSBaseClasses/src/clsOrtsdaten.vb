''' <summary>
''' Represents one tblGeometrie node and counts its direct children on demand. NumChilds and
''' NumChildGroups use -1 to mean not yet counted. On the first read they query the database through
''' the application's OLEDB connection and transaction, and after that they keep the value.
''' IncludeDisabled decides which children qualify, and changing it resets both counts so the next
''' reads query again.
''' </summary>
Public Class clsOrtsdaten
    Private _App As clsApplication


    Public Property GUID_Ort As String

    Public Property Ortsbezeichnung As String
    Public Property IsGroup As Boolean
    Public Property Geometrietyp As Integer
    Public Property ID_Verwendung As Integer

    Private _NumChilds As Integer = -1
    Private _NumChildGroups As Integer = -1
    Public Property NumChilds As Integer
        Get
            ' Only visible, non-deleted rows whose GUID_Parent equals GUID_Ort are counted, so
            ' GUID_Ort must be set before the first read.
            If _NumChilds = -1 Then
                If IncludeDisabled = True Then
                    _NumChilds = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT COUNT(*) FROM tblGeometrie WHERE Flag_Visible=1 AND Flag_Deleted=0 AND GUID_Parent=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)

                Else
                    ' Without IncludeDisabled, children with an ID_Verwendung of -2 or lower are
                    ' left out, while NULL still counts; for children with ID_Verwendung 0, -2 and
                    ' NULL this gives 2, against 3 when IncludeDisabled is True.
                    _NumChilds = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT COUNT(*) FROM tblGeometrie WHERE Flag_Visible=1 AND Flag_Deleted=0 AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL) AND GUID_Parent=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)

                End If
            End If
            Return _NumChilds
        End Get
        Set(ByVal value As Integer)
            ' Assigning a known count skips the query, and assigning -1 forces a recount on the
            ' next read.
            _NumChilds = value
        End Set
    End Property
    Public Property NumChildGroups As Integer
        Get
            ' Works like NumChilds, but counts only children with Flag_Group=1.
            If _NumChildGroups = -1 Then
                If IncludeDisabled = True Then
                    _NumChildGroups = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT COUNT(*) FROM tblGeometrie WHERE Flag_Visible=1 AND Flag_Group=1 AND Flag_Deleted=0 AND GUID_Parent=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)

                Else
                    _NumChildGroups = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT COUNT(*) FROM tblGeometrie WHERE Flag_Visible=1 AND Flag_Group=1 AND Flag_Deleted=0 AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL) AND GUID_Parent=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)

                End If
            End If
            Return _NumChildGroups
        End Get
        Set(ByVal value As Integer)
            _NumChildGroups = value
        End Set
    End Property

    Private _IncludeDisabled As Boolean = False
    Public Property IncludeDisabled As Boolean
        Get
            Return _IncludeDisabled

        End Get
        Set(value As Boolean)
            ' Setting the same value keeps the cached counts.
            If _IncludeDisabled = value Then Return
            _IncludeDisabled = value
            _NumChildGroups = -1
            _NumChilds = -1


        End Set
    End Property
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

End Class
