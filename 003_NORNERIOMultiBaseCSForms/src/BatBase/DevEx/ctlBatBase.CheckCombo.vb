' Part of the ctlBatBase control that shows one ringing record held in _Beringungen and handles
' its editors and header buttons. ReloadData copies the record's plain values into text editors
' and then calls CheckCombo once per lookup editor. CheckCombo binds that editor to a table from
' the shared ComboBoxDatasets, makes sure the record's key is present in it and then sets the key
' as the value. RefreshButtons switches editors and header buttons between editable and locked,
' from CanEditBeringung, CanEdit and the state of the loaded record. ReloadData and CheckCombo
' read _Beringungen without a Nothing check, so a record must be assigned before either runs.
Imports System.Xml.Schema
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms.BatBase
Imports NORNERIO.MultiBaseCS.Forms.BatBase.DevEx
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports DevExpress.CodeParser
Imports DevExpress.Charts.Model
Imports DevExpress.XtraEditors.Controls
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.GIS.Interfaces
Imports NORNERIO.MultiBaseCS.Forms.BatBase.Dialogs.DevEx

Namespace BatBase.DevEx
Partial Public Class ctlBatBase
  Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


  ''' <summary>
  ''' Sets each editor's read-only state and button state, and enables or disables the group header
  ''' buttons. The derived fields below stay read-only whatever the permissions are, while the rest
  ''' follow CanEditBeringung.
  ''' </summary>
  Private Sub RefreshButtons()
    With Me
      txtGeburtsdatum.IsReadOnly = True
      txtArtDeutsch.IsReadOnly = True
      txtArtWissenschaftlich.IsReadOnly = True
      ' Editable fields unlock only when CanEditBeringung is True, and the lookup buttons below
      ' follow the same flag.
      txtRingnummer.IsReadOnly = Not CanEditBeringung
      txtBeringer.IsReadOnly = Not CanEditBeringung
      txtOrt.IsReadOnly = Not CanEditBeringung
      ' The date editor is locked through its Properties.ReadOnly instead of IsReadOnly like the
      ' other editors.
      txtBeringungsdatum.Properties.ReadOnly = Not CanEditBeringung
      txtArt.IsReadOnly = Not CanEditBeringung
      txtAlter.IsReadOnly = Not CanEditBeringung
      txtBemerkung.IsReadOnly = Not CanEditBeringung
      txtHabitat.IsReadOnly = Not CanEditBeringung
      txtMasse.IsReadOnly = Not CanEditBeringung
      txtQuartier.IsReadOnly = Not CanEditBeringung
      txtReproduktion.IsReadOnly = Not CanEditBeringung
      txtUnterarmlaenge.IsReadOnly = Not CanEditBeringung
      txtLange5Finger.IsReadOnly = Not CanEditBeringung
      txtZustand.IsReadOnly = Not CanEditBeringung
      txtBiotop.IsReadOnly = Not CanEditBeringung
      cboGeschlecht.IsReadOnly = Not CanEditBeringung

      ' Only editors that have a picker button are listed here. Plain value fields such as
      ' txtMasse or txtBemerkung get only the read-only switch above.
      txtRingnummer.IsButtonEnabled = CanEditBeringung
      txtBeringer.IsButtonEnabled = CanEditBeringung
      txtOrt.IsButtonEnabled = CanEditBeringung
      txtArt.IsButtonEnabled = CanEditBeringung
      txtAlter.IsButtonEnabled = CanEditBeringung
      txtHabitat.IsButtonEnabled = CanEditBeringung
      txtQuartier.IsButtonEnabled = CanEditBeringung
      txtReproduktion.IsButtonEnabled = CanEditBeringung
      txtZustand.IsButtonEnabled = CanEditBeringung
      txtBiotop.IsButtonEnabled = CanEditBeringung
      cboGeschlecht.IsButtonEnabled = CanEditBeringung

      txtKarteGesendet.IsReadOnly = Not CanEditBeringung

      ' Both flags start as False, so when no record is loaded both map buttons stay disabled.
      Dim blnHasFlugstrecke As Boolean = False
      Dim blnHasBeringung As Boolean = False
      If _Beringungen IsNot Nothing Then
        ' The flight-path map button is enabled only for a positive length. A length of 0 or less
        ' counts as no flight path.
        blnHasFlugstrecke = _Beringungen.Flugstrecke_Laenge > 0
        blnHasBeringung = _Beringungen.HasBeringung
      End If

      ' Both map buttons sit on grpAllgemein and depend only on the record's data, not on edit
      ' rights.
      Kopfschaltflaechen.Freigeben(grpAllgemein, cKnopf_ShowInMapFlugstrecke, blnHasFlugstrecke)
      Kopfschaltflaechen.Freigeben(grpAllgemein, cKnopf_ShowInMapBeringung, blnHasBeringung)

      ' Adding a resighting needs a non-blank ring number and CanEdit, not CanEditBeringung. For
      ' example, a ring number of "   " trims to "" and keeps the button disabled. The two
      ' conditions are joined with And, so both sides are always evaluated.
      Kopfschaltflaechen.Freigeben(grpWiederfunde, cKnopf_AddWiederfund, Not txtRingnummer.Value.Trim = "" And CanEdit)
      Kopfschaltflaechen.Freigeben(grpWiederfunde, cKnopf_Datenpflege, CanEdit)

    End With

  End Sub

#Region "ComboBoxen befüllen"

  ''' <summary>
  ''' Fills one lookup editor, picked by reference identity with Is, from the current record. A
  ''' control that matches none of the branches is ignored. Each GUID or ID branch follows the same
  ''' order: make sure a table is bound, make sure the record's key is in it, refresh if the editor
  ''' asks for it, and then set Value. Setting Value before the key exists would leave the editor
  ''' with no matching row.
  ''' </summary>
  Private Sub CheckCombo(ByVal Control As Object)
    Dim lstDisplay As New List(Of String)
    If Control Is txtBeringer Then
      Dim KeyValue As String
      Dim objGuid As Guid
      ' A blank observer GUID is replaced by Guid.Empty, formatted with FormatGUID_Std. This way
      ' the key and the row added for it are never an empty string. A value of "  " trims to ""
      ' and takes this path.
      If _Beringungen.Beringung_GUID_Beobachter.Trim = "" Then
        objGuid = System.Guid.Empty
        KeyValue = clsGlobalFunctions.FormatGUID_Std(objGuid.ToString)
      Else
        KeyValue = _Beringungen.Beringung_GUID_Beobachter
      End If

      'Save Datatable
      If txtBeringer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.isObselet(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) Then
        ' A new table is built when the editor has none, or when the shared observer dataset
        ' reports itself obsolete. Because Or does not short-circuit, isObselet is queried even
        ' when DataTable is Nothing.
        lstDisplay.Clear()
        lstDisplay.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
        With txtBeringer
          .Type = DevEx.FilterTextBox.eType.Combo
          .OwnerForm = Me.ParentForm
          ' Binds the editor as a combo owned by the parent form. It uses the standard table for
          ' this dataset type with the module ID, plus the dataset's display and value members,
          ' and shows the single display column in lstDisplay.
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, , cID_Modul), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), lstDisplay)
        End With
      Else
        ' When the bound table is reused, ClearValues is applied to it before the key check below.
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
      End If

      ' Adds the record's key to the table only if it is not already listed. This stops a second
      ' row for the same key on repeated loads and still lets a key missing from the standard list
      ' be displayed.
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, KeyValue) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, KeyValue)
      End If

      ' The refresh happens only when the editor flags it, and always before Value is set, so the
      ' new value is matched against the current rows.
      If txtBeringer.MustRefresh Then txtBeringer.Refresh()
      txtBeringer.Value = KeyValue

    End If

    ' Ringing place follows the same scheme as the observer. A blank GUID becomes the formatted
    ' empty GUID, and the table is rebuilt when the editor has none or when the Beringungsorte
    ' dataset is obsolete.
    If Control Is txtOrt Then
      Dim KeyValue As String
      Dim objGuid As Guid
      If _Beringungen.Beringung_GUID_Ort.Trim = "" Then
        objGuid = System.Guid.Empty
        KeyValue = clsGlobalFunctions.FormatGUID_Std(objGuid.ToString)
      Else
        KeyValue = _Beringungen.Beringung_GUID_Ort
      End If

      'Save datatable
      If txtOrt.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.isObselet(clsComboBoxDatasets.eComboDatasetTyp.Beringungsorte) Then
        lstDisplay.Clear()
        lstDisplay.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beringungsorte))
        With txtOrt
          .Type = DevEx.FilterTextBox.eType.Combo
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beringungsorte, True, , cID_Modul), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beringungsorte), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beringungsorte), lstDisplay)
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beringungsorte)
      End If

      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beringungsorte, KeyValue) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtOrt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beringungsorte, KeyValue)
      End If

      ' The editor refreshes before the key is assigned, as in the observer branch.
      If txtOrt.MustRefresh Then txtOrt.Refresh()

      txtOrt.Value = KeyValue

    End If

    ' The species key is taken as it is, with no empty-GUID substitution. The table is rebuilt
    ' only when the editor has none, because the obsolete flag is not checked for Arten.
    If Control Is txtArt Then
      Dim KeyValue As String = _Beringungen.Beringung_ID_Art
      'Save Datatable
      If txtArt.DataTable Is Nothing Then
        lstDisplay.Clear()
        ' The species combo shows two fixed column names instead of the dataset's DisplayMember.
        lstDisplay.Add("Art_User_Display")
        lstDisplay.Add("Art_Kuerzel_BatBase")
        With txtArt
          .Type = DevEx.FilterTextBox.eType.Combo
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Arten, True, , cID_Modul), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Arten), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Arten), lstDisplay)
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Arten)
      End If

      ' Adds the species key to the table if it is absent, so a species outside the standard list
      ' can still be shown.
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Arten, KeyValue) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Arten, KeyValue)
      End If

      If txtArt.MustRefresh Then txtArt.Refresh()

      txtArt.Value = KeyValue
    End If

    ' Sex uses a fixed list instead of a dataset. It is filled only while the combo is empty, so
    ' repeated calls neither duplicate the entries nor reset their order. IsSorted = False keeps
    ' the order 0 to 3.
    If Control Is cboGeschlecht Then
      If cboGeschlecht.CountItems = 0 Then
        With cboGeschlecht
          .Clear()
          .IsSorted = False
          .AddItem(0, "- keine Auswahl -")
          .AddItem(1, "männlich")
          .AddItem(2, "weiblich")
          .AddItem(3, "unbekannt")
        End With
      End If
      ' The value is set only when Beringung_Data exists. Otherwise the combo keeps its previous
      ' selection.
      If _Beringungen.Beringung_Data IsNot Nothing Then
        'hier auf Funde differenzieren
        cboGeschlecht.Value = CStr(CInt(_Beringungen.Beringung_Data.Zusatz.Geschlecht))
      End If
    End If

    ' Age class and the branches below read Beringung_Data directly, so they need it to be
    ' non-Nothing. Their tables are rebuilt only when the editor has none.
    If Control Is txtAlter Then
      Dim KeyValue As String = _Beringungen.Beringung_Data.ID_Alter
      'Save Datatable
      If txtAlter.DataTable Is Nothing Then
        lstDisplay.Clear()
        lstDisplay.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Altersklassen))
        With txtAlter
          .Type = DevEx.FilterTextBox.eType.Combo
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Altersklassen, True, , cID_Modul), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Altersklassen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Altersklassen), lstDisplay)
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Altersklassen)
      End If

      ' Adds the record's age-class ID to the table when it is absent, before the editor's value
      ' is set.
      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Altersklassen, KeyValue) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Altersklassen, KeyValue)
      End If

      If txtAlter.MustRefresh Then txtAlter.Refresh()

      txtAlter.Value = KeyValue
    End If

    ' Reproduction stage is bound from ID_Reproduktion against the Reproduktionsstadien dataset.
    If Control Is txtReproduktion Then
      Dim KeyValue As String = _Beringungen.Beringung_Data.ID_Reproduktion
      'Save Datatable
      If txtReproduktion.DataTable Is Nothing Then
        lstDisplay.Clear()
        lstDisplay.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktionsstadien))
        With txtReproduktion
          .Type = DevEx.FilterTextBox.eType.Combo
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Reproduktionsstadien, True, , cID_Modul), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktionsstadien), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktionsstadien), lstDisplay)
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktionsstadien)
      End If

      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktionsstadien, KeyValue) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktionsstadien, KeyValue)
      End If

      If txtReproduktion.MustRefresh Then txtReproduktion.Refresh()

      txtReproduktion.Value = KeyValue
    End If

    ' Roost type is bound from ID_Quartiertyp against the Quartiertypen dataset.
    If Control Is txtQuartier Then
      Dim KeyValue As String = _Beringungen.Beringung_Data.ID_Quartiertyp
      'Save Datatable
      If txtQuartier.DataTable Is Nothing Then
        lstDisplay.Clear()
        lstDisplay.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertypen))
        With txtQuartier
          .Type = DevEx.FilterTextBox.eType.Combo
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quartiertypen, True, , cID_Modul), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertypen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertypen), lstDisplay)
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertypen)
      End If

      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertypen, KeyValue) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertypen, KeyValue)
      End If

      If txtQuartier.MustRefresh Then txtQuartier.Refresh()

      txtQuartier.Value = KeyValue
    End If

    ' Habitat is bound from ID_Habitat against the Habitate dataset.
    If Control Is txtHabitat Then
      Dim KeyValue As String = _Beringungen.Beringung_Data.ID_Habitat
      'Save Datatable
      If txtHabitat.DataTable Is Nothing Then
        lstDisplay.Clear()
        lstDisplay.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Habitate))
        With txtHabitat
          .Type = DevEx.FilterTextBox.eType.Combo
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Habitate, True, , cID_Modul), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Habitate), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Habitate), lstDisplay)
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Habitate)
      End If

      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Habitate, KeyValue) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtHabitat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Habitate, KeyValue)
      End If

      If txtHabitat.MustRefresh Then txtHabitat.Refresh()

      txtHabitat.Value = KeyValue
    End If

    ' The biotope key comes from Beringung_Data.Zusatz. Like observer and place, its table is also
    ' rebuilt when the Biotope dataset is obsolete.
    If Control Is txtBiotop Then
      Dim KeyValue As String = _Beringungen.Beringung_Data.Zusatz.ID_Biotop
      'Save Datatable
      If txtBiotop.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.isObselet(clsComboBoxDatasets.eComboDatasetTyp.Biotope) Then
        lstDisplay.Clear()
        lstDisplay.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Biotope))
        With txtBiotop
          .Type = DevEx.FilterTextBox.eType.Combo
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Biotope, True, , cID_Modul), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Biotope), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Biotope), lstDisplay)
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotope)
      End If

      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotope, KeyValue) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotope, KeyValue)
      End If

      If txtBiotop.MustRefresh Then txtBiotop.Refresh()

      txtBiotop.Value = KeyValue
    End If

    ' The txtZustand editor is bound to the record's ID_Verhalten, using the Verhaltensformen
    ' dataset.
    If Control Is txtZustand Then
      Dim KeyValue As String = _Beringungen.Beringung_Data.ID_Verhalten
      'Save Datatable
      If txtZustand.DataTable Is Nothing Then
        lstDisplay.Clear()
        lstDisplay.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhaltensformen))
        With txtZustand
          .Type = DevEx.FilterTextBox.eType.Combo
          .OwnerForm = Me.ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verhaltensformen, True, , cID_Modul), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhaltensformen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verhaltensformen), lstDisplay)
        End With
      Else
        _App.NetObjects.ComboBoxDatasets.ClearValues(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhaltensformen)
      End If

      If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhaltensformen, KeyValue) Then
        _App.NetObjects.ComboBoxDatasets.AddValue(txtZustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhaltensformen, KeyValue)
      End If

      If txtZustand.MustRefresh Then txtZustand.Refresh()

      txtZustand.Value = KeyValue
    End If

  End Sub

