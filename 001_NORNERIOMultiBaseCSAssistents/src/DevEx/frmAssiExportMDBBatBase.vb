Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
Public Class frmAssiExportMDBBatBase

#Region " Member "

    Private _App As BaseClasses.clsApplication
    Private Const cRegistryName = "Assistents.frmAssiExportMDBBatBase"
    ''' <summary>
    ''' Trimmed path last picked in the save dialog. It is handed to clsAusgabedatei.Pruefen
    ''' together with the file box when the file page is left.
    ''' </summary>
    Private _AusgabedateiBestaetigt As String = ""

#End Region

#Region " Properties "

    ''' <summary>
    ''' The Database mode is returned only when optDataBase is checked. Any other option state
    ''' counts as ActiveFilter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus As eDataSourceMode
        Get
            If Me.optDataBase.Checked Then
                Return eDataSourceMode.Database
            Else
                Return eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    Public ReadOnly Property FileName As String
        Get
            Return Me.txtFileName.Value.Trim
        End Get
    End Property

    Public ReadOnly Property UseAllDataFromRingnummer As Boolean
        Get
            Return Me.chkUseAllDataFromRingnummer.Checked
        End Get
    End Property

    ''' <summary>
    ''' True only for combo item 2, "Nach Artensteckbrief". Items 1 and 3 both give False.
    ''' </summary>
    Public ReadOnly Property UseArtensteckbrief As Boolean
        Get
            If Me.cboZeitraumModus.Value = 2 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gives Nothing unless mode 3 is selected. Text that is not a full date is retried with "2000"
    ''' appended, so a day-month entry such as "31.03." becomes 31.03.2000 under a German date
    ''' culture. Text that fails both attempts also gives Nothing.
    ''' </summary>
    Public ReadOnly Property WinterEnde As Date?
        Get
            If Me.cboZeitraumModus.Value <> 3 Then Return Nothing

            If IsDate(Me.txtWinterEnde.Value) Then
                Return CDate(Me.txtWinterEnde.Value)
            ElseIf IsDate(Me.txtWinterEnde.Value & "2000") Then
                Return CDate(Me.txtWinterEnde.Value & "2000")
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parsed the same way as WinterEnde. Only day and month are meaningful when the year-2000
    ''' fallback is used.
    ''' </summary>
    Public ReadOnly Property WinterStart As Date?
        Get
            If Me.cboZeitraumModus.Value <> 3 Then Return Nothing

            If IsDate(Me.txtWinterStart.Value) Then
                Return CDate(Me.txtWinterStart.Value)
            ElseIf IsDate(Me.txtWinterStart.Value & "2000") Then
                Return CDate(Me.txtWinterStart.Value & "2000")
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

    Private Const cApplicationName As String = "MultiBaseCS"

#Region " Initialization "

    Public Sub New(Application As BaseClasses.clsApplication)
        MyBase.New()
        InitializeComponent()

        _App = Application
        Me.WizardControl.HilfeSichtbar = True

        ' Cleared before the stored value is loaded further down, so an empty setting leaves the
        ' box blank.
        Me.txtFileName.Value = ""
        Me.txtFileName.IsReadOnly = False

        With Me.cboZeitraumModus
            .IsSorted = False
            .Clear()
            .AddItem(1, "Starre Daten (Oktober - März)", "", Nothing)
            .AddItem(2, "Nach Artensteckbrief", "", Nothing)
            .AddItem(3, "Benutzerdefinierte Daten", "", Nothing)
        End With

        ' Both date boxes start disabled. cboZeitraumModus_ValueChanged enables them when mode 3
        ' becomes the combo value.
        Me.txtWinterEnde.Enabled = False
        Me.txtWinterStart.Enabled = False

        With _App.NetObjects.Registry
            Me.txtFileName.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "LastExportMDBFile", "")
            Me.txtWinterEnde.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", "")
            Me.txtWinterStart.Value = .Get34uFormSetting(cApplicationName, cRegistryName, "WinterStart", "")
            ' If nothing is stored yet, the checkbox defaults to checked.
            Me.chkUseAllDataFromRingnummer.Checked = .Get34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", True)
            ' The stored value is converted with CInt. The default of 1 selects the fixed
            ' October–March period.
            Me.cboZeitraumModus.Value = CInt(.Get34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", 1))
        End With
    End Sub

#End Region

#Region " Check "

    ''' <summary>
    ''' The only rule checked here is a non-blank file name. The custom dates are validated earlier,
    ''' in BeforeNext.
    ''' </summary>
    Private Function CheckData() As Boolean
        If Me.txtFileName.Value.Trim = "" Then Return False

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Opens a save dialog that starts from the current box value, asks before overwriting an
    ''' existing file and offers only the .mdb filter.
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog
        Cancel = False
        FileName = Me.txtFileName.Value
        DialogType = Eingabe.eDialogType.SaveFileDialog
        Title = "Microsoft Access-Datenbank exportieren"
        OverwritePromt = True
        FileFilter = "Microsoft Access-Datenbank (*.mdb)|*.mdb"
        FilterIndex = 1
    End Sub

