' Holds the settings for moving data to or from one database table: connection string, table,
' schema, where clause, attribute fields with captions, EPSG coordinate system, command timeout,
' and cancel and progress flags. A connection object is opened lazily through the application's
' Access helper and reused until the connection string changes. Attribute fields are managed by
' add, remove and clear methods, and errors and actions are reported through two events.
Imports NORNERIO.Standard.Components.Forms.frmProgress
Imports NORNERIO.Standard.GIS.clsCoordinateSystems

Partial Public Class clsDatenTransfer
    Private _Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
    Private _IsBusy As Boolean = False
    Private _Connection As Object = Nothing
    Private _Connection_ConnectionString As String = ""

    Private ReadOnly Property Connection As Object
        Get
            ' Without an application nothing can be opened, so the property yields Nothing.
            If Application Is Nothing Then Return Nothing
            ' Clearing the cached string forces a reconnect below, unless ConnectionString is
            ' itself blank, in which case Nothing is returned.
            If _Connection Is Nothing Then _Connection_ConnectionString = ""
            ' The comparison ignores case and outer spaces, so " DSN=A " and "dsn=a" reuse one
            ' connection while any other change reconnects.
            If _Connection_ConnectionString.Trim.ToLower <> ConnectionString.Trim.ToLower Then
                _Connection = Application.NetObjects.Access.ConnectDataBase_ConnectionString(ConnectionString, False)
                _Connection_ConnectionString = ConnectionString.Trim
            End If
            Return _Connection
        End Get
    End Property

#Region "Logging"
    Public Event LogError As LogErrorEventHandler
    Public Event LogAction As LogActionEventHandler
#End Region

    Public Sub New()
        Application = Nothing
    End Sub

    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
    End Sub

    Property CancelRequested As Boolean = False

    Property Application As clsApplication = Nothing

    Property CommandTimeOut As Integer = 180

#Region "Transfer"
    Public ReadOnly Property IsBusy As Boolean
        Get
            Return _IsBusy
        End Get
    End Property
    Property IsShowProgress As Boolean = False


#End Region

#Region "Properties"
    Property ConnectionString As String = ""
    Property TableName As String = ""
    Property SchemaName As String = ""



    Property WhereClause As String = ""

    Property AttributFields As New List(Of clsEnums.eDataTransferField)

    Property AttributFieldsCaption As New Dictionary(Of clsEnums.eDataTransferField, String)
  
    Property EPSG As eKnownEPSGSystems = eKnownEPSGSystems.Geogr_Koordinaten_WGS_84


#End Region

#Region "Import"


    Private _InsertedIDs As New List(Of Integer)

#End Region

#Region "Fields"
    Public Sub AddField(oField As clsEnums.eDataTransferField)
        ' Adding a field already in the list is ignored, so AddField never creates duplicates.
        If AttributFields.Contains(oField) Then Exit Sub
        AttributFields.Add(oField)
    End Sub
    Public Sub RemoveField(oField As clsEnums.eDataTransferField)
        If Not AttributFields.Contains(oField) Then Exit Sub
        AttributFields.Remove(oField)
    End Sub
    Public Sub ClearFields()
        AttributFields.Clear()
    End Sub
#End Region

End Class
