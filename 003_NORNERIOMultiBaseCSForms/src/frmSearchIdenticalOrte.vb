' Searches the database for places whose geometry is identical to, contained in, intersecting or
' near each place in GUIDs_Ort, and shows the found pairs in a grid. On OK it deletes or
' re-parents the found places. A caller sets GUIDs_Ort and then calls SearchOrte with a mode. The
' chosen search loads each source place, asks clsSpatialQuery_Orte for candidates, refines them in
' memory and hands a list of udtSpatialItem pairs to SetResult, which builds the grid's DataTable.
' The user marks rows through the context menu, which writes into the UseItem column; the OK
' handler reads that column and calls MoveOrt or DeleteOrt per row.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NetTopologySuite.Geometries
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports System.Text

''' <summary>
''' The grid stays empty until SetResult runs. Each search calls it only when it found at least one
''' pair.
''' </summary>
Public Class frmSearchIdenticalOrte
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Handed to the grid in Init as RegistryName. SetResult adds a RegistryType equal to the mode
    ''' number, so each search mode gets a distinct RegistryName/RegistryType pair.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmSearchIdenticalOrte"
    ''' <summary>
    ''' SearchOrte_Near projects both geometries to code 3035 and then compares their distance
    ''' against this value. A pair 250 apart is kept and one 301 apart is dropped.
    ''' </summary>
    Private Const cNearMeter As Double = 300.0 'sucht nach Orte, die in einer Entfernung bis zu diesem Wert liegen (in Metern)


    ''' <summary>
    ''' Built in ContextMenu_Init and attached to the grid. WithEvents lets _ContextMenu_Opening
    ''' enable its items according to the current selection.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing


    ''' <summary>
    ''' Shared by the four searches and the OK handler. Each creates a new instance, shows it and
    ''' sets the field back to Nothing when finished, so one run uses it at a time.
    ''' </summary>
    Private WithEvents _Progress As frmProgress = Nothing

    ''' <summary>
    ''' Reset at the start of the OK handler and raised by MoveOrt and DeleteOrt. _Num_Deleted
    ''' counts successful moves and deletions alike; _Num_NoRights counts places refused by the
    ''' rights check or by CanDelete.
    ''' </summary>
    Private _Num_Deleted As Integer = 0
    Private _Num_NoRights As Integer = 0


    ''' <summary>
    ''' One result row: a source place from GUIDs_Ort paired with one place the search found. Fields
    ''' ending in _Identical describe the found place in every mode, and Entfernung is non-zero only
    ''' in Near mode. If two places of GUIDs_Ort find each other, both orders appear as separate
    ''' items.
    ''' </summary>
    Public Structure udtSpatialItem
        Public GUID_Ort As String
        Public GUID_Ort_Identical As String
        Public Ortsbezeichnung As String
        Public Ortsbezeichnung_Identical As String
        Public Pfad_Identical As String
        Public Entfernung As Double
        Public Beobachtungen As Integer
        Public Beobachtungen_Identical As Integer
        Public Geometrietyp As Integer
        Public Geometrietyp_Identical As Integer
    End Structure

    ''' <summary>
    ''' Each constant serves twice. ToString gives the item's name, which _ContextMenu_Opening uses
    ''' as a lookup key. The number itself is the value Menu_Clicked reads back from the item's Tag,
    ''' so two items sharing a value could not be told apart.
    ''' </summary>
    Private Const CMNU_CopyValue As Integer = 10001
    Private Const CMNU_Aktion_None As Integer = 10002
    Private Const CMNU_Aktion_Delete As Integer = 10003
    Private Const CMNU_Aktion_Move As Integer = 10004
    Private Const CMNU_CopyGUID_Ort As Integer = 10005

