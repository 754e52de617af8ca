' Checks the observations listed in GUID_Daten against tblDaten in batches. Each method appends
' formatted GUIDs to a comma-separated IN list until the list is longer than
' Application.Database.MaxQueryLength or the last GUID is reached, then queries that batch inside
' the open OLEDB transaction. One method reduces the results to a single shared ID_Kategorie. The
' others collect the GUIDs that meet a condition into a HashSet normalised with FormatGUID_Std:
' invalid species, already uploaded, wrong location type, no location, or a non-base location. All
' of them report through the Progress_SetProgressData and Progress_PerformProgressStep events,
' call DoEvents, and stop early once SaveDataCancelRequested is set, returning whatever was found
' up to that point.
#Region "Imports"

Imports NORNERIO.Standard.Components
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.netObject.clsExec
Imports NORNERIO.Standard.Controls.clsFilter
Imports NORNERIO.MultiBaseCS.Tables.clsGeneral
Imports NORNERIO.MultiBaseCS.Tables.clsSchnittstellen
Imports NORNERIO.Standard.PDF.clsGeneral
Imports NORNERIO.Standard.PDF.Holsts

#End Region

Partial Public Class clsBeobachtungenEdit


#Region "Properties"



#End Region '===================================================================================================


#Region "Save Data"


