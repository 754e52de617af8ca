' Event handling for the Beobachtung control. Button clicks from the Ort and Art sub-controls are
' routed into the shared Menu_Clicked dispatcher using numeric command codes. Value changes from
' those sub-controls are recorded in the undo store. Species changes are validated through
' CheckSelectedArt before the detail, colour, design and enabled states are refreshed. Literature,
' group and add-in requests go out to the host as raised events. Quick count entry
' (Schnelleingabe) writes and checks the current data first, then parses a short text into
' species, unit and counts; when adults and juveniles are both given, it stores the record plus a
' juvenile copy and reloads.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.GIS
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports System.Diagnostics.CodeAnalysis
Imports System.Threading

Namespace DevEx
Partial Public Class Beobachtung
    Inherits ctlBase

    ''' <summary>
    ''' SetIsShowWebTileMap does nothing while this flag is False, so the map setting cannot be
    ''' saved or the map refreshed during setup.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _Spaltenanteil As Integer = 0
    Private _GUID_Ort As String = ""
    Private _Flag_Basisort As Boolean = False
    Private _GUID_Daten_Prev As String = ""
    Private _GUID_Daten_Copy As String = ""

    Private _HeaderText As String = ""
    Private _DescriptionText As String = ""

    Private _IsLocked As Boolean = False

    ''' <summary>
    ''' Indicates whether an entry is write-protected, meaning it cannot be modified or deleted.
    ''' </summary>
    ''' <remarks>Beobachtungen haben aktuell keinen Witepprotection-Status.</remarks>
    Private _IsWriteProtected As Boolean = False

    ''' <summary>
    ''' Caches the species item ID for literature mapping.
    ''' Stored in the "Tag" property of the button
    ''' </summary>
    Private _LiteraturMappingCache_ID_Art As Integer = -1

    ''' <summary>
    ''' Indicates whether a cached entry exists in the literature mapping.
    ''' </summary>
    ''' <remarks>True, if at least one entry exists in the literature mapping cache;  otherwise, false.</remarks>
    Private _LiteraturMappingCache_Exists As Boolean = False

    ''' <summary>
    ''' Gets or sets a value indicating whether navigation to another Beobachtung via NavigatetoCopy or NavigateToOriginal is in progress.
    ''' </summary>
    Private _NavigationInProgress As Boolean = False

    ''' <summary>
    ''' Gets or sets a value indicating whether a data loading operation is currently in progress.
    ''' </summary>
    Private _LoadInProgress As Boolean = False

    ''' <summary>
    ''' Separate context-menu helpers for the location, species and general sections, each created
    ''' once with the control and never replaced.
    ''' </summary>
    Private ReadOnly _MenuHelferOrt As New clsContextMenu
    Private ReadOnly _MenuHelferArt As New clsContextMenu
    Private ReadOnly _MenuHelferAllgemein As New clsContextMenu

    ''' <summary>
    ''' Declared WithEvents so that its added, removed and cleared events can be forwarded as
    ''' UndoChanged in _UnDo_UndoChanged.
    ''' </summary>
    Private WithEvents _UnDo As New NORNERIO.Standard.BaseClasses.clsUnDo
    ''' <summary>
    ''' The field that received the most recent undo entry. RueckgaengigAufnehmen compares against
    ''' it so that a run of edits in one field produces only one entry.
    ''' </summary>
    Private _UnDoLetztesFeld As Object = Nothing


#Region "Ort"

    ''' <summary>
    ''' Location command codes are 100 * 3000 plus an offset, giving 300001, 300002, 300003, 300007
    ''' and 300017. These do not collide with the species codes, which start at 200 * 2000 = 400000.
    ''' </summary>
    Private Const cMenu_Ort_RasterAssistent As Integer = 100 * 3000 + 1
    Private Const cMenu_Ort_CalcHoehe As Integer = 100 * 3000 + 2
    Private Const cMenu_Ort_SearchOrt As Integer = 100 * 3000 + 3
    Private Const cMenu_Ort_ShowInMap As Integer = 100 * 3000 + 7
    Private Const cMenu_Ort_CoordsCode As Integer = 100 * 3000 + 17

    ''' <summary>
    ''' Each Ort button calls Menu_Clicked with Nothing for sender and arguments, so the button and
    ''' the matching context-menu entry run the same code path, keyed only by the command code.
    ''' </summary>
    Private Sub Ort_SearchOrtClick() Handles Ort.SearchOrtClick
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_SearchOrt)
    End Sub

    Private Sub Ort_CalcHoeheClick() Handles Ort.CalcHoeheClick
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_CalcHoehe)
    End Sub

    Private Sub Ort_ShowInMapClick() Handles Ort.ShowInMapClick
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_ShowInMap)
    End Sub

    Private Sub Ort_RasterAssistentClick() Handles Ort.RasterAssistentClick
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_RasterAssistent)
    End Sub

    Private Sub Ort_CoordsCodeClick() Handles Ort.CoordsCodeClick
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_CoordsCode)
    End Sub

    ''' <summary>
    ''' Sub-control value changes pass the control and its previous text, which becomes the value
    ''' restored on undo.
    ''' </summary>
    Private Sub Ort_ValueChanged(Sender As Object, LastValue As String) Handles Ort.ValueChanged
        RueckgaengigAufnehmen(Sender, LastValue)
    End Sub

    ''' <summary>
    ''' Skipped while an undo is being applied, so that restoring a value does not record itself as
    ''' a new entry.
    ''' </summary>
    Private Sub RueckgaengigAufnehmen(Sender As Object, LastValue As String)
        If _UnDo.UnDoInProgress Then Exit Sub
        ' A repeat change to the same field is skipped while the store for cRegistryName holds
        ' entries. For example, edits A, A, B yield two entries: A's value before the first edit,
        ' then B's previous value.
        If _UnDo.Count(cRegistryName) > 0 AndAlso Sender Is _UnDoLetztesFeld Then Exit Sub
        ' The last field is updated only if AddItem reports success, so a rejected entry does not
        ' suppress the next one.
        If (_UnDo.AddItem(cRegistryName, Sender, LastValue)) Then
            _UnDoLetztesFeld = Sender
        End If
    End Sub

#End Region

#Region "Art"

    ''' <summary>
    ''' Species command codes: 200 * 2000 + 1 = 400001 for search and 400006 for filter.
    ''' </summary>
    Private Const cMenu_Art_SearchArt As Integer = 200 * 2000 + 1
    Private Const cMenu_Art_FilterArt As Integer = 200 * 2000 + 6

    Private Sub Art_SearchArtClick() Handles Art.SearchArtClick
        Menu_Clicked(Nothing, Nothing, cMenu_Art_SearchArt)
    End Sub

    Private Sub Art_FilterArtClick() Handles Art.FilterArtClick
        Menu_Clicked(Nothing, Nothing, cMenu_Art_FilterArt)
    End Sub

    Private Sub Allgemein_ValueChanged(Sender As Object, LastValue As String) Handles Allgemein.ValueChanged
        RueckgaengigAufnehmen(Sender, LastValue)
    End Sub

    Private Sub Art_ValueChanged(Sender As Object, LastValue As String) Handles Art.ValueChanged
        RueckgaengigAufnehmen(Sender, LastValue)
    End Sub

    ''' <summary>
    ''' When FeldArt holds a number, CheckSelectedArt may return a different species ID; the field
    ''' is then reset to that returned value. When the value is not numeric, TestWert stays 0 and
    ''' that 0 is what reaches CheckComboArtExtended.
    ''' </summary>
    Private Sub Art_ArtChanged() Handles Art.ArtChanged
        Dim TestWert As Integer
        Dim Art As Integer
        If IsNumber(Me.Art.FeldArt.Value) Then
            Art = CInt(Me.Art.FeldArt.Value)
            TestWert = _App.NetObjects.Functions.CheckSelectedArt(_App, Art)
            If TestWert <> Art Then
                'Reset Art if check return another value
                Me.Art.SetArt(TestWert)
            End If
        End If

        Me.Art.CheckComboArtExtended(TestWert)
        Me.Art.SetCheckRefItemsValid()

        ' After the species changes, the whole control is refreshed in the order detail infos,
        ' back colours, design, enabled state.
        Me.RefreshDetailInfos()
        Me.RefreshBackColors()
        Me.RefreshDesign()
        Me.RefreshEnabled()
    End Sub

    ''' <summary>
    ''' The extended species is checked in the same way. When the check substitutes a value, the
    ''' combo is rechecked with the current ID_Art and the substituted value rather than the entered
    ''' one.
    ''' </summary>
    Private Sub Art_ArtExtendedChanged() Handles Art.ArtExtendedChanged
        If IsNumber(Art.ArtExtended) Then
            Dim NewValue As Integer = CInt(Art.ArtExtended)
            Dim CheckedValue As Integer = _App.NetObjects.Functions.CheckSelectedArt(_App, NewValue)
            If CheckedValue <> NewValue Then
                Me.Art.CheckComboArtExtended(Art.ID_Art, CheckedValue)
            End If
        End If
        Me.Art.SetCheckRefItemsValid()
        Me.RefreshDetailInfos()
        Me.RefreshEnabled()
    End Sub

    ''' <summary>
    ''' A change of count accuracy only affects the species section's colours and design, so only
    ''' the Art sub-control is refreshed.
    ''' </summary>
    Private Sub Art_GenauigkeitAnzahlChanged() Handles Art.GenauigkeitAnzahlChanged
        Me.Art.RefreshBackColors()
        Me.Art.RefreshDesign()
    End Sub

    ''' <summary>
    ''' Unlike the other ValueChanged handlers, a remarks change also raises BeobachtungChanged
    ''' after the undo entry.
    ''' </summary>
    Private Sub Bemerkungen_ValueChanged(Sender As Object, LastValue As String) Handles Bemerkungen.ValueChanged
        RueckgaengigAufnehmen(Sender, LastValue)
        RaiseEvent BeobachtungChanged()
    End Sub

    Private Sub Allgemein_LockClick() Handles Allgemein.LockClick
        ' Both the application-wide lock permission and the user's eUR_LockBeobachtung right are
        ' required. Pending edits are stored before the host receives the inverse of the current
        ' IsLocked value.
        If _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.eUR_LockBeobachtung) Then
            Me.StoreData()
            RaiseEvent SetNewLockStatus(Not IsLocked)
            Me.RefreshEnabled()
        End If
    End Sub

