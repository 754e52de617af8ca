' A wizard dialog lets the user pick a GPX or KML/KMZ file, loads its geometries into a shared
' clsXMLGeometry, lists them with icons and point counts, and returns one chosen geometry with its
' name and elevation. Picking a file raises ValueChanged, which runs CheckFile; CheckFile reloads
' the collection and its result decides whether Next is allowed. Check_Finish decides whether
' Finish is allowed from the list selection and the points option. On Finish, SetFinishData copies
' the chosen item into the fields behind the read-only Selected_ properties. Setting Modus runs
' RefreshDesign, which relabels the form for that mode.
Imports NORNERIO.Standard.Controls.DevEx.Eingabe
Imports NORNERIO.Standard.RessourcenFiles.clsRessourcenEnumerations
Imports System.Text
Imports NORNERIO.Standard.GIS.clsCoordinateSystems
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx

    Public Class frmAssiSelectGPXObject

#Region "Eigenschaften"
        ''' <summary>
        ''' The mode picks the titles, messages and file filter; CheckFile calls LoadFile the same
        ''' way for both modes.
        ''' </summary>
        Public Enum eModus
            GPX = 1
            KML = 2
        End Enum

        Private _App As clsApplication = Nothing
        ''' <summary>
        ''' Filled by CheckFile and read by BeforeNext, Check_Finish and SetFinishData; CheckFile
        ''' clears it before every load and on any exception, so after a failed check its Count is
        ''' 0.
        ''' </summary>
        Private _XMLGeometry As New clsXMLGeometry
        ''' <summary>
        ''' These three result fields are written only by a successful SetFinishData, so after
        ''' Cancel they keep Nothing, an empty string and 0.
        ''' </summary>
        Private _SelectedGeometry As Geometry = Nothing
        Private _Name As String = ""
        Private _Elevation As Integer = 0
        Private _Modus As eModus = eModus.GPX
#End Region

#Region "Eigenschaften"
        Property Modus As eModus
            Get
                Return _Modus
            End Get
            Set(value As eModus)
                _Modus = value
                ' Relabels the form at once so that its texts match the new mode.
                RefreshDesign()
            End Set
        End Property

        ReadOnly Property Selected_Geometry As Geometry
            Get
                Return _SelectedGeometry
            End Get
        End Property

        ''' <summary>
        ''' Always WGS 84, whatever the mode or the file that was loaded.
        ''' </summary>
        ReadOnly Property EPSG As eKnownEPSGSystems
            Get
                Return eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
            End Get
        End Property

        ReadOnly Property FileName As String
            Get
                ' Returns the trimmed text of the file box.
                Return txtGPXFile.Value.Trim
            End Get
        End Property

        ReadOnly Property Selected_Name As String
            Get
                Return _Name
            End Get
        End Property

        ReadOnly Property Selected_Elevation As Integer
            Get
                Return _Elevation
            End Get
        End Property
#End Region

#Region "Initialisierung"
        Sub New(Application As clsApplication)

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            _App = Application
            txtGPXFile.Value = ""
            ' The user cannot type a path into the box.
            txtGPXFile.IsReadOnly = True
            lblGPXFileStatus.Text = ""
            ' Applies the labels for the default GPX mode.
            RefreshDesign()
        End Sub
#End Region

