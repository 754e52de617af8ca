' A settings page for locating find points, where the user edits checkbox options, map tile cache
' limits, a list of ArcReader PMF files and the file-based map directory options, with a list of
' the available MagicMaps maps shown for reference. The Application setter creates or rebinds the
' clsLocalizationSettings object that every handler reads and writes. LoadData adapts the page for
' the Home edition and then calls ReadSettings, which copies the settings into the controls while
' _NoToDo silences the change handlers. After that, each handler copies the control values back
' into _Options and sets _HasChanged. Store persists the settings only when that flag is set, so
' the expected order is construct, LoadData, user edits, Store.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.TourExplorer
Imports ComponentFactory.Krypton.Toolkit

Public Class ctlFundpunktverortung

#Region "Eigenschaften"

    ''' <summary>
    ''' Created by the Application setter, which the constructor runs, and used without a Nothing
    ''' check by every handler and by Store.
    ''' </summary>
    Private _Options As clsLocalizationSettings = Nothing
    Private _App As clsApplication = Nothing
    Private _ConnectionFile As String = ""
    ''' <summary>
    ''' Set by any user edit or by a change to the ArcReader list; Store uses it to decide whether
    ''' to write at all.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' Held True while ReadSettings fills the controls, so the checkbox and numeric handlers ignore
    ''' those assignments and do not copy half-loaded values back.
    ''' </summary>
    Private _NoToDo As Boolean = False

    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    Public Property Application() As clsApplication
        Set(ByVal value As clsApplication)
            ' The first assignment builds the settings object for this application. Later
            ' assignments only rebind the existing object, so any edits it already holds are kept.
            _App = value
            If _Options Is Nothing Then
                _Options = New clsLocalizationSettings(_App)
            Else
                _Options.Application = _App
            End If
        End Set
        Get
            Return _App
        End Get
    End Property

#End Region

    Public Sub New(ByVal Application As clsApplication)

        InitializeComponent()
        ' Assigns through the property rather than the field, so that the setter creates _Options
        ' before any handler can run.
        Me.Application = Application

    End Sub

    Public Function LoadData() As Boolean
        Try
            If Not _App Is Nothing Then
                ' In the Home edition the file-based maps section is relabelled and disabled, but
                ' ReadSettings still fills it.
                If _App.Version.AppType = clsVersion.eMultiBaseApp.Home Then
                    Header3.Values.Heading = "Dateibasierte Karten"
                    Header3.Values.Description = "Dieses Funktionsmerkmal ist in der MultiBaseCS Home-Edition nicht verfügbar."
                    ctlSubKarten.Enabled = False
                End If
            End If

            Return ReadSettings()
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function ReadSettings() As Boolean
        ' Saves the dirty flag and restores it at the end. ctlSubKarten_ValueChanged has no
        ' _NoToDo check, so any event raised while the sub-control's properties are set cannot
        ' leave the page marked as changed.
        Dim ChangedState As Boolean = False
        Try

            _NoToDo = True
            ChangedState = _HasChanged

            ReadArcReader()
            ReadMagicMaps()
            chkBestaetigung.Checked = _Options.IsConfirmCoordinate
            chkNoCheckWebConnection.Checked = _Options.IsNoCheckWebConnection
            chkAutoHoehe.Checked = _Options.AutoHoehe
            chkAutoOrtsbezeichnung.Checked = _Options.AutoOrtsbezeichnung
            txtMaxKachelAge.Value = _Options.GMap_MaxKachelAge
            txtMaxKachelCount.Value = _Options.GMap_MaxKachelCount
            ctlSubKarten.MapDir = _Options.Images_MapDir
            ctlSubKarten.MapParamFile = _Options.Images_MapParamFile
            ctlSubKarten.SaveOptionMapParams = _Options.Images_SaveOptionMapParams
            ctlSubKarten.IsReadMapSubDir = _Options.Images_IsReadMapSubDir

            _HasChanged = ChangedState
            _NoToDo = False
            Return True
        Catch ex As Exception
            ' On failure the guard is cleared, but _HasChanged is not restored, and the controls
            ' may be only partly filled.
            _NoToDo = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True without writing when nothing changed; otherwise it returns the result of
    ''' _Options.Store. Any exception gives False.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            If _HasChanged Then
                Return _Options.Store()
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' All four checkboxes share this handler, and it copies all four values each time, so one
    ''' click rewrites the whole set in _Options.
    ''' </summary>
    Private Sub ControlChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBestaetigung.CheckedChanged, chkNoCheckWebConnection.CheckedChanged, chkAutoHoehe.CheckedChanged, chkAutoOrtsbezeichnung.CheckedChanged
        Try
            If _NoToDo Then Exit Sub
            _HasChanged = True
            _Options.IsConfirmCoordinate = chkBestaetigung.Checked
            _Options.IsNoCheckWebConnection = chkNoCheckWebConnection.Checked
            _Options.AutoHoehe = chkAutoHoehe.Checked
            _Options.AutoOrtsbezeichnung = chkAutoOrtsbezeichnung.Checked
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Like ControlChanged, both numeric boxes write both tile cache limits on any single change.
    ''' </summary>
    Private Sub ValueChanged() Handles txtMaxKachelAge.ValueChanged, txtMaxKachelCount.ValueChanged
        If _NoToDo Then Exit Sub
        _HasChanged = True
        _Options.GMap_MaxKachelAge = txtMaxKachelAge.Value
        _Options.GMap_MaxKachelCount = txtMaxKachelCount.Value
    End Sub

    ''' <summary>
    ''' Scrolls a fixed 50 pixels per wheel event, whatever the size of Delta, because only its sign
    ''' is used.
    ''' </summary>
    Private Sub GroupPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel
        Try
            Dim Point As Drawing.Point = GroupPanel.AutoScrollPosition

            ' AutoScrollPosition reads back as negative offsets but must be set with positive
            ' ones. For example, a panel scrolled to 200 reads Y = -200; with Delta = 120, the new
            ' Y is 200 - 50 = 150, which scrolls up.
            Point.X = -Point.X
            Point.Y = -Point.Y - Math.Sign(e.Delta) * 50
            GroupPanel.AutoScrollPosition = Point
        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & ControlChars.NewLine & ControlChars.NewLine & "In Prozedur:" & ControlChars.Tab & "GroupPanel_MouseWheel" & ControlChars.NewLine & "Beschreibung:" & ControlChars.Tab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Giving the panel focus lets it receive MouseWheel events. VisibleChanged also fires on hide,
    ''' so the handler exits in that case.
    ''' </summary>
    Private Sub SelectPanelForScroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged, GroupPanel.MouseClick
        If Not Me.Visible Then Exit Sub
        GroupPanel.Select()
    End Sub

    Private Sub GroupPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupPanel.Resize
        Try
            ' Keeps a 20 pixel margin on both sides of the sub-control as the panel resizes.
            ctlSubKarten.Left = 20
            ctlSubKarten.Width = GroupPanel.Width - 40
        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & ControlChars.NewLine & ControlChars.NewLine & "In Prozedur:" & ControlChars.Tab & "GroupPanel_Resize" & ControlChars.NewLine & "Beschreibung:" & ControlChars.Tab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmdAddFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFile.Click
        Try
            Dim PMFDialog As New OpenFileDialog
            Dim sFile As String = ""
            Dim fi As System.IO.FileInfo
            With PMFDialog
                'Filter einstellen
                .Filter = "Published Map-Dateien (*.pmf)|*.pmf"
                .FilterIndex = 1
                ' Opens the dialog in the folder of the last chosen PMF file, taken from a stored
                ' form setting. If nothing is stored, InitialDirectory stays empty.
                sFile = _App.NetObjects.Registry.Get34uFormSetting("MultiBaseCS", Me.Name, "LastOpenPMFFile", "")
                If sFile <> "" Then
                    fi = New System.IO.FileInfo(sFile)
                    sFile = fi.DirectoryName
                End If
                .InitialDirectory = sFile
                .Title = "Datei hinzufügen..."
                .CheckPathExists = True
                .RestoreDirectory = False

                'DIE Datei Holen, die geladen werden soll!
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    sFile = .FileName
                    If sFile = "" Then
                        Exit Sub
                    End If
                    ' Stores the full path, and the next call reduces it to its directory.
                    _App.NetObjects.Registry.Save34uFormSetting("MultiBaseCS", Me.Name, "LastOpenPMFFile", sFile)
                Else
                    Exit Sub
                End If
            End With
            If sFile <> "" Then
                ' The list is reloaded and the page marked changed only when the settings object
                ' accepts the file.
                If _Options.AddArcReaderFile(sFile) Then
                    ReadArcReader()
                    _HasChanged = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & ControlChars.NewLine & ControlChars.NewLine & "In Prozedur:" & ControlChars.Tab & "cmdAddFile_Click" & ControlChars.NewLine & "Beschreibung:" & ControlChars.Tab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmdDeleteFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteFile.Click
        Try
            ' The list is rebuilt from _Options only after a successful removal, so it always
            ' reflects the settings object rather than local edits.
            If _Options.RemoveArcReaderFile(lstArcReader.SelectedItem) = True Then
                _HasChanged = True
                ReadArcReader()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list from PMF_ArcReaderFiles, skipping empty entries. If the collection is
    ''' Nothing, the list is left cleared. Errors are swallowed, and the list may then be partly
    ''' filled.
    ''' </summary>
    Private Sub ReadArcReader()
        Try
            Dim ArcReaderFiles As Collection = Nothing
            Dim i As Integer

            ArcReaderFiles = _Options.PMF_ArcReaderFiles

            lstArcReader.Items.Clear()
            If ArcReaderFiles Is Nothing Then Exit Sub

            ' The VB Collection is 1-based, so the loop runs from 1 to Count.
            For i = 1 To ArcReaderFiles.Count
                If ArcReaderFiles(i) <> "" Then
                    lstArcReader.Items.Add(ArcReaderFiles(i))
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lists the maps for Germany, Spain and France. The list is for display only, since nothing in
    ''' this control writes a selection back to _Options.
    ''' </summary>
    Private Sub ReadMagicMaps()
        Try

            Dim tour As New NORNERIO.Standard.TourExplorer.clsTourExplorer
            Dim allList As New List(Of String)
            Dim sItem As String, sItemFLA As String, sItemFRA As String
            lstMagicMaps.Items.Clear()

            'deutsche topografische Karten
            allList = tour.GetAllMaps(clsTourExplorer.eCountry.Deutschland)
            For Each sItem In allList
                lstMagicMaps.Items.Add(sItem)
            Next

            'spanische topografische Karten
            allList = tour.GetAllMaps(clsTourExplorer.eCountry.Spanien)
            For Each sItemFLA In allList
                lstMagicMaps.Items.Add(sItemFLA)
            Next

            'französische topografische Karten
            allList = tour.GetAllMaps(clsTourExplorer.eCountry.Frankreich)
            For Each sItemFRA In allList
                lstMagicMaps.Items.Add(sItemFRA)
            Next

            ' Setting Sorted after the items are added sorts them all alphabetically, mixing the
            ' three countries.
            lstMagicMaps.Sorted = True

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the map options from _Options, not from the sub-control, so it relies on
    ''' ctlSubKarten_ValueChanged having copied the current values. The map directory must be
    ''' non-blank and exist before the catalog is written.
    ''' </summary>
    Private Sub ctlSubKarten_ReadMapDir() Handles ctlSubKarten.ReadMapDir
        Try
            Dim bResult As Boolean = False
            Dim Catalog As Standard.GIS.clsImageCatalog = Nothing
            If _Options.Images_MapDir.Trim() = "" Then
                MessageBox.Show("Bitte geben Sie ein Kartenverzeichnis an.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If Not IO.Directory.Exists(_Options.Images_MapDir) Then
                MessageBox.Show("Das angegebene Kartenverzeichnis ist nicht vorhanden.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The save option selects the target. MapParamFile writes an XML parameter file and
            ' needs its path. OLEDBConnection writes to the application database and exits
            ' silently if there is no connection.
            Select Case _Options.Images_SaveOptionMapParams
                Case clsEnums.eSaveOptionMapParams.MapParamFile
                    If _Options.Images_MapParamFile = "" Then
                        MessageBox.Show("Bitte geben Sie die Karten-Parameter-Datei an.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    Catalog = New Standard.GIS.clsImageCatalog(_Options.Images_MapParamFile, _App.User.UserName, _Options.Images_MapDir, _App.Version.AppTitle)
                    With Catalog
                        .IsSearchInSubDirectorys = _Options.Images_IsReadMapSubDir
                        bResult = .SaveImageDataToXMLFile()
                    End With

                Case clsEnums.eSaveOptionMapParams.OLEDBConnection
                    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
                    Catalog = New Standard.GIS.clsImageCatalog(_App.Database.OLEDBConnection, _App.User.UserName, _Options.Images_MapDir, _App.Version.AppTitle)
                    With Catalog
                        .IsSearchInSubDirectorys = _Options.Images_IsReadMapSubDir
                        bResult = .SaveImageDataToDatabase()
                    End With
            End Select

            ' bResult stays False for any save option not handled above, so that case also shows
            ' the failure message.
            If Not bResult Then MessageBox.Show("Das Einlesen des Kartenverzeichnisses war nicht erfolgreich.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            MessageBox.Show("Es ist eine Ausnahme aufgetreten." & ControlChars.NewLine & ControlChars.NewLine & "In Prozedur:" & ControlChars.Tab & "ctlSubKarten_ReadMapDir" & ControlChars.NewLine & "Beschreibung:" & ControlChars.Tab & ex.Message, "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one ignores _NoToDo and always marks the page changed, then
    ''' copies all four sub-control values.
    ''' </summary>
    Private Sub ctlSubKarten_ValueChanged() Handles ctlSubKarten.ValueChanged
        Try
            _HasChanged = True

            _Options.Images_MapDir = ctlSubKarten.MapDir
            _Options.Images_MapParamFile = ctlSubKarten.MapParamFile
            _Options.Images_SaveOptionMapParams = ctlSubKarten.SaveOptionMapParams
            _Options.Images_IsReadMapSubDir = ctlSubKarten.IsReadMapSubDir
        Catch ex As Exception

        End Try
    End Sub

    Private Sub KryptonManager_GlobalPaletteChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles KryptonManager.GlobalPaletteChanged
        Try
            ' The Office 2007 Blue global mode gives both lists the Office 2010 Blue style; every
            ' other global mode lets them follow the global palette.
            Select Case KryptonManager.GlobalPaletteMode
                Case PaletteModeManager.ProfessionalSystem
                    lstArcReader.PaletteMode = PaletteMode.Global
                    lstMagicMaps.PaletteMode = PaletteMode.Global

                Case PaletteModeManager.Office2007Blue
                    lstArcReader.PaletteMode = PaletteMode.Office2010Blue
                    lstMagicMaps.PaletteMode = PaletteMode.Office2010Blue

                Case Else
                    lstArcReader.PaletteMode = PaletteMode.Global
                    lstMagicMaps.PaletteMode = PaletteMode.Global

            End Select
        Catch ex As Exception

        End Try
    End Sub
End Class
