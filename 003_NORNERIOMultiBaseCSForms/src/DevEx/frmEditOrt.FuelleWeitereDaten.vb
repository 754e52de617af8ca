Imports System.Data.Common
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraLayout

Namespace DevEx
Partial Public Class frmEditOrt
  Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Private Varibles"


#End Region


#Region "Fill ComboBoxes"

#Region "Gewässer"

  ''' <summary>
  ''' Fills the water body field and selects sValue. It reloads the list when the field has no table
  ''' yet or when IsUpdated reports a change since the Ticks this field last stored. Only this
  ''' routine and FuelleBearbeiter check Ticks, and only this field is a search box rather than a
  ''' combo box.
  ''' </summary>
  Private Sub FuelleGewaesser(sValue As String)

    ' Holds only the display column, so the field filters on the shown text alone.
    Dim SelectFields As New List(Of String)


    'If the combobox does not yet have a datasource, then fill in the data
    ' Füllen der Daten, auch wenn Combobox bereits Daten hat, ist normalerweise kein Problem. Aber bei großen Datenmengen (über 100 einträge) dauert es zu lange, deshalb nur, wenn es nötig ist.
    If txtGewaesser.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Gewaesser, txtGewaesser.Ticks) Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gewaesser))

      With txtGewaesser
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.SearchTextBox
        ' ParentForm is Nothing unless this form is hosted inside another form, so OwnerForm can
        ' be Nothing.
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gewaesser, True),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gewaesser),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gewaesser), SelectFields)

      End With
    Else
      ' Füllen der Eigenschaften, die nicht in der Datentabelle gespeichert sind, die aber beim Update hinzukommen können
      _App.NetObjects.ComboBoxDatasets.ClearValues(txtGewaesser.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gewaesser)
    End If

    'Die Werte aus der Datenbank müssen ggf. noch hinzugefügt werden (aus unterschiedlichen Gründen)
    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGewaesser.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gewaesser, sValue) = False Then
      ' Adding the value before Value is assigned lets the selection find a row even when the
      ' stored value is missing from the lookup. An empty sValue is not replaced here, so an empty
      ' entry can be added.
      _App.NetObjects.ComboBoxDatasets.AddValue(txtGewaesser.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gewaesser, sValue)
    End If


    ' Here Refresh runs before Value is set, while most combo box routines set Value first; keep
    ' each order when editing, since what Refresh does to the selection is not visible here.
    If txtGewaesser.MustRefresh Then txtGewaesser.Refresh()
    txtGewaesser.Value = sValue
    ' Storing the dataset's Ticks after loading makes the next call's IsUpdated compare against
    ' the version this field now shows.
    txtGewaesser.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Gewaesser)


  End Sub

#End Region

#Region "Gewässertyp"

  ''' <summary>
  ''' Fills the water type field. The list is loaded only once per field, and later updates to the
  ''' shared dataset are not picked up because no Ticks are stored or checked. The same holds for
  ''' the box type, landscape type, catchment, natural region, site status, beaver territory and
  ''' plant community routines.
  ''' </summary>
  Private Sub FuelleGewaessertyp(sValue As String)


    Dim SelectFields As New List(Of String)

    'If the combobox does not yet have a datasource, then fill in the data
    ' Füllen der Daten, auch wenn Combobox bereits Daten hat, ist normalerweise kein Problem. Aber bei großen Datenmengen (über 100 einträge) dauert es zu lange, deshalb nur, wenn es nötig ist.
    If txtGewaessertyp.DataTable Is Nothing Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gewaessertyp))

      With txtGewaessertyp
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gewaessertyp, True),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gewaessertyp),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gewaessertyp), SelectFields)

      End With
    Else
      ' Füllen der Eigenschaften, die nicht in der Datentabelle gespeichert sind, die aber beim Update hinzukommen können
      _App.NetObjects.ComboBoxDatasets.ClearValues(txtGewaessertyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gewaessertyp)
    End If

    'Die Werte aus der Datenbank müssen ggf. noch hinzugefügt werden (aus unterschiedlichen Gründen)
    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGewaessertyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gewaessertyp, sValue) = False Then
      _App.NetObjects.ComboBoxDatasets.AddValue(txtGewaessertyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gewaessertyp, sValue)
    End If


    ' Value is set only after the missing-value check above, so the stored value always has a row
    ' to select.
    txtGewaessertyp.Value = sValue
    If txtGewaessertyp.MustRefresh Then txtGewaessertyp.Refresh()

  End Sub