#Region "Properties"

    ''' <summary>
    ''' Set through its backing field in the constructor before Init runs. Every search and action
    ''' reads its services, database connection and options from it.
    ''' </summary>
    Property Application As clsApplication = Nothing
    ''' <summary>
    ''' The places to search from. It must be assigned before SearchOrte, because each search reads
    ''' its Count for the progress maximum and then iterates it. A duplicate entry is searched twice
    ''' and yields duplicate rows.
    ''' </summary>
    Property GUIDs_Ort As List(Of String)
#End Region
#Region "Init"
    ''' <summary>
    ''' InitializeComponent has to come first so that GridGroupingControl exists when Init
    ''' configures it.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        InitializeComponent()

        _Application = Application
        Init()

    End Sub
    Private Sub Init()
        ' Without an Application, the grid keeps its designer settings and no context menu is
        ' built, since both need Application's services.
        If ReferenceEquals(Application, Nothing) Then Exit Sub

        With GridGroupingControl

            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName

            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True

            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True

            .IsReadOnly = True
            ' MultiSelect lets one context-menu action mark several selected rows at once through
            ' SetAktion.
            .MultiSelect = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False

            ' Colours, item size and font come from the application settings. SetGridOptions
            ' applies size and font again when results arrive.
            .AlternatingRowColor = Application.System.AlternatingRowColor
            .SelectionBackColor = Application.System.SelectionColor
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
        End With

        ContextMenu_Init()


    End Sub

    Private Sub ContextMenu_Init()

        ' A new strip is created on each call. Its items are named after the CMNU constants as
        ' strings, so _ContextMenu_Opening can find them by key.
        _ContextMenu = New ContextMenuStrip

        With _ContextMenu

            .Items.Clear()

            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True

            .ShowItemToolTips = True
        End With

        ' The CMNU constant is passed both as the name (ToString) and as a separate argument.
        ' Menu_Clicked expects the latter back in the item's Tag and routes on it.
        Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, CMNU_CopyValue.ToString, "Kopieren", CMNU_CopyValue, Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Copy_Paste),
                        "Kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, CMNU_CopyGUID_Ort.ToString, "GUID_Ort kopieren (gefundener Ort)", CMNU_CopyGUID_Ort, Nothing,
                        "Die GUID_Ort des gefundenen Ortes in die Zwischenablage kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' Separates the two copy commands from the three action commands, all of which write into
        ' UseItem.
        Application.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)

        Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, CMNU_Aktion_None.ToString, "Keine Aktion ausführen", CMNU_Aktion_None, Nothing, "Keine Aktion ausführen",
                        ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The captions are only what the user sees. The stored action is the German word that
        ' Menu_Clicked passes to SetAktion, not this caption.
        Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, CMNU_Aktion_Delete.ToString, "gefundenen Ort löschen", CMNU_Aktion_Delete, Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Table_Delete),
                        "Löscht den gefundenen Ort und ersetzt den Ort in den Beobachtungsdaten durch den Suchort.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, CMNU_Aktion_Move.ToString, "gefundenen Ort in den Suchort verschieben", CMNU_Aktion_Move, Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Data_Out),
                        "Verschiebt den gefundenen Ort als Unterort zum Suchort.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        ' Attaching the strip here means a right-click on the grid raises _ContextMenu.Opening
        ' before the menu shows.
        GridGroupingControl.ContextMenuStrip = _ContextMenu

    End Sub

    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Stays Nothing when the sender is not a ToolStripMenuItem; IsNumber then fails and the
        ' sub returns without any action.
        Dim eAction As Object = Nothing

        Dim Item As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If Not ReferenceEquals(Item, Nothing) Then eAction = Item.Tag

        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(eAction) Then Exit Sub

        ' The Tag value is matched against the CMNU constants. An unknown number falls through the
        ' Select with no effect.
        Select Case CInt(eAction)

            Case CMNU_CopyValue

                ' Clipboard.SetText rejects an empty string, so an empty cell value is skipped
                ' rather than copied.
                If GridGroupingControl.LastContextMenuValue <> "" Then Clipboard.SetText(GridGroupingControl.LastContextMenuValue)

            Case CMNU_CopyGUID_Ort

                CopyGUID_Ort()

            Case CMNU_Aktion_None

                ' The empty string means "no action". The OK handler skips rows whose trimmed
                ' UseItem is empty.
                SetAktion("", True)

            Case CMNU_Aktion_Move

                ' Verschieben and Löschen must match the literals the OK handler compares against
                ' in lower case. Any other spelling would leave the row marked but ignored.
                SetAktion("Verschieben", True)

            Case CMNU_Aktion_Delete

                SetAktion("Löschen", True)

        End Select

    End Sub

    Private Sub CopyGUID_Ort()
        ' Collects the found places' GUIDs, each formatted by FormatGUID for the current
        ' connection and separated by commas.
        Dim sB As New StringBuilder

        ' With no selection, the clipboard is left as it was.
        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Exit Sub

        ' Reads the hidden GUID_Ort_Identical column, so the list names the found places, not the
        ' search places. NZ turns a null cell into an empty string before formatting, and two
        ' selected rows give two GUIDs joined by one comma.
        For Each GUID_Ort As String In GridGroupingControl.SelectedValuesList("GUID_Ort_Identical")

            If sB.Length > 0 Then sB.Append(",")
            sB.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(GUID_Ort, ""), Application.Database.OLEDBConnection))

        Next

        Clipboard.SetText(sB.ToString)

    End Sub

    ''' <summary>
    ''' Writes NewAktion into the UseItem column of either the selected records or every record.
    ''' Column_DataBaseFieldName resolves the grid's field name for the table column. Menu_Clicked
    ''' always passes True.
    ''' </summary>
    Private Sub SetAktion(NewAktion As String, SelectedItems As Boolean)

        If SelectedItems Then

            For Each sR As SelectedRecord In GridGroupingControl.Table.SelectedRecords
                sR.Record.SetValue(GridGroupingControl.Column_DataBaseFieldName("UseItem"), NewAktion)
            Next

        Else

            For Each item As Record In GridGroupingControl.Table.Records
                item.SetValue(GridGroupingControl.Column_DataBaseFieldName("UseItem"), NewAktion)
            Next

        End If

    End Sub

#End Region
    ''' <summary>
    ''' Dispatches to one of the four searches. Each returns True only when at least one pair was
    ''' found and shown through SetResult. False means no pairs, and is also returned for a mode not
    ''' listed here.
    ''' </summary>
    Public Function SearchOrte(ByVal Modus As eSearchSpatialOrte) As Boolean

        Select Case Modus

            Case eSearchSpatialOrte.Identical
                Return SearchOrte_Identical()

            Case eSearchSpatialOrte.Near
                Return SearchOrte_Near()

            Case eSearchSpatialOrte.Contains
                Return SearchOrte_Contains()

            Case eSearchSpatialOrte.Intersects
                Return SearchOrte_Intersects()

            Case Else
                Return False

        End Select

    End Function

