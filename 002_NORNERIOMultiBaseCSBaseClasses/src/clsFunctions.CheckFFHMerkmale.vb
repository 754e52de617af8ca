' Checks the FFH assessment features of a species or a habitat type at one place and year, and
' returns a list of problem items (place name, BfN place ID, year, criterion, message). Both
' checks follow the same path. They guard the inputs and accept only place type codes 12 or 44.
' They look up the place name and BfN ID in tblGeometrie, load the assessments and drop rows whose
' validity range excludes the year. Then they flag rows whose own Jahr lies outside
' JahrVon/JahrBis and hand each row to a status helper, together with the IDs of all filled rows.
' Two small helpers resolve a place GUID to its area or part-area GUID by place type.
Imports System.Data.OleDb
Imports System.Text
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses.Toolfunctions.FileFolder
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.Controls.DataBase

Partial Public Class clsFunctions

    ''' <summary>
    ''' Filters the first table in place. A row stays when JahrVon/JahrBis contain Jahr, with 0
    ''' meaning an open bound, or when GUID_Bewertung is not empty; every other row is removed.
    ''' Example: JahrVon=2010, JahrBis=2015, Jahr=2018 matches no range branch, so the row is
    ''' removed unless it carries a GUID_Bewertung.
    ''' </summary>
    Public Sub CheckFFHBewertungenDataset(ByRef oDataset As DataSet, Jahr As Integer)
        ' Walks backwards so that RemoveAt(i) only shifts rows that have already been visited.
        For i As Integer = oDataset.Tables(0).Rows.Count - 1 To 0 Step -1
            ' The empty branches mean "keep the row". Both bounds 0 keeps it for any year.
            If NZ(oDataset.Tables(0).Rows(i)("JahrVon"), 0) = 0 AndAlso NZ(oDataset.Tables(0).Rows(i)("JahrBis"), 0) = 0 Then
            ElseIf NZ(oDataset.Tables(0).Rows(i)("JahrVon"), 0) = 0 AndAlso NZ(oDataset.Tables(0).Rows(i)("JahrBis"), 0) >= Jahr Then
            ElseIf NZ(oDataset.Tables(0).Rows(i)("JahrVon"), 0) <= Jahr AndAlso NZ(oDataset.Tables(0).Rows(i)("JahrBis"), 0) = 0 Then
            ElseIf NZ(oDataset.Tables(0).Rows(i)("JahrVon"), 0) <= Jahr AndAlso NZ(oDataset.Tables(0).Rows(i)("JahrBis"), 0) >= Jahr Then
            ElseIf Not GUID_Empty(NZ(oDataset.Tables(0).Rows(i)("GUID_Bewertung"), "").ToString) Then
            Else
                oDataset.Tables(0).Rows.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns an empty list when any input is missing or the place type is not 12 or 44. Otherwise
    ''' it returns the items collected for species features, identified by ID_KBS and grouped by
    ''' ID_KBSGruppe.
    ''' </summary>
    Public Function CheckFFHMerkmale(App As clsApplication, ID_Art As Integer, GUID_Ort As String, Jahr As Integer, Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As List(Of udtCheckFFHItems)
        Dim IDs As New List(Of Integer)
        Dim ErrorString As String = ""
        Dim MaxYear As Integer = 0
        Dim MinYear As Integer = 0
        Dim Ortsbezeichnung As String = ""
        Dim ID_Ort_FFH_BfN As String = ""
        Dim Kriterium As String = ""
        Dim moreThenOneBewertung As Boolean = False

        ' A missing connection or a zero or blank argument yields an empty list rather than
        ' Nothing.
        If App.Database.OLEDBConnection Is Nothing Then Return New List(Of udtCheckFFHItems)
        If Jahr = 0 Then Return New List(Of udtCheckFFHItems)
        If Bundesland = 0 Then Return New List(Of udtCheckFFHItems)
        If ID_Art = 0 Then Return New List(Of udtCheckFFHItems)
        If GUID_Ort.Trim = "" Then Return New List(Of udtCheckFFHItems)

        Dim IDOrtstyp As Integer = App.NetObjects.Functions.GetFFHIDOrtstyp(App, GUID_Ort)

        Select Case IDOrtstyp
            Case 12, 44
            Case Else
                Return New List(Of udtCheckFFHItems)
        End Select

        ' The result is built through the function name, so the Exit Function further down returns
        ' whatever has been added by then.
        CheckFFHMerkmale = New List(Of udtCheckFFHItems)
        Ortsbezeichnung = NZ(Access.DLookup(App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "")
        ID_Ort_FFH_BFN = NZ(Access.DLookup(App.Database.OLEDBConnection, "ID_Ort_FFH_BFN", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "")
        ' The raw tblGeometrie value is passed through GetFFHIDOrtBfN before it goes into any
        ' item.
        ID_Ort_FFH_BFN = App.NetObjects.Functions.GetFFHIDOrtBfN(ID_Ort_FFH_BFN)

        Dim SQL As String = GetFFHBewertungenSQL(App, ID_Art, GUID_Ort, Jahr, Bundesland, True, True, False, 1)
        Dim DS As DataSet = App.Database.GetDataset(SQL)
        ' The rows are filtered against the same Jahr that was used to build the query.
        CheckFFHBewertungenDataset(DS, Jahr)

        moreThenOneBewertung = False

        ' Sets the flag when any row with a nonzero Jahr lies before JahrVon or after JahrBis.
        ' Each bound is only checked when it is greater than 0. Example: JahrVon=2012,
        ' JahrBis=2016, Jahr=2019 sets the flag. JahrVon=2012, JahrBis=0, Jahr=2019 does not.
        For Each DR As DataRow In DS.Tables(0).Rows
            If NZ(DR("Jahr"), 0) = 0 Then
            Else
                MinYear = NZ(DR("JahrVon"), 0)
                MaxYear = NZ(DR("JahrBis"), 0)
                If MinYear > 0 Then
                    If NZ(DR("Jahr"), 0) < MinYear Then moreThenOneBewertung = True
                End If
                If MaxYear > 0 Then
                    If NZ(DR("Jahr"), 0) > MaxYear Then moreThenOneBewertung = True
                End If
            End If
        Next

        ' Only one "Ungültiges Merkmal" item is added, however many rows are out of range.
        If moreThenOneBewertung Then
            CheckFFHMerkmale.Add(New udtCheckFFHItems With {.Ortsbezeichnung = Ortsbezeichnung, .ID_Ort_FFH_BfN = ID_Ort_FFH_BFN, .Jahr = Jahr,
                     .Kriterium = "Ungültiges Merkmal", .ErrorMessage = "Es wird ein Merkmal verwendet, dass für das ausgewählte Jahr nicht gültig ist."})
        End If

        For Each DR As DataRow In DS.Tables(0).Rows
            ' Only rows that GetFFHRowStatusIsFilled accepts contribute their ID. A null ID_KBS
            ' becomes -1.
            If GetFFHRowStatusIsFilled(DR) Then IDs.Add(NZ(DR("ID_KBS"), -1))
        Next

        ' With no filled row the per-row check is skipped, and the list may still hold the
        ' invalid-feature item.
        If IDs.Count = 0 Then Exit Function

        For Each DR As DataRow In DS.Tables(0).Rows

            ErrorString = GetFFHRowStatusMsg(DR, IDs)

            ' Status "OK" and blank messages are skipped, case- and whitespace-insensitively.
            If ErrorString.Trim.ToUpper = "OK" Then Continue For
            If ErrorString.Trim.ToUpper = "" Then Continue For

            ' Prefixes the criterion with its group label unless the text already contains that
            ' label, compared case-insensitively. Example: group 1 with Kriterium "Größe" becomes
            ' "Zustand Population: Größe", while "zustand population: Größe" stays unchanged.
            Select Case NZ(DR("ID_KBSGruppe"), 0)
                Case 1
                    If NZ(DR("Kriterium"), "").ToString.ToLower.Contains("Zustand Population:".ToLower) = False Then
                        Kriterium = "Zustand Population: " & NZ(DR("Kriterium"), "")
                    Else
                        Kriterium = NZ(DR("Kriterium"), "")
                    End If
                Case 2
                    If NZ(DR("Kriterium"), "").ToString.ToLower.Contains("Habitatqualität:".ToLower) = False Then
                        Kriterium = "Habitatqualität: " & NZ(DR("Kriterium"), "")
                    Else
                        Kriterium = NZ(DR("Kriterium"), "")
                    End If
                    ' Habitat-quality and impairment rows are dropped when another year of the
                    ' same data period has a rating for this ID_KBS. Population rows are never
                    ' dropped this way.
                    If HasOtherMerkmalInBZ(App, NZ(DR("ID_KBS"), 0), ID_Art, GUID_Ort, Jahr) = True Then Continue For
                Case 3
                    If NZ(DR("Kriterium"), "").ToString.ToLower.Contains("Beeinträchtigungen:".ToLower) = False Then
                        Kriterium = "Beeinträchtigungen: " & NZ(DR("Kriterium"), "")
                    Else
                        Kriterium = NZ(DR("Kriterium"), "")
                    End If
                    If HasOtherMerkmalInBZ(App, NZ(DR("ID_KBS"), 0), ID_Art, GUID_Ort, Jahr) = True Then Continue For
                Case Else
                    Kriterium = NZ(DR("Kriterium"), "")
            End Select

            CheckFFHMerkmale.Add(New udtCheckFFHItems With {.Ortsbezeichnung = Ortsbezeichnung, .ID_Ort_FFH_BfN = ID_Ort_FFH_BFN, .Jahr = Jahr,
                                 .Kriterium = Kriterium, .ErrorMessage = ErrorString})
        Next

        ' The dataset is disposed only on this path; the early Exit Function above leaves it
        ' undisposed.
        If Not DS Is Nothing Then
            DS.Dispose()
            DS = Nothing
        End If


    End Function

    ''' <summary>
    ''' Reports whether tblFFHBewertung holds, for the same species, ID_KBS and place, a record from
    ''' another year of Jahr's data period with a positive Bewertung or Bewertung_Gutachterlich.
    ''' </summary>
    Public Function HasOtherMerkmalInBZ(App As clsApplication, ID_KBS As Integer, ID_Art As Integer, GUID_Ort As String, Jahr As Integer) As Boolean
        Dim DS As DataSet
        Dim strSQL As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim MerkmalFound As Boolean = False

        strSQL.Clear()
        ' The year list comes from GetFFHDataPeriodJahrInSQL and is inserted into the IN clause as
        ' it is. Jahr itself is excluded, so only other years of the period count.
        strSQL.Append("SELECT * FROM tblFFHBewertung WHERE Jahr IN (" & GetFFHDataPeriodJahrInSQL(Jahr) & ") AND Jahr <> " & Jahr & " AND ")
        strSQL.Append("ID_Art=" & ID_Art & " AND ID_KBS=" & ID_KBS & " AND ")
        strSQL.Append("GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True))
        DS = App.Database.GetDataset(strSQL.ToString)

        ' Stops at the first record with either rating above 0. Null ratings count as 0.
        For Each DR As DataRow In DS.Tables(0).Rows
            If NZ(DR("Bewertung"), 0) > 0 Then
                MerkmalFound = True
                Exit For
            ElseIf NZ(DR("Bewertung_Gutachterlich"), 0) > 0 Then
                MerkmalFound = True
                Exit For
            End If
        Next

        If Not DS Is Nothing Then
            DS.Dispose()
            DS = Nothing
        End If

        Return MerkmalFound
    End Function

    ''' <summary>
    ''' Mirrors CheckFFHMerkmale for habitat types. It uses ID_KBSLRT, ID_KBSLRTGruppe and
    ''' GetFFHLRTRowStatusMsg, with the group labels Habitatstrukturen, Arteninventar and
    ''' Beeinträchtigungen. No row is suppressed by ratings from other years.
    ''' </summary>
    Public Function CheckFFHLRTMerkmale(App As clsApplication, ID_LRT As Integer, GUID_Ort As String, Jahr As Integer, Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender) As List(Of udtCheckFFHItems)
        Dim IDs As New List(Of Integer)
        Dim ErrorString As String = ""
        Dim MaxYear As Integer = 0
        Dim MinYear As Integer = 0
        Dim Ortsbezeichnung As String = ""
        Dim ID_Ort_FFH_BfN As String = ""
        Dim Kriterium As String = ""
        Dim moreThenOneBewertung As Boolean = False

        If App.Database.OLEDBConnection Is Nothing Then Return New List(Of udtCheckFFHItems)
        If Jahr = 0 Then Return New List(Of udtCheckFFHItems)
        If Bundesland = 0 Then Return New List(Of udtCheckFFHItems)
        If ID_LRT = 0 Then Return New List(Of udtCheckFFHItems)
        If GUID_Ort.Trim = "" Then Return New List(Of udtCheckFFHItems)

        Dim IDOrtstyp As Integer = App.NetObjects.Functions.GetFFHIDOrtstyp(App, GUID_Ort)

        Select Case IDOrtstyp
            Case 12, 44
            Case Else
                Return New List(Of udtCheckFFHItems)
        End Select

        CheckFFHLRTMerkmale = New List(Of udtCheckFFHItems)
        Ortsbezeichnung = NZ(Access.DLookup(App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "")
        ID_Ort_FFH_BFN = NZ(Access.DLookup(App.Database.OLEDBConnection, "ID_Ort_FFH_BFN", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, App.Database.OLEDBConnection, ",", True), App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), "")
        ID_Ort_FFH_BFN = App.NetObjects.Functions.GetFFHIDOrtBfN(ID_Ort_FFH_BFN)

        Dim SQL As String = GetFFHLRTBewertungenSQL(App, ID_LRT, GUID_Ort, Jahr, Bundesland, True, True, False)
        Dim DS As DataSet = App.Database.GetDataset(SQL)
        CheckFFHBewertungenDataset(DS, Jahr)

        moreThenOneBewertung = False

        For Each DR As DataRow In DS.Tables(0).Rows
            If NZ(DR("Jahr"), 0) = 0 Then
            Else
                MinYear = NZ(DR("JahrVon"), 0)
                MaxYear = NZ(DR("JahrBis"), 0)
                If MinYear > 0 Then
                    If NZ(DR("Jahr"), 0) < MinYear Then moreThenOneBewertung = True
                End If
                If MaxYear > 0 Then
                    If NZ(DR("Jahr"), 0) > MaxYear Then moreThenOneBewertung = True
                End If
            End If
        Next

        If moreThenOneBewertung Then
            CheckFFHLRTMerkmale.Add(New udtCheckFFHItems With {.Ortsbezeichnung = Ortsbezeichnung, .ID_Ort_FFH_BfN = ID_Ort_FFH_BFN, .Jahr = Jahr,
                 .Kriterium = "Ungültiges Merkmal", .ErrorMessage = "Es wird ein Merkmal verwendet, dass für das ausgewählte Jahr nicht gültig ist."})
        End If

        For Each DR As DataRow In DS.Tables(0).Rows
            ' A null ID_KBSLRT becomes -1 in the list of filled IDs.
            If GetFFHRowStatusIsFilled(DR) Then IDs.Add(NZ(DR("ID_KBSLRT"), -1))
        Next

        If IDs.Count = 0 Then Exit Function

        For Each DR As DataRow In DS.Tables(0).Rows

            ErrorString = GetFFHLRTRowStatusMsg(DR, IDs)

            If ErrorString.Trim.ToUpper = "OK" Then Continue For
            If ErrorString.Trim.ToUpper = "" Then Continue For

            ' The same prefix rule applies: the label is added only when the criterion text does
            ' not already contain it, ignoring case.
            Select Case NZ(DR("ID_KBSLRTGruppe"), 0)
                Case 1
                    If NZ(DR("Kriterium"), "").ToString.ToLower.Contains("Habitatstrukturen:".ToLower) = False Then
                        Kriterium = "Habitatstrukturen: " & NZ(DR("Kriterium"), "")
                    Else
                        Kriterium = NZ(DR("Kriterium"), "")
                    End If
                Case 2
                    If NZ(DR("Kriterium"), "").ToString.ToLower.Contains("Arteninventar:".ToLower) = False Then
                        Kriterium = "Arteninventar: " & NZ(DR("Kriterium"), "")
                    Else
                        Kriterium = NZ(DR("Kriterium"), "")
                    End If
                Case 3
                    If NZ(DR("Kriterium"), "").ToString.ToLower.Contains("Beeinträchtigungen:".ToLower) = False Then
                        Kriterium = "Beeinträchtigungen: " & NZ(DR("Kriterium"), "")
                    Else
                        Kriterium = NZ(DR("Kriterium"), "")
                    End If
                Case Else
                    Kriterium = NZ(DR("Kriterium"), "")
            End Select

            CheckFFHLRTMerkmale.Add(New udtCheckFFHItems With {.Ortsbezeichnung = Ortsbezeichnung, .ID_Ort_FFH_BfN = ID_Ort_FFH_BFN, .Jahr = Jahr,
                                 .Kriterium = Kriterium, .ErrorMessage = ErrorString})
        Next

        If Not DS Is Nothing Then
            DS.Dispose()
            DS = Nothing
        End If


    End Function

    ''' <summary>
    ''' Returns False on missing inputs. Otherwise it loads the habitat-type assessments within the
    ''' current transaction, applies the same year filter, and returns the result of the overload
    ''' that takes the dataset.
    ''' </summary>
    Public Function CheckFFHLRTBewertungen(App As clsApplication, ID_LRT As Integer, GUID_Ort As String, Jahr As Integer, Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender, Optional OnlyBFN As Boolean = True) As Boolean
        If App.Database.OLEDBConnection Is Nothing Then Return False
        If Jahr = 0 Then Return False
        If Bundesland = 0 Then Return False
        If ID_LRT = 0 Then Return False
        If GUID_Ort.Trim = "" Then Return False

        Dim SQL As String = GetFFHLRTBewertungenSQL(App, ID_LRT, GUID_Ort, Jahr, Bundesland, True, False, False)
        Dim DS As DataSet = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, SQL, App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, False, 0)
        CheckFFHBewertungenDataset(DS, Jahr)
        Return CheckFFHLRTBewertungen(App, DS, ID_LRT, GUID_Ort, Jahr, OnlyBFN)
    End Function

    ''' <summary>
    ''' Place type 12 or 44 returns the place's own GUID, type 13 returns its parent's GUID, and any
    ''' other type returns an empty string. Each GUID is normalised by FormatGUID_Std.
    ''' </summary>
    Public Function GetGUID_Ort_UG(App As clsApplication, GUID_Ort As String) As String
        Select Case GetFFHIDOrtstyp(App, GUID_Ort)
            Case 12
                Return FormatGUID_Std(GUID_Ort)
            Case 13
                Return FormatGUID_Std(GetGUID_Ort_Parent(App, GUID_Ort))
            Case 44
                Return FormatGUID_Std(GUID_Ort)
        End Select

        Return ""
    End Function

    ''' <summary>
    ''' Returns the place's own normalised GUID only for place type 13; every other type gives an
    ''' empty string.
    ''' </summary>
    Public Function GetGUID_Ort_TF(App As clsApplication, GUID_Ort As String) As String
        Select Case GetFFHIDOrtstyp(App, GUID_Ort)
            Case 13
                Return FormatGUID_Std(GUID_Ort)
        End Select

        Return ""
    End Function


End Class