#End Region


#Region "Kastentyp"
  ''' <summary>
  ''' Fills the box type field; loads once per field, then clears and re-adds the stored value on
  ''' later calls.
  ''' </summary>
  Private Sub FuelleKastentyp(sValue As String)


    Dim SelectFields As New List(Of String)

    'If the combobox does not yet have a datasource, then fill in the data
    ' Füllen der Daten, auch wenn Combobox bereits Daten hat, ist normalerweise kein Problem. Aber bei großen Datenmengen (über 100 einträge) dauert es zu lange, deshalb nur, wenn es nötig ist.
    If txtKastentyp.DataTable Is Nothing Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Kastentyp))

      With txtKastentyp
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Kastentyp, True),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Kastentyp),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Kastentyp), SelectFields)

      End With

    Else
      ' Füllen der Eigenschaften, die nicht in der Datentabelle gespeichert sind, die aber beim Update hinzukommen können
      _App.NetObjects.ComboBoxDatasets.ClearValues(txtKastentyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Kastentyp)
    End If

    'Die Werte aus der Datenbank müssen ggf. noch hinzugefügt werden (aus unterschiedlichen Gründen)
    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtKastentyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Kastentyp, sValue) = False Then
      _App.NetObjects.ComboBoxDatasets.AddValue(txtKastentyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Kastentyp, sValue)
    End If

    txtKastentyp.Value = sValue
    If txtKastentyp.MustRefresh Then txtKastentyp.Refresh()


  End Sub

#End Region

#Region "Landschaftstyp"
  ''' <summary>
  ''' Fills the landscape type field; loads once per field, then clears and re-adds the stored value
  ''' on later calls.
  ''' </summary>
  Private Sub FuelleLandschaftstyp(sValue As String)


    Dim SelectFields As New List(Of String)

    'If the combobox does not yet have a datasource, then fill in the data
    ' Füllen der Daten, auch wenn Combobox bereits Daten hat, ist normalerweise kein Problem. Aber bei großen Datenmengen (über 100 einträge) dauert es zu lange, deshalb nur, wenn es nötig ist.
    If txtLandschaftstyp.DataTable Is Nothing Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp))

      With txtLandschaftstyp
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp, True),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp), SelectFields)

      End With
    Else
      ' Füllen der Eigenschaften, die nicht in der Datentabelle gespeichert sind, die aber beim Update hinzukommen können
      _App.NetObjects.ComboBoxDatasets.ClearValues(txtLandschaftstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp)
    End If

    'Die Werte aus der Datenbank müssen ggf. noch hinzugefügt werden (aus unterschiedlichen Gründen)
    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtLandschaftstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp, sValue) = False Then
      _App.NetObjects.ComboBoxDatasets.AddValue(txtLandschaftstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp, sValue)
    End If

    txtLandschaftstyp.Value = sValue
    If txtLandschaftstyp.MustRefresh Then txtLandschaftstyp.Refresh()

  End Sub

#End Region

