' Collects an output file, a reporting period and an export mode for exporting assessment data,
' and remembers these choices between runs. The constructor fills the period list with FFH data
' periods from period 3 up to the current one. It makes the period containing the current year the
' default, then restores the saved file, period and mode. Picking a file also records it as
' confirmed, and the Finish handler passes that name to clsAusgabedatei.Pruefen. Only when that
' check passes are the three values saved and the dialog closed with OK.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Namespace DevEx
Public Class frmAssiExportFFHExcel

    Private Const cRegistryName As String = "Assistents.frmAssiExportFFHExcel"

    Public ReadOnly Property Filename As String
        Get
            Return txtFileName.Value
        End Get
    End Property


    ''' <summary>
    ''' Falls back to 1, the "Nur FFH-Monitoring" entry, when the combo holds no numeric key.
    ''' </summary>
    Public ReadOnly Property Modus As clsEnums.eFFHMode
        Get
            If IsNumber(cboExportType.Value) Then
                Return CInt(cboExportType.Value)
            Else
                Return 1
            End If
        End Get
    End Property

    Public ReadOnly Property Jahr As Integer
        Get
            ' 0 matches the key of the "Alle Daten" entry and is also returned for any non-numeric
            ' value.
            If Not IsNumber(cboJahr.Value) Then Return 0
            Return CInt(cboJahr.Value)
        End Get
    End Property

    ''' <summary>
    ''' Only changes the window caption; nothing else depends on it.
    ''' </summary>
    Public WriteOnly Property IstLRT As Boolean
        Set(value As Boolean)
            Me.Text = If(value, "Bewertungsdaten exportieren (LRT)", "Bewertungsdaten exportieren (Arten)")
        End Set
    End Property

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Empty until a file is chosen through the save dialog; Finish hands it to the output-file
    ''' check together with the text box.
    ''' </summary>
    Private _AusgabedateiBestaetigt As String = ""

    Public Sub New(Application As clsApplication)
        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _App = Application
        WizardControl.ZurueckSichtbar = False
        WizardControl.FertigErlaubt = True


        Page_Main.DescriptionText = "Legen Sie Datei, Berichtszeitraum und Exportmodus fest."
        Page_Main.Text = "Angaben zum Export"

        With cboExportType
            .Clear()
            .AddItem(0, "Alle Daten")
            .AddItem(1, "Nur FFH-Monitoring")
            .AddItem(2, "Nur FFH-Managementplanung")
        End With

        cboJahr.Clear()
        cboJahr.AddItem(0, "Alle Daten")

        Dim JahrAnfang As Integer
        Dim JahrEnde As Integer
        Dim DefaultJahr As Integer

        ' Periods before number 3 are never offered.
        Const cStartPeriode As Integer = 3

        '************************** FFH-Monitoring

        For p = cStartPeriode To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)

            JahrAnfang = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(p)
            JahrEnde = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(p)

            ' The key is the period's end year, while the label shifts both years by one; a period
            ' from 2012 to 2017 would show "2013 bis 2018" with key 2017.
            cboJahr.AddItem(JahrEnde, CStr(JahrAnfang + 1) & " bis " & CStr(JahrEnde + 1))
            ' If no listed period contains the current year, DefaultJahr stays 0, so the fallback
            ' selects "Alle Daten".
            If JahrAnfang <= Now.Year AndAlso JahrEnde >= Now.Year Then
                DefaultJahr = JahrEnde
            End If

        Next

        '*************************** Initialisierung

        txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                                                                       cRegistryName,
                                                                       "FileName", "")

        cboJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                                                                  cRegistryName,
                                                                  "Jahr", CStr(DefaultJahr))

        ' Round-tripping through CInt turns the stored text into plain integer text matching the
        ' combo keys.
        cboExportType.Value = CStr(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                                                                  cRegistryName,
                                                                  "ExportType", "1")))
    End Sub

#Region " *** Eingabe *** "
    '----------------------------------------------------------------------------------------------------
    Private Sub txtFileName_ButtonClick(Sender As Object) Handles txtFileName.ButtonClick
        Dim Dateiname As String = _App.ShowSaveFileDialog("Bewertungsdaten exportieren",
                                                         cRegistryName, "FileName",
                                                         "Microsoft-Excel Dateien (*.xlsx)|*.xlsx|" &
                                                         "OpenDocument Spreadsheet (*.ods)|*.ods|" &
                                                         "Microsoft-Access Datenbanken (*.mdb)|*.mdb",
                                                         1, "*.xlsx", "")
        ' A blank result leaves both the shown file and the confirmed name unchanged.
        If Dateiname.Trim = "" Then Exit Sub
        txtFileName.Value = Dateiname
        _AusgabedateiBestaetigt = Dateiname
    End Sub
#End Region

#Region " *** Navigation *** "
    '-------------------------------------------------------------------------------------------------------
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' When the check fails, the dialog stays open and no setting is saved.
        If Not clsAusgabedatei.Pruefen(_App, txtFileName, ".xlsx", _AusgabedateiBestaetigt) Then Exit Sub
        'Speichern
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                    "FileName", Filename)
        ' Stored as integer text so the constructor can restore it as a combo key.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                    "Jahr", CStr(CInt(cboJahr.Value)))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName,
                                                    "ExportType", CStr(Modus))

        ' DialogResult is set before closing so the caller sees OK.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
#End Region


End Class
End Namespace
