' Shows the map objects returned by an identify query in a list, and shows the location belonging
' to the selected object in a property grid. The host first sets Application, which adds the
' header button icons. It then assigns Items and calls RefreshGrid. RefreshGrid fills the list and
' selects the first entry; RefreshItemData then loads the selected object's location, fills the
' grid rows and raises ShowItem with the geometry. The header buttons raise EditOrt or CloseForm,
' and clicking an FFH row raises ShowFFHData with values taken from that row's tag. _Ort holds the
' current location and is shared by the grid, the edit button and the FFH events.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.MapViewer
Imports NORNERIO.Standard.WebTile.Steuerung
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraVerticalGrid.Rows
Imports NetTopologySuite.Geometries

Namespace DevEx
Public Class Ort_Info
    Inherits ctlBase

    ''' <summary>
    ''' Button keys that Kopfschaltflaechen uses to find each button when its icon is set, and to
    ''' identify it in Root_CustomButtonClick.
    ''' </summary>
    Private Const cKnopf_EditOrt = "EditOrt"
    Private Const cKnopf_Close = "Close"
    ''' <summary>
    ''' Minimum list height in text lines, multiplied by Font.Height; with a font height of 13 the
    ''' splitter is kept at 143 pixels or more.
    ''' </summary>
    Private Const cZeilenMindesthoeheListe = 11

    Private _App As BaseClasses.clsApplication = Nothing
    Private _Items As New List(Of udtIdentifyItem)
    ''' <summary>
    ''' Location loaded for the current list selection; RefreshItemData resets it to Nothing on
    ''' every call, so GUID_Ort falls back to "" when nothing valid is selected.
    ''' </summary>
    Private _Ort As BaseClasses.clsOrt = Nothing

    ''' <summary>
    ''' The buttons are created here without images; InitControl assigns the icons once the
    ''' application object is available.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        '-- Button anlegen
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Ort bearbeiten", cKnopf_EditOrt)
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Ortsinformationen schließen", cKnopf_Close)

    End Sub

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(Value As BaseClasses.clsApplication)
            _App = Value

            ' Setting Application is what assigns the icons and shows the grid, so it must happen
            ' before RefreshGrid or RefreshItemData, which read _App.Optionen.
            InitControl()
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Items As List(Of udtIdentifyItem)
        Get
            Return _Items
        End Get
        Set(value As List(Of udtIdentifyItem))
            ' Assigning Items does not update the display; the caller has to call RefreshGrid
            ' afterwards.
            _Items = value
        End Set
    End Property

    Public Event CloseForm()
    Public Event EditOrt(GUID_Ort As String)
    Public Event ShowItem(oItem As Object)
    ''' <summary>
    ''' The argument order differs from the row tag layout "Jahr|ID_Art|ID_LRT"; FFHDatenOeffnen
    ''' reorders the values.
    ''' </summary>
    Public Event ShowFFHData(ID_Art As Integer, ID_LRT As Integer, GUID_Ort As String, Jahr As Integer)

    Private ReadOnly Property GUID_Ort As String
        Get
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
    End Property

    Public Sub InitControl()

        '-- Form nur initialisieren, wenn alle Voraussetzungen erfüllt sind
        If _App Is Nothing Then Exit Sub

        '-- Icons einrichten
        With _App.NetObjects.RessourcenFiles
            Kopfschaltflaechen.Knopf(Root, cKnopf_EditOrt).ImageOptions.Image = .GetImage(Standard.RessourcenFiles.eIcons16.Pencil)
            Kopfschaltflaechen.Knopf(Root, cKnopf_Close).ImageOptions.Image = .GetImage(Standard.RessourcenFiles.eIcons16.Close)
        End With

        '-- Propertygrid einblenden
        PropertyGridEx.Visible = True

    End Sub

    Public Sub RefreshGrid()

        Dim iAnzahl As Integer = 0
        Dim Dict_ElemAnzahl As New Dictionary(Of String, Integer)
        Dim sText As String

        lstObjects.BeginUpdate()

        '-- Liste löschen
        lstObjects.Items.Clear()

        '-- Elemente anzeigen
        For i = 0 To Items.Count - 1

            '-- Elementanzahl pro Layer hochzählen.
            iAnzahl = 0
            ' Counts items per layer to number items that have no caption; appending "" turns a
            ' Nothing key into "", so those items share one counter. For two uncaptioned items on
            ' layer A followed by one on layer B, the captions are "Element : 1", "Element : 2"
            ' and "Element : 1".
            Dict_ElemAnzahl.TryGetValue(Items(i).LayerKey & "", iAnzahl)
            iAnzahl += 1
            Dict_ElemAnzahl(Items(i).LayerKey & "") = iAnzahl

            '-- Text wählen
            If Items(i).Caption.Trim <> "" Then
                sText = Items(i).Caption
            Else
                sText = "Element : " & iAnzahl
            End If

            '-- Element in Liste einfügen
            If TypeOf Items(i).Item Is Vieleck Then
                lstObjects.Items.Add(New ListItem(sText) With {.Tag = i})
            ElseIf TypeOf Items(i).Item Is Linienzug Then
                lstObjects.Items.Add(New ListItem(sText) With {.Tag = i})
            ElseIf TypeOf Items(i).Item Is Markierung Then
                lstObjects.Items.Add(New ListItem(sText) With {.Tag = i})
            End If

        Next

        '-- Oberflächenelement auswählen
        If lstObjects.Items.Count > 0 Then
            ' The first entry is always selected, so the grid shows data without user action;
            ' RefreshItemData is also called explicitly at the end.
            lstObjects.UnSelectAll()
            lstObjects.SelectedIndex = 0
        End If

        '-- Liste anzeigen oder nicht
        If lstObjects.Items.Count > 1 Then
            Call SetListeSichtbar(True)

            '-- Container auf 11 Zeilen stellen -> soweit möglich.
            If SplitterMain.SplitterPosition < Me.Font.Height * cZeilenMindesthoeheListe Then
                SplitterMain.SplitterPosition = Me.Font.Height * cZeilenMindesthoeheListe
            End If
        Else
            Call SetListeSichtbar(False)
        End If

        lstObjects.EndUpdate()

        '-- Eigenschaften anzeigen.
        Call RefreshItemData()

    End Sub

    Private Sub SetListeSichtbar(bSichtbar As Boolean)

        Dim sNeu As SplitPanelVisibility

        If bSichtbar Then
            sNeu = SplitPanelVisibility.Both
        Else
            sNeu = SplitPanelVisibility.Panel1
        End If

        ' Returns early when the visibility is already correct, so the splitter is not reassigned
        ' on every refresh.
        If SplitterMain.PanelVisibility = sNeu Then Exit Sub
        SplitterMain.PanelVisibility = sNeu

    End Sub

    Public Sub RefreshItemData()

        Dim oCoorSystem As clsCoordinateSystem = Nothing

        Dim iPos As Integer = 0
        Dim oVieleck As Vieleck = Nothing
        Dim oLinienzug As Linienzug = Nothing
        Dim oMarkierung As Markierung = Nothing
        Dim sGUID_Ort As String = ""
        Dim sText As String

        '-- Eigenschaften aktualisieren
        With PropertyGridEx
            .SuspendLayout()
            .ClearRows()
            ' Requires Application to be set; _App is dereferenced here without a check.
            .Font = _App.Optionen.ViewSettings.ListFont
        End With
        _Ort = Nothing

        '-- Geometrietyp ermitteln
        Dim oItem As ListItem = TryCast(lstObjects.SelectedItem, ListItem)

        ' Every early exit jumps to Anzeigen, so the grid layout is always resumed and ShowItem is
        ' raised, with Nothing if no geometry was resolved.
        If oItem Is Nothing Then GoTo Anzeigen
        If oItem.Tag Is Nothing Then GoTo Anzeigen

        'Prüfen, ob Item ein Wert ist
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oItem.Tag.ToString) Then GoTo Anzeigen
        ' The tag is the index into Items set by RefreshGrid; the range checks below guard against
        ' Items having been replaced since then.
        iPos = CInt(oItem.Tag.ToString)

        If iPos < 0 Then GoTo Anzeigen
        If iPos >= Items.Count Then GoTo Anzeigen

        If TypeOf Items(iPos).Item Is Vieleck Then
            oVieleck = CType(Items(iPos).Item, Vieleck)
            ' The geometry's Tag identifies its location only when it holds a GUID; otherwise
            ' sGUID_Ort stays "" and no location rows are added.
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oVieleck.Tag.ToString) Then sGUID_Ort = oVieleck.Tag.ToString
        ElseIf TypeOf Items(iPos).Item Is Linienzug Then
            oLinienzug = CType(Items(iPos).Item, Linienzug)
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oLinienzug.Tag.ToString) Then sGUID_Ort = oLinienzug.Tag.ToString
        ElseIf TypeOf Items(iPos).Item Is Markierung Then
            oMarkierung = CType(Items(iPos).Item, Markierung)
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oMarkierung.Tag.ToString) Then sGUID_Ort = oMarkierung.Tag.ToString
        End If

        If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sGUID_Ort) Then
            _Ort = New BaseClasses.clsOrt(Application, sGUID_Ort, False)

            '-- Ortdaten in Eigenschaftsfenster anzeigen
            If _Ort.GUID_Ort.Trim = "" Then GoTo Anzeigen

            PropertyGridEx.AddRow("Ortsbezeichnung", _Ort.Ortsbezeichnung, True, "Ortsinformationen", "", True)
            PropertyGridEx.AddRow("Synonyme", _Ort.Synonyme, True, "Ortsinformationen", "", True)
            PropertyGridEx.AddRow("Nummer", _Ort.Nummer, True, "Ortsinformationen", "", True)
            PropertyGridEx.AddRow("Region", _Ort.Region, True, "Ortsinformationen", "", True)
            PropertyGridEx.AddRow("Biotop", _Ort.Biotop, True, "Ortsinformationen", "", True)

            ' A WGS84 position of exactly 0/0 counts as "no coordinates"; the MTB rows also
            ' require that MTB has a value.
            If _Ort.xWGS84 <> 0 Or _Ort.yWGS84 <> 0 Then
                If _Ort.MTB.HasValue Then
                    PropertyGridEx.AddRow("MTB", _Ort.MTB, True, "Ortsinformationen", "", True)
                    PropertyGridEx.AddRow("Quadrant", _Ort.MTBQ_Text, True, "Ortsinformationen", "", True)
                End If
            End If

            If _Ort.xWGS84 <> 0 Or _Ort.yWGS84 <> 0 Then
                ' Converts the find point into the display EPSG; the coordinate system is returned
                ' through oCoorSystem, which the branches below read.
                Dim oKoord As Coordinate = _Ort.Fundpunkt.GetCoordinate(Application.Optionen.ViewSettings.EPSG, oCoorSystem)

                ' Systems with decimal coordinates list Y first, each with a degree string. Other
                ' systems list X first, rounded to whole units, so 3456789.6 becomes 3456790.
                If oCoorSystem.HasDecimals Then
                    sText = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oKoord.Y, True)
                    PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelY(oCoorSystem.EPSG), oKoord.Y & " (" & sText & ")", True, "Koordinaten", "", True)
                    sText = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(oKoord.X, False)
                    PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelX(oCoorSystem.EPSG), oKoord.X & " (" & sText & ")", True, "Koordinaten", "", True)
                Else
                    PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelX(oCoorSystem.EPSG), Math.Round(oKoord.X, 0), True, "Koordinaten", "", True)
                    PropertyGridEx.AddRow(_App.NetObjects.CoordSystems.GetLabelY(oCoorSystem.EPSG), Math.Round(oKoord.Y, 0), True, "Koordinaten", "", True)
                End If

                PropertyGridEx.AddRow("Referenzsystem", oCoorSystem.Name, True, "Koordinaten", "", True)
            Else
                PropertyGridEx.AddRow("Koordinaten", "keine Koordinaten vorhanden", True, "Koordinaten", "", True)
            End If

            PropertyGridEx.AddRow("Geometrietyp", _Ort.Geometrietyp_Text, True, "Weitere Informationen", "", True)
            PropertyGridEx.AddRow("Bemerkung", _Ort.Bemerkung, True, "Weitere Informationen", "", True)
            PropertyGridEx.AddRow("GUID_Ort", _Ort.GUID_Ort, True, "Weitere Informationen", "", True)
            PropertyGridEx.AddRow("GUID_Parent", _Ort.GUID_Parent, True, "Weitere Informationen", "", True)

            '-- FFH_Berichtspflichten als Cmdbutton anzeigen

            If _Ort.IsFFHUG OrElse _Ort.IsFFHManagementPlanung Then
                Dim lstData = _Ort.FFHData
                If lstData.Count > 0 Then
                    For Each oFFHItem In lstData
                        Dim oRow = PropertyGridEx.AddRow(oFFHItem.Bezeichnung.ToString, oFFHItem.Jahr.ToString & " (" & oFFHItem.Anzahl.ToString & ")", ePropertyGridEditor.Button, True, "FFH-Monitoring", "", True)
                        oRow.Tag = oFFHItem.Jahr & "|" & oFFHItem.ID_Art & "|" & oFFHItem.ID_LRT
                    Next
                End If
            End If

        End If

' Common exit point for all paths, including the early jumps.
Anzeigen:
        With PropertyGridEx
            .ResumeLayout()
            .Refresh()
        End With

        '-- Oberflächenobjekt anzeigen.
        If oVieleck IsNot Nothing Then
            RaiseEvent ShowItem(oVieleck)
        ElseIf oLinienzug IsNot Nothing Then
            RaiseEvent ShowItem(oLinienzug)
        ElseIf oMarkierung IsNot Nothing Then
            RaiseEvent ShowItem(oMarkierung)
        Else
            RaiseEvent ShowItem(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Parses a row tag of the form "Jahr|ID_Art|ID_LRT". Empty tags, tags with fewer than three
    ''' parts and non-numeric parts are ignored. "2019|12|0" raises ShowFFHData(12, 0, GUID_Ort,
    ''' 2019).
    ''' </summary>
    Private Sub FFHDatenOeffnen(sTag As String)

        If sTag Is Nothing OrElse sTag.Trim = "" Then Exit Sub

        Dim sListe() As String = sTag.Trim.Split("|"c)

        '-- Längekontrolle
        If sListe.Length < 3 Then Exit Sub
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sListe(0)) Then Exit Sub
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sListe(1)) Then Exit Sub
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sListe(2)) Then Exit Sub

        RaiseEvent ShowFFHData(CInt(sListe(1)), CInt(sListe(2)), GUID_Ort, CInt(sListe(0)))
    End Sub