#Region "Einzugsgebiet"
  ''' <summary>
  ''' Fills the catchment area field; loads once per field, then clears and re-adds the stored value
  ''' on later calls.
  ''' </summary>
  Private Sub FuelleEinzugsgebiet(sValue As String)


    Dim SelectFields As New List(Of String)

    'If the combobox does not yet have a datasource, then fill in the data
    ' Füllen der Daten, auch wenn Combobox bereits Daten hat, ist normalerweise kein Problem. Aber bei großen Datenmengen (über 100 einträge) dauert es zu lange, deshalb nur, wenn es nötig ist.
    If txtEinzugsgebiet.DataTable Is Nothing Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einzugsgebiet))

      With txtEinzugsgebiet
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Einzugsgebiet, True),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einzugsgebiet),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einzugsgebiet), SelectFields)

      End With

    Else
      ' Füllen der Eigenschaften, die nicht in der Datentabelle gespeichert sind, die aber beim Update hinzukommen können
      _App.NetObjects.ComboBoxDatasets.ClearValues(txtEinzugsgebiet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einzugsgebiet)
    End If

    'Die Werte aus der Datenbank müssen ggf. noch hinzugefügt werden (aus unterschiedlichen Gründen)
    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinzugsgebiet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einzugsgebiet, sValue) = False Then
      _App.NetObjects.ComboBoxDatasets.AddValue(txtEinzugsgebiet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einzugsgebiet, sValue)
    End If

    txtEinzugsgebiet.Value = sValue
    If txtEinzugsgebiet.MustRefresh Then txtEinzugsgebiet.Refresh()

  End Sub

#End Region

#Region "Naturraum"
  ''' <summary>
  ''' Fills the natural region field; loads once per field, then clears and re-adds the stored value
  ''' on later calls.
  ''' </summary>
  Private Sub FuelleNaturraum(sValue As String)


    Dim SelectFields As New List(Of String)

    'If the combobox does not yet have a datasource, then fill in the data
    ' Füllen der Daten, auch wenn Combobox bereits Daten hat, ist normalerweise kein Problem. Aber bei großen Datenmengen (über 100 einträge) dauert es zu lange, deshalb nur, wenn es nötig ist.
    If txtNaturraum.DataTable Is Nothing Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Naturraum))

      With txtNaturraum
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Naturraum, True),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Naturraum),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Naturraum), SelectFields)

      End With
    Else
      ' Füllen der Eigenschaften, die nicht in der Datentabelle gespeichert sind, die aber beim Update hinzukommen können
      _App.NetObjects.ComboBoxDatasets.ClearValues(txtNaturraum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Naturraum)
    End If

    'Die Werte aus der Datenbank müssen ggf. noch hinzugefügt werden (aus unterschiedlichen Gründen)
    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNaturraum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Naturraum, sValue) = False Then
      _App.NetObjects.ComboBoxDatasets.AddValue(txtNaturraum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Naturraum, sValue)
    End If

    txtNaturraum.Value = sValue
    If txtNaturraum.MustRefresh Then txtNaturraum.Refresh()


  End Sub

#End Region

#Region "Ortsstatus"
  ''' <summary>
  ''' Fills the site status field; loads once per field, then clears and re-adds the stored value on
  ''' later calls.
  ''' </summary>
  Private Sub FuelleOrtsstatus(sValue As String)


    Dim SelectFields As New List(Of String)

    'If the combobox does not yet have a datasource, then fill in the data
    ' Füllen der Daten, auch wenn Combobox bereits Daten hat, ist normalerweise kein Problem. Aber bei großen Datenmengen (über 100 einträge) dauert es zu lange, deshalb nur, wenn es nötig ist.
    If txtOrtsstatus.DataTable Is Nothing Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortsstatus))

      With txtOrtsstatus
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ortsstatus, True),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortsstatus),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ortsstatus), SelectFields)

      End With
    Else
      ' Füllen der Eigenschaften, die nicht in der Datentabelle gespeichert sind, die aber beim Update hinzukommen können
      _App.NetObjects.ComboBoxDatasets.ClearValues(txtOrtsstatus.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Ortsstatus)
    End If

    'Die Werte aus der Datenbank müssen ggf. noch hinzugefügt werden (aus unterschiedlichen Gründen)
    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtOrtsstatus.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Ortsstatus, sValue) = False Then
      _App.NetObjects.ComboBoxDatasets.AddValue(txtOrtsstatus.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Ortsstatus, sValue)
    End If

    txtOrtsstatus.Value = sValue
    If txtOrtsstatus.MustRefresh Then txtOrtsstatus.Refresh()

  End Sub

