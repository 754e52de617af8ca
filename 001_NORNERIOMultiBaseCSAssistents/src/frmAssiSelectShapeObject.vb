' Runs a wizard dialog in which the user picks an ESRI shapefile, confirms a coordinate system,
' and then chooses features by matching one attribute column against one value. Each change of the
' file path calls CheckShapeFile, which opens the file into _ShapeFile and enables Next only when
' the file exists, opens, has rows and, if set, matches AllowedShapeFileTyp. Leaving the file page
' presets the EPSG box and, for a single-row file, selects that feature at once. Leaving the
' reference page fills the field list. Picking a field fills the value list, and picking a value
' fills _SelectedFeatures, which callers read through Features.
Imports System.ComponentModel
Public Class frmAssiSelectShapeObject

#Region "Member"
    Private _App As BaseClasses.clsApplication = Nothing
    Private _ShapeFile As DotSpatial.Data.Shapefile
    ''' <summary>
    ''' Nothing accepts any geometry type; a value makes CheckShapeFile refuse files whose
    ''' FeatureType differs.
    ''' </summary>
    Private _AllowedShapeFileTyp As DotSpatial.Data.FeatureType? = Nothing

    ''' <summary>
    ''' Holds the result behind Features and is cleared whenever the file page, reference page or
    ''' field changes, so it never mixes selections from different passes.
    ''' </summary>
    Private _SelectedFeatures As New List(Of DotSpatial.Data.Feature)
#End Region

#Region "Properties"
    Public ReadOnly Property Features As List(Of DotSpatial.Data.Feature)
        Get
            ' Returns the live list rather than a copy, so later changes made by the dialog are
            ' visible to the caller.
            Return _SelectedFeatures
        End Get
    End Property

    Public ReadOnly Property EPSG As NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems
        Get
            Return Me.cboEPSG.EPSG
        End Get
    End Property

    Public ReadOnly Property ShapeFile As String
        Get
            Return Me.txtShapeFile.Value.Trim
        End Get
    End Property

    Public ReadOnly Property ShapeField As String
        Get
            Return Me.cboShapeField.Value.Trim
        End Get
    End Property

    Public ReadOnly Property ShapeFieldValue As String
        Get
            Return Me.cboShapeFeldWert.Value.Trim
        End Get
    End Property

    Public Property AllowedShapeFileTyp() As DotSpatial.Data.FeatureType?
        Get
            Return Me._AllowedShapeFileTyp
        End Get
        Set(value As DotSpatial.Data.FeatureType?)
            Me._AllowedShapeFileTyp = value
        End Set
    End Property