#Region "Panel: Orts + Datenbearbeitung"

    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick

        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_EditOrt
                ' Editing is offered only when a location is loaded; otherwise the click does
                ' nothing.
                If GUID_Ort.Trim <> "" Then
                    RaiseEvent EditOrt(GUID_Ort)
                End If

            Case cKnopf_Close
                '-- Element wieder schließen.
                RaiseEvent CloseForm()

        End Select
    End Sub

#End Region

#Region "Eigenschaftsfenster; FFH Monitoring"
    ''' <summary>
    ''' Single clicks and double clicks both pass the row tag to FFHDatenOeffnen; NZ turns a missing
    ''' tag into "", which is then ignored.
    ''' </summary>
    Private Sub PropertyGridEx_ItemClick(Row As EditorRow) Handles PropertyGridEx.ItemClick
        If Row Is Nothing Then Exit Sub
        Call FFHDatenOeffnen(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row.Tag, ""))
    End Sub

    Private Sub PropertyGridEx_DoubleClick(sender As Object, e As EventArgs) Handles PropertyGridEx.ControlDoubleClick
        If PropertyGridEx.FocusedRow Is Nothing Then Exit Sub
        Call FFHDatenOeffnen(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(PropertyGridEx.FocusedRow.Tag, ""))
    End Sub
#End Region

#Region "Liste der Orte; Ortbearbeitung"

    ''' <summary>
    ''' Every selection change reloads the location and the grid, and raises ShowItem for the newly
    ''' selected geometry.
    ''' </summary>
    Private Sub lstObjects_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstObjects.SelectedIndexChanged

        '-- Item anzeigen
        Call RefreshItemData()

    End Sub

#End Region

End Class
End Namespace
