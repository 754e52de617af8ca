' Runs a wizard dialog that picks features from an ESRI shapefile. The first page checks the
' chosen file and opens it. Leaving that page reads the coordinate system from the file's
' projection. Later pages list the attribute columns, then the distinct values of the chosen
' column, and a chosen value selects every matching feature. On Finish or Cancel the dialog closes
' with OK or Cancel, and the caller then reads Features, EPSG and the chosen file, field and value
' through the read-only properties.
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS

Public Class frmAssiShapeObject

  ''' <summary>
  ''' Set by CheckShapeFile and read by every later step, which stops early or cancels while it is
  ''' Nothing.
  ''' </summary>
  Private _ShapeFile As Shapefile
  ''' <summary>
  ''' When Nothing, CheckShapeFile accepts any geometry type; otherwise the file's FeatureType must
  ''' equal it.
  ''' </summary>
  Private _AllowedShapeFileTyp As FeatureType? = Nothing
  ''' <summary>
  ''' Filled by choosing a field value (or with the only feature of a one-element file), and
  ''' cleared whenever the file or field changes.
  ''' </summary>
  Private _SelectedFeatures As New List(Of Feature)

#Region "Class-Properties"

  ''' <summary>
  ''' Returns the live list rather than a copy, so the caller sees the selection as it stood when
  ''' the dialog closed.
  ''' </summary>
  Public ReadOnly Property Features() As List(Of Feature)
    Get
      Return _SelectedFeatures
    End Get
  End Property

  ''' <summary>
  ''' Holds the EPSG read from the projection file when the first page was left, unless the user
  ''' changed it in the combo box afterwards.
  ''' </summary>
  Public ReadOnly Property EPSG() As clsCoordinateSystems.eKnownEPSGSystems
    Get
      Return Me.cboEPSG.EPSG
    End Get
  End Property

  Public ReadOnly Property ShapeFile() As String
    Get
      Return Me.txtShapeFile.Value.Trim
    End Get
  End Property

  Public ReadOnly Property ShapeField() As String
    Get
      Return Me.cboShapeField.Value.Trim
    End Get
  End Property

  Public ReadOnly Property ShapeFieldValue() As String
    Get
      Return Me.cboShapeFeldWert.Value.Trim
    End Get
  End Property

  Public Property AllowedShapeFileTyp() As FeatureType?
    Get
      Return _AllowedShapeFileTyp
    End Get
    Set(ByVal value As FeatureType?)
      _AllowedShapeFileTyp = value
    End Set
  End Property

#End Region

