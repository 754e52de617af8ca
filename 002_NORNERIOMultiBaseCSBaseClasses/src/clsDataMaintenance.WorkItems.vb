' Keeps the list of maintenance work items a caller has switched on, maps each item to the lowest
' user group allowed to run it, and looks up each item's display name and description from
' dictionaries keyed by item. The constructor stores the application, empties the enabled list and
' then calls AddData, so lookups are meant to follow construction. The progress helpers write into
' the Progress dialog only when one is attached. DoWorkAfterReferenzUpdate opens the OLE DB
' connection if needed and runs the standard and origin-data passes between BusyStart and BusyEnd.
' SetLockStatus switches the locks on four entities, and HasToDisableLock reports whether the
' enabled items change base data.
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Base
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.Standard.DateTime


Partial Public Class clsDataMaintenance

#Region " Variables definitions and allocations"
    'app. wide variables
    Private _IsShowProgress As Boolean = False
    Private _IsShowResult As Boolean = True
    Private _IsDoAllWorkItems As Boolean = True
    Private _WhereClause_BirdBase As String = ""
    Private _WhereClause_BatBase As String = ""
    Private _Exclude_BirdBase As Boolean = True
    Private _Exclude_BatBase As Boolean = True
    Private _Exclude_BatBase_Korrekturinformationen As Boolean = True
    Private _Exclude_BirdBase_Druckstatus As Boolean = True
    Private _Exclude_BirdBase_Korrekturinformationen As Boolean = True
    Private _Exclude_RefreshIndizes As Boolean = True
    Private _Exclude_ReduceTransactionProtokoll As Boolean = True
    Private _MaxItems_BirdBase As Integer = 0
    Private _MaxItems_BirdBase_Druckstatus As Integer = 0
    Private _MaxItems_BirdBase_Korrekturinformationen As Integer = 0
    Private _MaxItems_BatBase_Korrekturinformationen As Integer = 0
    Private _MaxItems_UpdateMTBRaster As Integer = 0
    Private _MaxItems_UpdateLAEARaster As Integer = 0
    ''' <summary>
    ''' Enabled work items in the order they were switched on; SetWorkItemEnabled never adds an item
    ''' twice, and EnabledWorkItems hands out this same list object.
    ''' </summary>
    Private _WorkItems As New List(Of eWorkItems)
    ''' <summary>
    ''' Display names and descriptions per work item; a missing key makes WorkItemName or
    ''' WorkItemDescription return an empty string.
    ''' </summary>
    Private _WorkItemsNames As New Dictionary(Of eWorkItems, String)
    Private _WorkItemsDescriptions As New Dictionary(Of eWorkItems, String)
    Private _SQLs As New List(Of String)
    Private _UpdateFields As New List(Of udtUpdateFields)
    Private _DeleteRows As New List(Of udtDeleteRows)
    Private _DeleteArten As New Dictionary(Of Integer, Integer)
    Private _AnzahlValues As New List(Of String)
    Private _NegativData As New List(Of udtNegativData)
    Private _Erfassungsnamen As New List(Of String)
    Private _Geprueft_Am As New List(Of String)
    Private _Geprueft_Von As New List(Of String)
    Private _OrteBBox As New List(Of String)
    Private _FFHSQLs As New List(Of String)
    Private _QuelleDurchgaenge As New List(Of String) ' Alle QuelDurchgänge aller Populationen der Teilindikatoren der FFH-Beobachtungen
    Private _CancelRequested As Boolean = False
    Private _LastDebugInfo As String = ""
#End Region ' Variables definitions and allocations (Defaultwerte)

