' Checks and reassigns spatial parents for places (Orte) in the Gebiete tree control.
' CheckRaemlicheEinheiten asks for a region type and passes the search to
' _App.NetObjects.Functions. It then shows the places with several current units of that type, or
' with none, in a read-only frmShowTable grid. CheckRaemlicheEinheitenMove runs a similar check
' before a group of places moves to a new parent, and returns False after listing any conflicts.
' SetNewParentFromSpatialMultiple finds containing places as parent candidates for each place and
' hands every outcome to frmSearchSpatialParentResult. The two ResetCloud methods flag
' tblGeometrie rows for upload or download and refresh the tree through UpdateList.
#Region "Imports"

Imports System.Collections.Generic
Imports System.Data.OleDb
Imports System.Data
Imports System.Math
Imports NORNERIO.ApplicationGlobalVariables
Imports DotSpatial.Data
Imports DotSpatial.Topology
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.PropertyGrid
Imports NORNERIO.Standard.Components.GIS.Projection
Imports System.Text
Imports System.ComponentModel
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Pdf
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders
Imports System.Text.RegularExpressions
Imports System.Drawing.Bitmap
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Drawing2D
Imports DotSpatial.Symbology
Imports WinControls.ListView
Imports System.Linq
Imports NetTopologySuite.Geometries
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PDF

#End Region

Partial Public Class Gebiete_Tree
    Inherits UserControl

#Region "Classlevel Declarations"

#End Region

