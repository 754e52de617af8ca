' Wizard dialog that collects the settings for exporting a Mark input file (.inp): the output
' file, a year range, season filters for ringing and recovery, and how the winter period is
' defined. The constructor fills the choice lists and restores the last used values from the
' application registry store. Page changes check the file and the year range through
' clsAusgabedatei. Finish checks the custom winter dates and reruns CheckData, then writes every
' value back under the same keys and closes with OK. After that, the caller reads the parsed
' results through the read-only properties.
#Region " Imports "
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
#End Region

Namespace DevEx
Public Class frmAssiExportMark

#Region " Konstanten "
    ''' <summary>
    ''' Registry section shared by the constructor's reads and the Finish handler's writes; the key
    ''' names in both places must match for values to survive between sessions.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiMarkExport"
#End Region

#Region " Eigene Ereignisse "
#End Region

#Region " Eigene Eigenschaften "

    ''' <summary>
    ''' Any state other than the database option being checked, including neither option checked, is
    ''' reported as ActiveFilter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus() As clsEnums.eDataSourceMode
        Get
            If optDataBase.Checked Then
                Return clsEnums.eDataSourceMode.DataBase
            Else
                Return clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property
#End Region

#Region " Eigene Variablen "

    ''' <summary>
    ''' Trimmed file name last chosen through the file dialog; it starts empty and is passed to
    ''' clsAusgabedatei.Pruefen with the text box when leaving the file page.
    ''' </summary>
    Private _AusgabedateiBestaetigt As String = ""

    Private Const cApplicationName As String = "MultiBaseCS"
    Private _App As clsApplication

    ''' <summary>
    ''' Accepted year bounds used by CheckData and the page check; the end defaults to the current
    ''' year when the form is built, and callers may override both through the properties before
    ''' showing the form.
    ''' </summary>
    Private _ValidJahrStart As Integer = 1900
    Private _ValidJahrEnd As Integer = Year(Now)

#End Region

#Region " Standard-Ereignisse "

    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' App
        _App = Application

        WizardControl.HilfeSichtbar = True

        txtFileName.Value = ""
        txtFileName.IsReadOnly = False

        ' Both yes/no lists use the keys "0" and "1"; UseAllDataFromRingnummer and UseHalbjahre
        ' test for "1".
        JaNeinFuellen(cboUseAllDataFromRingnummer)
        JaNeinFuellen(cboUseHalbjahre)

        ' IsSorted is False so the items keep this order; the keys 0 to 2 are cast straight to
        ' eBatBaseZeitraum in Zeitraum_Beringung, so they must match that enum's values.
        With cboBeringung
            .IsSorted = False
            .Clear()
            .AddItem(0, "Sommer und Winter", "", Nothing)
            .AddItem(1, "Sommer", "", Nothing)
            .AddItem(2, "Winter", "", Nothing)
        End With

        With cboWiederfund
            .IsSorted = False
            .Clear()
            .AddItem(0, "Sommer und Winter", "", Nothing)
            .AddItem(1, "Sommer", "", Nothing)
            .AddItem(2, "Winter", "", Nothing)
        End With

        ' Keys 0 to 2 are cast to eBatBaseZeitraumModusBeriWF in Zeitraum_ModusBeriWF.
        With cboBeringungZuWiederfund
            .IsSorted = False
            .Clear()
            .AddItem(0, "Alle Wiederfunde", "", Nothing)
            .AddItem(1, "Nur Wiederfunde im gleichen Zeitraum", "", Nothing)
            .AddItem(2, "Nur Wiederfunde im anderen Zeitraum", "", Nothing)
        End With

        ' Keys start at 1: mode 2 makes UseArtensteckbrief true, and mode 3 enables the winter
        ' date fields and the WinterStart and WinterEnde results.
        With cboZeitraumModus
            .IsSorted = False
            .Clear()
            .AddItem(1, "Starre Daten (Oktober - März)", "", Nothing)
            .AddItem(2, "Nach Artensteckbrief", "", Nothing)
            .AddItem(3, "Benutzerdefinierte Daten", "", Nothing)
        End With

        ' The winter fields start disabled; cboZeitraumModus_ValueChanged turns them on only for
        ' mode 3.
        txtWinterEnde.Enabled = False
        txtWinterStart.Enabled = False


        ' Missing settings fall back to empty text, "yes" for both yes/no lists, season 0,
        ' relation 0 and mode 1.
        With _App.NetObjects.Registry
            txtFileName.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "LastExportMarkFile", "")
            txtJahrBis.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "JahrBis", "")
            txtJahrVon.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "JahrVon", "")
            txtWinterEnde.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", "")
            txtWinterStart.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterStart", "")
            ' Booleans are stored as the text of True or False and converted back with CBool; for
            ' example, a stored "False" becomes "0" (Nein).
            cboUseAllDataFromRingnummer.Value = If(CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", CStr(True))), "1", "0")
            cboUseHalbjahre.Value = If(CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseHalbjahre", CStr(True))), "1", "0")
            cboBeringung.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "Beringung", CStr(0))
            cboWiederfund.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CStr(0))
            cboZeitraumModus.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", CStr(1))
            cboBeringungZuWiederfund.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "BeringungZuWiederfund", CStr(0))
        End With
    End Sub

    ''' <summary>
    ''' Shared helper that refills a yes/no list with key "0" for Nein and key "1" for Ja.
    ''' </summary>
    Private Shared Sub JaNeinFuellen(ByVal Feld As Eingabe)
        With Feld
            .Clear()
            .AddItem("0", "Nein", "", Nothing)
            .AddItem("1", "Ja", "", Nothing)
        End With
    End Sub

