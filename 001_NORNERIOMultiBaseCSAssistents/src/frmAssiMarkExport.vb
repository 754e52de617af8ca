' Collects the settings for exporting a Mark file (.inp) in a wizard form and exposes them to the
' caller through read-only properties. The constructor fills the combo boxes with fixed codes and
' then restores the last used values from the registry. BeforeNext checks the file page and the
' winter-period page before the user may move on. Finish runs CheckData, stores every input back
' to the registry under the same keys the constructor reads, and closes the form. The year and
' date properties turn the raw text entries into numbers or dates, with 0 or Nothing standing for
' unusable input.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.Eingabe

''' <summary>
''' Assistent für den Export einer Mark-Datei
''' </summary>
Public Class frmAssiMarkExport

#Region "Memberdeklarationen"

    ' Mit diesen Konstanten wird festgelegt, wohin die Benutzereinstellungen
    ' in der Registry geschrieben werden
    Private Const cRegistryName = "Assistents.frmAssiMarkExport"
    ''' <summary>
    ''' Also used as the caption of every message box shown by this form.
    ''' </summary>
    Private Const cApplicationName = "MultiBaseCS"

#End Region

#Region "Properties"

    ''' <summary>
    ''' The option buttons are tested in order and the first checked one wins; if none is checked
    ''' the result falls back to DataBase.
    ''' </summary>
    Public ReadOnly Property DataSourceModus() As eDataSourceMode
        Get
            If optListe.Checked = True Then Return eDataSourceMode.DataBase
            If optDataBase.Checked = True Then Return eDataSourceMode.Database
            If optFilter.Checked = True Then Return eDataSourceMode.ActiveFilter

            Return eDataSourceMode.DataBase
        End Get
    End Property

    ''' <summary>
    ''' Lower bound used by CheckData; years below it are rejected.
    ''' </summary>
    Private _ValidJahrStart As Integer = 1900
    Public Property ValidJahrStart() As Integer
        Get
            Return _ValidJahrStart
        End Get
        Set(value As Integer)
            _ValidJahrStart = value
        End Set
    End Property

    ''' <summary>
    ''' Evaluated once when the form is created, so by default the latest accepted year is the year
    ''' the wizard was opened.
    ''' </summary>
    Private _ValidJahrEnd As Integer = Year(Now)
    Public Property ValidJahrEnd() As Integer
        Get
            Return _ValidJahrEnd
        End Get
        Set(value As Integer)
            _ValidJahrEnd = value
        End Set
    End Property


    Public ReadOnly Property MarkFile() As String
        Get

            Return txtFileName.Value.Trim

        End Get
    End Property

    ''' <summary>
    ''' Non-numeric text yields 0, which CheckData treats as missing, so 0 can never be a valid
    ''' start year.
    ''' </summary>
    Public ReadOnly Property Jahr_Start() As Integer
        Get
            If IsNumeric(txtJahrVon.Value) Then
                Return CInt(txtJahrVon.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Jahr_Start: text that is not a number gives 0, and CheckData then rejects it.
    ''' </summary>
    Public ReadOnly Property Jahr_Ende() As Integer
        Get
            If IsNumeric(txtJahrBis.Value) Then
                Return CInt(txtJahrBis.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' The combo stores codes 0 to 2 (set up in the constructor); the integer is converted
    ''' implicitly to the enum, so those codes must match the enum values.
    ''' </summary>
    Public ReadOnly Property Zeitraum_Wiederfund() As eBatBaseZeitraum
        Get
            Return CInt(cboWiederfund.Value)
        End Get
    End Property

    Public ReadOnly Property Zeitraum_Beringung() As eBatBaseZeitraum
        Get
            Return CInt(cboBeringung.Value)
        End Get
    End Property

    ''' <summary>
    ''' Combo codes 0, 1 and 2 select all recoveries, only those in the same period or only those in
    ''' the other period.
    ''' </summary>
    Public ReadOnly Property Zeitraum_ModusBeriWF() As eBatBaseZeitraumModusBeriWF
        Get
            Return CInt(cboBeringungZuWiederfund.Value)
        End Get
    End Property

    Public ReadOnly Property UseAllDataFromRingnummer() As Boolean
        Get
            Return chkUseAllDataFromRingnummer.Checked
        End Get
    End Property

    Public ReadOnly Property UseHalbjahre() As Boolean
        Get
            Return chkUseHalbjahre.Checked
        End Get
    End Property

    Public ReadOnly Property UseArtensteckbrief() As Boolean
        Get
            ' Mode code 2 is the entry added for the species profile; codes 1 and 3 give False.
            If cboZeitraumModus.Value = 2 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing unless mode 3 (user-defined dates) is selected and the text can be read as a
    ''' date.
    ''' </summary>
    Public ReadOnly Property WinterEnde() As Nullable(Of Date)
        Get
            Dim result As Nullable(Of Date)

            If cboZeitraumModus.Value = 3 Then

                If IsDate(txtWinterEnde.Value) Then
                    Return CDate(txtWinterEnde.Value)
                ElseIf IsDate(txtWinterEnde.Value & "2000") Then
                    Return CDate(txtWinterEnde.Value & "2000")
                End If

            End If

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same parsing as WinterEnde: a full date is used as is, otherwise the text is completed with
    ''' the year 2000; any other case returns Nothing.
    ''' </summary>
    Public ReadOnly Property WinterStart() As Nullable(Of Date)
        Get
            Dim result As Nullable(Of Date)

            If cboZeitraumModus.Value = 3 Then

                If IsDate(txtWinterStart.Value) Then
                    Return CDate(txtWinterStart.Value)
                ElseIf IsDate(txtWinterStart.Value & "2000") Then
                    Return CDate(txtWinterStart.Value & "2000")
                End If

            End If

            Return result
        End Get
    End Property

#End Region

#Region "Konstruktor"

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Initialisierungen...
        txtFileName.Value = ""
        ' The path is only set through the file dialog handled in txtFileName_FileDialog.
        txtFileName.IsReadOnly = True
        ' Sorting is turned off so the entries keep the code order 0, 1, 2 used by the Zeitraum
        ' properties.
        cboBeringung.IsSorted = False
        cboBeringung.Clear()
        cboBeringung.AddItem(0, "Sommer und Winter")
        cboBeringung.AddItem(1, "Sommer")
        cboBeringung.AddItem(2, "Winter")
        cboWiederfund.IsSorted = False
        cboWiederfund.Clear()
        cboWiederfund.AddItem(0, "Sommer und Winter")
        cboWiederfund.AddItem(1, "Sommer")
        cboWiederfund.AddItem(2, "Winter")

        cboBeringungZuWiederfund.IsSorted = False
        cboBeringungZuWiederfund.Clear()
        cboBeringungZuWiederfund.AddItem(0, "Alle Wiederfunde")
        cboBeringungZuWiederfund.AddItem(1, "Nur Wiederfunde im gleichen Zeitraum")
        cboBeringungZuWiederfund.AddItem(2, "Nur Wiederfunde im anderen Zeitraum")

        cboZeitraumModus.IsSorted = False
        cboZeitraumModus.Clear()
        cboZeitraumModus.AddItem(1, "Starre Daten (Oktober - März)")
        cboZeitraumModus.AddItem(2, "Nach Artensteckbrief")
        cboZeitraumModus.AddItem(3, "Benutzerdefinierte Daten")

        ' The winter date fields start disabled; cboZeitraumModus_ValueChanged enables them only
        ' for mode 3.
        txtWinterEnde.Enabled = False
        txtWinterStart.Enabled = False

        ' Vorbelegen mit den letzten Einstellungen (hier aus der Registry lesen) ...
        With New clsRegistry
            ' The combos are filled above before this block, so the stored codes can select
            ' existing entries. Defaults when a key is missing: empty texts, both checkboxes True,
            ' codes 0, and mode 1.
            txtFileName.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "LastExportMarkFile", "")
            txtJahrBis.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "JahrBis", "")
            txtJahrVon.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "JahrVon", "")
            txtWinterEnde.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", "")
            txtWinterStart.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterStart", "")
            chkUseAllDataFromRingnummer.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", CStr(True)))
            chkUseHalbjahre.Checked = CBool(.Get34uFormSetting(cApplicationName, cRegistryName, "UseHalbjahre", CStr(True)))
            cboBeringung.Value = CInt(CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "Beringung", CStr(0))))
            cboWiederfund.Value = CInt(CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CStr(0))))
            cboZeitraumModus.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", CStr(1)))
            cboBeringungZuWiederfund.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "BeringungZuWiederfund", CStr(0)))
        End With

    End Sub

