' Sets up and drives the add-in module user control. InitControl runs only once: it loads toolbar
' icons, builds the category image list, creates the context menu, configures the grid and docks
' the child panels, then restores the last add-in type from the registry before calling
' RefreshDesign. RemoveColumn and ShowColumnSelector both work on the registry setting "Columns",
' a pipe-separated list of field names that falls back to AddInDataList.StdFields when nothing is
' stored. AddAufnahme starts a new recording, storing the current Gewoelle data first when that
' type is active.
Imports NORNERIO.Standard.Controls
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class Zusatzmodule
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Init the Control
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitControl()
        ' _IsInit is set only at the very end, so every later call returns here without rebuilding
        ' icons, image list or context menu.
        If _IsInit = True Then
            Return
        End If

        ' _LoadInProgress stays True for the whole setup and is cleared together with _IsInit,
        ' after RefreshDesign has run.
        _LoadInProgress = True

        Me.cmdOrtSearch.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Schnellstartzeiger__Suchen_ausfuehren_16)
        Me.cmdAufnahmeSearch.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Schnellstartzeiger__Suchen_ausfuehren_16)
        Me.cmdOrtShowMap.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Aktivitaeten__Visualisierung_16)
        Me.cmdOrtEdit.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Platzhalter_185_16)
        Me.cmdSaveData.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Planung__Speichern_16)
        Me.cmdRefreshList.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Dokumentenbearbeitung__Dokumentversionen_16)
        Me.cmdColumnSelector.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Eigenschaften_16)
        Me.cmdGotoParent.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Suchen_342_16)
        Me.cmdAufnahmeAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Erstellen_427_16)
        Me.cmdShowFilterBar.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DokumentBlack_573_16)
        Me.cmdBeobachtungAdd.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Erstellen_427_16)
        Me.cmdBeobachtungAddNegativ.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Aufnahmen_3_16)
        Me.cmdBeobachtungAddNichtKartiert.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Aufnahmen__Standort_nicht_kartiert_16)
        Me.cmdEmptyItem.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ListenansichtsOptionen_16)
        ' The empty-item button starts disabled through the Krypton ButtonEnabled value rather
        ' than a Boolean.
        Me.cmdEmptyItem.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False

        Me.cmdAddItem.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Erstellen_427_16)
        Me.cmdShowAllItems.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Schnellstart__Alle_Eintraege_anzeigen_16)

        ' A fresh ImageList is built here. Its indices follow the order of the Add calls below, so
        ' inserting or reordering an icon shifts every later index. Images that do not match the
        ' 19x16 ImageSize are scaled by the ImageList.
        _ImageList_KategorieIcons = New ImageList()
        With _ImageList_KategorieIcons
            .ImageSize = New Size(19, 16)
            .ColorDepth = ColorDepth.Depth32Bit

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Taxonomie_105_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.InternetArchivierte_Websites_68_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.InternetArchivierte_Websites_39_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.InternetArchivierte_Websites_22_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.InternetArchivierte_Websites_25_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.InternetArchivierte_Websites_44_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Workflow__Dokumenttyp_8_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.IconsMDT_110_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_139_19)) 'Elektrobefischung
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_140_19)) 'Elektrobefischung mit Prädatoren
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_141_19)) 'THe Blind
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_142_19)) 'Demersal Frame
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_143_19)) 'Kastenreuse
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_144_19)) 'Aalreuse
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_145_19)) 'Kastenköderreuse
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_153_19)) 'standardnet
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_146_19)) 'Echolot
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_147_19)) 'fyke_nets
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_148_19)) 'trawling_net
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_149_19)) 'otternet
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_150_19)) 'litoral_net
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_151_19)) 'plankton_net
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_152_19)) 'palmer

            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Mehrzeilentext_Sehen_205_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Mehrzeilentext_Sehen_221_19)) 'ScanFish
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Benutzerdokumentation_186_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Benutzerdokumentation_188_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Benutzerdokumentation_199_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Benutzerdokumentation_205_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Benutzerdokumentation_206_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Benutzerdokumentation_209_19))
            .Images.Add(_App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons19.Aufnahmen_157_19)) 'braunmueller
        End With

        ' The context menu is created before the grid is configured and before AddInType is
        ' restored.
        CreateContextMenu()

        ' The grid is read-only and uses auto column widths for all columns except the three
        ' pinned below. Its layout settings are kept under the AppTitle and cRegistryName pair
        ' used elsewhere in this control.
        With GridGroupingControl
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsReadOnly = True
            ' Datum, Jahr and MTB keep fixed pixel widths of 100, 70 and 50. All other columns are
            ' sized automatically.
            .FixedColumnWidths_Set("Datum", 100)
            .FixedColumnWidths_Set("Jahr", 70)
            .FixedColumnWidths_Set("MTB", 50)
            .IsUseAutoColumnWidths = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With


        ' All data, detail, journal, documentation and map panels fill their parent containers.
        ' Their layout therefore needs no sizing code.
        Me.Zusatzmodule_Daten.Dock = DockStyle.Fill
        Me.Zusatzmodule_Daten_Fische_Standard.Dock = DockStyle.Fill
        Me.Zusatzmodule_Daten_Großvoegel.Dock = DockStyle.Fill
        Me.Zusatzmodule_Daten_Gewoelle.Dock = DockStyle.Fill

        Me.Zusatzmodule_Details_Fische_Standard.Dock = DockStyle.Fill
        Me.Zusatzmodule_Details_Grossvoegel.Dock = DockStyle.Fill
        Me.Zusatzmodule_Details_Ort.Dock = DockStyle.Fill
        Me.Zusatzmodule_Details_Gewoelle.Dock = DockStyle.Fill
        Me.Zusatzmodule_Details_Biber.Dock = DockStyle.Fill
        Me.Zusatzmodule_Details_Fledermaeuse.Dock = DockStyle.Fill

        Me.Zusatzmodule_Biberrevieritems.Dock = DockStyle.Fill
        Me.Zusatzmodule_Journal.Dock = DockStyle.Fill

        Me.Zusatzmodule_Dokumentation.Dock = DockStyle.Fill

        Me.GMapViewer.Dock = DockStyle.Fill

        ' The saved type is read as text with "0" as the default, converted with CInt and cast to
        ' eAddInType. A first run therefore starts with the enum member whose value is 0. It is
        ' assigned before RefreshDesign so that the design reflects the restored type.
        AddInType = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastAddInType", CStr(0))), clsEnums.eAddInType)
        RefreshDesign()

        _IsInit = True
        _LoadInProgress = False
    End Sub


    ''' <summary>
    ''' Removes one column from the saved pipe-separated column list, matching trimmed names without
    ''' regard to case. Example: stored "Datum|Art| MTB" and ColumnName "mtb" give "Datum|Art",
    ''' which is saved before RefreshList(False) runs.
    ''' </summary>
    Public Overloads Function RemoveColumn(ColumnName As String) As Boolean
        Dim cols As StringBuilder
        Dim tok_cols As String
        Dim tok_col() As String
        Dim found As Boolean

        found = False
        cols = New StringBuilder()

        ' The default list is StdFields joined with "|". A separator is added only once the
        ' builder already holds text.
        For Each x As String In AddInDataList.StdFields()
            If cols.ToString() = "" Then
                cols.Append(x.ToString.Trim)
            Else
                cols.Append("|" & x.ToString.Trim)
            End If
        Next
        ' The stored "Columns" value wins. The joined StdFields string is used only when the
        ' setting does not exist yet.
        tok_cols = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, "Columns", cols.ToString())
        ' The same builder is reused to collect the columns that are kept.
        cols.Clear()
        tok_col = tok_cols.Split("|"c)

        For Each x As String In tok_col
            ' Empty tokens, such as those from "||" or a trailing pipe, are dropped, so a save
            ' also compacts the list.
            If x.Trim = "" Then Continue For
            ' Every token matching the name is dropped, so duplicates of the removed column also
            ' disappear.
            If x.Trim.ToLower = ColumnName.Trim.ToLower Then
                found = True
            Else
                If cols.ToString() = "" Then
                    cols.Append(x.ToString.Trim)
                Else
                    cols.Append("|" & x.ToString.Trim)
                End If
            End If
        Next

        ' When no token matched, nothing is written and the list is not refreshed.
        If found Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, RegistryName, "Columns", cols.ToString())
            RefreshList(False)
        End If

        ' The result is True whether or not the column was found.
        Return True
    End Function


    ''' <summary>
    ''' Fills the column selection dialog with every field from AddInDataList.AllFields, ticking
    ''' those that appear in the saved or default column list. It then shows the dialog modally.
    ''' </summary>
    Public Sub ShowColumnSelector()

        ' The dialog is created once and reused on later calls. Because of that, ClearTypes below
        ' must reset its contents each time.
        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = _App
        End If

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor paint before the list is built.
        Windows.Forms.Application.DoEvents()

        _ColSelection.ClearTypes()
        Dim cols As StringBuilder
        Dim tok_cols As String
        Dim tok_col() As String
        Dim found As Boolean

        cols = New StringBuilder()
        For Each x As String In AddInDataList.StdFields()
            If cols.ToString() = "" Then
                cols.Append(x.ToString.Trim)
            Else
                cols.Append("|" & x.ToString.Trim)
            End If
        Next
        ' The same default rule applies as in RemoveColumn: the saved "Columns" value, otherwise
        ' StdFields joined with "|".
        tok_cols = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, "Columns", cols.ToString())

        tok_col = tok_cols.Split("|"c)

        With _ColSelection
            .AddType("Zusatzmodule", Nothing)
            ' Blank field names are skipped. Each field is then checked against the saved tokens
            ' by a trimmed, case-insensitive comparison.
            For Each x As String In AddInDataList.AllFields
                If x.Trim = "" Then
                    Continue For
                End If

                found = False
                For Each y As String In tok_col
                    If y.ToLower.Trim = x.ToLower.Trim Then
                        found = True
                        Exit For
                    End If
                Next
                ' Each field is added with its caption for display, its raw name as the key, and
                ' whether it is currently shown.
                .AddTypeColumn("Zusatzmodule", AddInDataList.GetFieldCaption(x), x, found)
            Next
        End With

        With _ColSelection
            ' FillTypes runs only after all columns have been added, and the "Zusatzmodule" type
            ' is then selected.
            .FillTypes()
            .SelectedType = "Zusatzmodule"
        End With

        ' The cursor is reset before ShowDialog so that the modal dialog does not open under a
        ' wait cursor. The dialog result is not read here.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Windows.Forms.Application.DoEvents()

        _ColSelection.ShowDialog()

    End Sub

#Region "Toolbar"
    ''' <summary>
    ''' Starts a new recording. An existing _Aufnahme is reused, and a new clsAufnahme is created
    ''' only when none exists yet.
    ''' </summary>
    Public Sub AddAufnahme()
        ' Nothing happens, not even a cursor change, when CanAddAufnahme is False.
        If Not Me.CanAddAufnahme Then
            Exit Sub
        End If

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        Windows.Forms.Application.DoEvents()


        If Not _Aufnahme Is Nothing Then
            ' Only the Gewoelle type has extra handling. For every other type, the existing
            ' _Aufnahme is kept unchanged before the refresh.
            Select Case Me.AddInType
                Case clsEnums.eAddInType.Gewoelle
                    ' The current Gewoelle data is stored first. When Store returns False, the
                    ' cursor is reset and the method returns without clearing the GUID or
                    ' refreshing.
                    If Zusatzmodule_Daten_Gewoelle.Store(True, "") = False Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        Return
                    End If
                    ' After a successful store, the GUID is blanked while the object's other
                    ' values stay in _Aufnahme.
                    _Aufnahme.GUID_Aufnahme = ""
            End Select
        Else
            _Aufnahme = New clsAufnahme(_App, "")
        End If

        ' RefreshData(True) runs before RefreshEnabled, so the button states are recalculated from
        ' the refreshed recording.
        RefreshData(True)
        RefreshEnabled()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        Windows.Forms.Application.DoEvents()

    End Sub
#End Region
End Class
