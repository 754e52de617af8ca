' Offers a wizard for records that are about to be deleted while other data still uses them: the
' user either picks a replacement record or chooses to delete anyway. Items are handed in with
' AddDeleteItem, and GUIDs to keep out of the choice with ErsatzAusschliessen, before the form
' loads. On Load, FillData looks at the type of the first item, collects every item's usage counts
' into a clsDataCounter shown in the grid, adapts the captions, and builds the replacement query
' with ErsatzAbfrage. The text box button runs that query in frmListSearch and stores the picked
' GUID, which IsForceDelete and GUID_Replace expose once the dialog returns OK.
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx.clsTaskDialog
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Text

Namespace DevEx
Public Class frmAssiDeleteItem
    ''' <summary>
    ''' Alias given to tblOffiziell.ItemValue in ErsatzAbfrage and read back in
    ''' ErsatzZeilenkopfSymbol, so both places must use the same name.
    ''' </summary>
    Private Const cSpalteOffiziell As String = "Offiziell"
    ''' <summary>
    ''' FillData and txtReplace_ButtonClick choose the entity kind only from the type of the first
    ''' entry, and FillData casts every entry to that type with TryCast.
    ''' </summary>
    Private _DeleteItems As New List(Of Object)
    ''' <summary>
    ''' GUIDs that must never be offered as a replacement; FillData writes them into the NOT IN list
    ''' ahead of the GUIDs of the items being deleted.
    ''' </summary>
    Private _ErsatzAusgeschlossen As New List(Of String)
    ''' <summary>
    ''' GUID chosen in the list search, or empty when nothing was chosen; FillData resets it and the
    ''' search button overwrites it on each use.
    ''' </summary>
    Private _GUID_Replace As String
    'Parameter für Listensuche:
    Private _ListSearch_SQL As String
    ''' <summary>
    ''' Names of the columns frmListSearch shows; they must be among the columns the query in
    ''' _ListSearch_SQL returns.
    ''' </summary>
    Private _ListSearch_Cols As List(Of String)
    ''' <summary>
    ''' Defaults only; every branch of FillData that keeps the form open sets index column, header
    ''' and text for its own table.
    ''' </summary>
    Private _ListSearch_IndexColumn As String = "GUID_Ort"
    Private _ListSearch_HeaderTitle As String = "Ersatz-Ort auswählen"
    Private _ListSearch_Text As String = "MultiBaseCS"
    ''' <summary>
    ''' Set in the constructor, then replaced in FillData by the Application of each item to delete,
    ''' so database access and GUID formatting follow the items.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' True when the user chose to delete although the items are still in use.
    ''' </summary>
    Public ReadOnly Property IsForceDelete() As Boolean
        Get
            Return optForceDelete.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns the picked GUID only while the replace option is checked, so a GUID chosen earlier
    ''' is hidden again once the user switches to forced deletion.
    ''' </summary>
    Public ReadOnly Property GUID_Replace() As String
        Get
            If optReplaceItem.Checked = True Then
                Return _GUID_Replace
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Counts items after duplicates were refused by AddDeleteItem.
    ''' </summary>
    Public ReadOnly Property CountDeleteItems() As Integer
        Get
            Return _DeleteItems.Count
        End Get
    End Property


    ''' <summary>
    ''' The application object is needed straight away for the header icon, and later for database
    ''' access and view settings.
    ''' </summary>
    Public Sub New(ByVal Application As BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        _App = Application

        ' Fügen Sie alle Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ' DlgIcon:
        WizardControl.KopfsymbolSetzen(_App.NetObjects.RessourcenFiles.GetImage(eIcons64.icoItemAuswahl))

        ' Finishing is allowed on the first page, because the wizard has only the one page the
        ' user works on.
        WizardControl.FertigErlaubt = True

    End Sub

    ''' <summary>
    ''' Contains compares by Equals, so the same object is stored at most once and is counted once
    ''' in the grid totals.
    ''' </summary>
    Public Sub AddDeleteItem(ByVal Item As Object)

        If Not _DeleteItems.Contains(Item) Then _DeleteItems.Add(Item)

    End Sub

    ''' <summary>
    ''' Removing an item that is not in the list does nothing.
    ''' </summary>
    Public Sub RemoveDeleteItem(ByVal Item As Object)

        If _DeleteItems.Contains(Item) Then _DeleteItems.Remove(Item)

    End Sub

    ''' <summary>
    ''' Empty GUIDs are dropped so they never end up in the NOT IN list of the replacement query.
    ''' </summary>
    Public Sub ErsatzAusschliessen(ByVal GUID As String)

        If clsGlobalFunctions.GUID_Empty(GUID) Then Exit Sub

        ' Matching uses GUID_Equal rather than List.Contains, so the comparison follows that
        ' helper's GUID rules instead of plain string equality.
        If Not _ErsatzAusgeschlossen.Exists(Function(g) clsGlobalFunctions.GUID_Equal(g, GUID)) Then _ErsatzAusgeschlossen.Add(GUID)

    End Sub

    ''' <summary>
    ''' Empties the whole list of items to delete.
    ''' </summary>
    Public Sub ClearDeleteItems(ByVal Item As Object)

        _DeleteItems.Clear()

    End Sub

    ''' <summary>
    ''' Filling runs on Load, so every item and exclusion added between construction and showing the
    ''' form is taken into account.
    ''' </summary>
    Private Sub frmAssiDeleteItem_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        FillData()

    End Sub

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel

        ' Setting DialogResult before Close lets the caller of ShowDialog tell a cancel from a
        ' finish.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' When replacement is chosen but no GUID was picked, a warning is shown and the form stays
    ''' open; forced deletion finishes without a GUID.
    ''' </summary>
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish

        If optReplaceItem.Checked = True AndAlso clsGlobalFunctions.GUID_Empty(_GUID_Replace) = True Then
            ZeigeMeldung(Nothing,
                         "Kein Ersatzelement ausgewählt",
                         "Es wurde kein Ersatzelement ausgewählt.",
                         _App.Version.AppTitle,
                         MessageBoxButtons.OK,
                         MessageBoxIcon.Warning,
                         MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Shows the replacement list built by FillData, then loads the picked record to put its
    ''' display name into the text box.
    ''' </summary>
    Private Sub txtReplace_ButtonClick() Handles txtReplace.ButtonClick

        'Hier Aufruf Listensuche und anzeigen:
        Dim frm As New frmListSearch("", "")
        Dim sSQL As String
        Dim zListe As DataSet
        Dim GUID As String

        ' The wait cursor is shown while the query runs; DoEvents lets the cursor change paint
        ' before the form blocks.
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        UseWaitCursor = True
        Application.DoEvents()

        _App.NetObjects.Functions.SetStyle_ListSearch(frm, _App)

        ' Gives each row of the list a header icon and tooltip from its owner columns, through
        ' ErsatzZeilenkopfSymbol.
        AddHandler frm.ZeilenkopfSymbol, AddressOf ErsatzZeilenkopfSymbol

        With frm
            sSQL = _ListSearch_SQL
            ' Runs the query prepared in FillData on the application's open connection and current
            ' transaction, with the configured timeout.
            zListe = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            .Datatable = zListe.Tables(0)
            .IndexColumn = _ListSearch_IndexColumn
            .HeaderTitle = _ListSearch_HeaderTitle
            .Text = _ListSearch_Text
            .ShowIndexColumn = False
            .VisibleColumns = _ListSearch_Cols
            ' Single selection, so SelectedValues holds at most the one GUID read below.
            .MultiSelect = False
        End With

        Cursor = System.Windows.Forms.Cursors.Default
        UseWaitCursor = False
        Application.DoEvents()

        ' GUID stays empty when the search is cancelled or does not return exactly one value;
        ' because it is copied to _GUID_Replace below, a cancelled search also clears an earlier
        ' choice.
        GUID = ""
        If frm.ShowDialog(Me) = DialogResult.OK Then
            If frm.SelectedValues.Count = 1 Then
                GUID = frm.SelectedValues.Item(0).ToString
            End If
        End If
        ' The search form only needs the data while it is shown, so both are released once the
        ' GUID has been read.
        zListe.Dispose()
        frm.Dispose()

        ' Loads a new object of the same class as the deleted items with the picked GUID, only to
        ' show its name; literature shows its title instead.
        If TypeOf _DeleteItems(0) Is clsBeobachter Then
            Dim Beobachter As New clsBeobachter(_App, GUID)
            txtReplace.Value = Beobachter.Beobachter
        ElseIf TypeOf _DeleteItems(0) Is clsHerkunft Then
            Dim Herkunft As New clsHerkunft(_App, GUID)
            txtReplace.Value = Herkunft.Herkunft
        ElseIf TypeOf _DeleteItems(0) Is clsAtlas Then
            Dim Atlas As New clsAtlas(_App, GUID)
            txtReplace.Value = Atlas.Atlas
        ElseIf TypeOf _DeleteItems(0) Is clsSammlung Then
            Dim Sammlung As New clsSammlung(_App, GUID)
            txtReplace.Value = Sammlung.Sammlung
        ElseIf TypeOf _DeleteItems(0) Is clsLiteratur Then
            Dim Literatur As New clsLiteratur(_App, GUID)
            txtReplace.Value = Literatur.Titel
        ElseIf TypeOf _DeleteItems(0) Is clsRegion Then
            Dim Region As New clsRegion(_App, GUID)
            txtReplace.Value = Region.Region
        End If

        ' Finish checks this value and GUID_Replace returns it, so it is set even when empty.
        _GUID_Replace = GUID

        Cursor = System.Windows.Forms.Cursors.Default
        UseWaitCursor = False
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' NZ turns a null ID_Owner into 0, which gets no icon; 1 or 2 get the public directory icon;
    ''' any other owner gets the user icon, plus a tooltip when Offiziell is not blank, e.g.
    ''' ID_Owner 7 with Offiziell "Abc" gives "Offizielles Element: Abc".
    ''' </summary>
    Private Sub ErsatzZeilenkopfSymbol(ByVal e As Standard.Controls.DevEx.ZeilenkopfSymbolEventArgs)

        Select Case CInt(clsGlobalFunctions.NZ(e.Wert("ID_Owner"), 0))
            Case 0 'Nichts tun
            Case 1, 2 'Eigentümer vorhanden
                e.Bild = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Eigentuemer3)
                e.Kurzinfo = "Eintrag aus öffentlichem Verzeichnis"
            Case Else
                e.Bild = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.User)
                Dim Offiziell As String = clsGlobalFunctions.NZ(e.Wert(cSpalteOffiziell), "").ToString.Trim
                If Offiziell <> "" Then
                    e.Kurzinfo = "Offizielles Element: " & Offiziell
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Builds the SELECT for the replacement list. For Herkunft it yields
    ''' tblHerkunft.GUID_Herkunft, tblHerkunft.Herkunft, tblHerkunft.Bemerkung, tblHerkunft.ID_Owner
    ''' and the Offiziell alias, joined to tblUserRefList, filtered by NOT IN, the deleted and
    ''' visible flags and the required field, ordered by tblHerkunft.Herkunft.
    ''' </summary>
    Private Function ErsatzAbfrage(ByVal Tabelle As String,
                                   ByVal GUIDFeld As String,
                                   ByVal Felder As String,
                                   ByVal Pflichtfeld As String,
                                   ByVal Sortierung As String,
                                   ByVal Ausschluss As String,
                                   ByVal MitEigentuemer As Boolean) As String

        Dim Column As New Text.StringBuilder
        Dim Columns As New List(Of String)

        ' The GUID column always comes first, and each name is prefixed with the table; Split does
        ' not trim, so field lists must have no spaces after the commas.
        For Each sColumn As String In (GUIDFeld & "," & Felder).Split(","c)
            Columns.Add(Tabelle & "." & sColumn)
        Next

        ' Owner columns feed the row icons in ErsatzZeilenkopfSymbol.
        If MitEigentuemer = True Then
            Columns.Add(Tabelle & ".ID_Owner")
            Columns.Add("tblOffiziell.ItemValue AS Offiziell")
        End If

        Column.Append("SELECT " & String.Join(",", Columns) & " FROM " & Tabelle)

        If MitEigentuemer = True Then
            ' A left outer join keeps rows whose owner has no entry in tblUserRefList; Offiziell
            ' is then null, which the icon handler maps to empty.
            Column.Append(" LEFT OUTER JOIN tblUserRefList tblOffiziell ON " & Tabelle & ".ID_Owner=tblOffiziell.ID_URef")
        End If

        ' Ausschluss goes in verbatim as comma-separated GUID literals already formatted for the
        ' connection; soft-deleted and hidden rows are never offered.
        Column.Append(" WHERE NOT " & Tabelle & "." & GUIDFeld & " IN (" & Ausschluss & ") AND " & Tabelle & ".Flag_Deleted=0 AND " & Tabelle & ".Flag_Visible=1")

        'Bestehen des Elementes überprüfen:
        If Pflichtfeld <> "" Then
            Dim ColumnName As String = Tabelle & "." & Pflichtfeld
            ' The required column must hold a value, and the test depends on the DBMS: Access
            ' checks only IS NOT NULL, PostgreSQL uses DATALENGTH greater than zero, and all
            ' others also exclude the empty string.
            Select Case _App.Database.DBMS
                Case eDBMS.eAccess
                    Column.Append(" AND " & ColumnName & " IS NOT NULL")
                Case eDBMS.ePostGreSQL
                    Column.Append(" AND DATALENGTH(" & ColumnName & ")>0")
                Case Else
                    Column.Append(" AND " & ColumnName & " IS NOT NULL AND " & ColumnName & "<>''")
            End Select
        End If

        ' Each sort key gets the table prefix, so "Autor,Jahr" for literature becomes
        ' "tblLiteratur.Autor,tblLiteratur.Jahr".
        Column.Append(" ORDER BY " & String.Join(",", Sortierung.Split(","c).Select(Function(s) Tabelle & "." & s)))

        Return Column.ToString

    End Function

    ''' <summary>
    ''' Sets up the wizard for the kind of the first item: sums usage, sets captions and prepares
    ''' the list search. It closes the form at once when there is nothing to delete, the kind is
    ''' unknown, or no usage is found.
    ''' </summary>
    Private Sub FillData()

        Dim Stat As New clsDataCounter
        Dim oL As clsDataCounter
        Dim Ausschluss As New StringBuilder

        ' There is no earlier page, so Back is hidden and Finish is relabelled as the accept
        ' action.
        WizardControl.FertigText = "&Übernehmen"
        WizardControl.ZurueckSichtbar = False
        WizardControl.FertigErlaubt = True

        ' Replacement is preselected; for literature and regions the forced deletion option is
        ' also disabled further down.
        optReplaceItem.Checked = True
        _GUID_Replace = ""

        ' Without items there is nothing to decide, so the dialog returns Cancel with no
        ' replacement.
        If _DeleteItems.Count = 0 Then
            _GUID_Replace = ""
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        ' Excluded GUIDs come first, each formatted for the current connection and separated by
        ' commas.
        For Each s As String In _ErsatzAusgeschlossen
            If Ausschluss.Length > 0 Then Ausschluss.Append(",")
            Ausschluss.Append(clsGlobalFunctions.FormatGUID(s, _App.Database.OLEDBConnection))
        Next

        ' Each entity branch has the same shape: collect usage, extend the exclusion list, set the
        ' captions, then build the query and the list settings.
        If TypeOf _DeleteItems(0) Is clsBeobachter Then
            For Each obItem As Object In _DeleteItems
                Dim Item As clsBeobachter = TryCast(obItem, clsBeobachter)
                _App = Item.Application
                If Not Item Is Nothing Then
                    ' UseStatus describes where the item is used; every key, count and tag is
                    ' passed to Stat.Addition, so the grid shows the usage of all items together.
                    oL = Item.UseStatus
                    For i As Integer = 0 To oL.Items - 1
                        Stat.Addition(oL.Item_Key(i), oL.Item_Count(i), oL.Item_Tag(i))
                    Next
                End If
                ' The first GUID is written without a leading comma; if excluded GUIDs are already
                ' there, a comma is added first, e.g. two observers with no exclusions give
                ' "g1,g2".
                If Ausschluss.ToString.Trim = "" Then
                    Ausschluss.Append(clsGlobalFunctions.FormatGUID(Item.GUID_Beobachter, _App.Database.OLEDBConnection))
                Else
                    Ausschluss.Append("," & clsGlobalFunctions.FormatGUID(Item.GUID_Beobachter, _App.Database.OLEDBConnection))
                End If
            Next

            Page_Main.Text = "Beobachter ersetzen"
            itemTxtReplace.Text = "Neuer &Beobachter"
            txtReplace.ButtonToolTip = "Neuen Beobachter auswählen..."
            optReplaceItem.Properties.Caption = "Beobachter &ersetzen"
            optForceDelete.Properties.Caption = "Beobachter &trotzdem löschen"

            ' Count 1 picks the singular text and any other count the plural.
            Select Case _DeleteItems.Count
                Case 1
                    Page_Main.DescriptionText = "Der zu löschende Beobachter wird in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie einen neuen Beobachter als Ersatz."
                Case Else
                    Page_Main.DescriptionText = "Die zu löschenden Beobachter werden in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie einen neuen Beobachter als Ersatz."
            End Select
            ' Observers are listed by name, place and remark, must have a name, are sorted by name
            ' and carry owner information.
            _ListSearch_SQL = ErsatzAbfrage("tblBeobachter", _
                                            "GUID_Beobachter", _
                                            "Beobachter,Ort,Bemerkung", _
                                            "Beobachter",
                                            "Beobachter", _
                                            Ausschluss.ToString, _
                                            True)
            _ListSearch_Cols = New List(Of String)
            _ListSearch_Cols.Add("Beobachter")
            _ListSearch_Cols.Add("Ort")
            _ListSearch_Cols.Add("Bemerkung")
            _ListSearch_IndexColumn = "GUID_Beobachter"
            _ListSearch_Text = "MultiBaseCS"
            _ListSearch_HeaderTitle = "Ersatz-Beobachter auswählen"
        ElseIf TypeOf _DeleteItems(0) Is clsHerkunft Then
            ' Same steps as the observer branch, applied to origins.
            For Each obItem As Object In _DeleteItems
                Dim Item As clsHerkunft = TryCast(obItem, clsHerkunft)
                _App = Item.Application
                If Not Item Is Nothing Then
                    oL = Item.UseStatus
                    For i As Integer = 0 To oL.Items - 1
                        Stat.Addition(oL.Item_Key(i), oL.Item_Count(i), oL.Item_Tag(i))
                    Next
                End If
                If Ausschluss.ToString.Trim = "" Then
                    Ausschluss.Append(clsGlobalFunctions.FormatGUID(Item.GUID_Herkunft, _App.Database.OLEDBConnection))
                Else
                    Ausschluss.Append("," & clsGlobalFunctions.FormatGUID(Item.GUID_Herkunft, _App.Database.OLEDBConnection))
                End If
            Next

            Page_Main.Text = "Herkunft ersetzen"
            itemTxtReplace.Text = "Neue &Herkunft"
            txtReplace.ButtonToolTip = "Neue Herkunft auswählen..."
            optReplaceItem.Properties.Caption = "Herkunft &ersetzen"
            optForceDelete.Properties.Caption = "Herkunft &trotzdem löschen"

            Select Case _DeleteItems.Count
                Case 1
                    Page_Main.DescriptionText = "Die zu löschende Herkunft wird in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie eine neue Herkunft als Ersatz."
                Case Else
                    Page_Main.DescriptionText = "Die zu löschenden Herkünfte werden in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie eine neue Herkunft als Ersatz."
            End Select
            ' Origins show name and remark, need a name and are sorted by name.
            _ListSearch_SQL = ErsatzAbfrage("tblHerkunft", _
                                            "GUID_Herkunft", _
                                            "Herkunft,Bemerkung", _
                                            "Herkunft", _
                                            "Herkunft", _
                                            Ausschluss.ToString, _
                                            True)
            _ListSearch_Cols = New List(Of String)
            _ListSearch_Cols.Add("Herkunft")
            _ListSearch_Cols.Add("Bemerkung")
            _ListSearch_IndexColumn = "GUID_Herkunft"
            _ListSearch_Text = "MultiBaseCS"
            _ListSearch_HeaderTitle = "Ersatz-Herkunft auswählen"
        ElseIf TypeOf _DeleteItems(0) Is clsAtlas Then
            ' Same steps as the observer branch, applied to atlases.
            For Each obItem As Object In _DeleteItems
                Dim Item As clsAtlas = TryCast(obItem, clsAtlas)
                _App = Item.Application
                If Not Item Is Nothing Then
                    oL = Item.UseStatus
                    For i As Integer = 0 To oL.Items - 1
                        Stat.Addition(oL.Item_Key(i), oL.Item_Count(i), oL.Item_Tag(i))
                    Next
                End If
                If Ausschluss.ToString.Trim = "" Then
                    Ausschluss.Append(clsGlobalFunctions.FormatGUID(Item.GUID_Atlas, _App.Database.OLEDBConnection))
                Else
                    Ausschluss.Append("," & clsGlobalFunctions.FormatGUID(Item.GUID_Atlas, _App.Database.OLEDBConnection))
                End If
            Next

            Page_Main.Text = "Atlas ersetzen"
            itemTxtReplace.Text = "Neuer &Atlas"
            txtReplace.ButtonToolTip = "Neuen Atlas auswählen..."
            optReplaceItem.Properties.Caption = "Atlas &ersetzen"
            optForceDelete.Properties.Caption = "Atlas &trotzdem löschen"

            Select Case _DeleteItems.Count
                Case 1
                    Page_Main.DescriptionText = "Der zu löschende Atlas wird in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie einen neuen Atlas als Ersatz."
                Case Else
                    Page_Main.DescriptionText = "Die zu löschenden Atlanten werden in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie einen neuen Atlas als Ersatz."
            End Select

            ' Atlases show title and remark, need a title and are sorted by it.
            _ListSearch_SQL = ErsatzAbfrage("tblAtlas", _
                                            "GUID_Atlas", _
                                            "Atlas,Bemerkung", _
                                            "Atlas", _
                                            "Atlas", _
                                            Ausschluss.ToString, _
                                            True)
            _ListSearch_Cols = New List(Of String)
            _ListSearch_Cols.Add("Atlas")
            _ListSearch_Cols.Add("Bemerkung")
            _ListSearch_IndexColumn = "GUID_Atlas"
            _ListSearch_Text = "MultiBaseCS"
            _ListSearch_HeaderTitle = "Ersatz-Atlas auswählen"
        ElseIf TypeOf _DeleteItems(0) Is clsSammlung Then
            ' Same steps as the observer branch, applied to collections.
            For Each obItem As Object In _DeleteItems
                Dim Item As clsSammlung = TryCast(obItem, clsSammlung)
                _App = Item.Application
                If Not Item Is Nothing Then
                    oL = Item.UseStatus
                    For i As Integer = 0 To oL.Items - 1
                        Stat.Addition(oL.Item_Key(i), oL.Item_Count(i), oL.Item_Tag(i))
                    Next
                End If
                If Ausschluss.ToString.Trim = "" Then
                    Ausschluss.Append(clsGlobalFunctions.FormatGUID(Item.GUID_Sammlung, _App.Database.OLEDBConnection))
                Else
                    Ausschluss.Append("," & clsGlobalFunctions.FormatGUID(Item.GUID_Sammlung, _App.Database.OLEDBConnection))
                End If
            Next

            Page_Main.Text = "Sammlung ersetzen"
            itemTxtReplace.Text = "Neue &Sammlung"
            txtReplace.ButtonToolTip = "Neue Sammlung auswählen..."
            optReplaceItem.Properties.Caption = "Sammlung &ersetzen"
            optForceDelete.Properties.Caption = "Sammlung &trotzdem löschen"

            Select Case _DeleteItems.Count
                Case 1
                    Page_Main.DescriptionText = "Die zu löschende Sammlung wird in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie eine neue Sammlung als Ersatz."
                Case Else
                    Page_Main.DescriptionText = "Die zu löschenden Sammlungen werden in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie eine neue Sammlung als Ersatz."
            End Select
            ' Collections show name and remark, need a name and are sorted by it.
            _ListSearch_SQL = ErsatzAbfrage("tblSammlung", _
                                            "GUID_Sammlung", _
                                            "Sammlung,Bemerkung", _
                                            "Sammlung", _
                                            "Sammlung", _
                                            Ausschluss.ToString, _
                                            True)
            _ListSearch_Cols = New List(Of String)
            _ListSearch_Cols.Add("Sammlung")
            _ListSearch_Cols.Add("Bemerkung")
            _ListSearch_IndexColumn = "GUID_Sammlung"
            _ListSearch_Text = "MultiBaseCS"
            _ListSearch_HeaderTitle = "Ersatz-Sammlung auswählen"
        ElseIf TypeOf _DeleteItems(0) Is clsLiteratur Then
            ' Same steps as the observer branch, applied to literature.
            For Each obItem As Object In _DeleteItems
                Dim Item As clsLiteratur = TryCast(obItem, clsLiteratur)
                _App = Item.Application
                If Not Item Is Nothing Then
                    oL = Item.UseStatus
                    For i As Integer = 0 To oL.Items - 1
                        Stat.Addition(oL.Item_Key(i), oL.Item_Count(i), oL.Item_Tag(i))
                    Next
                End If
                If Ausschluss.ToString.Trim = "" Then
                    Ausschluss.Append(clsGlobalFunctions.FormatGUID(Item.GUID_Literatur, _App.Database.OLEDBConnection))
                Else
                    Ausschluss.Append("," & clsGlobalFunctions.FormatGUID(Item.GUID_Literatur, _App.Database.OLEDBConnection))
                End If
            Next

            Page_Main.Text = "Literatur ersetzen"
            itemTxtReplace.Text = "Neue &Literatur"
            txtReplace.ButtonToolTip = "Neue Literatur auswählen..."
            optReplaceItem.Properties.Caption = "Literatur &ersetzen"
            optForceDelete.Properties.Caption = "Literatur &trotzdem löschen"
            ' Literature may only be replaced, so the forced deletion option cannot be chosen.
            optForceDelete.Enabled = False

            Select Case _DeleteItems.Count
                Case 1
                    Page_Main.DescriptionText = "Die zu löschende Literatur wird in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie eine neue Literatur als Ersatz."
                Case Else
                    Page_Main.DescriptionText = "Die zu löschenden Literaturen werden in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie eine neue Literatur als Ersatz."
            End Select
            ' Literature needs a title, is sorted by author and then year, and is queried without
            ' the owner columns, so its rows carry no ID_Owner or Offiziell values.
            _ListSearch_SQL = ErsatzAbfrage("tblLiteratur", _
                                            "GUID_Literatur", _
                                            "Titel,Autor,Jahr", _
                                            "Titel", _
                                            "Autor,Jahr", _
                                            Ausschluss.ToString, _
                                            False)
            _ListSearch_Cols = New List(Of String)
            _ListSearch_Cols.Add("Titel")
            _ListSearch_Cols.Add("Autor")
            _ListSearch_Cols.Add("Jahr")
            _ListSearch_IndexColumn = "GUID_Literatur"
            _ListSearch_Text = "MultiBaseCS"
            _ListSearch_HeaderTitle = "Ersatz-Literatur auswählen"
        ElseIf TypeOf _DeleteItems(0) Is clsRegion Then
            ' Same steps as the observer branch, applied to regions.
            For Each obItem As Object In _DeleteItems
                Dim Item As clsRegion = TryCast(obItem, clsRegion)
                _App = Item.Application
                If Not Item Is Nothing Then
                    oL = Item.UseStatus
                    For i As Integer = 0 To oL.Items - 1
                        Stat.Addition(oL.Item_Key(i), oL.Item_Count(i), oL.Item_Tag(i))
                    Next
                End If
                If Ausschluss.ToString.Trim = "" Then
                    Ausschluss.Append(clsGlobalFunctions.FormatGUID(Item.GUID_Region, _App.Database.OLEDBConnection))
                Else
                    Ausschluss.Append("," & clsGlobalFunctions.FormatGUID(Item.GUID_Region, _App.Database.OLEDBConnection))
                End If
            Next

            Page_Main.Text = "Region ersetzen"
            itemTxtReplace.Text = "Neue &Region"
            txtReplace.ButtonToolTip = "Neue Region auswählen..."
            optReplaceItem.Properties.Caption = "Region &ersetzen"
            optForceDelete.Properties.Caption = "Region &trotzdem löschen"
            ' Regions, like literature, may only be replaced.
            optForceDelete.Enabled = False

            Select Case _DeleteItems.Count
                Case 1
                    Page_Main.DescriptionText = "Die zu löschende Region wird in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie eine neue Region als Ersatz."
                Case Else
                    Page_Main.DescriptionText = "Die zu löschenden Regionen werden in der Datenbank verwendet." & vbNewLine & _
                                                "Bitte wählen Sie eine neue Region als Ersatz."
            End Select
            ' The table name tblRegionen differs from the GUID field; regions pass no required
            ' field, so no DBMS-specific emptiness test is added.
            _ListSearch_SQL = ErsatzAbfrage("tblRegionen", _
                                            "GUID_Region", _
                                            "Region,Euring", _
                                            "", _
                                            "Region", _
                                            Ausschluss.ToString, _
                                            True)
            _ListSearch_Cols = New List(Of String)
            _ListSearch_Cols.Add("Region")
            _ListSearch_Cols.Add("Euring")
            _ListSearch_IndexColumn = "GUID_Region"
            _ListSearch_Text = "MultiBaseCS"
            _ListSearch_HeaderTitle = "Ersatz-Region auswählen"
        Else
            _GUID_Replace = ""
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        ' A usage total of zero means nothing refers to the items, so the dialog returns OK with
        ' no replacement GUID and forced deletion left unchecked.
        If Stat.Sum = 0 Then
            'Keine Verwendung, Löschen:
            _GUID_Replace = ""
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

        'Grid anzeigen:
        With DataGridView
            ' The grid is a read-only summary of the collected usage, filling the full width with
            ' fixed columns.
            .BreiteAusfuellen = Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.Immer
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .IsReadOnly = True
            .IsCanEditCell = False

            ' List size and font follow the user's view settings, so the grid looks like the
            ' application's other lists.
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

            ' The counter's table has Key, Count and Tag columns; Key is only an identifier and
            ' stays hidden, Count is shown right-aligned at a fixed width, and Tag describes the
            ' use.
            .SetDataSource(Stat.DataTable)
            .SpalteSichtbar("Key") = False
            .SpalteUeberschrift("Count") = "Anzahl"
            .SpalteBreiteFest("Count") = 60
            .SpalteAusrichtung("Count") = HorizontalAlignment.Right
            .SpalteUeberschrift("Tag") = "Verwendung des Elementes in der Datenbank"
            ' Any earlier sort is cleared first so that the rows end up ordered by the usage
            ' description alone.
            .SortierungAufheben()
            .SortierenNach("Tag")
        End With

    End Sub
End Class
End Namespace