#Region "Methoden"

    ' Prüft ob zu einem Ort die räumlichen Parent-Einheiten gültig sind (Parent-Geometrie räumlich beinhaltet den Punkt oder Polygon bzw. die Polygon-Geometrie des Childs beinhaltet den Parent-Punkt oder Polygon
    ' Hier wird nur der Punkt abgefragt, da an einem Ort immer ein Punkt vorhanden sein muss, welche die Geometrie der Parent-Einheit schneiden oder beinhalten muss
    ' Wenn dies nicht der Fall ist, werden noch die Orte abgefragt, welche an mehreren Orten aktuell verortet sind oder an keinem verortet sind
    ' Parent-Einheiten werden abgefragt, diese sind der Typ Gebiet, Gewässer, in Bearbeitung, Hübner, Köppen-Geiger
    ' Kammer, Archäologische Stätte, Straße, Provinz, Region, Diözese, Region Händel, Mission, Fraktion ==> nicht räumliche Einheiten
    Public Sub CheckRaemlicheEinheiten(GUID_Ort As String)

        Dim oFrm As NORNERIO.Standard.Controls.DevEx.frmInput
        Dim iTyp As Integer = 0
        ' Filled by the shared check function: the key is a place GUID and the value is the text
        ' shown in the Regionen column for that place.
        Dim oGUIDs_Parent As Dictionary(Of String, String) = New Dictionary(Of String, String)
        ' Starts as Nothing and is passed to the shared check call. The code then reads it as the
        ' list of places without a current assignment of the chosen type.
        Dim oGUIDs_none As List(Of String) = Nothing
        Dim oDT_Cats As DataTable
        Dim oDR_Cat As DataRow
        Dim sOrtsbezeichnung As String = ""
        Dim sbResult As StringBuilder = New StringBuilder

        Try
            ' An Exit Sub inside the Try still passes through Finally, so the cursor reset there
            ' also runs for this early exit.
            If BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Exit Sub
            ' The wait cursor is reset right after the search and again in Finally, so every exit
            ' path returns to the default cursor, including the message-box exits.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            'Abfrage des Typs
            oFrm = New NORNERIO.Standard.Controls.DevEx.frmInput
            With oFrm
                .Text = _App.Version.AppTitle
                .HeaderText = "Typ auswählen"
                .IsHeaderVisible = True
                .InputType = NORNERIO.Standard.Controls.DevEx.frmInput.eInputType.Textbox

                'Auswahlliste
                .ClearItems()
                ' Adds one item per eRegionTyp member, keyed by its integer value and shown with
                ' its description text. The user's choice comes back through Value and is cast to
                ' Integer below.
                For Each EnumVal As Integer In [Enum].GetValues(GetType(clsEnums.eRegionTyp))
                    .AddItem(EnumVal, clsEnums.GetEnumDescription(CType(EnumVal, clsEnums.eRegionTyp)))
                Next
                ' Preselects the member whose integer value is 5, so pressing OK at once searches
                ' that type.
                .Value = 5
            End With
            ' If the user cancels the type dialog, the code falls into the empty Else, and only
            ' the Finally cursor reset runs.
            If oFrm.ShowDialog = Windows.Forms.DialogResult.OK Then

                'Bearbeitung übernehmen
                iTyp = CInt(oFrm.Value)
                ' The whole spatial evaluation happens in the shared function. This control only
                ' formats its two results: the dictionary of places with several current units,
                ' and oGUIDs_none for places with none.
                oGUIDs_Parent = _App.NetObjects.Functions.CheckRaemlicheEinheiten(_App, GUID_Ort, CType(iTyp, clsEnums.eRegionTyp), oGUIDs_none)
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default

                ' Type 8 is handled on its own. Only the places without an assignment count, and
                ' the multiple-assignment dictionary is ignored both here and when the table is
                ' filled.
                If iTyp = 8 Then
                    If oGUIDs_none.Count = 0 Then

                        MessageBox.Show("Es konnten keine Orte ohne eine Zuordnung zu einer aktuell gültigen räumlichen Einheit vom Typ " & clsEnums.GetEnumDescription(CType(iTyp, clsEnums.eRegionTyp)) & " gefunden werden.",
                                    _App.Version.AppTitle,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Else
                    ' The message appears only when both collections are empty. For example, 0
                    ' multiple and 3 unassigned places still go on to build a three-row table.
                    If oGUIDs_Parent.Count = 0 And oGUIDs_none.Count = 0 Then

                        MessageBox.Show("Es konnten keine Orte mit mehreren aktuell gültigen räumlichen Einheiten vom Typ " & clsEnums.GetEnumDescription(CType(iTyp, clsEnums.eRegionTyp)) & " oder ohne eine gültige Zuordnung gefunden werden.",
                                        _App.Version.AppTitle,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If

                ' Temporäre Tabelle erzeugen
                oDT_Cats = New DataTable
                ' Three string columns. GUID_Ort holds the standard-formatted GUID, and Regionen
                ' holds either the text from the dictionary or a fixed note.
                oDT_Cats.Columns.Add(New DataColumn("GUID_Ort", Type.GetType("System.String")))
                oDT_Cats.Columns.Add(New DataColumn("Ortsbezeichnung", Type.GetType("System.String")))
                oDT_Cats.Columns.Add(New DataColumn("Regionen", Type.GetType("System.String")))

                ' For type 8 the empty branch adds nothing here, so the table holds only the
                ' unassigned places from the loop below.
                If iTyp = 8 Then
                Else
                    For Each sGUID_Ort As String In oGUIDs_Parent.Keys
                        oDR_Cat = oDT_Cats.NewRow
                        With oDR_Cat
                            .Item("GUID_Ort") = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort)
                            ' Reads the place name with one DLookup per row against tblGeometrie,
                            ' inside the current transaction. NZ with an empty-string fallback
                            ' still lets the row be added when no name comes back.
                            .Item("Ortsbezeichnung") = BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                                                                            "Ortsbezeichnung",
                                                                                                            "tblGeometrie",
                                                                                                            "GUID_Ort=" & BaseClasses.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True),
                                                                                                            _App.Database.CommandTimeOut,
                                                                                                            _App.Database.OLEDBTransaction,
                                                                                                            True), "")
                            ' Copies the dictionary value unchanged, so the grid shows whatever
                            ' text the shared function built for this place.
                            .Item("Regionen") = oGUIDs_Parent.Item(sGUID_Ort)
                        End With
                        oDT_Cats.Rows.Add(oDR_Cat)
                    Next
                End If

                ' Unassigned places are appended after the multiple-assignment rows, each with the
                ' fixed note. A GUID present in both collections would therefore appear in two
                ' rows.
                For Each sGUID_Ort As String In oGUIDs_none
                    oDR_Cat = oDT_Cats.NewRow
                    With oDR_Cat
                        .Item("GUID_Ort") = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort)
                        .Item("Ortsbezeichnung") = BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                                                                        "Ortsbezeichnung",
                                                                                                        "tblGeometrie",
                                                                                                        "GUID_Ort=" & BaseClasses.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True),
                                                                                                        _App.Database.CommandTimeOut,
                                                                                                        _App.Database.OLEDBTransaction,
                                                                                                        True), "")
                        .Item("Regionen") = "Keine aktuelle Zuordnung"
                    End With
                    oDT_Cats.Rows.Add(oDR_Cat)
                Next

                ' Dialog anzeigen und Daten übertragen
                Dim omyFrmList As New frmShowTable
                ' The grid is set up before data binding. Read-only mode and the disabled header
                ' menu leave the list as a report the user can view and select in, but not edit.
                With omyFrmList.GridGroupingEx

                    .AppTitle = _App.Version.AppTitle
                    .InternContextmenuOnHeaders_ShowColumnSelector = False
                    .InternContextmenuOnHeaders_ShowRemoveColumn = False
                    .InternContextmenuOnHeaders_Enabled = False
                    .MultiSelect = True
                    ' Row colouring, grid lines, item size and font follow the user's application
                    ' options, so this list looks like the other grids.
                    .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                    .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                    .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                    .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

                    .IsReadOnly = True
                    ' BeginUpdate and EndUpdate bracket SetDataSource so the grid redraws once,
                    ' after binding is complete.
                    .BeginUpdate()
                    .SetDataSource(oDT_Cats, True, True)

                    .EndUpdate(True)
                    .Refresh()

                End With

                With omyFrmList
                    .Text = _App.Version.AppTitle
                    .Heading = "Orte mit fehlerhafter Zuordnung vom Typ " & clsEnums.GetEnumDescription(CType(iTyp, clsEnums.eRegionTyp))
                    ' Chooses singular or plural for the caption: 1 row gives "1 Element", and 4
                    ' rows give "4 Elemente".
                    If oDT_Cats.Rows.Count = 1 Then
                        .Description = "1 Element"
                    Else
                        .Description = oDT_Cats.Rows.Count & " Elemente"
                    End If
                    ' Modal to the main window, so the method only reaches Finally after the user
                    ' closes the list.
                    .ShowDialog(_App.System.MainWindow)
                End With

            Else

            End If

        Catch ex As Exception
        Finally
            ' Runs on every path, including the Exit Sub statements and any exception caught
            ' above, so the control never keeps the wait cursor.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ' Prüft ob zu einer Gruppe von Orten, welche in eine andere Gruppe verschoben werden, die räumlichen Parent-Einheiten gültig sind 
    ' (Parent-Geometrie räumlich beinhaltet den Punkt oder Polygon bzw. die Polygon-Geometrie des Childs beinhaltet den Parent-Punkt oder Polygon
    ' Parent-Einheiten werden abgefragt, diese sind der Typ Gebiet, Gewässer, in Bearbeitung, Hübner, Köppen-Geiger
    ' Kammer, Archäologische Stätte, Straße, Provinz, Region, Diözese, Region Händel, Mission, Fraktion ==> nicht räumliche Einheiten
    Public Function CheckRaemlicheEinheitenMove(GUIDs_Ort As List(Of String), GUID_Parent_Old As String, GUID_Parent_New As String, CopyRaeumlicheEinheitenFromOldParent As Boolean) As Boolean

        ' Key is a place GUID. The value lists the eRegionTyp integers for which the shared
        ' function reports a conflict; the heading below calls these future multiple current
        ' units.
        Dim oGUIDs_Parent As Dictionary(Of String, List(Of Integer)) = New Dictionary(Of String, List(Of Integer))
        Dim oDT_Cats As DataTable
        Dim oDR_Cat As DataRow
        Dim sOrtsbezeichnung As String = ""

        ' Überspringen für Root-Element
        If BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Parent_New) Then
            ' With an empty new parent there is nothing to compare against, so True lets the move
            ' go ahead without any database work.
            Return True
        End If

        ' Keine Orte vorhanden
        If GUIDs_Ort.Count = 0 Then
            ' With no places to move there is nothing to check, and the move is allowed.
            Return True
        End If

        ' The wait cursor covers only the shared check call; it is reset on both branches below
        ' before anything is shown.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' Prüfung auf räumliche Parents durchführen
        oGUIDs_Parent = _App.NetObjects.Functions.CheckRaemlicheEinheitenMove(_App, GUIDs_Ort, GUID_Parent_Old, GUID_Parent_New, CopyRaeumlicheEinheitenFromOldParent)

        ' An empty result means no conflicts, so the method returns True. Otherwise the conflicts
        ' are listed and False is returned; the return value is the caller's only signal of the
        ' outcome. CopyRaeumlicheEinheitenFromOldParent is only passed on to the shared function.
        If oGUIDs_Parent.Count = 0 Then
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            Return True
        Else
            ' Ausgabe des Ergebnisses
            Me.UseWaitCursor = False
            ' The cursor is reset before the name lookups and the dialog, so these run with the
            ' normal cursor. The reset after the dialog repeats this.
            Me.Cursor = Cursors.Default

            ' Temporäre Tabelle erzeugen
            oDT_Cats = New DataTable
            ' The third column shows the region type as text, unlike CheckRaemlicheEinheiten,
            ' where it shows the region list.
            oDT_Cats.Columns.Add(New DataColumn("GUID_Ort", Type.GetType("System.String")))
            oDT_Cats.Columns.Add(New DataColumn("Ortsbezeichnung", Type.GetType("System.String")))
            oDT_Cats.Columns.Add(New DataColumn("Regionstyp", Type.GetType("System.String")))

            ' The nested loops flatten the dictionary into one row per place and type. For
            ' example, a place with types 2 and 5 gives two rows with the same GUID and name, each
            ' with its own type description.
            For Each sGUID_Ort As String In oGUIDs_Parent.Keys
                For Each iTyp As Integer In oGUIDs_Parent.Item(sGUID_Ort)
                    oDR_Cat = oDT_Cats.NewRow
                    With oDR_Cat
                        .Item("GUID_Ort") = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort)
                        ' The name lookup runs once per row, not once per place, so a place with
                        ' several conflicting types is looked up several times.
                        .Item("Ortsbezeichnung") = BaseClasses.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection,
                                                                                                        "Ortsbezeichnung",
                                                                                                        "tblGeometrie",
                                                                                                        "GUID_Ort=" & BaseClasses.clsGlobalFunctions.FormatGUID(sGUID_Ort, _App.Database.OLEDBConnection, ",", True),
                                                                                                        _App.Database.CommandTimeOut,
                                                                                                        _App.Database.OLEDBTransaction,
                                                                                                        True), "")

                        ' The integer is cast to eRegionTyp only to fetch its description text for
                        ' display.
                        .Item("Regionstyp") = clsEnums.GetEnumDescription(CType(iTyp, clsEnums.eRegionTyp))
                    End With
                    oDT_Cats.Rows.Add(oDR_Cat)
                Next
            Next

            ' Dialog anzeigen und Daten übertragen
            Dim omyFrmList As New frmShowTable
            With omyFrmList.GridGroupingEx

                .AppTitle = _App.Version.AppTitle
                .InternContextmenuOnHeaders_ShowColumnSelector = False
                .InternContextmenuOnHeaders_ShowRemoveColumn = False
                .InternContextmenuOnHeaders_Enabled = False
                .MultiSelect = True
                .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

                .IsReadOnly = True
                .BeginUpdate()
                .SetDataSource(oDT_Cats, True, True)

                .EndUpdate(True)
                .Refresh()

            End With

            With omyFrmList
                .Text = _App.Version.AppTitle
                ' The fixed heading describes the move conflicts in general, because one table can
                ' hold several region types.
                .Heading = "Orte mit künftig mehreren aktuell gültigen räumlichen Einheiten"
                If oDT_Cats.Rows.Count = 1 Then
                    .Description = "1 Element"
                Else
                    .Description = oDT_Cats.Rows.Count & " Elemente"
                End If

                ' The dialog only informs. Whatever the user does there, the method returns False
                ' afterwards.
                .ShowDialog(_App.System.MainWindow)
            End With

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            ' False means at least one place has a reported conflict for at least one region type.
            Return False
        End If

    End Function

    '---------------------------------------------------------------------------------------------------

    Private Sub ResetCloudUpload(oGUIDs As clsGUIDCollection)
        ' Each element of Querys is pasted as-is into an IN (...) list, so the GUIDs are processed
        ' in one UPDATE per fragment.
        For Each sQuery As String In oGUIDs.Querys
            ' Clears Date_Service_Upload only for rows with Flag_Service=1. It skips places that
            ' have a tblLockStatus row with ID_Entity=2 and ID_Locktype above 0, so locked places
            ' keep their upload date.
            _App.Database.Execute("UPDATE tblGeometrie SET Date_Service_Upload = NULL WHERE Flag_Service=1 AND GUID_Ort IN (" & sQuery & ") AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")
        Next
        ' The tree is refreshed once, after all fragments have been processed.
        UpdateList()
    End Sub

    '---------------------------------------------------------------------------------------------------

    Private Sub ResetCloudDownload(oGUIDs As clsGUIDCollection)
        For Each sQuery As String In oGUIDs.Querys
            ' Uses the same Flag_Service and lock filters as ResetCloudUpload, but sets
            ' Flag_DownloadQuery to True, formatted by FormatBoolean for the SQL dialect of the
            ' open OLE DB connection.
            _App.Database.Execute("UPDATE tblGeometrie SET Flag_DownloadQuery = " & BaseClasses.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " WHERE Flag_Service=1 AND GUID_Ort IN (" & sQuery & ") AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")
        Next
        UpdateList()
    End Sub

    ''' <summary>
    ''' For each given place, searches for places that fully contain its geometry, filters them by
    ''' type, folder path and node kind, and keeps one candidate per place. All outcomes, including
    ''' failures with a Status text, go to frmSearchSpatialParentResult. The tree is refreshed only
    ''' if that dialog returns OK.
    ''' </summary>
    Private Sub SetNewParentFromSpatialMultiple(GUIDs_Ort As List(Of String))

        Dim om_Spatial As clsSpatialQuery_Orte = Nothing
        Dim om_Ort_DB As clsOrt = Nothing
        Dim om_Ort_SPT As clsOrt = Nothing
        Dim oFrmProgress As frmProgress = Nothing
        Dim sbFilter As New StringBuilder
        ' The search dialog is created even when the list is empty. It supplies the Ortstyp filter
        ' and the path, selection and node-type modes used for every place.
        Dim oFrm As frmSearchSpatialParent = New frmSearchSpatialParent(Me.Application)
        Dim iID_Ortstyp As Integer = 0
        Dim iModis_Pfad As frmSearchSpatialParent.eModusPfad
        Dim iModis_Select As frmSearchSpatialParent.eModusSelect
        Dim iModis_Knotentyp As frmSearchSpatialParent.eModusKnotentyp
        ' Gets one udtSpatialParentItem per processed place, whether or not a parent was found.
        ' Places are left out only when the loop is cancelled or the selection mode matches no
        ' case.
        Dim lis_Result As New List(Of udtSpatialParentItem)
        Dim v_Result As udtSpatialParentItem
        Dim sGUID_Ort_Spatial As String

        ' The best candidate by area and by depth for the current place. These values are reset
        ' before each candidate loop, so results never carry over between places.
        Dim sID_Ort_Smallest As String = ""
        Dim sID_Ort_Deepest As String = ""
        Dim sOrtsbezeichnung_Smallest As String = ""
        Dim sOrtsbezeichnung_Deepest As String = ""
        Dim sParentsPath_Smallest As String = ""
        Dim sParentsPath_Deepest As String = ""
        Dim iGeometrietyp_Smallest As Integer = 0
        Dim iGeometrietyp_Deepest As Integer = 0
        Dim iFlag_Group_Smallest As Boolean = False
        Dim iFlag_Group_Deepest As Boolean = False
        ' Smallest candidate area seen so far. It is set to -1 before each candidate loop to mean
        ' that no candidate has been accepted yet.
        Dim iAliquot_Smallest As Double = 0
        Dim iParents_Deepest As Integer = 0
        Dim iArea As Double
        Dim iParents As Integer
        Dim bFlag_MatchFound As Boolean
        Dim sParentFolderGUID As String

        Dim bFlag_Canceled As Boolean = False

        'Wurden GUIDs übergeben
        If GUIDs_Ort.Count = 0 Then
            ' Leaves before the dialog is shown, so an empty list never opens any UI.
            Exit Sub
        End If

        'Abfrage des Attributs und Neuzuweisung aller Orte
        If oFrm.ShowDialog(_App.System.MainWindow) = Windows.Forms.DialogResult.OK Then
            ' The modes are read once and applied unchanged to every place in the batch.
            iID_Ortstyp = oFrm.ID_Ortstyp
            iModis_Pfad = oFrm.Modus_Pfad
            iModis_Select = oFrm.Modus_Select
            iModis_Knotentyp = oFrm.Modus_Knotentyp

            ' One spatial query object is reused for all places. ClearGeometrys below resets its
            ' input for each place.
            om_Spatial = New clsSpatialQuery_Orte(Me.Application)
            oFrmProgress = New frmProgress(False)
            With oFrmProgress
                .MinValue = 0
                ' One step per place. Every path through the loop body calls PerformStep exactly
                ' once, except a cancel.
                .MaxValue = GUIDs_Ort.Count
                .Value = 0
                .Increment = 1
                .InfoText = "Neue Elternorte werden gesucht... Bitte warten..."
                .AllowCancel = True
                .Show(_App.System.MainWindow)
            End With

            For Each sGUID_Ort_DB As String In GUIDs_Ort

                'Bearbeitung abbrechen ?
                If oFrmProgress.IsCancelClicked Then
                    ' Cancel is only checked at the start of a place, so the place in progress
                    ' always finishes. Yes closes the progress window and sets bFlag_Canceled to
                    ' skip the result dialog; No clears the click and carries on.
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        oFrmProgress?.CloseProgress()
                        bFlag_Canceled = True
                        Exit For
                    Else
                        oFrmProgress.IsCancelClicked = False
                    End If
                End If

                ' Loaded once per place. Its Geometry, GUID_Parent, Parents and ParentData drive
                ' all the filtering below.
                om_Ort_DB = New clsOrt(_App, sGUID_Ort_DB, False)

                'Prüfung auf Berechtigung des Ortes
                If Not om_Ort_DB.CanEdit("") Then
                    ' A place the user may not edit is reported with a status and no parent, and
                    ' no spatial search runs for it. Assigning Nothing first sets every field of
                    ' the structure to its default.
                    v_Result = Nothing
                    v_Result.GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort_DB)
                    v_Result.GUID_Parent = ""
                    v_Result.Ortsbezeichnung = om_Ort_DB.Ortsbezeichnung
                    v_Result.Ortsbezeichnung_Parent = ""
                    v_Result.Status = "keine Berechtigung diesen Ort zu bearbeiten"
                    lis_Result.Add(v_Result)
                    oFrmProgress.PerformStep()
                    System.Windows.Forms.Application.DoEvents()

                    Continue For
                End If

                'Prüfung auf Existenz der Geometrie
                If om_Ort_DB.Geometry Is Nothing Then
                    ' Without a geometry there is nothing to test containment against, so the
                    ' place is reported and skipped.
                    v_Result = Nothing
                    v_Result.GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort_DB)
                    v_Result.GUID_Parent = ""
                    v_Result.Ortsbezeichnung = om_Ort_DB.Ortsbezeichnung
                    v_Result.Ortsbezeichnung_Parent = ""
                    v_Result.Status = "keine Geometrie an diesem Ort vorhanden"
                    lis_Result.Add(v_Result)
                    oFrmProgress.PerformStep()
                    System.Windows.Forms.Application.DoEvents()

                    Continue For
                End If

                ' Filter definieren
                sbFilter.Clear()
                ' Candidates are limited to Geometrietyp 5, and the place itself is excluded so it
                ' is never proposed as its own parent.
                sbFilter.Append("tblGeometrie.Geometrietyp=5")
                sbFilter.Append(" AND tblGeometrie.GUID_Ort <> " & BaseClasses.clsGlobalFunctions.FormatGUID(sGUID_Ort_DB, _App.Database.OLEDBConnection, ",", True))

                ' A value of 0 means no Ortstyp restriction. Otherwise only places linked to that
                ' ID in tblGeometrieOrtstypen qualify.
                If iID_Ortstyp > 0 Then
                    'Filter der Tabelle tblGeometrieOrtstypen wird innerhalb der Klasse geregelt
                    sbFilter.Append(" AND tblGeometrie.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & iID_Ortstyp & ")")
                End If

                ' In Folder mode only places flagged as groups can become the parent.
                If iModis_Knotentyp = frmSearchSpatialParent.eModusKnotentyp.Folder Then
                    'Zusatzfilter für Orte, welche Folder sind
                    sbFilter.Append(" AND tblGeometrie.Flag_Group=1")
                End If

                ' The query is set up afresh for each place. The place geometry is the only search
                ' geometry, candidates must fully contain it, and the object writes no filter
                ' table and shows no progress of its own.
                With om_Spatial
                    .ClearGeometrys()
                    .AddGeometry(om_Ort_DB.Geometry, 4326, 0.0)
                    .SearchModeFilterAll = clsSpatialQuery_Orte.eSearchMode.ContainsComplete
                    .InsertToFilterTable = False
                    .WhereClause = sbFilter.ToString
                    .IsShowProgress = False
                End With

                ' A failed query is recorded for this place, and the loop moves on, so one failure
                ' does not stop the batch.
                If Not om_Spatial.Filter_All(0.0) Then
                    v_Result = Nothing
                    v_Result.GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort_DB)
                    v_Result.GUID_Parent = ""
                    v_Result.Ortsbezeichnung = om_Ort_DB.Ortsbezeichnung
                    v_Result.Ortsbezeichnung_Parent = ""
                    v_Result.Status = "räumliche Filterung nicht erfolgreich"
                    lis_Result.Add(v_Result)
                    oFrmProgress.PerformStep()
                    System.Windows.Forms.Application.DoEvents()

                    Continue For
                End If

                ' A query that succeeds but returns no hits gets its own status text, separate
                ' from a failed query.
                If om_Spatial.GUIDs_Orte_Result.Count = 0 Then
                    v_Result = Nothing
                    v_Result.GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort_DB)
                    v_Result.GUID_Parent = ""
                    v_Result.Ortsbezeichnung = om_Ort_DB.Ortsbezeichnung
                    v_Result.Ortsbezeichnung_Parent = ""
                    v_Result.Status = "räumliche Filterung ergab keine Treffer"
                    lis_Result.Add(v_Result)
                    oFrmProgress.PerformStep()
                    System.Windows.Forms.Application.DoEvents()

                    Continue For
                End If

                'Ort mit der kleinsten Fläche und Ort mit den meisten Parents
                sID_Ort_Smallest = ""
                ' Resets all best-candidate values for the new place. The -1 in both trackers
                ' makes the first candidate that passes the checks always win.
                sID_Ort_Deepest = ""
                sOrtsbezeichnung_Smallest = ""
                sOrtsbezeichnung_Deepest = ""
                sParentsPath_Smallest = ""
                sParentsPath_Deepest = ""
                iGeometrietyp_Smallest = 0
                iGeometrietyp_Deepest = 0
                iFlag_Group_Smallest = False
                iFlag_Group_Deepest = False
                iAliquot_Smallest = -1
                iParents_Deepest = -1

                'Alle Orte durchgehen
                For J As Integer = 0 To om_Spatial.GUIDs_Orte_Result.Count - 1

                    'Komplexen Ort einlesen
                    sGUID_Ort_Spatial = om_Spatial.GUIDs_Orte_Result.Item(J)
                    ' Each hit is loaded as a full clsOrt, one load per candidate, because its
                    ' parents, area and flags are all needed.
                    om_Ort_SPT = New clsOrt(_App, sGUID_Ort_Spatial, False)

                    'Sicherheitshalber, Ort muss eine Geometrie haben
                    If om_Ort_SPT.Geometry Is Nothing Then Continue For

                    'Der Ort muss den gewählten frmSearchSpatialParent.eModusPfad erfüllen
                    'SameFolder: Orte werden in der gleichen Ordnerhierarchie gesucht, der parentFolder des neuen Orts muss übereinstimmen
                    'ParentFolder: Orte werden im parentFolder der Quelle gesucht
                    'SameFolderOrChild: Der Ort liegt in der Folder der Quelle oder darunter
                    'ParentFolderOrChild: Der Ort liegt im parentFolder der Quelle oder darunter
                    Select Case iModis_Pfad
                        ' SameFolder: the candidate must have the same direct parent as the source
                        ' place.
                        Case frmSearchSpatialParent.eModusPfad.SameFolder
                            If Not BaseClasses.clsGlobalFunctions.GUID_Equal(om_Ort_SPT.GUID_Parent, om_Ort_DB.GUID_Parent) Then Continue For
                        ' ParentFolder: the anchor is the entry before the last in the source's
                        ' ParentData. For example, with Parents = 3 it reads index 1. With fewer
                        ' than two parents there is no anchor, and every candidate is skipped.
                        Case frmSearchSpatialParent.eModusPfad.ParentFolder
                            'Parent des Ortes darf nicht -1 betragen
                            'Dann muss der parentFolder der Quelle der GUID des Parents des Ortes entsprechen
                            If om_Ort_DB.Parents - 2 < 0 Then Continue For
                            sParentFolderGUID = om_Ort_DB.ParentData(om_Ort_DB.Parents - 2).GUID_Ort
                            If Not BaseClasses.clsGlobalFunctions.GUID_Equal(om_Ort_SPT.GUID_Parent, sParentFolderGUID) Then Continue For
                        ' SameFolderOrChild: a candidate in the same folder passes straight away.
                        ' Otherwise any entry of its ParentData must equal the source's parent, so
                        ' candidates nested at any depth below that folder also pass.
                        Case frmSearchSpatialParent.eModusPfad.SameFolderOrChild
                            'Alle Orte der Gruppe und deren Childs werden als Parent-Ports erlaubt

                            'Der gleichen Gruppe ?
                            If Not BaseClasses.clsGlobalFunctions.GUID_Equal(om_Ort_SPT.GUID_Parent, om_Ort_DB.GUID_Parent) Then
                                ' Reset for each candidate, so a match found for an earlier
                                ' candidate does not carry over.
                                bFlag_MatchFound = False
                                'Eines der Parents des räumlichen Orts muss der Folder von SuchOrt sein
                                For Z = 0 To om_Ort_SPT.Parents - 1
                                    If BaseClasses.clsGlobalFunctions.GUID_Equal(om_Ort_SPT.ParentData(Z).GUID_Ort, om_Ort_DB.GUID_Parent) Then
                                        bFlag_MatchFound = True
                                        Exit For
                                    End If
                                Next Z

                                'Kein Match
                                If Not bFlag_MatchFound Then Continue For

                            End If
                        ' ParentFolderOrChild works like SameFolderOrChild, but is anchored on
                        ' ParentData(Parents - 2) of the source. Sources with fewer than two
                        ' parents get no candidates.
                        Case frmSearchSpatialParent.eModusPfad.ParentFolderOrChild
                            'Parent des Ortes darf nicht -1 betragen
                            'Dann muss der parentFolder der Quelle der GUID des Parents des Ortes entsprechen
                            If om_Ort_DB.Parents - 2 < 0 Then Continue For
                            sParentFolderGUID = om_Ort_DB.ParentData(om_Ort_DB.Parents - 2).GUID_Ort
                            If Not BaseClasses.clsGlobalFunctions.GUID_Equal(om_Ort_SPT.GUID_Parent, sParentFolderGUID) Then

                                bFlag_MatchFound = False

                                'Eines der Parents des räumlichen Orts muss der Folder von SuchOrt sein
                                For Z = 0 To om_Ort_SPT.Parents - 1
                                    If BaseClasses.clsGlobalFunctions.GUID_Equal(om_Ort_SPT.ParentData(Z).GUID_Ort, sParentFolderGUID) Then
                                        bFlag_MatchFound = True
                                        Exit For
                                    End If
                                Next Z

                                'Kein Match
                                If Not bFlag_MatchFound Then Continue For

                            End If

                    End Select

                    ' Both trackers are updated from the same candidate, each on its own. Strict <
                    ' and > keep the first candidate on ties: areas 40, 25, 25 keep the second
                    ' candidate, and parent counts 3, 4, 4 also keep the second.
                    iArea = om_Ort_SPT.Area
                    iParents = om_Ort_SPT.Parents

                    'Ort mit der kleinsten Fläche speichern
                    If iAliquot_Smallest = -1 OrElse iArea < iAliquot_Smallest Then
                        iAliquot_Smallest = iArea
                        sID_Ort_Smallest = sGUID_Ort_Spatial
                        sOrtsbezeichnung_Smallest = om_Ort_SPT.Ortsbezeichnung
                        sParentsPath_Smallest = om_Ort_SPT.Parents_Path
                        iGeometrietyp_Smallest = om_Ort_SPT.Geometrietyp
                        iFlag_Group_Smallest = om_Ort_SPT.Flag_Group
                    End If
                    'Ort mit den meisten Parents speichern
                    If iParents_Deepest = -1 OrElse iParents > iParents_Deepest Then
                        iParents_Deepest = iParents
                        sID_Ort_Deepest = sGUID_Ort_Spatial
                        sOrtsbezeichnung_Deepest = om_Ort_SPT.Ortsbezeichnung
                        sParentsPath_Deepest = om_Ort_SPT.Parents_Path
                        iGeometrietyp_Deepest = om_Ort_SPT.Geometrietyp
                        iFlag_Group_Deepest = om_Ort_SPT.Flag_Group
                    End If
                Next J

                ' Welcher Status ist zu melden ?
                Select Case iModis_Select
                    ' Only the chosen selection mode produces a row, and the other tracker's
                    ' values are discarded. An empty best GUID here means every hit failed the
                    ' geometry or path checks.
                    Case frmSearchSpatialParent.eModusSelect.SmallestGeometrie
                        If BaseClasses.clsGlobalFunctions.GUID_Empty(sID_Ort_Smallest) Then
                            v_Result = Nothing
                            v_Result.GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort_DB)
                            v_Result.GUID_Parent = ""
                            v_Result.Ortsbezeichnung = om_Ort_DB.Ortsbezeichnung
                            v_Result.Ortsbezeichnung_Parent = ""
                            v_Result.Pfad_Parent = ""
                            v_Result.Status = "räumliche Filterung ergab keine Treffer"
                            v_Result.Geometrietyp = om_Ort_DB.Geometrietyp
                            v_Result.Geometrietyp_Parent = 0
                            v_Result.Flag_Group_Parent = False
                            lis_Result.Add(v_Result)
                        Else
                            ' A found parent is reported with an empty Status. The candidate's
                            ' name, path, geometry type and group flag are passed to the result
                            ' dialog.
                            v_Result = Nothing
                            v_Result.GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort_DB)
                            v_Result.GUID_Parent = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sID_Ort_Smallest)
                            v_Result.Ortsbezeichnung = om_Ort_DB.Ortsbezeichnung
                            v_Result.Ortsbezeichnung_Parent = sOrtsbezeichnung_Smallest
                            v_Result.Pfad_Parent = sParentsPath_Smallest
                            v_Result.Status = ""
                            v_Result.Geometrietyp = om_Ort_DB.Geometrietyp
                            v_Result.Geometrietyp_Parent = iGeometrietyp_Smallest
                            v_Result.Flag_Group_Parent = iFlag_Group_Smallest
                            lis_Result.Add(v_Result)
                        End If
                    Case frmSearchSpatialParent.eModusSelect.DeepestChild
                        If BaseClasses.clsGlobalFunctions.GUID_Empty(sID_Ort_Deepest) Then
                            v_Result = Nothing
                            v_Result.GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort_DB)
                            v_Result.GUID_Parent = ""
                            v_Result.Ortsbezeichnung = om_Ort_DB.Ortsbezeichnung
                            v_Result.Ortsbezeichnung_Parent = ""
                            v_Result.Pfad_Parent = ""
                            v_Result.Status = "räumliche Filterung ergab keine Treffer"
                            v_Result.Geometrietyp = om_Ort_DB.Geometrietyp
                            v_Result.Geometrietyp_Parent = 0
                            v_Result.Flag_Group_Parent = False
                            lis_Result.Add(v_Result)
                        Else
                            v_Result = Nothing
                            v_Result.GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sGUID_Ort_DB)
                            v_Result.GUID_Parent = BaseClasses.clsGlobalFunctions.FormatGUID_Std(sID_Ort_Deepest)
                            v_Result.Ortsbezeichnung = om_Ort_DB.Ortsbezeichnung
                            v_Result.Ortsbezeichnung_Parent = sOrtsbezeichnung_Deepest
                            v_Result.Pfad_Parent = sParentsPath_Deepest
                            v_Result.Status = ""
                            v_Result.Geometrietyp = om_Ort_DB.Geometrietyp
                            v_Result.Geometrietyp_Parent = iGeometrietyp_Deepest
                            v_Result.Flag_Group_Parent = iFlag_Group_Deepest
                            lis_Result.Add(v_Result)
                        End If
                    ' Any other selection mode adds no row for this place, but the progress still
                    ' advances.
                    Case Else
                End Select

                oFrmProgress.PerformStep()
                ' DoEvents after each step keeps the progress window responsive, so a cancel click
                ' can register before the next place.
                System.Windows.Forms.Application.DoEvents()
            Next

            ' Reached both after the last place and after a cancel; after a cancel, CloseProgress
            ' has already been called once.
            oFrmProgress.CloseProgress()
            If oFrmProgress Is Nothing Then
            Else
                oFrmProgress.Dispose()
            End If
            oFrmProgress = Nothing

            ' Prüfung auf Abbruch
            If bFlag_Canceled = True Then
                ' A cancelled run shows nothing and drops the results collected so far.
                Exit Sub
            End If

            ' Dialog anzeigen und Daten übertragen
            Dim oFrmList As New frmSearchSpatialParentResult(Me.Application)
            ' Every collected outcome, including failures, goes to the result dialog.
            oFrmList.SetResult(lis_Result)
            ' Any result other than OK leaves the tree as it is.
            If oFrmList.ShowDialog(_App.System.MainWindow) <> Windows.Forms.DialogResult.OK Then Exit Sub

            UpdateList()
        End If

    End Sub

#End Region

End Class
