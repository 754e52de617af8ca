' Holds the event side of the Zusatzmodule control: toolbar clicks, context-menu preparation, grid
' cell formatting, and handlers for the Journal, Dokumentation, Biberrevieritems and Gewoelle
' sub-modules. Most handlers either re-raise a child's event as this control's own event, or open
' an edit dialog and refill the affected grid after it closes with OK. Shared state is the
' selected Ort and its GUID_Ort, the AddInType, the DetailModus and the IsWriteProtected flag.
' OrtFuerEintragPruefen and OrtDesEintrags decide whether a journal or documentation entry may be
' created and whether its dialog opens read-only. The map handlers digitize one geometry and store
' it on a clsOrt before the Biberrevieritems grid is refilled.
Imports NORNERIO.Standard.Controls.DevEx
Imports System.Globalization
Imports NORNERIO.Standard.Components
Imports DevExpress.Map
#Disable Warning BC42105 ' Funktion kann aufgrund eines fehlenden Rückgabewerts nicht alle Codepfade erreichen.
#Disable Warning BC42106 ' Funktion kann aufgrund eines fehlenden Rückgabewerts nicht alle Codepfade erreichen.
Imports System.Xml.Serialization
Imports NORNERIO.Standard.GIS
Imports NetTopologySuite.Geometries
Imports DevExpress.Utils
Imports NORNERIO.Standard.WebTile
Imports DevExpress.XtraTreeList.Columns
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraVerticalGrid.Columns
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraWizard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder

Namespace DevEx
Partial Public Class Zusatzmodule
    Inherits ctlBase

    ''' <summary>
    ''' Detail views the control can show, numbered 100 to 112; cmdAddItem_Click and
    ''' cmdShowAllItems_Click branch on these values through DetailModus.
    ''' </summary>
    Public Enum eDetailModus
        Ortsdaten = 100
        Fische_Details = 101
        Großvoegel_Details = 102
        Biberrevierdetails = 103
        MapViewer = 104
        Gewoelle_Details = 105
        Biberrevierkarte = 106
        Biber_Details = 107
        Journal_Gefaehrdungen = 108
        Journal_Konflikte = 109
        Journal_Massnahmen = 110
        Dokumentation = 111
        Fledermaeuse_Details = 112
    End Enum

