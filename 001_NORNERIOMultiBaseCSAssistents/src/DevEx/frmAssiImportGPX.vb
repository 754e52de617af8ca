' Runs a wizard dialog that loads a GPX or KML/KMZ file, lets the user pick a folder within it,
' and builds a filtered list of geometry items that the caller reads through GeometryItems after
' an OK result. Choosing a file triggers CheckFile, which loads the file into the shared
' _XMLGeometry and fills the folder combo. Changing the folder or leaving the file page runs
' RefreshXMLData, which shows per-type counts for that folder. Finish runs SetDataFinish, which
' turns the loaded items into new items according to the option checkboxes. The Modus setter
' relabels the dialog through RefreshDesign.
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class frmAssiImportGPX
#Region "Definitionen"
    ''' <summary>
    ''' The mode picks the window and page texts, the status messages and the file dialog filter. It
    ''' does not change how the file is loaded.
    ''' </summary>
    Public Enum eModus
        GPX = 1
        KML = 2
    End Enum
#End Region
#Region "Properties"
    ''' <summary>
    ''' Holds the parsed contents of the selected file. CheckFile fills it, the counting and
    ''' finishing code read it, and it is cleared when an exception occurs during the check.
    ''' </summary>
    Private _XMLGeometry As NORNERIO.Standard.GIS.clsXMLGeometry = New NORNERIO.Standard.GIS.clsXMLGeometry
    ''' <summary>
    ''' Result list handed to the caller. SetDataFinish rebuilds it on every finish attempt, and
    ''' both error handlers empty it.
    ''' </summary>
    Private _XMLGeometryItems As List(Of NORNERIO.Standard.GIS.clsXMLGeometryItem) = New List(Of NORNERIO.Standard.GIS.clsXMLGeometryItem)
    Private _Modus As eModus = eModus.GPX

    ''' <summary>
    ''' Setting the mode relabels the dialog immediately, so it can be set after construction. The
    ''' constructor already applies the default GPX texts.
    ''' </summary>
    Public Property Modus() As eModus
        Get
            Return _Modus
        End Get
        Set(ByVal Value As eModus)
            _Modus = Value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Returns WGS 84 whatever the mode, so callers get one fixed coordinate system for both GPX
    ''' and KML data.
    ''' </summary>
    ReadOnly Property EPSG() As NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems
        Get
            Return NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        End Get
    End Property
    ReadOnly Property FileName() As String
        Get
            Return txtGPXFile.Value.Trim
        End Get
    End Property
    ReadOnly Property GeometryItems() As List(Of NORNERIO.Standard.GIS.clsXMLGeometryItem)
        Get
            Return _XMLGeometryItems
        End Get
    End Property
    ''' <summary>
    ''' An empty string stands for all elements of the file. This matches the "" entry that
    ''' CheckFile adds to the combo, and Count("") is used as the file-wide total.
    ''' </summary>
    Private ReadOnly Property Ordner() As String
        Get
            If cboFolder.Value Is Nothing Then Return ""
            Return CType(cboFolder.Value, String)
        End Get
    End Property
#End Region
#Region "Private Properties"
    Private _App As BaseClasses.clsApplication = Nothing