#End Region

#Region " Eigene Properties "

    Public Property ValidJahrStart() As Integer
        Get
            Return _ValidJahrStart
        End Get
        Set(ByVal Value As Integer)
            _ValidJahrStart = Value
        End Set
    End Property

    Public Property ValidJahrEnd() As Integer
        Get
            Return _ValidJahrEnd
        End Get
        Set(ByVal Value As Integer)
            _ValidJahrEnd = Value
        End Set
    End Property

    Public ReadOnly Property MarkFile() As String
        Get
            Return txtFileName.Value.Trim
        End Get
    End Property

    ''' <summary>
    ''' A non-numeric or empty entry yields 0, which CheckData treats as missing.
    ''' </summary>
    Public ReadOnly Property Jahr_Start() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtJahrVon.Value) Then
                Return CInt(txtJahrVon.Value)
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property Jahr_Ende() As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtJahrBis.Value) Then
                Return CInt(txtJahrBis.Value)
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property Zeitraum_Wiederfund() As clsEnums.eBatBaseZeitraum
        Get
            Return CType(cboWiederfund.Value, clsEnums.eBatBaseZeitraum)
        End Get
    End Property

    Public ReadOnly Property Zeitraum_Beringung() As clsEnums.eBatBaseZeitraum
        Get
            Return CType(cboBeringung.Value, clsEnums.eBatBaseZeitraum)
        End Get
    End Property

    Public ReadOnly Property Zeitraum_ModusBeriWF() As clsEnums.eBatBaseZeitraumModusBeriWF
        Get
            Return CType(cboBeringungZuWiederfund.Value, clsEnums.eBatBaseZeitraumModusBeriWF)
        End Get
    End Property

    Public ReadOnly Property UseAllDataFromRingnummer() As Boolean
        Get
            Return cboUseAllDataFromRingnummer.Value = "1"
        End Get
    End Property

    Public ReadOnly Property UseHalbjahre() As Boolean
        Get
            Return cboUseHalbjahre.Value = "1"
        End Get
    End Property

    ''' <summary>
    ''' True only when the species profile mode (key 2) is chosen.
    ''' </summary>
    Public ReadOnly Property UseArtensteckbrief() As Boolean
        Get
            If cboZeitraumModus.Value = 2 Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns a date only in custom mode 3. It first tries the text as a full date, then appends
    ''' "2000" so a day and month entry completes to a date in year 2000. For example, "31.03."
    ''' becomes "31.03.2000" under a day.month. culture. Any other text gives Nothing.
    ''' </summary>
    Public ReadOnly Property WinterEnde() As Date?
        Get
            If cboZeitraumModus.Value = 3 Then
                If IsDate(txtWinterEnde.Value) Then
                    Return CType(txtWinterEnde.Value, Date)
                ElseIf IsDate(txtWinterEnde.Value + "2000") Then
                    Return CType(txtWinterEnde.Value + "2000", Date)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same parsing rules as WinterEnde, applied to the start field.
    ''' </summary>
    Public ReadOnly Property WinterStart() As Date?
        Get
            If cboZeitraumModus.Value = 3 Then
                If IsDate(txtWinterStart.Value) Then
                    Return CType(txtWinterStart.Value, Date)
                ElseIf IsDate(txtWinterStart.Value + "2000") Then
                    Return CType(txtWinterStart.Value + "2000", Date)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
    End Property


#End Region

#Region " Eigene Methoden "
    ''' <summary>
    ''' Final gate before Finish accepts the dialog: it needs a non-blank file name, two numeric
    ''' non-zero years, both inside ValidJahrStart..ValidJahrEnd, and an end year not before the
    ''' start. For example, from 1950 to 1920 with bounds starting at 1900 passes the range checks
    ''' but fails the order check.
    ''' </summary>
    Private Function CheckData() As Boolean

        If txtFileName.Value.Trim = "" Then
            Return False
        End If
        If Jahr_Start = 0 Then
            Return False
        End If
        If Jahr_Ende = 0 Then
            Return False
        End If

        If Jahr_Start < ValidJahrStart Or Jahr_Start > ValidJahrEnd Then Return False
        If Jahr_Ende < ValidJahrStart Or Jahr_Ende > ValidJahrEnd Then Return False

        If Jahr_Ende < Jahr_Start Then Return False

        Return True

    End Function

