' A wizard dialog lets the user pick a GPX file, loads it into a clsGPX holder, lists its elements
' with icons, and on Finish exposes one geometry with its name and elevation through read-only
' properties. Choosing a file raises ValueChanged, which runs CheckGPXFile to reload the holder,
' rebuild the list and enable Next. BeforeNext keeps the wizard on the file page while nothing is
' loaded, and Check_Finish enables Finish from the current selection and option. Finish calls
' SetFinishData, which fills the fields behind the Selected_ properties and closes with OK; until
' then they keep their defaults of Nothing, "" and 0.
Imports NORNERIO.Standard.Controls.Eingabe
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Ressourcen16
Imports System.Windows.Forms
Imports DotSpatial.Topology
Imports System.ComponentModel
Imports System.Text
Imports System.IO

Public Class frmAssiGPXObject
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm
    ''' <summary>
    ''' Shared by all handlers; CheckGPXFile clears and refills it each time the path changes.
    ''' </summary>
    Private _GPX As New clsGPX
    Private _SelectedGeometry As Geometry = Nothing
    Private _Name As String = ""
    Private _Elevation As Integer = 0

    Public ReadOnly Property Selected_Geometry() As Geometry
        Get
            Return _SelectedGeometry
        End Get
    End Property
    ''' <summary>
    ''' The coordinate system is fixed to WGS 84 geographic coordinates, whatever the file holds.
    ''' </summary>
    Public ReadOnly Property EPSG() As clsCoordinateSystem.eKnownEPSGSystems
        Get
            Return clsCoordinateSystem.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        End Get
    End Property
    Public ReadOnly Property GPXFile() As String
        Get
            Return txtGPXFile.Value.Trim
        End Get
    End Property
    Public ReadOnly Property Selected_Name() As String
        Get
            Return _Name
        End Get
    End Property
    Public ReadOnly Property Selected_Elevation() As Integer
        Get
            Return _Elevation
        End Get
    End Property
