' Fills the edit form from two observation objects, Beobachtung and Beobachtung_Juvenil, clears it
' again, prepares its three lookup drop-downs and checks the configured required fields before a
' save. RefreshData and ClearForm both pass the three lookup values through CheckCombo, which
' builds or reuses each drop-down's table and makes sure the value is in it before selecting it.
' Both then call RefreshAnzahlGesamt and RefreshChart, so totals and chart follow the new field
' contents. In RefreshData each plain field is written from Beobachtung_Juvenil first and then
' overwritten from Beobachtung when that holds a value, so the main observation wins. CanStore
' only reads controls and observations and reports problems through a list, while SetWaitCursor
' stands apart from the rest.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Partial Public Class frmEditFischkataster
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "        - - - -  Procedures  - - - - "

    Private Sub RefreshData()
        ' _LoadingInProgress stays True through every assignment below and through both refresh
        ' calls, and is reset only on the last line, so the whole population, RefreshAnzahlGesamt
        ' and RefreshChart included, runs while the flag reads True.
        _LoadingInProgress = True

        ' The juvenile observation supplies the three lookup IDs only when it has a GUID and the
        ' main observation has none. In every other case the main observation's IDs are used, or 0
        ' when Beobachtung is Nothing. Example: with both GUIDs set, the main IDs are shown.
        If Not Standard.Components.clsGlobalFunctions.GUID_Empty(Beobachtung_Juvenil.GUID_Daten) AndAlso Standard.Components.clsGlobalFunctions.GUID_Empty(Beobachtung.GUID_Daten) Then

            CheckCombo(txtVerhalten, CStr(Beobachtung_Juvenil.ID_Verhalten))
            CheckCombo(txtQualitaet, CStr(Beobachtung_Juvenil.ID_Qualitaet))
            CheckCombo(txtReproduktion, CStr(Beobachtung_Juvenil.ID_Reproduktion))

        Else
            If Beobachtung IsNot Nothing Then
                CheckCombo(txtVerhalten, CStr(Beobachtung.ID_Verhalten))
                CheckCombo(txtQualitaet, CStr(Beobachtung.ID_Qualitaet))
                CheckCombo(txtReproduktion, CStr(Beobachtung.ID_Reproduktion))
            Else
                ' CStr(0) yields "0", the same value ClearForm passes, so an absent observation
                ' leaves the three lookups as they are after a clear.
                CheckCombo(txtVerhalten, CStr(0))
                CheckCombo(txtQualitaet, CStr(0))
                CheckCombo(txtReproduktion, CStr(0))
            End If
        End If


        ' Cleared first so a value from a previously loaded observation cannot remain when neither
        ' observation has a mass. The main observation is assigned last and therefore wins when
        ' both have one.
        txtMasseKgGesamt.value = ""
        If Beobachtung_Juvenil.Masse_kg_gesamt.HasValue Then
            ' ToString follows the current culture, and replacing "." with "," forces a comma
            ' separator. Example: 12.5 formatted as "12.5" becomes "12,5".
            txtMasseKgGesamt.value = Beobachtung_Juvenil.Masse_kg_gesamt.Value.ToString.Replace(".", ",")
        End If
        If Beobachtung.Masse_kg_gesamt.HasValue Then
            txtMasseKgGesamt.value = Beobachtung.Masse_kg_gesamt.Value.ToString.Replace(".", ",")
        End If

        txtGrenzlaenge.Value = ""
        Dim sGrenzlaenge As String
        ' The detail value for key 129 comes back as a string and is shown trimmed only when
        ' IsNumber accepts it, so a non-numeric value never reaches the box.
        sGrenzlaenge = Beobachtung_Juvenil.Details.GetDatasetWert(129)

        If IsNumber(sGrenzlaenge.Trim) Then
            txtGrenzlaenge.Value = sGrenzlaenge.Trim
        End If

        ' A numeric main-observation value overwrites the juvenile one, while a non-numeric one
        ' leaves the juvenile value in place.
        sGrenzlaenge = Beobachtung.Details.GetDatasetWert(129)
        If IsNumber(sGrenzlaenge.Trim) Then
            txtGrenzlaenge.Value = sGrenzlaenge.Trim
        End If

        ' Male and female counts are blanked and then filled independently. Example: juvenile male
        ' 3 with no female count, and main female 5 with no male count, shows 3 and 5 side by
        ' side.
        txtAnzahlMaennlich.Value = ""
        txtAnzahlWeiblich.Value = ""

        If Beobachtung_Juvenil.AnzahlMaennlich.HasValue Then
            txtAnzahlMaennlich.Value = CStr(Beobachtung_Juvenil.AnzahlMaennlich.Value)
        End If
        If Beobachtung_Juvenil.AnzahlWeiblich.HasValue Then
            txtAnzahlWeiblich.Value = CStr(Beobachtung_Juvenil.AnzahlWeiblich.Value)
        End If
        If Beobachtung.AnzahlMaennlich.HasValue Then
            txtAnzahlMaennlich.Value = CStr(Beobachtung.AnzahlMaennlich.Value)
        End If
        If Beobachtung.AnzahlWeiblich.HasValue Then
            txtAnzahlWeiblich.Value = CStr(Beobachtung.AnzahlWeiblich.Value)
        End If


        ' Blank or whitespace-only remarks count as absent, so a main remark of only spaces does
        ' not hide the juvenile remark.
        txtBemerkung.value = ""
        If Not Beobachtung_Juvenil.Bemerkung.Trim = "" Then
            txtBemerkung.value = Beobachtung_Juvenil.Bemerkung.Trim
        End If
        If Not Beobachtung.Bemerkung.Trim = "" Then
            txtBemerkung.value = Beobachtung.Bemerkung.Trim
        End If


        ' Each count box gets GetTextAnzahl of the main and juvenile counts for one key. The key
        ' drops by one per box, from 1497 for txtAnzahl_01 to 1449 for txtAnzahl_100, 49 boxes in
        ' all. Example: txtAnzahl_10 is the tenth box, so 1497 - 9 = 1488. Inserting or reordering
        ' a box shifts every key after it.
        txtAnzahl_01.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1497), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1497))
        txtAnzahl_02.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1496), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1496))
        txtAnzahl_03.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1495), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1495))
        txtAnzahl_04.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1494), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1494))
        txtAnzahl_05.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1493), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1493))
        txtAnzahl_06.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1492), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1492))
        txtAnzahl_07.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1491), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1491))
        txtAnzahl_08.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1490), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1490))
        txtAnzahl_09.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1489), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1489))
        txtAnzahl_10.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1488), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1488))
        txtAnzahl_11.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1487), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1487))
        txtAnzahl_12.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1486), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1486))
        txtAnzahl_13.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1485), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1485))
        txtAnzahl_14.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1484), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1484))
        txtAnzahl_15.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1483), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1483))
        txtAnzahl_16.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1482), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1482))
        txtAnzahl_17.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1481), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1481))
        txtAnzahl_18.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1480), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1480))
        txtAnzahl_19.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1479), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1479))
        txtAnzahl_20.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1478), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1478))
        txtAnzahl_21.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1477), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1477))
        txtAnzahl_22.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1476), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1476))
        txtAnzahl_23.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1475), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1475))
        txtAnzahl_24.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1474), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1474))
        txtAnzahl_25.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1473), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1473))
        txtAnzahl_26.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1472), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1472))
        txtAnzahl_27.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1471), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1471))
        txtAnzahl_28.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1470), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1470))
        txtAnzahl_29.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1469), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1469))
        txtAnzahl_30.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1468), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1468))
        txtAnzahl_31.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1467), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1467))
        txtAnzahl_32.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1466), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1466))
        txtAnzahl_33.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1465), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1465))
        txtAnzahl_34.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1464), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1464))
        txtAnzahl_35.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1463), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1463))
        txtAnzahl_36.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1462), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1462))
        txtAnzahl_37.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1461), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1461))
        txtAnzahl_38.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1460), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1460))
        txtAnzahl_39.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1459), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1459))
        txtAnzahl_40.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1458), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1458))
        ' The range-named boxes continue the same sequence without a gap: txtAnzahl_40_45 uses
        ' 1457, directly after 1458 for txtAnzahl_40.
        txtAnzahl_40_45.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1457), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1457))
        txtAnzahl_45_50.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1456), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1456))
        txtAnzahl_50_55.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1455), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1455))
        txtAnzahl_55_60.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1454), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1454))
        txtAnzahl_60_70.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1453), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1453))
        txtAnzahl_70_80.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1452), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1452))
        txtAnzahl_80_90.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1451), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1451))
        txtAnzahl_90_100.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1450), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1450))
        txtAnzahl_100.value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1449), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1449))


        ' Totals and chart are recalculated once, after every count box is filled, so they see the
        ' complete set rather than a partly updated one.
        RefreshAnzahlGesamt()
        RefreshChart()
        _LoadingInProgress = False
    End Sub

    ''' <summary>
    ''' Blanks exactly the 49 count boxes that RefreshData fills, in the same order. Header fields,
    ''' totals and chart are left to the caller; ClearForm handles them by calling
    ''' RefreshAnzahlGesamt and RefreshChart afterwards.
    ''' </summary>
    Private Sub ClearFischlaengen()
        txtAnzahl_01.value = ""
        txtAnzahl_02.value = ""
        txtAnzahl_03.value = ""
        txtAnzahl_04.value = ""
        txtAnzahl_05.value = ""
        txtAnzahl_06.value = ""
        txtAnzahl_07.value = ""
        txtAnzahl_08.value = ""
        txtAnzahl_09.value = ""
        txtAnzahl_10.value = ""
        txtAnzahl_11.value = ""
        txtAnzahl_12.value = ""
        txtAnzahl_13.value = ""
        txtAnzahl_14.value = ""
        txtAnzahl_15.value = ""
        txtAnzahl_16.value = ""
        txtAnzahl_17.value = ""
        txtAnzahl_18.value = ""
        txtAnzahl_19.value = ""
        txtAnzahl_20.value = ""
        txtAnzahl_21.value = ""
        txtAnzahl_22.value = ""
        txtAnzahl_23.value = ""
        txtAnzahl_24.value = ""
        txtAnzahl_25.value = ""
        txtAnzahl_26.value = ""
        txtAnzahl_27.value = ""
        txtAnzahl_28.value = ""
        txtAnzahl_29.value = ""
        txtAnzahl_30.value = ""
        txtAnzahl_31.value = ""
        txtAnzahl_32.value = ""
        txtAnzahl_33.value = ""
        txtAnzahl_34.value = ""
        txtAnzahl_35.value = ""
        txtAnzahl_36.value = ""
        txtAnzahl_37.value = ""
        txtAnzahl_38.value = ""
        txtAnzahl_39.value = ""
        txtAnzahl_40.value = ""
        txtAnzahl_40_45.value = ""
        txtAnzahl_45_50.value = ""
        txtAnzahl_50_55.value = ""
        txtAnzahl_55_60.value = ""
        txtAnzahl_60_70.value = ""
        txtAnzahl_70_80.value = ""
        txtAnzahl_80_90.value = ""
        txtAnzahl_90_100.value = ""
        txtAnzahl_100.value = ""
    End Sub

    ''' <summary>
    ''' Resets the form to an empty entry. The three lookups go through CheckCombo with "0", so
    ''' their tables are prepared the same way as on load, and then the text fields and count boxes
    ''' are blanked.
    ''' </summary>
    Private Sub ClearForm()
        'Kopfdaten

        CheckCombo(txtQualitaet, "0")
        CheckCombo(txtReproduktion, "0")
        CheckCombo(txtVerhalten, "0")
        txtMasseKgGesamt.value = ""
        txtGrenzlaenge.Value = ""
        ' The remark is cleared through the Control Text property, not through value.
        CType(txtBemerkung, Control).Text = ""

        ClearFischlaengen()

        ' Recalculated after ClearFischlaengen so totals and chart reflect the now empty count
        ' boxes.
        RefreshAnzahlGesamt()
        RefreshChart()
    End Sub


    ''' <summary>
    ''' Prepares one of the three lookup boxes and selects sValue in it. The box is matched by
    ''' reference, so passing any other FilterTextBox does nothing. The standard table is loaded,
    ''' and the box set up as a drop-down list, only when the box has no table yet or its dataset
    ''' type is not in the cache. sValue is then added when ContainsValue reports it missing, so the
    ''' Value assignment has a matching entry even for an ID outside the standard list.
    ''' </summary>
    Private Sub CheckCombo(ByVal oFilterTextBox As Standard.Controls.FilterTextBox, ByVal sValue As String)
        ' A new list on each call. It holds only the display member, and is passed to AddDataTable
        ' as the set of columns to show.
        Dim ColumnsToShow As New List(Of String)
        Dim ColumnFormat As String = ""
        With Me
            If oFilterTextBox Is .txtVerhalten Then
                'Standard Datatable
                If .txtVerhalten.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Verhalten) Then
                    ColumnsToShow.Clear()
                    ColumnsToShow.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Verhalten))
                    With txtVerhalten
                        .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
                        ' The owner is the form's ParentForm, not the form itself.
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Verhalten, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Verhalten), _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Verhalten), ColumnsToShow)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                Else
                    ' A table that is already present and cached is reused, and ClearValues is
                    ' applied to it instead of loading a fresh standard table.
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.txtVerhalten.DataTable, _App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Verhalten)
                End If
                ' The table is ensured above before this check, so ContainsValue and AddValue
                ' always work on the table the box currently holds.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable, _App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtVerhalten.DataTable, _App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue)
                End If
                With txtVerhalten
                    ' Refresh runs only when the box reports MustRefresh, and always before Value
                    ' is assigned, so the selection is made after any reload.
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With
            End If

            If oFilterTextBox Is .txtQualitaet Then
                ' Only the quality box normalises its input. Any value IsNumber rejects becomes
                ' "0" before the lookup and selection.
                If Not IsNumber(sValue) Then
                    sValue = "0"
                End If
                'Standard Datatable
                If .txtQualitaet.DataTable Is Nothing OrElse Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Qualitaet) Then
                    ColumnsToShow.Clear()
                    ColumnsToShow.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Qualitaet))
                    With txtQualitaet
                        .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Qualitaet, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Qualitaet), ColumnsToShow)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                Else
                    'Standard Datatable
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.txtQualitaet.DataTable, _App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Qualitaet)
                End If
                ' Same add-if-missing step as for behaviour, run on the quality table after the
                ' value has been normalised.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable, _App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtQualitaet.DataTable, _App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue)
                End If
                With txtQualitaet
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With
            End If

            If oFilterTextBox Is .txtReproduktion Then
                'Standard Datatable
                If .txtReproduktion.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Reproduktion) Then
                    ColumnsToShow.Clear()
                    ColumnsToShow.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Reproduktion))
                    With txtReproduktion
                        .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Reproduktion, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Reproduktion), _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Reproduktion), ColumnsToShow)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.txtReproduktion.DataTable, _App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Reproduktion)
                End If
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, _App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, _App.NetObjects.ComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue)
                End If
                With txtReproduktion
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs each check switched on in Application.Optionen.RequiredFields and appends one German
    ''' message per failed check to Errors. Every enabled check runs, so several messages can come
    ''' back together. No return type is declared, so the Boolean result is returned as Object.
    ''' </summary>
    Private Function CanStore(ByVal oBeobachtung As MultiBaseCS.BaseClasses.clsBeobachtung, Optional ByRef Errors As List(Of String) = Nothing)
        Dim result As Boolean = True
        ' Errors is ByRef, so a list created here is handed back to the caller. A list the caller
        ' passes in is appended to, not cleared.
        If Errors Is Nothing Then Errors = New List(Of String)

        With Me

            If Application.Optionen.RequiredFields.Anzahl Then
                ' Fails only when both observations lack AnzahlMin; a value in either one
                ' satisfies the requirement.
                If Beobachtung.AnzahlMin Is Nothing AndAlso
                    Beobachtung_Juvenil.AnzahlMin Is Nothing Then
                    Errors.Add("Bitte geben Sie eine Anzahl an.")
                    result = False
                End If
            End If

            If Application.Optionen.RequiredFields.Verhalten Then
                ' A blank or "0" behaviour passes only if _Beobachtung already has a GUID and its
                ' stored ID_Verhalten equals the box value. Example: box "0", GUID present and
                ' ID_Verhalten 0 gives Val 0 = 0, so no error. The same box with an empty GUID
                ' adds the message.
                If (.txtVerhalten.Value.Trim = "" OrElse .txtVerhalten.Value.Trim = "0") AndAlso
               (_Beobachtung.GUID_Daten.Trim = "" OrElse Not (_Beobachtung.ID_Verhalten = CInt(Val(.txtVerhalten.Value)))) Then
                    Errors.Add("Bitte geben Sie ein Verhalten an.")
                    result = False
                End If
            End If

            If Application.Optionen.RequiredFields.Qualitaet Then

                ' Same rule as for behaviour, but checked against the oBeobachtung argument rather
                ' than _Beobachtung, and with the GUID compared untrimmed.
                If (.txtQualitaet.Value.Trim = "" OrElse .txtQualitaet.Value.Trim = "0") AndAlso
                    (oBeobachtung.GUID_Daten = "" OrElse Not (oBeobachtung.ID_Qualitaet = CInt(Val(.txtQualitaet.Value.Trim)))) Then
                    Errors.Add("Bitte geben Sie eine Qualität an.")
                    result = False
                End If
            End If

            If Application.Optionen.RequiredFields.Reproduktion Then
                ' Same rule against _Beobachtung's ID_Reproduktion. Val reads the leading number
                ' of the box text, so "3" is compared as 3.
                If (.txtReproduktion.Value.Trim = "" OrElse .txtReproduktion.Value.Trim = "0") AndAlso
               (_Beobachtung.GUID_Daten.Trim = "" OrElse Not (_Beobachtung.ID_Reproduktion = CInt(Val(.txtReproduktion.Value)))) Then
                    Errors.Add("Bitte geben Sie eine Reproduktion an.")
                    result = False
                End If
            End If

        End With
        ' False as soon as any single enabled check failed, True only when all of them passed.
        Return result
    End Function

    ''' <summary>
    ''' Sets both UseWaitCursor and the form's own Cursor, then calls DoEvents to process pending
    ''' messages, so the cursor change is visible before the caller's work starts. DoEvents also
    ''' lets other queued events run at that moment.
    ''' </summary>
    Public Overloads Sub SetWaitCursor(ByVal WaitCursorEnabled As Boolean)
        If WaitCursorEnabled Then
            MyBase.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
        Else
            ' The reverse path restores both settings and pumps messages again, so the default
            ' cursor returns at once.
            MyBase.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

#End Region '        - - - -  Procedures  - - - - 

End Class