#End Region

#Region "Biberrevierdetail"
  ''' <summary>
  ''' Fills the beaver territory field; loads once per field, then clears and re-adds the stored
  ''' value on later calls.
  ''' </summary>
  Private Sub FuelleBiberrevierdetail(sValue As String)


    Dim SelectFields As New List(Of String)

    'If the combobox does not yet have a datasource, then fill in the data
    ' Füllen der Daten, auch wenn Combobox bereits Daten hat, ist normalerweise kein Problem. Aber bei großen Datenmengen (über 100 einträge) dauert es zu lange, deshalb nur, wenn es nötig ist.
    If txtBiberrevierdetail.DataTable Is Nothing Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BiberrevierDetail))

      With txtBiberrevierdetail
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BiberrevierDetail, True),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BiberrevierDetail),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BiberrevierDetail), SelectFields)

      End With

    Else
      ' Füllen der Eigenschaften, die nicht in der Datentabelle gespeichert sind, die aber beim Update hinzukommen können
      _App.NetObjects.ComboBoxDatasets.ClearValues(txtBiberrevierdetail.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BiberrevierDetail)
    End If

    'Die Werte aus der Datenbank müssen ggf. noch hinzugefügt werden (aus unterschiedlichen Gründen)
    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiberrevierdetail.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BiberrevierDetail, sValue) = False Then
      _App.NetObjects.ComboBoxDatasets.AddValue(txtBiberrevierdetail.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BiberrevierDetail, sValue)
    End If

    txtBiberrevierdetail.Value = sValue

    If txtBiberrevierdetail.MustRefresh Then txtBiberrevierdetail.Refresh()

  End Sub
#End Region