#End Region
#Region "Fenster"
    ''' <summary>
    ''' The path box is read-only, so a file can only be chosen through the file dialog. The folder
    ''' combo stays locked until CheckFile has loaded a file that contains elements.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        txtGPXFile.Value = ""
        txtGPXFile.IsReadOnly = True
        lblGPXFileStatus.Text = ""
        cboFolder.IsReadOnly = True

        RefreshDesign()
    End Sub
#End Region
#Region "Steuerelement-Ereignisse"
    ''' <summary>
    ''' Fills in the dialog parameters through ByRef arguments. Pre-setting FileName lets the dialog
    ''' open at the current selection. Title and FileFilter are set only for the two known modes.
    ''' </summary>
    Private Sub txtGPXFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.DevEx.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtGPXFile.FileDialog
        Cancel = False
        FileName = txtGPXFile.Value
        DialogType = NORNERIO.Standard.Controls.DevEx.Eingabe.eDialogType.OpenFileDialog
        FilterIndex = 1
        Select Case _Modus
            Case eModus.GPX
                Title = "GPX-Datei auswählen ..."
                FileFilter = "GPX-Datei (*.gpx)|*.gpx"
            Case eModus.KML
                Title = "KML/KMZ-Datei auswählen ..."
                FileFilter = "KML/KMZ-Datei (*.kml, *.kmz)|*.kml;*.kmz"
        End Select
    End Sub
    ''' <summary>
    ''' Every path change reloads the file, so Next is enabled only when the file exists, loads and
    ''' contains at least one element.
    ''' </summary>
    Private Sub txtGPXFile_ValueChanged(ByVal Sender As Object) Handles txtGPXFile.ValueChanged
        Me.WizardControl.WeiterErlaubt = CheckFile()
    End Sub
    ''' <summary>
    ''' Recounts the element types for the newly chosen folder and updates whether Next is allowed.
    ''' </summary>
    Private Sub cboFolder_ValueChanged(ByVal Sender As Object) Handles cboFolder.ValueChanged
        RefreshXMLData()
    End Sub
    ''' <summary>
    ''' Clearing the selection on every change keeps the summary list display-only, together with
    ''' SelectionMode None set in RefreshXMLData.
    ''' </summary>
    Private Sub lst_Objects_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_Objects.SelectedIndexChanged
        lst_Objects.UnSelectAll()
        lst_Objects.Invalidate()
        lst_Objects.Refresh()
    End Sub
