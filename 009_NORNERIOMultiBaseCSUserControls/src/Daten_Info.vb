' A user control that lists the map items found at a spot and shows, for the selected map marker,
' the linked observation as read-only rows in a property grid. The host sets Application, which
' also sets the button icons, and fills Items; setting GUID_Daten or calling RefreshGrid then
' rebuilds the list. Each selection runs RefreshItemData, which reads the marker's Tag as a data
' GUID and rebuilds the grid through RefreshItemDataBeobachtung. _Beobachtung holds the
' observation on display and backs the GUID_Daten getter, so the open button reports whatever
' observation is shown. ShowItem, ShowBeobachtung and CloseForm pass the marker, the GUID and the
' close request to the host.
#Region "Imports"
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS.GMapViewer
Imports ComponentFactory.Krypton.Toolkit
Imports GMap.NET.WindowsForms

#End Region 'Imports

Public Class Daten_Info

#Region "Declarations"
    ''' <summary>
    ''' Must be set before a refresh fills the grid, because RefreshItemDataBeobachtung reads the
    ''' list font, the database connection and the lookup data from it.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' List entries store an index into this list in their Tag, so replacing or reordering it after
    ''' RefreshGrid makes those Tags point at other items. RefreshItemData only checks that the
    ''' index is in range.
    ''' </summary>
    Private _Items As New List(Of udtIdentifyItem)
    ''' <summary>
    ''' Observation currently shown in the grid; set to Nothing when the selected entry has no GUID
    ''' in its marker Tag.
    ''' </summary>
    Private _Beobachtung As clsBeobachtung = Nothing

#End Region 'Declarations

#Region "Events"
    Public Event ShowBeobachtung(GUID_Daten As String)
    Public Event CloseForm()
    ''' <summary>
    ''' Raised on each selection refresh with the selected marker, or with Nothing when the entry is
    ''' not a marker.
    ''' </summary>
    Public Event ShowItem(oItem As Object)

#End Region 'Events

#Region "Property"
    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Setting the application applies the button icons at once. Assigning Nothing keeps
            ' the icons that are already there.
            InitControl()
        End Set
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Property Items As List(Of udtIdentifyItem)
        Get
            Return _Items
        End Get
        Set(value As List(Of udtIdentifyItem))
            ' Assigning a new list does not refresh the display; call RefreshGrid or set
            ' GUID_Daten afterwards.
            _Items = value
        End Set
    End Property

    Public Property GUID_Daten As String
        Get
            ' An empty string means no observation is on display.
            If _Beobachtung Is Nothing = True Then Return ""

            Return _Beobachtung.GUID_Daten
        End Get
        Set(value As String)
            ' Without an application or an open OLE DB connection the assignment is silently
            ' ignored and nothing is refreshed.
            If _App Is Nothing = True Then Exit Property
            If _App.Database.OLEDBConnection Is Nothing = True Then Exit Property

            ' Compared against the getter, so assigning the GUID already shown does not rebuild
            ' the list.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Daten, value) = False Then
                If _Beobachtung Is Nothing = True Then
                    _Beobachtung = New clsBeobachtung(_App, value)
                Else
                    _Beobachtung.GUID_Daten = value
                End If
                ' If the rebuilt list has entries, the first one gets selected and
                ' RefreshItemDataBeobachtung replaces _Beobachtung with that marker's observation.
                ' The GUID assigned here therefore stays on display only when the list ends up
                ' empty.
                RefreshGrid()
            End If
        End Set
    End Property

#End Region 'Property

