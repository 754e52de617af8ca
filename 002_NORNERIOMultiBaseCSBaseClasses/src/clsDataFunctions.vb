''' <summary>
''' Runs batch corrections over observation records in tblDaten, chosen by the GUID keys collected
''' in GUID_Daten, in one of three modes picked by WorkMode. DoWork makes sure the connection is
''' open, then StartWork shows a cancellable progress form sized to the GUID count, resets the place
''' caches and, if UseTransaction is set, begins a transaction. The mode routine then runs. Each
''' mode routine steps the progress form and asks for confirmation when cancel is clicked. Each one
''' ends through StopWork, which commits on success or rolls back on cancel or failure and then
''' closes the form. The routines fetch rows in batches built as IN lists of formatted GUIDs and
''' write back only where stored values differ from recomputed ones or a place is missing.
''' </summary>
Public Class clsDataFunctions


#Region " Enumerations "

    Public Enum eWorkMode As Integer
        Renew_MTB_MTBQ = 1
        Convert_Single_Places_To_Geometries = 2
        Update_BirdBase_ReferencePlaces = 3
    End Enum

#End Region 'Enumerations

#Region " Members "

    Private _Fundpunkt As New clsFundpunkt

    Private _CancelRequested As Boolean = False

    ''' <summary>
    ''' Cache for the convert mode that maps a place key (name, coordinates, MTB and Raster) to the
    ''' GUID of the place already found or created in this run. It is reset in StartWork and again
    ''' in DoWork_ConvertToSavedPlaces.
    ''' </summary>
    Private _HashTable_Orte As Hashtable
    ''' <summary>
    ''' Companion cache keyed by place GUID that holds the uppercase "Region|Biotop|Hoehe" detail
    ''' key last written for that place, so a place is only reloaded and stored again when an
    ''' observation brings different details.
    ''' </summary>
    Private _HashTable_Details As Hashtable

    ''' <summary>
    ''' Backing field for UpdateDataBirdBaseReferecePlaces. It is created lazily from Application on
    ''' first read unless a caller assigns one first.
    ''' </summary>
    Private _UpdateDataBirdBaseReferecePlaces As clsBirdBaseUpdateReferencePlaceData = Nothing

#End Region 'Members

#Region " Properties "

    ''' <summary>
    ''' Progress form shared by all work routines. StartWork creates and shows it, StopWork closes
    ''' it and sets it back to Nothing, so it only exists while a DoWork call is running.
    ''' </summary>
    Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing
    Public Property UpdateDataBirdBaseReferecePlaces As clsBirdBaseUpdateReferencePlaceData
        Get
            ' The lazy creation passes Me.Application, so Application must be assigned before this
            ' property is first read.
            If Me._UpdateDataBirdBaseReferecePlaces Is Nothing Then
                Me._UpdateDataBirdBaseReferecePlaces = New clsBirdBaseUpdateReferencePlaceData(Me.Application)
            End If
            Return _UpdateDataBirdBaseReferecePlaces
        End Get
        Set(value As clsBirdBaseUpdateReferencePlaceData)
            Me._UpdateDataBirdBaseReferecePlaces = value
        End Set
    End Property

    Public Property WorkMode As clsDataFunctions.eWorkMode = eWorkMode.Renew_MTB_MTBQ
    Public Property Application As clsApplication
    Public Property hWnd_Owner As Integer = 0
    ''' <summary>
    ''' When True, StartWork opens a database transaction and StopWork commits or rolls it back, so
    ''' a cancelled run leaves tblDaten unchanged; when False every UPDATE is applied as it runs.
    ''' </summary>
    Public Property UseTransaction As Boolean = False

    ''' <summary>
    ''' The GUID keys of the tblDaten rows to process. The Add and Remove helpers store them
    ''' trimmed, and the work routines skip blank entries.
    ''' </summary>
    Public Property GUID_Daten As New System.Collections.Generic.List(Of String)

#End Region 'Properties

