' The code drives the field list of an export assistant form: each child node of the tree view
' stands for one clsShapeField in _Fields, found by using the node's Tag as the key. Check toggles
' and in-place renames flow from the nodes into _Fields, and UpdateTreeList pushes field names and
' visibility back into the nodes. The shared flag _IsLoading makes the handlers and sync methods
' return early while the tree is being filled from code. The field set can be saved to or loaded
' from an XML file, and the group heading shows how many fields are selected.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports WinControls.ListView
Imports System.Windows.Forms
Imports System.IO

Partial Public Class frmAssiShapeExport
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Enumerationen"
    Public Enum eExportAssiType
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
    End Enum

    Public Enum eRasterModus
        PolygonWithEmptyItems = 1
        PolygonWithoutEmptyItems = 2
        PointWithEmptyItems = 3
        PointWithoutEmptyItems = 4
    End Enum

    Public Enum eRasterFehlendeGenauigkeit
        NoExport = 1
        UseToleranzFromBeobachtung = 2
        UseGenauigkeitFromExport = 3
    End Enum

    ''' <summary>
    ''' Unbekannt is the only member with the value 0, so a variable of this type that was never
    ''' assigned reads as Unbekannt.
    ''' </summary>
    Public Enum eExportModus_Shape_BatBase
        Unbekannt = 0
        Flugstrecke_Polyline = 1
        Flugstrecke_Single_Lines = 2
        Flugstrecken_Beringung_Wiederfund = 3
        Orte_Single = 4
        Orte_Transponiert = 5
    End Enum

    Public Enum eExportType_Transponierte_Liste
        EinStatusFeldOhneDatenfelder = 1
        DreiStatusFeldOhneDatenfelder = 2
        EinStatusFeldMitDatenfelder = 3
        DreiStatusFeldMitDatenfelder = 4
    End Enum

#End Region

