' Runs a dialog that writes one chosen user field to many rows of tblUser at once. The caller sets
' Application and the user GUIDs, and may also set an initial field and lock the field choice. The
' Shown handler checks the permission, FillFields offers the editable fields, and FillValues sets
' up the value editor for the chosen field. Apply and OK validate the input, then SaveData splits
' the GUIDs into IN-list batches that SaveDataEx turns into UPDATE statements. SaveData can also
' be called from code with a field and value, bypassing the controls.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
''' <summary>
''' The form must get Application and at least one GUID before it is shown. Without GUIDs,
''' FillValues keeps both editors read-only and nothing can be saved.
''' </summary>
Public Class frmEditDataUser
#Region "Klassenkonstanten für ErrorHandling"
  ''' <summary>
  ''' Passed as source and module to AddErrorLog by every catch block in this form.
  ''' </summary>
  Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
  Private Const cErrorModul As String = "frmEditDataUser"
#End Region

#Region "Klassenmember"
  ''' <summary>
  ''' Used by almost every method, including the permission check in the Shown handler, so it must
  ''' be assigned before the form is displayed.
  ''' </summary>
  Private _App As clsApplication = Nothing

  ''' <summary>
  ''' GUIDs of the tblUser rows to update. Add_GUID_User normalises each entry with FormatGUID_Std,
  ''' but the GUID_User setter stores the caller's list unchanged.
  ''' </summary>
  Private _GUID_User As List(Of String) = New List(Of String)

  ''' <summary>
  ''' Set after a completed SaveData so that Cancel still returns DialogResult.OK once an Apply has
  ''' written data.
  ''' </summary>
  Private _HasSaved As Boolean = False

  ''' <summary>
  ''' Mirrored onto cboField.IsReadOnly by the property setter, and applied again in FillFields
  ''' after the list is rebuilt.
  ''' </summary>
  Private _EditFieldsLocked As Boolean = False

  ''' <summary>
  ''' Field preselected in cboField when FillFields runs; it stays at leer unless the caller sets
  ''' Init_EditDataField.
  ''' </summary>
  Private _Init_EditDataField As clsEnums.eEditDataFieldUser = clsEnums.eEditDataFieldUser.leer
#End Region

#Region "Klassenevents"
  ''' <summary>
  ''' Raised at the end of every SaveData that gets past validation, in both interactive and
  ''' code-driven mode.
  ''' </summary>
  Public Event DataSaved()
#End Region

#Region "Konstruktor"
  Public Sub New()
    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()
    ' The footer progress bar stays hidden until SaveData handles more than five users in
    ' interactive mode.
    FormFooter.ProgressVisible = False

    '=== Eingabefilter setzen =========
    txtWertText.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz-_1234567890ÄÖÜäöüß€$().,;:?!#+*/ $§%&"
  End Sub
#End Region

#Region "Properties"
  ''' <summary>
  ''' The setter takes effect at once on the combo box, so it can be set before or after the fields
  ''' are filled.
  ''' </summary>
  Public Property EditFieldsLocked As Boolean
    Get
      Return _EditFieldsLocked
    End Get
    Set(ByVal value As Boolean)
      _EditFieldsLocked = value
      cboField.IsReadOnly = value
    End Set
  End Property

  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
    End Set
  End Property

  ''' <summary>
  ''' Builds a comma-separated list of FormatGUID results, e.g. two GUIDs give "g1,g2". FillValues
  ''' uses it only to test that at least one GUID exists. On an exception the error is logged and
  ''' whatever was built so far is returned.
  ''' </summary>
  Private ReadOnly Property GUID_User_SQL As String
    Get
      Dim strWhere As StringBuilder = New StringBuilder

      ' An empty list yields "", which makes FillValues show the empty read-only text editor.
      If _GUID_User.Count = 0 Then Return ""

      Try
        For Each strGUID_User As String In _GUID_User
          ' Only the first entry is appended without a leading comma, which is detected by the
          ' builder still being empty.
          If strWhere.ToString = "" Then
            strWhere.Append(clsGlobalFunctions.FormatGUID(strGUID_User, _App.Database.OLEDBConnection, ","))
          Else
            strWhere.Append("," & clsGlobalFunctions.FormatGUID(strGUID_User, _App.Database.OLEDBConnection, ","))
          End If
        Next
      Catch ex As Exception
        _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "GUID_User_SQL")
      End Try

      Return strWhere.ToString
    End Get
  End Property

  Public Property GUID_User As List(Of String)
    Get
      Return _GUID_User
    End Get
    Set(ByVal value As List(Of String))
      _GUID_User = value
    End Set
  End Property

  Public Property Init_EditDataField As clsEnums.eEditDataFieldUser
    Get
      Return _Init_EditDataField
    End Get
    Set(ByVal value As clsEnums.eEditDataFieldUser)
      _Init_EditDataField = value
    End Set
  End Property

  ''' <summary>
  ''' Converts the combo value to the enum; a non-numeric value (for example nothing selected) maps
  ''' to leer.
  ''' </summary>
  Public ReadOnly Property EditDataField As clsEnums.eEditDataFieldUser
    Get
      If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboField.Value) = False Then Return clsEnums.eEditDataFieldUser.leer

      Return CInt(cboField.Value)
    End Get
  End Property

