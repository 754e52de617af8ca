' Shows and edits the general data of one species node in the reference editor: names, author,
' abbreviation, species type, secundum and taxon status, plus a read-only property grid of IDs,
' category, group and ID mappings. Nothing works until both Application and ReferenzEditor are
' set, because InitControl, which loads icons, combos and context menus, returns early while
' either is missing. A caller switches nodes with SetNewArtNode, which stores the previous node's
' edits first, and then calls RefreshData to fill the fields. Saving goes through Store;
' publishing and discarding go through the header buttons, a context menu and CommitData or
' CancelData, which work on sync IDs in batches.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
''' <summary>
''' The header of the Root layout group carries three buttons whose enabled state follows the edit
''' rights for the current node; the name fields are edited through a dialog that limits how far a
''' name may change.
''' </summary>
Public Class ctlReferenzEditArtAllgemein
    Inherits ctlBase

#Region " Konstanten "
    ''' <summary>
    ''' Button IDs used both to create the header buttons and to tell them apart in
    ''' Root_CustomButtonClick, so each must stay unique.
    ''' </summary>
    Private Const cKnopf_Save As String = "Speichern"
    Private Const cKnopf_Commit As String = "Veroeffentlichen"
    Private Const cKnopf_Cancel As String = "Verwerfen"
    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtAllgemein"
#End Region

#Region " Member "
    Private _App As clsApplication
    ''' <summary>
    ''' Editor that holds the species record being edited; almost every read and write goes through
    ''' it after Arten_SetItem has selected the node's ID_Art.
    ''' </summary>
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    ''' <summary>
    ''' When True, Store returns True at once and writes nothing, so switching nodes or pressing
    ''' Save discards the edits silently.
    ''' </summary>
    Private _CancelSave As Boolean = False
    ''' <summary>
    ''' Publish and discard menus, built again on each InitControl run and shown from the Commit and
    ''' Cancel header buttons.
    ''' </summary>
    Private _MenueSend As clsContextMenu = Nothing
    Private _MenueCancel As clsContextMenu = Nothing
    Private _ContextMenu_Send As DXPopupMenu = Nothing
    Private _ContextMenu_Cancel As DXPopupMenu = Nothing
#End Region

#Region " Events "
    ''' <summary>
    ''' DataChanged is raised after Store has written the primary table; ReloadData is raised after
    ''' a publish or discard run so the host can reload its own views.
    ''' </summary>
    Public Event DataChanged()
    Public Event ReloadData()
#End Region

#Region " Eigenschaften "

    ''' <summary>
    ''' Read in Store before any check, so setting it also hides Save failures from the Save button
    ''' and the context menu.
    ''' </summary>
    <Browsable(False)>
    Public Property CancelSave() As Boolean
        Get
            Return _CancelSave
        End Get
        Set(ByVal value As Boolean)
            _CancelSave = value
        End Set
    End Property

    ''' <summary>
    ''' Combo key of the taxon status, or 0 when the value is not numeric; Store and
    ''' txtTaxaStatus_ValueChanged treat 2 as the synonym status.
    ''' </summary>
    Private ReadOnly Property ID_TaxaStatus() As Integer
        Get
            If Not IsNumber(txtTaxaStatus.Value) Then Return 0
            Return CType(txtTaxaStatus.Value, Integer)
        End Get
    End Property

    ''' <summary>
    ''' Species type key with a fallback: a non-numeric value or 0 both give 140, so Store never
    ''' writes 0 for ID_ArtenTyp; after ClearData sets "0" this still reads 140.
    ''' </summary>
    Private ReadOnly Property ID_ArtenTyp() As Integer
        Get
            If Not IsNumber(txtArtenTyp.Value) Then Return 140
            If CType(txtArtenTyp.Value, Integer) = 0 Then Return 140
            Return CType(txtArtenTyp.Value, Integer)
        End Get
    End Property

    ''' <summary>
    ''' Secundum key, 0 when the combo holds no number.
    ''' </summary>
    Private ReadOnly Property ID_Secundum() As Integer
        Get
            If Not IsNumber(txtSecundum.Value) Then Return 0
            Return CType(txtSecundum.Value, Integer)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property ArtNode() As clsArtNodeData
        Get
            Return _ArtNode
        End Get
    End Property

    ''' <summary>
    ''' Nothing is ignored, so the value can't be cleared; each real assignment runs InitControl
    ''' again, which does work only once ReferenzEditor is set as well.
    ''' </summary>
    <Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            If value Is Nothing Then Exit Property
            _App = value
            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' Same rule as Application: Nothing is ignored, and setting it reruns InitControl, so the two
    ''' properties may be set in either order.
    ''' </summary>
    <Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(ByVal value As clsReferenzEditor)
            If value Is Nothing Then Exit Property
            _RefEditor = value
            InitControl()
        End Set
    End Property
#End Region