#End Region

  ''' <summary>
  ''' Refreshes only the shared Beringungsorte dataset. txtOrt keeps its current table until
  ''' CheckCombo(txtOrt) runs again, for example through RefreshCombo_Beringungsorte.
  ''' </summary>
  Public Sub ReLoadCombo_Beringungsorte()
    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beringungsorte)
  End Sub

  ''' <summary>
  ''' Closes the dropdowns of the nine dataset-backed lookup editors. cboGeschlecht is not included.
  ''' </summary>
  Public Sub CloseCombos()

    txtAlter.ClosePopup(False)
    txtArt.ClosePopup(False)
    txtBeringer.ClosePopup(False)
    txtBiotop.ClosePopup(False)
    txtHabitat.ClosePopup(False)
    txtOrt.ClosePopup(False)
    txtQuartier.ClosePopup(False)
    txtReproduktion.ClosePopup(False)
    txtZustand.ClosePopup(False)

  End Sub

  ''' <summary>
  ''' Closes all open dropdowns first and then rebinds the place editor. CheckCombo may replace
  ''' txtOrt's table and sets its value again from _Beringungen.
  ''' </summary>
  Public Sub RefreshCombo_Beringungsorte()

    CloseCombos()
    CheckCombo(txtOrt)

  End Sub

  ''' <summary>
  ''' Loads the current record into every editor. With ReloadCombos = True, all shared datasets are
  ''' refreshed first, and each lookup editor's table is dropped so the CheckCombo calls below
  ''' rebuild it.
  ''' </summary>
  Private Sub ReloadData(Optional ReloadCombos As Boolean = False)


    If ReloadCombos = True Then
      _App.NetObjects.ComboBoxDatasets.Refresh()
      ' Nur die Datatable entfernen; Beim OnGetEditorData wird die gewünschte Value zurückgeliefert und das Control neu gebunden
      txtArt.DataTable = Nothing
      txtReproduktion.DataTable = Nothing
      txtQuartier.DataTable = Nothing
      txtAlter.DataTable = Nothing
      txtBeringer.DataTable = Nothing
      txtHabitat.DataTable = Nothing
      txtOrt.DataTable = Nothing
      txtZustand.DataTable = Nothing
      txtBiotop.DataTable = Nothing
    End If

    With _Beringungen

      txtRingnummer.Value = .Ringnummer
      ' The date is cleared first, so a record without a date does not keep the previous record's
      ' date.
      txtBeringungsdatum.EditValue = Nothing
      If .Beringung_Data.Datum.HasValue Then txtBeringungsdatum.EditValue = .Beringung_Data.Datum.Value
      ' Missing measurements are shown as "" through NZ instead of failing on a null value.
      txtMasse.Value = clsGlobalFunctions.NZ(.Beringung_Data.Masse, "")
      txtUnterarmlaenge.Value = clsGlobalFunctions.NZ(.Beringung_Data.LenUnterarm, "")
      txtLange5Finger.Value = clsGlobalFunctions.NZ(.Beringung_Data.Len5Finger, "")
      txtBemerkung.Value = .Beringung_Data.Bemerkung

      ' The lookup editors are filled only after the plain fields, each through CheckCombo with
      ' its own key.
      CheckCombo(txtBeringer)
      CheckCombo(txtOrt)

      CheckCombo(txtArt)
      CheckCombo(cboGeschlecht)
      CheckCombo(txtAlter)
      CheckCombo(txtReproduktion)
      CheckCombo(txtQuartier)
      CheckCombo(txtHabitat)
      CheckCombo(txtBiotop)
      CheckCombo(txtZustand)

      ' The notification flag is shown as the string "1" when set and "2" when not.
      If (.Beringung_Data.Zusatz.Flag_Benachrichtigt) Then
        txtKarteGesendet.Value = CStr(1)
      Else
        txtKarteGesendet.Value = CStr(2)
      End If

      ' The old ring numbers replace the previous list. Sorted is set after the items are added,
      ' and the list is then shown in sorted order.
      lstAlteRingnummern.Items.Clear()
      For Each AlteRingnummer As String In .AlteRingnummern
        lstAlteRingnummern.Items.Add(AlteRingnummer)
      Next
      lstAlteRingnummern.Sorted = True

    End With

    ' ResetData is called only after every editor has been filled from the record.
    _Beringungen.ResetData()

    ' The extra data and the data grid are loaded after the main record's editors.
    ReloadData_Zusatz()
    FillDataGrid(False)

  End Sub

End Class
End Namespace