#Region "Event - Delegates"

    ''' <summary>
    ''' Carries everything needed to create a new observation: category, add-in, an init string, the
    ''' negative and not-mapped flags, and the GUIDs of recording, origin, collection and
    ''' determiner.
    ''' </summary>
    Public Delegate Sub AddBeobachtungEventHandler(ByVal ID_Kategorie As clsEnums.eKategorie, ByVal ID_AddIn As clsEnums.eAddInType, ByVal Init_Data_String As String, ByVal IsNegativNachweis As Boolean, ByVal GUID_Aufnahme As String, ByVal GUID_Herkunft As String, ByVal GUID_Sammlung As String, ByVal GUID_Bestimmer As String, ByVal IsNichtKartiert As Boolean)
    Public Delegate Sub AddInTypeChangedEventHandler()
    Public Delegate Sub CopyBeobachtungEventHandler(ByVal GUID_Daten As String, ByVal ID_Kategorie As clsEnums.eKategorie, ByVal ID_AddIn As clsEnums.eAddInType, ByVal GUID_Aufnahme As String, ByVal GUID_Herkunft As String, ByVal GUID_Sammlung As String, ByVal GUID_Bestimmer As String)
    Public Delegate Sub EditBeobachtungEventHandler(ByVal GUID_Daten As String, ByVal CanEdit As Boolean, ByVal ID_Kategorie As clsEnums.eKategorie, ByVal ID_AddIn As clsEnums.eAddInType)
    Public Delegate Sub EditOrtEventHandler(ByVal GUID_Ort As String)
    ''' <summary>
    ''' Cancel is passed ByRef, so a value set by a subscriber is visible to the code that raised
    ''' the event once it returns.
    ''' </summary>
    Public Delegate Sub NavigatingEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub SearchAufnahmeEventHandler()
    Public Delegate Sub SearchOrtEventHandler()
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub ShowDatensatzEventHandler(ByVal GUID_Daten As String)
    Public Delegate Sub ShowInMapEventHandler(ByVal GUID_Ort As String)

#End Region


#Region "Ereignisse Kartierung"

    ''' <summary>
    ''' Has no sender or EventArgs parameters, so it is wired to its button by code outside this
    ''' handler rather than by a Handles clause.
    ''' </summary>
    Private Sub cmdAufnahmeAdd_Click()
        AddAufnahme()
    End Sub

    ''' <summary>
    ''' Forwards the Gewoelle sub-module's request to search for an Ort as this control's own
    ''' SearchOrt event, so the host handles the search.
    ''' </summary>
    Private Sub Zusatzmodule_Daten_Gewoelle_SearchOrt() Handles Zusatzmodule_Daten_Gewoelle.SearchOrt
        RaiseEvent SearchOrt()
    End Sub

    Private Sub cmdAufnahmeSearch_Click()
        RaiseEvent SearchAufnahme()
    End Sub

    Private Sub cmdSaveData_Click()
        ' Stores the current recording through Aufnahme_Store with the arguments True, an empty
        ' string and True.
        Aufnahme_Store(True, "", True)
    End Sub

    Private Sub cmdRefreshList_Click()
        RefreshList(True)
    End Sub
    Private Sub cmdColumnSelector_Click()
        ShowColumnSelector()
    End Sub

#End Region

#Region "Ereignisse Orte / Biberrevierdetails"

    ''' <summary>
    ''' Re-raises the Biberrevieritems request as EditOrt so the host opens the Ort editor; this
    ''' control does not edit the Ort itself.
    ''' </summary>
    Private Sub Zusatzmodule_Biberrevieritems_Ort_Edit(GUID_Ort As String) Handles Zusatzmodule_Biberrevieritems.Ort_Edit
        RaiseEvent EditOrt(GUID_Ort)
    End Sub

    Private Sub Zusatzmodule_Biberrevieritems_Ort_Show(GUID_Ort As String) Handles Zusatzmodule_Biberrevieritems.Ort_Show
        RaiseEvent ShowInMap(GUID_Ort)
    End Sub

    Private Sub Zusatzmodule_Biberrevieritems_Ort_Goto(GUID_Ort As String) Handles Zusatzmodule_Biberrevieritems.Ort_Goto
        ' Me. is required because the parameter has the same name as the property; without it the
        ' assignment would only change the parameter and the control would not move to the other
        ' Ort.
        Me.GUID_Ort = GUID_Ort
    End Sub

#End Region

#Region "Ereignisse Ortsdaten"

    Private Sub cmdGotoParent_Click()
        ' Navigates one level up by making the parent of the current Ort the selected Ort.
        GUID_Ort = Ort.GUID_Parent
    End Sub

#End Region

#Region "Ereignisse Beobachtungen"

    ''' <summary>
    ''' Runs each time the negative-evidence menu opens, so visibility follows the current AddInType
    ''' and the enabled state follows the current add permission. Visibility rules: the five animal
    ''' groups for Unbekannt or Artbeobachtungen, plants and fungi only for Unbekannt, breeding and
    ''' roosting sites only for BrutSchlafplaetze. With AddInType = Artbeobachtungen, five entries
    ''' are shown and four are hidden.
    ''' </summary>
    Private Sub BeobachtungGroupBasisenNegativ_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_BeobachtungGroupBasisenNegativ.BeforePopup
        ' CanAddBeobachtung is read once and reused for all nine entries, so every entry gets the
        ' same enabled state.
        Dim CanAdd = CanAddBeobachtung
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Amphibien_Negativ).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Artbeobachtungen)
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Fische_Negativ).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Artbeobachtungen)
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_Negativ).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Artbeobachtungen)
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Voegel_Negativ).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Artbeobachtungen)
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_Negativ).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Artbeobachtungen)
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_Negativ).Visible = (AddInType = clsEnums.eAddInType.Unbekannt)
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pilze_Negativ).Visible = (AddInType = clsEnums.eAddInType.Unbekannt)
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_Negativ).Visible = (AddInType = clsEnums.eAddInType.BrutSchlafplaetze)
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_Negativ).Visible = (AddInType = clsEnums.eAddInType.BrutSchlafplaetze)
        ' Every entry, hidden or visible, gets the same CanAdd value.
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Amphibien_Negativ).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Fische_Negativ).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_Negativ).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Voegel_Negativ).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_Negativ).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_Negativ).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pilze_Negativ).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_Negativ).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_Negativ).Enabled = CanAdd
    End Sub

    ''' <summary>
    ''' Builds the not-mapped menu with the same visibility and enabled rules as the
    ''' negative-evidence menu, applied to the NichtKartiert entries.
    ''' </summary>
    Private Sub BeobachtungGroupBasisenNichtKartiert_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_BeobachtungGroupBasisenNichtKartiert.BeforePopup
        Dim CanAdd = CanAddBeobachtung
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Amphibien_NichtKartiert).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Artbeobachtungen)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Fische_NichtKartiert).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Artbeobachtungen)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_NichtKartiert).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Artbeobachtungen)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Voegel_NichtKartiert).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Artbeobachtungen)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_NichtKartiert).Visible = (AddInType = clsEnums.eAddInType.Unbekannt) OrElse (AddInType = clsEnums.eAddInType.Artbeobachtungen)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_NichtKartiert).Visible = (AddInType = clsEnums.eAddInType.Unbekannt)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pilze_NichtKartiert).Visible = (AddInType = clsEnums.eAddInType.Unbekannt)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_NichtKartiert).Visible = (AddInType = clsEnums.eAddInType.BrutSchlafplaetze)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_NichtKartiert).Visible = (AddInType = clsEnums.eAddInType.BrutSchlafplaetze)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Amphibien_NichtKartiert).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Fische_NichtKartiert).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_NichtKartiert).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Voegel_NichtKartiert).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_NichtKartiert).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_NichtKartiert).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pilze_NichtKartiert).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_NichtKartiert).Enabled = CanAdd
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_NichtKartiert).Enabled = CanAdd
    End Sub

