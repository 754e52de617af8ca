' Connects the control's context menus, map views, code-preview dialogs, life-history PDF and
' column chooser to the shared Beobachtungen collection and to the grid's current selection. Each
' menu Opening handler enables items from the selection count and from what Beobachtungen holds,
' and the click handlers route to the Show methods. Every map request goes through the private
' ShowInMap, which resets the Map form, draws the geometries and shows the form modally. The
' column choice and the splitter positions are saved to registry settings under cRegistryName, and
' the saved column list is read back each time the chooser opens. The _IsInit and _LoadInProgress
' flags stop splitter moves from being saved, and grid selection changes from being handled, while
' the control is still loading.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls

Namespace BirdBase
    Partial Public Class ctlBirdBase
        Inherits System.Windows.Forms.UserControl

#Region "Properties"

#Region "Menus"

        ''' <summary>
        ''' The menu handlers find items by this value converted to text, so each menu item's Name
        ''' must match the decimal string. If a value changes without the item being renamed,
        ''' Items() returns Nothing and setting Enabled throws.
        ''' </summary>
        Private Const cMenu_DataGrid_Wiederfund_New As Integer = 200001
        Private Const cMenu_DataGrid_Wiederfund_Edit As Integer = 200002
        Private Const cMenu_DataGrid_Wiederfund_Delete As Integer = 200003
        Private Const cMenu_DataGrid_Wiederfund_ShowInMap As Integer = 200004
        Private Const cMenu_DataGrid_Update_ZusatzData As Integer = 200006
        Private Const cMenu_DataGrid_Druck_ShowBriefdruck As Integer = 200007
        Private Const cMenu_DataGrid_Druck_SetGedruckt_True As Integer = 200008
        Private Const cMenu_DataGrid_ChangeRingnummer_Home As Integer = 200009
        Private Const cMenu_DataGrid_ChangeRingnummer_NotHome As Integer = 200010
        Private Const cMenu_DataGrid_ShowCode As Integer = 200015
        Private Const cMenu_DataGrid_Bearbeitungsstatus As Integer = 200016
        Private Const cMenu_DataGrid_Wiedervorlage As Integer = 200022
        Private Const cMenu_DataGrid_Copy As Integer = 200030

        ''' <summary>
        ''' These keys belong to the general header menu. _ContextMenu_Allgemein_Opening looks them
        ''' up by their string form, in the same way as the grid keys.
        ''' </summary>
        Private Const cMenu_Allgemein_Karte_ShowInMapBeringung As Integer = 300001
        Private Const cMenu_Allgemein_Karte_ShowInMapFlugstrecke As Integer = 300002
        Private Const cMenu_Art_ShowArtensteckbrief As Integer = 400002

        ''' <summary>
        ''' These keys belong to the alias grid menu. _ContextMenu_Alias_Opening enables or disables
        ''' them by the alias selection.
        ''' </summary>
        Private Const cMenu_Alias_EditData As Integer = 600001
        Private Const cMenu_Alias_SetAsRingnummer As Integer = 600002
#End Region

#Region "frmColumnSelector"
#End Region


        ''' <summary>
        ''' Builds a life-history PDF through BriefEditor and opens it in a non-modal viewer. The
        ''' PDF is anchored on the banding record when there is one, otherwise on the first
        ''' recovery. With neither, nothing is shown.
        ''' </summary>
        Public Sub ShowPDF_Lebensgeschichte()
            Dim mPDF As NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument
            Dim fv As NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF = Nothing

            ' The wait cursor is set and DoEvents is run so the cursor repaints before PDF
            ' generation blocks the UI thread.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            Windows.Forms.Application.DoEvents()

            ' This picks the record that anchors the PDF. For example, with no banding and two
            ' recoveries, the GUID of recovery index 0 is used.
            If Beobachtungen.HasBeringung = True Then
                BriefEditor.GUID_Daten = Beobachtungen.Beringung_GUID_Daten
            ElseIf Beobachtungen.Wiederfunde_Count > 0 Then
                BriefEditor.GUID_Daten = Beobachtungen.Wiederfund_GUID_Daten(0)
            Else
                ' The cursor has to be reset before this early exit, otherwise the control keeps
                ' the wait cursor with nothing running.
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            BriefEditor.InsertLebensgeschichte = True

            BriefEditor.InsertZusammenfassung = False
            BriefEditor.Beobachtungen = Beobachtungen
            BriefEditor.GUID_Beobachter = ""

            ' The document is produced from the BriefEditor settings made just above, so those
            ' assignments must come before this call.
            mPDF = BriefEditor.GetPDFDocument(clsEnums.eBrieftypen.KeinBrief)

            fv = New NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
            With fv
                .Text = _App.Version.AppTitle
                .Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.IMG_Brief)
                .ShowIcon = True
                ' The viewer is shown non-modally before the document is loaded, so this method
                ' returns while the viewer stays open and the cursor is reset right away.
                .Show()
                .LoadDocument(mPDF)
            End With

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Windows.Forms.Application.DoEvents()

        End Sub

        ''' <summary>
        ''' A single chooser form is reused across calls. That is why ClearTypes runs before the
        ''' column list is rebuilt, so columns from an earlier opening are dropped.
        ''' </summary>
        Public Sub ShowColumnSelector()
            If _ColSelection Is Nothing Then _ColSelection = New frmColumnSelection()


            _ColSelection.Application = _App

            Cursor = Cursors.WaitCursor
            Refresh()

            _ColSelection.ClearTypes()
            ' StdFields are joined with "|", for example "Ring" and " Datum " become "Ring|Datum".
            ' The result goes to the settings read as the standard column list. A field that trims
            ' to empty leaves the builder empty, so the next field also gets no separator.
            Dim str As New System.Text.StringBuilder
            For Each s As String In Beobachtungen.StdFields
                If str.ToString = "" Then
                    str.Append(s.ToString.Trim)
                Else
                    str.Append("|" & s.ToString.Trim)
                End If
            Next

            Dim fieldlist As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", str.ToString)

            ' The saved setting is in the same "|"-joined form that the Apply handler writes.
            Dim fields() As String = fieldlist.Split("|".ToCharArray)

            With _ColSelection
                .AddType("BirdBase", 1)
                Dim mExists As Boolean
                ' Every non-blank field in AllFields is listed, and it is checked when it appears
                ' in the saved list, ignoring case and surrounding spaces. For example, saved
                ' "Ring|Datum" checks the field "datum ". Blank names are skipped so no empty row
                ' appears.
                For Each FieldName As String In Beobachtungen.AllFields
                    If FieldName.Trim = "" Then
                        Continue For
                    Else
                        mExists = False
                        For Each item As String In fields
                            If item.ToLower.Trim = FieldName.ToLower.Trim Then
                                mExists = True
                                Exit For
                            End If
                        Next
                        .AddTypeColumn("BirdBase", Beobachtungen.ColumnCaption(FieldName.ToString.Trim), FieldName.ToString.Trim, mExists)
                    End If
                Next
            End With

            With _ColSelection
                .FillTypes()
                ' The type id 1 selected here must match the id given to AddType above.
                .SelectedType = 1
            End With

            Me.Cursor = Cursors.Default
            ' The chooser is modal. Applying the selection does not happen here but in
            ' _ColSelection_ApplyButtonClick, which can run while the dialog is open.
            _ColSelection.ShowDialog(Me)
            Me.Cursor = Cursors.Default

        End Sub

        ''' <summary>
        ''' Saves the checked columns as one "|"-joined setting and then refills the grid. The
        ''' current GUID_Daten is passed along so the refill can keep the same record.
        ''' </summary>
        Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
            Dim fields As New System.Collections.Generic.List(Of String)
            Dim str As New System.Text.StringBuilder
            fields = _ColSelection.CheckedItems(False)

            For Each s In fields
                If str.ToString = "" Then
                    str.Append(s.ToString.Trim)
                Else
                    str.Append("|" & s.ToString.Trim)
                End If
            Next
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", str.ToString)
            FillDataGrid(True, Me("GUID_Daten"))
        End Sub

        ''' <summary>
        ''' Shows the banding location. The method returns when there is no banding record or no
        ''' banding point. Only the first coordinate is turned into a new point, and because it is a
        ''' Point, ShowInMap marks it with SetFundpunkt.
        ''' </summary>
        Public Sub ShowInMap_Beringung()
            If Beobachtungen.HasBeringung = False Then Exit Sub
            If Beobachtungen.Beringung_Point Is Nothing Then Exit Sub
            Dim p As NetTopologySuite.Geometries.Geometry = _App.NetObjects.Factory.CreatePoint(Beobachtungen.Beringung_Point.Coordinates(0))
            ShowInMap(p, Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' Shows the flight route. It needs at least one recovery and a banding point. When
        ''' Flugstrecke returns a geometry, ShowInMap draws only that line. When it returns Nothing,
        ''' the banding point is marked instead.
        ''' </summary>
        Public Sub ShowInMap_Flugstrecke()
            Dim pa As NetTopologySuite.Geometries.Geometry = Nothing
            If Beobachtungen.Wiederfunde_Count = 0 Then Exit Sub


            If Beobachtungen.Beringung_Point Is Nothing Then Exit Sub
            pa = _App.NetObjects.Factory.CreatePoint(Beobachtungen.Beringung_Point.Coordinates(0))

            ShowInMap(pa, Nothing, Beobachtungen.Flugstrecke(Nothing, Nothing, False))
        End Sub

        ''' <summary>
        ''' Shows one record as a BeriHidd line in a read-only dialog. The format is chosen from the
        ''' find type and the version flag. For example, a recovery with UseVersion4 True uses
        ''' BeriHidd_4_Wiederfunde under the header "(Version 4)". Every find type other than
        ''' Wiederfund is treated as a banding.
        ''' </summary>
        Public Sub ShowCode_SDF(GUID_Daten As String, UseVersion4 As Boolean)
            Dim fInput As New NORNERIO.Standard.Components.Forms.frmInputExt

            Dim Data As String
            Dim Header As String = ""
            Dim b As clsBirdBaseBeobachtung = Beobachtungen.GetBeobachtung(GUID_Daten)
            ' An unknown GUID gives Nothing, and the method returns without showing a dialog.
            If b Is Nothing Then Exit Sub
            If b.ID_FundTyp = clsEnums.eFundTyp.Wiederfund Then
                If UseVersion4 = True Then
                    Header = "BeriHidd-Code (Version 4)"
                    Data = Converter.BeobachtungToLine(b, NORNERIO.MultiBaseCS.Interfaces.clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde, False)
                Else
                    Header = "BeriHidd-Code"
                    Data = Converter.BeobachtungToLine(b, NORNERIO.MultiBaseCS.Interfaces.clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde, False)
                End If
            Else
                If UseVersion4 = True Then
                    Header = "BeriHidd-Code (Version 4)"
                    Data = Converter.BeobachtungToLine(b, NORNERIO.MultiBaseCS.Interfaces.clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen, False)
                Else
                    Header = "BeriHidd-Code"
                    Data = Converter.BeobachtungToLine(b, NORNERIO.MultiBaseCS.Interfaces.clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen, False)
                End If
            End If


            With fInput
                .Text = _App.Version.AppTitle
                .HeaderText = Header
                .Height = 250
                .Width = 500
                .IsMultiLine = True
                .IsReadOnly = True
                .IsShowCaption = False
                .IsShowHeader = True
                .IsSelectOnShow = False
                .Value = Data
            End With
            fInput.ShowDialog(Me)
            ' Forms shown with ShowDialog are not disposed when they close, so Dispose is called
            ' explicitly here.
            fInput.Dispose()
        End Sub

        ''' <summary>
        ''' Unlike ShowCode_SDF, the format here does not depend on the find type. Every record is
        ''' converted with EURING_2000_Plus.
        ''' </summary>
        Public Sub ShowCode_Euring(GUID_Daten As String)
            Dim fInput As New NORNERIO.Standard.Components.Forms.frmInputExt

            Dim b As clsBirdBaseBeobachtung = Beobachtungen.GetBeobachtung(GUID_Daten)
            If b Is Nothing Then Exit Sub
            Dim Data = Converter.BeobachtungToLine(b, NORNERIO.MultiBaseCS.Interfaces.clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus, True)

            With fInput
                .Text = _App.Version.AppTitle
                .HeaderText = "Euring 2000+-Code"
                .Height = 250
                .Width = 500
                .IsMultiLine = True
                .IsReadOnly = True
                .IsShowCaption = False
                .IsShowHeader = True
                .IsSelectOnShow = False
                .Value = Data
            End With
            fInput.ShowDialog(Me)
            fInput.Dispose()
        End Sub

        ''' <summary>
        ''' Searches the recoveries with GUID_Equal and shows the matching recovery point. Each
        ''' match opens the modal map, so duplicate GUIDs would open it once per match. A GUID that
        ''' is not found shows nothing.
        ''' </summary>
        Public Sub ShowInMap_Wiederfund(GUID_Daten As String)
            If Beobachtungen.Wiederfunde_Count = 0 Then Exit Sub

            For i = 0 To Beobachtungen.Wiederfunde_Count - 1
                If Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Daten, Beobachtungen.Wiederfund_GUID_Daten(i)) = True Then

                    Dim pb As NetTopologySuite.Geometries.Geometry = _App.NetObjects.Factory.CreatePoint(Beobachtungen.Wiederfund_Point(i))
                    ShowInMap(Nothing, pb, Nothing)
                End If
            Next

        End Sub

        ''' <summary>
        ''' The single place where map geometries are drawn. It returns before touching the cursor
        ''' when all three arguments are Nothing.
        ''' </summary>
        Private Sub ShowInMap(Optional ByVal PointBeringung As NetTopologySuite.Geometries.Geometry = Nothing, Optional ByVal PointWiederfund As NetTopologySuite.Geometries.Geometry = Nothing, Optional ByVal Flugstrecke As NetTopologySuite.Geometries.Geometry = Nothing)
            If PointBeringung Is Nothing And PointWiederfund Is Nothing And Flugstrecke Is Nothing Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True

            ' The map is reset to read-only find-point mode and earlier geometries are cleared, so
            ' nothing from a previous call is still drawn.
            With Map
                .AllowEdit = False
                .MapControlModus = clsMap.eMapControlModus.Fundpunktanzeige
                .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
                .ClearGeometries(clsMap.eGeometrieTypes.Points)
                ' set aside: clsMap.eGeometrieTypes has no Wiederfund: .ClearGeometries(clsMap.eGeometrieTypes.Wiederfund)
                .ClearGeometries(clsMap.eGeometrieTypes.Lines)
            End With

            ' If a route is given, only the route is drawn, in blue with width 2, and the points
            ' are ignored. If both points are given, they are added as geometries, red for banding
            ' and blue for recovery, even when they are Points. None of the callers here pass
            ' both.
            If Flugstrecke Is Nothing = True Then
                If PointBeringung Is Nothing = False And PointWiederfund Is Nothing = False Then
                    Map.AddGeometrie(PointBeringung, 4326, Color.Red, Color.Black, 4, 50, True)
                    Map.AddGeometrie(PointWiederfund, 4326, Color.Blue, Color.Black, 4, 50, True)
                Else
                    ' In this branch at most one point is set. A Point is placed with
                    ' SetFundpunkt, and any other geometry is added in colour (red for banding,
                    ' green for recovery).
                    If PointBeringung Is Nothing = False Then
                        If TypeOf (PointBeringung) Is NetTopologySuite.Geometries.Point Then
                            Dim pk As NetTopologySuite.Geometries.Point = PointBeringung
                            Map.SetFundpunkt(pk.X, pk.Y, 4326)
                        Else
                            Map.AddGeometrie(PointBeringung, 4326, Color.Red, Color.Black, 4, 50, True)
                        End If
                    End If
                    If PointWiederfund Is Nothing = False Then
                        If TypeOf (PointWiederfund) Is NetTopologySuite.Geometries.Point Then
                            Dim pk As NetTopologySuite.Geometries.Point = PointWiederfund
                            Map.SetFundpunkt(pk.X, pk.Y, 4326)
                        Else
                            Map.AddGeometrie(PointWiederfund, 4326, Color.Green, Color.Black, 4, 50, True)
                        End If
                    End If
                End If
            Else
                Map.AddGeometrie(Flugstrecke, 4326, Color.Blue, Color.Blue, 2, 50, True)
            End If
            ' The map opens modally over the main window, so the cursor is only restored after the
            ' map closes. All coordinates are drawn with code 4326.
            Map.ShowDialog(_App.System.MainWindow)
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
        End Sub

        Private Sub _ContextMenu_Allgemein_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Allgemein.Opening
            ' These conditions mirror the guards in ShowInMap_Beringung and ShowInMap_Flugstrecke.
            ' The route item also needs a route length above 0.
            _ContextMenu_Allgemein.Items(cMenu_Allgemein_Karte_ShowInMapBeringung.ToString).Enabled = Beobachtungen.Beringung_Point Is Nothing = False
            _ContextMenu_Allgemein.Items(cMenu_Allgemein_Karte_ShowInMapFlugstrecke.ToString).Enabled = Beobachtungen.Flugstrecke_Laenge > 0 AndAlso Beobachtungen.Beringung_Point Is Nothing = False

        End Sub

        Private Sub _ContextMenu_Art_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Art.Opening
            _ContextMenu_Art.Items(cMenu_Art_ShowArtensteckbrief.ToString).Enabled = False
            ' The species profile item starts disabled and is enabled only when the banding record
            ' has a species id above 0.
            If Beobachtungen.Beringung.ID_Art > 0 Then _ContextMenu_Art.Items(cMenu_Art_ShowArtensteckbrief.ToString).Enabled = True
        End Sub

        Private Sub _ContextMenu_Alias_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Alias.Opening
            ' Editing needs exactly one selected alias. With zero or several selected, both alias
            ' items are disabled.
            If GridGroupingControlAlias.Table.SelectedRecords.Count = 1 Then
                _ContextMenu_Alias.Items(cMenu_Alias_EditData.ToString).Enabled = True

                ' A null alias type counts as 0. Only axillary indications can become the ring
                ' number.
                ' set aside: eAliasTyp has no AxillarIndications: If Standard.Components.clsGlobalFunctions.NZ(GridGroupingControlAlias.Table.SelectedRecords(0).Record.GetData.Item("ID_AliasTyp"), 0) = clsEnums.eAliasTyp.AxillarIndications Then
                    ' set aside: (branch of the If above) _ContextMenu_Alias.Items(cMenu_Alias_SetAsRingnummer.ToString).Enabled = True
                ' set aside: (Else of the If above) Else
                    _ContextMenu_Alias.Items(cMenu_Alias_SetAsRingnummer.ToString).Enabled = False
                ' set aside: (End If of the If above) End If
            Else
                _ContextMenu_Alias.Items(cMenu_Alias_EditData.ToString).Enabled = False
                _ContextMenu_Alias.Items(cMenu_Alias_SetAsRingnummer.ToString).Enabled = False
            End If
        End Sub

        ''' <summary>
        ''' Sets which grid menu items are enabled each time the menu opens, based on the ring
        ''' number and the selection count.
        ''' </summary>
        Private Sub _ContextMenu_DataGridView_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_DataGridView.Opening

            ' A blank ring number text means there is no ring yet, so adding a recovery and
            ' updating extra data are disabled.
            If Beobachtungen.RingnummerText(False, False, "").Trim <> "" Then
                _ContextMenu_DataGridView.Items(cMenu_DataGrid_Update_ZusatzData.ToString).Enabled = True
                _ContextMenu_DataGridView.Items(cMenu_DataGrid_Wiederfund_New.ToString).Enabled = True
            Else
                _ContextMenu_DataGridView.Items(cMenu_DataGrid_Update_ZusatzData.ToString).Enabled = False
                _ContextMenu_DataGridView.Items(cMenu_DataGrid_Wiederfund_New.ToString).Enabled = False
            End If
            ' Items that act on one record need exactly one selected row. Copy, edit, map, code,
            ' letter and the ring-number changes follow this rule. Delete, processing status,
            ' Wiedervorlage and mark-as-printed accept any count above 0.
            _ContextMenu_DataGridView.Items(cMenu_DataGrid_Copy.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            _ContextMenu_DataGridView.Items(cMenu_DataGrid_Wiederfund_Delete.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            _ContextMenu_DataGridView.Items(cMenu_DataGrid_Wiederfund_Edit.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            _ContextMenu_DataGridView.Items(cMenu_DataGrid_Wiederfund_ShowInMap.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

            _ContextMenu_DataGridView.Items(cMenu_DataGrid_ShowCode.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

            _ContextMenu_DataGridView.Items(cMenu_DataGrid_Bearbeitungsstatus.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            _ContextMenu_DataGridView.Items(cMenu_DataGrid_Wiedervorlage.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            _ContextMenu_DataGridView.Items(cMenu_DataGrid_Druck_SetGedruckt_True.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count > 0
            _ContextMenu_DataGridView.Items(cMenu_DataGrid_Druck_ShowBriefdruck.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            _ContextMenu_DataGridView.Items(cMenu_DataGrid_ChangeRingnummer_Home.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            _ContextMenu_DataGridView.Items(cMenu_DataGrid_ChangeRingnummer_NotHome.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

        End Sub

        Private Sub cmdMenuAllgemein_Click(sender As Object, e As EventArgs) Handles cmdMenuAllgemein.Click
            ' The anchor is 5 px in from the header's right edge and 24 px below its top. It is
            ' turned into screen coordinates because Show takes a screen point. BelowLeft opens
            ' the menu leftwards from there.
            Dim mPoint As Point = New Point(Header_Allgemein.Left + Header_Allgemein.Width - 5, Header_Allgemein.Top + 24)
            mPoint = Header_Allgemein.PointToScreen(mPoint)
            _ContextMenu_Allgemein.Show(mPoint, ToolStripDropDownDirection.BelowLeft)
        End Sub

        Private Sub cmdMenuArt_Click(sender As Object, e As EventArgs) Handles cmdMenuArt.Click
            Dim mPoint As Point = New Point(Header_Art.Left + Header_Art.Width - 5, Header_Art.Top + 24)
            mPoint = Header_Art.PointToScreen(mPoint)
            _ContextMenu_Art.Show(mPoint, ToolStripDropDownDirection.BelowLeft)
        End Sub

        ''' <summary>
        ''' A species change can change which buttons apply, so the buttons are re-evaluated.
        ''' </summary>
        Private Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
            RefreshButtons()
        End Sub

        ''' <summary>
        ''' Grid header requests go to the same chooser that the toolbar button opens.
        ''' </summary>
        Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
            ShowColumnSelector()
        End Sub

        Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn
            RemoveColumn(ColumnName)
        End Sub


        ''' <summary>
        ''' Reloads the grid and passes the current GUID_Daten, as the column Apply handler does.
        ''' </summary>
        Private Sub cmdReloadList_Click(sender As Object, e As EventArgs) Handles cmdReloadList.Click
            FillDataGrid(True, Me("GUID_Daten"))
        End Sub

        Private Sub cmdDatenpflege_Click(sender As Object, e As EventArgs)
            UpdateZusatzData()
        End Sub

        Private Sub cmdColumnSelector_Click(sender As Object, e As EventArgs) Handles cmdColumnSelector.Click
            ShowColumnSelector()
        End Sub

        ''' <summary>
        ''' Moves during initialisation or loading are ignored, so restoring the layout does not
        ''' overwrite the saved value. The saved value is the size beyond the splitter. For example,
        ''' width 1000 and distance 700 store 300.
        ''' </summary>
        Private Sub SplitterMain_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterMain.SplitterMoved
            If _IsInit = False Then Exit Sub
            If _LoadInProgress = True Then Exit Sub

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterMain", SplitterMain.Width - SplitterMain.SplitterDistance)

        End Sub

        Private Sub SplitterEingabeLeft_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterEingabeLeft.SplitterMoved
            If _IsInit = False Then Exit Sub
            If _LoadInProgress = True Then Exit Sub
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterEingabeLeft", SplitterEingabeLeft.Width - SplitterEingabeLeft.SplitterDistance)

        End Sub

        Private Sub SplitterEingabeRight_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterEingabeRight.SplitterMoved
            If _IsInit = False Then Exit Sub
            If _LoadInProgress = True Then Exit Sub

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterEingabeRight", SplitterEingabeRight.Width - SplitterEingabeRight.SplitterDistance)

        End Sub

        Private Sub SplitterDaten_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitterDaten.SplitterMoved
            If _IsInit = False Then Exit Sub
            If _LoadInProgress = True Then Exit Sub
            ' Unlike the other splitters, this one saves SplitterDistance itself, which is the
            ' size of the first panel.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDaten", SplitterDaten.SplitterDistance)
        End Sub

        ''' <summary>
        ''' The new recovery gets the species of the first observation. The meaning of the second
        ''' argument, 0, is left to Wiederfund_Add.
        ''' </summary>
        Private Sub cmdAddWiederfund_Click(sender As Object, e As EventArgs) Handles cmdAddWiederfund.Click
            Wiederfund_Add(Beobachtungen.First_ID_Art, 0)
        End Sub

        ''' <summary>
        ''' Selection events during loading are ignored. The details are refreshed before
        ''' SelectionChanged is raised, so subscribers see the details for the new selection.
        ''' </summary>
        Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
            If _LoadInProgress = True Then Exit Sub
            RefreshDetails()
            RaiseEvent SelectionChanged()
        End Sub

#End Region



    End Class
End Namespace