#Region "Methods"
    ''' <summary>
    ''' Rebuilds the list from Items, one entry per map marker, shows the splitter panel only when
    ''' there is a choice, and then refreshes the grid for the selection.
    ''' </summary>
    Sub RefreshGrid()
        Dim lCount As Integer = 0
        Dim lKeys As New List(Of String)
        Dim sItemText As String = ""

        lstObjects.SuspendLayout()

        lstObjects.Items.Clear()
        For i As Integer = 0 To Items.Count - 1 Step +1

            ' Finds the lowest counter not yet used for this layer key. For example, three items
            ' on layer "A" get "A: 1", "A: 2" and "A: 3", and a second item without a caption is
            ' listed as "Element : 2". Keys are taken before the marker check below, so non-marker
            ' items also use up counters.
            lCount = 1
            Do
                If lKeys.Contains(Items.Item(i).LayerKey & ": " & lCount) = False Then Exit Do
                lCount += 1
            Loop

            lKeys.Add(Items.Item(i).LayerKey & ": " & lCount)
            If Items.Item(i).Caption.Trim = "" Then
                sItemText = "Element : " & lCount
            Else
                sItemText = Items.Item(i).Caption
            End If

            ' Only markers get a list entry. The Tag keeps the index into Items rather than the
            ' list position, so the two differ once any non-marker item is skipped.
            If TypeOf Items.Item(i).Item Is GMapMarker Then
                lstObjects.Items.Add(New KryptonListItem(sItemText) With {.Tag = i})
            End If
        Next i

        If lstObjects.Items.Count > 0 Then
            lstObjects.ClearSelected()
            ' Setting SelectedIndex raises SelectedIndexChanged, which already runs
            ' RefreshItemData. On an empty list the final call returns at once and leaves the grid
            ' as it was.
            lstObjects.SelectedIndex = 0
        End If

        If lstObjects.Items.Count > 1 Then
            SplitterMain.Panel2Collapsed = False
            ' Keeps the second panel at least 150 pixels tall. With a height of 400 and a splitter
            ' distance of 300, the gap is 100, so the distance becomes 250.
            If SplitterMain.Height - SplitterMain.SplitterDistance < 150 Then
                SplitterMain.SplitterDistance = SplitterMain.Height - 150
            End If
        Else
            SplitterMain.Panel2Collapsed = True
        End If
        lstObjects.ResumeLayout(True)
        RefreshItemData()
    End Sub

    ''' <summary>
    ''' Turns the selected entry's Tag back into an Items index, takes the observation GUID from
    ''' that marker's Tag, rebuilds the grid and then tells the host which marker is selected.
    ''' </summary>
    Sub RefreshItemData()
        Dim lSelectedIndex As Integer = 0
        Dim oItem As GMapMarker = Nothing
        Dim sGUID_Daten As String = ""

        If lstObjects.SelectedItem Is Nothing = True Then Exit Sub
        If TypeOf (lstObjects.SelectedItem) Is KryptonListItem = False Then Exit Sub

        If DirectCast(lstObjects.SelectedItem, KryptonListItem).Tag Is Nothing = True Then Exit Sub
        ' The Tag must be a numeric string; the range checks below reject indices that no longer
        ' fit Items.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DirectCast(lstObjects.SelectedItem, KryptonListItem).Tag.ToString) = False Then Exit Sub
        lSelectedIndex = CInt(DirectCast(lstObjects.SelectedItem, KryptonListItem).Tag.ToString)

        If lSelectedIndex < 0 Then Exit Sub
        If lSelectedIndex >= Items.Count Then Exit Sub

        If TypeOf Items.Item(lSelectedIndex).Item Is GMapMarker = True Then
            oItem = DirectCast(Items.Item(lSelectedIndex).Item, GMapMarker)
            ' The marker Tag is used only if it is a valid GUID. Otherwise sGUID_Daten stays empty
            ' and the grid is cleared.
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oItem.Tag.ToString) = True Then sGUID_Daten = oItem.Tag.ToString
        End If

        ' The grid is rebuilt before ShowItem is raised, so handlers that read GUID_Daten already
        ' see the new selection.
        RefreshItemDataBeobachtung(sGUID_Daten)
        If Not oItem Is Nothing Then
            RaiseEvent ShowItem(oItem)
        Else
            RaiseEvent ShowItem(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Clears the grid and sets its font. For an empty GUID it leaves the grid empty with no
    ''' observation. Otherwise it loads the observation and adds read-only rows in the categories A
    ''' to G.
    ''' </summary>
    Private Sub RefreshItemDataBeobachtung(GUID_Daten As String)
        With PropertyGridEx
            .SuspendLayout()
            .Items.Clear()

            .Font = _App.Optionen.ViewSettings.ListFont

        End With

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) = True Then
            _Beobachtung = Nothing
            PropertyGridEx.ResumeLayout()
            Exit Sub
        End If
        _Beobachtung = New clsBeobachtung(Application, GUID_Daten)

        If _Beobachtung Is Nothing = True Then PropertyGridEx.ResumeLayout() : Exit Sub
        ' If the loaded observation has a blank GUID_Daten, the grid stays empty, though
        ' _Beobachtung keeps that object.
        If _Beobachtung.GUID_Daten.Trim = "" Then PropertyGridEx.ResumeLayout() : Exit Sub

        PropertyGridEx.Items.Add("ID-Daten", _Beobachtung.ID_Daten, True, "A: Informationen zur Beobachtung", "", True)
        PropertyGridEx.Items.Add("GUID-Daten", _Beobachtung.GUID_Daten, True, "A: Informationen zur Beobachtung", "", True)

        ' Only one naming source is shown: the dummy species text, the negative-record species,
        ' the not-mapped species, or otherwise the regular species.
        If clsGlobalFunctions.IsDummyArt(_Beobachtung.ID_Art) = True Then
            PropertyGridEx.Items.Add("Dummy-Art", _Beobachtung.Detail_DummyArt, True, "B: Artenbezeichnung", "", True)
        ElseIf clsGlobalFunctions.IsNegativnachweis(_Beobachtung.ID_Art) = True Then
            PropertyGridEx.Items.Add("Negativnachweis (deutsch)", _Beobachtung.ArtDataNegativnachweis.Art_Deutsch, True, "B: Artenbezeichnung", "", True)
            PropertyGridEx.Items.Add("Negativnachweis (wissenschaftlich)", _Beobachtung.ArtDataNegativnachweis.Art_Wissenschaftlich_Autor, True, "B: Artenbezeichnung", "", True)
        ElseIf clsGlobalFunctions.IsNichtKartiert(_Beobachtung.ID_Art) = True Then
            PropertyGridEx.Items.Add("Nicht kartierte Art (deutsch)", _Beobachtung.ArtDataNichtKartiert.Art_Deutsch, True, "B: Artenbezeichnung", "", True)
            PropertyGridEx.Items.Add("Nicht kartierte Art (wissenschaftlich)", _Beobachtung.ArtDataNichtKartiert.Art_Wissenschaftlich_Autor, True, "B: Artenbezeichnung", "", True)
        Else
            PropertyGridEx.Items.Add("Art (deutsch)", _Beobachtung.Art.Art_Deutsch, True, "B: Artenbezeichnung", "", True)
            PropertyGridEx.Items.Add("Art (wissenschaftlich)", _Beobachtung.Art.Art_Wissenschaftlich_Autor, True, "B: Artenbezeichnung", "", True)
        End If

        ' ID, GUID, the species rows, Anzahl, Fundort and MTB are always added. The other text
        ' fields below appear only when they are non-empty.
        PropertyGridEx.Items.Add("Anzahl", _Beobachtung.AnzahlDisplayText, True, "C: Informationen zur Art", "", True)
        If _Beobachtung.Einheit <> "" Then
            PropertyGridEx.Items.Add("Einheit", _Beobachtung.Einheit, True, "C: Informationen zur Art", "", True)
        End If

        If _Beobachtung.Nachweistyp <> "" Then
            PropertyGridEx.Items.Add("Nachweistyp", _Beobachtung.Nachweistyp, True, "C: Informationen zur Art", "", True)
        End If

        If _Beobachtung.Verhalten <> "" Then
            PropertyGridEx.Items.Add("Verhalten", _Beobachtung.Verhalten, True, "C: Informationen zur Art", "", True)
        End If

        If _Beobachtung.Qualitaet <> "" Then
            PropertyGridEx.Items.Add("Qualität", _Beobachtung.Qualitaet, True, "C: Informationen zur Art", "", True)
        End If

        If _Beobachtung.Quartiertyp <> "" Then
            PropertyGridEx.Items.Add("Quartiertyp", _Beobachtung.Quartiertyp, True, "C: Informationen zur Art", "", True)
        End If

        If _Beobachtung.Reproduktion <> "" Then
            PropertyGridEx.Items.Add("Reproduktion", _Beobachtung.Reproduktion, True, "C: Informationen zur Art", "", True)
        End If

        If _Beobachtung.Alter <> "" Then
            PropertyGridEx.Items.Add("Alter", _Beobachtung.Alter, True, "C: Informationen zur Art", "", True)
        End If

        ' Date fallback order: the full date as dd.MM.yyyy, then month and year when both exist
        ' and the month is above 0 (Monat 5 gives "5/" followed by the year), then the year alone.
        ' If none of these exist, an empty Datum row is added.
        If _Beobachtung.Datum Is Nothing = False Then
            PropertyGridEx.Items.Add("Datum", _Beobachtung.Datum.Value.ToString("dd.MM.yyyy"), True, "D: Allgemeine Angaben", "", True)
        Else
            If (_Beobachtung.Monat Is Nothing = False) And (_Beobachtung.Jahr Is Nothing = False) Then
                If _Beobachtung.Monat.Value > 0 Then
                    PropertyGridEx.Items.Add("Monat/ Jahr", CStr(_Beobachtung.Monat.Value) & "/" & CStr(_Beobachtung.Jahr.Value), True, "D: Allgemeine Angaben", "", True)
                Else
                    PropertyGridEx.Items.Add("Jahr", _Beobachtung.Jahr.Value, True, "D: Allgemeine Angaben", "", True)
                End If
            Else
                If _Beobachtung.Jahr Is Nothing = False Then
                    PropertyGridEx.Items.Add("Jahr", _Beobachtung.Jahr.Value, True, "D: Allgemeine Angaben", "", True)
                Else
                    PropertyGridEx.Items.Add("Datum", "", True, "D: Allgemeine Angaben", "", True)
                End If
            End If
        End If

        If _Beobachtung.Beobachter <> "" Then
            PropertyGridEx.Items.Add("Beobachter", _Beobachtung.Beobachter, True, "D: Allgemeine Angaben", "", True)
        End If

        If _Beobachtung.Bestimmer <> "" Then
            PropertyGridEx.Items.Add("Bestimmer", _Beobachtung.Bestimmer, True, "D: Allgemeine Angaben", "", True)
        End If

        If _Beobachtung.Herkunft <> "" Then
            PropertyGridEx.Items.Add("Herkunft", _Beobachtung.Herkunft, True, "D: Allgemeine Angaben", "", True)
        End If

        If _Beobachtung.Sammlung <> "" Then
            PropertyGridEx.Items.Add("Sammlung", _Beobachtung.Sammlung, True, "D: Allgemeine Angaben", "", True)
        End If

        If _Beobachtung.Zusatz_WeitereBeobachter <> "" Then
            PropertyGridEx.Items.Add("Weitere Beobachter", _Beobachtung.Zusatz_WeitereBeobachter, True, "D: Allgemeine Angaben", "", True)
        End If

        If _Beobachtung.Quelle <> "" Then
            PropertyGridEx.Items.Add("Quelle", _Beobachtung.Quelle, True, "D: Allgemeine Angaben", "", True)
        End If

        If _Beobachtung.Herausgabegenauigkeit <> "" Then
            PropertyGridEx.Items.Add("Herausgabegenauigkeit", _Beobachtung.Herausgabegenauigkeit, True, "D: Allgemeine Angaben", "", True)
        End If
        If _Beobachtung.Verwendung <> "" Then
            PropertyGridEx.Items.Add("Verwendung", _Beobachtung.Verwendung, True, "D: Allgemeine Angaben", "", True)
        End If

        PropertyGridEx.Items.Add("Fundort", _Beobachtung.Ortsbezeichnung, True, "E: Angaben zum Fundort", "", True)
        If _Beobachtung.Region <> "" Then
            PropertyGridEx.Items.Add("Region", _Beobachtung.Region, True, "E: Angaben zum Fundort", "", True)
        End If
        PropertyGridEx.Items.Add("MTB", _Beobachtung.MTB, True, "E: Angaben zum Fundort", "", True)

        If _Beobachtung.Toleranz <> "" Then
            PropertyGridEx.Items.Add("Toleranz", _Beobachtung.Toleranz, True, "E: Angaben zum Fundort", "", True)
        End If
        If _Beobachtung.Biotop <> "" Then
            PropertyGridEx.Items.Add("Biotop", _Beobachtung.Biotop, True, "E: Angaben zum Fundort", "", True)
        End If

        If _Beobachtung.Bemerkung <> "" Then
            PropertyGridEx.Items.Add("Bemerkung", _Beobachtung.Bemerkung, True, "F: Bemerkung", "", True)
        End If

        ' For BatBase, the find type is resolved to its German text from the in-memory lookup data
        ' by ID_FundTyp.
        If _Beobachtung.ID_AddIn = eAddInType.BatBase Then
            PropertyGridEx.Items.Add("Ringnummer", _Beobachtung.Ringnummer, True, "G: BatBase", "", True)
            PropertyGridEx.Items.Add("Art der Beobachtung", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.FundTyp, CStr(_Beobachtung.ID_FundTyp), eSprache.German), True, "G: BatBase", "", True)
        End If

        ' BirdBase shows RingnummerText instead of Ringnummer. It also looks up the place name
        ' from tblGeometrie by GUID_Ort, so a Fundort row can appear in both category E and
        ' category G.
        If _Beobachtung.ID_AddIn = eAddInType.Birdbase Then
            PropertyGridEx.Items.Add("Ringnummer", _Beobachtung.RingnummerText, True, "G: BirdBase", "", True)
            PropertyGridEx.Items.Add("Art der Beobachtung", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.FundTyp, CStr(_Beobachtung.ID_FundTyp), eSprache.German), True, "G: BirdBase", "", True)

            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_Beobachtung.GUID_Ort) = False Then
                PropertyGridEx.Items.Add("Fundort", _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_Beobachtung.GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), True, "G: BirdBase", "", True)
            End If

        End If
        With PropertyGridEx
            .ShowCustomProperties = True
            .ResumeLayout()
            .Refresh()
        End With
        ResumeLayout()

    End Sub

    ''' <summary>
    ''' Loads the three button icons from the resource files by their icon IDs. It does nothing
    ''' until an application is assigned.
    ''' </summary>
    Sub InitControl()
        If _App Is Nothing = True Then Exit Sub

        PropertyGridEx.Visible = True
        cmdOpenBeobachtung.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7059, NORNERIO.Standard.RessourcenFiles.eIcons16))
        cmdClose.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7005, NORNERIO.Standard.RessourcenFiles.eIcons16))
        cmdSetBookmarks.Image = _App.NetObjects.RessourcenFiles.GetImage(CType(7001, NORNERIO.Standard.RessourcenFiles.eIcons16))
    End Sub

#End Region 'Methods

#Region "Events"
    Private Sub lstObjects_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstObjects.SelectedIndexChanged
        RefreshItemData()
    End Sub

    Private Sub cmdOpenBeobachtung_Click(sender As Object, e As EventArgs) Handles cmdOpenBeobachtung.Click
        ' Raised only while an observation is on display; the GUID comes from _Beobachtung, not
        ' from the list.
        If GUID_Daten.Trim <> "" Then
            RaiseEvent ShowBeobachtung(GUID_Daten)
        End If
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        RaiseEvent CloseForm()
    End Sub

    ''' <summary>
    ''' Bookmarks every marker in Items whose Tag is a valid GUID as an observation, not only the
    ''' selected one. Non-marker items and markers without a GUID Tag are skipped.
    ''' </summary>
    Private Sub cmdSetBookmarks_Click(sender As Object, e As EventArgs) Handles cmdSetBookmarks.Click
        Dim oItem As GMapMarker = Nothing

        For i As Integer = 0 To Items.Count - 1 Step +1
            If TypeOf (Items.Item(i).Item) Is GMapMarker Then
                oItem = DirectCast(Items.Item(i).Item, GMapMarker)
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(oItem.Tag.ToString) = True Then
                    Application.User.UserSettings.BookmarkAdd(oItem.Tag.ToString, eBookmarkEntity.Beobachtungen)
                End If
            End If
        Next i
    End Sub

#End Region 'Events

End Class
