' Runs special consistency checks over the locations and file rows of a loaded dataset and
' collects each finding as a clsCheck_MBCS_Item in _Errors. ShowAssistent shows a settings dialog
' and copies the chosen options into this class's fields, which the check routines then read. The
' two location checks run only when Check_UserChecks is on and User_Checks holds an entry with the
' matching special function. Both scan tblGeometrie group rows whose name contains "_UG_" and
' inspect their child rows by name pattern. All three loops share _Counter, _Progress and
' _WorkState: they advance the progress bar, yield to the UI message loop about every hundredth
' row and stop as soon as _WorkState signals a cancel request or no work.
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite.Geometries
Imports DocumentFormat.OpenXml.Office2010.Excel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports System.IO

Partial Public Class clsCheck_MBCS

#Region "Check-Assistent"
    ''' <summary>
    ''' Shows the check dialog modally over the main window and copies the dialog's options into
    ''' this instance's fields only when it closes with OK, then returns True. Any other dialog
    ''' result returns False and leaves the fields as they were. The busy indicator is started
    ''' before the dialog and ended on both return paths.
    ''' </summary>
    Public Function ShowAssistent() As Boolean
        Me.Application.BusyStart("CheckDataBaseAssistent")
        Using myAsstent As New frmAssiCheckMBCS(Me.Application)

        With myAsstent
            ' IsCheckInternDataBase is the only value passed into the dialog before it is shown;
            ' everything else flows back out of it.
            .IsCheckInternDataBase = Me.IsCheckInternDataBase
            If .ShowDialog(Application.System.MainWindow) = Windows.Forms.DialogResult.OK Then
                Check_InvalidRefListValues = .Check_InvalidRefListValues
                ' The dialog property Datasource_UseAllOrte is what feeds the field
                ' Datasource_UseAllAdditionalData.
                Datasource_UseAllAdditionalData = .Datasource_UseAllOrte
                Check_RequiredFields = .Check_RequiredFields
                Check_UpdatedItems = .Check_UpdatedItems
                Check_LocationInBundesland = .Check_LocationInBundesland
                Check_InvalidOrSynonymSpecies = .Check_InvalidOrSynonymSpecies
                Check_InvalidBiometricData = .Check_InvalidBiometricData
                Check_LocationInBundesland_Puffer = .Check_LocationInBundesland_Puffer

                UpdateData_Verwendung = .UpdateData_Verwendung
                UpdateData_VerwendungSensibleArten = .UpdateData_VerwendungSensibleArten

                Check_CompareDBArten = .Check_CompareDBArten
                Check_CompareDBBeobachter = .Check_CompareDBBeobachter
                Check_CompareDBBeobachtungen = .Check_CompareDBBeobachtungen
                Check_CompareDBExtern = .Check_CompareDBExtern

                Check_Files = .Check_Files
                Check_FilesFolder = .Check_FilesFolder
                Check_CompareDBExternConnectionString = .Check_CompareDBExternConnectionString

                User_Checks = .User_Checks

                DatasourceModus_Intern = .DatasourceModus_Intern

                MBCSStorage_ID_Storage = .MBCSStorage_ID_Storage
                MBCSStorage_StoragePassword = .MBCSStorage_StoragePassword
                FileName = .FileName
                ' BusyEnd uses the same key as BusyStart; any new return path added to this method
                ' needs its own matching BusyEnd call.
                Application.BusyEnd("CheckDataBaseAssistent")
                Return True
            Else
                Application.BusyEnd("CheckDataBaseAssistent")
                Return False
            End If
        End With
        End Using
    End Function
#End Region


