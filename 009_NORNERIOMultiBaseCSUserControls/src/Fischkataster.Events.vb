' Partial code of a Windows Forms user control that lists records in a Syncfusion grouping grid
' under a header of input fields, handling the events of its buttons, grid and splitters. It
' declares the delegate types for the events it raises, and most actions end by raising one of
' them for the host to handle. Each add-observation and lock action first calls Store and raises
' its event only when Store succeeds. The visible column list and the splitter positions are kept
' as form settings under cRegistryName. The column list is a "|"-joined string that RemoveColumn
' and the column selector rewrite before calling RefreshList(False).
Imports System.Text
Imports System.Drawing.Imaging

Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class Fischkataster
    Inherits System.Windows.Forms.UserControl

    Public Enum eDetailModus
        None = 0
        GMapViewer = 1
        DefaultValues = 2
    End Enum


#Region "Constants"
#End Region 'Constants

#Region "Klassen Variablen"

#End Region 'Klassen Variablen

#Region "Events"
    ''' <summary>
    ''' In the handlers below at most one of the three flags is True. The category is Fische except
    ''' for the invertebrate bycatch button.
    ''' </summary>
    Public Delegate Sub AddBeobachtungEventHandler(IsNegativNachweis As Boolean, IsNichtKartiert As Boolean, IsBeifang As Boolean, ID_Kategorie As clsEnums.eKategorie)

    Public Delegate Sub AufnahmeChangedEventHandler()

    Public Delegate Sub EditArtEventHandler(GUID_Daten As String)

    Public Delegate Sub EditAufnahmeEventHandler(GUID_Daten As String)

    ''' <summary>
    ''' CanEdit is passed on so that the receiver can open the record without edit rights when this
    ''' control is read-only.
    ''' </summary>
    Public Delegate Sub EditBeobachtungEventHandler(GUID_Daten As String, CanEdit As Boolean)

    Public Delegate Sub EditInMapEventHandler(xWGS84 As Double, yWGS84 As Double, GUID_Ort As String, CanEdit As Boolean)

    Public Delegate Sub EditOrtEventHandler(GUID_Ort As String)

    Public Delegate Sub IsPreserveOrtChangedEventHandler()

    Public Delegate Sub IsWriteProtectedChangedEventHandler()

    ''' <summary>
    ''' Cancel is ByRef, so a subscriber that sets it to True passes that value back to the code
    ''' raising the event.
    ''' </summary>
    Public Delegate Sub NavigatingEventHandler(ByRef Cancel As Boolean)

    Public Delegate Sub SearchAufnahmeEventHandler()

    Public Delegate Sub SelectionChangedEventHandler()

    ''' <summary>
    ''' cmdLock_Click raises this with the inverse of IsLocked(), so the host receives the state to
    ''' switch to rather than the current one.
    ''' </summary>
    Public Delegate Sub SetNewLockStatusEventHandler(NewStatus As Boolean)

    Public Delegate Sub ShowDatensatzEventHandler(GUID_Daten As String)

    Public Delegate Sub ShowInMapEventHandler(GUID_Ort As String)

#End Region 'Events

#Region "Controls"

#End Region 'Controls

