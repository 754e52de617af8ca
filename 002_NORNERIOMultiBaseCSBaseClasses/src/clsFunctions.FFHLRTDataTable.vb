' Turns the assessment rows in the first table of a DataSet into a display table whose schema is
' built up front, so even empty input yields the same columns. Each source row is copied into a
' new row in one pass. Along the way it may skip rows that have no assessment, marks rows whose
' year range excludes the requested year, and drops three summary criteria. It also numbers runs
' of rows that share a multi-ID requirement, labels criteria by group and unit, formats the value
' by data type, and picks a status icon. Values come in pairs: the _DB columns get the loaded
' data, and the _Grid columns start as copies of them.
Option Explicit On

Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions.clsGroupedValue
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Components
Imports NORNERIO.Standard.GIS.Components.Dotspatial
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Data
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsFunctions

#Region "Article"


    ''' <summary>
    ''' Returns only the empty schema when oDataset is Nothing or its first table has no rows. A
    ''' non-Nothing dataset must contain at least one table. Jahr is checked against each row's
    ''' JahrVon/JahrBis range. With RemoveEmptyItems set, rows whose GUID_Bewertung (null treated as
    ''' "") passes GUID_Empty are left out.
    ''' </summary>
    Public Function CreateFFHLRTDataTable(Application As clsApplication, oDataset As DataSet, Jahr As Integer, RemoveEmptyItems As Boolean) As DataTable

        ' Holds the current row's ID, used both for the output row and to recognise the summary
        ' criteria that are skipped.
        Dim tmpID_KBSLRT As Integer = 0
        ' idx and tmpRequired persist across loop iterations and number runs of rows that share
        ' the same multi-ID IDs_Required text. For example, consecutive values "3;4", "3;4", "",
        ' "5;6" give groups 1, 1, 0, 2.
        Dim idx As Integer = 0
        ' Last multi-ID requirement seen. It is only replaced by another value containing ";", so
        ' a row without ";" does not end a run for the comparison.
        Dim tmpRequired As String = ""
        ' Reset for every row before the year checks set it.
        Dim tmp_Flag_Veraltet As Boolean = False

        ' Columns are added before the input is checked, so callers can bind to the same schema
        ' whether or not rows follow.
        Dim bReturn As New DataTable
        With bReturn

            'Extra Spalten
            .Columns.Add(New DataColumn("ID_KBSLRT", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("ID_KBSLRTGruppe", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("ID_Mapping", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("ID_DataType", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("ID_LRTArtenliste", Type.GetType("System.Int32")))
            ' Kept as text; a ";" in it marks a requirement that names several IDs and drives the
            ' ID_RequiredGroup numbering.
            .Columns.Add(New DataColumn("IDs_Required", Type.GetType("System.String")))
            ' Receives idx for rows whose IDs_Required contains ";", otherwise 0.
            .Columns.Add(New DataColumn("ID_RequiredGroup", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Flag_Begruendung", Type.GetType("System.Boolean")))

            ' Thresholds are copied as-is, 0 when the source is null.
            .Columns.Add(New DataColumn("Grenze_A", Type.GetType("System.Double")))
            .Columns.Add(New DataColumn("Grenze_C", Type.GetType("System.Double")))
            ' The meaning columns are filled with fixed texts for every row, not read from the
            ' source.
            .Columns.Add(New DataColumn("A_Bedeutung", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("B_Bedeutung", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("C_Bedeutung", Type.GetType("System.String")))

            .Columns.Add(New DataColumn("A", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("B", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("C", Type.GetType("System.String")))

            ' The image columns hold PNG byte arrays. Only Img_Bundesland is filled here;
            ' Img_Gutachterlich_Begruendung, Img_Bemerkung and Img_Status are left unset.
            .Columns.Add(New DataColumn("Img_Bundesland", Type.GetType("System.Byte[]")))

            .Columns.Add(New DataColumn("Kriterium_Info", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Kriterium", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Artenliste_Anzahl", Type.GetType("System.Int32")))

            ' Wert_DB holds the formatted display text, unit or percent sign included, not the raw
            ' number.
            .Columns.Add(New DataColumn("Wert_DB", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Wert_Grid", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Einheit", Type.GetType("System.String")))

            ' Grades use 1, 2 and 3 for A, B and C; any other value is shown as "---" in the
            ' matching _Text column.
            .Columns.Add(New DataColumn("Bewertung_DB", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Grid", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Text", Type.GetType("System.String")))

            .Columns.Add(New DataColumn("Bewertung_Gutachterlich_DB", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Gutachterlich_Grid", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Gutachterlich_Text", Type.GetType("System.String")))

            .Columns.Add(New DataColumn("Img_Gutachterlich_Begruendung", Type.GetType("System.Byte[]")))
            .Columns.Add(New DataColumn("Img_Bemerkung", Type.GetType("System.Byte[]")))

            .Columns.Add(New DataColumn("Img_Status", Type.GetType("System.Byte[]")))

            'Bemerkung und Gutachterlich_Begruendung zusätzlich, wie in der DB hinterlegt
            .Columns.Add(New DataColumn("Bemerkung_DB", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Bemerkung_Grid", Type.GetType("System.String")))
            ' Both columns get the same source value, Gutachterlich_Begruendung.
            .Columns.Add(New DataColumn("Gutachterlich_Begruendung_DB", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Gutachterlich_Begruendung_Grid", Type.GetType("System.String")))

            .Columns.Add(New DataColumn("GUID_Beobachter", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("GUID_Bewertung", Type.GetType("System.String")))

            ' Copied from the source, 0 when null.
            .Columns.Add(New DataColumn("Anzahl_Logs", Type.GetType("System.Int32")))

            ' True when Jahr falls outside the row's JahrVon/JahrBis range.
            .Columns.Add(New DataColumn("Flag_Veraltet", Type.GetType("System.Boolean")))

        End With

        ' A missing dataset and an empty first table both return the schema with no rows.
        If oDataset Is Nothing Then
            Return bReturn
        Else
            If oDataset.Tables(0).Rows.Count = 0 Then
                Return bReturn
            End If
        End If

        Dim bNewRow As DataRow

        With bReturn


            ' Only the first table is read. It must provide every column referenced below,
            ' including JahrVon, JahrBis, Wert_String, Wert_Double, Wert_Long and ID_LRT.
            For Each oRow As DataRow In oDataset.Tables(0).Rows

                ' Skipped rows also leave idx and tmpRequired untouched, because the grouping step
                ' comes later.
                If RemoveEmptyItems = True Then
                    If GUID_Empty((NZ(oRow("GUID_Bewertung"), "").ToString)) = True Then
                        Continue For
                    End If
                End If

                tmpID_KBSLRT = NZ(oRow("ID_KBSLRT"), 0)

                tmp_Flag_Veraltet = False
                ' A bound of 0 or null counts as open, and both bounds are inclusive. For example,
                ' with JahrVon 2015 and JahrBis 2020, Jahr 2021 is outdated and Jahr 2015 is not.
                If NZ(oRow("JahrVon"), 0) > 0 Then
                    If Jahr < NZ(oRow("JahrVon"), 0) Then
                        tmp_Flag_Veraltet = True
                    End If
                End If
                If NZ(oRow("JahrBis"), 0) > 0 Then
                    If Jahr > NZ(oRow("JahrBis"), 0) Then
                        tmp_Flag_Veraltet = True
                    End If
                End If

                ' The three overall-rating IDs are looked up through GetIDKBSLRT for each row that
                ' reaches this point. Rows matching any of them never enter the result.
                Select Case tmpID_KBSLRT
                    Case Application.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen),
                         Application.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar),
                         Application.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
                        Continue For
                End Select

                ' Runs before the row is built, so idx already holds the group number for this
                ' row. The match is trimmed and case-insensitive.
                If NZ(oRow("IDs_Required"), "").Contains(";") Then
                    If tmpRequired.Trim.ToLower <> NZ(oRow("IDs_Required"), "").Trim.ToLower Then
                        idx += 1
                        tmpRequired = NZ(oRow("IDs_Required"), "")
                    End If
                End If

                bNewRow = bReturn.NewRow

                With bNewRow
                    .Item("ID_KBSLRT") = tmpID_KBSLRT
                    .Item("ID_KBSLRTGruppe") = NZ(oRow("ID_KBSLRTGruppe"), 0)
                    .Item("ID_Mapping") = NZ(oRow("ID_Mapping"), 0)
                    .Item("ID_DataType") = NZ(oRow("ID_DataType"), 0)
                    .Item("ID_LRTArtenliste") = NZ(oRow("ID_LRTArtenliste"), 0)

                    ' A null or zero data type becomes DT_Text, so the formatting below takes the
                    ' text branch.
                    If .Item("ID_DataType") = 0 Then .Item("ID_DataType") = CInt(clsEnums.eFFHDataType.DT_Text)


                    ' Any non-zero source value becomes True; null becomes False.
                    .Item("Flag_Begruendung") = CBool(NZ(oRow("Flag_Begruendung"), 0))

                    .Item("IDs_Required") = NZ(oRow("IDs_Required"), "")
                    .Item("Grenze_A") = NZ(oRow("Grenze_A"), 0)
                    .Item("Grenze_C") = NZ(oRow("Grenze_C"), 0)

                    ' Fixed meanings of grades A, B and C; the same texts appear again as the
                    ' value for unknown data types below.
                    .Item("A_Bedeutung") = "hervorragend"
                    .Item("B_Bedeutung") = "gut"
                    .Item("C_Bedeutung") = "mittel bis schlecht"


                    ' Option texts per grade, also used by DT_Auswahl to pick the displayed value.
                    .Item("A") = NZ(oRow("A"), "")
                    .Item("B") = NZ(oRow("B"), "")
                    .Item("C") = NZ(oRow("C"), "")

                    .Item("Einheit") = NZ(oRow("Einheit"), "")

                    .Item("Kriterium_Info") = NZ(oRow("Kriterium_Info"), "")

                    ' GUIDs are stored as strings; null gives "".
                    .Item("GUID_Beobachter") = NZ(oRow("GUID_Beobachter"), "").ToString
                    .Item("GUID_Bewertung") = NZ(oRow("GUID_Bewertung"), "").ToString

                    .Item("Gutachterlich_Begruendung_DB") = NZ(oRow("Gutachterlich_Begruendung"), "")
                    .Item("Gutachterlich_Begruendung_Grid") = NZ(oRow("Gutachterlich_Begruendung"), "")

                    .Item("Anzahl_Logs") = NZ(oRow("Anzahl_Logs"), 0)

                    .Item("Flag_Veraltet") = tmp_Flag_Veraltet

                    'KBSLRT+Gruppe/Kriterium speicher
                    If NZ(oRow("IDs_Required"), "").Contains(";") Then
                        ' Rows in the same run of multi-ID requirements share this number; rows
                        ' with a single ID or none get 0.
                        .Item("ID_RequiredGroup") = idx
                    Else
                        .Item("ID_RequiredGroup") = 0
                    End If

                    ' Groups 1, 2 and 3 get a label prefix unless the label already appears
                    ' anywhere in the text, ignoring case. For example, group 2 with "Artenzahl"
                    ' becomes "Arteninventar: Artenzahl".
                    Select Case NZ(oRow("ID_KBSLRTGruppe"), 0)
                        Case 1
                            If NZ(oRow("Kriterium"), "").ToString.ToLower.Contains(("Habitatstrukturen:").ToLower) = False Then
                                .Item("Kriterium") = "Habitatstrukturen: " & NZ(oRow("Kriterium"), "")
                            Else
                                .Item("Kriterium") = NZ(oRow("Kriterium"), "")
                            End If
                        Case 2
                            If NZ(oRow("Kriterium"), "").ToString.ToLower.Contains(("Arteninventar:").ToLower) = False Then
                                .Item("Kriterium") = "Arteninventar: " & NZ(oRow("Kriterium"), "")
                            Else
                                .Item("Kriterium") = NZ(oRow("Kriterium"), "")
                            End If
                        Case 3
                            If NZ(oRow("Kriterium"), "").ToString.ToLower.Contains(("Beeinträchtigungen:").ToLower) = False Then
                                .Item("Kriterium") = "Beeinträchtigungen: " & NZ(oRow("Kriterium"), "")
                            Else
                                .Item("Kriterium") = NZ(oRow("Kriterium"), "")
                            End If
                        Case Else
                            .Item("Kriterium") = NZ(oRow("Kriterium"), "")
                    End Select


                    ' The unit is appended in parentheses unless the criterion already contains
                    ' it; this check is case-sensitive. For example, "Arteninventar: Deckung" with
                    ' unit "m²" becomes "Arteninventar: Deckung (m²)".
                    If .Item("Einheit").ToString.Trim <> "" Then
                        If .Item("Kriterium").ToString.Contains(.Item("Einheit").ToString.Trim) = False Then
                            .Item("Kriterium") = .Item("Kriterium").ToString.Trim & " (" & .Item("Einheit").ToString.Trim & ")"
                        End If
                    End If

                    ' The remark column is filled from the source column Wert, not from a remark
                    ' column.
                    .Item("Bemerkung_DB") = NZ(oRow("Wert"), "")

                    .Item("Bewertung_DB") = NZ(oRow("Bewertung"), 0)

                    ' Only 1, 2 and 3 map to letters; null and 0 both show "---".
                    Select Case NZ(oRow("Bewertung"), 0)
                        Case 1
                            .Item("Bewertung_Text") = "A"
                        Case 2
                            .Item("Bewertung_Text") = "B"
                        Case 3
                            .Item("Bewertung_Text") = "C"
                        Case Else
                            .Item("Bewertung_Text") = "---"
                    End Select

                    .Item("Bewertung_Gutachterlich_DB") = NZ(oRow("Bewertung_Gutachterlich"), 0)

                    Select Case NZ(oRow("Bewertung_Gutachterlich"), 0)
                        Case 1
                            .Item("Bewertung_Gutachterlich_Text") = "A"
                        Case 2
                            .Item("Bewertung_Gutachterlich_Text") = "B"
                        Case 3
                            .Item("Bewertung_Gutachterlich_Text") = "C"
                        Case Else
                            .Item("Bewertung_Gutachterlich_Text") = "---"
                    End Select

                    ' Chooses which source value column feeds Wert_DB and how the text is built.
                    ' The six variants of each base type are handled alike.
                    Select Case CType(.Item("ID_DataType"), clsEnums.eFFHDataType)

                        Case clsEnums.eFFHDataType.DT_Text,
                             clsEnums.eFFHDataType.DT_Zusatzinfo,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_UG,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_TG,
                             clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Text_Wert_Optional

                            ' Text types take Wert_String. A non-empty value gets the unit
                            ' appended, except when the unit is "datum" in any case, whose empty
                            ' branch leaves the text unchanged.
                            .Item("Wert_DB") = NZ(oRow("Wert_String"), "")

                            If .Item("Wert_DB").ToString.Trim <> "" Then
                                Select Case .Item("Einheit").ToString.Trim.ToLower

                                    Case "Datum".ToLower

                                    Case Else
                                        .Item("Wert_DB") = NZ(.Item("Wert_DB"), "") & " " & .Item("Einheit").ToString.Trim

                                End Select
                            End If

                        Case clsEnums.eFFHDataType.DT_Double,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_Double,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_Double_UG,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_Double_TG,
                             clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Double_Wert_Optional

                            ' Formatted with four decimals, then ",0000" is removed. With a comma
                            ' decimal separator, 12 becomes "12,0000" and then "12", while 12.5
                            ' stays "12,5000".
                            If IsNumber(oRow("Wert_Double")) Then
                                .Item("Wert_DB") = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(oRow("Wert_Double")).ToString("0.0000").Replace(",0000", "")
                            End If

                            ' The unit is appended only when the formatted text passes IsNumber.
                            If IsNumber(.Item("Wert_DB")) Then
                                If .Item("Einheit").ToString.Trim <> "" Then
                                    .Item("Wert_DB") = NZ(.Item("Wert_DB"), "") & " " & .Item("Einheit").ToString.Trim
                                End If
                            End If

                        Case clsEnums.eFFHDataType.DT_Integer,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_Integer,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_UG,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_TG,
                             clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Integer_Wert_Optional

                            ' Integer types take the raw Wert_Long value; the unit is appended the
                            ' same way as for doubles.
                            If IsNumber(oRow("Wert_Long")) Then
                                .Item("Wert_DB") = oRow("Wert_Long")
                            End If

                            If IsNumber(.Item("Wert_DB")) Then
                                If .Item("Einheit").ToString.Trim <> "" Then
                                    .Item("Wert_DB") = NZ(.Item("Wert_DB"), "") & " " & .Item("Einheit").ToString.Trim
                                End If
                            End If

                        Case clsEnums.eFFHDataType.DT_Prozent,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_UG,
                             clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_TG,
                             clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                             clsEnums.eFFHDataType.DT_Prozent_Wert_Optional

                            ' Percent types hold a fraction in Wert_Double. It is multiplied by
                            ' 100 and gets " %"; for example, 0.25 becomes "25 %".
                            If IsNumber(oRow("Wert_Double")) Then
                                .Item("Wert_DB") = oRow("Wert_Double")
                            End If

                            If IsNumber(.Item("Wert_DB")) Then
                                .Item("Wert_DB") = .Item("Wert_DB") * 100
                            End If

                            If IsNumber(.Item("Wert_DB")) Then
                                .Item("Wert_DB") = .Item("Wert_DB") & " %"
                            End If

                        ' With a non-zero Flag_Begruendung, the free text in Wert_String is shown.
                        ' Otherwise the option text for grade A, B or C is shown, and any other
                        ' grade leaves Wert_DB unset.
                        Case clsEnums.eFFHDataType.DT_Auswahl
                            If NZ(oRow("Flag_Begruendung"), 0) Then
                                .Item("Wert_DB") = NZ(oRow("Wert_String"), "")
                            Else
                                Select Case NZ(oRow("Bewertung"), 0)
                                    Case 1
                                        .Item("Wert_DB") = NZ(oRow("A"), "")
                                    Case 2
                                        .Item("Wert_DB") = NZ(oRow("B"), "")
                                    Case 3
                                        .Item("Wert_DB") = NZ(oRow("C"), "")
                                    Case Else

                                End Select
                            End If

                        ' Types not listed above show the meaning of the grade as the value.
                        ' Grades other than 1 to 3 leave Wert_DB unset.
                        Case Else
                            Select Case NZ(oRow("Bewertung"), 0)
                                Case 1
                                    .Item("Wert_DB") = "hervorragend"
                                Case 2
                                    .Item("Wert_DB") = "gut"
                                Case 3
                                    .Item("Wert_DB") = "mittel bis schlecht"
                                Case Else

                            End Select

                    End Select

                    ' The _Grid columns start equal to their _DB counterparts, so later changes to
                    ' the grid columns leave the loaded values in place.
                    .Item("Wert_Grid") = .Item("Wert_DB")

                    .Item("Bewertung_Grid") = .Item("Bewertung_DB")
                    .Item("Bewertung_Gutachterlich_Grid") = .Item("Bewertung_Gutachterlich_DB")

                    .Item("Bemerkung_Grid") = .Item("Bemerkung_DB")

                    ' An outdated row always gets the clock icon, whatever its data type.
                    If tmp_Flag_Veraltet Then
                        .Item("Img_Bundesland") = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.ClockGray, Imaging.ImageFormat.Png)
                    Else

                        Select Case CType(.Item("ID_DataType"), clsEnums.eFFHDataType)

                            Case clsEnums.eFFHDataType.DT_Prozent_Wert_Optional,
                                 clsEnums.eFFHDataType.DT_Integer_Wert_Optional,
                                 clsEnums.eFFHDataType.DT_Double_Wert_Optional,
                                 clsEnums.eFFHDataType.DT_Text_Wert_Optional,
                                 clsEnums.eFFHDataType.DT_Text_ohne_Bewertung,
                                 clsEnums.eFFHDataType.DT_Text,
                                 clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                                 clsEnums.eFFHDataType.DT_Double_ohne_Bewertung,
                                 clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung,
                                 clsEnums.eFFHDataType.DT_Double,
                                 clsEnums.eFFHDataType.DT_Integer,
                                 clsEnums.eFFHDataType.DT_Prozent
                                ' The plain text, number and percent types, including their
                                ' optional and unrated variants, get the grey unknown icon.
                                .Item("Img_Bundesland") = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.UnknownGray, Imaging.ImageFormat.Png)

                            Case Else

                                ' All other types, such as the Zusatzinfo types and DT_Auswahl,
                                ' get the red-blue checkbox when a mapping exists or the source
                                ' has no ID_LRT. Otherwise they get the red-ice checkbox.
                                If NZ(.Item("ID_Mapping"), 0) > 0 Or NZ(oRow("ID_LRT"), 0) = 0 Then
                                    .Item("Img_Bundesland") = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.CheckBoxRedBlue, Imaging.ImageFormat.Png)
                                Else
                                    .Item("Img_Bundesland") = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.CheckBoxRedIce, Imaging.ImageFormat.Png)
                                End If

                        End Select
                    End If

                End With

                ' Rows are appended in source order, which the ID_RequiredGroup numbering relies
                ' on.
                .Rows.Add(bNewRow)

            Next


        End With

        ' The returned table may have no rows even for a non-empty dataset when every row was
        ' skipped.
        Return bReturn

    End Function

#End Region

End Class