#End Region

#Region "Boolsche Funktionen"
  ''' <summary>
  ''' Duplicates are not filtered, so a GUID added twice appears twice in each IN list built by
  ''' SaveData.
  ''' </summary>
  Public Sub Add_GUID_User(ByVal GUID_User As String)
    _GUID_User.Add(FormatGUID_Std(GUID_User))
  End Sub

  Public Sub Clear_GUID_User()
    _GUID_User.Clear()
  End Sub

  ''' <summary>
  ''' The result depends only on the current user's group, so FillFields offers either every field
  ''' or none.
  ''' </summary>
  Public Function AllowEditField(ByVal Field As clsEnums.eEditDataFieldUser) As Boolean
    Return DarfBenutzerPflegen()
  End Function

  ''' <summary>
  ''' Only the Administrator and Datengeneral groups return True; every other group, including an
  ''' unmatched one, falls through to False.
  ''' </summary>
  Private Function DarfBenutzerPflegen() As Boolean
    Select Case _App.User.UserGroup
      Case clsEnums.eUserGroup.Administrator, clsEnums.eUserGroup.Datengeneral
        Return True
    End Select

    Return False
  End Function

  ''' <summary>
  ''' Gives the text shown in cboField for each field. Captions starting with "R:" are the right
  ''' fields that SaveDataEx stores as binary items, and any unlisted value gets an empty caption.
  ''' </summary>
  Public Function EditDataFieldCaption(ByVal Field As clsEnums.eEditDataFieldUser) As String
    Select Case Field
      Case clsEnums.eEditDataFieldUser.Benutzergruppe
        Return "Benutzergruppe"
      Case clsEnums.eEditDataFieldUser.Datenlistenbegrenzung
        Return "Listenbegrenzung"
      Case clsEnums.eEditDataFieldUser.Abteilung
        Return "Abteilung"
      Case clsEnums.eEditDataFieldUser.DisableUserSQL
        Return "R: Benutzer SQL-Filter deaktivieren"
      Case clsEnums.eEditDataFieldUser.DisableHerausgabeLocalizer
        Return "R: Herausgabe deaktivieren"
      Case clsEnums.eEditDataFieldUser.UserSQL
        Return "Benutzer SQL-Filter"
      Case clsEnums.eEditDataFieldUser.SQLSelect
        Return "R: SQL-SELECT gestatten"
      Case clsEnums.eEditDataFieldUser.SQLUpdate
        Return "R: SQL-UPDATE gestatten"
      Case clsEnums.eEditDataFieldUser.EditKorrekturItems
        Return "R: Alle Korrekturelemente bearbeiten"
      Case clsEnums.eEditDataFieldUser.Export
        Return "R: Export gestatten"
      Case clsEnums.eEditDataFieldUser.ExportMBCS
        Return "R: Export gestatten (MBCS)"
      Case clsEnums.eEditDataFieldUser.Import
        Return "R: Import gestatten"
      Case clsEnums.eEditDataFieldUser.FFHMonitoring
        Return "R: FFH-Monitoring gestatten"
      Case clsEnums.eEditDataFieldUser.NoFalse
        Return "R: Keine »Falschen« anzeigen"
      Case clsEnums.eEditDataFieldUser.NoIntern
        Return "R: Keine »Internen« anzeigen"
      Case clsEnums.eEditDataFieldUser.OnlyProtect
        Return "R: Nur geschützte Arten anzeigen"
      Case clsEnums.eEditDataFieldUser.UseHerkuenfte
        Return "Herkünfte: Modus"
      Case clsEnums.eEditDataFieldUser.Flag_Service
        Return "Synchronisation"

      Case clsEnums.eEditDataFieldUser.leer
        Return "- Feld auswählen -"
    End Select

    Return ""
  End Function

  ''' <summary>
  ''' Rebuilds the field list, selects the initial field and applies the lock. It then leaves both
  ''' editors read-only and has FillValues enable the editor that matches the selection.
  ''' </summary>
  Private Sub FillFields()
    cboField.SuspendLayout()
    Me.SuspendLayout()

    txtWertText.IsMultiLine = False

    With cboField
      .Clear()

      ' The DirectCast to Int32() relies on the enum's underlying type being Int32, so every
      ' member is enumerated as a plain integer.
      Dim arr As Int32() = DirectCast([Enum].GetValues(GetType(clsEnums.eEditDataFieldUser)), Int32())
      For Each en As Int32 In arr
        If AllowEditField(en) = False Then Continue For

        .AddItem(en, EditDataFieldCaption(en))
      Next

      ' The placeholder with value 0 is what FillValues (Value < 1) and CheckDataForApply (Value =
      ' 0) treat as "no field chosen".
      .AddItem(0, "- Feld auswählen -")

      .Value = _Init_EditDataField
      .IsReadOnly = EditFieldsLocked
    End With

    cboField.ResumeLayout()
    Me.ResumeLayout()

    ' Both editors start locked; FillValues unlocks only the one that fits the selected field.
    txtWert.IsReadOnly = True
    txtWertText.IsReadOnly = True

    FillValues()
  End Sub

  ''' <summary>
  ''' Shows exactly one of the two layout items: True shows the text/list-input editor, False shows
  ''' the filtered list editor. CheckDataForApply reads the visibility of itemWert to decide whether
  ''' list validation applies.
  ''' </summary>
  Private Sub WertfeldZeigen(ByVal Textfeld As Boolean)
    itemWertText.Visibility = Sichtbarkeit(Textfeld)
    itemWert.Visibility = Sichtbarkeit(Not Textfeld)
  End Sub

  ''' <summary>
  ''' Maps a flag to the layout visibility: True gives Always and False gives Never, so a hidden
  ''' item takes no space.
  ''' </summary>
  Private Shared Function Sichtbarkeit(ByVal Sichtbar As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
    If Sichtbar = True Then
      Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always
    End If

    Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
  End Function

  ''' <summary>
  ''' Sets up the value editor for the selected field. The first Select picks the editor, its mode
  ''' and its limits; the second binds the list data for the list-backed fields. The wait cursor is
  ''' set first, and DoEvents lets it paint before the slower data binding.
  ''' </summary>
  Private Sub FillValues()
    Dim GUIDs As List(Of String) = New List(Of String)
    Dim oWert As String = ""

    Try
      UseWaitCursor = True
      Me.Cursor = Cursors.WaitCursor
      System.Windows.Forms.Application.DoEvents()

      Me.SuspendLayout()

      txtWert.IsReadOnly = True
      txtWertText.IsReadOnly = True

      ' With no field, no connection or no GUIDs, the method shows an empty, read-only text editor
      ' and exits. The Finally block still resets the layout and the cursor.
      If cboField.Value < 1 OrElse _App.Database.OLEDBConnection Is Nothing OrElse GUID_User_SQL = "" Then
        txtWertText.Value = ""
        txtWertText.Type = Eingabe.eType.Text
        txtWertText.Value = ""

        WertfeldZeigen(True)
        Exit Sub
      End If

      ' Apply and OK are enabled only on this path, once a real field and target users exist.
      FormFooter.ApplyButtonEnabled = True
      FormFooter.OKButtonEnabled = True

      Select Case cboField.Value
        Case clsEnums.eEditDataFieldUser.Abteilung, clsEnums.eEditDataFieldUser.UserSQL
          WertfeldZeigen(True)

          txtWertText.IsButtonVisible = False
          txtWertText.IsReadOnly = False
          txtWertText.Type = Eingabe.eType.Text
          ' UserSQL allows up to 4000 characters and Abteilung up to 255; the text box is cleared
          ' so no value from a previous field carries over.
          If cboField.Value = clsEnums.eEditDataFieldUser.UserSQL Then
            txtWertText.MaxLength = 4000
          Else
            txtWertText.MaxLength = 255
          End If

          txtWertText.Clear()

        ' List limits use a fixed set of values. The 0 item is the "- keine Auswahl -" placeholder
        ' and is preselected, and SaveData rejects 0, so the user must pick a real limit.
        Case clsEnums.eEditDataFieldUser.Datenlistenbegrenzung
          WertfeldZeigen(True)

          txtWertText.IsButtonVisible = False
          txtWertText.IsReadOnly = False
          txtWertText.IsSorted = False
          txtWertText.Type = Eingabe.eType.Liste_Eingabe
          txtWertText.Clear()

          txtWertText.AddItem(0, "- keine Auswahl -")
          txtWertText.AddItem(100, "100")
          txtWertText.AddItem(1000, "1.000")
          txtWertText.AddItem(2000, "2.000")
          txtWertText.AddItem(5000, "5.000")
          txtWertText.AddItem(10000, "10.000")
          txtWertText.AddItem(25000, "25.000")
          txtWertText.AddItem(50000, "50.000")
          txtWertText.AddItem(100000, "100.000")

          txtWertText.Value = 0

        ' Group and origin lists keep their data order (IsSorted False), while the right fields
        ' below are sorted.
        Case clsEnums.eEditDataFieldUser.Benutzergruppe, clsEnums.eEditDataFieldUser.UseHerkuenfte
          WertfeldZeigen(False)

          txtWert.IsReadOnly = False
          txtWert.IsSorted = False

        Case clsEnums.eEditDataFieldUser.SQLSelect, clsEnums.eEditDataFieldUser.SQLUpdate, clsEnums.eEditDataFieldUser.DisableUserSQL, clsEnums.eEditDataFieldUser.DisableHerausgabeLocalizer, clsEnums.eEditDataFieldUser.EditKorrekturItems, clsEnums.eEditDataFieldUser.Export, clsEnums.eEditDataFieldUser.Import, clsEnums.eEditDataFieldUser.FFHMonitoring, clsEnums.eEditDataFieldUser.NoFalse, clsEnums.eEditDataFieldUser.NoIntern, clsEnums.eEditDataFieldUser.OnlyProtect, clsEnums.eEditDataFieldUser.Flag_Service, clsEnums.eEditDataFieldUser.ExportMBCS
          WertfeldZeigen(False)

          txtWert.IsReadOnly = False
          txtWert.IsSorted = True

        ' Any field not named above gets an editable list editor, but the second Select binds no
        ' data for it.
        Case Else
          WertfeldZeigen(False)

          txtWert.IsReadOnly = False
      End Select

      Select Case cboField.Value
        Case clsEnums.eEditDataFieldUser.Benutzergruppe
          ' oWert is still "" here, so each list-backed case starts with the value "0" (the
          ' integer 0 converted to a string).
          If oWert.Trim = "" Then
            oWert = 0
          End If

          ' The one-element list passed last to AddDataTable holds the dataset's display member
          ' name, not user GUIDs.
          GUIDs.Clear()
          GUIDs.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzergruppen))

          With txtWert
            .Type = FilterTextBox.eType.Liste_Filter
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Benutzergruppen), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzergruppen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzergruppen), GUIDs)
          End With
          txtWert.Refresh()
          txtWert.Value = oWert

        ' The synchronisation flag is chosen from the LSUser dataset, with the same binding steps
        ' as the group list.
        Case clsEnums.eEditDataFieldUser.Flag_Service
          If oWert.Trim = "" Then
            oWert = 0
          End If

          GUIDs.Clear()
          GUIDs.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.LSUser))

          With txtWert
            .Type = FilterTextBox.eType.Liste_Filter
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.LSUser), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.LSUser), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.LSUser), GUIDs)
          End With
          txtWert.Refresh()
          txtWert.Value = oWert

        ' Origin mode is chosen from the Herkuenfte dataset.
        Case clsEnums.eEditDataFieldUser.UseHerkuenfte
          If oWert.Trim = "" Then
            oWert = 0
          End If

          GUIDs.Clear()
          GUIDs.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkuenfte))

          With txtWert
            .Type = FilterTextBox.eType.Liste_Filter
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkuenfte), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkuenfte), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkuenfte), GUIDs)
          End With
          txtWert.Refresh()
          txtWert.Value = oWert

        ' All right fields share the AdditionalRights dataset. SaveData maps its value 2 to 0
        ' before writing.
        Case clsEnums.eEditDataFieldUser.SQLSelect, clsEnums.eEditDataFieldUser.SQLUpdate, clsEnums.eEditDataFieldUser.DisableUserSQL, clsEnums.eEditDataFieldUser.DisableHerausgabeLocalizer, clsEnums.eEditDataFieldUser.EditKorrekturItems, clsEnums.eEditDataFieldUser.Export, clsEnums.eEditDataFieldUser.Import, clsEnums.eEditDataFieldUser.FFHMonitoring, clsEnums.eEditDataFieldUser.NoFalse, clsEnums.eEditDataFieldUser.NoIntern, clsEnums.eEditDataFieldUser.OnlyProtect, clsEnums.eEditDataFieldUser.ExportMBCS
          If oWert.Trim = "" Then
            oWert = 0
          End If

          GUIDs.Clear()
          GUIDs.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AdditionalRights))

          With txtWert
            .Type = FilterTextBox.eType.Liste_Filter
            .OwnerForm = Me.ParentForm
            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.AdditionalRights), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.AdditionalRights), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.AdditionalRights), GUIDs)
          End With
          txtWert.Refresh()
          txtWert.Value = oWert
      End Select
    Catch ex As Exception
      _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FillValues")

      WertfeldZeigen(True)
      txtWertText.Value = ""

      txtWert.IsReadOnly = True
      txtWertText.IsReadOnly = True
    Finally
      ' Runs on every path, including the early Exit Sub, so layout and cursor are always
      ' restored.
      Me.ResumeLayout(True)

      UseWaitCursor = False
      Me.Cursor = Cursors.Default
      System.Windows.Forms.Application.DoEvents()
    End Try
  End Sub

  ''' <summary>
  ''' Changes made while the drop-down is open are ignored; the editor is rebuilt once the selection
  ''' is committed.
  ''' </summary>
  Private Sub cboDetailField_ValueChanged() Handles cboField.ValueChanged
    If cboField.IsDroppedDown = True Then Exit Sub

    FillValues()
  End Sub