#Region " Initialisierungen "
    ''' <summary>
    ''' Only the three header buttons are created here; their images are set later in InitControl
    ''' because the icons come from the application's resource files.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Daten speichern", cKnopf_Save)
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Änderungen veröffentlichen", cKnopf_Commit)
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Änderungen verwerfen", cKnopf_Cancel)
    End Sub

    ''' <summary>
    ''' Write-only indexed property: sets the image of the header button with the given ID and does
    ''' nothing when no such button exists on Root.
    ''' </summary>
    Private WriteOnly Property Sinnbild(ByVal Kennung As String) As Image
        Set(ByVal value As Image)
            Dim oKnopf = Kopfschaltflaechen.Knopf(Root, Kennung)
            If oKnopf Is Nothing Then Exit Property
            oKnopf.ImageOptions.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Never removes the layout item from the layout, so switching back to Always restores it in
    ''' its old place.
    ''' </summary>
    Private Shared Sub Feld_Sichtbar(ByVal oItem As LayoutControlItem, ByVal Sichtbar As Boolean)
        If Sichtbar Then
            oItem.Visibility = LayoutVisibility.Always
        Else
            oItem.Visibility = LayoutVisibility.Never
        End If
    End Sub

    ''' <summary>
    ''' Requires both the application and the editor; it sets button icons, refills the three combos
    ''' from the editor's tables and builds the menus again, which is why it reruns whenever either
    ''' property is reassigned.
    ''' </summary>
    Public Sub InitControl()
        If _App Is Nothing Then Exit Sub
        If _RefEditor Is Nothing Then Exit Sub

        With _App.NetObjects.RessourcenFiles
            Sinnbild(cKnopf_Cancel) = .GetImage(eIcons16.Delete)
            Sinnbild(cKnopf_Commit) = .GetImage(eIcons16.apply_16x16)
            Sinnbild(cKnopf_Save) = .GetImage(eIcons16.Save)
        End With

        ' The combos need ReferenzEditor for their data tables, so this must come after the null
        ' checks above.
        FillCombos()

        ' Kontextmenu initialisieren
        ContextMenu_Init()
    End Sub

    ''' <summary>
    ''' Each entry passes its numeric ID to clsContextMenu, and Menu_Clicked reads it back to choose
    ''' the action, so the IDs here must match the Select Case there.
    ''' </summary>
    Private Sub ContextMenu_Init()
        _MenueSend = New clsContextMenu
        _ContextMenu_Send = _MenueSend.MenueAnlegen(Me)
        _MenueSend.EintragAnlegen(_ContextMenu_Send, cCMenu_SendAll, "Alle Daten zur Art veröffentlichen", Nothing, "Alle Daten zur Art veröffentlichen", AddressOf Menu_Clicked)
        _MenueSend.EintragAnlegen(_ContextMenu_Send, cCMenu_SendArt, "Nur die Daten zur Art veröffentlichen", Nothing, "Nur die Daten zur Art veröffentlichen", AddressOf Menu_Clicked)
        _MenueSend.EintragAnlegen(_ContextMenu_Send, cCMenu_SendMemo, "Nur die Beschreibungen zur Art veröffentlichen", Nothing, "Nur die Beschreibungsdaten und Synonyme zur Art veröffentlichen", AddressOf Menu_Clicked)
        _MenueSend.EintragAnlegen(_ContextMenu_Send, cCMenu_SendDetails, "Nur die Details zur Art veröffentlichen", Nothing, "Nur die Details zur Art veröffentlichen", AddressOf Menu_Clicked)

        _MenueCancel = New clsContextMenu
        _ContextMenu_Cancel = _MenueCancel.MenueAnlegen(Me)
        _MenueCancel.EintragAnlegen(_ContextMenu_Cancel, cCMenu_CancelAll, "Alle Daten zur Art zurücksetzen", Nothing, "Alle Daten zur Art zurücksetzen", AddressOf Menu_Clicked)
        _MenueCancel.EintragAnlegen(_ContextMenu_Cancel, cCMenu_CancelArt, "Nur die Daten zur Art zurücksetzen", Nothing, "Nur die Daten zur Art zurücksetzen", AddressOf Menu_Clicked)
        _MenueCancel.EintragAnlegen(_ContextMenu_Cancel, cCMenu_CancelMemo, "Nur die Beschreibungen zur Art zurücksetzen", Nothing, "Nur die Beschreibungsdaten und Synonyme zur Art zurücksetzen", AddressOf Menu_Clicked)
        _MenueCancel.EintragAnlegen(_ContextMenu_Cancel, cCMenu_CancelDetails, "Nur die Details zur Art zurücksetzen", Nothing, "Nur die Details zur Art zurücksetzen", AddressOf Menu_Clicked)
    End Sub

    ''' <summary>
    ''' Store runs against the old node before the field is replaced, so pending edits belong to the
    ''' node they were made on. Its result is ignored and True is always returned; the fields keep
    ''' showing the old node until RefreshData is called.
    ''' </summary>
    Public Function SetNewArtNode(ByVal NewArtNode As clsArtNodeData) As Boolean
        Store()
        _ArtNode = NewArtNode
        Return True
    End Function

    ''' <summary>
    ''' Binds each key combo to a data table by display column and key column; the one-item list
    ''' names the display column shown. OwnerForm is taken from ParentForm at the time InitControl
    ''' runs.
    ''' </summary>
    Private Sub FillCombos()
        Dim EintragList As List(Of String) = New List(Of String)
        Dim MitNichtLektorierten As Boolean = False

        ' Secundum
        EintragList.Clear()
        EintragList.Add("Secundum")
        With txtSecundum
            .Type = FilterTextBox.eType.CbxKey
            .OwnerForm = Me.ParentForm
            .AddDataTable(ReferenzEditor.Arten_GetSecundumData(), "Secundum", "ID_Secundum", EintragList)
            .Refresh()
        End With

        ' Arten-Typ
        EintragList.Clear()
        EintragList.Add("Artentyp")
        With txtArtenTyp
            .Type = FilterTextBox.eType.CbxKey
            .OwnerForm = Me.ParentForm
            .AddDataTable(ReferenzEditor.Arten_GetArtenTypData(), "Artentyp", "ID_Artentyp", EintragList)
            .SortedColumn = "ID_Sort"
            .Refresh()
        End With

        ' TaxaStatus
        If Not ReferenzEditor Is Nothing Then
            ' Users with extended species rights get the taxon status list built with the flag
            ' set, so the list can differ by permission.
            If ReferenzEditor.User_AllowEditArtenExtended Then
                MitNichtLektorierten = True
            End If
        End If
        EintragList.Clear()
        EintragList.Add("TaxaStatus")
        With txtTaxaStatus
            .Type = FilterTextBox.eType.CbxKey
            .OwnerForm = Me.ParentForm
            .AddDataTable(ReferenzEditor.Arten_GetTaxaStatusData(MitNichtLektorierten), "TaxaStatus", "ID_TaxaStatus", EintragList)
            .SortedColumn = "ID_Sort"
            .Refresh()
        End With
    End Sub
#End Region

