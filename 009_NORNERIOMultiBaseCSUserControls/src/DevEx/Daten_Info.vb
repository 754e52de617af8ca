' Shows the recorded details of an observation that was picked on a map. A caller either assigns
' Items and calls RefreshGrid, which lists the marker entries and selects the first, or sets
' GUID_Daten directly, which empties and hides that list. Both paths end in
' RefreshItemDataBeobachtung, which loads a clsBeobachtung and writes its fields as grouped rows
' into PropertyGridEx. Application has to be set first: the GUID setter does nothing without it,
' and the loader reads the list font from it. The header buttons raise events for opening the
' observation and for closing, or bookmark every marker item.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication.eProgram
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.WebTile.Steuerung

Namespace DevEx
''' <summary>
''' Anzeige der Beobachtungsdaten zu einem Punkt auf der Karte
''' </summary>
Public Class Daten_Info
    Inherits Standard.Controls.DevEx.ctlBase

#Region "Member"

    ''' <summary>
    ''' Assigned through the Application property, which also runs InitControl. The GUID setter, the
    ''' row loader and the bookmark routine all depend on it.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing                'Basisobjekt

    ''' <summary>
    ''' Each list entry stores its index into this list in Tag. Because of that, a new list has to
    ''' be followed by RefreshGrid so that lstObjects is rebuilt to match it.
    ''' </summary>
    Private _Items As New List(Of Standard.GIS.MapViewer.udtIdentifyItem)
    ''' <summary>
    ''' Holds the observation shown in the grid, or Nothing when none was requested. The GUID_Daten
    ''' getter reads from it.
    ''' </summary>
    Private _Beobachtung As clsBeobachtung = Nothing

    ''' <summary>
    ''' These keys connect the buttons created in New, the images set in InitControl and the
    ''' dispatch in Root_CustomButtonClick, so they must match in all three places.
    ''' </summary>
    Private Const cKnopf_OpenBeobachtung = "OpenBeobachtung"
    Private Const cKnopf_SetBookmarks = "SetBookmarks"
    Private Const cKnopf_Close = "Close"

    ''' <summary>
    ''' Counted in text lines. RefreshGrid multiplies it by Font.Height, so a font height of 13
    ''' gives a minimum splitter position of 143 pixels.
    ''' </summary>
    Private Const cZeilenMindesthoeheListe As Integer = 11



#End Region

#Region "Events"

    ''' <summary>
    ''' Öffnet die Beobachtungsdaten zu der aufgezeigten GUID_Daten
    ''' </summary>
    ''' <param name="GUID_Daten"></param>
    ''' <remarks></remarks>
    Public Event ShowBeobachtung(GUID_Daten As String)

    ''' <summary>
    ''' Schliesst die Stelle in der Hierarchie, in der die Daten_Info dargestellt wird
    ''' </summary>
    ''' <remarks></remarks>
    Public Event CloseForm()

    ''' <summary>
    ''' Das Item wird markiert
    ''' </summary>
    ''' <param name="oItem"></param>
    ''' <remarks></remarks>
    Public Event ShowItem(oItem As Object)

