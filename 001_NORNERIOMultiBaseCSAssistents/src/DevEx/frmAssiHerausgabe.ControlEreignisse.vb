' Event handlers for a multi-page wizard that collects export settings: MTB entries with an
' optional quadrant, a polygon shape file and one of its attribute values, a species filter list,
' and a zip output path. Every item added to lstMTB or lstArten carries a Tag string, and that tag
' is what rejects duplicates. Filter-list tags encode kind and key as "ID_Art=", "ID_Gruppe=",
' "ID_SpezielleGruppe=", "Schutzstatus=" or the fixed group text. The three search dialogs are
' built on first use, kept in form fields, reused on later clicks and disposed with the form.
' Navigation runs CheckPage before each Next and builds the summary when its page is entered.
' SaveUserData runs before the wizard closes with OK.
#Region "Imports"
Imports NORNERIO.Standard
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWizard

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Common
Imports System.Data.DataTableReader
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

Imports Microsoft.VisualBasic
#End Region ' Imports

#Region "Application"
Namespace DevEx
Partial Public Class frmAssiHerausgabe
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Instanzvariablen von Eigenschaftsfenster verwaltet"

#End Region

#Region "Membervariablen"

    ''' <summary>
    ''' Keys of the header buttons on grpFilterelemente; cboArtenModus_ValueChanged finds the
    ''' buttons by these keys to enable or disable them.
    ''' </summary>
    Private Const cKnopfArtenDelete As String = "ArtenDelete"
    Private Const cKnopfArtenClear As String = "ArtenClear"

#End Region ' Membervariablen

#Region "Enumerationen"

    ''' <summary>
    ''' Mode kept in _Modus; cboFormatShapeFile_ValueChanged reads it and always disables the EPSG
    ''' choice for the two Artenliste modes.
    ''' </summary>
    Public Enum eModus_Herausgabe
        Unbekannt
        Artenliste_MTB
        Artenliste_Shape
        Punktgenau_MTB
        Punktgenau_Shape
        Punktgenau_Shape_Erweitert
    End Enum
    ''' <summary>
    ''' Compared against the numeric value of cboArtenModus; KeinFilter is 0, and only that value
    ''' disables every control used to build the species filter list.
    ''' </summary>
    Public Enum eModus_Artenfilter
        KeinFilter
        Exclude
        Include
    End Enum
#End Region ' Enumerationen

