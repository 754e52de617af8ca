' Lets the user pick a location, a species group or a species through dialogs and turns each
' choice into a filter. Every Search method writes a readable label into a filter field's Value
' and a SQL condition into that field's Tag, both taken from the dialog's selection. Cancelling a
' dialog or making no usable selection returns early and leaves the field as it was. The one
' exception is SearchGruppe, which can clear its field. CloseCombos closes the popups of the
' listed combo fields.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls

Partial Class ctlListeFilter
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Only a confirmed dialog with exactly one selected location yields a GUID. In every other
    ''' case _ortGUID stays empty and fails the IsGUID check below.
    ''' </summary>
    Public Sub SearchOrt()
        Dim _ortGUID As String = ""
        Dim objOrt As clsOrt = Nothing

        With SearchOrte
            If .ShowDialog = DialogResult.OK Then
                If .Selected_GUIDs_Ort.Count = 1 Then
                    _ortGUID = .Selected_GUIDs_Ort.Item(0).ToString
                End If
            End If
        End With

        ' Leaves txtOrtszuordnung untouched when no valid GUID was chosen.
        If clsGlobalFunctions.IsGUID(_ortGUID.Trim) = False Then
            Return
        End If

        objOrt = New clsOrt(Application, _ortGUID, False)
        With txtOrtszuordnung
            .Value = objOrt.Ortsbezeichnung
            ' The Tag becomes a condition on tblDaten.GUID_Ort. FormatGUID receives the OLEDB
            ' connection to produce the GUID literal.
            .Tag = "tblDaten.GUID_Ort=" & clsGlobalFunctions.FormatGUID(objOrt.GUID_Ort, Application.Database.OLEDBConnection, ",", True)
        End With

    End Sub

    Public Sub SearchGruppe()
        Dim frmS As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
        Dim dtbl As DataTable = Nothing
        Dim indexCol As String = ""
        Dim _Title As String = "Suchen..."
        Dim _ID_Gruppe As String = ""
        Dim SearchText As String = ""
        Dim SearchFilter As String = ""

        ' Loads the Artengruppe combo dataset. Its value member becomes the list's index column.
        dtbl = Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Artengruppe, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
        indexCol = Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Artengruppe)
        _Title = "Nach einer Artengruppe filtern"

        ' No dataset means the dialog is never shown.
        If dtbl Is Nothing Then Return

        frmS = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Application.NetObjects.Functions.SetStyle_ListSearch(frmS, Application)
        With frmS
            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            .SelectionBackColor = Application.System.SelectionColor

            .Datatable = dtbl
            .IndexColumn = indexCol

            .Text = _Title
            .ShowIndexColumn = False
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Gruppe")
            .VisibleColumns.Add("Typ")
            .ExcludeSearchColumns.Clear()
            .ExcludeSearchColumns.Add("STDTableRow")
            .MultiSelect = False
            .ShowIcon = True
            .IsCheckBoxVisible = True
            .CheckBoxText = "Synonyme und untergeordnete Arten einschließen"
            ' The checkbox starts checked. Its final state is read after the dialog closes to
            ' decide whether subordinate species are included.
            .CheckBoxChecked = True

            If .ShowDialog(Me) <> DialogResult.OK Then Return

            _ID_Gruppe = .SelectedValue.ToString
            ' SearchFilter is emptied here, so the ID_Gruppe check below runs on every confirmed
            ' selection.
            SearchFilter = ""

            If SearchFilter.Trim = "" Then
                ' The chosen row carries both ID_Gruppe and ID_SpezielleGruppe. A positive
                ' ID_Gruppe makes it an ordinary group, filtered by tblArten.ID_Gruppe and
                ' labelled from MemoryData in German.
                _ID_Gruppe = frmS.SelectedValue("ID_Gruppe")

                If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_ID_Gruppe) Then
                    If CInt(_ID_Gruppe) > 0 Then
                        SearchText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Artengruppen, _ID_Gruppe, clsEnums.eSprache.German) & " (Artengruppe)"
                        SearchFilter = "tblArten.ID_Gruppe=" & _ID_Gruppe
                    End If
                End If
            End If

            If SearchFilter.Trim = "" Then
                ' The special-group column is consulted only when no ordinary group produced a
                ' filter. For example, a row with ID_Gruppe 0 and ID_SpezielleGruppe 5 is treated
                ' as special group 5.
                _ID_Gruppe = frmS.SelectedValue("ID_SpezielleGruppe")

                If Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(_ID_Gruppe) Then
                    If CInt(_ID_Gruppe) > 0 Then
                        If frmS.CheckBoxChecked Then
                            ' With the checkbox checked, every species whose SystemCode begins
                            ' with the SystemCode of a mapped species is included. For example, a
                            ' mapped code AB also matches AB and ABC.
                            SearchText = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & _ID_Gruppe, 0, Nothing, True), "") & " (spezielle Artengruppe, incl. untergeordnete Elemente)"

                            ' The prefix pattern is built by string concatenation, written || for
                            ' Oracle and PostgreSQL and + for every other DBMS.
                            Select Case Application.Database.DBMS
                                Case Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle, Global.NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                                    SearchFilter = "tblDaten.ID_Art IN (SELECT a.ID_Art FROM tblArten a JOIN (SELECT tblArten.SystemCode FROM tblArten WHERE tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & _ID_Gruppe & ")) basis ON a.SystemCode LIKE basis.SystemCode || '%')"
                                Case Else
                                    SearchFilter = "tblDaten.ID_Art IN (SELECT a.ID_Art FROM tblArten a JOIN (SELECT tblArten.SystemCode FROM tblArten WHERE tblArten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & _ID_Gruppe & ")) basis ON a.SystemCode LIKE basis.SystemCode + '%')"
                            End Select
                        Else
                            SearchText = clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & _ID_Gruppe, 0, Nothing, True), "") & " (spezielle Artengruppe)"
                            ' Without the checkbox, only the species mapped directly to the
                            ' special group are matched.
                            SearchFilter = "tblDaten.ID_Art IN (SELECT tblArtengruppenMapping.ID_Art FROM tblArtengruppenMapping WHERE tblArtengruppenMapping.ID_SpezielleGruppe=" & _ID_Gruppe & ")"
                        End If
                    End If
                End If
            End If

            ' If neither column held a positive number, both Value and Tag become empty strings,
            ' which clears this filter.
            With txtGruppe
                .Value = SearchText
                .Tag = SearchFilter
            End With
        End With
    End Sub

    Public Sub CloseCombos()
        txtBeobachter.ClosePopup(False)
        txtNachweisTyp.ClosePopup(False)
        txtEinheit.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtQualitaet.ClosePopup(False)
        txtZusatzmodul.ClosePopup(False)
        txtBestimmer.ClosePopup(False)
        txtBiotop.ClosePopup(False)
        txtHerausgabe.ClosePopup(False)
        txtVerwendung.ClosePopup(False)
        txtQuartier.ClosePopup(False)
        txtQuelle.ClosePopup(False)
        txtReproduktion.ClosePopup(False)
        txtSammlung.ClosePopup(False)
        txtToleranz.ClosePopup(False)
        txtVerhalten.ClosePopup(False)
        txtRegion.ClosePopup(False)
        txtGeschlecht.ClosePopup(False)
        txtFundtyp.ClosePopup(False)
        txtGeprueftVon.ClosePopup(False)
        txtFlagFilter.ClosePopup(False)
    End Sub

    Public Sub SearchArt()
        Dim frmSearch As frmSearchArt
        Dim txt As String = ""
        Dim filtr As String = ""

        ' The species search form is created once and cached in Application.Objects, and later
        ' calls reuse that instance. Its options are therefore reassigned on every call before
        ' RefreshForm.
        If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) = False Then
            frmSearch = New frmSearchArt(Application)
            Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, frmSearch)
        End If

        frmSearch = Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt)

        With frmSearch
            .UseFilterArtentyp = False
            .Include_DummyArt = True
            .CanSearchChilds = True
            .MultiSelect = False
            .Root_SystemCode = ""
            .Root_Gruppe = 0
            .Kategorie_Locked = False
            .RefreshForm()

            If .ShowDialog(Me) <> DialogResult.OK Then Return
        End With

        ' A confirmed dialog with Selected_ID_Art 0 is treated as no selection.
        If frmSearch.Selected_ID_Art = 0 Then Return

        ' With SearchChilds, a trailing % makes the LIKE match every SystemCode starting with the
        ' selected one. Otherwise the pattern has no appended wildcard. Single quotes in the code
        ' are doubled to keep the SQL literal intact, so O'X becomes 'O''X%'.
        If frmSearch.SearchChilds Then
            txt = Application.NetObjects.ArtData.ArtData(frmSearch.Selected_ID_Art).DisplayText & " (inkl. Unterelemente)"
            filtr = "tblArten.SystemCode LIKE '" & Replace(frmSearch.Selected_SystemCode, "'", "''") & "%'"
        Else
            txt = Application.NetObjects.ArtData.ArtData(frmSearch.Selected_ID_Art).DisplayText
            filtr = "tblArten.SystemCode LIKE '" & Replace(frmSearch.Selected_SystemCode, "'", "''") & "'"
        End If

        With txtArt
            .Value = txt
            .Tag = filtr
        End With

    End Sub

End Class