#Region "Steuerelementereignisse"
        ''' <summary>
        ''' Sets the ByRef values that the input control uses to build its open dialog, starting at
        ''' the current path; index 1 selects the single filter entry the mode provides.
        ''' </summary>
        Private Sub txtGPXFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtGPXFile.FileDialog
            Cancel = False
            FileName = txtGPXFile.Value
            DialogType = Eingabe.eDialogType.OpenFileDialog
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

        Private Sub txtGPXFile_ValueChanged(Sender As Object) Handles txtGPXFile.ValueChanged
            ' Every change of the path reloads the file, so Next is allowed only while the current
            ' file produced at least one element.
            WizardControl.WeiterErlaubt = CheckFile()
        End Sub

        ''' <summary>
        ''' Only the file page is checked: an empty path cancels with a mode-specific hint, and an
        ''' empty collection also cancels, because a failed CheckFile leaves Count at 0.
        ''' </summary>
        Private Sub WizardControl_BeforeNext(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
            Select Case WizardControl.SelectedPage.Name
                Case Page_GPXFile.Name
                    If txtGPXFile.Value.Trim = "" Then
                        Select Case Modus
                            Case eModus.GPX
                                lblGPXFileStatus.Text = "Bitte wählen Sie eine GPX-Datei aus."
                            Case eModus.KML
                                lblGPXFileStatus.Text = "Bitte wählen Sie eine KML/KMZ-Datei aus."
                        End Select
                        e.Cancel = True
                        Exit Sub
                    End If
                    If _XMLGeometry.Count = 0 Then e.Cancel = True
            End Select
            ' Reached on every path except the early exit for an empty path.
            Me.Cursor = Cursors.Default
        End Sub

        Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
            DialogResult = DialogResult.Cancel
            Close()
        End Sub

        Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
            ' If no usable geometry can be taken, the dialog stays open.
            If SetFinishData() Then
                DialogResult = DialogResult.OK
                Close()
            End If
        End Sub

        ''' <summary>
        ''' Finish is allowed when any list item is selected, whatever the option, or, with nothing
        ''' selected, when the file has points and opt_Points is checked. Example: a file with 3
        ''' points and 2 tracks, no selection and opt_Points checked enables Finish.
        ''' </summary>
        Private Sub Check_Finish(sender As Object, e As EventArgs) Handles opt_List.CheckedChanged, lst_Objects.SelectedIndexChanged
            WizardControl.FertigErlaubt = False
            If lst_Objects.SelectedItems.Count = 0 Then
                If _XMLGeometry.Count_Points > 0 And opt_Points.Checked Then
                    WizardControl.FertigErlaubt = True
                End If
            Else
                WizardControl.FertigErlaubt = True
            End If
        End Sub
#End Region

#Region "Steuerelement - Funktionen"
        ''' <summary>
        ''' A mode value other than GPX or KML leaves all texts as they were.
        ''' </summary>
        Private Sub RefreshDesign()

            Select Case Modus
                Case eModus.GPX
                    Text = "Geometrie zuordnen (GPX-Datei)"
                    Page_GPXFile.Text = "GPX-Datei auswählen"
                    Page_GPXFile.DescriptionText = "Wählen Sie eine GPX-Datei als Datenquelle aus."
                    grpGPXFile.Text = "Importdatei"
                    opt_List.Properties.Caption = "ein GPX-Element auswählen"

                Case eModus.KML
                    Text = "Geometrie zuordnen (KML/KMZ-Datei)"
                    Page_GPXFile.Text = "KML/KMZ-Datei auswählen"
                    Page_GPXFile.DescriptionText = "Wählen Sie eine KML/KMZ-Datei als Datenquelle aus."
                    grpGPXFile.Text = "Importdatei"
                    opt_List.Properties.Caption = "ein KML-Element auswählen"
            End Select
        End Sub

        ''' <summary>
        ''' Checks run in a fixed order: existence, load, then element count. Each failure writes a
        ''' mode-specific message and returns False. On success the points option is set up, the
        ''' list is rebuilt and Finish is re-evaluated.
        ''' </summary>
        Private Function CheckFile() As Boolean
            Dim ListEntry As ListItem
            Dim Ressources As New clsRessourcen
            Try
                ' Clearing first means no stale elements from an earlier file survive a failed
                ' check.
                _XMLGeometry.Clear()
                If Not IO.File.Exists(txtGPXFile.Value) Then
                    Select Case Modus
                        Case eModus.GPX
                            lblGPXFileStatus.Text = "Die GPX-Datei ist nicht vorhanden."
                        Case eModus.KML
                            lblGPXFileStatus.Text = "Die KML/KMZ-Datei ist nicht vorhanden."
                    End Select
                    Return False
                End If
                If Not _XMLGeometry.LoadFile(txtGPXFile.Value) Then
                    Select Case Modus
                        Case eModus.GPX
                            lblGPXFileStatus.Text = "Die GPX-Datei konnte nicht geöffnet werden."
                        Case eModus.KML
                            lblGPXFileStatus.Text = "Die KML/KMZ-Datei konnte nicht geöffnet werden."
                    End Select
                    Return False
                End If
                If _XMLGeometry.Count = 0 Then
                    Select Case Modus
                        Case eModus.GPX
                            lblGPXFileStatus.Text = "Die GPX-Datei enthält keine Elemente."
                        Case eModus.KML
                            lblGPXFileStatus.Text = "Die KML/KMZ-Datei enthält keine Elemente."
                    End Select
                    Return False
                End If

                ' Without points the points option is disabled and the list option is forced on,
                ' so SetFinishData takes the list branch.
                If _XMLGeometry.Count_Points > 0 Then
                    opt_Points.Enabled = True
                Else
                    opt_Points.Enabled = False
                    opt_List.Checked = True
                End If

                lst_Objects.Items.Clear()
                Dim Image As Image
                Dim ItemText As StringBuilder
                For i = 0 To _XMLGeometry.Count - 1
                    ' The icon starts as "unknown". Polygons and multipolygons get the polygon
                    ' icon, and line strings and multi-line strings get the line icon. Any other
                    ' type, such as a single point, keeps "unknown".
                    Image = Ressources.GetImage(eIcons16.gnome_status_unknown_16)
                    If TypeOf _XMLGeometry.Item(i).Geometry Is Polygon Then Image = Ressources.GetImage(eIcons16.gnome_status_polygon_16)
                    If TypeOf _XMLGeometry.Item(i).Geometry Is MultiPolygon Then Image = Ressources.GetImage(eIcons16.gnome_status_polygon_16)
                    If TypeOf _XMLGeometry.Item(i).Geometry Is LineString Then Image = Ressources.GetImage(eIcons16.gnome_status_line_16)
                    If TypeOf _XMLGeometry.Item(i).Geometry Is MultiLineString Then Image = Ressources.GetImage(eIcons16.gnome_status_line_16)
                    ItemText = New StringBuilder
                    With ItemText
                        ' Builds the item text. Example: a name "Weg" with 12 coordinates gives
                        ' "Name: Weg, Punkte: 12", and no name gives "Punkte: 12".
                        If _XMLGeometry.Item(i).Name.Trim <> "" Then
                            If ItemText.ToString <> "" Then ItemText.Append(", ")
                            .Append("Name: " & _XMLGeometry.Item(i).Name.Trim)
                        End If
                        If ItemText.ToString <> "" Then ItemText.Append(", ")
                        .Append("Punkte: " & _XMLGeometry.Item(i).Geometry.Coordinates.Count)
                    End With
                    ListEntry = New ListItem
                    With ListEntry
                        .Image = Image
                        ' The Tag holds the element itself, which SetFinishData reads back from
                        ' the selected entry.
                        .Tag = _XMLGeometry.Item(i)
                        ' Numbering is one-based, so i = 0 gives "Element 1: …".
                        .ShortText = "Element " & i + 1 & ": " & ItemText.ToString
                    End With
                    lst_Objects.Items.Add(ListEntry)
                Next
                ' Finish is then judged with no selection, so only the points case can enable it.
                lst_Objects.UnSelectAll()
                lblGPXFileStatus.Text = ""
                Check_Finish(Nothing, EventArgs.Empty)
                ' A single element is preselected. This raises SelectedIndexChanged, so
                ' Check_Finish enables Finish after the check on the line above, and the order of
                ' the two lines matters.
                If lst_Objects.Items.Count = 1 Then lst_Objects.SelectedIndex = 0
                Return True

            Catch ex As Exception
                ' Any exception shows its message as the status and empties the collection, so
                ' Next stays blocked.
                lblGPXFileStatus.Text = "Bei der Prüfung ist ein Fehler aufgetreten. " & ex.Message
                _XMLGeometry.Clear()
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Takes the geometry either from the selected list entry's Tag or from
        ''' _XMLGeometry.PointLineString with an empty string argument. It returns False and leaves
        ''' the result fields untouched when there is nothing to take.
        ''' </summary>
        Private Function SetFinishData() As Boolean
            Dim Functions As New NORNERIO.Standard.GIS.clsFunctions
            Dim Item As clsXMLGeometryItem
            Dim ListItem As ListItem
            Dim Geo As Geometry
            Dim Name As String
            Dim Elevation As Integer

            If opt_List.Checked Then
                If lst_Objects.SelectedItems.Count = 0 Then Return False
                ListItem = TryCast(lst_Objects.SelectedItem, ListItem)
                If ListItem Is Nothing Then Return False

                Item = TryCast(ListItem.Tag, clsXMLGeometryItem)
                Name = Item.Name
                Elevation = Item.Elevation
                Geo = Item.Geometry
            Else
                If _XMLGeometry.Count_Points = 0 Then Return False
                Item = _XMLGeometry.PointLineString("")
                Name = Item.Name
                Elevation = Item.Elevation
                Geo = Item.Geometry
            End If

            If Geo Is Nothing Then Return False
            ' When chk_CloseLines is checked, the geometry is passed through GeometryToPolygon
            ' before it is stored.
            If chk_CloseLines.Checked Then Geo = Functions.GeometryToPolygon(Geo)
            ' The fields are assigned only after every check has passed, so a partial result is
            ' never stored.
            _SelectedGeometry = Geo
            _Name = Name
            _Elevation = Elevation
            Return True
        End Function
#End Region

    End Class
End Namespace
