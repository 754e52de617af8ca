' A dialog for building a map template from a georeferenced background image. The constructor sets
' Application, whose setter fills the map-type list. Picking an image runs OpenAndCheckImageFile,
' which validates the image and presets the EPSG box. OK then runs CreateTemplate, which copies
' the image into a new folder under the template data folder and writes an XML file describing the
' map and one point layer. That file's path is exposed through XML_TemplateFile.
Imports ComponentFactory.Krypton.Toolkit

Public Class frmCreateTemplate
    Inherits KryptonForm

    Private Const cRegistryName As String = "Forms.frmCreateTemplate"

#Region "Eigenschaften"
    ''' <summary>
    ''' Shared application object. The registry, the version title and the template data folder are
    ''' all read through it.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Stays empty until CreateTemplate runs. It is set before the XML is written, so it holds the
    ''' path even when saving fails.
    ''' </summary>
    Private _XML_TemplateFile As String = ""

    <System.ComponentModel.Browsable(False)>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            _App = value

            InitForm()
        End Set
    End Property

    Public ReadOnly Property XML_TemplateFile As String
        Get
            Return _XML_TemplateFile
        End Get
    End Property
#End Region

    ''' <summary>
    ''' InitializeComponent has to run before the Application assignment, because the setter's
    ''' InitForm fills cboMapType, which it creates.
    ''' </summary>
    Public Sub New(ByVal NewApplication As BaseClasses.clsApplication)
        InitializeComponent()

        Me.Application = NewApplication
    End Sub

    Public Sub InitForm()
        ' Without an application the combo keeps whatever it had, and the form stays usable but
        ' empty.
        If Application Is Nothing Then Exit Sub

        With Me.cboMapType
            ' Clearing first keeps repeated InitForm calls from adding the six entries twice. Each
            ' item's key is the integer value of its eMapType member.
            .Clear()
            .AddItem(CInt(BaseClasses.clsEnums.eMapType.Fundpunktkarte), "Fundpunktkarte / Rasterkarte", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eMapType.Anzahl_Arten), "Anzahlkarte: Arten pro Rastereinheit", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eMapType.Anzahl_Beobachtungen), "Anzahlkarte: Beobachtungen pro Rastereinheit", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eMapType.Zeitraumkarte_Diagramm), "Zeitraumkarte: Diagrammdarstellung", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eMapType.Zeitraumkarte_Icons), "Zeitraumkarte: Icondarstellung", "", Nothing)
            .AddItem(CInt(BaseClasses.clsEnums.eMapType.Nachweissicherheit), "Nachweissicherheit", "", Nothing)
            .Value = BaseClasses.clsEnums.eMapType.Fundpunktkarte
        End With
    End Sub

    Private Sub txtImageFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtImageFile.FileDialog
        Dim lastFoto As String = ""
        Dim lastOrdner As String = ""

        ' Set before anything else, so every exit, including a dismissed dialog, returns with
        ' Cancel true and the path chosen here.
        Cancel = True

        'Zuletzt ausgewählte Foto-Datei aus
        'der Registry auslesen
        lastFoto = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FileDialogLoadImageFile", "")

        Try
            ' GetDirectoryName can throw on a malformed stored path. The empty catch then leaves
            ' lastOrdner as "", and the dialog opens without a preset folder.
            If lastFoto <> "" Then lastOrdner = System.IO.Path.GetDirectoryName(lastFoto)
        Catch ex As Exception

        End Try

        ' A remembered file that no longer exists is not preselected, but its folder is still used
        ' as the starting directory.
        If System.IO.File.Exists(lastFoto) = False Then lastFoto = ""
        Dim FotoDlg As New System.Windows.Forms.OpenFileDialog
        With FotoDlg
            .InitialDirectory = lastOrdner
            .FileName = lastFoto

            .Filter = "Alle unterstützten Dateiformate|*.jpg;*.jpeg;*.png;*.bmp;*.gif;*.tiff;*.tif"
            .FilterIndex = 1

            .Title = "Bild-Datei auswählen ..."
            .CheckPathExists = True
            .RestoreDirectory = False
            .CheckFileExists = True
            .Multiselect = False

            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            lastFoto = .FileName
        End With

        System.Windows.Forms.Application.DoEvents()

        ' The choice is stored even when the image check below rejects it, so the next dialog
        ' starts from this file.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "FileDialogLoadImageFile", lastFoto)

        If OpenAndCheckImageFile(lastFoto) = True Then
            txtImageFile.Value = lastFoto
        End If
    End Sub

    ''' <summary>
    ''' Returns False, after a message, for an empty path, a missing file, or an image whose BAx,
    ''' BAy, xLeft or yTop is zero. Any exception is rethrown wrapped with a German message.
    ''' </summary>
    Private Function OpenAndCheckImageFile(ByVal ImageFile As String) As Boolean
        Dim GeorefImage As Standard.GIS.clsGeoRefImage = Nothing
        Try
            If ImageFile.Trim = "" Then Return False

            ' Reset before any check, so a rejected image leaves the EPSG box at Unbekannt and
            ' disabled.
            With Me.cboEPSG
                .EPSG = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Unbekannt
                .Enabled = False
            End With

            If System.IO.File.Exists(ImageFile) = False Then
                MessageBox.Show("Bitte geben Sie eine gültige Bilddatei für die Hintergrundkarte an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            GeorefImage = New Standard.GIS.clsGeoRefImage(ImageFile, 5000, False)

            If GeorefImage.BAx = 0 OrElse GeorefImage.BAy = 0 Then
                MessageBox.Show("Bitte geben Sie eine gültige Bilddatei für die Hintergrundkarte an." & vbNewLine & vbNewLine &
                                "Die angegebene Bilddatei besitzt keine Ausdehnung.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If GeorefImage.xLeft = 0 OrElse GeorefImage.yTop = 0 Then
                MessageBox.Show("Bitte geben Sie eine gültige Bilddatei für die Hintergrundkarte an." & vbNewLine & vbNewLine &
                                "Die angegebene Bilddatei besitzt keine Ausdehnung.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If GeorefImage.EPSG > 0 Then
                cboEPSG.EPSG = GeorefImage.EPSG
            Else
                ' When the image carries no EPSG code, the system is guessed from the horizontal
                ' centre. For example, xLeft 3400000 and xRight 3600000 give xM 3500000, which is
                ' below 4000000 and selects the 3-strip Gauss-Krueger system. An xM of 10 selects
                ' WGS 84, and 6000000 or more selects UTM zone 33.
                Dim xM As Double = (GeorefImage.xRight + GeorefImage.xLeft) / 2

                If xM < 180 Then
                    cboEPSG.EPSG = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
                ElseIf xM < 3000000 Then
                    cboEPSG.EPSG = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
                ElseIf xM < 4000000 Then
                    cboEPSG.EPSG = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
                ElseIf xM < 5000000 Then
                    cboEPSG.EPSG = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
                ElseIf xM < 6000000 Then
                    cboEPSG.EPSG = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
                Else
                    cboEPSG.EPSG = Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
                End If
            End If

            If GeorefImage IsNot Nothing Then GeorefImage.Dispose()
            ' Clearing the reference stops the Finally block from disposing the image a second
            ' time.
            GeorefImage = Nothing

            cboEPSG.Enabled = True

            Return True

        Catch ex As Exception
            Throw New System.Exception("Das Öffnen und Prüfen der Bilddatei war nicht erfolgreich.", ex)
        Finally
            If GeorefImage IsNot Nothing Then GeorefImage.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the template XML exists at the end. Returning False keeps the dialog
    ''' open through FormFooter_OKButtonClick.
    ''' </summary>
    Private Function CreateTemplate() As Boolean
        If System.IO.File.Exists(txtImageFile.Value.Trim) = False Then
            MessageBox.Show("Es wurde keine gültige Bilddatei für die Hintergrundkarte angegeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' The folder name is the federal state's name, then " - ", then the trimmed Bezeichnung.
        ' The XML file inside it uses the same name, so "A - B" becomes "A - B\A - B.xml".
        Dim sFolderName As String = Standard.Components.clsGlobalFunctions.GetBundeslandName(Me.cboBundesland.Bundesland)
        sFolderName = sFolderName & " - " & txtBezeichnung.Value.Trim

        If System.IO.Directory.Exists(_App.System.TemplateDataFolder & "\" & sFolderName) = True Then
            If MessageBox.Show("Es ist bereits ein Ordner für eine Kartenvorlage mit dieser Bezeichnung vorhanden." & vbNewLine & vbNewLine &
                               "Möchten Sie diese bestehende Kartenvorlage ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Return False
            End If
        End If

        ' This is reached with an existing folder only after the user answered Yes. The folder is
        ' deleted recursively, so the whole old template is replaced.
        If System.IO.Directory.Exists(_App.System.TemplateDataFolder & "\" & sFolderName) = True Then
            System.IO.Directory.Delete(_App.System.TemplateDataFolder & "\" & sFolderName, True)
        End If

        ' Checked again because the deletion may leave the folder behind. Creating the template on
        ' top of leftovers is refused.
        If System.IO.Directory.Exists(_App.System.TemplateDataFolder & "\" & sFolderName) = True Then
            MessageBox.Show("Die vorhandene Kartenvorlage konnte nicht gelöscht werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If

        System.IO.Directory.CreateDirectory(_App.System.TemplateDataFolder & "\" & sFolderName)

        '----------------------------------------------------------------------------------------------------
        Dim GeoRefImage As New Standard.GIS.clsGeoRefImage(txtImageFile.Value.Trim, 5000, False)
        ' GDI+ writes the picture under the path as given, so the path takes this system's separator.
        If GeoRefImage.Save((_App.System.TemplateDataFolder & "\" & sFolderName & "\" & System.IO.Path.GetFileName(txtImageFile.Value.Trim)).Replace("\"c, IO.Path.DirectorySeparatorChar), True, True) = False Then
            MessageBox.Show("Die Hintergrundkarte konnte nicht in der Kartenvorlage gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        '----------------------------------------------------------------------------------------------------
        Dim clsExportMapProperties As New BaseClasses.clsExportMapProperties(Application)
        With clsExportMapProperties
            .Titel = txtBezeichnung.Value
            .Beschreibung = txtBeschreibung.Value
            .Grundkarte_FileName = System.IO.Path.GetFileName(txtImageFile.Value.Trim)
            ' Image size and upper-left corner come from the georeferenced image as loaded, while
            ' the EPSG comes from the combo, which the user may have changed.
            .Grundkarte_DeltaX = GeoRefImage.BAx
            .Grundkarte_DeltaY = GeoRefImage.BAy
            .Grundkarte_UpperLeftX = GeoRefImage.xLeft
            .Grundkarte_UpperLeftY = GeoRefImage.yTop
            .Grundkarte_EPSG = cboEPSG.EPSG
            .DrawExtent_MinX = GeoRefImage.xLeft
            .DrawExtent_MaxX = GeoRefImage.xRight
            ' The draw extent is the image's full footprint. The Y minimum is the bottom edge and
            ' the maximum is the top.
            .DrawExtent_MinY = GeoRefImage.yBottom
            .DrawExtent_MaxY = GeoRefImage.yTop
            .Bundesland = Me.cboBundesland.Bundesland
            .Darstellung = cboMapType.Value
            .UseLegende = False
            .UseLogo = False
            .UseText = False
            .RasterType = BaseClasses.clsEnums.eRasterType.TK25
        End With

        ' Every new template gets exactly one visible layer with no filter, drawn as red icons of
        ' size 36.
        Dim clsExportMapLayerProperties As New BaseClasses.clsExportMapLayerProperties(Application)
        With clsExportMapLayerProperties
            .Bezeichnung = "Fundpunkte"
            .Sichtbar = True
            .WhereClause = ""
            .Icon_Farbe = System.Drawing.Color.FromArgb(255, 0, 0)
            .Icon_Groesse = 36
        End With
        clsExportMapProperties.LayerProperties.Add(clsExportMapLayerProperties)

        '----------------------------------------------------------------------------------------------------
        _XML_TemplateFile = _App.System.TemplateDataFolder & "\" & sFolderName & "\" & sFolderName & ".xml"
        clsExportMapProperties.SaveToXML(_XML_TemplateFile)

        '----------------------------------------------------------------------------------------------------
        If GeoRefImage IsNot Nothing Then GeoRefImage.Dispose()
        GeoRefImage = Nothing

        ' Existence of the file is the only success test. SaveToXML's own outcome is not checked
        ' otherwise.
        If IO.File.Exists(_XML_TemplateFile) = True Then Return True Else Return False
    End Function

#Region "FormFooter"
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' On failure the form stays open with its inputs, so the user can correct them and press
        ' OK again.
        If CreateTemplate() = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
#End Region

    Private Sub frmCreateTemplate_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focus goes to the name field, which together with the state makes up the folder name.
        txtBezeichnung.Focus()
    End Sub
End Class
