' Loads the stored value of the field chosen in cboField into one of two editors and sets the
' footer buttons to match. FillValues reads the value with GetFieldValue and then takes one of two
' paths. Some fields are typed into txtWertText. The others are picked from txtWert, which is
' loaded with a list from _App.NetObjects.ComboBoxDatasets. Each list case puts in a default for
' an empty value, loads its dataset and then selects the value. The whole run suspends layout and
' shows a wait cursor. Its Finally block restores both and re-measures the form on every exit,
' including the early Return and errors.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums


Namespace DevEx
Partial Public Class frmEditDataOrt
    Inherits frmBase

#Region "Methoden"

    ''' <summary>
    ''' Sets up the editors for the field selected in cboField. Both editors start read-only, and a
    ''' branch unlocks only the editor it uses. A field outside the third Select gets txtWert
    ''' unlocked, but its type and list stay as the previous call left them.
    ''' </summary>
    Private Sub FillValues()

        Dim cfeld As String = ""
        Dim cwert As String = ""
        Dim GUID_ort As String = ""
        Dim Guid_Ort_Text As String = ""
        ' Column list passed as the last argument of AddDataTable. Each list case clears it and
        ' adds just the display member name of its own dataset.
        Dim afeld As New List(Of String)

        Try

            ' The wait cursor is set both through the UseWaitCursor flag and through the form's
            ' own Cursor property.
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor appear before the dataset loading below blocks the UI
            ' thread.
            Application.DoEvents()

            ' Layout is suspended while many control properties change. The matching
            ' ResumeLayout(True) is in Finally, so it also runs after the early Return and after
            ' exceptions.
            SuspendLayout()

            ' Both editors start locked, and later steps unlock only the one in use. If a step
            ' fails before unlocking, the Catch block keeps both locked.
            txtWert.IsReadOnly = True
            txtWertText.IsReadOnly = True


            ' Called before the guard, so it also runs when no field is selected or no data source
            ' exists.
            MemomodusAnwenden()

            ' Guard: a field code below 1, a missing OLE DB connection or an empty GUID_Ort_SQL
            ' leaves nothing to load. Or rather than OrElse is used, so all three operands are
            ' evaluated on every call.
            If cboField.Value < 1 Or _App.Database.OLEDBConnection Is Nothing Or GUID_Ort_SQL = "" Then
                ' The text editor is emptied, switched to String and emptied again, so it ends up
                ' blank under the new type. It is then shown, while txtWert keeps whatever it held
                ' before.
                txtWertText.Value = ""
                txtWertText.Type = clsEnums.eType.String
                txtWertText.Value = ""
                WertfeldZeigen(True)
                ' Returning from inside Try still runs Finally, so the cursor, the layout and the
                ' form height are restored. The OK and Apply buttons are not touched on this path
                ' and keep their previous state.
                Return
            End If

            ' Reached only when a field and a data source exist. Both confirm buttons are enabled
            ' here for every field before any field-specific setup.
            FormFooter.ApplyButtonEnabled = True
            FormFooter.OKButtonEnabled = True

            ' cwert holds the stored value of the chosen field as text. Every branch below reads
            ' it, and the list cases may replace an empty value with a default before showing it.
            cwert = GetFieldValue(cboField.Value)

            ' The footer's help button is given a field-specific caption only for KOTIERUNG and
            ' ERFASSER. Because every call goes through this Select, a caption set for one of them
            ' disappears as soon as another field is chosen.
            Select Case cboField.Value
                Case clsEnums.eEditDataFieldOrte.KOTIERUNG
                    With FormFooter
                        .HelpButtonVisible = True
                        .HelpButtonEnabled = True
                        .HelpButtonText = "Höhen berechnen"
                    End With

                Case clsEnums.eEditDataFieldOrte.ERFASSER
                    With FormFooter
                        .HelpButtonVisible = True
                        .HelpButtonEnabled = True
                        .HelpButtonText = "Toleranzen berechnen"
                    End With

                ' Only visibility is reset here. The caption and enabled state stay as last set
                ' and become visible again only through the two cases above.
                Case Else
                    FormFooter.HelpButtonVisible = False
            End Select

            ' Chooses the editor: the listed fields are typed into txtWertText, and all others go
            ' through txtWert. PROBENAHME_DATUM is in this list and also has a case in the next
            ' Select. For it, txtWertText is shown and gets the value, while txtWert is still
            ' loaded with the date list.
            Select Case cboField.Value
                Case clsEnums.eEditDataFieldOrte.MBBLATT,
                     clsEnums.eEditDataFieldOrte.KOTIERUNG,
                     clsEnums.eEditDataFieldOrte.PROBENAHME_DATUM,
                     clsEnums.eEditDataFieldOrte.GRABUNGSNUMMER,
                     clsEnums.eEditDataFieldOrte.SONST_INHALT,
                     clsEnums.eEditDataFieldOrte.SONST_BEDEUTUNG

                    WertfeldZeigen(True)
                    ' The text editor has no button and is made editable, because these fields
                    ' take typed input rather than a pick from a list.
                    txtWertText.IsButtonVisible = False
                    txtWertText.IsReadOnly = False
                    'KOTIERUNG in Text mit Minus ermöglichen

                    If cboField.Value = clsEnums.eEditDataFieldOrte.KOTIERUNG Then
                        ' KOTIERUNG gets the character set of digits plus the minus sign.
                        txtWertText.AllowedChars = "-0123456789"
                    Else
                        ' The property is reassigned on every call because the control is shared
                        ' across fields. Without this, the KOTIERUNG character set would carry
                        ' over to the next text field.
                        txtWertText.AllowedChars = ""
                    End If

                    If cboField.Value = clsEnums.eEditDataFieldOrte.SONST_INHALT Then
                        ' SONST_INHALT gets MaxLength 0, and every other text field is capped at
                        ' 255. Both are reassigned each time for the same reason as AllowedChars.
                        txtWertText.MaxLength = 0
                    Else
                        txtWertText.MaxLength = 255
                    End If

                    ' The stored value is shown unchanged; unlike the list fields, no default
                    ' replaces an empty value here.
                    txtWertText.Value = cwert
                Case Else

                    ' The 0 converts implicitly to False, the opposite choice to the True used for
                    ' text fields. txtWert is then unlocked for selection.
                    WertfeldZeigen(0)
                    txtWert.IsReadOnly = False
            End Select

            ' Configures txtWert for list-based fields, each case in the same order. First an
            ' empty value gets its default; then afeld gets the display column, the type and owner
            ' are set and AddDataTable loads the dataset. Last come Refresh and the Value
            ' assignment. Fields not named here, such as KOTIERUNG, skip this Select entirely.
            Select Case cboField.Value
                Case clsEnums.eEditDataFieldOrte.PROBENNUMMER_DATEN,
                     clsEnums.eEditDataFieldOrte.PROBENNUMMER_FELD,
                     clsEnums.eEditDataFieldOrte.DENDRO,
                     clsEnums.eEditDataFieldOrte.DENDRO_PROBEN

                    ' An empty or whitespace-only value becomes the empty GUID formatted by
                    ' FormatGUID_Std. The field therefore carries a defined key even when nothing
                    ' is linked.
                    If cwert.Trim = "" Then
                        cwert = clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)
                    End If

                    ' Only one case runs per call, so afeld ends up holding a single entry: the
                    ' display column of the chosen dataset.
                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Proben))


                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm

                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Proben, True, 0, clsEnums.eAddInType.None, "", ""),
                                       _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Proben),
                                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Proben),
                                        afeld)
                    End With

                    ' If the stored value, including a substituted default, is missing from the
                    ' loaded list, it is added to txtWert.DataTable first. Assigning Value below
                    ' then has a matching row to select.
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Proben, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Proben, cwert)
                    End If

                    ' Refresh comes after the list is complete and before Value is set; every list
                    ' case uses this order.
                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' Same steps as the sample fields, with the same empty-GUID default, but against
                ' the Datenbanken list.
                Case clsEnums.eEditDataFieldOrte.DBN_ID
                    If cwert.Trim = "" Then
                        cwert = clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Datenbanken))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        ' Datenbanken is the only dataset here loaded with False as the second
                        ' StdDataTable argument; all other cases pass True.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Datenbanken, False, 0, clsEnums.eAddInType.None, "", ""),
                                       _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Datenbanken),
                                        _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Datenbanken),
                                        afeld)
                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Datenbanken, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Datenbanken, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' ERFASSER falls back to "0" instead of an empty GUID. That "0" is then added to
                ' the MBUser list if it is missing.
                Case clsEnums.eEditDataFieldOrte.ERFASSER

                    If cwert.Trim = "" Then
                        cwert = "0"
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MBUser))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.MBUser, True, 0, clsEnums.eAddInType.None, "", ""),
                                      _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MBUser),
                                       _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.MBUser),
                                       afeld)
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MBUser, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.MBUser, cwert)
                    End If
                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' Same "0" fallback and add-if-missing step, against the Denrodatensaetze list.
                Case clsEnums.eEditDataFieldOrte.PROBENART_DENDRO
                    If cwert.Trim = "" Then
                        cwert = "0"
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Denrodatensaetze))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm

                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Denrodatensaetze, True, 0, clsEnums.eAddInType.None, "", ""),
                                      _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Denrodatensaetze),
                                       _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Denrodatensaetze),
                                       afeld)

                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Denrodatensaetze, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Denrodatensaetze, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' Here the If only turns a whitespace-only value into an empty string. For
                ' example, "  " becomes "", which is then looked up in the Perioden list and added
                ' if absent.
                Case clsEnums.eEditDataFieldOrte.PERIODE_ID
                    If cwert.Trim = "" Then
                        cwert = ""
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Perioden))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Perioden, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Perioden),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Perioden),
                                      afeld)

                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Perioden, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Perioden, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' The only case that uses the dropdown type instead of dropbox, with the Datum
                ' list. The second Select already showed the text editor for this field, so
                ' txtWertText also holds the value.
                Case clsEnums.eEditDataFieldOrte.PROBENAHME_DATUM
                    If cwert.Trim = "" Then
                        cwert = ""
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Datum))

                    With txtWert
                        .Type = FilterTextBox.eType.dropdown
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Datum, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Datum),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Datum),
                                      afeld)

                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Datum, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Datum, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' Empty-string fallback as for PERIODE_ID, checked against the Hauptbefunde list.
                Case clsEnums.eEditDataFieldOrte.HAUPTBEFUNDART

                    If cwert.Trim = "" Then
                        cwert = ""
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Hauptbefunde))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Hauptbefunde, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Hauptbefunde),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Hauptbefunde),
                                      afeld)

                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Hauptbefunde, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Hauptbefunde, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' Same empty-string fallback and add-if-missing step, against the Sekundaerbefunde
                ' list.
                Case clsEnums.eEditDataFieldOrte.SECONDARY_BEFUNDART
                    If cwert.Trim = "" Then
                        cwert = ""
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sekundaerbefunde))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Sekundaerbefunde, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sekundaerbefunde),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Sekundaerbefunde),
                                      afeld)

                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sekundaerbefunde, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sekundaerbefunde, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' Same pattern with the Abbauintervalle list.
                Case clsEnums.eEditDataFieldOrte.ABBAUINTERVALL
                    If cwert.Trim = "" Then
                        cwert = ""
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Abbauintervalle))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Abbauintervalle, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Abbauintervalle),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Abbauintervalle),
                                      afeld)

                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Abbauintervalle, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Abbauintervalle, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' Same pattern with the Gelaendebegehung list.
                Case clsEnums.eEditDataFieldOrte.GELAENDEBEGEHUNG

                    If cwert.Trim = "" Then
                        cwert = ""
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gelaendebegehung))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gelaendebegehung, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gelaendebegehung),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gelaendebegehung),
                                      afeld)

                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gelaendebegehung, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gelaendebegehung, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' This case has no ContainsValue/AddValue step, so a stored value missing from the
                ' list is not added. Instead the value is normalised to an integer string after
                ' Refresh.
                Case clsEnums.eEditDataFieldOrte.ANZAHL_SCHICHTEN
                    If cwert.Trim = "" Then
                        cwert = "0"
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnzahlDuenschichten))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.AnzahlDuenschichten, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AnzahlDuenschichten),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.AnzahlDuenschichten),
                                      afeld)

                    End With

                    txtWert.Refresh()
                    ' A value that fails IsNumber is shown as "0". Otherwise CInt converts it: if
                    ' IsNumber accepts "007", CInt gives 7 and "7" is shown. An empty value was
                    ' already turned into "0" above.
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cwert) Then
                        txtWert.Value = CStr(0)
                    Else
                        ' CInt throws OverflowException for numbers outside the Int32 range.
                        ' Control then goes to the Catch block, which locks both editors.
                        txtWert.Value = CStr(CInt(cwert))
                    End If


                ' Same integer normalisation and no add-if-missing step, using the
                ' ProbeEntnommenFuer list.
                Case clsEnums.eEditDataFieldOrte.PROBE_ENTNOMMEN_FUER
                    If cwert.Trim = "" Then
                        cwert = "0"
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ProbeEntnommenFuer))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ProbeEntnommenFuer, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ProbeEntnommenFuer),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ProbeEntnommenFuer),
                                      afeld)

                    End With

                    txtWert.Refresh()
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cwert) Then
                        txtWert.Value = CStr(0)
                    Else
                        txtWert.Value = CStr(CInt(cwert))
                    End If


                ' These five fields share one case and load the ProbeEntnommenFuer list, the same
                ' one as PROBE_ENTNOMMEN_FUER. They use the same "0" fallback and integer
                ' normalisation.
                Case clsEnums.eEditDataFieldOrte.DENDRO_MATERIAL,
                     clsEnums.eEditDataFieldOrte.DENDRO_AUSLEGEN,
                     clsEnums.eEditDataFieldOrte.DENDRO_FAELLDATUM,
                     clsEnums.eEditDataFieldOrte.DENDRO_EINSCHLAGEN,
                     clsEnums.eEditDataFieldOrte.DENDRO_RESULTAT

                    If cwert.Trim = "" Then
                        cwert = "0"
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ProbeEntnommenFuer))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ProbeEntnommenFuer, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ProbeEntnommenFuer),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ProbeEntnommenFuer),
                                      afeld)

                    End With

                    txtWert.Refresh()
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cwert) Then
                        txtWert.Value = CStr(0)
                    Else
                        txtWert.Value = CStr(CInt(cwert))
                    End If


                ' OBJEKT_ART uses the ObjekteDaten list on the integer path, so it also skips the
                ' add-if-missing step.
                Case clsEnums.eEditDataFieldOrte.OBJEKT_ART

                    If cwert.Trim = "" Then
                        cwert = "0"
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ObjekteDaten))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ObjekteDaten, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ObjekteDaten),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ObjekteDaten),
                                      afeld)

                    End With

                    txtWert.Refresh()
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cwert) Then
                        txtWert.Value = CStr(0)
                    Else
                        txtWert.Value = CStr(CInt(cwert))
                    End If


                ' HEIMATHAFEN, HERKUNFTSREGION and BOOT_TYP go back to the empty-string fallback
                ' with the add-if-missing step, each against its own list.
                Case clsEnums.eEditDataFieldOrte.HEIMATHAFEN
                    If cwert.Trim = "" Then
                        cwert = ""
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Heimathaefen))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Heimathaefen, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Heimathaefen),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Heimathaefen),
                                      afeld)

                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Heimathaefen, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Heimathaefen, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' Same steps against the Herkunftsregionen list.
                Case clsEnums.eEditDataFieldOrte.HERKUNFTSREGION
                    If cwert.Trim = "" Then
                        cwert = ""
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunftsregionen))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunftsregionen, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunftsregionen),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunftsregionen),
                                      afeld)

                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunftsregionen, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunftsregionen, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert

                ' Last case, same steps against the Boottypen list. A field code matched by no
                ' case leaves txtWert as the previous call configured it.
                Case clsEnums.eEditDataFieldOrte.BOOT_TYP
                    If cwert.Trim = "" Then
                        cwert = ""
                    End If

                    afeld.Clear()
                    afeld.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Boottypen))

                    With txtWert
                        .Type = FilterTextBox.eType.dropbox
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Boottypen, True, 0, clsEnums.eAddInType.None, "", ""),
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Boottypen),
                                      _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Boottypen),
                                      afeld)

                    End With

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Boottypen, cwert) = False Then
                        _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Boottypen, cwert)
                    End If

                    txtWert.Refresh()
                    txtWert.Value = cwert
            End Select

        Catch ex As Exception
            ' Any exception from the steps above is logged under the method name "FillValues",
            ' together with the form's error source and module. This covers dataset loading, the
            ' lookups and a CInt overflow.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FillValues", 0, 0, "", False)
            ' After a failure the text editor is shown empty and both editors are locked, so a
            ' half-configured editor cannot be edited. The confirm buttons keep whatever state the
            ' Try block reached.
            WertfeldZeigen(True)
            txtWertText.Value = ""
            txtWert.IsReadOnly = True
            txtWertText.IsReadOnly = True
        Finally
            ' ResumeLayout(True) balances the SuspendLayout at the start and applies pending
            ' layout at once, before the measuring calls below run.
            ResumeLayout(True)

            ' Cursor reset mirrors the start of the method, and DoEvents lets the default cursor
            ' show before the resizing work.
            UseWaitCursor = False
            Cursor = Cursors.Default
            Application.DoEvents()
            ' Measuring and height adjustment come last on every exit path. The form is therefore
            ' sized for whichever editor was chosen, including after the early Return or an error.
            RandEinzeiligMessen()
            HoeheAnInhaltAnpassen()

        End Try

    End Sub

#End Region

End Class
End Namespace
