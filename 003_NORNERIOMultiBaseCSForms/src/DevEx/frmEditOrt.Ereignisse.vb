' Handles the events of the place-editing form: buttons inside the header fields, the footer
' buttons, the main splitter, the region lists and the FFH monitoring frame. The FFH buttons read
' the monitoring species (Art) or habitat type (LRT) fields, where a positive Art always wins over
' LRT. With that value they either request a site identifier from the shared functions or query
' tblGeometrie for other places with the same assignment and let the user pick one in a
' frmListSearch dialog. The area buttons measure ValidGeometry. Save handlers first pass CanStore,
' then call Store and persist the window layout under cRegistryName. Field and list changes end in
' RefreshButtons or RefreshListBereicheText.
Imports System.Data.Common
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite.Geometries
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls

Namespace DevEx
Partial Public Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "Ereignisse"

    ''' <summary>
    ''' Delegate signatures for notifications that carry the clsOrt they concern; each takes only
    ''' that place object.
    ''' </summary>
    Public Delegate Sub LockStatusChangedEventHandler(ByVal Ort As clsOrt)
    Public Delegate Sub OffiziellStatusChangedEventHandler(ByVal Ort As clsOrt)
    Public Delegate Sub Ort_AddNewEventHandler(ByVal Ort As clsOrt)

#End Region