#Region " Functions "

    ''' <summary>
    ''' Trims the key before both the check and the add, so " abc " and "abc" count as one entry.
    ''' List.Contains compares case-sensitively, so "abc" and "ABC" are both kept.
    ''' </summary>
    Public Sub Add_GUID_Daten(GUID_Daten As String)

        If Not Me.GUID_Daten.Contains(GUID_Daten.Trim) Then
            Me.GUID_Daten.Add(GUID_Daten.Trim)
        End If

    End Sub

    ''' <summary>
    ''' Uses the same trimmed form as Add_GUID_Daten. Because Add never stores duplicates, a single
    ''' Remove takes the key out completely.
    ''' </summary>
    Public Sub Remove_GUID_Daten(GUID_Daten As String)

        If Me.GUID_Daten.Contains(GUID_Daten.Trim) Then
            Me.GUID_Daten.Remove(GUID_Daten.Trim)
        End If

    End Sub

    Public Sub Clear()
        Me.GUID_Daten.Clear()
    End Sub

    ''' <summary>
    ''' Must run before any DoWork_ routine, because those read _Progress.IsCancelClicked without a
    ''' Nothing check. The bar runs from 0 to the GUID count in steps of 1. For example, 250 GUIDs
    ''' give MaxValue 250, and each PerformStep advances it by one.
    ''' </summary>
    Private Sub StartWork(Title As String)

        If _Progress Is Nothing Then
            _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
        End If

        With _Progress
            .Title = Me.Application.Version.AppTitle
            .AllowCancel = True
            .InfoText = Title
            .MinValue = 0
            .MaxValue = Me.GUID_Daten.Count
            .Value = 0
            .Increment = 1
            .Show(Me.Application.System.MainWindow)
        End With
        ' Clears the per-run state so that places cached in an earlier run are not reused for this
        ' one.
        _CancelRequested = False
        _HashTable_Orte = New Hashtable
        _HashTable_Details = New Hashtable

        If Me.UseTransaction Then
            Me.Application.Database.BeginTransaction()
        End If

    End Sub

    ''' <summary>
    ''' Commit decides between commit and rollback only when UseTransaction is set; otherwise it
    ''' just closes the progress form. The "?." covers a call when the form was never created.
    ''' </summary>
    Private Sub StopWork(Commit As Boolean)

        If Me.UseTransaction Then
            If Commit Then
                Me.Application.Database.CommitTransaction()
            Else
                Me.Application.Database.RollbackTransaction()
            End If
        End If

        _Progress?.CloseProgress()
        _Progress = Nothing

    End Sub

    ''' <summary>
    ''' Returns False without showing any progress when no OLE DB connection object exists, and also
    ''' for a WorkMode value outside the three cases. Otherwise it returns the result of the chosen
    ''' routine, which is False after a confirmed cancel or a failed batch.
    ''' </summary>
    Public Function DoWork() As Boolean

        If Me.Application.Database.OLEDBConnection Is Nothing Then Return False

        ' A closed connection is opened here so that StartWork can begin a transaction on it and
        ' the routines can run their queries.
        If Me.Application.Database.ConnState = ConnectionState.Closed Then
            Me.Application.Database.OpenConnection()
        End If

        Select Case Me.WorkMode
            Case eWorkMode.Renew_MTB_MTBQ
                Me.StartWork("Messtischblätter und -quadranten werden korrigiert... Bitte warten...")
                Return DoWork_RenewMTBMTBQ()

            Case eWorkMode.Convert_Single_Places_To_Geometries
                Me.StartWork("Einzelorte werden konvertiert... Bitte warten...")
                Return DoWork_ConvertToSavedPlaces()

            Case eWorkMode.Update_BirdBase_ReferencePlaces
                Me.StartWork("Daten werden übernommen... Bitte warten...")
                Return DoWork_UpdateBirdBaseReferecePlaces()
        End Select

        Return False

    End Function

    ''' <summary>
    ''' Gathers the trimmed GUIDs into a comma-joined IN list. Each time the list text passes 3200
    ''' characters, it sends that batch to DoWork_RenewMTBMTBQEx and starts a new list. The
    ''' remainder is sent after the loop.
    ''' </summary>
    Private Function DoWork_RenewMTBMTBQ() As Boolean

        Dim sSQL As New Text.StringBuilder
        For Each sGUID_Daten As String In Me.GUID_Daten
            ' A confirmed cancel rolls back through StopWork(False). Answering No clears the flag
            ' so the dialog does not reappear for the next item.
            If _Progress.IsCancelClicked Then
                If Not (MessageBox.Show("Möchten Sie die Konvertierung wirklich abbrechen?",
                                        Me.Application.Version.AppTitle,
                                        MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then

                    _Progress.IsCancelClicked = False
                    Continue For
                End If
                Me.StopWork(False)
                Return False
            End If

            ' Blank entries produce no SQL but still advance the bar, so the bar can reach
            ' MaxValue, which counts them.
            If sGUID_Daten.Trim = "" Then
                _Progress?.PerformStep()
            Else

                If sSQL.ToString = "" Then
                    sSQL.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten.Trim, Me.Application.Database.OLEDBConnection, ",", True))
                Else
                    sSQL.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten.Trim, Me.Application.Database.OLEDBConnection, ",", True))
                End If

                ' The batch is sent as soon as the joined text exceeds 3200 characters, so one
                ' SELECT never carries much more than that one GUID beyond the limit. The return
                ' value of these mid-loop calls is not checked.
                If sSQL.ToString.Length > 3200 Then

                    Me.DoWork_RenewMTBMTBQEx("SELECT xWGS84,yWGS84,MTB,MTBQ,ID_Daten FROM tblDaten WHERE GUID_Daten IN (" &
                                             sSQL.ToString & ")")
                    sSQL.Clear()

                End If

            End If
        Next

        ' Only the result of this last batch decides between rollback and commit for the whole
        ' run.
        If Not DoWork_RenewMTBMTBQEx("SELECT xWGS84,yWGS84,MTB,MTBQ,ID_Daten FROM tblDaten WHERE GUID_Daten IN (" &
                              sSQL.ToString & ")") Then

            Me.StopWork(False)
            Return False
        End If

        sSQL.Clear()

        Me.StopWork(True)
        Return True

    End Function

    ''' <summary>
    ''' Loads the coordinates and the stored MTB/MTBQ for one batch of GUIDs inside the current
    ''' transaction. For each row it recomputes the TK25 sheet and quadrant from the WGS84 point and
    ''' updates the row only when either value differs. Returns False only on a confirmed cancel; it
    ''' does not call StopWork itself.
    ''' </summary>
    Private Function DoWork_RenewMTBMTBQEx(sSQL As String) As Boolean

        Dim dsDaten As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection,
                                                                             sSQL,
                                                                             Me.Application.Database.CommandTimeOut,
                                                                             False,
                                                                             Me.Application.Database.OLEDBTransaction)

        For Each oDataRow As DataRow In dsDaten.Tables(0).Rows
            If _Progress.IsCancelClicked Then
                If Not (MessageBox.Show("Möchten Sie die Konvertierung wirklich abbrechen?",
                                        Me.Application.Version.AppTitle,
                                        MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then

                    _Progress.IsCancelClicked = False
                    Continue For
                End If
                Return False
            End If

            ' Rows whose x and y are both 0 or null have no usable point and are left as they are,
            ' but they still advance the progress bar below.
            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("xWGS84"), 0) <> 0 Or NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("yWGS84"), 0) <> 0 Then

                Dim oFundpunkt As New clsFundpunkt
                ' 4326 is the EPSG code for WGS 84, matching the xWGS84/yWGS84 columns the point
                ' is built from.
                oFundpunkt.SetNewFundpunkt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("xWGS84"), 0),
                                           NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("yWGS84"), 0), 4326)

                ' The two comparisons are joined with Or, so the row is rewritten when either the
                ' sheet or the quadrant changed. Rows that already match keep their Date_Changed.
                If Not oFundpunkt.TK25Raster = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("MTB"), 0) Or
                    Not oFundpunkt.TK25Quadrant = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("MTBQ"), 0) Then

                    ' Writes the recomputed sheet and quadrant and stamps Date_Changed with the
                    ' current time, addressing the row by its numeric ID_Daten rather than by its
                    ' GUID.
                    Dim sUpdate As String = "UPDATE tblDaten SET MTB=" & oFundpunkt.TK25Raster &
                                                                 ",MTBQ=" & oFundpunkt.TK25Quadrant &
                                                      ",Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, Me.Application.Database.OLEDBConnection) &
                                                      " WHERE ID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("ID_Daten"), 0)

                    Me.Application.NetObjects.Access.Execute(Me.Application.Database.OLEDBConnection,
                                                             sUpdate,
                                                             Me.Application.Database.CommandTimeOut,
                                                             Me.Application.Database.OLEDBTransaction)
                End If

            End If

            ' One step per fetched row. Together with the steps for blank GUIDs, this drives the
            ' bar toward the GUID count.
            _Progress?.PerformStep()

        Next

        Return True

    End Function

    ''' <summary>
    ''' For each fetched row with ID_AddIn 14, it derives new place name, tolerance, place GUID,
    ''' coordinates and direction vector from the UpdateDataBirdBaseReferecePlaces settings. It
    ''' builds a SET list of only the changed columns, logs each change when logging is enabled, and
    ''' runs one UPDATE per row. Rows that were updated are then flagged in tblDatenZusatz. Returns
    ''' False only on a confirmed cancel.
    ''' </summary>
    Private Function DoWork_UpdateBirdBaseReferecePlacesUpdate(oDataset As DataSet) As Boolean

        Dim cGUID_Daten_Changed As New Collections.Generic.List(Of String)
        Dim sUpdate As New Text.StringBuilder

        For Each oDataRow As DataRow In oDataset.Tables(0).Rows

            If _Progress.IsCancelClicked Then
                If Not (MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?",
                                        Me.Application.Version.AppTitle,
                                        MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then

                    _Progress.IsCancelClicked = False
                    Continue For
                End If
                Return False
            End If

            ' Only rows with ID_AddIn 14 are processed. All other rows are skipped before the
            ' progress step at the end of the loop, so they do not advance the bar.
            Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("ID_AddIn"), 0)
                Case 14
                Case Else
                    Continue For
            End Select

            Dim sGUID_Daten As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("GUID_Daten"), "").ToString()
            Dim sOrtsbezeichnung As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("Ortsbezeichnung"), "")
            Dim sGUID_Ort As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("GUID_Ort"), "").ToString()
            Dim iID_Toleranz As Integer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("ID_Toleranz"), 0)

            ' The value is turned into text with any dot replaced by a comma before CDbl_DE parses
            ' it. For example, a value rendered "51.25" becomes "51,25".
            Dim xWGS84 As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("xWGS84"), 0).ToString().Replace(".", ","))
            Dim yWGS84 As Double = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("yWGS84"), 0).ToString().Replace(".", ","))
            Dim iVector_Grad As Integer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("Vector_Grad"), 0)
            Dim iVector_Meter As Integer = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oDataRow("Vector_Meter"), 0)

            ' Every "New" variable starts as a copy of the stored value, so any field the chosen
            ' mode leaves alone compares equal below and stays out of the UPDATE.
            Dim sOrtsbezeichnungNew As String = sOrtsbezeichnung
            Dim sGUID_OrtNew As String = sGUID_Ort
            Dim iID_ToleranzNew As Integer = iID_Toleranz
            Dim dXWGS84New As Double = xWGS84
            Dim dyWGS84New As Double = yWGS84
            Dim iVectorGradNew As Integer = iVector_Grad
            Dim iVectorMeterNew As Integer = iVector_Meter

            If Me.UpdateDataBirdBaseReferecePlaces.UseNewOrtsbezeichnung Then sOrtsbezeichnungNew = Me.UpdateDataBirdBaseReferecePlaces.Ortsbezeichnung
            If Me.UpdateDataBirdBaseReferecePlaces.UseNewToleranz Then iID_ToleranzNew = Me.UpdateDataBirdBaseReferecePlaces.ID_Toleranz

            ' The mode decides how the point moves with the new place. NewGUIDOrt takes the
            ' place's own coordinates and zeroes the vector. The direction-correction mode takes
            ' coordinates and vector from the update settings. PreserveCoords keeps the point and
            ' recomputes the vector from the new place. PreserveVector keeps the vector and
            ' recomputes the point. Any other mode leaves GUID, coordinates and vector unchanged.
            Select Case Me.UpdateDataBirdBaseReferecePlaces.UpdateMode

                Case clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrt
                    sGUID_OrtNew = Me.UpdateDataBirdBaseReferecePlaces.GUID_Ort
                    dXWGS84New = Me.UpdateDataBirdBaseReferecePlaces.Ort.xWGS84
                    dyWGS84New = Me.UpdateDataBirdBaseReferecePlaces.Ort.yWGS84
                    iVectorGradNew = 0
                    iVectorMeterNew = 0

                Case clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrtNewDirectionCorrectur
                    sGUID_OrtNew = Me.UpdateDataBirdBaseReferecePlaces.GUID_Ort
                    dXWGS84New = Me.UpdateDataBirdBaseReferecePlaces.xWGS84
                    dyWGS84New = Me.UpdateDataBirdBaseReferecePlaces.yWGS84
                    iVectorGradNew = Me.UpdateDataBirdBaseReferecePlaces.Vector_Grad
                    iVectorMeterNew = Me.UpdateDataBirdBaseReferecePlaces.Vector_Meter

                Case clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrtPreserveCoords
                    sGUID_OrtNew = Me.UpdateDataBirdBaseReferecePlaces.GUID_Ort

                    ' The distance is measured from the new place to the record's unchanged
                    ' coordinates and stored as an Integer, so fractional metres are rounded by
                    ' the conversion.
                    iVectorMeterNew = Me.Application.NetObjects.GISFunctions.GetLengthFromWGS84(Me.UpdateDataBirdBaseReferecePlaces.Ort.xWGS84,
                                                                                                Me.UpdateDataBirdBaseReferecePlaces.Ort.yWGS84,
                                                                                                dXWGS84New,
                                                                                                dyWGS84New)

                    ' Distances of 1 metre or less count as no offset: the length is set to 0 and
                    ' the angle is not recomputed, so it keeps its previous value. A 40 m offset
                    ' gets both a new length and a new angle.
                    If iVectorMeterNew > 1 Then
                        iVectorGradNew = Me.Application.NetObjects.GISFunctions.GetAngle(Me.UpdateDataBirdBaseReferecePlaces.Ort.xWGS84,
                                                                                         Me.UpdateDataBirdBaseReferecePlaces.Ort.yWGS84,
                                                                                         dXWGS84New,
                                                                                         dyWGS84New)

                    Else
                        iVectorMeterNew = 0
                    End If

                Case clsEnums.eBirdBaseUpdateReferencePlaceUpdateMode.NewGUIDOrtPreserveVector
                    sGUID_OrtNew = Me.UpdateDataBirdBaseReferecePlaces.GUID_Ort
                    ' Projects the record's existing angle and distance from the new place's
                    ' coordinates, so the record keeps the same offset relative to its new place.
                    Dim oCoordinate = Me.Application.NetObjects.GISFunctions.GetVectorPoint(
                                        Me.UpdateDataBirdBaseReferecePlaces.Ort.xWGS84,
                                        Me.UpdateDataBirdBaseReferecePlaces.Ort.yWGS84,
                                        iVectorGradNew,
                                        iVectorMeterNew)

                    ' If no point comes back, the stored coordinates stay, and only the GUID_Ort
                    ' change is written for this part.
                    If Not oCoordinate Is Nothing Then
                        dXWGS84New = oCoordinate.X
                        dyWGS84New = oCoordinate.Y
                    End If

            End Select

            ' Both the SET list and the pending change log are reset per row, so entries from the
            ' previous row are neither written nor logged again.
            sUpdate.Clear()
            Me.Application.NetObjects.DatenLog.ClearLogs(clsDatenLog.eLogTable.tblDaten)

            'Ortsbezeichnung:
            'Unterschiede?
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(sOrtsbezeichnung, sOrtsbezeichnungNew) Then

                ' Each changed column prepends a comma only when something is already in the list,
                ' giving "a=1,b=2" without a leading or trailing comma.
                If sUpdate.Length > 0 Then sUpdate.Append(",")

                sUpdate.Append("Ortsbezeichnung=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(sOrtsbezeichnungNew, True, False,,,, False, False))

                If Me.Application.Optionen.Options.IsLogForDaten = True Then
                    Me.Application.NetObjects.DatenLog.AddLog(sGUID_Daten,
                                                        clsDatenLog.eLogTable.tblDaten,
                                                        "Ortsbezeichnung",
                                                        sOrtsbezeichnung,
                                                        sOrtsbezeichnungNew)
                End If

            End If

            'ID_Toleranz
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(iID_Toleranz, iID_ToleranzNew) Then

                If sUpdate.Length > 0 Then sUpdate.Append(",")

                sUpdate.Append("ID_Toleranz=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(iID_ToleranzNew, False, True,,,, False, False))

                If Me.Application.Optionen.Options.IsLogForDaten = True Then
                    Me.Application.NetObjects.DatenLog.AddLog(sGUID_Daten,
                                                        clsDatenLog.eLogTable.tblDaten,
                                                        "ID_Toleranz",
                                                        iID_Toleranz,
                                                        iID_ToleranzNew)

                    ' Besides the raw IDs, a second entry logs the readable tolerance texts looked
                    ' up in German from MemoryData for the old and new ID.
                    Me.Application.NetObjects.DatenLog.AddLog(sGUID_Daten,
                                                        clsDatenLog.eLogTable.tblDaten,
                                                        "Toleranz",
                                                        Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz,
                                                                                        iID_Toleranz,
                                                                                        clsEnums.eSprache.German),
                                                        Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Toleranz,
                                                                                        iID_ToleranzNew,
                                                                                        clsEnums.eSprache.German))
                End If

            End If

            'GUID_Ort
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(sGUID_Ort, sGUID_OrtNew) Then

                If sUpdate.Length > 0 Then sUpdate.Append(",")

                sUpdate.Append("GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_OrtNew, Me.Application.Database.OLEDBConnection, ",", True))

                If Me.Application.Optionen.Options.IsLogForDaten = True Then
                    Me.Application.NetObjects.DatenLog.AddLog(sGUID_Daten,
                                                clsDatenLog.eLogTable.tblDaten,
                                                "GUID_Ort",
                                                sGUID_Ort,
                                                sGUID_OrtNew)

                    ' Likewise logs the readable place names for the old and new GUID_Ort next to
                    ' the raw GUIDs.
                    Me.Application.NetObjects.DatenLog.AddLog(sGUID_Daten,
                                                        clsDatenLog.eLogTable.tblDaten,
                                                        "Ortszuordnung",
                                                        Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Ort,
                                                                                        sGUID_Ort,
                                                                                        clsEnums.eSprache.German),
                                                        Me.Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Ort,
                                                                                        sGUID_OrtNew,
                                                                                        clsEnums.eSprache.German))
                End If

            End If

            'xWGS84,yWGS84
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(xWGS84, dXWGS84New) Then
                If sUpdate.Length > 0 Then sUpdate.Append(",")

                ' The culture-formatted number has any comma replaced by a dot so the SQL literal
                ' uses a dot decimal. For example, 13,5 becomes 13.5.
                sUpdate.Append("xWGS84=" & dXWGS84New.ToString.Replace(",", "."))

                If Me.Application.Optionen.Options.IsLogForDaten = True Then

                    Me.Application.NetObjects.DatenLog.AddLog(sGUID_Daten,
                                                clsDatenLog.eLogTable.tblDaten,
                                                "xWGS84",
                                                xWGS84.ToString.Replace(".", ","),
                                                dXWGS84New.ToString.Replace(",", "."))

                End If

            End If

            If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(yWGS84, dyWGS84New) Then
                If sUpdate.Length > 0 Then sUpdate.Append(",")

                sUpdate.Append("yWGS84=" & dyWGS84New.ToString.Replace(",", "."))

                If Me.Application.Optionen.Options.IsLogForDaten = True Then

                    Me.Application.NetObjects.DatenLog.AddLog(sGUID_Daten,
                                                clsDatenLog.eLogTable.tblDaten,
                                                "yWGS84",
                                                yWGS84.ToString.Replace(".", ","),
                                                dyWGS84New.ToString.Replace(",", "."))

                End If

            End If

            'Vector_Grad:
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(iVector_Grad, iVectorGradNew) Then

                If sUpdate.Length > 0 Then sUpdate.Append(",")

                sUpdate.Append("Vector_Grad=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(iVectorGradNew, False, True,,,, False, False))

                If Me.Application.Optionen.Options.IsLogForDaten = True Then
                    Me.Application.NetObjects.DatenLog.AddLog(sGUID_Daten,
                                                        clsDatenLog.eLogTable.tblDaten,
                                                        "Vector_Grad",
                                                        iVector_Grad,
                                                        iVectorGradNew)

                End If

            End If

            'Vector_Meter:
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.Is_Equal(iVector_Meter, iVectorMeterNew) Then

                If sUpdate.Length > 0 Then sUpdate.Append(",")

                sUpdate.Append("Vector_Meter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(iVectorMeterNew, False, True,,,, False, False))

                If Me.Application.Optionen.Options.IsLogForDaten = True Then
                    Me.Application.NetObjects.DatenLog.AddLog(sGUID_Daten,
                                                        clsDatenLog.eLogTable.tblDaten,
                                                        "Vector_Meter",
                                                        iVector_Meter,
                                                        iVectorMeterNew)

                End If

            End If

            ' Rows where nothing differs produce no UPDATE, so their Date_Changed is left
            ' untouched.
            If sUpdate.Length > 0 Then

                Dim sSQL As String = "UPDATE tblDaten SET Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, Me.Application.Database.OLEDBConnection, True) &
                                                    "," & sUpdate.ToString() &
                                     " WHERE GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, Me.Application.Database.OLEDBConnection, ",", True)

                ' The GUID is recorded and the collected log entries are stored only when the
                ' UPDATE reports affected rows. Otherwise the entries are dropped by the next
                ' row's ClearLogs.
                If Me.Application.Database.Execute(sSQL) > 0 Then
                    Call cGUID_Daten_Changed.Add(sGUID_Daten)
                    Me.Application.NetObjects.DatenLog.Store(clsDatenLog.eLogTable.tblDaten)
                End If

            End If

            _Progress?.PerformStep()

        Next

        sUpdate.Clear()

        ' Update all records of the changed data whether the BirdBase data is correct recalculated!
        For i As Integer = 0 To cGUID_Daten_Changed.Count - 1
            If cGUID_Daten_Changed(i).Trim = "" Then
                Continue For
            End If

            If sUpdate.ToString = "" Then
                sUpdate.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(cGUID_Daten_Changed(i).Trim, Me.Application.Database.OLEDBConnection, ",", True))
            Else
                sUpdate.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(cGUID_Daten_Changed(i).Trim, Me.Application.Database.OLEDBConnection, ",", True))
            End If

            If sUpdate.ToString.Length > Application.Database.MaxQueryLength Or i = cGUID_Daten_Changed.Count - 1 Then
                Dim sSQL As String = "UPDATE tblDatenZusatz SET Flag_DataValid=0 WHERE GUID_Daten IN (" & sUpdate.ToString() & ")"
                Me.Application.Database.Execute(sSQL)
                sUpdate.Clear()
                Continue For
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Builds the SELECT prefix once, then walks GUID_Daten, collecting formatted GUIDs into an IN
    ''' list. Each time the list passes MaxQueryLength, or the last entry is reached, it loads that
    ''' batch and hands it to DoWork_UpdateBirdBaseReferecePlacesUpdate. A False result rolls back
    ''' and stops; otherwise the run commits. An empty GUID list runs no query and commits.
    ''' </summary>
    Private Function DoWork_UpdateBirdBaseReferecePlaces() As Boolean

        Dim oDataset As DataSet

        Dim sIn As New Text.StringBuilder
        Dim sSQL As New Text.StringBuilder

        sSQL.Append("SELECT GUID_Daten AS GUID_Daten, Ortsbezeichnung AS Ortsbezeichnung, ID_Toleranz AS ID_Toleranz, GUID_Ort AS GUID_Ort, ")
        sSQL.Append("xWGS84 AS xWGS84, yWGS84 AS yWGS84, Vector_Grad AS Vector_Grad, Vector_Meter AS Vector_Meter, ID_AddIn AS ID_AddIn ")
        sSQL.Append("FROM tblDaten WHERE GUID_Daten IN ")

        For i As Integer = 0 To Me.GUID_Daten.Count - 1
            If Me.GUID_Daten(i).Trim = "" Then Continue For

            If sIn.ToString = "" Then
                sIn.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Me.GUID_Daten(i).Trim, Me.Application.Database.OLEDBConnection, ",", True))
            Else
                sIn.Append("," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Me.GUID_Daten(i).Trim, Me.Application.Database.OLEDBConnection, ",", True))
            End If

            ' Because of the "i = Count - 1" check, a list shorter than MaxQueryLength is still
            ' sent once, at the last entry.
            If sIn.ToString.Length > Application.Database.MaxQueryLength Or i = Me.GUID_Daten.Count - 1 Then

                Dim sSQLDaten As String = sSQL.ToString() & "(" & sIn.ToString & ")"
                oDataset = Me.Application.Database.GetDataset(sSQLDaten)

                If Not Me.DoWork_UpdateBirdBaseReferecePlacesUpdate(oDataset) Then
                    Me.StopWork(False)
                    Return False
                End If

                sIn.Clear()

            End If

        Next

        Me.StopWork(True)

        Return True

    End Function

    ''' <summary>
    ''' For each GUID it loads the observation. If the observation has no place, it finds or creates
    ''' one through GetGUID_Ort and stores the assignment. Observations that share the same name,
    ''' coordinates, MTB and Raster end up sharing one place within this run. A confirmed cancel
    ''' rolls back; otherwise the run commits.
    ''' </summary>
    Private Function DoWork_ConvertToSavedPlaces() As Boolean

        ' Resets both caches so that place lookups only match places created earlier in this same
        ' run.
        _HashTable_Orte = New Hashtable
        _HashTable_Details = New Hashtable

        For Each sGUID_Daten As String In Me.GUID_Daten

            If _Progress.IsCancelClicked Then
                If Not (MessageBox.Show("Möchten Sie die Konvertierung wirklich abbrechen?",
                                        Me.Application.Version.AppTitle,
                                        MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then

                    _Progress.IsCancelClicked = False
                    Continue For
                End If
                Me.StopWork(False)
                Return False
            End If

            Dim oBeobachtung As New clsBeobachtung(Me.Application, sGUID_Daten)

            ' Observations that already have a place are skipped before the progress step, so they
            ' do not advance the bar.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(oBeobachtung.GUID_Ort) Then
                'Ort vorhanden; keine Aktion!
                Continue For
            Else

                ' Entries of this AddIn type never get a place assigned.
                ' set aside: no AddIn type 'Bearbeitungsvorgang' is declared anywhere (eAddInType has none)
                ' Select Case oBeobachtung.ID_AddIn
                ' Case eAddIn.Bearbeitungsvorgang
                ' Continue For

                ' End Select

                'Ort nicht vorhanden; suchen anlegen:
                Dim sGUID_Ort As String = GetGUID_Ort(oBeobachtung)
                ' An empty result means GetGUID_Ort found nothing to build a place from, or the
                ' new place could not be stored; in that case the observation is left without a
                ' place.
                If sGUID_Ort.Trim <> "" Then
                    oBeobachtung.Set_GUID_Ort(sGUID_Ort, False)
                    oBeobachtung.Store()
                End If

                _Progress?.PerformStep()

            End If

        Next

        Me.StopWork(True)
        Return True

    End Function

    ''' <summary>
    ''' Returns the GUID of a place for the observation, reusing one cached in this run when the
    ''' name and location key match, otherwise creating and storing a new place. Returns "" when the
    ''' observation has no location (MTB, x and y all 0), has a blank name, or the new place fails
    ''' to store.
    ''' </summary>
    Private Function GetGUID_Ort(oBeobachtung As clsBeobachtung) As String

        'Diese Funktion sucht bzw. Legt einen Ort entsprechend eine Beobachtung an und gibt anschliessend die GUID_Ort zurück:
        Dim oOrt As clsOrt
        Dim sGUID_Ort As String
        Dim sKey As String, sDetailKey As String

        If oBeobachtung.MTB = 0 And oBeobachtung.xWGS84 = 0 And oBeobachtung.yWGS84 = 0 Then Return ""

        If oBeobachtung.Ortsbezeichnung.Trim() = "" Then Return ""

        ' Formats coordinates to six decimals with the current culture's separator. For example, x
        ' 13.5, y 52.25, MTB 3546, Raster 2 give "13.500000|52.250000|3546|2" where the dot is the
        ' decimal separator.
        Dim sOrtsbezeichnung As String = Format(oBeobachtung.xWGS84, "0.000000").Trim & "|" &
                                            Format(oBeobachtung.yWGS84, "0.000000").Trim & "|" &
                                            oBeobachtung.MTB.ToString & "|" &
                                            oBeobachtung.Raster.ToString

        ' The key is uppercased, so names that differ only in case share one place. For example,
        ' "Teich" with the values above becomes "TEICH|13.500000|52.250000|3546|2".
        sKey = (oBeobachtung.Ortsbezeichnung.Trim() & "|" & sOrtsbezeichnung).ToUpper().Trim()
        sDetailKey = (oBeobachtung.Region.Trim() & "|" & oBeobachtung.Biotop.Trim() & "|" & oBeobachtung.Hoehe.ToString.Trim()).ToUpper().Trim()

        ' On a cache hit the cached GUID is returned even if refreshing the details fails. The
        ' place is only reloaded when the stored detail key differs from this observation's.
        If _HashTable_Orte.ContainsKey(sKey) Then
            'Ort wurde bereits eingetragen; Details überprüfen:
            sGUID_Ort = _HashTable_Orte.Item(sKey)
            If _HashTable_Details.Item(sGUID_Ort) <> sDetailKey Then

                'Werte ungleich; Details ergänzen:
                oOrt = New clsOrt(Me.Application, sGUID_Ort, False)
                With oOrt
                    ' Details are merged so that the longer text wins. For example, a Biotop
                    ' "Wald" is replaced by "Mischwald", but never by a shorter or equal-length
                    ' value.
                    If .Biotop.Trim.Length < oBeobachtung.Biotop.Trim.Length Then .Biotop = oBeobachtung.Biotop.Trim
                    If .Region.Trim.Length < oBeobachtung.Region.Trim.Length Then .Region = oBeobachtung.Region.Trim

                    ' A missing height is filled from the observation. An existing one is replaced
                    ' only when the observation's height has a longer text form.
                    If .Hoehe Is Nothing Then
                        .Hoehe = oBeobachtung.Hoehe
                    ElseIf Not oBeobachtung.Hoehe Is Nothing Then
                        If .Hoehe.ToString().Trim().Length < oBeobachtung.Hoehe.ToString().Trim().Length Then
                            .Hoehe = oBeobachtung.Hoehe
                        End If
                    End If

                    If .Store() Then
                        ' Hashtable.Add throws on an existing key, so the old entry is removed
                        ' first. Remove on a missing key does nothing.
                        _HashTable_Details.Remove(sGUID_Ort)
                        _HashTable_Details.Add(sGUID_Ort, sDetailKey)
                    End If

                End With
            End If

            Return sGUID_Ort
        Else
            'Ort anlegen:
            oOrt = New clsOrt(Me.Application, "", False)
            With oOrt
                .Ortsbezeichnung = oBeobachtung.Ortsbezeichnung

                If Not oBeobachtung.xWGS84 = 0 Or Not oBeobachtung.yWGS84 = 0 Then
                    .SetNewOrtWGS84(oBeobachtung.xWGS84, oBeobachtung.yWGS84, CType(oBeobachtung.ID_Toleranz, clsEnums.eToleranz))
                ElseIf oBeobachtung.Raster > 0 Then
                    .SetNewOrtTK25(oBeobachtung.MTB, oBeobachtung.Raster)
                    If (oBeobachtung.ID_Toleranz > 0) Then
                        .ID_Toleranz = oBeobachtung.ID_Toleranz
                    End If
                Else
                    .SetNewOrtTK25(oBeobachtung.MTB, 0)
                    If (oBeobachtung.ID_Toleranz > 0) Then
                        .ID_Toleranz = oBeobachtung.ID_Toleranz
                    End If
                End If

                .Biotop = oBeobachtung.Biotop.Trim
                .Region = oBeobachtung.Region.Trim
                .Hoehe = oBeobachtung.Hoehe

                If .Store() Then
                    ' The GUID is cached in the standard form from FormatGUID_Std, so the value
                    ' returned and stored in both caches has one consistent format.
                    sGUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(.GUID_Ort)
                    ' Adding cannot collide here, because this branch runs only when ContainsKey
                    ' returned False for sKey.
                    _HashTable_Orte.Add(sKey, sGUID_Ort)
                    _HashTable_Details.Remove(sGUID_Ort)
                    _HashTable_Details.Add(sGUID_Ort, sDetailKey)

                    Return sGUID_Ort
                Else
                    Return ""
                End If

            End With

        End If


    End Function

#End Region 'Functions

End Class
