' Defines the export assistant's option enums and runs its field-selection tree list. Users check
' fields, select all or none, rename export names in place, and save or load field setups as XML.
' The tree list and the shared _Fields collection mirror each other. Check and edit events write
' check states into each field's IsVisible, and UpdateTreeList paints names and checks back from
' _Fields. A short timer batches check changes before the selected-field heading is recounted.
' While _IsLoading is set, the handlers stop writing to _Fields, so a loaded setup can be painted
' into the tree list without being overwritten.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports WinControls.ListView
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components

Partial Public Class frmAssiExportShape
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "ShapeExportAssiKonstanten"

    ''' <summary>
    ''' Each value pairs one or three status fields with either no data fields or with data fields.
    ''' </summary>
    Public Enum eExportType_Transponierte_Liste
        EinStatusFeldOhneDatenfelder = 1
        DreiStatusFeldOhneDatenfelder = 2
        EinStatusFeldMitDatenfelder = 3
        DreiStatusFeldMitDatenfelder = 4
    End Enum

    ''' <summary>
    ''' Unbekannt is 0, the default of the enum, so a mode that was never set reads as unknown.
    ''' </summary>
    Public Enum eExportModus_Shape_BatBase
        Unbekannt = 0
        Flugstrecke_Polyline = 1
        Flugstrecke_Single_Lines = 2
        Flugstrecken_Beringung_Wiederfund = 3
        Orte_Single = 4
        Orte_Transponiert = 5
    End Enum

    ''' <summary>
    ''' The export target chosen here decides the header of the second tree list column and which
    ''' name property of a field is shown in it.
    ''' </summary>
    Public Enum eExportAssiType

        'Export mit Beobachtungen
        Shape_Beobachtungen = 1
        Shape_BatBase = 2
        Shape_Transponierte_Orte = 3
        Shape_Orte = 4
        Shape_Raster = 5
        Shape_Verbreitungsgebiet = 6
        XML_Beobachtungen_KML = 7
        XML_Beobachtungen_GML = 8
        XML_Beobachtungen_GPX = 9
        XML_Beobachtungen_XML = 10
        Excel_Beobachtungen = 11
        XML_Beobachtungen_FloraMV = 12
        XML_Beobachtungen_FlorWin = 13
        XML_Beobachtungen_Ornitho = 14
        XML_Beobachtungen_Samson = 15
        PictureDocuments = 16
        MDB_Beobachtungen = 17
        GeoPackage_Beobachtungen = 18
        GeoPackage_Orte = 19

    End Enum

    ''' <summary>
    ''' Chooses polygon or point output and whether empty items are kept.
    ''' </summary>
    Public Enum eRasterModus
        PolygonWithEmptyItems = 1
        PolygonWithoutEmptyItems = 2
        PointWithEmptyItems = 3
        PointWithoutEmptyItems = 4
    End Enum

    ''' <summary>
    ''' Decides what happens to a record whose accuracy is missing: skip it, use the observation's
    ''' tolerance, or use the accuracy set for the export.
    ''' </summary>
    Public Enum eRasterFehlendeGenauigkeit
        NoExport = 1
        UseToleranzFromBeobachtung = 2
        UseGenauigkeitFromExport = 3
    End Enum

#End Region




#Region "ShowFieldSelectDialog"


    ''' <summary>
    ''' Children are checked before their parent. The child loop variable is typed Object, so
    ''' Checked is resolved late-bound.
    ''' </summary>
    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        For Each oNode As TreeListNode In TreeListView.Nodes
            For Each oSubNode As Object In oNode.Nodes
                oSubNode.Checked = True
            Next
            oNode.Checked = True
        Next

    End Sub

    ''' <summary>
    ''' Standard fields and the "Standard-Felder" group stay checked, and every other node is
    ''' unchecked. Children whose Tag finds no field in _Fields keep their current state.
    ''' </summary>
    Private Sub cmdSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        For Each oNode As TreeListNode In TreeListView.Nodes
            For Each oSubNode As TreeListNode In oNode.Nodes
                Dim oField As clsShapeField = _Fields.Item(oSubNode.Tag)

                If oField IsNot Nothing Then
                    If oField.IsStandardField Then
                        oSubNode.Checked = True
                    Else
                        oSubNode.Checked = False
                    End If
                End If
            Next
            If oNode.Text = "Standard-Felder" Then
                oNode.Checked = True
            Else
                oNode.Checked = False
            End If

        Next

    End Sub

    ''' <summary>
    ''' Only mode value 3 enables the winter start and end inputs. Any other value disables them.
    ''' </summary>
    Private Sub cboZeitraumModus_ValueChanged() Handles cboZeitraumModus.ValueChanged


        If cboZeitraumModus.Value = 3 Then
            txtWinterStart.Enabled = True
            txtWinterEnde.Enabled = True
        Else
            txtWinterStart.Enabled = False
            txtWinterEnde.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Keeps two rules on a WinForms tree node. The "Standard-Felder" group can never stay
    ''' unchecked, and standard fields can't be unchecked. When a group's check really changes, that
    ''' state is pushed to its children. Setting Checked here can raise AfterCheck again and
    ''' re-enter this method for the node just changed.
    ''' </summary>
    Private Sub CheckCheckState(ByVal oNode As TreeNode, ByVal CheckChanged As Boolean)

        If _IsLoading Then Exit Sub

        ' This runs before the CheckChanged test, so a selection or click on an unchecked standard
        ' group also re-checks it.
        If oNode.Text = "Standard-Felder" And oNode.Checked = False Then
            oNode.Checked = True
            Exit Sub
        End If

        If CheckChanged = False Then
            Exit Sub
        End If

        ' A Nothing result means the node is treated as a group, and its check is copied to all
        ' its children.
        Dim oField As clsShapeField = _Fields.Item(oNode.Tag)

        If oField IsNot Nothing Then
            If oField.IsStandardField = True And oNode.Checked = False Then
                oNode.Checked = True
            End If
        Else
            For Each oSubNode As TreeNode In oNode.Nodes
                oSubNode.Checked = oNode.Checked
            Next
        End If
    End Sub


    ''' <summary>
    ''' Only this handler passes True, so only a real check change can cascade to children or
    ''' re-check a standard field.
    ''' </summary>
    Private Sub TreeViewFields_AfterCheck(sender As Object, e As TreeViewEventArgs)

        CheckCheckState(e.Node, True)

    End Sub

    ''' <summary>
    ''' Passes False, so only the "Standard-Felder" group rule is applied.
    ''' </summary>
    Private Sub TreeViewFields_AfterSelect(sender As Object, e As TreeViewEventArgs)

        CheckCheckState(e.Node, False)

    End Sub

    Private Sub TreeViewFields_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs)

        CheckCheckState(e.Node, False)

    End Sub

    Private Sub TreeViewFields_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs)

        CheckCheckState(e.Node, False)

    End Sub

    ''' <summary>
    ''' Adds the field-name column and one name column whose header follows Type. Both GeoPackage
    ''' types use "Datenbank-Feldname", and every type not listed falls back to "Shape-Feldname".
    ''' </summary>
    Private Sub frmAssiShapeExport_Load(sender As Object, e As EventArgs)

        TreeListView.HScroll.Visible = True
        TreeListView.VScroll.Visible = False

        With TreeListView.Columns
            .Add("Feldname", 214, HorizontalAlignment.Left)

            Select Case Type
                Case eExportAssiType.Excel_Beobachtungen
                    .Add("Excel-Feldname", 214, HorizontalAlignment.Left)
                Case eExportAssiType.MDB_Beobachtungen
                    .Add("Access-Feldname", 214, HorizontalAlignment.Left)
                Case eExportAssiType.XML_Beobachtungen_GML
                    .Add("GML-Feldname", 214, HorizontalAlignment.Left)
                Case eExportAssiType.XML_Beobachtungen_GPX
                    .Add("GPX-Feldname", 214, HorizontalAlignment.Left)
                Case eExportAssiType.XML_Beobachtungen_KML
                    .Add("KML-Feldname", 214, HorizontalAlignment.Left)
                Case eExportAssiType.XML_Beobachtungen_XML
                    .Add("XML-Feldname", 214, HorizontalAlignment.Left)
                Case eExportAssiType.GeoPackage_Orte
                    .Add("Datenbank-Feldname", 214, HorizontalAlignment.Left)
                Case eExportAssiType.GeoPackage_Beobachtungen
                    .Add("Datenbank-Feldname", 214, HorizontalAlignment.Left)
                Case Else
                    .Add("Shape-Feldname", 214, HorizontalAlignment.Left)
            End Select

        End With

    End Sub

    ''' <summary>
    ''' Debounces check changes. Each change restarts the timer, so a burst such as checking a whole
    ''' group gives one tick 200 ms after the last change. The second assignment is the one that
    ''' applies.
    ''' </summary>
    Private Sub TreeListView_AfterCheckStateChanged(sender As Object, e As EventArgClasses.ContainerListViewEventArgs) Handles TreeListView.AfterCheckStateChanged

        _TimerCheckChanged.Enabled = False
        _TimerCheckChanged.Interval = 1000
        _TimerCheckChanged.Interval = 200
        _TimerCheckChanged.Enabled = True

    End Sub

    ''' <summary>
    ''' The edited text is taken from the first subitem, the export-name column. The tree list's
    ''' check states are then written back, because UpdateTreeList inside EndEdit has repainted
    ''' them.
    ''' </summary>
    Private Sub TreeListView_AfterEdit(sender As Object, e As EventArgClasses.ContainerListViewEventArgs) Handles TreeListView.AfterEdit

        If _IsLoading Then Exit Sub

        EndEdit(e.Item, e.Item.SubItems.Item(0).Text)

        WriteVisibleStatusToList()

    End Sub

#End Region

#Region "FindFields"

    ''' <summary>
    ''' The count comes from GetFields. For example, 0 gives "keine Felder ausgewählt", 1 gives the
    ''' singular, and 5 gives "Datenfelder (5 Felder ausgewählt)".
    ''' </summary>
    Private Sub UpdateFieldCount()

        If _IsLoading Then Exit Sub

        Dim lngNumSelectedFields As Integer

        lngNumSelectedFields = GetFields()

        Select Case lngNumSelectedFields
            Case 0
                GroupBox3.ValuesPrimary.Heading = "Datenfelder (keine Felder ausgewählt)"
            Case 1
                GroupBox3.ValuesPrimary.Heading = "Datenfelder (1 Feld ausgewählt)"
            Case Else
                GroupBox3.ValuesPrimary.Heading = "Datenfelder (" & lngNumSelectedFields & " Felder ausgewählt)"
        End Select

    End Sub

    ''' <summary>
    ''' A click on another item ends the edit in progress. A click on the item being edited leaves
    ''' its editor open.
    ''' </summary>
    Private Sub TreeListView_Click(sender As Object, e As EventArgs) Handles TreeListView.Click

        Dim oList As ContainerListView = sender

        Dim oPoint As Point = TreeListView.PointToClient(MousePosition)
        Dim oItem As ContainerListViewObject = oList.GetItemAt(oPoint)

        If oItem IsNot Nothing Then
            If oList.EditedObject IsNot Nothing Then
                If oList.EditedObject Is oItem Then
                    Exit Sub
                Else
                    oList.EditedObject.EndEdit(False)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the export-name cell of the double-clicked item for editing. A blank name cell is
    ''' never opened. Any edit already open elsewhere is ended first.
    ''' </summary>
    Private Sub TreeListView_DoubleClick(sender As Object, e As EventArgs) Handles TreeListView.DoubleClick

        Dim oList As ContainerListView = sender

        Dim oPoint As Point = TreeListView.PointToClient(MousePosition)
        Dim oItem As ContainerListViewObject = oList.GetItemAt(oPoint)

        If oItem IsNot Nothing Then
            If oItem.SubItems.Count > 0 Then
                Dim oSubItem As ContainerListViewObject.ContainerListViewSubItem = oItem.SubItems(0)
                If oSubItem.Text.Trim = "" Then Exit Sub
                If oList.EditedObject IsNot Nothing Then
                    oList.EditedObject.EndEdit(False)
                End If
                If oSubItem IsNot Nothing Then
                    oItem.BeginEdit(oSubItem)
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Stores the typed text as the field's user name, then refreshes the collection's names and
    ''' repaints. The cell then shows the name read back from the field for the current Type, not
    ''' the raw typed text.
    ''' </summary>
    Private Sub EndEdit(ByVal EditedNode As TreeListNode, ByVal NewValue As String)

        If _IsLoading Then Exit Sub
        Dim oField As clsShapeField = _Fields.Item(EditedNode.Tag)
        If oField IsNot Nothing Then
            oField.UserShapeFieldName = NewValue
        End If
        _Fields.RefreshFieldNames()
        UpdateTreeList()
    End Sub

    ''' <summary>
    ''' Excel and the XML, GML, KML and GPX types show ExcelFieldName. MDB and both GeoPackage types
    ''' show DataColumnFieldName, and the rest show ShapeFieldName. Checks are set from IsVisible.
    ''' BeginUpdate and EndUpdate wrap the loop so the control redraws once.
    ''' </summary>
    Private Sub UpdateTreeList()

        TreeListView.BeginUpdate()

        For Each oNode As TreeListNode In TreeListView.Nodes
            For Each oSubNode As TreeListNode In oNode.Nodes
                Dim oField As clsShapeField = _Fields.Item(oSubNode.Tag)

                If oField IsNot Nothing Then
                    Select Case Type
                        Case eExportAssiType.Excel_Beobachtungen
                            oSubNode.SubItems(0).Text = oField.ExcelFieldName
                        Case eExportAssiType.MDB_Beobachtungen
                            oSubNode.SubItems(0).Text = oField.DataColumnFieldName
                        Case eExportAssiType.GeoPackage_Beobachtungen
                            oSubNode.SubItems(0).Text = oField.DataColumnFieldName
                        Case eExportAssiType.GeoPackage_Orte
                            oSubNode.SubItems(0).Text = oField.DataColumnFieldName
                        Case eExportAssiType.XML_Beobachtungen_XML
                            oSubNode.SubItems(0).Text = oField.ExcelFieldName
                        Case eExportAssiType.XML_Beobachtungen_GML
                            oSubNode.SubItems(0).Text = oField.ExcelFieldName
                        Case eExportAssiType.XML_Beobachtungen_KML
                            oSubNode.SubItems(0).Text = oField.ExcelFieldName
                        Case eExportAssiType.XML_Beobachtungen_GPX
                            oSubNode.SubItems(0).Text = oField.ExcelFieldName
                        Case Else
                            oSubNode.SubItems(0).Text = oField.ShapeFieldName
                    End Select
                    oSubNode.Checked = oField.IsVisible
                End If
            Next
        Next

        TreeListView.EndUpdate()

    End Sub

    ''' <summary>
    ''' A standard field is visible even if its node is unchecked. Skipped while _IsLoading, so
    ''' painting a loaded setup doesn't write the tree list back into _Fields.
    ''' </summary>
    Private Sub WriteVisibleStatusToList()

        If _IsLoading Then Exit Sub

        For Each oNode As TreeListNode In TreeListView.Nodes
            For Each oSubNode As TreeListNode In oNode.Nodes
                Dim oField As clsShapeField = _Fields.Item(oSubNode.Tag)

                If oField IsNot Nothing Then
                    If oSubNode.Checked = True Or oField.IsStandardField Then
                        oField.IsVisible = True
                    Else
                        oField.IsVisible = False
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same mapping as WriteVisibleStatusToList, but without the _IsLoading guard, so it also runs
    ''' during loading.
    ''' </summary>
    Private Sub LoadVisibleStatusFromList()

        For Each oNode As TreeListNode In TreeListView.Nodes
            For Each oSubNode As TreeListNode In oNode.Nodes
                Dim oField As clsShapeField = _Fields.Item(oSubNode.Tag)

                If oField IsNot Nothing Then
                    If oSubNode.Checked = True Or oField.IsStandardField Then
                        oField.IsVisible = True
                    Else
                        oField.IsVisible = False
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' A change to either year bound recounts the selected fields.
    ''' </summary>
    Private Sub txtJahrBis_ValueChanged(Sender As Object) Handles txtJahrBis.ValueChanged, txtJahrVon.ValueChanged
        UpdateFieldCount()
    End Sub