#Region " Wizard "

    ''' <summary>
    ''' Setting e.Cancel keeps the wizard on the current page. The Return that follows it skips the
    ''' cursor reset at the end of the handler.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Select Case Me.WizardControl.SelectedPage.Name
            Case Page_File.Name
                ' Pruefen receives the file box, the required ".mdb" extension and the name
                ' confirmed in the dialog. If it returns False, the page change is cancelled.
                If Not clsAusgabedatei.Pruefen(_App, Me.txtFileName, ".mdb", _AusgabedateiBestaetigt) Then
                    e.Cancel = True
                    Return
                End If

                ' The write check runs on the directory part of the entered path, not on the file
                ' itself.
                If Not CanWrite(IO.Path.GetDirectoryName(Me.txtFileName.Value)) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Schreibrechte", "Bitte prüfen Sie, ob Sie Schreibrechte im Ausgabeverzeichnis haben.",
                                        cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If

            Case Page_DataFilter.Name
                If Me.cboZeitraumModus.Value = 3 Then
                    ' This uses the same two parsing attempts as WinterStart, so any text accepted
                    ' here yields a date from that property.
                    If Not IsDate(Me.txtWinterStart.Value & "2000") And Not IsDate(Me.txtWinterStart.Value) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Startdatum", "Es ist kein gültiges Startdatum für das Winterquartier festgelegt.",
                                        cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Return
                    End If

                    ' The end date is checked independently of the start date. No ordering between
                    ' the two is enforced.
                    If Not IsDate(Me.txtWinterEnde.Value & "2000") And Not IsDate(Me.txtWinterEnde.Value) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Enddatum", "Es ist kein gültiges Enddatum für das Winterquartier festgelegt.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Return
                    End If
                End If
        End Select

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores the trimmed name chosen in the dialog, which the next file-page check in BeforeNext
    ''' passes to Pruefen.
    ''' </summary>
    Private Sub txtFileName_FileDialogFinished() Handles txtFileName.FileDialogFinished
        _AusgabedateiBestaetigt = Me.txtFileName.Value.Trim
    End Sub

    Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
        _App.System.ShowHelp(eHelpContext.Export_Auswertungsdatenbank_BatBase, "")
    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' On invalid input the form stays open, DialogResult is left unchanged and nothing is written
    ''' to the registry.
    ''' </summary>
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        If Not CheckData() Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Eingaben", "Die eingegebenen Daten können nicht verwendet werden.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' DialogResult is set before the settings are saved and the form is closed, so the caller
        ' sees OK once the dialog returns.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        With _App.NetObjects.Registry
            .Save34uFormSetting(cApplicationName, cRegistryName, "WinterEnde", Me.txtWinterEnde.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "WinterStart", Me.txtWinterStart.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "UseAllDataFromRingnummer", Me.chkUseAllDataFromRingnummer.Checked)
            .Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumModus", Me.cboZeitraumModus.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "LastExportMDBFile", Me.txtFileName.Value)
        End With

        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Only mode 3 enables the custom date boxes. Any other mode disables them, and the Winter
    ''' properties then return Nothing.
    ''' </summary>
    Private Sub cboZeitraumModus_ValueChanged() Handles cboZeitraumModus.ValueChanged
        If Me.cboZeitraumModus.Value = 3 Then
            Me.txtWinterStart.Enabled = True
            Me.txtWinterEnde.Enabled = True
        Else
            Me.txtWinterStart.Enabled = False
            Me.txtWinterEnde.Enabled = False
        End If
    End Sub

End Class
End Namespace