#Region "Properties"

    ''' <summary>
    ''' Fixed mapping from work item to the lowest user group allowed to run it; any item not
    ''' listed, for example StandardSQLs, falls to Case Else and needs Erfasser_2.
    ''' </summary>
    Public Function WorkItemMinUserGroup(ByVal WorkItem As eWorkItems) As clsEnums.eUserGroup

        Select Case WorkItem
            Case eWorkItems.CreateConnectionString
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.GetEncryptedConnectionString
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.GetEncryptedServicePassword
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.DeleteUhrzeitFromDatum
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            ' Named explicitly although Erfasser_2 is also the Case Else result, so moving this
            ' item to another group only needs this line changed.
            Case eWorkItems.RefreshIndices
                Return clsEnums.eUserGroup.Erfasser_2
            Case eWorkItems.ReduceTransferProtokoll
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.Admin_Restore
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.Admin_Delete
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.DetailFields_Delete
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.DetailFields_Rename
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.ImportSQLBatch
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.ImportSQLBatchFailOnError
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.NoUsedItems_Invisible
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.NoUsedItems_Delete
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.DuplicateItems_Delete
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.UpdateMTBRasterNULL
                Return clsEnums.eUserGroup.Gast_1
            Case eWorkItems.UpdateLAEARasterNULL
                Return clsEnums.eUserGroup.Gast_1
            Case eWorkItems.CheckMTBRaster
                Return clsEnums.eUserGroup.Gast_1
            Case eWorkItems.CheckLAEARaster
                Return clsEnums.eUserGroup.Gast_1
            Case eWorkItems.ClearRegistry
                Return clsEnums.eUserGroup.Gast_1
            Case eWorkItems.ImportShapeInfos
                Return clsEnums.eUserGroup.Admin_3
            Case eWorkItems.GetArtenMapping
                Return clsEnums.eUserGroup.Gast_1
            Case eWorkItems.CreateMapTiles
                Return clsEnums.eUserGroup.Admin_3
            Case eWorkItems.GMapDataBase
                Return clsEnums.eUserGroup.Gast_1
            Case eWorkItems.ClearLastDataBases
                Return clsEnums.eUserGroup.Gast_1
            Case eWorkItems.CheckFFHData
                Return clsEnums.eUserGroup.Admin_3
            Case eWorkItems.UpdateFFHData
                Return clsEnums.eUserGroup.Admin_3
            Case eWorkItems.UpdateLocalRefXFile
                Return clsEnums.eUserGroup.Gast_1
            Case eWorkItems.CreateSQLEmptyDB
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.CreateSQLEmptyDBLarge
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.EmptyDB
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.CalculateRegionenBundesland
                Return clsEnums.eUserGroup.Gast_1
            Case eWorkItems.FillErfassungsnamen
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.SetPicturePathDatabase
                Return clsEnums.eUserGroup.DatenbankAdmin_4
            Case eWorkItems.ShowApplicationConfigItems
                Return clsEnums.eUserGroup.Gast_1
            Case Else
                Return clsEnums.eUserGroup.Erfasser_2
        End Select

    End Function

    Public Function WorkItemName(ByVal WorkItem As eWorkItems) As String

        ' The ContainsKey check avoids the KeyNotFoundException that Item would throw for an item
        ' without a registered name.
        If Not (_WorkItemsNames.ContainsKey(WorkItem)) Then
            Return ""
        Else
            Return _WorkItemsNames.Item(WorkItem)
        End If

    End Function

    Public Function WorkItemDescription(ByVal WorkItem As eWorkItems) As String

        ' Same guard as WorkItemName, applied to the descriptions dictionary.
        If Not (_WorkItemsDescriptions.ContainsKey(WorkItem)) Then
            Return ""
        Else
            Return _WorkItemsDescriptions.Item(WorkItem)
        End If

    End Function

    ''' <summary>
    ''' Only the enabled list is emptied; names and descriptions stay registered.
    ''' </summary>
    Public Sub ClearWorkItems()

        'Liste der Arbeit, die abzuarbeiten sind, leeren
        _WorkItems.Clear()

    End Sub

#End Region 'Properties

#Region " SetProgressData and PerfomProgressStep"
    'Allgemein definierte Progressdiablog -  Public Property Set Schnittstelle
    Private Sub PerfomProgressStep()

        ' The null-conditional call makes this a no-op when no progress dialog is attached.
        Progress?.PerformStep()

    End Sub

    'Description: Allgemein definierte Progressdiablog -  Public Property Set Schnittstelle
    Private Sub SetProgressData(Optional ByVal InfoText As String = "####", Optional ByVal MinValue As Integer = -1, Optional ByVal MaxValue As Integer = -1, Optional ByVal Value As Integer = -1)

        ' "####" for the trimmed InfoText and -1 for the numbers mean leave unchanged, so
        ' SetProgressData(MaxValue:=10) only sets MaxValue and refreshes. MinValue is set before
        ' MaxValue and both before Value, and Refresh runs on every call even when nothing
        ' changed.
        If Not (Progress Is Nothing) Then
            'InfoText
            If Not (InfoText.Trim() = "####") Then
                Progress.InfoText = InfoText
            End If
            'MinValue
            If MinValue > -1 Then
                Progress.MinValue = MinValue
            End If
            'MaxValue
            If MaxValue > -1 Then
                Progress.MaxValue = MaxValue
            End If
            'Value
            If Value > -1 Then
                Progress.Value = Value
            End If
            'Progress anzeigen
            Progress.Refresh()
        End If

    End Sub
#End Region ' SetProgressData and PerfomProgressStep

#Region "Constructor"
    ''' <summary>
    ''' The application is stored first, then the enabled list is cleared before AddData runs, so a
    ''' new instance starts with no work item switched on.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        Me.Application = Application

        ClearWorkItems()

        AddData()

    End Sub

#End Region 'Constructor

