' Collects the files and the GUID sets of master data for an export. ExportFiles_ToFile packs
' every file under the parents in GUIDs_FilesParents into one archive and logs failures to
' _ExportLogs. Each Update_ method runs only when its MasterData_OnlyUsed_ property is set. It
' fills a class-level GUID collection from the matching _App export list and, if configured, adds
' deleted items. Observers, places and regions are then widened with related records from the
' database, and places and regions climb their parent chains through the recursive
' InsertGUIDsParent helpers. All methods share _App, Properties and the optional _Progress dialog.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components

Partial Friend Class clsExport_MBCS_MultiBaseCS

    ''' <summary>
    ''' Packs all files of the parents in GUIDs_FilesParents into one archive and returns whether
    ''' packing succeeded. If an old archive cannot be deleted, the method logs this and returns
    ''' False. Any other exception is logged and rethrown wrapped, and the Finally block turns
    ''' cancelling back on.
    ''' </summary>
    Private Function ExportFiles_ToFile() As Boolean
        Dim _Files As BaseClasses.clsFiles
        Dim _FileName_WithExt As String
        Dim _ExportResult As Boolean

        Try

            ' The bar runs in marquee mode while the file list is built, because the file count is
            ' known only after clsFiles has resolved every parent.
            If Not _Progress Is Nothing Then
                With _Progress
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = 100
                    .Increment = 1
                    .IsShowMarquee = True
                    .InfoText = "Bilder und Dokumente werden exportiert... Bitte warten..."
                    .Refresh()
                End With
            End If

            ' Each parent GUID is handed to clsFiles, and clsFiles yields the files counted by
            ' CountFiles below.
            _Files = New BaseClasses.clsFiles(_App)
            For i = 0 To GUIDs_FilesParents.Count - 1
                _Files.Add_GUID_Parent(GUIDs_FilesParents(i))
            Next

            ' Switches to a determinate bar sized to the file count. Cancelling is disabled during
            ' packing and turned back on only in the Finally block.
            If Not _Progress Is Nothing Then
                With _Progress
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = _Files.CountFiles
                    .Increment = 1
                    .IsShowMarquee = False
                    .InfoText = "Bilder und Dokumente werden exportiert... Bitte warten..."
                    .AllowCancel = False
                    .Refresh()
                End With
            End If

            ' Online exports use the configured documents file name. Otherwise the archive sits
            ' beside FileName with the same base name. Example: C:\Export\data.mbx gives
            ' C:\Export\data.mbfilesx. C:\data.mbx gives C:\data.mbfilesx, because
            ' GetDirectoryName returns C:\ with its separator and no second backslash is added.
            If ExportType = eExportType.ONLINE Then
                _FileName_WithExt = Properties.ExportDocuments_FileName
            Else
                _FileName_WithExt = IO.Path.GetDirectoryName(FileName)
                If Not _FileName_WithExt.EndsWith("\") Then
                    _FileName_WithExt &= "\"
                End If
                _FileName_WithExt &= IO.Path.GetFileNameWithoutExtension(FileName) & ".mbfilesx"
            End If

            ' An existing archive is removed first. Delete errors are swallowed because the
            ' existence check that follows decides the outcome.
            If IO.File.Exists(_FileName_WithExt) Then
                Try
                    IO.File.Delete(_FileName_WithExt)
                Catch ex As Exception
                End Try
            End If
            ' If the file is still there, packing is not attempted: the failure is logged and
            ' False is returned without throwing.
            If IO.File.Exists(_FileName_WithExt) Then
                _ExportLogs.Add(New Components.clsLogItem(0, "ExportFilesToFile", "Ausgabedatei löschen", "Datei " & _FileName_WithExt & " konnte nicht gelöscht werden", 0, True))
                Return False
            End If

            ' Both branches pass the dialog as it stands, or Nothing when there is none, so
            ' FilesToMBFiles reports per-file progress only when a dialog exists.
            If Not _Progress Is Nothing Then
                _ExportResult = _Files.FilesToMBFiles(_FileName_WithExt, BaseClasses.clsFiles.eExportType.All, _Progress)
            Else
                _ExportResult = _Files.FilesToMBFiles(_FileName_WithExt, BaseClasses.clsFiles.eExportType.All, Nothing)
            End If

            ' On failure, every message gathered by clsFiles becomes its own log entry, so the
            ' individual reasons sit next to the False result.
            If Not _ExportResult Then
                For Each errMsg As String In _Files.ErrorMessages
                    _ExportLogs.Add(New Components.clsLogItem(0, "ExportFilesToFile", "Dateien verpacken", errMsg, 0, True))
                Next
            End If

            Return _ExportResult

        Catch ex As Exception
            ' The message is logged before rethrowing, so the log keeps the detail even if the
            ' caller shows only the wrapped German text.
            _ExportLogs.Add(New Components.clsLogItem(0, "ExportFilesToFile", "Allgemeiner Fehler", ex.Message, 0, True))
            Throw New Exception("Dateien (Bilder und Dokumente) konnten nicht erfolgreich dem Archiv hinzugefügt werden.", ex)
        Finally
            ' This also runs after the early Return False, so cancelling is re-enabled whichever
            ' way the method ends.
            If Not _Progress Is Nothing Then
                _Progress.AllowCancel = True
            End If
        End Try

    End Function

#Region "Masterdaten aktualisieren"

    ''' <summary>
    ''' Fills GUIDs_Herkunft from _App.GUID_Herkunft_Export. When deleted master data is exported,
    ''' AddDeletedItems extends it from tblHerkunft. With MasterData_OnlyUsed_Herkunft off the
    ''' method returns at once and the collection keeps its current content. Errors are rethrown
    ''' wrapped in a German message that names the record type.
    ''' </summary>
    Private Sub Update_Herkunft()
        Dim _GUIDs_LiteraturTMP As New List(Of String)
        Dim _GUID As String

        Try

            If Not Properties.MasterData_OnlyUsed_Herkunft Then
                Exit Sub
            End If

            _GUIDs_LiteraturTMP = _App.GUID_Herkunft_Export

            ' Items are added one by one into the class collection, so GUIDs already present there
            ' stay.
            For Each _GUID In _GUIDs_LiteraturTMP
                GUIDs_Herkunft.Add(_GUID)
            Next
            _GUIDs_LiteraturTMP.Clear()

            ' AddDeletedItems gets the table and the collection filled above.
            If Properties.ExportDeleted_Masterdata Then
                AddDeletedItems(Tables.clsTables.eTables.tblHerkunft, GUIDs_Herkunft)
            End If

        Catch ex As Exception
            Throw New Exception("Herkunft konnte nicht erfolgreich aktualisiert werden.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as Update_Herkunft, here for GUIDs_Sammlung. It is switched by
    ''' MasterData_OnlyUsed_Sammlung and reads deleted items from tblSammlung. There is no lookup of
    ''' related records.
    ''' </summary>
    Private Sub Update_Sammlung()
        Dim _GUIDs_LiteraturTMP As New List(Of String)
        Dim _GUID As String

        Try

            If Not Properties.MasterData_OnlyUsed_Sammlung Then
                Exit Sub
            End If

            _GUIDs_LiteraturTMP = _App.GUID_Sammlung_Export

            For Each _GUID In _GUIDs_LiteraturTMP
                GUIDs_Sammlung.Add(_GUID)
            Next
            _GUIDs_LiteraturTMP.Clear()

            If Properties.ExportDeleted_Masterdata Then
                AddDeletedItems(Tables.clsTables.eTables.tblSammlung, GUIDs_Sammlung)
            End If

        Catch ex As Exception
            Throw New Exception("Sammlung konnte nicht erfolgreich aktualisiert werden.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as Update_Herkunft, here for GUIDs_Literatur. It is switched by
    ''' MasterData_OnlyUsed_Literatur and reads deleted items from tblLiteratur.
    ''' </summary>
    Private Sub Update_Literatur()
        Dim _GUIDs_LiteraturTMP As New List(Of String)
        Dim _GUID As String

        Try

            If Not Properties.MasterData_OnlyUsed_Literatur Then
                Exit Sub
            End If

            _GUIDs_LiteraturTMP = _App.GUID_Literatur_Export

            For Each _GUID In _GUIDs_LiteraturTMP
                GUIDs_Literatur.Add(_GUID)
            Next
            _GUIDs_LiteraturTMP.Clear()

            If Properties.ExportDeleted_Masterdata Then
                AddDeletedItems(Tables.clsTables.eTables.tblLiteratur, GUIDs_Literatur)
            End If

        Catch ex As Exception
            Throw New Exception("Literatur konnte nicht erfolgreich aktualisiert werden.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as Update_Herkunft, here for GUIDs_Atlas. It is switched by
    ''' MasterData_OnlyUsed_Atlas and reads deleted items from tblAtlas.
    ''' </summary>
    Private Sub Update_Atlas()
        Dim _GUIDs_AtlasTMP As New List(Of String)
        Dim _GUID As String

        Try

            If Not Properties.MasterData_OnlyUsed_Atlas Then
                Exit Sub
            End If

            _GUIDs_AtlasTMP = _App.GUID_Atlas_Export

            For Each _GUID In _GUIDs_AtlasTMP
                GUIDs_Atlas.Add(_GUID)
            Next
            _GUIDs_AtlasTMP.Clear()

            If Properties.ExportDeleted_Masterdata Then
                AddDeletedItems(Tables.clsTables.eTables.tblAtlas, GUIDs_Atlas)
            End If

        Catch ex As Exception
            Throw New Exception("Atlas konnte nicht erfolgreich aktualisiert werden.", ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Collects the observers to export and widens the set by the observer groups in
    ''' tblBeobachterMapping. The set is filled from _App.GUID_Beobachter_Export, optional deleted
    ''' items and, when ExportZentralen is set, AddZentralen. The GUIDs are then queried in batches.
    ''' For each batch it finds the group parents of non-deleted members, and the members that are
    ''' parents themselves. Each such parent and all its mapped children are added, and the result
    ''' replaces the field _GUIDs_Beobachter.
    ''' </summary>
    Private Sub Update_Beobachter()
        Dim _GUIDs_ExportTMP_New As New clsGUIDCollection(_App)
        Dim _GUIDs_ExportTMP_Total As New clsGUIDCollection(_App)
        Dim _Sql As New Text.StringBuilder
        Dim _DS As DataSet
        Dim _DR As DataRow
        Dim _Value As String
        ' This local has the same name as the class field, which is why the final assignment uses
        ' Me._GUIDs_Beobachter.
        Dim _GUIDs_Beobachter As New List(Of String)
        Dim _GUID As String
        Dim _PartResult As DataSet

#Region "Beobachter aufsammeln"

        Try
            If Not Properties.MasterData_OnlyUsed_Beobachter Then
                Exit Sub
            End If
            _GUIDs_Beobachter = _App.GUID_Beobachter_Export

            For Each _GUID In _GUIDs_Beobachter
                GUIDs_Beobachter.Add(_GUID)
            Next
            _GUIDs_Beobachter.Clear()

            If Properties.ExportDeleted_Masterdata Then
                AddDeletedItems(Tables.clsTables.eTables.tblBeobachter, GUIDs_Beobachter)
            End If

            If Properties.ExportZentralen Then
                AddZentralen(GUIDs_Beobachter)
            End If

            ' With nothing to look up, the method ends here and the collection stays as filled
            ' above.
            If GUIDs_Beobachter.Count = 0 Then
                Exit Sub
            End If

            ' The loop reads from New, while every addition goes to Total, which starts from
            ' GUIDs_Beobachter.Copy().
            _GUIDs_ExportTMP_New = GUIDs_Beobachter
            _GUIDs_ExportTMP_Total = GUIDs_Beobachter.Copy()

            If Not _Progress Is Nothing Then
                With _Progress
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = GUIDs_Beobachter.Count
                    .Increment = 1
                    .InfoText = "Prüfe Beringergruppen... Bitte warten..."
                    .Refresh()
                End With
            End If

            ' Builds a comma-separated IN list of formatted GUIDs. The lookups run once the list
            ' is longer than _App.Database.MaxQueryLength or the last GUID is reached. Example
            ' with a limit of 2000 and 40 characters per GUID including its comma: 50 GUIDs give
            ' 1999 characters and the 51st gives 2039. That batch of 51 is queried, the builder is
            ' cleared, and GUID 52 starts a new list.
            For i = 0 To _GUIDs_ExportTMP_New.Count - 1
                If _Sql.ToString = "" Then
                    _Sql.Append(clsGlobalFunctions.FormatGUID(_GUIDs_ExportTMP_New(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    _Sql.Append("," & clsGlobalFunctions.FormatGUID(_GUIDs_ExportTMP_New(i), _App.Database.OLEDBConnection, ",", True))
                End If

                If _Sql.ToString.Length > _App.Database.MaxQueryLength OrElse i = _GUIDs_ExportTMP_New.Count - 1 Then

                    ' Finds the groups the batch members belong to: the parents of mapping rows
                    ' whose child is a batch member not flagged deleted in tblBeobachter.
                    _DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_ParentBeobachter AS GUID_ParentBeobachter FROM tblBeobachterMapping WHERE tblBeobachterMapping.GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0 AND GUID_Beobachter IN (" & _Sql.ToString & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    For Each _DR In _DS.Tables(0).Rows
                        _Value = clsGlobalFunctions.NZ(_DR.Item("GUID_ParentBeobachter").ToString, "")
                        If _Value.Trim = "" Then
                            Continue For
                        End If
                        ' The parent is added once. The query below then adds every child mapped
                        ' to it, so one member brings in the whole group.
                        If Not _GUIDs_ExportTMP_Total.Contains(_Value) Then
                            _GUIDs_ExportTMP_Total.Add(_Value)
                        End If
                        _PartResult = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Beobachter AS GUID_Beobachter FROM tblBeobachterMapping WHERE tblBeobachterMapping.GUID_ParentBeobachter=" & clsGlobalFunctions.FormatGUID(_Value, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        For Each _XDR As DataRow In _PartResult.Tables(0).Rows
                            If clsGlobalFunctions.NZ(_XDR.Item("GUID_Beobachter").ToString, "").Trim = "" Then
                                Continue For
                            End If
                            _GUIDs_ExportTMP_Total.Add(clsGlobalFunctions.NZ(_XDR.Item("GUID_Beobachter").ToString, ""))
                        Next
                    Next

                    ' Second pass, for batch members that are themselves group parents
                    ' (non-deleted only). The selected GUID_ParentBeobachter values are those
                    ' members, and their mapped children are added in the same way.
                    _DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_ParentBeobachter AS GUID_ParentBeobachter FROM tblBeobachterMapping WHERE tblBeobachterMapping.GUID_ParentBeobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0 AND GUID_Beobachter IN (" & _Sql.ToString & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    For Each _DR In _DS.Tables(0).Rows
                        _Value = clsGlobalFunctions.NZ(_DR.Item("GUID_ParentBeobachter").ToString, "")
                        If _Value.Trim = "" Then
                            Continue For
                        End If
                        If Not _GUIDs_ExportTMP_Total.Contains(_Value) Then
                            _GUIDs_ExportTMP_Total.Add(_Value)
                        End If
                        _PartResult = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Beobachter AS GUID_Beobachter FROM tblBeobachterMapping WHERE tblBeobachterMapping.GUID_ParentBeobachter=" & clsGlobalFunctions.FormatGUID(_Value, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        For Each _XDR As DataRow In _PartResult.Tables(0).Rows
                            If clsGlobalFunctions.NZ(_XDR.Item("GUID_Beobachter").ToString, "").Trim = "" Then
                                Continue For
                            End If
                            _GUIDs_ExportTMP_Total.Add(clsGlobalFunctions.NZ(_XDR.Item("GUID_Beobachter").ToString, ""))
                        Next
                    Next

                    ' Cleared so that the next GUID starts a fresh IN list.
                    _Sql.Clear()
                End If

                ' One step per input GUID, matching the MaxValue set from the initial count.
                If Not _Progress Is Nothing Then
                    _Progress?.PerformStep()
                End If
            Next

            ' The widened set replaces the field. Me is needed because the local _GUIDs_Beobachter
            ' hides the field of the same name.
            Me._GUIDs_Beobachter = _GUIDs_ExportTMP_Total

        Catch ex As Exception
            Throw New Exception("Beobachter konnten nicht erfolgreich aktualisiert werden.", ex)
        End Try

#End Region

    End Sub

    ''' <summary>
    ''' Collects the places and areas to export and adds their ancestors from tblGeometrie. The set
    ''' is filled from _App.GUID_Orte_Export and optional deleted items, then queried in batches for
    ''' GUID_Parent. A parent is added only if it is non-blank, not the fixed skipped GUID and not
    ''' yet known. InsertGUIDsParent then climbs further from those parents, and the result replaces
    ''' _GUIDs_OrteUndGebiete.
    ''' </summary>
    Private Sub Update_Orte()
        Dim _GUIDs_ExportTMP_New As New clsGUIDCollection(_App)
        Dim _GUIDs_ExportTMP_Total As New clsGUIDCollection(_App)
        Dim _Sql As New Text.StringBuilder
        Dim _DS As DataSet
        Dim _GUIDs_Orte As New List(Of String)
        Dim _GUID As String
        Dim _Value As String

#Region "Orte & Gebiete"

        Try

            If Not Properties.MasterData_OnlyUsed_OrteUndGebiete Then
                Exit Sub
            End If
            ' _GUIDs_Orte first holds the export list and later, per batch, the parents found new
            ' in that batch.
            _GUIDs_Orte = _App.GUID_Orte_Export

            For Each _GUID In _GUIDs_Orte
                GUIDs_OrteUndGebiete.Add(_GUID)
            Next
            _GUIDs_Orte.Clear()

            If Properties.ExportDeleted_Masterdata Then
                AddDeletedItems(Tables.clsTables.eTables.tblGeometrie, GUIDs_OrteUndGebiete)
            End If

            If GUIDs_OrteUndGebiete.Count = 0 Then
                Exit Sub
            End If

            ' As for observers: the loop reads New, and ancestors go into Total, which starts as a
            ' Copy() of the initial set.
            _GUIDs_ExportTMP_New = GUIDs_OrteUndGebiete
            _GUIDs_ExportTMP_Total = GUIDs_OrteUndGebiete.Copy()

            If Not _Progress Is Nothing Then
                With _Progress
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = GUIDs_OrteUndGebiete.Count
                    .Increment = 1
                    .InfoText = "Prüfe Ortsstruktur... Bitte warten..."
                    .Refresh()
                End With
            End If

            For i = 0 To _GUIDs_ExportTMP_New.Count - 1
                If _Sql.ToString = "" Then
                    _Sql.Append(clsGlobalFunctions.FormatGUID(_GUIDs_ExportTMP_New(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    _Sql.Append("," & clsGlobalFunctions.FormatGUID(_GUIDs_ExportTMP_New(i), _App.Database.OLEDBConnection, ",", True))
                End If

                ' Same batching as for observers, but with a fixed limit of 2000 characters
                ' instead of MaxQueryLength.
                If _Sql.ToString.Length > 2000 OrElse i = _GUIDs_ExportTMP_New.Count - 1 Then
#End Region

                    _DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Parent AS GUID_Parent FROM tblGeometrie WHERE tblGeometrie.GUID_Ort IN (" & _Sql.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    _Sql.Clear()
                    ' Emptied per batch so that only this batch's new parents go to
                    ' InsertGUIDsParent.
                    _GUIDs_Orte.Clear()
                    For Each _DR As DataRow In _DS.Tables(0).Rows
                        _Value = clsGlobalFunctions.NZ(_DR.Item("GUID_Parent").ToString, "")
                        If _Value.Trim = "" Then
                            Continue For
                        End If
                        ' A parent equal to this fixed GUID is never added or followed, so the
                        ' climb stops below it.
                        If clsGlobalFunctions.GUID_Equal(_Value, "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}") Then
                            Continue For
                        End If
                        ' Skipping known GUIDs keeps each ancestor once and limits the recursion
                        ' to GUIDs that are really new.
                        If _GUIDs_ExportTMP_Total.Contains(_Value) Then
                            Continue For
                        End If
                        _GUIDs_ExportTMP_Total.Add(_Value)
                        _GUIDs_Orte.Add(_Value)
                    Next
                    If _GUIDs_Orte.Count > 0 Then
                        ' Total is passed on and extended in place, so later batches also skip the
                        ' ancestors found here.
                        InsertGUIDsParent(_GUIDs_Orte, _GUIDs_ExportTMP_Total)
                    End If
                End If

                If Not _Progress Is Nothing Then
                    _Progress?.PerformStep()
                End If
            Next

            ' The field becomes the initial GUIDs plus every ancestor found.
            Me._GUIDs_OrteUndGebiete = _GUIDs_ExportTMP_Total

        Catch ex As Exception
            Throw New Exception("Orte & Gebiete konnten nicht erfolgreich aktualisiert werden.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Counterpart of Update_Orte for regions. It fills GUIDs_Regionen from
    ''' _App.GUID_Regionen_Export and optional deleted tblRegionen items. It then adds, in batches
    ''' of about 2000 characters, every parent region in tblRegionen, except blanks, a fixed skipped
    ''' GUID and regions already known. InsertGUIDsParent_Regionen continues the climb, and the
    ''' result replaces _GUIDs_Regionen.
    ''' </summary>
    Private Sub Update_Regionen()
        Dim _GUIDs_ExportTMP_New As New clsGUIDCollection(_App)
        Dim _GUIDs_ExportTMP_Total As New clsGUIDCollection(_App)
        Dim _Sql As New Text.StringBuilder
        Dim _DS As DataSet
        Dim _GUIDs_Orte As New List(Of String)
        Dim _GUID As String
        Dim _Value As String

#Region "Regionen"

        Try

            If Not Properties.MasterData_OnlyUsed_Regionen Then
                Exit Sub
            End If
            _GUIDs_Orte = _App.GUID_Regionen_Export

            For Each _GUID In _GUIDs_Orte
                GUIDs_Regionen.Add(_GUID)
            Next
            _GUIDs_Orte.Clear()

            If Properties.ExportDeleted_Masterdata Then
                AddDeletedItems(Tables.clsTables.eTables.tblRegionen, GUIDs_Regionen)
            End If

            If GUIDs_Regionen.Count = 0 Then
                Exit Sub
            End If

            _GUIDs_ExportTMP_New = GUIDs_Regionen
            _GUIDs_ExportTMP_Total = GUIDs_Regionen.Copy()

            If Not _Progress Is Nothing Then
                With _Progress
                    .Value = 0
                    .MinValue = 0
                    .MaxValue = GUIDs_Regionen.Count
                    .Increment = 1
                    .InfoText = "Prüfe Regionsstruktur... Bitte warten..."
                    .Refresh()
                End With
            End If

            For i = 0 To _GUIDs_ExportTMP_New.Count - 1
                If _Sql.ToString = "" Then
                    _Sql.Append(clsGlobalFunctions.FormatGUID(_GUIDs_ExportTMP_New(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    _Sql.Append("," & clsGlobalFunctions.FormatGUID(_GUIDs_ExportTMP_New(i), _App.Database.OLEDBConnection, ",", True))
                End If

                If _Sql.ToString.Length > 2000 OrElse i = _GUIDs_ExportTMP_New.Count - 1 Then
#End Region

                    _DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Parent AS GUID_Parent FROM tblRegionen WHERE tblRegionen.GUID_Region IN (" & _Sql.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    _Sql.Clear()
                    _GUIDs_Orte.Clear()
                    For Each _DR As DataRow In _DS.Tables(0).Rows
                        _Value = clsGlobalFunctions.NZ(_DR.Item("GUID_Parent").ToString, "")
                        If _Value.Trim = "" Then
                            Continue For
                        End If
                        ' The region counterpart of the fixed GUID skipped for places. It is never
                        ' added or followed.
                        If clsGlobalFunctions.GUID_Equal(_Value, "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}") Then
                            Continue For
                        End If
                        If _GUIDs_ExportTMP_Total.Contains(_Value) Then
                            Continue For
                        End If
                        _GUIDs_ExportTMP_Total.Add(_Value)
                        _GUIDs_Orte.Add(_Value)
                    Next
                    If _GUIDs_Orte.Count > 0 Then
                        ' Regions climb through InsertGUIDsParent_Regionen, which queries
                        ' tblRegionen by GUID_Region.
                        InsertGUIDsParent_Regionen(_GUIDs_Orte, _GUIDs_ExportTMP_Total)
                    End If
                End If

                If Not _Progress Is Nothing Then
                    _Progress?.PerformStep()
                End If
            Next

            Me._GUIDs_Regionen = _GUIDs_ExportTMP_Total

        Catch ex As Exception
            Throw New Exception("Regionen konnten nicht erfolgreich aktualisiert werden.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the tblGeometrie ancestors of GUIDs_Orte_New to GUIDs_Orte_TMP by recursion. The IN
    ''' list grows by one GUID per iteration, so each query covers every input GUID seen so far in
    ''' this call. A new parent (non-blank, not the fixed GUID, not yet in the collection) goes into
    ''' the shared collection and into a local list, and that list is passed to a deeper call.
    ''' Example: place A has parent B and grandparent C. The call for [B] adds C, and the call for
    ''' [C] finds nothing new and returns.
    ''' </summary>
    Private Sub InsertGUIDsParent(GUIDs_Orte_New As List(Of String), ByRef GUIDs_Orte_TMP As clsGUIDCollection)
        Dim _DS As DataSet
        Dim _Sql As New Text.StringBuilder
        Dim _Value As String
        Dim _GUIDs_Orte_Tmp As New List(Of String)

        Try

            For Each _GUID_Ort As String In GUIDs_Orte_New
                If _Sql.ToString = "" Then
                    _Sql.Append(clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True))
                Else
                    _Sql.Append("," & clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True))
                End If

                _DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, $"SELECT DISTINCT GUID_Parent AS GUID_Parent FROM tblGeometrie WHERE tblGeometrie.GUID_Ort IN ({_Sql.ToString})", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                For Each _DR As DataRow In _DS.Tables(0).Rows
                    _Value = clsGlobalFunctions.NZ(_DR.Item("GUID_Parent").ToString, "")
                    If _Value.Trim = "" Then
                        Continue For
                    End If

                    If clsGlobalFunctions.GUID_Equal(_Value, "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}") Then
                        Continue For
                    End If

                    ' This check is what ends the recursion: a deeper call only gets GUIDs that
                    ' were not in the collection before.
                    If GUIDs_Orte_TMP.Contains(_Value) Then
                        Continue For
                    End If

                    GUIDs_Orte_TMP.Add(_Value)
                    _GUIDs_Orte_Tmp.Add(_Value)
                Next
                If _GUIDs_Orte_Tmp.Count > 0 Then
                    InsertGUIDsParent(_GUIDs_Orte_Tmp, GUIDs_Orte_TMP)
                End If
            Next

        Catch ex As Exception
            Throw New Exception($"Elternelemente (Orte & Gebiete) konnten nicht erfolgreich gesammelt werden.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the tblRegionen ancestors of GUIDs_Regionen_New to GUIDs_Regionen_TMP, recursing upward
    ''' until no new parent appears.
    ''' </summary>
    Private Sub InsertGUIDsParent_Regionen(GUIDs_Regionen_New As List(Of String), GUIDs_Regionen_TMP As clsGUIDCollection)
        Dim _DS As DataSet
        Dim _Value As String
        Dim _GUIDs_Next As New List(Of String)

        ' One query per region, matching GUID_Region exactly. The new parents of the whole input
        ' list are gathered in _GUIDs_Next and followed by a single deeper call.
        For Each _GUID_Region As String In GUIDs_Regionen_New
            _DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Parent AS GUID_Parent FROM tblRegionen WHERE tblRegionen.GUID_Region=" & clsGlobalFunctions.FormatGUID(_GUID_Region, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
            For Each _DR As DataRow In _DS.Tables(0).Rows
                _Value = clsGlobalFunctions.NZ(_DR.Item("GUID_Parent").ToString, "")
                ' Blank parents, the fixed region GUID and known regions are skipped. So each
                ' region is added at most once, and the recursion goes on only while new regions
                ' appear.
                If _Value.Trim = "" OrElse clsGlobalFunctions.GUID_Equal(_Value, "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}") OrElse GUIDs_Regionen_TMP.Contains(_Value) Then
                    Continue For
                End If
                GUIDs_Regionen_TMP.Add(_Value)
                _GUIDs_Next.Add(_Value)
            Next
        Next
        If _GUIDs_Next.Count > 0 Then
            InsertGUIDsParent_Regionen(_GUIDs_Next, GUIDs_Regionen_TMP)
        End If

    End Sub

End Class