#Region "subs / funcs"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        txtGPXFile.Value = ""
        txtGPXFile.IsReadOnly = True
        lblGPXFileStatus.Text = ""
    End Sub
    ''' <summary>
    ''' The ByRef arguments set up the dialog the control opens: open-file mode, GPX filter, current
    ''' path as the starting file name, and Cancel left False so it opens.
    ''' </summary>
    Private Sub txtGPXFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String) Handles txtGPXFile.FileDialog
        Try
            Cancel = False
            FileName = txtGPXFile.Value
            DialogType = eDialogType.DoFileOpenDialog
            Title = "GPX-Datei auswählen ..."
            FileFilter = "GPX-Datei (*.gpx)|*.gpx"
            FilterIndex = 1
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Next is enabled exactly when the current file passes CheckGPXFile.
    ''' </summary>
    Private Sub txtGPXFile_ValueChanged() Handles txtGPXFile.ValueChanged
        If Not CheckGPXFile() Then
            WizardControl.NextButton.Enabled = False
        Else
            WizardControl.NextButton.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Clears the holder first, then checks in order that the file exists, loads and has at least
    ''' one element, stopping with a status message and False at the first failure. Because of the
    ''' initial Clear, any failure leaves _GPX empty, which BeforeNext relies on.
    ''' </summary>
    Private Function CheckGPXFile() As Boolean
        Dim intIcon As Integer
        Dim res As New clsRessources
        Dim sbTMP As StringBuilder
        Dim abItem As ImageListBoxItem
        Dim i As Integer
        Try
            '*** Files laden ***
            _GPX.Clear()
            '*** Prüfe ob die Datei vorhanden ist ***
            If Not File.Exists(txtGPXFile.Value) Then
                lblGPXFileStatus.Text = "GPX-Datei nicht vorhanden."
                CheckGPXFile = False
                Exit Function
            End If
            '*** Lade die Datei ***
            If Not _GPX.LoadGPXFile(txtGPXFile.Value) Then
                lblGPXFileStatus.Text = "GPX-Datei konnte nicht geöffnet werden."
                CheckGPXFile = False
                Exit Function
            End If
            '*** Prüfe ob Objekte übernommen werden können ***
            If _GPX.Count = 0 Then
                lblGPXFileStatus.Text = "Die GPX-Datei enthält keine Elemente."
                CheckGPXFile = False
                Exit Function
            End If
            ' With no points the point option is disabled and the list option forced, so
            ' SetFinishData cannot take the point branch on an empty file.
            If _GPX.Count_Points > 0 Then
                opt_Points.Enabled = True
            Else
                opt_Points.Enabled = False
                opt_List.Checked = True
            End If
            '*** LodeChecklist ***
            lst_Objects.ImageList = res.GetImageList(eImageListType.Standard_16)
            lst_Objects.Items.Clear()
            For i = 0 To _GPX.Count - 1
                ' The icon comes from the last matching type test. intIcon is not reset per
                ' element, so a geometry of any other type keeps the index set for the preceding
                ' element, or 0 for the first.
                If TypeOf _GPX.Item(i).Geometry Is Point Then intIcon = 1
                If TypeOf _GPX.Item(i).Geometry Is Polygon Then intIcon = 3
                If TypeOf _GPX.Item(i).Geometry Is MultiPolygon Then intIcon = 3
                If TypeOf _GPX.Item(i).Geometry Is LineString Then intIcon = 2
                If TypeOf _GPX.Item(i).Geometry Is MultiLineString Then intIcon = 2
                ' Builds the text part, e.g. a third element named "Weg" with 12 coordinates gives
                ' "Element 3: Name: Weg, Punkte: 12", and without a name "Element 3: Punkte: 12".
                sbTMP = New StringBuilder
                With sbTMP
                    If Not _GPX.Item(i).Name.Trim = "" Then
                        If Not sbTMP.ToString = "" Then sbTMP.Append(", ")
                        .Append("Name: " & _GPX.Item(i).Name.Trim)
                    End If
                    If Not sbTMP.ToString = "" Then sbTMP.Append(", ")
                    .Append("Punkte: " & _GPX.Item(i).Geometry.Coordinates.Count)
                End With
                abItem = New ImageListBoxItem
                With abItem
                    .ImageIndex = intIcon
                    ' The clsGPXItem is kept in the Tag so SetFinishData can read it back from the
                    ' selected entry.
                    .Tag = _GPX.Item(i)
                    .Text = "Element " & i + 1 & ": " & sbTMP.ToString
                End With
                lst_Objects.Items.Add(abItem)
            Next
            lst_Objects.ClearSelected()
            '***
            lblGPXFileStatus.Text = ""
            ' The rebuilt list has no selection, so Check_Finish is called directly to refresh the
            ' Finish button.
            Check_Finish(Nothing, EventArgs.Empty)
            '*** Bei einem Objekt automatisch auswählen ***
            If lst_Objects.Items.Count = 1 Then lst_Objects.SelectedIndex = 0
            CheckGPXFile = True
        Catch ex As Exception
            ' Any exception empties the holder, so the file counts as not loaded and Next stays
            ' blocked.
            lblGPXFileStatus.Text = "Bei der Prüfung ist ein Fehler aufgetreten."
            _GPX.Clear()
            CheckGPXFile = False
        End Try
    End Function
    ''' <summary>
    ''' Only the file page is guarded; leaving it is cancelled while the holder is empty. The cursor
    ''' is reset whatever happens.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Try
            Select Case WizardControl.SelectedPage.Name
                Case Page_GPXFile.Name
                    If _GPX.Count = 0 Then
                        e.Cancel = True
                        Exit Sub
                    End If
            End Select
        Catch ex As Exception

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        ' If no result can be built the dialog stays open with its previous DialogResult.
        If SetFinishData() Then
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Takes the geometry either from the selected list entry or from the item returned by
    ''' PointLineString, optionally turns it into a polygon, and writes the three result fields only
    ''' after every step succeeded. Any failure returns False and leaves the earlier results
    ''' untouched.
    ''' </summary>
    Private Function SetFinishData() As Boolean
        Dim abGeometry As DotSpatial.Topology.Geometry = Nothing
        Dim mf As New clsFunctions
        Dim strLocalName As String = ""
        Dim intLocalElevation As Integer = 0
        Dim abGPS As clsGPXItem
        Dim abItem As ImageListBoxItem
        Try

            If opt_List.Checked = True Then
                If lst_Objects.SelectedItems.Count = 0 Then Return (False)
                abItem = TryCast(lst_Objects.SelectedItem, ImageListBoxItem)
                abGPS = TryCast(abItem.Tag, clsGPXItem)
                strLocalName = abGPS.Name
                intLocalElevation = abGPS.Elevation
                abGeometry = abGPS.Geometry
            Else
                If _GPX.Count_Points = 0 Then Return (False)
                abGPS = _GPX.PointLineString
                strLocalName = abGPS.Name
                intLocalElevation = abGPS.Elevation
                abGeometry = abGPS.Geometry
            End If

            If abGeometry Is Nothing Then Return (False)
            ' With chk_CloseLines checked the geometry is passed through GeometryToPolygon before
            ' it is stored.
            If chk_CloseLines.Checked Then abGeometry = mf.GeometryToPolygon(abGeometry)
            _SelectedGeometry = abGeometry
            _Name = strLocalName
            _Elevation = intLocalElevation
            Return (True)
        Catch ex As Exception
            Return (False)
        End Try
    End Function
    ''' <summary>
    ''' Finish starts disabled and is enabled when a list entry is selected, or, with no selection,
    ''' when the file has points and the point option is checked.
    ''' </summary>
    Private Sub Check_Finish(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_List.CheckedChanged, lst_Objects.SelectedIndexChanged

        Try
            WizardControl.FinishButton.Enabled = False
            If lst_Objects.SelectedItems.Count = 0 Then
                If _GPX.Count_Points > 0 And opt_Points.Checked Then
                    WizardControl.FinishButton.Enabled = True
                End If
            Else
                WizardControl.FinishButton.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region
End Class