#Region "Search Identical Orte"
    ''' <summary>
    ''' Sucht im QuellOrt nach geschnittenen Orten
    ''' </summary>
    Private Function SearchOrte_Intersects() As Boolean
        Dim oSpatialQuery As clsSpatialQuery_Orte = Nothing
        Dim oQuellOrt As clsOrt = Nothing, oIdentiserOrt As clsOrt = Nothing
        Dim GUID_Ort_Identical As String
        Dim oSpatialItem As udtSpatialItem
        Dim oSpatialResult As List(Of udtSpatialItem)

        Dim iNumBeobOrt As Integer = 0
        Dim bUserCancel As Boolean = False

        ' One query object is reused for every source place. ClearGeometrys at the start of each
        ' iteration removes the previous place's geometry before the next one is added.
        oSpatialQuery = New clsSpatialQuery_Orte(Application)
        oSpatialResult = New List(Of udtSpatialItem)

        ' The progress runs from 0 to the number of source places. It is stepped once per place on
        ' every path through the loop, including the early Continue For branches.
        _Progress = New frmProgress(False)
        With _Progress
            .MinValue = 0
            .MaxValue = Me.GUIDs_Ort.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Geschnittene Orte werden gesucht... Bitte warten..."
            .AllowCancel = True
            .Show(Application.System.MainWindow)
        End With

        For Each GUID_Ort As String In Me.GUIDs_Ort

            ' A cancel click is confirmed first. Answering No resets the flag and carries on with
            ' this place. Answering Yes leaves the loop, and any pairs found so far still reach
            ' SetResult below.
            If _Progress.IsCancelClicked Then

                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    _Progress.IsCancelClicked = False
                Else
                    If Not _Progress Is Nothing Then _Progress.CloseProgress()
                    bUserCancel = True
                    Exit For
                End If
            End If

            ' Loads the source place. Every clsOrt load in this file passes False as the third
            ' argument.
            oQuellOrt = New clsOrt(Application, GUID_Ort, False)

            With oSpatialQuery
                .ClearGeometrys()
                ' The geometry is passed with code 4326 and a third argument of 0 here, 1 in the
                ' identical search and 400 in the near search. The four modes differ in this
                ' value, in SearchModeFilterAll and in the checks that follow the query.
                .AddGeometry(oQuellOrt.Geometry, 4326, 0)
                .SearchModeFilterAll = clsSpatialQuery_Orte.eSearchMode.Intersects
                .InsertToFilterTable = False
                ' Excluding the source place's own GUID stops it from matching itself.
                ' Flag_Deleted=0 limits candidates to geometries not flagged as deleted.
                .WhereClause = "tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Ort <> " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)
                .IsShowProgress = False
            End With

            ' A failed query and an empty result are treated alike: step the progress, let the UI
            ' process events and move on to the next place.
            If oSpatialQuery.Filter_All(0) = False Then
                If Not _Progress Is Nothing Then _Progress.PerformStep()
                ' DoEvents keeps the progress form responsive and lets its cancel button set
                ' IsCancelClicked, which is checked at the top of the next iteration.
                System.Windows.Forms.Application.DoEvents()
                Continue For
            End If

            If oSpatialQuery.GUIDs_Orte_Result.Count = 0 Then
                If Not _Progress Is Nothing Then _Progress.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Continue For
            End If

            ' Each candidate GUID is loaded again as a full clsOrt. Candidates without a geometry
            ' are skipped.
            For iRow As Integer = 0 To oSpatialQuery.GUIDs_Orte_Result.Count - 1

                GUID_Ort_Identical = oSpatialQuery.GUIDs_Orte_Result(iRow)
                oIdentiserOrt = New clsOrt(Application, GUID_Ort_Identical, False)

                If oIdentiserOrt.Geometry Is Nothing Then Continue For

                ' The query result is tested once more with NetTopologySuite's Intersects on the
                ' loaded geometries, and only pairs that pass are kept.
                If Not oQuellOrt.Geometry.Intersects(oIdentiserOrt.Geometry) Then Continue For

                iNumBeobOrt = oQuellOrt.Count_Beobachtungen(0)

                oSpatialItem = New udtSpatialItem
                oSpatialItem.GUID_Ort = GUID_Ort
                oSpatialItem.GUID_Ort_Identical = GUID_Ort_Identical
                oSpatialItem.Ortsbezeichnung = oQuellOrt.Ortsbezeichnung
                oSpatialItem.Ortsbezeichnung_Identical = oIdentiserOrt.Ortsbezeichnung

                ' Parents_Path of the found place fills the grid's path column.
                oSpatialItem.Pfad_Identical = oIdentiserOrt.Parents_Path

                oSpatialItem.Beobachtungen = iNumBeobOrt
                oSpatialItem.Beobachtungen_Identical = oIdentiserOrt.Count_Beobachtungen(0)
                oSpatialItem.Geometrietyp = oQuellOrt.Geometrietyp
                oSpatialItem.Geometrietyp_Identical = oIdentiserOrt.Geometrietyp
                ' Distance is measured only in the near search. The other modes store 0, and
                ' SetResult hides the Entfernung column for them.
                oSpatialItem.Entfernung = 0

                oSpatialResult.Add(oSpatialItem)

            Next

            If Not _Progress Is Nothing Then _Progress.PerformStep()
            System.Windows.Forms.Application.DoEvents()

        Next

        ' Reached on both the normal and the cancelled path. The field is cleared afterwards for
        ' the next run.
        _Progress.CloseProgress()
        _Progress.Close()
        _Progress = Nothing

        ' With no pairs, the grid is left untouched and the caller gets False.
        If oSpatialResult.Count = 0 Then Return False

        SetResult(oSpatialResult, eSearchSpatialOrte.Intersects)

        Return True


    End Function
    ''' <summary>
    ''' Sucht im QuellOrt nach enthaltenen Orten
    ''' </summary>
    Private Function SearchOrte_Contains() As Boolean
        Dim oSpatialQuery As clsSpatialQuery_Orte = Nothing
        Dim oQuellOrt As clsOrt = Nothing, oIdentiserOrt As clsOrt = Nothing
        Dim GUID_Ort_Identical As String
        Dim oSpatialItem As udtSpatialItem
        Dim oSpatialResult As List(Of udtSpatialItem)

        Dim iNumBeobOrt As Integer = 0
        Dim bUserCancel As Boolean = False

        ' Same flow as the intersect search, except that the query runs in ContainsComplete mode
        ' and its candidates are accepted without a further geometric test.
        oSpatialQuery = New clsSpatialQuery_Orte(Application)
        oSpatialResult = New List(Of udtSpatialItem)

        _Progress = New frmProgress(False)
        With _Progress
            .MinValue = 0
            .MaxValue = Me.GUIDs_Ort.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Enthaltene Orte werden gesucht... Bitte warten..."
            .AllowCancel = True
            .Show(Application.System.MainWindow)
        End With

        For Each GUID_Ort As String In Me.GUIDs_Ort

            ' Same cancel handling as the intersect search: No continues, Yes keeps the pairs
            ' found so far.
            If _Progress.IsCancelClicked Then

                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    _Progress.IsCancelClicked = False
                Else
                    If Not _Progress Is Nothing Then _Progress.CloseProgress()
                    bUserCancel = True
                    Exit For
                End If
            End If

            oQuellOrt = New clsOrt(Application, GUID_Ort, False)

            With oSpatialQuery
                .ClearGeometrys()
                .AddGeometry(oQuellOrt.Geometry, 4326, 0)
                .SearchModeFilterAll = clsSpatialQuery_Orte.eSearchMode.ContainsComplete
                .InsertToFilterTable = False
                .WhereClause = "tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Ort <> " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)
                .IsShowProgress = False
            End With

            If oSpatialQuery.Filter_All(0) = False Then
                If Not _Progress Is Nothing Then _Progress.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Continue For
            End If

            If oSpatialQuery.GUIDs_Orte_Result.Count = 0 Then
                If Not _Progress Is Nothing Then _Progress.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Continue For
            End If

            For iRow As Integer = 0 To oSpatialQuery.GUIDs_Orte_Result.Count - 1

                GUID_Ort_Identical = oSpatialQuery.GUIDs_Orte_Result(iRow)
                oIdentiserOrt = New clsOrt(Application, GUID_Ort_Identical, False)

                ' There is no in-memory predicate after this check, so what counts as contained
                ' depends entirely on how clsSpatialQuery_Orte evaluates ContainsComplete.
                If oIdentiserOrt.Geometry Is Nothing Then Continue For

                iNumBeobOrt = oQuellOrt.Count_Beobachtungen(0)

                oSpatialItem = New udtSpatialItem
                oSpatialItem.GUID_Ort = GUID_Ort
                oSpatialItem.GUID_Ort_Identical = GUID_Ort_Identical
                oSpatialItem.Ortsbezeichnung = oQuellOrt.Ortsbezeichnung
                oSpatialItem.Ortsbezeichnung_Identical = oIdentiserOrt.Ortsbezeichnung

                oSpatialItem.Pfad_Identical = oIdentiserOrt.Parents_Path

                oSpatialItem.Beobachtungen = iNumBeobOrt
                oSpatialItem.Beobachtungen_Identical = oIdentiserOrt.Count_Beobachtungen(0)
                oSpatialItem.Entfernung = 0
                oSpatialItem.Geometrietyp = oQuellOrt.Geometrietyp
                oSpatialItem.Geometrietyp_Identical = oIdentiserOrt.Geometrietyp

                oSpatialResult.Add(oSpatialItem)

            Next

            If Not _Progress Is Nothing Then _Progress.PerformStep()
            System.Windows.Forms.Application.DoEvents()

        Next

        _Progress.CloseProgress()
        _Progress.Close()
        _Progress = Nothing

        If oSpatialResult.Count = 0 Then Return False

        SetResult(oSpatialResult, eSearchSpatialOrte.Contains)

        Return True

    End Function

    ''' <summary>
    ''' Sucht im QuellOrt nach identischen Orten
    ''' </summary>
    Private Function SearchOrte_Identical() As Boolean
        Dim oSpatialQuery As clsSpatialQuery_Orte = Nothing
        Dim oQuellOrt As clsOrt = Nothing, oIdentiserOrt As clsOrt = Nothing
        Dim GUID_Ort_Identical As String
        Dim oSpatialItem As udtSpatialItem
        Dim oSpatialResult As List(Of udtSpatialItem)

        Dim iNumBeobOrt As Integer = 0

        Dim bUserCancel As Boolean = False


        ' Candidates come from a ContainsComplete query with third argument 1. The exact shape
        ' comparison below then filters them.
        oSpatialQuery = New clsSpatialQuery_Orte(Application)
        oSpatialResult = New List(Of udtSpatialItem)

        _Progress = New frmProgress(False)
        With _Progress
            .MinValue = 0
            .MaxValue = Me.GUIDs_Ort.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Identische Orte werden gesucht... Bitte warten..."
            .AllowCancel = True
            .Show(Application.System.MainWindow)
        End With

        For Each GUID_Ort As String In Me.GUIDs_Ort

            If _Progress.IsCancelClicked Then

                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    _Progress.IsCancelClicked = False
                Else
                    If Not _Progress Is Nothing Then _Progress.CloseProgress()
                    bUserCancel = True
                    Exit For
                End If
            End If

            oQuellOrt = New clsOrt(Application, GUID_Ort, False)

            With oSpatialQuery
                .ClearGeometrys()
                .AddGeometry(oQuellOrt.Geometry, 4326, 1)
                .SearchModeFilterAll = clsSpatialQuery_Orte.eSearchMode.ContainsComplete
                .InsertToFilterTable = False
                .WhereClause = "tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Ort <> " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)
                .IsShowProgress = False
            End With

            If oSpatialQuery.Filter_All(0) = False Then
                If Not _Progress Is Nothing Then _Progress.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Continue For
            End If

            If oSpatialQuery.GUIDs_Orte_Result.Count = 0 Then
                If Not _Progress Is Nothing Then _Progress.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Continue For
            End If

            ' Read once per source place, only after the query found candidates, and reused for
            ' every pair of this place.
            iNumBeobOrt = oQuellOrt.Count_Beobachtungen(0)

            For iRow As Integer = 0 To oSpatialQuery.GUIDs_Orte_Result.Count - 1

                GUID_Ort_Identical = oSpatialQuery.GUIDs_Orte_Result(iRow)
                oIdentiserOrt = New clsOrt(Application, GUID_Ort_Identical, False)

                If oIdentiserOrt.Geometry Is Nothing Then Continue For

                ' The candidate query is followed by a stricter check here. Both geometries must
                ' share the OGC type, have equal area (polygons) or length (lines), the same
                ' vertex count and matching coordinates. Area and Length are compared exactly,
                ' without tolerance.
                If oQuellOrt.Geometry.OgcGeometryType <> oIdentiserOrt.Geometry.OgcGeometryType Then
                    System.Windows.Forms.Application.DoEvents()

                    Continue For

                Else

                    ' Points, and any type other than polygons and lines, skip the area and length
                    ' tests and go straight to the vertex count.
                    Select Case oQuellOrt.Geometry.OgcGeometryType

                        Case OgcGeometryType.MultiPolygon, OgcGeometryType.Polygon

                            ' For example, polygons with areas 0.0001 and 0.00010000001 are
                            ' rejected here, even if their coordinates would agree to four
                            ' decimals below.
                            If oQuellOrt.Geometry.Area <> oIdentiserOrt.Geometry.Area Then
                                System.Windows.Forms.Application.DoEvents()

                                Continue For
                            End If

                        Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString

                            If oQuellOrt.Geometry.Length <> oIdentiserOrt.Geometry.Length Then
                                System.Windows.Forms.Application.DoEvents()

                                Continue For
                            End If

                    End Select

                    If oQuellOrt.Geometry.NumPoints <> oIdentiserOrt.Geometry.NumPoints Then
                        System.Windows.Forms.Application.DoEvents()

                        Continue For
                    End If

                    ' Coordinates are compared pairwise in stored order. The same ring started at
                    ' another vertex, or traversed the other way, therefore fails even when the
                    ' shapes coincide.
                    For iPoint As Integer = 0 To oQuellOrt.Geometry.NumPoints - 1

                        ' Rounding to four decimals: 8.12341 and 8.123449 both become 8.1234 and
                        ' match, while 8.12346 becomes 8.1235 and does not.
                        If Math.Round(oQuellOrt.Geometry.Coordinates(iPoint).X, 4) <> Math.Round(oIdentiserOrt.Geometry.Coordinates(iPoint).X, 4) Then
                            System.Windows.Forms.Application.DoEvents()

                            ' GoTo is needed because Continue For inside this point loop would
                            ' only continue the point loop. NextOrt sits at the end of the
                            ' candidate loop body and skips the Add.
                            GoTo NextOrt
                        End If

                        If Math.Round(oQuellOrt.Geometry.Coordinates(iPoint).Y, 4) <> Math.Round(oIdentiserOrt.Geometry.Coordinates(iPoint).Y, 4) Then
                            System.Windows.Forms.Application.DoEvents()

                            GoTo NextOrt
                        End If

                    Next

                End If

                ' Reached only when the types agree and every check above has passed.
                oSpatialItem = New udtSpatialItem
                oSpatialItem.GUID_Ort = GUID_Ort
                oSpatialItem.GUID_Ort_Identical = GUID_Ort_Identical
                oSpatialItem.Ortsbezeichnung = oQuellOrt.Ortsbezeichnung
                oSpatialItem.Ortsbezeichnung_Identical = oIdentiserOrt.Ortsbezeichnung
                oSpatialItem.Pfad_Identical = oIdentiserOrt.Parents_Path

                oSpatialItem.Beobachtungen = iNumBeobOrt
                oSpatialItem.Beobachtungen_Identical = oIdentiserOrt.Count_Beobachtungen(0)
                oSpatialItem.Entfernung = 0
                oSpatialItem.Geometrietyp = oQuellOrt.Geometrietyp
                oSpatialItem.Geometrietyp_Identical = oIdentiserOrt.Geometrietyp

                oSpatialResult.Add(oSpatialItem)

NextOrt:
            Next

            If Not _Progress Is Nothing Then _Progress.PerformStep()
            System.Windows.Forms.Application.DoEvents()

        Next

        _Progress.CloseProgress()
        _Progress.Close()
        _Progress = Nothing

        If oSpatialResult.Count = 0 Then Return False

        SetResult(oSpatialResult, eSearchSpatialOrte.Identical)

        Return True

    End Function

    ''' <summary>
    ''' Sucht im QuellOrt nach nahen Orten
    ''' </summary>
    Private Function SearchOrte_Near() As Boolean
        Dim oSpatialQuery As clsSpatialQuery_Orte = Nothing
        Dim oQuellOrt As clsOrt = Nothing, oIdentiserOrt As clsOrt = Nothing
        Dim GUID_Ort_Identical As String
        Dim oSpatialItem As udtSpatialItem
        Dim oSpatialResult As List(Of udtSpatialItem)

        Dim iNumBeobOrt As Integer = 0
        Dim dEntfernung As Double
        Dim bUserCancel As Boolean = False
        Dim oGeom As Geometry = Nothing, oGeom2 As Geometry = Nothing

        ' Candidates come from an Intersects query with third argument 400. The exact distance
        ' test against cNearMeter then decides which are kept.
        oSpatialQuery = New clsSpatialQuery_Orte(Application)
        oSpatialResult = New List(Of udtSpatialItem)

        _Progress = New frmProgress(False)
        With _Progress
            .MinValue = 0
            .MaxValue = Me.GUIDs_Ort.Count
            .Value = 0
            .Increment = 1
            .InfoText = "Nahe Orte werden gesucht... Bitte warten..."
            .AllowCancel = True
            .Show(Application.System.MainWindow)
        End With

        For Each GUID_Ort As String In Me.GUIDs_Ort

            ' Same cancel handling as the other searches; pairs found before a confirmed cancel
            ' are still shown.
            If _Progress.IsCancelClicked Then

                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    _Progress.IsCancelClicked = False
                Else
                    If Not _Progress Is Nothing Then _Progress.CloseProgress()
                    bUserCancel = True
                    Exit For
                End If
            End If

            oQuellOrt = New clsOrt(Application, GUID_Ort, False)

            With oSpatialQuery
                .ClearGeometrys()
                .AddGeometry(oQuellOrt.Geometry, 4326, 400)
                .SearchModeFilterAll = clsSpatialQuery_Orte.eSearchMode.Intersects
                .InsertToFilterTable = False
                .WhereClause = "tblGeometrie.Flag_Deleted=0 AND tblGeometrie.GUID_Ort <> " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True)
                .IsShowProgress = False
            End With

            If oSpatialQuery.Filter_All(0) = False Then
                If Not _Progress Is Nothing Then _Progress.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Continue For
            End If

            If oSpatialQuery.GUIDs_Orte_Result.Count = 0 Then
                If Not _Progress Is Nothing Then _Progress.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                Continue For
            End If


            For iRow As Integer = 0 To oSpatialQuery.GUIDs_Orte_Result.Count - 1

                GUID_Ort_Identical = oSpatialQuery.GUIDs_Orte_Result(iRow)
                oIdentiserOrt = New clsOrt(Application, GUID_Ort_Identical, False)

                If oIdentiserOrt.Geometry Is Nothing Then Continue For

                ' The projection is applied to copies, so the source geometry, which is reused for
                ' every candidate of this place, is never handed to ProjectGeometry itself.
                oGeom = Application.NetObjects.GISFunctions.CopyGeometrie(oQuellOrt.Geometry)
                oGeom2 = Application.NetObjects.GISFunctions.CopyGeometrie(oIdentiserOrt.Geometry)

                ' 4326 is WGS 84 longitude/latitude, and 3035 is the metric ETRS89 Lambert
                ' equal-area grid for Europe, so Distance below is in metres. A failed projection
                ' drops only this candidate.
                If Application.NetObjects.Projection.ProjectGeometry(oGeom, 4326, 3035) = False Then Continue For
                If Application.NetObjects.Projection.ProjectGeometry(oGeom2, 4326, 3035) = False Then Continue For

                ' NetTopologySuite Distance is the shortest distance between the two geometries,
                ' and 0 when they touch or overlap.
                dEntfernung = oGeom.Distance(oGeom2)

                ' The limit is inclusive: 300.0 is kept and 300.1 is dropped.
                If dEntfernung > cNearMeter Then Continue For

                iNumBeobOrt = oQuellOrt.Count_Beobachtungen(0)

                oSpatialItem = New udtSpatialItem
                oSpatialItem.GUID_Ort = GUID_Ort
                oSpatialItem.GUID_Ort_Identical = GUID_Ort_Identical
                oSpatialItem.Ortsbezeichnung = oQuellOrt.Ortsbezeichnung
                oSpatialItem.Ortsbezeichnung_Identical = oIdentiserOrt.Ortsbezeichnung
                oSpatialItem.Pfad_Identical = oIdentiserOrt.Parents_Path

                oSpatialItem.Beobachtungen = iNumBeobOrt
                oSpatialItem.Beobachtungen_Identical = oIdentiserOrt.Count_Beobachtungen(0)

                ' Stored as a Double here. SetResult converts it with CInt, which rounds half to
                ' even, so 12.5 shows as 12 and 13.5 as 14.
                oSpatialItem.Entfernung = dEntfernung
                oSpatialItem.Geometrietyp = oQuellOrt.Geometrietyp
                oSpatialItem.Geometrietyp_Identical = oIdentiserOrt.Geometrietyp

                oSpatialResult.Add(oSpatialItem)

            Next

            If Not _Progress Is Nothing Then _Progress.PerformStep()
            System.Windows.Forms.Application.DoEvents()

        Next

        _Progress.CloseProgress()
        _Progress.Close()
        _Progress = Nothing

        If oSpatialResult.Count = 0 Then Return False

        SetResult(oSpatialResult, eSearchSpatialOrte.Near)

        Return True

    End Function
