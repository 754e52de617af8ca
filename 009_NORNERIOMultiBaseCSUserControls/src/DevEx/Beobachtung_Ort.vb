' Shows and edits the location part of an observation inside a DevExpress layout group: place
' name, coordinates, TK25 and LAEA grid text, tolerance, region, altitude, biotope, shape info and
' synonyms or number. The host sets Application first, which builds the header buttons, then the
' observation, the find point and the permission flags. RefreshDesign, RefreshEnabled,
' RefreshBackColors and the RefreshData methods then read those fields and the application options
' to lay out, lock and fill the editors. The tolerance, region and biotope drop-downs get their
' rows through CheckCombo from the application's combo-box datasets, and a wanted value is added
' if missing. User actions leave the control only as events, and CanStore checks the required
' fields before a save.
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses


Namespace DevEx
''' <summary>
''' Nearly every method reads options or NetObjects through _App, so Application must be set before
''' the refresh, fill or check methods do anything useful.
''' </summary>
Public Class Beobachtung_Ort
    Inherits ctlBase

#Region "Properties"

    ''' <summary>
    ''' Entry point to options, NetObjects, shape info and system colours; most public methods
    ''' return early while it is Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Supplies the category ID for the drop-down data and the stored values that CanStore compares
    ''' against; CheckCombo does nothing and CanStore returns True while it is Nothing.
    ''' </summary>
    Private _Beobachtung As clsBeobachtung = Nothing
    ''' <summary>
    ''' Source of the coordinates and TK25/LAEA grid codes shown by RefreshDataFundpunkt and
    ''' SetRasterAngaben; without it the coordinate fields are blanked or left unchanged.
    ''' </summary>
    Private _Fundpunkt As clsFundpunkt = Nothing
    ''' <summary>
    ''' The four flags below are plain stores; setting them changes nothing on screen until
    ''' RefreshEnabled is called, which also refreshes the header symbol and buttons.
    ''' </summary>
    Private _CanEditBeobachtung As Boolean = False
    Private _CanEditOrtData As Boolean = False
    Private _IsBasisort As Boolean = False
    Private _HatOrt As Boolean = False

#End Region

#Region "Private Variables"
    ''' <summary>
    ''' One-pixel-wide blank image, built once in RefreshHeaderSymbol and reused whenever the
    ''' control has no place.
    ''' </summary>
    Private _LeeresKopfsymbol As Image = Nothing
    ''' <summary>
    ''' Created on first use of the Zeilenlayout property, bound to the Root group.
    ''' </summary>
    Private _Zeilenlayout As clsZeilenlayout = Nothing
    ''' <summary>
    ''' Header buttons are created together in CreateHeaderButtons; _cmdRasterAssistent also serves
    ''' as the marker that creation has already happened.
    ''' </summary>
    Private _cmdRasterAssistent As GroupBoxButton = Nothing
    Private _cmdCoordsCode As GroupBoxButton = Nothing
    Private _cmdSearch As GroupBoxButton = Nothing
    Private _cmdShowMap As GroupBoxButton = Nothing
    Private _cmdMenu As GroupBoxButton = Nothing

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised for the three drop-down fields and for the place name and altitude fields, passing
    ''' the field itself and its LastValue.
    ''' </summary>
    Public Event ValueChanged(Sender As Object, LastValue As String)
    Public Event SearchOrtClick()
    Public Event CalcHoeheClick()
    Public Event ShowInMapClick()
    Public Event RasterAssistentClick()
    Public Event CoordsCodeClick()
    ''' <summary>
    ''' The position is in screen coordinates near the top right corner of the control, so the host
    ''' can open its menu there.
    ''' </summary>
    Public Event MenuClick(ScreenPosition As Drawing.Point)

#End Region

#Region "Public Properties"

    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Setting Application again does not duplicate buttons or click handlers, because
            ' CreateHeaderButtons returns once the buttons exist.
            _App = value
            If _App IsNot Nothing Then
                CreateHeaderButtons()
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Beobachtung As clsBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set(value As clsBeobachtung)
            _Beobachtung = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Fundpunkt As clsFundpunkt
        Get
            Return _Fundpunkt
        End Get
        Set(value As clsFundpunkt)
            _Fundpunkt = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property CanEditBeobachtung As Boolean
        Get
            Return _CanEditBeobachtung
        End Get
        Set(value As Boolean)
            _CanEditBeobachtung = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property CanEditOrtData As Boolean
        Get
            Return _CanEditOrtData
        End Get
        Set(value As Boolean)
            _CanEditOrtData = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property IsBasisort As Boolean
        Get
            Return _IsBasisort
        End Get
        Set(value As Boolean)
            _IsBasisort = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property HatOrt As Boolean
        Get
            Return _HatOrt
        End Get
        Set(value As Boolean)
            _HatOrt = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Ortsbezeichnung As String
        Get
            Return txtOrtsbezeichnung.Value
        End Get
        Set(value As String)
            txtOrtsbezeichnung.Value = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Toleranz As String
        Get
            Return CStr(txtToleranz.Value)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Region As String
        Get
            Return CStr(txtRegion.Value)
        End Get
        Set(value As String)
            txtRegion.Value = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Biotop As String
        Get
            Return CStr(txtBiotop.Value)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public Property Hoehe As String
        Get
            Return txtHoehe.Value
        End Get
        Set(value As String)
            txtHoehe.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Gives callers the editor itself, e.g. to focus it or read its state, not just its text.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property FeldOrtsbezeichnung As Eingabe
        Get
            Return txtOrtsbezeichnung
        End Get
    End Property

    Private ReadOnly Property Zeilenlayout As clsZeilenlayout
        Get
            ' Lazy creation means the row layout helper only exists once RefreshDesign first needs
            ' it.
            If _Zeilenlayout Is Nothing Then
                _Zeilenlayout = New clsZeilenlayout(Root)
            End If
            Return _Zeilenlayout
        End Get
    End Property

    ''' <summary>
    ''' Reads straight through _App, so any caller running while _App is Nothing gets a
    ''' NullReferenceException.
    ''' </summary>
    Private ReadOnly Property Optionen As clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property

