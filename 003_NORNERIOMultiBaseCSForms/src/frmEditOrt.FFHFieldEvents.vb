' Handles clicks and value changes on the FFH monitoring fields of the place-editing form, reading
' the form's shared Ort and ValidGeometry state. The site-ID button sends an existing ID to
' Edit_IDOrtBfN. When the box is blank, it runs a chain of checks on coordinates and on the chosen
' monitoring species or habitat type. Two lookup buttons query tblGeometrie for other non-deleted
' places with a BfN identifier, matching on the species ID first and the habitat-type ID second.
' They add an empty choice and write the picked identifier back through a single-select list
' dialog. Area buttons measure the current polygon geometry, several value changes funnel into
' RefreshButtons, and the area list drives SelectPage.
Partial Public Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' All four delegate signatures take only the affected place object, so a handler receives the
    ''' whole clsOrt rather than single field values.
    ''' </summary>
    Public Delegate Sub Ort_AddNewEventHandler(Ort As BaseClasses.clsOrt)
    Public Delegate Sub Ort_EditEventHandler(Ort As BaseClasses.clsOrt)
    Public Delegate Sub OffiziellStatusChangedEventHandler(Ort As BaseClasses.clsOrt)
    Public Delegate Sub LockStatusChangedEventHandler(Ort As BaseClasses.clsOrt)

    ''' <summary>
    ''' Each member has an explicit value from 1 to 11, so reordering the members does not change
    ''' the integer that any page maps to.
    ''' </summary>
    Private Enum ePages
        Grunddaten = 1
        WeitereDaten = 2
        Habitatdaten = 3
        TimeLine = 4
        Gefaehrdungen = 5
        Konflikte = 6
        Massnahmen = 7
        Ortstypen = 8
        Regionen = 9
        FFHMonitoring = 10
        ShapeData = 11
    End Enum

    ''' <summary>
    ''' With a non-blank ID, the click goes to Edit_IDOrtBfN. With a blank ID, it checks in order: a
    ''' loaded place, numeric WGS84 coordinates, non-zero coordinates, and a chosen species or
    ''' habitat type. The first failing check shows a warning and ends the click.
    ''' </summary>
    Private Sub txtIDOrtFFHBFN_ButtonClick(ByVal Sender As Object) Handles txtIDOrtFFHBFN.ButtonClick
        Dim lngIDOrtFFHBFN As String
        Dim intBfNIDArt_local As Integer = 0
        Dim intBfNIDLRT_local As Integer = 0

        ' Without a loaded place there is nothing to check or edit, so the click is ignored
        ' without any message.
        If Ort Is Nothing Then Exit Sub

        ' Text made only of spaces counts as blank after Trim, so such a box takes the validation
        ' path rather than going to Edit_IDOrtBfN.
        If Not txtIDOrtFFHBFN.Value.Trim = "" Then
            Call Edit_IDOrtBfN()
        Else
            ' Both coordinates must pass IsNumber before the zero comparison below is reached, so
            ' that comparison only ever sees numeric values.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Ort.xWGS84) OrElse Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Ort.yWGS84) Then
                MessageBox.Show("Es wurde noch keine Geometrie für den Ort hinterlegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ' A coordinate of exactly 0 is treated the same as no geometry even though it is
                ' numeric; for example x = 7.1 with y = 0 still shows the warning.
                If Ort.xWGS84 = 0 OrElse Ort.yWGS84 = 0 Then
                    MessageBox.Show("Es wurde noch keine Geometrie für den Ort hinterlegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' Empty or non-numeric text leaves the local ID at 0, which the check below
                    ' reads as not chosen; for example species "" and habitat type "12" give 0 and
                    ' 12.
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtIDArtFFHBFN.Value) Then intBfNIDArt_local = CInt(txtIDArtFFHBFN.Value)
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtIDLRTFFHBFN.Value) Then intBfNIDLRT_local = CInt(txtIDLRTFFHBFN.Value)

                    If intBfNIDArt_local = 0 AndAlso intBfNIDLRT_local = 0 Then
                        MessageBox.Show("Es wurde noch keine Monitoring-Art oder ein Monitoring-LRT ausgewählt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        ' A positive species ID takes precedence, and the habitat-type branch is
                        ' reached only when the species ID is 0. If both IDs are set, only the
                        ' species one is used.
                        If intBfNIDArt_local > 0 Then
                            ' set aside: the 6-argument FFH place ID generator is declared nowhere: lngIDOrtFFHBFN = _App.NetObjects.Functions.GetFFHIDOrtBfN(_App, intBfNIDArt_local, 0, Ort.xWGS84, Ort.yWGS84, Ort.GUID_Ort)
                        Else
                            ' set aside: the 6-argument FFH place ID generator is declared nowhere: lngIDOrtFFHBFN = _App.NetObjects.Functions.GetFFHIDOrtBfN(_App, 0, intBfNIDLRT_local, Ort.xWGS84, Ort.yWGS84, Ort.GUID_Ort)
                        End If
                        txtIDOrtFFHBFN.Value = lngIDOrtFFHBFN
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both the species and the habitat-type box, so an edit to either one
    ''' re-runs RefreshButtons.
    ''' </summary>
    Private Sub txtIDArtFFHBFN_ValueChanged(Sender As Object) Handles txtIDArtFFHBFN.ValueChanged, txtIDLRTFFHBFN.ValueChanged
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Lets the user pick the BfN identifier of another place monitored for the same species, or
    ''' failing that the same habitat type, and stores it in txtKennungErsatzflaeche. The query
    ''' skips the current place by GUID_Ort, skips deleted rows through Flag_Deleted=0, and skips
    ''' places without an identifier.
    ''' </summary>
    Private Sub txtKennungErsatzflaeche_ButtonClick(Sender As Object) Handles txtKennungErsatzflaeche.ButtonClick
        Dim frmSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
        Dim objDataset As DataSet = Nothing
        Dim objRow As DataRow

        ' The species box is tried first, and the habitat-type branch runs only when that box is
        ' non-numeric or not above 0. A place with both set therefore lists only species matches.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtIDArtFFHBFN.Value) AndAlso CInt(txtIDArtFFHBFN.Value) > 0 Then
            ' The Access query excludes only NULL identifiers, while the PostgreSQL and default
            ' queries also exclude empty strings. On Access, a place whose identifier is an empty
            ' string can therefore show up as a candidate.
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(txtIDArtFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND NOT ID_Ort_FFH_BfN IS NULL ORDER BY Ortsbezeichnung")
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(txtIDArtFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL ORDER BY Ortsbezeichnung")
                Case Else
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(txtIDArtFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL ORDER BY Ortsbezeichnung")
            End Select

            ' Only the query result is tested here and the empty choice is added afterwards, so
            ' the dialog never opens with nothing but the "keine Auswahl" row.
            If objDataset.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("Es sind keine anderen Orte in der Datenbank mit der Zuordnung zu dieser FFH-Art und einer Ortskennung BfN vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        ElseIf Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtIDLRTFFHBFN.Value) AndAlso CInt(txtIDLRTFFHBFN.Value) > 0 Then
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(txtIDLRTFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND NOT ID_Ort_FFH_BfN IS NULL ORDER BY Ortsbezeichnung")
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(txtIDLRTFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL ORDER BY Ortsbezeichnung")
                Case Else
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(txtIDLRTFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL ORDER BY Ortsbezeichnung")
            End Select

            If objDataset.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("Es sind keine anderen Orte in der Datenbank mit der Zuordnung zu diesem LRT-Typ und einer Ortskennung BfN vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Else
            ' Reached when neither box holds a positive number, for example both empty, or species
            ' "0" with habitat type "abc".
            MessageBox.Show("Für diesen Ort ist bisher keine Monitoring-Art oder ein Monitoring-LRT festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Leeren Eintrag aufnehmen
        objRow = objDataset.Tables(0).NewRow()
        ' The extra row carries an empty identifier, so choosing it clears txtKennungErsatzflaeche
        ' instead of keeping the previous value.
        With objRow
            .Item("Ortsbezeichnung") = "- keine Auswahl -"
            .Item("Ortskennung") = ""
        End With
        objDataset.Tables(0).Rows.Add(objRow)

        ' A new dialog is built on each click and disposed at the end of the method whether or not
        ' OK was chosen.
        frmSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        _App.NetObjects.Functions.SetStyle_ListSearch(frmSearch, _App)
        With frmSearch
            .SortedColumn = "Ortsbezeichnung"
            .Datatable = objDataset.Tables(0)

            ' Empty or non-numeric text in the loss-reason box makes CInt throw before the dialog
            ' opens. The value 2250 gives the Verbundfläche header, and every other number gives
            ' Ersatzfläche.
            Select Case CInt(txtVerlustgruende.Value)
                Case 2250
                    .HeaderTitle = "Verbundfläche festlegen"
                Case Else
                    .HeaderTitle = "Ersatzfläche festlegen"
            End Select

            .Text = _App.Version.AppTitle
            .ShowIndexColumn = False
            ' Clearing VisibleColumns before adding fixes which columns appear and their order:
            ' name first, then identifier.
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Ortsbezeichnung")
            .VisibleColumns.Add("Ortskennung")

            .MultiSelect = False
        End With
        ' Only OK writes a value, so cancelling leaves the existing identifier untouched.
        If frmSearch.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' Picking the empty row stores "" here, because that row's Ortskennung was set to an
            ' empty string.
            txtKennungErsatzflaeche.Value = CStr(frmSearch.SelectedValue("Ortskennung"))
        End If
        frmSearch.Dispose()
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to txtKennungUrsprungsflaeche. The flow matches the
    ''' replacement-area lookup, but candidates are further limited to places with a
    ''' tblGeometrieDetails row where ID_Referenz is 2249 and ID_Zusatzinfo is 123. The dialog
    ''' header is also fixed.
    ''' </summary>
    Private Sub txtKennungZusammenlegung_ButtonClick(Sender As Object) Handles txtKennungUrsprungsflaeche.ButtonClick
        Dim frmSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
        Dim objDataset As DataSet = Nothing
        Dim objRow As DataRow

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtIDArtFFHBFN.Value) AndAlso CInt(txtIDArtFFHBFN.Value) > 0 Then
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(txtIDArtFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND NOT ID_Ort_FFH_BfN IS NULL " &
                                                          "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) ORDER BY Ortsbezeichnung")
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(txtIDArtFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " &
                                                          "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) ORDER BY Ortsbezeichnung")
                Case Else
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(txtIDArtFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " &
                                                          "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) ORDER BY Ortsbezeichnung")
            End Select

            ' An empty result here can also mean that matching places exist but none of them has
            ' the required tblGeometrieDetails row.
            If objDataset.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("Es sind keine anderen Orte in der Datenbank mit der Zuordnung zu dieser FFH-Art und einer Ortskennung BfN vorhanden, die mit dem Status [Auftrennung in mehrere Untersuchungsgebiete] gekennzeichnet sind.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        ElseIf Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtIDLRTFFHBFN.Value) AndAlso CInt(txtIDLRTFFHBFN.Value) > 0 Then
            Select Case _App.Database.DBMS
                Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(txtIDLRTFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND NOT ID_Ort_FFH_BfN IS NULL " &
                                                          "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) ORDER BY Ortsbezeichnung")
                Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(txtIDLRTFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " &
                                                          "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) ORDER BY Ortsbezeichnung")
                Case Else
                    objDataset = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung " &
                                                          "FROM tblGeometrie WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(txtIDLRTFFHBFN.Value) & " AND GUID_Ort <> " & Standard.Components.clsGlobalFunctions.FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection, ",", True) &
                                                          " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " &
                                                          "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) ORDER BY Ortsbezeichnung")
            End Select

            ' Same subquery restriction as the species branch, so an empty list again may come
            ' from the detail-row filter rather than from the habitat type.
            If objDataset.Tables(0).Rows.Count = 0 Then
                MessageBox.Show("Es sind keine anderen Orte in der Datenbank mit der Zuordnung zu diesem LRT-Typ und einer Ortskennung BfN vorhanden, die mit dem Status [Auftrennung in mehrere Untersuchungsgebiete] gekennzeichnet sind.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Else
            MessageBox.Show("Für diesen Ort ist bisher keine Monitoring-Art oder ein Monitoring-LRT festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Leeren Eintrag aufnehmen
        objRow = objDataset.Tables(0).NewRow()
        With objRow
            .Item("Ortsbezeichnung") = "- keine Auswahl -"
            .Item("Ortskennung") = ""
        End With
        objDataset.Tables(0).Rows.Add(objRow)

        frmSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        _App.NetObjects.Functions.SetStyle_ListSearch(frmSearch, _App)
        With frmSearch
            .SortedColumn = "Ortsbezeichnung"
            .Datatable = objDataset.Tables(0)
            ' This header does not depend on txtVerlustgruende, so this lookup never converts the
            ' loss-reason box and cannot fail on its content.
            .HeaderTitle = "Ursprungsfläche vor der Auftrennung festlegen"
            .Text = _App.Version.AppTitle
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Ortsbezeichnung")
            .VisibleColumns.Add("Ortskennung")

            .MultiSelect = False
        End With
        ' Only OK changes txtKennungUrsprungsflaeche; any other dialog result keeps its current
        ' text.
        If frmSearch.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            txtKennungUrsprungsflaeche.Value = CStr(frmSearch.SelectedValue("Ortskennung"))
        End If
        frmSearch.Dispose()
    End Sub

    ''' <summary>
    ''' Loss-reason edits re-run RefreshButtons as well, the same as the species and habitat-type
    ''' boxes.
    ''' </summary>
    Private Sub txtVerlustgruende_ValueChanged(ByVal Sender As Object) Handles txtVerlustgruende.ValueChanged
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Fills the area box from the place's current geometry. Only Polygon and MultiPolygon qualify,
    ''' so a point or line gets the same "no area geometry" error as a missing geometry.
    ''' </summary>
    Private Sub txtFlaechengroesse_ButtonClick(ByVal Sender As Object) Handles txtFlaechengroesse.ButtonClick
        Dim dblArea As Double

        If ValidGeometry Is Nothing Then
            _App.ShowMsgBox_Error("Diesem Ort ist bisher keine Flächengeometrie zugeordnet.")
        Else
            With ValidGeometry
                Select Case .OgcGeometryType
                    Case NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon, NetTopologySuite.Geometries.OgcGeometryType.Polygon
                        ' The geometry is passed with SRID 4326, and the Boolean result decides
                        ' between storing dblArea and showing the failure message.
                        If _App.NetObjects.GISFunctions.GetAreaAndLength(ValidGeometry, 4326, dblArea, 0) Then
                            ' CLng rounds halves to the nearest even number, so an area of 1234.5
                            ' is stored as "1234" and 1235.5 as "1236".
                            txtFlaechengroesse.Value = CStr(CLng(dblArea))
                        Else
                            _App.ShowMsgBox_Error("Die Flächengröße konnte nicht ermittelt werden.")
                        End If
                    Case Else
                        _App.ShowMsgBox_Error("Diesem Ort ist bisher keine Flächengeometrie zugeordnet.")
                End Select
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the area button above, but the result goes into txtFlaechengroesseUF. Both
    ''' measure the same ValidGeometry, so both boxes receive the same number.
    ''' </summary>
    Private Sub txtFlaechengroesseUF_ButtonClick(ByVal Sender As Object) Handles txtFlaechengroesseUF.ButtonClick
        Dim dblArea As Double

        If ValidGeometry Is Nothing Then
            _App.ShowMsgBox_Error("Diesem Ort ist bisher keine Flächengeometrie zugeordnet.")
        Else
            With ValidGeometry
                Select Case .OgcGeometryType
                    Case NetTopologySuite.Geometries.OgcGeometryType.MultiPolygon, NetTopologySuite.Geometries.OgcGeometryType.Polygon
                        If _App.NetObjects.GISFunctions.GetAreaAndLength(ValidGeometry, 4326, dblArea, 0) Then
                            txtFlaechengroesseUF.Value = CStr(CLng(dblArea))
                        Else
                            _App.ShowMsgBox_Error("Die Flächengröße konnte nicht ermittelt werden.")
                        End If
                    Case Else
                        _App.ShowMsgBox_Error("Diesem Ort ist bisher keine Flächengeometrie zugeordnet.")
                End Select
            End With
        End If
    End Sub

    ''' <summary>
    ''' Repeats the text held in the button's ToolTipTitle as an error message box.
    ''' </summary>
    Private Sub cmdHasErrors_Click(sender As Object, e As EventArgs) Handles cmdHasErrors.Click
        ' Nothing is shown while the button is hidden, or when its tooltip title is blank or only
        ' whitespace.
        If Not cmdHasErrors.Visible Then Exit Sub

        If cmdHasErrors.ToolTipTitle.Trim = "" Then Exit Sub

        _App.ShowMsgBox_Error(cmdHasErrors.ToolTipTitle.Trim)
    End Sub

    ''' <summary>
    ''' Switches to the form page whose number is stored in the selected list item's Tag.
    ''' </summary>
    Private Sub lstBereich_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstBereich.SelectedIndexChanged
        Dim objitem As ComponentFactory.Krypton.Toolkit.KryptonListItem

        objitem = CType(lstBereich.SelectedItem, ComponentFactory.Krypton.Toolkit.KryptonListItem)

        ' An item without a Tag leaves the current page unchanged.
        If objitem.Tag Is Nothing Then Exit Sub

        ' The Tag must convert to an integer, and that integer is passed to SelectPage as the page
        ' number.
        SelectPage(CInt(objitem.Tag))
    End Sub
End Class
