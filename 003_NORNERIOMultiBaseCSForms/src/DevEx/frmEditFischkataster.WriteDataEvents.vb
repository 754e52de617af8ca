' Copies the form's fish-count inputs into an adult and a juvenile observation record and handles
' the form's events: changing any length-class field recomputes the totals and the chart, the
' footer's OK and Cancel buttons set the dialog result and close the form, and closing saves the
' form layout and shuts the open combo popups. WriteDataToBeobachtung calls RefreshAnzahlGesamt
' before it reads _Anzahl_Adult and _Anzahl_Juvenil. Both records take group, observer, date,
' place and point from Aufnahme, so Aufnahme and its Ort must be set before writing.
Option Explicit On
Option Strict On

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Namespace DevEx
Partial Public Class frmEditFischkataster
  Inherits NORNERIO.Standard.Controls.DevEx.frmBase

  ''' <summary>
  ''' Always returns True. Beobachtung is filled when adults were counted or GUID_Daten is not
  ''' empty, so a record with 0 adults and a set GUID_Daten is still rewritten with AnzahlMin 0.
  ''' Beobachtung_Juvenil is filled only when _Anzahl_Juvenil is above 0, so a juvenile count of 0
  ''' leaves that record untouched.
  ''' </summary>
  Private Function WriteDataToBeobachtung() As Boolean
    RefreshAnzahlGesamt()

    If _Anzahl_Adult > 0 OrElse clsGlobalFunctions.GUID_Empty(GUID_Daten) = False Then
      With Beobachtung
        .ID_AddIn = 24
        .GUID_Group = Aufnahme.GUID_Aufnahme
        .GUID_Beobachter = Aufnahme.GUID_Beobachter
        .Datum = Aufnahme.Datum
        .Set_GUID_Ort(Aufnahme.GUID_Ort, True)
        .Ortsbezeichnung = Aufnahme.Ort.Ortsbezeichnung
        .SetNewFundpunkt(Aufnahme.xWGS84, Aufnahme.yWGS84, eToleranz.ohneUmkreis)
        .Bemerkung = txtBemerkung.Value
        .GenauigkeitAnzahl = eGenauigkeit_Anzahl.Fischkataster
      End With
      Beobachtung.ID_Art = ID_Art
      ' Unit 8 is only a default, and a unit already on the record is kept. The juvenile record,
      ' by contrast, always gets unit 9.
      If Beobachtung.ID_Einheit = 0 Then Beobachtung.ID_Einheit = 8 'Fische, Tiere, Exemplare, Nester, L

      Beobachtung.AnzahlMin = _Anzahl_Adult
      ' A non-numeric or empty mass sets the field to Nothing, so an earlier value does not
      ' survive.
      If IsNumber(txtMasseKgGesamt.Value) Then
        Beobachtung.Masse_kg_gesamt = CDbl_DE(txtMasseKgGesamt.Value)
      Else
        Beobachtung.Masse_kg_gesamt = Nothing
      End If

      ' Unlike the mass and the sex counts, a non-numeric lookup value leaves the previous ID on
      ' the record instead of clearing it.
      If IsNumber(Werttext(txtVerhalten)) Then Beobachtung.ID_Verhalten = CInt(Werttext(txtVerhalten))
      If IsNumber(Werttext(txtQualitaet)) Then Beobachtung.ID_Qualitaet = CInt(Werttext(txtQualitaet))
      If IsNumber(Werttext(txtReproduktion)) Then Beobachtung.ID_Reproduktion = CInt(Werttext(txtReproduktion))

      ' The male and female counts are written only to the adult record. A non-numeric entry sets
      ' them to Nothing.
      If IsNumber(txtAnzahlMaennlich.Value) Then
        Beobachtung.AnzahlMaennlich = CInt(txtAnzahlMaennlich.Value)
      Else
        Beobachtung.AnzahlMaennlich = Nothing
      End If

      If IsNumber(txtAnzahlWeiblich.Value) Then
        Beobachtung.AnzahlWeiblich = CInt(txtAnzahlWeiblich.Value)
      Else
        Beobachtung.AnzahlWeiblich = Nothing
      End If
    End If

    If _Anzahl_Juvenil > 0 Then
      With Beobachtung_Juvenil
        .ID_AddIn = 24
        .GUID_Group = Aufnahme.GUID_Aufnahme
        .GUID_Beobachter = Aufnahme.GUID_Beobachter
        .Datum = Aufnahme.Datum
        .Set_GUID_Ort(Aufnahme.GUID_Ort, True)
        .Ortsbezeichnung = Aufnahme.Ort.Ortsbezeichnung
        .SetNewFundpunkt(Aufnahme.xWGS84, Aufnahme.yWGS84, eToleranz.ohneUmkreis)
        .ID_Art = ID_Art
        .ID_Einheit = 9 'Anzahl Juvenilis
        .GenauigkeitAnzahl = eGenauigkeit_Anzahl.Fischkataster
        .AnzahlMin = _Anzahl_Juvenil
        .Bemerkung = txtBemerkung.Value
      End With

      If IsNumber(Werttext(txtVerhalten)) Then Beobachtung_Juvenil.ID_Verhalten = CInt(Werttext(txtVerhalten))
      If IsNumber(Werttext(txtQualitaet)) Then Beobachtung_Juvenil.ID_Qualitaet = CInt(Werttext(txtQualitaet))
      If IsNumber(Werttext(txtReproduktion)) Then Beobachtung_Juvenil.ID_Reproduktion = CInt(Werttext(txtReproduktion))

      ' The same total mass is written here too, so both records carry an identical
      ' Masse_kg_gesamt.
      If IsNumber(txtMasseKgGesamt.Value) Then
        Beobachtung_Juvenil.Masse_kg_gesamt = CDbl_DE(txtMasseKgGesamt.Value)
      Else
        Beobachtung_Juvenil.Masse_kg_gesamt = Nothing
      End If
    End If

    Return True
  End Function

  Public Sub RefreshPflichtfelder()
    ' A field is marked only when the global marking option and that field's own requirement are
    ' both on. With the option off, False is passed for all five fields.
    Dim mShowPflichtfeldMarkierung As Boolean = Application.Optionen.ViewSettings.IsMarkRequiredControls
    Dim mRequiredFld As BaseClasses.clsRequiredFields = Application.Optionen.RequiredFields

    NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtQualitaet, mShowPflichtfeldMarkierung AndAlso mRequiredFld.Qualitaet)
    NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtVerhalten, mShowPflichtfeldMarkierung AndAlso mRequiredFld.Verhalten)
    NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtReproduktion, mShowPflichtfeldMarkierung AndAlso mRequiredFld.Reproduktion)
    ' Both count fields follow the single Anzahl requirement.
    NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtAnzahlGesamt, mShowPflichtfeldMarkierung AndAlso mRequiredFld.Anzahl)
    NORNERIO.Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtAnzahlGesamtAdultJuvenil, mShowPflichtfeldMarkierung AndAlso mRequiredFld.Anzahl)
  End Sub

  Public Sub CloseCombos()
    txtQualitaet.ClosePopup(False)
    txtVerhalten.ClosePopup(False)
    txtReproduktion.ClosePopup(False)
  End Sub

  Private Sub frmEditFischkataster_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    ' The layout is saved under cRegistryName before the combo popups are closed.
    _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

    CloseCombos()
  End Sub

  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    DialogResult = DialogResult.Cancel
    Close()
  End Sub

  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    ' AndAlso skips StoreData when editing is not allowed, so OK then closes with DialogResult.OK
    ' without storing anything. When editing is allowed and StoreData returns False, the form
    ' stays open.
    If CanEditBeobachtung AndAlso StoreData() = False Then Exit Sub

    DialogResult = DialogResult.OK
    Close()
  End Sub

  ''' <summary>
  ''' The handler is shared by the threshold-length field and every length-class field, so all of
  ''' them trigger the same recomputation.
  ''' </summary>
  Private Sub txtAnzahl_ValueChanged(Sender As Object) Handles txtGrenzlaenge.ValueChanged, txtAnzahl_01.ValueChanged, txtAnzahl_02.ValueChanged,
        txtAnzahl_03.ValueChanged, txtAnzahl_04.ValueChanged, txtAnzahl_05.ValueChanged, txtAnzahl_06.ValueChanged, txtAnzahl_07.ValueChanged,
        txtAnzahl_08.ValueChanged, txtAnzahl_09.ValueChanged, txtAnzahl_10.ValueChanged, txtAnzahl_11.ValueChanged, txtAnzahl_12.ValueChanged,
        txtAnzahl_13.ValueChanged, txtAnzahl_14.ValueChanged, txtAnzahl_15.ValueChanged, txtAnzahl_16.ValueChanged, txtAnzahl_17.ValueChanged,
        txtAnzahl_18.ValueChanged, txtAnzahl_19.ValueChanged, txtAnzahl_20.ValueChanged, txtAnzahl_21.ValueChanged, txtAnzahl_22.ValueChanged,
        txtAnzahl_23.ValueChanged, txtAnzahl_24.ValueChanged, txtAnzahl_25.ValueChanged, txtAnzahl_26.ValueChanged, txtAnzahl_27.ValueChanged,
        txtAnzahl_28.ValueChanged, txtAnzahl_29.ValueChanged, txtAnzahl_30.ValueChanged, txtAnzahl_31.ValueChanged, txtAnzahl_32.ValueChanged,
        txtAnzahl_33.ValueChanged, txtAnzahl_34.ValueChanged, txtAnzahl_35.ValueChanged, txtAnzahl_36.ValueChanged, txtAnzahl_37.ValueChanged,
        txtAnzahl_38.ValueChanged, txtAnzahl_39.ValueChanged, txtAnzahl_40.ValueChanged, txtAnzahl_40_45.ValueChanged, txtAnzahl_45_50.ValueChanged,
        txtAnzahl_50_55.ValueChanged, txtAnzahl_55_60.ValueChanged, txtAnzahl_60_70.ValueChanged, txtAnzahl_70_80.ValueChanged, txtAnzahl_80_90.ValueChanged,
        txtAnzahl_90_100.ValueChanged, txtAnzahl_100.ValueChanged

    ' This check keeps fields that are filled while loading from recomputing the totals and chart
    ' once per field.
    If _LoadingInProgress Then Exit Sub

    RefreshAnzahlGesamt()
    RefreshChart()
  End Sub

  Private Sub FanglisteLeeren()
    ' The fish lengths are cleared only on Yes. No leaves the counts and the chart unchanged.
    If NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Fischlängen entfernen?",
            "Möchten Sie die enthaltenen Daten für die einzelnen Fischlänge wirklich entfernen?",
            _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

      ClearFischlaengen()

      ' The totals and chart are recomputed after clearing so they no longer show the removed
      ' lengths.
      RefreshAnzahlGesamt()
      RefreshChart()
    End If
  End Sub

  Private Sub frmEditFischkataster_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    'Footer rendern erst beim Shown zwingend
    If FormFooter.OKButtonEnabled Then
      txtMasseKgGesamt.Focus()   'Erstes Eingabe-Feld
    Else
      ' When OK is disabled, the footer takes focus instead of the mass field.
      FormFooter.Focus()
    End If

  End Sub
End Class
End Namespace
