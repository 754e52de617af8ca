' Refreshes the Zusatzmodule control and everything it contains. RefreshData passes the current
' Ort, Aufnahme or GUID_Aufnahme to each visible sub-module and reloads it, sets the location
' group caption from AddInType, then redraws the map, reloads the child grids linked to the Ort
' and refills the observation list. LoadBeobachtung looks up a tblDaten record by GUID and takes
' its add-in type, plus either its group GUID (for Erfassung_Probe) or its Ort GUID, into the
' control's properties. FillGrid binds table 0 of AddInDataList's dataset to the grid, optionally
' resetting the list first, and shows a wait cursor while it works.
#Region "   Imports"

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType

Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevExtensions
Imports NORNERIO.Standard.Controls.DevEx

Imports NORNERIO.MultiBaseCS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

#End Region

Namespace DevEx
Partial Public Class Zusatzmodule
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "   Eigenschaften"



#End Region

#Region "   Funktionen"

    ''' <summary>
    ''' Only visible sub-modules are updated, so a hidden one keeps its old values until a later
    ''' call finds it visible. Most sub-modules receive Ort. The Gewoelle details take
    ''' GUID_Aufnahme, and the Gewoelle data module takes the whole Aufnahme plus the
    ''' write-protection flag. ReloadDataset reaches only the final list refresh.
    ''' </summary>
    Private Sub RefreshData(ByVal ReloadDataset As Boolean)

        If Zusatzmodule_Daten.Visible = True Then
            Zusatzmodule_Daten.Ort = Ort
            Zusatzmodule_Daten.RefreshData()
        End If

        If Zusatzmodule_Daten_Fische_Standard.Visible = True Then
            Zusatzmodule_Daten_Fische_Standard.Ort = Ort
            Zusatzmodule_Daten_Fische_Standard.RefreshData()
        End If

        If Zusatzmodule_Daten_Grossvoegel.Visible = True Then
            Zusatzmodule_Daten_Grossvoegel.Ort = Ort
            Zusatzmodule_Daten_Grossvoegel.RefreshData()
        End If

        If Zusatzmodule_Details_Fische_Standard.Visible = True Then
            Zusatzmodule_Details_Fische_Standard.Ort = Ort
            Zusatzmodule_Details_Fische_Standard.RefreshData()
        End If

        If Zusatzmodule_Details_Grossvoegel.Visible = True Then
            Zusatzmodule_Details_Grossvoegel.Ort = Ort
            Zusatzmodule_Details_Grossvoegel.RefreshData()
        End If

        ' This module alone is called with an argument, True; the others use a parameterless
        ' RefreshData.
        If Zusatzmodule_Details_Gewoelle.Visible = True Then
            Zusatzmodule_Details_Gewoelle.GUID_Aufnahme = GUID_Aufnahme
            Zusatzmodule_Details_Gewoelle.RefreshData(True)
        End If

        If Zusatzmodule_Details_Ort.Visible = True Then
            Zusatzmodule_Details_Ort.Ort = Ort
            Zusatzmodule_Details_Ort.RefreshData()
        End If

        If Zusatzmodule_Daten_Gewoelle.Visible = True Then
            Zusatzmodule_Daten_Gewoelle.Aufnahme = Aufnahme
            Zusatzmodule_Daten_Gewoelle.IsWriteProtected = IsWriteProtected
            Zusatzmodule_Daten_Gewoelle.RefreshData()
        End If

        If Zusatzmodule_Details_Biber.Visible = True Then
            Zusatzmodule_Details_Biber.Ort = Ort
            Zusatzmodule_Details_Biber.RefreshData()
        End If

        If Zusatzmodule_Details_Fledermaeuse.Visible = True Then
            Zusatzmodule_Details_Fledermaeuse.Ort = Ort
            Zusatzmodule_Details_Fledermaeuse.RefreshData()
        End If

        ' An AddInType not listed here leaves grpOrt's caption as it was before the call.
        Select Case AddInType

            Case clsEnums.eAddInType.Erfassung_Artnachweis, clsEnums.eAddInType.Basisdaten_Fliessgewaesser, clsEnums.eAddInType.Journal_Verweis_naturschutzfachliche_Follow_Up, clsEnums.eAddInType.SaeugetierNetz_Journal_Verweis_naturschutzfachliche_Follow_Up
                grpOrt.Text = "Angaben zu diesem Fundort"
            Case clsEnums.eAddInType.Erfassung_Biberrevier
                grpOrt.Text = "Angaben zu diesem Biberrevier"
            Case clsEnums.eAddInType.Erfassung_Befischung
                grpOrt.Text = "Angaben zu dieser Probestelle"
            Case clsEnums.eAddInType.Erfassung_Brut_Schlaf_Rastplatz
                grpOrt.Text = "Angaben zu diesem Brut-, Schlaf-/Rastplatz"
            Case clsEnums.eAddInType.Erfassung_Probe
                grpOrt.Text = "Angaben zu dieser Aufnahme"

        End Select

        ' These run after the sub-modules and in this order: map, then the Ort-linked child grids,
        ' then the observation list.
        Me.RefreshMap()
        Me.RefreshChildOrte()
        Me.RefreshList(ReloadDataset)

    End Sub

    ''' <summary>
    ''' Each visible child grid is re-pointed at the current GUID_Ort and refilled with True.
    ''' </summary>
    Public Sub RefreshChildOrte()

        If Zusatzmodule_Biberrevieritems.Visible = True Then
            With Zusatzmodule_Biberrevieritems
                .GUID_Ort = GUID_Ort
                .FillGrid(True)
            End With
        End If

        If Zusatzmodule_Journal.Visible = True Then
            With Zusatzmodule_Journal
                .GUID_Ort = GUID_Ort
                ' The journal includes child Orte only when the add-in is a Biberrevier capture.
                Select Case AddInType
                    Case clsEnums.eAddInType.Erfassung_Biberrevier
                        .AddChildOrte = True
                    Case Else
                        .AddChildOrte = False
                End Select
                .FillGrid(True)
            End With
        End If

        If Zusatzmodule_Dokumentation.Visible = True Then
            With Zusatzmodule_Dokumentation
                .GUID_Ort = GUID_Ort
                .FillGrid(True)
            End With
        End If

    End Sub

    Public Sub RefreshMap()

        Dim xWGS84, yWGS84 As Double
        Dim Geo As NetTopologySuite.Geometries.Geometry = Nothing

        ' The check comes before SuspendLayout, so leaving early never leaves the map's layout
        ' suspended.
        If MapViewer.Visible = False Then Exit Sub

        With MapViewer
            .SuspendLayout()
            .ClearOverlays()
            .ClearFundpunkt()
        End With

        ' Without geometry, the coordinates stay 0 and Geo stays Nothing, yet the Case Else branch
        ' below still calls AddBeobachtung with those values.
        If Me.HasGeometry = True Then

            xWGS84 = 0
            yWGS84 = 0

            ' IsUseAufnahme makes the Aufnahme's own Ort the source of geometry and coordinates
            ' instead of _Ort.
            If Me.IsUseAufnahme = True Then

                Geo = _Aufnahme.Ort.Geometry
                xWGS84 = _Aufnahme.Ort.xWGS84
                yWGS84 = _Aufnahme.Ort.yWGS84

            Else

                Geo = _Ort.Geometry
                xWGS84 = _Ort.xWGS84
                yWGS84 = _Ort.yWGS84

            End If

        End If

        Select Case _DetailModus

            ' In Biberrevierkarte mode the map is drawn from the Ort GUID, whatever HasGeometry
            ' says, and only when _Ort is set.
            Case eDetailModus.Biberrevierkarte

                If Not _Ort Is Nothing Then
                    Me.MapViewer.AddOrt_Biberrevierkarte(_Ort.GUID_Ort, Nothing)
                End If

            Case Else

                Me.MapViewer.AddBeobachtung(xWGS84, yWGS84, "", Geo)

        End Select

        With MapViewer
            .ZoomToGeometries()
            .RefreshMap(False, False)
            ' This ResumeLayout balances the SuspendLayout made earlier in this method.
            .ResumeLayout(True)
            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' The add-observation header button is enabled or disabled from CanAddBeobachtung after the
    ''' grid has been refilled.
    ''' </summary>
    Public Sub RefreshList(ByVal ReloadDataset As Boolean)

        FillGrid(ReloadDataset)

        If CanAddBeobachtung = False Then
            Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAdd, False)
        Else
            Kopfschaltflaechen.Freigeben(grpBeobachtungen, cKnopf_BeobachtungAdd, True)
        End If

    End Sub

    ''' <summary>
    ''' With OnlyVisibleRows, only the rows from TopRowIndex to BottomRowIndex are measured;
    ''' otherwise the other overload is used with True.
    ''' </summary>
    Public Sub SetColumnWidthsResizeToFit(ByVal MaxColumnWidth As Integer, ByVal OnlyVisibleRows As Boolean)

        If OnlyVisibleRows = True Then
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, GridGroupingControl.TopRowIndex, GridGroupingControl.BottomRowIndex)
        Else
            GridGroupingControl.SetColumnWidthsResizeToFit(MaxColumnWidth, True)
        End If

    End Sub

    ''' <summary>
    ''' Returns False without changing any property when _App is missing, the input is blank or not
    ''' a GUID, or ID_AddIn comes back 0. NZ maps a null lookup to 0, so a GUID with no tblDaten row
    ''' also gives False. All three lookups use the same GUID_Daten criterion.
    ''' </summary>
    Public Function LoadBeobachtung(ByVal GUID_Daten As String) As Boolean

        Dim ID_AddIn As Integer
        Dim GUID_Auf As String = ""
        Dim GUID_Ort As String = ""
        Dim ParsedGuid As Guid

        If _App Is Nothing Then Return False
        If GUID_Daten.Trim = "" Then Return False
        If Not Guid.TryParse(GUID_Daten.Trim, ParsedGuid) Then Return False

        ID_AddIn = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_AddIn", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
        If ID_AddIn = 0 Then Return False

        ' A Probe record is tied to an Aufnahme through its GUID_Group; every other add-in type is
        ' tied to an Ort.
        If ID_AddIn = clsEnums.eAddInType.Erfassung_Probe Then

            GUID_Auf = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Group", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            If GUID_Auf.Trim = "" Then Return False

        Else

            GUID_Ort = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblDaten", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
            If GUID_Ort.Trim = "" Then Return False

        End If

        ' The local GUID_Ort hides the property of the same name, so the property is reached below
        ' only through Me.GUID_Ort.
        Me.AddInType = CType(ID_AddIn, clsEnums.eAddInType)

        ' By this point exactly one of the two locals is non-blank, so only one of the two
        ' properties is assigned.
        If GUID_Auf.Trim <> "" Then
            Me.GUID_Aufnahme = GUID_Auf
        ElseIf GUID_Ort.Trim <> "" Then
            Me.GUID_Ort = GUID_Ort
        End If

        Return True

    End Function

    ''' <summary>
    ''' Leaving early here happens before the wait cursor is set, so nothing needs to be restored.
    ''' </summary>
    Private Sub FillGrid(Optional ReloadDataset As Boolean = False)

        Dim ds As DataSet
        Dim zeit10, zeit20 As Date

        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        zeit10 = Now 'Debug

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the slower work starts.
        System.Windows.Forms.Application.DoEvents()

        If ReloadDataset = True Then
            ' With True, AddInDataList is reset before its Dataset is read.
            AddInDataList.Reset()
        End If

        ds = AddInDataList.Dataset
        ' When there is no dataset, the cursor is restored and the grid keeps whatever it showed
        ' before.
        If ds Is Nothing Then

            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            System.Windows.Forms.Application.DoEvents()

            Return

        End If

        SetGridOptions()

        With GridGroupingControl
            .BeginUpdate()
            .SetDataSource(ds:=ds.Tables(0), KeepGrouping:=False, Srt_Flt:=True)   ' für neuen Recordset!
            ' SetGridOptions turns the filter bar off, and this line then applies the control's
            ' own IsShowFilterBar once the new data source is set.
            .IsShowFilterBar = IsShowFilterBar
        End With

        ' The field name is stored even when the grid lacks that column; the icon list is attached
        ' only when the column exists.
        _KategorieIconsField = Me.FirstVisibleField
        If GridGroupingControl.Column_Contains(Me.FirstVisibleField) = True Then
            GridGroupingControl.SpalteBildliste(Me.FirstVisibleField) = _ImageList_KategorieIcons
        End If

        Select Case _AddInType

            Case clsEnums.eAddInType.Erfassung_Biberrevier
                grpBeobachtungen.Text = "Beobachtungen in diesem Biberrevier"
            Case clsEnums.eAddInType.Erfassung_Befischung
                grpBeobachtungen.Text = "Beobachtungen dieser Befischung"
            Case clsEnums.eAddInType.Erfassung_Probe
                grpBeobachtungen.Text = "Beobachtungen dieser Aufnahme"
            Case Else
                grpBeobachtungen.Text = "Beobachtungen am Fundort"

        End Select

        zeit20 = Date.Now 'Debug
        With GridGroupingControl
            .EndUpdate(True)
            ' Runs after EndUpdate so column widths are fitted to the new data, capped at 400.
            .SpaltenbreitenAutomatischAnpassen(400)
            With GridGroupingControl : .Refresh() : End With

        End With

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Reads _App.Optionen without a null check; FillGrid, its caller here, has already returned
    ''' when _App is Nothing. The grid is always left read-only.
    ''' </summary>
    Private Sub SetGridOptions()

        With GridGroupingControl
            .FilterBarModus = Standard.Controls.DevEx.GridEx.eFilterBarModus.Simple
            .IsShowFilterBar = False
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            .BildlaufWaagerecht = Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
            .BildlaufSenkrecht = Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf

            .IsReadOnly = True
        End With

    End Sub

#End Region

End Class
End Namespace