#Region " Daten aktualisieren "
    ''' <summary>
    ''' Returns False and clears the fields when there is no editor, no node, or the record can't be
    ''' selected. Nodes with ID_Art 0 show a reduced layout for a group, a category or neither and
    ''' return True; a real species fills the header fields and the property grid, then refreshes
    ''' the buttons. Any exception is rethrown wrapped, and the grid is always redrawn.
    ''' </summary>
    Public Function RefreshData() As Boolean
        Dim Sinnbild As Image = Nothing
        Dim sWert As String = ""
        Dim oTable As DataTable
        Dim oRow As DataRow

        Try
            If _RefEditor Is Nothing Then
                ClearData()
                Return False
            End If

            If _ArtNode Is Nothing Then
                ClearData()
                Return False
            End If

            ' Pfad
            txtPfad.Value = _App.NetObjects.Functions.GetArtNodePathText(_App, _ArtNode.SystemCode, _ArtNode.ID_Art)

            ' ClearData does not touch txtPfad, so the path set just above survives the reset.
            ClearData()

            ' A node without a species ID is a group or category node; these are checked in that
            ' order, so a node with both ID_Gruppe and ID_Kategorie shows as a group.
            If _ArtNode.ID_Art = 0 Then
                ' Keine spezifische Art ausgewaehlt
                If _ArtNode.ID_Gruppe <> 0 Then
                    ' For a group both visible fields reuse the species controls under other
                    ' labels and are locked without their edit buttons, since no species record is
                    ' loaded for them.
                    itemArtSubgenus.Text = "Artengruppe Deutsch"
                    itemArtWissenschaftlich.Text = "Artengruppe Wissensch."

                    Feld_Sichtbar(itemArtWissenschaftlich, True)
                    Feld_Sichtbar(itemArtSubgenus, True)
                    Feld_Sichtbar(itemAutor, False)
                    Feld_Sichtbar(itemArtDeutsch, False)
                    Feld_Sichtbar(itemArtKuerzel, False)
                    Feld_Sichtbar(itemArtenTyp, False)
                    Feld_Sichtbar(itemSecundum, False)
                    Feld_Sichtbar(itemTaxaStatus, False)

                    txtArtSubgenus.Value = _ArtNode.Art_Deutsch
                    txtArtWissenschaftlich.Value = _ArtNode.Art_Wissenschaftlich

                    txtAutor.IsReadOnly = True
                    txtArtWissenschaftlich.IsReadOnly = True
                    txtArtWissenschaftlich.IsButtonVisible = False
                    txtArtSubgenus.IsReadOnly = True
                    txtArtSubgenus.IsButtonVisible = False

                    PropertyGrid.Visible = True

                    Return True
                End If

                ' A category shows only one field, and it holds the node's Art_Deutsch text under
                ' the label "Kategorie".
                If _ArtNode.ID_Kategorie > 0 Then
                    itemArtWissenschaftlich.Text = "Kategorie"

                    Feld_Sichtbar(itemArtWissenschaftlich, True)

                    Feld_Sichtbar(itemAutor, False)
                    Feld_Sichtbar(itemArtDeutsch, False)
                    Feld_Sichtbar(itemArtSubgenus, False)
                    Feld_Sichtbar(itemArtKuerzel, False)
                    Feld_Sichtbar(itemArtenTyp, False)
                    Feld_Sichtbar(itemSecundum, False)
                    Feld_Sichtbar(itemTaxaStatus, False)

                    txtArtWissenschaftlich.Value = _ArtNode.Art_Deutsch

                    txtArtWissenschaftlich.IsReadOnly = True
                    txtArtWissenschaftlich.IsButtonVisible = False
                    txtArtSubgenus.IsReadOnly = True
                    txtArtSubgenus.IsButtonVisible = False

                    PropertyGrid.Visible = True

                    Return True
                End If

                ' Neither group nor category: every header field is hidden and only the property
                ' grid stays visible.
                Feld_Sichtbar(itemArtWissenschaftlich, False)
                Feld_Sichtbar(itemAutor, False)
                Feld_Sichtbar(itemArtDeutsch, False)
                Feld_Sichtbar(itemArtSubgenus, False)
                Feld_Sichtbar(itemArtKuerzel, False)
                Feld_Sichtbar(itemArtenTyp, False)
                Feld_Sichtbar(itemSecundum, False)
                Feld_Sichtbar(itemTaxaStatus, False)

                PropertyGrid.Visible = True

                Return True
            End If

            ' The labels and visibility may have been changed by a group or category node shown
            ' earlier, so the species layout is restored in full here.
            itemArtWissenschaftlich.Text = "Art Wissenschaftlich"
            txtArtWissenschaftlich.IsReadOnly = False
            Feld_Sichtbar(itemArtWissenschaftlich, True)

            itemArtSubgenus.Text = "Art mit Untergattung"
            txtArtSubgenus.IsReadOnly = False
            Feld_Sichtbar(itemArtSubgenus, True)

            Feld_Sichtbar(itemArtDeutsch, True)
            Feld_Sichtbar(itemArtKuerzel, True)
            Feld_Sichtbar(itemArtenTyp, True)
            Feld_Sichtbar(itemSecundum, True)
            Feld_Sichtbar(itemTaxaStatus, True)
            Feld_Sichtbar(itemAutor, True)

            If _ArtNode.ID_Art = 0 Then Return False

            ' Selects the record in the editor; all later Arten_GetValue calls read from it, so a
            ' failed selection must stop before any field is filled.
            If Not _RefEditor.Arten_SetItem(_ArtNode.ID_Art) Then
                ClearData()
                PropertyGrid.Visible = True
                Return False
            End If

            ' Kopfdaten
            txtArtWissenschaftlich.Value = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Wissenschaftlich", eBundeslaender.iBundeslandAktuell)
            txtArtDeutsch.Value = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Deutsch", eBundeslaender.iBundeslandAktuell)
            txtAutor.Value = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Autor", eBundeslaender.iBundeslandAktuell)
            txtArtKuerzel.Value = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Kuerzel", eBundeslaender.iBundeslandAktuell)
            txtArtenTyp.Value = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "ID_ArtenTyp", eBundeslaender.iBundeslandAktuell)
            ' A stored species type of 0 is shown as 140, the same fallback ID_ArtenTyp uses, so
            ' the field and the value Store writes agree.
            If txtArtenTyp.Value?.ToString = "0" Then txtArtenTyp.Value = "140"  ' 140 änderung von 0 auf 140 am 23.06.2021 wegen Bug 655
            txtSecundum.Value = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "ID_Secundum", eBundeslaender.iBundeslandAktuell)
            txtTaxaStatus.Value = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "ID_TaxaStatus", eBundeslaender.iBundeslandAktuell)
            txtArtSubgenus.Value = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Subgenus", eBundeslaender.iBundeslandAktuell)

            ' Sinnbild anzeigen, wenn die Art nicht synchronisiert ist
            If Not ArtNode Is Nothing Then
                If ArtNode.ID_Art <> 0 Then
                    ' Any of the three spellings of false for Flag_Sync gives the caption an icon;
                    ' any other value leaves Sinnbild Nothing, which clears an icon left from the
                    ' previous node.
                    Select Case _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Flag_Sync", eBundeslaender.iBundeslandAktuell)
                        Case "0", "nein", "False"
                            Sinnbild = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.drop_down16x16_01)
                        Case Else
                    End Select
                End If
            End If
            Root.CaptionImageOptions.Image = Sinnbild

            ' The record is selected again before the grid is filled, so the grid data comes from
            ' the same node as the header fields.
            PropertyGrid.ClearRows()
            If ReferenzEditor Is Nothing Then Return False
            If ArtNode Is Nothing Then Return False
            If ArtNode.ID_Art = 0 Then Return False
            If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then Return False

            ' Weitere Daten zur Art abfragen und in Tabelle einfügen
            With PropertyGrid
                ' Every row is added with the same two True flags, and the third string groups the
                ' rows into sections: ID values, category, group and ID mapping.
                .Font = _App.Optionen.ViewSettings.ListFont
                .AddRow("ID_Art", _ArtNode.ID_Art, True, "ID-Werte", "ID_Art der Art", True)
                sWert = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "ID_Parent", eBundeslaender.iBundeslandAktuell)
                .AddRow("ID_Parent", sWert, True, "ID-Werte", "ID_Parent der Art", True)
                sWert = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "ID_Version", eBundeslaender.iBundeslandAktuell)
                .AddRow("ID_Version", sWert, True, "ID-Werte", "ID_Version der Art", True)
                sWert = ReferenzEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "SystemCode", eBundeslaender.iBundeslandAktuell)
                .AddRow("System-Code", sWert, True, "ID-Werte", "System-Code der Art", True)

                .AddRow("ID_Kategorie", _ArtNode.ID_Kategorie, True, "Kategorie", "ID_Kategorie der Art", True)
                ' The category name is looked up by ID_Kategorie; NZ turns a missing result into
                ' an empty string, so an unknown ID gives an empty row rather than an error.
                sWert = CType(NZ(_App.NetObjects.Access.DLookup(ReferenzEditor.DataBase.Connection, "Kategorie", "tblKategorie", "ID_Kategorie=" & _ArtNode.ID_Kategorie, 0, Nothing, True), ""), String)
                .AddRow("Kategorie", sWert, True, "Kategorie", "Kategorie der Art", True)

                .AddRow("ID_Gruppe", _ArtNode.ID_Gruppe, True, "Artengruppe", "ID_Gruppe der Art", True)
                sWert = CType(NZ(_App.NetObjects.Access.DLookup(ReferenzEditor.DataBase.Connection, "Gruppe_wiss", "tblArtengruppen", "ID_Gruppe=" & _ArtNode.ID_Gruppe, 0, Nothing, True), ""), String)
                .AddRow("Gruppe", sWert, True, "Artengruppe", "Gruppe der Art", True)

                ' ID_Art Mapping anzeigen
                oTable = ReferenzEditor.Arten_GetIDMappingTable
                ' One grid row is added per mapping entry, named after its SubSystem column and
                ' showing the species ID in that subsystem; NZ turns database nulls into empty
                ' strings.
                If Not oTable Is Nothing Then
                    For Each oRow In oTable.Rows
                        .AddRow(CType(NZ(oRow.Item("SubSystem"), ""), String), NZ(oRow.Item("ID_Art_SubSystem"), ""), True, "ID-Mapping", "Mapping Eintrag zu dieser Art", True)
                    Next
                End If

                .HeaderWidth = 120
                .Visible = True
            End With

            ' Only the full species path reaches this call, so the edit rights and header buttons
            ' update only when a real species is shown.
            RefreshButtons()

            Return True
        Catch ex As Exception
            ' The original exception stays as InnerException; the message is the one shown to the
            ' user.
            Throw New Exception("Die Artdaten konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
        Finally
            PropertyGrid.Refresh()
        End Try
    End Function

    ''' <summary>
    ''' The combos are set to the string "0", which ID_TaxaStatus and ID_Secundum read as 0 and
    ''' ID_ArtenTyp reads as 140.
    ''' </summary>
    Private Sub ClearData()
        ' Kopfdaten zurücksetzen
        txtArtWissenschaftlich.Value = ""
        txtArtDeutsch.Value = ""
        txtAutor.Value = ""
        txtArtKuerzel.Value = ""
        txtArtSubgenus.Value = ""
        txtArtenTyp.Value = CType(0, String)
        txtSecundum.Value = CType(0, String)
        txtTaxaStatus.Value = CType(0, String)

        ' Property-Anzeige löschen
        PropertyGrid.ClearRows()
        PropertyGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Edit rights need both the general species edit permission and Arten_CanEdit for the current
    ''' node; without an editor nothing changes. The name fields get their dialog buttons only when
    ''' they hold text, and filled name fields become read-only so that changes go through the
    ''' checked dialogs.
    ''' </summary>
    Private Sub RefreshButtons()
        Dim EditAllowed As Boolean = False

        ' Ohne Referenz-Editor nichts zu tun
        If ReferenzEditor Is Nothing Then Exit Sub

        ' Diese Vorab-Checks gelten für ALLES, unabhängig vom ArtNode
        If Not ReferenzEditor.User_AllowEditArten Then
            EditAllowed = False
        Else
            ' Prüfungen, ob Elemente des Artknotens bearbeitet werden können
            If Not ArtNode Is Nothing Then EditAllowed = ReferenzEditor.Arten_CanEdit(ArtNode, False)
        End If

        ' Buttons einblenden, wenn etwas drin ist
        txtArtWissenschaftlich.IsButtonVisible = txtArtWissenschaftlich.Value.Trim <> ""
        ' A button shows whenever the field has text, even without edit rights; without rights it
        ' is shown but disabled below.
        txtArtDeutsch.IsButtonVisible = txtArtDeutsch.Value.Trim <> ""
        txtArtSubgenus.IsButtonVisible = txtArtSubgenus.Value.Trim <> ""

        ' Felder mit Inhalt nur über die Schaltfläche bearbeiten lassen
        If EditAllowed Then
            ' An empty name field stays directly editable, so a first name can be typed in; once
            ' it has text, only the dialog can change it.
            txtArtWissenschaftlich.IsReadOnly = txtArtWissenschaftlich.Value.Trim <> ""
            txtArtDeutsch.IsReadOnly = txtArtDeutsch.Value.Trim <> ""
            txtArtSubgenus.IsReadOnly = txtArtSubgenus.Value.Trim <> ""
            txtArtWissenschaftlich.IsButtonEnabled = True
            txtArtDeutsch.IsButtonEnabled = True
            txtArtSubgenus.IsButtonEnabled = True
        Else
            txtArtWissenschaftlich.IsReadOnly = True
            txtArtDeutsch.IsReadOnly = True
            txtArtSubgenus.IsReadOnly = True
            txtArtWissenschaftlich.IsButtonEnabled = False
            txtArtDeutsch.IsButtonEnabled = False
            txtArtSubgenus.IsButtonEnabled = False
        End If

        ' Bearbeitung der Felder gestatten
        txtAutor.IsReadOnly = Not EditAllowed
        ' These fields have no dialog check, so they follow the edit right directly.
        txtArtKuerzel.IsReadOnly = Not EditAllowed
        txtArtenTyp.IsReadOnly = Not EditAllowed
        txtSecundum.IsReadOnly = Not EditAllowed
        txtTaxaStatus.IsReadOnly = Not EditAllowed

        ' Buttons freigeben
        For Each sKnopf As String In {cKnopf_Save, cKnopf_Commit, cKnopf_Cancel}
            ' Save, publish and discard are all enabled or disabled together by the same right.
            Kopfschaltflaechen.Freigeben(Root, sKnopf, EditAllowed)
        Next

        Root.Text = "Allgemeine Artdaten"
    End Sub
#End Region

#Region " Speichern "
    ''' <summary>
    ''' Writes the edited fields to the primary species table of the current node. Returns True when
    ''' there is nothing to do: CancelSave is set, the node is not a species, the node may not be
    ''' edited, or nothing changed. Returns False when there is no node, the record can't be
    ''' selected, both names are empty, the user declines the synonym warning or a write fails.
    ''' </summary>
    Public Function Store() As Boolean
        Dim Erfolg As Boolean

        If _CancelSave Then Return True
        If ArtNode Is Nothing Then Return False
        If ArtNode.ID_Art = 0 Then Return True
        If Not _RefEditor.Arten_CanEdit(ArtNode, False) Then Return True
        If Not _RefEditor.Arten_SetItem(ArtNode.ID_Art) Then Return False
        ' At least one of the two names must have text, since the name fallback below copies one
        ' into the other.
        If txtArtWissenschaftlich.Value.Trim = "" And txtArtDeutsch.Value.Trim = "" Then Return False

        ' Status 2 with existing details asks for confirmation first, because its dialog says the
        ' details then move to the parent species and that this can't be undone.
        Select Case ID_TaxaStatus
            Case 2
                ' Taxastatus auf Synonym gesetzt, also mal eine Warnung ausgeben
                If _RefEditor.Arten_HasDetails Then
                    If clsTaskDialog.ZeigeMeldung(Nothing,
                                                  "Arten-Details vorhanden",
                                                  "Für diese Art sind bereits Arten-Details in der Datenbank vorhanden." & vbNewLine & vbNewLine &
                                                  "Wird diese Art zu einem Synonym gewandelt, werden diese Arten-Details der übergeordneten, gültigen Art zugeschlagen." & vbNewLine & vbNewLine &
                                                  "ACHTUNG! Diese Aktion kann nicht rückgängig gemacht werden!" & vbNewLine & vbNewLine &
                                                  "Möchten Sie diese Art zu einem Synonym wandeln?",
                                                  _App.Version.AppTitle,
                                                  MessageBoxButtons.YesNo,
                                                  MessageBoxIcon.Warning,
                                                  MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                        Return False
                    End If
                End If
                ' Runs for every status 2 save, with or without details, and before any field is
                ' written.
                _RefEditor.Arten_CheckDetails(ArtNode.ID_Art, ArtNode.ID_Parent)
        End Select

        ' The And chain below is not short-circuiting, so every SetValue call still runs after one
        ' has failed, and Erfolg ends False if any failed.
        Erfolg = True

        ' Artname anpassen
        If txtArtWissenschaftlich.Value.Trim = "" Then
            ' A missing name is filled from the other one: with only "Meise" in the German field,
            ' both Art_Wissenschaftlich and Art_Deutsch are written as "Meise".
            Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Wissenschaftlich", txtArtDeutsch.Value, eBundeslaender.iBundeslandAktuell)
            Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Deutsch", txtArtDeutsch.Value, eBundeslaender.iBundeslandAktuell)
        ElseIf txtArtDeutsch.Value.Trim = "" Then
            Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Wissenschaftlich", txtArtWissenschaftlich.Value, eBundeslaender.iBundeslandAktuell)
            Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Deutsch", txtArtWissenschaftlich.Value, eBundeslaender.iBundeslandAktuell)
        Else
            Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Wissenschaftlich", txtArtWissenschaftlich.Value, eBundeslaender.iBundeslandAktuell)
            Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Deutsch", txtArtDeutsch.Value, eBundeslaender.iBundeslandAktuell)
        End If

        ' Allgemeine Daten übernehmen
        Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Subgenus", txtArtSubgenus.Value, eBundeslaender.iBundeslandAktuell)
        ' Text fields are written as shown, without trimming; only the empty check above trims.
        Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Autor", txtAutor.Value, eBundeslaender.iBundeslandAktuell)
        Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "Art_Kuerzel", txtArtKuerzel.Value, eBundeslaender.iBundeslandAktuell)
        ' The key fields go through the ID properties, so the fallbacks 140 and 0 apply to
        ' non-numeric combo values.
        Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "ID_ArtenTyp", ID_ArtenTyp.ToString(), eBundeslaender.iBundeslandAktuell)
        Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "ID_Secundum", ID_Secundum.ToString, eBundeslaender.iBundeslandAktuell)
        Erfolg = Erfolg And _RefEditor.Arten_SetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "ID_TaxaStatus", ID_TaxaStatus.ToString, eBundeslaender.iBundeslandAktuell)

        If Not Erfolg Then Return False
        ' Unchanged data leaves without storing, refreshing or raising DataChanged.
        If Not _RefEditor.Arten_HasChanges(clsReferenzEditor.eArtenTables.PrimaryTable) Then Return True

        ' Edit rights are checked again right before the database write.
        If Not _RefEditor.Arten_CanEdit(ArtNode, False) Then Return False
        Erfolg = _RefEditor.Arten_Store(clsReferenzEditor.eArtenTables.PrimaryTable, eBundeslaender.iBundeslandAktuell)
        If Not Erfolg Then Return False
        ' Reloading after the write shows the stored values and updates the sync icon and the
        ' buttons.
        RefreshData()
        RaiseEvent DataChanged()
        Return True
    End Function