#End Region

#Region "Gemeinsame Ereignisse Journal / Dokumentation"

    ''' <summary>
    ''' Passes the grid's selection change on to the host without extra handling.
    ''' </summary>
    Private Sub GridGroupingControl_SelectionChanged() Handles GridGroupingControl.SelectionChanged
        RaiseEvent SelectionChanged()
    End Sub

    ''' <summary>
    ''' Replaces the display text of the two mass columns. Column names are compared trimmed and
    ''' lower-cased, so " MASSE " also matches. Other columns keep their text.
    ''' </summary>
    Private Sub GridGroupingControl_ZelltextFormatieren(e As ZelltextEventArgs) Handles GridGroupingControl.ZelltextFormatieren
        Dim dbl = 0.0
        Select Case e.Spaltenname.Trim.ToLower
            Case "Masse_kg_gesamt".ToLower
                ' NZ turns a missing value into 0, which then falls into the empty-text branch.
                dbl = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(e.Wert(e.Spaltenname), 0))
                If (dbl > 0) Then
                    ' Four decimal places in German notation: 1.5 is shown as "1,5000 kg".
                    e.Anzeigetext = dbl.ToString("0.0000", CultureInfo.CreateSpecificCulture("de-DE")) & " kg"
                Else
                    ' Zero and negative values are shown as an empty cell, not as "0 kg".
                    e.Anzeigetext = ""
                End If
            Case "Masse".ToLower
                dbl = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NZ(e.Wert(e.Spaltenname), 0))
                If (dbl > 0) Then
                    ' German thousands separator with no decimals: 12345 is shown as "12.345 g".
                    e.Anzeigetext = dbl.ToString("#,###0", CultureInfo.CreateSpecificCulture("de-DE")) & " g"
                Else
                    e.Anzeigetext = ""
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Toggles the filter bar and then refreshes the enabled state of the commands, which may
    ''' depend on IsShowFilterBar.
    ''' </summary>
    Private Sub cmdShowFilterBar_Click()
        IsShowFilterBar = Not IsShowFilterBar
        ' When the bar is hidden its values are cleared, so rows are not filtered by input the
        ' user can no longer see.
        If IsShowFilterBar = False Then
            GridGroupingControl.ClearFilterBarValues()
        End If
        RefreshEnabled()
    End Sub

    ''' <summary>
    ''' Gate before opening a journal or documentation dialog; Bezeichnung only fills the message
    ''' text. It returns False after a message when no Ort is selected. It also returns False when
    ''' the entry is new (empty GUID) and the Ort may not be edited. Existing entries always pass,
    ''' because their dialogs can open read-only.
    ''' </summary>
    Private Function OrtFuerEintragPruefen(GUID_Eintrag As String, Bezeichnung As String) As Boolean
        If Ort Is Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Kein Ort ausgewählt",
                                       "Es ist kein Ort ausgewählt.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Information,
                                       MessageBoxDefaultButton.Button1)
            Return False
        End If
        ' The edit right is checked only for new entries. For example, an existing entry on a
        ' read-only Ort returns True, and the caller then sets IsReadOnly.
        If GUID_Empty(GUID_Eintrag) AndAlso Not Ort.CanEdit("") Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Keine Berechtigung",
                                       $"Sie besitzen keine Berechtigung, diesem Ort {Bezeichnung} hinzuzufügen.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Information,
                                       MessageBoxDefaultButton.Button1)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Finds the Ort whose edit right decides whether an entry is read-only. New entries belong to
    ''' the selected Ort. Existing ones are looked up through their journal record, and the selected
    ''' Ort is reused when that record names no Ort or the same one.
    ''' </summary>
    Private Function OrtDesEintrags(GUID_GeometrieJournal As String) As clsOrt
        If GUID_Empty(GUID_GeometrieJournal) Then
            Return Ort
        End If
        ' Loads the journal record only to read its GUID_Ort.
        Dim GUID_Ort_Eintrag = New clsOrtJournalData(_App, GUID_GeometrieJournal).GUID_Ort
        If GUID_Empty(GUID_Ort_Eintrag) OrElse GUID_Equal(GUID_Ort_Eintrag, Ort.GUID_Ort) Then
            'Eintrag am Ort -> kann nicht sein, wenn ein Ort ausgewählt ist, aber einer ist ausgewählt, da der Eintrag ja darunter steht
            'Eintrag ist am Ort eines neu hinzugefügten Eintrags -> der wird nicht in der Liste angezeigt, wenn ein Item aus der Liste ausgewählt wird
            Return Ort
        End If
        'Eintrag ist an einem Ort, der selbst nicht in der Grid-Liste angezeigt wird
        'kann beim Kontext-Menü der Liste "Eintrag bearbeiten" auftreten
        Return New clsOrt(_App, GUID_Ort_Eintrag, False)
    End Function

