' Validates and normalises cells that a user edits in the FFH rating grid, then recomputes the
' summary ratings shown in a second grid. Every edit event passes through
' DataGrid_Bewertungen_ZelleBearbeitet, which first acts on the edited column, then always ends in
' RefreshGesamtbewertungen. That method walks all detail rows into a fresh clsFFHAggregation and
' writes the part and overall results, with A/B/C text, into DataGrid_Gesamtbewertung. Both grids
' work on the string values Wert_Grid and Bewertung_Grid, plus the *_DB columns that serve as the
' fallback whenever an entry is rejected. Selecting a row separately refreshes the info bar for
' that row.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports clsGlobalFunctions = NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
    Partial Public Class FFH_Bewertungen
        Inherits Standard.Controls.DevEx.ctlBase

        ''' <summary>
        ''' InitializeComponent has to run first, so the designer-created grids exist before
        ''' CreateHeaderButtons runs.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            CreateHeaderButtons()
        End Sub

#Region "Events"

        ''' <summary>
        ''' Dispatches on the edited column name. Wert_Grid edits are checked and formatted by data
        ''' type, and the two rating text columns are mapped to numbers. Columns not listed fall
        ''' straight through to the summary recalculation at the end.
        ''' </summary>
        Private Sub DataGrid_Bewertungen_ZelleBearbeitet(e As Standard.Controls.DevEx.ZelleBearbeitetEventArgs) Handles DataGrid_Bewertungen.ZelleBearbeitet
            Dim Spaltenname As String = e.Spaltenname
            Dim IDs As String()

            Select Case Spaltenname
                Case "Wert_Grid"
                    ' This runs only when EinheitZumWert returns True for the row's data type (a
                    ' missing ID_DataType counts as 0). Dots are turned into commas so that
                    ' CDbl_DE can parse the text. For example, "-3.5" becomes "-3,5", which parses
                    ' as negative, so the user is warned and both value and rating go back to
                    ' their DB columns.
                    If EinheitZumWert(CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "ID_DataType"), 0), eFFHDataType)) Then
                        ' Hier wurde ein falscher Wert eingegeben, der keinen EInheiten'anhang'enthält (die kann man ja nicht komplett eingeben)
                        Dim S As String = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"), "").ToString.Trim.Replace(".", ",")
                        If IsNumber(S) Then
                            If CDbl_DE(S) < 0 Then
                                Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Negative Zahl nicht zulässig", "Negative Zahlen sind hier nicht zulässig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_DB")
                                ' Exit Select leaves the outer column Select. The type-specific
                                ' formatting and the row-style and status-bar refresh for this
                                ' column are then skipped. RefreshGesamtbewertungen below still
                                ' runs.
                                Exit Select
                            End If
                        End If
                    End If
                    ' The type is read again from ID_DataType, and each branch decides how a valid
                    ' entry is decorated and what an invalid or empty entry does to
                    ' Bewertung_Grid.
                    Select Case CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "ID_DataType"), 0), eFFHDataType)
                        ' Plain number types work like this. Non-numeric, non-blank text restores
                        ' both value and rating from the DB columns. Blank text clears the rating,
                        ' but only when the row has a positive Grenze_A or Grenze_C. A number gets
                        ' the unit appended, so "12" with Einheit "m" becomes "12 m".
                        Case eFFHDataType.Int, eFFHDataType.Dbl
                            ' Wird als Zahl gespeichert
                            If Not (IsNumber(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"))) AndAlso DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim <> "" Then
                                ' Kein Zahlenwert, wird zurückgesetzt
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_DB")
                            Else
                                ' Hier muss wieder eine Bewertung gesetzt werden, falls ein Wert im Bereich A oder C war
                                If DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim = "" Then
                                    ' Both limits go through a direct CType to Integer, so this
                                    ' path expects Grenze_A and Grenze_C to hold numeric values.
                                    If CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Grenze_A"), Integer) > 0 OrElse CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Grenze_C"), Integer) > 0 Then
                                        DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 0
                                    End If
                                Else
                                    ' Die Einheit muss noch angefügt werden
                                    If clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim <> "" Then
                                        DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"), String) & " " & clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim
                                    End If
                                End If
                            End If

                        ' Yes/no combined types follow the same pattern as the plain numbers, with
                        ' two differences. Rejected text restores only the value, not the rating.
                        ' A blank entry is left as it is, without any rating change.
                        Case eFFHDataType.Int_YN, eFFHDataType.Dbl_YN, eFFHDataType.Int_Int_YN, eFFHDataType.Int_Float_YN, eFFHDataType.Dbl_Dbl_YN, eFFHDataType.Int_Dbl_YN, eFFHDataType.Int_Int_Int_YN, eFFHDataType.Int_Int_YN_Text, eFFHDataType.Dbl_Int_YN, eFFHDataType.Int_Int_Dbl_YN
                            ' Beim Booleschen Auswahlfeld müssen der Wert und die Einheit angefügt werden
                            If Not (IsNumber(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"))) AndAlso DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim <> "" Then
                                ' Kein Zahlenwert, wird zurückgesetzt
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                            Else
                                If DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim <> "" Then
                                    ' Die Einheit muss noch angefügt werden
                                    If clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim <> "" Then
                                        DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"), String) & " " & clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim
                                    End If
                                End If
                            End If

                        ' For Int_Range_YN, blank clears the rating, and a value above 100 or
                        ' below 0 restores the DB value. A value inside 0..100 gets " %" appended,
                        ' so "45" becomes "45 %" and "120" reverts. Invalid text restores both
                        ' value and rating.
                        Case eFFHDataType.Int_Range_YN
                            ' Wert im Prozentbereich von 0 - 100 einschränken und Prozentzeichen anhängen
                            ' Da hier noch die inversen Werte eingegeben werden können, gelten die gleichen Regeln wie bei Rangelabels
                            If Not (IsNumber(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"))) AndAlso DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim <> "" Then
                                ' Kein Zahlenwert, wird zurückgesetzt
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_DB")
                            Else
                                If DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim = "" Then
                                    ' Leer, Bewertung löschen
                                    DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 0
                                Else
                                    ' The cell is converted with CType to Double, which is reached
                                    ' only after the IsNumber check above has let the text through
                                    ' as numeric.
                                    If CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"), Double) > 100 Then
                                        ' Zu groß, ignorieren
                                        DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                    Else
                                        If CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"), Double) < 0 Then
                                            ' Auch zu klein, ignorieren
                                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                        Else
                                            ' Alles in Ordnung, Prozentzeichen anhängen
                                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"), String) & " %"
                                        End If
                                    End If
                                End If
                            End If

                        ' Range-label types apply the same 0..100 check and " %" suffix. Here,
                        ' though, a blank entry leaves the rating alone, and rejected text
                        ' restores only the value.
                        Case eFFHDataType.Int_RangeLabel, eFFHDataType.Int_RangeLabel_Text, eFFHDataType.Dbl_RangeLabel, eFFHDataType.Int_RangeLabel_YN, eFFHDataType.Int_RangeLabel_1Decimal
                            ' Wert im Prozentbereich von 0 - 100 einschränken und Prozentzeichen anhängen
                            If Not (IsNumber(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"))) AndAlso DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim <> "" Then
                                ' Kein Zahlenwert, wird zurückgesetzt
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                            Else
                                If DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim <> "" Then
                                    If CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"), Double) > 100 Then
                                        ' Zu groß, ignorieren
                                        DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                    Else
                                        If CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"), Double) < 0 Then
                                            ' Auch zu klein, ignorieren
                                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                        Else
                                            ' Alles in Ordnung, Prozentzeichen anhängen
                                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid"), String) & " %"
                                        End If
                                    End If
                                End If
                            End If

                        ' Text-like types get checked only when the row's unit is "datum",
                        ' compared without regard to case. Any other unit leaves the entered text
                        ' unchanged.
                        Case eFFHDataType.Text, eFFHDataType.Text_Lang, eFFHDataType.Datums_Liste, eFFHDataType.Text_Auswahl, eFFHDataType.Text_Liste, eFFHDataType.Text_Memo
                            ' Eingabe auf Datumsformat überprüfen
                            Dim S As String = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Einheit")?.ToString.Trim.ToLower
                            If S = "Datum".ToLower Then
                                ' Hier erlauben wir eine Kommaseparierte Liste
                                IDs = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim.Split(","c)
                                Dim NeuW As New System.Text.StringBuilder
                                For Each ID As String In IDs
                                    If IsDate(ID.Trim) Then
                                        If CDate(ID.Trim) <= Now.Date Then
                                            ' Zulässig gefunden, weiter
                                            If NeuW.Length > 0 Then
                                                NeuW.Append(", ")
                                            End If
                                            NeuW.Append(ID.Trim)
                                        End If
                                    End If
                                Next
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = NeuW.ToString
                            End If

                        Case Else
                            ' Nichts tun
                    End Select
                    ' This refresh runs for every Wert_Grid edit that was not rejected by the
                    ' negative-number check.
                    RefreshRowStyle(False)
                    RefreshStatusBar()

                ' Case-sensitive mapping: "A"→1, "B"→2, "C"→3. Anything else, including lowercase
                ' or blank, stores 0 in Bewertung_Grid, which acts as "no rating".
                Case "Bewertung_Text"
                    ' Textfeld in A, B, C umwandeln (durch Testfeld wird die Eingabe auf diese DREI Zeichen limitiert! Achtung nicht einfach entfernen)
                    Select Case CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Text"), String)
                        Case "A"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 1
                        Case "B"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 2
                        Case "C"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 3
                        Case Else
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 0
                    End Select
                    RefreshRowStyle(False)
                    RefreshStatusBar()

                ' This is the same mapping for the expert rating. The result goes into
                ' Bewertung_Gutachterlich_Grid instead of Bewertung_Grid.
                Case "Bewertung_Gutachterlich_Text"
                    ' Textfeld in A, B, C umwandeln (durch Testfeld wird die Eingabe auf diese DREI Zeichen limitiert! Achtung nicht einfach entfernen)
                    Select Case CType(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Text"), String)
                        Case "A"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 1
                        Case "B"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 2
                        Case "C"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 3
                        Case Else
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 0
                    End Select
                    RefreshRowStyle(False)
                    RefreshStatusBar()

            End Select

            ' This runs after every edited column, including those not listed above, so the
            ' summary grid always reflects the current detail rows.
            RefreshGesamtbewertungen()
        End Sub

        ''' <summary>
        ''' Rebuilds every summary rating from scratch. A new aggregation object is created on each
        ''' call, so no totals carry over between edits.
        ''' </summary>
        Private Sub RefreshGesamtbewertungen()
            Dim IdKBS As Integer
            Dim IDKBSGruppe As Integer
            Dim IDDataType As Integer
            Dim IDMapping As Integer
            Dim Bew_Grid As Integer
            Dim Bew_Gutachterlich As Integer
            ' This variable is reassigned on every loop iteration below, so the initial empty
            ' value only matters before the first row.
            Dim IDs_Required As String = ""

            ' die Gesamtbewertungen zurücksetzen
            Dim Aggregationen As New BaseClasses.clsFFHAggregation

            ' 1. Alle Bewertungen aggregieren
            For lRow As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
                ' NZ turns a missing cell into 0 or "", so every row yields usable integers and
                ' strings, even a partly filled one.
                IDDataType = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(lRow, "ID_DataType"), 0), Integer)
                IdKBS = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(lRow, "ID_KBS"), 0), Integer)
                IDKBSGruppe = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(lRow, "ID_KBSGruppe"), 0), Integer)
                IDMapping = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(lRow, "ID_Mapping"), 0), Integer)
                Bew_Grid = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(lRow, "Bewertung_Grid"), 0), Integer)
                Bew_Gutachterlich = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(lRow, "Bewertung_Gutachterlich_Grid"), 0), Integer)
                IDs_Required = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(lRow, "IDs_Required"), ""), String)

                ' Rows without a mapping id never take part in the aggregation.
                If IDMapping = 0 Then Continue For

                ' With no IDs_Required listed, the row's own KBS id is passed as its requirement
                ' key. A row with ID_KBS 17 and an empty list therefore contributes under "17".
                If IDs_Required.Trim = "" Then IDs_Required = IdKBS.ToString.Trim

                Select Case IDDataType
                    ' This is a numeric range over the enum. Every data type whose value lies from
                    ' Text_Lang through Dbl_RangeLabel in declaration order is excluded, so
                    ' reordering the enum changes which rows count.
                    Case eFFHDataType.Text_Lang To eFFHDataType.Dbl_RangeLabel
                        Continue For
                    Case Else
                        'OK, leave it
                End Select

                Select Case IdKBS
                    ' The four summary criteria are looked up through GetIDKBS on each row. Detail
                    ' rows that carry one of these ids are skipped, so summary values never feed
                    ' back into their own calculation.
                    Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Bewertung_Population), _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Bewertung_Habitat), _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Bewertung_Beeintraechtigung), _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Bewertung_Gesamt)
                        ' Keine eigene Bewertung am Wert, also ignorieren
                        Continue For
                    Case Else
                        ' OK, Bewertungen einsammeln
                End Select

                ' Diese Kriterien sollen nicht in die Berechnung der Gesamtbewertung einfließen, nur die anderen Bewertungen, die tatsächlich einen Wert haben
                Aggregationen.AddBewertung(IDs_Required, IDKBSGruppe, IDDataType, Bew_Grid, Bew_Gutachterlich)

            Next

            ' Liest nochmal alle Bewertungen ein, falls der Wert in die entsprechende Zeile schreiben
            For lRow As Integer = 0 To DataGrid_Gesamtbewertung.AnzahlZeilen - 1
                ' This first pass fills only the population, habitat and impairment rows. Each
                ' row's expert rating is handed to the aggregation at the same moment its computed
                ' rating is written.
                IdKBS = CType(clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(lRow, "ID_KBS"), 0), Integer)

                Select Case IdKBS
                    Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Bewertung_Population)
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Grid") = Aggregationen.BewertungPopulation
                        Aggregationen.Gutachterlich_Pop = CType(clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Gutachterlich_Grid"), 0), Integer)
                    Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Bewertung_Habitat)
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Grid") = Aggregationen.BewertungHabitat
                        Aggregationen.Gutachterlich_Hab = CType(clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Gutachterlich_Grid"), 0), Integer)
                    Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Bewertung_Beeintraechtigung)
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Grid") = Aggregationen.BewertungBeeintraechtigung
                        Aggregationen.Gutachterlich_Beein = CType(clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Gutachterlich_Grid"), 0), Integer)
                    ' Every other summary row, including the overall row, is skipped in this pass
                    ' and handled in the loop further down.
                    Case Else
                        Continue For
                End Select

                ' A numeric rating becomes its letter: 1→A, 2→B, 3→C. Anything else, including 0,
                ' shows "---".
                Select Case CType(DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Grid"), Integer)
                    Case 1
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Text") = "A"
                    Case 2
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Text") = "B"
                    Case 3
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Text") = "C"
                    Case Else
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Text") = "---"
                End Select
            Next

            ' This second pass exists so that the overall value is read from the aggregation only
            ' after all three part rows have passed in their Gutachterlich values. That holds
            ' whatever order the summary rows appear in.
            For lRow As Integer = 0 To DataGrid_Gesamtbewertung.AnzahlZeilen - 1
                IdKBS = CType(clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(lRow, "ID_KBS"), 0), Integer)

                Select Case IdKBS
                    Case _App.NetObjects.Functions.GetIDKBS(eKBSGruppe.Bewertung_Gesamt)
                        ' The overall row receives the value the aggregation reports as
                        ' BewertungGesamt, read after all three expert values have been set.
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Grid") = Aggregationen.BewertungGesamt
                    Case Else
                        Continue For
                End Select

                Select Case CType(DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Grid"), Integer)
                    Case 1
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Text") = "A"
                    Case 2
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Text") = "B"
                    Case 3
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Text") = "C"
                    Case Else
                        DataGrid_Gesamtbewertung.Wert(lRow, "Bewertung_Text") = "---"
                End Select
            Next

            ' Passes True here, while the cell-edit handler passes False. Both are followed by a
            ' status bar refresh.
            RefreshRowStyle(True)
            RefreshStatusBar()
        End Sub

        ''' <summary>
        ''' The info bar always shows data for the first selected row, even when several rows are
        ''' selected.
        ''' </summary>
        Private Sub DataGrid_Bewertungen_SelectionChanged() Handles DataGrid_Bewertungen.SelectionChanged
            Dim lAktuelleZeile As Integer = -1

            ' The index stays -1 unless at least one row is selected, which lets the check below
            ' detect an empty selection.
            If DataGrid_Bewertungen.AnzahlAusgewaehlt > 0 Then lAktuelleZeile = DataGrid_Bewertungen.AusgewaehlterZeilenindex(0)

            ' With no selection, the info bar is refreshed with Nothing instead of a row. The
            ' method returns before Zeile is indexed with -1.
            If lAktuelleZeile < 0 Then
                ' nur initialisieren
                Application.NetObjects.Functions.RefreshFFHInfoData(InfoBar, Nothing)
                Exit Sub
            End If

            ' The underlying data row of the selected grid row is passed, so the info bar reads
            ' that row's fields directly.
            Application.NetObjects.Functions.RefreshFFHInfoData(InfoBar, DataGrid_Bewertungen.Zeile(lAktuelleZeile).Row)
        End Sub

#End Region

    End Class

End Namespace
