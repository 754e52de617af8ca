' Event side of the group observation control: it declares the delegates for the events the
' control raises, builds the header buttons of the three group panels and formats and handles the
' observation grid. A header button press is identified by its key through KennungVon and sent to
' a private cmd handler. Most handlers end in a RaiseEvent, and the event's handler does the
' actual work. Editing an observation needs exactly one selected row with a non-blank GUID and a
' successful StoreBeforeEdit before EditBeobachtung is raised. The cached column selection dialog
' is disposed together with the control.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtung
Imports NORNERIO.MultiBaseCS.dlg
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports DevExpress.XtraEditors

Namespace DevEx
Partial Public Class Gruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Public Delegate Sub AddBeobachtungEventHandler(ID_Kategorie As Integer, ID_Art As Integer)
    Public Delegate Sub CreateBeobachterEventHandler()
    Public Delegate Sub CreateHerkunftEventHandler()
    Public Delegate Sub DisplayEPSGChangeEventHandler()
    Public Delegate Sub EditBeobachtungEventHandler(GUID_Daten As String, CanEdit As Boolean)
    Public Delegate Sub EditItemsEventHandler(GUIDs_Daten As List(Of String))
    Public Delegate Sub EditItemsMemoEventHandler(GUIDs_Daten As List(Of String))
    Public Delegate Sub EditOrtEventHandler(GUID_Ort As String)
    Public Delegate Sub FundpunktChangedEventHandler(xWGS84 As Double, yWGS84 As Double)
    Public Delegate Sub GroupChangedEventHandler()
    Public Delegate Sub MapTypeChangedEventHandler()
    ''' <summary>
    ''' Cancel is passed ByRef, so a handler can set it and the raising code can read the changed
    ''' value afterwards.
    ''' </summary>
    Public Delegate Sub NavigatingEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub NewButtonClickEventHandler()
    Public Delegate Sub ResetMapControlEventHandler()
    Public Delegate Sub SaveOrtEventHandler(Ortsbezeichnung As String, xWGS84 As Double, yWGS84 As Double, ID_Toleranz As Integer, Biotop As String, Hoehe As Integer, Region As String)
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub SetNewLockStatusEventHandler(NewStatus As Boolean)
    Public Delegate Sub ShowAddInEventHandler(ID_AddIn As Integer, GUID_Daten As String)
    Public Delegate Sub ShowDatensatzEventHandler(GUID_Daten As String)
    Public Delegate Sub ShowInMapEventHandler(xWGS84 As Double, yWGS84 As Double, GUID_Ort As String, CanEdit As Boolean)
    Public Delegate Sub ShowLiteraturArtEventHandler(ID_Art As Integer)
    Public Delegate Sub ShowLiteraturBeobachtungEventHandler(GUID_Daten As String, CanEdit As Boolean)
    Public Delegate Sub StoredEventHandler(HasChanges As Boolean)

#Region " Designer "

