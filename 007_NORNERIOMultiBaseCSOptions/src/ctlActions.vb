' Holds a settings page for action defaults: which defaults to use, default Beobachter, Bestimmer
' and Herkunft, a default Quelle, a flag-service choice and a picture folder, all kept in a
' clsActions object. Setting Application creates or rebinds that object, LoadData fills the
' flag-service list and then copies the settings into the controls, and Store writes them back
' only after an edit. While controls are filled from code, _NoToDo makes the change handlers skip
' writing to the settings, so loading alone never counts as an edit. Two buttons clear stored
' "don't show again" answers in the registry and reload the application's cached selection lists.
Imports Microsoft.VisualBasic.Strings
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.TourExplorer.Version
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.Windows.Forms
Imports System.Object
Imports Microsoft.Win32
Imports NORNERIO.Standard.Controls.Eingabe


Public Class ctlActions

#Region "... Felddeklarationen ..."

  Public Event ResetMessages()
  Private _App As clsApplication = Nothing
  Private _ActionSettings As clsActions = Nothing
  ''' <summary>
  ''' Set by the change handlers when _NoToDo is off, and read by Store to decide whether anything
  ''' is written.
  ''' </summary>
  Private _HasChanged As Boolean = False
  ''' <summary>
  ''' Suppression flag: while True, ControlChanged and ValueChanged leave the settings object and
  ''' _HasChanged untouched, so controls can be filled from code without recording an edit.
  ''' </summary>
  Private _NoToDo As Boolean = False
  ''' <summary>
  ''' One-shot guard for FillCombos, set only after a successful fill.
  ''' </summary>
  Private _IsLoadet As Boolean = False
  ''' <summary>
  ''' One-shot guard for ReadSettings, set only after every control was filled without error, so a
  ''' failed read is retried on the next LoadData.
  ''' </summary>
  Private _ReadSettings As Boolean = False

#End Region

#Region "... Eigenschaften ..."

  Public ReadOnly Property HasChanged() As Boolean
    Get
      Return _HasChanged
    End Get
  End Property

  ''' <summary>
  ''' The constructor assigns this property, so _ActionSettings exists from construction on, even if
  ''' Nothing is passed.
  ''' </summary>
  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value

      ' The first assignment creates the settings object, and later ones only rebind it, so values
      ' already edited in it are kept.
      If _ActionSettings Is Nothing Then
        _ActionSettings = New clsActions(_App)
      Else
        _ActionSettings.Application = _App
      End If
    End Set
  End Property

#End Region

#Region "... Initialisierung ..."

  Public Sub New(ByVal Application As clsApplication)

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Initialisierungen nach dem Aufruf von InitializeComponent() hinzufügen.
    Me.Application = Application

  End Sub

#End Region

#Region "... Methoden ..."

  ''' <summary>
  ''' FillCombos runs first so the flag-service box has its items before ReadSettings assigns its
  ''' value; the return value of FillCombos is ignored, and any exception yields False.
  ''' </summary>
  Public Function LoadData() As Boolean

    Try
      Call FillCombos()
      Return ReadSettings()
    Catch ex As Exception
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Without an edit nothing is written and True is returned, and a failure while storing yields
  ''' False.
  ''' </summary>
  Public Function Store() As Boolean

    Try
      If _HasChanged Then

        Return _ActionSettings.Store
      Else
        Return True
      End If

    Catch ex As Exception
      Return False
    End Try

  End Function

  Private Function ReadSettings() As Boolean

    ' Local snapshot of the field (it shadows the property), restored at the end so reading never
    ' counts as an edit.
    Dim HasChanged As Boolean = False
    Dim lstIgnoredColumnNames As New List(Of String)

    'Falls Einstellungen bereits gelesen...hier aussteigen...
    If _ReadSettings = True Then
      Return True
    End If

    ' Leaves _ReadSettings False, so a later call after Application is set will still read.
    If _App Is Nothing Then
      'Noch nicht initialisiert...
      Return False
    End If

    Try
      _NoToDo = True

      HasChanged = _HasChanged

      chkDefaultBeobachter.Checked = _ActionSettings.UseDefaultBeobachter
      chkDefaultHerkunft.Checked = _ActionSettings.UseDefaultHerkunft
      chkDefaultBestimmer.Checked = _ActionSettings.UseDefaultBestimmer
      chkDefaultQuelle.Checked = _ActionSettings.UseDefaultQuelle
      chkDefaultFlagService.Checked = _ActionSettings.UseDefaultFlagService

      ' A blank GUID is replaced by the empty Guid formatted with FormatGUID_Std, so the box
      ' always gets a formatted value.
      Dim g_str As String = _ActionSettings.GUID_DefaultBeobachter
      If g_str.Trim = "" Then
        g_str = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      End If
      With cboDefaultBeobachter
        ' The table is (re)loaded when the box has none or the dataset is not cached; `Or`
        ' evaluates both sides. Otherwise the existing table only gets ClearValues. The display
        ' column is passed in the ignored-column list.
        If .DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) = False Then
          lstIgnoredColumnNames.Clear()
          lstIgnoredColumnNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

          .Type = FilterTextBoxStyle.eType.FilterWebWithID
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, 0, ""), _
                        CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)), _
                        CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)), _
                        lstIgnoredColumnNames)
          .IsShowAllIfOnlyOneLeft = True

        Else
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End If
        ' Refresh only when the box reports it is needed, before the value is assigned, so the
        ' value is looked up in current data.
        If .MustRefresh Then .Refresh()
        .Value = g_str
      End With

      g_str = _ActionSettings.GUID_DefaultBestimmer
      If g_str.Trim = "" Then
        g_str = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      End If
      With cboDefaultBestimmer
        ' This box takes its cache check, table and members from the Beobachter dataset type, like
        ' cboDefaultBeobachter.
        If .DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) = False Then
          lstIgnoredColumnNames.Clear()
          lstIgnoredColumnNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

          .Type = FilterTextBoxStyle.eType.FilterWebWithID
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, 0, ""), _
                        CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)), _
                        CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)), _
                        lstIgnoredColumnNames)
          .IsShowAllIfOnlyOneLeft = True
        Else
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        End If
        If .MustRefresh Then .Refresh()
        .Value = g_str
      End With

      g_str = _ActionSettings.GUID_DefaultHerkunft
      If g_str.Trim = "" Then
        g_str = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
      End If
      With cboDefaultHerkunft
        ' Same pattern as above, but with the Fund dataset type.
        If .DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Fund) = False Then
          lstIgnoredColumnNames.Clear()
          lstIgnoredColumnNames.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fund))

          .Type = FilterTextBoxStyle.eType.FilterWebWithID
          .OwnerForm = ParentForm
          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fund, True, 0, 0, ""), _
                        CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fund)), _
                        CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fund)), _
                        lstIgnoredColumnNames)
          .IsShowAllIfOnlyOneLeft = True

        Else
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fund)
        End If
        If .MustRefresh Then .Refresh()
        .Value = g_str
      End With

      txtDefaultQuelle.Value = _ActionSettings.DefaultQuelle
      ' CStr of a Boolean gives "True" or "False", the same form FillCombos uses for its default
      ' and ValueChanged converts back with CBool.
      cboDefaultFlagService.Value = CStr(_ActionSettings.DefaultFlagService)

      txtPfad.Value = _ActionSettings.PicturePath

      ' Restores the flag and clears suppression only after all controls are filled, because each
      ' assignment above may raise a change event.
      _HasChanged = HasChanged
      _NoToDo = False
      _ReadSettings = True

      Return True

    Catch ex As Exception

      ' On failure suppression is lifted and the snapshot restored, but _ReadSettings stays False.
      _NoToDo = False
      _HasChanged = HasChanged

      Return False
    End Try

  End Function

  'Steuert, welche Controls bedient werden können in Abhängigkeit von CheckBoxen
  Private Sub ControlChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefaultBeobachter.CheckedChanged, _
                                                                                                 chkDefaultHerkunft.CheckedChanged, _
                                                                                                 chkDefaultBestimmer.CheckedChanged, _
                                                                                                 chkDefaultQuelle.CheckedChanged, _
                                                                                                 chkDefaultFlagService.CheckedChanged
    ' All five checkbox states are copied on each event, not only the sender's, so the settings
    ' always mirror the whole group. CheckControls runs even while suppressed, so enabling follows
    ' checkboxes set from code too.
    Try
      If _NoToDo = False Then
        _HasChanged = True

        _ActionSettings.UseDefaultBeobachter = chkDefaultBeobachter.Checked
        _ActionSettings.UseDefaultHerkunft = chkDefaultHerkunft.Checked
        _ActionSettings.UseDefaultBestimmer = chkDefaultBestimmer.Checked
        _ActionSettings.UseDefaultQuelle = chkDefaultQuelle.Checked
        _ActionSettings.UseDefaultFlagService = chkDefaultFlagService.Checked
      End If

      System.Windows.Forms.Application.DoEvents()
      Call CheckControls()
    Catch ex As Exception
    End Try
  End Sub

  'Standardverzeichnis für die Bilder und Dokumente...
  Private Sub txtPfad_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String) Handles txtPfad.FileDialog
    ' The ByRef parameters configure the dialog: a folder picker, not cancelled, starting at the
    ' current path.
    Cancel = False
    FileName = txtPfad.Value
    DialogType = eDialogType.eFolder
    Title = "Verzeichnis wählen..."
  End Sub

  'Wenn sich ein Wert ändert --> Einstellungsobjekt aktualisieren
  Private Sub ValueChanged() Handles cboDefaultBeobachter.ValueChanged, cboDefaultBestimmer.ValueChanged, cboDefaultHerkunft.ValueChanged, txtDefaultQuelle.ValueChanged, cboDefaultFlagService.ValueChanged, txtPfad.ValueChanged
    ' Each event writes all six values back; the flag-service value is converted with CBool from
    ' its "True"/"False" form.
    Try
      If _NoToDo = False Then
        _HasChanged = True

        _ActionSettings.GUID_DefaultBeobachter = cboDefaultBeobachter.Value
        _ActionSettings.GUID_DefaultHerkunft = cboDefaultHerkunft.Value
        _ActionSettings.GUID_DefaultBestimmer = cboDefaultBestimmer.Value

        _ActionSettings.DefaultQuelle = txtDefaultQuelle.Value
        _ActionSettings.DefaultFlagService = CBool(cboDefaultFlagService.Value)

        _ActionSettings.PicturePath = txtPfad.Value
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Function FillCombos() As Boolean

    Dim HasChanged As Boolean = False

    Try
      ' The list is built only once; later calls return True without touching the box.
      If _IsLoadet = True Then
        Return True
      End If

      _NoToDo = True

      HasChanged = _HasChanged
      ' Unsorted, so "Synchronisieren" (True) stays first; the default is False until ReadSettings
      ' assigns the stored value.
      With cboDefaultFlagService
        .Clear()
        .IsSorted = False
        .AddItem(True, "Synchronisieren")
        .AddItem(False, "Nicht Synchronisieren")
        .Value = CStr(False)
      End With

      ' Sets the initial enabling from the checkbox states before any settings are read.
      Call CheckControls()
      System.Windows.Forms.Application.DoEvents()

      _NoToDo = False
      _IsLoadet = True
      _HasChanged = HasChanged
      Return True

    Catch ex As Exception
      _NoToDo = False
      _HasChanged = HasChanged
      Return False
    End Try

  End Function

  Private Sub ResetMsg(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResetMsg.Click

    ' Registry path (not a number) under HKEY_CURRENT_USER whose named values are deleted below.
    Dim lngFolder As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\DontShowMeThisDialogAgain"

    Try
      If MessageBox.Show("Möchten Sie die Einstellungen für alle nicht mehr angezeigten Meldungen zurücksetzen?", _
                         Application.Version.AppTitle, _
                         MessageBoxButtons.OKCancel, _
                         MessageBoxIcon.Question, _
                         MessageBoxDefaultButton.Button1) = MsgBoxResult.Ok Then

        ' Disabled after confirmation so the reset is not repeated from this instance.
        cmdResetMsg.Enabled = False

        ' Removes the MsgBoxes subkey below the application's area under "VB and VBA Program
        ' Settings", the location Visual Basic's SaveSetting uses, then the three named values.
        Call _App.NetObjects.Registry.DeleteSubKey(clsRegistry.eRegistryType.HKEY_CURRENT_USER, "Software\VB and VBA Program Settings\" & Application.Version.AppTitle, "MsgBoxes")

        Call _App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, lngFolder, "MultiBaseCS_Exit")
        Call _App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, lngFolder, "MultiBaseCS_InfoBundesland")
        Call _App.NetObjects.Registry.DeleteSetting(clsRegistry.eRegistryType.HKEY_CURRENT_USER, lngFolder, "MultiBaseCS_KeinePunkteInDerKarte")
      End If

    Catch ex As Exception
    End Try

  End Sub

  'Passt die Controls an
  Private Sub CheckControls()

    ' Each input is usable only while its checkbox is ticked; txtPfad has no checkbox and is not
    ' changed here.
    cboDefaultBeobachter.Enabled = chkDefaultBeobachter.Checked
    cboDefaultHerkunft.Enabled = chkDefaultHerkunft.Checked
    cboDefaultBestimmer.Enabled = chkDefaultBestimmer.Checked
    txtDefaultQuelle.Enabled = chkDefaultQuelle.Checked
    cboDefaultFlagService.Enabled = chkDefaultFlagService.Checked

  End Sub

  Private Sub cmdResetComboBoxLists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResetComboBoxLists.Click

    Try
      If MessageBox.Show("Möchten Sie die Auswahllisten zurücksetzen?", _
                         Application.Version.AppTitle, _
                         MessageBoxButtons.OKCancel, _
                         MessageBoxIcon.Question, _
                         MessageBoxDefaultButton.Button1) = MsgBoxResult.Ok Then
        If _App Is Nothing Then
          Exit Sub
        End If

        ' Refreshes every cached dataset; the boxes on this control are not refilled by this
        ' handler, and ReadSettings will not run again once it has succeeded.
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.All)
      End If

    Catch ex As Exception
    End Try

  End Sub

#End Region

End Class
