' Partial class of the master data user control that switches between a species tree and a grid,
' edits special species groups, opens species profile and literature editors, manages column
' visibility and imports map web service files. All of it works through the shared application
' object _App and the current Data object. Several methods decide where the selection comes from
' by checking which panel is visible. Column visibility is read from a registry value that holds a
' pipe-separated field list. SetVisibleColumns fills _VisibleFields and _ExcludeColumns, and
' ApplyVisibleColumnsToDataObject then copies them onto Data.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.UserControls


Partial Public Class ctlMasterData
    Inherits System.Windows.Forms.UserControl

    'private objects

    ''' <summary>
    ''' Aktualisiert das Aussehen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshDesign()
        ' The filter bar header shows whether the application-wide SQL syntax correction option is
        ' on, and it is re-evaluated on every design refresh.
        If _App.Optionen.AppSettings.SQLStatement_Synatxkorrektur = True Then
            Me.FilterBar.HeaderTitle = "Benutzerdefinierter SQL-Filter (Automatische Syntaxkorrektur aktiv)"
        Else
            Me.FilterBar.HeaderTitle = "Benutzerdefinierter SQL-Filter"
        End If


        ' Only one of the two panels is visible at a time. The selection methods below read
        ' PanelArtenTree.Visible to choose between tree and grid, so both flags must always be set
        ' as a pair.
        If Me.IsShowArtenAsTree = True Then
            Me.PanelMasterData.Visible = False
            Me.PanelArtenTree.Visible = True

            'Refresh
            Me.RefreshTree(False, False)
        Else
            Me.PanelMasterData.Visible = True
            Me.PanelArtenTree.Visible = False

            'Refresh
            Me.RefreshGrid(False, False)
        End If
    End Sub


