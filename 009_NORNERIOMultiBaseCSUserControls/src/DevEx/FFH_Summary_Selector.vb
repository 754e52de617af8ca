' Provides a selector control in which the user picks an FFH species, a reporting period and a
' mode, then asks for a summary. Assigning Application runs a one-time initialization that fills
' the species dropdown, the period combo and the mode combo. The host reads Mode, ID_Art and Jahr
' and handles DoSummary, which the start button raises. RefreshCombos reads _App, so it relies on
' Application having been set first.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard

Namespace DevEx
Public Class FFH_Summary_Selector
  Inherits Standard.Controls.DevEx.ctlBase

  Private Const cRegistryName As String = "UserControls.FFH_Summary_Selector"

  Private _App As clsApplication = Nothing
  Private _IsInit As Boolean = False

#Region "Events"

  Public Event DoSummary()

#End Region

#Region "Properties"

  Public ReadOnly Property Mode As clsEnums.eFFHMode
    Get
      ' Any other value, including an empty or non-numeric selection, falls back to monitoring.
      If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboModus.Value) AndAlso CInt(cboModus.Value) = clsEnums.eFFHMode.FFHManagement Then
        Return clsEnums.eFFHMode.FFHManagement
      End If

      Return clsEnums.eFFHMode.FFHMonitoring
    End Get
  End Property

  <ComponentModel.Browsable(False), ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      ' Assigning Nothing is ignored, so the previous application and the filled combos stay as
      ' they are.
      If value Is Nothing Then Exit Property

      _App = value

      InitControl()
    End Set
  End Property

  Public Property ID_Art As Integer
    Get
      If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then Return CInt(txtArt.Value)
      ' Returning Nothing from an Integer property yields 0, so no species selection reads as 0.
      Return Nothing
    End Get
    Set(value As Integer)
      txtArt.Value = CStr(value)
    End Set
  End Property

  Public ReadOnly Property Jahr As Integer
    Get
      ' The placeholder entry has value 0 and returns 0. Period entries hold "ZR" plus the end
      ' year, so "ZR2018" returns 2018. That is the stored end year, not the year shown in the
      ' label.
      If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then
        Return CInt(cboJahr.Value)
      ElseIf Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value.ToString.Replace("ZR", "")) Then
        Return CInt(cboJahr.Value.ToString.Replace("ZR", ""))
      Else
        Return Nothing
      End If

    End Get
  End Property

#End Region

#Region "Control Init"

  Private Sub InitControl()
    ' The _IsInit flag makes the fill run only once. Later Application assignments just replace
    ' _App.
    If _IsInit Then Exit Sub
    If _App Is Nothing Then Exit Sub

    ' ########
    ' Kombos
    ' ########

    RefreshCombos()

    ' Auswertungen
    ModusFuellen()

    _IsInit = True

  End Sub

#End Region

#Region "Kombos"

  Private Sub ModusFuellen()
    With cboModus
      .Clear()
      .IsSorted = False
      .AddItem(CInt(clsEnums.eFFHMode.FFHMonitoring), "FFH-Monitoring", "")
      .AddItem(CInt(clsEnums.eFFHMode.FFHManagement), "FFH-Managementplanung", "")
      .Value = clsEnums.eFFHMode.FFHMonitoring
    End With
  End Sub

  Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
    Dim cols As New List(Of String)
    Dim sColText As String = ""

    If Control Is txtArt Then
      sColText = "Art_User_Display"

      ' A blank id becomes "0", so the dropdown is given a numeric value.
      If sValue.Trim = "" Then sValue = "0"

      ' The species table is built and attached when the dropdown has none or the FFH species
      ' dataset is not cached. Otherwise the existing table's values are cleared.
      If txtArt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) Then
        ' DataSource ist nicht gesetzt, ....

        cols.Clear()
        cols.Add(sColText)

        With txtArt
          .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
          .OwnerForm = Me.ParentForm

          .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True), sColText, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), cols)
        End With

      Else
        ' Combo aktualisieren

        cols.Clear()
        cols.Add(sColText)
        txtArt.VisibleColumns = cols

        With txtArt
          _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
        End With

      End If

      If txtArt.DisplayMember <> sColText Then txtArt.DisplayMember = sColText

      With txtArt
        If .MustRefresh Then .Refresh()
        .Value = sValue
      End With

    End If

  End Sub

  Public Sub RefreshCombos()
    Dim iStartYear As Integer = 0
    Dim iEndYear As Integer = 0

    ' Die Combos nur bereinigen oder auch neu setzen ....
    CheckCombo(txtArt, ID_Art)

    ' Berichtszeiträume
    With cboJahr
      .Clear()
      .IsSorted = False

      .AddItem(0, "- keine Auswahl -", "")

      ' Periods run from 3 up to the current year's period number. If that number is below 3, only
      ' the placeholder is listed.
      For i As Integer = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        iStartYear = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
        iEndYear = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)

        ' Es wird der logische ZR verwendet. Das ist nicht optimal, da wir physikalische ZR haben. Wird mangels Alternative trotzdem übernommen.

        .AddItem("ZR" & iEndYear, (iStartYear + 1) & " bis " & (iEndYear + 1), "")
      Next

      ' Selecting the placeholder makes Jahr read 0 after every refresh.
      .Value = 0
    End With

  End Sub

  Public Sub CloseCombos()
    txtArt.ClosePopup(False)
  End Sub

#End Region

#Region "Control Events"

  Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
    ' The button only raises the event, so the handler must read the properties itself.
    RaiseEvent DoSummary()
  End Sub

#End Region

End Class
End Namespace