#Region "Ereignisse - Button in Formularköpfen"

    ''' <summary>
    ''' Fills the FFH site identifier. If the field already holds text, Edit_IDOrtBfN takes over.
    ''' Otherwise a new identifier is requested, but only when the place has non-zero WGS84
    ''' coordinates and a monitoring species or habitat type is set.
    ''' </summary>
    Private Sub txtIDOrtFFHBFN_ButtonClick(Sender As Object) Handles txtIDOrtFFHBFN.ButtonClick
        Dim ID_Ort_FFH_BfN As String
        Dim ID_Art As Integer = 0
        Dim ID_LRT As Integer = 0

        ' Without a loaded place there are no coordinates or GUID to send, so the click is
        ' ignored.
        If Ort Is Nothing Then Exit Sub

        ' Trim makes a field holding only blanks count as empty, so it takes the generation path
        ' instead of the edit path.
        If txtIDOrtFFHBFN.Value.Trim <> "" Then
            Edit_IDOrtBfN()
        Else
            ' Coordinates that are not numeric and coordinates equal to zero get the same "no
            ' geometry" warning. Either coordinate failing is enough, so x=8.5 with y=0 is also
            ' rejected.
            If Not IsNumber(Ort.xWGS84) OrElse Not IsNumber(Ort.yWGS84) Then
                ZeigeMeldung(Nothing, "Keine Geometrie vorhanden", "Es wurde noch keine Geometrie für den Ort hinterlegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                If Ort.xWGS84 = 0 OrElse Ort.yWGS84 = 0 Then
                    ZeigeMeldung(Nothing, "Keine Geometrie vorhanden", "Es wurde noch keine Geometrie für den Ort hinterlegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' Non-numeric or empty field contents leave the ID at its default of 0, which
                    ' the next check treats as "not selected".
                    If IsNumber(Wert(txtIDArtFFHBFN)) Then ID_Art = Wert(txtIDArtFFHBFN)
                    If IsNumber(Wert(txtIDLRTFFHBFN)) Then ID_LRT = Wert(txtIDLRTFFHBFN)

                    ' At least one of the two IDs must be positive to continue. Only then does the
                    ' request below have a species or habitat type to work with.
                    If ID_Art = 0 AndAlso ID_LRT = 0 Then
                        ZeigeMeldung(Nothing, "Keine Monitoring-Art und kein Monitoring-LRT", "Es wurde noch keine Monitoring-Art oder ein Monitoring-LRT ausgewählt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else

                        ' Art takes precedence. With Art=17 and LRT=42 the call passes (17, 0).
                        ' With Art=0 and LRT=42 it passes (0, 42). So exactly one of the two IDs
                        ' is non-zero in every call.
                        If ID_Art > 0 Then
                            ID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(_App, ID_Art, 0, Ort.xWGS84, Ort.yWGS84, Ort.GUID_Ort)
                        Else
                            ID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(_App, 0, ID_LRT, Ort.xWGS84, Ort.yWGS84, Ort.GUID_Ort)
                        End If

                        ' The returned identifier is written straight into the field without
                        ' further checks.
                        txtIDOrtFFHBFN.Value = ID_Ort_FFH_BfN

                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both the Art and LRT fields share this handler, because the enabled state of the dependent
    ''' buttons follows from whichever of them is set.
    ''' </summary>
    Private Sub txtIDArtFFHBFN_ValueChanged(Sender As Object) Handles txtIDArtFFHBFN.ValueChanged, txtIDLRTFFHBFN.ValueChanged
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Lets the user pick the identifier of a replacement area from other places that have the same
    ''' FFH species (or, failing that, the same habitat type) and a non-empty BfN site identifier.
    ''' The current place is always excluded through its GUID.
    ''' </summary>
    Private Sub txtKennungErsatzflaeche_ButtonClick(Sender As Object) Handles txtKennungErsatzflaeche.ButtonClick
        Dim ds As DataSet = Nothing

        ' Prüfung 1 : FFH-Art festgelegt?

        If IsNumber(Wert(txtIDArtFFHBFN)) AndAlso CInt(Wert(txtIDArtFFHBFN)) > 0 Then
            ' Three SQL variants exist. The Access variant excludes only NULL identifiers. The SQL
            ' Server and fallback variants also exclude empty strings, so any other database uses
            ' the same text as SQL Server.
            Select Case _App.Database.DBMS
                Case eDBMS.Access_Jet_4
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(Wert(txtIDArtFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND NOT ID_Ort_FFH_BfN IS NULL " +
                                                  "ORDER BY Ortsbezeichnung")
                Case eDBMS.MSSQL_Server
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(Wert(txtIDArtFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " +
                                                  "ORDER BY Ortsbezeichnung")
                Case Else
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(Wert(txtIDArtFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " +
                                                  "ORDER BY Ortsbezeichnung")
            End Select
            ' An empty result ends the method with a warning. Otherwise the dialog below would
            ' list nothing but the "no selection" row.
            If ds.Tables(0).Rows.Count = 0 Then
                ZeigeMeldung(Nothing, "Keine passenden Orte vorhanden", "Es sind keine anderen Orte in der Datenbank mit der Zuordnung zu dieser FFH-Art und einer Ortskennung BfN vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
        ElseIf IsNumber(Wert(txtIDLRTFFHBFN)) AndAlso CInt(Wert(txtIDLRTFFHBFN)) > 0 Then
            ' Prüfung 1 : Ausgewählter Lebensraumtyp?

            Select Case _App.Database.DBMS
                Case eDBMS.Access_Jet_4
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(Wert(txtIDLRTFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND NOT ID_Ort_FFH_BfN IS NULL " +
                                                  "ORDER BY Ortsbezeichnung")
                Case eDBMS.MSSQL_Server
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(Wert(txtIDLRTFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " +
                                                  "ORDER BY Ortsbezeichnung")
                Case Else
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(Wert(txtIDLRTFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " +
                                                  "ORDER BY Ortsbezeichnung")
            End Select
            If ds.Tables(0).Rows.Count = 0 Then
                ZeigeMeldung(Nothing, "Keine passenden Orte vorhanden", "Es sind keine anderen Orte in der Datenbank mit der Zuordnung zu diesem LRT-Typ und einer Ortskennung BfN vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
        Else
            ' Neither field holds a positive ID, so there is no criterion for the query. The
            ' method returns before ds is used, which would otherwise still be Nothing.
            ZeigeMeldung(Nothing, "Keine Monitoring-Art und kein Monitoring-LRT", "Für diesen Ort ist bisher keine Monitoring-Art oder ein Monitoring-LRT festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Fügt den Eintrag für "- keine Auswahl -" hinzu
        Dim dr As DataRow

        ' Appends a row with an empty identifier. Picking it writes "" back into the target field,
        ' which lets the user clear an existing value through the same dialog.
        dr = ds.Tables(0).NewRow
        With dr
            .Item("Ortsbezeichnung") = "- keine Auswahl -"
            .Item("Ortskennung") = ""
        End With
        ds.Tables(0).Rows.Add(dr)

        ' Start the search form

        Using frmSearch As New frmListSearch("", "")
            ' Styling is applied before the properties below are set, so the title, columns and
            ' data source set afterwards are what the dialog shows.
            _App.NetObjects.Functions.SetStyle_ListSearch(frmSearch, _App)

            With frmSearch
                .SortedColumn = "Ortsbezeichnung"

                .Datatable = ds.Tables(0)
                ' The header depends on the Verlustgruende field. A value of 2250 shows
                ' "Verbundfläche festlegen", and every other value, including a non-numeric one
                ' that CInt can convert, shows "Ersatzfläche festlegen".
                Select Case CInt(Wert(txtVerlustgruende))
                    Case 2250 : .HeaderTitle = "Verbundfläche festlegen"
                    Case Else : .HeaderTitle = "Ersatzfläche festlegen"
                End Select
                .Text = _App.Version.AppTitle
                .ShowIndexColumn = False
                ' Only the name and the identifier columns are shown. The result of the query has
                ' no other columns anyway.
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Ortsbezeichnung")
                .VisibleColumns.Add("Ortskennung")
                .MultiSelect = False


            End With

            ' Only an OK result changes the field. Cancelling keeps the previous identifier.
            ' Disposal of the dialog comes from the Using block.
            If frmSearch.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtKennungErsatzflaeche.Value = CStr(frmSearch.SelectedValue("Ortskennung"))
            End If

        End Using
    End Sub

    ''' <summary>
    ''' Same flow as the replacement-area picker, but it fills the origin-area field. It also
    ''' restricts the candidates to places that have a tblGeometrieDetails row with ID_Referenz=2249
    ''' and ID_Zusatzinfo=123.
    ''' </summary>
    Private Sub txtKennungZusammenlegung_ButtonClick(Sender As Object) Handles txtKennungUrsprungsflaeche.ButtonClick
        Dim ds As DataSet = Nothing

        ' Prüfung 1 : FFH-Art festgelegt?

        If IsNumber(Wert(txtIDArtFFHBFN)) AndAlso CInt(Wert(txtIDArtFFHBFN)) > 0 Then
            ' The subquery is added to all three DBMS variants. The Access variant again differs
            ' only in not excluding empty identifiers.
            Select Case _App.Database.DBMS
                Case eDBMS.Access_Jet_4
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(Wert(txtIDArtFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND NOT ID_Ort_FFH_BfN IS NULL " & "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) " &
                                                  "ORDER BY Ortsbezeichnung")
                Case eDBMS.MSSQL_Server
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(Wert(txtIDArtFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " & "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) " &
                                                  "ORDER BY Ortsbezeichnung")
                Case Else
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_Art_FFH_BfN = " & CInt(Wert(txtIDArtFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " & "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) " &
                                                  "ORDER BY Ortsbezeichnung")
            End Select
            ' The warning text names the status [Auftrennung in mehrere Untersuchungsgebiete]
            ' because the subquery filter is what can leave the result empty even when matching
            ' species places exist.
            If ds.Tables(0).Rows.Count = 0 Then
                ZeigeMeldung(Nothing, "Keine passenden Orte vorhanden", "Es sind keine anderen Orte in der Datenbank mit der Zuordnung zu dieser FFH-Art und einer Ortskennung BfN vorhanden, die mit dem Status [Auftrennung in mehrere Untersuchungsgebiete] gekennzeichnet sind.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
        ElseIf IsNumber(Wert(txtIDLRTFFHBFN)) AndAlso CInt(Wert(txtIDLRTFFHBFN)) > 0 Then
            ' Prüfung 1 : Ausgewählter Lebensraumtyp?

            Select Case _App.Database.DBMS
                Case eDBMS.Access_Jet_4
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(Wert(txtIDLRTFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND NOT ID_Ort_FFH_BfN IS NULL " & "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) " &
                                                  "ORDER BY Ortsbezeichnung")
                Case eDBMS.MSSQL_Server
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(Wert(txtIDLRTFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " & "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) " &
                                                  "ORDER BY Ortsbezeichnung")
                Case Else
                    ds = _App.Database.GetDataset("SELECT Ortsbezeichnung AS Ortsbezeichnung, ID_Ort_FFH_BfN AS Ortskennung FROM tblGeometrie " +
                                                  "WHERE Flag_Deleted=0 AND ID_LRT_FFH_BfN = " & CInt(Wert(txtIDLRTFFHBFN)) &
                                                  " AND GUID_Ort <> " & FormatGUID(Ort.GUID_Ort, _App.Database.OLEDBConnection) &
                                                  " AND ID_Ort_FFH_BfN <> '' AND NOT ID_Ort_FFH_BfN IS NULL " & "AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieDetails WHERE ID_Referenz=2249 AND ID_Zusatzinfo=123) " &
                                                  "ORDER BY Ortsbezeichnung")
            End Select
            If ds.Tables(0).Rows.Count = 0 Then
                ZeigeMeldung(Nothing, "Keine passenden Orte vorhanden", "Es sind keine anderen Orte in der Datenbank mit der Zuordnung zu diesem LRT-Typ und einer Ortskennung BfN vorhanden, die mit dem Status [Auftrennung in mehrere Untersuchungsgebiete] gekennzeichnet sind.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
        Else
            ZeigeMeldung(Nothing, "Keine Monitoring-Art und kein Monitoring-LRT", "Für diesen Ort ist bisher keine Monitoring-Art oder ein Monitoring-LRT festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Fügt den Eintrag für "- keine Auswahl -" hinzu
        Dim dr As DataRow

        ' Same empty "- keine Auswahl -" row as in the replacement-area picker, so an origin
        ' identifier can be removed again.
        dr = ds.Tables(0).NewRow
        With dr
            .Item("Ortsbezeichnung") = "- keine Auswahl -"
            .Item("Ortskennung") = ""
        End With
        ds.Tables(0).Rows.Add(dr)

        ' Start the search form

        Using frmSearch As New frmListSearch("", "")
            _App.NetObjects.Functions.SetStyle_ListSearch(frmSearch, _App)

            With frmSearch
                .SortedColumn = "Ortsbezeichnung"

                .Datatable = ds.Tables(0)
                ' Unlike the replacement-area picker, the header here is fixed and does not depend
                ' on Verlustgruende.
                .HeaderTitle = "Ursprungsfläche vor der Auftrennung festlegen"
                .Text = _App.Version.AppTitle
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Ortsbezeichnung")
                .VisibleColumns.Add("Ortskennung")
                .MultiSelect = False


            End With

            If frmSearch.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtKennungUrsprungsflaeche.Value = CStr(frmSearch.SelectedValue("Ortskennung"))
            End If

        End Using
    End Sub

    ''' <summary>
    ''' Verlustgruende also selects the header text of the replacement-area dialog, and its value
    ''' feeds RefreshButtons through this handler.
    ''' </summary>
    Private Sub txtVerlustgruende_ValueChanged(Sender As Object) Handles txtVerlustgruende.ValueChanged
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Writes the area of the place geometry into the size field. Only Polygon and MultiPolygon
    ''' geometries are measured; points or lines get the same message as a missing geometry.
    ''' </summary>
    Private Sub txtFlaechengroesse_ButtonClick(Sender As Object) Handles txtFlaechengroesse.ButtonClick
        Dim Flaeche As Double

        If ValidGeometry Is Nothing Then
            _App.ShowMsgBox_Error("Keine Flächengeometrie vorhanden", "Diesem Ort ist bisher keine Flächengeometrie zugeordnet.")
        Else
            Select Case ValidGeometry.OgcGeometryType
                Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                    ' GetAreaAndLength receives the geometry together with the code 4326 and
                    ' returns the area through the ByRef Flaeche. Its Boolean result decides
                    ' between writing the value and showing an error.
                    If _App.NetObjects.GISFunctions.GetAreaAndLength(ValidGeometry, 4326, Flaeche) Then
                        ' CLng rounds to the nearest whole number, with halves going to the even
                        ' neighbour. So 1234.6 becomes "1235" and 1234.5 becomes "1234".
                        txtFlaechengroesse.Value = CStr(CLng(Flaeche))
                    Else
                        _App.ShowMsgBox_Error("Flächengröße nicht ermittelt", "Die Flächengröße konnte nicht ermittelt werden.")
                    End If
                Case Else
                    _App.ShowMsgBox_Error("Keine Flächengeometrie vorhanden", "Diesem Ort ist bisher keine Flächengeometrie zugeordnet.")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same measurement as for the size field, but it targets the UF size field. Both buttons
    ''' measure the same ValidGeometry, so they produce identical numbers.
    ''' </summary>
    Private Sub txtFlaechengroesseUF_ButtonClick(sender As Object) Handles txtFlaechengroesseUF.ButtonClick
        Dim Flaeche As Double

        If ValidGeometry Is Nothing Then
            _App.ShowMsgBox_Error("Keine Flächengeometrie vorhanden", "Diesem Ort ist bisher keine Flächengeometrie zugeordnet.")
        Else
            Select Case ValidGeometry.OgcGeometryType
                Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                    If _App.NetObjects.GISFunctions.GetAreaAndLength(ValidGeometry, 4326, Flaeche) Then
                        txtFlaechengroesseUF.Value = CStr(CLng(Flaeche))
                    Else
                        _App.ShowMsgBox_Error("Flächengröße nicht ermittelt", "Die Flächengröße konnte nicht ermittelt werden.")
                    End If
                Case Else
                    _App.ShowMsgBox_Error("Keine Flächengeometrie vorhanden", "Diesem Ort ist bisher keine Flächengeometrie zugeordnet.")
            End Select
        End If
    End Sub

#End Region

#Region "Standard-Schaltfläche in FormFooter"

    ''' <summary>
    ''' Saves the form layout under cRegistryName before closing. Close then also raises
    ''' FormClosing, which saves the status a second time without the registry name.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        Close()
    End Sub

    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick


        ' Opens help for the place context. The empty second argument passes no further topic.
        _App.System.ShowHelp(clsEnums.eHelpContext.Ort, "")
    End Sub

    ''' <summary>
    ''' Runs for every way of closing, including the window's close box, so the layout is also saved
    ''' when neither OK nor Cancel was used.
    ''' </summary>
    Private Sub frmEditOrt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle)

    End Sub

#Region "SplitContainerControl"

    ''' <summary>
    ''' Remembers the splitter position in the registry for this form.
    ''' </summary>
    Private Sub SplitContainer_Main_SplitterPositionChanged(sender As Object, e As EventArgs) Handles SplitContainer_Main.SplitterPositionChanged


        ' While _IsInit is false, position changes are not written. This covers changes made while
        ' the form is still being set up.
        If Not _IsInit Then Exit Sub

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistance_Main", SplitContainer_Main.SplitterPosition)

    End Sub


    ''' <summary>
    ''' Keeps IsShowZusatzfelder in step with whether the splitter panel is expanded.
    ''' </summary>
    Private Sub SplitContainer_Main_SplitGroupPanelCollapsed(sender As Object, e As SplitGroupPanelCollapsedEventArgs) Handles SplitContainer_Main.SplitGroupPanelCollapsed

        Dim ValueNew As Boolean

        If Not _IsInit Then Exit Sub


        ' An expanded panel means the extra fields are shown, hence the negation of Collapsed.
        ValueNew = Not SplitContainer_Main.Collapsed

        ' If the flag already matches, nothing happens, so RefreshButtons only runs on a real
        ' change.
        If ValueNew = IsShowZusatzfelder Then Exit Sub

        IsShowZusatzfelder = ValueNew

        RefreshButtons()
    End Sub


#End Region 'SplitContainerControl

#Region "Gebiete"

    ''' <summary>
    ''' Opens the region editor for a region chosen in the list. The list is reloaded only after the
    ''' dialog returns OK.
    ''' </summary>
    Private Sub Gebiete_Regionen_EditRegion(GUID_Region As String) Handles Gebiete_Regionen.EditRegion

        ' Without edit permission the request is ignored and no dialog opens.
        If Not CanEdit Then Exit Sub

        Using frmEditRegion As New frmEditRegion(_App, GUID_Region)

            ' Exit Sub inside Using still disposes the dialog. Skipping the refresh on Cancel
            ' leaves the list as it was.
            If frmEditRegion.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        End Using

        Gebiete_Regionen.RefreshData(True)
    End Sub

    ''' <summary>
    ''' Adding or removing journal, timeline, place-type or region entries changes the summary text
    ''' of these areas. Each of the four lists therefore calls RefreshListBereicheText.
    ''' </summary>
    Private Sub Gebiete_Journal_ItemChanged() Handles Gebiete_Journal.ItemAdded, Gebiete_Journal.ItemDeleted
        RefreshListBereicheText()
    End Sub

    Private Sub Gebiete_TimeLine_ItemChanged() Handles Gebiete_TimeLine.ItemAdded, Gebiete_TimeLine.ItemDeleted
        RefreshListBereicheText()
    End Sub

    Private Sub Gebiete_Ortstypen_ItemChanged() Handles Gebiete_Ortstypen.ItemAdded, Gebiete_Ortstypen.ItemDeleted
        RefreshListBereicheText()
    End Sub

    Private Sub Gebiete_Regionen_ItemChanged() Handles Gebiete_Regionen.ItemAdded, Gebiete_Regionen.ItemDeleted
        RefreshListBereicheText()
    End Sub

#End Region 'Gebiete


    ''' <summary>
    ''' Apply saves but keeps the form open. _DialogResult is set to OK so that a later close can
    ''' report the save, even if nothing else is changed.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick


        ' CanStore must agree before anything is written. If it declines, the form stays open and
        ' no result is set.
        If Not CanStore() Then Exit Sub

        _DialogResult = Windows.Forms.DialogResult.OK

        Cursor.Current = Cursors.WaitCursor

        ' Store is called without an argument here, while OK passes False. The wait cursor is
        ' shown only for the duration of the call.
        Store()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' OK saves the place, stores the layout and closes with the collected result.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        If Not CanStore() Then Exit Sub

        _DialogResult = Windows.Forms.DialogResult.OK

        Cursor.Current = Cursors.WaitCursor

        ' Store runs before the layout is saved and before Close, so a save that fails does not
        ' leave the form closed first.
        Store(False)

        _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)

        Cursor.Current = Cursors.Default

        UseWaitCursor = False

        ' _DialogResult is copied into the form's DialogResult right before Close, so the caller
        ' of ShowDialog receives OK.
        DialogResult = _DialogResult

        Close()
    End Sub


#End Region

#Region "Verschiedene Ereignisse"

    Private Sub txtHoehe_ButtonClick(Sender As Object) Handles txtHoehe.ButtonClick
        ' Berechnet die Höhe (ca.) aus der Geometrie erneut
        CalcHoehe()
    End Sub

    ''' <summary>
    ''' One handler serves all selection fields. It warns when the typed text does not match any
    ''' item in that field's list.
    ''' </summary>
    Private Sub Auswahlliste_ValidatingError(Sender As Object) Handles txtBetreuer.ValidatingError, txtEigentuemer.ValidatingError, txtPaechter.ValidatingError, txtLandschaftstyp.ValidatingError, txtGewaessertyp.ValidatingError, txtKastentyp.ValidatingError, txtBearbeiter.ValidatingError
        ZeigeMeldung(Nothing, "Ungültiger Wert", "Der eingegebene Wert ist kein Element der Liste." +
                                           vbNewLine + "Bitte wählen Sie ein Element aus der Liste aus.",
                        _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' The search for the origin name runs in SearchHerkunft.
    ''' </summary>
    Private Sub txtHerkunftsbezeichnung_ButtonClick(Sender As Object) Handles txtHerkunftsbezeichnung.ButtonClick
        SearchHerkunft()
    End Sub


#End Region

#Region "Entfernen ButtonEdit-Control"


    ''' <summary>
    ''' The button on the species field opens that field's context menu at the mouse position,
    ''' converted to client coordinates of the field. If no menu is attached, the click does
    ''' nothing.
    ''' </summary>
    Private Sub txtArt_ButtonClick(Sender As Object) Handles txtArt.ButtonClick

        If Not txtArt.ContextMenuDev Is Nothing Then txtArt.ContextMenuDev.ShowPopup(txtArt, txtArt.PointToClient(MousePosition))

    End Sub

#End Region

#Region "AuswahlknöpfeRahmen"
    ''' <summary>
    ''' Reacts only to the error button of the FFH monitoring frame, which is identified by
    ''' comparing its key with cKnopfFFHFehler.
    ''' </summary>
    Private Sub RootFFHMonitoring_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles RootFFHMonitoring.CustomButtonClick

        If KennungVon(e) = cKnopfFFHFehler Then
            ' With an empty or blank error text the click shows nothing. Otherwise the collected
            ' FFH error text is displayed.
            If _FFHFehlertext.Trim = "" Then
            Else
                _App.ShowMsgBox_Error("FFH-Angaben fehlerhaft", _FFHFehlertext.Trim)
            End If

        End If
    End Sub

#End Region

#Region "Freigebelinks_offiziell"


    ''' <summary>
    ''' When the form first appears, it opens the Grunddaten page and puts the cursor in the place
    ''' name field. The wait cursor from loading is reset here.
    ''' </summary>
    Private Sub frmEditOrt_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Without an application context, no page or field can be set up, so nothing is done.
        If _App Is Nothing Then Exit Sub

        Call SelectPage(ePages.Grunddaten)

        txtOrtsbezeichnung.Focus()

        Cursor.Current = Cursors.Default

    End Sub

#End Region

End Class
End Namespace
