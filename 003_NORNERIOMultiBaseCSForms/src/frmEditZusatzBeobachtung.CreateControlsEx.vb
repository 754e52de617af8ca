' Builds the input control for one field of this form on demand. Depending on the field, that
' control is either a free-entry box (Eingabe) or a filterable drop-down (FilterTextBox).
' CreateControlsEx first asks GetControl whether the field already has a control, and returns
' Nothing if so. Otherwise it sets the character filter, length, height or data source for that
' field, then gives either kind the same name, tag, caption, label width, docking and margin.
' Every drop-down source comes from _App.NetObjects.ComboBoxDatasets, which supplies, per
' eComboDatasetTyp, a standard table plus its display- and value-member column names. The date
' field is the only one that also wires event handlers on this form.
Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.Eingabe
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmEditZusatzBeobachtung
    Inherits KryptonForm

#Region "Scorcard"

    ''' <summary>
    ''' Returns the new control typed as Object, so callers must cast it to Eingabe or
    ''' FilterTextBox. It returns Nothing in three cases: the field already has a control, the field
    ''' is Art while CanSelectArt is False, or the field has no case below. Each case sets just one
    ''' of ctl and cbx, and the branch at the end decides which one gets the common layout.
    ''' </summary>
    Private Function CreateControlsEx(Field As eFields) As Object

        ' Set only by the text-entry cases. It is tested before cbx at the end, so it would take
        ' precedence if both were ever set.
        Dim ctl As Eingabe = Nothing
        Dim cbx As FilterTextBox = Nothing

        ' Carries the dataset's display-member column name, which is passed as the last argument
        ' of AddDataTable. Each drop-down case that fills it adds exactly one name after clearing
        ' it.
        Dim Daten As New List(Of String)
        ' Drop-down lists are 21 pixels high, three less than the 24 used for single-line text
        ' boxes. Only the multi-line Bemerkung box departs from both values, with 100.
        Dim ComboBoxHeight As Integer = 21
        Dim ControlHeight As Integer = 24

        ' Prevents a second control for the same field. When GetControl already finds one, nothing
        ' is built and the caller gets Nothing, the same return value as for a field with no case.
        If GetControl(Field) IsNot Nothing Then Return Nothing


        Select Case Field

            ' Measurement fields accept digits plus both '.' and ',', so a decimal value can be
            ' typed with either separator. No button is shown and no length limit is set.
            Case eFields.Unterarmlaenge, eFields.Laenge_5_Finger, eFields.Daumenlaenge, eFields.Masse
                ' Variable als Eingabefeld deklarieren und instanzieren
                ctl = New Eingabe
                With ctl
                    .AllowedChars = "1234567890.,"
                    .IsButtonVisible = False
                    .Height = ControlHeight
                    .TextReadOnlyColor = Color.Black
                End With

            ' Count fields, UF_60 to UF_62 included, accept digits only, so neither a sign nor a
            ' decimal separator can be typed. Height and read-only text colour match the
            ' measurement fields.
            Case eFields.Anzahl_Max, eFields.Anzahl_Min, eFields.Anzahl_Adult, eFields.Anzahl_Juvenil, eFields.Anzahl_Totfunde_Adult, eFields.Anzahl_Totfunde_Juvenil,
                 eFields.Anzahl_Geschaetzt_Adult, eFields.Anzahl_Geschaetzt_Juvenil, eFields.Anzahl_Geschaetzt_Gesamt, eFields.Anzahl_Maennlich, eFields.Anzahl_Weiblich,
                 eFields.Anzahl_Wiederfunde_Maennlich, eFields.Anzahl_Wiederfunde_Weiblich,
                 eFields.UF_62, eFields.UF_60, eFields.UF_61
                ' Variable als Eingabefeld deklarieren und instanzieren
                ctl = New Eingabe
                With ctl
                    .AllowedChars = "1234567890"
                    .IsButtonVisible = False
                    .Height = ControlHeight
                    .TextReadOnlyColor = Color.Black
                End With

            ' Same digit-only filter as the count fields, but capped at three characters, so the
            ' largest value that can be entered is 999.
            Case eFields.UF_55
                ctl = New Eingabe
                With ctl
                    .AllowedChars = "1234567890"
                    .MaxLength = 3
                    .IsButtonVisible = False
                    .Height = ControlHeight
                    .TextReadOnlyColor = Color.Black
                End With

            ' Free-text remark. It is the only multi-line box and the only control with its own
            ' fixed height of 100 pixels instead of ControlHeight.
            Case eFields.Bemerkung
                ' Variable als Eingabefeld deklarieren und instanzieren
                ctl = New Eingabe
                With ctl
                    .AllowedChars = ""
                    .IsMultiLine = True
                    .IsButtonVisible = False
                    .Height = 100
                    .TextReadOnlyColor = Color.Black
                End With

            ' Single-line free-text fields. IsMultiLine is set to False explicitly here, while the
            ' numeric and Jahr boxes leave it untouched.
            Case eFields.Details, eFields.Ringnummer, eFields.UF_57, eFields.UF_58, eFields.UF_63, eFields.WeitereBeobachter
                ' Variable als Eingabefeld deklarieren und instanzieren
                ctl = New Eingabe
                With ctl
                    .AllowedChars = ""
                    .IsMultiLine = False
                    .IsButtonVisible = False
                    .Height = ControlHeight
                    .TextReadOnlyColor = Color.Black
                End With


            ' The date box is the only Eingabe with Type set to Datum, a visible button and a
            ' context menu (_ContextMenu_Datum). Its characters are limited to digits and dots.
            Case eFields.Datum
                ctl = New Eingabe
                With ctl
                    .Type = eType.Datum
                    .AllowedChars = "1234567890."
                    .IsButtonVisible = True
                    .Height = ControlHeight
                    .ContextMenuInt = _ContextMenu_Datum
                    .TextReadOnlyColor = Color.Black

                End With
                ' A click on the box's button runs cmdDatum_Click on this form.
                AddHandler ctl.ButtonClick, AddressOf cmdDatum_Click
                ' The lambda drops the sender and event arguments, so txtDatum_Validating is
                ' called without them and does not receive this event's CancelEventArgs.
                AddHandler ctl.Validating, Sub() txtDatum_Validating()

            Case eFields.Jahr
                ctl = New Eingabe
                With ctl
                    ' Digits and a slash, at most seven characters: room for four digits, a slash
                    ' and two more digits.
                    .AllowedChars = "1234567890/"
                    .IsButtonVisible = False
                    .MaxLength = 7
                    .Height = ControlHeight
                    .TextReadOnlyColor = Color.Black
                End With

            Case eFields.GenauigkeitAnzahl
                ' Every drop-down with a data source follows one pattern. It puts the dataset's
                ' display-member name into Daten and switches the box to DropDownList. It then
                ' hands AddDataTable the standard table together with its display- and
                ' value-member names, all looked up by the same eComboDatasetTyp value.
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    ' StdDataTable gets True as its second argument here, as in every drop-down
                    ' except Flag_Aggregiert. The third argument is 0, as for FundTyp, Quelle and
                    ' Qualitaet, and the add-in ID comes last.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, True, 0, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl), Daten)
                    ' IsShowAllIfOnlyOneLeft is set to True on every drop-down this method
                    ' creates.
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With

            ' Same setup as GenauigkeitAnzahl, with third argument 0 and the add-in ID, but drawn
            ' from the FundTyp dataset.
            Case eFields.FundTyp
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FundTyp))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FundTyp, True, 0, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FundTyp),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FundTyp), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With

            ' Einheit, Besatz, Habitat, Material, Nachweistyp, Verhalten, Quartiertyp,
            ' Reproduktion, Revierstatus and UF_59 pass ID_Kategorie_ComboBoxen as StdDataTable's
            ' third argument instead of 0.
            Case eFields.Einheit
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Einheit, True, ID_Kategorie_ComboBoxen, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With

            ' Quelle uses third argument 0 and the add-in ID, like GenauigkeitAnzahl.
            Case eFields.Quelle
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quelle, True, 0, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With

            ' Bestimmer and Beobachter share this case, so both put the Beobachter dataset's
            ' display-member name into Daten and get identical settings.
            Case eFields.Bestimmer, eFields.Beobachter
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With


            ' Art is built only when CanSelectArt is True. Otherwise the method returns Nothing
            ' before any control exists, and the common setup at the end is skipped.
            Case eFields.Art
                If CanSelectArt = False Then Return Nothing
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                    ' Earlier style rules are cleared, then two are added keyed on the
                    ' ID_TaxaStatus column. Rows whose value equals the integer of TaxaUngueltig
                    ' are drawn struck out, and those equal to TaxaSynonym in italics. The third
                    ' argument is left empty in both calls.
                    .ClearStyles()
                    .AddStyle("ID_TaxaStatus", CInt(clsEnums.eTaxaStatus.TaxaUngueltig), , FontStyle.Strikeout)
                    .AddStyle("ID_TaxaStatus", CInt(clsEnums.eTaxaStatus.TaxaSynonym), , FontStyle.Italic)
                End With
                ' CheckCombo_Art receives the box after its styles are in place, with 0 as second
                ' argument. No AddDataTable call is made in this case itself.
                CheckCombo_Art(cbx, 0)

            ' Besatz passes ID_Kategorie_ComboBoxen and the add-in ID, like Einheit.
            Case eFields.Besatz
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Besatz))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Besatz, True, ID_Kategorie_ComboBoxen, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Besatz),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Besatz), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With


            ' UF_56 and Flag_Aggregiert both use the JaNein dataset and call StdDataTable with
            ' three arguments, without _ID_AddIn. Their only difference is the second argument:
            ' True here, False for Flag_Aggregiert.
            Case eFields.UF_56
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.JaNein, True, 0),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With

            ' The single drop-down that passes False as StdDataTable's second argument.
            Case eFields.Flag_Aggregiert
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.JaNein, False, 0),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With


            ' Habitat, Material, Nachweistyp and Verhalten below repeat the category-based setup
            ' of Einheit with their own dataset types.
            Case eFields.Habitat
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Habitat))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Habitat, True, ID_Kategorie_ComboBoxen, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Habitat),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Habitat), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With


            Case eFields.Material
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Material))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Material, True, ID_Kategorie_ComboBoxen, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Material),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Material), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With


            Case eFields.Nachweistyp
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, True, ID_Kategorie_ComboBoxen, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With


            Case eFields.Verhalten
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verhalten, True, ID_Kategorie_ComboBoxen, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With

            ' Herkunft puts its display-member name into Daten and sets type,
            ' IsShowAllIfOnlyOneLeft and height like the other drop-downs.
            Case eFields.Herkunft
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With

            ' Qualitaet uses third argument 0 and the add-in ID, like GenauigkeitAnzahl.
            Case eFields.Qualitaet
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, True, 0, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With


            ' Quartiertyp, Reproduktion and Revierstatus follow the category-based setup of
            ' Einheit.
            Case eFields.Quartiertyp
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, True, ID_Kategorie_ComboBoxen, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With


            Case eFields.Reproduktion
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, True, ID_Kategorie_ComboBoxen, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With

            Case eFields.Revierstatus
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Revierstatus))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Revierstatus, True, ID_Kategorie_ComboBoxen, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Revierstatus),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Revierstatus), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With


            ' UF_59 takes its data from the dataset type named ID_UF_59, with
            ' ID_Kategorie_ComboBoxen and the add-in ID.
            Case eFields.UF_59
                cbx = New FilterTextBox
                ' Variable instanzieren und Eigenschaften setzen
                Daten.Clear()
                Daten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ID_UF_59))
                With cbx
                    .Type = FilterTextBox.eType.DropDownList
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ID_UF_59, True, ID_Kategorie_ComboBoxen, _ID_AddIn),
                                _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ID_UF_59),
                                _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ID_UF_59), Daten)
                    .IsShowAllIfOnlyOneLeft = True
                    .Height = ComboBoxHeight
                End With

        End Select

        ' Shared setup for whichever control was built. Since each case sets only one of ctl and
        ' cbx, at most one of these two blocks runs.
        If ctl IsNot Nothing Then
            With ctl
                ' Concatenating the enum turns it into its underlying number, so a field whose
                ' value is 12 gets the name ctl_12. Tag keeps the enum value itself.
                .Name = "ctl_" & Field
                .Tag = Field
                ' The caption comes from GetCaption, and both control kinds use the same label
                ' width, cLabelWidth.
                .Label = GetCaption(Field)
                .LabelWidth = cLabelWidth
                .Dock = DockStyle.Fill
                ' Dock Fill makes the control take its whole container area. The margin leaves 6
                ' pixels to the left and right and 3 above and below.
                .Margin = New Padding(6, 3, 6, 3)
            End With
            Return ctl
        Else
            If cbx IsNot Nothing Then
                With cbx
                    ' Only the drop-down is given OwnerForm, set to this form's ParentForm, before
                    ' receiving the same name, tag, caption and layout as a text box.
                    .OwnerForm = ParentForm
                    .Name = "ctl_" & Field
                    .Tag = Field
                    .Label = GetCaption(Field)
                    .LabelWidth = cLabelWidth
                    .Dock = DockStyle.Fill
                    .Margin = New Padding(6, 3, 6, 3)
                End With
                Return cbx
            End If
        End If

        ' Reached when no case created a control, i.e. for a field the Select Case does not list.
        Return Nothing

    End Function

#End Region

End Class