#End Region

#Region "Ab hier kommt der Code für die Formularsteuerung"
  ''' <summary>
  ''' Returns False without a message while the list popup is open, with a message when no field is
  ''' chosen, and with a message when the visible list editor holds text that is not a list entry.
  ''' The text editor itself is not checked here.
  ''' </summary>
  Private Function CheckDataForApply() As Boolean
    If txtWert.IsPopupOpen = True Then Return False

    If cboField.Value = 0 Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden:" & vbNewLine & vbNewLine & "Bitte wählen Sie ein Feld aus der Liste aus.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
      Return False
    End If

    txtWert.ClosePopup(False)

    ' List validation applies only when the list editor is the one shown, as decided by
    ' WertfeldZeigen.
    If itemWert.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
      If txtWert.IsTextValid = False Then
        clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden:" & vbNewLine & vbNewLine & "Bitte wählen Sie einen Wert aus der Liste aus.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
        Return False
      End If
    End If

    Return True
  End Function

  ''' <summary>
  ''' Apply saves but leaves the dialog open; an exception rethrown by SaveData is not caught in
  ''' this handler.
  ''' </summary>
  Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
    If CheckDataForApply() = False Then Exit Sub
    SaveData()
  End Sub

  ''' <summary>
  ''' Returns OK after any earlier successful Apply, so the caller can reload its data even though
  ''' the dialog was cancelled.
  ''' </summary>
  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    If _HasSaved = True Then
      Me.DialogResult = Windows.Forms.DialogResult.OK
    Else
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End If

    Me.Close()
  End Sub

  ''' <summary>
  ''' Asks for confirmation when the value would clear the field. For a numeric field that means a
  ''' non-number; for a text field it means blank text or the empty GUID. It returns False only when
  ''' the user declines, and True for every other value.
  ''' </summary>
  Private Function CheckDeleteData(ByVal Value As String, ByVal IsFieldNumeric As Boolean) As Boolean
    If IsFieldNumeric = True Then
      If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
        If clsTaskDialog.ZeigeMeldung(Nothing, "Feldwerte löschen?", "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Return False

        Return True
      End If
    Else
      ' Example: Abteilung set to "   " trims to "", so the user is asked before SaveDataEx writes
      ' NULL.
      If Value.Trim = "" Then
        If clsTaskDialog.ZeigeMeldung(Nothing, "Feldwerte löschen?", "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Return False

        Return True
      ElseIf IsGUID(Value.Trim) = True Then
        ' A text value that is a GUID counts as empty when it equals Guid.Empty.
        If GUID_Equal(Value, Guid.Empty.ToString) = True Then
          If clsTaskDialog.ZeigeMeldung(Nothing, "Feldwerte löschen?", "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Return False

          Return True
        End If
      End If
    End If

    Return True
  End Function

  ''' <summary>
  ''' Writes one batch: GUIDs is a comma-separated list of formatted GUIDs placed inside IN (...),
  ''' and DateChanged is a preformatted date literal. Every branch also stamps Date_Changed, and any
  ''' field not listed writes nothing.
  ''' </summary>
  Private Sub SaveDataEx(ByVal nEditDataField As clsEnums.eEditDataFieldUser, ByVal Value As String, ByVal GUIDs As String, ByVal DateChanged As String)
    ' The list placeholder text is matched case-insensitively and treated as an empty value.
    If Value.Trim.ToLower = "- keine Auswahl -".ToLower Then Value = ""

    Dim strSQL As String

    Select Case nEditDataField
      ' A non-numeric value writes nothing. "0" resets the flag only on rows whose
      ' Date_Service_Upload is NULL; any other number is converted with CBool (non-zero becomes
      ' True) and applied to all listed rows.
      Case clsEnums.eEditDataFieldUser.Flag_Service
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub

        If Value.Trim = "0" Then
          strSQL = "UPDATE tblUser SET Flag_Service=0, Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ") AND Date_Service_Upload IS NULL"
        Else
          strSQL = "UPDATE tblUser SET Flag_Service=" & FormatBoolean(CBool(Value), _App.Database.OLEDBConnection) & ", Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        End If

        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.Abteilung
        ' An empty department is stored as NULL rather than an empty string.
        If Value.Trim = "" Then
          strSQL = "UPDATE tblUser SET Abteilung=NULL, Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        Else
          strSQL = "UPDATE tblUser SET Abteilung=" & FormatValue(Value, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.Access) & ", Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        End If

        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.UserSQL
        If Value.Trim = "" Then
          strSQL = "UPDATE tblUser SET UserSQL=NULL, Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        Else
          strSQL = "UPDATE tblUser SET UserSQL=" & FormatValue(Value, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.Access, False, True) & ", Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        End If

        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      ' List limit and the right fields are written as binary items from the value text, then a
      ' separate UPDATE stamps Date_Changed for the same rows. Both calls are given the same
      ' connection and transaction.
      Case clsEnums.eEditDataFieldUser.Datenlistenbegrenzung
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "MaxListe", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.Benutzergruppe
        ' The current user's own row is excluded from both the group write and the date stamp, so
        ' a user cannot change their own group through this dialog.
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "UserGroup", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ") AND NOT GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ","), 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ") AND NOT GUID_User=" & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",")
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.DisableUserSQL
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "DisableUserSQL", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      ' The value is stored in the DisableHerausgabe column, whose name differs from the enum
      ' member's.
      Case clsEnums.eEditDataFieldUser.DisableHerausgabeLocalizer
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "DisableHerausgabe", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.SQLSelect
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "SQLSelect", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.SQLUpdate
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "SQLUpdate", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.Export
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "Export", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.ExportMBCS
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "ExportMBCS", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.Import
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "Import", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.EditKorrekturItems
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "EditKorrekturItems", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.FFHMonitoring
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "FFHMonitoring", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.NoFalse
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "NoFalse", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.NoIntern
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "NoIntern", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.OnlyProtect
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "OnlyProtect", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

      Case clsEnums.eEditDataFieldUser.UseHerkuenfte
        Application.NetObjects.Access.UpdateTableBinaryItem(_App.Database.OLEDBConnection, "tblUser", "UseHerkuenfte", TextStringToByteArray(Value), "GUID_User IN (" & GUIDs & ")", 0, _App.Database.OLEDBTransaction)

        strSQL = "UPDATE tblUser SET Date_Changed=" & DateChanged & " WHERE GUID_User IN (" & GUIDs & ")"
        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
    End Select
  End Sub

  ''' <summary>
  ''' There are two modes. When DataField is above leer and IsIntern is False, the given field and
  ''' NewValue are used with no prompts, and any progress goes through ProgressService. Otherwise
  ''' the field comes from cboField and the value from the editors, with validation and the footer
  ''' progress bar. It returns False when validation or a confirmation fails; failures while saving
  ''' are logged and rethrown wrapped in a new exception.
  ''' </summary>
  Public Function SaveData(Optional ByVal DataField As clsEnums.eEditDataFieldUser = clsEnums.eEditDataFieldUser.leer, Optional ByVal NewValue As String = "", Optional ByVal IsIntern As Boolean = False) As Boolean
    Dim IsIntern_Auto As Boolean = False
    Dim HasError = False
    Dim pt As Standard.BaseClasses.IProgressTask = Nothing

    Dim oEditDataField As clsEnums.eEditDataFieldUser = clsEnums.eEditDataFieldUser.leer
    Dim GUIDs As StringBuilder = New StringBuilder
    Dim DateChanged As String = ""
    Dim NewValue_Str As String = ""

    Try
      oEditDataField = EditDataField

      ' Passing IsIntern True makes a call behave like the button path, reading field and value
      ' from the form.
      If DataField > clsEnums.eEditDataFieldUser.leer AndAlso IsIntern = False Then
        oEditDataField = DataField
        IsIntern_Auto = True
      End If

      If IsIntern_Auto = False Then
        ' The footer buttons are locked during an interactive save; the Finally block unlocks them
        ' on every exit, including an early Return False.
        FormFooter.ApplyButtonEnabled = False
        FormFooter.OKButtonEnabled = False
        FormFooter.CancelButtonEnabled = False
      Else
        NewValue_Str = NewValue
      End If

      ' One timestamp is taken for the whole save, so every batch stamps the same Date_Changed.
      DateChanged = Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False)

      If IsIntern_Auto = False Then
        Select Case oEditDataField
          Case clsEnums.eEditDataFieldUser.Abteilung, clsEnums.eEditDataFieldUser.UserSQL
            NewValue_Str = txtWertText.Value

            If CheckDeleteData(NewValue_Str, False) = False Then Return False

          Case clsEnums.eEditDataFieldUser.Flag_Service
            ' A null editor value becomes "", which CheckDeleteData then treats as a delete
            ' request for the numeric flag.
            NewValue_Str = If(txtWert.Value?.ToString(), "")

            If CheckDeleteData(NewValue_Str, True) = False Then Return False

          Case clsEnums.eEditDataFieldUser.Datenlistenbegrenzung
            NewValue_Str = txtWertText.Value
            ' 0 is the "- keine Auswahl -" item added in FillValues, so a real limit must be
            ' chosen.
            If NewValue_Str = 0 Then
              clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Wert", "Bitte wählen Sie einen Wert aus der Liste.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
              Return False
            End If

          Case clsEnums.eEditDataFieldUser.Benutzergruppe, clsEnums.eEditDataFieldUser.UseHerkuenfte
            NewValue_Str = If(txtWert.Value?.ToString(), "")
            If NewValue_Str = 0 Then
              clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Wert", "Bitte wählen Sie einen Wert aus der Liste.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
              Return False
            End If

          Case clsEnums.eEditDataFieldUser.SQLSelect, clsEnums.eEditDataFieldUser.SQLUpdate, clsEnums.eEditDataFieldUser.DisableUserSQL, clsEnums.eEditDataFieldUser.DisableHerausgabeLocalizer, clsEnums.eEditDataFieldUser.EditKorrekturItems, clsEnums.eEditDataFieldUser.Export, clsEnums.eEditDataFieldUser.Import, clsEnums.eEditDataFieldUser.FFHMonitoring, clsEnums.eEditDataFieldUser.NoFalse, clsEnums.eEditDataFieldUser.NoIntern, clsEnums.eEditDataFieldUser.OnlyProtect, clsEnums.eEditDataFieldUser.ExportMBCS
            NewValue_Str = If(txtWert.Value?.ToString(), "")

            If NewValue_Str = 0 Then
              clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Wert", "Bitte wählen Sie einen Wert aus der Liste.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
              Return False
            End If
            ' A right selection of 2 is saved as 0, while 1 passes through unchanged.
            If NewValue_Str = 2 Then NewValue_Str = 0
        End Select
      Else
        NewValue_Str = NewValue
      End If

      ' Progress is shown only for more than five users, through ProgressService in code-driven
      ' mode and through the footer bar otherwise.
      If _GUID_User.Count > 5 Then
        If IsIntern_Auto = True Then
          pt = Standard.BaseClasses.ProgressService.Start(New Standard.BaseClasses.clsProgressInfo() With {.Value = 0, .MinValue = 0, .MaxValue = _GUID_User.Count, .Increment = 1, .Title = _App.Version.AppTitle, .InfoText = "Die Daten werden gespeichert... Bitte warten...", .AllowCancel = False, .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"})
        Else
          With FormFooter
            .ProgressValue = 0
            .ProgressMinimum = 0
            .ProgressMaximum = _GUID_User.Count
            .ProgressStep = 1
            .ProgressVisible = True
          End With
        End If
      End If

      ' GUIDs are collected into comma-separated batches. A batch is flushed once its length
      ' exceeds MaxQueryLength, or at the last GUID. With 38-character formatted GUIDs and a limit
      ' of 100, the lengths run 38, 77 and 116, so each batch holds three GUIDs, and a batch can
      ' overrun the limit by one entry.
      For i As Integer = 0 To _GUID_User.Count - 1
        If GUIDs.ToString.Trim = "" Then
          GUIDs.Append(FormatGUID(_GUID_User(i), _App.Database.OLEDBConnection, ","))
        Else
          GUIDs.Append("," & FormatGUID(_GUID_User(i), _App.Database.OLEDBConnection, ","))
        End If

        If GUIDs.Length > _App.Database.MaxQueryLength Or i = _GUID_User.Count - 1 Then
          SaveDataEx(oEditDataField, NewValue_Str, GUIDs.ToString, DateChanged)

          ' Cleared after each flush so the next batch starts without a leading comma.
          GUIDs.Clear()
        End If

        ' Progress advances once per GUID rather than per batch, which matches the maximum set to
        ' the GUID count.
        If IsIntern_Auto = True Then
          If pt IsNot Nothing Then pt.PerformStep()
        Else
          If FormFooter.ProgressVisible = True Then FormFooter.ProgressPerformStep()
        End If
      Next

      ' In interactive mode the footer bar is hidden again; in code-driven mode the progress task
      ' is finished and released.
      If pt IsNot Nothing Then
        pt?.Finish()

        pt = Nothing
      Else
        FormFooter.ProgressVisible = False
      End If

      If HasError = True Then
        clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht vollständig gespeichert", "Die Daten konnten nicht vollständig gespeichert werden.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
        RaiseEvent DataSaved()

        _HasSaved = True
        Return True
      Else
        RaiseEvent DataSaved()
      End If

      ' Marks the dialog as having saved, which Cancel uses to return OK.
      _HasSaved = True
      Return True
    Catch ex As Exception
      _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "SaveData")

      Throw New Exception("Die Daten konnten nicht erfolgreich gespeichert werden.", ex)
    Finally
      ' Only interactive mode disabled the buttons, so only it re-enables them.
      If IsIntern_Auto = False Then
        FormFooter.ApplyButtonEnabled = True
        FormFooter.OKButtonEnabled = True
        FormFooter.CancelButtonEnabled = True
      End If
    End Try
  End Function

  ''' <summary>
  ''' The dialog closes only when SaveData returns True; a validation failure keeps it open for
  ''' correction.
  ''' </summary>
  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
    If CheckDataForApply() = False Then Exit Sub

    If SaveData() = True Then
      Me.DialogResult = Windows.Forms.DialogResult.OK
      Me.Close()
    End If
  End Sub

  ''' <summary>
  ''' Users without the right are told and the form closes before any field is loaded. Otherwise the
  ''' field list is built only now, once Application has been set.
  ''' </summary>
  Private Sub frmEditData_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    If DarfBenutzerPflegen() = False Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", "Sie besitzen keine Berechtigung für diese Aktion.", _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1)
      Me.Close()
      Exit Sub
    End If

    FillFields()
    cboField.Focus()
  End Sub

  ''' <summary>
  ''' Paired with PopupOpened so that Apply and OK are unavailable while the list popup is open,
  ''' matching the popup check in CheckDataForApply.
  ''' </summary>
  Private Sub txtWert_PopupClosed() Handles txtWert.PopupClosed
    FormFooter.ApplyButtonEnabled = True
    FormFooter.OKButtonEnabled = True
  End Sub

  Private Sub txtWert_PopupOpened() Handles txtWert.PopupOpened
    FormFooter.ApplyButtonEnabled = False
    FormFooter.OKButtonEnabled = False
  End Sub
#End Region

End Class
End Namespace
