' DoWork, the entry point its callers use (service, cloud sync, imports), written from them: it runs the
' enabled work items, or with IsDoAllWorkItems the unattended standard pass, through the DoWork_ steps.
Partial Public Class clsDataMaintenance

    ''' <summary>
    ''' The standard pass of IsDoAllWorkItems: the steps that need no input and change no settings.
    ''' The Exclude_ flags switch BatBase, BirdBase, indices and transaction log off inside their steps.
    ''' </summary>
    Private Shared ReadOnly _StandardWorkItems As eWorkItems() = {eWorkItems.StandardSQLs, eWorkItems.DefaultValues,
        eWorkItems.FillErfassungsnamen, eWorkItems.Beobachtungen_Details, eWorkItems.OrteUndGebiete_Details,
        eWorkItems.OrteUndGebiete, eWorkItems.Beobachtungen_Koordinaten, eWorkItems.Ortsinformationen,
        eWorkItems.UpdateMTBRasterNULL, eWorkItems.UpdateLAEARasterNULL, eWorkItems.BatBase, eWorkItems.BirdBase,
        eWorkItems.BirdBase_Druckstatus, eWorkItems.RefreshIndices, eWorkItems.ReduceTransferProtokoll}

    ''' <summary>
    ''' Runs the work items one after another until a cancel is requested. A failing step is
    ''' reported through LogError and the next one still runs; the result is False if any failed.
    ''' </summary>
    Public Function DoWork() As Boolean
        If DataBase.OLEDBConnection Is Nothing Then Return False
        ' Only a Closed connection is opened here; a connection in any other state is used as it
        ' is, and the connection is not closed again after the run.
        If DataBase.OLEDBConnection.State = ConnectionState.Closed Then DataBase.OLEDBConnection.Open()

        ' The loop runs over its own copy of the chosen list, in list order. When IsDoAllWorkItems
        ' is set, _WorkItems is ignored completely, so the standard pass runs from StandardSQLs
        ' through to ReduceTransferProtokoll.
        Dim Items As New List(Of eWorkItems)(If(IsDoAllWorkItems, _StandardWorkItems, _WorkItems.ToArray()))
        Dim OK As Boolean = True
        ' BusyStart is paired with the BusyEnd in Finally, and both use the same text, so the busy
        ' state always ends once the loop has been entered.
        _App.BusyStart("Datenpflege")
        Try
            For Each WorkItem In Items
                ' Cancel is checked only before each item, so the step that is running finishes
                ' first. Stopping early leaves OK unchanged, so a cancelled run can still return
                ' True if no earlier step failed.
                If CancelRequested Then Exit For
                Try
                    ' A step can fail in two ways: it returns False, or it throws. Both set OK to
                    ' False and both are logged.
                    If Not DoWorkItem(WorkItem) Then
                        OK = False
                        ' The message starts with the enum name, for example "BatBase: nicht
                        ' erfolgreich".
                        RaiseEvent LogError(WorkItem.ToString & ": nicht erfolgreich")
                    End If
                Catch ex As Exception
                    OK = False
                    ' Catching per item keeps one failing step, such as one that throws a wrapping
                    ' exception, from stopping the items after it.
                    RaiseEvent LogError(WorkItem.ToString & ": " & clsGlobalFunctions.GetExceptionText(ex))
                End Try
            Next
        Finally
            ' This also runs when an exception escapes the loop, for example one thrown by a
            ' LogError handler.
            _App.BusyEnd("Datenpflege")
        End Try
        Return OK
    End Function

    ''' <summary>
    ''' Returns the step's success. Some pairs of items share one step and differ only by its
    ''' argument: ImportSQLBatch and ImportSQLBatchFailOnError, NoUsedItems_Delete and
    ''' NoUsedItems_Invisible, and CreateSQLEmptyDB and CreateSQLEmptyDBLarge.
    ''' </summary>
    Private Function DoWorkItem(WorkItem As eWorkItems) As Boolean
        Select Case WorkItem
            Case eWorkItems.StandardSQLs : Return DoWork_Standard()
            Case eWorkItems.Beobachtungen_Koordinaten : Return DoWork_Beobachtungen_Koordinaten()
            Case eWorkItems.OrteUndGebiete : Return DoWork_OrteUndGebiete()
            Case eWorkItems.OrteUndGebiete_Details : Return DoWork_OrteUndGebiete_Details()
            Case eWorkItems.Beobachtungen_Details : Return DoWork_Beobachtungen_Details()
            Case eWorkItems.BatBase : Return DoWork_BatBase()
            Case eWorkItems.BatBase_Ringnummern : Return DoWork_BatBase_RingnummerHistory()
            Case eWorkItems.CreateMapTiles : Return DoWork_CreateMapTiles()
            Case eWorkItems.Ortsinformationen : Return DoWork_Ortsinformationen()
            Case eWorkItems.SetVisibleOn : Return DoWork_SetVisibleOn()
            Case eWorkItems.DetailFields_Delete : Return DoWork_DetailField_Delete()
            Case eWorkItems.DetailFields_Rename : Return DoWork_DetailField_Rename()
            Case eWorkItems.BirdBase : Return DoWork_BirdBase()
            Case eWorkItems.BirdBase_Reset_FlagValid : Return DoWork_BirdBase_Reset_DataValid()
            ' The argument True makes the batch import fail on errors, as its item name
            ' FailOnError says.
            Case eWorkItems.ImportSQLBatch : Return DoWork_ImportSQLBatch(False)
            Case eWorkItems.ImportSQLBatchFailOnError : Return DoWork_ImportSQLBatch(True)
            Case eWorkItems.BirdBase_Druckstatus : Return DoWork_BirdBase_Druckstatus()
            Case eWorkItems.BirdBase_Ringverwendung : Return DoWork_BirdBase_Ringverwendung()
            Case eWorkItems.DefaultValues : Return DoWork_DefaultValues()
            Case eWorkItems.ResetMTBRaster : Return DoWork_ResetMTBRaster()
            Case eWorkItems.UpdateMTBRasterNULL : Return DoWork_UpdateMTBRaster()
            Case eWorkItems.CheckMTBRaster : Return DoWork_CheckMTBRaster()
            Case eWorkItems.ResetLAEARaster : Return DoWork_ResetLAEARaster()
            Case eWorkItems.UpdateLAEARasterNULL : Return DoWork_UpdateLAEARaster()
            Case eWorkItems.CheckLAEARaster : Return DoWork_CheckLAEARaster()
            Case eWorkItems.CreatePRJ : Return DoWork_CreatePRJ()
            Case eWorkItems.NoUsedItems_Delete : Return DoWork_DeleteNoUsedItems(False)
            ' The same step as NoUsedItems_Delete, but with True it makes unused items invisible
            ' instead of deleting them.
            Case eWorkItems.NoUsedItems_Invisible : Return DoWork_DeleteNoUsedItems(True)
            Case eWorkItems.DuplicateItems_Delete : Return DoWork_ReplaceDuplicateItems()
            Case eWorkItems.ImportShapeInfos : Return DoWork_ImportShapeInfos()
            Case eWorkItems.ClearRegistry : Return DoWork_ClearRegistry()
            Case eWorkItems.GetArtenMapping : Return DoWork_GetArtenMapping()
            Case eWorkItems.BirdBase_CheckBeringungWithLostRings : Return DoWork_BirdBase_CheckBeringungWithLostRings()
            Case eWorkItems.Admin_Delete : Return DoWork_Admin_Delete()
            Case eWorkItems.Admin_Restore : Return DoWork_Admin_Restore()
            Case eWorkItems.RefreshIndices : Return DoWork_RefreshIndices()
            Case eWorkItems.UpdateUhrzeitDetailsFromDatum : Return DoWork_UpdateUhrzeitDetailsFromDatum()
            Case eWorkItems.UpdateUhrzeitDatumFromDetails : Return DoWork_UpdateUhrzeitDatumFromDetails()
            Case eWorkItems.DeleteUhrzeitFromDatum : Return DoWork_DeleteUhrzeitFromDatum()
            Case eWorkItems.CreateConnectionString : Return DoWork_CreateConnectionString()
            Case eWorkItems.GetEncryptedConnectionString : Return DoWork_GetEncryptedConnectionString()
            Case eWorkItems.GetEncryptedServicePassword : Return CBool(DoWork_GetEncryptedServicePassword())
            Case eWorkItems.GMapDataBase : Return DoWork_GMapDataBase()
            Case eWorkItems.CheckWMSServices : Return DoWork_CheckWMSServices()
            Case eWorkItems.CheckFFHData : Return DoWork_CheckFFHData()
            Case eWorkItems.UpdateFFHData : Return DoWork_UpdateFFHData()
            Case eWorkItems.UpdateLocalRefXFile : Return DoWork_UpdateLocalRefXFile()
            Case eWorkItems.CreateSQLEmptyDB : Return DoWork_CreateSQLEmptyDB(False)
            Case eWorkItems.CreateSQLEmptyDBLarge : Return DoWork_CreateSQLEmptyDB(True)
            Case eWorkItems.EmptyDB : Return DoWork_EmptyDB()
            Case eWorkItems.CalculateRegionenBundesland : Return DoWork_CalculateRegionenBundesland()
            Case eWorkItems.ReduceTransferProtokoll : Return DoWork_ReduceTransferProtokoll()
            Case eWorkItems.FillErfassungsnamen : Return DoWork_FillErfassungsnamen()
            Case eWorkItems.SetPicturePathDatabase : Return CBool(DoWork_SetPicturePathDatabase())
            Case eWorkItems.ShowApplicationConfigItems : Return CBool(DoWork_ShowApplicationConfigItems())
            Case eWorkItems.BatBase_KorrekturInformationen : Return DoWork_BatBase_KorrekturInformationen()
            Case eWorkItems.BirdBase_KorrekturInformationen : Return DoWork_BirdBase_KorrekturInformationen()
            ' Any value that has no case returns False, which DoWork logs as "nicht erfolgreich"
            ' and which makes the whole run return False. A new eWorkItems value therefore needs
            ' its own case here.
            Case Else
                ' AfterImportDataBase and ClearLastDataBases have no step.
                Return False
        End Select
    End Function

End Class