#End Region

#Region "Public Methoden"

    ''' <summary>
    ''' Makes sure the given drop-down (tolerance, region or biotope) has a row table, contains
    ''' sValue and shows it. Other controls passed in are ignored.
    ''' </summary>
    Public Sub CheckCombo(Control As Object, sValue As String)

        ' Passed to AddDataTable as the comparison column list, holding only the dataset's display
        ' member.
        Dim Compare As List(Of String) = New List(Of String)

        ' The category ID of the observation is needed to load the rows, so nothing happens
        ' without one.
        If _Beobachtung Is Nothing Then Exit Sub

        ' The tolerance table is rebuilt when the field has none yet or the dataset is not in the
        ' cache; it is sorted by ID_Sort ascending.
        If Control Is txtToleranz Then

            ' Nachschauen nach den aktuellen Werten
            If (txtToleranz.DataTable Is Nothing) Or Not (_App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Toleranz)) Then
                Compare.Clear()
                Compare.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz))
                With txtToleranz
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranz, True, _Beobachtung.ID_Kategorie, 0, "", ""),
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz),
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz),
                                  Compare)
                    .SortedColumn = "ID_Sort"
                    .SortDirection = ComponentModel.ListSortDirection.Ascending
                End With
            Else
                ' An existing table is reused: ClearValues is run on it instead of loading it
                ' again.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz)
            End If

            ' Nach dem Wert suchen, ggf. hinzufügen
            ' und diesen beim Formular setzen
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, CStr(sValue)) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, CStr(sValue))
            End If
            ' The field is only redrawn when it reports MustRefresh, which avoids repainting on
            ' every call.
            If txtToleranz.MustRefresh Then txtToleranz.Refresh()
            txtToleranz.Value = sValue

        End If

        If Control Is txtRegion Then

            ' Nachschauen nach den aktuellen Werten
            If (txtRegion.DataTable Is Nothing) Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Region, txtRegion.Ticks) Then
                Compare.Clear()
                Compare.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Region))
                With txtRegion
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Region, True, _Beobachtung.ID_Kategorie, 0, "", ""),
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Region),
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Region),
                                  Compare)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtRegion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Region)
            End If

            ' Nach dem Wert suchen, ggf. hinzufügen
            ' und diesen beim Formular setzen
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRegion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Region, CStr(sValue)) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtRegion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Region, CStr(sValue))
            End If
            If txtRegion.MustRefresh Then txtRegion.Refresh()
            txtRegion.Value = sValue
            ' Storing the dataset ticks after loading lets the next call skip the rebuild until
            ' the dataset changes again.
            txtRegion.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Region)

        End If

        If Control Is txtBiotop Then

            ' Nachschauen nach den aktuellen Werten
            If (txtBiotop.DataTable Is Nothing) Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Biotop, txtBiotop.Ticks) Then
                Compare.Clear()
                Compare.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop))
                With txtBiotop
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Biotop, True, _Beobachtung.ID_Kategorie, 0, "", ""),
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop),
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop),
                                  Compare)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop)
            End If

            ' Nach dem Wert suchen, ggf. hinzufügen
            ' und diesen beim Formular setzen
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop, CStr(sValue)) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBiotop.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop, CStr(sValue))
            End If
            If txtBiotop.MustRefresh Then txtBiotop.Refresh()
            txtBiotop.Value = sValue
            ' Same bookkeeping as for the region field, so IsUpdated can compare against this
            ' load.
            txtBiotop.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Biotop)

        End If

    End Sub

    ''' <summary>
    ''' Closes any open drop-down popup of the three combo fields, e.g. before the host switches
    ''' records.
    ''' </summary>
    Public Sub CloseCombos()

        txtToleranz.ClosePopup(False)
        txtRegion.ClosePopup(False)
        txtBiotop.ClosePopup(False)

    End Sub

    ''' <summary>
    ''' Lets the fields clear their own tables, whereas ClearForm drops the tables by setting them
    ''' to Nothing, which makes the next CheckCombo rebuild them.
    ''' </summary>
    Public Sub ClearDataTables()

        txtToleranz.ClearDataTable()
        txtRegion.ClearDataTable()
        txtBiotop.ClearDataTable()

    End Sub

    ''' <summary>
    ''' Fills the X/Y fields, the group caption, the axis labels and the shape info for a point
    ''' given in WGS84 degrees, projecting it to the view's coordinate system when that is possible.
    ''' </summary>
    Public Sub RefreshDataFundpunkt(Optional ByVal xWGS84 As Double = 0, Optional ByVal yWGS84 As Double = 0)

        ' Starts as WGS84; it only changes when projection to the view system succeeds.
        Dim EPSG As Integer = 4326
        Dim bSuperGenau As Boolean
        Dim sappendix As String = ""

        If _App Is Nothing Then Exit Sub
        If _Fundpunkt Is Nothing Then
            txtX.Value = ""
            txtY.Value = ""
            Exit Sub
        End If

        ' Both arguments 0 means "use the find point", so a genuine (0,0) input always falls back
        ' to _Fundpunkt.X and Y.
        If (xWGS84 = 0 And yWGS84 = 0) Then
            xWGS84 = _Fundpunkt.X
            yWGS84 = _Fundpunkt.Y
        End If

        ' Shape info is only queried when the option is on and the provider can answer; otherwise
        ' the field is blanked.
        bSuperGenau = Optionen.ViewControlSettings.IsShapeInformationen AndAlso _App.ShapeInfo.CanGetShapeInfo
        If bSuperGenau Then
            txtShapeInfo.Value = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, True)
        Else
            txtShapeInfo.Value = ""
        End If

        ' If both values are still 0 after the fallback, the point counts as unset and X/Y are
        ' cleared.
        If xWGS84 <> 0 Or yWGS84 <> 0 Then
            If _App.Optionen.ViewSettings.EPSG <> 4326 Then
                ' Check, ob das erlaubt ist...
                _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
                ' A point outside the extended WGS84 bounds of the view system is shown in WGS84
                ' degrees with " (WGS84)" appended, e.g. "8° ... (WGS84)".
                If Not _App.NetObjects.CoordSys.IsInBoundsExtendedWGS84(xWGS84, yWGS84) Then
                    EPSG = 4326
                    sappendix = " (WGS84)"
                Else
                    ' Dann projezieren
                    If Not _App.NetObjects.Projection.ProjectPoint(xWGS84, yWGS84, 4326, _App.Optionen.ViewSettings.EPSG) Then
                        ' Kann irgendwas nicht...
                        xWGS84 = _Fundpunkt.X
                        ' On failure the values are reset to the find point's own coordinates and
                        ' shown as WGS84.
                        yWGS84 = _Fundpunkt.Y
                        EPSG = 4326
                        sappendix = " (WGS84)"
                    Else
                        EPSG = _App.Optionen.ViewSettings.EPSG
                    End If
                End If
            End If
            ' The caption and axis labels follow the EPSG actually used, so a WGS84 fallback shows
            ' WGS84 labels even when the view system is different.
            Root.Text = "Ort / " & _App.NetObjects.CoordSystems.GetName(EPSG)
            itemX.Text = _App.NetObjects.CoordSystems.GetLabelX(EPSG)
            itemY.Text = _App.NetObjects.CoordSystems.GetLabelY(EPSG)
            txtX.AccessibleName = itemX.Text
            txtY.AccessibleName = itemY.Text

            ' These codes are formatted as degree strings in the configured notation; the boolean
            ' argument differs between X and Y.
            Select Case EPSG
                Case 4178, 4258, 4314, 4326

                    txtX.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(xWGS84, _App.Optionen.ViewSettings.Notation, False, False) & sappendix
                    txtY.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(yWGS84, _App.Optionen.ViewSettings.Notation, True, False) & sappendix

                Case Else
                    If _App.NetObjects.CoordSystems.HasDecimals(EPSG) Then
                        ' Rounds to 8 decimals and shows a comma as decimal separator, e.g.
                        ' 12.3456789012 becomes "12,3456789".
                        txtX.Value = Math.Round(xWGS84, 8).ToString.Replace(".", ",")
                        txtY.Value = Math.Round(yWGS84, 8).ToString.Replace(".", ",")
                    Else
                        ' CInt rounds to the nearest integer with ties to even, e.g. 3.5 gives "4"
                        ' but 2.5 gives "2".
                        txtX.Value = CStr(CInt(xWGS84))
                        txtY.Value = CStr(CInt(yWGS84))
                    End If
            End Select
        Else
            txtX.Value = ""
            txtY.Value = ""
        End If

    End Sub

    ''' <summary>
    ''' Fills every location field from explicit values, e.g. a stored place, without using
    ''' _Fundpunkt except as the coordinate fallback in RefreshDataFundpunkt.
    ''' </summary>
    Public Sub RefreshDataOrt(ByVal Ortsbezeichnung As String,
                              ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal ID_Toleranz As Integer, ByVal TK25Raster As Integer?,
                              ByVal TK25Quadrant_Text As String, ByVal TK25RasterValue As String, ByVal LAEACellCode As Integer?,
                              ByVal LAEARasterValue As String, ByVal LAEA1CellCode As Integer?, ByVal Region As String, ByVal Hoehe As Integer?,
                              ByVal Biotop As String, ByVal Synonyme As String, ByVal Nummer As String)

        Dim sb As New Text.StringBuilder

        ' Coordinates first, so caption and labels match before the grid texts are built.
        RefreshDataFundpunkt(xWGS84, yWGS84)


        ' With a point, the passed raster texts are replaced by ones computed from a temporary
        ' find point for the given tolerance, so the grid text always matches the coordinates.
        If xWGS84 <> 0 Or (yWGS84 <> 0) Then
            With New clsFundpunkt()
                .SetNewFundpunkt(xWGS84, yWGS84, 4326)
                TK25RasterValue = .TK25RasterText(ID_Toleranz)
                LAEARasterValue = .LAEA10RasterText(ID_Toleranz)
            End With
        End If

        txtOrtsbezeichnung.Value = Ortsbezeichnung

        ' The MTB text grows with the available parts, e.g. sheet 1234, quadrant "2", raster "3"
        ' gives "1234 / 2 / 3"; without a quadrant only "1234" is shown, and a missing or
        ' non-positive sheet blanks the field.
        If TK25Raster IsNot Nothing Then
            If TK25Raster.Value > 0 Then
                If TK25RasterValue.Trim <> "" AndAlso TK25Quadrant_Text.Trim <> "" Then
                    txtMTB.Value = CStr(TK25Raster.Value) & " / " & TK25Quadrant_Text & " / " & TK25RasterValue
                ElseIf TK25Quadrant_Text.Trim <> "" Then
                    txtMTB.Value = CStr(TK25Raster.Value) & " / " & TK25Quadrant_Text
                Else
                    txtMTB.Value = CStr(TK25Raster.Value)
                End If
            Else
                txtMTB.Value = ""
            End If
        Else
            txtMTB.Value = ""
        End If

        ' LAEA text is the 10 km cell name, then the raster value, then the 1 km cell name, each
        ' part only when present, joined with " / ".
        If LAEACellCode IsNot Nothing Then
            If LAEACellCode.Value > 0 Then
                sb.Append(_App.NetObjects.GISFunctions.GetLAEA10CellName(LAEACellCode.Value))
                If LAEARasterValue.Trim <> "" Then sb.Append(" / " & LAEARasterValue)
                If LAEA1CellCode IsNot Nothing Then
                    If LAEA1CellCode.Value > 0 Then sb.Append(" / " & _App.NetObjects.GISFunctions.GetLAEA1CellName(LAEA1CellCode.Value))
                End If
                txtLAEA.Value = sb.ToString
            Else
                txtLAEA.Value = ""
            End If
        Else
            txtLAEA.Value = ""
        End If

        ' Each drop-down value goes through CheckCombo so that its table is loaded and the value
        ' exists in it before it is shown.
        CheckCombo(txtToleranz, CStr(ID_Toleranz))
        CheckCombo(txtRegion, Region)

        If Hoehe IsNot Nothing Then
            txtHoehe.Value = CStr(Hoehe.Value)
        Else
            txtHoehe.Value = ""
        End If

        CheckCombo(txtBiotop, Biotop)

        sb.Clear()
        ' The number is appended only when it differs from the synonyms ignoring case, e.g. "Abc"
        ' and "abc" give "Abc", "Abc" and "12" give "Abc / 12", and empty synonyms with "12" give
        ' "12".
        sb.Append(clsGlobalFunctions.NZ(Synonyme, "").ToString.Trim)
        If clsGlobalFunctions.NZ(Nummer, "").ToString.Trim <> "" AndAlso clsGlobalFunctions.NZ(Nummer, "").ToString.Trim.ToLower <> clsGlobalFunctions.NZ(Synonyme, "").ToString.Trim.ToLower Then
            If sb.Length > 0 Then sb.Append(" / ")
            sb.Append(clsGlobalFunctions.NZ(Nummer, "").ToString.Trim)
        End If
        txtSynonymeNummer.Value = sb.ToString

    End Sub

    ''' <summary>
    ''' Rebuilds the MTB and LAEA texts from _Fundpunkt for a chosen raster length, leaving
    ''' coordinates and all other fields unchanged.
    ''' </summary>
    Public Sub SetRasterAngaben(ByVal RasterLength As Integer)

        Dim Value As Integer
        Dim IDVr As Integer

        Dim sb As New Text.StringBuilder

        If _App Is Nothing Then Exit Sub
        If _Fundpunkt Is Nothing Then Exit Sub

        If _Fundpunkt.TK25Raster > 0 Then
            Value = _Fundpunkt.TK25RasterValue(RasterLength)
            ' A raster value of 0 or less drops the last part, e.g. sheet 1234, quadrant "2",
            ' value 0 gives "1234 / 2".
            If Value > 0 AndAlso _Fundpunkt.TK25Quadrant_Text.Trim <> "" Then
                txtMTB.Value = CStr(_Fundpunkt.TK25Raster) & " / " & _Fundpunkt.TK25Quadrant_Text & " / " & CStr(Value)
            ElseIf _Fundpunkt.TK25Quadrant_Text.Trim <> "" Then
                txtMTB.Value = CStr(_Fundpunkt.TK25Raster) & " / " & _Fundpunkt.TK25Quadrant_Text
            Else
                txtMTB.Value = CStr(_Fundpunkt.TK25Raster)
            End If
        Else
            txtMTB.Value = ""
        End If

        If _Fundpunkt.LAEA10CellCode > 0 Then

            sb.Append(_App.NetObjects.GISFunctions.GetLAEA10CellName(_Fundpunkt.LAEA10CellCode))

            IDVr = _Fundpunkt.LAEA10RasterValue(RasterLength)

            ' A raster value of 0 or less is left out, but the 1 km cell name may still follow the
            ' 10 km cell name.
            If IDVr > 0 Then
                sb.Append(" / " & IDVr.ToString)
            End If

            If _Fundpunkt.LAEA1CellCode > 0 Then
                sb.Append(" / " & _App.NetObjects.GISFunctions.GetLAEA1CellName(_Fundpunkt.LAEA1CellCode))
            End If

            txtLAEA.Value = sb.ToString
        Else
            txtLAEA.Value = ""
        End If

    End Sub

    ''' <summary>
    ''' Goes through CheckCombo so that a value missing from the list is added before it is shown.
    ''' </summary>
    Public Sub SetToleranz(ByVal sWert As String)

        CheckCombo(txtToleranz, sWert)

    End Sub

    ''' <summary>
    ''' Writes the text as given, without the synonym/number merging done in RefreshDataOrt.
    ''' </summary>
    Public Sub SetSynonymeNummer(ByVal sWert As String)

        txtSynonymeNummer.Value = sWert

    End Sub
    ''' <summary>
    ''' Setting the tables to Nothing forces the next CheckCombo on each drop-down to build a fresh
    ''' table.
    ''' </summary>
    Public Sub ClearForm()

        txtToleranz.DataTable = Nothing
        txtRegion.DataTable = Nothing
        txtBiotop.DataTable = Nothing

        txtOrtsbezeichnung.Value = ""
        txtX.Value = ""
        txtY.Value = ""
        txtLAEA.Value = ""
        txtMTB.Value = ""

        txtToleranz.Value = ""
        txtRegion.Value = ""
        txtBiotop.Value = ""
        txtHoehe.Value = ""
        txtShapeInfo.Value = ""
        txtSynonymeNummer.Value = ""

    End Sub

    ''' <summary>
    ''' BeginUpdate and EndUpdate batch the visibility and row changes into one layout pass.
    ''' </summary>
    Public Sub RefreshDesign()

        If _App Is Nothing Then Exit Sub

        LayoutMain.BeginUpdate()

        ApplyLayoutZeilen()

        With Zeilenlayout
            .Beginne()

            ' Rows are placed top to bottom in call order; the second argument is the item that
            ' shares the row, or Nothing.
            .Zeile(itemOrtsbezeichnung, Nothing)

            ' Hidden items still take part in the row calls, so turning an option back on restores
            ' them in their usual place.
            itemSynonymeNummer.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsSynonymeNummer)
            .Zeile(itemSynonymeNummer, Nothing)

            ' One option controls all four coordinate items, so MTB/X and LAEA/Y always show or
            ' hide as pairs.
            itemMTB.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsKoordinaten)
            itemX.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsKoordinaten)
            itemLAEA.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsKoordinaten)
            itemY.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsKoordinaten)
            .Zeile(itemMTB, itemX)
            .Zeile(itemLAEA, itemY)

            .Zeile(itemToleranz, Nothing)

            ' Shape info is shown only when the option is on and the provider can deliver data,
            ' the same test as in RefreshDataFundpunkt.
            Dim bHatShapeInfo As Boolean
            bHatShapeInfo = Optionen.ViewControlSettings.IsShapeInformationen
            If bHatShapeInfo Then
                bHatShapeInfo = _App.ShapeInfo.CanGetShapeInfo
            End If
            itemRegion.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsRegion)
            itemShapeInfo.Visibility = Sichtbarkeit(bHatShapeInfo)
            ' The caption comes from the shape info provider, so it is set even while the item is
            ' hidden.
            itemShapeInfo.Text = _App.ShapeInfo.ShapeInfoFieldCaption
            .Zeile(itemRegion, itemShapeInfo)
            itemHoehe.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsHoehe)
            .Zeile(itemHoehe, Nothing)

            itemBiotop.Visibility = Sichtbarkeit(Optionen.ViewControlSettings.IsBiotop)
            .Zeile(itemBiotop, Nothing)

            .Abschluss()

        End With

        ' Required-field marks are set again inside the update block, so they match the new
        ' layout.
        RefreshPflichtfelder()

        LayoutMain.EndUpdate()

        ' Runs after EndUpdate, so it works on the finished layout.
        MeldeInhaltshoehe()

    End Sub

    ''' <summary>
    ''' A field is marked only when marking is switched on globally and the field is required;
    ''' otherwise its mark is turned off.
    ''' </summary>
    Public Sub RefreshPflichtfelder()

        Dim bPflicht As Boolean
        Dim oPflichtfelder As clsRequiredFields

        If _App Is Nothing Then Exit Sub

        bPflicht = Optionen.ViewSettings.IsMarkRequiredControls
        oPflichtfelder = Optionen.RequiredFields

        Pflichtfelder.Kennzeichnen(txtOrtsbezeichnung, bPflicht AndAlso oPflichtfelder.Ortsbezeichnung)
        ' Both coordinate fields share the single Koordinaten requirement.
        Pflichtfelder.Kennzeichnen(txtX, bPflicht AndAlso oPflichtfelder.Koordinaten)
        Pflichtfelder.Kennzeichnen(txtY, bPflicht AndAlso oPflichtfelder.Koordinaten)
        Pflichtfelder.Kennzeichnen(txtToleranz, bPflicht AndAlso oPflichtfelder.Toleranz)

        oPflichtfelder = Nothing

    End Sub

    ''' <summary>
    ''' Maps a flag to a layout visibility: True gives Always and False gives Never, never
    ''' OnlyInCustomization.
    ''' </summary>
    Private Function Sichtbarkeit(bSichtbar As Boolean) As LayoutVisibility

        If bSichtbar Then
            Return LayoutVisibility.Always
        Else
            Return LayoutVisibility.Never
        End If

    End Function

    ''' <summary>
    ''' Applies the permission flags to the editors and the header; call it after changing any of
    ''' the four flags.
    ''' </summary>
    Public Sub RefreshEnabled()

        If _App Is Nothing Then Exit Sub

        ' The place name's button, which raises SearchOrtClick, depends only on the observation
        ' right, not on the place data right.
        txtOrtsbezeichnung.IsButtonEnabled = _CanEditBeobachtung

        If Not _HatOrt Then
            txtOrtsbezeichnung.IsReadOnly = Not _CanEditOrtData Or Not _CanEditBeobachtung
        Else
            ' With a place attached, the name can only be edited when it is the base place, e.g. a
            ' non-base place stays read-only even with both rights.
            txtOrtsbezeichnung.IsReadOnly = Not _CanEditOrtData Or Not _CanEditBeobachtung Or Not _IsBasisort
        End If

        txtToleranz.IsReadOnly = (Not _CanEditOrtData) Or Not _CanEditBeobachtung
        txtRegion.IsReadOnly = (Not _CanEditOrtData) Or Not _CanEditBeobachtung
        txtHoehe.IsReadOnly = (Not _CanEditOrtData) Or Not _CanEditBeobachtung
        ' The altitude button, which raises CalcHoeheClick, needs both rights, like the altitude
        ' text itself.
        txtHoehe.IsButtonEnabled = _CanEditOrtData And _CanEditBeobachtung
        txtBiotop.IsReadOnly = (Not _CanEditOrtData) Or Not _CanEditBeobachtung

        RefreshHeaderSymbol()
        RefreshHeaderButtons()

    End Sub

    ''' <summary>
    ''' The caption icon shows a blue globe for a base place and a yellow one otherwise, and is only
    ''' shown when a place is attached.
    ''' </summary>
    Private Sub RefreshHeaderSymbol()

        Dim img As Image

        If _App Is Nothing Then Exit Sub

        If _IsBasisort Then
            img = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Globe_Blue)
        Else
            img = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Globe_Yellow)
        End If
        ' Without a place a blank image is shown instead of none, keeping the caption image
        ' visible with the globe's height.
        If _HatOrt Then
            Root.CaptionImage = img
        Else
            If _LeeresKopfsymbol Is Nothing Then
                If img IsNot Nothing Then
                    ' The blank bitmap copies the globe's height and resolution; if the globe
                    ' image cannot be loaded it stays Nothing and the caption gets no image.
                    _LeeresKopfsymbol = New Bitmap(1, img.Height)
                    CType(_LeeresKopfsymbol, Bitmap).SetResolution(img.HorizontalResolution, img.VerticalResolution)
                End If
            End If
            Root.CaptionImage = _LeeresKopfsymbol
        End If
        Root.CaptionImageVisible = True

    End Sub

    ''' <summary>
    ''' Outlines fields that are kept for the next new record in the system's preserve colour; each
    ''' preserve option controls its own group of fields.
    ''' </summary>
    Public Sub RefreshBackColors()

        Dim colPreserve As Color

        If _App Is Nothing Then Exit Sub

        colPreserve = _App.System.EingabePreserveFieldColor

        If Optionen.NewDataPreserveFields.IsPreserveOrtsdaten Then
            txtX.TextBorderColor = colPreserve
            txtY.TextBorderColor = colPreserve
            txtMTB.TextBorderColor = colPreserve
            txtLAEA.TextBorderColor = colPreserve
            txtToleranz.TextBorderColor = colPreserve
            txtHoehe.TextBorderColor = colPreserve
            txtShapeInfo.TextBorderColor = colPreserve
            txtSynonymeNummer.TextBorderColor = colPreserve
        Else
            ' Nothing for a Color is Color.Empty, which takes the outline colour away.
            txtX.TextBorderColor = Nothing
            txtY.TextBorderColor = Nothing
            txtMTB.TextBorderColor = Nothing
            txtLAEA.TextBorderColor = Nothing
            txtToleranz.TextBorderColor = Nothing
            txtHoehe.TextBorderColor = Nothing
            txtShapeInfo.TextBorderColor = Nothing
            txtSynonymeNummer.TextBorderColor = Nothing
        End If

        ' The place name, region and biotope each have their own preserve option, separate from
        ' the general location data option.
        If Optionen.NewDataPreserveFields.IsPreserveOrtsbezeichnung Then
            txtOrtsbezeichnung.TextBorderColor = colPreserve
        Else
            txtOrtsbezeichnung.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveRegion Then
            txtRegion.TextBorderColor = colPreserve
        Else
            txtRegion.TextBorderColor = Nothing
        End If

        If Optionen.NewDataPreserveFields.IsPreserveBiotop Then
            txtBiotop.TextBorderColor = colPreserve
        Else
            txtBiotop.TextBorderColor = Nothing
        End If

    End Sub

    Public Sub SetTextfarbeSchreibgeschuetzt()


    End Sub

    ''' <summary>
    ''' Adds a message to Errors for each required location field that is missing and returns False
    ''' if any is; it requires Application to be set.
    ''' </summary>
    Public Function CanStore(ByRef Errors As List(Of String)) As Boolean

        Dim bOK As Boolean = True
        Dim nVal As Integer = 0

        ' A Nothing list is replaced by a new one; because Errors is ByRef the caller receives
        ' that list.
        If Errors Is Nothing Then Errors = New List(Of String)()

        ' Without an observation there is nothing to check, so storing is allowed.
        If _Beobachtung Is Nothing Then Return True

        If Optionen.RequiredFields.Koordinaten Then
            ' The coordinate check only fails for a find point without coordinates when the
            ' observation is new (empty GUID_Daten) or its stored coordinates differ at 4
            ' decimals; an existing record whose stored point equals the find point passes.
            If _Fundpunkt IsNot Nothing AndAlso Not _Fundpunkt.HasCoordinates AndAlso (_Beobachtung.GUID_Daten.Trim = "" Or
                Not Math.Round(_Beobachtung.xWGS84, 4) = Math.Round(_Fundpunkt.X, 4) Or
                Not Math.Round(_Beobachtung.yWGS84, 4) = Math.Round(_Fundpunkt.Y, 4)) Then
                Errors.Add("Bitte geben Sie einen Fundpunkt an.")
                bOK = False
            End If
        End If

        If Optionen.RequiredFields.Ortsbezeichnung Then
            ' An empty name fails for a new observation, or for an existing one whose stored name
            ' differs from the field; an existing record stored with an empty name passes.
            If txtOrtsbezeichnung.Value.Trim = "" And (_Beobachtung.GUID_Daten.Trim = "" Or _
                _Beobachtung.Ortsbezeichnung <> txtOrtsbezeichnung.Value.Trim) Then
                Errors.Add("Bitte geben Sie eine Ortsbezeichnung an.")
                bOK = False
            End If
        End If

        ' Toleranz muss eine Zahl sein
        If Optionen.RequiredFields.Toleranz Then
            nVal = 0
            ' Non-numeric text leaves nVal at 0, so it is compared as tolerance 0 against the
            ' stored ID.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CStr(txtToleranz.Value).Trim) Then
                nVal = CInt(CStr(txtToleranz.Value).Trim)
            End If
            ' Empty or "0" counts as missing; e.g. field "0" on an existing record with
            ' ID_Toleranz 0 passes, but the same field on a new record fails.
            If (CStr(txtToleranz.Value).Trim = "" Or CStr(txtToleranz.Value).Trim = "0") And (_Beobachtung.GUID_Daten.Trim = "" Or _Beobachtung.ID_Toleranz <> nVal) Then
                Errors.Add("Bitte geben Sie eine Toleranz an.")
                bOK = False
            End If
        End If

        Return bOK

    End Function


#End Region

#Region "Kopfknöpfe erzeugen"

    ''' <summary>
    ''' Builds the five header buttons once, replaces all custom header buttons of Root with them in
    ''' a fixed order, and wires one click handler for all.
    ''' </summary>
    Private Sub CreateHeaderButtons()

        ' Later calls return here, so the buttons and the handler are only added once.
        If _cmdRasterAssistent IsNot Nothing Then Exit Sub

        ' Rasterassistent
        _cmdRasterAssistent = NeuerKopfknopf("Rasterassistent", 7053)

        ' Kordinatencode
        _cmdCoordsCode = NeuerKopfknopf("Koordinatencode eingeben", 7596)

        ' Suche
        _cmdSearch = NeuerKopfknopf("Fundort suchen", 7060)

        ' Karte
        _cmdShowMap = NeuerKopfknopf("Fundpunkt in der Karte anzeigen", 7026)

        ' Weitere Funktionen
        _cmdMenu = NeuerKopfknopf("Weitere Funktionen", 7079)

        ' Alle Knöpfe entfernen
        Root.CustomHeaderButtons.Clear()

        ' Neue Knöpfe hinzufögen
        Root.CustomHeaderButtons.Add(_cmdRasterAssistent)
        Root.CustomHeaderButtons.Add(_cmdCoordsCode)
        Root.CustomHeaderButtons.Add(_cmdSearch)
        Root.CustomHeaderButtons.Add(_cmdShowMap)
        Root.CustomHeaderButtons.Add(_cmdMenu)

        ' Diese Funktion muss beim Kopf aufgerufen werden!!!
        AddHandler Root.CustomButtonClick, AddressOf HeaderButton_Click

    End Sub

    ''' <summary>
    ''' Uses the tooltip text as caption as well, but shows only the image; needs _App for the icon
    ''' lookup.
    ''' </summary>
    Private Function NeuerKopfknopf(ToolTip As String, nIcon As eIcons16) As GroupBoxButton
        Dim ret = New GroupBoxButton()
        With ret
            .Caption = ToolTip
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
            .ToolTip = ToolTip
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With
        Return ret
    End Function

    ''' <summary>
    ''' The raster assistant and coordinate code buttons need both rights, the search button only
    ''' the observation right; the map and menu buttons are not touched here.
    ''' </summary>
    Private Sub RefreshHeaderButtons()

        If _cmdRasterAssistent Is Nothing Then Exit Sub

        With _cmdRasterAssistent
            .Enabled = _CanEditOrtData And _CanEditBeobachtung
        End With

        With _cmdCoordsCode
            .Enabled = _CanEditOrtData And _CanEditBeobachtung
        End With

        ' Suchknopf
        With _cmdSearch
            .Enabled = _CanEditBeobachtung
        End With

    End Sub

    ''' <summary>
    ''' The map button is enabled only through this method, so the host decides when a point can be
    ''' shown; before the buttons exist the call does nothing.
    ''' </summary>
    Public Sub SetShowMapEnabled(bFreigegeben As Boolean)

        If _cmdShowMap Is Nothing Then Exit Sub

        _cmdShowMap.Enabled = bFreigegeben

    End Sub

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' Sorts clicks by button identity and raises the matching event; the control does nothing else
    ''' with them.
    ''' </summary>
    Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)

        If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

        If e.Button Is _cmdRasterAssistent Then
            RaiseEvent RasterAssistentClick()
        ElseIf e.Button Is _cmdCoordsCode Then
            RaiseEvent CoordsCodeClick()
        ElseIf e.Button Is _cmdSearch Then
            RaiseEvent SearchOrtClick()
        ElseIf e.Button Is _cmdShowMap Then
            RaiseEvent ShowInMapClick()
        ElseIf e.Button Is _cmdMenu Then
            ' Width - 5 and 24 are in client coordinates near the top right corner; PointToScreen
            ' turns them into screen coordinates for MenuClick.
            RaiseEvent MenuClick(PointToScreen(New Drawing.Point(Width - 5, 24)))
        End If

    End Sub

    ''' <summary>
    ''' One handler for the three drop-down fields forwards their value changes as the control's
    ''' ValueChanged event.
    ''' </summary>
    Private Sub FilterTextBox_ValueChanged(Sender As Object) Handles txtToleranz.ValueChanged, txtRegion.ValueChanged, txtBiotop.ValueChanged

        If TypeOf Sender Is FilterTextBox Then
            With DirectCast(Sender, FilterTextBox)
                RaiseEvent ValueChanged(Sender, .LastValue)
            End With
        End If

    End Sub

    ''' <summary>
    ''' The place name and altitude fields are Eingabe controls and are forwarded the same way as
    ''' the drop-downs.
    ''' </summary>
    Private Sub Eingabe_ValueChanged(Sender As Object) Handles txtOrtsbezeichnung.ValueChanged, txtHoehe.ValueChanged

        If TypeOf Sender Is Eingabe Then
            With DirectCast(Sender, Eingabe)
                RaiseEvent ValueChanged(Sender, .LastValue)
            End With
        End If

    End Sub

    Private Sub txtOrtsbezeichnung_ButtonClick(Sender As Object) Handles txtOrtsbezeichnung.ButtonClick

        RaiseEvent SearchOrtClick()


    End Sub

    ''' <summary>
    ''' Enter only starts a place search while the name is empty, so Enter in a filled field does
    ''' not search.
    ''' </summary>
    Private Sub txtOrtsbezeichnung_ControlKeyDown(Sender As Object, e As KeyEventArgs) Handles txtOrtsbezeichnung.ControlKeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If txtOrtsbezeichnung.Value.Trim = "" Then
                    RaiseEvent SearchOrtClick()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' The altitude button only raises CalcHoeheClick; the host works out the altitude and sets it
    ''' through the Hoehe property.
    ''' </summary>
    Private Sub txtHoehe_ButtonClick(Sender As Object) Handles txtHoehe.ButtonClick

        RaiseEvent CalcHoeheClick()

    End Sub

#End Region

End Class
End Namespace
