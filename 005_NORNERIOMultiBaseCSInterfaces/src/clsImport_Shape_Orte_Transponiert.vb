''' <summary>
''' Imports yearly observations for places from an ESRI shapefile whose attribute table has one
''' group of columns per year, and writes one observation per place and year. StartImport checks the
''' file, copies it to a local temporary file when it sits on a network drive, collects the years
''' from the column names and optionally shows a progress form, then runs ImportData synchronously.
''' ImportData resolves each feature to a place GUID and, for each year, fills a clsBeobachtung
''' through SetData_Status or SetData_Reproduktion and stores it. The lookup caches, the error list
''' and the import state live on the instance, and the progress form's cancel button talks to the
''' import loop only through _WorkState. Application and Properties must both be set before
''' StartImport, because it reads _Properties and _App.Version without a null check.
''' </summary>
Public Class clsImport_Shape_Orte_Transponiert
    Private _FileName As String
    ''' <summary>
    ''' Path of the local temporary copy made by StartImport, which is deleted when the import ends;
    ''' it is reset to "" at each start and stays "" when the original file is read directly.
    ''' </summary>
    Private _DeleteFileName As String = ""
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    Private _Properties As clsImport_Shape_Orte_Transponiert_Properties = Nothing
    Private _ShapeFile As DotSpatial.Data.Shapefile = Nothing
    Private _GUID_User As String = ""
    Private _GUID_Import As String = ""
    ''' <summary>
    ''' Years taken from column-name suffixes. The scan runs from 1900 upward and skips years
    ''' already added, so the list is ascending and has no duplicates.
    ''' </summary>
    Private _Jahre As New System.Collections.Generic.List(Of Integer)
    Private _ShowProgress As Boolean = True
    ''' <summary>
    ''' Cache from trimmed, lowercased reproduction text to its ID. Texts that were not found are
    ''' cached with 0, so they are not queried again. This class never clears either cache, so
    ''' entries carry over to later imports on the same instance.
    ''' </summary>
    Private _HashTable_Reproduktion As New Hashtable
    Private _HashTable_Einheit As New Hashtable
    ''' <summary>
    ''' Declared WithEvents so that the form's CancelClicked event reaches _Progress_CancelClicked.
    ''' It is Nothing when ShowProgress is False, and every use checks for that.
    ''' </summary>
    Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress


    ''' <summary>
    ''' One log item per rejected row or year, holding the 1-based row number, the column name, the
    ''' value and a message. This class never clears it, so a second import on the same instance
    ''' appends to the first one's errors.
    ''' </summary>
    Private _ImportErrors As New List(Of Standard.Components.clsLogItem)
    Private _ImportState As New clsImportStat
    ''' <summary>
    ''' NoImport while idle, InProgress while ImportData loops, and CancelQuestioned once the user
    ''' confirms a cancel; the loop checks for that value at the start of each feature.
    ''' </summary>
    Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
    Private _CancelQuery As Boolean = False

#Region "Command Functions"
    ''' <summary>
    ''' WorkDone is raised when the feature loop runs to its end and WorkCanceled when a confirmed
    ''' cancel is seen. Neither is raised when ImportData stops on an exception or on its own guard
    ''' checks.
    ''' </summary>
    Public Event WorkDone()
    Public Event WorkCanceled()

    Public Property ShowProgress() As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(ByVal value As Boolean)
            _ShowProgress = value
        End Set
    End Property
#End Region