#Region " Kopfschaltflächen "

    ''' <summary>
    ''' Every button gets a key constant, and the click handlers below match on that key. The lock
    ''' button is built with AnlegenUmschalter as a toggle, so it raises checked and unchecked
    ''' events instead of a click. The lock and both navigation buttons start hidden.
    ''' </summary>
    Private Sub KopfschaltflaechenAnlegen()
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.AnlegenUmschalter(grpAllgemein, Nothing, "Änderungsschutz", cKnopf_Lock)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Zum Einzeldatensatz wechseln", cKnopf_GotoEinzeldatensatz)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Zur Erweiterung für diesen Datensatz wechseln", cKnopf_GotoAddIn)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpAllgemein, Nothing, "Weitere Funktionen", cKnopf_AllgemeinMenu)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_Lock, False)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_GotoEinzeldatensatz, False)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Zeigen(grpAllgemein, cKnopf_GotoAddIn, False)

        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpOrt, Nothing, "Weitere Funktionen", cKnopf_OrtMenu)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpOrt, Nothing, "Raster- und Koordinatenassistent öffnen", cKnopf_OrtRasterAssistent)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpOrt, Nothing, "Koordinaten aus Code übernehmen", cKnopf_OrtCoordsCode)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpOrt, Nothing, "Ort suchen", cKnopf_OrtSearch)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpOrt, Nothing, "Öffnet die Kartenanzeige", cKnopf_OrtShowMap)

        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpBeobachtungen, Nothing, "Neue Beobachtung erfassen", cKnopf_BeobachtungAdd)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpBeobachtungen, Nothing, "Negativnachweis erfassen", cKnopf_BeobachtungAddNegativ)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpBeobachtungen, Nothing, "Nicht kartierte Art erfassen", cKnopf_BeobachtungAddNichtKartiert)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpBeobachtungen, Nothing, "Spaltenkonfiguration öffnen", cKnopf_ColumnSelector)
        NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen(grpBeobachtungen, Nothing, "Liste neu laden", cKnopf_RefreshList)
    End Sub

    ''' <summary>
    ''' cKnopf_Lock has no case here because, as a toggle, it goes through
    ''' grpAllgemein_CustomButtonChecked.
    ''' </summary>
    Private Sub grpAllgemein_CustomButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpAllgemein.CustomButtonClick

        Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_GotoEinzeldatensatz
                cmdGotoEinzeldatensatz_Click()

            Case cKnopf_GotoAddIn
                cmdGotoAddIn_Click()

            Case cKnopf_AllgemeinMenu
                cmdAllgemeinMenu_Click()
        End Select
    End Sub

    ''' <summary>
    ''' This handles both Checked and Unchecked, so every toggle of the lock button, in either
    ''' direction, reaches cmdLock_Click once.
    ''' </summary>
    Private Sub grpAllgemein_CustomButtonChecked(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpAllgemein.CustomButtonChecked, grpAllgemein.CustomButtonUnchecked
        ' Check changes are ignored while _IsZustandSetzen is true, so only changes made while the
        ' flag is false run the lock logic.
        If _IsZustandSetzen Then Exit Sub

        Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Lock
                cmdLock_Click()
        End Select
    End Sub

    Private Sub grpOrt_CustomButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpOrt.CustomButtonClick
        Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_OrtMenu
                cmdOrtMenu_Click()

            Case cKnopf_OrtRasterAssistent
                cmdOrtRasterAssistent_Click()

            Case cKnopf_OrtCoordsCode
                cmdOrtCoordsCode_Click()

            Case cKnopf_OrtSearch
                cmdOrtSearch_Click()

            Case cKnopf_OrtShowMap
                cmdOrtShowMap_Click()
        End Select
    End Sub

    Private Sub grpBeobachtungen_CustomButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpBeobachtungen.CustomButtonClick
        Select Case NORNERIO.Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_BeobachtungAdd
                cmdBeobachtungAdd_Click()

            Case cKnopf_BeobachtungAddNegativ
                cmdBeobachtungAddNegativ_Click()

            Case cKnopf_BeobachtungAddNichtKartiert
                cmdBeobachtungAddNichtKartiert_Click()

            Case cKnopf_ColumnSelector
                cmdColumnSelector_Click()

            Case cKnopf_RefreshList
                cmdRefreshList_Click()
        End Select
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' This runs for each cell being drawn and reads the category and species IDs of that cell's
    ''' row. Missing or non-numeric values leave both IDs at 0.
    ''' </summary>
    Private Sub GridGroupingControl_ZelleFormatieren(e As NORNERIO.Standard.Controls.DevEx.ZellFormatEventArgs) Handles GridGroupingControl.ZelleFormatieren
        Dim value As String
        Dim ID_Kategorie As Integer = 0
        Dim ID_Art As Integer = 0
        Dim qualitaet As Integer

        'Beobachtung
        value = NZ(e.Wert("ID_Kategorie"), 0)
        ' NZ turns a null into 0, and IsNumber keeps non-numeric text away from CInt, which would
        ' throw on it.
        If IsNumber(value) Then ID_Kategorie = CInt(value)
        value = NZ(e.Wert("ID_Art"), 0)
        If IsNumber(value) Then ID_Art = CInt(value)

        'Qualitätsstatus
        value = NZ(e.Wert(_FieldName_ID_Qualitaet), 0)
        If IsNumber(value) Then
            qualitaet = CInt(value)
            ' Only quality values 1 and 3 are shown in red. Every other value keeps the default
            ' text colour.
            Select Case qualitaet
                Case 1, 3
                    e.Textfarbe = System.Drawing.Color.Red
            End Select
        End If

        'Datum
        Select Case e.Spaltenname.ToUpper.Trim
            ' The column name is trimmed and upper-cased before it is compared with "DATUM", so
            ' "datum " also gets the date format.
            Case "Datum".ToUpper
                e.Format = "dd/MM/yyyy"
        End Select

        ' The category icon list belongs to whichever column is currently the first visible one.
        ' _KategorieIconsField remembers that column, so the list is reassigned only when a
        ' different column becomes first.
        If FirstVisibleField <> _KategorieIconsField Then
            GridGroupingControl.SpalteBildliste(FirstVisibleField) = _ImageList_KategorieIcons
            _KategorieIconsField = FirstVisibleField
        End If

        Select Case e.Spaltenname
            Case FirstVisibleField
                ' The icon index starts at category minus one, and special species shift it into
                ' later blocks. For category 2 this gives 1 normally, 9 for a negative record, 17
                ' for a not-mapped species and 25 for a dummy species. The checks run in this
                ' order, so the negative record test wins over the other two.
                e.Bildnummer = ID_Kategorie - 1
                If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) Then
                    e.Bildnummer = 7 + ID_Kategorie
                ElseIf _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then
                    e.Bildnummer = 15 + ID_Kategorie
                ElseIf _App.NetObjects.Functions.IsDummyArt(ID_Art) Then
                    e.Bildnummer = 23 + ID_Kategorie
                End If
        End Select

        ' Cells are never wrapped, whatever the column.
        e.Umbrechen = False

    End Sub

    ''' <summary>
    ''' On an empty list the arrow keys do nothing. If the list has rows but none is selected, Up
    ''' selects the first row and Down the last, so the keyboard can start a selection.
    ''' </summary>
    Private Sub GridGroupingControl_TasteGedrueckt(e As KeyEventArgs) Handles GridGroupingControl.TasteGedrueckt
        Select Case e.KeyCode
            Case Keys.Return
                Call List_Edit_Selected_Beobachtung()

            Case Keys.Up
                If List_Items = 0 Then Exit Sub
                If List_Selected_Items = 0 Then GridGroupingControl.ZeileAuswaehlen(0, False)

            Case Keys.Down
                If List_Items = 0 Then Exit Sub
                If List_Selected_Items = 0 Then GridGroupingControl.ZeileAuswaehlen(GridGroupingControl.AnzahlZeilen - 1, False)
        End Select
    End Sub

    ''' <summary>
    ''' Nothing happens unless exactly one row is selected and its GUID is not blank after trimming.
    ''' </summary>
    Public Sub List_Edit_Selected_Beobachtung()
        Dim GUID_Daten As String

        If GridGroupingControl.AnzahlAusgewaehlt <> 1 Then Exit Sub

        GUID_Daten = GUID_Daten_Selected
        If GUID_Daten.Trim = "" Then Exit Sub

        ' If StoreBeforeEdit returns False, no edit event is raised.
        If Not StoreBeforeEdit() Then Exit Sub

        ' CanEditGroup goes along with the GUID so the handler knows whether the record may be
        ' changed.
        RaiseEvent EditBeobachtung(GUID_Daten, CanEditGroup)
    End Sub

    ''' <summary>
    ''' Both the lock permission and RightRUD are required. When they are present, the current data
    ''' is stored before the inverted lock state is requested. RefreshEnabled runs in every case,
    ''' even when the rights check fails.
    ''' </summary>
    Private Sub cmdLock_Click()
        If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.RightRUD, "", "", "") Then
            StoreData(False, "")
            RaiseEvent SetNewLockStatus(Not IsLocked)
        End If

        RefreshEnabled()
    End Sub

    ''' <summary>
    ''' One handler serves all input fields: focusing any of them clears the grid selection.
    ''' </summary>
    Private Sub txtBeobachter_ControlGotFocus(Sender As Object) Handles txtMonat.GotFocusEx, txtBeobachter.GotFocusEx, txtQuelle.GotFocusEx, txtHerkunft.GotFocusEx, txtOrtsbezeichnung.GotFocusEx, txtMTB.GotFocusEx, txtX.GotFocusEx, txtLAEA.GotFocusEx, txtY.GotFocusEx, txtToleranz.GotFocusEx, txtRegion.GotFocusEx, txtHoehe.GotFocusEx, txtBiotop.GotFocusEx
        'Die Auswahl von der Liste löschen, wenn in ein Feld gedrückt wird.
        List_Clear_Selection()
    End Sub

    ''' <summary>
    ''' Keys.Enter and Keys.Return have the same value, so this covers the same key as the grid's
    ''' Return case.
    ''' </summary>
    Private Sub Gruppenbeobachtung_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Call List_Edit_Selected_Beobachtung()
        End Select
    End Sub

    ''' <summary>
    ''' The grid shows exactly the columns checked in the selector when Apply is pressed.
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        GridGroupingControl.SetVisibleColumns(_ColSelection.CheckedItems(False))
    End Sub

    Private Sub cmdGotoEinzeldatensatz_Click()
        ' A blank GUID means there is no record to jump to, so no event is raised.
        If _BeobachtungGroupBasis.GUID_Daten.Trim <> "" Then RaiseEvent ShowDatensatz(_BeobachtungGroupBasis.GUID_Daten)
    End Sub

    Private Sub cmdGotoAddIn_Click()
        ' ShowAddIn is raised only for a positive add-in ID, and the record's GUID is passed along
        ' with it.
        If _BeobachtungGroupBasis.ID_AddIn > 0 Then RaiseEvent ShowAddIn(_BeobachtungGroupBasis.ID_AddIn, _BeobachtungGroupBasis.GUID_Daten)
    End Sub

    Private Sub cmdColumnSelector_Click()
        ShowColumnSelector()
    End Sub

    Private Sub cmdRefreshList_Click()
        ' The list is reloaded with True passed to RefreshList.
        RefreshList(True)
    End Sub

    ''' <summary>
    ''' The grid's selection change is passed on to this control's handlers without any arguments.
    ''' </summary>
    Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
        RaiseEvent SelectionChanged()
    End Sub

    Protected Overrides Sub OnLoad(e As System.EventArgs)
        MyBase.OnLoad(e)

        ' RefreshDesign is skipped while _App is Nothing.
        If _App IsNot Nothing Then RefreshDesign()
    End Sub

    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The null-conditional call does nothing if the column selector was never created.
        _ColSelection?.Dispose()
    End Sub
End Class
End Namespace