#End Region

#Region " Control Ereignisse "
    ''' <summary>
    ''' Sets up the control's file dialog through the ByRef arguments: a save dialog that starts
    ''' from the current value, asks before overwriting, and offers only *.inp.
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
        Cancel = False
        FileName = txtFileName.Value
        DialogType = Eingabe.eDialogType.SaveFileDialog
        Title = "Mark-Datei exportieren"
        OverwritePromt = True

        FileFilter = "Mark-Datei (*.inp)|*.inp"

        FilterIndex = 1

    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps the wizard on the current page. The file page is checked with the
    ''' ".inp" extension and the confirmed name, the properties page is checked for the year range,
    ''' and other pages pass unchecked.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext

        Select Case (WizardControl.SelectedPage.Name)
            Case (Page_File.Name)
                If Not clsAusgabedatei.Pruefen(_App, txtFileName, ".inp", _AusgabedateiBestaetigt) Then
                    e.Cancel = True
                End If
            Case (Page_Properties.Name)
                If Not clsAusgabedatei.JahrePruefen(_App, Jahr_Start, Jahr_Ende, ValidJahrStart, ValidJahrEnd) Then
                    e.Cancel = True
                End If
        End Select

        ' Resets the cursor whether or not the move was cancelled.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Records the dialog's choice so the file page check receives it as the confirmed name.
    ''' </summary>
    Private Sub txtFileName_FileDialogFinished() Handles txtFileName.FileDialogFinished
        _AusgabedateiBestaetigt = txtFileName.Value.Trim
    End Sub

    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Help

        _App.System.ShowHelp(clsEnums.eHelpContext.Export_Mark_Datei_BatBase, "")

    End Sub

    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        ' Closing with Cancel saves nothing to the registry.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish

        ' The custom dates are only checked in mode 3. Each field must parse either as typed or
        ' with "2000" appended, the same rule the WinterStart and WinterEnde properties use. Exit
        ' Sub leaves the form open for correction.
        If cboZeitraumModus.Value = 3 Then
            If Not IsDate(txtWinterStart.Value + "2000") AndAlso Not IsDate(txtWinterStart.Value) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Startdatum", "Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If Not IsDate(txtWinterEnde.Value + "2000") AndAlso Not IsDate(txtWinterEnde.Value) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Enddatum", "Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        End If

        ' Rechecks everything, because the page checks run only when moving forward and fields may
        ' have changed since.
        If Not CheckData() Then
            'Abbruch
            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Eingaben", "Die eingegebenen Daten können nicht verwendet werden.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        With Me
            ' DialogResult is set before the settings are saved and the form is closed, so the
            ' caller sees OK.
            .DialogResult = DialogResult.OK
            With _App.NetObjects.Registry
                .Save34uFormSetting(cApplicationName, cRegistryName, "LastExportMarkFile", CType(txtFileName.Value, String))
                .Save34uFormSetting(cApplicationName, cRegistryName, "JahrBis", CType(txtJahrBis.Value, String))
                .Save34uFormSetting(cApplicationName, cRegistryName, "JahrVon", CType(txtJahrVon.Value, String))
                .Save34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", CType(txtWinterEnde.Value, String))
                .Save34uFormSetting(cApplicationName, cRegistryName, "WinterStart", CType(txtWinterStart.Value, String))
                ' Written as the text of True or False to match the CBool read in the constructor.
                .Save34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", CStr(cboUseAllDataFromRingnummer.Value = "1"))
                .Save34uFormSetting(cApplicationName, cRegistryName, "UseHalbjahre", CStr(cboUseHalbjahre.Value = "1"))
                ' The season keys are saved as plain integers and restored directly as list
                ' values.
                .Save34uFormSetting(cApplicationName, cRegistryName, "Beringung", CStr(CInt(cboBeringung.Value)))
                .Save34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CStr(CInt(cboWiederfund.Value)))
                .Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", cboZeitraumModus.Value)
                .Save34uFormSetting(cApplicationName, cRegistryName, "BeringungZuWiederfund", CStr(CInt(cboBeringungZuWiederfund.Value)))
            End With
            .Close()
        End With
    End Sub

    ''' <summary>
    ''' Keeps the winter fields editable only in mode 3, the only mode in which their values are
    ''' used.
    ''' </summary>
    Private Sub cboZeitraumModus_ValueChanged() Handles cboZeitraumModus.ValueChanged
        If cboZeitraumModus.Value = 3 Then
            txtWinterStart.Enabled = True
            txtWinterEnde.Enabled = True
        Else
            txtWinterStart.Enabled = False
            txtWinterEnde.Enabled = False
        End If
    End Sub
#End Region

End Class
End Namespace
