' Processes the keys and data gathered during an import. It assigns ID_Vorgang and Aktenzeichen to
' BirdBase records that have no Aktenzeichen, marks remembered rings as used, and writes queued
' geometry updates. It also extends the region and place key sets with their missing ancestors,
' fills key collections from datasets, and cuts the tblDaten key set down to the keys that exist
' in the application database. The methods share the per-table GUIDs collections, the progress
' dialog and WorkState. Each long loop that sees WorkState at CancelQuestioned resets it to
' NoImport, raises WorkCanceled and stops at once.
Imports System.Text
Imports DevExpress.Data
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Tables
Imports NetTopologySuite.Geometries
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class clsImport_MBCS_MultiBaseCS

#Region "Private-Member"

    ''' <summary>
    ''' Ring entries keyed by string, each holding Zentrale, Ringserie and Ringnummer. Its Count is
    ''' read unconditionally in DoWorkForBirdBaseData, so it must be created before that method
    ''' runs.
    ''' </summary>
    Private _BirdBase_Home_Ringnummern_Beringung As Dictionary(Of String, udtRingnummer)


    ''' <summary>
    ''' Progress dialog that UpdateRegionen, UpdateOrte and AddGUIDsToGUIDCollection touch directly.
    ''' Each of them checks it for Nothing first.
    ''' </summary>
    Private WithEvents _Progress As NORNERIO.Standard.Components.Forms.frmProgress


#End Region

#Region "Public-Member"

    ''' <summary>
    ''' Raised right after WorkState is set back to NoImport. The raising method then returns False
    ''' or exits, leaving any database writes already made in place.
    ''' </summary>
    Public Event WorkCanceled As WorkCanceledEventHandler

#End Region

#Region "Dispose"

#End Region

#Region "Private Funktionen"


#Region "BirdBase"

    ''' <summary>
    ''' Works in two phases. The numbering phase runs only if the user may edit BirdBase places. The
    ''' ring phase runs in every case, including when no rows needed numbering. A cancel in either
    ''' phase leaves the UPDATEs already executed in the database.
    ''' </summary>
    Private Sub DoWorkForBirdBaseData()

        Dim sbSQL As New StringBuilder
        Dim oDataSet As DataSet

        Dim oBirdBaseFunctions As clsBirdBaseFunctions = Nothing

        Dim sGUID_Daten As String = ""
        Dim sZentrale As String = ""
        Dim iID_FundTyp As Integer = 0

        Dim sPraefix_BSGA As String
        Dim sPraefix_BSKO As String
        Dim sPraefix_EFGO As String
        Dim sPraefix_EFKO As String

        Dim iID_BSGA As Integer
        Dim iID_BSKO As Integer
        Dim iID_EFGO As Integer
        Dim iID_EFKO As Integer

        Dim bIsHomeZentrale As Boolean


        If Application.UserRights.AllowEditBirdBaseOrte = True Then

            sbSQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.ID_FundTyp AS ID_Fundtyp, tblDaten.Zentrale AS Zentrale ")
            sbSQL.Append("FROM tblDaten INNER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
            sbSQL.Append("WHERE ")
            sbSQL.Append("ID_AddIn=14 AND ")

            ' The empty-or-null test on Aktenzeichen is written in each DBMS's own dialect. The
            ' Oracle branch compares against a single space because Oracle stores empty strings as
            ' NULL, so NVL with '' would not match.
            Select Case Application.Database.DBMS
                Case eDBMS.eSQLServer
                    sbSQL.Append("ISNULL(Aktenzeichen,'')=''")
                Case eDBMS.eOracle
                    sbSQL.Append("NVL(Aktenzeichen,' ')=' '")
                Case eDBMS.ePostGreSQL
                    sbSQL.Append("COALESCE(Aktenzeichen,'')=''")
                Case Else
                    sbSQL.Append("(Aktenzeichen='' OR Aktenzeichen IS NULL)")
            End Select

            ' Each row supplies GUID_Daten, ID_Fundtyp and Zentrale, which the loop below reads.
            oDataSet = Application.Database.GetDataset(sbSQL.ToString)

            If oDataSet.Tables(0).Rows.Count > 0 Then

                Call SetProgressValues(oDataSet.Tables(0).Rows.Count, 0)

                Call SetProgressText("tblDatenZusatz: Aktualisiere Aktenzeichen")

                '___ Initialize BirdBaseFunctions 
                oBirdBaseFunctions = New clsBirdBaseFunctions(Application)

                '___ Praefixe ermitteln
                sPraefix_BSGA = oBirdBaseFunctions.GetPraefix(True, eFundTyp.Beringung, Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                ' With the line above, these make four prefixes: the boolean crossed with
                ' Beringung and Wiederfund. The True variants are the ones used below for rows
                ' whose Zentrale is the home Zentrale.
                sPraefix_BSKO = oBirdBaseFunctions.GetPraefix(False, eFundTyp.Beringung, Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                sPraefix_EFGO = oBirdBaseFunctions.GetPraefix(True, eFundTyp.Wiederfund, Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                sPraefix_EFKO = oBirdBaseFunctions.GetPraefix(False, eFundTyp.Wiederfund, Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

                '___ Nächste Aktenzeichen ermitteln
                iID_BSGA = oBirdBaseFunctions.GetNextID_Vorgang(True, eFundTyp.Beringung, Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
                ' Each starting number is read once. Every UPDATE then uses the current value and
                ' increments it, so numbers run consecutively within this run. Example: if
                ' iID_BSGA starts at 57 with prefix P, three home ringing rows get P57/, P58/ and
                ' P59/ followed by the current year, and the counter ends at 60.
                iID_BSKO = oBirdBaseFunctions.GetNextID_Vorgang(False, eFundTyp.Beringung, Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
                iID_EFGO = oBirdBaseFunctions.GetNextID_Vorgang(True, eFundTyp.Wiederfund, Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
                iID_EFKO = oBirdBaseFunctions.GetNextID_Vorgang(False, eFundTyp.Wiederfund, Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)

                '___ Nun alle GUIDs, die noch keine Aktenzeichen haben, durchgehen und gleich setzen
                For Each oRowDaten As DataRow In oDataSet.Tables(0).Rows

                    ' The step is counted before the cancel check, so a cancelled row still
                    ' advances the bar but is not updated.
                    Call PerformProgressStep()

                    If Me.WorkState = clsEnums.eImportState.CancelQuestioned Then
                        Me.WorkState = clsEnums.eImportState.NoImport
                        RaiseEvent WorkCanceled()
                        Exit Sub
                    End If

                    ' The GUID is normalised first so FormatGUID can render it in the
                    ' DBMS-specific literal for the WHERE clause.
                    sGUID_Daten = FormatGUID_Std(oRowDaten("GUID_Daten").ToString)
                    sZentrale = CStr(NZ(oRowDaten("Zentrale"), ""))
                    iID_FundTyp = CInt(NZ(oRowDaten("ID_Fundtyp"), 0))

                    ' Whether the row's Zentrale is the home Zentrale decides which pair of prefix
                    ' and counter is used.
                    bIsHomeZentrale = Application.NetObjects.BirdBaseZentralen.ZentraleByCode(sZentrale).IsHomeZentrale

                    If bIsHomeZentrale = True Then
                        '___ Beringung
                        Select Case iID_FundTyp
                            ' Only ID_FundTyp equal to Beringung takes the ringing prefix and
                            ' counter. Every other value, including anything unexpected, falls to
                            ' Case Else and uses the Wiederfund pair.
                            Case eFundTyp.Beringung, eFundTyp.Beringung
                                '___ Status ist Alter: Aktenzeichen schreiben
                                Application.Database.Execute("UPDATE tblDatenZusatz SET ID_Vorgang=" & iID_BSGA & ", Aktenzeichen='" & sPraefix_BSGA & iID_BSGA.ToString & "/" & Now.Year & "' WHERE GUID_Daten=" & FormatGUID(sGUID_Daten, Application.Database.DBMS, ",", True))
                                iID_BSGA += 1
                            Case Else
                                '___ Status ist Erstfang: Aktenzeichen schreiben
                                Application.Database.Execute("UPDATE tblDatenZusatz SET ID_Vorgang=" & iID_EFGO & ", Aktenzeichen='" & sPraefix_EFGO & iID_EFGO.ToString & "/" & Now.Year & "' WHERE GUID_Daten=" & FormatGUID(sGUID_Daten, Application.Database.DBMS, ",", True))
                                iID_EFGO += 1
                        End Select
                    Else
                        '___ Beringung
                        Select Case iID_FundTyp
                            ' Same split as above for rows of a non-home Zentrale, using the
                            ' False-variant prefixes and counters.
                            Case eFundTyp.Beringung, eFundTyp.Beringung
                                '___ Status ist Alter: Aktenzeichen schreiben
                                Application.Database.Execute("UPDATE tblDatenZusatz SET ID_Vorgang=" & iID_BSKO & ", Aktenzeichen='" & sPraefix_BSKO & iID_BSKO.ToString & "/" & Now.Year & "' WHERE GUID_Daten=" & FormatGUID(sGUID_Daten, Application.Database.DBMS, ",", True))
                                iID_BSKO += 1
                            Case Else
                                '___ Status ist Erstfang: Aktenzeichen schreiben
                                Application.Database.Execute("UPDATE tblDatenZusatz SET ID_Vorgang=" & iID_EFKO & ", Aktenzeichen='" & sPraefix_EFKO & iID_EFKO.ToString & "/" & Now.Year & "' WHERE GUID_Daten=" & FormatGUID(sGUID_Daten, Application.Database.DBMS, ",", True))
                                iID_EFKO += 1
                        End Select
                    End If

                Next


            End If


        End If

        ' Every stored ring is set to Verwendet through BirdBaseFunctions, one call per dictionary
        ' entry.
        If _BirdBase_Home_Ringnummern_Beringung.Count > 0 Then

            Call SetProgressValues(_BirdBase_Home_Ringnummern_Beringung.Count, 0)

            Call SetProgressText("tblRinge: Aktualisiere Ringverwendung")

            '___ Jetzt die Ringverwendung abgleichen
            For Each oRingEntry As KeyValuePair(Of String, udtRingnummer) In _BirdBase_Home_Ringnummern_Beringung

                '___ Jetzt die abgespeicherten Ringnummern als Verwendet markieren
                Call BirdBaseFunctions.SetRingVerwendet(oRingEntry.Value.Zentrale, oRingEntry.Value.Ringserie, oRingEntry.Value.Ringnummer, eRingverwendung.Verwendet)

                ' Here the ring is marked before the cancel check, so the ring that is current
                ' when a cancel arrives is still marked.
                Call PerformProgressStep()

                If Me.WorkState = clsEnums.eImportState.CancelQuestioned Then
                    Me.WorkState = clsEnums.eImportState.NoImport
                    RaiseEvent WorkCanceled()
                    Exit Sub
                End If

            Next


        End If

    End Sub


#End Region

#Region "tblGeometrie"

    ''' <summary>
    ''' Writes each queued geometry through Update_Geometry_Orte, keyed by the dictionary key.
    ''' Returns True when the queue was empty or fully written, and clears it only in the second
    ''' case. On cancel it returns False with the whole queue still present, including entries
    ''' already written.
    ''' </summary>
    Private Function UpdateOrteData() As Boolean

        If _Orte_Update.Count = 0 Then
            Return True
        End If

        Call SetProgressValues(_Orte_Update.Count, 0)

        Call SetProgressText("tblGeometrie: Aktualisiere Geometriedaten")

        For Each oEntry As KeyValuePair(Of String, Geometry) In _Orte_Update

            Call PerformProgressStep()

            If Me.WorkState = clsEnums.eImportState.CancelQuestioned Then
                Me.WorkState = clsEnums.eImportState.NoImport
                RaiseEvent WorkCanceled()

                Return False
            End If

            Call Application.NetObjects.Functions.Update_Geometry_Orte(Application.Database, oEntry.Key, oEntry.Value, "", False)

        Next

        _Orte_Update.Clear()

        Return True

    End Function

#End Region

#Region "Regionen"

    ''' <summary>
    ''' Finds the parents of every collected region and adds any parent not yet known, then that
    ''' parent's own ancestors through InsertGUIDsParentRegionen. New keys go to the collection
    ''' returned by Copy, while the loop indexes the collection from GUIDs. The copy is stored back
    ''' only after the loop. If no regions are collected, no query runs and the copy is stored
    ''' unchanged.
    ''' </summary>
    Private Sub UpdateRegionen()

        Dim oGUIDs_Regionen As New clsGUIDCollection(Application)
        Dim oGUIDs_Regionen_TMP As New clsGUIDCollection(Application)
        Dim sbSQL As StringBuilder


        Dim oDS As DataSet
        Dim sGUID_Parent As String
        Dim oGUIDs_Regionen_Insert As New List(Of String)


        oGUIDs_Regionen = Me.GUIDs(clsTables.eTables.tblRegionen)
        oGUIDs_Regionen_TMP = Me.GUIDs(clsTables.eTables.tblRegionen).Copy

        sbSQL = New StringBuilder

        Call SetProgressValues(oGUIDs_Regionen.Count, 0)

        Call SetProgressText("tblRegionen: Ermittle Elternelemente")

        ' GUIDs are gathered into a comma-separated list and sent in batches instead of one query
        ' per GUID.
        For i As Integer = 0 To oGUIDs_Regionen.Count - 1

            If sbSQL.Length > 0 Then sbSQL.Append(",")

            Select Case Me.ImportType
                Case eImportType.Online
                    sbSQL.Append(FormatGUID(oGUIDs_Regionen(i), eDBMS.eSQLServer, ",", True))
                Case eImportType.Dataset
                    ' For a DataSet import, the braces are removed and the value is wrapped in a
                    ' DataColumn expression Convert(..., 'System.Guid'), so the IN filter can
                    ' compare it with Guid columns in memory.
                    sbSQL.Append("Convert('" & FormatGUID_Std(oGUIDs_Regionen(i)).Replace("{", "").Replace("}", "") & "', 'System.Guid')")
                Case eImportType.DataBase
                    sbSQL.Append(FormatGUID(oGUIDs_Regionen(i), Me.Cnn, ",", True))
            End Select

            ' A batch is sent once the list passes 2000 characters, or at the last index so the
            ' remainder is not lost. A batch can therefore overrun 2000 by one GUID.
            If sbSQL.ToString.Length > 2000 Or i = oGUIDs_Regionen.Count - 1 Then

                ' The same IN list is passed in three forms: two table-qualified and one bare
                ' column name.
                oDS = Me.GetGUIDDataset("tblRegionen", "GUID_Parent", "tblRegionen.GUID_Region IN (" & sbSQL.ToString & ")", "tblRegionen.GUID_Region IN (" & sbSQL.ToString & ")", "GUID_Region IN (" & sbSQL.ToString & ")")

                sbSQL.Clear()
                oGUIDs_Regionen_Insert.Clear()

                For Each oRow As DataRow In oDS.Tables(0).Rows

                    ' A null parent becomes an empty string through ToString and is skipped by the
                    ' Trim check below.
                    sGUID_Parent = CStr(NZ(oRow.Item("GUID_Parent").ToString, ""))

                    If sGUID_Parent.Trim = "" Then
                        Continue For
                    End If

                    ' A parent equal to this fixed GUID is skipped like an empty one, so it is
                    ' never added or followed.
                    If GUID_Equal(sGUID_Parent, "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}") Then
                        Continue For
                    End If

                    '___ Gibt es das Parent-Element schon?
                    If oGUIDs_Regionen_TMP.Contains(sGUID_Parent) = False Then
                        ' Adding the parent to the working set before recursing keeps it from
                        ' being queued twice. This also limits the recursion, because only unseen
                        ' parents are followed.
                        oGUIDs_Regionen_TMP.Add(sGUID_Parent)
                        oGUIDs_Regionen_Insert.Add(sGUID_Parent)
                    End If

                Next

                If oGUIDs_Regionen_Insert.Count > 0 Then
                    ' The working set is passed ByRef, so ancestors found at any depth are known
                    ' to later batches.
                    Call Me.InsertGUIDsParentRegionen(oGUIDs_Regionen_Insert, oGUIDs_Regionen_TMP)
                End If


            End If

            ' The bar steps once per GUID, not once per batch.
            If Not _Progress Is Nothing Then
                _Progress?.PerformStep()
            End If


        Next

        ' The set now holds the original keys plus every ancestor found, apart from empty parents
        ' and the fixed one.
        Me.GUIDs(clsTables.eTables.tblRegionen) = oGUIDs_Regionen_TMP

    End Sub

    ''' <summary>
    ''' Same algorithm as UpdateRegionen, applied to tblGeometrie through GUID_Ort, with its own
    ''' fixed parent GUID that is skipped and InsertGUIDsParentOrte as the recursive step.
    ''' </summary>
    Private Sub UpdateOrte()

        Dim oGUIDs_Orte As clsGUIDCollection
        Dim oGUIDs_Orte_TMP As clsGUIDCollection
        Dim sbSQL As StringBuilder


        Dim oDS As DataSet
        Dim sGUID_Parent As String
        Dim oGUIDs_Orte_Insert As New List(Of String)

        oGUIDs_Orte = Me.GUIDs(clsTables.eTables.tblGeometrie)
        oGUIDs_Orte_TMP = Me.GUIDs(clsTables.eTables.tblGeometrie).Copy
        sbSQL = New StringBuilder

        Call SetProgressValues(oGUIDs_Orte.Count, 0)

        Call SetProgressText("tblGeometrie: Ermittle Elternelemente")

        For i As Integer = 0 To oGUIDs_Orte.Count - 1

            If sbSQL.Length > 0 Then sbSQL.Append(",")

            Select Case Me.ImportType
                Case eImportType.Online
                    sbSQL.Append(FormatGUID(oGUIDs_Orte(i), eDBMS.eSQLServer, ",", True))
                Case eImportType.Dataset
                    sbSQL.Append("Convert('" & FormatGUID_Std(oGUIDs_Orte(i)).Replace("{", "").Replace("}", "") & "', 'System.Guid')")
                Case eImportType.DataBase
                    sbSQL.Append(FormatGUID(oGUIDs_Orte(i), Me.Cnn, ",", True))
            End Select

            If sbSQL.ToString.Length > 2000 Or i = oGUIDs_Orte.Count - 1 Then

                oDS = Me.GetGUIDDataset("tblGeometrie", "GUID_Parent", "tblGeometrie.GUID_Ort IN (" & sbSQL.ToString & ")", "tblGeometrie.GUID_Ort IN (" & sbSQL.ToString & ")", "GUID_Ort IN (" & sbSQL.ToString & ")")

                sbSQL.Clear()
                oGUIDs_Orte_Insert.Clear()

                For Each oRow As DataRow In oDS.Tables(0).Rows

                    sGUID_Parent = CStr(NZ(oRow.Item("GUID_Parent").ToString, ""))

                    If sGUID_Parent.Trim = "" Then
                        Continue For
                    End If

                    If GUID_Equal(sGUID_Parent, "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}") Then
                        Continue For
                    End If

                    '___ Gibt es das Parent-Element schon?
                    If oGUIDs_Orte_TMP.Contains(sGUID_Parent) = False Then
                        oGUIDs_Orte_TMP.Add(sGUID_Parent)
                        oGUIDs_Orte_Insert.Add(sGUID_Parent)
                    End If

                Next

                If oGUIDs_Orte_Insert.Count > 0 Then
                    Call Me.InsertGUIDsParentOrte(oGUIDs_Orte_Insert, oGUIDs_Orte_TMP)
                End If


            End If

            If Not _Progress Is Nothing Then
                _Progress?.PerformStep()
            End If


        Next

        Me.GUIDs(clsTables.eTables.tblGeometrie) = oGUIDs_Orte_TMP

    End Sub

    ''' <summary>
    ''' Builds the IN list from GUIDs_Orte_New and reads GUID_Parent for it. Each parent not yet in
    ''' GUIDs_Orte_TMP is added there and followed by a recursive call. A branch ends when its
    ''' parents are empty, the fixed GUID, or already known.
    ''' </summary>
    Private Sub InsertGUIDsParentOrte(ByVal GUIDs_Orte_New As List(Of String), ByRef GUIDs_Orte_TMP As clsGUIDCollection)

        Dim sbSQL As StringBuilder = New StringBuilder
        Dim oDS As DataSet
        Dim sGUID_Parent As String
        Dim oGUIDs_Orte_Insert As New List(Of String)

        For Each sGUID As String In GUIDs_Orte_New

            If sbSQL.Length > 0 Then sbSQL.Append(",")

            Select Case Me.ImportType
                Case eImportType.Online
                    sbSQL.Append(FormatGUID(sGUID, eDBMS.eSQLServer, ",", True))
                Case eImportType.Dataset
                    sbSQL.Append("Convert('" & FormatGUID_Std(sGUID).Replace("{", "").Replace("}", "") & "', 'System.Guid')")
                Case eImportType.DataBase
                    sbSQL.Append(FormatGUID(sGUID, Me.Cnn, ",", True))
            End Select

            oDS = Me.GetGUIDDataset("tblGeometrie", "GUID_Parent", "tblGeometrie.GUID_Ort IN (" & sbSQL.ToString & ")", "tblGeometrie.GUID_Ort IN (" & sbSQL.ToString & ")", "GUID_Ort IN (" & sbSQL.ToString & ")")

            For Each oRow As DataRow In oDS.Tables(0).Rows
                sGUID_Parent = CStr(NZ(oRow.Item("GUID_Parent").ToString, ""))

                If sGUID_Parent.Trim = "" Then
                    Continue For
                End If

                If GUID_Equal(sGUID_Parent, "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}") Then
                    Continue For
                End If

                '___ Gibt es das Parent-Element schon in der original-Tabelle?
                If GUIDs_Orte_TMP.Contains(sGUID_Parent) = False Then
                    ' The ByRef set is shared across all recursion levels and with UpdateOrte, so
                    ' a place reached by two paths is added once.
                    GUIDs_Orte_TMP.Add(sGUID_Parent)
                    oGUIDs_Orte_Insert.Add(sGUID_Parent)
                End If

            Next

            If oGUIDs_Orte_Insert.Count > 0 Then
                Call Me.InsertGUIDsParentOrte(oGUIDs_Orte_Insert, GUIDs_Orte_TMP)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Region counterpart of InsertGUIDsParentOrte, working on tblRegionen through GUID_Region,
    ''' skipping the region fixed parent GUID and recursing the same way.
    ''' </summary>
    Private Sub InsertGUIDsParentRegionen(ByVal GUIDs_Regionen_New As List(Of String), ByRef GUIDs_Regionen_TMP As clsGUIDCollection)

        Dim sbSQL As StringBuilder = New StringBuilder
        Dim oDS As DataSet
        Dim sGUID_Parent As String
        Dim oGUIDs_Regionen_Insert As New List(Of String)

        For Each sGUID As String In GUIDs_Regionen_New

            If sbSQL.Length > 0 Then sbSQL.Append(",")

            Select Case Me.ImportType
                Case eImportType.Online
                    sbSQL.Append(FormatGUID(sGUID, eDBMS.eSQLServer, ",", True))
                Case eImportType.Dataset
                    sbSQL.Append("Convert('" & FormatGUID_Std(sGUID).Replace("{", "").Replace("}", "") & "', 'System.Guid')")
                Case eImportType.DataBase
                    sbSQL.Append(FormatGUID(sGUID, Me.Cnn, ",", True))
            End Select

            oDS = Me.GetGUIDDataset("tblRegionen", "GUID_Parent", "tblRegionen.GUID_Region IN (" & sbSQL.ToString & ")", "tblRegionen.GUID_Region IN (" & sbSQL.ToString & ")", "GUID_Region IN (" & sbSQL.ToString & ")")

            For Each oRow As DataRow In oDS.Tables(0).Rows
                sGUID_Parent = CStr(NZ(oRow.Item("GUID_Parent").ToString, ""))

                If sGUID_Parent.Trim = "" Then
                    Continue For
                End If

                If GUID_Equal(sGUID_Parent, "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}") Then
                    Continue For
                End If

                '___ Gibt es das Parent-Element schon in der original-Tabelle?
                If GUIDs_Regionen_TMP.Contains(sGUID_Parent) = False Then
                    GUIDs_Regionen_TMP.Add(sGUID_Parent)
                    oGUIDs_Regionen_Insert.Add(sGUID_Parent)
                End If

            Next

            If oGUIDs_Regionen_Insert.Count > 0 Then
                Call Me.InsertGUIDsParentRegionen(oGUIDs_Regionen_Insert, GUIDs_Regionen_TMP)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Adds each non-empty value of sGUID_FieldName, in standard GUID form, to the key collection
    ''' of oTable, except keys listed in _GUIDs_Replace. A dataset that is Nothing or has no rows
    ''' returns True with nothing added. Progress and cancel checks run only when DoUseProgress is
    ''' True and there are at least 1000 rows. A cancel returns False before the collection is
    ''' stored back.
    ''' </summary>
    Private Function AddGUIDsToGUIDCollection(ByVal oTable As clsTables.eTables, ByVal oDataset As DataSet, ByVal sGUID_FieldName As String, Optional ByVal DoUseProgress As Boolean = True) As Boolean

        Dim sGUID As String
        Dim bDoUseProgress As Boolean = True
        Dim oGUIDs As clsGUIDCollection
        Dim iOldMinDoEventsSteps As Integer

        If oDataset Is Nothing Then Return True

        If oDataset.Tables(0).Rows.Count = 0 Then Return True

        If DoUseProgress = True Then
            If oDataset.Tables(0).Rows.Count < 1000 Then
                bDoUseProgress = False
            End If

            If bDoUseProgress = True Then
                Call SetProgressValues(oDataset.Tables(0).Rows.Count, 0)
            End If
        Else
            bDoUseProgress = False
        End If

        oGUIDs = Me.GUIDs(oTable)

        If bDoUseProgress = True AndAlso Not _Progress Is Nothing Then
            iOldMinDoEventsSteps = _Progress.MinDoEventsSteps
            ' MinDoEventsSteps is raised to rows/500, capped at 2000, and restored after the loop.
            ' Example: 50,000 rows give 100, while 2,000,000 rows give 4000, which is capped at
            ' 2000.
            _Progress.MinDoEventsSteps = CInt(oDataset.Tables(0).Rows.Count / 500)
            If _Progress.MinDoEventsSteps > 2000 Then
                _Progress.MinDoEventsSteps = 2000
            End If
        End If

        For Each oRowDatensatz As DataRow In oDataset.Tables(0).Rows

            If bDoUseProgress = True Then
                Call PerformProgressStep()

                If Me.WorkState = clsEnums.eImportState.CancelQuestioned Then
                    Me.WorkState = clsEnums.eImportState.NoImport
                    RaiseEvent WorkCanceled()

                    Return False
                End If
            End If

            sGUID = NZ(oRowDatensatz.Item(sGUID_FieldName), "").ToString

            If sGUID.Trim = "" Then
                Continue For
            End If

            sGUID = FormatGUID_Std(sGUID)

            ' This check comes after normalisation, so the keys of _GUIDs_Replace are matched in
            ' standard form.
            If _GUIDs_Replace.ContainsKey(sGUID) Then
                Continue For
            End If

            Call oGUIDs.Add(sGUID)

        Next

        If bDoUseProgress = True AndAlso Not _Progress Is Nothing Then
            _Progress.MinDoEventsSteps = iOldMinDoEventsSteps
        End If


        ' Writes the collection back so the table's key set reflects the new keys.
        Me.GUIDs(oTable) = oGUIDs

        Return True

    End Function

#End Region

    Private Function CheckDeletedRecords() As Boolean

        Dim oGUIDs_Daten_TMP As clsGUIDCollection
        Dim oGUIDs_Daten As New clsGUIDCollection(Me.Application)
        Dim bDoUseProgress As Boolean = True
        Dim sbSQL As New StringBuilder
        Dim oDS As DataSet
        Dim sGUID As String
        Dim i As Integer

        oGUIDs_Daten_TMP = Me.GUIDs(clsTables.eTables.tblDaten)

        If oGUIDs_Daten_TMP.Count = 0 Then
            Return True
        End If

        If oGUIDs_Daten_TMP.Count < 1000 Then
            bDoUseProgress = False
        End If

        If bDoUseProgress = True Then
            Call SetProgressValues(oGUIDs_Daten_TMP.Count, 0)

        End If

        For i = 0 To oGUIDs_Daten_TMP.Count - 1


            If bDoUseProgress = True Then
                Call PerformProgressStep()

                If Me.WorkState = clsEnums.eImportState.CancelQuestioned Then
                    Me.WorkState = clsEnums.eImportState.NoImport
                    RaiseEvent WorkCanceled()

                    Return False
                End If
            End If

            ' Only the first GUID of a batch has no leading comma, since sbSQL is cleared after
            ' each batch is sent.
            If sbSQL.ToString.Trim = "" Then
                sbSQL.Append(FormatGUID(oGUIDs_Daten_TMP(i), Me.Application.Database.OLEDBConnection, ",", True))
            Else
                sbSQL.Append("," & FormatGUID(oGUIDs_Daten_TMP(i), Me.Application.Database.OLEDBConnection, ",", True))
            End If

            ' A batch is sent once the list exceeds MaxQueryLength, or at the last index so the
            ' remainder is not lost.
            If sbSQL.ToString.Length > Me.Application.Database.MaxQueryLength Or i = oGUIDs_Daten_TMP.Count - 1 Then

                ' Only GUIDs that exist are returned. Keys missing from the database drop out of
                ' the new set, and the keys kept are added in the form the database returns them.
                oDS = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE GUID_Daten IN (" & sbSQL.ToString & ")", Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)

                For Each oRow As DataRow In oDS.Tables(0).Rows

                    sGUID = NZ(oRow.Item("GUID_Daten"), "").ToString

                    If sGUID.Trim = "" Then
                        Continue For
                    End If

                    Call oGUIDs_Daten.Add(sGUID)
                Next

                sbSQL.Clear()

            End If

        Next

        ' The filtered collection replaces the previous tblDaten key set.
        Me.GUIDs(clsTables.eTables.tblDaten) = oGUIDs_Daten

        Return True

    End Function

#End Region


End Class