#Region "Spalten"

    ''' <summary>
    ''' Starts from the standard fields joined with "|" as the default, then reads the stored
    ''' "Columns" setting and rebuilds it without every entry equal to ColumnName, compared trimmed
    ''' and case-insensitively, and without empty entries. Example: stored "Datum| Art ||Masse" with
    ''' ColumnName "art" becomes "Datum|Masse".
    ''' </summary>
    Public Function RemoveColumn(ColumnName As String) As Boolean
        Dim vColumns As String
        Dim vAllCols As StringBuilder
        Dim vColArray() As String
        Dim vRemoved As Boolean = False

        vAllCols = New StringBuilder

        ' Standardspalten als Vorgabe
        For Each vColName As String In AddInDataList.StdFields
            ' The builder is still empty only before the first name is added, so the separator
            ' goes between names and never at the start.
            If vAllCols.ToString = "" Then
                vAllCols.Append(vColName.ToString.Trim)
            Else
                vAllCols.Append("|" + vColName.ToString.Trim)
            End If
        Next

        ' The joined standard fields are returned only when no "Columns" setting has been stored
        ' yet.
        vColumns = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", vAllCols.ToString)
        ' The same builder is reused to collect the columns that are kept.
        vAllCols.Clear()

        vColArray = vColumns.Split("|"c)
        For Each vCol As String In vColArray
            If vCol.Trim = "" Then
                ' leere Einträge überspringen
            ElseIf vCol.Trim.ToLower = ColumnName.Trim.ToLower Then
                vRemoved = True
            Else
                If vAllCols.ToString = "" Then
                    vAllCols.Append(vCol.ToString.Trim)
                Else
                    vAllCols.Append("|" + vCol.ToString.Trim)
                End If
            End If
        Next

        ' Nothing is saved or refreshed when no entry matched, so the stored setting stays exactly
        ' as it was read.
        If vRemoved Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", vAllCols.ToString)
            RefreshList(False)
        End If

        ' Returns True whether or not a column was removed, so callers cannot use the result to
        ' tell the two cases apart.
        Return True
    End Function

#End Region 'Spalten

#Region "Eingabefelder"

    Private Sub txtGewaesser_ButtonClick() Handles txtGewaesser.ButtonClick
        SearchOrt()
    End Sub

    Private Sub txtDatumGenehmigung_ButtonClick(Sender As Object) Handles txtDatumGenehmigung.ButtonClick
        ' MousePosition is in screen coordinates, so the menu opens at the cursor wherever the
        ' button sits.
        _ContextMenu_DatumGenehmigung.Show(MousePosition)
    End Sub

    Private Sub txtDatumBefischung_ButtonClick(Sender As Object) Handles txtDatumBefischung.ButtonClick
        _ContextMenu_DatumBefischnung.Show(MousePosition)
    End Sub

    Private Sub txtKoordinateStartpunkt_ButtonClick(Sender As Object) Handles txtKoordinate.ButtonClick
        _ContextMenu_Koordinate.Show(MousePosition)
    End Sub

#End Region 'Eingabefelder

#Region "New/Dispose"

    ''' <summary>
    ''' Declared with Overloads and the same signature as Component.Dispose(), so this body runs
    ''' only when Dispose is called through a Fischkataster reference. It disposes the place object
    ''' and the data table and sets both to Nothing, so a second call finds Nothing and skips them.
    ''' </summary>
    Public Overloads Sub Dispose()
        If Not _Ort Is Nothing Then
            _Ort.Dispose()
            _Ort = Nothing
        End If

        If Not _DataTable Is Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If

        _Aufnahme = Nothing

        ' DO NOT DISPOSE !!
        _AddInDataList = Nothing

    End Sub

#End Region 'Neue Objekte

#Region "myGrid"

    Private Sub cmdRefreshList_Click(sender As Object, e As System.EventArgs) Handles cmdRefreshList.Click
        ' Passes True, whereas the column handlers in this file call RefreshList(False).
        RefreshList(True)
    End Sub

    Private Sub cmdColumnSelector_Click(sender As Object, e As System.EventArgs) Handles cmdColumnSelector.Click
        ShowColumnSelector()
    End Sub

    ''' <summary>
    ''' Overwrites the whole "Columns" setting with the columns the selector currently marks as
    ''' visible, in the order it returns them.
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        ' neue Spaltensettings speichern
        Dim vAllCols As New Text.StringBuilder
        Dim vVisibleCols As List(Of String) = _ColSelection(False)

        For Each vColName In vVisibleCols
            If vAllCols.ToString = "" Then
                vAllCols.Append(vColName.ToString.Trim)
            Else
                vAllCols.Append("|" + vColName.ToString.Trim)
            End If
        Next

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", vAllCols.ToString)

        ' refresh
        RefreshList(False)
    End Sub


#End Region 'myGrid