#Region "XML-Konfiguration"

    ''' <summary>
    ''' The check states are copied into _Fields before the heading is recounted, so the count is
    ''' taken after the fields have been updated.
    ''' </summary>
    Private Sub TreeListView_AfterCheckStateChanged(ByVal sender As System.Object, ByVal e As WinControls.ListView.EventArgClasses.ContainerListViewEventArgs) Handles TreeListView.AfterCheckStateChanged
        If _IsLoading Then Exit Sub
        WriteVisibleStatusToList()
        UpdateFieldCount()
    End Sub

    ''' <summary>
    ''' The text of the first sub item is the new name the user typed. EndEdit stores it and
    ''' rebuilds the node texts, and then the visibility is synced again.
    ''' </summary>
    Private Sub TreeListView_AfterEdit(ByVal sender As System.Object, ByVal e As WinControls.ListView.EventArgClasses.ContainerListViewEventArgs) Handles TreeListView.AfterEdit
        If _IsLoading Then Exit Sub
        EndEdit(E.Item, E.Item.SubItems(0).Text)
        WriteVisibleStatusToList()
    End Sub

    ''' <summary>
    ''' The heading uses a different wording for none, one, or many fields. For example, 5 gives
    ''' "Datenfelder (5 Felder ausgewählt)". If counting throws, the heading falls back to plain
    ''' "Datenfelder" without a number.
    ''' </summary>
    Private Sub UpdateFieldCount()
        Try

            If _IsLoading Then Exit Sub

            Dim IVisibleFields As Integer = GetFields()

            Select Case IVisibleFields
                Case 0
                    GroupBox3.Values.Heading = "Datenfelder (keine Felder ausgewählt)"

                Case 1
                    GroupBox3.Values.Heading = "Datenfelder (1 Feld ausgewählt)"

                Case Else
                    GroupBox3.Values.Heading = "Datenfelder (" & IVisibleFields & " Felder ausgewählt)"

            End Select
        Catch ex As Exception
            GroupBox3.Values.Heading = "Datenfelder"
        End Try
    End Sub
    ''' <summary>
    ''' A click on a different item ends any edit that is running. A click on the item being edited
    ''' leaves its edit open. Exceptions are swallowed so a click never raises an error.
    ''' </summary>
    Private Sub TreeListView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeListView.Click
        Try

      
        Dim ContainerListView As WinControls.ListView.ContainerListView = sender
        Dim Point As System.Drawing.Point = TreeListView.PointToClient(System.Windows.Forms.Control.MousePosition)
        Dim containerListViewItem As WinControls.ListView.ContainerListViewObject = ContainerListView.GetItemAt(Point)

        If Not containerListViewItem Is Nothing AndAlso ContainerListView.EditedObject IsNot Nothing Then

            If ContainerListView.EditedObject Is containerListViewItem Then
                Exit Sub
            End If

            ContainerListView.EditedObject.EndEdit(False)
        End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A double click opens an in-place edit of the first sub item, but not when its text is blank.
    ''' Any edit already running is ended first, so only one item is edited at a time.
    ''' </summary>
    Private Sub TreeListView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeListView.DoubleClick
        Try

       
        Dim ContainerListView As WinControls.ListView.ContainerListView = sender
        Dim Point As System.Drawing.Point = TreeListView.PointToClient(System.Windows.Forms.Control.MousePosition)
        Dim objItem As WinControls.ListView.ContainerListViewObject = ContainerListView.GetItemAt(Point)

        If Not objItem Is Nothing Then
            Dim SubItem As WinControls.ListView.ContainerListViewObject.ContainerListViewSubItem = objItem.SubItems(0)
            If SubItem.Text.Trim = "" Then Exit Sub

            If ContainerListView.EditedObject IsNot Nothing Then
                ContainerListView.EditedObject.EndEdit(False)
            End If

            If SubItem IsNot Nothing Then
                objItem.BeginEdit(SubItem)
            End If
        End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The node's Tag is the key into _Fields. After the user name is set, RefreshFieldNames runs
    ''' and then UpdateTreeList, so the nodes show the names read back from the fields rather than
    ''' the raw typed text.
    ''' </summary>
    Private Sub EndEdit(ByVal EditedNode As WinControls.ListView.TreeListNode, ByVal NewValue As String)
        Try
            If _IsLoading Then Exit Sub

            Dim Item As clsShapeField = _Fields.Item(CType(EditedNode, WinControls.ListView.ContainerListViewObject).Tag)

            If Not Item Is Nothing Then Item.UserShapeFieldName = NewValue
            _Fields.RefreshFieldNames()
            UpdateTreeList()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only second-level nodes are mapped to fields, and parent nodes are left as they are. Which
    ''' name is shown depends on the form's Type: ExcelFieldName for Excel_Beobachtungen and
    ''' ShapeFieldName for every other type. The check box mirrors IsVisible.
    ''' </summary>
    Private Sub UpdateTreeList()
        Try
            Dim objField As BaseClasses.clsShapeField


            ' Batching the updates avoids a repaint for each changed node.
            TreeListView.BeginUpdate()


            For Each Parentnode As WinControls.ListView.TreeListNode In TreeListView.Nodes
                For Each Subitem As WinControls.ListView.TreeListNode In Parentnode.Nodes
                    objField = _Fields.Item(CType(Subitem, WinControls.ListView.ContainerListViewObject).Tag)

                    If Not objField Is Nothing Then
                        Select Case Type
                            Case eExportAssiType.Excel_Beobachtungen
                                CType(Subitem, WinControls.ListView.ContainerListViewObject).SubItems(0).Text = objField.ExcelFieldName

                            Case Else
                                CType(Subitem, WinControls.ListView.ContainerListViewObject).SubItems(0).Text = objField.ShapeFieldName

                        End Select

                        Subitem.Checked = objField.IsVisible
                    End If
                Next
            Next



            TreeListView.EndUpdate()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the check boxes into the fields. This does nothing while _IsLoading is True, so
    ''' checks set from code during a load are not written back.
    ''' </summary>
    Private Sub WriteVisibleStatusToList()
        Try
            If _IsLoading Then Exit Sub

            Dim objField As BaseClasses.clsShapeField

            For Each Parentnode As WinControls.ListView.TreeListNode In TreeListView.Nodes
                For Each Subitem As WinControls.ListView.TreeListNode In Parentnode.Nodes
                    objField = _Fields.Item(CType(Subitem, WinControls.ListView.ContainerListViewObject).Tag)

                    If Not objField Is Nothing Then

                        ' A standard field is forced visible whatever its check box shows. For
                        ' example, an unchecked standard field still gets IsVisible = True, while
                        ' an unchecked other field gets False.
                        If If(objField.IsStandardField, True, Subitem.Checked) Then
                            objField.IsVisible = True
                        Else
                            objField.IsVisible = False
                        End If
                    End If
                Next
            Next

        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' Uses the same rule as WriteVisibleStatusToList but has no _IsLoading guard, so it also
    ''' applies while loading is in progress.
    ''' </summary>
    Private Sub LoadVisibleStatusFromList()
        Try

            Dim objField As BaseClasses.clsShapeField

            For Each Parentnode As WinControls.ListView.TreeListNode In TreeListView.Nodes
                For Each Subitem As WinControls.ListView.TreeListNode In Parentnode.Nodes
                    objField = _Fields.Item(CType(Subitem, WinControls.ListView.ContainerListViewObject).Tag)

                    If Not objField Is Nothing Then
                        If If(objField.IsStandardField, True, Subitem.Checked) Then
                            objField.IsVisible = True
                        Else
                            objField.IsVisible = False
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A change in either year box refreshes the selected-field heading.
    ''' </summary>
    Private Sub txtJahrBis_ValueChanged(ByVal Sender As Object) Handles txtJahrBis.ValueChanged, txtJahrVon.ValueChanged
        UpdateFieldCount()
    End Sub


    ''' <summary>
    ''' Saves the current field configuration as XML. The folder of the chosen file is stored in the
    ''' registry under LastFieldConfigFolder, and the open dialog also starts from that value, so
    ''' both dialogs begin in the last folder used.
    ''' </summary>
    Private Sub cmdSaveFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveFields.Click
        Dim objDialog As New SaveFileDialog
        Dim objReg As New clsRegistry
        Dim iFilename As String
        Try
            With objDialog
                .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
                .FilterIndex = 1
                .Title = "Feldkonfiguration speichern"
                .CheckPathExists = True
                .InitialDirectory = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastFieldConfigFolder", "")
                .DefaultExt = "*.xml"

                If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                iFilename = .FileName
                ' An empty file name ends the save without writing anything or updating the
                ' registry.
                If iFilename = "" Then Exit Sub
                objReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastFieldConfigFolder", Path.GetDirectoryName(iFilename))
            End With

            ' SaveProperties reports success as a Boolean, and that value picks the information or
            ' the warning message.
            If _Fields.SaveProperties(iFilename) = True Then
                MessageBox.Show("Die Feldkonfiguration wurde gespeichert.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Die Feldkonfiguration konnte nicht gespeichert werden.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads a field configuration from XML and refreshes the tree from _Fields whether the load
    ''' succeeded or failed.
    ''' </summary>
    Private Sub cmdOpenFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenFields.Click
        Dim objDialog As New OpenFileDialog
        Dim objReg As New clsRegistry
        Dim iFilename As String
        Try
            With objDialog
                .Filter = "Extensible Markup Language Datei (*.xml)|*.xml"
                .FilterIndex = 1
                .Title = "Feldkonfiguration laden"
                .CheckPathExists = True
                .InitialDirectory = objReg.Get34uFormSetting(cApplicationName, cRegistryName, "LastFieldConfigFolder", "")
                .DefaultExt = "*.xml"

                If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                iFilename = .FileName
                If iFilename = "" Then Exit Sub
                objReg.Save34uFormSetting(cApplicationName, cRegistryName, "LastFieldConfigFolder", Path.GetDirectoryName(iFilename))

            End With

            If _Fields.LoadProperties(iFilename) = True Then
                ' The flag is set before UpdateTreeList so that the handlers and sync methods that
                ' check it do not write node states back into _Fields while the nodes are being
                ' refreshed.
                _IsLoading = True
                UpdateTreeList()
                MessageBox.Show("Die Feldkonfiguration wurde geladen.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                _IsLoading = True

                UpdateTreeList()
                MessageBox.Show("Die Feldkonfiguration konnte nicht geladen werden.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception

        Finally
            ' Resetting the flag in Finally keeps it from staying True after an exception, which
            ' would leave check and edit changes permanently ignored. The count is refreshed only
            ' after the flag is cleared, because UpdateFieldCount returns early while the flag is
            ' set.
            _IsLoading = False
            UpdateFieldCount()

        End Try
    End Sub
#End Region

End Class
