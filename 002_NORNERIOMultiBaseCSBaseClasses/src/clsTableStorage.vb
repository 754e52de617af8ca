' Wraps the MBCS_TableStorage web service client. Every call passes the fixed application GUID, so
' callers supply only a storage ID and call-specific arguments. The ServerURL and Proxy setters
' push their values straight into the client, so set them before making calls that depend on them.
' The constructor installs a process-wide certificate validation callback that hands off to
' clsGlobalFunctions.ValidateCertificate. GetTables maps an interface table type to its tables,
' and GetCountDataForTableType adds up the service's row counts over that list.
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.NetSpatial
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses.MBCS_TableStorage

''' <summary>
''' Daten-Tabellen-Storage -> MulitBaseCS_WEB
''' </summary>
Public Class clsTableStorage

    ''' <summary>
    ''' Created with the instance. The initial _ServerURL value is not copied to it; only the
    ''' ServerURL setter assigns Url.
    ''' </summary>
    Private WithEvents _MBCS_TableStorage As New MBCS_TableStorage.MBCS_TableStorage

    ''' <summary>
    ''' Sent as the first argument of every service call in this class.
    ''' </summary>
    Private Const cGUID_Application As String = "{46F5750C-FB52-4C07-8DC4-2A885936CFC3}"

    Private _ServerURL As String = "https://service.example/MBCS_TableStorage.asmx"
    Private _Proxy As New clsProxyProperties

    Public Property Proxy() As clsProxyProperties
        Get
            Return _Proxy
        End Get
        Set(value As clsProxyProperties)
            _Proxy = value
            ' The client receives the proxy held by the settings object, not the settings object
            ' itself.
            _MBCS_TableStorage.Proxy = _Proxy.Proxy
        End Set
    End Property

    Public Property ServerURL() As String
        Get
            Return _ServerURL
        End Get
        Set(value As String)
            ' Trimmed before it is stored and assigned to the client, so stray spaces from input
            ' never reach the request URL.
            _ServerURL = value.Trim
            _MBCS_TableStorage.Url = _ServerURL
        End Set
    End Property

    Public Sub New()
        ' ServicePointManager is process-wide: this replaces any callback set elsewhere, and each
        ' new instance assigns it again.
        System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateCertificate
    End Sub

    ''' <summary>
    ''' Zertifikat prüfen
    ''' </summary>
    Private Function ValidateCertificate(
        ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate,
        ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain,
        ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return NORNERIO.Standard.Components.clsGlobalFunctions.ValidateCertificate(sender, certificate, chain, sslPolicyErrors)
    End Function

    ''' <summary>
    ''' Storage vorhanden
    ''' </summary>
    Public Function ExistStorage(ByVal ID_Storage As String) As Boolean

        Return _MBCS_TableStorage.ExistStorage(cGUID_Application, ID_Storage)

    End Function

    ''' <summary>
    ''' Storage-Beschreibung ermitteln
    ''' </summary>
    Public Function GetDescription(ByVal ID_Storage As String) As String

        Return _MBCS_TableStorage.GetDescription(cGUID_Application, ID_Storage)

    End Function

    ''' <summary>
    ''' Storage-Besitzer ermitteln
    ''' </summary>
    Public Function GetUserName(ByVal ID_Storage As String) As String

        Return _MBCS_TableStorage.GetUserName(cGUID_Application, ID_Storage)

    End Function

    ''' <summary>
    ''' TableType ermitteln
    ''' </summary>
    Public Function GetIDTableType(ByVal ID_Storage As String) As Integer

        Return _MBCS_TableStorage.GetIDTableType(cGUID_Application, ID_Storage)

    End Function

    ''' <summary>
    ''' Storage-Erstelldatum ermitteln
    ''' </summary>
    Public Function GetCreateDate(ByVal ID_Storage As String) As Date

        Return (_MBCS_TableStorage.GetCreateDate(cGUID_Application, ID_Storage))

    End Function

    ''' <summary>
    ''' Anzahl Daten pro Storage
    ''' </summary>
    Public Function GetCountData(ByVal ID_Storage As String, ByVal TableName As String, Optional ByVal FilterText As String = "") As Integer

        ' FilterText is forwarded as-is; the empty default is passed through unchanged.
        Return _MBCS_TableStorage.GetCountData(cGUID_Application, ID_Storage, TableName, FilterText)

    End Function

    ''' <summary>
    ''' Daten abrufen
    ''' </summary>
    Public Function GetData(ByVal ID_Storage As String, ByVal TableName As String, Optional ByVal FilterText As String = "", Optional ByVal GUIDFieldName As String = "", Optional ByVal MaxRows As Integer = 0, Optional ByVal LastItemGUID As String = "") As DataSet

        ' All optional arguments, defaults included, are forwarded unchanged to the service.
        Return _MBCS_TableStorage.GetData(cGUID_Application, ID_Storage, TableName, FilterText, GUIDFieldName, MaxRows, LastItemGUID)

    End Function

    ''' <summary>
    ''' Daten abrufen
    ''' </summary>
    ''' <param name="sSQL">Exakte SQL-Abfrage</param>
    Public Function GetDataSet(ByVal ID_Storage As String, ByVal sSQL As String) As DataSet

        Return _MBCS_TableStorage.GetDataSet(cGUID_Application, ID_Storage, sSQL)

    End Function

    ''' <summary>
    ''' Felder-SQL ermitteln
    ''' </summary>
    Public Function FieldsSQL(ByVal ID_Storage As String, ByVal TableName As String, ByVal ExcludeFieldNames As String) As String

        Return _MBCS_TableStorage.FieldsSQL(cGUID_Application, ID_Storage, TableName, ExcludeFieldNames)

    End Function

    ''' <summary>
    ''' Storage anlegen
    ''' </summary>
    ''' <returns>StorageGuid</returns>
    Public Function CreateStorage(ByVal ID_TableType As clsEnums.eInterfaceTableType, ByVal Description As String, ByVal UserName As String, ByVal EMail As String) As String

        Return _MBCS_TableStorage.CreateStorage(cGUID_Application, ID_TableType, Description, UserName, EMail)

    End Function

    ''' <summary>
    ''' Datenzeilen in Storage schreiben
    ''' </summary>
    Public Function SendDataRows(ByVal ID_Storage As String, ByVal TableName As String, ByVal KeyFieldName As String, ByVal oDataTable As DataTable) As Boolean

        ' DataSet rumstricken
        Dim oDataSet As New DataSet
        ' A DataTable can belong to only one DataSet. Wrapping a copy avoids an exception when the
        ' caller's table already sits in another DataSet, and leaves the caller's table untouched.
        oDataSet.Tables.Add(oDataTable.Copy)

        ' Versenden
        Return _MBCS_TableStorage.SendDataRows(cGUID_Application, ID_Storage, TableName, KeyFieldName, oDataSet)

    End Function

    ''' <summary>
    ''' Storage löschen
    ''' </summary>
    ''' <returns>True->Erfolgreich <-> False->Abgelehnt, falscher User oder Fehler</returns>
    Public Function DeleteStorage(ByVal ID_Storage As String) As Boolean

        Return _MBCS_TableStorage.DeleteStorage(cGUID_Application, ID_Storage)

    End Function

    ''' <summary>
    ''' Export vollständig
    ''' </summary>
    Public Function ExportComplete(ByVal ID_Storage As String) As Boolean

        Return _MBCS_TableStorage.ExportComplete(cGUID_Application, ID_Storage)

    End Function

    ''' <summary>
    ''' Import vollständig
    ''' </summary>
    Public Function ImportComplete(ByVal ID_Storage As String) As Boolean

        Return _MBCS_TableStorage.ImportComplete(cGUID_Application, ID_Storage)

    End Function

    ''' <summary>
    ''' Anzahl Export-Daten ermitteln
    ''' </summary>
    Public Function GetCountDataForTableType(ByVal ID_Storage As String, ID_TableType As clsEnums.eInterfaceTableType) As Integer

        ' Sum of the per-table counts; stays 0 when GetTables returns no tables.
        Dim lRV As Integer = 0

        With GetTables(ID_TableType)

            For Each oTable In .ToArray

                ' Each table is counted with its ImportWhereClause as the filter, using the
                ' trimmed storage ID.
                lRV += GetCountData(ID_Storage.Trim, oTable.TableName, oTable.ImportWhereClause)

            Next

        End With


        Return lRV

    End Function

    ''' <summary>
    ''' Tabellen je TableType ermitteln
    ''' </summary>
    Public Function GetTables(ByVal ID_TableType As clsEnums.eInterfaceTableType) As List(Of clsTableStorageTable)

        ' Any table type without a Case branch returns an empty list.
        Dim oSplimTableList As New List(Of clsTableStorageTable)

        Select Case ID_TableType

            Case clsEnums.eInterfaceTableType.KorrekturElemente
                ' KorrekturElemente covers one table, keyed by GUID_KorrekturElement; its export
                ' filter limits rows to ID_Status 0 or 1.
                oSplimTableList.Add(New clsTableStorageTable With {.TableName = "tblKorrekturElemente", .KeyFieldName = "GUID_KorrekturElement", .ExportWhereClause = "ID_Status IN (0,1)"})

        End Select

        Return oSplimTableList

    End Function


End Class
