' Brings the monitoring control's header, field locks and buttons into line with the current
' record and the two edit permissions. It reads the observation and location permissions once. It
' then locks or unlocks the fields of the general-data panel that matches the add-in type: the
' otter panel for the otter type, the wolf panel for every other type. Toolbar, grid and file
' buttons follow the same two flags. The control's look reflects these properties only as of the
' last call, so the method has to run again after they change.
Imports ComponentFactory

Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl

    Private Sub RefreshButtons()
        ' The permissions are captured once. bEdit governs observation fields and most buttons.
        ' bEditOrt governs location-specific controls such as tolerance, the raster assistant and
        ' the coordinate code.
        Dim bEdit = CanEditBeobachtung
        Dim bEditOrt = CanEditOrtData

        ' Zero acts as the "no month/year found" marker for the wolf-year heading further down.
        Dim iMonat As Integer = 0
        Dim iJahr As Integer = 0

        ' Shape info and coordinates are locked on both panels whatever the permissions. This runs
        ' before the add-in branch, so the inactive panel is locked as well.
        Monitoring_Wolf_Allgemein.txtShapeInfo.IsReadOnly = True
        Monitoring_Wolf_Allgemein.txtKoordinaten.IsReadOnly = True

        Monitoring_Fischotter_Allgemein.txtShapeInfo.IsReadOnly = True
        Monitoring_Fischotter_Allgemein.txtKoordinaten.IsReadOnly = True

        ' There are three icon states: no location gives no image, a location that is not the base
        ' location gives the red flag, and the base location gives the green flag.
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then 'kein Ort
            HeaderAllgemein.ValuesPrimary.Image = Nothing
        Else
            If Not Flag_Basisort Then 'kein Basisort
                HeaderAllgemein.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Flagge_Rot_16x16)
            Else 'Basisort            
                HeaderAllgemein.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Flagge_Gruen_16x16)
            End If
        End If

        ' The jump-to-record button works only once a data identifier exists. Without one, the
        ' description reads "Neue Beobachtung" for a new observation and is blank otherwise.
        If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
            cmdGotoEinzeldatensatz.Enabled = Krypton.Toolkit.ButtonEnabled.True

            Me.HeaderAllgemein.ValuesPrimary.Description = "ID_Daten: " & Beobachtung.ID_Daten
        Else
            cmdGotoEinzeldatensatz.Enabled = Krypton.Toolkit.ButtonEnabled.False
            If Beobachtung_IsNew Then
                Me.HeaderAllgemein.ValuesPrimary.Description = "Neue Beobachtung"
            Else
                Me.HeaderAllgemein.ValuesPrimary.Description = ""
            End If
        End If

        ' Only the otter type has its own branch; any other value falls into the wolf branch. The
        ' wolf branch also sets the file number, evidence, territory fields and the two
        ' sub-controls.
        Select Case ID_AddIn
            Case BaseClasses.clsEnums.eAddInType.Fischotter_Monitoring
                HeaderAllgemein.ValuesPrimary.Heading = "Angaben zur Beobachtung"
                ' Each lookup field pairs read-only with the inverse button state, so editing and
                ' the picker button switch together. The month field has no button, so only its
                ' read-only state is set.
                Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtArtDerBeobachtung.IsButtonEnabled = bEdit

                Monitoring_Fischotter_Allgemein.txtDatum.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtDatum.IsButtonEnabled = bEdit
                Monitoring_Fischotter_Allgemein.txtMonat.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtBeobachter.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtBeobachter.IsButtonEnabled = bEdit
                Monitoring_Fischotter_Allgemein.txtBestimmer.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtBestimmer.IsButtonEnabled = bEdit
                Monitoring_Fischotter_Allgemein.txtQuelle.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtQuelle.IsButtonEnabled = bEdit
                Monitoring_Fischotter_Allgemein.txtSammlung.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtSammlung.IsButtonEnabled = bEdit
                Monitoring_Fischotter_Allgemein.txtHerkunft.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtHerkunft.IsButtonEnabled = bEdit
                Monitoring_Fischotter_Allgemein.txtQualitaet.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtQualitaet.IsButtonEnabled = bEdit
                Monitoring_Fischotter_Allgemein.txtHerausgabe.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtHerausgabe.IsButtonEnabled = bEdit
                Monitoring_Fischotter_Allgemein.txtVerwendung.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtVerwendung.IsButtonEnabled = bEdit
                Monitoring_Fischotter_Allgemein.txtWeitereBeobachter.IsReadOnly = Not bEdit
                Monitoring_Fischotter_Allgemein.txtWeitereBeobachter.IsButtonEnabled = bEdit

                ' Tolerance follows the location permission, not the observation permission.
                Monitoring_Fischotter_Allgemein.txtToleranz.IsReadOnly = Not bEditOrt
                Monitoring_Fischotter_Allgemein.txtToleranz.IsButtonEnabled = bEditOrt

                ' The picker button follows bEdit alone. The text itself can stay read-only while
                ' the button is active. With both permissions true and a location that is not the
                ' base location, IsReadOnly ends up True. These lines read the properties again
                ' rather than the cached locals.
                Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.IsButtonEnabled = bEdit
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                    Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.IsReadOnly = Not CanEditOrtData Or Not CanEditBeobachtung
                Else
                    Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.IsReadOnly = Not CanEditOrtData Or Not CanEditBeobachtung Or Not Flag_Basisort
                End If


            Case Else
                ' A value that parses as a date supplies its month and year directly. Otherwise
                ' the text is handed to GetMonatJahrFromText. If that fails, both values are reset
                ' to zero.
                If IsDate(Monitoring_Wolf_Allgemein.txtDatum.Value) Then
                    iMonat = CDate(Monitoring_Wolf_Allgemein.txtDatum.Value).Month
                    iJahr = CDate(Monitoring_Wolf_Allgemein.txtDatum.Value).Year
                Else
                    If Not BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(Monitoring_Wolf_Allgemein.txtDatum.Value.ToString(), iMonat, iJahr) Then
                        iMonat = 0
                        iJahr = 0
                    End If
                End If

                ' The wolf-year suffix appears only when both month and year are positive.
                ' Otherwise the plain heading is used, the same one the otter branch shows.
                If iMonat > 0 And iJahr > 0 Then
                    HeaderAllgemein.ValuesPrimary.Heading = "Angaben zur Beobachtung - Wolfsjahr " & _App.NetObjects.Functions.GetWolfsjahr(iMonat, iJahr)
                Else
                    HeaderAllgemein.ValuesPrimary.Heading = "Angaben zur Beobachtung"
                End If
                Monitoring_Wolf_Allgemein.txtDatum.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtDatum.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtMonat.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtBeobachter.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtBeobachter.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtBestimmer.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtBestimmer.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtQuelle.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtQuelle.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtSammlung.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtSammlung.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtHerkunft.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtHerkunft.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtQualitaet.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtQualitaet.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtHerausgabe.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtHerausgabe.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtVerwendung.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtVerwendung.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtWeitereBeobachter.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtWeitereBeobachter.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtAktenzeichen.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtAktenzeichen.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtNachweissicherheit.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtNachweissicherheit.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.IsButtonEnabled = bEdit
                Monitoring_Wolf_Allgemein.txtTerritorium.IsReadOnly = Not bEdit
                Monitoring_Wolf_Allgemein.txtTerritorium.IsButtonEnabled = bEdit

                ' Same pattern as the otter branch: tolerance follows the location permission, and
                ' the location name needs both permissions, plus the base-location flag when a
                ' location is set.
                Monitoring_Wolf_Allgemein.txtToleranz.IsReadOnly = Not bEditOrt
                Monitoring_Wolf_Allgemein.txtToleranz.IsButtonEnabled = bEditOrt

                Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.IsButtonEnabled = bEdit
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                    Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.IsReadOnly = Not CanEditOrtData Or Not CanEditBeobachtung
                Else
                    Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.IsReadOnly = Not CanEditOrtData Or Not CanEditBeobachtung Or Not Flag_Basisort
                End If

                ' The genetics and count sub-controls take the observation permission through
                ' their CanEdit properties.
                Monitoring_Wolf_Genetik.CanEdit = bEdit
                Monitoring_Wolf_Anzahl.CanEdit = bEdit

        End Select

        'Tablebuttons
        If bEditOrt Then
            ' The raster assistant and coordinate code buttons follow the location permission.
            ' Search, save and reload follow the observation permission.
            cmdRasterAssi.Enabled = Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdRasterAssi.Enabled = Krypton.Toolkit.ButtonEnabled.False
        End If

        If bEditOrt Then
            cmdCoordsCode.Enabled = Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdCoordsCode.Enabled = Krypton.Toolkit.ButtonEnabled.False
        End If

        If bEdit Then
            cmdSearchOrt.Enabled = Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdSearchOrt.Enabled = Krypton.Toolkit.ButtonEnabled.False
        End If

        If bEdit Then
            cmdSaveData.Enabled = Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdSaveData.Enabled = Krypton.Toolkit.ButtonEnabled.False
        End If

        If bEdit Then
            cmdReload.Enabled = Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdReload.Enabled = Krypton.Toolkit.ButtonEnabled.False
        End If


        ' CanShowMap is converted with CBool before it decides whether the map button is enabled.
        If CBool(CanShowMap) Then
            cmdShowInMap.Enabled = krypton.Toolkit.ButtonEnabled.True
        Else
            cmdShowInMap.Enabled = krypton.Toolkit.ButtonEnabled.False
        End If

        ' The parameter-info toggle and the details panel visibility are kept in step, both driven
        ' by IsShowParameterInfos.
        If IsShowParameterInfos Then
            cmdParameterInfos.Checked = krypton.toolkit.ButtonCheckState.Checked
            panDetails.Visible = True
        Else
            cmdParameterInfos.Checked = krypton.toolkit.ButtonCheckState.Unchecked
            panDetails.Visible = False
        End If

        ' Grid cells become editable only with the observation permission.
        DataGridMonitoring.ReadOnly = Not bEdit

        ' The three file buttons are shown only in the pictures-and-documents detail mode. Their
        ' enabled state is set separately below, so a hidden button can still be enabled.
        cmdFiles_Add.Visible = DetailModusInt = eDetailModus.BilderUndDokumente
        cmdFiles_Select.Visible = DetailModusInt = eDetailModus.BilderUndDokumente
        cmdFiles_ZipFiles.Visible = DetailModusInt = eDetailModus.BilderUndDokumente

        ' Both file buttons and the viewer start disabled and are switched on only under bEdit.
        ' The viewer also needs an observation that is not new. With bEdit true on a new
        ' observation, files can be added or selected, but FileViewer.CanEdit stays False.
        cmdFiles_Select.Enabled = Krypton.Toolkit.ButtonEnabled.False
        cmdFiles_Add.Enabled = Krypton.Toolkit.ButtonEnabled.False

        FileViewer.CanEdit = False
        If bEdit Then
            cmdFiles_Select.Enabled = Krypton.Toolkit.ButtonEnabled.True
            cmdFiles_Add.Enabled = Krypton.Toolkit.ButtonEnabled.True
            If Not Beobachtung_IsNew Then
                FileViewer.CanEdit = True
            End If
        End If

    End Sub

End Class