#End Region

    ''' <summary>
    ''' The header buttons are created here without images. InitControl adds the images later, once
    ''' Application is known.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Kopfschaltflächen definieren
        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Beobachtung anzeigen", cKnopf_OpenBeobachtung)
        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Lesezeichen für alle Beobachtungen setzen", cKnopf_SetBookmarks)
        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(Root, Nothing, "Fundpunktinformationen schließen", cKnopf_Close)

    End Sub

#Region "Properties"

    ''' <summary>
    ''' Liefert/ setzt die Basis-Anwendung
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Each assignment runs InitControl again, even when the same object is assigned.
            _App = value

            'Steuerelemente definieren
            InitControl()

        End Set
    End Property

    ''' <summary>
    ''' Liefert/ setzt die anzuzeigenden Items
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
    Public Property Items As List(Of Standard.GIS.MapViewer.udtIdentifyItem)
        Get
            Return _Items
        End Get
        Set(value As List(Of Standard.GIS.MapViewer.udtIdentifyItem))
            _Items = value
        End Set
    End Property

    ''' <summary>
    ''' Liefert/ setzt die aktuell angezeigte Beobachtung
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GUID_Daten As String
        Get
            ' Returns an empty string when nothing is shown, so callers can test for a blank value
            ' to see whether an observation is displayed.
            If _Beobachtung Is Nothing Then Return ""
            Return _Beobachtung.GUID_Daten
        End Get
        Set(value As String)

            'Sicherheitsabfragen
            If _App Is Nothing Then Exit Property
            ' Without an open connection, the setter leaves the current display unchanged.
            If _App.Database.OLEDBConnection Is Nothing Then Exit Property
            ' Compares against the getter's current value. Setting the GUID that is already shown
            ' neither reloads the rows nor clears the list.
            If Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Daten, value) Then Exit Property

            'Daten löschen
            _Items = New List(Of Standard.GIS.MapViewer.udtIdentifyItem)
            ' A GUID set directly replaces the map hits. The list is cleared and hidden because
            ' there is nothing left to choose from.
            lstObjects.Items.Clear()
            SetListeSichtbar(False)

            'Ausgabe
            RefreshItemDataBeobachtung(value)

        End Set
    End Property

#End Region

    ''' <summary>
    ''' Aktualisiert die Anzeige aus dem GridEx
    ''' </summary>
    Public Sub RefreshGrid()

        ' Counts the items seen so far for each layer. The count is used to number items that have
        ' no caption.
        Dim lAnzahlSchon As Integer = 0
        Dim htPunkteProEbene As New Dictionary(Of String, Integer)
        Dim sBez As String = ""

        'Resetvorarbeiten
        lstObjects.BeginUpdate()
        lstObjects.Items.Clear()

        'Daten eintragen
        For lIndex As Integer = 0 To Items.Count - 1
            'Schauen, ob es den passenden Eintrag schon gibt
            lAnzahlSchon = 0
            ' Appending "" turns a Nothing LayerKey into an empty dictionary key. TryGetValue
            ' leaves the count at 0 for a layer seen for the first time, so the first item of a
            ' layer becomes 1. For example, the third uncaptioned item of a layer is shown as
            ' "Element : 3". Items that are not markers are counted too, so the visible numbers
            ' can skip.
            htPunkteProEbene.TryGetValue(Items(lIndex).LayerKey & "", lAnzahlSchon)
            lAnzahlSchon += 1
            htPunkteProEbene.Item(Items(lIndex).LayerKey & "") = lAnzahlSchon


            'Caption aufbereiten
            If Items(lIndex).Caption.Trim <> "" Then
                sBez = Items(lIndex).Caption
            Else
                sBez = "Element : " & lAnzahlSchon
            End If

            ' Only markers are listed. Tag holds the position in Items, not the position in the
            ' list, so RefreshItemData can find the original item.
            If TypeOf Items(lIndex).Item Is Standard.WebTile.Steuerung.Markierung Then

                'Eintrag hinzufügen
                lstObjects.Items.Add(New Standard.Controls.DevEx.ListItem(sBez) With {.Tag = lIndex})

            End If

        Next

        'Markierung bei nahen Punkten passend setzen
        If lstObjects.Items.Count > 0 Then
            ' Clearing the selection before choosing the first entry puts the focus back on the
            ' first hit after each rebuild.
            lstObjects.UnSelectAll()
            lstObjects.SelectedIndex = 0
        End If

        'Listenanzeige bei mehreren Einträgen
        If lstObjects.Items.Count > 1 Then

            ' The list is shown only when there is more than one hit to choose between.
            SetListeSichtbar(True)

            'Splitterposition so setzen, daß mehr als nur ein Eintrag zu sehen ist
            If SplitterMain.SplitterPosition < Font.Height * cZeilenMindesthoeheListe Then
                SplitterMain.SplitterPosition = Font.Height * cZeilenMindesthoeheListe
            End If

        Else

            ' With zero or one entry, only Panel1 stays visible.
            SetListeSichtbar(False)

        End If
        ' EndUpdate closes the BeginUpdate call above. RefreshItemData then loads the rows for the
        ' entry that is now selected.
        lstObjects.EndUpdate()

        'Alle Daten eintragen
        RefreshItemData()

    End Sub

    ''' <summary>
    ''' Both shows the list next to the details, while Panel1 alone hides it. The property is
    ''' assigned only when the value changes.
    ''' </summary>
    Private Sub SetListeSichtbar(bSichtbar As Boolean)

        ' Holds the target visibility, so the comparison below can skip an assignment that would
        ' change nothing.
        Dim ePanel As DevExpress.XtraEditors.SplitPanelVisibility

        If bSichtbar Then
            ePanel = DevExpress.XtraEditors.SplitPanelVisibility.Both
        Else
            ePanel = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
        End If

        If SplitterMain.PanelVisibility <> ePanel Then SplitterMain.PanelVisibility = ePanel


    End Sub

    ''' <summary>
    ''' Turns the selected list entry into a displayed observation. It reads the entry's Tag as an
    ''' index into Items and checks that index. It then takes the marker's Tag as the observation
    ''' GUID when it has GUID form, and raises ShowItem with the marker, or with Nothing when the
    ''' index does not lead to a marker. Any failed check exits before anything is cleared, so the
    ''' previous rows stay on screen.
    ''' </summary>
    Public Sub RefreshItemData()

        Dim lPosition As Integer = 0
        Dim oItem As Standard.WebTile.Steuerung.Markierung = Nothing
        Dim sGUID_Daten As String = ""

        Dim oListItem As Standard.Controls.DevEx.ListItem = TryCast(lstObjects.SelectedItem, Standard.Controls.DevEx.ListItem)
        If oListItem Is Nothing Then Exit Sub
        If oListItem.Tag Is Nothing Then Exit Sub
        ' Checking that the Tag is numeric before CInt means an unexpected Tag makes the method
        ' return instead of throwing.
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(oListItem.Tag.ToString) Then Exit Sub

        lPosition = CInt(oListItem.Tag.ToString)
        If lPosition < 0 Then Exit Sub
        ' Guards against an index that no longer fits the list, for example after Items was
        ' replaced without rebuilding lstObjects.
        If Not lPosition < Items.Count Then Exit Sub

        If TypeOf Items(lPosition).Item Is Standard.WebTile.Steuerung.Markierung Then

            oItem = DirectCast(Items(lPosition).Item, Standard.WebTile.Steuerung.Markierung)
            ' When a marker's Tag is not a GUID, the GUID stays empty and the loader clears the
            ' grid. ShowItem still receives the marker, so it can be highlighted.
            If IsGUID(oItem.Tag.ToString) Then sGUID_Daten = oItem.Tag.ToString

        End If
        RefreshItemDataBeobachtung(sGUID_Daten)

        If Not oItem Is Nothing Then
            RaiseEvent ShowItem(oItem)
        Else
            RaiseEvent ShowItem(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Clears the grid and _Beobachtung before loading anything. Every early exit therefore leaves
    ''' an empty grid, and the Finally block restores layout on every path, including exceptions.
    ''' </summary>
    Private Sub RefreshItemDataBeobachtung(GUID_Daten As String)

        ' Suspends the grid's layout while rows are removed and added.
        With PropertyGridEx
            .SuspendLayout()
            .ClearRows()
            ' Reads the font from _App, so the control needs Application before any data is
            ' loaded.
            .Font = _App.Optionen.ViewSettings.ListFont
        End With
        _Beobachtung = Nothing

        Try
            ' An empty GUID leaves the grid empty.
            If GUID_Empty(GUID_Daten) Then Exit Sub

            ' Builds the observation from the GUID through the control's Application.
            _Beobachtung = New clsBeobachtung(Application, GUID_Daten)
            ' A loaded object with a blank GUID_Daten counts as not found. No rows are added, and
            ' the getter then returns an empty string.
            If _Beobachtung.GUID_Daten.Trim = "" Then Exit Sub

            'Standard eintragen
            PropertyGridEx.AddRow("ID-Daten", _Beobachtung.ID_Daten, True, "Informationen zur Beobachtung", "", True)

            'Artenblatt
            If IsDummyArt(_Beobachtung.ID_Art) Then
                ' The species checks run in order: dummy, then negative record, then not mapped,
                ' then the normal species. Only the first match adds its species rows.
                PropertyGridEx.AddRow("Dummy-Art", _Beobachtung.Detail_DummyArt, True, "Artenbezeichnung", "", True)
            ElseIf IsNegativnachweis(_Beobachtung.ID_Art) Then
                PropertyGridEx.AddRow("Negativnachweis (deutsch)", _Beobachtung.ArtDataNegativnachweis.Art_Deutsch, True, "Artenbezeichnung", "", True)
                PropertyGridEx.AddRow("Negativnachweis (wissenschaftlich)", _Beobachtung.ArtDataNegativnachweis.Art_Wissenschaftlich_Autor, True, "Artenbezeichnung", "", True)
            ElseIf IsNichtKartiert(_Beobachtung.ID_Art) Then
                PropertyGridEx.AddRow("Nicht kartierte Art (deutsch)", _Beobachtung.ArtDataNichtKartiert.Art_Deutsch, True, "Artenbezeichnung", "", True)
                PropertyGridEx.AddRow("Nicht kartierte Art (wissenschaftlich)", _Beobachtung.ArtDataNichtKartiert.Art_Wissenschaftlich_Autor, True, "Artenbezeichnung", "", True)
            Else
                PropertyGridEx.AddRow("Art (deutsch)", _Beobachtung.Art.Art_Deutsch, True, "Artenbezeichnung", "", True)
                PropertyGridEx.AddRow("Art (wissenschaftlich)", _Beobachtung.Art.Art_Wissenschaftlich_Autor, True, "Artenbezeichnung", "", True)
            End If
            ' Anzahl is always listed. The fields that follow get a row only when they are not
            ' empty.
            PropertyGridEx.AddRow("Anzahl", _Beobachtung.AnzahlDisplayText, True, "Informationen zur Art", "", True)

            If _Beobachtung.Einheit <> "" Then PropertyGridEx.AddRow("Einheit", _Beobachtung.Einheit, True, "Informationen zur Art", "", True)
            If _Beobachtung.Nachweistyp <> "" Then PropertyGridEx.AddRow("Nachweistyp", _Beobachtung.Nachweistyp, True, "Informationen zur Art", "", True)
            If _Beobachtung.Verhalten <> "" Then PropertyGridEx.AddRow("Verhalten", _Beobachtung.Verhalten, True, "Informationen zur Art", "", True)
            If _Beobachtung.Qualitaet <> "" Then PropertyGridEx.AddRow("Qualität", _Beobachtung.Qualitaet, True, "Informationen zur Art", "", True)
            If _Beobachtung.Quartiertyp <> "" Then PropertyGridEx.AddRow("Quartiertyp", _Beobachtung.Quartiertyp, True, "Informationen zur Art", "", True)
            If _Beobachtung.Reproduktion <> "" Then PropertyGridEx.AddRow("Reproduktion", _Beobachtung.Reproduktion, True, "Informationen zur Art", "", True)
            If _Beobachtung.Alter <> "" Then PropertyGridEx.AddRow("Alter", _Beobachtung.Alter, True, "Informationen zur Art", "", True)

            ' Falls back from the full date (dd.MM.yyyy) to month and year, for example "5/"
            ' followed by the year. If the month is 0 it falls back to the year alone, and with
            ' neither value it shows an empty Datum row, so a date row is always present.
            If _Beobachtung.Datum.HasValue Then
                PropertyGridEx.AddRow("Datum", _Beobachtung.Datum.Value.ToString("dd.MM.yyyy"), True, "Allgemeine Angaben", "", True)
            Else
                If _Beobachtung.Monat.HasValue And _Beobachtung.Jahr.HasValue Then
                    If _Beobachtung.Monat.Value > 0 Then
                        PropertyGridEx.AddRow("Monat/ Jahr", _Beobachtung.Monat.Value & "/" & _Beobachtung.Jahr.Value, True, "Allgemeine Angaben", "", True)
                    Else
                        PropertyGridEx.AddRow("Jahr", _Beobachtung.Jahr.Value, True, "Allgemeine Angaben", "", True)
                    End If
                ElseIf _Beobachtung.Jahr.HasValue Then
                    PropertyGridEx.AddRow("Jahr", _Beobachtung.Jahr.Value, True, "Allgemeine Angaben", "", True)
                Else
                    PropertyGridEx.AddRow("Datum", "", True, "Allgemeine Angaben", "", True)
                End If
            End If
            If _Beobachtung.Beobachter <> "" Then PropertyGridEx.AddRow("Beobachter", _Beobachtung.Beobachter, True, "Allgemeine Angaben", "", True)
            If _Beobachtung.Bestimmer <> "" Then PropertyGridEx.AddRow("Bestimmer", _Beobachtung.Bestimmer, True, "Allgemeine Angaben", "", True)
            If _Beobachtung.Herkunft <> "" Then PropertyGridEx.AddRow("Herkunft", _Beobachtung.Herkunft, True, "Allgemeine Angaben", "", True)
            If _Beobachtung.Sammlung <> "" Then PropertyGridEx.AddRow("Sammlung", _Beobachtung.Sammlung, True, "Allgemeine Angaben", "", True)
            If _Beobachtung.Zusatz_WeitereBeobachter <> "" Then PropertyGridEx.AddRow("Weitere Beobachter", _Beobachtung.Zusatz_WeitereBeobachter, True, "Allgemeine Angaben", "", True)
            If _Beobachtung.Quelle <> "" Then PropertyGridEx.AddRow("Quelle", _Beobachtung.Quelle, True, "Allgemeine Angaben", "", True)
            If _Beobachtung.Herausgabegenauigkeit <> "" Then PropertyGridEx.AddRow("Herausgabegenauigkeit", _Beobachtung.Herausgabegenauigkeit, True, "Allgemeine Angaben", "", True)
            If _Beobachtung.Verwendung <> "" Then PropertyGridEx.AddRow("Verwendung", _Beobachtung.Verwendung, True, "Allgemeine Angaben", "", True)

            ' Fundort and MTB are always listed, even when empty. Region, Toleranz and Biotop
            ' appear only when they are filled in.
            PropertyGridEx.AddRow("Fundort", _Beobachtung.Ortsbezeichnung, True, "Angaben zum Fundort", "", True)
            If _Beobachtung.Region <> "" Then PropertyGridEx.AddRow("Region", _Beobachtung.Region, True, "Angaben zum Fundort", "", True)
            PropertyGridEx.AddRow("MTB", _Beobachtung.MTB, True, "Angaben zum Fundort", "", True)
            If _Beobachtung.Toleranz <> "" Then PropertyGridEx.AddRow("Toleranz", _Beobachtung.Toleranz, True, "Angaben zum Fundort", "", True)
            If _Beobachtung.Biotop <> "" Then PropertyGridEx.AddRow("Biotop", _Beobachtung.Biotop, True, "Angaben zum Fundort", "", True)

            If _Beobachtung.Bemerkung <> "" Then PropertyGridEx.AddRow("Bemerkung", _Beobachtung.Bemerkung, True, "Bemerkung", "", True)

            'Übertragen der Entsprechenden AddIn-Informationen
            If _Beobachtung.ID_AddIn = 13 Then
                'Ringnummer
                PropertyGridEx.AddRow("Ringnummer", _Beobachtung.Ringnummer, True, "BatBase", "", True)
                'Art der Beobachtung
                PropertyGridEx.AddRow("Art der Beobachtung", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.FundTyp, CStr(_Beobachtung.ID_FundTyp), clsEnums.eSprache.Original), True, "BatBase", "", True)
            End If
            ' For ID_AddIn 14, extra rows are added under their own category. The place lookup
            ' below can add a second Fundort row in that category.
            If _Beobachtung.ID_AddIn = 14 Then
                'Ringnummer
                PropertyGridEx.AddRow("Ringnummer", _Beobachtung.RingnummerText, True, "BirdBase", "", True)
                'Art der Beobachtung
                PropertyGridEx.AddRow("Art der Beobachtung", _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.FundTyp, CStr(_Beobachtung.ID_FundTyp), clsEnums.eSprache.Original), True, "BirdBase", "", True)
                'Fundort
                If Not GUID_Empty(_Beobachtung.GUID_Ort) Then
                    ' Looks up Ortsbezeichnung in tblGeometrie by GUID_Ort, using the
                    ' application's connection, command timeout and current transaction.
                    PropertyGridEx.AddRow("Fundort", _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(_Beobachtung.GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), True, "BirdBase", "", True)
                End If
            End If

        Finally
            ' Runs even when loading throws, so the grid is never left with its layout suspended.
            PropertyGridEx.ResumeLayout()
            PropertyGridEx.Refresh()
        End Try

    End Sub

    ''' <summary>
    ''' Initialisiert das Steuerelement
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitControl()

        'Sicherheitsabfragen
        If _App Is Nothing Then Exit Sub

        'Kopfschaltflächen setzen
        With _App.NetObjects.RessourcenFiles
            ' Sets the images on the buttons created in the constructor. The keys must match those
            ' used there.
            Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Root, cKnopf_OpenBeobachtung).ImageOptions.Image = .GetImage(Standard.RessourcenFiles.eIcons16.table_open)
            Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Root, cKnopf_SetBookmarks).ImageOptions.Image = .GetImage(Standard.RessourcenFiles.eIcons16.bullet_red)
            Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Root, cKnopf_Close).ImageOptions.Image = .GetImage(Standard.RessourcenFiles.eIcons16.window_close)
        End With

        'Anzeigen
        PropertyGridEx.Visible = True

    End Sub

    ''' <summary>
    ''' Wenn auf einen der Knöpfe geklickt wird
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick

        ' KennungVon returns the key the clicked button was created with, and the Select Case
        ' compares it against the constants.
        Dim sKennung As String = Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)

        Select Case sKennung

            Case cKnopf_OpenBeobachtung
                ' The event is raised only while an observation is shown, so listeners never
                ' receive a blank GUID.
                If GUID_Daten.Trim <> "" Then
                    RaiseEvent ShowBeobachtung(GUID_Daten)
                End If

            Case cKnopf_SetBookmarks
                ' Bookmarks every marker in Items, not just the selected one.
                SetzeLesezeichen()

            Case cKnopf_Close
                RaiseEvent CloseForm()

        End Select

    End Sub

    ''' <summary>
    ''' Setzt die Lesezeichen auf alle dargestellten Daten
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetzeLesezeichen()

        ' Walks through all items from the identification, including those not shown in the list
        ' because there is only one.
        For lIndex As Integer = 0 To Items.Count - 1

            If TypeOf Items(lIndex).Item Is Standard.WebTile.Steuerung.Markierung Then

                Dim oItem As Standard.WebTile.Steuerung.Markierung = DirectCast(Items(lIndex).Item, Standard.WebTile.Steuerung.Markierung)

                'Lesezeichen anlegen
                If Standard.Components.clsGlobalFunctions.IsGUID(oItem.Tag.ToString) Then
                    ' Markers whose Tag is not a GUID are skipped without a message. The others
                    ' are added as observation bookmarks to the user's settings.
                    Application.User.UserSettings.BookmarkAdd(oItem.Tag.ToString, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBookmarkEntity.Beobachtungen)
                End If


            End If

        Next

    End Sub


    ''' <summary>
    ''' Anzeige der Attribute und Markierung aktualisieren
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstObjects_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstObjects.SelectedIndexChanged

        'Anzeige aktualisieren
        RefreshItemData()

    End Sub

End Class
End Namespace
