' Recomputes the grades of each assessment criterion row from its measured value and A/C
' thresholds, and saves any changed grade through clsFFHBewertung. Each graded row is then fed
' into the shared FFHAggregation object. After that loop, the rows and stored records for the
' population, habitat and impairment totals and the yearly overall total are derived from that
' aggregation. A total is deleted when it has no value and stored when it changes. The first loop
' must run before the totals phase, because it captures the totals' current grades and GUIDs.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Partial Public Class clsFunctions

#Region "Funktionen / (inkl. Property-Set/Get)"

    ''' <summary>
    ''' Returns True on every path. It adds three text columns to the first table, so that table
    ''' must not already contain them; a second call on the same dataset would make Columns.Add
    ''' throw. FFHAggregation is shared instance state that is cleared and refilled here, so two
    ''' calls must not overlap.
    ''' </summary>
    Private Function CheckFFHBewertungen(ByVal App As clsApplication, ByRef oDataset As DataSet, ByVal ID_Art As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer, ByVal OnlyBFN As Boolean) As Boolean

        Dim ID_KBS As Integer
        Dim ID_KBSGruppe As Integer
        Dim ID_Mapping As Integer
        Dim Bewertung As Integer
        Dim Bewertung_Gutachterlich As Integer
        Dim Grenze_A As Double
        Dim Grenze_C As Double
        Dim ID_Datatype As clsEnums.eFFHDataType
        Dim GUID As String
        Dim dWert_Double As Double
        Dim dBewertung As Integer
        Dim dBewertung_Gutachterlich As Integer

        ' Grades of the three total rows as found in the dataset. The G variants hold the expert
        ' grades, and they stay 0 if no such row exists.
        Dim BewertungPop As Integer = 0 'u. teilweise H. u. D.
        Dim BewertungHab As Integer = 0
        Dim BewertungBee As Integer = 0
        Dim BewertungPopG As Integer = 0
        Dim BewertungHabG As Integer = 0
        Dim BewertungBeeG As Integer = 0
        Dim oBewertung As clsFFHBewertung
        ' GUIDs of the stored total records. Empty means no record exists yet, and the totals
        ' phase then creates one from the criterion ID, ID_Art, GUID_Ort and Jahr.
        Dim GUID_Bewertung_Pop As String = ""
        Dim GUID_Bewertung_Hab As String = ""
        Dim GUID_Bewertung_Bee As String = ""
        ' Key under which a criterion is aggregated.
        Dim IDs_Req As String = ""
        Dim Bewertungseinheit As String = ""

        ' Display columns filled per row below. They start as DBNull, so a row keeps no text when
        ' there is no value or the grade is outside 1 to 3.
        oDataset.Tables(0).Columns.Add("Wert_Text", Type.GetType("System.String"))
        oDataset.Tables(0).Columns.Add("Bewertung_Text", Type.GetType("System.String"))
        oDataset.Tables(0).Columns.Add("Bewertung_Gutachterlich_Text", Type.GetType("System.String"))

        ' Clearing drops the grades left over from the previous call before the rows are added
        ' again.
        FFHAggregation.Clear()

        For Each oRow As DataRow In oDataset.Tables(0).Rows
            ID_KBS = NZ(oRow.Item("ID_KBS"), 0)
            ID_Datatype = NZ(oRow.Item("ID_DataType"), 0)
            IDs_Req = NZ(oRow.Item("IDs_Required"), "")
            ' A row without required IDs is aggregated under its own criterion ID.
            If IDs_Req.Trim = "" Then IDs_Req = ID_KBS.ToString.Trim

            ' Data types 6 to 17 are skipped entirely: no regrading, no aggregation and no display
            ' text.
            Select Case ID_Datatype
                Case 6 To 17
                    Continue For
            End Select

            ' The total rows are only recorded here, not graded or aggregated. Their ID_DataType
            ' is set to 0 in the row, and their grade and text are set in the totals phase after
            ' the loop. Each Case calls GetIDKBS at run time, and the cases are tried in order.
            Select Case ID_KBS
                Case Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population)
                    BewertungPop = NZ(oRow.Item("Bewertung"), 0)
                    BewertungPopG = NZ(oRow.Item("Bewertung_Gutachterlich"), 0)
                    GUID_Bewertung_Pop = NZ(oRow.Item("GUID_Bewertung"), "").ToString

                    oRow.Item("ID_DataType") = 0
                    Continue For

                Case Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
                    BewertungHab = NZ(oRow.Item("Bewertung"), 0)
                    BewertungHabG = NZ(oRow.Item("Bewertung_Gutachterlich"), 0)
                    GUID_Bewertung_Hab = NZ(oRow.Item("GUID_Bewertung"), "").ToString

                    oRow.Item("ID_DataType") = 0
                    Continue For

                Case Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                    BewertungBee = NZ(oRow.Item("Bewertung"), 0)
                    BewertungBeeG = NZ(oRow.Item("Bewertung_Gutachterlich"), 0)
                    GUID_Bewertung_Bee = NZ(oRow.Item("GUID_Bewertung"), "").ToString

                    oRow.Item("ID_DataType") = 0
                    Continue For
            End Select

            ID_KBSGruppe = NZ(oRow.Item("ID_KBSGruppe"), 0)
            ID_Mapping = NZ(oRow.Item("ID_Mapping"), 0)

            Bewertung = NZ(oRow.Item("Bewertung"), 0)
            Bewertung_Gutachterlich = NZ(oRow.Item("Bewertung_Gutachterlich"), 0)

            Grenze_A = NZ(oRow.Item("Grenze_A"), 0)
            Grenze_C = NZ(oRow.Item("Grenze_C"), 0)

            ID_Datatype = CInt(NZ(oRow.Item("ID_DataType"), 0))
            GUID = NZ(oRow.Item("GUID_Bewertung"), "").ToString

            ' -1 marks a missing numeric value; the checks below treat any value above -1 as
            ' present.
            dWert_Double = NZ(oRow.Item("Wert_Double"), -1)

            Bewertungseinheit = NZ(oRow.Item("B"), "").ToString

            ' -1 means no new grade was derived, so nothing is written for that field.
            dBewertung = -1
            dBewertung_Gutachterlich = -1

            ' Only rows with an existing stored record are regraded, since the record is reopened
            ' by this GUID to save changes.
            If GUID.Trim <> "" Then 'wenn vorhanden

                Select Case ID_Datatype


                    Case clsEnums.eFFHDataType.DT_Prozent, clsEnums.eFFHDataType.DT_Prozent_Wert_Optional

                        ' A grade is derived only if a value exists and at least one threshold is
                        ' positive.
                        If dWert_Double > -1 AndAlso (Grenze_A > 0 OrElse Grenze_C > 0) Then

                            'sicherstellen, dass Wert als Wert von 0 - 1 vorliegt.
                            If dWert_Double > 1 Then dWert_Double /= 100
                            ' Percent values above 1 are taken as whole percents and then clamped
                            ' to 0 to 1. For example, 45 becomes 0.45, and 250 becomes 2.5 and
                            ' then 1. A value of 1 or less is left as a fraction, so 1 means 100
                            ' percent.
                            If dWert_Double > 1 Then dWert_Double = 1
                            If dWert_Double < 0 Then dWert_Double = 0
                            ' The normalized fraction is written back so that the saved value and
                            ' the percent display below both use it.
                            oRow.Item("Wert_Double") = dWert_Double

                            dBewertung = GetFFHBewertung(dWert_Double, Grenze_A, Grenze_C)
                        End If

                    Case clsEnums.eFFHDataType.DT_Double, clsEnums.eFFHDataType.DT_Double_Wert_Optional

                        If dWert_Double > -1 AndAlso (Grenze_A > 0 OrElse Grenze_C > 0) Then
                            dBewertung = GetFFHBewertung(dWert_Double, Grenze_A, Grenze_C)
                        End If

                    Case clsEnums.eFFHDataType.DT_Integer, clsEnums.eFFHDataType.DT_Integer_Wert_Optional

                        ' The Wert_Long value is checked as numeric before CInt so that an empty
                        ' or non-numeric value yields no grade instead of an error.
                        If IsNumber(NZ(oRow.Item("Wert_Long"), "")) AndAlso (Grenze_A > 0 OrElse Grenze_C > 0) Then
                            dBewertung = GetFFHBewertung(CInt(oRow.Item("Wert_Long")), Grenze_A, Grenze_C)
                        End If

                    Case Else

                        ' For rows whose unit is "entfällt", a stored grade of 2 is turned into 0
                        ' through the normal save path below.
                        If Bewertungseinheit.Trim.ToLower = "entfällt" Then
                            If Bewertung = 2 Then dBewertung = 0 'x ist nicht ausreichend, da auch eine bedingte Qualifizierung 2 sein kann!
                            If Bewertung_Gutachterlich = 2 Then dBewertung_Gutachterlich = 0
                        End If

                End Select

                ' An expert grade equal to the derived grade is cleared. For example, a derived 2
                ' with an expert 2 sets the target to 0, which the block below saves.
                If dBewertung > -1 AndAlso dBewertung = Bewertung_Gutachterlich Then dBewertung_Gutachterlich = 0

                ' Only a derived grade that differs from the stored one is saved. The value is
                ' saved as well when one exists, and the local copy is updated so that aggregation
                ' and text use the new grade.
                If dBewertung > -1 AndAlso dBewertung <> Bewertung Then
                    oBewertung = New clsFFHBewertung(App, GUID)
                    oBewertung.Bewertung = dBewertung
                    If dWert_Double > -1 Then oBewertung.Wert_Double = dWert_Double
                    oBewertung.Store()

                    oRow.Item("Bewertung") = dBewertung
                    Bewertung = dBewertung
                End If

                ' Each change opens its own record by GUID, so the grade and the expert grade are
                ' saved in separate Store calls.
                If dBewertung_Gutachterlich > -1 AndAlso dBewertung_Gutachterlich <> Bewertung_Gutachterlich Then
                    oBewertung = New clsFFHBewertung(App, GUID)
                    oBewertung.Bewertung_Gutachterlich = dBewertung_Gutachterlich
                    oBewertung.Store()

                    oRow.Item("Bewertung_Gutachterlich") = dBewertung_Gutachterlich
                    Bewertung_Gutachterlich = dBewertung_Gutachterlich
                End If

            End If

            ' Rows with neither a grade nor an expert grade above 0 are left out of the
            ' aggregation. With OnlyBFN set, only rows with ID_Mapping above 0 are added.
            If Bewertung > 0 OrElse Bewertung_Gutachterlich > 0 Then
                If OnlyBFN = False OrElse (OnlyBFN = True AndAlso ID_Mapping > 0) Then
                    FFHAggregation.AddBewertung(IDs_Req, ID_KBSGruppe, ID_Datatype, Bewertung, Bewertung_Gutachterlich)
                End If
            End If


            ' The data type is read again from the row here. The Wert_Text value is the number
            ' plus its unit, trimmed, so a missing unit leaves no trailing space.
            Select Case NZ(oRow.Item("ID_DataType"), 0)
                Case 1, 18, 23 'Int, LV_HY, LV_S
                    If IsNumber(NZ(oRow.Item("Wert_Long"), "")) Then
                        oRow.Item("Wert_Text") = (NZ(oRow.Item("Wert_Long"), "").ToString.Trim & " " & NZ(oRow.Item("Einheit"), "").ToString.Trim).Trim
                    End If
                Case 2, 19, 24 'double, LV_N
                    If IsNumber(NZ(oRow.Item("Wert_Double"), "")) Then
                        oRow.Item("Wert_Text") = (NZ(oRow.Item("Wert_Double"), "").ToString.Trim & " " & NZ(oRow.Item("Einheit"), "").ToString.Trim).Trim
                    End If

                Case 3, 20, 25 'Prozent
                    If IsNumber(NZ(oRow.Item("Wert_Double"), "")) Then
                        ' The stored fraction is shown times 100, so 0.45 is shown as 45 followed
                        ' by " %".
                        oRow.Item("Wert_Text") = CDbl_DE(oRow.Item("Wert_Double")) * 100 & " %"
                    End If

                Case Else
                    If NZ(oRow.Item("Wert_String"), "").ToString.Trim <> "" Then
                        oRow.Item("Wert_Text") = NZ(oRow.Item("Wert_String"), "").ToString.Trim
                    End If
            End Select

            ' Grades 1 to 3 get a label; 0 and other values leave the text empty.
            Select Case Bewertung
                Case 1
                    oRow.Item("Bewertung_Text") = "hervorragend"
                Case 2
                    oRow.Item("Bewertung_Text") = "gut"
                Case 3
                    oRow.Item("Bewertung_Text") = "mittel bis schlecht"
            End Select

            Select Case Bewertung_Gutachterlich
                Case 1
                    oRow.Item("Bewertung_Gutachterlich_Text") = "hervorragend"
                Case 2
                    oRow.Item("Bewertung_Gutachterlich_Text") = "gut"
                Case 3
                    oRow.Item("Bewertung_Gutachterlich_Text") = "mittel bis schlecht"
            End Select

        Next

        ' The expert grades of the total rows are handed to the aggregation before its computed
        ' totals are read below.
        FFHAggregation.Gutachterlich_Pop = BewertungPopG
        FFHAggregation.Gutachterlich_Hab = BewertungHabG
        FFHAggregation.Gutachterlich_Beein = BewertungBeeG
        'Auswerten der Bewertungen
        'Aktualisieren der einzelnen Bewertungsfelder
        'und dann Speichern, sofern keine letzte Überschreibung stattgefunden hat

        If FFHAggregation.BewertungPopulationAuto = 0 AndAlso BewertungPopG = 0 Then
            'Falls vorhandene BewertungsID leeren
            If GUID_Empty(GUID_Bewertung_Pop) = False Then
                ' Neither a computed nor an expert population total exists, so any stored record
                ' is deleted and the row is reset.
                Dim oFFHBewertung As New clsFFHBewertung(App, GUID_Bewertung_Pop)
                oFFHBewertung.Delete()
            End If
            ' Only the first matching row is changed; Exit For stops the search.
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ID_KBS = NZ(oRow.Item("ID_KBS"), 0)
                If ID_KBS = Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) Then
                    oRow.Item("Bewertung") = 0
                    oRow.Item("Bewertung_Text") = ""
                    Exit For
                End If
            Next
        ElseIf BewertungPop <> FFHAggregation.BewertungPopulationAuto Then
            ' This branch runs only when the stored total differs from the computed one. With a
            ' computed 0 and an expert grade present, a stored 2 is overwritten with 0 while the
            ' expert grade is kept. An existing record is reopened by GUID; otherwise a new one is
            ' created from the criterion key.
            If GUID_Empty(GUID_Bewertung_Pop) = False Then
                oBewertung = New clsFFHBewertung(App, GUID_Bewertung_Pop)
            Else
                oBewertung = New clsFFHBewertung(App, Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population), ID_Art, GUID_Ort, Jahr)
            End If
            oBewertung.Bewertung = FFHAggregation.BewertungPopulationAuto
            ' As with single criteria, an expert grade equal to the new total is cleared before
            ' saving.
            If oBewertung.Bewertung > 0 AndAlso oBewertung.Bewertung = oBewertung.Bewertung_Gutachterlich Then
                oBewertung.Bewertung_Gutachterlich = 0
            End If
            oBewertung.Store()
            ' The dataset row is updated to match the saved total, with its label.
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ID_KBS = NZ(oRow.Item("ID_KBS"), 0)
                If ID_KBS = Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population) Then
                    oRow.Item("Bewertung") = FFHAggregation.BewertungPopulationAuto
                    Select Case FFHAggregation.BewertungPopulationAuto
                        Case 1
                            oRow.Item("Bewertung_Text") = "hervorragend"
                        Case 2
                            oRow.Item("Bewertung_Text") = "gut"
                        Case 3
                            oRow.Item("Bewertung_Text") = "mittel bis schlecht"
                    End Select
                    Exit For
                End If
            Next
        End If

        ' The habitat total follows the same delete, store and mirror rules as the population
        ' total.
        If FFHAggregation.BewertungHabitatAuto = 0 AndAlso BewertungHabG = 0 Then
            'Falls vorhandene BewertungsID leeren
            If GUID_Empty(GUID_Bewertung_Hab) = False Then
                Dim oFFHBewertung As New clsFFHBewertung(App, GUID_Bewertung_Hab)
                oFFHBewertung.Delete()
            End If
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ID_KBS = NZ(oRow.Item("ID_KBS"), 0)
                If ID_KBS = Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) Then
                    oRow.Item("Bewertung") = 0
                    oRow.Item("Bewertung_Text") = ""
                    Exit For
                End If
            Next
        ElseIf BewertungHab <> FFHAggregation.BewertungHabitatAuto Then
            ' The record is reopened by GUID if one was found; otherwise a new one is created for
            ' this species, place and year.
            If GUID_Empty(GUID_Bewertung_Hab) = False Then
                oBewertung = New clsFFHBewertung(App, GUID_Bewertung_Hab)
            Else
                oBewertung = New clsFFHBewertung(App, Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat), ID_Art, GUID_Ort, Jahr)
            End If
            oBewertung.Bewertung = FFHAggregation.BewertungHabitatAuto
            If oBewertung.Bewertung > 0 AndAlso oBewertung.Bewertung = oBewertung.Bewertung_Gutachterlich Then
                oBewertung.Bewertung_Gutachterlich = 0
            End If
            oBewertung.Store()
            ' The habitat row gets the new grade and label.
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ID_KBS = NZ(oRow.Item("ID_KBS"), 0)
                If ID_KBS = Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat) Then
                    oRow.Item("Bewertung") = FFHAggregation.BewertungHabitatAuto
                    Select Case FFHAggregation.BewertungHabitatAuto
                        Case 1
                            oRow.Item("Bewertung_Text") = "hervorragend"
                        Case 2
                            oRow.Item("Bewertung_Text") = "gut"
                        Case 3
                            oRow.Item("Bewertung_Text") = "mittel bis schlecht"
                    End Select
                    Exit For
                End If
            Next
        End If

        ' The impairment total uses the same rules again, with its own GUID and expert grade.
        If FFHAggregation.BewertungBeeintraechtigungAuto = 0 AndAlso BewertungBeeG = 0 Then
            'Falls vorhandene BewertungsID leeren
            If GUID_Empty(GUID_Bewertung_Bee) = False Then
                Dim oFFHBewertung As New clsFFHBewertung(App, GUID_Bewertung_Bee)
                oFFHBewertung.Delete()
            End If
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ID_KBS = NZ(oRow.Item("ID_KBS"), 0)
                If ID_KBS = Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) Then
                    oRow.Item("Bewertung") = 0
                    oRow.Item("Bewertung_Text") = ""
                    Exit For
                End If
            Next
        ElseIf BewertungBee <> FFHAggregation.BewertungBeeintraechtigungAuto Then
            ' The record is reopened by GUID or created for this key, as for the other totals.
            If GUID_Empty(GUID_Bewertung_Bee) = False Then
                oBewertung = New clsFFHBewertung(App, GUID_Bewertung_Bee)
            Else
                oBewertung = New clsFFHBewertung(App, Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen), ID_Art, GUID_Ort, Jahr)
            End If
            oBewertung.Bewertung = FFHAggregation.BewertungBeeintraechtigungAuto
            If oBewertung.Bewertung > 0 AndAlso oBewertung.Bewertung = oBewertung.Bewertung_Gutachterlich Then
                oBewertung.Bewertung_Gutachterlich = 0
            End If
            oBewertung.Store()
            ' The impairment row gets the new grade and label.
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ID_KBS = NZ(oRow.Item("ID_KBS"), 0)
                If ID_KBS = Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen) Then
                    oRow.Item("Bewertung") = FFHAggregation.BewertungBeeintraechtigungAuto
                    Select Case FFHAggregation.BewertungBeeintraechtigungAuto
                        Case 1
                            oRow.Item("Bewertung_Text") = "hervorragend"
                        Case 2
                            oRow.Item("Bewertung_Text") = "gut"
                        Case 3
                            oRow.Item("Bewertung_Text") = "mittel bis schlecht"
                    End Select
                    Exit For
                End If
            Next
        End If

        ' The yearly total is always opened through the key constructor, not a GUID taken from the
        ' dataset. Its GUID_Bewertung is then checked to see whether a record exists.
        oBewertung = New clsFFHBewertung(App, Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr), ID_Art, GUID_Ort, Jahr)

        ' Unlike the three partial totals, deletion here ignores any expert grade. The record is
        ' removed whenever the aggregation gives 0.
        If FFHAggregation.BewertungGesamt = 0 Then
            'Falls vorhandene BewertungsID leeren
            If GUID_Empty(oBewertung.GUID_Bewertung) = False Then
                oBewertung.Delete()
            End If
            'somit benötigt man eine Gesamtbewertung immer als Pflicht-KB
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ID_KBS = NZ(oRow.Item("ID_KBS"), 0)
                If ID_KBS = Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr) Then
                    oRow.Item("Bewertung") = 0
                    oRow.Item("Bewertung_Text") = ""
                    Exit For
                End If
            Next
        Else

            ' The yearly total is saved whenever it is non-zero, even if it is unchanged, and an
            ' equal expert grade is cleared first.
            oBewertung.Bewertung = FFHAggregation.BewertungGesamt
            If oBewertung.Bewertung > 0 AndAlso oBewertung.Bewertung = oBewertung.Bewertung_Gutachterlich Then
                oBewertung.Bewertung_Gutachterlich = 0
            End If
            oBewertung.Store()

            ' The yearly total row is updated in the dataset so that callers see the saved grade
            ' and label.
            For Each oRow As DataRow In oDataset.Tables(0).Rows
                ID_KBS = NZ(oRow.Item("ID_KBS"), 0)
                If ID_KBS = Me.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr) Then
                    oRow.Item("Bewertung") = FFHAggregation.BewertungGesamt
                    Select Case FFHAggregation.BewertungGesamt
                        Case 1
                            oRow.Item("Bewertung_Text") = "hervorragend"
                        Case 2
                            oRow.Item("Bewertung_Text") = "gut"
                        Case 3
                            oRow.Item("Bewertung_Text") = "mittel bis schlecht"
                    End Select
                    Exit For
                End If
            Next
        End If

        ' The result carries no status; callers learn of failures only through exceptions.
        Return True

    End Function

#End Region

End Class