#Region "Control-Ereignisse"

    ''' <summary>
    ''' Builds one MTB entry from the number box plus a quadrant suffix and adds it unless an item
    ''' with the same tag exists. For example, 5816 with NW gives "5816 (NW)", and 5816 with no
    ''' quadrant gives "5816".
    ''' </summary>
    Private Sub cmdMTBAdd_Click(ByVal sender As Object,
                                ByVal e As EventArgs) _
    Handles cmdMTBAdd.Click

        Dim _MTB As String = ""

        ' Non-numeric input leaves without adding anything and without clearing the editors, so
        ' the user can correct the typed value.
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtMTB.Value) Then Exit Sub

        ' A combo value matched by none of the cases leaves _MTB empty, so nothing is added, but
        ' the editors are still reset below.
        Select Case CStr(cboMTBQ.Value)
            Case cQuadrant.Nichts
                _MTB = txtMTB.Value
            Case cQuadrant.NW
                _MTB = txtMTB.Value & " (NW)"
            Case cQuadrant.NO
                _MTB = txtMTB.Value & " (NO)"
            Case cQuadrant.SW
                _MTB = txtMTB.Value & " (SW)"
            Case cQuadrant.SO
                _MTB = txtMTB.Value & " (SO)"
        End Select

        If _MTB.Trim <> "" Then
            ' Text and tag are the same string, so the duplicate check compares the full entry
            ' including the quadrant; "5816" and "5816 (NW)" can both be in the list.
            Dim _Item As Standard.Controls.DevEx.ListItem = New NORNERIO.Standard.Controls.DevEx.ListItem(_MTB)
            _Item.Tag = _MTB

            'The item is new in the list. 
            If Not Components.clsGlobalFunctions.IsTagStringInListViewItems(lstMTB, CStr(_Item.Tag)) Then
                lstMTB.Items.Add(_Item)

            End If

        End If

        ' Reset runs after every numeric input, including a rejected duplicate, so the editors are
        ' always ready for the next entry.
        txtMTB.Value = ""
        cboMTBQ.Value = CStr(cTDBQ.Nichts)
        lstMTB.Sorted = True

    End Sub

    ''' <summary>
    ''' Empties the MTB list, resets both editors and returns focus to the number box.
    ''' </summary>
    Private Sub MTBListeLeeren()
        lstMTB.Items.Clear()
        txtMTB.Value = ""
        cboMTBQ.Value = CStr(cTDBQ.Nichts)
        txtMTB.FocusEditor()
    End Sub

    Private Sub MTBEntfernen()
        If lstMTB.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Removing from the last selected index to the first keeps lower indices valid. With rows
        ' 1 and 3 selected, row 3 goes first and row 1 is still at index 1.
        For i As Integer = lstMTB.SelectedIndices.Count - 1 To 0 Step -1
            lstMTB.Items.RemoveAt(lstMTB.SelectedIndices(i))
        Next
        txtMTB.Value = ""
        cboMTBQ.Value = CStr(cTDBQ.Nichts)
        txtMTB.FocusEditor()
    End Sub

    ''' <summary>
    ''' Offers only .shp files and starts in the folder of the last opened shape file. The path is
    ''' shown only when ShapeFileUebernehmen accepts the file, and then Page_Shape_Datei is set as
    ''' the next page; otherwise the box is cleared.
    ''' </summary>
    Private Sub txtShapeFile_ButtonClick() _
        Handles txtShapeFile.ButtonClick


        Using _frmDlg As New OpenFileDialog
        Dim _sFile As String = ""
        Dim _file As FileInfo

        With _frmDlg
            .Filter = "ESRI Shape-Dateien|*.shp"
            .FilterIndex = 1

            ' The registry holds a full file path, and only its directory is used as the start
            ' folder. An empty setting leaves InitialDirectory empty.
            _sFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenShapeFile", "")
            If _sFile <> "" Then
                _file = New FileInfo(_sFile)
                _sFile = _file.DirectoryName

            End If
            .InitialDirectory = _sFile

            .Title = "Polygon-Shape-Datei öffnen"
            .DefaultExt = "shp"

            Select Case .ShowDialog(Me)
                Case DialogResult.OK

                    _sFile = .FileName
                    If _sFile = "" Then Exit Sub

                    If ShapeFileUebernehmen(_sFile) = True Then
                        txtShapeFile.Value = _sFile
                        SetNextPage(Page_Shape_Datei)
                    Else
                        txtShapeFile.Value = ""
                    End If

            End Select
        End With
        End Using

    End Sub

    ''' <summary>
    ''' Choosing this option makes Next go to the geometry source page.
    ''' </summary>
    Private Sub optRaeumlicherFilter_CheckedChanged(sender As Object, e As EventArgs) _
    Handles optRaeumlicherFilter.CheckedChanged

        SetNextPage(Page_Geometriequelle)

    End Sub

    ''' <summary>
    ''' Choosing this option makes Next go straight to the shape file page.
    ''' </summary>
    Private Sub optAllShapes_CheckedChanged(sender As Object, e As EventArgs) _
    Handles optAllShapes.CheckedChanged

        SetNextPage(Page_Shape_Datei)

    End Sub

    ''' <summary>
    ''' Refills the value combo from the column named by ShapeFeld in the current shape file. A
    ''' missing file, a failed open or a missing column leaves the combo empty. Every exit restores
    ''' the default cursor, and each path after a successful open closes the shape first.
    ''' </summary>
    Private Sub cboShapeField_ValueChanged() _
    Handles cboShapeField.ValueChanged
        cboShapeValue.Clear()
        Cursor = Cursors.WaitCursor

        If Not System.IO.File.Exists(txtShapeFile.Value.Trim) Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim _Shape As GIS.Vektorsatz = GIS.clsFunctions.OpenShapeFile(txtShapeFile.Value.Trim)
        If _Shape Is Nothing Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim _Table As DataTable = _Shape.Sachdaten

        ' The column name is trimmed here and in the loop, so surrounding blanks in ShapeFeld do
        ' not stop the lookup.
        If Not _Table.Columns.Contains(ShapeFeld.Trim) Then
            _Shape.Schliessen()
            Cursor = Cursors.Default
            Exit Sub
        End If

        For Each _Row As DataRow In _Table.Rows
            ' NZ turns database nulls into empty strings, so every row yields a text and value
            ' even when the attribute is null.
            cboShapeValue.AddItem(Components.clsGlobalFunctions.NZ(_Row(ShapeFeld.Trim), ""), CStr(Components.clsGlobalFunctions.NZ(_Row(ShapeFeld.Trim), "")))
        Next

        cboShapeValue.Value = ""

        _Shape.Schliessen()
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The buffer size can only be edited while the add-buffer combo holds "1".
    ''' </summary>
    Private Sub cboAddBuffer_ValueChanged(Sender As Object) _
    Handles cboAddBuffer.ValueChanged
        cboBuffer.Enabled = cboAddBuffer.Value = "1"
    End Sub

    ''' <summary>
    ''' Chooses the zip output file, with an overwrite prompt for existing files. It starts in the
    ''' folder of the last saved zip, and a confirmed path is written back to the registry for the
    ''' next time.
    ''' </summary>
    Private Sub txtAusgabePath_ButtonClick() _
        Handles txtAusgabePath.ButtonClick

        Using _frmDlg As New SaveFileDialog
        Dim _sFile As String = ""
        Dim _file As FileInfo

        With _frmDlg
            .Filter = "Zip-Dateien|*.zip"
            .FilterIndex = 1
            .CheckPathExists = True
            .CheckFileExists = False
            .OverwritePrompt = True

            _sFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveZipFile", "")
            If _sFile <> "" Then
                _file = New FileInfo(_sFile)
                _sFile = _file.DirectoryName

            End If
            .InitialDirectory = _sFile

            .Title = "Ausgabedatei festlegen"
            .DefaultExt = "zip"

            If .ShowDialog(Me) = DialogResult.OK Then

                ' Pfad merken
                _sFile = .FileName
                If _sFile = "" Then Exit Sub
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSaveZipFile", _sFile)
                txtAusgabePath.Value = _sFile
                ' The chosen path is kept in _Ausgabedatei_Bestaetigt as well as in the text box.
                _Ausgabedatei_Bestaetigt = _sFile

            End If
        End With
        End Using


    End Sub

    ''' <summary>
    ''' Runs on every page entry, so the summary is rebuilt from the current inputs each time its
    ''' page is shown, including after going back and changing them.
    ''' </summary>
    Private Sub Wizzard_AfterPageSelect(sender As Object, e As EventArgs) Handles Wizzard.AfterPageSelect

        If Wizzard.SelectedPage Is Nothing Then Exit Sub

        Select Case Wizzard.SelectedPage.Name
            Case Page_MTB.Name
                txtMTB.FocusEditor()
            Case Page_Zusammenfassung.Name
                AddSummary()
        End Select

    End Sub

    ''' <summary>
    ''' When CheckPage rejects the current page, cancelling the event keeps the user on it.
    ''' </summary>
    Private Sub Wizzard_BeforeNext(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Wizzard.BeforeNext
        If Not CheckPage(Wizzard.SelectedPage) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub Wizzard_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles Wizzard.Cancel
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' SaveUserData must run first, because setting DialogResult on a modal form closes it.
    ''' </summary>
    Private Sub Wizzard_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles Wizzard.Finish
        SaveUserData()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Builds the species search dialog once, on the first click, and shows the same instance again
    ''' on later clicks. Each numeric selected ID becomes an item tagged "ID_Art=&lt;id&gt;".
    ''' </summary>
    Private Sub cmdArtenAddArt_Click(sender As Object, e As EventArgs) _
        Handles cmdArtenAddArt.Click

        Dim _Sql As String
        Dim _DS As DataSet

        If _frmSearchArt Is Nothing Then
            Cursor = Cursors.WaitCursor

            _frmSearchArt = New Standard.Components.Forms.DevEx.frmListSearch("", "")

            _App.NetObjects.Functions.SetStyle_ListSearch(_frmSearchArt, _App)

            With _frmSearchArt

                ' LEFT OUTER JOIN keeps species that have no memo row; their Synonyme column is
                ' null.
                _Sql = "SELECT tblArten.ID_Art, tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich, tblArten.Autor, tblArtenMemos.Synonyme" &
                " FROM tblArten LEFT OUTER JOIN tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art" &
                " WHERE tblArten.ID_Art < 9999991" &
                " ORDER BY tblArten.Art_Deutsch, tblArten.Art_Wissenschaftlich"

                _DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _Sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                .Datatable = _DS.Tables(0)
                .IndexColumn = "ID_Art"

                .HeaderTitle = "Art hinzufügen"
                .Text = "Artenfilter"

                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Art_Deutsch")
                .VisibleColumns.Add("Art_Wissenschaftlich")
                .VisibleColumns.Add("Autor")
                .VisibleColumns.Add("Synonyme")

                .ColumnCaptions.Clear()
                .ColumnCaptions.Add("Art_Deutsch", "Art (deutsch)")
                .ColumnCaptions.Add("Art_Wissenschaftlich", "Art (wissenschaftlich)")

                .MultiSelect = True
            End With

            _DS.Dispose()

        End If

        ' Also reached when the cached dialog is reused, so the cursor is always reset before the
        ' dialog opens.
        Cursor = Cursors.Default

        Select Case _frmSearchArt.ShowDialog(Me)
            Case DialogResult.OK
                Dim _Art As BaseClasses.clsArt
                Dim _Item As Standard.Controls.DevEx.ListItem
                Dim _Text As String

                lstArten.Sorted = True

                For Each _ID As String In _frmSearchArt.SelectedValues

                    ' Blank and non-numeric values are skipped; only numeric IDs are turned into
                    ' species objects.
                    If _ID.Trim = "" Then Continue For

                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(_ID) Then

                        _Art = New BaseClasses.clsArt(_App, CInt(_ID))
                        _Text = "Art: " & _Art.DisplayText

                        _Item = New Standard.Controls.DevEx.ListItem(_Text)
                        _Item.Tag = "ID_Art=" & _Art.ID_Art

                        If Not Components.clsGlobalFunctions.IsTagStringInListViewItems(lstArten, CStr(_Item.Tag)) Then
                            lstArten.Items.Add(_Item)

                        End If

                    End If

                Next

        End Select

    End Sub

    ''' <summary>
    ''' Removes every filter element without changing the filter mode.
    ''' </summary>
    Private Sub FilterelementeLeeren()
        lstArten.Items.Clear()
    End Sub

    ''' <summary>
    ''' Removes the selected filter elements, last index first, so the remaining selected indices
    ''' stay valid.
    ''' </summary>
    Private Sub FilterelementeEntfernen()

        If lstArten.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        For i As Integer = lstArten.SelectedIndices.Count - 1 To 0 Step -1
            lstArten.Items.RemoveAt(lstArten.SelectedIndices(i))
        Next

    End Sub

    ''' <summary>
    ''' Lists ordinary and special species groups together. Ordinary IDs are offset by 1000000 and
    ''' special ones by 3000000, so the ID column stays unique across both tables and each selection
    ''' can be traced back to its table.
    ''' </summary>
    Private Sub cmdArtenAddArtengruppe_Click(sender As Object, e As EventArgs) _
        Handles cmdArtenAddArtengruppe.Click

        Dim _Sql As String
        Dim _DS As DataSet
        Dim _Gruppe As String

        If _frmSearchGruppe Is Nothing Then
            Cursor = Cursors.WaitCursor

            _frmSearchGruppe = New Standard.Components.Forms.DevEx.frmListSearch("", "")

            _App.NetObjects.Functions.SetStyle_ListSearch(_frmSearchGruppe, _App)

            With _frmSearchGruppe

                _Sql = "SELECT * FROM (" &
                        "SELECT ID_Gruppe + 1000000 AS ID, 'Artengruppe' AS Typ, Gruppe AS Bezeichnung FROM tblArtengruppen " &
                        "UNION " &
                        "SELECT ID_SpezielleGruppe + 3000000 AS ID, 'Spezielle Artengruppe' As Typ, Artengruppe AS Bezeichnung FROM tblSpezielleArtengruppen" &
                        ") A ORDER BY A.Bezeichnung"

                _DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _Sql, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                .Datatable = _DS.Tables(0)
                .IndexColumn = "ID"

                .HeaderTitle = "Artengruppe hinzufügen"
                .Text = "Artenfilter"

                .ShowIndexColumn = False
                .VisibleColumns.Clear()

                .VisibleColumns.Add("Typ")
                .VisibleColumns.Add("Bezeichnung")

                .MultiSelect = True

            End With

            _DS.Dispose()

        End If


        Cursor = Cursors.Default

        Select Case _frmSearchGruppe.ShowDialog(Me)
            Case DialogResult.OK
                Dim _Gruppe_ART As BaseClasses.clsArtengruppe
                Dim _Gruppe_SPEC As BaseClasses.clsSpezielleArtengruppe

                Dim _Item As Standard.Controls.DevEx.ListItem

                lstArten.Sorted = True

                For Each _ID As String In _frmSearchGruppe.SelectedValues

                    If _ID.Trim = "" Then Continue For

                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(_ID) Then

                        Dim _ID_Gruppe As Integer = CInt(_ID)

                        ' Values below 2000000 come from tblArtengruppen: 1000012 becomes group
                        ' 12. Any other value has 3000000 removed: 3000005 becomes special group
                        ' 5.
                        If _ID_Gruppe < 2000000 Then
                            _ID_Gruppe -= 1000000

                            _Gruppe_ART = New BaseClasses.clsArtengruppe(_App, _ID_Gruppe)
                            _Gruppe = "Artengruppe: " & _Gruppe_ART.DisplayText

                            _Item = New Standard.Controls.DevEx.ListItem(_Gruppe)
                            ' Different tag prefixes keep an ordinary group and a special group
                            ' with the same number apart in the duplicate check.
                            _Item.Tag = "ID_Gruppe=" & _Gruppe_ART.ID_Artengruppe

                            If Not Components.clsGlobalFunctions.IsTagStringInListViewItems(lstArten, CStr(_Item.Tag)) Then
                                lstArten.Items.Add(_Item)

                            End If

                        Else
                            _ID_Gruppe -= 3000000

                            _Gruppe_SPEC = New BaseClasses.clsSpezielleArtengruppe(_App, _ID_Gruppe)
                            _Gruppe = "Spezielle Artengruppe: " & _Gruppe_SPEC.DisplayText

                            _Item = New Standard.Controls.DevEx.ListItem(_Gruppe)
                            _Item.Tag = "ID_SpezielleGruppe=" & _Gruppe_SPEC.ID_Artengruppe

                            If Not Components.clsGlobalFunctions.IsTagStringInListViewItems(lstArten, CStr(_Item.Tag)) Then
                                lstArten.Items.Add(_Item)

                            End If

                        End If

                    End If

                Next

        End Select

    End Sub

    ''' <summary>
    ''' Adds a fixed entry whose tag equals its text, so a second click finds the tag and adds
    ''' nothing.
    ''' </summary>
    Private Sub cmdArtenAddStoerungsempfindliche_Click(sender As Object, e As EventArgs) _
        Handles cmdArtenAddStoerungsempfindliche.Click

        Dim _Gruppe As String = "Störungsempfindliche Arten"

        Dim _Item As Standard.Controls.DevEx.ListItem = New Standard.Controls.DevEx.ListItem(_Gruppe)
        _Item.Tag = _Gruppe

        If Not Components.clsGlobalFunctions.IsTagStringInListViewItems(lstArten, CStr(_Item.Tag)) Then
            lstArten.Items.Add(_Item)
        End If

        lstArten.Sorted = True

    End Sub

    ''' <summary>
    ''' The protection-status dialog is filled from GetSchutzStatusTable instead of a query and is
    ''' cached like the others. The selected ID text appears in both the caption and the
    ''' "Schutzstatus=" tag.
    ''' </summary>
    Private Sub cmdArtenAddSchutzstatus_Click(sender As Object, e As EventArgs) _
        Handles cmdArtenAddSchutzstatus.Click

        Dim _Gruppe As String

        If _frmSearchSchutzstatus Is Nothing Then
            Cursor = Cursors.WaitCursor

            _frmSearchSchutzstatus = New Standard.Components.Forms.DevEx.frmListSearch("", "")

            _App.NetObjects.Functions.SetStyle_ListSearch(_frmSearchSchutzstatus, _App)

            With _frmSearchSchutzstatus

                .Datatable = GetSchutzStatusTable()

                .IndexColumn = "ID"

                .HeaderTitle = "Schutzstatus hinzufügen"
                .Text = "Artenfilter"

                .ShowIndexColumn = False

                .VisibleColumns.Clear()
                .VisibleColumns.Add("Gruppe")
                .VisibleColumns.Add("Schutzstatus")

                .MultiSelect = True

            End With

        End If

        Cursor = Cursors.Default

        Select Case _frmSearchSchutzstatus.ShowDialog(Me)
            Case DialogResult.OK
                Dim _Item As Standard.Controls.DevEx.ListItem
                Dim _Text As String

                lstArten.Sorted = True

                For Each _Schutz As String In _frmSearchSchutzstatus.SelectedValues

                    If _Schutz.Trim = "" Then Continue For

                    _Text = "Schutzstatus: " & _Schutz
                    _Item = New Standard.Controls.DevEx.ListItem(_Text)
                    _Item.Tag = "Schutzstatus=" & _Schutz

                    If Not Components.clsGlobalFunctions.IsTagStringInListViewItems(lstArten, CStr(_Item.Tag)) Then
                        lstArten.Items.Add(_Item)

                    End If

                Next

        End Select

    End Sub

    Private Sub cboArtenModus_ValueChanged() _
    Handles cboArtenModus.ValueChanged
        ' CDbl converts the combo value to a number for the comparison; any value other than 0
        ' enables the header buttons and the four add buttons.
        Dim _Status As Boolean = CDbl(cboArtenModus.Value) <> eModus_Artenfilter.KeinFilter

        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(grpFilterelemente, cKnopfArtenClear, _Status)
        Standard.Controls.DevEx.Kopfschaltflaechen.Freigeben(grpFilterelemente, cKnopfArtenDelete, _Status)

        cmdArtenAddStoerungsempfindliche.Enabled = _Status
        cmdArtenAddArt.Enabled = _Status
        cmdArtenAddArtengruppe.Enabled = _Status
        cmdArtenAddSchutzstatus.Enabled = _Status

    End Sub

    ''' <summary>
    ''' The EPSG choice is available only when the format combo holds "1" and the mode is not one of
    ''' the two Artenliste modes.
    ''' </summary>
    Private Sub cboFormatShapeFile_ValueChanged(Sender As Object) _
    Handles cboFormatShapeFile.ValueChanged

        Select Case _Modus
            Case eModus_Herausgabe.Artenliste_MTB, eModus_Herausgabe.Artenliste_Shape
                cboEPSGExport.Enabled = False
                Exit Sub
        End Select

        cboEPSGExport.Enabled = cboFormatShapeFile.Value = "1"

    End Sub

    Private Sub RaumbezugSetzen()

        FillGeometries_Digitalisierung()

    End Sub

    Private Sub RaumbezugEntfernen()

        ClearGeometries()

    End Sub

    Private Sub RaumbezugEinfuegen()
        NewSpatialFilterWKT()
    End Sub

    ''' <summary>
    ''' The cached search dialogs outlive each button click, so they are disposed here, when the
    ''' form itself is disposed. Dialogs never opened are still Nothing and are skipped.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(ByVal sender As Object, ByVal e As EventArgs) _
    Handles Me.Disposed

        If _frmSearchArt IsNot Nothing Then _frmSearchArt.Dispose()
        If _frmSearchGruppe IsNot Nothing Then _frmSearchGruppe.Dispose()
        If _frmSearchSchutzstatus IsNot Nothing Then _frmSearchSchutzstatus.Dispose()

    End Sub

#End Region ' Control-Ereignisse
End Class
End Namespace
#End Region ' Application
