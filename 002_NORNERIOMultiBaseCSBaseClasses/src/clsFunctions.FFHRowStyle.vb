' Recalculates and restyles one row of an FFH assessment grid in place, so that the row's ratings,
' editing cells, tooltips and status icons match its current values. Rows whose ID_KBS is one of
' the four Gesamtbewertung group IDs get a short path: only the gutachterlich rating cell, its
' reason icon and a status icon that compares the computed and gutachterlich ratings. Every other
' row has its value text cleaned of the placeholder, the unit and the percent sign. It is then
' rated by data type, either through GetFFHBewertung when thresholds exist or by matching the
' value against the A/B/C option texts, and its rating cells are switched between text box and
' combo box cells depending on whether the rating is computed or picked by hand. Tooltips, remark
' icons and a status icon from GetFFHRowStatusMsg come next; last, rows with requirements are
' tinted and the value cell's input length is capped.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Windows.Forms


Partial Public Class clsFunctions


    ''' <summary>
    ''' The row must come from a grid that has all the named columns used below, such as ID_KBS,
    ''' Wert_Grid, Grenze_A, Grenze_C, Bewertung_Grid, Bewertung_Text and the image columns, because
    ''' every cell is looked up by name. IDs_KBS_Filled is only handed on to GetFFHRowStatusMsg.
    ''' AddEditControls decides whether rating cells may be replaced by combo or text box cells;
    ''' when it is False, mostly only values are written. The method changes the row directly and
    ''' returns nothing, so call it again after any edit that affects the row's value or rating.
    ''' </summary>
    Public Sub RefreshFFHRowStyle(ByVal Application As clsApplication, ByVal oRow As System.Windows.Forms.DataGridViewRow,
                                      ByVal IDs_KBS_Filled As List(Of Integer), Optional ByVal AddEditControls As Boolean = True)

        ' Set when the row is one of the four overall-rating rows, which skip value parsing and
        ' threshold rating entirely.
        Dim bIsGesamtbewertung As Boolean = False

        Dim iID_KBS As Integer
        Dim bewertung_Text As String
        Dim bewertung_Gutachterlich_Text As String
        Dim strValue_Grid As String
        Dim strRequirement As String = ""
        ' These "entfällt" flags are passed to every combo cell built for a non-Gesamtbewertung
        ' row; in the Gesamtbewertung path they stay False.
        Dim B_Entfaellt As Boolean = False
        Dim C_Entfaellt As Boolean = False
        ' One builder is reused for whichever tooltip text the data type calls for; it is cleared
        ' before each use.
        Dim sb_Infotext As New StringBuilder
        Dim addText As String = ""

        iID_KBS = NZ(oRow.Cells.Item("ID_KBS").Value, "")

        ' Each Case expression calls GetIDKBS for its group, so a row matches when its ID_KBS
        ' equals the ID of any of the four Gesamtbewertung groups.
        Select Case iID_KBS
            Case Application.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population),
                     Application.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Habitat),
                     Application.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen),
                     Application.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Jahr)
                bIsGesamtbewertung = True
        End Select

        If bIsGesamtbewertung = False Then

            ' Only read here, so for Gesamtbewertung rows strRequirement stays empty and the red
            ' tint at the end never applies to them.
            strRequirement = NZ(oRow.Cells("IDs_Required").Value, "")

            ' The combo placeholder text is removed so that an unselected combo reads the same as
            ' an empty value.
            strValue_Grid = NZ(oRow.Cells("Wert_Grid").Value, "").ToString().Trim().Replace("- keine Auswahl -", "")

            ' The unit is stripped only when one is set; for example "12 m" with Einheit "m"
            ' becomes "12", which IsNumber can then accept.
            If NZ(oRow.Cells("Einheit").Value, "").ToString().Trim() <> "" Then
                strValue_Grid = strValue_Grid.Replace(NZ(oRow.Cells("Einheit").Value, "").ToString().Trim(), "").Trim
            End If
            ' A B or C cell holding "entfällt" (any case, surrounding spaces ignored) marks that
            ' grade as dropped for this row.
            If NZ(oRow.Cells("B").Value, "").ToString().Trim().ToLower() = "entfällt" Then
                B_Entfaellt = True
            End If
            If NZ(oRow.Cells("C").Value, "").ToString().Trim().ToLower() = "entfällt" Then
                C_Entfaellt = True
            End If

            ' Percent types are shown as 0 to 100 but rated on a 0.0 to 1.0 scale, so the cleaned
            ' value is divided by 100 before rating. DT_Prozent_Wert_Optional is included, so it
            ' is converted here as well.
            Select Case CType(NZ(oRow.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)
                Case clsEnums.eFFHDataType.DT_Prozent,
                     clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent,
                     clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_UG,
                     clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_TG,
                     clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                     clsEnums.eFFHDataType.DT_Prozent_Wert_Optional

                    strValue_Grid = strValue_Grid.Replace("%", "").Trim()

                    ' Non-numeric text is left unchanged and later leads to the non-numeric
                    ' branches of the rating step.
                    If IsNumber(strValue_Grid) = True Then
                        Select Case strValue_Grid
                            Case "1"
                                ' in DB immer als Wert 0.0 bis 1.0 gespeichert - wird aber über 0 bis 100 % angezeigt
                                strValue_Grid = 1 / 100
                            Case "0"
                                strValue_Grid = "0"
                            Case Else
                                ' CDbl_DE parses the text as a German-format number; for example
                                ' "40" becomes 0.4 and "12,5" becomes 0.125.
                                strValue_Grid = Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(strValue_Grid) / 100
                        End Select
                        ' Values above 100 % are clamped. Input "150" gives 1.5, so the working
                        ' value becomes "1" and the visible cell is rewritten to "100 %".
                        If CDbl(strValue_Grid) > 1 Then
                            strValue_Grid = "1"
                            oRow.Cells("Wert_Grid").Value = "100 %"
                        End If
                    End If

            End Select
            ' The row's data type is recorded on the value cell's Tag, so anything holding only
            ' that cell can read it.
            oRow.Cells("Wert_Grid").Tag = oRow.Cells("ID_DataType").Value

            Select Case CType(NZ(oRow.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)

                ' Strictly numeric types: the rating comes from the thresholds whenever at least
                ' one of them is set.
                Case _
                        clsEnums.eFFHDataType.DT_Integer,
                        clsEnums.eFFHDataType.DT_Double,
                        clsEnums.eFFHDataType.DT_Prozent


                    ' With both thresholds at zero or below, Bewertung_Grid is left as it is and
                    ' only converted to letters below.
                    If oRow.Cells("Grenze_A").Value > 0 OrElse oRow.Cells("Grenze_C").Value > 0 Then
                        If IsNumber(strValue_Grid) Then
                            ' Dots are turned into commas before CDbl_DE, so "0.25", as produced
                            ' by the percent step, parses as a German decimal. GetFFHBewertung
                            ' receives the value and both thresholds and returns the rating code.
                            oRow.Cells("Bewertung_Grid").Value =
                            Application.NetObjects.Functions.GetFFHBewertung(Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(strValue_Grid.Replace(".", ",")),
                                                            CDbl(oRow.Cells("Grenze_A").Value), CDbl(oRow.Cells("Grenze_C").Value))
                        Else
                            ' For a non-numeric value, a stored rating is carried over only when
                            ' both the stored value and the grid value are empty. Any other
                            ' non-numeric input resets the rating to 0, which shows as "---".
                            If oRow.Cells("Bewertung_DB").Value > 0 And
                                   oRow.Cells("Wert_DB").Value.ToString().Trim = "" And
                                    oRow.Cells("Wert_Grid").Value.ToString().Trim = "" Then
                                ' cascade
                                oRow.Cells("Bewertung_Grid").Value = oRow.Cells("Bewertung_DB").Value
                            Else
                                oRow.Cells("Bewertung_Grid").Value = 0
                            End If
                        End If

                    End If


                    ' Rating codes 1, 2 and 3 map to A, B and C; any other value, including 0,
                    ' shows as "---".
                    Select Case NZ(oRow.Cells("Bewertung_Grid").Value, "")
                        Case 1
                            bewertung_Text = "A"
                        Case 2
                            bewertung_Text = "B"
                        Case 3
                            bewertung_Text = "C"
                        Case Else
                            bewertung_Text = "---"
                    End Select
                    Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                        Case 1
                            bewertung_Gutachterlich_Text = "A"
                        Case 2
                            bewertung_Gutachterlich_Text = "B"
                        Case 3
                            bewertung_Gutachterlich_Text = "C"
                        Case Else
                            bewertung_Gutachterlich_Text = "---"
                    End Select

                    ' When thresholds exist the rating is computed, so Bewertung_Text becomes a
                    ' fresh text box cell (limited to 255 characters) showing the result. Without
                    ' thresholds it becomes an A/B/C combo box so the rating can be picked by
                    ' hand.
                    If AddEditControls Then

                        If oRow.Cells("Grenze_A").Value > 0 OrElse oRow.Cells("Grenze_C").Value > 0 Then

                            Dim dataGridViewCell1 As New System.Windows.Forms.DataGridViewTextBoxCell
                            dataGridViewCell1.MaxInputLength = 255
                            oRow.Cells("Bewertung_Text") = dataGridViewCell1
                            oRow.Cells("Bewertung_Text").Value = bewertung_Text

                            ' EditType.ToString gives the editing control's type name. A cell is
                            ' replaced only while it is still a text box cell, so repeated calls
                            ' do not rebuild an existing combo or lose its selection.
                            If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                                oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Gutachterlich_Text, B_Entfaellt, C_Entfaellt)
                            End If
                            oRow.Cells("Bewertung_Gutachterlich_Text").Value = bewertung_Gutachterlich_Text

                        Else
                            If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                                oRow.Cells("Bewertung_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Text, B_Entfaellt, C_Entfaellt)
                            End If
                            oRow.Cells("Bewertung_Text").Value = bewertung_Text

                            If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                                oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Gutachterlich_Text, B_Entfaellt, C_Entfaellt)
                            End If
                            oRow.Cells("Bewertung_Gutachterlich_Text").Value = bewertung_Gutachterlich_Text

                        End If
                    Else
                        ' Without edit controls the letters are written into whatever cells are
                        ' already there.
                        oRow.Cells("Bewertung_Text").Value = bewertung_Text
                        oRow.Cells("Bewertung_Gutachterlich_Text").Value = bewertung_Gutachterlich_Text
                    End If

                ' A text value cannot be measured against thresholds, so the rating always comes
                ' from Bewertung_Grid and is chosen by hand through a combo box.
                Case clsEnums.eFFHDataType.DT_Text
                    Select Case NZ(oRow.Cells("Bewertung_Grid").Value, "")
                        Case 1
                            bewertung_Text = "A"
                        Case 2
                            bewertung_Text = "B"
                        Case 3
                            bewertung_Text = "C"
                        Case Else
                            bewertung_Text = "---"
                    End Select
                    If AddEditControls Then
                        If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                            oRow.Cells("Bewertung_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Text, B_Entfaellt, C_Entfaellt)
                        End If
                    End If
                    oRow.Cells("Bewertung_Text").Value = bewertung_Text

                    Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                        Case 1
                            bewertung_Gutachterlich_Text = "A"
                        Case 2
                            bewertung_Gutachterlich_Text = "B"
                        Case 3
                            bewertung_Gutachterlich_Text = "C"
                        Case Else
                            bewertung_Gutachterlich_Text = "---"
                    End Select
                    ' Unlike Bewertung_Text, the gutachterlich cell is turned into a combo box
                    ' whatever AddEditControls says; the same holds in the DT_Auswahl,
                    ' Wert_Optional and DT_Text_Wert_Optional branches.
                    If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                        oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Gutachterlich_Text, B_Entfaellt, C_Entfaellt)
                    End If
                    oRow.Cells("Bewertung_Gutachterlich_Text").Value = bewertung_Gutachterlich_Text


                Case clsEnums.eFFHDataType.DT_Auswahl


                    ' With Flag_Begruendung set, the grade is picked directly from an A/B/C combo
                    ' box in Bewertung_Text, and Wert_Grid is not rewritten.
                    If CBool(NZ(oRow.Cells("Flag_Begruendung").Value, 0)) = True Then

                        Select Case NZ(oRow.Cells("Bewertung_Grid").Value, "")
                            Case 1
                                bewertung_Text = "A"
                            Case 2
                                bewertung_Text = "B"
                            Case 3
                                bewertung_Text = "C"
                            Case Else
                                bewertung_Text = "---"
                        End Select

                        If AddEditControls Then
                            If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                                oRow.Cells("Bewertung_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Text, B_Entfaellt, C_Entfaellt)
                            End If
                        End If
                        oRow.Cells("Bewertung_Text").Value = bewertung_Text

                    Else

                        ' Otherwise the raw Wert_Grid text is compared with the option texts in
                        ' columns A, B and C in that order, so the first match sets the grade. For
                        ' example, if Wert_Grid equals the text in column B, Bewertung_Text
                        ' becomes "B" and Bewertung_Grid 2. If two columns hold the same text, the
                        ' earlier one wins.
                        Select Case NZ(oRow.Cells("Wert_Grid").Value, "")
                            Case NZ(oRow.Cells("A").Value, "").ToString
                                bewertung_Text = NZ(oRow.Cells("A").Value, "").ToString
                                oRow.Cells("Bewertung_Text").Value = "A"
                                oRow.Cells("Bewertung_Grid").Value = 1
                            Case NZ(oRow.Cells("B").Value, "").ToString
                                bewertung_Text = NZ(oRow.Cells("B").Value, "").ToString
                                oRow.Cells("Bewertung_Text").Value = "B"
                                oRow.Cells("Bewertung_Grid").Value = 2
                            Case NZ(oRow.Cells("C").Value, "").ToString
                                bewertung_Text = NZ(oRow.Cells("C").Value, "").ToString
                                oRow.Cells("Bewertung_Text").Value = "C"
                                oRow.Cells("Bewertung_Grid").Value = 3
                            ' No match, including an empty value, resets the grade to 0 and puts
                            ' the placeholder back as the displayed choice.
                            Case Else
                                bewertung_Text = "- keine Auswahl -"
                                oRow.Cells("Bewertung_Text").Value = "---"
                                oRow.Cells("Bewertung_Grid").Value = 0
                        End Select

                        If AddEditControls Then
                            If oRow.Cells("Wert_Grid").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                                ' Here the value cell itself becomes the combo box, offering the
                                ' A, B and C option texts plus the placeholder, with the matched
                                ' text as its current value.
                                oRow.Cells("Wert_Grid") = GetDataGridViewComboBoxCell(NZ(oRow.Cells("A").Value, "").ToString,
                                                                                  NZ(oRow.Cells("B").Value, "").ToString,
                                                                                  NZ(oRow.Cells("C").Value, "").ToString,
                                                                                  "- keine Auswahl -", bewertung_Text, B_Entfaellt, C_Entfaellt)
                            End If
                        End If
                        ' bewertung_Text holds the option text here, not the letter, so Wert_Grid
                        ' keeps showing the chosen option.
                        oRow.Cells("Wert_Grid").Value = bewertung_Text
                    End If

                    Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                        Case 1
                            bewertung_Gutachterlich_Text = "A"
                        Case 2
                            bewertung_Gutachterlich_Text = "B"
                        Case 3
                            bewertung_Gutachterlich_Text = "C"
                        Case Else
                            bewertung_Gutachterlich_Text = "---"
                    End Select
                    If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                        oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Gutachterlich_Text, B_Entfaellt, C_Entfaellt)
                    End If
                    oRow.Cells("Bewertung_Gutachterlich_Text").Value = bewertung_Gutachterlich_Text

                ' For optional-value types a numeric value within thresholds is rated
                ' automatically; otherwise the existing Bewertung_Grid stands and can be picked by
                ' hand.
                Case clsEnums.eFFHDataType.DT_Integer_Wert_Optional,
                     clsEnums.eFFHDataType.DT_Double_Wert_Optional,
                     clsEnums.eFFHDataType.DT_Prozent_Wert_Optional

                    ' wenn numerisch dann bewerten
                    If oRow.Cells("Grenze_A").Value > 0 OrElse oRow.Cells("Grenze_C").Value > 0 Then
                        If IsNumber(strValue_Grid) Then
                            oRow.Cells("Bewertung_Grid").Value =
                                    Application.NetObjects.Functions.GetFFHBewertung(Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(strValue_Grid.Replace(".", ",")),
                                                                    CDbl(oRow.Cells("Grenze_A").Value), CDbl(oRow.Cells("Grenze_C").Value))
                            ' Setting the ByVal parameter to False affects only the rest of this
                            ' call: it forces Bewertung_Text back to a plain text box because the
                            ' rating is now computed.
                            AddEditControls = False
                        End If
                    End If

                    Select Case NZ(oRow.Cells("Bewertung_Grid").Value, "")
                        Case 1
                            bewertung_Text = "A"
                        Case 2
                            bewertung_Text = "B"
                        Case 3
                            bewertung_Text = "C"
                        Case Else
                            bewertung_Text = "---"
                    End Select
                    If AddEditControls Then
                        If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                            oRow.Cells("Bewertung_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Text, B_Entfaellt, C_Entfaellt)
                        End If
                    Else
                        ' A combo box left over from a manual rating is swapped for a plain text
                        ' box cell; its new value is set just below.
                        If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewComboBoxEditingControl") Then
                            oRow.Cells("Bewertung_Text") = New DataGridViewTextBoxCell
                        End If
                    End If
                    oRow.Cells("Bewertung_Text").Value = bewertung_Text


                    Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                        Case 1
                            bewertung_Gutachterlich_Text = "A"
                        Case 2
                            bewertung_Gutachterlich_Text = "B"
                        Case 3
                            bewertung_Gutachterlich_Text = "C"
                        Case Else
                            bewertung_Gutachterlich_Text = "---"
                    End Select
                    If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                        oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Gutachterlich_Text, B_Entfaellt, C_Entfaellt)
                    End If
                    oRow.Cells("Bewertung_Gutachterlich_Text").Value = bewertung_Gutachterlich_Text

                ' Same handling as DT_Text: the rating is always chosen by hand from
                ' Bewertung_Grid.
                Case clsEnums.eFFHDataType.DT_Text_Wert_Optional
                    Select Case NZ(oRow.Cells("Bewertung_Grid").Value, "")
                        Case 1
                            bewertung_Text = "A"
                        Case 2
                            bewertung_Text = "B"
                        Case 3
                            bewertung_Text = "C"
                        Case Else
                            bewertung_Text = "---"
                    End Select
                    If AddEditControls Then
                        If oRow.Cells("Bewertung_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                            oRow.Cells("Bewertung_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Text, B_Entfaellt, C_Entfaellt)
                        End If
                    End If
                    oRow.Cells("Bewertung_Text").Value = bewertung_Text

                    Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                        Case 1
                            bewertung_Gutachterlich_Text = "A"
                        Case 2
                            bewertung_Gutachterlich_Text = "B"
                        Case 3
                            bewertung_Gutachterlich_Text = "C"
                        Case Else
                            bewertung_Gutachterlich_Text = "---"
                    End Select
                    If oRow.Cells("Bewertung_Gutachterlich_Text").EditType.ToString.Contains("DataGridViewTextBoxEditingControl") Then
                        oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Gutachterlich_Text, B_Entfaellt, C_Entfaellt)
                    End If
                    oRow.Cells("Bewertung_Gutachterlich_Text").Value = bewertung_Gutachterlich_Text
            End Select


            Select Case CType(NZ(oRow.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)
                ' This range relies on the numeric order of the enum, so any data type whose value
                ' lies between DT_Zusatzinfo_Integer and DT_Zusatzinfo_Prozent_TG gets the
                ' additional-information tooltip.
                Case clsEnums.eFFHDataType.DT_Zusatzinfo_Integer To clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_TG
                    sb_Infotext.Clear()
                    sb_Infotext.Append("Zusatzinformationen" & vbCrLf)
                    sb_Infotext.Append("ID_KBS: " & iID_KBS & vbCrLf)
                    sb_Infotext.Append("Datentyp: " & clsEnums.GetEnumDescription(CType(NZ(oRow.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)) & vbCrLf)
                    ' Flag_Veraltet adds a line saying the feature is not valid for the given
                    ' year.
                    If CBool(oRow.Cells("Flag_Veraltet").Value) Then
                        sb_Infotext.Append("Merkmal nicht für das angegebene Jahr gültig" & vbCrLf)
                    End If
                    oRow.Cells("Img_Bundesland").ToolTipText = sb_Infotext.ToString()

                Case Else
                    addText = ""
                    ' Only DT_Auswahl rows with Flag_Begruendung get the "(mit Begründung)" suffix
                    ' after the data type description.
                    Select Case CType(NZ(oRow.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)
                        Case clsEnums.eFFHDataType.DT_Auswahl
                            If CBool(NZ(oRow.Cells("Flag_Begruendung").Value, 0)) Then
                                addText = " (mit Begründung)"
                            End If
                    End Select

                    sb_Infotext.Clear()
                    ' A positive ID_Mapping marks a federal (BfN) feature; otherwise the tooltip
                    ' names the state taken from Application.System.Bundesland.
                    If NZ(oRow.Cells("ID_Mapping").Value, 0) > 0 Then
                        sb_Infotext.Append("Merkmal des BfN" & vbCrLf)
                    Else
                        sb_Infotext.Append("Merkmal des Bundeslandes " & GetBundeslandName(Application.System.Bundesland) & vbCrLf)
                    End If
                    sb_Infotext.Append("ID_KBS: " & iID_KBS & vbCrLf)
                    sb_Infotext.Append("Datentyp: " & clsEnums.GetEnumDescription(CType(NZ(oRow.Cells("ID_DataType").Value, 0), clsEnums.eFFHDataType)) & addText & vbCrLf)
                    If CBool(oRow.Cells("Flag_Veraltet").Value) Then
                        sb_Infotext.Append("Merkmal nicht für das angegebene Jahr gültig" & vbCrLf)
                    End If
                    oRow.Cells("Img_Bundesland").ToolTipText = sb_Infotext.ToString()
            End Select


            ' The reason icon is transparent when no reason is given; otherwise the comments icon
            ' shows the reason text as its tooltip.
            If NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, "").ToString.Trim = "" Then
                oRow.Cells("Img_Gutachterlich_Begruendung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.transparent, ImageFormat.Png)
                oRow.Cells("Img_Gutachterlich_Begruendung").ToolTipText = ""
            Else
                oRow.Cells("Img_Gutachterlich_Begruendung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.comments, ImageFormat.Png)
                oRow.Cells("Img_Gutachterlich_Begruendung").ToolTipText = oRow.Cells("Gutachterlich_Begruendung_Grid").Value
            End If


            ' Remarks follow the same pattern, using the information icon.
            If NZ(oRow.Cells("Bemerkung_Grid").Value, "").ToString.Trim = "" Then
                oRow.Cells("Img_Bemerkung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.transparent, ImageFormat.Png)
                oRow.Cells("Img_Bemerkung").ToolTipText = ""
            Else
                oRow.Cells("Img_Bemerkung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Information_1, ImageFormat.Png)
                oRow.Cells("Img_Bemerkung").ToolTipText = oRow.Cells("Bemerkung_Grid").Value
            End If


            ' The bewertung_Text variable is reused for the status message. An empty message gives
            ' no icon, "OK" gives the check mark, and any other text is shown as the warning
            ' icon's tooltip.
            bewertung_Text = GetFFHRowStatusMsg(oRow, IDs_KBS_Filled)
            Select Case bewertung_Text.Trim
                Case ""
                    oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.transparent, ImageFormat.Png)
                    oRow.Cells("Img_Status").ToolTipText = ""
                Case "OK"
                    oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Hacken, ImageFormat.Png)
                    oRow.Cells("Img_Status").ToolTipText = "Merkmal vollständig"
                Case Else
                    oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.triangle_yellow_16x16, ImageFormat.Png)
                    oRow.Cells("Img_Status").ToolTipText = bewertung_Text
            End Select

        Else

            ' For overall rows only the gutachterlich rating is shown as a letter, taken from
            ' Bewertung_Gutachterlich_Grid.
            Select Case NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, "")
                Case 1
                    bewertung_Text = "A"
                Case 2
                    bewertung_Text = "B"
                Case 3
                    bewertung_Text = "C"
                Case Else
                    bewertung_Text = "---"
            End Select
            If AddEditControls Then
                ' With edit controls the cell is always replaced, without checking its current
                ' type. The "entfällt" flags are passed as False, and the letter is handed to
                ' GetDataGridViewComboBoxCell instead of being assigned to Value.
                oRow.Cells("Bewertung_Gutachterlich_Text") = GetDataGridViewComboBoxCell("A", "B", "C", "---", bewertung_Text, False, False)
            Else
                oRow.Cells("Bewertung_Gutachterlich_Text").Value = bewertung_Text
            End If


            If NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, "").ToString.Trim = "" Then
                oRow.Cells("Img_Gutachterlich_Begruendung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.transparent, ImageFormat.Png)
                oRow.Cells("Img_Gutachterlich_Begruendung").ToolTipText = ""
            Else
                oRow.Cells("Img_Gutachterlich_Begruendung").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.comments, ImageFormat.Png)
                oRow.Cells("Img_Gutachterlich_Begruendung").ToolTipText = oRow.Cells("Gutachterlich_Begruendung_Grid").Value
            End If


            ' Status for overall rows: with no rating at all there is no icon, and a computed
            ' rating without a gutachterlich one counts as complete.
            If CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)) = 0 AndAlso CInt(NZ(oRow.Cells("Bewertung_Grid").Value, 0)) = 0 Then
                oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.transparent, ImageFormat.Png)
                oRow.Cells("Img_Status").ToolTipText = ""
            ElseIf CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)) = 0 AndAlso CInt(NZ(oRow.Cells("Bewertung_Grid").Value, 0)) > 0 Then
                oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Hacken, ImageFormat.Png)
                oRow.Cells("Img_Status").ToolTipText = "Gesamtbewertung vollständig"
            ElseIf CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)) > 0 AndAlso CInt(NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0)) <> CInt(NZ(oRow.Cells("Bewertung_Grid").Value, 0)) Then
                If NZ(oRow.Cells("Gutachterlich_Begruendung_Grid").Value, "").ToString.Trim = "" Then
                    oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.triangle_yellow_16x16, ImageFormat.Png)
                    oRow.Cells("Img_Status").ToolTipText = "Bisher keine Begründung für gutachterliche Gesamtbewertung ausgefüllt"
                Else
                    oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Hacken, ImageFormat.Png)
                    oRow.Cells("Img_Status").ToolTipText = "Gesamtbewertung vollständig"
                End If
            Else
                oRow.Cells("Img_Status").Value = Application.NetObjects.RessourcenFiles.GetArray(eIcons16.Hacken, ImageFormat.Png)
                oRow.Cells("Img_Status").ToolTipText = "Gesamtbewertung vollständig"
            End If

        End If


        ' The tint goes onto the row's DefaultCellStyle, so every cell of a row with requirements
        ' gets the light red background.
        If strRequirement.Trim <> "" Then
            For Each c As DataGridViewCell In oRow.Cells
                oRow.DefaultCellStyle.BackColor = Color.FromArgb(255, 240, 240)
            Next
        End If

        ' Wert_Grid may have been replaced by a combo box above, so the 255-character limit is set
        ' only when the cell is a text box and the column exists.
        If oRow.DataGridView.Columns.Contains("Wert_Grid") Then
            If TypeOf (oRow.Cells("Wert_Grid")) Is DataGridViewTextBoxCell Then
                CType(oRow.Cells("Wert_Grid"), DataGridViewTextBoxCell).MaxInputLength = 255
            End If
        End If

    End Sub

End Class