#End Region

    Public Sub New(ByVal Application As BaseClasses.clsApplication)
        Me.InitializeComponent()

        _App = Application

        Me.txtShapeFile.Value = ""
        ' Being read-only, the path can only be set through the file dialog the control raises.
        Me.txtShapeFile.IsReadOnly = True

        Me.lblShapeFileStatus.Text = ""
        Me.lblElementauswahlStatus.Text = ""
    End Sub

    Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtShapeFile.FileDialog
        Cancel = False
        ' Opens the dialog at the current path.
        FileName = Me.txtShapeFile.Value
        DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.OpenFileDialog
        Title = "Shape-Datei auswählen ..."
        FileFilter = "ESRI Shape-Datei (*.shp)|*.shp"
        FilterIndex = 1
    End Sub

    Private Sub txtShapeFile_ValueChanged() Handles txtShapeFile.ValueChanged
        ' Revalidates on every path change, so Next stays disabled until the file passes all
        ' checks.
        Me.WizardControl.NextButton.Enabled = Me.CheckShapeFile
    End Sub

    Private Function CheckShapeFile() As Boolean
        Try
            If IO.File.Exists(Me.txtShapeFile.Value) = False Then
                Me.lblShapeFileStatus.Text = "Shape-Datei nicht vorhanden."
                Return False
            End If

            Try
                _ShapeFile = DotSpatial.Data.Shapefile.OpenFile(Me.txtShapeFile.Value)
            Catch ex As Exception
                Me.lblShapeFileStatus.Text = "Shape-Datei kann nicht geöffnet werden. " & ex.Message
                Return False
            End Try

            ' An empty shapefile is refused before the geometry type is looked at.
            If _ShapeFile.NumRows = 0 Then
                Me.lblShapeFileStatus.Text = "Die Shape-Datei enthält keine Elemente."
                Return False
            End If

            ' For example, with Polygon set, a Point shapefile gives a mismatch and is refused.
            If _AllowedShapeFileTyp IsNot Nothing Then
                If _ShapeFile.FeatureType <> _AllowedShapeFileTyp Then
                    Me.lblShapeFileStatus.Text = "Der Geometrietyp der Shape-Datei ist nicht zulässig."
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            Me.lblShapeFileStatus.Text = "Bei der Prüfung ist ein Fehler aufgetreten. " & ex.Message
            _ShapeFile = Nothing
            Return False
        End Try
    End Function

    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        ' Dispatches on the page being left, not on the page being entered.
        Select Case Me.WizardControl.SelectedPage.Name
            Case Me.Page_ShapeFile.Name
                If _ShapeFile Is Nothing Then
                    e.Cancel = True
                End If

                Dim KoodinatenSystem As New NORNERIO.Standard.GIS.clsCoordinateSystem
                KoodinatenSystem.FromESRIPRJFile(Me.txtShapeFile.Value)
                ' A positive code from the projection read for the chosen path is used; zero or
                ' less falls back to WGS 84 geographic coordinates.
                If KoodinatenSystem.EPSG > 0 Then
                    Me.cboEPSG.EPSG = KoodinatenSystem.EPSG
                Else
                    Me.cboEPSG.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
                End If

                ' With exactly one row there is nothing to choose, so Finish is offered at once
                ' and the feature at index 0 becomes the selection. With two or more rows the user
                ' goes on to the attribute pages.
                If _ShapeFile.NumRows = 1 Then
                    Me.WizardControl.FinishButton.Enabled = True
                    Me.WizardControl.NextButton.Enabled = False
                Else
                    Me.WizardControl.FinishButton.Enabled = False
                    Me.WizardControl.NextButton.Enabled = True
                End If

                _SelectedFeatures.Clear()
                If _ShapeFile.NumRows = 1 Then
                    _SelectedFeatures.Add(_ShapeFile.GetFeature(0))
                End If
            Case Me.Page_Referenzsystem.Name
                Me.lblShapeFileStatus.Text = ""

                If _ShapeFile Is Nothing Then
                    e.Cancel = True
                End If

                ' Resets both lists so that no field or value from an earlier pass remains.
                Me.cboShapeField.Clear()
                Me.cboShapeField.IsSorted = True
                Me.cboShapeField.IsCheckForDistinctValues = True
                Me.cboShapeFeldWert.Clear()

                Me.Cursor = Cursors.WaitCursor
                For Each Spalte As DataColumn In _ShapeFile.DataTable.Columns
                    ' Each column name becomes the item value, and its caption becomes the shown
                    ' text.
                    Me.cboShapeField.AddItem(Spalte.ColumnName, Spalte.Caption)
                Next

                _SelectedFeatures.Clear()
        End Select

        ' Runs after either branch; only the reference-page branch sets the wait cursor.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cboShapeField_ValueChanged() Handles cboShapeField.ValueChanged
        Me.lblShapeFileStatus.Text = ""
        Me.cboShapeFeldWert.Clear()
        Me.cboShapeFeldWert.IsSorted = True
        Me.cboShapeFeldWert.IsCheckForDistinctValues = True

        If _ShapeFile Is Nothing Then
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Each row adds its value for the chosen column, with a null value becoming an empty
        ' string. The combo is set to check for distinct values, so rows that repeat a value are
        ' expected.
        For Each ZeilenZähler As DataRow In _ShapeFile.DataTable.Rows
            Me.cboShapeFeldWert.AddItem(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ZeilenZähler.Item(Me.cboShapeField.Value), ""), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(ZeilenZähler.Item(Me.cboShapeField.Value), ""))
        Next
        ' A new field makes any earlier value match meaningless.
        _SelectedFeatures.Clear()

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cboShapeFeldWert_ValueChanged() Handles cboShapeFeldWert.ValueChanged
        Me.lblShapeFileStatus.Text = ""

        If _ShapeFile Is Nothing Then
            Return
        End If

        ' Builds a filter such as Field='a''b' for the value a'b: single quotes in the value are
        ' doubled so the literal stays closed, while the field name is inserted as it stands.
        Dim ElementIndices As List(Of Integer) = _ShapeFile.SelectIndexByAttribute(Me.cboShapeField.Value & "='" & Replace(Me.cboShapeFeldWert.Value, "'", "''") & "'")

        Select Case ElementIndices.Count
            Case 0
                Me.lblElementauswahlStatus.Text = "Keine Elemente gefunden"
            Case 1
                Me.lblElementauswahlStatus.Text = "1 Element gefunden"
            Case Else
                Me.lblElementauswahlStatus.Text = ElementIndices.Count & " Elemente gefunden"
        End Select

        ' The list is replaced rather than extended, so it holds exactly the matches for the
        ' current field and value pair, possibly none.
        _SelectedFeatures.Clear()
        For Each Index As Integer In ElementIndices
            _SelectedFeatures.Add(_ShapeFile.GetFeature(Index))
        Next
    End Sub

    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
        ' A Cancel result tells the caller to ignore Features; Finish below returns OK instead.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