#End Region

    ''' <summary>
    ''' Gives both name columns their own ImageList with identical content. The order of Images.Add
    ''' matters, because QueryCellStyleInfo selects icons by index: 0 Folder_Yellow, 1 Shape_Line, 2
    ''' Shape_Polygon, 3 Shape_Point, 4 Shape_Unknown. Inserting an image before these shifts every
    ''' icon.
    ''' </summary>
    Private Sub SetImageLists()
        Dim iList As ImageList

        ' The Nothing check means a repeated call keeps the list already assigned to the column
        ' instead of building a new one.
        If GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList Is Nothing Then

            iList = New ImageList
            With iList
                .ColorDepth = ColorDepth.Depth32Bit
                ' The 19x16 size matches the eIcons19 resources loaded below.
                .ImageSize = New System.Drawing.Size(19, 16)
                .Images.Add("Folder_Yellow", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Yellow_19))
                .Images.Add("Shape_Line", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Line_Red_19))
                .Images.Add("Shape_Polygon", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Area_Red_19))
                .Images.Add("Shape_Point", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Point_Red_19))
                .Images.Add("Shape_Unknown", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Unknown_Red_19))
                .Images.Add("Folder_Green", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Green_19))
                .Images.Add("Folder_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Gray_19))
                .Images.Add("Shape_Line_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Line_Gray_19))
                .Images.Add("Shape_Polygon_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Area_Gray_19))
                .Images.Add("Shape_Point_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Point_Gray_19))
                .Images.Add("Shape_Unknown_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Unknown_Gray_19))
                .Images.Add("Data_Out", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Data_Out_19))
                .Images.Add("Certificate", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Table_Certificate_19))
            End With

            GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList = iList

        End If

        ' The same list again, this time for the found place's column.
        If GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung_Identical").Appearance.AnyRecordFieldCell.ImageList Is Nothing Then

            iList = New ImageList
            With iList
                .ColorDepth = ColorDepth.Depth32Bit
                .ImageSize = New System.Drawing.Size(19, 16)
                .Images.Add("Folder_Yellow", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Yellow_19))
                .Images.Add("Shape_Line", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Line_Red_19))
                .Images.Add("Shape_Polygon", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Area_Red_19))
                .Images.Add("Shape_Point", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Point_Red_19))
                .Images.Add("Shape_Unknown", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Unknown_Red_19))
                .Images.Add("Folder_Green", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Green_19))
                .Images.Add("Folder_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Folder_Gray_19))
                .Images.Add("Shape_Line_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Line_Gray_19))
                .Images.Add("Shape_Polygon_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Area_Gray_19))
                .Images.Add("Shape_Point_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Point_Gray_19))
                .Images.Add("Shape_Unknown_Gray", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Shape_Unknown_Gray_19))
                .Images.Add("Data_Out", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Data_Out_19))
                .Images.Add("Certificate", Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons19.Table_Certificate_19))
            End With

            GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung_Identical").Appearance.AnyRecordFieldCell.ImageList = iList

        End If

    End Sub

    ''' <summary>
    ''' Called from SetResult before the data source is set. The filter bar starts hidden, and the
    ''' colour and grid-line flags follow the application settings.
    ''' </summary>
    Private Sub SetGridOptions()
        With GridGroupingControl


            .FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
            .IsShowFilterBar = False

            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

        End With

    End Sub

    ''' <summary>
    ''' Converts the pair list into a fresh DataTable and binds it to the grid, replacing whatever
    ''' was shown before. Modus only picks captions, the heading and whether Entfernung is visible;
    ''' the rows have the same shape in every mode.
    ''' </summary>
    Public Sub SetResult(ByVal oResult As List(Of udtSpatialItem), ByVal Modus As eSearchSpatialOrte)
        Dim oTable As DataTable = New DataTable
        Dim oRow As DataRow
        Dim X As udtSpatialItem

        'Tabelle einrichten
        oTable.Columns.Add(New DataColumn("UseItem", System.Type.GetType("System.String")))
        ' GUID columns are kept as text and hidden below. The OK handler and CopyGUID_Ort still
        ' read them from the records.
        oTable.Columns.Add(New DataColumn("GUID_Ort", System.Type.GetType("System.String")))
        oTable.Columns.Add(New DataColumn("GUID_Ort_Identical", System.Type.GetType("System.String")))
        oTable.Columns.Add(New DataColumn("Ortsbezeichnung", System.Type.GetType("System.String")))
        oTable.Columns.Add(New DataColumn("Beobachtungen", System.Type.GetType("System.Int32")))
        oTable.Columns.Add(New DataColumn("Ortsbezeichnung_Identical", System.Type.GetType("System.String")))
        oTable.Columns.Add(New DataColumn("Beobachtungen_Identical", System.Type.GetType("System.Int32")))
        oTable.Columns.Add(New DataColumn("Pfad_Identical", System.Type.GetType("System.String")))

        ' Entfernung is an integer column, so the Double distance is converted on the way in.
        oTable.Columns.Add(New DataColumn("Entfernung", System.Type.GetType("System.Int32")))

        oTable.Columns.Add(New DataColumn("Geometrietyp", System.Type.GetType("System.Int32")))

        oTable.Columns.Add(New DataColumn("Geometrietyp_Identical", System.Type.GetType("System.Int32")))

        For Each X In oResult

            oRow = oTable.NewRow

            With oRow
                ' Every row starts with no action. Rows the user never marks are skipped on OK.
                .Item("UseItem") = ""
                .Item("GUID_Ort") = X.GUID_Ort
                .Item("GUID_Ort_Identical") = X.GUID_Ort_Identical
                .Item("Ortsbezeichnung") = X.Ortsbezeichnung
                .Item("Ortsbezeichnung_Identical") = X.Ortsbezeichnung_Identical


                .Item("Pfad_Identical") = X.Pfad_Identical

                .Item("Beobachtungen") = X.Beobachtungen
                .Item("Beobachtungen_Identical") = X.Beobachtungen_Identical
                .Item("Entfernung") = CInt(X.Entfernung)

                .Item("Geometrietyp") = X.Geometrietyp
                .Item("Geometrietyp_Identical") = X.Geometrietyp_Identical

            End With

            oTable.Rows.Add(oRow)

        Next

        SetGridOptions()

        With GridGroupingControl

            .IsReadOnly = True

            .BeginUpdate()

            ' RegistryType is the mode's enum number as text, so it differs per mode alongside the
            ' fixed RegistryName.
            .RegistryType = CStr(CInt(Modus))

            ' Hidden columns stay in the bound table. SetAktion, CopyGUID_Ort, the OK handler and
            ' QueryCellStyleInfo still read them.
            .ExcludeColumns.Add("GUID_Ort")
            .ExcludeColumns.Add("GUID_Ort_Identical")
            .ExcludeColumns.Add("Geometrietyp")
            .ExcludeColumns.Add("Geometrietyp_Identical")

            .ColumnCaptions_Set("UseItem", "Aktion")
            .ColumnCaptions_Set("Ortsbezeichnung", "Suchort")
            .ColumnCaptions_Set("Beobachtungen", "Beobachtungen Suchort")

            Select Case Modus
                Case eSearchSpatialOrte.Near
                    .ColumnCaptions_Set("Ortsbezeichnung_Identical", "naher Ort")
                    .ColumnCaptions_Set("Pfad_Identical", "Pfad naher Ort")
                    .ColumnCaptions_Set("Beobachtungen_Identical", "Beobachtungen naher Ort")
                    ' Near is the only mode that shows Entfernung; every other mode adds it to
                    ' ExcludeColumns.
                    .ExcludeColumns.Remove("Entfernung")
                    KryptonHeader.Values.Heading = "Räumlich nahe Orte"

                Case eSearchSpatialOrte.Intersects
                    .ColumnCaptions_Set("Ortsbezeichnung_Identical", "geschnittener Ort")
                    .ColumnCaptions_Set("Pfad_Identical", "Pfad geschnittener Ort")
                    .ColumnCaptions_Set("Beobachtungen_Identical", "Beobachtungen geschnittener Ort")
                    .ExcludeColumns.Add("Entfernung")
                    KryptonHeader.Values.Heading = "Räumlich geschnittene Orte"

                Case eSearchSpatialOrte.Identical
                    .ColumnCaptions_Set("Ortsbezeichnung_Identical", "identischer Ort")
                    .ColumnCaptions_Set("Pfad_Identical", "Pfad identischer Ort")
                    .ColumnCaptions_Set("Beobachtungen_Identical", "Beobachtungen identischer Ort")
                    .ExcludeColumns.Add("Entfernung")
                    KryptonHeader.Values.Heading = "Räumlich identische Orte"

                Case eSearchSpatialOrte.Contains
                    .ColumnCaptions_Set("Ortsbezeichnung_Identical", "enthaltener Ort")
                    .ColumnCaptions_Set("Pfad_Identical", "Pfad enthaltener Ort")
                    .ColumnCaptions_Set("Beobachtungen_Identical", "Beobachtungen enthaltener Ort")
                    .ExcludeColumns.Add("Entfernung")
                    KryptonHeader.Values.Heading = "Räumlich enthaltene Orte"

            End Select

            ' Binding happens inside BeginUpdate, so captions and exclusions are in place before
            ' the grid draws.
            .SetDataSource(oTable, False, True)

        End With

        ' Icons are attached after binding because SetImageLists looks up the bound columns by
        ' name. EndUpdate follows so that the first redraw already has them.
        SetImageLists()
        GridGroupingControl.EndUpdate(True)
        GridGroupingControl.Refresh()

    End Sub
#Region "OK/Cancel"
    ''' <summary>
    ''' Closing with Cancel discards every marked action. Marks live only in the grid, so nothing
    ''' has been written to the database yet.
    ''' </summary>
    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' OK-Button -> Löschen bzw. Verschieben
    ''' </summary>
    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        ' Runs the marked actions row by row, then reports the counts and closes with OK.
        Dim sMeldung As New StringBuilder

        Dim iNumRows As Integer = 0
        ' A pair found in both directions (A-B and B-A) must not act on a place already replaced.
        Dim Bearbeitet As New HashSet(Of String)

        ' Reset here because MoveOrt and DeleteOrt only ever add to these counters.
        _Num_Deleted = 0
        _Num_NoRights = 0

        ' The first pass only counts marked rows to size the progress bar. Five rows with two
        ' marked give a maximum of 2.
        For Each item As Record In GridGroupingControl.Table.Records

            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(item.GetData.Item("UseItem"), "").ToString.Trim = "" Then Continue For
            iNumRows += 1
        Next

        _Progress = New frmProgress(False)

        With _Progress
            .MinValue = 0
            .MaxValue = iNumRows
            .Value = 0

            .InfoText = "Ausgewählte Orte werden gelöscht... Bitte warten..."
            .AllowCancel = True
            ' Shown owned by this dialog, whereas the searches show their progress over the main
            ' window.
            .Show(Me)
        End With

        For Each item As Record In GridGroupingControl.Table.Records

            ' A confirmed cancel stops before the next row. Actions already carried out stay done.
            If _Progress.IsCancelClicked Then

                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                    _Progress.IsCancelClicked = False
                Else
                    If Not _Progress Is Nothing Then _Progress.CloseProgress()
                    Exit For
                End If
            End If

            If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(item.GetData.Item("UseItem"), "").ToString.Trim = "" Then Continue For

            ' Rows whose GUID cells do not hold a GUID are skipped and counted nowhere.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(CStr(item.GetData.Item("GUID_Ort"))) Then Continue For

            If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(CStr(item.GetData.Item("GUID_Ort_Identical"))) Then Continue For
            ' Contains checks the search place. Add registers the found place and returns False if
            ' it was already registered. For rows (A,B) then (B,A), the first adds B and runs,
            ' while the second sees B as the search place and is skipped. A later (C,B) also
            ' stops, because Add(B) fails.
            If Bearbeitet.Contains(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(item.GetData.Item("GUID_Ort")))) OrElse Not Bearbeitet.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(item.GetData.Item("GUID_Ort_Identical")))) Then Continue For

            ' Matching ignores case and surrounding spaces. An unrecognised value calls neither
            ' method but still steps the progress.
            Select Case NORNERIO.Standard.Components.clsGlobalFunctions.NZ(item.GetData.Item("UseItem"), "").ToString.Trim.ToLower

                Case "Verschieben".ToLower
                    ' Both calls take the found place first and the search place second: the found
                    ' place is either moved under the search place or deleted in its favour.
                    MoveOrt(CStr(item.GetData.Item("GUID_Ort_Identical")), CStr(item.GetData.Item("GUID_Ort")))

                Case "Löschen".ToLower
                    DeleteOrt(CStr(item.GetData.Item("GUID_Ort_Identical")), CStr(item.GetData.Item("GUID_Ort")))

            End Select

            If Not _Progress Is Nothing Then _Progress.PerformStep()
            System.Windows.Forms.Application.DoEvents()
        Next

        _Progress.CloseProgress()
        _Progress.Close()
        _Progress = Nothing

        ' _Num_Deleted covers moves and deletions together, so the text names both. Three
        ' deletions and one move give "Es wurden 4 Orte gelöscht oder verschoben."
        Select Case _Num_Deleted

            Case 0
                sMeldung.Append("Es wurden keine Orte gelöscht oder verschoben.")
            Case 1
                sMeldung.Append("Es wurde 1 Ort gelöscht oder verschoben.")

            Case Else
                sMeldung.Append("Es wurden " & _Num_Deleted & " Orte gelöscht oder verschoben.")

        End Select

        ' Refused places add a second paragraph. Places whose Store or Delete returned False
        ' appear in neither count.
        If _Num_NoRights > 0 Then
            sMeldung.Append(vbCrLf & vbCrLf)
            Select Case _Num_NoRights
                Case 1
                    sMeldung.Append("1 Ort konnte nicht gelöscht oder verschoben werden, da Sie keine Rechte dafür besitzen.")
                Case Else
                    sMeldung.Append(_Num_NoRights & " Orte konnten nicht gelöscht oder verschoben werden, da Sie keine Rechte dafür besitzen.")
            End Select
        End If

        Application.ShowMsgBox_Info(sMeldung.ToString)

        ' OK is returned whatever the counts were, including after a cancel.
        Me.DialogResult = DialogResult.OK

        Me.Close()

    End Sub
    ''' <summary>
    ''' Makes GUID_Ort_NewParent the parent of GUID_Ort_Move. The rights check needs the user GUID
    ''' of the place's geometry, looked up in tblGeometrie by GUID_Ort. A refusal is counted in
    ''' _Num_NoRights, and the place is not loaded.
    ''' </summary>
    Private Sub MoveOrt(ByVal GUID_Ort_Move As String, ByVal GUID_Ort_NewParent As String)
        Dim oOrtMove As clsOrt

        If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.CanEditOrt(Application, GUID_Ort_Move, Application.NetObjects.Functions.GetGUID_User("tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort_Move, Application.Database.OLEDBConnection, ",", True), Application), "") = False Then
            _Num_NoRights = _Num_NoRights + 1
            Exit Sub
        End If

        oOrtMove = New clsOrt(Application, GUID_Ort_Move, False)

        oOrtMove.GUID_Parent = GUID_Ort_NewParent

        ' Only a successful Store counts as done.
        If oOrtMove.Store Then _Num_Deleted = _Num_Deleted + 1

    End Sub

    ''' <summary>
    ''' Deletes GUID_Ort_Delete and hands GUID_Ort_Replace to clsOrt.Delete; the menu tooltip
    ''' describes this as replacing the place in the observation data. Two gates come first:
    ''' CanEditOrt with the geometry's user GUID, then the place's own CanDelete. Failing either
    ''' raises _Num_NoRights.
    ''' </summary>
    Private Sub DeleteOrt(ByVal GUID_Ort_Delete As String, ByVal GUID_Ort_Replace As String)
        Dim oOrtDelete As clsOrt

        If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.CanEditOrt(Application, GUID_Ort_Delete, Application.NetObjects.Functions.GetGUID_User("tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort_Delete, Application.Database.OLEDBConnection, ",", True), Application), "") = False Then
            _Num_NoRights = _Num_NoRights + 1
            Exit Sub
        End If

        oOrtDelete = New clsOrt(Application, GUID_Ort_Delete, False)

        With oOrtDelete
            If .CanDelete("") = False Then
                _Num_NoRights = _Num_NoRights + 1
            Else
                ' Only a True result from Delete increments _Num_Deleted.
                If oOrtDelete.Delete(GUID_Ort_Replace, False) Then
                    _Num_Deleted = _Num_Deleted + 1
                End If
            End If
        End With

    End Sub
#End Region
#Region "GridGroupingControl"
    ''' <summary>
    ''' Enables items by selection count each time the menu opens. The action items and GUID copy
    ''' need at least one selected row, and single-value copy needs exactly one. Items are found by
    ''' the CMNU names given in ContextMenu_Init.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening

        Select Case GridGroupingControl.Table.SelectedRecords.Count

            Case 0
                ' nur Text anpassen
                _ContextMenu.Items(CMNU_CopyGUID_Ort.ToString).Text = "GUID_Ort kopieren (gefundener Ort)"

            Case 1
                ' nur Text anpassen
                _ContextMenu.Items(CMNU_CopyGUID_Ort.ToString).Text = "GUID_Ort kopieren (gefundener Ort)"

            ' Only the caption changes, to say that several GUIDs will be copied as a
            ' comma-separated list.
            Case Else
                ' nur Text anpassen
                _ContextMenu.Items(CMNU_CopyGUID_Ort.ToString).Text = "GUID_Ort kopieren (gefundener Ort, Liste)"

        End Select

        _ContextMenu.Items(CMNU_CopyGUID_Ort.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0


        ' LastContextMenuValue holds one value, so copying is limited to a single selected row.
        _ContextMenu.Items(CMNU_CopyValue.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

        _ContextMenu.Items(CMNU_Aktion_Delete.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

        _ContextMenu.Items(CMNU_Aktion_Move.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

        _ContextMenu.Items(CMNU_Aktion_None.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0

    End Sub

    ''' <summary>
    ''' Draws a geometry-type icon in both name columns, read from the record's hidden Geometrietyp
    ''' columns. 0 maps to Shape_Unknown, 1 to Shape_Point, 3 to Shape_Line and 5 to Shape_Polygon.
    ''' Any other value, including an empty cell, maps to Folder_Yellow.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As System.Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim eRecord As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
        Dim iImageIndex As Integer = -1

        eRecord = e.TableCellIdentity.DisplayElement.ParentRecord

        ' Group headers, captions and other cells with no parent record or no column are left as
        ' they are.
        If eRecord Is Nothing Then Exit Sub
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub

        Select Case e.TableCellIdentity.TableCellType
            Case Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell, Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell
                ' Gezeichnet werden kann
            Case Else
                Exit Sub
        End Select

        ' Applies to every record field cell, not only the two name columns.
        e.Style.ReadOnly = False

        ' Column names are compared trimmed and in lower case.
        Select Case e.TableCellIdentity.Column.Name.Trim.ToLower

            Case "Ortsbezeichnung".ToLower

                Select Case eRecord.Item(GridGroupingControl.Column_DataBaseFieldName("Geometrietyp")).ToString
                    Case "0"
                        iImageIndex = 4 '"Shape_Unknown"
                    Case "1"
                        iImageIndex = 3 '"Shape_Point"
                    Case "3"
                        iImageIndex = 1 '"Shape_Line"
                    Case "5"
                        iImageIndex = 2 '"Shape_Polygon"
                    Case Else
                        iImageIndex = 0 '"Folder_Yellow"
                End Select

                ' The index points into the list SetImageLists attached to this column, so it
                ' depends on the order of Images.Add there.
                e.Style.ImageIndex = iImageIndex
                e.Style.WrapText = False

            Case "Ortsbezeichnung_Identical".ToLower

                Select Case eRecord.Item(GridGroupingControl.Column_DataBaseFieldName("Geometrietyp_Identical")).ToString
                    Case "0"
                        iImageIndex = 4 '"Shape_Unknown"
                    Case "1"
                        iImageIndex = 3 '"Shape_Point"
                    Case "3"
                        iImageIndex = 1 '"Shape_Line"
                    Case "5"
                        iImageIndex = 2 '"Shape_Polygon"
                    Case Else
                        iImageIndex = 0 '"Folder_Yellow"
                End Select

                e.Style.ImageIndex = iImageIndex
                e.Style.WrapText = False

        End Select

    End Sub
#End Region
End Class