#Region "Beobachtung"

    ''' <summary>
    ''' Each add-observation handler does nothing without edit rights or a current Aufnahme. It then
    ''' runs Store so the header input is saved before the host adds an observation, and on failure
    ''' it shows Store's message and raises no event.
    ''' </summary>
    Private Sub cmdBeobachtungAdd_Click(sender As Object, e As System.EventArgs) Handles cmdBeobachtungAdd.Click
        Dim vError As String = ""
        If Not CanEdit Then
            Exit Sub
        End If
        If Aufnahme Is Nothing Then
            Exit Sub
        End If

        If Not Store(False, vError) Then
            MessageBox.Show(vError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        RaiseEvent AddBeobachtung(False, False, False, clsEnums.eKategorie.Fische)
    End Sub

    Private Sub cmdBeobachtungAddNegativ_Click(sender As Object, e As System.EventArgs) Handles cmdBeobachtungAddNegativ.Click
        Dim vError As String = ""
        If Not CanEdit Then
            Exit Sub
        End If
        If Aufnahme Is Nothing Then
            Exit Sub
        End If

        If Not Store(False, vError) Then
            MessageBox.Show(vError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Negative finding: only the first flag is set.
        RaiseEvent AddBeobachtung(True, False, False, clsEnums.eKategorie.Fische)
    End Sub

    Private Sub cmdBeobachtungAddNichtKartiert_Click(sender As Object, e As System.EventArgs) Handles cmdBeobachtungAddNichtKartiert.Click
        Dim vError As String = ""
        If Not CanEdit Then
            Exit Sub
        End If
        If Aufnahme Is Nothing Then
            Exit Sub
        End If

        If Not Store(False, vError) Then
            MessageBox.Show(vError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Not mapped: only the second flag is set.
        RaiseEvent AddBeobachtung(False, True, False, clsEnums.eKategorie.Fische)
    End Sub

    Private Sub cmdBeobachtungAddBeifangFische_Click(sender As Object, e As System.EventArgs) Handles cmdBeobachtungAddBeifangFische.Click
        Dim vError As String = ""
        If Not CanEdit Then
            Exit Sub
        End If
        If Aufnahme Is Nothing Then
            Exit Sub
        End If

        If Not Store(False, vError) Then
            MessageBox.Show(vError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Fish bycatch: only the Beifang flag is set, with category Fische.
        RaiseEvent AddBeobachtung(False, False, True, clsEnums.eKategorie.Fische)
    End Sub

    Private Sub cmdBeobachtungAddBeifangWirbellose_Click(sender As Object, e As System.EventArgs) Handles cmdBeobachtungAddBeifangWirbellose.Click
        Dim vError As String = ""
        If Not CanEdit Then
            Exit Sub
        End If
        If Aufnahme Is Nothing Then
            Exit Sub
        End If

        If Not Store(False, vError) Then
            MessageBox.Show(vError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Invertebrate bycatch uses the Beifang flag with category Wirbellose, not Fische.
        RaiseEvent AddBeobachtung(False, False, True, clsEnums.eKategorie.Wirbellose)
    End Sub


#End Region 'Beobachtung

#Region "myGridGrouping"

    Private Sub GridGroupingDaten_RemoveColumn(ColumnName As String) Handles GridGroupingDaten.RemoveColumn
        RemoveColumn(ColumnName)
    End Sub

    Private Sub GridGroupingDaten_SelectionChanged() Handles GridGroupingDaten.SelectionChanged
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Replaces the displayed text of three numeric columns in record rows only. Header and
    ''' filter-bar cells are skipped both by cell type and by the type name of the display element.
    ''' The column name and the Case literals are both lowercased, so the match ignores case. Any
    ''' other column keeps the grid's own text.
    ''' </summary>
    Private Sub GridGroupingDaten_QueryCellFormattedText(sender As Object, e As Syncfusion.Windows.Forms.Grid.GridCellTextEventArgs) Handles GridGroupingDaten.QueryCellFormattedText
        Dim vRecordRow As Syncfusion.Windows.Forms.Grid.Grouping.GridRecordRow
        Dim vCellIdentity As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoIdentity
        Dim vColumnName As String = ""
        Dim vDouble As Double

        If e.Style.CellType.Trim.ToLower = "ColumnHeaderCell".ToLower Then Exit Sub
        If e.Style.CellType.Trim.ToLower = "FilterBarCell".ToLower Then Exit Sub

        vCellIdentity = e.Style.CellIdentity
        If vCellIdentity.DisplayElement.GetType.Name.Trim.ToLower = "GridFilterBarRow".ToLower Then Exit Sub
        If vCellIdentity.DisplayElement.GetType.Name.Trim.ToLower = "GridColumnHeaderRow".ToLower Then Exit Sub


        vRecordRow = TryCast(vCellIdentity.DisplayElement, Syncfusion.Windows.Forms.Grid.Grouping.GridRecordRow)
        If vRecordRow Is Nothing Then Exit Sub

        ' A cell without a column leaves vColumnName empty, so no Case matches and the text stays
        ' unchanged.
        If Not vCellIdentity.Column Is Nothing Then
            vColumnName = vCellIdentity.Column.Name.Trim.ToLower
        End If

        Select Case vColumnName
            Case "Masse_kg_gesamt".ToLower
                ' Example: 1.5 is shown as "1,5000 kg" with de-DE formatting. Zero and negative
                ' values show an empty cell.
                vDouble = CDbl_DE(NZ(vRecordRow.ParentRecord.Item(vCellIdentity.Column.Name), 0))
                If vDouble > 0 Then
                    e.Text = vDouble.ToString("0.0000", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) + " kg"
                    e.Handled = True
                Else
                    e.Text = ""
                    e.Handled = True
                End If

            Case "Masse".ToLower
                vDouble = CDbl_DE(NZ(vRecordRow.ParentRecord.Item(vCellIdentity.Column.Name), 0))
                If vDouble > 0 Then
                    ' Example: 12345.6 is shown as "12.346 g", using the de-DE group separator and
                    ' rounded to whole units.
                    e.Text = vDouble.ToString("#,###0", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) + " g"
                    e.Handled = True
                Else
                    e.Text = ""
                    e.Handled = True
                End If

            Case "Grenzlaenge".ToLower
                vDouble = CDbl_DE(NZ(vRecordRow.ParentRecord.Item(vCellIdentity.Column.Name), 0))
                If vDouble > 0 Then
                    ' Example: 23.6 is shown as "24 cm".
                    e.Text = vDouble.ToString("0", Globalization.CultureInfo.CreateSpecificCulture("de-DE")) + " cm"
                    e.Handled = True
                Else
                    e.Text = ""
                    e.Handled = True
                End If


        End Select

    End Sub

    ''' <summary>
    ''' Styles only body cells whose TableCellType is 25 or 26. It sets the date format, picks a
    ''' category icon for the first visible column and marks every handled cell as Handled with
    ''' wrapping off.
    ''' </summary>
    Private Sub GridGroupingDaten_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingDaten.QueryCellStyleInfo
        Dim vColor As Color
        Dim vID_Kategorie As String = ""
        Dim vID_Art As String = ""
        Dim vRecordRow As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
        Dim vFormat As String = ""

        vColor = e.Style.TextColor
        vFormat = e.Style.Format

        If e.TableCellIdentity.Column Is Nothing Then
            Exit Sub
        End If

        If e.TableCellIdentity.TableCellType <> 26 And e.TableCellIdentity.TableCellType <> 25 Then Exit Sub

        vRecordRow = e.TableCellIdentity.DisplayElement.ParentRecord
        If vRecordRow Is Nothing Then Exit Sub

        ' vID_Kategorie is read again from ID_Kategorie further down, so the value read here does
        ' not reach the icon choice.
        vID_Kategorie = NZ(vRecordRow.Item("ID_Qualitaet"), 0)
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(vID_Kategorie) Then
            Select Case vID_Kategorie
                ' set aside: this version declares no quality enum (eQualitaet): Case clsEnums.eQualitaet.Negativ, clsEnums.eQualitaet.NichtkartiertAnaloggoarisch, clsEnums.eQualitaet.NichtKartiert
                    ' set aside (its Case is set aside): vColor = Color.Red
            End Select
        End If

        Select Case e.TableCellIdentity.Column.Name
            Case "Datum"
                vFormat = "dd/MM/yyyy"
        End Select

        ' The icon ImageList is attached to a column only when the first visible column differs
        ' from the one recorded in _KategorieIconsField, so it is not reassigned on every cell
        ' query.
        If Not FirstVisibleField = _KategorieIconsField Then
            CType(GridGroupingDaten.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell, Syncfusion.Windows.Forms.Grid.GridStyleInfo).ImageList = _ImageList_KategorieIcons
            _KategorieIconsField = FirstVisibleField
        End If

        ' Bild übertragen
        Select Case e.TableCellIdentity.Column.Name
            ' VB allows a non-constant Case, so this matches whichever column is currently first
            ' visible.
            Case FirstVisibleField
                vID_Kategorie = NZ(vRecordRow.Item("ID_Kategorie"), 0)
                vID_Art = NZ(vRecordRow.Item("ID_Art"), 0)
                If Application.NetObjects.Functions.IsNegativNachweis(vID_Art) Then
                    ' The numeric category string is converted for the addition. Example: category
                    ' "2" gives image 15. The other branches use offsets 20, 6 and -1, so category
                    ' 1 with no special case gives image 0.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(vID_Kategorie) Then e.Style.ImageIndex = 13 + vID_Kategorie
                ElseIf Application.NetObjects.Functions.IsNichtKartiert(vID_Art) Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(vID_Kategorie) Then e.Style.ImageIndex = 20 + vID_Kategorie
                Else
                    ' vID_Art is reused to hold ID_AddIn, and the Case below compares it
                    ' numerically with 26.
                    vID_Art = NZ(vRecordRow.Item("ID_AddIn"), 0)

                    Select Case vID_Art
                        Case 26
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(vID_Kategorie) Then e.Style.ImageIndex = 6 + vID_Kategorie
                        Case Else
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(vID_Kategorie) Then e.Style.ImageIndex = -1 + vID_Kategorie

                    End Select

                End If
        End Select

        ' Color and format are written back for every handled cell, keeping the original values
        ' where nothing changed them.
        e.Style.TextColor = vColor
        e.Style.WrapText = False

        e.Style.Format = vFormat

        e.Handled = True
    End Sub

    Private Sub GridGroupingDaten_ShowColumnSelector() Handles GridGroupingDaten.ShowColumnSelector
        ShowColumnSelector()
    End Sub


