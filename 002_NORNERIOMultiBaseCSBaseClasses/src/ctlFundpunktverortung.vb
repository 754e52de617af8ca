' A user control for editing location settings: confirmation and lookup checkboxes, two map tile
' limits, and a sub-control for file-based maps. Setting Application creates the settings object
' or rebinds the existing one. LoadData then copies stored values into the controls while _NoToDo
' silences the change handlers. Later edits are written straight back into the settings object and
' set _HasChanged, and Store persists them only when that flag is set. The map sub-control's
' ReadMapDir event checks the map directory and catalogs its images into an XML file or the
' database.
Imports System.IO
Imports NORNERIO.Standard.GIS


Public Class ctlFundpunktverortung
#Region "Declarations"
    ''' <summary>
    ''' Created by the Application setter on first assignment; every other method dereferences it
    ''' without a check, so the constructor's assignment must come first.
    ''' </summary>
    Private _Options As clsLocalizationSettings = Nothing
    Private _App As clsApplication = Nothing
    Private _ConnectionFile As String = ""
    ''' <summary>
    ''' Set by any edit handler and read by Store to decide whether the settings are persisted.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' True only while ReadSettings fills the controls, so the CheckedChanged and ValueChanged
    ''' handlers ignore those programmatic assignments.
    ''' </summary>
    Private _NoToDo As Boolean = False
#End Region

