' Collects a Zentrale, a ring series and either one ring number or a numeric range, and hands them
' back as a list of clsBirdBaseRingnummer objects. On Shown the Zentrale drop-down is filled (home
' or non-home Zentralen). A Zentrale change refills the ring series list, and a ring series change
' locks or unlocks the ring number fields through RefreshButtons. Setting Application,
' IsHomeZentrale or IsIncludeVerweisZentralen clears _IsFormInit, so the next Shown rebuilds the
' lists. OK validates the numbers before closing with DialogResult.OK, after which the caller
' reads RingnummerData.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace BirdBase
Public Class frmCreateNestverweise

#Region "Module ID"
  ''' <summary>
  ''' Passed as the module id when loading the Zentralen, and used as the ID_AddIn filter in the
  ''' ring series SQL.
  ''' </summary>
  Private Const cID_Modul As Integer = 14
#End Region

#Region "Private members"

  Private _App As clsApplication = Nothing
  Private _Functions As clsBirdBaseFunctions = Nothing

  ''' <summary>
  ''' Makes Shown skip rebuilding the lists. Only Shown sets it, and the setters below and a cache
  ''' miss clear it.
  ''' </summary>
  Private _IsFormInit As Boolean = False
  Private _IsHomeZentrale As Boolean = True
  Private _IsIncludeVerweisZentralen As Boolean = False

#End Region

#Region "Properties"

  ''' <summary>
  ''' Created on first access with whatever _App is set at that moment.
  ''' </summary>
  Private ReadOnly Property Functions() As clsBirdBaseFunctions
    Get
      If _Functions Is Nothing Then
        _Functions = New clsBirdBaseFunctions(_App)
      End If
      Return _Functions
    End Get
  End Property

  ''' <summary>
  ''' Numeric start and end give one entry per integer in the inclusive range: start 100 and end 103
  ''' give 100, 101, 102 and 103. Start greater than end gives an empty list. A non-numeric start
  ''' gives one entry with the trimmed start text, or none if the start is blank. Each entry gets
  ''' GUID_Zentrale and the ring series display text, not its GUID.
  ''' </summary>
  Public ReadOnly Property RingnummerData() As List(Of clsBirdBaseRingnummer)
    Get
      Dim iBirdBaseRingnummern As New List(Of clsBirdBaseRingnummer)
      If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(RingnummerStart) And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(RingnummerEnde) Then
        If Not (CInt(RingnummerStart) > CInt(RingnummerEnde)) Then
          Dim iBirdBaseRingnummer As NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer
          For iRingnummer As Integer = CInt(RingnummerStart) To CInt(RingnummerEnde)
            iBirdBaseRingnummer = New clsBirdBaseRingnummer(_App)
            iBirdBaseRingnummer.SetData(GUID_Zentrale, Ringserie, CStr(iRingnummer))
            iBirdBaseRingnummern.Add(iBirdBaseRingnummer)
          Next
        End If
      Else
        ' Reached when start or end is not numeric, and the end is ignored here; a blank start
        ' yields an empty list.
        If (RingnummerStart.Trim <> "") Then
          Dim iBirdBaseRingnummer As New NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseRingnummer(_App)
          iBirdBaseRingnummer.SetData(GUID_Zentrale, Ringserie, RingnummerStart.Trim)
          iBirdBaseRingnummern.Add(iBirdBaseRingnummer)
        End If
      End If

      Return iBirdBaseRingnummern
    End Get
  End Property

  Private ReadOnly Property RingnummerStart() As String
    Get
      Return txtRingnummerStart.Value.Trim
    End Get
  End Property

  ''' <summary>
  ''' A blank end falls back to the trimmed start, so a single number is treated as a range of one.
  ''' A non-blank end is returned untrimmed.
  ''' </summary>
  Private ReadOnly Property RingnummerEnde() As String
    Get
      If txtRingnummerEnde.Value.Trim = "" Then
        Return txtRingnummerStart.Value.Trim
      Else
        Return txtRingnummerEnde.Value
      End If
    End Get
  End Property

  Private ReadOnly Property GUID_Zentrale() As String
    Get
      Return txtZentrale.Value
    End Get
  End Property

  Private ReadOnly Property Zentrale() As String
    Get
      Return _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale
    End Get
  End Property

  ''' <summary>
  ''' This is the shown text of the ring series, while GUID_Ringserie below is the selected value
  ''' used for the empty check.
  ''' </summary>
  Private ReadOnly Property Ringserie() As String
    Get
      Return txtRingserie.Text
    End Get
  End Property

  Private ReadOnly Property GUID_Ringserie() As String
    Get
      Return txtRingserie.Value
    End Get
  End Property

  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
      _IsFormInit = False
    End Set
  End Property

  Public Property IsIncludeVerweisZentralen() As Boolean
    Get
      Return _IsIncludeVerweisZentralen
    End Get
    Set(ByVal value As Boolean)
      ' Assigning the current value again returns early, so it does not force a rebuild.
      If (_IsIncludeVerweisZentralen = value) Then Exit Property
      _IsIncludeVerweisZentralen = value
      _IsFormInit = False
    End Set
  End Property

  Public Property IsHomeZentrale() As Boolean
    Get
      Return _IsHomeZentrale
    End Get
    Set(ByVal value As Boolean)
      If (_IsHomeZentrale = value) Then Exit Property
      _IsHomeZentrale = value
      _IsFormInit = False
    End Set
  End Property

#End Region

#Region "Constructor/Destructor"

  ''' <summary>
  ''' Assigning through the property also clears _IsFormInit, so the first Shown always fills the
  ''' lists.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    InitializeComponent()
    Me.Application = Application
  End Sub