#End Region

#Region "SaveAndOpenFields"

    ''' <summary>
    ''' The last folder used is kept in the registry under "LastFieldConfigFolder". Cancelling, or
    ''' an empty file name, returns before anything is written. The folder is stored before saving,
    ''' whether or not the save succeeds.
    ''' </summary>
    Private Sub cmdSaveFields_Click(sender As Object, e As EventArgs) Handles cmdSaveFields.Click

        Dim oSaveFileDlg As New SaveFileDialog
        Dim txtFilename As String = ""
        With oSaveFileDlg
            .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
            .FilterIndex = 1
            .Title = "Feldkonfiguration speichern"
            .CheckPathExists = True
            .InitialDirectory = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastFieldConfigFolder", "")
            .DefaultExt = "*.xml"
            If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            txtFilename = .FileName
            If txtFilename = "" Then Exit Sub
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastFieldConfigFolder", Path.GetDirectoryName(txtFilename))
        End With
        If _Fields.SaveProperties(txtFilename) Then
            MessageBox.Show("Die Feldkonfiguration wurde gespeichert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Die Feldkonfiguration konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' After a load, whether it succeeds or fails, _Fields is painted back into the tree list with
    ''' _IsLoading set. Any exception is rethrown wrapped with a German message. Finally clears
    ''' _IsLoading on every exit, including the early Exit Sub inside Try.
    ''' </summary>
    Private Sub cmdOpenFields_Click(sender As Object, e As EventArgs) Handles cmdOpenFields.Click

        Dim oOpenFileDlg As New OpenFileDialog
        Try
            Dim txtFilename As String
            With oOpenFileDlg
                .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
                .FilterIndex = 1
                .Title = "Feldkonfiguration laden"
                .CheckPathExists = True
                .InitialDirectory = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastFieldConfigFolder", "")
                .DefaultExt = "*.xml"
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                txtFilename = .FileName
                If txtFilename = "" Then Exit Sub
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastFieldConfigFolder", Path.GetDirectoryName(txtFilename))
            End With
            If _Fields.LoadProperties(txtFilename) Then
                _IsLoading = True
                UpdateTreeList()
                _IsLoading = False
                MessageBox.Show("Die Feldkonfiguration wurde geladen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                _IsLoading = True
                UpdateTreeList()
                _IsLoading = False
                MessageBox.Show("Die Feldkonfiguration konnte nicht geladen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            Throw New Exception("Die Feldkonfiguration konnte nicht erfolgreich geladen werden.", ex)
        Finally
            _IsLoading = False
        End Try

    End Sub

    ''' <summary>
    ''' The timer is disabled first so each burst of check changes gives exactly one tick.
    ''' </summary>
    Private Sub _TimerCheckChanged_Tick(sender As Object, e As EventArgs) Handles _TimerCheckChanged.Tick

        _TimerCheckChanged.Enabled = False

        If _IsLoading Then Exit Sub

        WriteVisibleStatusToList()
        UpdateFieldCount()

    End Sub

#End Region

    ''' <summary>
    ''' Spaces become underscores; for example "Meine Orte" becomes "Meine_Orte".
    ''' </summary>
    Private Sub txtLayerName_Validated(sender As Object, e As EventArgs) Handles txtLayerName.Validated
        If txtLayerName.Value.Contains(" ") Then
            txtLayerName.Value = txtLayerName.Value.Replace(" ", "_")
        End If

    End Sub

    ''' <summary>
    ''' The description label's width leaves 30 logical units of margin, or 97 when a picture is
    ''' shown. Its height is fixed at 35. LogicalToDeviceUnits scales these for the current DPI.
    ''' </summary>
    Private Sub frmAssiExportShape_Shown(sender As Object, e As EventArgs)

        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - Me.LogicalToDeviceUnits(30), Me.LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - Me.LogicalToDeviceUnits(97), Me.LogicalToDeviceUnits(35))
        End If

    End Sub

End Class