#End Region

    ''' <summary>
    ''' The ByRef arguments configure the dialog the file control shows: a save dialog that starts
    ''' from the current path and offers only .inp files (FilterIndex is 1-based).
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String) Handles txtFileName.FileDialog
        Try
            Cancel = False

            FileName = txtFileName.Value
            DialogType = eDialogType.FileSaveDialog
            Title = "Mark-Datei exportieren ..."
            FileFilter = "Mark-Datei (*.inp)|*.inp"
            FilterIndex = 1

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs before the wizard leaves a page; setting e.Cancel keeps the user on the current page.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Try
            With Me.WizardControl
                Select Case .SelectedPage.Name
                    Case Page_File.Name
                        If txtFileName.Value = "" Then
                            MessageBox.Show("Es ist keine Export Mark-Datei festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            e.Cancel = True

                            Exit Sub
                        End If

                    Case Page_DataFilter.Name
                        ' Einstellungen für das Winterquartier prüfen
                        If cboZeitraumModus.Value = 3 Then
                            ' Uses the same two parse attempts as WinterStart and WinterEnde, so
                            ' any value passing here also yields a date from those properties.
                            If Not IsDate(txtWinterStart.Value & "2000") And Not IsDate(txtWinterStart.Value) Then
                                MessageBox.Show("Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                e.Cancel = True

                                Exit Sub

                            ElseIf Not IsDate(txtWinterEnde.Value & "2000") And Not IsDate(txtWinterEnde.Value) Then
                                MessageBox.Show("Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                e.Cancel = True

                                Exit Sub
                            End If
                        End If

                End Select
            End With

        Catch ex As Exception

        Finally
            ' Errors inside the checks are swallowed; the cursor is reset in every case.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        ' Tells the caller that the export was cancelled.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish

        With New clsRegistry
            Try
                ' Exit Sub still runs the Finally block, so the form closes without DialogResult
                ' OK and no settings are saved.
                If Not CheckData() Then
                    MessageBox.Show("Die eingegebenen Daten können nicht verwendet werden.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Exit Sub
                End If

                ' Set before saving, so the caller sees OK even if writing to the registry fails,
                ' because that exception is swallowed.
                Me.DialogResult = Windows.Forms.DialogResult.OK

                ' The key names must match those read in the constructor, or the values will not
                ' be restored next time.
                .Save34uFormSetting(cApplicationName, cRegistryName, "LastExportMarkFile", txtFileName.Value)
                .Save34uFormSetting(cApplicationName, cRegistryName, "JahrBis", txtJahrBis.Value)
                .Save34uFormSetting(cApplicationName, cRegistryName, "JahrVon", txtJahrVon.Value)

                .Save34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", txtWinterEnde.Value)
                .Save34uFormSetting(cApplicationName, cRegistryName, "WinterStart", txtWinterStart.Value)

                .Save34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", CStr(chkUseAllDataFromRingnummer.Checked))
                .Save34uFormSetting(cApplicationName, cRegistryName, "UseHalbjahre", CStr(chkUseHalbjahre.Checked))

                .Save34uFormSetting(cApplicationName, cRegistryName, "Beringung", CInt(cboBeringung.Value))
                .Save34uFormSetting(cApplicationName, cRegistryName, "Wiederfund", CInt(cboWiederfund.Value))

                .Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", cboZeitraumModus.Value)
                .Save34uFormSetting(cApplicationName, cRegistryName, "BeringungZuWiederfund", CInt(cboBeringungZuWiederfund.Value))

            Catch ex As Exception

            Finally
                ' Runs after success, after a failed check and after a registry error alike.
                Me.Close()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Returns True only for a non-blank file name and two numeric years inside the
    ''' ValidJahrStart..ValidJahrEnd range, bounds included. Example with the defaults: 1900 and the
    ''' current year pass, 1899 fails.
    ''' </summary>
    Private Function CheckData() As Boolean
        Try
            If txtFileName.Value.Trim = "" Then Return False

            ' Jahr_Start and Jahr_Ende return 0 for non-numeric text, so these lines reject empty
            ' or invalid year fields.
            If Jahr_Start = 0 Then Return False
            If Jahr_Ende = 0 Then Return False

            If Jahr_Start < ValidJahrStart Or Jahr_Start > ValidJahrEnd Then Return False
            If Jahr_Ende < ValidJahrStart Or Jahr_Ende > ValidJahrEnd Then Return False

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keeps the winter date fields editable only in mode 3, the only mode in which WinterStart,
    ''' WinterEnde and the BeforeNext check read them.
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

End Class
