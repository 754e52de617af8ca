' A user control that shows and edits the extra attributes of one clsOrt record and persists them.
' These attributes are the box number, Gewaesser text, supervisor, landscape, water and box types,
' the FFH IDs and the period flags, plus the record's list of Ortstypen and its read-only shape
' data. Setting Application builds the page bar through InitControl, and GUID_Ort or Ort selects
' the record. RefreshData then copies the record into fields and controls, binds both grids and
' sets edit state through RefreshButtons. Any edit event sets _Has_Changes. Store writes the field
' values back only when that flag is set, then saves the Ortstypen mapping if the local table no
' longer matches the record. The add, delete and clear buttons change only the local Ortstypen
' table until Store is called.
Imports System.Windows.Forms
Imports GMap.NET.WindowsForms
Imports System.Text
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class Gebiete_Data

    'Constants
    Const cRegistryName = "UserControls.Gebiete_Data"

    ''' <summary>
    ''' Makes InitControl run only once, so the page bar items are not added again by later
    ''' Application assignments or reloads.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _App As clsApplication = Nothing
    Private _Ort As clsOrt = Nothing
    Private _Func As New clsFunctions
    Private _GUID_Ort As String = ""
    ''' <summary>
    ''' Dirty flag set by every edit handler and cleared at the end of ReadFromDatabase and after a
    ''' successful store; Store_Zusatzdata writes nothing while it is False.
    ''' </summary>
    Private _Has_Changes As Boolean = False
    ''' <summary>
    ''' First table of Ort.OrtsTypen; the Ortstypen buttons edit its rows, and Store_Data_Tables
    ''' compares its IDs with the record's mapping.
    ''' </summary>
    Private _DataTable_OrtsTypen As DataTable = Nothing
    Private _DataTable_ShapeData As DataTable = Nothing
    Private _KastenNummer As String = ""
    Private _Gewaesser As String = ""
    Private _GUID_Betreuer As String = ""
    Private _ID_Landschaftstyp As Integer = 0
    Private _ID_Gewaessertyp As Integer = 0
    Private _ID_Kastentyp As Integer = 0
    Private _ID_Ort_FFH_BFN As String = ""
    Private _ID_Art_FFH_BFN As Integer = 0
    ''' <summary>
    ''' The FFH period flags start as True and are replaced by the record's values in
    ''' ReadFromDatabase.
    ''' </summary>
    Private _Flag_FFHZeitraum_3 As Boolean = True
    Private _Flag_FFHZeitraum_4 As Boolean = True
    Private _Flag_FFHZeitraum_5 As Boolean = True
    Private _Flag_FFHZeitraum_6 As Boolean = True

#Region "Properties"

  ''' <summary>
  ''' Editing is denied whenever the file database is not editable; with no cached Ort the user's
  ''' eEditOrt right decides, otherwise Ort.CanEdit("").
  ''' </summary>
  Private ReadOnly Property CanEdit() As Boolean
    Get
      If _App.CanEditFileDataBase = False Then Return False
      If _Ort Is Nothing Then Return _App.User.HasRights(clsEnums.eUserRights.eEditOrt) Else Return _Ort.CanEdit("")
    End Get
  End Property

  ''' <summary>
  ''' Same gate as CanEdit, except that it returns False instead of checking user rights when no Ort
  ''' is cached.
  ''' </summary>
  Private ReadOnly Property CanEditFFHArt() As Boolean
    Get
      If _App.CanEditFileDataBase = False Then Return False
      If _Ort Is Nothing Then Return False
      Return _Ort.CanEdit("")
    End Get
  End Property

  ''' <summary>
  ''' Drops the cached Ort so the next Ort access builds one for the current GUID. InitControl exits
  ''' early if there is no OLEDB connection or the control is already initialised.
  ''' </summary>
  Public Property Application() As clsApplication
    Set(ByVal Value As clsApplication)
      _App = Value
      KryptonManager = _App.System.KryptonManager
      _Ort = Nothing
      InitControl()
    End Set
    Get
      Return _App
    End Get
  End Property

  ''' <summary>
  ''' The getter builds a clsOrt lazily and rebuilds it whenever the cached record's GUID differs
  ''' from _GUID_Ort under GUID_Equal. A new GUID_Ort therefore takes effect on the next access.
  ''' </summary>
  Public Property Ort() As clsOrt
    Get
      If _Ort Is Nothing Then
        _Ort = New clsOrt(_App, _GUID_Ort)
      ElseIf BaseClasses.clsGlobalFunctions.GUID_Equal(_Ort.GUID_Ort, _GUID_Ort) = False Then
        _Ort = New clsOrt(_App, _GUID_Ort)
      End If
      Return _Ort
    End Get
    Set(ByVal Value As clsOrt)
      If Value Is Nothing Then Exit Property
      _Ort = Value
      _App = _Ort.Application
      _GUID_Ort = _Ort.GUID_Ort
    End Set
  End Property

  Public Property GUID_Ort() As String
    Get
      Return _GUID_Ort
    End Get
    Set(ByVal Value As String)
      ' Value must not be Nothing because Trim is called on it; the cached record is discarded so
      ' Ort reloads for the new GUID.
      _GUID_Ort = Value.Trim
      _Ort = Nothing
    End Set
  End Property

  ''' <summary>
  ''' Distinct ID_Ortstyp values of the local table in row order; for example, rows with 3, 5 and 3
  ''' give the list 3, 5. The list is rebuilt on every read.
  ''' </summary>
  Private ReadOnly Property ID_Mapping_Ortstyp() As List(Of Integer)
    Get
      Dim ListResult As New List(Of Integer)
      For Each Row As DataRow In _DataTable_OrtsTypen.Rows
        If ListResult.Contains(Row("ID_Ortstyp")) = False Then ListResult.Add(Row("ID_Ortstyp"))
      Next
      Return ListResult
    End Get
  End Property

#End Region

#Region "Methods"

  Public Sub RefreshData()
    ReadFromDatabase()
  End Sub

  ''' <summary>
  ''' Refers to _Ort directly, so a record must already be cached, as it is after ReadFromDatabase.
  ''' Buttons and fields unlock only when editing is allowed and the record has a non-blank GUID.
  ''' </summary>
  Public Sub RefreshButtons()
    Dim CanEdit As Boolean
    CanEdit = Me.CanEdit()
    cmdAdd_Ortstyp.Enabled = IIf(CanEdit = True And _Ort.GUID_Ort.Trim <> "", ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False)
    cmdDelete_Ortstyp.Enabled = IIf(CanEdit = True And _Ort.GUID_Ort.Trim <> "", ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False)
    cmdClear_Ortstyp.Enabled = IIf(CanEdit = True And _Ort.GUID_Ort.Trim <> "", ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False)

    cboGewaessertyp.IsReadOnly = _Ort.GUID_Ort.Trim = "" Or CanEdit = False
    cboBetreuer.IsReadOnly = _Ort.GUID_Ort.Trim = "" Or CanEdit = False
    cboLandschaftstyp.IsReadOnly = _Ort.GUID_Ort.Trim = "" Or CanEdit = False
    cboKastentyp.IsReadOnly = _Ort.GUID_Ort.Trim = "" Or CanEdit = False
    txtKastennummer.IsReadOnly = _Ort.GUID_Ort.Trim = "" Or CanEdit = False
    txtGewaesser.IsReadOnly = _Ort.GUID_Ort.Trim = "" Or CanEdit = False
    ' The FFH ID fields additionally require IsFFHUG to be true for this record.
    txtIDOrtFFHBFN.IsReadOnly = _Ort.GUID_Ort.Trim = "" Or CanEdit = False Or _Func.IsFFHUG(_GUID_Ort, _App) = False
    cboIDArtFFHBFN.IsReadOnly = _Ort.GUID_Ort.Trim = "" Or CanEdit = False Or _Func.IsFFHUG(_GUID_Ort, _App) = False

    ' Despite its name this holds the Enabled state of the period checkboxes. It is True only for
    ' an IsFFHUG or IsFFHTG record that is editable and has a GUID; otherwise it keeps its default
    ' False.
    Dim FFHTabsReadOnly As Boolean
    If _Func.IsFFHUG(_GUID_Ort, _App) Then
      FFHTabsReadOnly = Not (_Ort.GUID_Ort.Trim = "" Or CanEdit = False)
    ElseIf _Func.IsFFHTG(_GUID_Ort, _App) Then
      FFHTabsReadOnly = Not (_Ort.GUID_Ort.Trim = "" Or CanEdit = False)
    End If

    chkFFHZeitraum3.Enabled = FFHTabsReadOnly
    chkFFHZeitraum4.Enabled = FFHTabsReadOnly
    chkFFHZeitraum5.Enabled = FFHTabsReadOnly
    chkFFHZeitraum6.Enabled = FFHTabsReadOnly

    ' The generate buttons are active only for an IsFFHUG record that can be edited while
    ' txtIDOrtFFHBFN is still empty.
    txtIDOrtFFHBFN.IsButtonEnabled = _Func.IsFFHUG(_GUID_Ort, _App) And (CanEdit And txtIDOrtFFHBFN.Value = "")
    cboIDArtFFHBFN.IsButtonEnabled = _Func.IsFFHUG(_GUID_Ort, _App) And (CanEdit And txtIDOrtFFHBFN.Value = "")
  End Sub

  ''' <summary>
  ''' Binds or resets one combo and makes sure Value is selectable. On first use the combo gets the
  ''' standard table of its dataset type, its display and value members and one visible column.
  ''' Later calls clear previously added values with ClearValues. A missing Value is added with
  ''' AddValue before being selected, so a stored ID absent from the list still displays. Exceptions
  ''' are swallowed.
  ''' </summary>
  Private Sub CheckCombo(ByVal Control As Object, ByVal Value As String)
    Dim ColumnsVisible As New List(Of String)
    Try
      ' The five blocks differ only in the combo and dataset type; a control matching none of them
      ' is ignored.
      If Control Is cboBetreuer Then
        If cboBetreuer.DataTable Is Nothing Then
          ColumnsVisible.Clear()
          ColumnsVisible.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
          With cboBetreuer
            .Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), ColumnsVisible)
          End With
        Else
          _App.NetObjects.ComboBoxDatasets.ClearValues(cboBetreuer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End If
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(cboBetreuer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, Value) = False Then
          _App.NetObjects.ComboBoxDatasets.AddValue(cboBetreuer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, Value)
        End If
        cboBetreuer.Value = Value
        If cboBetreuer.MustRefresh Then cboBetreuer.Refresh()

      End If

      If Control Is cboGewaessertyp Then
        If cboGewaessertyp.DataTable Is Nothing Then
          ColumnsVisible.Clear()
          ColumnsVisible.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp))
          With cboGewaessertyp
            .Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp), ColumnsVisible)
          End With
        Else
          _App.NetObjects.ComboBoxDatasets.ClearValues(cboGewaessertyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp)
        End If
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(cboGewaessertyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp, Value) = False Then
          _App.NetObjects.ComboBoxDatasets.AddValue(cboGewaessertyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp, Value)
        End If
        cboGewaessertyp.Value = Value
        If cboGewaessertyp.MustRefresh Then cboGewaessertyp.Refresh()
      End If

      If Control Is cboKastentyp Then
        If cboKastentyp.DataTable Is Nothing Then
          ColumnsVisible.Clear()
          ColumnsVisible.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp))
          With cboKastentyp
            .Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp), ColumnsVisible)
          End With
        Else
          _App.NetObjects.ComboBoxDatasets.ClearValues(cboKastentyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp)
        End If
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(cboKastentyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp, Value) = False Then
          _App.NetObjects.ComboBoxDatasets.AddValue(cboKastentyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp, Value)
        End If
        cboKastentyp.Value = Value
        If cboKastentyp.MustRefresh Then cboKastentyp.Refresh()
      End If

      If Control Is cboLandschaftstyp Then
        If cboLandschaftstyp.DataTable Is Nothing Then
          ColumnsVisible.Clear()
          ColumnsVisible.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp))
          With cboLandschaftstyp
            .Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp), ColumnsVisible)
          End With
        Else
          _App.NetObjects.ComboBoxDatasets.ClearValues(cboLandschaftstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp)
        End If
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(cboLandschaftstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp, Value) = False Then
          _App.NetObjects.ComboBoxDatasets.AddValue(cboLandschaftstyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp, Value)
        End If
        cboLandschaftstyp.Value = Value
        If cboLandschaftstyp.MustRefresh Then cboLandschaftstyp.Refresh()
      End If

      If Control Is cboIDArtFFHBFN Then
        If cboIDArtFFHBFN.DataTable Is Nothing Then
          ColumnsVisible.Clear()
          ColumnsVisible.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten))
          With cboIDArtFFHBFN
            .Type = NORNERIO.Standard.Controls.FilterTextBoxStyle.eType.DropDown
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), ColumnsVisible)
          End With
        Else
          _App.NetObjects.ComboBoxDatasets.ClearValues(cboIDArtFFHBFN.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
        End If
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(cboIDArtFFHBFN.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten, Value) = False Then
          _App.NetObjects.ComboBoxDatasets.AddValue(cboIDArtFFHBFN.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten, Value)
        End If
        cboIDArtFFHBFN.Value = Value
        If cboIDArtFFHBFN.MustRefresh Then cboIDArtFFHBFN.Refresh()
      End If

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Reads the record into fields and controls, then refreshes the grids and button state. Errors
  ''' are shown in a message box. The method exits silently when there is no connection, or when the
  ''' GUID is blank and no Ort is cached; both conditions must hold for that exit.
  ''' </summary>
  Private Sub ReadFromDatabase()
    Dim SQLString As String = ""
    Dim ColumnsToHide As New List(Of String)
    Try
      If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
      If _App.Database.OLEDBConnection.State <> ConnectionState.Open Then _App.Database.OLEDBConnection.Open()
      If _GUID_Ort.Trim = "" And _Ort Is Nothing Then Exit Sub

      ' If the record returns no table, the field keeps the table it held before.
      If Ort.OrtsTypen Is Nothing = False Then _DataTable_OrtsTypen = Ort.OrtsTypen.Tables(0)
      If Ort.ShapeData Is Nothing = False Then _DataTable_ShapeData = Ort.ShapeData.Tables(0)

      InitControl()

      '##############################################################
      ' Lesen Sie hier alle Werte aus der Datenbank und weisen Sie sie den lokalen Variablen zu.
      '##############################################################

      _KastenNummer = Ort.KastenNummer
      ' A stored box number of "0" is shown as an empty box.
      If _KastenNummer = "0" Then _KastenNummer = ""
      _Gewaesser = Ort.Gewaesser
      _GUID_Betreuer = Ort.GUID_Betreuer
      ' A blank supervisor becomes the formatted empty GUID so the combo has a concrete value.
      ' Store_Zusatzdata maps Guid.Empty back to blank.
      If _GUID_Betreuer.Trim = "" Then _GUID_Betreuer = BaseClasses.clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)
      _ID_Gewaessertyp = Ort.ID_Gewaessertyp
      _ID_Kastentyp = Ort.ID_Kastentyp
      _ID_Landschaftstyp = Ort.ID_Landschaftstyp
      _ID_Art_FFH_BFN = Ort.ID_Art_FFH_BfN
      _ID_Ort_FFH_BFN = Ort.ID_Ort_FFH_BfN

      _Flag_FFHZeitraum_3 = Ort.Flag_FFHZeitraum_3
      _Flag_FFHZeitraum_4 = Ort.Flag_FFHZeitraum_4
      _Flag_FFHZeitraum_5 = Ort.Flag_FFHZeitraum_5
      _Flag_FFHZeitraum_6 = Ort.Flag_FFHZeitraum_6


      '##############################################################
      ' Setzen Sie hier alle Controls auf die gelesene Datenbank-Werte.
      '##############################################################

      '##############################################################
      ' Combo-Boxen checken
      '##############################################################
      CheckCombo(cboBetreuer, _GUID_Betreuer)
      ' The integer IDs reach the String parameter through implicit conversion; for example, 7
      ' becomes "7".
      CheckCombo(cboGewaessertyp, _ID_Gewaessertyp)
      CheckCombo(cboKastentyp, _ID_Kastentyp)
      CheckCombo(cboLandschaftstyp, _ID_Landschaftstyp)
      CheckCombo(cboIDArtFFHBFN, _ID_Art_FFH_BFN)

      ' These assignments raise the change handlers, which set _Has_Changes; that is why the flag
      ' is reset afterwards.
      txtKastennummer.Value = _KastenNummer
      txtGewaesser.Value = _Gewaesser
      cboBetreuer.Value = _GUID_Betreuer
      cboGewaessertyp.Value = _ID_Gewaessertyp
      cboKastentyp.Value = _ID_Kastentyp
      cboLandschaftstyp.Value = _ID_Landschaftstyp
      cboIDArtFFHBFN.Value = _ID_Art_FFH_BFN
      txtIDOrtFFHBFN.Value = _ID_Ort_FFH_BFN

      chkFFHZeitraum3.Checked = _Flag_FFHZeitraum_3
      chkFFHZeitraum4.Checked = _Flag_FFHZeitraum_4
      chkFFHZeitraum5.Checked = _Flag_FFHZeitraum_5
      chkFFHZeitraum6.Checked = _Flag_FFHZeitraum_6


      Refresh_Ortstypen()
      Refresh_ShapeData()
      RefreshButtons()
      ' Without this reset, simply loading a record would cause the next Store to write it back.
      _Has_Changes = False
    Catch ex As Exception
      MessageBox.Show(ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  ''' <summary>
  ''' Unbinds and, if a table exists, rebinds the Ortstypen grid, hiding the key columns. Full-row
  ''' selection lets the delete button work on SelectedRows. Errors, such as a missing column, are
  ''' swallowed.
  ''' </summary>
  Public Sub Refresh_Ortstypen()
    Try

      DataGrid_Ortstypen.DataSource = Nothing
      If _DataTable_OrtsTypen Is Nothing Then Exit Sub
      With DataGrid_Ortstypen
        .DataSource = _DataTable_OrtsTypen
        .AllowUserToAddRows = False
        .AllowUserToDeleteRows = False
        .AllowUserToOrderColumns = False
        .AllowUserToResizeColumns = False
        .AllowUserToResizeRows = False
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        .Columns.Item("GUID_Ort").Visible = False
        .Columns.Item("ID_Ortstyp").Visible = False
        .RowHeadersVisible = False
        .ColumnHeadersVisible = False
        .ReadOnly = True
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        .Refresh()
      End With
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' With no shape table or no rows, the Shape-Daten page item is hidden. If that page was
  ''' selected, page 0 is shown first so its panel does not stay visible without a button.
  ''' </summary>
  Public Sub Refresh_ShapeData()
    Try

      DataGrid_ShapeData.DataSource = Nothing
      If _DataTable_ShapeData Is Nothing Then
        If ButtonLeiste.ItemChecked("Shape-Daten") = True Then SelectPage(0)
        ButtonLeiste.ItemVisible("Shape-Daten") = False
        Exit Sub
      End If
      If _DataTable_ShapeData.Rows.Count = 0 Then
        If ButtonLeiste.ItemChecked("Shape-Daten") = True Then SelectPage(0)
        ButtonLeiste.ItemVisible("Shape-Daten") = False
        Exit Sub
      End If
      ButtonLeiste.ItemVisible("Shape-Daten") = True
      With DataGrid_ShapeData
        .DataSource = _DataTable_ShapeData
        .AllowUserToAddRows = False
        .AllowUserToDeleteRows = False
        .AllowUserToOrderColumns = False
        .AllowUserToResizeColumns = False
        .AllowUserToResizeRows = False
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        .Columns.Item("GUID_GeometrieShapeData").Visible = False
        .Columns.Item("GUID_Ort").Visible = False
        .Columns.Item("FieldType").Visible = False
        .Columns.Item("FieldName").HeaderText = "Shape-Feld"
        .Columns.Item("Wert").HeaderText = "Wert"
        .RowHeadersVisible = False
        .ReadOnly = True
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        .Refresh()
      End With
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Saves the field values first and then the Ortstypen mapping; each step calls Ort.Store on its
  ''' own, and any exception is swallowed.
  ''' </summary>
  Public Sub Store()
    Try

      Store_Zusatzdata()
      Store_Data_Tables()

    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Compares the two ID sets in both directions, ignoring order and duplicates. For example, local
  ''' 3, 5 against stored 5, 3 saves nothing, while local 3 against stored 3, 5 rebuilds the mapping
  ''' from the local IDs and stores it.
  ''' </summary>
  Private Sub Store_Data_Tables()
    Dim DoStore As Boolean = False
    Try
      If CanEdit = False Then Exit Sub

      For Each ID_Ortstyp As Integer In ID_Mapping_Ortstyp()
        If Ort.Mapping_Ortstypen.Contains(ID_Ortstyp) = False Then DoStore = True
      Next
      For Each ID_Ortstyp As Integer In Ort.Mapping_Ortstypen
        If ID_Mapping_Ortstyp.Contains(ID_Ortstyp) = False Then DoStore = True
      Next
      If DoStore Then
        Ort.Mapping_Ortstypen_Clear()
        For Each ID_Ortstyp As Integer In ID_Mapping_Ortstyp()
          Ort.Mapping_ID_Ortstyp_Add(ID_Ortstyp)
        Next
        Ort.Store()
      End If
      RefreshButtons()
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Writes only when editing is allowed, a record exists and something changed. The flag is
  ''' cleared only if Ort.Store returns True, so a failed save is retried on the next Store.
  ''' </summary>
  Private Sub Store_Zusatzdata()
    Try

      If CanEdit = False Then Exit Sub
      If Ort Is Nothing Then Exit Sub
      If _Has_Changes = False Then Exit Sub
      ' Numeric fields are written only when the text is numeric. For example, "12" stores 12,
      ' while "12a" or an empty box keeps the previous stored value.
      If IsNumeric(txtKastennummer.Value) Then Ort.KastenNummer = CInt(txtKastennummer.Value)
      Ort.ID_Ort_FFH_BfN = txtIDOrtFFHBFN.Value
      Ort.Gewaesser = txtGewaesser.Value
      If IsNumeric(cboLandschaftstyp.Value) Then Ort.ID_Landschaftstyp = CInt(cboLandschaftstyp.Value)
      If IsNumeric(cboKastentyp.Value) Then Ort.ID_Kastentyp = CInt(cboKastentyp.Value)
      If IsNumeric(cboGewaessertyp.Value) Then Ort.ID_Gewaessertyp = CInt(cboGewaessertyp.Value)
      If IsNumeric(cboIDArtFFHBFN.Value) Then Ort.ID_Art_FFH_BfN = CInt(cboIDArtFFHBFN.Value)
      Ort.Flag_FFHZeitraum_3 = chkFFHZeitraum3.Checked
      Ort.Flag_FFHZeitraum_4 = chkFFHZeitraum4.Checked
      Ort.Flag_FFHZeitraum_5 = chkFFHZeitraum5.Checked
      Ort.Flag_FFHZeitraum_6 = chkFFHZeitraum6.Checked

      ' Turns the empty-GUID placeholder set by ReadFromDatabase back into a blank supervisor.
      If cboBetreuer.Value = System.Guid.Empty.ToString Then
        Ort.GUID_Betreuer = ""
      Else
        Ort.GUID_Betreuer = cboBetreuer.Value
      End If

      If Ort.Store() = True Then _Has_Changes = False

    Catch ex As Exception

    End Try
  End Sub

#End Region

#Region "Init"

  ''' <summary>
  ''' Requires an OLEDB connection and runs once. Items are tagged 0 to 3;
  ''' ButtonLeiste_ButtonItemClick passes that tag to SelectPage. The FFH item exists only above
  ''' table version 202.
  ''' </summary>
  Public Sub InitControl()
    Dim SelectTabIndex As Integer = 0

    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
    If _IsInit Then Exit Sub

    With ButtonLeiste
      .AddItem("Daten", "Erweiterte Eigenschaften", 0)
      If _App.Database.DataBaseTableVersion > 202 Then .AddItem("FFH-Monitoring", "FFH-Monitoring", 3)
      .AddItem("Ortstypen", "Ortstypen", 1)
      .AddItem("Shape-Daten", "Shape-Daten", 2)
      .BackColor = Drawing.Color.FromArgb(222, 236, 255)
    End With

    ' Restores the saved page, default 0. Index 3 is reset to 0 on versions below 203, where the
    ' FFH item was not added.
    SelectTabIndex = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastLoadedTabIndex", CStr(0)))
    If SelectTabIndex = 3 And _App.Database.DataBaseTableVersion < 203 Then SelectTabIndex = 0
    SelectPage(SelectTabIndex)
    _IsInit = True
  End Sub

  ''' <summary>
  ''' Hides every panel and clears every check, then shows exactly one page; any index other than 1
  ''' to 3 shows the Daten page. The index is saved for the next InitControl.
  ''' </summary>
  Private Sub SelectPage(ByVal Index As Integer)
    Dim Registry As New NORNERIO.Standard.BaseClasses.clsRegistry
    Try
      Panel_FFH.Visible = False
      Panel_Daten.Visible = False
      Panel_Ortstypen.Visible = False
      Panel_ShapeData.Visible = False
      ButtonLeiste.ClearChecked()
      Select Case Index
        Case 1
          ButtonLeiste.ItemChecked("Ortstypen") = True
          Panel_Ortstypen.Visible = True
        Case 2
          ButtonLeiste.ItemChecked("Shape-Daten") = True
          Panel_ShapeData.Visible = True
        Case 3
          ButtonLeiste.ItemChecked("FFH-Monitoring") = True
          Panel_FFH.Visible = True
        Case Else
          ButtonLeiste.ItemChecked("Daten") = True
          Panel_Daten.Visible = True
      End Select
      Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastLoadedTabIndex", CStr(Index))
    Catch ex As Exception

    End Try
  End Sub

#End Region

#Region "Erweiterte Eigenschaften"

#Region "Ortstypen"

  ''' <summary>
  ''' Offers Ortstypen not yet in the local table and appends the chosen ones as rows; nothing is
  ''' persisted until Store. The exclusion list starts with 14, adds the IDs already present, and
  ''' adds 12 and 22 when the matching user rights are missing. For example, present IDs 3 and 5
  ''' without the FFH right give "14,3,5,12".
  ''' </summary>
  Private Sub cmdAdd_Ortstyp_Click(sender As Object, e As System.EventArgs) Handles cmdAdd_Ortstyp.Click
    Dim Columns As New Collection
    Dim DataSet As DataSet
    Dim Form As New frmListSearchStyle("", "", 0)
    Dim SelectSQL As String
    Dim Notin As New StringBuilder
    Dim SelectText As String
    Dim ID_Ortstyp As Integer
    Dim DRow As DataRow

    Try
      If CanEdit = False Then Exit Sub
      If Ort Is Nothing Then Exit Sub

      If Ort.GUID_Ort.Trim = "" Then
        MessageBox.Show("Dieser Ort wurde noch nicht gespeichert." & vbNewLine & "Sie müssen den Ort zunächst speichern, bevor Sie Änderungen an den Ortstypen vornehmen können.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      Me.Cursor = Cursors.WaitCursor

      Notin.Append("14")
      For Each ID_Ortstyp In ID_Mapping_Ortstyp()
        Notin.Append("," & ID_Ortstyp)
      Next

      If _App.UserRights.AllowEditFFHOrte = False Then
        Notin.Append(",12")
      End If

      If _App.UserRights.AllowEditBatBaseOrte = False Then
        Notin.Append(",22")
      End If

      Columns.Add("Ortstyp")
      With Form
        If Notin.ToString.Trim = "" Then
          SelectSQL = "SELECT ID_Ortstyp AS 'ID_Ortstyp',Ortstyp AS 'Ortstyp' FROM tblOrtstyp WHERE Flag_Visible IN (1,-1) ORDER BY Ortstyp"
        Else
          ' The list joined into the SQL text holds only integers built above.
          SelectSQL = "SELECT ID_Ortstyp AS 'ID_Ortstyp',Ortstyp AS 'Ortstyp' FROM tblOrtstyp WHERE Flag_Visible IN (1,-1) AND NOT ID_Ortstyp IN (" & Notin.ToString & ") ORDER BY Ortstyp"
        End If

        BaseClasses.clsGlobalFunctions.ReplaceAsStatements(SelectSQL, _App.Database.OLEDBConnection)
        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SelectSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

        .KryptonManager = _App.System.KryptonManager
        .Datatable = DataSet.Tables(0)
        .IndexColumn = "ID_Ortstyp"
        .HeaderTitle = "Ortstyp hinzufügen"
        .Text = "MultiBaseCS"
        .ShowIndexColumn = False
        .VisibleColumns = Columns
        .MultiSelect = True

      End With
      ' The wait cursor is reset before the modal dialog; the error path resets it too.
      Me.Cursor = Cursors.Default
      If Form.ShowDialog = DialogResult.OK Then
        If Form.SelectedValues.Count = 0 Then Exit Sub

        ' SelectedValues is indexed from 1 here. Each numeric selection gets its display name from
        ' tblOrtstyp through DLookup.
        For i As Integer = 1 To Form.SelectedValues.Count
          If IsNumeric(Form.SelectedValues.Item(i)) Then
            SelectText = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortstyp", "tblOrtstyp", "ID_Ortstyp=" & Form.SelectedValues.Item(i), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            DRow = _DataTable_OrtsTypen.Rows.Add
            With DRow
              .Item("ID_Ortstyp") = CInt(Form.SelectedValues.Item(i))
              .Item("GUID_Ort") = _GUID_Ort
              .Item("Ortstyp") = SelectText
            End With
          End If
        Next
        Refresh_Ortstypen()
      End If
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      MessageBox.Show(ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Finally
      ' Disposes the dialog on every path, including the early Exit Sub statements.
      Form.Dispose()
    End Try
  End Sub

  ''' <summary>
  ''' For each selected grid row, removes the first table row with the same ID. The Exit For is
  ''' needed because enumeration of the rows must not continue after one is removed.
  ''' </summary>
  Private Sub cmdDelete_Ortstyp_Click(sender As Object, e As System.EventArgs) Handles cmdDelete_Ortstyp.Click
    Dim DRow As DataRow
    Dim Row As DataGridViewRow
    Try
      If CanEdit = False Then Exit Sub
      If Ort Is Nothing Then Exit Sub

      If DataGrid_Ortstypen.SelectedRows.Count = 0 Then Exit Sub

      If Ort.GUID_Ort.Trim = "" Then
        MessageBox.Show("Dieser Ort wurde noch nicht gespeichert." & vbNewLine & "Sie müssen den Ort zunächst speichern, bevor Sie Änderungen an den Ortstypen vornehmen können.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      For Each Row In DataGrid_Ortstypen.SelectedRows
        If IsNumeric(Row.Cells.Item("ID_Ortstyp").Value) Then
          For Each DRow In _DataTable_OrtsTypen.Rows
            If DRow("ID_Ortstyp") = Row.Cells.Item("ID_Ortstyp").Value Then
              _DataTable_OrtsTypen.Rows.Remove(DRow)
              Exit For
            End If
          Next
        End If
      Next
      Refresh_Ortstypen()

    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Removes every local row; the next Store then clears the record's mapping entirely.
  ''' </summary>
  Private Sub cmdClear_Ortstyp_Click(sender As Object, e As System.EventArgs) Handles cmdClear_Ortstyp.Click
    Try
      If CanEdit = False Then Exit Sub
      If Ort Is Nothing Then Exit Sub

      If Ort.GUID_Ort.Trim = "" Then
        MessageBox.Show("Dieser Ort wurde noch nicht gespeichert." & vbNewLine & "Sie müssen den Ort zunächst speichern, bevor Sie Änderungen an den Ortstypen vornehmen können.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Exit Sub
      End If

      _DataTable_OrtsTypen.Clear()
      Refresh_Ortstypen()

    Catch ex As Exception

    End Try
  End Sub

#End Region

#Region " Weitere Eigenschaften "

  ''' <summary>
  ''' Builds the FFH location ID from the record's coordinates and the selected FFH art. Non-numeric
  ''' or zero coordinates and a missing or zero art stop with a warning. A blank result changes
  ''' nothing, and an existing ID is replaced only after the user answers Yes.
  ''' </summary>
  Private Sub txtIDOrtFFHBFN_ButtonClick(ByVal Sender As Object) Handles txtIDOrtFFHBFN.ButtonClick
    Try
      If Ort Is Nothing Then Exit Sub

      If IsNumeric(Ort.xWGS84) = False Or IsNumeric(Ort.yWGS84) = False Then
        MessageBox.Show("Es wurde noch keine Geometrie für den Ort hinterlegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Exit Sub
      End If

      If Ort.xWGS84 = 0 Or Ort.yWGS84 = 0 Then
        MessageBox.Show("Es wurde noch keine Geometrie für den Ort hinterlegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Exit Sub
      End If

      If IsNumeric(cboIDArtFFHBFN.Value) = False Then
        MessageBox.Show("Es wurde noch keine ID_Art_FFH_BfN ausgewählt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Exit Sub
      End If

      If CInt(cboIDArtFFHBFN.Value) = 0 Then
        MessageBox.Show("Es wurde noch keine ID_Art_FFH_BfN ausgewählt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Exit Sub
      End If

      ' Re-creates the helper if it has been cleared.
      If _Func Is Nothing Then _Func = New clsFunctions
      Dim ID_Ort_FFH_BfN As String = _Func.GetFFHIDOrtBfN(_App, CInt(cboIDArtFFHBFN.Value), Ort.xWGS84, Ort.yWGS84)

      If ID_Ort_FFH_BfN.Trim <> "" Then
        If txtIDOrtFFHBFN.Value.Trim <> "" Then
          If MessageBox.Show("Es wurde bereits eine ID_Ort FFH-BfN erzeugt." & vbNewLine & vbNewLine & "Möchten Sie diese wirklich ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        End If
        txtIDOrtFFHBFN.Value = ID_Ort_FFH_BfN
      End If

    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' One handler for every editable control; programmatic value changes also mark the record dirty.
  ''' </summary>
  Private Sub txtKastennummer_ValueChanged() Handles txtKastennummer.ValueChanged, cboBetreuer.ValueChanged, cboKastentyp.ValueChanged, cboGewaessertyp.ValueChanged, cboLandschaftstyp.ValueChanged, cboIDArtFFHBFN.ValueChanged, txtIDOrtFFHBFN.ValueChanged, chkFFHZeitraum6.CheckedChanged, chkFFHZeitraum5.CheckedChanged, chkFFHZeitraum4.CheckedChanged, chkFFHZeitraum3.CheckedChanged, txtGewaesser.ValueChanged
    _Has_Changes = True
  End Sub

#End Region

#End Region

#Region "ButtonLeiste"

  Private Sub ButtonLeiste_ButtonItemClick(ByVal Text As String, ByVal Tag As Object) Handles ButtonLeiste.ButtonItemClick
    Try
      If Tag Is Nothing Then Exit Sub
      ' The tag is the page index given to AddItem in InitControl; non-numeric tags are ignored.
      If IsNumeric(Tag) Then SelectPage(CInt(Tag))
    Catch ex As Exception

    End Try
  End Sub

#End Region

#Region " Fehler-Checks "

  ''' <summary>
  ''' Shared warning for the four list combos; cboIDArtFFHBFN is not wired to it.
  ''' </summary>
  Private Sub cboBetreuer_ValidatingError() Handles cboBetreuer.ValidatingError, cboKastentyp.ValidatingError, cboGewaessertyp.ValidatingError, cboLandschaftstyp.ValidatingError
    MessageBox.Show("Der eingegebene Wert ist kein Element der Liste." & vbNewLine & "Bitte wählen Sie ein Element aus der Liste aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
  End Sub

#End Region

End Class
