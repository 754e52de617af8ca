' Routes log messages into _LastDebugInfo and defines the enums and private value types used
' elsewhere in the data-maintenance class. Log messages from _BirdBaseFunctions are stored with a
' prefix and then re-raised as this class's LogAction event. Every LogAction raised by this class
' also passes through clsDataMaintenance_LogAction, which overwrites _LastDebugInfo with its own
' prefix.
Option Strict On
Option Explicit On

Imports Syncfusion.DocIO
Imports Syncfusion.DocIO.DLS
Imports Syncfusion.DocToPDFConverter
Imports Syncfusion.Pdf
Imports DevExpress.Utils.BaseLoadVisualEffect
Imports System.Data.SqlClient
Imports System.ComponentModel


Partial Public Class clsDataMaintenance

#Enable Warning BC42105 ' Funktion gibt nicht alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht alle Codepfade einen Wert zurück
#Enable Warning BC42105 ' Funktion gibt nicht alle Codepfade einen Wert zurück

    ''' <summary>
    ''' Both delegates take a single string, which matches the signature of the LogAction handlers
    ''' below.
    ''' </summary>
    Public Delegate Sub LogActionEventHandler(ByVal LogMsg As String)
    Public Delegate Sub LogErrorEventHandler(ByVal ErrMsg As String)

    ''' <summary>
    ''' _LastDebugInfo is set before the event is raised, so the handler for Me.LogAction runs
    ''' afterwards and its assignment is the one left in place.
    ''' </summary>
    Private Sub _BirdBaseFunctions_LogAction(ByVal LogMsg As String) Handles _BirdBaseFunctions.LogAction
        _LastDebugInfo = "BirdBaseFunctions: " & LogMsg
        RaiseEvent LogAction(LogMsg)
    End Sub

    Private Sub clsDataMaintenance_LogAction(ByVal LogMsg As String) Handles Me.LogAction
        _LastDebugInfo = "Datenpflege: " & LogMsg
    End Sub

    ''' <summary>
    ''' Members carry explicit values that are not contiguous: 1, 3, 12 and 33 have no member, so
    ''' converting those integers gives an unnamed enum value. Editing a value changes the integer
    ''' that any conversion produces.
    ''' </summary>
    Public Enum eWorkItems
        StandardSQLs = 2
        Beobachtungen_Koordinaten = 4
        OrteUndGebiete = 5
        OrteUndGebiete_Details = 6
        Beobachtungen_Details = 7
        BatBase = 8
        BatBase_Ringnummern = 9
        CreateMapTiles = 10
        Ortsinformationen = 11
        SetVisibleOn = 13
        DetailFields_Delete = 14
        DetailFields_Rename = 15
        BirdBase = 16
        BirdBase_Reset_FlagValid = 17
        BirdBase_KorrekturInformationen = 18
        ImportSQLBatch = 19
        BirdBase_Druckstatus = 20
        BirdBase_Ringverwendung = 21
        DefaultValues = 22
        ResetMTBRaster = 23
        UpdateMTBRasterNULL = 24
        CreatePRJ = 25
        NoUsedItems_Delete = 26
        NoUsedItems_Invisible = 27
        DuplicateItems_Delete = 28
        ImportShapeInfos = 29
        ClearRegistry = 30
        GetArtenMapping = 31
        ImportSQLBatchFailOnError = 32
        BirdBase_CheckBeringungWithLostRings = 34
        Admin_Delete = 35
        Admin_Restore = 36
        RefreshIndices = 37
        UpdateUhrzeitDetailsFromDatum = 38
        UpdateUhrzeitDatumFromDetails = 39
        DeleteUhrzeitFromDatum = 40
        BatBase_KorrekturInformationen = 41
        CreateConnectionString = 42
        GetEncryptedConnectionString = 43
        ResetLAEARaster = 44
        UpdateLAEARasterNULL = 45
        GetEncryptedServicePassword = 46
        GMapDataBase = 47
        AfterImportDataBase = 48
        CheckWMSServices = 49
        ClearLastDataBases = 50
        CheckMTBRaster = 51
        CheckLAEARaster = 52
        CheckFFHData = 53
        UpdateFFHData = 54
        UpdateLocalRefXFile = 55
        CreateSQLEmptyDB = 56
        CreateSQLEmptyDBLarge = 57
        EmptyDB = 58
        CalculateRegionenBundesland = 59
        ReduceTransferProtokoll = 60
        FillErfassungsnamen = 61
        SetPicturePathDatabase = 62
        ShowApplicationConfigItems = 63
    End Enum

    ''' <summary>
    ''' Structures are value types, so assigning one copies all its fields. Integer fields that are
    ''' not set are 0, and String fields are Nothing.
    ''' </summary>
    Private Structure udtRasterItem
        Dim MTB As Integer
        Dim MTBQ As Integer
        Dim Raster As String
    End Structure

    Private Structure udtLAEARasterItem
        Dim LAEACellCode As Integer
        Dim LAEA1CellCode As Integer
        Dim LAEARaster As String
    End Structure

    Private Structure udtUpdateFields
        Dim TableName As String
        Dim FieldName As String
        Dim FieldValue As String
        Dim WhereClause As String
        Dim MaxRowsPerQuery As Integer
    End Structure

    Private Structure udtDeleteRows
        Dim TableName As String
        Dim WhereClause As String
    End Structure

    Private Structure udtNegativData
        Dim Negativnachweis As String
        Dim ID_Kategorie As Integer
    End Structure

    ''' <summary>
    ''' Holds a year, GUID_Ort as a String, and two integer ids together as one value.
    ''' </summary>
    Private Structure udtCheckFFHData
        Dim Jahr As Integer
        Dim GUID_Ort As String
        Dim ID_Art As Integer
        Dim ID_LRT As Integer
    End Structure

    Private Structure udtFlagFields
        Dim TableName As String
        Dim FieldName As String
        Dim DefaultValue As Boolean
        Dim WhereClause As String
    End Structure

    ''' <summary>
    ''' The only member is 1, so an uninitialised variable of this type holds 0, which names no
    ''' member.
    ''' </summary>
    Private Enum eTaskDialogType
        Dialog_SQL_Batch_Error = 1
    End Enum

End Class