#Region "Habitate"

    ''' <summary>
    ''' Checks habitat children of study-area folders. For each group row named "&lt;8
    ''' chars&gt;_UG_...", every child whose name repeats that prefix plus "_UG_" and contains
    ''' "_HT_" is treated as a habitat. A habitat needs an ID_Art_Habitat, and then either a record
    ''' of that species or a negative record of it in tblDaten. Its Ortstyp must fit that evidence.
    ''' A folder with no such child is reported as well.
    ''' </summary>
    Private Sub Do_CheckOrte_Special_OrtstypHabitat()
        Dim myUserChecks_Special1 As Boolean = False

        ' Gate: the check runs only if one of the user checks is in Orte mode with special
        ' function HLNUG_Orte_OrtstypHabitat; several matching entries still run it once.
        If Check_UserChecks = True Then
            For Each _check In User_Checks
                Select Case _check.Modus
                    Case clsUserCheck.eModus.Orte
                        Select Case _check.SpecialFunction
                            Case clsUserCheck.eSpecialFunction.HLNUG_Orte_OrtstypHabitat
                                myUserChecks_Special1 = True
                        End Select
                End Select
            Next
        End If

        ' Without the matching user check the method returns before touching the progress display.
        If myUserChecks_Special1 = False Then
            Exit Sub
        End If

        SetProgressValues(1, 0)
        SetProgressText("Do_CheckOrte_Special_OrtstypHabitat")

        ' The brackets make the underscores literal, so only names containing "_UG_" match;
        ' Flag_Group=1 limits this to group rows. Sorting by name makes the errors come out in
        ' name order.
        Dim _Rows = _Dataset.Tables("tblGeometrie").Select("Ortsbezeichnung LIKE '%[_]UG[_]%' AND Flag_Group=1", "Ortsbezeichnung ASC")

        Me.SetProgressValues(_Rows.Count, 0)

        Dim myOrtsbez As String = ""
        Dim myGUID_Ort As String = ""
        Dim myIndex_TrennzeichenUG = 0
        Dim myUGBez As String = ""

        Dim myHTBez As String = ""
        Dim myGUID_HT As String = ""
        Dim myID_Art As Integer = 0

        Dim myFound_ZA As Boolean = False
        Dim myFound_Neg_ZA As Boolean = False
        For Each row As DataRow In _Rows
            Me._Progress?.PerformStep()

            _Counter += 1
            ' Yields to the UI roughly once per percent of rows. For example, with 500 rows the
            ' threshold is 5, so DoEvents runs on every sixth increment and then restarts the
            ' count.
            If _Counter > _Rows.Count / 100 Then
                _Counter = 0
                System.Windows.Forms.Application.DoEvents()
            End If

            ' A pending cancel request is acknowledged by switching to NoWork and raising
            ' WorkCanceled. NoWork itself simply ends the check, so errors found so far stay in
            ' _Errors.
            Select Case _WorkState
                Case clsEnums.eExportState.CancelQuestioned
                    _WorkState = clsEnums.eExportState.NoWork

                    RaiseEvent WorkCanceled()

                    Exit Sub

                Case clsEnums.eExportState.NoWork
                    Exit Sub

            End Select

            myOrtsbez = CStr(clsGlobalFunctions.NZ(row("Ortsbezeichnung"), ""))
            myGUID_Ort = clsGlobalFunctions.NZ(row("GUID_Ort"), "").ToString

            ' Case-insensitive re-check on the name as read; rows without "_UG_" are skipped
            ' silently.
            If myOrtsbez.ToUpper.Contains("_UG_") = False Then Continue For

            ' The prefix is everything before the first "_UG_". For example, "12345678_UG_Wald"
            ' yields "12345678".
            myIndex_TrennzeichenUG = myOrtsbez.ToUpper.IndexOf("_UG_")
            myUGBez = myOrtsbez.Substring(0, myIndex_TrennzeichenUG)

            ' Only prefixes of exactly eight characters are checked. "12345678_UG_Wald" qualifies,
            ' while "123_UG_Wald" is skipped without any error.
            If myUGBez.Length <> 8 Then Continue For

            ' Children are the rows whose GUID_Parent equals this folder's GUID. The GUID is
            ' formatted for a DataTable filter according to the active DBMS.
            Dim HTRows = _Dataset.Tables("tblGeometrie").Select("GUID_Parent='" & clsGlobalFunctions.FormatGUID_DataTable(myGUID_Ort, Application.Database.DBMS) & "'", "Ortsbezeichnung ASC")

            ' Reset per folder so the found flag and names never carry over from the previous
            ' folder.
            myHTBez = ""
            myGUID_HT = ""
            Dim myHTFound As Boolean = False
            For Each htrow As DataRow In HTRows
                myFound_ZA = False
                myFound_Neg_ZA = False

                myHTBez = CStr(clsGlobalFunctions.NZ(htrow("Ortsbezeichnung"), ""))
                myGUID_HT = clsGlobalFunctions.NZ(htrow("GUID_Ort"), "").ToString

                ' A child counts only if its name starts with the same prefix plus "_UG_",
                ' compared case-insensitively.
                If myHTBez.ToUpper.StartsWith(myUGBez.ToUpper & "_UG_") = False Then Continue For

                ' The rest of the name after the prefix must contain "_HT_". For example,
                ' "12345678_UG_0001_HT_A" leaves "0001_HT_A" and is a habitat; "12345678_UG_0001"
                ' is ignored here.
                Dim mySecondPart As String = myHTBez.Substring((myUGBez.ToUpper & "_UG_").Length)
                If mySecondPart.ToUpper.Contains("_HT_") = False Then Continue For
                ' Set before the species check, so a habitat that only fails for a missing
                ' ID_Art_Habitat still counts as found for the folder.
                myHTFound = True

                ' A null ID_Art_Habitat becomes 0 through NZ and is reported just below.
                myID_Art = CInt(clsGlobalFunctions.NZ(htrow("ID_Art_Habitat"), 0))

                ' Without a habitat species there is nothing to look up, so the record checks and
                ' Ortstyp checks are skipped for this child.
                If myID_Art = 0 Then
                    'Habitat-Ort ist kein Habitat
                    _Errors.Add(New clsCheck_MBCS_Item With {
                         .ErrorMsg = "Der Ort besitzt keine Angabe zur Habitatart.",
                         .TableName = "tblGeometrie",
                         .CheckGroup = "Prüfung Habitate",
                         .ErrorFieldName = "",
                         .ErrorFieldValue = "",
                         .ErrorMsgShort = "Keine Habitatart",
                         .KeyFieldName = "GUID_Ort",
                         .KeyValue = myGUID_HT,
                         .KorrekturInfo = "Der Ort [" & myHTBez & "] besitzt keine Angabe zur Habitatart.",
                         .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte
                    })
                    Continue For
                End If

                'Prüfe, ob ein Artnachweis dieser Art für dieses Habitat vorliegt

                If Me.IsCheckInternDataBase = True Then
                    ' In internal-database mode, tblDaten is counted live through DCount, using
                    ' OLE DB GUID formatting. Otherwise, the dataset's tblDaten is filtered
                    ' instead. In both modes the negative-record query runs only when no positive
                    ' record exists, so a positive record wins when both are present.
                    If Me.Application.Database.DCount("*", "tblDaten", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(myGUID_HT, Application.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & myID_Art) > 0 Then
                        myFound_ZA = True
                    Else
                        'Prüfe, ob ein negativnachweis der Zielart erfasst ist
                        If Me.Application.Database.DCount("*", "tblDaten", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(myGUID_HT, _Application.Database.OLEDBConnection, ",", True) & " AND ID_Art_Negativnachweis=" & myID_Art) > 0 Then

                            myFound_Neg_ZA = True
                        End If
                    End If
                Else
                    'Prüfe, ob ein Artnachweis dieser Art für dieses Habitat vorliegt
                    If Me._Dataset.Tables("tblDaten").Select("GUID_Ort='" & clsGlobalFunctions.FormatGUID_DataTable(myGUID_HT, Application.Database.DBMS) & "' AND ID_Art=" & myID_Art).Count > 0 Then
                        myFound_ZA = True
                    Else
                        'Prüfe, ob ein negativnachweis der Zielart erfasst ist

                        If Me._Dataset.Tables("tblDaten").Select("GUID_Ort='" & clsGlobalFunctions.FormatGUID_DataTable(myGUID_HT, Application.Database.DBMS) & "' AND ID_Art_Negativnachweis=" & myID_Art).Count > 0 Then


                            myFound_Neg_ZA = True
                        End If
                    End If
                End If

                ' Outcomes: a positive record with Ortstyp 32 is an error, and a negative record
                ' without Ortstyp 32 is an error. Having neither record is also an error. A
                ' positive record without 32, or a negative record with 32, passes.
                If myFound_ZA = True Then
                    'Habitat besitzt einen Artnachweis

                    'Ortstyp darf nicht Monoitoring Potentielles Habitat sein
                    Dim myOrtstypRows = _Dataset.Tables("tblGeometrieOrtstypen").Select("GUID_Ort='" & clsGlobalFunctions.FormatGUID_DataTable(myGUID_HT, Application.Database.DBMS) & "' AND ID_Ortstyp=32")
                    If myOrtstypRows.Count > 0 Then
                        _Errors.Add(New clsCheck_MBCS_Item With {
                             .ErrorMsg = "Der Ort besitzt den Ortstyp [Monitoring Potentielles Habitat].",
                             .TableName = "tblGeometrie",
                             .CheckGroup = "Prüfung Habitate",
                             .ErrorFieldName = "",
                             .ErrorFieldValue = "",
                             .ErrorMsgShort = "Ortstyp [Monitoring Potentielles Habitat] vorhanden",
                             .KeyFieldName = "GUID_Ort",
                             .KeyValue = myGUID_HT,
                             .KorrekturInfo = "Sie haben für das Habitat [" & myHTBez & "] die Zielart erfasst. Der Ortstyp darf nicht [Monitoring Potentielles Habitat] sein.",
                             .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte
                        })
                        Continue For
                    End If
                ElseIf myFound_Neg_ZA = True Then
                    'Habitat besitzt einen Negativnachweis der Zielart

                    'Ortstyp muss Monitoring Potentielles Habitat sein

                    Dim myOrtstypRows = _Dataset.Tables("tblGeometrieOrtstypen").Select("GUID_Ort='" & clsGlobalFunctions.FormatGUID_DataTable(myGUID_HT, Application.Database.DBMS) & "' AND ID_Ortstyp=32")
                    If myOrtstypRows.Count = 0 Then

                        _Errors.Add(New clsCheck_MBCS_Item With {
                              .ErrorMsg = "Der Ort besitzt nicht den Ortstyp [Monitoring Potentielles Habitat].",
                              .TableName = "tblGeometrie",
                              .CheckGroup = "Prüfung Habitate",
                              .ErrorFieldName = "",
                              .ErrorFieldValue = "",
                              .ErrorMsgShort = "Ortstyp [Monitoring Potentielles Habitat] fehlt",
                              .KeyFieldName = "GUID_Ort",
                              .KeyValue = myGUID_HT,
                              .KorrekturInfo = "Sie haben für das Habitat [" & myHTBez & "] einen Negativnachweis der Zielart erfasst. Der Ortstyp [Monitoring Potentielles Habitat] muss für dieses Habitat vergeben sein.",
                              .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte
                        })
                        Continue For

                    End If


                Else
                    ' Reached when tblDaten holds neither a record nor a negative record of the
                    ' habitat species at this child.
                    _Errors.Add(New clsCheck_MBCS_Item With {
                        .ErrorMsg = "Keine Erfassung der Zielart.",
                        .TableName = "tblGeometrie",
                        .CheckGroup = "Prüfung Habitate",
                        .ErrorFieldName = "",
                        .ErrorFieldValue = "",
                        .ErrorMsgShort = "Erfassung der Zielart fehlt",
                        .KeyFieldName = "GUID_Ort",
                        .KeyValue = myGUID_HT,
                        .KorrekturInfo = "Sie haben für das Habitat [" & myHTBez & "] nicht die Zielart erfasst. Tragen Sie entweder einen Artnachweis der Zielart zu diesem Habitat oder einen Negativnachwies und den Ortstyp [Monitoring Potentielles Habitat] ein.",
                        .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte
                    })
                    Continue For
                End If

            Next

            ' myHTFound is set only for children that pass both name filters, so this
            ' reports when none of the parent's children matched the habitat pattern.
            If myHTFound = False Then
                'Es wurde kein Habitat gefunden
                _Errors.Add(New clsCheck_MBCS_Item With {
                                     .ErrorMsg = "Der Ort besitzt kein untergeordnetes Habitat.",
                                     .TableName = "tblGeometrie",
                                     .CheckGroup = "Prüfung Habitate",
                                     .ErrorFieldName = "",
                                     .ErrorFieldValue = "",
                                     .ErrorMsgShort = "Kein Habitat",
                                     .KeyFieldName = "GUID_Ort",
                                     .KeyValue = myGUID_Ort,
                                     .KorrekturInfo = "Der Ordner [" & myOrtsbez & "] besitzt kein untergeordnetes Habitat.",
                                     .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte
                                })
            End If
        Next
    End Sub

#End Region

#Region "Untersuchungsgebiete"

    ''' <summary>
    ''' Checks study-area folders whose children form a name-ordered series of areas, each starting
    ''' with a four-digit numeric part. Every folder and every child needs a geometry. Each child's
    ''' geometry must differ from the previous child's geometry, and the folder's geometry must
    ''' match that of the last child with geometry.
    ''' </summary>
    Private Sub Do_CheckOrte_Special_UGsWerkvertrag()
        Dim myUserChecks_Special1 As Boolean = False

        If Check_UserChecks = True Then
            For Each _check In User_Checks
                Select Case _check.Modus
                    Case clsUserCheck.eModus.Orte
                        Select Case _check.SpecialFunction
                            Case clsUserCheck.eSpecialFunction.HLNUG_Orte_UGsWerkvertrag
                                myUserChecks_Special1 = True
                        End Select
                End Select
            Next
        End If

        If myUserChecks_Special1 = False Then
            Exit Sub
        End If

        ' Progress is first reset to a one-step range and then sized to the selected rows below.
        SetProgressValues(1, 0)
        SetProgressText("Do_CheckOrte_Special_UGsWerkvertrag")

        ' Same selection as the habitat check: group rows whose name contains "_UG_", sorted by
        ' name.
        Dim _Rows = _Dataset.Tables("tblGeometrie").Select("Ortsbezeichnung LIKE '%[_]UG[_]%' AND Flag_Group=1", "Ortsbezeichnung ASC")

        Me.SetProgressValues(_Rows.Count, 0)

        Dim myOrtsbez As String = ""
        Dim myGUID_Ort As String = ""
        Dim myIndex_TrennzeichenUG = 0
        Dim myUGBez As String = ""
        Dim myUGGeometry As Geometry = Nothing

        Dim mySecondUGBez As String = ""
        Dim mySecondUGGeometry As Geometry = Nothing
        Dim mySecondUGGUID As String = ""

        Dim myUGHTWork As String = ""

        For Each row As DataRow In _Rows
            Me._Progress?.PerformStep()

            _Counter += 1
            If _Counter > _Rows.Count / 100 Then
                _Counter = 0
                System.Windows.Forms.Application.DoEvents()
            End If

            Select Case _WorkState
                Case clsEnums.eExportState.CancelQuestioned
                    _WorkState = clsEnums.eExportState.NoWork

                    RaiseEvent WorkCanceled()

                    Exit Sub

                Case clsEnums.eExportState.NoWork
                    Exit Sub

            End Select

            ' Cleared per folder so a missing WKB never reuses the previous folder's geometry.
            myUGGeometry = Nothing

            myOrtsbez = CStr(clsGlobalFunctions.NZ(row("Ortsbezeichnung"), ""))
            myGUID_Ort = clsGlobalFunctions.NZ(row("GUID_Ort"), "").ToString

            If myOrtsbez.ToUpper.Contains("_UG_") = False Then Continue For

            myIndex_TrennzeichenUG = myOrtsbez.ToUpper.IndexOf("_UG_")
            myUGBez = myOrtsbez.Substring(0, myIndex_TrennzeichenUG)

            ' Same rule as the habitat check: the text before "_UG_" must be exactly eight
            ' characters long.
            If myUGBez.Length <> 8 Then Continue For

            ' NZ turns a null WKB into an empty string, so only rows with content are converted.
            ' The value is then cast directly to a byte array and parsed by BinaryToGeometry.
            If clsGlobalFunctions.NZ(row("WKB"), "").ToString.Trim <> "" Then
                myUGGeometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(DirectCast(row("WKB"), Byte()))
            End If

            ' A missing folder geometry is reported, but its children are still checked; only the
            ' final folder-to-child comparison is skipped.
            If myUGGeometry Is Nothing Then
                'Ordner hat keine geometrie
                _Errors.Add(New clsCheck_MBCS_Item With {
                                     .ErrorMsg = "Der Ort besitzt keine Geometrie.",
                                     .TableName = "tblGeometrie",
                                     .CheckGroup = "Prüfung Untersuchungsgebiete",
                                     .ErrorFieldName = "",
                                     .ErrorFieldValue = "",
                                     .ErrorMsgShort = "Geometrie fehlt",
                                     .KeyFieldName = "GUID_Ort",
                                     .KeyValue = myGUID_Ort,
                                     .KorrekturInfo = "Der Ordner [" & myOrtsbez & "] besitzt keine Geometrie.",
                                     .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte
                                })
            End If

            ' Children come back sorted by name, and that order defines which child is "previous"
            ' in the comparison below.
            Dim UGRows = _Dataset.Tables("tblGeometrie").Select("GUID_Parent='" & clsGlobalFunctions.FormatGUID_DataTable(myGUID_Ort, Application.Database.DBMS) & "'", "Ortsbezeichnung ASC")
            ' Holds the geometry of the most recent child that passed the filters and had a
            ' geometry.
            Dim myCurrentComparisonGeometry As Geometry = Nothing

            Dim myLastOrtBez As String = ""
            Dim _LastOrtGUID As String = ""
            For Each ugrow As DataRow In UGRows
                mySecondUGGeometry = Nothing

                mySecondUGBez = CStr(clsGlobalFunctions.NZ(ugrow("Ortsbezeichnung"), ""))
                mySecondUGGUID = clsGlobalFunctions.NZ(ugrow("GUID_Ort"), "").ToString

                ' Child names must repeat the folder prefix plus "_UG_" (case-insensitive).
                ' Habitats containing "_HT_" are excluded. The remainder needs at least four
                ' characters, with the first four numeric per IsNumber. For example,
                ' "12345678_UG_0002_Nord" passes, while "12345678_UG_AB" fails the length test.
                If mySecondUGBez.ToUpper.StartsWith(myUGBez.ToUpper & "_UG_") = False Then Continue For

                myUGHTWork = mySecondUGBez.Substring((myUGBez.ToUpper & "_UG_").Length)
                If myUGHTWork.ToUpper.Contains("_HT_") = True Then
                    Continue For
                ElseIf myUGHTWork.Length < 4 Then
                    Continue For
                ElseIf Not (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(myUGHTWork.Substring(0, 4))) Then
                    Continue For
                End If

                If clsGlobalFunctions.NZ(ugrow("WKB"), "").ToString.Trim <> "" Then
                    mySecondUGGeometry = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(DirectCast(ugrow("WKB"), Byte()))
                End If

                ' A child without geometry is reported and leaves the comparison geometry and last
                ' name unchanged. The next child is therefore compared with the last one that had
                ' a geometry.
                If mySecondUGGeometry Is Nothing Then
                    'Ordner hat keine geometrie
                    _Errors.Add(New clsCheck_MBCS_Item With {
                                     .ErrorMsg = "Der Ort besitzt keine Geometrie.",
                                     .TableName = "tblGeometrie",
                                     .CheckGroup = "Prüfung Untersuchungsgebiete",
                                     .ErrorFieldName = "",
                                     .ErrorFieldValue = "",
                                     .ErrorMsgShort = "Geometrie fehlt",
                                     .KeyFieldName = "GUID_Ort",
                                     .KeyValue = mySecondUGGUID,
                                     .KorrekturInfo = "Das Untersuchungsgebiet [" & mySecondUGBez & "] besitzt keine Geometrie.",
                                     .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte
                                })
                Else

                    If myCurrentComparisonGeometry IsNot Nothing Then
                        ' Geometries are compared by their text form, so only an exact textual
                        ' match counts as unchanged. The same shape with a different vertex order
                        ' produces different text and passes.
                        If myCurrentComparisonGeometry.ToString.Trim = mySecondUGGeometry.ToString.Trim Then
                            _Errors.Add(New clsCheck_MBCS_Item With {
                                        .ErrorMsg = "Der Ort besitzt keine geänderte Geometrie.",
                                        .TableName = "tblGeometrie",
                                        .CheckGroup = "Prüfung Untersuchungsgebiete",
                                        .ErrorFieldName = "",
                                        .ErrorFieldValue = "",
                                        .ErrorMsgShort = "Geometrie unverändert",
                                        .KeyFieldName = "GUID_Ort",
                                        .KeyValue = mySecondUGGUID,
                                        .KorrekturInfo = "Das Untersuchungsgebiet [" & mySecondUGBez & "] hat die gleiche Geometrie wie das vorherige Untersuchungsgebiet [" & myLastOrtBez & "]. Untersuchungsgebiete dürfen nur neu erfasst werden, wenn sich die Geometrie zum vorherigen Untersuchungsgebiet geändert hat.",
                                        .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte
                                  })

                        End If
                    End If

                    ' A copy is kept, so the stored comparison geometry is a separate object from
                    ' the child's geometry.
                    myCurrentComparisonGeometry = mySecondUGGeometry.Copy
                    myLastOrtBez = mySecondUGBez
                    _LastOrtGUID = mySecondUGGUID
                End If
            Next

            ' Empty when no child passed the filters with a geometry. Folders whose matching
            ' children all lack geometry therefore get this error as well as the per-child errors.
            If myLastOrtBez.Trim = "" Then
                'Es wurde kein Untersuchungsgebiet gefunden
                _Errors.Add(New clsCheck_MBCS_Item With {
                                     .ErrorMsg = "Der Ort besitzt kein untergeordnetes Untersuchungsgebiet.",
                                     .TableName = "tblGeometrie",
                                     .CheckGroup = "Prüfung Untersuchungsgebiete",
                                     .ErrorFieldName = "",
                                     .ErrorFieldValue = "",
                                     .ErrorMsgShort = "Kein Untersuchungsgebiet",
                                     .KeyFieldName = "GUID_Ort",
                                     .KeyValue = myGUID_Ort,
                                     .KorrekturInfo = "Der Ordner [" & myOrtsbez & "] besitzt kein untergeordnetes Untersuchungsgebiet.",
                                     .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte
                                })
            End If

            ' prüfe, ob die Geometrie Parent dieselbe Ausdehung hat, wie die letzte Geometrie

            If myCurrentComparisonGeometry IsNot Nothing AndAlso myUGGeometry IsNot Nothing Then

                ' Runs only when both the folder and at least one child have a geometry. The
                ' folder's geometry text must equal that of the last such child in name order.
                If myCurrentComparisonGeometry.ToString.Trim <> myUGGeometry.ToString.Trim Then
                    _Errors.Add(New clsCheck_MBCS_Item With {
                                     .ErrorMsg = "Der Ort besitzt ke abweichende Geometrie.",
                                     .TableName = "tblGeometrie",
                                     .CheckGroup = "Prüfung Untersuchungsgebiete",
                                     .ErrorFieldName = "",
                                     .ErrorFieldValue = "",
                                     .ErrorMsgShort = "Geometrie abweichend",
                                     .KeyFieldName = "GUID_Ort",
                                     .KeyValue = myGUID_Ort,
                                     .KorrekturInfo = "Der Ordner [" & myOrtsbez & "] hat nicht die gleiche Geometrie wie das Untersuchungsgebiet [" & myLastOrtBez & "]. Ordner sollen immer die Geometrie des aktuellen Untersuchungsgebietes besitzen.",
                                     .Type = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCheckMBCSItemType.UserChecks_Orte
                                 })
                End If
            End If
        Next
    End Sub

#End Region

#Region "Dateien"

    ''' <summary>
    ''' Counts and hands each tblFiles row to Do_CheckFiles_Row, with the usual progress, UI
    ''' yielding and cancel handling. It returns silently if file checking is off, the table is
    ''' missing or empty, or the folder setting is blank or does not exist.
    ''' </summary>
    Private Sub Do_CheckFiles()

        If Me.Check_Files = False Then Exit Sub

        If Not _Dataset.Tables.Contains("tblFiles") Then Exit Sub
        If _Dataset.Tables("tblFiles").Rows.Count = 0 Then Exit Sub
        If Check_FilesFolder.Trim() = "" Then Exit Sub

        ' Rewrites the Check_FilesFolder field itself, so the trailing backslash stays on the
        ' setting after this call.
        If Not Check_FilesFolder.Trim().EndsWith("\") Then
            Check_FilesFolder = Check_FilesFolder.Trim() & "\"
        End If

        If Not Directory.Exists(Check_FilesFolder) Then Exit Sub

        Me.SetProgressText("Datei: Prüfe Dateien")
        Me.SetProgressValues(_Dataset.Tables("tblFiles").Rows.Count, 0)
        ' The counter is reset here, so UI yielding starts fresh for this loop.
        _Counter = 0

        For Each row As DataRow In _Dataset.Tables("tblFiles").Rows
            Me._Progress?.PerformStep()
            _Counter += 1
            If _Counter > _Dataset.Tables("tblFiles").Rows.Count / 100 Then
                _Counter = 0
                System.Windows.Forms.Application.DoEvents()
            End If
            Select Case _WorkState
                Case clsEnums.eExportState.CancelQuestioned
                    _WorkState = clsEnums.eExportState.NoWork

                    RaiseEvent WorkCanceled()

                    Exit Sub

                Case clsEnums.eExportState.NoWork
                    Exit Sub

                Case Else
                    ' Count_Files counts the rows handed on for checking, not the rows that pass.
                    _CheckData.Count_Files += 1
                    Do_CheckFiles_Row(row)

            End Select
        Next


    End Sub

#End Region


End Class