#End Region

#Region "Ereignisse Journal"

    ''' <summary>
    ''' Opens the journal dialog for an existing entry or, with an empty GUID, for a new one of the
    ''' given type. It does nothing when write-protected or when OrtFuerEintragPruefen refuses.
    ''' cmdAddItem_Click also calls it with an empty GUID.
    ''' </summary>
    Private Sub Zusatzmodule_Journal_Edit_Item(GUID_GeometrieJournal As String, ID_JournalType As clsEnums.eOrtJournalType) Handles Zusatzmodule_Journal.Edit_Item
        If IsWriteProtected Then
            Exit Sub
        End If
        If Not OrtFuerEintragPruefen(GUID_GeometrieJournal, "Einträge") Then
            Exit Sub
        End If
        Using frmEdit As New frmEditJournalItem(_App, GUID_GeometrieJournal)
            frmEdit.Application = _App
            ' The selected Ort is passed even for an existing entry; the read-only decision below
            ' uses the entry's own Ort instead.
            frmEdit.GUID_Ort = Ort.GUID_Ort
            frmEdit.ID_JournalTyp = ID_JournalType
            ' An entry whose Ort differs from the selected one is judged by that Ort's edit right.
            frmEdit.IsReadOnly = Not OrtDesEintrags(GUID_GeometrieJournal).CanEdit("")
            If frmEdit.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' The grid is refilled only when the dialog closed with OK.
                Zusatzmodule_Journal.FillGrid(True)
            End If
        End Using
    End Sub

#End Region

#Region "Ereignisse Biberrevierdetails"

    ''' <summary>
    ''' Adds a journal entry to a given Ort, not necessarily the selected one. Permission comes from
    ''' CanEditOrt, which gets the user GUID read from the tblGeometrie row of that Ort. On refusal
    ''' the ErrMsg from the check is shown and no dialog opens.
    ''' </summary>
    Private Sub Zusatzmodule_Biberrevieritems_Journal_AddItem(GUID_Ort As String, ID_JournalTyp As clsEnums.eOrtJournalType) Handles Zusatzmodule_Biberrevieritems.Journal_AddItem
        Dim CanEdit = False
        Dim ErrMsg = ""
        If IsWriteProtected Then
            Exit Sub
        End If
        'Darf den Ort bearbeiten
        CanEdit = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.CanEditOrt(_App, GUID_Ort, Application.NetObjects.Functions.GetGUID_User("tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application), ErrMsg, False, Nothing, -1)
        If Not CanEdit Then
            Application.ShowMsgBox_Error("Bearbeitung nicht möglich", ErrMsg)
            Exit Sub
        End If
        ' An empty GUID opens the dialog for a new entry. It is never read-only because permission
        ' was checked just above.
        Using frmEdit As New frmEditJournalItem(_App, "")
            frmEdit.GUID_Ort = GUID_Ort
            frmEdit.ID_JournalTyp = ID_JournalTyp
            frmEdit.IsReadOnly = False
            If frmEdit.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' After saving, the Journal grid is refilled.
                Zusatzmodule_Journal.FillGrid(True)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Creates a new Ort as a child of the selected Biberrevier. An empty GUID yields a new clsOrt
    ''' whose CanEdit decides whether adding is allowed. The parent is set before the dialog opens,
    ''' so the dialog edits an Ort already linked to the revier.
    ''' </summary>
    Private Sub Biberrevieritems_AddItem()
        Dim ErrMsg = ""
        Dim O As New clsOrt(Application, "", False)
        If Not O.CanEdit(ErrMsg) Then
            Application.ShowMsgBox_Error("Bearbeitung nicht möglich", ErrMsg)
            Exit Sub
        End If
        'Mit dem Biberrevier als Parent hinzufügen
        O.GUID_Parent = Ort.GUID_Ort

        Dim frmEdit As New frmEditBiberrevierItem(_App, O, False)

        If frmEdit.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Zusatzmodule_Biberrevieritems.FillGrid(True)
        End If

        ' The form is created without Using, so it is disposed explicitly after the dialog
        ' returns.
        frmEdit?.Dispose()
    End Sub

    ''' <summary>
    ''' Edits an existing Biberrevier item. When the control is write-protected the permission check
    ''' is skipped and the dialog opens read-only through the third constructor argument. Otherwise
    ''' a missing edit right shows ErrMsg and stops.
    ''' </summary>
    Private Sub Biberrevieritems_EditItem(GUID_Ort As String)
        Dim ErrMsg = ""
        Dim O As New clsOrt(Application, GUID_Ort, False)
        If Not IsWriteProtected AndAlso Not O.CanEdit(ErrMsg) Then
            Application.ShowMsgBox_Error("Bearbeitung nicht möglich", ErrMsg)
            Exit Sub
        End If

        Dim frmEdit As New frmEditBiberrevierItem(_App, O, IsWriteProtected)
        If frmEdit.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Zusatzmodule_Biberrevieritems.FillGrid(True)
        End If

        frmEdit?.Dispose()
    End Sub

    ''' <summary>
    ''' Sends the shared Add button to the handler for the current detail view; an empty GUID means
    ''' a new entry. Views not listed do nothing.
    ''' </summary>
    Private Sub cmdAddItem_Click()
        Select Case DetailModus
            Case eDetailModus.Biberrevierdetails
                Biberrevieritems_AddItem()
            Case eDetailModus.Dokumentation
                Zusatzmodule_Dokumentation_Edit_Item("")
            Case eDetailModus.Journal_Gefaehrdungen
                Zusatzmodule_Journal_Edit_Item("", clsEnums.eOrtJournalType.Gefaehrdung)
            Case eDetailModus.Journal_Konflikte
                Zusatzmodule_Journal_Edit_Item("", clsEnums.eOrtJournalType.Konflikt)
            Case eDetailModus.Journal_Massnahmen
                Zusatzmodule_Journal_Edit_Item("", clsEnums.eOrtJournalType.Massnahme)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Only the Biberrevierdetails view reacts. It toggles between all items and the default
    ''' selection, refills the grid and updates the command states.
    ''' </summary>
    Private Sub cmdShowAllItems_Click()
        Select Case DetailModus
            Case eDetailModus.Biberrevierdetails
                Zusatzmodule_Biberrevieritems.IsShowAllItems = Not Zusatzmodule_Biberrevieritems.IsShowAllItems
                Zusatzmodule_Biberrevieritems.FillGrid(True)
                RefreshEnabled()
            Case Else
        End Select
    End Sub

    Private Sub Zusatzmodule_Biberrevieritems_AddItem() Handles Zusatzmodule_Biberrevieritems.AddItem
        Biberrevieritems_AddItem()
    End Sub
    ''' <summary>
    ''' Lets the user draw or redraw one rectangle as the print area of the selected Biberrevier. It
    ''' runs only for the Biberreviere add-in and only when an Ort is selected. The print area is
    ''' the child Ort with ID_Biberrevierdetail 1516. When no such child exists, the lookup returns
    ''' an empty GUID and a new clsOrt is created and stored.
    ''' </summary>
    Public Sub SetDruckbereich()
        Dim GUID_Ort_Druckbereich = ""
        Select Case AddInType
            Case clsEnums.eAddInType.Biberreviere
            Case Else
                Exit Sub
        End Select
        If GUID_Empty(GUID_Ort) Then
            Exit Sub
        End If

        ' NZ maps a missing row to an empty string, which makes the clsOrt below a new, unsaved
        ' Ort.
        GUID_Ort_Druckbereich = NZ(_App.Database.DLookup("GUID_Ort", "tblGeometrie", $"GUID_Parent={FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)} AND ID_Biberrevierdetail=1516"), "").ToString

        Dim ErrMsg = ""
        Dim O = New clsOrt(Application, GUID_Ort_Druckbereich, False)
        If Not O.CanEdit(ErrMsg) Then
            Application.ShowMsgBox_Error("Bearbeitung nicht möglich", ErrMsg)
            Exit Sub
        End If

        ' Only one rectangle may be drawn. The revier's geometry is shown as the first layer and
        ' any existing print area as an editable user geometry.
        Using frmMap As New clsMap()
            With frmMap
                .Application = Application
                .Result_RasterValueLength = 5
                .MapControlModus = clsMap.eMapControlModus.Digitalisierung
                .AllowUserDrawPolygons = False
                .AllowUserDrawLines = False
                .AllowUserDrawPoints = False
                .AllowUserDrawRects = True
                .AllowUserDrawOnlyOne = True
                .ClearGeometries(clsMap.eGeometrieTypes.All)
                If Ort.Geometrietyp > 0 Then
                    .AddGeometrie(Ort.Geometry, 30, True, False)
                End If
                If O.Geometrietyp > 0 Then
                    .AddUserGeometrie(O.Geometry)
                End If
                ' Nothing is stored unless the dialog is confirmed with exactly one user geometry.
                If .ShowDialog(Me) Then
                    If .UserGeometries.Count = 1 Then
                        Me.Cursor = Cursors.WaitCursor
                        Dim G = frmMap.UserGeometries(0)
                        O.SetNewGeometry(G, 4326, True)
                        O.Gueltig_Ab = Nothing
                        O.Gueltig_Bis = Nothing
                        ' Status, detail type and parent are set on every save. Because the record
                        ' keeps detail 1516 under this parent, the next call finds it again and
                        ' edits it.
                        O.ID_Status = 584
                        O.ID_Biberrevierdetail = 1516
                        O.GUID_Parent = GUID_Ort
                        ' The default name is applied only when the name is blank, so a name
                        ' already given is kept.
                        If O.Ortsbezeichnung.Trim = "" Then
                            O.Ortsbezeichnung = "Druckbereich"
                        End If
                        If O.Store(False) Then
                            Zusatzmodule_Biberrevieritems.FillGrid(True)
                        End If
                    End If
                End If
            End With
        End Using

        ' Resets the cursor after the map closes, whether or not anything was saved.
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Replaces the geometry of one Biberrevier item by digitizing. Polygons, lines and points are
    ''' allowed, but only one geometry. The revier is shown for reference and the item's current
    ''' geometry is editable. Unlike SetDruckbereich, only the geometry changes before Store.
    ''' </summary>
    Private Sub Zusatzmodule_Biberrevieritems_Ort_SetNewGeometrieByDigitalisieren(GUID_Ort As String) Handles Zusatzmodule_Biberrevieritems.Ort_SetNewGeometrieByDigitalisieren
        Dim ErrMsg = ""
        Dim O = New clsOrt(Application, GUID_Ort, False)
        If Not O.CanEdit(ErrMsg) Then
            Application.ShowMsgBox_Error("Bearbeitung nicht möglich", ErrMsg)
            Exit Sub
        End If

        Using frmMap As New clsMap()
            With frmMap
                .Application = Application
                .Result_RasterValueLength = 5
                .MapControlModus = clsMap.eMapControlModus.Digitalisierung
                .AllowUserDrawPolygons = True
                .AllowUserDrawLines = True
                .AllowUserDrawPoints = True
                .AllowUserDrawOnlyOne = True
                .ClearGeometries(clsMap.eGeometrieTypes.All)
                If Ort.Geometrietyp > 0 Then
                    .AddGeometrie(Ort.Geometry, 30, True, False)
                End If
                If O.Geometrietyp > 0 Then
                    .AddUserGeometrie(O.Geometry)
                End If
                If .ShowDialog(Me) Then
                    If .UserGeometries.Count = 1 Then
                        Me.Cursor = Cursors.WaitCursor
                        Dim G = frmMap.UserGeometries(0)

                        O.SetNewGeometry(G, 4326, True)
                        ' The grid is refilled only when Store reports success.
                        If O.Store(False) Then
                            Zusatzmodule_Biberrevieritems.FillGrid(True)
                        End If
                    End If
                End If
            End With
        End Using

        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Zusatzmodule_Biberrevieritems_EditItem(GUID_Ort As String) Handles Zusatzmodule_Biberrevieritems.EditItem
        Biberrevieritems_EditItem(GUID_Ort)
    End Sub

#End Region


#Region "Ereignisse Dokumentation"

    ''' <summary>
    ''' Opens the documentation dialog for an existing entry or, with an empty GUID, a new one. It
    ''' has the same write-protection and OrtFuerEintragPruefen gates as the journal handler.
    ''' </summary>
    Private Sub Zusatzmodule_Dokumentation_Edit_Item(GUID_GeometrieTimeLine As String) Handles Zusatzmodule_Dokumentation.Edit_Item
        If IsWriteProtected Then
            Exit Sub
        End If
        If Not OrtFuerEintragPruefen(GUID_GeometrieTimeLine, "Dokumentationseinträge") Then
            Exit Sub
        End If
        Using frmEdit As New frmEditTimeLineItem(_App, GUID_GeometrieTimeLine)
            frmEdit.Init_GUID_Ort = Ort.GUID_Ort
            ' The read-only flag comes from the edit right of the selected Ort.
            frmEdit.IsReadOnly = Not Ort.CanEdit("")
            If frmEdit.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Zusatzmodule_Dokumentation.FillGrid(True)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Journal and Dokumentation requests to edit or show an Ort are re-raised unchanged as EditOrt
    ''' and ShowInMap.
    ''' </summary>
    Private Sub Zusatzmodule_Journal_Ort_Edit(GUID_Ort As String) Handles Zusatzmodule_Journal.Ort_Edit
        RaiseEvent EditOrt(GUID_Ort)
    End Sub
    Private Sub Zusatzmodule_Dokumentation_Ort_Edit(GUID_Ort As String) Handles Zusatzmodule_Dokumentation.Ort_Edit
        RaiseEvent EditOrt(GUID_Ort)
    End Sub

    Private Sub Zusatzmodule_Journal_Ort_Show(GUID_Ort As String) Handles Zusatzmodule_Journal.Ort_Show
        RaiseEvent ShowInMap(GUID_Ort)
    End Sub
    Private Sub Zusatzmodule_Dokumentation_Ort_Show(GUID_Ort As String) Handles Zusatzmodule_Dokumentation.Ort_Show
        RaiseEvent ShowInMap(GUID_Ort)
    End Sub

    ''' <summary>
    ''' Runs when the control is disposed and releases the column-selection object kept in
    ''' _ColSelection. The null check covers the case where it was never created.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As System.EventArgs) Handles Me.Disposed
        _ColSelection?.Dispose()
    End Sub

#End Region

End Class
End Namespace