#Region "Class-Methods"

  ''' <summary>
  ''' The path box is read-only, so the path can only be set through the file dialog set up in
  ''' txtShapeFile_FileDialog.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    Me.InitializeComponent()
    Me.txtShapeFile.Value = ""
    Me.txtShapeFile.IsReadOnly = True
    Me.lblShapeFileStatus.Text = ""
    Me.lblElementauswahlStatus.Text = ""
  End Sub

  Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String) Handles txtShapeFile.FileDialog
    Try
      Cancel = False
      ' Starts the dialog at the current path so that choosing again begins from the previous
      ' file.
      FileName = Me.txtShapeFile.Value
      DialogType = Standard.Controls.Eingabe.eDialogType.OpenFileDialog
      Title = "Shape-Datei auswählen ..."
      FileFilter = "ESRI Shape-Datei (*.shp)|*.shp"
      FilterIndex = 1
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Gates the Next button on every path change, so the wizard cannot leave the first page with a
  ''' missing, empty or disallowed file.
  ''' </summary>
  Private Sub txtShapeFile_ValueChanged() Handles txtShapeFile.ValueChanged
    If Not CheckShapeFile() Then
      Me.WizardControl.NextButton.Enabled = False
    Else
      Me.WizardControl.NextButton.Enabled = True
    End If
  End Sub

  ''' <summary>
  ''' Runs the checks in order: the file exists, it opens, it has at least one row, and its geometry
  ''' type is allowed. The first failure writes its message to the status label and returns False,
  ''' and success clears the label.
  ''' </summary>
  Private Function CheckShapeFile() As Boolean
    Try
      If Not File.Exists(Me.txtShapeFile.Value) Then
        Me.lblShapeFileStatus.Text = "Shape-Datei nicht vorhanden."
        Return False
      Else
        Try
          _ShapeFile = DotSpatial.Data.Shapefile.OpenFile(Me.txtShapeFile.Value)
        Catch ex As Exception
          Me.lblShapeFileStatus.Text = "Shape-Datei kann nicht geöffnet werden."
          Return False
        End Try

        If _ShapeFile.NumRows = 0 Then
          Me.lblShapeFileStatus.Text = "Die Shape-Datei enthält keine Elemente."
          Return False
        Else
          If _AllowedShapeFileTyp IsNot Nothing Then
            ' The enum is compared as an integer with the nullable value; this line only runs when
            ' a type restriction was set.
            If CInt(_ShapeFile.FeatureType) <> _AllowedShapeFileTyp Then
              Me.lblShapeFileStatus.Text = "Der Geometrietyp der Shape-Datei ist nicht zulässig."
              Return False
            End If
          End If
        End If

        Me.lblShapeFileStatus.Text = ""
        Return True
      End If
    Catch ex As Exception
      Me.lblShapeFileStatus.Text = "Bei der Prüfung ist ein Fehler aufgetreten."
      _ShapeFile = Nothing
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Runs before the wizard moves forward and prepares the page that follows the current one.
  ''' </summary>
  Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
    Dim strName As String
    Dim odtaColumn As DataColumn
    Dim objCoordinateSystem As clsCoordinateSystem

    Try
      strName = Me.WizardControl.SelectedPage.Name
      If strName = Me.Page_ShapeFile.Name Then
        '- Shape-Datei ist erstellt, das Script kann abgebrochen werden
        If _ShapeFile Is Nothing Then
          e.Cancel = True
        End If

        '- Coordinate-System ermitteln
        objCoordinateSystem = New clsCoordinateSystem
        objCoordinateSystem.FromESRIPRJFile(Me.txtShapeFile.Value)
        ' An EPSG of 0 or less means the projection file gave no known system, so the combo box
        ' falls back to WGS 84.
        If objCoordinateSystem.EPSG > 0 Then
          Me.cboEPSG.EPSG = objCoordinateSystem.EPSG
        Else
          Me.cboEPSG.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        End If

        '- Weiter / Fertigstellen
        If _ShapeFile.NumRows = 1 Then
          Me.WizardControl.FinishButton.Enabled = True
          Me.WizardControl.NextButton.Enabled = False
        Else
          Me.WizardControl.FinishButton.Enabled = False
          Me.WizardControl.NextButton.Enabled = True
        End If
        '- SelectedFeatures löschen
        _SelectedFeatures.Clear()
        If _ShapeFile.NumRows = 1 Then
          _SelectedFeatures.Add(_ShapeFile.GetFeature(0))
        End If
      ElseIf strName = Me.Page_Referenzsystem.Name Then
        Me.lblShapeFileStatus.Text = ""

        '- Shape-Datei ist erstellt, das Script kann abgebrochen werden
        If _ShapeFile Is Nothing Then
          e.Cancel = True
        End If

        '- Feld-Datasource befüllen
        Me.cboShapeField.Clear()
        Me.cboShapeField.IsSorted = True
        ' Columns are added through the same sorted, distinct combo box settings that the value
        ' list uses.
        Me.cboShapeField.IsCheckForDistinctValues = True

        Me.cboShapeFeldWert.Clear()

        Me.Cursor = Cursors.WaitCursor
        For Each odtaColumn In _ShapeFile.DataTable.Columns
          Me.cboShapeField.AddItem(odtaColumn.ColumnName, odtaColumn.Caption)
        Next
        '- SelectedFeatures löschen
        _SelectedFeatures.Clear()
      End If
    Catch ex As Exception
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Lists each row's value in the chosen column. NZ turns null cells into "", so rows with no
  ''' value all collapse into one empty entry because the list keeps distinct values only.
  ''' </summary>
  Private Sub cboShapeField_ValueChanged() Handles cboShapeField.ValueChanged
    Dim odtrRow As DataRow
    Try
      Me.lblShapeFileStatus.Text = ""

      Me.cboShapeFeldWert.Clear()

      Me.cboShapeFeldWert.IsSorted = True
      Me.cboShapeFeldWert.IsCheckForDistinctValues = True

      '- Shape-Datei ist erstellt, das Script kann abgebrochen werden
      If _ShapeFile Is Nothing Then
        Exit Sub
      End If

      Me.Cursor = Cursors.WaitCursor
      For Each odtrRow In _ShapeFile.DataTable.Rows
        Me.cboShapeFeldWert.AddItem(NZ(odtrRow(Me.cboShapeField.Value), ""), CStr(NZ(odtrRow(Me.cboShapeField.Value), "")))
      Next

      '- SelectedFeatures löschen
      _SelectedFeatures.Clear()
    Catch ex As Exception
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Builds a filter of the form Field='Value' and selects every feature index it matches. Single
  ''' quotes inside the value are doubled, so a value A'B becomes 'A''B' and stays one literal.
  ''' </summary>
  Private Sub cboShapeFeldWert_ValueChanged() Handles cboShapeFeldWert.ValueChanged
    Dim mylstIndexList As New List(Of Integer)
    Try
      Me.lblShapeFileStatus.Text = ""

      '- Shape-Datei ist erstellt, das Script kann abgebrochen werden
      If _ShapeFile Is Nothing Then Exit Sub

      '- Feature suchen
      mylstIndexList = _ShapeFile.SelectIndexByAttribute(Me.cboShapeField.Value & "='" & Replace(Me.cboShapeFeldWert.Value, "'", "''") & "'")

      ' Reports the count in German, with singular and plural forms; zero matches leave the
      ' selection empty.
      Select Case mylstIndexList.Count
        Case 0
          Me.lblElementauswahlStatus.Text = "Keine Elemente gefunden"
        Case 1
          Me.lblElementauswahlStatus.Text = "1 Element gefunden"
        Case Else
          Me.lblElementauswahlStatus.Text = mylstIndexList.Count & " Elemente gefunden"
      End Select

      '- SelectedFeatures löschen
      _SelectedFeatures.Clear()
      For Each iIndex In mylstIndexList

        _SelectedFeatures.Add(_ShapeFile.GetFeature(iIndex))

      Next
    Catch ex As Exception
      ' Any failure during the search leaves no selection rather than a partial one.
      _SelectedFeatures.Clear()
      Me.lblElementauswahlStatus.Text = "Keine Elemente gefunden"

    End Try
  End Sub

  Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
    ' DialogResult is set before closing so that the caller of ShowDialog can tell Cancel from
    ' Finish.
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

#End Region


End Class