#End Region

#Region "Eventhandlers"

  Private Sub frmCreateBeobachtung_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    ' If the Ringserie combo dataset has dropped out of the cache, rebuild even when already
    ' initialised.
    If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Ringserie) Then _IsFormInit = False
    If _IsFormInit = True Then Exit Sub

    FillZentralen()
    RefreshButtons()

    _IsFormInit = True
  End Sub

  ''' <summary>
  ''' Loads current Zentralen through the Ringserie combo dataset, filtered by the home flag. In the
  ''' non-home filter, a NULL home flag counts as not home.
  ''' </summary>
  Private Sub FillZentralen()

    Dim iList As New List(Of String)
    Dim iCriteria As String = ""
    If IsHomeZentrale Then
      iCriteria = "(Flag_HomeZentrale=1 AND Flag_Aktuell=1)"
    Else
      iCriteria = "((Flag_HomeZentrale IS NULL OR Flag_HomeZentrale=0) AND Flag_Aktuell=1)"
    End If
    Dim iDatatable As DataTable = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ringserie, True, 0, cID_Modul, iCriteria, "")
    Dim DefaultGUID As String = ""
    ' Each row overwrites DefaultGUID, so it ends as the GUID_Beobachter of the last row, or stays
    ' "" when no rows came back.
    For Each iDataRow As DataRow In iDatatable.Rows
      DefaultGUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(iDataRow.Item("GUID_Beobachter"), "").ToString
    Next


    iList.Clear()
    ' The only column listed for the drop-down is the dataset's display member.
    iList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ringserie))

    With txtZentrale
      .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
      .OwnerForm = Me.ParentForm
      .AddDataTable(iDatatable, _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ringserie), _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Ringserie), iList)
      .IsShowAllIfOnlyOneLeft = True
      If .MustRefresh Then
        .Refresh()
      End If
    End With

    ' For home Zentralen the default is preselected and the ring series filled straight away.
    ' Otherwise the empty GUID is set, so RefreshButtons locks and clears all inputs until a
    ' Zentrale is picked.
    If IsHomeZentrale Then
      txtZentrale.Value = DefaultGUID
      FillRingserien()
    Else
      txtZentrale.Value = System.Guid.Empty.ToString
    End If
    RefreshButtons()
  End Sub

  Private Sub txtZentrale_ValueChanged(ByVal Sender As System.Object) Handles txtZentrale.ValueChanged
    FillRingserien()
  End Sub

  Private Sub txtRingserie_ValueChanged(ByVal Sender As System.Object) Handles txtRingserie.ValueChanged
    RefreshButtons()
  End Sub

  ''' <summary>
  ''' Rebuilds the ring series drop-down for the current Zentrale and sets its default and the
  ''' focus. With an empty Zentrale GUID it only refreshes the input state.
  ''' </summary>
  Private Sub FillRingserien()

    Dim iStringBuilder As New System.Text.StringBuilder
    Dim iList As New List(Of String)
    Dim iCriteria As String = ""
    Dim iDatatable As DataTable = Nothing
    Dim iDataRow As DataRow
    Dim iDefaultGUID As String

    iDefaultGUID = System.Guid.Empty.ToString
    ' The previous table is disposed and detached before a new one is built.
    If Not txtRingserie.DataTable Is Nothing Then
      txtRingserie.DataTable?.Dispose()
      txtRingserie.DataTable = Nothing
    End If

    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Zentrale) Then
      RefreshButtons()
      Exit Sub
    Else
      If IsIncludeVerweisZentralen Then
        ' The Zentrale supplies an SQL fragment of its aliases, optionally with its Verweis
        ' Zentralen, which is placed inside the IN list below.
        iCriteria = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_And_Verweis_InSQL(True)
      Else
        iCriteria = _App.NetObjects.BirdBaseZentralen.ZentraleByGUID(GUID_Zentrale).Zentrale_Alias_InSQL(True)
      End If
    End If

    If IsHomeZentrale Then
      iStringBuilder.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
      iStringBuilder.Append("FROM tblRingserien ")
      iStringBuilder.Append("WHERE Zentrale IN (" & iCriteria.Trim & ") AND ID_AddIn=" & cID_Modul)
      iDatatable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, iStringBuilder.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)

      ' A placeholder row with the empty GUID goes first, so choosing it locks the ring number
      ' fields.
      iDataRow = iDatatable.NewRow
      With iDataRow
        .Item("Ringserie") = "- keine Auswahl -"
        .Item("GUID_Ringserie") = System.Guid.Empty.ToString
      End With
      iDatatable.Rows.InsertAt(iDataRow, 0)
    Else

      ' With this setting the query uses WHERE 1=0, which returns an empty table with the right
      ' columns, so only the fixed rows added below are offered.
      If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
        iStringBuilder.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
        iStringBuilder.Append("FROM tblRingserien ")
        iStringBuilder.Append("WHERE 1=0")
        iDatatable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, iStringBuilder.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
      Else

        iStringBuilder.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
        iStringBuilder.Append("FROM tblRingserien ")
        iStringBuilder.Append("WHERE Zentrale IN (" & iCriteria.Trim & ") AND ID_AddIn=" & cID_Modul)
        iDatatable = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, iStringBuilder.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
      End If

      ' Each InsertAt(0) pushes earlier rows down. The final order is K.A. when the setting is on,
      ' then R.U., then "- keine Auswahl -", then any queried series.
      iDataRow = iDatatable.NewRow
      With iDataRow
        .Item("Ringserie") = "- keine Auswahl -"
        .Item("GUID_Ringserie") = System.Guid.Empty.ToString
      End With
      iDatatable.Rows.InsertAt(iDataRow, 0)

      iDataRow = iDatatable.NewRow
      With iDataRow
        .Item("Ringserie") = "R.U."
        .Item("GUID_Ringserie") = "{69F15680-980A-45A3-8EA3-497A49FF0F75}"
      End With
      iDatatable.Rows.InsertAt(iDataRow, 0)

      If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
        iDataRow = iDatatable.NewRow
        With iDataRow
          .Item("Ringserie") = "K.A."
          .Item("GUID_Ringserie") = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
        End With
        iDatatable.Rows.InsertAt(iDataRow, 0)
        ' With the setting on, K.A. is preselected; for home Zentralen iDefaultGUID stays the
        ' empty GUID, which selects the placeholder.
        iDefaultGUID = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
      Else
        iDefaultGUID = ""
      End If

    End If

    iList.Add("Ringserie")

    With txtRingserie
      .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
      .IsReadOnly = False
      .OwnerForm = Me.ParentForm
      .AddDataTable(iDatatable, "Ringserie", "GUID_Ringserie", iList)
      .IsShowAllIfOnlyOneLeft = True
    End With
    If txtRingserie.MustRefresh Then
      txtRingserie.Refresh()
    End If
    txtRingserie.Value = iDefaultGUID

    ' Home: the numbers are cleared and focus goes to the series. Non-home with K.A. preset: the
    ' series is already chosen, so the numbers are cleared and focus goes to the start number.
    If IsHomeZentrale Then
      txtRingnummerStart.Value = ""
      txtRingnummerEnde.Value = ""
      txtRingserie.Focus()
    Else

      If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
        txtRingnummerStart.Value = ""
        txtRingnummerEnde.Value = ""
        txtRingnummerStart.Focus()
      Else
        txtRingserie.Focus()
      End If

    End If

    RefreshButtons()
  End Sub

  ''' <summary>
  ''' Locks inputs in a chain. No Zentrale locks and clears the series and both numbers. No ring
  ''' series locks and clears both numbers. Otherwise both numbers are editable. FillRingserien
  ''' unlocks the series field itself.
  ''' </summary>
  Private Sub RefreshButtons()
    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Zentrale) Then
      txtRingserie.IsReadOnly = True
      txtRingserie.Value = ""

      txtRingnummerEnde.IsReadOnly = True
      txtRingnummerEnde.Value = ""

      txtRingnummerStart.IsReadOnly = True
      txtRingnummerStart.Value = ""
    Else
      If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then
        txtRingnummerEnde.IsReadOnly = True
        txtRingnummerEnde.Value = ""

        txtRingnummerStart.IsReadOnly = True
        txtRingnummerStart.Value = ""
      Else
        txtRingnummerEnde.IsReadOnly = False
        txtRingnummerStart.IsReadOnly = False
      End If
    End If
  End Sub

  Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' A non-numeric start passes only when it equals the effective end, giving a single free-text
  ''' ring. Start "AB12" with a blank end passes, while start "AB12" with end "AB15" is rejected.
  ''' </summary>
  Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(RingnummerStart) Then
      If (RingnummerStart.Trim <> RingnummerEnde.Trim) Then
        MessageBox.Show("Bitte geben Sie eine gültige (numerische) erste Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        txtRingnummerStart.Focus()
        Exit Sub
      End If
    End If

    ' Because RingnummerEnde falls back to the start, this is blank only when the start is blank
    ' too.
    If Not RingnummerEnde.Trim = "" Then
      If Not (RingnummerStart.Trim = RingnummerEnde.Trim) Then
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(RingnummerEnde) Then
          MessageBox.Show("Bitte geben Sie eine gültige (numerische) letzte Ringnummer an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
          txtRingnummerEnde.Focus()
          Exit Sub
        ElseIf CInt(RingnummerStart) > CInt(RingnummerEnde) Then
          MessageBox.Show("Bitte geben Sie einen gültigen Ringnummernbereich an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
          txtRingnummerStart.Focus()
          Exit Sub
        End If
      End If
    End If

    ' On success the caller can read RingnummerData, which builds its list from the same validated
    ' values.
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

#End Region

End Class
End Namespace