#End Region

#Region " Button Clicks "
    ''' <summary>
    ''' Commit and Cancel only open a menu at the mouse position; the chosen entry then runs
    ''' Menu_Clicked. Save shows a warning when Store fails.
    ''' </summary>
    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_Cancel
                _ContextMenu_Cancel.ShowPopup(Me, PointToClient(MousePosition))
            Case cKnopf_Commit
                _ContextMenu_Send.ShowPopup(Me, PointToClient(MousePosition))
            Case cKnopf_Save
                If Not Store() Then
                    clsTaskDialog.ZeigeMeldung(Nothing,
                                               "Daten nicht gespeichert",
                                               "Die Daten konnten nicht gespeichert werden.",
                                               _App.Version.AppTitle,
                                               MessageBoxButtons.OK,
                                               MessageBoxIcon.Warning,
                                               MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
                ' Also runs when Store returned True without writing, so the view is reloaded
                ' after every successful Save.
                RefreshData()
        End Select
    End Sub
#End Region

#Region " Kontextmenü "
    ' Konstanten
    Const cCMenu_SendAll As Integer = 1001
    ''' <summary>
    ''' Publish IDs are 100x and discard IDs 200x; Menu_Clicked relies on every publish ID being
    ''' below cCMenu_CancelAll to tell the two groups apart.
    ''' </summary>
    Const cCMenu_SendArt As Integer = 1002
    Const cCMenu_SendMemo As Integer = 1003
    Const cCMenu_SendDetails As Integer = 1004
    Const cCMenu_CancelAll As Integer = 2001
    Const cCMenu_CancelArt As Integer = 2002
    Const cCMenu_CancelMemo As Integer = 2003
    Const cCMenu_CancelDetails As Integer = 2004

    ''' <summary>
    ''' The action ID comes from sTag when one is passed, else from the clicked menu item; a
    ''' non-numeric ID ends the call. Edits are always stored first, so a publish sends the current
    ''' state.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")
        Dim vTag As Object = Nothing

        ' An empty or blank sTag means a real menu click, so the ID is read from the sender.
        If sTag.Trim = "" Then
            vTag = clsContextMenu.KennungVon(sender)
            If Not IsNumber(vTag) Then Exit Sub
        Else
            If Not IsNumber(sTag) Then Exit Sub
            vTag = CType(sTag, String)
        End If

        ' Den Rest kurz abwarten lassen, damit das Menü sicher geschlossen wird...
        System.Windows.Forms.Application.DoEvents()

        ' Runde erst einmal alle Daten speichern; nur das Veröffentlichen braucht den Erfolg
        If Not Store() AndAlso CType(vTag, Integer) < cCMenu_CancelAll Then
            ' Reached only when Store failed and the ID is a publish command, for example 1003; a
            ' discard such as 2002 goes on after a failed Store.
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Daten nicht gespeichert",
                                       "Die Daten konnten nicht gespeichert werden.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' The three flags select species data, description data and detail data; the "All" entries
        ' set all three.
        Select Case CType(vTag, Integer)
            Case cCMenu_SendAll
                CommitData(True, True, True)
            Case cCMenu_SendArt
                CommitData(True, False, False)
            Case cCMenu_SendMemo
                CommitData(False, True, False)
            Case cCMenu_SendDetails
                CommitData(False, False, True)
            Case cCMenu_CancelAll
                CancelData(True, True, True)
            Case cCMenu_CancelArt
                CancelData(True, False, False)
            Case cCMenu_CancelMemo
                CancelData(False, True, False)
            Case cCMenu_CancelDetails
                CancelData(False, False, True)
        End Select
    End Sub
#End Region

#Region " Commit und Cancel "
    ''' <summary>
    ''' Sends local changes for the current species to the server in batches: species rows,
    ''' description rows by species and by federal state, and the rows of five detail tables, each
    ''' chosen by the flags. Afterwards the view is reloaded and ReloadData is raised; a failure is
    ''' rethrown wrapped after resetting the cursor.
    ''' </summary>
    Private Sub CommitData(ByVal ArtData As Boolean, ByVal ArtMemos As Boolean, ByVal DetailData As Boolean)
        Dim IDList As List(Of Integer)
        Dim TempList = New List(Of Integer)
        Dim oTableList = New List(Of clsTables.eTables)

        Try
            If ArtNode Is Nothing Then Exit Sub
            If Not _RefEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub
            ' The dialog result decides whether the run goes on or stops here; nothing has been
            ' sent yet at this point.
            If Not ShowTaskDialog2(CType(_App.System.MainWindow, Object),
                                        "MultiBaseCS",
                                        "Änderungen veröffentlichen?",
                                        AKTaskDialogMainIcon.UsedebugEXEInsteadMSG,
                                        "Möchten Sie Ihre Änderungen jetzt veröffentlichen?",
                                        Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No,
                                        "",
                                        150,
                                        "",
                                        Microsoft.Samples.TaskDialogIcon.Information) = AKTaskDialogCommonButtons.Yes Then Exit Sub
            ' Busy state and wait cursor are reset in Finally, which also runs on each early exit
            ' above.
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            _App.BusyStart("ReferenzCommitData")

            ' Art-Daten
            If ArtData Then
                ' IDs are collected into TempList and sent when it holds more than 50 or the last
                ' ID is reached, so batches hold up to 51: 120 IDs go out as 51, 51 and 18. An
                ' empty ID list sends nothing.
                IDList = _RefEditor.DataBase_GetSyncIDValues("tblArten", "ID_Art", "ID_Art=" & ArtNode.ID_Art)
                For i = 0 To IDList.Count - 1
                    TempList.Add(IDList(i))
                    If TempList.Count > 50 Or i = IDList.Count - 1 Then
                        _RefEditor.Do_SendData("tblArten", "ID_Art", TempList, False)
                        TempList.Clear()
                    End If
                Next
            End If

            ' Beschreibungsdaten
            If ArtMemos Then
                ' Descriptions are stored per species and per federal state, and the second table
                ' is keyed by its own ID while still filtered by ID_Art.
                IDList = _RefEditor.DataBase_GetSyncIDValues("tblArtenMemos", "ID_Art", "ID_Art=" & ArtNode.ID_Art)
                For i = 0 To IDList.Count - 1
                    TempList.Add(IDList(i))
                    If TempList.Count > 50 Or i = IDList.Count - 1 Then
                        _RefEditor.Do_SendData("tblArtenMemos", "ID_Art", TempList, False)
                        TempList.Clear()
                    End If
                Next

                ' TempList is empty again here, because the previous loop clears it after its
                ' final batch.
                IDList = _RefEditor.DataBase_GetSyncIDValues("tblArtenMemosBundesland", "ID_ArtenMemoBundesland", "ID_Art=" & ArtNode.ID_Art)
                For i = 0 To IDList.Count - 1
                    TempList.Add(IDList(i))
                    If TempList.Count > 50 Or i = IDList.Count - 1 Then
                        _RefEditor.Do_SendData("tblArtenMemosBundesland", "ID_ArtenMemoBundesland", TempList, False)
                        TempList.Clear()
                    End If
                Next
            End If

            ' Detaildaten
            If DetailData Then
                ' WICHTIG: Hier entsprechend bei Ergänzungen in CheckDetails von clsBase anpassen
                oTableList.Add(clsTables.eTables.tblArtenVerbreitung)
                oTableList.Add(clsTables.eTables.tblArtenBiologie)
                oTableList.Add(clsTables.eTables.tblDeletedArtenBiologie)
                oTableList.Add(clsTables.eTables.tblArtenBiologieParameter)
                oTableList.Add(clsTables.eTables.tblArtenLRoteListe)

                ' Table name and key field come from the editor's table list, so each detail table
                ' is sent under its own key, filtered by the species ID.
                For Each oTable In oTableList
                    IDList = _RefEditor.DataBase_GetSyncIDValues(_RefEditor.DataBase_Tables(oTable).TableName, _RefEditor.DataBase_Tables(oTable).KeyFieldName, "ID_Art=" & ArtNode.ID_Art)
                    For i = 0 To IDList.Count - 1
                        TempList.Add(IDList(i))
                        If TempList.Count > 50 Or i = IDList.Count - 1 Then
                            _RefEditor.Do_SendData(_RefEditor.DataBase_Tables(oTable).TableName, _RefEditor.DataBase_Tables(oTable).KeyFieldName, TempList, False)
                            TempList.Clear()
                        End If
                    Next
                Next
            End If

            ' Reloading shows the new sync state, for example the caption icon from Flag_Sync.
            RefreshData()
            RaiseEvent ReloadData()
        Catch ex As Exception
            ' Also reset in Finally; resetting here as well restores the cursor before the wrapped
            ' exception leaves.
            UseWaitCursor = False
            Cursor = Cursors.Default

            Throw New Exception("Die Änderungen konnten nicht erfolgreich veröffentlicht werden.", ex)
        Finally
            ' The busy key "ReferenzCommitData" is shared with CancelData, so both runs use the
            ' same busy entry.
            UseWaitCursor = False
            Cursor = Cursors.Default
            _App.BusyEnd("ReferenzCommitData")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of CommitData with the same tables, filters and batches of up to 51, but each batch
    ''' goes to Do_UpdateData to replace the local rows, after a yes/no confirmation.
    ''' </summary>
    Private Sub CancelData(ByVal ArtData As Boolean, ByVal ArtMemos As Boolean, ByVal DetailData As Boolean)
        Dim IDList As List(Of Integer)
        Dim TempList = New List(Of Integer)
        Dim oTableList = New List(Of clsTables.eTables)

        Try
            If ArtNode Is Nothing Then Exit Sub
            If Not _RefEditor.Arten_CanEdit(ArtNode, False) Then Exit Sub

            ' Only an explicit Yes goes on; closing the dialog counts as No.
            If clsTaskDialog.ZeigeMeldung(Nothing,
                                          "Änderungen verwerfen?",
                                          "Möchten Sie Ihre Änderungen wirklich verwerfen?",
                                          _App.Version.AppTitle,
                                          MessageBoxButtons.YesNo,
                                          MessageBoxIcon.Question,
                                          MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            _App.BusyStart("ReferenzCommitData")

            ' Art-Daten
            If ArtData Then
                IDList = _RefEditor.DataBase_GetSyncIDValues("tblArten", "ID_Art", "ID_Art=" & ArtNode.ID_Art)
                For i = 0 To IDList.Count - 1
                    TempList.Add(IDList(i))
                    If TempList.Count > 50 Or i = IDList.Count - 1 Then
                        ' Unlike CommitData, this fetches data for the collected IDs instead of
                        ' sending them.
                        _RefEditor.Do_UpdateData("tblArten", "ID_Art", TempList, False)
                        TempList.Clear()
                    End If
                Next
            End If

            ' Beschreibungsdaten
            If ArtMemos Then
                IDList = _RefEditor.DataBase_GetSyncIDValues("tblArtenMemos", "ID_Art", "ID_Art=" & ArtNode.ID_Art)
                For i = 0 To IDList.Count - 1
                    TempList.Add(IDList(i))
                    If TempList.Count > 50 Or i = IDList.Count - 1 Then
                        _RefEditor.Do_UpdateData("tblArtenMemos", "ID_Art", TempList, False)
                        TempList.Clear()
                    End If
                Next

                IDList = _RefEditor.DataBase_GetSyncIDValues("tblArtenMemosBundesland", "ID_ArtenMemoBundesland", "ID_Art=" & ArtNode.ID_Art)
                For i = 0 To IDList.Count - 1
                    TempList.Add(IDList(i))
                    If TempList.Count > 50 Or i = IDList.Count - 1 Then
                        _RefEditor.Do_UpdateData("tblArtenMemosBundesland", "ID_ArtenMemoBundesland", TempList, False)
                        TempList.Clear()
                    End If
                Next
            End If

            ' Detaildaten
            If DetailData Then
                ' WICHTIG: Hier entsprechend bei Ergänzungen in CheckDetails von clsBase anpassen
                oTableList.Add(clsTables.eTables.tblArtenVerbreitung)
                oTableList.Add(clsTables.eTables.tblArtenBiologie)
                oTableList.Add(clsTables.eTables.tblDeletedArtenBiologie)
                oTableList.Add(clsTables.eTables.tblArtenBiologieParameter)
                oTableList.Add(clsTables.eTables.tblArtenLRoteListe)

                For Each oTable In oTableList
                    IDList = _RefEditor.DataBase_GetSyncIDValues(_RefEditor.DataBase_Tables(oTable).TableName, _RefEditor.DataBase_Tables(oTable).KeyFieldName, "ID_Art=" & ArtNode.ID_Art)
                    For i = 0 To IDList.Count - 1
                        TempList.Add(IDList(i))
                        If TempList.Count > 50 Or i = IDList.Count - 1 Then
                            _RefEditor.Do_UpdateData(_RefEditor.DataBase_Tables(oTable).TableName, _RefEditor.DataBase_Tables(oTable).KeyFieldName, TempList, False)
                            TempList.Clear()
                        End If
                    Next
                Next
            End If

            RefreshData()
            RaiseEvent ReloadData()
        Catch ex As Exception
            UseWaitCursor = False
            Cursor = Cursors.Default

            Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", ex)
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
            _App.BusyEnd("ReferenzCommitData")
        End Try
    End Sub
#End Region

#Region " Ereignissteuerung Felder "
    ''' <summary>
    ''' Choosing status 2 is checked at once: the node must have a parent and may not have live
    ''' child nodes. On failure a message is shown and the combo is set back to the stored status.
    ''' </summary>
    Private Sub txtTaxaStatus_ValueChanged(ByVal Sender As Object) Handles txtTaxaStatus.ValueChanged
        Select Case ID_TaxaStatus
            Case 2
                ' Taxastatus auf Synonym gesetzt, also mal eine Warnung ausgeben
                Dim TempInt As Integer

                ' A node with ID_Parent 0 has nothing to become a synonym of.
                If ArtNode.ID_Parent = 0 Then
                    clsTaskDialog.ZeigeMeldung(Nothing,
                                               "Status »Synonym« nicht möglich",
                                               "Der Taxon-Status »Synonym« kann nicht verwendet werden, da der Artknoten nicht unterhalb eines anderen Artknotens angeordnet ist.",
                                               _App.Version.AppTitle,
                                               MessageBoxButtons.OK,
                                               MessageBoxIcon.Warning,
                                               MessageBoxDefaultButton.Button1)
                    ' The value is read from the editor's current record, which still holds the
                    ' stored status because Store has not run yet.
                    txtTaxaStatus.Value = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "ID_TaxaStatus", eBundeslaender.iBundeslandAktuell)
                    Exit Sub
                End If

                ' Counts children that are not flagged deleted and not listed as old IDs in
                ' tblDeletedArten, within the editor's transaction; any count above 0 blocks the
                ' synonym status.
                TempInt = CType(_App.NetObjects.Access.DCount(_RefEditor.DataBase.Connection, "*", "tblArten", "ID_Parent=" & ArtNode.ID_Art & " AND Flag_Deleted=0 AND ID_Art NOT IN (SELECT ID_Art_Old FROM tblDeletedArten)", 0, _RefEditor.DataBase.Transaction, False), Integer)
                If TempInt > 0 Then
                    clsTaskDialog.ZeigeMeldung(Nothing,
                                               "Status »Synonym« nicht möglich",
                                               "Der Taxon-Status »Synonym« kann nicht verwendet werden, da der Artknoten untergeordnete Elemente enthält.",
                                               _App.Version.AppTitle,
                                               MessageBoxButtons.OK,
                                               MessageBoxIcon.Warning,
                                               MessageBoxDefaultButton.Button1)
                    txtTaxaStatus.Value = _RefEditor.Arten_GetValue(clsReferenzEditor.eArtenTables.PrimaryTable, "ID_TaxaStatus", eBundeslaender.iBundeslandAktuell)
                    Exit Sub
                End If
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' OldValue ends up holding the value entered in the dialog, and ShowValue the field's previous
    ''' content. An empty entry is rejected; a change rated above 2 by NumTextChanges, compared on
    ''' upper-cased strings so case doesn't count, needs extended edit rights. Every exit calls
    ''' RefreshButtons so read-only state and buttons match the field again.
    ''' </summary>
    Private Sub txtArtDeutsch_ButtonClick(ByVal Sender As Object) Handles txtArtDeutsch.ButtonClick
        Dim OldValue As String = ""
        Dim ShowValue As String = ""

        Using dlgInput As New frmInputExt
            With dlgInput
                .IsShowHeader = True
                .IsShowCaption = True
                .Text = _App.Version.AppTitle
                .HeaderText = "Art Deutsch ändern"
                .Caption = "Bitte ändern Sie den Wert für die Artbezeichnung nur bei redaktionellen Anpassungen." & vbNewLine &
                                    "Legen Sie ansonsten ein neues Taxon an und stellen Sie ggf. eines der Taxa als Synonym ein."
                .Value = txtArtDeutsch.Value.Trim
                .IsMultiLine = False
                ' Width and height are fixed so the two-line caption fits.
                .Width = 550 : .Height = 190

                ' alten Wert merken
                ShowValue = txtArtDeutsch.Value.Trim

                ' Dialog anzeigen, abbrechen bei Abbruch
                If dlgInput.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then
                    ' A cancelled dialog leaves the field unchanged.
                    RefreshButtons()
                    Exit Sub
                End If

                ' Neuen Wert für die Prüfung eintragen
                OldValue = dlgInput.Value.Trim
            End With
        End Using

        ' Nur weitermachen, wenn ein Name vorgegeben wurde
        If OldValue = "" Then
            ' An empty entry is refused with a message, and the field keeps its old text.
            _App.ShowMsgBox_Info("Keine Artbezeichnung angegeben", "Die Artbezeichnung darf nicht leer sein." & vbNewLine & "Bitte tragen Sie eine Bezeichnung ein oder brechen Sie ab.")
            RefreshButtons()
            Exit Sub
        End If

        ' War der alte Wert leer, direkt übernehmen
        If ShowValue.Trim = "" Then ShowValue = OldValue.Trim

        ' Zahl der Änderungen prüfen
        If NumTextChanges(ShowValue.ToUpper(), OldValue.ToUpper()) > 2 Then
            ' Nur die Berechtigung erweiterte Artbearbeitung erlaubt das
            If Not ReferenzEditor.User_AllowEditArtenExtended Then
                ' Only users with extended species rights may make larger changes; all others keep
                ' the old name.
                _App.ShowMsgBox_Info("Nur redaktionelle Änderungen möglich", "Sie können an der Artbezeichnung nur redaktionelle Anpassungen vornehmen." & vbNewLine &
                                                                             "Legen Sie bei Bedarf ein neues Taxon an und stellen Sie eines der Taxa als Synonym ein.")
                RefreshButtons()
                Exit Sub
            End If
        End If

        ' Alles ok, Text übernehmen
        txtArtDeutsch.Value = OldValue
        ' Only the field changes here; nothing is written until Store runs.
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Same flow as the German name dialog: OldValue holds the entered value, ShowValue the
    ''' previous one, empty entries are refused, and changes rated above 2 by NumTextChanges need
    ''' extended rights.
    ''' </summary>
    Private Sub txtArtWissenschaftlich_ButtonClick(ByVal Sender As Object) Handles txtArtWissenschaftlich.ButtonClick
        Dim OldValue As String = ""
        Dim ShowValue As String = ""

        Using dlgInput As New frmInputExt
            With dlgInput
                .IsShowHeader = True
                .IsShowCaption = True
                .Text = _App.Version.AppTitle
                .HeaderText = "Art Wissenschaftlich ändern"
                .Caption = "Bitte ändern Sie den Wert für die Artbezeichnung nur bei redaktionellen Anpassungen." & vbNewLine &
                                "Legen Sie ansonsten ein neues Taxon an und stellen Sie ggf. eines der Taxa als Synonym ein."
                .Value = txtArtWissenschaftlich.Value.Trim
                .IsMultiLine = False
                .Width = 550 : .Height = 190

                ' alten Wert merken
                ShowValue = txtArtWissenschaftlich.Value.Trim

                ' Dialog anzeigen, abbrechen bei Abbruch
                If dlgInput.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then
                    RefreshButtons()
                    Exit Sub
                End If

                ' Neuen Wert für die Prüfung eintragen
                OldValue = dlgInput.Value.Trim
            End With
        End Using

        ' Nur weitermachen, wenn ein Name vorgegeben wurde
        If OldValue = "" Then
            _App.ShowMsgBox_Info("Keine Artbezeichnung angegeben", "Die Artbezeichnung darf nicht leer sein." & vbNewLine & "Bitte tragen Sie eine Bezeichnung ein oder brechen Sie ab.")
            RefreshButtons()
            Exit Sub
        End If

        ' War der alte Wert leer, direkt übernehmen
        If ShowValue.Trim = "" Then ShowValue = OldValue.Trim

        ' Zahl der Änderungen prüfen
        If NumTextChanges(ShowValue.ToUpper(), OldValue.ToUpper()) > 2 Then
            ' Nur die Berechtigung erweiterte Artbearbeitung erlaubt das
            If Not ReferenzEditor.User_AllowEditArtenExtended Then
                _App.ShowMsgBox_Info("Nur redaktionelle Änderungen möglich", "Sie können an der Artbezeichnung nur redaktionelle Anpassungen vornehmen." & vbNewLine &
                                     "Legen Sie bei Bedarf ein neues Taxon an und stellen Sie eines der Taxa als Synonym ein.")
                RefreshButtons()
                Exit Sub
            End If
        End If

        ' Alles ok, Text übernehmen
        txtArtWissenschaftlich.Value = OldValue
        ' The field takes the new value only in the display; Store writes it later.
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Like the other name dialogs, but the change check is skipped when the field was empty or,
    ''' ignoring case, held the same text as the scientific name. An empty entry is accepted here
    ''' and may clear the field.
    ''' </summary>
    Private Sub txtArtSubgenus_ButtonClick(ByVal Sender As Object) Handles txtArtSubgenus.ButtonClick
        Dim OldValue As String = ""
        Dim ShowValue As String = ""

        Using dlgInput As New frmInputExt
            With dlgInput
                .IsShowHeader = True
                .IsShowCaption = True
                .Text = _App.Version.AppTitle
                .HeaderText = "Art mit Untergattung ändern"
                .Caption = "Bitte ändern Sie den Wert für die Artbezeichnung nur bei redaktionellen Anpassungen." & vbNewLine &
                                "Legen Sie ansonsten ein neues Taxon an und stellen Sie ggf. eines der Taxa als Synonym ein."
                .Value = txtArtSubgenus.Value.Trim
                .IsMultiLine = False
                .Width = 550 : .Height = 190

                ' alten Wert merken
                ShowValue = txtArtSubgenus.Value.Trim

                ' Dialog anzeigen, abbrechen bei Abbruch
                If dlgInput.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then
                    RefreshButtons()
                    Exit Sub
                End If

                ' Neuen Wert für die Prüfung eintragen
                OldValue = dlgInput.Value.Trim
            End With
        End Using

        ' Keine Artbezeichnung, dann dieses Feld dem Art-Namen gleichsetzen
        If ShowValue.Trim = "" Then
            ' An empty previous value makes the check compare the entry with itself.
            ShowValue = OldValue.Trim
        Else
            ' Entsprach der alte Wert dem Art-Namen, den neuen Wert ohne Prüfung übernehmen
            If txtArtWissenschaftlich.Value.Trim.ToLower = ShowValue.Trim.ToLower Then
                ' When the subgenus field only repeated the scientific name, the new entry is
                ' compared with itself, so any subgenus form may be entered.
                ShowValue = OldValue.Trim
            End If
        End If

        ' Zahl der Änderungen prüfen
        If NumTextChanges(ShowValue.ToUpper(), OldValue.ToUpper()) > 2 Then
            ' Nur die Berechtigung erweiterte Artbearbeitung erlaubt das
            If Not ReferenzEditor.User_AllowEditArtenExtended Then
                _App.ShowMsgBox_Info("Nur redaktionelle Änderungen möglich", "Sie können an der Artbezeichnung nur redaktionelle Anpassungen vornehmen." & vbNewLine &
                                     "Legen Sie bei Bedarf ein neues Taxon an und stellen Sie eines der Taxa als Synonym ein.")
                RefreshButtons()
                Exit Sub
            End If

        End If

        ' Alles ok, Text übernehmen
        txtArtSubgenus.Value = OldValue
        ' Refreshing after the change makes a now-filled field read-only, so further edits again
        ' go through this dialog.
        RefreshButtons()
    End Sub
#End Region
End Class
End Namespace
