' Shows the map objects found by an identify click as a list, and shows the details of the place
' (Ort) behind the selected object in a property grid. The host sets Application, which loads the
' button icons, then fills Items and calls RefreshGrid. RefreshGrid builds list entries whose Tag
' is an index into Items, selects the first entry and calls RefreshItemData. RefreshItemData reads
' a GUID from the selected map object's Tag, loads a clsOrt into _Ort, fills the grid and raises
' ShowItem. FFH rows carry "Jahr|ID_Art|ID_LRT" in their Description, which a click or
' double-click parses back to raise ShowFFHData for the current place.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PropertyGridEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class Ort_Info
    ''' <summary>
    ''' RefreshItemData reads _App.Optionen without a null check, so Application must be set before
    ''' RefreshGrid or RefreshItemData runs.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' List entries store positions in this list, not copies, so each list Tag is only meaningful
    ''' for the Items that were present when RefreshGrid last ran.
    ''' </summary>
    Private _Items As New List(Of NORNERIO.Standard.GIS.GMapViewer.udtIdentifyItem)
    ''' <summary>
    ''' Reset to Nothing at the start of every RefreshItemData call and set only when a place is
    ''' loaded; GUID_Ort reads it for EditOrt and ShowFFHData.
    ''' </summary>
    Private _Ort As clsOrt = Nothing

    Public Event CloseForm()
    Public Event EditOrt(ByVal GUID_Ort As String)
    Public Event ShowItem(ByVal oItem As Object)
    Public Event ShowFFHData(ByVal ID_Art As Integer, ByVal ID_LRT As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer)

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' InitControl exits at once when value is Nothing.
            InitControl()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property Items As List(Of NORNERIO.Standard.GIS.GMapViewer.udtIdentifyItem)
        Get
            Return _Items
        End Get
        Set(value As List(Of NORNERIO.Standard.GIS.GMapViewer.udtIdentifyItem))
            ' Assigning a new list does not redraw anything; the caller has to call RefreshGrid
            ' afterwards.
            _Items = value
        End Set
    End Property

    Private ReadOnly Property GUID_Ort As String
        Get
            ' Returns an empty string when no place is loaded, which cmdEditOrt_Click treats as
            ' "nothing to edit".
            If _Ort Is Nothing Then Return ""
            Return _Ort.GUID_Ort
        End Get
    End Property

    Public Sub RefreshGrid()
        Dim iCounter As Integer = 0
        Dim lstItems As New List(Of String)
        Dim sListElement As String

        lstObjects.SuspendLayout()

        lstObjects.Items.Clear()

        ' Items whose object is not a polygon, route or marker get no list entry, but their number
        ' is still reserved in lstItems and the Tag keeps the original iIndex.
        For iIndex As Integer = 0 To Items.Count - 1
            iCounter = 1
            ' Finds the smallest counter not yet used for this LayerKey, so numbering runs per
            ' layer: items on layers A, B, A, A get 1, 1, 2, 3.
            Do Until lstItems.Contains(Items(iIndex).LayerKey & ": " & iCounter) = False
                iCounter += 1
            Loop
            lstItems.Add(Items(iIndex).LayerKey & ": " & iCounter)

            If Items(iIndex).Caption.Trim <> "" Then
                sListElement = Items(iIndex).Caption
            Else
                ' The fallback label holds only the per-layer counter, so uncaptioned items from
                ' two layers can both show "Element : 1".
                sListElement = "Element : " & iCounter
            End If

            If TypeOf (Items(iIndex).Item) Is GMap.NET.WindowsForms.GMapPolygon Then
                lstObjects.Items.Add(New ComponentFactory.Krypton.Toolkit.KryptonListItem(sListElement) With {.Tag = iIndex})
            ElseIf TypeOf (Items(iIndex).Item) Is GMap.NET.WindowsForms.GMapRoute Then
                lstObjects.Items.Add(New ComponentFactory.Krypton.Toolkit.KryptonListItem(sListElement) With {.Tag = iIndex})
            ElseIf TypeOf (Items(iIndex).Item) Is GMap.NET.WindowsForms.GMapMarker Then
                lstObjects.Items.Add(New ComponentFactory.Krypton.Toolkit.KryptonListItem(sListElement) With {.Tag = iIndex})
            End If

        Next

        ' Clearing first makes the selection of index 0 a real change, so SelectedIndexChanged
        ' runs RefreshItemData before the direct call below.
        If lstObjects.Items.Count > 0 Then
            lstObjects.ClearSelected()
            lstObjects.SelectedIndex = 0
        End If

        ' The second panel opens only for two or more entries and keeps at least 150 pixels:
        ' Height 400 with SplitterDistance 300 leaves 100, so the distance becomes 250.
        If lstObjects.Items.Count > 1 Then
            SplitterMain.Panel2Collapsed = False
            If SplitterMain.Height - SplitterMain.SplitterDistance < 150 Then SplitterMain.SplitterDistance = SplitterMain.Height - 150
        Else
            SplitterMain.Panel2Collapsed = True
        End If

        lstObjects.ResumeLayout(True)

        ' When the list is empty this call is the only refresh, leaving the grid empty and raising
        ' ShowItem(Nothing).
        RefreshItemData()
    End Sub

    Public Sub RefreshItemData()
        Dim oCS As NORNERIO.Standard.GIS.clsCoordinateSystem = Nothing
        Dim sValue As String
        Dim sGUID As String = ""

        Dim lIndex As Integer = 0
        Dim oPolygon As GMap.NET.WindowsForms.GMapPolygon = Nothing
        Dim oRoute As GMap.NET.WindowsForms.GMapRoute = Nothing
        Dim oMarker As GMap.NET.WindowsForms.GMapMarker = Nothing

        With PropertyGridEx
            .SuspendLayout()

            .Items.Clear()
            .Font = _App.Optionen.ViewSettings.ListFont
        End With
        ' Cleared before the guards so that every early jump leaves no stale place behind for
        ' EditOrt or ShowFFHData.
        _Ort = Nothing

        ' Each failed check jumps to Anzeigen, which shows the empty grid and raises
        ' ShowItem(Nothing).
        If Me.lstObjects.SelectedItem Is Nothing Then GoTo Anzeigen
        If Not TypeOf (Me.lstObjects.SelectedItem) Is ComponentFactory.Krypton.Toolkit.KryptonListItem Then GoTo Anzeigen
        If CType(Me.lstObjects.SelectedItem, ComponentFactory.Krypton.Toolkit.KryptonListItem).Tag Is Nothing Then GoTo Anzeigen
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(CType(Me.lstObjects.SelectedItem, ComponentFactory.Krypton.Toolkit.KryptonListItem).Tag.ToString) Then GoTo Anzeigen

        lIndex = CInt(CType(Me.lstObjects.SelectedItem, ComponentFactory.Krypton.Toolkit.KryptonListItem).Tag.ToString)

        ' The index is checked against Items again because Items can be replaced after the list
        ' was built.
        If lIndex < 0 Then GoTo Anzeigen
        If Not lIndex < Items.Count Then GoTo Anzeigen

        ' The map object's Tag must hold a GUID; otherwise sGUID stays empty, no place is loaded,
        ' but the object is still sent through ShowItem.
        If TypeOf (Items(lIndex).Item) Is GMap.NET.WindowsForms.GMapPolygon Then
            oPolygon = Items(lIndex).Item
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oPolygon.Tag.ToString) Then sGUID = oPolygon.Tag.ToString
        ElseIf TypeOf (Items(lIndex).Item) Is GMap.NET.WindowsForms.GMapRoute Then
            oRoute = Items(lIndex).Item
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oRoute.Tag.ToString) Then sGUID = oRoute.Tag.ToString
        ElseIf TypeOf (Items(lIndex).Item) Is GMap.NET.WindowsForms.GMapMarker Then
            oMarker = Items(lIndex).Item
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oMarker.Tag.ToString) Then sGUID = oMarker.Tag.ToString
        End If

        If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sGUID) Then

            _Ort = New clsOrt(Me.Application, sGUID, False)

            If _Ort Is Nothing Then GoTo Anzeigen
            ' A loaded place with a blank GUID_Ort counts as not found and leaves the grid empty.
            If _Ort.GUID_Ort.Trim = "" Then GoTo Anzeigen

            PropertyGridEx.Items.Add("Ortsbezeichnung", _Ort.Ortsbezeichnung, True, "A: Ortsinformationen", "", True)
            PropertyGridEx.Items.Add("Synonyme", _Ort.Synonyme, True, "A: Ortsinformationen", "", True)
            PropertyGridEx.Items.Add("Nummer", _Ort.Nummer, True, "A: Ortsinformationen", "", True)
            PropertyGridEx.Items.Add("Region", _Ort.Region, True, "A: Ortsinformationen", "", True)
            PropertyGridEx.Items.Add("Biotop", _Ort.Biotop, True, "A: Ortsinformationen", "", True)

            ' MTB rows need a nonzero WGS84 coordinate and an MTB value; zero for both coordinates
            ' means the place has no position.
            If Not _Ort.xWGS84 = 0 Or Not _Ort.yWGS84 = 0 Then
                If _Ort.MTB.HasValue = True Then
                    PropertyGridEx.Items.Add("MTB", _Ort.MTB, True, "A: Ortsinformationen", "", True)
                    PropertyGridEx.Items.Add("Quadrant", _Ort.MTBQ_Text, True, "A: Ortsinformationen", "", True)
                End If
            End If

            If Not _Ort.xWGS84 = 0 Or Not _Ort.yWGS84 = 0 Then
                ' Converts the find point to the EPSG chosen in the view settings; the call also
                ' supplies oCS, which the following lines read for labels, decimals and name.
                Dim cpCoordinate As Coordinate = _Ort.Fundpunkt.GetCoordinate(Me.Application.Optionen.ViewSettings.EPSG, oCS)
                ' Systems without decimals show X then Y rounded to whole units; decimal systems
                ' show Y then X, each followed by the degree text in brackets.
                If Not oCS.HasDecimals Then
                    'Wenn Koodinaten keine Nachkommastellen haben
                    PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelX(oCS.EPSG), Math.Round(cpCoordinate.X, 0), True, "B: Koordinaten", "", True)
                    PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelY(oCS.EPSG), Math.Round(cpCoordinate.Y, 0), True, "B: Koordinaten", "", True)
                Else
                    sValue = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(cpCoordinate.Y, True)
                    PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelY(oCS.EPSG), cpCoordinate.Y & " (" & sValue & ")", True, "B: Koordinaten", "", True)
                    sValue = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(cpCoordinate.X, False)
                    PropertyGridEx.Items.Add(_App.NetObjects.CoordSystems.GetLabelX(oCS.EPSG), cpCoordinate.X & " (" & sValue & ")", True, "B: Koordinaten", "", True)
                End If
                PropertyGridEx.Items.Add("Referenzsystem", oCS.Name, True, "B: Koordinaten", "", True)
            Else
                PropertyGridEx.Items.Add("Koordinaten", "keine Koordinaten vorhanden", True, "B: Koordinaten", "", True)
            End If

            PropertyGridEx.Items.Add("Geometrietyp", _Ort.Geometrietyp_Text, True, "C: Weitere Informationen", "", True)
            PropertyGridEx.Items.Add("Bemerkung", _Ort.Bemerkung, True, "C: Weitere Informationen", "", True)
            PropertyGridEx.Items.Add("GUID_Ort", _Ort.GUID_Ort, True, "C: Weitere Informationen", "", True)
            PropertyGridEx.Items.Add("GUID_Parent", _Ort.GUID_Parent, True, "C: Weitere Informationen", "", True)

            ' FFH rows are added only for places flagged as FFH survey area or FFH management
            ' planning.
            If _Ort.IsFFHUG = True OrElse _Ort.IsFFHManagementPlanung = True Then
                Dim lFFHData As List(Of clsOrt.udtFFHData) = _Ort.FFHData

                If lFFHData.Count > 0 Then
                    For Each oFFH As clsOrt.udtFFHData In lFFHData
                        ' Add returns the new row's position, used to attach the year, species and
                        ' habitat IDs as Description and the click handler; the visible value
                        ' reads like "2019 (3)".
                        lIndex = PropertyGridEx.Items.Add(oFFH.Bezeichnung.ToString, oFFH.Jahr.ToString & " (" & oFFH.Anzahl.ToString & ")", True, "D: FFH-Monitoring", "", True)
                        PropertyGridEx.Items(lIndex).Description = oFFH.Jahr & "|" & oFFH.ID_Art & "|" & oFFH.ID_LRT
                        PropertyGridEx.Items(lIndex).OnClick = New UICustomEventEditor.OnClick(AddressOf CustomEventItem_OnClick)
                    Next oFFH
                End If
            End If

        End If

' Common exit for loaded and empty states, so the grid layout is always resumed and ShowItem
' always raised.
Anzeigen:
        With PropertyGridEx
            .ShowCustomProperties = True
            .ResumeLayout()
            .Refresh()
        End With

        Me.ResumeLayout()

        ' At most one of the three objects is set, since the type checks above are exclusive
        ' branches.
        If Not oPolygon Is Nothing Then
            RaiseEvent ShowItem(oPolygon)
        ElseIf Not oRoute Is Nothing Then
            RaiseEvent ShowItem(oRoute)
        ElseIf Not oMarker Is Nothing Then
            RaiseEvent ShowItem(oMarker)
        Else
            RaiseEvent ShowItem(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Parses "Jahr|ID_Art|ID_LRT" from the clicked row and reorders it for the event: "2019|12|0"
    ''' raises ShowFFHData(12, 0, GUID_Ort, 2019).
    ''' </summary>
    Private Function CustomEventItem_OnClick(ByVal sender As Object, ByVal e As EventArgs) As Object
        Dim sData As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(sender.CustomProperty.description, "")
        Dim sVals As String()

        If sData.Trim = "" Then Return Nothing

        sVals = sData.Trim.Split("|"c)

        ' Fewer than three parts or any non-numeric part raises nothing; parts after the third are
        ' ignored.
        If sVals.Length < 3 Then Return Nothing
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sVals(0)) Then Return Nothing
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sVals(1)) Then Return Nothing
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sVals(2)) Then Return Nothing

        RaiseEvent ShowFFHData(CInt(sVals(1)), CInt(sVals(2)), GUID_Ort, CInt(sVals(0)))

        ' The return value is always Nothing; only the raised event matters.
        Return Nothing
    End Function

    ''' <summary>
    ''' Same parsing as CustomEventItem_OnClick for the selected row; rows other than FFH rows carry
    ''' no Description, so double-clicking them does nothing.
    ''' </summary>
    Private Sub PropertyGridEx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PropertyGridEx.ControlDoubleClick
        Dim sData As String = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(PropertyGridEx.SelectedGridItem.PropertyDescriptor.Description, "")
        Dim sVals As String()

        If sData.Trim = "" Then Exit Sub

        sVals = sData.Trim.Split("|"c)

        If sVals.Length < 3 Then Exit Sub
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sVals(0)) Then Exit Sub
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sVals(1)) Then Exit Sub
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sVals(2)) Then Exit Sub

        RaiseEvent ShowFFHData(CInt(sVals(1)), CInt(sVals(2)), GUID_Ort, CInt(sVals(0)))
    End Sub

    Public Sub InitControl()
        ' Called again each time Application is set, so the icons follow the current application.
        If _App Is Nothing Then Exit Sub

        Me.cmdClose.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CloseSmall)
        Me.cmdEditOrt.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.EditSmall)

        PropertyGridEx.Visible = True
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        RaiseEvent CloseForm()
    End Sub

    ''' <summary>
    ''' Every selection change reloads the grid and re-raises ShowItem for the newly selected
    ''' object.
    ''' </summary>
    Private Sub lstObjects_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstObjects.SelectedIndexChanged
        RefreshItemData()
    End Sub

    Private Sub cmdEditOrt_Click(sender As Object, e As EventArgs) Handles cmdEditOrt.Click
        ' The edit request goes out only when a place is loaded for the current selection.
        If Not GUID_Ort.Trim = "" Then
            RaiseEvent EditOrt(GUID_Ort)
        End If
    End Sub
End Class
