' Runs a data check over either the internal database or a file source, then turns the collected
' errors into two result tables. Do_CheckData clears the shared state (_Errors, _ValidValues and
' both result tables) and builds the list of tables to work on. It then shows a progress window
' with a master bar, loads the data and runs the check steps in a fixed order, reading _WorkState
' after each step to detect cancellation. When it finishes, cancels or fails to load, the progress
' window and _Dataset are disposed and the busy state is ended. AddGUIDsToGUIDCollection fills the
' per-table GUID collections and is one of the places where a cancel request turns _WorkState into
' NoWork.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NetTopologySuite.Geometries
Imports DocumentFormat.OpenXml.Spreadsheet
Imports System.Runtime.Remoting

Partial Public Class clsCheck_MBCS

    ''' <summary>
    ''' Returns True only when every step, including building both result tables, has run to the
    ''' end. It returns False when a check is already running, when LoadData fails, or when the run
    ''' is cancelled. The steps pass their results through class fields, so their order below
    ''' matters.
    ''' </summary>
    Public Function Do_CheckData() As Boolean

        ' A second call while a check is running returns False here. The state is set back to
        ' NoWork by cancel handling, as in AddGUIDsToGUIDCollection, and after a completed check.
        If _WorkState <> clsEnums.eExportState.NoWork Then Return False

        Application.BusyStart("CheckDataBase")

        ' The state stays InProgress until the last lines of this method, or until a cancel sets
        ' it to NoWork, which the checks after each step react to.
        _WorkState = clsEnums.eExportState.InProgress

        ' Results of an earlier run are dropped here so two runs never mix; the result tables are
        ' rebuilt only at the very end.
        _Errors.Clear()
        _ValidValues.Clear()

        _ErrorsTable?.Dispose()
        _ErrorsTable = Nothing

        _ErrorsTableJoined?.Dispose()
        _ErrorsTableJoined = Nothing

        ' Datum is set again after loading and updating, so its final value is the time just
        ' before Do_CheckBeobachtungen starts.
        _CheckData.Datum = Now
        _CheckData.DataSourceMode = Me.Datasource_DataSourceMode
        _CheckData.IsCheckInternDataBase = Me.IsCheckInternDataBase
        _CheckData.QueryString = Me.QueryString

        ' These ten tables are worked on in every run.
        _WorkTables = New List(Of clsTables.eTables)

        _WorkTables.Add(clsTables.eTables.tblDaten)
        _WorkTables.Add(clsTables.eTables.tblAufnahme)
        _WorkTables.Add(clsTables.eTables.tblTrash)
        _WorkTables.Add(clsTables.eTables.tblFFHBewertung)
        _WorkTables.Add(clsTables.eTables.tblFFHLRTBewertung)
        _WorkTables.Add(clsTables.eTables.tblBeobachter)
        _WorkTables.Add(clsTables.eTables.tblSammlung)
        _WorkTables.Add(clsTables.eTables.tblHerkunft)
        _WorkTables.Add(clsTables.eTables.tblRegionen)
        _WorkTables.Add(clsTables.eTables.tblGeometrie)

        ' Eleven more tables are added only when updated items are checked and the source is not
        ' the internal database.
        If Check_UpdatedItems = True Then

            If IsCheckInternDataBase = False Then

                _WorkTables.Add(clsTables.eTables.tblArten)

                _WorkTables.Add(clsTables.eTables.tblAtlas)
                _WorkTables.Add(clsTables.eTables.tblLiteratur)

                _WorkTables.Add(clsTables.eTables.tblFFHLRT)

                _WorkTables.Add(clsTables.eTables.tblUserRefList)
                _WorkTables.Add(clsTables.eTables.tblLiteraturMapping)
                _WorkTables.Add(clsTables.eTables.tblUser)
                _WorkTables.Add(clsTables.eTables.tblUserFields)
                _WorkTables.Add(clsTables.eTables.tblUserSettings)

                _WorkTables.Add(clsTables.eTables.tblArtenDetails)

                _WorkTables.Add(clsTables.eTables.tblBiotop)

            End If

        End If

        ' The master bar runs from 0 to 7, matching the seven PerformStepMaster calls in this
        ' method.
        _Progress = New Standard.Components.Forms.frmProgress(False)

        With _Progress
            .IsShowPercent = False
            .AllowCancel = True

            .Title = Application.Version.AppTitle

            .MinValue = 0
            .MaxValue = 100
            .Value = 0
            .Increment = 1

            .InfoText = "Datenprüfung wird vorbereitet"

            .IsWithMaster = True
            .MinValueMaster = 0
            .MaxValueMaster = 7
            .IncrementMaster = 1
            .ValueMaster = 0

            .FooterText = ""
            .IsShowFooterText = True

        End With

        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Application.DoEvents()

        ' For the internal database or an already existing file, the window is shown before
        ' loading. For a file source that did not exist beforehand, it is shown after LoadData
        ' returns (see below).
        If IsCheckInternDataBase = True Then
            _Progress.Show(Application.System.MainWindow)
            _Progress.Refresh()
        Else
            If System.IO.File.Exists(FileName) = True Then
                _Progress.Show(Application.System.MainWindow)
                _Progress.Refresh()
            End If
        End If

        ' Fills _IDs_Art_Stoerungsempfindlich for the current Bundesland before any check step
        ' runs.
        Set_IDs_Art_Stoerungsempfindlich()

        ' A failed load gets the same cleanup as Do_CheckData_Cancelled and returns False.
        If LoadData() = False Then
            _Progress?.CloseProgress()
            _Progress?.Dispose()
            _Progress = Nothing

            _Dataset?.Dispose()
            _Dataset = Nothing

            Application.BusyEnd("CheckDataBase")

            Return False
        End If

        If IsCheckInternDataBase = False Then
            If System.IO.File.Exists(FileName) = False Then
                _Progress.Show(Application.System.MainWindow)
                _Progress.Refresh()
            End If
        End If

        PerformStepMaster()

        Do_UpdateBeobachtungen()

        PerformStepMaster()
        ' NoWork at this point means a step handled a cancel request, as AddGUIDsToGUIDCollection
        ' does; the run stops without building result tables.
        If _WorkState = clsEnums.eExportState.NoWork Then Return Do_CheckData_Cancelled()

        ' Reset first so a geometry from an earlier run is never reused when the location check is
        ' off.
        _Bundesland_Geom = Nothing
        If Check_LocationInBundesland = True Then

            Dim oBundesland As New clsBundesland(Application.System.Bundesland)

            _Bundesland_Geom = oBundesland.Geometry
            _Bundesland_PROJ4 = oBundesland.GeometryPROJ4

            ' The Bundesland geometry is projected into the Proj4_25832 system, and the stored
            ' PROJ4 string is updated to match, so later location checks compare geometries in one
            ' system.
            Application.NetObjects.Projection.ProjectGeometry(_Bundesland_Geom, _Bundesland_PROJ4, clsCoordinateSystems.Proj4_25832)
            _Bundesland_PROJ4 = clsCoordinateSystems.Proj4_25832

        End If

        ' Only the three listed DBMS values set a name; for any other value, DataBaseName keeps
        ' its previous content.
        If IsCheckInternDataBase = True Then
            Select Case Application.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    _CheckData.DataBaseName = "PostgreSQL: " & Application.Database.DataBaseNameWithInstanceWithoutPort
                Case Standard.BaseClasses.Enums.eDBMS.eOracle
                    _CheckData.DataBaseName = "Oracle: " & Application.Database.DataBaseNameWithInstanceWithoutPort
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    _CheckData.DataBaseName = "SQL-Server: " & Application.Database.DataBaseNameWithInstanceWithoutPort
            End Select
        Else
            _CheckData.DataBaseName = Me.FileName
        End If

        _CheckData.Datum = Now

        Do_CheckBeobachtungen()

        PerformStepMaster()
        If _WorkState = clsEnums.eExportState.NoWork Then Return Do_CheckData_Cancelled()

        Do_CheckOrte()

        PerformStepMaster()
        If _WorkState = clsEnums.eExportState.NoWork Then Return Do_CheckData_Cancelled()

        Do_CheckUpdateItems()

        PerformStepMaster()
        If _WorkState = clsEnums.eExportState.NoWork Then Return Do_CheckData_Cancelled()

        Do_CheckFiles()

        PerformStepMaster()
        If _WorkState = clsEnums.eExportState.NoWork Then Return Do_CheckData_Cancelled()

        Do_CheckCompareDB()

        PerformStepMaster()
        If _WorkState = clsEnums.eExportState.NoWork Then Return Do_CheckData_Cancelled()

        ' Both tables are built from Errors only after all steps have run; the cancel check still
        ' follows each of them.
        Call SetErrorsTable()
        If _WorkState = clsEnums.eExportState.NoWork Then Return Do_CheckData_Cancelled()

        Call SetJoinedErrorsTable()
        If _WorkState = clsEnums.eExportState.NoWork Then Return Do_CheckData_Cancelled()

        _Progress?.CloseProgress()
        _Progress?.Dispose()
        _Progress = Nothing

        _Dataset?.Dispose()
        _Dataset = Nothing

        Application.BusyEnd("CheckDataBase")

        ' Setting NoWork lets the next call to Do_CheckData pass its first check.
        _WorkState = clsEnums.eExportState.NoWork

        Return True

    End Function

    ''' <summary>
    ''' Leaves _WorkState unchanged; each call site reaches it only after the state is already
    ''' NoWork, so a new check can start afterwards.
    ''' </summary>
    Private Function Do_CheckData_Cancelled() As Boolean

        _Progress?.CloseProgress()
        _Progress?.Dispose()
        _Progress = Nothing

        _Dataset?.Dispose()
        _Dataset = Nothing

        Application.BusyEnd("CheckDataBase")

        Return False

    End Function

    ''' <summary>
    ''' Rebuilds the list of species IDs that have a reference-28 detail with one of the five listed
    ''' values for the current Bundesland.
    ''' </summary>
    Private Sub Set_IDs_Art_Stoerungsempfindlich()

        _IDs_Art_Stoerungsempfindlich.Clear()

        'Datensatz 1543
        'Wert_Long: 347;"störungsempfindl. Art Cat.3: allgemein, strikter Schutz, Habitat-Kriterium erfüllt"; 383;"störungsempfindl. Art Cat.4: HFF: tlw. Lebensraumanspruch im Anhang IV (AS)";345;"störungsempfindl. Art Cat.3 HFF;allg.Schutz;Habitat-Kriterium erfüllt";344;"störungsempfindl. Art Cat.4 HFF;AS;tlw. Lebensraumanspruch";346;"störungsempfindl. Art Cat.3 VSchRL Anhang I und Zugvogelart"

        Dim oDatasetTemp As DataSet = Application.Database.GetDataset("SELECT ID_Art AS ID_Art FROM tblArtenDetails WHERE ID_Referenz=28 AND Wert_Long IN (344,345,346,347,383) AND ID_Bundesland=" & CInt(Application.System.Bundesland))

        For Each oRowTemp As DataRow In oDatasetTemp.Tables(0).Rows
            ' A species can have several matching detail rows, so IDs are kept unique; a null ID
            ' becomes 0 through NZ and is stored once like any other value.
            If _IDs_Art_Stoerungsempfindlich.Contains(CInt(NZ(oRowTemp("ID_Art"), 0))) = True Then Continue For
            _IDs_Art_Stoerungsempfindlich.Add(CInt(NZ(oRowTemp("ID_Art"), 0)))
        Next

        oDatasetTemp?.Dispose()
        oDatasetTemp = Nothing

    End Sub

    ''' <summary>
    ''' Condenses Errors into one row per record, keyed by trimmed, upper-cased table name, key
    ''' field name and key value, so differing case or spacing still joins. Errors counts distinct
    ''' short messages, not raw errors. For example, three errors on one key with short messages
    ''' "A", "B", "A" give Errors = 2 and ErrorMsg "A, B".
    ''' </summary>
    Private Sub SetJoinedErrorsTable()

        Dim orowTmp As DataRow
        Dim sKey As String
        Dim dicUniqueErrMsgShort As New Dictionary(Of String, SortedSet(Of String))
        Dim dicUniqueKorrekturInfos As New Dictionary(Of String, SortedSet(Of String))
        Dim dicGroupData As New Dictionary(Of String, udtCheckItemData)
        Dim udtGroupData As udtCheckItemData
        Dim asTmp As SortedSet(Of String)
        Dim sbTMP_Msg As New System.Text.StringBuilder
        Dim sbTMP_Korr As New System.Text.StringBuilder

        _ErrorsTableJoined?.Dispose()
        _ErrorsTableJoined = Nothing

        _ErrorsTableJoined = New DataTable

        _ErrorsTableJoined.Columns.Add("TableName", Type.GetType("System.String"))
        _ErrorsTableJoined.Columns.Add("KeyFieldName", Type.GetType("System.String"))
        _ErrorsTableJoined.Columns.Add("KeyValue", Type.GetType("System.String"))
        _ErrorsTableJoined.Columns.Add("Errors", Type.GetType("System.Int32"))
        _ErrorsTableJoined.Columns.Add("ErrorMsg", Type.GetType("System.String"))
        _ErrorsTableJoined.Columns.Add("KorrekturInfo", Type.GetType("System.String"))

        ' The columns are created before this check, so callers always get a table with the full
        ' schema, even when it has no rows.
        If Errors.Count = 0 Then Return

        For Each oError As clsCheck_MBCS_Item In Errors
            sKey = oError.TableName.Trim.ToUpper & "." & oError.KeyFieldName.Trim.ToUpper & "." & oError.KeyValue.Trim.ToUpper
            If dicGroupData.ContainsKey(sKey) = False Then
                udtGroupData = New udtCheckItemData
                ' The displayed names and key value come from the first error seen for the key; a
                ' key value that passes IsGUID is shown in FormatGUID_Std form.
                udtGroupData.TableName = oError.TableName.Trim
                udtGroupData.KeyFieldName = oError.KeyFieldName.Trim
                If IsGUID(oError.KeyValue.Trim) = True Then
                    udtGroupData.KeyValue = FormatGUID_Std(oError.KeyValue.Trim)
                Else
                    udtGroupData.KeyValue = oError.KeyValue.Trim
                End If
                dicGroupData.Add(sKey, udtGroupData)
            End If

            If dicUniqueErrMsgShort.ContainsKey(sKey) = False Then
                asTmp = New SortedSet(Of String)
                dicUniqueErrMsgShort.Add(sKey, asTmp)
            End If

            ' A KorrekturInfo is collected only together with a short message that is new for this
            ' key. An info attached to a repeated message is not added.
            If dicUniqueErrMsgShort(sKey).Contains(oError.ErrorMsgShort) = False Then
                dicUniqueErrMsgShort(sKey).Add(oError.ErrorMsgShort)

                If oError.KorrekturInfo.Trim <> "" Then

                    If dicUniqueKorrekturInfos.ContainsKey(sKey) = False Then
                        asTmp = New SortedSet(Of String)
                        dicUniqueKorrekturInfos.Add(sKey, asTmp)
                    End If

                    If dicUniqueKorrekturInfos(sKey).Contains(oError.KorrekturInfo) = True Then Continue For
                    dicUniqueKorrekturInfos(sKey).Add(oError.KorrekturInfo)

                End If
            End If
        Next

        ' Both joined strings list their entries in SortedSet order, separated by ", ".
        ' dicGroupData always holds the key, because it is filled in the same pass as
        ' dicUniqueErrMsgShort.
        For Each oItem As KeyValuePair(Of String, SortedSet(Of String)) In dicUniqueErrMsgShort
            sbTMP_Msg.Clear()
            For Each sNachricht As String In oItem.Value
                If sbTMP_Msg.Length > 0 Then sbTMP_Msg.Append(", ")
                sbTMP_Msg.Append(sNachricht)
            Next

            sbTMP_Korr.Clear()
            If dicUniqueKorrekturInfos.ContainsKey(oItem.Key) = True Then
                For Each sKorr As String In dicUniqueKorrekturInfos(oItem.Key)
                    If sbTMP_Korr.Length > 0 Then sbTMP_Korr.Append(", ")
                    sbTMP_Korr.Append(sKorr)
                Next
            End If

            udtGroupData = dicGroupData(oItem.Key)

            orowTmp = _ErrorsTableJoined.NewRow
            With orowTmp
                .Item("TableName") = udtGroupData.TableName
                .Item("KeyFieldName") = udtGroupData.KeyFieldName
                .Item("KeyValue") = udtGroupData.KeyValue
                .Item("ErrorMsg") = sbTMP_Msg.ToString
                .Item("Errors") = oItem.Value.Count
                .Item("KorrekturInfo") = sbTMP_Korr.ToString
            End With
            _ErrorsTableJoined.Rows.Add(orowTmp)

        Next

    End Sub

    ''' <summary>
    ''' Writes one row per error, in the order of Errors. ID_ErrorType holds the numeric enum value
    ''' and ErrorType holds its description text.
    ''' </summary>
    Private Sub SetErrorsTable()

        Dim orowTmp As DataRow

        _ErrorsTable?.Dispose()
        _ErrorsTable = Nothing

        _ErrorsTable = New DataTable

        _ErrorsTable.Columns.Add("ID_ErrorType", Type.GetType("System.Int32"))
        _ErrorsTable.Columns.Add("ErrorType", Type.GetType("System.String"))
        _ErrorsTable.Columns.Add("TableName", Type.GetType("System.String"))
        _ErrorsTable.Columns.Add("KeyFieldName", Type.GetType("System.String"))
        _ErrorsTable.Columns.Add("KeyValue", Type.GetType("System.String"))
        _ErrorsTable.Columns.Add("ErrorMsg", Type.GetType("System.String"))
        _ErrorsTable.Columns.Add("ErrorFieldName", Type.GetType("System.String"))
        _ErrorsTable.Columns.Add("ErrorFieldValue", Type.GetType("System.String"))
        _ErrorsTable.Columns.Add("CheckGroup", Type.GetType("System.String"))
        _ErrorsTable.Columns.Add("KorrekturInfo", Type.GetType("System.String"))

        ' As in the joined table, an empty Errors list still yields a table with all columns.
        If Errors.Count = 0 Then Return

        For Each oError As clsCheck_MBCS_Item In Errors
            orowTmp = _ErrorsTable.NewRow
            With orowTmp
                .Item("ID_ErrorType") = CInt(oError.Type)
                .Item("ErrorType") = clsEnums.GetEnumDescription(oError.Type)
                .Item("TableName") = oError.TableName
                .Item("KeyFieldName") = oError.KeyFieldName
                .Item("KeyValue") = oError.KeyValue
                .Item("ErrorMsg") = oError.ErrorMsg
                .Item("ErrorFieldName") = oError.ErrorFieldName
                .Item("ErrorFieldValue") = oError.ErrorFieldValue
                .Item("CheckGroup") = oError.CheckGroup
                .Item("KorrekturInfo") = oError.KorrekturInfo
            End With
            _ErrorsTable.Rows.Add(orowTmp)
        Next

    End Sub

    ''' <summary>
    ''' Returns Nothing when _Dataset has no table of that name; otherwise returns a new DataSet
    ''' holding the distinct values of the field.
    ''' </summary>
    Private Function GetGUIDDataset(TableName As String, GUIDFieldName As String) As DataSet


        If _Dataset.Tables.Contains(TableName) = False Then Return Nothing

        Dim odat As New DataSet
        Dim otbl As DataTable

        otbl = Application.NetObjects.Access.GetDistinctValues(_Dataset.Tables(TableName), GUIDFieldName, "")

        ' The fallback table has no rows, so AddGUIDsToGUIDCollection returns at its row-count
        ' check before reading any column.
        If otbl Is Nothing Then
            otbl = New DataTable
            otbl.Columns.Add(New DataColumn With {.ColumnName = "GUIDFieldName", .DataType = Type.GetType("System.Guid")})
        End If

        odat.Tables.Add(otbl)

        Return odat

    End Function

    ''' <summary>
    ''' A Nothing or empty dataset counts as success; only the first table is read. False is
    ''' returned only when the user cancels.
    ''' </summary>
    Private Function AddGUIDsToGUIDCollection(oTable As clsTables.eTables, oDataset As DataSet, sGUID_FieldName As String) As Boolean

        If oDataset Is Nothing Then Return True
        If oDataset.Tables(0).Rows.Count = 0 Then Return True

        ' Progress steps and cancel checks run only for 1000 rows or more; smaller sets are
        ' processed without them.
        Dim bDoEvents As Boolean = oDataset.Tables(0).Rows.Count >= 1000
        Dim sNewGUID As String

        SetProgressValues(oDataset.Tables(0).Rows.Count, 0)

        Dim oGUIDs As clsGUIDCollection = Me(oTable)
        Dim iMinDoEventsSteps As Integer

        If bDoEvents = True AndAlso _Progress IsNot Nothing Then
            iMinDoEventsSteps = _Progress.MinDoEventsSteps
            ' Example: with 60,000 rows the window processes events every 120 steps; with 200,000
            ' rows the value 400 is capped to 300. The previous setting is restored after the
            ' loop.
            _Progress.MinDoEventsSteps = CInt(oDataset.Tables(0).Rows.Count / 500)
            If _Progress.MinDoEventsSteps > 300 Then _Progress.MinDoEventsSteps = 300
        End If

        For Each orow As DataRow In oDataset.Tables(0).Rows

            If bDoEvents = True Then
                _Progress?.PerformStep()
                ' A pending cancel request is answered by setting NoWork and raising WorkCanceled.
                ' Do_CheckData reads NoWork after the step and stops the run.
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Return False
                End If
            End If

            sNewGUID = NZ(orow(sGUID_FieldName), "").ToString

            If sNewGUID.Trim = "" Then
                Continue For
            Else
                ' GUIDs with an entry in _GUIDs_Replace are looked up in FormatGUID_Std form and
                ' left out; all other GUIDs are added in the form they were read.
                If _GUIDs_Replace.ContainsKey(FormatGUID_Std(sNewGUID)) = True Then
                    Continue For
                End If
                oGUIDs.Add(sNewGUID)
            End If
        Next

        If bDoEvents = True Then
            _Progress.MinDoEventsSteps = iMinDoEventsSteps
        End If

        ' The collection is stored back through the class's table-indexed default property.
        Me(oTable) = oGUIDs

        Return True

    End Function

End Class