#Region "Standardfunktionen"

    ''' <summary>
    ''' Fügt einem clsArtengruppe-Objekt Arten hinzu
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ArtenGruppeAddArten()
        Dim frmSearchArt As frmSearchArt
        Dim Artengruppe As clsSpezielleArtengruppe


        ' TypeTag is passed as the group identifier to clsSpezielleArtengruppe, so a value that is
        ' not a number ends the method without any change.
        If IsNumber(Me.TypeTag) = False Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Formular
        If _App.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) = False Then
            frmSearchArt = New frmSearchArt(_App)
            _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, frmSearchArt)
        End If

        Artengruppe = New clsSpezielleArtengruppe(_App, Me.TypeTag)

        frmSearchArt = _App.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt)

        With frmSearchArt
            ' Because the form instance is shared through the object store, its filter and
            ' selection options are set explicitly on every call instead of relying on earlier
            ' values.
            .UseFilterArtentyp = False
            .MultiSelect = True
            .Root_SystemCode = ""
            .Root_Gruppe = 0
            .Kategorie_Locked = False

            .RefreshForm()

            ' The wait cursor is reset before the modal dialog so the user sees the normal cursor
            ' while choosing species.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            If .ShowDialog(_App.System.MainWindow) = Windows.Forms.DialogResult.OK Then
                ' Each selected ID is added to the group in memory, and Store runs once after the
                ' loop to persist them. If the dialog is cancelled, the group is neither stored
                ' nor the grid refreshed.
                For Each Art_ID In .Selected_ID_Arts
                    Artengruppe.AddArt(Art_ID)
                Next
                Artengruppe.Store()

                Me.RefreshGrid(True, False)
            End If
        End With
        ' Resetting the cursor here also covers the path where the dialog was cancelled.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Entfernt einem clsArtengruppe-Objekt Arten
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ArtenGruppeRemoveArten()
        Dim Artengruppe As clsSpezielleArtengruppe

        If IsNumber(Me.TypeTag) = False Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Artengruppe = New clsSpezielleArtengruppe(_App, Me.TypeTag)
        ' IDs are taken from the ID_Art column of every selected grid row. Values that are not
        ' numbers are skipped instead of ending the loop.
        For Each Art_ID In Me.GridGroupingEx.SelectedValuesList(Me.GridGroupingEx.Column_DataBaseFieldName("ID_Art"))
            If IsNumber(Art_ID) = False Then
                Continue For
            End If

            Artengruppe.RemoveArt(CInt(Art_ID))
        Next
        ' Store is called even when no valid ID was found in the selection.
        Artengruppe.Store()

        Me.RefreshGrid(True, False)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' Öffnet einen Artensteckbrief für den selektierten Datensatz (GridGrouping oder Baum)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowArtensteckbrief_SelectedArt()
        Dim Art_ID As Integer

        ' Only these master data types hold species records, and "Fische To Pilze" covers a whole
        ' range of enum values. For any other Type the method does nothing.
        Select Case Me.Type
            Case clsEnums.eMasterData.AlleArten, clsEnums.eMasterData.Amphibien_Reptilien, clsEnums.eMasterData.Fische To clsEnums.eMasterData.Pilze, _
                clsEnums.eMasterData.Artengruppe, _
                clsEnums.eMasterData.Magerrasenausprägung, _
                clsEnums.eMasterData.SpeziellerArtenfilter, _
                clsEnums.eMasterData.Pflanzenlisten, _
                clsEnums.eMasterData.Biotoptyp, _
                clsEnums.eMasterData.Priorisierung, _
                clsEnums.eMasterData.SpezielleArtengruppe, _
                clsEnums.eMasterData.Pflanzengemeinschaft


            Case Else
                Exit Sub

        End Select


        ' The visible panel decides where the species ID comes from. A tree ID of zero or below
        ' counts as no selection.
        If Me.PanelArtenTree.Visible = True Then
            Art_ID = Me.Arten_Tree.ID_Art_Selected
            If Art_ID <= 0 Then Exit Sub
        Else
            'Prüfen ob GridGroupingControl aktiv ist
            If Me.GridGroupingEx.Table.SelectedRecords.Count <> 1 Then Exit Sub
            ' The grid path requires exactly one selected row whose ID_Art cell is numeric.
            ' Otherwise no event is raised.
            If IsNumber(Me.GridGroupingEx.Table.SelectedRecords(0).Record.Item(Me.GridGroupingEx.Column_DataBaseFieldName("ID_Art"))) = False Then Exit Sub

            Art_ID = Me.GridGroupingEx.Table.SelectedRecords(0).Record.Item(Me.GridGroupingEx.Column_DataBaseFieldName("ID_Art"))
        End If


        ' The control does not open the profile itself. It raises ShowArtensteckbrief with the ID
        ' and leaves the display to the handler.
        RaiseEvent ShowArtensteckbrief(Art_ID)
    End Sub


    ''' <summary>
    ''' Öffnet für den selektierten Datensatz (GridGrouping oder Baum) einen Editor zur Zuordnung
    ''' von Literraturzitaten
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowLiteraturzitate_SelectedArt()
        Dim Art_ID As Integer

        ' The type filter and the selection rules match ShowArtensteckbrief_SelectedArt, but here
        ' the editor is opened directly through ShowLiteraturzitate.
        Select Case Me.Type
            Case clsEnums.eMasterData.AlleArten, clsEnums.eMasterData.Amphibien_Reptilien, clsEnums.eMasterData.Fische To clsEnums.eMasterData.Pilze, _
            clsEnums.eMasterData.Artengruppe, _
            clsEnums.eMasterData.Magerrasenausprägung, _
            clsEnums.eMasterData.SpeziellerArtenfilter, _
            clsEnums.eMasterData.Pflanzenlisten, _
            clsEnums.eMasterData.Biotoptyp, _
            clsEnums.eMasterData.Priorisierung, _
            clsEnums.eMasterData.SpezielleArtengruppe, _
            clsEnums.eMasterData.Pflanzengemeinschaft


            Case Else
                Exit Sub

        End Select


        If Me.PanelArtenTree.Visible = True Then
            Art_ID = Me.Arten_Tree.ID_Art_Selected
            If Art_ID <= 0 Then Exit Sub

            ShowLiteraturzitate(Art_ID)
        Else
            'Prüfen ob GridGroupingControl aktiv ist
            If Me.GridGroupingEx.Table.SelectedRecords.Count <> 1 Then Exit Sub
            If IsNumber(Me.GridGroupingEx.Table.SelectedRecords(0).Record.Item(Me.GridGroupingEx.Column_DataBaseFieldName("ID_Art"))) = False Then Exit Sub

            Art_ID = Me.GridGroupingEx.Table.SelectedRecords(0).Record.Item(Me.GridGroupingEx.Column_DataBaseFieldName("ID_Art"))

            ShowLiteraturzitate(Art_ID)
        End If
    End Sub
    ''' <summary>
    ''' Opens the literature mapping editor modally for one species. Afterwards the form is disposed
    ''' and the control is invalidated so it repaints.
    ''' </summary>
    Public Sub ShowLiteraturzitate(ByVal ID_Art As Integer)
        Dim frmEdit As frmEditLiteraturMapping
        Dim Art As clsArt

        'Objekt-Instanzen erstellen
        frmEdit = New frmEditLiteraturMapping
        Art = New clsArt(_App, ID_Art)

        With frmEdit
            .Application = _App
            .Art = Art

            .ShowDialog(Me)
        End With
        ' A form shown with ShowDialog is only hidden when it closes, so it has to be disposed
        ' explicitly.
        frmEdit.Dispose()

        Me.Invalidate()
    End Sub

#End Region

#Region "Kontextmenus"

    ''' <summary>
    ''' Spaltenauswahl
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowColumnSelector()
        Dim xKey As String
        Dim xRegValue As String
        Dim v() As String
        Dim B As Boolean
        Dim X As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Instanz erstellen
        If _ColSelection Is Nothing = True Then
            ' The column selection form is created lazily and kept in _ColSelection. ClearTypes
            ' then empties its earlier content so the list is rebuilt on every call.
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = _App
        End If

        _ColSelection.ClearTypes()

        'Standardfelder
        Dim s1 As New StringBuilder
        ' Builds the default list from StdFields, trimmed, upper-cased and joined with "|". For
        ' example, fields "Name" and " ID " give "NAME|ID". This string is the fallback when the
        ' registry has no value for the key.
        For Each S In Data.StdFields
            If s1.ToString = "" Then
                s1.Append(S.ToString.Trim.ToUpper)
            Else
                s1.Append("|" & S.ToString.Trim.ToUpper)
            End If
        Next

        'Zu aktivierende Felder
        xKey = "Columns_" & CInt(Data.Type).ToString
        ' The key depends on the data type. For example, a Type with value 3 reads "Columns_3".
        ' The stored list is upper-cased and split on "|".
        xRegValue = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, xKey, s1.ToString)
        v = xRegValue.ToUpper.Split("|")

        'Einen Typ in der grafischen Oberfläche erstellen
        _ColSelection.AddType(Me.Data.MasterDataName, Data.Type)

        'Felder hinzufügen
        For Each F In Data.AllFields
            'Trennabschnitt?
            If F.Trim = "" Then
                ' Blank entries in AllFields are separators and get no column in the selector.
                Continue For
            End If

            ' B records whether the field appears in the saved list, compared trimmed and
            ' case-insensitively. It becomes the column's initial checked state.
            B = False
            For Each zz In v
                If zz.ToUpper.Trim = F.ToUpper.Trim Then
                    B = True
                    Exit For
                End If
            Next

            X = Data.GetColumnHeaderText(F)
            _ColSelection.AddTypeColumn(Data.MasterDataName, X, F.Trim, B)
        Next

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        'Anzeigen
        _ColSelection.ShowDialog()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Liest die Registry aus
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetVisibleColumns()
        Dim s1 As New StringBuilder
        Dim xKey As String
        Dim xRegValue As String
        Dim v() As String
        Dim B As Boolean

        ' Without a Data object the method returns at once, and both collections keep their
        ' previous contents.
        If Data Is Nothing = True Then Exit Sub

        'Standardfelder
        For Each S In Me.Data.StdFields
            If s1.ToString = "" Then
                s1.Append(S.ToString.Trim.ToUpper)
            Else
                s1.Append("|" & S.ToString.Trim.ToUpper)
            End If
        Next

        'Zu aktivierende Felder
        xKey = "Columns_" & CInt(Me.Data.Type).ToString
        xRegValue = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, xKey, s1.ToString)
        v = xRegValue.ToUpper.Split("|")

        ' Both collections are cleared, then each field of AllFields is added to exactly one of
        ' them under its own name. Unlike ShowColumnSelector, blank fields are not skipped here.
        _VisibleFields.Clear()
        _ExcludeColumns.Clear()
        For Each F In Me.Data.AllFields
            'Sichtbarkeit getrennt speichern
            B = False
            For Each zz In v
                If zz.ToUpper.Trim = F.ToUpper.Trim Then
                    B = True
                    Exit For
                End If
            Next

            If B = True Then
                'Spalte soll angezeigt werden
                _VisibleFields.Add(F, F)
            Else
                'Spalte soll ausgeblendet werden
                _ExcludeColumns.Add(F, F)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Liest die gespeicherten Sichtbarkeitseinstellungen in den Data Table ein
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ApplyVisibleColumnsToDataObject()
        'Spaltensichtbarkeit setzen
        For Each x In Me._VisibleFields
            ' This method only copies the two collections filled by SetVisibleColumns onto Data,
            ' so SetVisibleColumns has to run first to reflect the registry.
            Me.Data.IsFieldInDataset(x) = True
        Next

        For Each x In Me._ExcludeColumns
            Me.Data.IsFieldInDataset(x) = False
        Next
    End Sub

    ''' <summary>
    ''' Anzeige des Kontextmenus
    ''' </summary>
    ''' <param name="X"></param>
    ''' <param name="Y"></param>
    ''' <remarks></remarks>
    Public Sub ShowContextMenu(ByVal X As Integer, ByVal Y As Integer)
        ' _DisableContextMenuIntern is raised around the Show call and cleared afterwards. When no
        ' context menu exists, only the flag is toggled.
        _DisableContextMenuIntern = True

        If _ContextMenu Is Nothing = False Then _ContextMenu.Show(New Point(X, Y))

        _DisableContextMenuIntern = False
    End Sub

#End Region


#Region "Import WMS-Kopien"

    ''' <summary>
    ''' Lets the user pick one or more .mwsx files, loads each into a clsWMSService and saves it
    ''' through SaveFileWMS. Returns False on cancel or when no file name was given, and True after
    ''' the import.
    ''' </summary>
    Public Function ImportFromXMLStammdatenWMS() As Boolean
        Dim u As clsWMSService
        Dim O As OpenFileDialog
        Dim Pfad As String
        Dim fe() As String


        u = New clsWMSService
        O = New OpenFileDialog()

        With O
            .Filter = "Map-Web-Service-Dateien (*.mwsx)|*.mwsx"
            .FilterIndex = 1

            'Letztes Verzeichnis festlegen
            Pfad = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, Me.cRegistryName, "LastImportXMLStammdatenWMS", "")
            If Pfad.Trim <> "" Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(Pfad)
            End If

            .Title = "Stammdaten importieren"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.mwsx"
            .Multiselect = True

            Cursor.Current = Cursors.Default
            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Return False
            End If
            ' FileName holds only the first selected file, so only that one is remembered as the
            ' last path. FileNames supplies all files for the import.
            Pfad = .FileName

            If Pfad = "" Then
                Cursor.Current = Cursors.Default
                Return False
            End If

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, Me.cRegistryName, "LastImportXMLStammdatenWMS", Pfad)
            fe = .FileNames
        End With

        For Each f In fe
            ' Each file is loaded into its own new service object before it is saved.
            u = New clsWMSService()
            u.FromFile(f)

            SaveFileWMS(u)
        Next

        'Map-Web-Services
        Application.UpdateWebTileMapsContextMenus()

        _App.ShowMsgBox_Info("Die WMS-Dienste wurde hinzugefügt." & vbNewLine _
            & vbNewLine _
            & "Bitte schließen Sie das Modul [WebTileKarte] und öffnen Sie es erneut um den WMS-Dienst in der WebTile-Karte verfügbar zu machen.")

        ' The dataset is reset and the grid refilled so the imported services appear in the grid.
        Me.Data.ResetDataset()
        Me.FillGrid(True)

        Return True
    End Function
#End Region
End Class