#End Region 'myGridGrouping

#Region "Header"

    Private Sub cmdAufnahmeSearch_Click(sender As Object, e As System.EventArgs) Handles cmdAufnahmeSearch.Click
        RaiseEvent SearchAufnahme()
    End Sub

    Private Sub cmdOrtEdit_Click(sender As Object, e As System.EventArgs) Handles cmdOrtEdit.Click
        RaiseEvent EditOrt(GUID_Ort)
    End Sub

    Private Sub cmdOrtShowMap_Click(sender As Object, e As System.EventArgs) Handles cmdOrtShowMap.Click
        RaiseEvent ShowInMap(GUID_Ort)
    End Sub


#End Region 'Header

#Region "GridGroupingControl"

    ''' <summary>
    ''' Only a left-button double-click counts. Grid rows 0 and 1 are ignored because the index is
    ''' shifted by 2. The edit uses GUID_Daten_Selected, so exactly one record must be selected, and
    ''' an empty GUID raises nothing.
    ''' </summary>
    Private Sub GridGroupingDaten_TableControlCellDoubleClick(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellClickEventArgs) Handles GridGroupingDaten.TableControlCellDoubleClick
        Dim vRowIndex As Integer
        Dim vID_Daten As String

        If e.Inner.MouseEventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
            vRowIndex = e.Inner.RowIndex - 2

            If vRowIndex < 0 Then Exit Sub

            If GridGroupingDaten.Table.SelectedRecords.Count <> 1 Then Exit Sub

            vID_Daten = GUID_Daten_Selected
            If Not vID_Daten.Trim = "" Then
                RaiseEvent EditBeobachtung(vID_Daten, CanEdit)
            End If
        End If
    End Sub

    ''' <summary>
    ''' After cells of types 14 and 20 are drawn, a record with a non-empty "Änderungsschutz" value
    ''' gets an icon painted in a 15-pixel strip at the right edge of the cell, shifted 2 pixels
    ''' left. Example: right edge 200 gives the strip 183 to 198.
    ''' </summary>
    Private Sub GridGroupingControl_TableControlCellDrawn(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlDrawCellEventArgs) Handles GridGroupingDaten.TableControlCellDrawn
        Dim vCellModel As Syncfusion.Windows.Forms.Grid.Grouping.GridDrawCellEventArgs
        Dim vCellType As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType
        Dim vRowIndex As Integer
        Dim vRecord As Syncfusion.Grouping.Record
        Dim vStyle As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfo
        Dim vRectBounds As Rectangle

        vCellModel = e.Inner
        vStyle = vCellModel.Style
        vCellType = vStyle.TableCellIdentity.TableCellType

        Select Case vCellType
            Case 14, 20
                vRowIndex = e.Inner.RowIndex
                vRecord = e.TableControl.Table.DisplayElements.Item(vRowIndex).ParentRecord
                If vRecord Is Nothing Then Exit Sub

                If Not vRecord("Änderungsschutz").ToString.Trim = "" Then
                    vRectBounds = Rectangle.FromLTRB(e.Inner.Bounds.Right - 15, e.Inner.Bounds.Top, e.Inner.Bounds.Right, e.Inner.Bounds.Bottom)
                    vRectBounds.Offset(-2, 0)

                    ' drawing Icon
                    IconPainter.PaintIcon(e.Inner.Graphics, vRectBounds, Point.Empty, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.sperr_icon_16), Color.Transparent)
                End If
        End Select
    End Sub


