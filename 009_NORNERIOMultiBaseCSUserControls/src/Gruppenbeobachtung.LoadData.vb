' Edits one group observation and the list of observations that belong to it.
' _BeobachtungGroupBasis holds the record that backs the form, and _Beobachtungen supplies the
' grid with the rows that share its GUID_Group. LoadData changes which group is shown: unless told
' to cancel, it first saves pending edits through StoreData, then points the base record at the
' group's first observation or at a new group, and finally refreshes the list, the fields, the
' design and the colours, in that order. Deleting, detaching, copying and the coordinate, column
' and date dialogs all work on that shared state and then refresh the list.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit
Imports System.Drawing
Imports NORNERIO.Standard.Components.Forms
Imports System.Text

Partial Public Class Gruppenbeobachtung
    Inherits UserControl

    ''' <summary>
    ''' Opens the coordinate assistant with the find point's WGS84 coordinates and a grid square
    ''' whose depth follows the current tolerance. A tolerance text that is not numeric is treated
    ''' as 0. On OK, a coordinate result sets the point as Ungenau with RasterOp 5. A grid result
    ''' takes its tolerance and RasterOp from the length of the chosen square.
    ''' </summary>
    Public Sub ShowRasterAssistent()

        Dim newfrmRaster As New DevEx.frmKoordinaten
        Dim auswahl_raster As Integer = 0
        Dim GLToleranz As clsEnums.eToleranz
        Dim RasterOp As Integer

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        With newfrmRaster

            .Application = _App
            .xWGS84 = _Fundpunkt.X
            .yWGS84 = _Fundpunkt.Y

            ' The current tolerance sets how deep the grid square passed to the assistant is.
            ' ungenau and Raster (MTB) pass no square, and each finer level passes a deeper
            ' TK25 depth from 1 to 5.
            Select Case If(NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtToleranz.Value.Trim), CInt(txtToleranz.Value.Trim), 0)

                Case clsEnums.eToleranz.ungenau, clsEnums.eToleranz.Raster_MTB
                    .Raster = ""

                Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau, clsEnums.eToleranz.Raster_Quadrant
                    .Raster = _Fundpunkt.TK25RasterValue(1)

                Case clsEnums.eToleranz.Raster_4tel_Quadrant
                    .Raster = _Fundpunkt.TK25RasterValue(2)

                Case clsEnums.eToleranz.Raster_16tel_Quadrant
                    .Raster = _Fundpunkt.TK25RasterValue(3)

                Case clsEnums.eToleranz.genau_500_bis_1000_m
                    .Raster = _Fundpunkt.TK25RasterValue(4)

                Case Else
                    .Raster = _Fundpunkt.TK25RasterValue(5)

            End Select

            If .ShowDialog = DialogResult.OK Then

                Select Case .Result
                    Case DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Koordinaten, DevEx.frmKoordinaten.Result_frmAssiKoordinaten.GeoGrKoordinaten
                        ' The assistant's coordinates are taken as they are, and any grid square
                        ' is ignored for these two result kinds.
                        Set_Fundpunkt(.xWGS84, .yWGS84, clsEnums.eToleranz.Ungenau, 5)

                    Case DevEx.frmKoordinaten.Result_frmAssiKoordinaten.Raster

                        ' The chosen grid square's length gives its depth: one to five
                        ' characters map to the tolerance levels below and more than five to
                        ' genau (bis 100m). A square of "12" gives Raster (4tel Quadrant) with RasterOp 2.
                        auswahl_raster = .Raster.Length

                        ' A lone "0" means no grid square, so it counts as depth 0, the same
                        ' as an empty string, and gives Raster (MTB).
                        If auswahl_raster = 1 And .Raster.Trim = "0" Then
                            auswahl_raster = 0
                        End If

                        Select Case auswahl_raster

                            Case 0
                                GLToleranz = clsEnums.eToleranz.Raster_MTB
                            Case 1
                                GLToleranz = clsEnums.eToleranz.Raster_Quadrant
                            Case 2
                                GLToleranz = clsEnums.eToleranz.Raster_4tel_Quadrant
                            Case 3
                                GLToleranz = clsEnums.eToleranz.Raster_16tel_Quadrant
                            Case 4
                                GLToleranz = clsEnums.eToleranz.genau_500_bis_1000_m
                            Case 5
                                GLToleranz = clsEnums.eToleranz.genau_100_bis_500_m
                            Case Else
                                GLToleranz = clsEnums.eToleranz.genau_bis_100_m
                        End Select


                        ' RasterOp is the raw depth and is not capped. A 7-character square gives
                        ' genau_bis_100_m with RasterOp 7.
                        RasterOp = auswahl_raster

                        Set_Fundpunkt(.xWGS84, .yWGS84, GLToleranz, RasterOp)

                End Select

            End If

        End With

        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        newfrmRaster.Dispose()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Saves pending edits before an edit starts. On failure it shows StoreData's message and
    ''' returns False, so the caller can stop the edit.
    ''' </summary>
    Private Function StoreBeforeEdit() As Boolean

        Dim ErrMsg As String = ""

        If Not StoreData(False, ErrMsg) Then
            MessageBox.Show(ErrMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Fills the column chooser with every non-blank field. A field is checked when its name
    ''' appears in the column list saved under "Columns". The chooser form is created once and
    ''' reused, and ClearTypes removes the entries from earlier calls before they are added again.
    ''' </summary>
    Public Sub ShowColumnSelector()

        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
        End If

        _ColSelection.ClearTypes()

        If _Beobachtungen Is Nothing Then
            _Beobachtungen = New clsBeobachtungen(_App)
            _Beobachtungen.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenGruppenbeobachtung
        End If

        Dim SQLStdColNames As New StringBuilder

        For Each itm As String In _Beobachtungen.StdFields
            ' The pipe goes between entries only, so fields "Art" and "Datum" give "ART|DATUM".
            ' Because the test looks at the builder's content, a blank first field leaves the
            ' builder empty, and the next field is then added with no leading pipe.
            If SQLStdColNames.ToString = "" Then
                SQLStdColNames.Append(itm.ToString.Trim.ToUpper)
            Else
                SQLStdColNames.Append("|" & itm.ToString.Trim.ToUpper)
            End If
        Next

        ' The joined standard list is passed as the last argument along with the "Columns" key, as
        ' the value to use when nothing is saved.
        Dim SQLColNames As String = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", SQLStdColNames.ToString)
        Dim arrColNames() As String = SQLColNames.Split("|"c)

        With _ColSelection

            .AddType("Gruppenbeobachtung", Nothing)

            For Each itm As String In _Beobachtungen.AllFields

                If itm.Trim = "" Then
                    Continue For
                End If

                Dim Selected As Boolean = False

                ' The comparison trims and ignores case, so " art" in the saved list checks the
                ' field "Art".
                For Each itmC In arrColNames
                    If itmC.ToUpper.Trim = itm.ToUpper.Trim Then
                        Selected = True
                        Exit For
                    End If
                Next

                ' The key is the trimmed, upper-cased field name, the same form used in the saved
                ' list. The visible text comes from GetFieldCaption.
                .AddTypeColumn("Gruppenbeobachtung", _Beobachtungen.GetFieldCaption(itm.Trim), itm.Trim.ToUpper, Selected)

            Next

        End With

        With _ColSelection
            .FillTypes()
            .SelectedType = "Gruppenbeobachtung"
        End With

        Me.Cursor = Cursors.Default

        _ColSelection.ShowDialog()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Collects the GUID_Daten of every selected grid record, normalised by FormatGUID_Std, and
    ''' passes them to DeleteBeobachtung. That method checks CanEditGroup again and asks for
    ''' confirmation.
    ''' </summary>
    Public Sub DeleteSelectedBeobachtungen()

        If Not CanEditGroup() Then
            Exit Sub
        End If

        Dim GUIDs_Daten As New List(Of String)

        If GridGroupingControl.Table.SelectedRecords.Count = 0 Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        For i As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
            ' Column_DataBaseFieldName turns the logical name "GUID_Daten" into the grid's column
            ' name before the record value is read.
            Dim GUID As String = GridGroupingControl.Table.SelectedRecords(i).Record(GridGroupingControl.Column_DataBaseFieldName("GUID_Daten")).ToString

            GUIDs_Daten.Add(BaseClasses.clsGlobalFunctions.FormatGUID_Std(GUID))
        Next

        Me.Cursor = Cursors.Default

        If GUIDs_Daten.Count = 0 Then
            Exit Sub
        End If

        DeleteBeobachtung(GUIDs_Daten)

    End Sub

    ''' <summary>
    ''' Deletes by setting Flag_Trash and storing each record; no row is removed here. The
    ''' confirmation text is singular for one GUID and plural otherwise. A single clsBeobachtung
    ''' instance is built for the first GUID and re-pointed through GUID_Daten for each later one.
    ''' The list is reloaded from the dataset once, at the end.
    ''' </summary>
    Private Sub DeleteBeobachtung(GUIDs_Daten As List(Of String))

        If GUIDs_Daten.Count = 0 Then
            Exit Sub
        End If

        If Not CanEditGroup() Then
            Exit Sub
        End If

        Select Case GUIDs_Daten.Count
            Case 1
                If Not MessageBox.Show("Möchten Sie diese Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Exit Sub
                End If

            Case Else
                If Not MessageBox.Show("Möchten Sie diese Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Exit Sub
                End If

        End Select

        Dim Beobachtung As clsBeobachtung = Nothing

        For Each itm In GUIDs_Daten

            If Beobachtung Is Nothing Then
                Beobachtung = New clsBeobachtung(_App, itm)
            Else
                Beobachtung.GUID_Daten = itm
            End If

            With _App.User

                ' Delete rights are checked against the owner (GUID_User) of the record now
                ' loaded. A record the user may not delete is skipped without a message, and the
                ' loop goes on.
                If Not .HasRights(clsEnums.eUserRights.eDelete, Beobachtung.GUID_User, "", "") Then
                    Continue For
                End If

            End With

            Beobachtung.Flag_Trash = True
            Beobachtung.Store(True)

        Next

        RefreshList(True)

    End Sub

    ''' <summary>
    ''' Detaches observations from the group after confirming, reusing one clsBeobachtung the same
    ''' way DeleteBeobachtung does.
    ''' </summary>
    Private Sub ResolveFromGroup(GUIDs_Daten As List(Of String))

        If GUIDs_Daten.Count = 0 Then
            Exit Sub
        End If

        If Not CanEditGroup() Then
            Exit Sub
        End If

        Select Case GUIDs_Daten.Count
            Case 1
                If Not MessageBox.Show("Möchten Sie diese Beobachtung wirklich von der Gruppe lösen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Exit Sub
                End If

            Case Else
                If Not MessageBox.Show("Möchten Sie diese Beobachtungen wirklich von der Gruppe lösen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Exit Sub
                End If

        End Select

        Dim Beobachtung As clsBeobachtung = Nothing

        For Each itm In GUIDs_Daten

            If Beobachtung Is Nothing Then
                Beobachtung = New clsBeobachtung(_App, itm)
            Else
                Beobachtung.GUID_Daten = itm
            End If

            ' An empty GUID_Group takes the record out of the group. RefreshList filters by the
            ' current group, so detached rows drop out of the grid after the reload.
            Beobachtung.GUID_Group = ""
            Beobachtung.Store(True)

        Next

        RefreshList(True)

    End Sub

    ''' <summary>
    ''' Opens the date picker just below the date field's input area. The screen point of txtDatum's
    ''' location is moved right by LabelWidth - 4 and down by Height + 42.
    ''' </summary>
    Private Sub ShowDatePicker()

        Dim f As New frmDatePicker

        Dim p As Point = Me.PointToScreen(txtDatum.Location)

        p.Offset(txtDatum.LabelWidth - 4, txtDatum.Height + 42)

        With f

            .Location = p

            ' The picker starts on the current date only when the field holds a value that IsDate
            ' accepts.
            If IsDate(txtDatum.Value) Then
                .Datum = txtDatum.Value
            End If

            If .ShowDialog(Me) = DialogResult.OK Then
                txtDatum.Value = f.Datum.ToString("dd.MM.yyyy")
                ' The month field gets the month without a leading zero, a slash and the
                ' four-digit year. This keeps it in step with the chosen date.
                txtMonat.Value = f.Datum.Month & "/" & f.Datum.Year

            End If

        End With

        f.Dispose()

    End Sub

    ''' <summary>
    ''' Forces a reload of the current group and reloads the combos and the dataset; it never
    ''' creates a group. With CancelSave set, pending edits are thrown away rather than saved.
    ''' Nothing happens when no group is loaded or its GUID is blank.
    ''' </summary>
    Public Sub ReloadData(Optional CancelSave As Boolean = False)

        If _BeobachtungGroupBasis Is Nothing Then
            Exit Sub
        End If

        If _BeobachtungGroupBasis.GUID_Group.Trim = "" Then
            Exit Sub
        End If

        LoadData(_BeobachtungGroupBasis.GUID_Group, True, CancelSave, True, True, False)

    End Sub

    ''' <summary>
    ''' Switches the form to GUID_Group. A blank GUID with CreateNewGroup set starts a new group,
    ''' and a blank GUID without it clears the form. If the same group is already loaded and Force
    ''' is not set, nothing is reloaded. If saving the current edits fails, the message is shown and
    ''' the old group stays loaded.
    ''' </summary>
    Private Sub LoadData(ByVal GUID_Group As String, Optional Force As Boolean = False, Optional CancelSave As Boolean = False, Optional ReloadCombos As Boolean = False, Optional ReloadDataset As Boolean = False, Optional CreateNewGroup As Boolean = False)

        Dim ErrMsg As String = ""

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.Default

        ' The start time is used only for the load time shown in the header of development builds.
        Dim tNow As Date = Now

        If _BeobachtungGroupBasis IsNot Nothing Then

            ' GUID_Equal compares the two group GUIDs. Force is what lets ReloadData and
            ' Group_Store reload the group that is already shown.
            If BaseClasses.clsGlobalFunctions.GUID_Equal(_BeobachtungGroupBasis.GUID_Group, GUID_Group) And Not Force Then
                Me.UseWaitCursor = False
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If Not CancelSave Then
                If Not StoreData(False, ErrMsg) Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    MessageBox.Show(ErrMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

        End If

        CloseCombos()

        ' With the base record set to Nothing, the list is refreshed with a blank GUID_Group, and
        ' the header text is left unchanged.
        If GUID_Group.Trim = "" And Not CreateNewGroup Then

            _BeobachtungGroupBasis = Nothing

            ClearForm()
            RefreshDesign()
            RefreshEnabled()
            RefreshBackColors()

            RefreshList(ReloadDataset)

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

        Else

            ' A new group keeps any existing base object but clears its GUID_Daten, so the record
            ' is treated as unsaved and receives the defaults below. It then gets a freshly
            ' generated group GUID and the preserved field values from the registry.
            If GUID_Group.Trim = "" Then

                If _BeobachtungGroupBasis Is Nothing Then
                    _BeobachtungGroupBasis = New clsBeobachtung(_App, "")
                Else
                    ' The outgoing group's GUID is kept in _GUID_Group_Prev before the base record
                    ' is re-pointed.
                    _GUID_Group_Prev = _BeobachtungGroupBasis.GUID_Group
                    _BeobachtungGroupBasis.GUID_Daten = ""
                End If

                _BeobachtungGroupBasis.GUID_Group = System.Guid.NewGuid.ToString

                LoadPreserveDataFromRegistry()

            Else

                ' An existing group is loaded through its first observation, which backs the
                ' form's group-wide fields.
                Dim GUID_Daten_First As String = Functions.GetFirstGUID_Daten_From_GUID_Group(_App, GUID_Group)

                If _BeobachtungGroupBasis Is Nothing Then
                    _BeobachtungGroupBasis = New clsBeobachtung(_App, GUID_Daten_First)
                Else
                    _GUID_Group_Prev = _BeobachtungGroupBasis.GUID_Group
                    _BeobachtungGroupBasis.GUID_Daten = GUID_Daten_First
                End If

            End If

            ' A base record without GUID_Daten, such as a newly created group, is given the
            ' configured defaults.
            If _BeobachtungGroupBasis.GUID_Daten.Trim = "" Then

                With _App.Database
                    If Optionen.Actions.UseDefaultBeobachter Then
                        ' A default observer or origin is applied only if DCount finds its GUID in
                        ' tblBeobachter or tblHerkunft. A default that points to a deleted row
                        ' leaves the field unchanged.
                        If _App.NetObjects.Access.DCount(.OLEDBConnection, "*", _
                            "tblBeobachter", "GUID_Beobachter=" & BaseClasses.clsGlobalFunctions.FormatGUID(Optionen.Actions.GUID_DefaultBeobachter, .OLEDBConnection, ",", True), _
                            .CommandTimeOut, .OLEDBTransaction, True) > 0 Then

                            _BeobachtungGroupBasis.GUID_Beobachter = Optionen.Actions.GUID_DefaultBeobachter.Trim

                        End If

                    End If

                    If Optionen.Actions.UseDefaultHerkunft Then
                        If _App.NetObjects.Access.DCount(.OLEDBConnection, "*", _
                            "tblHerkunft", "GUID_Herkunft=" & BaseClasses.clsGlobalFunctions.FormatGUID(Optionen.Actions.GUID_DefaultHerkunft, .OLEDBConnection, ",", True), _
                            .CommandTimeOut, .OLEDBTransaction, True) > 0 Then

                            _BeobachtungGroupBasis.GUID_Herkunft = Optionen.Actions.GUID_DefaultHerkunft.Trim

                        End If

                    End If

                End With

                If Optionen.Actions.UseDefaultQuelle Then
                    _BeobachtungGroupBasis.Quelle = Optionen.Actions.DefaultQuelle.Trim
                End If

                If Optionen.Actions.UseDefaultFlagService Then
                    _BeobachtungGroupBasis.Flag_Service = Optionen.Actions.DefaultFlagService
                End If

            End If

            ' The list is refreshed before the form fields, and GroupChanged is raised only after
            ' the list, fields, design and colours are up to date.
            RefreshList(ReloadDataset)
            RefreshData(ReloadCombos)
            RefreshDesign()

            RefreshBackColors()

            RaiseEvent GroupChanged()

            Dim tLater As Date = Now

            If _App.Version.Entwicklung Then
                ' The elapsed milliseconds are divided by 1000 and rounded to four places, so
                ' 1234.56789 ms shows as 1.2346 seconds.
                HeaderAllgemein.ValuesPrimary.Heading = "Allgemeine Angaben (Ladezeit: " & Math.Round((tLater - tNow).TotalMilliseconds / 1000, 4) & " Sekunden)"
            Else
                HeaderAllgemein.ValuesPrimary.Heading = "Allgemeine Angaben"
            End If

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Rebinds the grid to the observations of the current group and then selects again the row
    ''' whose GUID_Daten was selected before. Nothing changes when there is no connection or the
    ''' dataset comes back as Nothing.
    ''' </summary>
    Public Sub RefreshList(Optional ReloadDataset As Boolean = False)

        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        Dim GUID_Daten_preserved As String = List_GUID_Daten_Selected

        ' The first call creates the collection and sets up the grid's standard columns, all
        ' columns and captions. Later calls reuse them.
        If _Beobachtungen Is Nothing Then
            _Beobachtungen = New clsBeobachtungen(_App)
            _Beobachtungen.DatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenGruppenbeobachtung

            GridGroupingControl.SetStdColumns(_Beobachtungen.StdFields)
            GridGroupingControl.SetAllColumns(_Beobachtungen.AllFields)
            GridGroupingControl.ColumnCaptions = _Beobachtungen.ColumnCaptions

        End If

        ' Reset makes the next Dataset read come from the database instead of the cached set.
        If ReloadDataset Then
            _Beobachtungen.Reset()
        End If

        _Beobachtungen.WhereClause = "GUID_Group=" & BaseClasses.clsGlobalFunctions.FormatGUID(GUID_Group, _App.Database.OLEDBConnection, ",", True)

        Dim Data As DataSet = _Beobachtungen.Dataset

        If Data Is Nothing Then
            Exit Sub
        End If

        SetGridOptions()

        GridGroupingControl.SetDataSource(Data.Tables(0), True, True)
        GridGroupingControl.Refresh()

        ' The cached field names are read again after binding, because they come from the grid's
        ' columns.
        _FieldName_GUID_Daten = GridGroupingControl.Column_DataBaseFieldName("GUID_Daten")
        _FieldName_Aenderungsschutz = GridGroupingControl.Column_DataBaseFieldName("Änderungsschutz")
        _FieldName_ID_Qualitaet = GridGroupingControl.Column_DataBaseFieldName("ID_Qualitaet")
        _FieldName_ID_Kategorie = GridGroupingControl.Column_DataBaseFieldName("ID_Kategorie")

        _KategorieIconsField = FirstVisibleField

        ' The category icons are attached to the first visible column, and only if the table
        ' descriptor has that column.
        If GridGroupingControl.TableDescriptor.Columns.Contains(FirstVisibleField) Then
            CType(GridGroupingControl.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell, GridStyleInfo).ImageList = _ImageList_KategorieIcons
        End If

        List_Select_Item(GUID_Daten_preserved)

    End Sub

    ''' <summary>
    ''' Returns True at once when no group is loaded. Otherwise it returns StoreData's result, with
    ''' any error in ErrorMsg. After a successful save, DoReloadData forces a reload of the same
    ''' group without saving again and without reloading the combos or the dataset.
    ''' </summary>
    Public Function Group_Store(Optional ByVal DoReloadData As Boolean = False, Optional ByRef ErrorMsg As String = "") As Boolean

        If _BeobachtungGroupBasis Is Nothing Then
            Return True
        End If

        Group_Store = StoreData(False, ErrorMsg)

        If Group_Store And DoReloadData Then
            LoadData(GUID_Group, True, True, False, False, False)
        End If

    End Function

    ''' <summary>
    ''' Copies the loaded group after checking the connection, the version limit, that a group is
    ''' loaded and the add-new right. It then offers to switch the control to the copy by assigning
    ''' GUID_Group.
    ''' </summary>
    Public Sub Group_Copy()

        Dim GUID_Group_new As String

        Dim ErrorMsg As String = ""

        If _App Is Nothing Then
            Exit Sub
        End If

        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        If _App.Version.IsLimitReached Then
            Exit Sub
        End If

        If GUID_Group.Trim = "" Then

            MessageBox.Show("Es wurde bisher keine Gruppenbeobachtung geladen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        If Not _App.User.HasRights(clsEnums.eUserRights.eAddNew, "", ErrorMsg, "") Then

            MessageBox.Show(ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        End If

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' A blank GUID from the copy is taken as failure and reported below.
        GUID_Group_new = Functions.Copy_Gruppenbeobachtung(_App, GUID_Group)

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

        If GUID_Group_new.Trim = "" Then
            MessageBox.Show("Die Gruppenbeobachtung konnte nicht kopiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If MessageBox.Show("Die Gruppenbeobachtung wurde kopiert." & vbNewLine & vbNewLine &
                           "Möchten Sie nun zu dieser Kopie wechseln?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            GUID_Group = GUID_Group_new

        End If

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

End Class