#End Region '=============================================================================================================




    ''' <summary>
    ''' Returns the one category shared by every queried observation, 0 as soon as two different
    ''' values appear, or -1 when nothing was found (empty GUID_Daten, no matching rows, or
    ''' cancelled before the first row). A NULL category counts as 0 through NZ. Example: batches
    ''' giving {5} then {5} return 5; {5} then {7} return 0 without querying further batches.
    ''' </summary>
    Public Function Get_GUID_Daten_ID_Kategorie() As Integer

        Dim SBInput As New StringBuilder
        Dim DS As DataSet
        Dim i As Integer
        ' -1 marks "no category seen yet"; real categories and the mixed/NULL result 0 are
        ' compared against it.
        Dim ID_Kategorie_Temp As Integer = -1

        ' The progress total is the number of GUIDs, so one step is meant per GUID, not per batch.
        RaiseEvent Progress_SetProgressData("Kategorien überprüfen", GUID_Daten.Count)

        For i = 0 To GUID_Daten.Count - 1

            ' Checked before each GUID is appended, so a cancel leaves the current partial batch
            ' unqueried.
            If SaveDataCancelRequested = True Then Exit For
            DoEvents()

            ' The first GUID of a batch goes in without a leading comma so the IN list never
            ' starts with ",".
            If SBInput.Length = 0 Then
                SBInput.Append(clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            Else
                SBInput.Append("," & clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            End If

            ' The length test runs after appending, so a batch can exceed MaxQueryLength by one
            ' GUID. For example, with a limit of 100 and 40-character entries, the third GUID
            ' pushes the list to about 122 characters and only then is it sent. The second
            ' condition flushes the remainder when the list ends.
            If SBInput.Length > Application.Database.MaxQueryLength Or i = GUID_Daten.Count - 1 Then

                ' DISTINCT removes repeats only within this batch; repeats across batches are
                ' handled by the comparison with ID_Kategorie_Temp below.
                DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                              "SELECT DISTINCT ID_Kategorie AS ID_Kategorie" &
                                                              " FROM tblDaten" &
                                                              " WHERE GUID_Daten IN (" & SBInput.ToString & ")",
                                                              Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                ' Cleared right after the query so the next GUID starts a fresh batch and takes
                ' the no-comma branch above.
                SBInput.Clear()

                ' Continue For jumps to the next GUID, so for the GUID that closed an empty batch
                ' no progress step is raised.
                If DS.Tables(0) Is Nothing Then Continue For
                If DS.Tables(0).Rows.Count = 0 Then Continue For

                For Each R As DataRow In DS.Tables(0).Rows

                    If SaveDataCancelRequested = True Then Exit For
                    DoEvents()

                    ' The first row fixes the candidate category; every later row, from any batch,
                    ' must equal it.
                    If ID_Kategorie_Temp = -1 Then
                        ID_Kategorie_Temp = clsGlobalFunctions.NZ(R.Item("ID_Kategorie"), 0)
                    Else
                        If ID_Kategorie_Temp <> clsGlobalFunctions.NZ(R.Item("ID_Kategorie"), 0) Then
                            ' A second distinct value ends the search at once; 0 is the "mixed
                            ' categories" result.
                            ID_Kategorie_Temp = 0
                            Return ID_Kategorie_Temp
                        End If
                    End If

                Next

            End If

            RaiseEvent Progress_PerformProgressStep()

        Next

        Return ID_Kategorie_Temp

    End Function

    ''' <summary>
    ''' Turns the species IDs of the given add-in type (clsAddInDataList.ID_Arten) into a
    ''' comma-separated list for an SQL IN clause. For example, IDs 3, 7 and 12 give "3,7,12".
    ''' Unbekannt, or a Nothing list, gives an empty string.
    ''' </summary>
    Private Function Get_Edit_ID_Art_Valid_In_SQL(ByVal Edit_ID_AddIn As clsEnums.eAddInType) As String

        Dim SB As New StringBuilder
        Dim AIDL As clsAddInDataList
        Dim l_ID_Art As List(Of Integer)

        If Edit_ID_AddIn = clsEnums.eAddInType.Unbekannt Then
            Return ""
        Else

            AIDL = New clsAddInDataList
            With AIDL
                .Application = Application
                .AddInType = Edit_ID_AddIn
                l_ID_Art = .ID_Arten
            End With

            If Not (l_ID_Art Is Nothing) Then
                For Each i As Integer In l_ID_Art
                    ' A comma is added only before the second and later IDs, so no trailing or
                    ' leading separator appears.
                    If SB.Length > 0 Then SB.Append(",")
                    SB.Append(i)
                Next
            End If

            Return SB.ToString

        End If

    End Function

    ''' <summary>
    ''' Returns the GUIDs of observations whose ID_Art, ID_Art_Negativnachweis and
    ''' ID_Art_NichtKartiert are all outside the add-in's allowed species. For Unbekannt it returns
    ''' an empty set immediately, without a query or any progress events.
    ''' </summary>
    Private Function Get_GUID_Daten_InValid_ID_Art(ByVal Edit_ID_AddIn As clsEnums.eAddInType) As HashSet(Of String)

        Dim SBInput As New StringBuilder
        Dim DS As DataSet
        Dim R As DataRow
        Dim GUID_Temp As String
        Dim HS As New HashSet(Of String)
        Dim i As Integer
        Dim Edit_ID_Art_Valid_In_SQL As String

        Select Case Edit_ID_AddIn

            Case clsEnums.eAddInType.Unbekannt
                Return New HashSet(Of String)

            Case Else

        End Select

        RaiseEvent Progress_SetProgressData("Beobachtungen mit ungültiger Artzuordnung ermitteln", GUID_Daten.Count)

        ' Built once before the loop and reused in every batch query, since it does not depend on
        ' the GUIDs.
        Edit_ID_Art_Valid_In_SQL = Get_Edit_ID_Art_Valid_In_SQL(Edit_ID_AddIn)

        For i = 0 To GUID_Daten.Count - 1

            If SaveDataCancelRequested = True Then Exit For
            DoEvents()

            If SBInput.Length = 0 Then
                SBInput.Append(clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            Else
                SBInput.Append("," & clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            End If

            If SBInput.Length > Application.Database.MaxQueryLength Or i = GUID_Daten.Count - 1 Then

                ' The three NOT IN conditions are joined with AND, so a row is returned only if
                ' none of the three columns holds an allowed ID. A row with NULL in any of these
                ' columns is not returned, because NOT on a NULL comparison is not true in SQL.
                DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                              "SELECT GUID_Daten AS GUID_Daten" &
                                                              " FROM tblDaten" &
                                                              " WHERE GUID_Daten IN (" & SBInput.ToString & ")" &
                                                              " AND NOT ID_Art IN (" & Edit_ID_Art_Valid_In_SQL & ")" &
                                                              " AND NOT ID_Art_Negativnachweis IN (" & Edit_ID_Art_Valid_In_SQL & ")" &
                                                              " AND NOT ID_Art_NichtKartiert IN (" & Edit_ID_Art_Valid_In_SQL & ")",
                                                              Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                SBInput.Clear()

                If DS.Tables(0) Is Nothing Then Continue For
                If DS.Tables(0).Rows.Count = 0 Then Continue For

                For Each R In DS.Tables(0).Rows

                    If SaveDataCancelRequested = True Then Exit For
                    DoEvents()

                    ' NZ turns a NULL GUID into "", and blank values are skipped so no empty entry
                    ' lands in the set.
                    GUID_Temp = clsGlobalFunctions.NZ(R.Item("GUID_Daten"), "").ToString
                    If GUID_Temp.Trim = "" Then Continue For
                    ' Normalised with FormatGUID_Std so the returned strings share one format
                    ' whatever the database returned. The HashSet absorbs repeats across batches.
                    GUID_Temp = clsGlobalFunctions.FormatGUID_Std(GUID_Temp)

                    HS.Add(GUID_Temp)

                Next

            End If

            RaiseEvent Progress_PerformProgressStep()

        Next

        Return HS

    End Function

    ''' <summary>
    ''' Returns the GUIDs of observations that are already synchronised. A row counts only when
    ''' Flag_Service is 1 and Date_Service_Upload is filled; either condition alone is not enough.
    ''' </summary>
    Private Function Get_GUID_Daten_In_Service() As HashSet(Of String)

        Dim SBInput As New StringBuilder
        Dim DS As DataSet
        Dim R As DataRow
        Dim GUID_Temp As String
        Dim HS As New HashSet(Of String)
        Dim i As Integer

        RaiseEvent Progress_SetProgressData("Beobachtungen ermitteln, die bereits synchronisiert wurden", GUID_Daten.Count)

        For i = 0 To GUID_Daten.Count - 1

            If SaveDataCancelRequested = True Then Exit For
            DoEvents()

            If SBInput.Length = 0 Then
                SBInput.Append(clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            Else
                SBInput.Append("," & clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            End If

            If SBInput.Length > Application.Database.MaxQueryLength Or i = GUID_Daten.Count - 1 Then

                ' The column is aliased GUID_Item, and that alias is the name read back from each
                ' row below.
                DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                                "SELECT GUID_Daten AS GUID_Item" &
                                                                " FROM tblDaten" &
                                                                " WHERE GUID_Daten IN (" & SBInput.ToString & ")" &
                                                                " AND Flag_Service=1" &
                                                                " AND NOT Date_Service_Upload IS NULL",
                                                                Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                SBInput.Clear()

                ' As in the other methods, an empty batch skips the progress step for the GUID
                ' that closed it.
                If DS.Tables(0) Is Nothing Then Continue For
                If DS.Tables(0).Rows.Count = 0 Then Continue For

                For Each R In DS.Tables(0).Rows

                    If SaveDataCancelRequested = True Then Exit For
                    DoEvents()

                    ' NULL becomes "", blank values are dropped, and the rest are brought to the
                    ' standard GUID format before being added.
                    GUID_Temp = clsGlobalFunctions.NZ(R.Item("GUID_Item"), "").ToString
                    If GUID_Temp.Trim = "" Then Continue For
                    GUID_Temp = clsGlobalFunctions.FormatGUID_Std(GUID_Temp)

                    HS.Add(GUID_Temp)

                Next

            End If

            RaiseEvent Progress_PerformProgressStep()

        Next

        Return HS

    End Function

    ''' <summary>
    ''' Returns the GUIDs of observations whose GUID_Ort is not linked, in tblGeometrieOrtstypen, to
    ''' the location type the add-in requires. Biber requires type 3 and Fledermaus type 8.
    ''' </summary>
    Private Function Get_GUID_Daten_InValid_ID_Ortstyp(ByVal Edit_ID_AddIn As clsEnums.eAddInType) As HashSet(Of String)

        Dim SBInput As New StringBuilder
        Dim DS As DataSet
        Dim R As DataRow
        Dim GUID_Temp As String
        Dim HS As New HashSet(Of String)
        Dim i As Integer
        Dim strSQL_ID_Ortstyp As String = ""

        ' The Select fixes the extra WHERE clause before the loop starts. Add-in types other than
        ' Biber and Fledermaus return an empty set without querying or raising progress events.
        Select Case Edit_ID_AddIn

            Case clsEnums.eAddInType.Biber
                strSQL_ID_Ortstyp = " AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=3)"

            Case clsEnums.eAddInType.Fledermaus
                strSQL_ID_Ortstyp = " AND NOT GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=8)"

            Case Else
                Return New HashSet(Of String)

        End Select

        RaiseEvent Progress_SetProgressData("Beobachtungen mit ungültigem Ortstyp ermitteln", GUID_Daten.Count)

        For i = 0 To GUID_Daten.Count - 1

            If SaveDataCancelRequested = True Then Exit For
            DoEvents()

            If SBInput.Length = 0 Then
                SBInput.Append(clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            Else
                SBInput.Append("," & clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            End If

            If SBInput.Length > Application.Database.MaxQueryLength Or i = GUID_Daten.Count - 1 Then

                ' strSQL_ID_Ortstyp already starts with " AND", so it is appended directly after
                ' the IN clause.
                DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                              "SELECT GUID_Daten AS GUID_Item" &
                                                              " FROM tblDaten" &
                                                              " WHERE GUID_Daten IN (" & SBInput.ToString & ")" &
                                                              strSQL_ID_Ortstyp,
                                                              Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                SBInput.Clear()

                If DS.Tables(0) Is Nothing Then Continue For
                If DS.Tables(0).Rows.Count = 0 Then Continue For

                For Each R In DS.Tables(0).Rows

                    If SaveDataCancelRequested = True Then Exit For
                    DoEvents()

                    ' Normalising each GUID keeps this set comparable with the sets returned by
                    ' the sibling methods.
                    GUID_Temp = clsGlobalFunctions.NZ(R.Item("GUID_Item"), "").ToString
                    If GUID_Temp.Trim = "" Then Continue For
                    GUID_Temp = clsGlobalFunctions.FormatGUID_Std(GUID_Temp)

                    HS.Add(GUID_Temp)

                Next

            End If

            RaiseEvent Progress_PerformProgressStep()

        Next

        Return HS

    End Function

    ''' <summary>
    ''' Returns the GUIDs of observations that have no location assigned (GUID_Ort IS NULL). It uses
    ''' the same batching, cancel and progress handling as the methods above.
    ''' </summary>
    Private Function Get_GUID_Daten_No_GUID_Ort() As HashSet(Of String)

        Dim SBInput As New StringBuilder
        Dim DS As DataSet
        Dim R As DataRow
        Dim GUID_Temp As String
        Dim HS As New HashSet(Of String)
        Dim i As Integer

        RaiseEvent Progress_SetProgressData("Beobachtungen ohne Ortszuordnung ermitteln", GUID_Daten.Count)

        For i = 0 To GUID_Daten.Count - 1

            If SaveDataCancelRequested = True Then Exit For
            DoEvents()

            If SBInput.Length = 0 Then
                SBInput.Append(clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            Else
                SBInput.Append("," & clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            End If

            If SBInput.Length > Application.Database.MaxQueryLength Or i = GUID_Daten.Count - 1 Then

                DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                                "SELECT GUID_Daten AS GUID_Item" &
                                                                " FROM tblDaten" &
                                                                " WHERE GUID_Daten IN (" & SBInput.ToString & ")" &
                                                                " AND GUID_Ort IS NULL",
                                                                Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                SBInput.Clear()

                ' A missing or empty result table only means no GUID in this batch lacks a
                ' location.
                If DS.Tables(0) Is Nothing Then Continue For
                If DS.Tables(0).Rows.Count = 0 Then Continue For

                For Each R In DS.Tables(0).Rows

                    If SaveDataCancelRequested = True Then Exit For
                    DoEvents()

                    ' Blank GUIDs are skipped, and the rest are normalised with FormatGUID_Std
                    ' before going into the set.
                    GUID_Temp = clsGlobalFunctions.NZ(R.Item("GUID_Item"), "").ToString
                    If GUID_Temp.Trim = "" Then Continue For
                    GUID_Temp = clsGlobalFunctions.FormatGUID_Std(GUID_Temp)

                    HS.Add(GUID_Temp)

                Next

            End If

            RaiseEvent Progress_PerformProgressStep()

        Next

        Return HS

    End Function

    ''' <summary>
    ''' Returns the GUIDs of observations that have a location assigned and are not marked as a base
    ''' location. Rows with Flag_Basisort other than 0 are left out even when GUID_Ort is set.
    ''' </summary>
    Private Function Get_GUID_Daten_GUID_Ort() As HashSet(Of String)

        Dim SBInput As New StringBuilder
        Dim DS As DataSet
        Dim R As DataRow
        Dim GUID_Temp As String
        Dim HS As New HashSet(Of String)
        Dim i As Integer

        RaiseEvent Progress_SetProgressData("Beobachtungen mit Ortszuordnung ermitteln", GUID_Daten.Count)

        For i = 0 To GUID_Daten.Count - 1

            If SaveDataCancelRequested = True Then Exit For
            DoEvents()

            If SBInput.Length = 0 Then
                SBInput.Append(clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            Else
                SBInput.Append("," & clsGlobalFunctions.FormatGUID(GUID_Daten(i), Application.Database.OLEDBConnection, ",", True))
            End If

            If SBInput.Length > Application.Database.MaxQueryLength Or i = GUID_Daten.Count - 1 Then

                ' Unlike the sibling queries, the column keeps the alias GUID_Daten, and the row
                ' read below uses that name.
                DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                                "SELECT GUID_Daten AS GUID_Daten" &
                                                                " FROM tblDaten" &
                                                                " WHERE GUID_Daten IN (" & SBInput.ToString & ")" &
                                                                " AND NOT GUID_Ort IS NULL AND Flag_Basisort=0",
                                                                Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                SBInput.Clear()

                If DS.Tables(0) Is Nothing Then Continue For
                If DS.Tables(0).Rows.Count = 0 Then Continue For

                For Each R In DS.Tables(0).Rows

                    ' A cancel inside the row loop ends only this batch's rows. The outer loop
                    ' then stops at its own check before the next GUID.
                    If SaveDataCancelRequested = True Then Exit For
                    DoEvents()

                    GUID_Temp = clsGlobalFunctions.NZ(R.Item("GUID_Daten"), "").ToString
                    If GUID_Temp.Trim = "" Then Continue For
                    GUID_Temp = clsGlobalFunctions.FormatGUID_Std(GUID_Temp)

                    HS.Add(GUID_Temp)

                Next

            End If

            ' One progress step per GUID, matching the total set by Progress_SetProgressData at
            ' the start.
            RaiseEvent Progress_PerformProgressStep()

        Next

        ' The set can be partial if SaveDataCancelRequested was set during the scan.
        Return HS

    End Function

End Class
