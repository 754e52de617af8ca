' Buffers data rows per table in memory and uploads them through the `MBCS_Storage` web-service
' proxy, while most other members forward straight to that proxy. `AddDataRowToStorage` copies
' rows into one `DataSet` per `eTables` key. `SendDataRowsToServer` ships that `DataSet` and
' removes it from the buffer, either blocking or asynchronously depending on `SendDataAsync`.
' Asynchronous uploads are counted on send and on the completion event, so callers can wait until
' `Dataset_Completed` reaches `Dataset_Sended`. The `Proxy` and `ServerURL` setters push their
' values into the proxy object.
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports NORNERIO.MultiBaseCS.BaseClasses.MBCS_Storage
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class clsStorage
    ''' <summary>
    ''' `WithEvents` is required for the `Handles` clause on the completion handler below.
    ''' </summary>
    Private WithEvents _MBCS_Storage As New MBCS_Storage.MBCS_Storage
    ''' <summary>
    ''' Holds one buffered `DataSet` per table, each with a single table named "Daten" whose columns
    ''' copy the first added row's table.
    ''' </summary>
    Private _Datasets As New Dictionary(Of clsTables.eTables, DataSet)
    ''' <summary>
    ''' Only the `ServerURL` setter pushes a value into the proxy. Until it is assigned, the proxy
    ''' keeps its own `Url`, and this field only feeds the getter.
    ''' </summary>
    Private _ServerURL As String = "https://service.example/MBCS_Storage.asmx"
    Dim _Proxy As New clsProxyProperties

    Public Property Proxy As clsProxyProperties
        Get
            Return _Proxy
        End Get
        Set(value As clsProxyProperties)
            _Proxy = value
            ' The setter is the only place where the proxy settings reach the web-service object.
            _MBCS_Storage.Proxy = _Proxy.Proxy
        End Set
    End Property

    Public Property ServerURL As String
        Get
            Return _ServerURL
        End Get
        Set(value As String)
            ' The value is trimmed before it is stored and handed to the proxy as its endpoint.
            _ServerURL = value.Trim
            _MBCS_Storage.Url = _ServerURL
        End Set
    End Property

    ''' <summary>
    ''' `_Dataset_Sended` rises once per asynchronous upload started, and `_Dataset_Completed` once
    ''' per completion event, capped at the sent count.
    ''' </summary>
    Dim _Dataset_Sended As Integer = 0
    Dim _Dataset_Completed As Integer = 0

    ''' <summary>
    ''' `ServerCertificateValidationCallback` is process-wide, so constructing any instance replaces
    ''' the HTTPS certificate check for every connection in the process.
    ''' </summary>
    Public Sub New()
        ' Für https-Verbindung wird die Validate Function benötigt!
        ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf ValidateCertificate)
    End Sub

    ''' <summary>
    ''' Leaves the accept-or-reject decision entirely to the shared
    ''' `clsGlobalFunctions.ValidateCertificate`.
    ''' </summary>
    Private Function ValidateCertificate(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As SslPolicyErrors) As Boolean
        Return Standard.Components.clsGlobalFunctions.ValidateCertificate(sender, certificate, chain, sslPolicyErrors)
    End Function


    Public ReadOnly Property Dataset_Sended As Integer
        Get
            Return _Dataset_Sended
        End Get
    End Property

    Public ReadOnly Property Dataset_Completed As Integer
        Get
            Return _Dataset_Completed
        End Get
    End Property

    ''' <summary>
    ''' Selects the branch `SendDataRowsToServer` takes: a fire-and-forget asynchronous call or a
    ''' blocking call.
    ''' </summary>
    Public Property SendDataAsync As Boolean = False

    ''' <summary>
    ''' This and the members down to `CreateStorage` pass their arguments unchanged to the proxy and
    ''' return its result, with no buffering or checks of their own.
    ''' </summary>
    Public Function ExistStorage(ID_Storage As String) As Boolean
        Return _MBCS_Storage.ExistStorage(ID_Storage)
    End Function

    Public Function HasPassword(ID_Storage As String) As Boolean
        Return _MBCS_Storage.HasPassword(ID_Storage)
    End Function

    Public Function CheckPassword(ID_Storage As String, sPassword As String) As Boolean
        Return _MBCS_Storage.CheckPassword(ID_Storage, sPassword)
    End Function

    Public Function GetFFHMinJahr(ID_Storage As String, sPassword As String) As Integer
        Return _MBCS_Storage.GetFFHMinJahr(ID_Storage, sPassword)
    End Function

    Public Function GetFFHMaxJahr(ID_Storage As String, sPassword As String) As Integer
        Return _MBCS_Storage.GetFFHMaxJahr(ID_Storage, sPassword)
    End Function

    Public Function GetFFHLRTMinJahr(ID_Storage As String, sPassword As String) As Integer
        Return _MBCS_Storage.GetFFHLRTMinJahr(ID_Storage, sPassword)
    End Function

    Public Function GetFFHLRTMaxJahr(ID_Storage As String, sPassword As String) As Integer
        Return _MBCS_Storage.GetFFHLRTMaxJahr(ID_Storage, sPassword)
    End Function

    Public Function GetDataset_Herkunft(ID_Storage As String, sPassword As String) As DataSet
        Return _MBCS_Storage.GetDataset_Herkunft(ID_Storage, sPassword)
    End Function

    Public Function GetIDs_Qualitaet(ID_Storage As String, sPassword As String) As String
        Return _MBCS_Storage.GetIDs_Qualitaet(ID_Storage, sPassword)
    End Function

    Public Function GetDataBaseName(ID_Storage As String, sPassword As String) As String
        Return _MBCS_Storage.GetDataBaseName(ID_Storage, sPassword)
    End Function

    Public Function GetDescription(ID_Storage As String, sPassword As String) As String
        Return _MBCS_Storage.GetDescription(ID_Storage, sPassword)
    End Function

    Public Function GetCreateDate(ID_Storage As String, sPassword As String) As DateTime
        Return _MBCS_Storage.GetCreateDate(ID_Storage, sPassword)
    End Function

    Public Function GetCountData(ID_Storage As String, sPassword As String, TableName As String, Optional FilterText As String = "") As Integer
        Return _MBCS_Storage.GetCountData(ID_Storage, sPassword, TableName, FilterText)
    End Function

    Public Function GetData(ID_Storage As String, sPassword As String, TableName As String, Optional FilterText As String = "", Optional GUIDFieldName As String = "", Optional MaxRows As Integer = 0, Optional LastItemGUID As String = "") As DataSet
        Return _MBCS_Storage.GetData(ID_Storage, sPassword, TableName, FilterText, GUIDFieldName, MaxRows, LastItemGUID)
    End Function

    Public Function GetGUIDs(ID_Storage As String, sPassword As String, TableName As String, FilterText As String, GUIDFieldName As String) As DataSet
        Return _MBCS_Storage.GetGUIDs(ID_Storage, sPassword, TableName, FilterText, GUIDFieldName)
    End Function

    Public Function GetDataSet(ID_Storage As String, sPassword As String, sSQL As String) As DataSet
        Return _MBCS_Storage.GetDataSet(ID_Storage, sPassword, sSQL)
    End Function

    Public Function FieldsSQL(ID_Storage As String, sPassword As String, TableName As String, ExcludeFieldNames As String) As String
        Return _MBCS_Storage.FieldsSQL(ID_Storage, sPassword, TableName, ExcludeFieldNames)
    End Function

    Public Function CreateStorage(TableVersion As Integer, DataBaseName As String, Description As String, UserName As String, EMail As String, Password As String) As String
        Return _MBCS_Storage.CreateStorage(TableVersion, DataBaseName, Description, UserName, EMail, Password)
    End Function

    ''' <summary>
    ''' Returns True when nothing is buffered for the table. In asynchronous mode it always returns
    ''' True, whatever the later outcome. In blocking mode a failed upload keeps the buffer, so the
    ''' next call resends the same rows plus any added since.
    ''' </summary>
    Public Function SendDataRowsToServer(oTable As clsTable, ID_Storage As String) As Boolean
        If Not _Datasets.ContainsKey(oTable.Table) Then Return True
        If _Datasets.Item(oTable.Table).Tables(0).Rows.Count = 0 Then Return True

        Dim sName As String = oTable.TableName
        Dim iCount As Integer = _Datasets.Item(oTable.Table).Tables(0).Rows.Count
        Dim sDatei = sName & ": " & iCount & " Datensätze"

        If SendDataAsync Then
            _Dataset_Sended += 1
            ' A fresh GUID per call gives each pending asynchronous call its own user state.
            _MBCS_Storage.SendDataRowsToStorageAsync(_Datasets.Item(oTable.Table), oTable.TableName, ID_Storage, Guid.NewGuid.ToString)
            ' The buffer entry is dropped as soon as the call starts, so rows added afterwards go
            ' into a new `DataSet` and a later upload.
            _Datasets.Remove(oTable.Table)
            ' Waits half a second after starting each asynchronous upload before returning.
            Threading.Thread.Sleep(500)

        Else

            Dim bSuccess As Boolean = _MBCS_Storage.SendDataRowsToStorage(_Datasets.Item(oTable.Table), oTable.TableName, ID_Storage)

            If bSuccess Then _Datasets.Remove(oTable.Table)
            Return bSuccess

        End If

        Return True
    End Function

    ''' <summary>
    ''' Reports how many rows are waiting for a table, or 0 when none have been buffered.
    ''' </summary>
    Public Function SendDataRowsCount(Table As clsTables.eTables) As Integer
        If Not _Datasets.ContainsKey(Table) Then Return 0
        Return _Datasets.Item(Table).Tables(0).Rows.Count
    End Function

    ''' <summary>
    ''' Writes the ID and the `SetValues` entries into the caller's own row, but only for columns
    ''' that exist. It then copies the row's values into the buffer, so the row itself is not
    ''' attached to the buffered table. It returns the buffered row count, for example 3 after the
    ''' third row for a table.
    ''' </summary>
    Public Function AddDataRowToStorage(ByRef oRow As DataRow, ByRef Table As clsTables.eTables, Optional ID_FieldName As String = "", Optional ID_Value As Integer = 0, Optional SetValues As Dictionary(Of String, String) = Nothing) As Integer
        If ID_FieldName.Trim <> "" And oRow.Table.Columns.Contains(ID_FieldName) Then oRow.Item(ID_FieldName) = ID_Value

        If SetValues IsNot Nothing Then
            For Each item As KeyValuePair(Of String, String) In SetValues
                If oRow.Table.Columns.Contains(item.Key) Then oRow.Item(item.Key) = item.Value
            Next
        End If

        Dim ds As DataSet

        If _Datasets.ContainsKey(Table) Then
            ds = _Datasets.Item(Table)
            ' The entry is removed here and re-added below, so the dictionary always holds exactly
            ' one `DataSet` per table.
            _Datasets.Remove(Table)
        Else
            ds = New DataSet
            ds.Tables.Add("Daten")

            For Each oCol As DataColumn In oRow.Table.Columns
                ' The first row for a table fixes the buffered schema by copying each column's
                ' name, type and expression from that row's table.
                ds.Tables(0).Columns.Add(oCol.ColumnName, oCol.DataType, oCol.Expression)
            Next
        End If

        ' `ItemArray` copies values by position, so later rows must have their columns in the same
        ' order as the first.
        ds.Tables(0).Rows.Add(oRow.ItemArray)
        _Datasets.Add(Table, ds)

        Return ds.Tables(0).Rows.Count

    End Function

    Public Sub ClearDataset(Table As clsTables.eTables)
        ' Drops the buffered rows for a table without sending them. A table with no buffer is
        ' ignored.
        If _Datasets?.ContainsKey(Table) Then _Datasets?.Remove(Table)
    End Sub

    Public Sub DeleteStorage(ID_Storage As String, sPassword As String)
        _MBCS_Storage.DeleteStorage(ID_Storage, sPassword)
    End Sub

    Public Function ExportComplete(ID_Storage As String, sPassword As String) As Boolean
        Return _MBCS_Storage.ExportComplete(ID_Storage, sPassword)
    End Function

    Public Function ImportComplete(ID_Storage As String) As Boolean
        Return _MBCS_Storage.ImportComplete(ID_Storage)
    End Function

    Private Sub _MBCS_Storage_SendDataRowsToStorageCompleted(sender As Object, e As SendDataRowsToStorageCompletedEventArgs) Handles _MBCS_Storage.SendDataRowsToStorageCompleted
        ' Every completion is counted whatever its outcome, because `e` is not inspected. The cap
        ' keeps `Completed` at or below `Sended`, so 3 completions against 2 sends reads as 2.
        _Dataset_Completed += 1
        If _Dataset_Completed > _Dataset_Sended Then _Dataset_Completed = _Dataset_Sended
    End Sub
End Class