#Region "Synchronisationsstatus"
  ''' <summary>
  ''' Fills the sync status field. Unlike most routines it calls neither ClearValues nor AddValue,
  ''' so the stored value is selected only if it already exists in the table. StdDataTable is called
  ''' with False here, where most routines pass True.
  ''' </summary>
  Private Sub FuelleSynchronisation(sValue As String)


    Dim SelectFields As New List(Of String)

    ' In VB, Nothing = "" is True, so both Nothing and an empty string become 0. The Integer 0 is
    ' then converted implicitly to the string "0".
    If sValue = "" Then sValue = 0


    'If the combobox does not yet have a datasource, then fill in the data
    ' Füllen der Daten, auch wenn Combobox bereits Daten hat, ist normalerweise kein Problem. Aber bei großen Datenmengen (über 100 einträge) dauert es zu lange, deshalb nur, wenn es nötig ist.
    If txtSynchronisation.DataTable Is Nothing Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))

      With txtSynchronisation
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation, False),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), SelectFields)

      End With

    End If


    ' Refresh runs before Value is set in this routine.
    If txtSynchronisation.MustRefresh Then txtSynchronisation.Refresh()
    txtSynchronisation.Value = sValue


  End Sub
#End Region

#Region "Schutzwürdigkeit"
  ''' <summary>
  ''' Fills the protection value field. It follows the same pattern as FuelleSynchronisation: the
  ''' list loads once, StdDataTable gets False, and no missing value is added.
  ''' </summary>
  Private Sub FuelleSchutzwuerdigkeit(sValue As String)


    Dim SelectFields As New List(Of String)

    ' Both Nothing and an empty string become the string "0", as in FuelleSynchronisation.
    If sValue = "" Then sValue = 0


    ' Loaded only once per field; later dataset updates are not picked up.
    If txtSchutzwuerdigkeit.DataTable Is Nothing Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Schutzwuerdigkeit))

      With txtSchutzwuerdigkeit
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Schutzwuerdigkeit, False),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Schutzwuerdigkeit),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Schutzwuerdigkeit), SelectFields)
      End With
    End If

    If txtSchutzwuerdigkeit.MustRefresh Then txtSchutzwuerdigkeit.Refresh()
    txtSchutzwuerdigkeit.Value = sValue

  End Sub
#End Region

#Region "Bearbeiter"
  ''' <summary>
  ''' Fills the editor field. It reloads on dataset updates via Ticks, like FuelleGewaesser.
  ''' </summary>
  Private Sub FuelleBearbeiter(ByVal sValue As String)
    Dim SelectFields As New List(Of String)

    ' Calling Trim throws if sValue is Nothing, so callers must pass a string. A blank or
    ' whitespace-only value becomes Guid.Empty.ToString, the 36-character hyphenated form, before
    ' the lookup.
    If sValue.Trim = "" Then
      sValue = Guid.Empty.ToString
    End If

    'If the combobox does not yet have a datasource, then fill in the data
    ' Füllen der Daten, auch wenn Combobox bereits Daten hat, ist normalerweise kein Problem. Aber bei großen Datenmengen (über 100 einträge) dauert es zu lange, deshalb nur, wenn es nötig ist.
    If txtBearbeiter.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Bearbeiter, txtBearbeiter.Ticks) Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Bearbeiter))

      With txtBearbeiter
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Bearbeiter, True),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Bearbeiter),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Bearbeiter), SelectFields)

      End With
    Else
      ' Füllen der Eigenschaften, die nicht in der Datentabelle gespeichert sind, die aber beim Update hinzukommen können
      _App.NetObjects.ComboBoxDatasets.ClearValues(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Bearbeiter)
    End If

    'Die Werte aus der Datenbank müssen ggf. noch hinzugefügt werden (aus unterschiedlichen Gründen)
    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Bearbeiter, sValue) = False Then
      ' If the blank value was replaced above, the Guid.Empty string is added here when the lookup
      ' does not contain it.
      _App.NetObjects.ComboBoxDatasets.AddValue(txtBearbeiter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Bearbeiter, sValue)
    End If

    txtBearbeiter.Value = sValue
    If txtBearbeiter.MustRefresh Then txtBearbeiter.Refresh()

    ' Ticks are stored after the value is selected, so the next call compares against this
    ' version.
    txtBearbeiter.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Bearbeiter)
  End Sub
#End Region

#Region "Pflanzengesellschaft"

  ''' <summary>
  ''' Fills the plant community field; the list loads once per field.
  ''' </summary>
  Private Sub FuellePflanzengesellschaft(sValue As String)


    Dim SelectFields As New List(Of String)

    ' Calling Trim throws if sValue is Nothing. A blank value becomes "0" before the lookup, so
    ' "0" is added below when it is absent.
    If sValue.Trim = "" Then
      sValue = "0"
    End If

    'If the combobox does not yet have a datasource, then fill in the data
    If txtPflanzengesellschaft.DataTable Is Nothing Then

      SelectFields.Clear()
      SelectFields.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Pflanzengesellschaft))

      With txtPflanzengesellschaft
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.ComboBox
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Pflanzengesellschaft, True),
                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Pflanzengesellschaft),
                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Pflanzengesellschaft), SelectFields)

      End With
    Else
      ' Runs only when the table was already loaded by an earlier call, before the stored value is
      ' checked and added.
      _App.NetObjects.ComboBoxDatasets.ClearValues(txtPflanzengesellschaft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Pflanzengesellschaft)

    End If

    'Die Werte aus der Datenbank müssen ggf. noch hinzugefügt werden (aus unterschiedlichen Gründen)
    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtPflanzengesellschaft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Pflanzengesellschaft, sValue) = False Then
      _App.NetObjects.ComboBoxDatasets.AddValue(txtPflanzengesellschaft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Pflanzengesellschaft, sValue)
    End If

    txtPflanzengesellschaft.Value = sValue
    If txtPflanzengesellschaft.MustRefresh Then txtPflanzengesellschaft.Refresh()


  End Sub
#End Region


#End Region

End Class


End Namespace
