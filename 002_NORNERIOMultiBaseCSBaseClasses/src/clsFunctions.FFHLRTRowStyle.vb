' Refreshes how one row of an FFHLRT characteristics grid is shown and edited. It cleans the
' entered value, turns stored or computed numeric ratings into the letters A/B/C or "---", and
' swaps cells between text boxes and combo boxes depending on the row's data type. It also sets
' the tooltips, image cells and background colour. Rows of the four Gesamtbewertung groups take a
' shorter path that only handles the expert rating, its justification icon and a status icon. All
' state lives in the row's named cells, so the grid must hold every column read here.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles


Partial Public Class clsFunctions

    ''' <summary>
    ''' Works on oRow in place and returns nothing. IDs_KBSLRT_Filled is only handed on to
    ''' GetFFHLRTRowStatusMsg. IDs_LRTArten, when given, supplies the species counts.
    ''' AddEditControls is passed ByVal, so setting it to False for data types 23 to 25 only affects
    ''' the rest of this call.
    ''' </summary>
    Public Sub RefreshFFHLRTRowStyle(Application As clsApplication, oRow As DataGridViewRow, IDs_KBSLRT_Filled As List(Of Integer), IDs_LRTArten As Dictionary(Of Integer, List(Of Integer)), Optional AddEditControls As Boolean = True)
        Dim AbgleichsWert As String = ""
        Dim BewertungD As String
        Dim BewertungGA As String 'Gutachterliche Bewertung 
        Dim Wert As String
        Dim oCell As DataGridViewTextBoxCell
        Dim ID_KBSLRT As Integer
        Dim IsNonNumeric As Boolean = False
        Dim IsEntfaelltA As Boolean = False
        Dim IsEntfaelltC As Boolean = False

        ' Used once for the tooltip text of Img_Bundesland; it is cleared before each use.
        Dim sbText As New StringBuilder
        Dim sExt As String = ""

        ' The row's ID is compared with the IDs of the four Gesamtbewertung groups. A match sends
        ' the row to the summary branch at the Else below.
        ID_KBSLRT = NZ(oRow.Cells("ID_KBSLRT").Value, "")
        Select Case ID_KBSLRT
            Case Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen), Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Arteninventar), Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen), Application.NetObjects.Functions.GetIDKBSLRT(eKBSLRTGruppe.Gesamtbewertung_Jahr)
                ' bei Gesamtbewertung Anzeige immer alles
                IsNonNumeric = True
        End Select
        ' Everything up to the Else is for ordinary characteristic rows. AbgleichsWert is only
        ' filled here, so summary rows never get the tinted background further down.
        If Not IsNonNumeric Then
            AbgleichsWert = NZ(oRow.Cells("IDs_Required").Value, "")
            ' The placeholder text of an empty selection is removed, and then the unit if one is
            ' set. For example, "12 m" with Einheit "m" becomes "12", which the numeric checks
            ' below can parse.
            Wert = NZ(oRow.Cells("Wert_Grid").Value, "").ToString.Trim.Replace("- keine Auswahl -", "")
            If NZ(oRow.Cells("Einheit").Value, "").ToString.Trim <> "" Then
                Wert = Wert.Replace(NZ(oRow.Cells("Einheit").Value, "").ToString.Trim, "").Trim
            End If
            ' Matched after trimming and lowercasing. Both flags are only passed on to
            ' GetDataGridViewComboBoxCell.
            If NZ(oRow.Cells("B").Value, "").ToString.Trim.ToLower = "entfällt" Then IsEntfaelltA = True
            If NZ(oRow.Cells("C").Value, "").ToString.Trim.ToLower = "entfällt" Then IsEntfaelltC = True

            ' Prozentwerte aufbereiten
            Select Case CType(NZ(oRow.Cells("ID_DataType").Value, 0), eFFHDataType)
                ' Percent types are turned into fractions. For example, "45 %" becomes "45" and
                ' then 45/100 = 0.45. "1" and "0" are set directly to 0.01 and 0.
                Case eFFHDataType.DT_Prozent, eFFHDataType.DT_Zusatzinfo_Prozent, eFFHDataType.DT_Zusatzinfo_Prozent_UG, eFFHDataType.DT_Zusatzinfo_Prozent_TG, eFFHDataType.DT_Prozent_ohne_Bewertung, eFFHDataType.DT_Prozent_Wert_Optional
                    Wert = Wert.Replace("%", "").Trim
                    If IsNumber(Wert) Then
                        Select Case Wert
                            Case "1"
                                Wert = 0.01
                            Case "0"
                                Wert = 0
                            Case Else
                                Wert = CDbl_DE(Wert) / 100
                        End Select
                        ' Values above 100 % are capped. For example, "150" gives 1.5, which is
                        ' stored as 1, and the visible cell is rewritten to "100 %".
                        If Wert > 1 Then
                            Wert = 1
                            oRow.Cells("Wert_Grid").Value = "100 %"
                        End If
                    End If
            End Select

            ' The species count is only touched when a dictionary is passed. Rows with a species
            ' list get the number of entries stored for their ID_KBSLRT, or 0 if the ID is not a
            ' key. Rows without a list get DBNull.
            If IDs_LRTArten IsNot Nothing Then
                If NZ(oRow.Cells("ID_LRTArtenliste").Value, 0) <> 0 Then ' True bei : DT_Integer, DT_Auswahl_Liste, DT_Artenliste
                    If IDs_LRTArten.ContainsKey(NZ(oRow.Cells("ID_KBSLRT").Value, 0)) Then
                        oRow.Cells("Artenliste_Anzahl").Value = IDs_LRTArten(NZ(oRow.Cells("ID_KBSLRT").Value, 0)).Count
                    Else
                        oRow.Cells("Artenliste_Anzahl").Value = 0
                    End If
                Else
                    oRow.Cells("Artenliste_Anzahl").Value = DBNull.Value
                End If
            End If

            ' The Tag of Wert_Grid carries the row's data type value along with the cell.
            oRow.Cells("Wert_Grid").Tag = oRow.Cells("ID_DataType").Value

            ' Bewertung und Text aufbereiten
            Select Case CType(NZ(oRow.Cells("ID_DataType").Value, 0), eFFHDataType)

                ' Bewertung anzeigen
                Case eFFHDataType.DT_Integer, eFFHDataType.DT_Double, eFFHDataType.DT_Prozent
                    ' A rating is only recomputed when at least one threshold is positive.
                    ' Otherwise Bewertung_Grid keeps whatever value it already has.
                    If (oRow.Cells("Grenze_A").Value > 0) OrElse (oRow.Cells("Grenze_C").Value > 0) Then
                        If IsNumber(Wert) Then
                            ' The dot is replaced by a comma before CDbl_DE, so a value with
                            ' either separator reaches it in comma form. The result is compared
                            ' with the two thresholds by GetFFHBewertung.
                            oRow.Cells("Bewertung_Grid").Value = Application.NetObjects.Functions.GetFFHBewertung(CDbl_DE(Wert.Replace(".", ",")), oRow.Cells("Grenze_A").Value, oRow.Cells("Grenze_C").Value)
                        Else
                            ' For a non-numeric value, the database rating is kept only if it is
                            ' positive and both the stored value and the grid value are blank. In
                            ' every other case the rating is reset to 0, which shows as "---".
                            If oRow.Cells("Bewertung_DB").Value > 0 And oRow.Cells("Wert_DB").Value.ToString.Trim = "" And oRow.Cells("Wert_Grid").Value.ToString.Trim = "" Then
                                oRow.Cells("Bewertung_Grid").Value = oRow.Cells("Bewertung_DB").Value  ' nur Bewertung aus der Datenbank übername, wenn kein Wert angegeben und kein Wert vorhanden
                            Else
                                oRow.Cells("Bewertung_Grid").Value = 0
                            End If
                        End If
                    End If

                    ' The numeric rating is mapped to a letter: 1 to A, 2 to B, 3 to C. Anything
                    ' else, including 0 and an empty cell, becomes "---". The same mapping is
                    ' repeated for every data type below.
                    Select Case NZ(oRow.Cells("Bewertung_Grid").Value, "")
                        Case 1
                            BewertungD = "A"
                        Case 2
                            BewertungD = "B"
                        Case 3
                            BewertungD = "C"
                        Case Else
                            BewertungD = "---"
                    End Select
                    Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                        Case 1
                            BewertungGA = "A"
                        Case 2
                            BewertungGA = "B"
                        Case 3
                            BewertungGA = "C"
                        Case Else
                            BewertungGA = "---"
                    End Select

                    ' With thresholds, the computed rating is shown in a fresh text box cell and
                    ' only the expert rating can be picked from a combo. Without thresholds, both
                    ' ratings become combos so the user picks them by hand.
                    If AddEditControls Then
                        If (oRow.Cells("Grenze_A").Value > 0) OrElse (oRow.Cells("Grenze_C").Value > 0) Then
                            oCell = New DataGridViewTextBoxCell()
                            oCell.MaxInputLength = 255
                            ' Assigning a new cell object replaces the old one in the row. The
                            ' value is therefore set afterwards, because the new cell starts
                            ' empty.
                            oRow.Cells("Bewertung_Text") = oCell
                            oRow.Cells("Bewertung_Text").Value = BewertungD

                            ' The combo is only built while the cell still uses a text box editor.
                            ' This keeps an existing combo cell, and its current state, on later
                            ' refreshes.
                            If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                                oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungGA, IsEntfaelltA, IsEntfaelltC)
                            End If
                            oRow.Cells("Bewertung_Gutachterlich_Text").Value = BewertungGA
                        Else
                            If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                                oRow.Cells("Bewertung_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungD, IsEntfaelltA, IsEntfaelltC)
                            End If
                            oRow.Cells("Bewertung_Text").Value = BewertungD

                            If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                                oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungGA, IsEntfaelltA, IsEntfaelltC)
                            End If
                            oRow.Cells("Bewertung_Gutachterlich_Text").Value = BewertungGA
                        End If
                    Else
                        ' Without edit controls, only the values are written. The existing cell
                        ' types stay as they are.
                        oRow.Cells("Bewertung_Text").Value = BewertungD
                        oRow.Cells("Bewertung_Gutachterlich_Text").Value = BewertungGA

                    End If

                    ' Bewertungstext anzeigen
                Case eFFHDataType.DT_Text
                    ' Text values have no thresholds, so the rating is never computed here. The
                    ' stored Bewertung_Grid is only translated to a letter and offered as a combo.
                    Select Case NZ(oRow.Cells("Bewertung_Grid").Value, "")
                        Case 1
                            BewertungD = "A"
                        Case 2
                            BewertungD = "B"
                        Case 3
                            BewertungD = "C"
                        Case Else
                            BewertungD = "---"
                    End Select
                    If AddEditControls Then
                        If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                            oRow.Cells("Bewertung_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungD, IsEntfaelltA, IsEntfaelltC)
                        End If
                    End If
                    oRow.Cells("Bewertung_Text").Value = BewertungD

                    Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                        Case 1
                            BewertungGA = "A"
                        Case 2
                            BewertungGA = "B"
                        Case 3
                            BewertungGA = "C"
                        Case Else
                            BewertungGA = "---"
                    End Select
                    ' Unlike the text rating above, the expert rating combo is set up even when
                    ' AddEditControls is False.
                    If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                        oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungGA, IsEntfaelltA, IsEntfaelltC)
                    End If
                    oRow.Cells("Bewertung_Gutachterlich_Text").Value = BewertungGA

                    ' Auswahlliste anzeigen
                Case eFFHDataType.DT_Auswahl
                    ' With Flag_Begruendung, the rating is chosen directly, as for text values.
                    ' Without it, the rating follows from which of the texts in columns A, B and C
                    ' the value equals.
                    If CBool(NZ(oRow.Cells("Flag_Begruendung").Value, 0)) Then
                        Select Case NZ(oRow.Cells("Bewertung_Grid").Value, "")
                            Case 1
                                BewertungD = "A"
                            Case 2
                                BewertungD = "B"
                            Case 3
                                BewertungD = "C"
                            Case Else
                                BewertungD = "---"
                        End Select
                        If AddEditControls Then
                            If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                                oRow.Cells("Bewertung_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungD, IsEntfaelltA, IsEntfaelltC)
                            End If
                        End If
                        oRow.Cells("Bewertung_Text").Value = BewertungD
                    Else
                        ' Select Case takes the first match. If A and B hold the same text, the
                        ' value rates as A. An empty value matches the first empty column text.
                        ' For example, a value equal to the text in column B sets Bewertung_Text
                        ' to "B" and Bewertung_Grid to 2.
                        Select Case NZ(oRow.Cells("Wert_Grid").Value, "")
                            Case NZ(oRow.Cells("A").Value, "").ToString
                                BewertungD = NZ(oRow.Cells("A").Value, "").ToString
                                oRow.Cells("Bewertung_Text").Value = "A"
                                oRow.Cells("Bewertung_Grid").Value = 1
                            Case NZ(oRow.Cells("B").Value, "").ToString
                                BewertungD = NZ(oRow.Cells("B").Value, "").ToString
                                oRow.Cells("Bewertung_Text").Value = "B"
                                oRow.Cells("Bewertung_Grid").Value = 2
                            Case NZ(oRow.Cells("C").Value, "").ToString
                                BewertungD = NZ(oRow.Cells("C").Value, "").ToString
                                oRow.Cells("Bewertung_Text").Value = "C"
                                oRow.Cells("Bewertung_Grid").Value = 3
                            Case Else
                                BewertungD = "- keine Auswahl -"
                                oRow.Cells("Bewertung_Text").Value = "---"
                                oRow.Cells("Bewertung_Grid").Value = 0
                        End Select
                        If AddEditControls Then
                            If oRow.Cells("Wert_Grid").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                                ' The value cell becomes a combo offering the three column texts
                                ' plus the no-selection placeholder, with the matched text
                                ' preselected.
                                oRow.Cells("Wert_Grid") = GetDataGridViewComboBoxCell(NZ(oRow.Cells("A").Value, "").ToString, NZ(oRow.Cells("B").Value, "").ToString, NZ(oRow.Cells("C").Value, "").ToString, "- keine Auswahl -", BewertungD, IsEntfaelltA, IsEntfaelltC)
                            End If
                        End If


                        ' Writes back the matched text, or the placeholder when nothing matched.
                        ' On the next refresh, the placeholder is removed again when Wert is read.
                        oRow.Cells("Wert_Grid").Value = BewertungD

                    End If

                    Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                        Case 1
                            BewertungGA = "A"
                        Case 2
                            BewertungGA = "B"
                        Case 3
                            BewertungGA = "C"
                        Case Else
                            BewertungGA = "---"
                    End Select
                    If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                        oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungGA, IsEntfaelltA, IsEntfaelltC)
                    End If
                    oRow.Cells("Bewertung_Gutachterlich_Text").Value = BewertungGA

                    ' restliche Datentypen
                Case 23 To 25
                    ' For data types 23 to 25, a numeric value with thresholds produces a computed
                    ' rating. Manual choice of the rating is then switched off for the rest of
                    ' this call.
                    If (oRow.Cells("Grenze_A").Value > 0) OrElse (oRow.Cells("Grenze_C").Value > 0) Then
                        If IsNumber(Wert) Then
                            oRow.Cells("Bewertung_Grid").Value = Application.NetObjects.Functions.GetFFHBewertung(CDbl_DE(Wert.Replace(".", ",")), oRow.Cells("Grenze_A").Value, oRow.Cells("Grenze_C").Value)
                            ' bei der Anzeige der Wertauswahl die Möglichkeit der manuellen Eingabe sperren.
                            AddEditControls = False
                        End If
                    End If

                    Select Case NZ(oRow.Cells("Bewertung_Grid").Value, "")
                        Case 1
                            BewertungD = "A"
                        Case 2
                            BewertungD = "B"
                        Case 3
                            BewertungD = "C"
                        Case Else
                            BewertungD = "---"
                    End Select
                    If AddEditControls Then
                        If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                            oRow.Cells("Bewertung_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungD, IsEntfaelltA, IsEntfaelltC)
                        End If
                    Else
                        ' When manual choice is off, a combo cell left from an earlier refresh is
                        ' turned back into a plain text box cell.
                        If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewComboBoxEditingControl") Then
                            oRow.Cells("Bewertung_Text") = New DataGridViewTextBoxCell
                        End If
                    End If
                    oRow.Cells("Bewertung_Text").Value = BewertungD


                    Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                        Case 1
                            BewertungGA = "A"
                        Case 2
                            BewertungGA = "B"
                        Case 3
                            BewertungGA = "C"
                        Case Else
                            BewertungGA = "---"
                    End Select
                    If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                        oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungGA, IsEntfaelltA, IsEntfaelltC)
                    End If
                    oRow.Cells("Bewertung_Gutachterlich_Text").Value = BewertungGA

                ' Same handling as DT_Text. The stored rating is only translated to a letter and
                ' offered in combos.
                Case eFFHDataType.DT_Text_Wert_Optional
                    Select Case NZ(oRow.Cells("Bewertung_Grid").Value, "")
                        Case 1
                            BewertungD = "A"
                        Case 2
                            BewertungD = "B"
                        Case 3
                            BewertungD = "C"
                        Case Else
                            BewertungD = "---"
                    End Select
                    If AddEditControls Then
                        If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                            oRow.Cells("Bewertung_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungD, IsEntfaelltA, IsEntfaelltC)
                        End If
                    End If
                    oRow.Cells("Bewertung_Text").Value = BewertungD

                    Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                        Case 1
                            BewertungGA = "A"
                        Case 2
                            BewertungGA = "B"
                        Case 3
                            BewertungGA = "C"
                        Case Else
                            BewertungGA = "---"
                    End Select
                    If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                        oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungGA, IsEntfaelltA, IsEntfaelltC)
                    End If
                    oRow.Cells("Bewertung_Gutachterlich_Text").Value = BewertungGA

            End Select

            ' Data types 6 to 17 get a tooltip headed "Zusatzinformationen". All other types get a
            ' line naming the source: the BfN when ID_Mapping is positive, otherwise the current
            ' Bundesland. Both variants add the ID, the data type description, and a note when
            ' Flag_Veraltet is set.
            Select Case CType(NZ(oRow.Cells("ID_DataType").Value, 0), eFFHDataType)
                Case 6 To 17
                    sbText.Clear()
                    sbText.Append("Zusatzinformationen" & vbNewLine)
                    sbText.Append("ID_KBSLRT: " & ID_KBSLRT & vbNewLine)
                    sbText.Append("Datentyp: " & clsEnums.GetEnumDescription(CType(NZ(oRow.Cells("ID_DataType").Value, 0), eFFHDataType)) & vbNewLine)
                    If oRow.Cells("Flag_Veraltet").Value Then
                        sbText.Append("Merkmal nicht für das angegebene Jahr gültig" & vbNewLine)
                    End If
                    oRow.Cells("Img_Bundesland").ToolTipText = sbText.ToString
                Case Else
                    sExt = ""
                    Select Case CType(NZ(oRow.Cells("ID_DataType").Value, 0), eFFHDataType)
                        Case eFFHDataType.DT_Auswahl
                            ' Only DT_Auswahl with Flag_Begruendung adds the suffix after the data
                            ' type description.
                            If CBool(NZ(oRow.Cells("Flag_Begruendung").Value, 0)) Then
                                sExt = " (mit Begründung)"
                            End If
                    End Select
                    sbText.Clear()

                    If NZ(oRow.Cells("ID_Mapping").Value, 0) > 0 Then
                        sbText.Append("Merkmal des BfN" & vbNewLine)
                    Else
                        sbText.Append("Merkmal des Bundeslandes " & GetBundeslandName(Application.System.Bundesland) & vbNewLine)
                    End If
                    sbText.Append("ID_KBSLRT: " & ID_KBSLRT & vbNewLine)
                    sbText.Append("Datentyp: " & clsEnums.GetEnumDescription(CType(NZ(oRow.Cells("ID_DataType").Value, 0), eFFHDataType)) & sExt & vbNewLine)
                    If oRow.Cells("Flag_Veraltet").Value Then
                        sbText.Append("Merkmal nicht für das angegebene Jahr gültig" & vbNewLine)
                    End If
                    oRow.Cells("Img_Bundesland").ToolTipText = sbText.ToString
            End Select
            ' A blank justification shows the neutral icon with no tooltip. Any text shows the
            ' dated speech bubble and uses the text itself as the tooltip. Image cells receive the
            ' icon fetched in PNG format.
            Select Case ((NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, "")).ToString.Trim)
                Case ""
                    oRow.Cells("Img_Gutachterlich_Begruendung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Keine_Begruendung, ImageFormat.Png)
                    oRow.Cells("Img_Gutachterlich_Begruendung").ToolTipText = ""
                Case Else
                    oRow.Cells("Img_Gutachterlich_Begruendung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Sprechblase_Datum, ImageFormat.Png)
                    oRow.Cells("Img_Gutachterlich_Begruendung").ToolTipText = oRow.Cells("Gutachterlich_Begruendung_Grid").Value
            End Select

            ' Same pattern for the remark, but with the plain speech bubble icon.
            Select Case ((NZ(oRow.Cells("Bemerkung_Grid").Value, "")).ToString.Trim)
                Case ""
                    oRow.Cells("Img_Bemerkung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Keine_Begruendung, ImageFormat.Png)
                    oRow.Cells("Img_Bemerkung").ToolTipText = ""
                Case Else
                    oRow.Cells("Img_Bemerkung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Sprechblase, ImageFormat.Png)
                    oRow.Cells("Img_Bemerkung").ToolTipText = oRow.Cells("Bemerkung_Grid").Value
            End Select

            ' BewertungD is reused here to hold the status message. Blank means the neutral icon,
            ' "OK" means complete, and any other text is shown as the tooltip next to the
            ' Canceln_gruen icon.
            BewertungD = GetFFHLRTRowStatusMsg(oRow, IDs_KBSLRT_Filled)
            Select Case BewertungD.Trim
                Case "" ' Zusatzinfo oder nicht im Bundesland abgefragt
                    oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Keine_Begruendung, ImageFormat.Png)
                    oRow.Cells("Img_Status").ToolTipText = ""
                Case "OK"
                    oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Standard_1, ImageFormat.Png)
                    oRow.Cells("Img_Status").ToolTipText = "Merkmal vollständig"
                Case Else
                    oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Canceln_gruen, ImageFormat.Png)
                    oRow.Cells("Img_Status").ToolTipText = BewertungD
            End Select


        Else
            ' Summary rows only show the expert rating as a letter. When edit controls are wanted,
            ' a new combo is built on every call, with both entfällt flags False.
            Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                Case 1
                    BewertungD = "A"
                Case 2
                    BewertungD = "B"
                Case 3
                    BewertungD = "C"
                Case Else
                    BewertungD = "---"
            End Select
            If AddEditControls Then
                oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", BewertungD, False, False)
            Else
                oRow.Cells("Bewertung_Gutachterlich_Text").Value = BewertungD
            End If

            Select Case ((NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, "")).ToString.Trim)
                Case ""
                    oRow.Cells("Img_Gutachterlich_Begruendung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Keine_Begruendung, ImageFormat.Png)
                    oRow.Cells("Img_Gutachterlich_Begruendung").ToolTipText = ""
                Case Else
                    oRow.Cells("Img_Gutachterlich_Begruendung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Sprechblase_Datum, ImageFormat.Png)
                    oRow.Cells("Img_Gutachterlich_Begruendung").ToolTipText = oRow.Cells("Gutachterlich_Begruendung_Grid").Value
            End Select

            ' Status of summary rows: no ratings at all shows the neutral icon. No expert rating
            ' but a positive computed rating is complete. An expert rating that differs from the
            ' computed one needs a justification. For example, computed 2 and expert 3 with a
            ' blank justification gives Canceln_gruen. Expert 2 and computed 2 falls through to
            ' complete.
            If CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)) = 0 AndAlso CInt(NZ(oRow.Cells("Bewertung_Grid").Value, 0)) = 0 Then
                oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Keine_Begruendung, ImageFormat.Png)
                oRow.Cells("Img_Status").ToolTipText = ""
            ElseIf CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)) = 0 AndAlso CInt(NZ(oRow.Cells("Bewertung_Grid").Value, 0)) > 0 Then
                oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Standard_1, ImageFormat.Png)
                oRow.Cells("Img_Status").ToolTipText = "Gesamtbewertung vollständig"
            ElseIf CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)) > 0 AndAlso CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)) <> CInt(NZ(oRow.Cells("Bewertung_Grid").Value, 0)) Then
                If NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, "").ToString.Trim = "" Then
                    oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Canceln_gruen, ImageFormat.Png)
                    oRow.Cells("Img_Status").ToolTipText = "Bisher keine Begründung für gutachterliche Gesamtbewertung ausgefüllt"
                Else
                    oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Standard_1, ImageFormat.Png)
                    oRow.Cells("Img_Status").ToolTipText = "Gesamtbewertung vollständig"
                End If
            Else
                oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Standard_1, ImageFormat.Png)
                oRow.Cells("Img_Status").ToolTipText = "Gesamtbewertung vollständig"
            End If
        End If

        ' Hintergrund DataGridView prüfen
        If AbgleichsWert.Trim <> "" Then
            For Each oGridCell As DataGridViewCell In oRow.Cells
                oRow.DefaultCellStyle.BackColor = Color.FromArgb(255, 240, 240)
            Next
        End If

        ' Fehler bei der Erfassung textueller Werte bei Formelteilen vermeiden
        If oRow.DataGridView.Columns.Contains("Wert_Grid") Then
            ' Only text box cells have MaxInputLength. A value cell that has become a combo is
            ' skipped by the type check.
            If TypeOf oRow.Cells("Wert_Grid") Is DataGridViewTextBoxCell Then
                CType(oRow.Cells("Wert_Grid"), DataGridViewTextBoxCell).MaxInputLength = 255
            End If
        End If
        ' interne Spalte
        ' Spalte immer ausgeblendet, daher die Formatierung immer setzen
        If oRow.DataGridView.Columns.Contains("Artenliste_Anzahl") Then oRow.Cells("Artenliste_Anzahl").Style.Alignment = DataGridViewContentAlignment.MiddleCenter

    End Sub

End Class
