' Lets the user pick an ESRI shapefile for the analysis wizard and build a selection from its
' elements. The browse button writes the chosen path into txtShapeFile, whose ValueChanged handler
' passes it to OpenAndCheckShapeFile, which this code expects to leave the loaded file in
' _ShapeFile. Choosing an attribute field then fills the element checklist with that field's
' distinct values. Every check change refreshes the matching summary text. Closing the form
' disposes _ShapeFile.
Imports System.ComponentModel
Imports System.Data.Common
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsRegistry
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Components
Imports NORNERIO.MultiBaseCS.Components.clsConsoleHelp
Imports NORNERIO.MultiBaseCS.DB.Eigenschaften
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Microsoft.SqlServer.Management.Smo
Imports Npgsql

Namespace DevEx
Partial Public Class frmAssiAnalysis
    Inherits Standard.Controls.DevEx.frmBase



    Private Sub txtShapeFile_ButtonClick(Sender As Object) Handles txtShapeFile.ButtonClick
        Dim vDialog = New OpenFileDialog()
        Dim vFileInfo As IO.FileInfo

        Dim vFileName As String = ""
        With vDialog
            .Filter = "ESRI-Shape-Dateien|*.shp"
            .FilterIndex = 1
            ' The last opened path is stored in the registry, and only its folder is reused as the
            ' start directory, so with no saved value the dialog opens at its default location.
            vFileName = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "LastOpenShapeFile", "")

            If vFileName <> "" Then
                vFileInfo = New IO.FileInfo(vFileName)
                vFileName = vFileInfo.DirectoryName
            End If

            .InitialDirectory = vFileName

            .Title = cApplicationName
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.shp"
            If .ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
            vFileName = .FileName
            If vFileName = "" Then Exit Sub

            ' The path is saved only after OK and a non-empty name, so a cancelled dialog keeps
            ' the previously stored path.
            _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "LastOpenShapeFile", vFileName)
        End With
        ' Assigning the value hands the path on to the ValueChanged handler below instead of
        ' loading the file here.
        txtShapeFile.Value = vFileName

    End Sub

    Private Sub txtShapeFile_ValueChanged(Sender As Object) Handles txtShapeFile.ValueChanged

        OpenAndCheckShapeFile(txtShapeFile.Value, True)

    End Sub

    Private Sub txtShapeField_ValueChanged(sender As Object) Handles txtShapeField.ValueChanged

        Dim vListOfAllreadyAdded As New List(Of String)
        Dim vDataTable As DataTable
        Dim vItem As CheckedListBoxItem
        Dim vFieldName As String
        Dim vText As String

        ' If no shapefile or attribute table is loaded, or the field name is unknown, the method
        ' returns before clearing, so the old list stays.
        If _ShapeFile Is Nothing Then Exit Sub
        If _ShapeFile.Sachdaten Is Nothing Then Exit Sub

        vFieldName = txtShapeField.Value.Trim
        vDataTable = _ShapeFile.Sachdaten

        If vDataTable.Columns.Contains(vFieldName) = False Then Exit Sub

        lstGebietsliste_ShapeElements.BeginUpdate()

        lstGebietsliste_ShapeElements.Items.Clear()

        For Each vRow As DataRow In vDataTable.Rows
            ' Duplicates are detected on the trimmed, lower-cased value. For example, rows "Nord",
            ' " nord " and "Süd" yield two items, "Nord" and "Süd", and the first occurrence's
            ' text is shown as is.
            If vListOfAllreadyAdded.Contains(NZ(vRow(vFieldName), "").ToString.Trim.ToLower) Then
                Continue For
            End If

            vText = NZ(vRow(vFieldName), "")
            vItem = New CheckedListBoxItem(vText)

            lstGebietsliste_ShapeElements.Items.Add(vItem)
            vListOfAllreadyAdded.Add(NZ(vRow(vFieldName), "").ToString.Trim.ToLower)
        Next

        lstGebietsliste_ShapeElements.EndUpdate()

        ' Both summary texts are refreshed after the rebuild.
        RefreshShapeElementsSelectedItemsText()
        RefreshShapeFieldsSelectedItemsText()

    End Sub

    Private Sub lstGebietsliste_ShapeElements_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstGebietsliste_ShapeElements.ItemCheck
        RefreshShapeElementsSelectedItemsText()
    End Sub

    Private Sub lstGebietsliste_ShapeFields_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstGebietsliste_ShapeFields.ItemCheck
        RefreshShapeFieldsSelectedItemsText()
    End Sub

    ''' <summary>
    ''' Each bulk helper pairs the check or uncheck with a refresh of the matching summary text.
    ''' </summary>
    Private Sub ShapeElementeAlleWaehlen()
        lstGebietsliste_ShapeElements.CheckAll()

        RefreshShapeElementsSelectedItemsText()
    End Sub
    Private Sub ShapeElementeAuswahlAufheben()
        lstGebietsliste_ShapeElements.UnCheckAll()
        RefreshShapeElementsSelectedItemsText()
    End Sub

    Private Sub ShapeFelderAlleWaehlen()
        lstGebietsliste_ShapeFields.CheckAll()
        RefreshShapeFieldsSelectedItemsText()
    End Sub
    Private Sub ShapeFelderAuswahlAufheben()
        lstGebietsliste_ShapeFields.UnCheckAll()
        RefreshShapeFieldsSelectedItemsText()
    End Sub

    Private Sub frmAssiAnalysis_FormClosing(sender As Object, e As CancelEventArgs) Handles Me.FormClosing
        ' The null-conditional call covers a form that is closed before any shapefile was opened.
        _ShapeFile?.Dispose()
        _ShapeFile = Nothing

    End Sub


End Class
End Namespace