#Region "Funktionen"
    ''' <summary>
    ''' Always returns True. Enabling an item already in the list or disabling one not in it leaves
    ''' the list unchanged, so repeated calls are harmless.
    ''' </summary>
    Public Function SetWorkItemEnabled(ByVal WorkItem As eWorkItems, ByVal NewStatus As Boolean) As Boolean

        If NewStatus Then
            'add workitem to list
            If _WorkItems.Contains(WorkItem) Then
                Return True
            Else
                _WorkItems.Add(WorkItem)
            End If
        Else
            'remove workitem from list
            If Not (_WorkItems.Contains(WorkItem)) Then
                Return True
            Else
                _WorkItems.Remove(WorkItem)
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns the internal list itself rather than a copy, so adding or removing through it
    ''' changes which items are enabled.
    ''' </summary>
    Public ReadOnly Property EnabledWorkItems As List(Of eWorkItems)
        Get
            Return _WorkItems
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each call holding every eWorkItems value in the order Enum.GetValues
    ''' gives, which is sorted by underlying value.
    ''' </summary>
    Public ReadOnly Property AllWorkItems As List(Of eWorkItems)
        Get
            Dim List As New List(Of eWorkItems)
            For Each WorkItem As eWorkItems In [Enum].GetValues(GetType(eWorkItems))
                List.Add(WorkItem)
            Next
            Return List
        End Get
    End Property

    'return value:
    '####  true= OK e.g.
    '      false = Fehler
    Public Function DoWorkAfterReferenzUpdate() As Boolean

        ' Without a connection object the method returns False before any work. Only the Closed
        ' state triggers Open; any other state is used as it is.
        If (DataBase.OLEDBConnection Is Nothing) Then Return False
        If (DataBase.OLEDBConnection.State = ConnectionState.Closed) Then
            DataBase.OLEDBConnection.Open()
        End If

        'BusyStart,BusyEnd
        _App.BusyStart("Datenpflege")
        'IsShowProgress
        IsShowProgress = False
        'DoWork_Standard
        Dim OK As Boolean = DoWork_Standard(True)
        'DoWork_Stammdaten_Datenbankherkunft
        OK = OK And DoWork_Stammdaten_Datenbankherkunft()
        'ResetExcludeGMapMaps
        _App.ResetExcludeGMapMaps()
        'BusyEnd
        _App.BusyEnd("Datenpflege")

        ' OK was combined with a non-short-circuit And, so the origin-data pass runs even if the
        ' standard pass returned False, and the result is True only when both passes succeed.
        ' BusyEnd and ResetExcludeGMapMaps are reached only if neither pass throws.
        Return OK

    End Function
    ''' <summary>
    ''' Always returns True. True enables and False disables the locks on Beobachtungen,
    ''' OrteUndGebiete, Beobachter and Herkunft, each call passing False as the second argument,
    ''' while an attached progress dialog shows a marquee.
    ''' </summary>
    Public Function SetLockStatus(ByVal NewValue As Boolean) As Boolean

        If Not (Progress Is Nothing) Then
            With Progress
                .IsShowMarquee = True
                ' The info text names the direction of the change, activating or deactivating the
                ' protection.
                If NewValue Then
                    .InfoText = "Änderungsschutz wird aktiviert... Bitte warten..."
                Else
                    .InfoText = "Änderungsschutz wird deaktiviert... Bitte warten..."
                End If
                .Refresh()
            End With
        End If

        ' Enable and disable handle the same four entities in the same order, so any new entity
        ' has to be added to both branches.
        If (NewValue = True) Then
            _App.NetObjects.LockItems.Enable_Lock(clsEnums.eLockEntity.Beobachtungen, False)
            _App.NetObjects.LockItems.Enable_Lock(clsEnums.eLockEntity.OrteUndGebiete, False)
            _App.NetObjects.LockItems.Enable_Lock(clsEnums.eLockEntity.Beobachter, False)
            _App.NetObjects.LockItems.Enable_Lock(clsEnums.eLockEntity.Herkunft, False)
        Else
            _App.NetObjects.LockItems.Disable_Lock(clsEnums.eLockEntity.Beobachtungen, False)
            _App.NetObjects.LockItems.Disable_Lock(clsEnums.eLockEntity.OrteUndGebiete, False)
            _App.NetObjects.LockItems.Disable_Lock(clsEnums.eLockEntity.Beobachter, False)
            _App.NetObjects.LockItems.Disable_Lock(clsEnums.eLockEntity.Herkunft, False)
        End If

        ' The marquee is switched off again after all four lock calls, leaving the dialog ready
        ' for stepwise progress.
        If Not (Progress Is Nothing) Then
            Progress.IsShowMarquee = False
        End If

        Return True

    End Function

    ''' <summary>
    ''' True as soon as StandardSQLs, FillErfassungsnamen or DefaultValues is enabled, the items
    ''' that change base data. With none of them enabled it returns False, so the change protection
    ''' does not need to be lifted.
    ''' </summary>
    Private Function HasToDisableLock() As Boolean

        'Bei einem der folgenden Aktionen werden Grunddaten verändert (Datensatzinhalte/Reihenfolge, Neue/Gelöschte Datensätze, u.  
        If EnabledWorkItems.Contains(eWorkItems.StandardSQLs) Then Return True
        If EnabledWorkItems.Contains(eWorkItems.FillErfassungsnamen) Then Return True
        If EnabledWorkItems.Contains(eWorkItems.DefaultValues) Then Return True
        'Bisher keine Sperre verhängen
        Return False

    End Function

#End Region  ' Properties and Functions

End Class