#Region "Properties"
    Public ReadOnly Property ImportErrors() As List(Of Standard.Components.clsLogItem)
        Get
            Return _ImportErrors
        End Get
    End Property
    Public ReadOnly Property ImportStat() As clsImportStat
        Get
            Return _ImportState
        End Get
    End Property
    ''' <summary>
    ''' The setter trims the value, so assigning Nothing throws a NullReferenceException. The same
    ''' applies to GUID_Import and FileName.
    ''' </summary>
    Public Property GUID_User() As String
        Get
            Return _GUID_User
        End Get
        Set(ByVal Value As String)
            _GUID_User = Value.Trim
        End Set
    End Property
    Public Property GUID_Import() As String
        Get
            Return _GUID_Import
        End Get
        Set(ByVal Value As String)
            _GUID_Import = Value.Trim
        End Set
    End Property
    Public Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = Value
        End Set
    End Property
    Public Property Properties() As clsImport_Shape_Orte_Transponiert_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal value As clsImport_Shape_Orte_Transponiert_Properties)
            _Properties = value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value.Trim
        End Set
    End Property
    Public Property WorkState() As clsEnums.eImportState
        Get
            Return _WorkState
        End Get
        Set(ByVal Value As clsEnums.eImportState)
            _WorkState = Value
        End Set
    End Property

    ''' <summary>
    ''' The number of features in the opened shapefile, set by StartImport and used as the progress
    ''' bar maximum.
    ''' </summary>
    ReadOnly Property NumToWork() As Integer
        Get
            Return _ImportState.NumToWork
        End Get
    End Property
    ReadOnly Property NumWorkDone() As Integer
        Get
            Return _ImportState.NumDone
        End Get
    End Property