#Region "Literatur"

    Private Sub Allgemein_LiteraturClick() Handles Allgemein.LiteraturClick
        EditLiteraturBeobachtung()
    End Sub

    ''' <summary>
    ''' Literature for an observation is keyed by GUID_Daten, so unsaved records and empty GUIDs are
    ''' skipped.
    ''' </summary>
    Private Sub EditLiteraturBeobachtung()
        If Me.Beobachtung_IsNew Then Exit Sub
        If GUID_Empty(ov.GUID_Daten) Then Exit Sub

        ' After the host handles the event, the literature mapping cache on ov is reset so that
        ' the following refreshes re-read the mapping.
        RaiseEvent ShowLiteraturBeobachtung(ov.GUID_Daten, Me.CanEditBeobachtung)
        ov.Mapping_Literatur_Reset()
        Me.RefreshEnabled()
        Me.RefreshDataLiteratur()
    End Sub

    Private Sub Art_LiteraturClick() Handles Art.LiteraturClick
        EditLiteraturArt()
    End Sub

    ''' <summary>
    ''' ID_Art 0 means no species is selected.
    ''' </summary>
    Private Sub EditLiteraturArt()
        Dim ItemID As Integer
        ItemID = Art.ID_Art
        If ItemID = 0 Then Exit Sub
        'für nicht kartiert Art (*) und Negativnachweis (-) Literatur für das Ursprüngliche eintragen (Art.ID_Art)
        If _App.NetObjects.Functions.IsNegativNachweis(ItemID) And IsNumber(Art.ArtExtended) Then
            ItemID = CInt(Art.ArtExtended)
        End If
        If _App.NetObjects.Functions.IsNichtKartiert(ItemID) And IsNumber(Art.ArtExtended) Then
            ItemID = CInt(Art.ArtExtended)
        End If
        ' If ItemID is still a placeholder or a dummy species after substitution, there is no
        ' species-specific literature to edit.
        If _App.NetObjects.Functions.IsNegativNachweis(ItemID) Then Exit Sub
        If _App.NetObjects.Functions.IsNichtKartiert(ItemID) Then Exit Sub
        If _App.NetObjects.Functions.IsDummyArt(ItemID) Then Exit Sub
        RaiseEvent ShowLiteraturArt(ItemID)
        ' After the dialog event, rows in tblLiteraturMapping for that species are counted, and
        ' the count is passed to the literature button.
        Art.SetLiteraturButton(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLiteraturMapping", "ID_Art=" & ItemID))
    End Sub

#End Region

    ''' <summary>
    ''' The preview's map-type toggle simply inverts the current web-tile setting.
    ''' </summary>
    Private Sub Fundpunkt_MapTypeChanged() Handles Fundpunktvorschau.MapTypeChanged
        SetIsShowWebTileMap(Not IsShowWebTileMap)
    End Sub

    ''' <summary>
    ''' Exits before initialisation and when the value is unchanged. Otherwise it saves "1" or "0"
    ''' under ShowWebTileServer in the form settings for cRegistryName, then redraws the map.
    ''' </summary>
    Public Sub SetIsShowWebTileMap(NewValue As Boolean)
        If Not _IsInit Then Exit Sub
        If IsShowWebTileMap = NewValue Then Exit Sub
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ShowWebTileServer", IIf(NewValue, "1", "0"))
        RefreshMap()
    End Sub

    Private WithEvents _TimerMap As New Windows.Forms.Timer

    ''' <summary>
    ''' The timer stops itself on its first tick, so each start leads to exactly one RefreshMap.
    ''' </summary>
    Private Sub _TimerMap_Tick(sender As Object, e As EventArgs) Handles _TimerMap.Tick
        _TimerMap.Stop()
        RefreshMap()
    End Sub

    Private Sub Allgemein_GotoCopyClick() Handles Allgemein.GotoCopyClick
        NavigateToCopy()
    End Sub

    Private Sub Allgemein_GotoOriginalClick() Handles Allgemein.GotoOriginalClick
        NavigateToOriginal()
    End Sub

    ''' <summary>
    ''' Both constructors strip the right margin right after InitializeComponent, because Root only
    ''' exists once the designer code has run.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        RandRechtsEntfernen()

    End Sub

    ''' <summary>
    ''' Same as the parameterless constructor, but also assigns the application object used through
    ''' _App elsewhere.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        InitializeComponent()
        RandRechtsEntfernen()
        Me.Application = Application

    End Sub

    <SuppressMessage("Style", "IDE1006:Benennungsstile", Justification:="<Ausstehend>")>
    Private Sub RandRechtsEntfernen()

        ' Sets only the right padding and spacing of the Root layout group to 0; left, top and
        ' bottom values are kept.
        With Root

            .Padding = New DevExpress.XtraLayout.Utils.Padding(.Padding.Left, 0, .Padding.Top, .Padding.Bottom)
            .Spacing = New DevExpress.XtraLayout.Utils.Padding(.Spacing.Left, 0, .Spacing.Top, .Spacing.Bottom)

        End With

    End Sub

    Private Sub Allgemein_GotoGroupClick() Handles Allgemein.GotoGroupClick
        ' No event is raised for a blank or whitespace-only group GUID.
        If _Beobachtung.GUID_Group.Trim <> "" Then
            RaiseEvent ShowGroup(_Beobachtung.GUID_Group)
        End If
    End Sub

    Private Sub Allgemein_GotoAddInClick() Handles Allgemein.GotoAddInClick
        ' Only a positive ID_AddIn refers to an add-in; the GUID lets the host locate this record
        ' within it.
        If _Beobachtung.ID_AddIn > 0 Then
            RaiseEvent ShowAddIn(_Beobachtung.ID_AddIn, _Beobachtung.GUID_Daten)
        End If
    End Sub

#Region "UnDo/ReDo"

    ''' <summary>
    ''' One handler covers added, removed and cleared, so listeners get a single UndoChanged
    ''' notification for any change to the store.
    ''' </summary>
    Private Sub _UnDo_UndoChanged() Handles _UnDo.UndoAdded, _UnDo.UndoRemoved, _UnDo.UndoCleared
        RaiseEvent UndoChanged()
    End Sub

#End Region

#Region "Schnelleingabe Anzahlen"

    Public Sub ShowSchnelleingabeAnzahl()

        Using frmInput As New frmAnzahlSchnelleingabe

            Dim TestOL As String = ""
            Dim TestUL As String = ""
            Dim TestOLUL As String = ""
            Dim TestOLULAry() As String
            Dim IsAlreadySet As Boolean = False
            Dim Infos As New List(Of String)
            Dim MessageText As String = ""
            Dim AnzahlM As Integer = 0
            Dim AnzahlW As Integer = 0
            Dim AnzahlJungtiere As Integer = 0
            Dim Anzahl As Integer = 0
            Dim AnzahlMin As Integer = 0
            Dim ID_GenauigkeitAnzahl As eGenauigkeit_Anzahl = eGenauigkeit_Anzahl.eG_ungefahr
            Dim ID_Einheit As Integer = 0
            Dim ID_Art_Target As Integer = 0
            Dim ID_Art_Source As Integer = 0
            Dim NegativNachweisEingabe As Boolean = False
            Dim NichtKartiertEingabe As Boolean = False
            Dim MaePlusMax As Boolean = False


            ' Quick entry only runs while the species counts are empty, so existing counts are
            ' never overwritten by it.
            If Not Art.IstAnzahlLeer Then Exit Sub

            ' The form values must be written to the object and pass CanStore before parsing,
            ' because the juvenile path stores and copies the record.
            If Not WriteDataToBeobachtung() Then
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht übernommen", "Die eingegebenen Daten konnten nicht übernommen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
            If Not CanStore(Infos) Then
                MessageText = StringListToString(Infos, , , , , eol)
                NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung kann nicht gespeichert werden", MessageText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' For a not-mapped or negative-record placeholder with a numeric ArtExtended, the real
            ' species decides the category and the input format.
            If (Functions.IsNichtKartiert(Me.Art.ID_Art) Or Functions.IsNegativNachweis(Me.Art.ID_Art)) AndAlso IsNumber(Me.Art.ArtExtended) Then
                ID_Art_Target = Me.Art.ArtExtended
            Else
                ID_Art_Target = Me.Art.ID_Art
            End If

            ' Plants and woody plants (Pflanzen, Gehoelze) do not accept the "+juveniles" part,
            ' while every other category does.
            Select Case _App.NetObjects.ArtData.ArtData(ID_Art_Target).ID_Kategorie
                Case eKategorie.Pflanzen, eKategorie.Gehoelze
                    MaePlusMax = False
                Case Else
                    MaePlusMax = True
            End Select

            frmInput.Application = Me.Application

            Select Case _App.NetObjects.ArtData.ArtData(ID_Art_Target).ID_Kategorie
                Case eKategorie.Pflanzen, eKategorie.Gehoelze
                    frmInput.Caption = "Eingabeformat:" & eol2 &
                               "<Anzahl blühend>,<Anzahl nicht blühend>" & eol &
                               "-: Negativnachweis" & eol &
                               "nk: Nicht kartierte Art"
                Case Else
                    frmInput.Caption = "Eingabeformat:" & eol2 &
                               "<Anzahl Männlich>,<Anzahl Weiblich>+<Anzahl Jungtiere>" & eol &
                               "-: Negativnachweis" & eol &
                               "nk: Nicht kartierte Art"
            End Select
            If frmInput.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            TestOLUL = frmInput.Value.Trim()

            ' Parsing tries each form in turn: "-" or "negativ", then "nk" (both
            ' case-insensitive), then "0", then a plain number, then the composite forms.
            ' IsAlreadySet stops at the first match.
            If Not IsAlreadySet Then
                ' Negativnachweis
                If TestOLUL.Trim.ToLower = "Negativ".ToLower Or TestOLUL.Trim.ToLower = "-".ToLower Then
                    NegativNachweisEingabe = True
                    ID_GenauigkeitAnzahl = eGenauigkeit_Anzahl.eG_keineAngabe
                    ID_Einheit = eEinheit.keineAngabe
                    Anzahl = 0
                    ID_Art_Source = ID_Art_Target
                    ' The source keeps the real species, while the target becomes the
                    ' category-specific negative-record placeholder; the unit and accuracy are set
                    ' to "no data".
                    ID_Art_Target = Functions.Get_ID_Art_NegativNachweis(_App.NetObjects.ArtData.ArtData(ID_Art_Source).ID_Kategorie)
                    IsAlreadySet = True
                End If
            End If

            If Not IsAlreadySet Then
                ' NichtKartiert nachweis
                If TestOLUL.Trim.ToLower = "NK".ToLower Then
                    NichtKartiertEingabe = True
                    ID_GenauigkeitAnzahl = eGenauigkeit_Anzahl.eG_keineAngabe
                    ID_Einheit = eEinheit.keineAngabe
                    Anzahl = 0
                    ID_Art_Source = ID_Art_Target
                    ID_Art_Target = Functions.Get_ID_Art_NichtKartiert(_App.NetObjects.ArtData.ArtData(ID_Art_Source).ID_Kategorie)
                    IsAlreadySet = True
                End If
            End If

            If Not IsAlreadySet Then
                ' nur 0 eingegeben
                If TestOLUL.Trim() = "0" Then
                    ' An entry of "0" means the species is present without a count, stored as
                    ' Anzahl 1 with accuracy eG_vorhanden.
                    ID_GenauigkeitAnzahl = eGenauigkeit_Anzahl.eG_vorhanden
                    ID_Einheit = eEinheit.Anzahl
                    Anzahl = 1
                    IsAlreadySet = True
                End If
            End If

            If Not IsAlreadySet Then
                ' nur Zahl eingegeben
                If IsNumber(TestOLUL.Trim.Replace(",", "#")) Then
                    ID_GenauigkeitAnzahl = eGenauigkeit_Anzahl.eG_ungefahr
                    ID_Einheit = eEinheit.Anzahl
                    Anzahl = CInt(TestOLUL.Trim)
                    IsAlreadySet = True
                End If
            End If

            If Not IsAlreadySet Then
                ' alle andere Varianten
                If TestOLUL.Contains("+") Then
                    TestOLULAry = TestOLUL.Split("+"c)
                    TestOL = TestOLULAry(0).Trim
                    TestUL = TestOLULAry(1).Trim

                    If TestOL.Contains(",") Then
                        TestOLUL = TestOL
                    Else
                        If IsNumber(TestOL) Then
                            Anzahl = CInt(TestOL)
                            ID_Einheit = eEinheit.AnzahlWeibchen_und_Juv
                        End If
                    End If

                    If IsNumber(TestUL) Then AnzahlJungtiere = CInt(TestUL)
                End If

                ' For plants any juvenile count is discarded, so "+" input has no juvenile effect
                ' there.
                If Not MaePlusMax Then AnzahlJungtiere = 0

                ' Example for animals: "2,3+4" gives 4 juveniles, then "2,3" gives 2 males and 3
                ' females, so Anzahl is 5 with unit AnzahlWeibchen_und_Juv. For plants, "5,2"
                ' gives Anzahl 7 with unit Anzahl.
                If TestOLUL.Contains(",") Then
                    TestOLULAry = TestOLUL.Split(","c)
                    TestOL = TestOLULAry(0).Trim
                    TestUL = TestOLULAry(1).Trim

                    If IsNumber(TestOL) Then AnzahlM = CInt(TestOL)
                    If IsNumber(TestUL) Then AnzahlW = CInt(TestUL)
                End If

                If AnzahlM + AnzahlW > 0 Then
                    Anzahl = AnzahlM + AnzahlW
                    If AnzahlJungtiere > 0 Then
                        ID_Einheit = eEinheit.AnzahlWeibchen_und_Juv
                    Else
                        ID_Einheit = eEinheit.Anzahl
                    End If
                Else
                    ' With no male or female counts, an entry such as "+4" becomes Anzahl 4 with
                    ' unit AnzahlJuv. The juvenile count is cleared, so no second record is
                    ' created.
                    If AnzahlJungtiere > 0 Then
                        If Anzahl = 0 Then
                            Anzahl = AnzahlJungtiere
                            AnzahlJungtiere = 0
                            ID_Einheit = eEinheit.AnzahlJuv
                        End If
                    End If

                End If
            End If

            ' AnzahlMin is always 0 in this call; it is only used for the juvenile copy below.
            Me.Art.SetSchnelleingabe(ID_Art_Target, ID_Art_Source, ID_GenauigkeitAnzahl, ID_Einheit, Anzahl, AnzahlMin, AnzahlM, AnzahlW)
            ' When adults and juveniles are both present, the record is stored first. Its copy is
            ' then turned into a juvenile record (count in AnzahlMin, sexes cleared, unit
            ' AnzahlJuv) and stored. Finally the original is reloaded, and the method returns
            ' before the refresh calls because LoadData rebuilds the view.
            If Anzahl > 0 AndAlso AnzahlJungtiere > 0 Then
                If Not StoreData(False, MessageText) Then
                    NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert", MessageText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                Dim Beobachtung As clsBeobachtung = ov.CopyBeobachtung
                If Beobachtung IsNot Nothing Then
                    With Beobachtung
                        .AnzahlMin = AnzahlJungtiere
                        .AnzahlMaennlich = Nothing
                        .AnzahlWeiblich = Nothing
                        .ID_GenauigkeitAnzahl = eGenauigkeit_Anzahl.eG_ungefahr
                        .ID_Einheit = eEinheit.AnzahlJuv
                        .Store()
                    End With
                End If
                LoadData(ov.GUID_Daten, True)
                Exit Sub
            Else
                ' In the single-record case the extended-species combo is synchronised with the
                ' placeholder target and the real source species.
                Me.Art.CheckComboArtExtended(ID_Art_Target, ID_Art_Source)
            End If

        End Using

        ' The refreshes run only after the dialog is disposed and only on the single-record path.
        RefreshDetailInfos()
        RefreshBackColors()
        RefreshDesign()
        RefreshEnabled()

    End Sub

    Private Sub Art_ShowInputAnzahlClick() Handles Art.ShowInputAnzahlClick
        Me.ShowSchnelleingabeAnzahl()
    End Sub

#End Region

    ''' <summary>
    ''' The text is stored before the event so that a status-bar handler reading it sees the new
    ''' value.
    ''' </summary>
    Private Sub Art_DescriptionChanged(Beschreibung As String) Handles Art.DescriptionChanged
        _DescriptionText = Beschreibung
        RaiseEvent RefreshStatusBar()
    End Sub

#End Region

    ''' <summary>
    ''' Signatures for the control's events. NavigatingEventHandler and
    ''' ShowMessageSaveErrorEventHandler take ByRef flags, through which handlers can cancel
    ''' navigation or decide whether to continue after a save error.
    ''' </summary>
    Public Delegate Sub BeobachtungChangedEventHandler()
    Public Delegate Sub CopyBeobachtungZusatzDataEventHandler()
    Public Delegate Sub CreateBeobachterEventHandler()
    Public Delegate Sub CreateHerkunftEventHandler()
    Public Delegate Sub CreateSammlungEventHandler()
    Public Delegate Sub DetailInfosChangedEventHandler(ID_Art As Integer, ID_Art_Negativnachweis As Integer, ID_Art_NichtKartiert As Integer, DummyArt As String)
    Public Delegate Sub DisplayEPSGChangeEventHandler()
    Public Delegate Sub EditOrtEventHandler(GUID_Ort As String)
    Public Delegate Sub FilterArtEventHandler(ID_Art As Integer)
    Public Delegate Sub FundpunktChangedEventHandler(xWGS84 As Double, yWGS84 As Double)
    Public Delegate Sub MapTypeChangedEventHandler()
    Public Delegate Sub NavigatingEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub NewButtonClickEventHandler()
    Public Delegate Sub RefreshStatusBarEventHandler()
    Public Delegate Sub ResetMapControlEventHandler()
    Public Delegate Sub SaveOrtEventHandler(Ortsbezeichnung As String, xWGS84 As Double, yWGS84 As Double, ID_Toleranz As Integer, Biotop As String, Hoehe As Integer, Region As String)
    Public Delegate Sub SetNewLockStatusEventHandler(NewStatus As Boolean)
    Public Delegate Sub SetWaitDescriptionEventHandler(Description As String)
    Public Delegate Sub ShowAddInEventHandler(ID_AddIn As Integer, GUID_Daten As String)
    Public Delegate Sub ShowArtensteckbriefEventHandler(ID_Art As Integer)
    Public Delegate Sub ShowGroupEventHandler(GUID_Group As String)
    Public Delegate Sub ShowInMapEventHandler(xWGS84 As Double, yWGS84 As Double, GUID_Ort As String, CanEdit As Boolean)
    Public Delegate Sub ShowLiteraturArtEventHandler(ID_Art As Integer)
    Public Delegate Sub ShowLiteraturBeobachtungEventHandler(GUID_Daten As String, CanEdit As Boolean)
    Public Delegate Sub ShowMessageSaveErrorEventHandler(ErrorMsg As String, ByRef DoContinue As Boolean)
    Public Delegate Sub StoredEventHandler(HasChanges As Boolean)
    Public Delegate Sub TestButtonClickEventHandler()
    Public Delegate Sub UndoChangedEventHandler()

End Class
End Namespace
