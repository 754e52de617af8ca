' The form is a wizard dialog that collects the settings for a bulk export of FFH assessment data,
' either for species (Arten) or for LRT. The constructor stores the application object and fills
' the yes/no choice for federal monitoring. Assigning ExportType rebuilds the list of reporting
' periods and loads the last-saved values for that type from the registry, so callers set it
' before showing the form. BeforeFinish checks the period and output folder and blocks finishing
' if either is missing or invalid. Finish writes the values back under keys for the current type
' and closes with OK, after which callers read the public properties.
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraWizard
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
  ''' <summary>
  ''' Assistent zum gesammelten Export von FFH-Bewertungsdaten (Arten oder LRT) an das BfN
  ''' </summary>
  Partial Public Class frmAssiExportFFHBulk
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Klassen-Deklarationen - Allgemein"

    ''' <summary>
    ''' All saved settings share this registry section; the Arten or LRT suffix on each key keeps
    ''' the two export types apart.
    ''' </summary>
    Private Const cRegistryName = "Assistents.frmAssiExportFFHBulk"

    ''' <summary>
    ''' RefreshDesign and the event handlers use this without a Nothing check, so the constructor
    ''' argument must be a live application object.
    ''' </summary>
    Private _App As clsApplication = Nothing   ' Applikation

    Private _IsLoading As Boolean = False

#End Region 'Klassen-Deklarationen - Allgemein

    Public Sub New(ByVal Application As clsApplication)

      ' Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()

      ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

      _App = Application
      ' InitForm runs after InitializeComponent because it fills controls that the designer code
      ' creates.
      InitForm()

    End Sub

#Region "Klassen-Deklarationen - Properties"

    Public Enum eType
      Arten = 1
      LRT = 2
    End Enum

    Private _ExportType As eType = eType.Arten
    ''' <summary>
    ''' Every assignment, even of the same value, calls RefreshDesign, which reloads the saved
    ''' values and overwrites whatever the user has already entered.
    ''' </summary>
    Public Property ExportType As eType
      Get
        Return _ExportType
      End Get
      Set(value As eType)
        _ExportType = value
        RefreshDesign()
      End Set
    End Property

    Public ReadOnly Property FolderPath As String
      Get
        FolderPath = txtAusgabePfad.Value
      End Get
    End Property

    Public ReadOnly Property Jahr As Integer
      Get
        ' A missing or non-numeric selection yields 0, which BeforeFinish treats as "no period
        ' chosen"; a valid value is the end year of the chosen period.
        Jahr = If(clsGlobalFunctions.IsNumber(cboJahr.Value), CInt(cboJahr.Value), 0)
      End Get
    End Property

    Public ReadOnly Property OnlyBundesmonitoring As Boolean
      Get
        ' Only item key 1 ("Ja") gives True; "Nein" or an empty selection both give False.
        OnlyBundesmonitoring = (cboBundesmonitoring.Value = CStr(1))
      End Get
    End Property

    Public ReadOnly Property Personenkennzeichen As String
      Get
        Personenkennzeichen = txtPersonenkennzeichen.Value
      End Get
    End Property

    Public Sub RefreshDesign()

      Me.Text = If(ExportType = eType.LRT, "FFH-Monitoring gesammelt exportieren (LRT)",
        "FFH-Monitoring gesammelt exportieren (Arten)")

      cboJahr.Clear()
      Dim jahrVon As Integer
      Dim jahrBis As Integer
      Dim periodeJahr As Integer
      ' The loop offers periods from number 3 up to the current one. Each item's key is the end
      ' year, but its label adds one to both years, e.g. start 2012 and end 2017 display as "2013
      ' bis 2018".
      For p = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        jahrVon = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(p)
        jahrBis = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(p)
        cboJahr.AddItem(jahrBis, (jahrVon + 1) & " bis " & (jahrBis + 1))
        ' This picks the end year of the period containing the current year as the default; if no
        ' period matches, periodeJahr stays 0.
        If jahrVon <= Now.Year AndAlso Not jahrBis < Now.Year Then
          periodeJahr = jahrBis
        End If
      Next

      Select Case ExportType

        Case eType.Arten
          ' The saved period wins over the default; without a saved value the default is
          ' periodeJahr.
          cboJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrArten", CStr(periodeJahr))
          txtPersonenkennzeichen.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PersonenkennzeichenArten", "")
          ' The saved flag is "1" or "0", and CBool maps it to item 1 or 2; without a saved value
          ' "1" gives "Ja".
          cboBundesmonitoring.Value = CStr(If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringArten", CStr(1))), 1, 2))
          txtAusgabePfad.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FolderPathArten", "")

        Case eType.LRT
          cboJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrLRT", CStr(periodeJahr))
          txtPersonenkennzeichen.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PersonenkennzeichenLRT", "")
          cboBundesmonitoring.Value = CStr(If(CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringLRT", CStr(1))), 1, 2))
          txtAusgabePfad.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FolderPathLRT", "")

      End Select

    End Sub

#End Region 'Klassen-Deklarationen - Properties

#Region "Klassen-Deklarationen - Methoden (Privat)"

    Private Sub InitForm()

      _IsLoading = True

      With Page_Auswahl
        .DescriptionText = "Legen Sie Berichtszeitraum und Ausgabeverzeichnis fest."
        .Text = "Angaben zum Export"
      End With

      With cboBundesmonitoring
        .Clear()
        ' Keys 1 and 2 must match the CStr(1) test in OnlyBundesmonitoring and the 1/2 mapping in
        ' RefreshDesign.
        .AddItem(1, "Ja", "", Nothing)
        .AddItem(2, "Nein", "", Nothing)
        .IsButtonVisible = False
      End With

      _IsLoading = False

    End Sub

#End Region 'Klassen-Deklarationen - Methoden (Privat)

#Region "Klassen-Deklarationen - Ereigniss"

    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
      DialogResult = System.Windows.Forms.DialogResult.Cancel
      Close()
    End Sub

    ''' <summary>
    ''' This runs only after BeforeFinish did not cancel, so cboJahr holds a nonzero numeric year
    ''' and CInt below succeeds.
    ''' </summary>
    Private Sub WizardControl_Finish(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Finish

      Select Case ExportType
        Case eType.Arten
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FolderPathArten", txtAusgabePfad.Value)
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrArten", CStr(CInt(cboJahr.Value)))
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PersonenkennzeichenArten", txtPersonenkennzeichen.Value)
          ' The flag is stored as "1"/"0" so that RefreshDesign can turn it back into a combo key
          ' with CBool.
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringArten", CStr(IIf(OnlyBundesmonitoring, "1", "0")))
        Case eType.LRT
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FolderPathLRT", txtAusgabePfad.Value)
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrLRT", CStr(CInt(cboJahr.Value)))
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PersonenkennzeichenLRT", txtPersonenkennzeichen.Value)
          _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringLRT", CStr(IIf(OnlyBundesmonitoring, "1", "0")))
      End Select

      ' Callers should read FolderPath, Jahr and the other properties only when the result is OK.
      DialogResult = System.Windows.Forms.DialogResult.OK
      Close()
    End Sub

    Private Sub WizardControl_BeforeFinish(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish

      ' Only the selection page is validated; finishing from any other page passes without checks.
      Dim PageName As String = WizardControl.SelectedPage.Name

      Select Case PageName
        Case Page_Auswahl.Name
          ' Checks run in order (period, empty path, invalid path) and stop at the first failure;
          ' e.Cancel keeps the wizard open for correction.
          If Jahr = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Berichtszeitraum ausgewählt", "Bitte wählen Sie einen Berichtszeitraum für den Export aus.",
                                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            e.Cancel = True
            Exit Sub
          ElseIf txtAusgabePfad.Value = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Ausgabeverzeichnis angegeben", "Bitte geben Sie ein Ausgabeverzeichnis für den Export an.",
                                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            e.Cancel = True
            Exit Sub
          ElseIf Not txtAusgabePfad.PfadGueltig("Bitte geben Sie ein gültiges Ausgabeverzeichnis für den Export an.",
                                              _App.Version.AppTitle, "") Then
            e.Cancel = True
            Exit Sub
          End If
        Case Else
          'nothing
      End Select

    End Sub

#End Region 'Klassen-Deklarationen - Ereigniss

  End Class
End Namespace