#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Returns Cancel without importing when an import is already running or any check fails, and
    ''' shows a message for every failure except the running case. Once ImportData has been called
    ''' it returns Successful, even if the user cancelled or every row was rejected, because
    ''' ImportData handles its own exceptions; callers must read ImportErrors and ImportStat for the
    ''' outcome.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult
        Dim sFilePath As String = ""
        Dim sTempFName As String = ""
        Dim sSelectedFName As String = ""
        Dim TEmpF As Standard.BaseClasses.clsFileFunctions
        Try

            ' Guards against re-entry. The loop calls DoEvents, so UI code could call StartImport
            ' again while an import is still running.
            If Me._WorkState <> clsEnums.eImportState.NoImport Then
                Return clsEnums.eImportResult.Cancel
            End If


            If IO.File.Exists(FileName) = False Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "Die angegebene Importdatei ist nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return clsEnums.eImportResult.Cancel
            End If

            sSelectedFName = FileName
            Me._DeleteFileName = ""
            ' Shapefiles cannot be opened from network drives, so the file is copied to a local
            ' temporary name first. The folder in sFilePath and the generated name are joined with
            ' a backslash, adding one if missing; for example "Temp" and "a.shp" give
            ' "Temp\a.shp".
            If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(sSelectedFName) = True Then
                TEmpF = New Standard.BaseClasses.clsFileFunctions
                sTempFName = TEmpF.GetTempFileName(".shp", sFilePath, False)
                If sFilePath.EndsWith("\") = False Then
                    sFilePath = sFilePath & "\"
                End If
                sTempFName = sFilePath & sTempFName
                Standard.Components.clsGlobalFunctions.CopyShapeFile(sSelectedFName, sTempFName)
                ' The temporary copy is used only if it actually exists. Otherwise sSelectedFName
                ' keeps the network path and the next check rejects it.
                If IO.File.Exists(sTempFName) Then
                    sSelectedFName = sTempFName
                    Me._DeleteFileName = sSelectedFName
                End If
            End If

            If Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(sSelectedFName) = True Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "ESRI Shape-Dateien können nicht von Netzlaufwerken verwendet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return clsEnums.eImportResult.Cancel
            End If

            Me._ShapeFile = DotSpatial.Data.FeatureSet.Open(sSelectedFName)
            If Me._ShapeFile Is Nothing Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "Die Importdatei konnte nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return clsEnums.eImportResult.Cancel
            End If

            ' The row count drives both the progress bar and the empty-file check. NumDone is
            ' reset here and again at the start of ImportData.
            Me._ImportState.NumToWork = Me._ShapeFile.NumRows
            Me._ImportState.NumDone = 0
            If Me._ImportState.NumToWork = 0 Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "Es sind keine Daten zum Importieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' From here on, every early exit deletes the temporary copy, if one was made,
                ' before returning.
                Standard.Components.clsGlobalFunctions.DeleteShapeFile(Me._DeleteFileName)
                Return clsEnums.eImportResult.Cancel
            End If
            ' At least one way to identify a place is needed: a GUID_Ort column, or a name in an
            ' Ort or Ortsname column.
            If Me._ShapeFile.DataTable.Columns.Contains("GUID_Ort") = False And Me._ShapeFile.DataTable.Columns.Contains("Ort") = False And Me._ShapeFile.DataTable.Columns.Contains("Ortsname") = False Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "Die Felder GUID_Ort, Ort oder Ortsname sind in der Importdatei nicht vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Standard.Components.clsGlobalFunctions.DeleteShapeFile(Me._DeleteFileName)
                Return clsEnums.eImportResult.Cancel
            End If
            Me._Jahre.Clear()

            ' Years are limited to JahrVon..JahrBis only when both bounds are positive; otherwise
            ' every year from 1900 to 2100 is considered. Only Status_, Status and Repro columns
            ' make a year count, so Einhei or AnzDez columns alone add nothing. For example, with
            ' the range 2000–2005 and columns Status2003 and Repro2010, only 2003 is imported.
            If Me._Properties.JahrVon > 0 And Me._Properties.JahrBis > 0 Then
                For i As Integer = 1900 To 2100
                    If i >= Me._Properties.JahrVon And i <= Me._Properties.JahrBis Then
                        If Me._ShapeFile.DataTable.Columns.Contains("Status_" & i) Then
                            Me._Jahre.Add(i)
                        End If
                        If Me._ShapeFile.DataTable.Columns.Contains("Status" & i) And Me._Jahre.Contains(i) = False Then
                            Me._Jahre.Add(i)
                        End If
                        If Me._ShapeFile.DataTable.Columns.Contains("Repro" & i) And Me._Jahre.Contains(i) = False Then
                            Me._Jahre.Add(i)
                        End If
                    End If
                Next i
            Else
                For i As Integer = 1900 To 2100
                    If Me._ShapeFile.DataTable.Columns.Contains("Status_" & i) Then
                        Me._Jahre.Add(i)
                    End If
                    If Me._ShapeFile.DataTable.Columns.Contains("Status" & i) And Me._Jahre.Contains(i) = False Then
                        Me._Jahre.Add(i)
                    End If
                    If Me._ShapeFile.DataTable.Columns.Contains("Repro" & i) And Me._Jahre.Contains(i) = False Then
                        Me._Jahre.Add(i)
                    End If
                Next i
            End If

            If Me._Jahre.Count = 0 Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "Es sind keine Statusfelder oder Reproduktionsfelder in der Importdatei vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Standard.Components.clsGlobalFunctions.DeleteShapeFile(Me._DeleteFileName)
                Return clsEnums.eImportResult.Cancel
            End If

            ' The progress form counts one step per feature up to NumToWork and is owned by the
            ' main window. DoEvents lets the form paint before the import loop takes over the UI
            ' thread.
            If Me._ShowProgress = True Then
                Me._Progress = New Standard.Components.Forms.frmProgress(False)
                With Me._Progress
                    .AllowCancel = True
                    .Title = Me._App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = Me.NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Daten werden importiert... Bitte warten..."
                    .Show(Me._App.System.MainWindow)
                    .Refresh()
                End With
                System.Windows.Forms.Application.DoEvents()
            End If
            ' Runs on the UI thread, so the progress form, including its cancel button, stays
            ' responsive only through the DoEvents calls inside the loop.
            Me.ImportData()
            Standard.Components.clsGlobalFunctions.DeleteShapeFile(Me._DeleteFileName)
            Return clsEnums.eImportResult.Successful

        Catch ex As Exception
            ' Any exception in the checks or in opening the file also removes the temporary copy
            ' before the error is shown.
            Standard.Components.clsGlobalFunctions.DeleteShapeFile(Me._DeleteFileName)

            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End Try
    End Function
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Returns the ID for a reproduction text, first from the cache and otherwise by a DLookup on
    ''' tblReproduktion. The Access branch uppercases both sides so the match ignores case; the
    ''' other branch leaves case to the database. Single quotes are doubled so the text stays inside
    ''' the SQL string literal. A text with no match gives 0 and is cached as 0.
    ''' </summary>
    Private Function Get_ID_Reproduktion(Reproduktion As String) As Integer
        Dim IDNow As Integer
        Try
            ' The cache key is trimmed and lowercased, so "Brut" and "brut " share one entry,
            ' which agrees with the case-blind Access comparison.
            If Me._HashTable_Reproduktion.ContainsKey(Reproduktion.Trim.ToLower) = True Then
                Return CType(Me._HashTable_Reproduktion.Item(Reproduktion.Trim.ToLower), Integer)
            End If

            Select Case Me._App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess, Standard.BaseClasses.Enums.eDBMS.eAccess
                    IDNow = CInt(Standard.Components.clsGlobalFunctions.NZ(Me._App.NetObjects.Access.DLookup(Me._App.Database.OLEDBConnection, "ID_Reproduktion", "tblReproduktion", "RTRIM(LTRIM(UPPER(Reproduktion))) LIKE UPPER('" & Replace(Reproduktion.Trim, "'", "''") & "')", Me._App.Database.CommandTimeOut, Me._App.Database.OLEDBTransaction, True), 0))
                Case Else
                    IDNow = CInt(Standard.Components.clsGlobalFunctions.NZ(Me._App.NetObjects.Access.DLookup(Me._App.Database.OLEDBConnection, "ID_Reproduktion", "tblReproduktion", "RTRIM(LTRIM(Reproduktion)) LIKE '" & Replace(Reproduktion.Trim, "'", "''") & "'", Me._App.Database.CommandTimeOut, Me._App.Database.OLEDBTransaction, True), 0))
            End Select

            Me._HashTable_Reproduktion.Add(Reproduktion.Trim.ToLower, IDNow)
            Return IDNow
        Catch ex As Exception
            ' On an exception, 0 is returned and nothing is cached, so the same text is queried
            ' again next time.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Works like Get_ID_Reproduktion but looks up ID_Einheit in tblEinheiten and uses its own
    ''' cache. An unit text with no match gives 0.
    ''' </summary>
    Private Function Get_ID_Einheit(Einheit As String) As Integer
        Dim IDNow As Integer
        Try
            If Me._HashTable_Einheit.ContainsKey(Einheit.Trim.ToLower) = True Then
                Return CType(Me._HashTable_Einheit.Item(Einheit.Trim.ToLower), Integer)
            End If

            Select Case Me._App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess, Standard.BaseClasses.Enums.eDBMS.eAccess
                    IDNow = CInt(Standard.Components.clsGlobalFunctions.NZ(Me._App.NetObjects.Access.DLookup(Me._App.Database.OLEDBConnection, "ID_Einheit", "tblEinheiten", "RTRIM(LTRIM(UPPER(Einheit))) LIKE UPPER('" & Replace(Einheit.Trim, "'", "''") & "')", Me._App.Database.CommandTimeOut, Me._App.Database.OLEDBTransaction, True), 0))
                Case Else
                    IDNow = CInt(Standard.Components.clsGlobalFunctions.NZ(Me._App.NetObjects.Access.DLookup(Me._App.Database.OLEDBConnection, "ID_Einheit", "tblEinheiten", "RTRIM(LTRIM(Einheit)) LIKE '" & Replace(Einheit.Trim, "'", "''") & "'", Me._App.Database.CommandTimeOut, Me._App.Database.OLEDBTransaction, True), 0))
            End Select

            Me._HashTable_Einheit.Add(Einheit.Trim.ToLower, IDNow)
            Return IDNow
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Walks every feature in order. For each feature it resolves the place, then for each year in
    ''' _Jahre it reads the year's columns, skips years that already exist in the database or are
    ''' empty, and stores one observation. Each feature advances ImportStat by exactly one WorkStep,
    ''' and the progress bar follows NumDone.
    ''' </summary>
    Private Sub ImportData()
        Dim f As DotSpatial.Data.Feature
        Dim GUID_Ort As String
        Dim OrtsName As String
        Dim Beobachtung As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung
        Dim Ort As NORNERIO.MultiBaseCS.BaseClasses.clsOrtShapeDatas = Nothing
        Dim oOrt As NORNERIO.MultiBaseCS.BaseClasses.clsOrt = Nothing
        Dim oField As Object
        Dim Status As String
        Dim ID_Reproduktion As Integer
        Dim Reproduktion As String
        Dim ID_Einheit As Integer
        Dim Einheit As String
        Dim AnzahlDezimal As String
        Dim JahrAdded As Boolean

        Try
            ' Repeats the StartImport checks so that the loop below can rely on an open file that
            ' has rows.
            If Me._ShapeFile Is Nothing Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "Die Shape-Datei konnte nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            If Me._ShapeFile.NumRows = 0 Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & "Die Shape-Datei enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            Me._ImportState.NumDone = 0
            Me._WorkState = clsEnums.eImportState.InProgress
            For i As Integer = 0 To Me._ShapeFile.NumRows - 1
                ' Checked once per feature, before any work on it. Observations already stored for
                ' earlier features stay stored, and the method returns without raising WorkDone.
                If Me._WorkState = clsEnums.eImportState.CancelQuestioned Then
                    Me._WorkState = clsEnums.eImportState.NoImport

                    If Me._Progress Is Nothing = False Then
                        Me._Progress.CloseProgress()
                        Me._Progress = Nothing
                    End If
                    RaiseEvent WorkCanceled()
                    Return
                End If

                f = Me._ShapeFile.GetFeature(i)

                '---Ort importieren------------------------------
                GUID_Ort = ""
                OrtsName = ""
                ' GUID_Ort is taken from its column when present. For the name, Ortsname is read
                ' first, and Ort is read only when Ortsname is missing or empty.
                If Me._ShapeFile.DataTable.Columns.Contains("GUID_Ort") Then
                    oField = Standard.Components.clsGlobalFunctions.NZ(f.DataRow("GUID_Ort"), "")
                    GUID_Ort = oField.ToString.Trim
                End If
                If Me._ShapeFile.DataTable.Columns.Contains("Ortsname") And OrtsName = "" Then
                    oField = Standard.Components.clsGlobalFunctions.NZ(f.DataRow("Ortsname"), "")
                    OrtsName = oField.ToString.Trim
                End If
                If Me._ShapeFile.DataTable.Columns.Contains("Ort") And OrtsName = "" Then
                    oField = Standard.Components.clsGlobalFunctions.NZ(f.DataRow("Ort"), "")
                    OrtsName = oField.ToString.Trim
                End If


                ' Without a GUID, the place is looked up in tblGeometrie by Ortsbezeichnung, using
                ' the same case handling per DBMS as the ID lookups. DLookup returns the GUID of a
                ' single matching row.
                If GUID_Ort.Trim = "" Then
                    Select Case Me._App.Database.DBMS
                        Case Standard.BaseClasses.Enums.eDBMS.eAccess, Standard.BaseClasses.Enums.eDBMS.eAccess
                            GUID_Ort = Standard.Components.clsGlobalFunctions.NZ(Me._App.NetObjects.Access.DLookup(Me._App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "RTRIM(LTRIM(UPPER(Ortsbezeichnung))) LIKE UPPER('" & Replace(OrtsName.Trim, "'", "''") & "')", Me._App.Database.CommandTimeOut, Me._App.Database.OLEDBTransaction, True), "").ToString
                        Case Else
                            GUID_Ort = Standard.Components.clsGlobalFunctions.NZ(Me._App.NetObjects.Access.DLookup(Me._App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "RTRIM(LTRIM(Ortsbezeichnung)) LIKE '" & Replace(OrtsName.Trim, "'", "''") & "'", Me._App.Database.CommandTimeOut, Me._App.Database.OLEDBTransaction, True), "").ToString
                    End Select
                End If

                ' A place that cannot be resolved logs an error, still counts as one processed
                ' feature for progress, and skips all of its years.
                If GUID_Ort.Trim = "" Then
                    _ImportErrors.Add(New Standard.Components.clsLogItem(i + 1, "GUID_Ort", "", "Ort in der Datenbank nicht vorhanden.", 0, True))

                    Me._ImportState.WorkStep(False, False)
                    If Me._Progress Is Nothing = False Then
                        Me._Progress.Value = Me._ImportState.NumDone
                        System.Windows.Forms.Application.DoEvents()
                    End If

                    Continue For
                End If

                ' A GUID taken straight from the file is not otherwise checked, so loading the
                ' place and testing for ID_Ort = 0 is what rejects unknown GUIDs.
                oOrt = New NORNERIO.MultiBaseCS.BaseClasses.clsOrt(Me._App, GUID_Ort, False)
                If oOrt.ID_Ort = 0 Then
                    _ImportErrors.Add(New Standard.Components.clsLogItem(i + 1, "GUID_Ort", GUID_Ort, "Ort in der Datenbank nicht vorhanden.", 0, True))

                    Me._ImportState.WorkStep(False, False)
                    If Me._Progress Is Nothing = False Then
                        Me._Progress.Value = Me._ImportState.NumDone
                        System.Windows.Forms.Application.DoEvents()
                    End If

                    Continue For
                End If
                '-------------------------------------------------

                JahrAdded = False

                For Each Jahr As Integer In Me._Jahre
                    ' Every per-year value is reset so that values from the previous year cannot
                    ' leak into a year whose columns are missing.
                    Status = ""
                    ID_Reproduktion = 0
                    ID_Einheit = 0
                    Reproduktion = ""
                    Einheit = ""
                    AnzahlDezimal = ""


                    If Me._ShapeFile.DataTable.Columns.Contains("Status_" & Jahr) Then
                        oField = Standard.Components.clsGlobalFunctions.NZ(f.DataRow("Status_" & Jahr), "")
                        Status = oField.ToString.Trim
                        If Status.Trim = "-" Then Status = ""
                    End If
                    ' If both Status_ and Status columns exist for a year, the Status column is
                    ' read second and its value wins. A lone "-" means no value, for all five
                    ' column kinds.
                    If Me._ShapeFile.DataTable.Columns.Contains("Status" & Jahr) Then
                        oField = Standard.Components.clsGlobalFunctions.NZ(f.DataRow("Status" & Jahr), "")
                        Status = oField.ToString.Trim
                        If Status.Trim = "-" Then Status = ""
                    End If


                    If Me._ShapeFile.DataTable.Columns.Contains("Repro" & Jahr) Then
                        oField = Standard.Components.clsGlobalFunctions.NZ(f.DataRow("Repro" & Jahr), "")
                        Reproduktion = oField.ToString.Trim
                        If Reproduktion.Trim = "-" Then Reproduktion = ""
                        ' The reproduction text is resolved even when a status is present, but the
                        ' ID is only used on the status-less path below, because SetData_Status
                        ' sets its own reproduction ID.
                        ID_Reproduktion = Get_ID_Reproduktion(Reproduktion)
                    End If
                    If Me._ShapeFile.DataTable.Columns.Contains("Einhei" & Jahr) Then
                        oField = Standard.Components.clsGlobalFunctions.NZ(f.DataRow("Einhei" & Jahr), "")
                        Einheit = oField.ToString.Trim
                        If Einheit.Trim = "-" Then Einheit = ""
                        ID_Einheit = Get_ID_Einheit(Einheit)

                    End If
                    ' The decimal count is kept as raw text and later goes to AnzahlDetails on the
                    ' reproduction path.
                    If Me._ShapeFile.DataTable.Columns.Contains("AnzDez" & Jahr) Then
                        oField = Standard.Components.clsGlobalFunctions.NZ(f.DataRow("AnzDez" & Jahr), "")
                        AnzahlDezimal = oField.ToString.Trim
                        If AnzahlDezimal.Trim = "-" Then AnzahlDezimal = ""
                    End If


                    ' If tblDaten already has a row for this place, year, ID_Art and ID_AddIn, the
                    ' year is skipped and logged. The error names the status column when a status
                    ' is present and the Repro column otherwise, even when the Repro value is
                    ' empty.
                    If Me._App.NetObjects.Access.DCount(Me._App.Database.OLEDBConnection, "*", "tblDaten", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Me._App.Database.OLEDBConnection, ",", True) & " AND Jahr=" & Jahr & " AND ID_Art=" & Me._Properties.ID_Art & " AND ID_AddIn=" & Me._Properties.ID_AddIn, Me._App.Database.CommandTimeOut, Me._App.Database.OLEDBTransaction, True) > 0 Then
                        If Status <> "" Then
                            If Me._ShapeFile.DataTable.Columns.Contains("Status_" & Jahr) Then
                                _ImportErrors.Add(New Standard.Components.clsLogItem(i + 1, "Status_" & Jahr, Status, "Daten für dieses Jahr in der Datenbank bereits vorhanden.", 0, True))
                                Continue For
                            End If
                            If Me._ShapeFile.DataTable.Columns.Contains("Status" & Jahr) Then
                                _ImportErrors.Add(New Standard.Components.clsLogItem(i + 1, "Status" & Jahr, Status, "Daten für dieses Jahr in der Datenbank bereits vorhanden.", 0, True))
                                Continue For
                            End If
                        Else
                            _ImportErrors.Add(New Standard.Components.clsLogItem(i + 1, "Repro" & Jahr, Reproduktion, "Daten für dieses Jahr in der Datenbank bereits vorhanden.", 0, True))
                            Continue For
                        End If
                    End If

                    ' A year is imported only with a status or a resolved reproduction ID. Because
                    ' unknown reproduction texts resolve to 0, they are skipped here without an
                    ' error entry.
                    If Status.Trim = "" And ID_Reproduktion = 0 Then
                        Continue For
                    End If


                    ' Place, add-in, species, observer, year, user and import GUID are shared by
                    ' both data paths; the observation is stored only after one of the two paths
                    ' succeeds.
                    Beobachtung = New NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung(Me._App)
                    With Beobachtung
                        .Set_GUID_Ort(GUID_Ort, False)
                        .ID_AddIn = Me._Properties.ID_AddIn
                        .ID_Art = Me._Properties.ID_Art
                        .GUID_Beobachter = Me._Properties.GUID_Beobachter
                        .Jahr = Jahr
                        .GUID_User = Me._GUID_User
                        .GUID_Import = Me._GUID_Import

                        ' A status takes precedence, and the Repro, Einhei and AnzDez values for
                        ' that year are then ignored. An unknown status is logged under the
                        ' Status_ column if it exists and under the Status column otherwise.
                        If Status.Trim <> "" Then
                            If Me.SetData_Status(Status, Beobachtung) = False Then
                                If Me._ShapeFile.DataTable.Columns.Contains("Status_" & Jahr) Then
                                    _ImportErrors.Add(New Standard.Components.clsLogItem(i + 1, "Status_" & Jahr, Status, "Status nicht interpretierbar.", 0, True))
                                ElseIf Me._ShapeFile.DataTable.Columns.Contains("Status" & Jahr) Then
                                    _ImportErrors.Add(New Standard.Components.clsLogItem(i + 1, "Status" & Jahr, Status, "Status nicht interpretierbar.", 0, True))
                                End If
                            Else
                                JahrAdded = True
                                .Store(True)
                            End If


                        Else
                            ' Used only when the status is blank and the reproduction ID is
                            ' non-zero, as guaranteed by the check above.
                            If Me.SetData_Reproduktion(ID_Reproduktion, ID_Einheit, AnzahlDezimal, Beobachtung) = False Then
                                _ImportErrors.Add(New Standard.Components.clsLogItem(i + 1, "Repro" & Jahr, Reproduktion, "Daten nicht interpretierbar.", 0, True))

                            Else
                                JahrAdded = True

                                .Store(True)
                            End If
                        End If


                    End With

                Next Jahr

                ' The feature counts as added if at least one of its years was stored.
                If JahrAdded = True Then
                    Me._ImportState.WorkStep(True, False)
                Else
                    Me._ImportState.WorkStep(False, False)
                End If


                If Me._Progress Is Nothing = False Then
                    Me._Progress.Value = Me._ImportState.NumDone
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next i

            ' Reached only when the loop completes. It closes the progress form and signals
            ' completion.
            If Me._WorkState <> clsEnums.eImportState.NoImport Then
                Me._WorkState = clsEnums.eImportState.NoImport


                If Me._Progress Is Nothing = False Then
                    Me._Progress.CloseProgress()
                    Me._Progress = Nothing
                End If
                RaiseEvent WorkDone()
            End If
        Catch ex As Exception
            ' Resets the state so a new import can start, closes the progress form and shows the
            ' message. Observations stored before the exception remain, and no event is raised.
            Me._WorkState = clsEnums.eImportState.NoImport

            If Me._Progress Is Nothing = False Then
                Me._Progress.CloseProgress()
                Me._Progress = Nothing
            End If

            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbCrLf & vbCrLf & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    ''' <summary>
    ''' Copies the resolved IDs and the raw decimal-count text onto the observation. It returns
    ''' False only if one of the property setters throws.
    ''' </summary>
    Private Function SetData_Reproduktion(ID_Reproduktion As Integer, ID_Einheit As Integer, DetailsAnzahl As String, ByRef oBeobachtung As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung) As Boolean
        Try
            With oBeobachtung
                .AnzahlDetails = DetailsAnzahl
                .ID_Einheit = ID_Einheit
                .ID_Reproduktion = ID_Reproduktion
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps a status code, compared after trimming and lowercasing, to a fixed set of reproduction
    ''' ID, count, unit ID and adult and juvenile counts; unknown codes return False. AnzahlDetails
    ''' receives the raw status text before matching. For example, "BPM3 " becomes "bpm3", which
    ''' gives reproduction 4, count "3", unit 9, 3 juveniles and 2 adults. The "-" entry is never
    ''' reached from ImportData, which blanks "-" first and never passes a blank status.
    ''' </summary>
    Private Function SetData_Status(sStatus As String, ByRef oBeobachtung As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung) As Boolean

        Try
            Dim CheckedStatus As Boolean = True
            oBeobachtung.AnzahlDetails = sStatus
            Select Case sStatus.Trim.ToLower
                Case "-", "?", "0", "hu"
                    oBeobachtung.ID_Reproduktion = 1
                Case "e", "e?", "he"
                    oBeobachtung.ID_Reproduktion = 1
                    oBeobachtung.SetNewAnzahl("1")
                    oBeobachtung.ID_Einheit = 8
                    oBeobachtung.AnzahlAdult = 1
                Case "h?", "bra", "po", "po(e)", "po (e)", "bpo", "hpo"
                    oBeobachtung.ID_Reproduktion = 1
                    oBeobachtung.SetNewAnzahl("2")
                    oBeobachtung.ID_Einheit = 8
                    oBeobachtung.AnzahlAdult = 2
                Case "bpa", "pa", "1"
                    oBeobachtung.ID_Reproduktion = 2
                    oBeobachtung.SetNewAnzahl("2")
                    oBeobachtung.ID_Einheit = 8
                    oBeobachtung.AnzahlAdult = 2
                Case "bpm?", "hpm?"
                    oBeobachtung.ID_Reproduktion = 4
                    oBeobachtung.SetNewAnzahl("2")
                    oBeobachtung.ID_Einheit = 8
                    oBeobachtung.AnzahlAdult = 2
                Case "bpm1", "hpm1"
                    oBeobachtung.ID_Reproduktion = 4
                    oBeobachtung.SetNewAnzahl("1")
                    oBeobachtung.ID_Einheit = 9
                    oBeobachtung.AnzahlJuvenil = 1
                    oBeobachtung.AnzahlAdult = 2
                Case "bpm2", "hpm2"
                    oBeobachtung.ID_Reproduktion = 4
                    oBeobachtung.SetNewAnzahl("2")
                    oBeobachtung.ID_Einheit = 9
                    oBeobachtung.AnzahlJuvenil = 2
                    oBeobachtung.AnzahlAdult = 2
                Case "bpm3", "hpm3"
                    oBeobachtung.ID_Reproduktion = 4
                    oBeobachtung.SetNewAnzahl("3")
                    oBeobachtung.ID_Einheit = 9
                    oBeobachtung.AnzahlJuvenil = 3
                    oBeobachtung.AnzahlAdult = 2
                Case "bpm4", "hpm4"
                    oBeobachtung.ID_Reproduktion = 4
                    oBeobachtung.SetNewAnzahl("4")
                    oBeobachtung.ID_Einheit = 9
                    oBeobachtung.AnzahlJuvenil = 4
                    oBeobachtung.AnzahlAdult = 2
                Case "bpm5", "hpm5"
                    oBeobachtung.ID_Reproduktion = 4
                    oBeobachtung.SetNewAnzahl("5")
                    oBeobachtung.ID_Einheit = 9
                    oBeobachtung.AnzahlJuvenil = 5
                    oBeobachtung.AnzahlAdult = 2
                Case Else
                    CheckedStatus = False
            End Select

            Return CheckedStatus
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Only the application is set here; Properties, FileName and the GUIDs must be assigned before
    ''' StartImport.
    ''' </summary>
    Public Sub New(Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
        Me._App = Application
    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' After confirmation, the method only sets CancelQuestioned, and the import loop acts on it at
    ''' its next feature, because the click is handled during that loop's DoEvents. Exceptions here
    ''' are ignored, so a failed prompt leaves the import running.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        Try
            If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Me._WorkState = clsEnums.eImportState.CancelQuestioned
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
