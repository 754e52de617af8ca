' Fills, clears and validates the controls of this edit form from two observation objects,
' Beobachtung and Beobachtung_Juvenil. RefreshData copies values from both into the controls, with
' the main observation's value overriding the juvenile one wherever both have one, and then
' recomputes the total count and the chart. ClearForm resets the same controls and recomputes them
' in the same way. Both send the three lookup boxes through CheckCombo, which loads or reuses a
' cached combo dataset and makes sure the requested value is in its table before selecting it.
' CanStore gathers validation messages for required fields, and SetWaitCursor toggles the busy
' cursor.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.DB.Components
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Modules
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.GIS.Components
Imports DevExpress.Utils
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraCharts
Imports System.Drawing
Imports DevExpress.Drawing
Imports DevExpress.DXperience.Demos
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Forms.DevEx
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.GIS.Core
Imports NetTopologySuite.Geometries

Namespace DevEx

    Partial Public Class frmEditFischkataster
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase


#Region "Attributes/Properties"
        ''' <summary>
        ''' Copies the two observations into the controls. For each plain field the box is cleared
        ''' first, then the juvenile value is written, then the main observation's value, so the
        ''' main value wins when both are set and the box stays empty when neither is. Example: a
        ''' juvenile mass of 2.5 with no main mass shows "2,5"; if the main mass is 3 as well, the
        ''' box shows "3".
        ''' </summary>
        Private Sub RefreshData()

            ' _LoadingInProgress stays True while the controls are filled and is reset only at the
            ' very end, after the totals and chart have been refreshed.
            _LoadingInProgress = True

            'Datenübernahme für juvenil
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Beobachtung_Juvenil.GUID_Daten) AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(Beobachtung.GUID_Daten) Then
                ' The juvenile lookup IDs are used only when the juvenile observation has a GUID
                ' and the main one has none.
                CheckCombo(txtVerhalten, CStr(Beobachtung_Juvenil.ID_Verhalten))
                CheckCombo(txtQualitaet, CStr(Beobachtung_Juvenil.ID_Qualitaet))
                CheckCombo(txtReproduktion, CStr(Beobachtung_Juvenil.ID_Reproduktion))
            ElseIf Not Beobachtung Is Nothing Then
                ' Reached when the juvenile observation has no GUID or the main one already has
                ' one, provided a main observation exists.
                CheckCombo(txtVerhalten, CStr(Beobachtung.ID_Verhalten))
                CheckCombo(txtQualitaet, CStr(Beobachtung.ID_Qualitaet))
                CheckCombo(txtReproduktion, CStr(Beobachtung.ID_Reproduktion))
            Else
                ' With no main observation the three boxes get "0", the same value ClearForm uses.
                CheckCombo(txtVerhalten, CStr(0))
                CheckCombo(txtQualitaet, CStr(0))
                CheckCombo(txtReproduktion, CStr(0))
            End If

            txtMasseKgGesamt.Value = ""
            ' Decimal points are turned into commas for display, so 12.5 becomes "12,5"; the main
            ' observation's line below overwrites this whenever it has a mass.
            If Beobachtung_Juvenil.Masse_kg_gesamt.HasValue Then txtMasseKgGesamt.Value = Beobachtung_Juvenil.Masse_kg_gesamt.Value.ToString.Replace(".", ",")
            If Beobachtung.Masse_kg_gesamt.HasValue Then txtMasseKgGesamt.Value = Beobachtung.Masse_kg_gesamt.Value.ToString.Replace(".", ",")

            txtGrenzlaenge.Value = ""
            ' Detail entry 129 is trimmed and shown only if IsNumber accepts it, so blank or
            ' non-numeric detail text leaves the box empty; the main observation's entry is
            ' checked second and wins when it is numeric.
            Dim sGrenzlaenge As String = Beobachtung_Juvenil.Details.GetDatasetWert(129)
            If IsNumber(sGrenzlaenge.Trim) Then txtGrenzlaenge.Value = sGrenzlaenge.Trim
            sGrenzlaenge = Beobachtung.Details.GetDatasetWert(129)
            If IsNumber(sGrenzlaenge.Trim) Then txtGrenzlaenge.Value = sGrenzlaenge.Trim

            txtAnzahlMaennlich.Value = ""
            txtAnzahlWeiblich.Value = ""
            ' The male and female counts are taken independently, so each box can end up filled
            ' from a different observation once the main values below have been applied.
            If Beobachtung_Juvenil.AnzahlMaennlich.HasValue Then txtAnzahlMaennlich.Value = CStr(Beobachtung_Juvenil.AnzahlMaennlich.Value)
            If Beobachtung_Juvenil.AnzahlWeiblich.HasValue Then txtAnzahlWeiblich.Value = CStr(Beobachtung_Juvenil.AnzahlWeiblich.Value)

            If Beobachtung.AnzahlMaennlich.HasValue Then txtAnzahlMaennlich.Value = CStr(Beobachtung.AnzahlMaennlich.Value)
            If Beobachtung.AnzahlWeiblich.HasValue Then txtAnzahlWeiblich.Value = CStr(Beobachtung.AnzahlWeiblich.Value)

            txtBemerkung.Value = ""
            ' A remark that is empty or only whitespace is skipped, so a blank main remark does
            ' not erase a juvenile one.
            If Not Beobachtung_Juvenil.Bemerkung.Trim = "" Then txtBemerkung.Value = Beobachtung_Juvenil.Bemerkung.Trim
            If Not Beobachtung.Bemerkung.Trim = "" Then txtBemerkung.Value = Beobachtung.Bemerkung.Trim


            ' Each count box is paired with one dataset ID, which is looked up in both
            ' observations' Anzahlen. GetTextAnzahl then builds the box text from the main value
            ' and the juvenile value. The IDs fall by one per box, from 1497 for txtAnzahl_01 to
            ' 1458 for txtAnzahl_40, so txtAnzahl_10 uses 1497 - 9 = 1488. Inserting or reordering
            ' a box shifts every later pairing.
            txtAnzahl_01.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1497), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1497))
            txtAnzahl_02.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1496), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1496))
            txtAnzahl_03.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1495), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1495))
            txtAnzahl_04.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1494), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1494))
            txtAnzahl_05.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1493), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1493))
            txtAnzahl_06.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1492), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1492))
            txtAnzahl_07.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1491), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1491))
            txtAnzahl_08.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1490), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1490))
            txtAnzahl_09.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1489), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1489))
            txtAnzahl_10.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1488), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1488))
            txtAnzahl_11.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1487), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1487))
            txtAnzahl_12.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1486), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1486))
            txtAnzahl_13.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1485), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1485))
            txtAnzahl_14.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1484), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1484))
            txtAnzahl_15.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1483), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1483))
            txtAnzahl_16.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1482), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1482))
            txtAnzahl_17.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1481), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1481))
            txtAnzahl_18.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1480), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1480))
            txtAnzahl_19.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1479), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1479))
            txtAnzahl_20.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1478), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1478))
            txtAnzahl_21.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1477), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1477))
            txtAnzahl_22.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1476), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1476))
            txtAnzahl_23.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1475), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1475))
            txtAnzahl_24.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1474), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1474))
            txtAnzahl_25.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1473), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1473))
            txtAnzahl_26.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1472), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1472))
            txtAnzahl_27.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1471), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1471))
            txtAnzahl_28.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1470), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1470))
            txtAnzahl_29.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1469), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1469))
            txtAnzahl_30.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1468), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1468))
            txtAnzahl_31.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1467), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1467))
            txtAnzahl_32.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1466), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1466))
            txtAnzahl_33.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1465), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1465))
            txtAnzahl_34.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1464), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1464))
            txtAnzahl_35.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1463), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1463))
            txtAnzahl_36.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1462), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1462))
            txtAnzahl_37.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1461), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1461))
            txtAnzahl_38.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1460), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1460))
            txtAnzahl_39.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1459), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1459))
            txtAnzahl_40.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1458), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1458))

            ' The wider classes continue the same descending sequence without a gap, from 1457 for
            ' txtAnzahl_40_45 down to 1449 for txtAnzahl_100.
            txtAnzahl_40_45.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1457), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1457))
            txtAnzahl_45_50.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1456), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1456))
            txtAnzahl_50_55.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1455), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1455))
            txtAnzahl_55_60.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1454), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1454))
            txtAnzahl_60_70.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1453), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1453))
            txtAnzahl_70_80.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1452), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1452))
            txtAnzahl_80_90.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1451), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1451))
            txtAnzahl_90_100.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1450), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1450))
            txtAnzahl_100.Value = GetTextAnzahl(Beobachtung.Anzahlen.GetDatasetAnzahl(1449), Beobachtung_Juvenil.Anzahlen.GetDatasetAnzahl(1449))

            ' The total and the chart are recomputed only after all 49 count boxes hold their new
            ' values, so both reflect the loaded data rather than a partly filled form.
            RefreshAnzahlGesamt()
            RefreshChart()
            _LoadingInProgress = False


        End Sub

        ''' <summary>
        ''' Empties the same 49 count boxes that RefreshData fills. It does not recompute the total
        ''' or the chart; ClearForm does that after calling it.
        ''' </summary>
        Private Sub ClearFischlaengen()
            txtAnzahl_01.Value = ""
            txtAnzahl_02.Value = ""
            txtAnzahl_03.Value = ""
            txtAnzahl_04.Value = ""
            txtAnzahl_05.Value = ""
            txtAnzahl_06.Value = ""
            txtAnzahl_07.Value = ""
            txtAnzahl_08.Value = ""
            txtAnzahl_09.Value = ""
            txtAnzahl_10.Value = ""
            txtAnzahl_11.Value = ""
            txtAnzahl_12.Value = ""
            txtAnzahl_13.Value = ""
            txtAnzahl_14.Value = ""
            txtAnzahl_15.Value = ""
            txtAnzahl_16.Value = ""
            txtAnzahl_17.Value = ""
            txtAnzahl_18.Value = ""
            txtAnzahl_19.Value = ""
            txtAnzahl_20.Value = ""
            txtAnzahl_21.Value = ""
            txtAnzahl_22.Value = ""
            txtAnzahl_23.Value = ""
            txtAnzahl_24.Value = ""
            txtAnzahl_25.Value = ""
            txtAnzahl_26.Value = ""
            txtAnzahl_27.Value = ""
            txtAnzahl_28.Value = ""
            txtAnzahl_29.Value = ""
            txtAnzahl_30.Value = ""
            txtAnzahl_31.Value = ""
            txtAnzahl_32.Value = ""
            txtAnzahl_33.Value = ""
            txtAnzahl_34.Value = ""
            txtAnzahl_35.Value = ""
            txtAnzahl_36.Value = ""
            txtAnzahl_37.Value = ""
            txtAnzahl_38.Value = ""
            txtAnzahl_39.Value = ""
            txtAnzahl_40.Value = ""
            txtAnzahl_40_45.Value = ""
            txtAnzahl_45_50.Value = ""
            txtAnzahl_50_55.Value = ""
            txtAnzahl_55_60.Value = ""
            txtAnzahl_60_70.Value = ""
            txtAnzahl_70_80.Value = ""
            txtAnzahl_80_90.Value = ""
            txtAnzahl_90_100.Value = ""
            txtAnzahl_100.Value = ""
        End Sub

        ''' <summary>
        ''' Resets the three lookup boxes to "0" through CheckCombo and empties the mass, limit
        ''' length, remark and count boxes. It then recomputes the total and the chart so they match
        ''' the emptied boxes.
        ''' </summary>
        Private Sub ClearForm()
            CheckCombo(txtQualitaet, CStr(0))
            CheckCombo(txtReproduktion, CStr(0))
            CheckCombo(txtVerhalten, CStr(0))
            txtMasseKgGesamt.Value = ""
            txtGrenzlaenge.Value = ""
            txtBemerkung.Text = ""

            ClearFischlaengen()

            RefreshAnzahlGesamt()
            RefreshChart()

        End Sub

        ''' <summary>
        ''' Prepares one of the three lookup boxes and selects sValue in it; any other box passed in
        ''' matches none of the three blocks and is left unchanged. Each block loads the box's
        ''' dataset when the box has no table yet or the dataset type is not in the shared cache.
        ''' Otherwise it keeps the existing table and calls ClearValues on it. In both cases it then
        ''' calls AddValue if ContainsValue reports sValue missing, so the value being assigned is
        ''' present in the table.
        ''' </summary>
        Private Sub CheckCombo(oFilterTextBox As FilterTextBox, sValue As String)

            Dim columns As New List(Of String) From {
                       "Wert"}
            Dim text As String = ""

            If oFilterTextBox Is txtVerhalten Then

                ' With Or both conditions are evaluated even when DataTable is Nothing; InCache is
                ' given only the dataset type, not the box's table.
                If txtVerhalten.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verhalten) = False Then
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten))

                    With txtVerhalten
                        ' When loading, the box is switched to combo mode and given its owner form
                        ' before AddDataTable attaches the standard table with the dataset's
                        ' display and value members.
                        .Type = FilterTextBox.eType.ComboBox
                        .OwnerForm = _OwnerForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verhalten, True, clsEnums.eAddInType.StdAddInType, Nothing, text, String.Empty), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), columns)
                    End With
                Else
                    ' When the table is reused it is not reloaded; ClearValues is called on it
                    ' with the same dataset type before the value check below.
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten)
                End If

                ' ContainsValue and AddValue run on both paths, so a freshly loaded table and a
                ' reused one get the same treatment.
                If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue) = False Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, CStr(sValue))
                End If

                With txtVerhalten
                    ' The box is refreshed only when it reports MustRefresh, and the value is
                    ' assigned afterwards, so the refreshed list is in place when the selection is
                    ' made.
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

            End If

            If oFilterTextBox Is txtQualitaet Then

                ' Quality values that IsNumber rejects are replaced by 0, which converts to "0",
                ' so an empty string selects the same entry as an explicit 0; the other two boxes
                ' take sValue unchanged.
                If Not IsNumber(sValue) Then
                    sValue = 0
                End If

                ' Unlike the other two blocks, this condition uses OrElse, so InCache is not
                ' called when the box has no table yet.
                If txtQualitaet.DataTable Is Nothing OrElse _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Qualität_Bemerkung_New) = False Then
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualität_Bemerkung_New))
                    With txtQualitaet
                        .Type = FilterTextBox.eType.ComboBox
                        .OwnerForm = _OwnerForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualität_Bemerkung_New, True, clsEnums.eAddInType.StdAddInType, Nothing, text, String.Empty), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualität_Bemerkung_New), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Qualität_Bemerkung_New), columns)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualität_Bemerkung_New)
                End If

                If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualität_Bemerkung_New, sValue) = False Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualität_Bemerkung_New, CStr(sValue))
                End If

                With txtQualitaet
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

            End If

            If oFilterTextBox Is txtReproduktion Then

                ' Same load-or-reuse pattern as for txtVerhalten, using the Reproduktion dataset
                ' type.
                If txtReproduktion.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion) = False Then
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion))

                    With txtReproduktion
                        .Type = FilterTextBox.eType.ComboBox
                        .OwnerForm = _OwnerForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, True, clsEnums.eAddInType.StdAddInType, Nothing, text, String.Empty), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), columns)
                    End With

                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)
                End If

                If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue) = False Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, CStr(sValue))
                End If

                With txtReproduktion
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With
            End If

        End Sub

        ''' <summary>
        ''' Returns False and appends a German message for each required field that is missing. It
        ''' checks every enabled rule instead of stopping at the first one, and
        ''' Application.Optionen.RequiredFields decides which rules run. Errors is ByRef, so a
        ''' caller passing Nothing receives the list created here.
        ''' </summary>
        Private Function CanStore(ByVal oBeobachtung As clsBeobachtung, Optional ByRef Errors As List(Of String) = Nothing) As Boolean

            CanStore = True
            ' Creating the list up front lets every rule below call Errors.Add without a null
            ' check.
            If Errors Is Nothing Then Errors = New List(Of String)


            If Application.Optionen.RequiredFields.Anzahl = True Then
                ' The count requirement is met if either observation has AnzahlMin; the form's
                ' count boxes are not consulted here.
                If Not Beobachtung.AnzahlMin.HasValue AndAlso Not Beobachtung_Juvenil.AnzahlMin.HasValue Then
                    Errors.Add("Bitte geben Sie eine Anzahl an.") : CanStore = False
                End If
            End If

            If Application.Optionen.RequiredFields.Verhalten = True Then
                ' An empty or "0" selection fails only if the observation has no GUID or its
                ' stored ID differs from the selection. Example: a selection of "0" on a stored
                ' observation whose ID_Verhalten is 0 passes, because Val("0") gives 0 and the IDs
                ' match; the same selection on an observation without a GUID fails.
                If (Werttext(txtVerhalten).Trim = "" OrElse Werttext(txtVerhalten).Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_Verhalten = CInt(Val(Werttext(txtVerhalten)))) Then
                    Errors.Add("Bitte geben Sie ein Verhalten an.") : CanStore = False
                End If
            End If

            If Application.Optionen.RequiredFields.Qualitaet = True Then
                ' This check reads the oBeobachtung parameter and compares GUID_Daten untrimmed,
                ' whereas the Verhalten and Reproduktion checks read the _Beobachtung field and
                ' trim the GUID.
                If (Werttext(txtQualitaet).Trim = "" OrElse Werttext(txtQualitaet).Trim = "0") AndAlso (oBeobachtung.GUID_Daten = "" OrElse Not oBeobachtung.ID_Qualitaet = CInt(Val(Werttext(txtQualitaet).Trim))) Then
                    Errors.Add("Bitte geben Sie eine Qualität an.") : CanStore = False
                End If
            End If

            If Application.Optionen.RequiredFields.Reproduktion = True Then
                ' Same rule as for Verhalten, comparing ID_Reproduktion.
                If (Werttext(txtReproduktion).Trim = "" OrElse Werttext(txtReproduktion).Trim = "0") AndAlso (_Beobachtung.GUID_Daten.Trim = "" OrElse Not _Beobachtung.ID_Reproduktion = CInt(Val(Werttext(txtReproduktion)))) Then
                    Errors.Add("Bitte geben Sie eine Reproduktion an.") : CanStore = False
                End If
            End If


            Return CanStore

        End Function

        ''' <summary>
        ''' Switches the form between the busy cursor and the normal cursor. DoEvents processes
        ''' pending window messages at once, so the cursor change is drawn before the caller goes on
        ''' with its work; other queued events, such as clicks, can also run at that point.
        ''' </summary>
        Public Sub SetWaitCursor(WaitCursorEnabled As Boolean)
            If WaitCursorEnabled = True Then
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
            Else
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                System.Windows.Forms.Application.DoEvents()
            End If
        End Sub

#End Region


    End Class


End Namespace