#Region "Properties"
    Public ReadOnly Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            ' Reusing an existing settings object keeps edits made so far when the application is
            ' swapped.
            If _Options Is Nothing Then
                _Options = New clsLocalizationSettings(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property
#End Region

#Region "ctor/dtor"
    Public Sub New(ByVal Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application
    End Sub
#End Region

#Region "Public Methods"
    Public Sub LoadData()
        If Not _App Is Nothing Then
            ' In the Home edition the file-based map section is relabelled and disabled, but its
            ' values are still loaded below.
            If _App.Version.AppType = clsEnums.eAppType.Home Then
                Header3.Values.Heading = "Dateibasierte Karten"
                Header3.Values.Description = "Dieses Funktionsmerkmal ist in der MultiBaseCS Home-Edition nicht verfügbar."
                ctlSubKarten.Enabled = False
            End If
        End If

        ReadSettings()
    End Sub

    Private Sub ReadSettings()
        _NoToDo = True
        ' The flag is saved and restored around the assignments, so loading never marks the
        ' control as changed, even if a sub-control handler sets it.
        Dim HasChanged As Boolean = _HasChanged

        chkBestaetigung.Checked = _Options.IsConfirmCoordinate
        chkNoCheckWebConnection.Checked = _Options.IsNoCheckWebConnection
        chkAutoHoehe.Checked = _Options.AutoHoehe
        chkAutoOrtsbezeichnung.Checked = _Options.AutoOrtsbezeichnung
        chkOpenMapAfterSetBasisort.Checked = _Options.IsOpenMapAfterSetBasisOrt

        txtMaxKachelAge.Value = CStr(_Options.GMap_MaxKachelAge)
        txtMaxKachelCount.Value = CStr(_Options.GMap_MaxKachelCount)

        ctlSubKarten.MapDir = _Options.Images_MapDir
        ctlSubKarten.MapParamFile = _Options.Images_MapParamFile
        ctlSubKarten.SaveOptionMapParams = CInt(_Options.Images_SaveOptionMapParams)
        ctlSubKarten.IsReadMapSubDir = _Options.Images_IsReadMapSubDir

        _HasChanged = HasChanged
        _NoToDo = False
    End Sub

    Public Sub Store()
        If _HasChanged Then _Options.Store()
    End Sub
#End Region

#Region "Private Methods"
    Private Sub ControlChanged(ByVal sender As Object,
                               ByVal e As EventArgs) _
        Handles _
            chkBestaetigung.CheckedChanged,
            chkAutoHoehe.CheckedChanged,
            chkAutoOrtsbezeichnung.CheckedChanged,
            chkNoCheckWebConnection.CheckedChanged,
            chkOpenMapAfterSetBasisort.CheckedChanged
        ' Each handler rewrites all five checkbox options, not only the sender's, so the settings
        ' always mirror the current checkbox state.
        If _NoToDo Then Exit Sub
        _HasChanged = True

        _Options.IsConfirmCoordinate = chkBestaetigung.Checked
        _Options.IsNoCheckWebConnection = chkNoCheckWebConnection.Checked

        _Options.AutoHoehe = chkAutoHoehe.Checked
        _Options.AutoOrtsbezeichnung = chkAutoOrtsbezeichnung.Checked

        _Options.IsOpenMapAfterSetBasisOrt = chkOpenMapAfterSetBasisort.Checked
    End Sub

    Private Sub ValueChanged() _
        Handles txtMaxKachelAge.ValueChanged, txtMaxKachelCount.ValueChanged
        If _NoToDo Then Exit Sub
        _HasChanged = True

        _Options.GMap_MaxKachelAge = CInt(txtMaxKachelAge.Value)
        _Options.GMap_MaxKachelCount = CInt(txtMaxKachelCount.Value)
    End Sub

#End Region

#Region "Events"


    Private Sub GroupPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles GroupPanel.MouseWheel
        ' Wurde die Maus über einem nicht angezeigten Gruppenfeld gedreht, dann mit dem PC-Rad hochscrollen
        Dim Pos As System.Drawing.Point = GroupPanel.AutoScrollPosition
        ' AutoScrollPosition is read back as negative offsets but must be assigned as positive
        ' ones, hence the sign flips.
        Pos.X = -Pos.X
        ' Each wheel notch moves by 50 pixels against the wheel direction: scrolled to Y = -200
        ' with Delta +120 gives 200 - 50 = 150, so the panel scrolls up.
        Pos.Y = -Pos.Y - Math.Sign(e.Delta) * 50
        GroupPanel.AutoScrollPosition = Pos
    End Sub

    Private Sub SelectPanelForScroll(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.VisibleChanged, GroupPanel.MouseClick
        ' Beim Anklicken muss der Focus den Scrollbalken erreichen
        If Me.Visible Then GroupPanel.Select()
    End Sub

    Private Sub GroupPanel_Resize(ByVal sender As Object,
                                  ByVal e As System.EventArgs) _
        Handles GroupPanel.Resize
        ctlSubKarten.Left = 20
        ' Keeps a 20-pixel margin on both sides: a 500-pixel panel gives Left 20 and Width 460.
        ctlSubKarten.Width = GroupPanel.Width - 40
    End Sub

    Private Sub ctlSubKarten_ReadMapDir() _
        Handles ctlSubKarten.ReadMapDir
        Dim Ok As Boolean = False
        Dim ImageCatalog As clsImageCatalog = Nothing

        ' Reads the stored setting rather than the sub-control, which ctlSubKarten_ValueChanged
        ' keeps in sync.
        If _Options.Images_MapDir.Trim = "" Then
            MessageBox.Show("Bitte geben Sie ein Kartenverzeichnis an.", "MultiBaseCS",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If Not Directory.Exists(_Options.Images_MapDir) Then
            MessageBox.Show("Das angegebene Kartenverzeichnis ist nicht vorhanden.", "MultiBaseCS",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' For a save option other than these two, Ok stays False and the failure message below is
        ' shown.
        Select Case _Options.Images_SaveOptionMapParams
            Case clsEnums.eSaveOptionMapParams.XMLFile
                If _Options.Images_MapParamFile = "" Then
                    MessageBox.Show("Bitte geben Sie die Karten-Parameter-Datei an.", "MultiBaseCS",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ImageCatalog = New clsImageCatalog(_Options.Images_MapParamFile, _App.User.UserName, _Options.Images_MapDir, _App.Version.AppTitle)
                With ImageCatalog
                    .IsSearchInSubDirectorys = _Options.Images_IsReadMapSubDir
                    Ok = .SaveImageDataToXMLFile()
                End With

            Case clsEnums.eSaveOptionMapParams.DataBase
                ' Without an open OLE DB connection the handler returns silently, with no message.
                If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
                ImageCatalog = New clsImageCatalog(_App.Database.OLEDBConnection, _App.User.UserName, _Options.Images_MapDir, _App.Version.AppTitle)
                With ImageCatalog
                    .IsSearchInSubDirectorys = _Options.Images_IsReadMapSubDir
                    Ok = .SaveImageDataToDatabase()
                End With
        End Select

        If Not Ok Then
            MessageBox.Show("Das Einlesen des Kartenverzeichnisses war nicht erfolgreich.",
                            "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub ctlSubKarten_ValueChanged() _
        Handles ctlSubKarten.ValueChanged
        ' Unlike the other handlers this one does not check _NoToDo; during ReadSettings the
        ' restored flag hides any change it records.
        _HasChanged = True
        _Options.Images_MapDir = ctlSubKarten.MapDir
        _Options.Images_MapParamFile = ctlSubKarten.MapParamFile
        _Options.Images_SaveOptionMapParams = CType(ctlSubKarten.SaveOptionMapParams, clsEnums.eSaveOptionMapParams)
        _Options.Images_IsReadMapSubDir = ctlSubKarten.IsReadMapSubDir
    End Sub
#End Region
End Class
