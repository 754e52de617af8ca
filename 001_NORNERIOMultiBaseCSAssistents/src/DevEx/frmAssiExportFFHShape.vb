' Wizard dialog that collects the settings for exporting FFH study areas, either for Arten or for
' LRT, to a shapefile or a GeoPackage. The constructor prepares the inputs and calls
' RefreshDesign, which fills the period list and loads the saved settings for the current
' ExportType; setting ExportType reloads them. When Finish is pressed, BeforeFinish validates the
' file, layer name and period and can cancel. Finish then stores every value under type-specific
' registry keys and closes with OK. The caller reads the result through the read-only properties.
Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.clsCoordinateSystems

Namespace DevEx
Public Class frmAssiExportFFHShape

#Region "Member"

    ''' <summary>
    ''' Registry section under which all settings of this dialog are stored; the value names inside
    ''' it carry an Arten or LRT suffix, so each export type keeps its own settings.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportFFHShape"

    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Defaults to Arten, so the constructor's RefreshDesign loads the Arten settings until a
    ''' caller sets ExportType.
    ''' </summary>
    Private _ExportType As eType = eType.Arten

    ''' <summary>
    ''' Path for which the user already agreed to overwrite existing shapefiles, so a repeated
    ''' Finish on the same path does not ask again; it stays empty until the first confirmation.
    ''' </summary>
    Private _AusgabedateiBestaetigt As String = ""

#End Region

#Region "Konstruktor"

    Public Sub New(ByVal Application As clsApplication)

        Call MyBase.New()

        Call InitializeComponent()

        _App = Application

        WizardControl.ZurueckSichtbar = False
        ' Finish is allowed straight away; its input checks run in BeforeFinish instead.
        WizardControl.FertigErlaubt = True

        ' Eingabefelder vorbereiten
        txtFileName.Value = ""
        txtFileName.IsReadOnly = False
        txtLayerName.Value = ""
        txtLayerName.Visible = True

        ' Both yes/no fields use key 1 for Ja and 2 for Nein; OnlyBundesmonitoring, CheckFFHData
        ' and JaNeinSetzen all rely on these keys.
        For Each Item As Eingabe In {cboBundesmonitoring, cboCheckFFHData}
            With Item
                Call .Clear()
                Call .AddItem(1, "Ja", "", Nothing)
                Call .AddItem(2, "Nein", "", Nothing)
                .IsButtonVisible = False
            End With
        Next

        ' Fills the period list and loads the saved Arten values, because _ExportType still has
        ' its default here.
        Call RefreshDesign()

    End Sub

#End Region

#Region "Properties"

    Public Enum eType
        Arten = 1
        LRT = 2
    End Enum

    Public Property ExportType As eType
        Get
            Return _ExportType
        End Get
        Set(value As eType)
            _ExportType = value
            ' Reloads the registry values for the new type, which overwrites anything typed into
            ' the fields so far.
            Call RefreshDesign()
        End Set
    End Property

    Public ReadOnly Property EPSG As eKnownEPSGSystems
        Get
            Return cboEPSG.EPSG
        End Get
    End Property

    Public ReadOnly Property FileName As String
        Get
            Return txtFileName.Value.Trim
        End Get
    End Property

    Public ReadOnly Property Layername As String
        Get
            Return txtLayerName.Value.Trim
        End Get
    End Property

    Public ReadOnly Property Jahr As Integer
        Get
            If clsGlobalFunctions.IsNumber(cboJahr.Value) = False Then Return 0
            ' The stored item value is the end year of a period, not the year shown in its label
            ' (see RefreshDesign).
            Return cboJahr.Value
        End Get
    End Property

    Public ReadOnly Property OnlyBundesmonitoring As Boolean
        Get
            ' True only when the Ja item (key 1) is selected.
            Return cboBundesmonitoring.Value = CStr(1)
        End Get
    End Property

    Public ReadOnly Property CheckFFHData As Boolean
        Get
            Return cboCheckFFHData.Value = CStr(1)
        End Get
    End Property

#End Region

#Region "Methoden"

    Private Sub WizardControl_Cancel(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
        DialogResult = DialogResult.Cancel
        Call Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As System.EventArgs) Handles WizardControl.Finish

        Select Case ExportType
            Case eType.Arten
                ' Values are saved as entered, without trimming; the two yes/no fields are stored
                ' as "1"/"0" rather than as their item keys 1/2.
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileNameArten", txtFileName.Value)
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LayerNameArten", txtLayerName.Value)
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "EPSGArten", EPSG)
                ' CInt relies on BeforeFinish having already rejected a non-numeric period.
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrArten", CInt(cboJahr.Value))
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringArten", IIf(OnlyBundesmonitoring = True, "1", "0"))
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckFFHDataArten", IIf(CheckFFHData = True, "1", "0"))
            Case eType.LRT
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileNameLRT", txtFileName.Value)
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LayerNameLRT", txtLayerName.Value)
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "EPSGLRT", EPSG)
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrLRT", CInt(cboJahr.Value))
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringLRT", IIf(OnlyBundesmonitoring = True, "1", "0"))
                Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckFFHDataLRT", IIf(CheckFFHData = True, "1", "0"))
        End Select

        DialogResult = DialogResult.OK
        Call Close()

    End Sub

    Private Sub WizardControl_BeforeFinish(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish

        ' Eingaben prüfen
        If AusgabedateiPruefen() = False Then
            e.Cancel = True
            Exit Sub
        End If

        ' Only GeoPackage output needs a layer name; for shapefiles the layer field is disabled
        ' and is not checked.
        If Path.GetExtension(FileName).Trim.ToLower = ".gpkg" Then

            If txtLayerName.Value.Trim = "" Then

                Call clsTaskDialog.ZeigeMeldung(Nothing, "Kein Layername angegeben", "Bitte geben Sie einen Layernamen für den Export an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                e.Cancel = True
                Exit Sub

            End If

        End If

        ' Jahr is 0 when nothing numeric is selected, including the case where RefreshDesign found
        ' no period containing the current year and no saved value exists.
        If Jahr = 0 Then

            Call clsTaskDialog.ZeigeMeldung(Nothing, "Kein Berichtszeitraum ausgewählt", "Bitte wählen Sie einen Berichtszeitraum für den Export aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

            e.Cancel = True

        Else

        End If

    End Sub

    ''' <summary>
    ''' Handler with ByRef parameters that sets up the save dialog shown by the file field; the
    ''' FileName parameter hides the property, so the property is reached through Me.FileName.
    ''' </summary>
    Private Sub txtFileName_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String,
        ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtFileName.FileDialog

        Cancel = False
        FileName = txtFileName.Value
        DialogType = Eingabe.eDialogType.SaveFileDialog
        Title = "FFH-Untersuchungsgebiete exportieren"
        FileFilter = "ESRI Shape-Dateien (*.shp)|*.shp|Geopackage-Dateien (*.gpkg)|*.gpkg"
        ' Preselects the GeoPackage filter only when the current name already ends in .gpkg; any
        ' other name gets the shapefile filter.
        If Path.GetExtension(Me.FileName).Trim.ToLower = ".gpkg" Then

            FilterIndex = 2

        Else

            FilterIndex = 1

        End If
        ' The dialog does not ask about overwriting because AusgabedateiPruefen does this itself,
        ' including the suffixed shapefile siblings.
        OverwritePromt = False

    End Sub

    ''' <summary>
    ''' Returns False after showing a message for an empty name, a missing or empty folder, or a
    ''' refused overwrite. It may rewrite txtFileName by appending ".shp".
    ''' </summary>
    Private Function AusgabedateiPruefen() As Boolean

        Dim Dateiname As String = txtFileName.Value.Trim
        If Dateiname = "" Then

            Call clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ausgabedatei angegeben", "Bitte geben Sie eine Ausgabedatei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False

        End If

        ' Wenn keine Dateierweiterung angegeben, dann .shp annehmen
        If Path.GetExtension(Dateiname) = "" Then

            Dateiname &= ".shp"
            txtFileName.Value = Dateiname

        End If

        ' Prüfen, ob Verzeichnis existiert
        Dim Ordner As String = Path.GetDirectoryName(Dateiname)
        ' A bare name such as "out.shp" gives an empty folder and is rejected, so the path must
        ' include a folder.
        If String.IsNullOrEmpty(Ordner) OrElse Directory.Exists(Ordner) = False Then

            Call clsTaskDialog.ZeigeMeldung(Nothing, "Ordner nicht gefunden", "Der Ordner der Ausgabedatei ist nicht vorhanden." & vbCrLf & vbCrLf & Ordner, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Return False

        End If

        ' GeoPackage files are accepted without an overwrite check at this point.
        If Path.GetExtension(Dateiname).ToLower = ".gpkg" Then

            ' wird geschrieben oder durch Nutzer nach Abfrage bestätigt
            Return True

        Else ' ShapeDatei

            Dim Vorhanden As Boolean = File.Exists(Dateiname)
            ' The shapefile counts as existing if the file itself or any of its suffixed siblings
            ' exists; for example, C:\d\x.shp also checks C:\d\x_PKT.shp, C:\d\x_LIN.shp and
            ' C:\d\x_PLY.shp.
            Dim Suffixe As String() = {"_PKT", "_LIN", "_PLY"}
            For Each Suffix In Suffixe

                If File.Exists(Path.Combine(Ordner, Path.GetFileNameWithoutExtension(Dateiname) & Suffix & ".shp")) Then Vorhanden = True

            Next

            If Vorhanden = True Then

                ' The comparison ignores case, so a path differing only in letter case from a
                ' confirmed one is not asked about again.
                If String.Equals(Dateiname, _AusgabedateiBestaetigt, StringComparison.OrdinalIgnoreCase) = False Then

                    Dim dt As DialogResult = clsTaskDialog.ZeigeMeldung(Nothing, "Ausgabedatei überschreiben?", "Die angegebene Ausgabedatei ist bereits vorhanden." & vbCrLf & vbCrLf & "Möchten Sie die Ausgabedatei wirklich überschreiben?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                    If dt <> DialogResult.Yes Then Return False

                    ' Remembers the confirmation so that a later BeforeFinish, for example after
                    ' the period check failed, does not ask again for the same path.
                    _AusgabedateiBestaetigt = Dateiname

                End If

            End If

            Return True

        End If

    End Function

    Private Shared Sub JaNeinSetzen(ByVal Feld As Eingabe, ByVal Wert As Boolean)

        ' Turns a Boolean into the item key of the yes/no fields: True gives 1 (Ja) and False
        ' gives 2 (Nein).
        Feld.Value = If(Wert = True, 1, 2)

    End Sub

    ''' <summary>
    ''' Keeps the layer name field enabled only for .gpkg names; the check is not case-sensitive
    ''' because the extension is lower-cased.
    ''' </summary>
    Private Sub txtFileName_ValueChanged(ByVal Sender As Object) Handles txtFileName.ValueChanged

        If Path.GetExtension(Me.FileName).Trim.ToLower = ".gpkg" Then

            txtLayerName.Enabled = True

        Else

            txtLayerName.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Applies the same ".shp" default as AusgabedateiPruefen as soon as the field loses focus, so
    ''' the user sees the extension before pressing Finish.
    ''' </summary>
    Private Sub txtFileName_Leave(sender As Object, e As EventArgs) Handles txtFileName.Leave

        Dim Dateiname As String = txtFileName.Value.Trim

        If Dateiname = "" Then Exit Sub

        ' Wenn keine Dateierweiterung angegeben, dann .shp annehmen
        If Path.GetExtension(Dateiname) = "" Then txtFileName.Value = Dateiname & ".shp"

    End Sub

    ''' <summary>
    ''' Rebuilds the period list, loads the saved settings for the current ExportType, sets the
    ''' window texts and enables the layer field to match the loaded file name.
    ''' </summary>
    Private Sub RefreshDesign()

        ' In Combobox alle Perioden anzeigen
        ' Nicht nur bis zur aktuell, um im Hinblick der schleibenden Einführung
        ' von FFH-Daten mit unterschiedlich erfassten Daten umgehen zu können

        Call cboJahr.Clear()

        ' Aktuelle Periode finden
        Dim jstart As Integer,
            jende As Integer,
            aktjahr As Integer

        ' Period numbers start at 3, so if the current year falls in a period numbered below 3,
        ' the list stays empty.
        Dim entenums As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        For i = 3 To entenums
            jstart = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            jende = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)

            ' The item key is the period's end year, but the label shows both years plus one; for
            ' example, a start of 2012 and an end of 2017 appear as "2013 bis 2018" with the value
            ' 2017.
            cboJahr.AddItem(jende, CStr(jstart + 1) & " bis " & CStr(jende + 1))
            ' aktjahr becomes the end year of the period containing the current year and stays 0
            ' if no listed period contains it.
            If jstart <= Now.Year AndAlso jende >= Now.Year Then aktjahr = jende
        Next

        ' Gespeicherte Einstellungen lesen
        Select Case ExportType
            Case eType.Arten

                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileNameArten", "")
                txtLayerName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LayerNameArten", "")
                ' The default reference system is EPSG 4326 when nothing has been saved yet.
                cboEPSG.EPSG = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "EPSGArten", 4326)
                ' The current period serves only as the default; a saved period wins whenever one
                ' exists.
                cboJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrArten", aktjahr)
                ' The flag is saved as "1"/"0" but read into a Boolean here, and JaNeinSetzen
                ' turns it into the 1/2 item keys; with no saved value it defaults to Ja.
                JaNeinSetzen(cboBundesmonitoring, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringArten", 1))
                JaNeinSetzen(cboCheckFFHData, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckFFHDataArten", 1))

                Text = "FFH-Untersuchungsgebiete exportieren (Arten)"
                Page_Main.DescriptionText = "Legen Sie Datei, Referenzsystem und Berichtszeitraum fest."
                Page_Main.Text = "Angaben zum Export"
            Case eType.LRT

                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileNameLRT", "")
                txtLayerName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LayerNameLRT", "")
                cboEPSG.EPSG = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "EPSGLRT", 4326)
                cboJahr.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrLRT", aktjahr)
                JaNeinSetzen(cboBundesmonitoring, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringLRT", 1))
                JaNeinSetzen(cboCheckFFHData, _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CheckFFHDataLRT", 1))

                Text = "FFH-Untersuchungsgebiete exportieren (LRT)"
                Page_Main.DescriptionText = "Legen Sie Datei, Referenzsystem und Berichtszeitraum fest."
                Page_Main.Text = "Angaben zum Export"
        End Select

        ' Sets the layer field state directly from the loaded name, matching the rule in
        ' txtFileName_ValueChanged.
        If Path.GetExtension(FileName).Trim.ToLower = ".gpkg" Then

            txtLayerName.Enabled = True

        Else

            txtLayerName.Enabled = False

        End If


    End Sub

#End Region

End Class
End Namespace