#End Region
#Region "Wizard-Ereignisse"
    ''' <summary>
    ''' Finish is offered only on the options page and only when the whole file (Count("")) has
    ''' elements, regardless of the selected folder.
    ''' </summary>
    Private Sub WizardControl_AfterPageSelect(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.AfterPageSelect
        WizardControl.FertigErlaubt = False
        If WizardControl.SelectedPage Is Nothing Then Exit Sub
        Select Case WizardControl.SelectedPage.Name
            Case Page_Options.Name
                If _XMLGeometry.Count("") > 0 Then
                    WizardControl.FertigErlaubt = True
                End If
            Case Else
        End Select
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Leaving the file page is blocked when no path is entered or the loaded file has no elements.
    ''' RefreshXMLData still runs after a zero-count cancel, recomputing the counts shown on the
    ''' options page for the current folder.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        If WizardControl.SelectedPage Is Nothing Then Exit Sub
        Select Case WizardControl.SelectedPage.Name
            Case Page_GPXFile.Name
                If txtGPXFile.Value.Trim = "" Then
                    Select Case Modus
                        Case eModus.GPX : lblGPXFileStatus.Text = "Bitte wählen Sie eine GPX-Datei aus."
                        Case eModus.KML : lblGPXFileStatus.Text = "Bitte wählen Sie eine KML/KMZ-Datei aus."
                    End Select

                    e.Cancel = True
                    Exit Sub
                End If
                If _XMLGeometry.Count("") = 0 Then e.Cancel = True
                RefreshXMLData()
            Case Else
        End Select
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' The dialog closes with OK only when SetDataFinish reports success; otherwise it stays open.
    ''' </summary>
    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        If SetDataFinish() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
#End Region
#Region "Private Methoden"
    Private Sub RefreshDesign()
        Select Case Modus
            Case eModus.GPX
                Me.Text = "GPX-Datei importieren"
                Page_GPXFile.Text = "GPX-Datei auswählen"
                Page_GPXFile.DescriptionText = "Wählen Sie eine GPX-Datei als Datenquelle aus."
                grpGPXFile.Text = "Importdatei"

                Page_Options.Text = "Importoptionen"
                Page_Options.DescriptionText = "Legen Sie weitere Importoptionen fest."
            Case eModus.KML
                Me.Text = "KML/KMZ-Datei importieren"
                Page_GPXFile.Text = "KML/KMZ-Datei auswählen"
                Page_GPXFile.DescriptionText = "Wählen Sie eine KML/KMZ-Datei als Datenquelle aus."
                grpGPXFile.Text = "Importdatei"

                Page_Options.Text = "Importoptionen"
                Page_Options.DescriptionText = "Legen Sie weitere Importoptionen fest."
        End Select
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order: existence, loading, then a non-empty file. The first failure
    ''' sets a mode-specific message and returns False. Only an exception clears both the loaded
    ''' geometry and the result list.
    ''' </summary>
    Private Function CheckFile() As Boolean
        Try
            If Not IO.File.Exists(txtGPXFile.Value) Then
                Select Case Modus
                    Case eModus.GPX : lblGPXFileStatus.Text = "Die GPX-Datei ist nicht vorhanden."
                    Case eModus.KML : lblGPXFileStatus.Text = "Die KML/KMZ-Datei ist nicht vorhanden."
                End Select
                Return False
            End If
            If Not _XMLGeometry.LoadFile(txtGPXFile.Value) Then
                Select Case Modus
                    Case eModus.GPX : lblGPXFileStatus.Text = "Die GPX-Datei konnte nicht geöffnet werden."
                    Case eModus.KML : lblGPXFileStatus.Text = "Die KML/KMZ-Datei konnte nicht geöffnet werden."
                End Select
                Return False
            End If

            If _XMLGeometry.Count("") = 0 Then
                Select Case Modus
                    Case eModus.GPX : lblGPXFileStatus.Text = "Die GPX-Datei enthält keine Elemente."
                    Case eModus.KML : lblGPXFileStatus.Text = "Die KML/KMZ-Datei enthält keine Elemente."
                End Select
                Return False
            End If

            ' Rebuilds the folder list: the "all elements" entry with key "" comes first, followed
            ' by the file's folder names sorted alphabetically. For example, folders B and A
            ' appear as "- alle ... -", A, B. The selection is then reset to all elements.
            cboFolder.Clear()
            cboFolder.AddItem("", "- alle enthaltenen Elemente -")
            For Each sName As String In _XMLGeometry.Folders.OrderBy(Function(sFolder) sFolder)
                cboFolder.AddItem(sName, sName)
            Next
            cboFolder.Value = ""
            cboFolder.IsReadOnly = False
            lblGPXFileStatus.Text = ""
            Return True
        Catch ex As Exception
            lblGPXFileStatus.Text = "Bei der Prüfung ist ein Fehler aufgetreten."
            _XMLGeometryItems.Clear()
            _XMLGeometry.Clear()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Next is enabled first and disabled again only when the selected folder holds no elements. In
    ''' that case the previous summary list stays unchanged.
    ''' </summary>
    Private Sub RefreshXMLData()
        Dim _Ressourcen As New NORNERIO.Standard.RessourcenFiles.clsRessourcen

        Try
            WizardControl.WeiterErlaubt = True

            If _XMLGeometry.Count(Ordner) = 0 Then
                Select Case Modus
                    Case eModus.GPX : lblGPXFileStatus.Text = "Die GPX-Datei enthält keine Elemente."
                    Case eModus.KML : lblGPXFileStatus.Text = "Die KML/KMZ-Datei enthält keine Elemente."
                End Select
                WizardControl.WeiterErlaubt = False
                Exit Sub
            End If

            lst_Objects.Items.Clear()

            Dim oListItem As NORNERIO.Standard.Controls.DevEx.ListItem = New NORNERIO.Standard.Controls.DevEx.ListItem
            With oListItem
                .Image = _Ressourcen.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Point)
                ' In VB, + binds tighter than &, so the counts in the lines and polygons rows
                ' below are added before the text is joined. A folder with 2 LineStrings and 1
                ' MultiLineString shows "Linien-Elemente: 3".
                .ShortText = "Punkt-Elemente: " & _XMLGeometry.Count_Points(Ordner)
            End With
            lst_Objects.Items.Add(oListItem)

            oListItem = New NORNERIO.Standard.Controls.DevEx.ListItem
            With oListItem
                .Image = _Ressourcen.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Line)
                .ShortText = "Linien-Elemente: " & _XMLGeometry.Count_LineString(Ordner) + _XMLGeometry.Count_MultiLineString(Ordner)
            End With
            lst_Objects.Items.Add(oListItem)

            oListItem = New NORNERIO.Standard.Controls.DevEx.ListItem
            With oListItem
                .Image = _Ressourcen.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Geometry_Formed)
                .ShortText = "Polygon-Elemente: " & _XMLGeometry.Count_Polygon(Ordner) + _XMLGeometry.Count_MultiPolygon(Ordner)
            End With
            lst_Objects.Items.Add(oListItem)

            ' The list is made display-only by removing the selection, switching off selection
            ' mode and disabling the control.
            lst_Objects.UnSelectAll()
            lst_Objects.SelectionMode = System.Windows.Forms.SelectionMode.None
            lst_Objects.Enabled = False

            lblGPXFileStatus.Text = ""
        Catch ex As Exception
            ' Only the result list is cleared here; the loaded file contents stay available.
            lblGPXFileStatus.Text = "Bei der Prüfung ist ein Fehler aufgetreten."
            _XMLGeometryItems.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Walks the selected folder by index and copies each kept item into a new item. The new item
    ''' takes the selected folder key ("" for all), not the source item's folder, and copies name
    ''' and elevation. Geometry types other than the five checked below are never skipped.
    ''' </summary>
    Private Function SetDataFinish() As Boolean
        Dim _Funcs As New NORNERIO.Standard.GIS.clsFunctions
        Dim _XMLgItem As NORNERIO.Standard.GIS.clsXMLGeometryItem
        Dim _XMLgItemNew As NORNERIO.Standard.GIS.clsXMLGeometryItem

        Dim _Geometry As NetTopologySuite.Geometries.Geometry

        _XMLGeometryItems.Clear()

        For I As Integer = 0 To _XMLGeometry.Count(Ordner) - 1
            _XMLgItem = _XMLGeometry.Item(I, Ordner)

            ' And evaluates both sides, which does no harm here. A Point passes this check when
            ' chkUsePoints is ticked, but the last check still drops it when chk_PointsToLines is
            ' ticked, because the points are merged into one item after the loop.
            If TypeOf _XMLgItem.Geometry Is NetTopologySuite.Geometries.Point And chkUsePoints.Checked = False Then Continue For
            If TypeOf _XMLgItem.Geometry Is NetTopologySuite.Geometries.LineString And chkUseLines.Checked = False Then Continue For
            If TypeOf _XMLgItem.Geometry Is NetTopologySuite.Geometries.MultiLineString And chkUseLines.Checked = False Then Continue For
            If TypeOf _XMLgItem.Geometry Is NetTopologySuite.Geometries.Polygon And chkUsePolygons.Checked = False Then Continue For
            If TypeOf _XMLgItem.Geometry Is NetTopologySuite.Geometries.MultiPolygon And chkUsePolygons.Checked = False Then Continue For
            If TypeOf _XMLgItem.Geometry Is NetTopologySuite.Geometries.Point And chk_PointsToLines.Checked Then Continue For

            _Geometry = _XMLgItem.Geometry
            ' With chk_CloseLines ticked, every kept geometry is passed through GeometryToPolygon,
            ' not only lines.
            If chk_CloseLines.Checked Then _Geometry = _Funcs.GeometryToPolygon(_Geometry)

            _XMLgItemNew = New NORNERIO.Standard.GIS.clsXMLGeometryItem
            With _XMLgItemNew
                .Folder = Ordner
                .Geometry = _Geometry
                .Name = _XMLgItem.Name
                .Elevation = _XMLgItem.Elevation
            End With
            _XMLGeometryItems.Add(_XMLgItemNew)
        Next I

        ' Adds a single item built by PointLineString from the folder's points. It is created
        ' whenever the folder has points, even when chkUsePoints is unticked. CloseLines is
        ' applied to it in the same way as in the loop.
        If chk_PointsToLines.Checked Then
            If _XMLGeometry.Count_Points(Ordner) > 0 Then
                _XMLgItem = _XMLGeometry.PointLineString(Ordner)

                _Geometry = _XMLgItem.Geometry
                If chk_CloseLines.Checked Then _Geometry = _Funcs.GeometryToPolygon(_Geometry)

                _XMLgItemNew = New NORNERIO.Standard.GIS.clsXMLGeometryItem
                With _XMLgItemNew
                    .Folder = Ordner
                    .Geometry = _Geometry
                    .Name = _XMLgItem.Name
                    .Elevation = _XMLgItem.Elevation
                End With
                _XMLGeometryItems.Add(_XMLgItemNew)
            End If
        End If

        ' Every path shown returns True, so any exception from the loop reaches the Finish handler
        ' instead of returning False.
        Return True
    End Function
#End Region
End Class
End Namespace
