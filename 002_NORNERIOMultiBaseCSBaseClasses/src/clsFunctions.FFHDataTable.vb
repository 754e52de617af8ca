' Builds a fixed-schema DataTable of FFH assessment criteria from the first table of a DataSet,
' for a given year. The source rows are filtered, and the three overall-rating criteria are
' dropped. Each remaining row is copied, with titles prefixed by category and by unit, display
' values formatted per data type, and ratings shown as letters. Consecutive rows that share a
' semicolon list in IDs_Required get a running group number. Every value is written into both a
' _DB column and a matching _Grid column, and each row receives an icon chosen from its year
' validity, data type and mapping.
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.Web.UI
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables.FF
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.PDF

Partial Public Class clsFunctions
    ''' <summary>
    ''' Returns a new table whose column set is the same on every call, including the early returns.
    ''' Jahr is checked against each row's JahrVon/JahrBis. When RemoveEmptyItems is set, rows
    ''' without an assessment GUID are left out. The source table must provide every column read
    ''' below, including JahrVon, JahrBis, ID_Art, Wert, Wert_String, Wert_Double and Wert_Long.
    ''' </summary>
    Public Function CreateFFHDataTable(Application As clsApplication, oDataset As DataSet, Jahr As Integer, RemoveEmptyItems As Boolean) As DataTable
        ' The function name doubles as the result variable, so every return and every row added
        ' below works on this one table.
        CreateFFHDataTable = New DataTable
        With CreateFFHDataTable
            .Columns.Add(New DataColumn("ID_KBS", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("ID_KBSGruppe", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("ID_Mapping", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("ID_DataType", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("ID_Projekt", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("IDs_Required", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("ID_RequiredGroup", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Flag_Begruendung", Type.GetType("System.Boolean")))
            .Columns.Add(New DataColumn("Grenze_A", Type.GetType("System.Double")))
            .Columns.Add(New DataColumn("Grenze_C", Type.GetType("System.Double")))
            .Columns.Add(New DataColumn("A_Bedeutung", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("B_Bedeutung", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("C_Bedeutung", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("A", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("B", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("C", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Img_Bundesland", Type.GetType("System.Byte[]")))
            .Columns.Add(New DataColumn("Kriterium_Info", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Kriterium", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Wert_DB", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Wert_Grid", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Einheit", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Bewertung_DB", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Grid", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Text", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Bewertung_Gutachterlich_DB", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Gutachterlich_Grid", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Bewertung_Gutachterlich_Text", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Img_Gutachterlich_Begruendung", Type.GetType("System.Byte[]")))
            .Columns.Add(New DataColumn("Img_Bemerkung", Type.GetType("System.Byte[]")))
            .Columns.Add(New DataColumn("Img_Status", Type.GetType("System.Byte[]")))
            .Columns.Add(New DataColumn("Bemerkung_DB", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Bemerkung_Grid", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Gutachterlich_Begruendung_DB", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Gutachterlich_Begruendung_Grid", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("GUID_Beobachter", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("GUID_Bewertung", Type.GetType("System.String")))
            .Columns.Add(New DataColumn("Anzahl_Logs", Type.GetType("System.Int32")))
            .Columns.Add(New DataColumn("Flag_Veraltet", Type.GetType("System.Boolean")))
        End With

        ' With no data, the empty but fully defined table is returned, so callers can still bind
        ' to its columns. A DataSet with no tables at all is not guarded and would fail at
        ' Tables(0).
        If oDataset Is Nothing Then Return CreateFFHDataTable
        If oDataset.Tables(0).Rows.Count = 0 Then Return CreateFFHDataTable

        ' ID_ElterngruppeAkt and Grppe keep their values across loop iterations. They hold the
        ' current group counter and the last grouped IDs_Required text.
        Dim ID_KBS As Integer = 0
        Dim ID_ElterngruppeAkt As Integer = 0
        Dim Grppe As String = ""
        Dim Flag_Veraltet As Boolean = False

        For Each Row As DataRow In oDataset.Tables(0).Rows
            ' Skipping happens before any state is updated, so a skipped row neither advances the
            ' group counter nor changes Grppe.
            If RemoveEmptyItems Then
                If GUID_Empty(NZ(Row.Item("GUID_Bewertung"), "").ToString) Then
                    Continue For
                End If
            End If

            ID_KBS = NZ(Row.Item("ID_KBS"), 0)
            Flag_Veraltet = False
            ' A year of 0 means no bound on that side. For example, with JahrVon 2010 and JahrBis
            ' 2015, Jahr 2018 or 2005 marks the row as outdated, while 2012 does not.
            If NZ(Row.Item("JahrVon"), 0) > 0 Then
                If Jahr < NZ(Row.Item("JahrVon"), 0) Then
                    Flag_Veraltet = True
                End If
            End If
            If NZ(Row.Item("JahrBis"), 0) > 0 Then
                If Jahr > NZ(Row.Item("JahrBis"), 0) Then
                    Flag_Veraltet = True
                End If
            End If

            ' GetIDKBS is evaluated for the case labels on each row. Rows matching any of the
            ' three overall-rating criteria are dropped rather than shown as ordinary criteria.
            Select Case ID_KBS
                Case Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                    Continue For
                Case Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Habitat)
                    Continue For
                Case Application.NetObjects.Functions.GetIDKBS(eKBSGruppe.Gesamtbewertung_Zustand_Population)
                    Continue For
                Case Else
                    ' Only a semicolon list forms a group. The counter advances when the list text
                    ' differs from the previous grouped one, compared trimmed and
                    ' case-insensitively. Non-list rows leave Grppe unchanged, so the sequence
                    ' "1;2", "1;2", "5", "1;2", "3;4" yields groups 1, 1, 0, 1, 2.
                    If NZ(Row.Item("IDs_Required"), "").Contains(";") Then
                        If Not Grppe.Trim.ToLower = NZ(Row.Item("IDs_Required"), "").Trim.ToLower Then
                            ID_ElterngruppeAkt += 1
                            Grppe = NZ(Row.Item("IDs_Required"), "")
                        End If
                    End If

                    Dim NewRow As DataRow = CreateFFHDataTable.NewRow
                    With NewRow
                        .Item("ID_KBS") = ID_KBS
                        .Item("ID_KBSGruppe") = NZ(Row.Item("ID_KBSGruppe"), 0)
                        .Item("ID_Mapping") = NZ(Row.Item("ID_Mapping"), 0)
                        .Item("ID_Projekt") = NZ(Row.Item("ID_Projekt"), 0)
                        .Item("ID_DataType") = NZ(Row.Item("ID_DataType"), 0)
                        ' A missing or zero data type is treated as type 4. This affects both the
                        ' value formatting and the icon choice further down.
                        If .Item("ID_DataType") = 0 Then
                            .Item("ID_DataType") = 4
                        End If

                        .Item("Flag_Begruendung") = CBool(NZ(Row.Item("Flag_Begruendung"), 0))
                        .Item("IDs_Required") = NZ(Row.Item("IDs_Required"), "")
                        .Item("Grenze_A") = NZ(Row.Item("Grenze_A"), 0)
                        .Item("Grenze_C") = NZ(Row.Item("Grenze_C"), 0)
                        ' The meanings of the three rating levels are fixed texts here; they are
                        ' not read from the source.
                        .Item("A_Bedeutung") = "hervorragend"
                        .Item("B_Bedeutung") = "gut"
                        .Item("C_Bedeutung") = "mittel bis schlecht"
                        .Item("A") = NZ(Row.Item("A"), "")
                        .Item("B") = NZ(Row.Item("B"), "")
                        .Item("C") = NZ(Row.Item("C"), "")
                        .Item("Einheit") = NZ(Row.Item("Einheit"), "")
                        .Item("Kriterium_Info") = NZ(Row.Item("Kriterium_Info"), "")
                        .Item("GUID_Beobachter") = NZ(Row.Item("GUID_Beobachter"), "").ToString
                        .Item("GUID_Bewertung") = NZ(Row.Item("GUID_Bewertung"), "").ToString
                        ' Both the DB and Grid copies of the expert justification start equal,
                        ' like the other _DB/_Grid pairs set later.
                        .Item("Gutachterlich_Begruendung_DB") = NZ(Row.Item("Gutachterlich_Begruendung"), "")
                        .Item("Gutachterlich_Begruendung_Grid") = NZ(Row.Item("Gutachterlich_Begruendung"), "")
                        .Item("Anzahl_Logs") = NZ(Row.Item("Anzahl_Logs"), 0)
                        .Item("Flag_Veraltet") = Flag_Veraltet

                        ' Rows outside a semicolon group get 0, which is never used as a group
                        ' number because the counter starts at 1 before first use.
                        If NZ(Row.Item("IDs_Required"), "").Contains(";") Then
                            .Item("ID_RequiredGroup") = ID_ElterngruppeAkt
                        Else
                            .Item("ID_RequiredGroup") = 0
                        End If

                        ' Groups 1 to 3 get a category prefix unless the title already contains
                        ' it, ignoring case. For example, "Anzahl" in group 1 becomes "Zustand
                        ' Population: Anzahl", and a title that already carries the prefix is not
                        ' prefixed twice.
                        Select Case NZ(Row.Item("ID_KBSGruppe"), 0)
                            Case 1
                                If Not NZ(Row.Item("Kriterium"), "").ToString.ToLower.Contains("Zustand Population:".ToLower) Then
                                    .Item("Kriterium") = "Zustand Population: " & NZ(Row.Item("Kriterium"), "")
                                Else
                                    .Item("Kriterium") = NZ(Row.Item("Kriterium"), "")
                                End If
                            Case 2
                                If Not NZ(Row.Item("Kriterium"), "").ToString.ToLower.Contains("Habitatqualität:".ToLower) Then
                                    .Item("Kriterium") = "Habitatqualität: " & NZ(Row.Item("Kriterium"), "")
                                Else
                                    .Item("Kriterium") = NZ(Row.Item("Kriterium"), "")
                                End If
                            Case 3
                                If Not NZ(Row.Item("Kriterium"), "").ToString.ToLower.Contains("Beeinträchtigungen:".ToLower) Then
                                    .Item("Kriterium") = "Beeinträchtigungen: " & NZ(Row.Item("Kriterium"), "")
                                Else
                                    .Item("Kriterium") = NZ(Row.Item("Kriterium"), "")
                                End If
                            Case Else
                                .Item("Kriterium") = NZ(Row.Item("Kriterium"), "")
                        End Select

                        ' The unit is appended only if the title does not already contain it, and
                        ' this check is case-sensitive. For example, "Fläche" with unit "m²"
                        ' becomes "Fläche (m²)".
                        If Not .Item("Einheit").ToString.Trim = "" Then
                            If Not .Item("Kriterium").ToString.Contains(.Item("Einheit").ToString.Trim) Then
                                .Item("Kriterium") = .Item("Kriterium").ToString.Trim & " (" & .Item("Einheit").ToString.Trim & ")"
                            End If
                        End If

                        ' The source column Wert feeds the remark columns, not the value columns;
                        ' the value columns are built from Wert_String, Wert_Double or Wert_Long
                        ' below.
                        .Item("Bemerkung_DB") = NZ(Row.Item("Wert"), "")
                        .Item("Bewertung_DB") = NZ(Row.Item("Bewertung"), 0)
                        ' Rating codes 1, 2 and 3 map to the letters A, B and C. Any other code,
                        ' including 0, shows "---".
                        Select Case NZ(Row.Item("Bewertung"), 0)
                            Case 1
                                .Item("Bewertung_Text") = "A"
                            Case 2
                                .Item("Bewertung_Text") = "B"
                            Case 3
                                .Item("Bewertung_Text") = "C"
                            Case Else
                                .Item("Bewertung_Text") = "---"
                        End Select
                        .Item("Bewertung_Gutachterlich_DB") = NZ(Row.Item("Bewertung_Gutachterlich"), 0)
                        Select Case NZ(Row.Item("Bewertung_Gutachterlich"), 0)
                            Case 1
                                .Item("Bewertung_Gutachterlich_Text") = "A"
                            Case 2
                                .Item("Bewertung_Gutachterlich_Text") = "B"
                            Case 3
                                .Item("Bewertung_Gutachterlich_Text") = "C"
                            Case Else
                                .Item("Bewertung_Gutachterlich_Text") = "---"
                        End Select

                        ' The stored type number is cast to eFFHDataType. The variants of each
                        ' family (plain, additional info, UG/TG, without rating, optional value)
                        ' are formatted identically.
                        Dim ID_DataType As eFFHDataType = CType(.Item("ID_DataType"), eFFHDataType)
                        Select Case ID_DataType
                            Case eFFHDataType.DT_Text, eFFHDataType.DT_Zusatzinfo, eFFHDataType.DT_Zusatzinfo_UG, eFFHDataType.DT_Zusatzinfo_TG, eFFHDataType.DT_Text_ohne_Bewertung, eFFHDataType.DT_Text_Wert_Optional
                                .Item("Wert_DB") = NZ(Row.Item("Wert_String"), "")
                                ' Text values get the unit appended, except when the unit is
                                ' "Datum" (any case), whose empty branch leaves the value as is.
                                ' An empty text stays empty and gets no unit.
                                If Not .Item("Wert_DB").ToString.Trim = "" Then
                                    Select Case .Item("Einheit").ToString.Trim.ToLower
                                        Case "Datum".ToLower
                                        Case Else
                                            .Item("Wert_DB") = NZ(.Item("Wert_DB"), "") & " " & .Item("Einheit").ToString.Trim
                                    End Select
                                End If
                            Case eFFHDataType.DT_Double, eFFHDataType.DT_Zusatzinfo_Double, eFFHDataType.DT_Zusatzinfo_Double_UG, eFFHDataType.DT_Zusatzinfo_Double_TG, eFFHDataType.DT_Double_ohne_Bewertung, eFFHDataType.DT_Double_Wert_Optional
                                If IsNumber(Row.Item("Wert_Double")) Then
                                    ' The double is formatted with four decimals, and a trailing
                                    ' ",0000" is removed. Under a comma-decimal culture 3 becomes
                                    ' "3" while 2.5 stays "2,5000". Under a dot-decimal culture
                                    ' nothing is removed.
                                    .Item("Wert_DB") = CDbl_DE(Row.Item("Wert_Double")).ToString("0.0000").Replace(",0000", "")
                                End If
                                ' The unit is added only when a numeric value was set, so a
                                ' missing number leaves Wert_DB empty rather than showing a bare
                                ' unit.
                                If IsNumber(.Item("Wert_DB")) AndAlso Not .Item("Einheit").ToString.Trim = "" Then
                                    .Item("Wert_DB") = NZ(.Item("Wert_DB"), "") & " " & .Item("Einheit").ToString.Trim
                                End If
                            Case eFFHDataType.DT_Integer, eFFHDataType.DT_Zusatzinfo_Integer, eFFHDataType.DT_Zusatzinfo_Integer_UG, eFFHDataType.DT_Zusatzinfo_Integer_TG, eFFHDataType.DT_Integer_ohne_Bewertung, eFFHDataType.DT_Integer_Wert_Optional
                                If IsNumber(Row.Item("Wert_Long")) Then
                                    ' Integer values are copied unformatted. The column is a
                                    ' string, so the stored text is the value's default string
                                    ' form.
                                    .Item("Wert_DB") = Row.Item("Wert_Long")
                                End If
                                If IsNumber(.Item("Wert_DB")) AndAlso Not .Item("Einheit").ToString.Trim = "" Then
                                    .Item("Wert_DB") = NZ(.Item("Wert_DB"), "") & " " & .Item("Einheit").ToString.Trim
                                End If
                            ' Percentages are stored as fractions and scaled by 100 before " %" is
                            ' appended. For example, 0.25 gives "25 %". The Einheit column is not
                            ' appended for this family.
                            Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Zusatzinfo_Prozent, eFFHDataType.DT_Zusatzinfo_Prozent_UG, eFFHDataType.DT_Zusatzinfo_Prozent_TG, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_Wert_Optional
                                If IsNumber(Row.Item("Wert_Double")) Then
                                    .Item("Wert_DB") = Row.Item("Wert_Double")
                                End If
                                If IsNumber(.Item("Wert_DB")) Then
                                    .Item("Wert_DB") = (.Item("Wert_DB") * 100)
                                End If
                                If IsNumber(.Item("Wert_DB")) Then
                                    .Item("Wert_DB") = (.Item("Wert_DB") & " %")
                                End If
                            Case eFFHDataType.DT_Auswahl
                                ' For selection criteria with a justification flag the free text
                                ' is shown. Otherwise the text of the A, B or C column matching
                                ' the rating is shown. A rating outside 1 to 3 leaves Wert_DB
                                ' unset.
                                If CBool(NZ(Row.Item("Flag_Begruendung"), 0)) Then
                                    .Item("Wert_DB") = NZ(Row.Item("Wert_String"), "")
                                Else
                                    Select Case NZ(Row.Item("Bewertung"), 0)
                                        Case 1
                                            .Item("Wert_DB") = NZ(Row.Item("A"), "")
                                        Case 2
                                            .Item("Wert_DB") = NZ(Row.Item("B"), "")
                                        Case 3
                                            .Item("Wert_DB") = NZ(Row.Item("C"), "")
                                    End Select
                                End If
                            ' All other data types show the meaning of the rating level instead of
                            ' a measured value, and stay unset for ratings outside 1 to 3.
                            Case Else
                                Select Case NZ(Row.Item("Bewertung"), 0)
                                    Case 1
                                        .Item("Wert_DB") = "hervorragend"
                                    Case 2
                                        .Item("Wert_DB") = "gut"
                                    Case 3
                                        .Item("Wert_DB") = "mittel bis schlecht"
                                End Select
                        End Select
                        ' The _Grid columns start as copies of the _DB columns, so both hold the
                        ' loaded state when the table is returned.
                        .Item("Wert_Grid") = .Item("Wert_DB")
                        .Item("Bewertung_Grid") = .Item("Bewertung_DB")
                        .Item("Bewertung_Gutachterlich_Grid") = .Item("Bewertung_Gutachterlich_DB")
                        .Item("Bemerkung_Grid") = .Item("Bemerkung_DB")
                        ' The outdated icon takes precedence over every other icon choice.
                        If Flag_Veraltet Then
                            .Item("Img_Bundesland") = Application.NetObjects.RessourcenFiles.GetArray(RessourcenFiles.eIcons16.i_PfeilruteRotKreuzGrau__Verändert, ImageFormat.Png)
                        Else
                            ' The range test works on the numeric value of the data type, after
                            ' the 0-to-4 default above.
                            Select Case CInt(ID_DataType)
                                Case 6 To 17
                                    .Item("Img_Bundesland") = Application.NetObjects.RessourcenFiles.GetArray(CType(7143, RessourcenFiles.eIcons16), ImageFormat.Png)
                                Case Else
                                    ' The standard icon is used when a mapping exists or the row
                                    ' has no ID_Art. A species-specific row without a mapping gets
                                    ' the search-area icon. Or is used here, so both sides are
                                    ' evaluated.
                                    If NZ(.Item("ID_Mapping"), 0) > 0 Or NZ(Row.Item("ID_Art"), 0) = 0 Then
                                        .Item("Img_Bundesland") = Application.NetObjects.RessourcenFiles.GetArray(RessourcenFiles.eIcons16.i_Standardeinstellungen, ImageFormat.Png)
                                    Else
                                        .Item("Img_Bundesland") = Application.NetObjects.RessourcenFiles.GetArray(RessourcenFiles.eIcons16.i_SearchArea_Transform, ImageFormat.Png)
                                    End If
                            End Select
                        End If
                    End With
                    ' The new row is added only after all fields are set.
                    ' Img_Gutachterlich_Begruendung, Img_Bemerkung and Img_Status are not assigned
                    ' in this function.
                    CreateFFHDataTable.Rows.Add(NewRow)
            End Select
        Next Row

        ' Rows appear in source order, minus the skipped ones. The group numbers therefore depend
        ' on how the source query orders its rows.
        Return CreateFFHDataTable
    End Function
End Class
