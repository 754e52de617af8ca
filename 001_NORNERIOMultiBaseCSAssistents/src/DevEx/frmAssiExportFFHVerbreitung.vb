' A wizard dialog that collects the settings for exporting distribution data to a spreadsheet: the
' output file, a minimum year, a federal state and the data source. Setting ExportType loads the
' last stored values for that type from the registry. On the output-file page, BeforeNext
' validates the file through clsAusgabedatei.Pruefen, using the path last confirmed in the save
' dialog. Finish rejects a missing state, writes the values back under type-specific keys and
' closes with OK. The caller then reads Filename, MinJahr, Bundesland and DataSourceModus.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.XtraWizard
Imports System.Windows.Forms


Namespace DevEx
Public Class frmAssiExportFFHVerbreitung

    Private Const cRegistryName As String = "Assistents.frmAssiExportFFHVerbreitung"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Stored values are loaded only when the ExportType setter runs, so the constructor alone
    ''' leaves the fields empty until a caller assigns this property.
    ''' </summary>
    Private _ExportType As eType = eType.Arten

    ' Beständige Werte
    Private _AusgabedateiBestaetigt As String = ""

    Public Property ExportType As eType
        Get
            Return _ExportType
        End Get
        Set(value As eType)
            _ExportType = value

            ' Reloading overwrites whatever the user has already typed with the stored values for
            ' the new type.
            RefreshDesign()
        End Set
    End Property

    Public ReadOnly Property Filename As String
        Get
            Return txtFileName.Value
        End Get
    End Property
    Public ReadOnly Property MinJahr As Integer
        Get
            ' A blank or non-numeric entry yields 0, so an empty field reads as 0 rather than
            ' raising a conversion error.
            If Not clsGlobalFunctions.IsNumber(txtMinJahr.Value) Then
                Return 0
            Else
                Return txtMinJahr.Value
            End If
        End Get
    End Property

    Public ReadOnly Property Bundesland As eBundeslaender
        Get
            ' A non-numeric selection maps to None, which WizardControl_Finish refuses.
            If Not clsGlobalFunctions.IsNumber(cboBundesland.Bundesland) Then
                Return eBundeslaender.None
            Else
                Return cboBundesland.Bundesland
            End If
        End Get
    End Property

    Public ReadOnly Property DataSourceModus As eDataSourceMode
        Get
            ' Index 0 means the active filter; any other index, including -1 when nothing is
            ' selected, falls through to DataBase.
            If rgDatenquelle.SelectedIndex = 0 Then
                Return eDataSourceMode.ActiveFilter
            Else
                Return eDataSourceMode.DataBase
            End If
        End Get
    End Property


    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application
        InitForm()
    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' This check runs before anything is saved, so an invalid finish persists nothing and the
        ' wizard stays open.
        If Bundesland = eBundeslaender.None Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Bundesland ausgewählt", "Bitte wählen Sie ein Bundesland.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Select Case ExportType
            Case eType.Arten
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileNameArten", txtFileName.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "MinJahrArten", txtMinJahr.Value)
                ' The state is saved as its integer value in text, which RefreshDesign parses back
                ' with CInt.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BundeslandArten", CStr(CInt(cboBundesland.Bundesland)))

        End Select

        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub
    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Dim PageName As String = WizardControl.SelectedPage.Name

        Select Case PageName
            Case Page_Ausgabedatei.Name
                ' Setting Cancel keeps the wizard on the output-file page until the file check
                ' passes.
                If Not clsAusgabedatei.Pruefen(_App, txtFileName, ".xlsx", _AusgabedateiBestaetigt) Then e.Cancel = True
        End Select
    End Sub
    Private Sub txtFileName_ButtonClick() Handles txtFileName.ButtonClick
        Dim FC As New SaveFileDialog
        Dim Tmp As String
        With FC
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
            .FilterIndex = 1
            .DefaultExt = "xlsx"

            Tmp = txtFileName.Value
            If Tmp <> "" Then
                Dim DI As New IO.FileInfo(Tmp)
                ' Only the folder is kept as the dialog's start location, e.g. C:\Export\a.xlsx
                ' gives C:\Export.
                Tmp = DI.DirectoryName
            End If
            .InitialDirectory = Tmp

            .Title = "FFH-Verbreitungsdaten exportieren"
            .CheckPathExists = True
            .RestoreDirectory = True
            ' If the user cancels the dialog, the text box and the confirmed path stay unchanged.
            If Not .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then Exit Sub

            Tmp = .FileName
            If Tmp = "" Then Exit Sub
        End With

        txtFileName.Value = Tmp
        _AusgabedateiBestaetigt = Tmp
    End Sub

    Private Sub InitForm()
        With cboBundesland
            ' The "no item" entry makes the unselected state possible, which the Bundesland
            ' property reports as None.
            .IncludeNoItem = True
            .IncludeAWZ = False
            .IncludeDL = False
        End With
    End Sub

    Public Sub RefreshDesign()
        Select Case ExportType
            Case eType.Arten
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileNameArten", "")
                txtMinJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "MinJahrArten", "")
                ' The default "0" is used when nothing has been stored yet, and it is converted
                ' through CInt into the enum.
                cboBundesland.Bundesland = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BundeslandArten", "0")), eBundeslaender)
        End Select

    End Sub

    ''' <summary>
    ''' Arten is the only member, so each Select Case handles just this one branch.
    ''' </summary>
    Public Enum eType
        Arten = 1
    End Enum
End Class
End Namespace
