' Arranges and refreshes the filter input controls of this user control. RefreshForm reads a
' per-field switch through the control's default indexer (Me(eFilterFields.X)) and, for each field
' in a fixed order, either shows its input control or hides it. Each shown control is stacked into
' the next row of column 0 of tlpFilter, so the visible fields stay contiguous whatever subset is
' switched on. RefreshCombos calls CloseCombos first and can optionally reload shared list data
' from Application.NetObjects.ComboBoxDatasets. It then passes a set of the filter controls, each
' with its current Value, to CheckCombo. The two methods share no state of their own, and either
' can be called on its own.
Partial Public Class ctlListeFilter
  Inherits System.Windows.Forms.UserControl


#Region "Form"

  ''' <summary>
  ''' Rebuilds the visible layout from the current field switches. Every block below follows the
  ''' same pattern: if the switch is on, the control is shown and placed at column 0 of the current
  ''' row, and that row is given a fixed 24-pixel height. The row counter is then advanced and
  ''' written into the control's TabIndex. The order of the blocks is therefore both the
  ''' top-to-bottom display order and the tab order, so inserting a new field block in the middle
  ''' shifts every later field down one row and one tab stop.
  ''' </summary>
  Private Sub RefreshForm()
    ' Counts the rows filled so far. It is both the row index for the next visible control and,
    ' after each increment, that control's TabIndex. At the end of the method it equals the number
    ' of visible filter fields.
    Dim row As Integer = 0

    ' Worked example: if only Art and Datum are switched on, txtArt goes to row 0 with TabIndex 1.
    ' txtGruppe is hidden without consuming a row. txtDatum then goes to row 1 with TabIndex 2.
    If Me(eFilterFields.Art) = True Then
      txtArt.Visible = True
      ' SetCellPosition moves the control to an explicit cell, so a control keeps the position it
      ' was given here even if an earlier field is switched off later; the next RefreshForm call
      ' recomputes it.
      tlpFilter.SetCellPosition(txtArt, New TableLayoutPanelCellPosition(0, row))
      ' RowStyles(row) indexes the panel's existing row-style collection, so the panel must
      ' already hold at least as many row styles as there are switched-on fields. Otherwise the
      ' indexer throws. Rows past the last visible field keep whatever style they had before; this
      ' method never resets them.
      tlpFilter.RowStyles(row).Height = 24
      ' Height is only honoured as pixels once SizeType is Absolute. Setting both keeps every
      ' visible filter row at 24 pixels regardless of the style the row had before.
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      ' TabIndex is assigned after the increment, so tab stops start at 1, not 0, and rise by one
      ' per visible control in display order.
      txtArt.TabIndex = row
    Else
      ' A hidden control keeps its previous cell position and TabIndex. It is only excluded by
      ' Visible, and its row index is not consumed, so the next visible field takes that row.
      txtArt.Visible = False
    End If

    If Me(eFilterFields.Gruppe) = True Then
      txtGruppe.Visible = True
      tlpFilter.SetCellPosition(txtGruppe, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtGruppe.TabIndex = row
    Else
      txtGruppe.Visible = False
    End If

    If Me(eFilterFields.Datum) = True Then
      txtDatum.Visible = True
      tlpFilter.SetCellPosition(txtDatum, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtDatum.TabIndex = row
    Else
      txtDatum.Visible = False
    End If

    If Me(eFilterFields.Jahr) = True Then
      txtJahr.Visible = True
      tlpFilter.SetCellPosition(txtJahr, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtJahr.TabIndex = row
    Else
      txtJahr.Visible = False
    End If

    If Me(eFilterFields.Ortsbezeichnung) = True Then
      txtOrtsbezeichnung.Visible = True
      tlpFilter.SetCellPosition(txtOrtsbezeichnung, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtOrtsbezeichnung.TabIndex = row
    Else
      txtOrtsbezeichnung.Visible = False
    End If

    If Me(eFilterFields.MTB) = True Then
      txtMTB.Visible = True
      tlpFilter.SetCellPosition(txtMTB, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtMTB.TabIndex = row
    Else
      txtMTB.Visible = False
    End If

    If Me(eFilterFields.Toleranz) = True Then
      txtToleranz.Visible = True
      tlpFilter.SetCellPosition(txtToleranz, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtToleranz.TabIndex = row
    Else
      txtToleranz.Visible = False
    End If

    If Me(eFilterFields.Biotop) = True Then
      txtBiotop.Visible = True
      tlpFilter.SetCellPosition(txtBiotop, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtBiotop.TabIndex = row
    Else
      txtBiotop.Visible = False
    End If

    ' From here on the switch is tested without "= True". The control is shown under the same
    ' condition as in the blocks above, so the layout rules are unchanged.
    If Me(eFilterFields.Region) Then
      txtRegion.Visible = True
      tlpFilter.SetCellPosition(txtRegion, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtRegion.TabIndex = row
    Else
      txtRegion.Visible = False
    End If

    If Me(eFilterFields.Ortszuordnung) Then
      txtOrtszuordnung.Visible = True
      tlpFilter.SetCellPosition(txtOrtszuordnung, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtOrtszuordnung.TabIndex = row
    Else
      txtOrtszuordnung.Visible = False
    End If

    ' The RaeumlicheEinheit switch drives the control named txtAdministrativeEinheit. The enum
    ' member and the control name differ, so search by both when changing this field.
    If Me(eFilterFields.RaeumlicheEinheit) Then
      txtAdministrativeEinheit.Visible = True
      tlpFilter.SetCellPosition(txtAdministrativeEinheit, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtAdministrativeEinheit.TabIndex = row
    Else
      txtAdministrativeEinheit.Visible = False
    End If


    If Me(eFilterFields.Beobachter) Then
      txtBeobachter.Visible = True
      tlpFilter.SetCellPosition(txtBeobachter, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtBeobachter.TabIndex = row
    Else
      txtBeobachter.Visible = False
    End If

    If Me(eFilterFields.WeitereBeobachter) Then
      txtWeitereBeobachter.Visible = True
      tlpFilter.SetCellPosition(txtWeitereBeobachter, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtWeitereBeobachter.TabIndex = row
    Else
      txtWeitereBeobachter.Visible = False
    End If

    If Me(eFilterFields.Bestimmer) Then
      txtBestimmer.Visible = True
      tlpFilter.SetCellPosition(txtBestimmer, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtBestimmer.TabIndex = row
    Else
      txtBestimmer.Visible = False
    End If

    If Me(eFilterFields.Nachweistyp) Then
      txtNachweisTyp.Visible = True
      tlpFilter.SetCellPosition(txtNachweisTyp, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtNachweisTyp.TabIndex = row
    Else
      txtNachweisTyp.Visible = False
    End If

    If Me(eFilterFields.Qualitaet) Then
      txtQualitaet.Visible = True
      tlpFilter.SetCellPosition(txtQualitaet, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtQualitaet.TabIndex = row
    Else
      txtQualitaet.Visible = False
    End If

    If Me(eFilterFields.Herkunft) Then
      txtHerkunft.Visible = True
      tlpFilter.SetCellPosition(txtHerkunft, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtHerkunft.TabIndex = row
    Else
      txtHerkunft.Visible = False
    End If

    If Me(eFilterFields.Einheit) Then
      txtEinheit.Visible = True
      tlpFilter.SetCellPosition(txtEinheit, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtEinheit.TabIndex = row
    Else
      txtEinheit.Visible = False
    End If

    If Me(eFilterFields.Reproduktion) Then
      txtReproduktion.Visible = True
      tlpFilter.SetCellPosition(txtReproduktion, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtReproduktion.TabIndex = row
    Else
      txtReproduktion.Visible = False
    End If

    If Me(eFilterFields.Verhalten) Then
      txtVerhalten.Visible = True
      tlpFilter.SetCellPosition(txtVerhalten, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtVerhalten.TabIndex = row
    Else
      txtVerhalten.Visible = False
    End If

    If Me(eFilterFields.Quelle) Then
      txtQuelle.Visible = True
      tlpFilter.SetCellPosition(txtQuelle, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtQuelle.TabIndex = row
    Else
      txtQuelle.Visible = False
    End If

    If Me(eFilterFields.Sammlung) Then
      txtSammlung.Visible = True
      tlpFilter.SetCellPosition(txtSammlung, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtSammlung.TabIndex = row
    Else
      txtSammlung.Visible = False
    End If

    If Me(eFilterFields.Herausgabe) Then
      txtHerausgabe.Visible = True
      tlpFilter.SetCellPosition(txtHerausgabe, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtHerausgabe.TabIndex = row
    Else
      txtHerausgabe.Visible = False
    End If

    If Me(eFilterFields.Verwendung) Then
      txtVerwendung.Visible = True
      tlpFilter.SetCellPosition(txtVerwendung, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtVerwendung.TabIndex = row
    Else
      txtVerwendung.Visible = False
    End If

    If Me(eFilterFields.Zusatzmodul) Then
      txtZusatzmodul.Visible = True
      tlpFilter.SetCellPosition(txtZusatzmodul, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtZusatzmodul.TabIndex = row
    Else
      txtZusatzmodul.Visible = False
    End If

    If Me(eFilterFields.GeprueftAm) Then
      txtGeprueftAm.Visible = True
      tlpFilter.SetCellPosition(txtGeprueftAm, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtGeprueftAm.TabIndex = row
    Else
      txtGeprueftAm.Visible = False
    End If

    If Me(eFilterFields.GeprueftVon) Then
      txtGeprueftVon.Visible = True
      tlpFilter.SetCellPosition(txtGeprueftVon, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtGeprueftVon.TabIndex = row
    Else
      txtGeprueftVon.Visible = False
    End If

    If Me(eFilterFields.GeprueftInfo) Then
      txtGeprueftInfo.Visible = True
      tlpFilter.SetCellPosition(txtGeprueftInfo, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtGeprueftInfo.TabIndex = row
    Else
      txtGeprueftInfo.Visible = False
    End If

    ' The Anzahl_* count fields get a row like any other field, but RefreshCombos does not pass
    ' them to CheckCombo.
    If Me(eFilterFields.Anzahl_Min) Then
      txtAnzahl_Min.Visible = True
      tlpFilter.SetCellPosition(txtAnzahl_Min, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtAnzahl_Min.TabIndex = row
    Else
      txtAnzahl_Min.Visible = False
    End If

    If Me(eFilterFields.Anzahl_Max) Then
      txtAnzahl_Max.Visible = True
      tlpFilter.SetCellPosition(txtAnzahl_Max, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtAnzahl_Max.TabIndex = row
    Else
      txtAnzahl_Max.Visible = False
    End If

    If Me(eFilterFields.Anzahl_Maennlich) Then
      txtAnzahl_Maennlich.Visible = True
      tlpFilter.SetCellPosition(txtAnzahl_Maennlich, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtAnzahl_Maennlich.TabIndex = row
    Else
      txtAnzahl_Maennlich.Visible = False
    End If

    If Me(eFilterFields.Anzahl_Weiblich) Then
      txtAnzahl_Weiblich.Visible = True
      tlpFilter.SetCellPosition(txtAnzahl_Weiblich, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtAnzahl_Weiblich.TabIndex = row
    Else
      txtAnzahl_Weiblich.Visible = False
    End If

    If Me(eFilterFields.Anzahl_Bluehend) Then
      txtAnzahl_Bluehend.Visible = True
      tlpFilter.SetCellPosition(txtAnzahl_Bluehend, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtAnzahl_Bluehend.TabIndex = row
    Else
      txtAnzahl_Bluehend.Visible = False
    End If

    If Me(eFilterFields.Anzahl_NichtBluehend) Then
      txtAnzahl_NichtBluehend.Visible = True
      tlpFilter.SetCellPosition(txtAnzahl_NichtBluehend, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtAnzahl_NichtBluehend.TabIndex = row
    Else
      txtAnzahl_NichtBluehend.Visible = False
    End If

    If Me(eFilterFields.Quartier) Then
      txtQuartier.Visible = True
      tlpFilter.SetCellPosition(txtQuartier, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtQuartier.TabIndex = row
    Else
      txtQuartier.Visible = False
    End If

    If Me(eFilterFields.Geschlecht) Then
      txtGeschlecht.Visible = True
      tlpFilter.SetCellPosition(txtGeschlecht, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtGeschlecht.TabIndex = row
    Else
      txtGeschlecht.Visible = False
    End If

    If Me(eFilterFields.Fundtyp) Then
      txtFundtyp.Visible = True
      tlpFilter.SetCellPosition(txtFundtyp, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtFundtyp.TabIndex = row
    Else
      txtFundtyp.Visible = False
    End If

    If Me(eFilterFields.Bemerkung) Then
      txtBemerkung.Visible = True
      tlpFilter.SetCellPosition(txtBemerkung, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtBemerkung.TabIndex = row
    Else
      txtBemerkung.Visible = False
    End If

    ' This is the last block: the Filtermarkierung switch places txtFlagFilter below every other
    ' visible field. After it, row holds the total number of visible fields, and that many row
    ' styles have been set to 24 pixels.
    If Me(eFilterFields.Filtermarkierung) Then
      txtFlagFilter.Visible = True
      tlpFilter.SetCellPosition(txtFlagFilter, New TableLayoutPanelCellPosition(0, row))
      tlpFilter.RowStyles(row).Height = 24
      tlpFilter.RowStyles(row).SizeType = SizeType.Absolute
      row += 1
      txtFlagFilter.TabIndex = row
    Else
      txtFlagFilter.Visible = False
    End If

  End Sub

  ''' <summary>
  ''' Brings the filter controls in line with the shared list data. Without ReloadCombos it only
  ''' runs CloseCombos and the CheckCombo pass over the current values. With ReloadCombos = True the
  ''' listed dataset types are refreshed first, so that CheckCombo works against reloaded lists.
  ''' </summary>
  Public Sub RefreshCombos(Optional ReloadCombos As Boolean = False)
    ' CloseCombos runs before any reload or check, on every call, whether or not ReloadCombos is
    ' set.
    CloseCombos()

    ' The reload is optional (default False) so that callers can re-check the controls against the
    ' already loaded lists without refreshing the shared datasets.
    If ReloadCombos Then
      With Application.NetObjects.ComboBoxDatasets
        ' Each call refreshes one list type, and only the types named here are reloaded.
        ' set aside: no such list in clsComboBoxDatasets.eComboDatasetTyp
        ' .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Taxon)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Artengruppe)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)
        ' set aside: no such list in clsComboBoxDatasets.eComboDatasetTyp
        ' .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MethodenMoosObservation)
        ' set aside: no such list in clsComboBoxDatasets.eComboDatasetTyp
        ' .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MoosMethodenMoosObservation)
        ' set aside: no such list in clsComboBoxDatasets.eComboDatasetTyp
        ' .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.PflanzenMethodenMoosObservation)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Literatur)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Einheit)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Qualitaet)
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        ' Zusatzmodule is the last type refreshed; txtZusatzmodul is among the controls passed to
        ' CheckCombo below.
        .Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Zusatzmodule)
      End With
    End If
    ' This CheckCombo pass runs on every call, after any reload. Each control is handed together
    ' with its own current Value. Text-style fields such as txtArt, txtDatum, txtJahr,
    ' txtBemerkung and the Anzahl_* fields are not in this list.
    CheckCombo(txtHerkunft, txtHerkunft.Value)
    CheckCombo(txtBeobachter, txtBeobachter.Value)
    CheckCombo(txtNachweisTyp, txtNachweisTyp.Value)
    CheckCombo(txtQualitaet, txtQualitaet.Value)
    CheckCombo(txtEinheit, txtEinheit.Value)
    CheckCombo(txtZusatzmodul, txtZusatzmodul.Value)
    CheckCombo(txtBestimmer, txtBestimmer.Value)
    CheckCombo(txtReproduktion, txtReproduktion.Value)
    CheckCombo(txtBiotop, txtBiotop.Value)
    CheckCombo(txtHerausgabe, txtHerausgabe.Value)
    CheckCombo(txtVerwendung, txtVerwendung.Value)
    CheckCombo(txtQuartier, txtQuartier.Value)
    CheckCombo(txtQuelle, txtQuelle.Value)
    CheckCombo(txtReproduktion, txtReproduktion.Value)
    CheckCombo(txtSammlung, txtSammlung.Value)
    CheckCombo(txtToleranz, txtToleranz.Value)
    CheckCombo(txtVerhalten, txtVerhalten.Value)
    CheckCombo(txtRegion, txtRegion.Value)
    CheckCombo(txtFundtyp, txtFundtyp.Value)
    CheckCombo(txtGeschlecht, txtGeschlecht.Value)
    CheckCombo(txtGeprueftVon, txtGeprueftVon.Value)
    ' txtFlagFilter is the last control handed to CheckCombo; it is the control RefreshForm shows
    ' under the Filtermarkierung switch.
    CheckCombo(txtFlagFilter, txtFlagFilter.Value)
  End Sub

#End Region ' Form

End Class