#End Region ' GridGroupingControl

#Region "SplitterContainer"

    Private Sub SplitterMain_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplitterMain.SplitterMoved
        ' Splitter moves are skipped while _LoadInProgress is set, so positions applied during
        ' loading are not written back as user settings.
        If _LoadInProgress Then Exit Sub

        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistanceMain", SplitterMain.SplitterDistance)
        Me.Invalidate()
    End Sub

    Private Sub SplitterTop_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplitterTop.SplitterMoved
        If _LoadInProgress Then Exit Sub

        ' Stores the width minus the splitter distance, the size of the right-hand side. Example:
        ' width 800 and distance 550 store 250.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SplitterDistanceTop", SplitterTop.Width - SplitterTop.SplitterDistance)
        Me.Invalidate()
    End Sub

#End Region 'SplitterContainer

#Region "SaveDaten"

    ''' <summary>
    ''' On success nothing is shown. On failure only Store's message appears.
    ''' </summary>
    Private Sub cmdSaveData_Click(sender As Object, e As System.EventArgs) Handles cmdSaveData.Click
        Dim vError As String = ""

        If Not Store(False, vError) Then
            MessageBox.Show(vError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

#End Region 'SaveDaten

#Region "Lock"
    Private Sub cmdLock_Click(sender As Object, e As System.EventArgs) Handles cmdLock.Click
        Dim vError As String = ""
        Dim vRightsMessage As String = ""

        ' Both conditions must hold. VB's And evaluates both sides, so HasRights is always called.
        ' The message it fills is not shown, so a user without rights sees no response.
        If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus, "", vRightsMessage, "") Then

            ' The record is stored before the lock toggles. RefreshEnabled then runs after the
            ' event so the controls follow the new lock state.
            If Not Store(False, vError) Then
                MessageBox.Show(vError, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                RaiseEvent SetNewLockStatus(Not IsLocked())
                RefreshEnabled()
            End If

        End If
    End Sub
#End Region 'Lock
End Class
