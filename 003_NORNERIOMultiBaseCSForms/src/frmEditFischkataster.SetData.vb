' Loads and displays one Fischkataster observation on this form. Either SetData overload resolves
' an ID_Art and two tblDaten row GUIDs within the current Aufnahme group: one for rows with
' ID_Einheit other than 9 and one for ID_Einheit 9. RefreshForm then reloads the form from that
' state, and RefreshEnabled sets the header, the lock button and whether each field can be edited.
' SetData must run before RefreshForm, because RefreshEnabled reads the GUID and ID_Art fields it
' sets.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class frmEditFischkataster
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Clears all three GUID fields first, so a zero ID_Art or a lookup that finds nothing leaves
    ''' them empty rather than holding the previous observation's values.
    ''' </summary>
    Public Sub SetData(ID_Art As Integer)
        _GUID_Daten = ""
        _GUID_Daten_Juvenil = ""
        _GUID_Daten_Locked = ""

        _ID_Art = ID_Art
        If _ID_Art = 0 Then Exit Sub

        ' Searches tblDaten for a row with this ID_Art, any ID_Einheit except 9, the current
        ' Aufnahme's group and the Fischkataster add-in ID. When there is no match, Nz turns the
        ' null into an empty string.
        _GUID_Daten = Nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & Me.ID_Art & " AND ID_Einheit <> 9 AND GUID_Group=" & FormatGUID(Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & CType(BaseClasses.clsEnums.eAddInType.Fischkataster, Integer), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
        ' Uses the same criteria as the previous lookup, except that it requires ID_Einheit = 9
        ' and keeps the result as the Juvenil GUID.
        _GUID_Daten_Juvenil = Nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & Me.ID_Art & " AND ID_Einheit=9 AND GUID_Group=" & FormatGUID(Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & CType(BaseClasses.clsEnums.eAddInType.Fischkataster, Integer), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
    End Sub

    Public Sub SetData(GUID_Daten As String)
        _GUID_Daten = ""
        _GUID_Daten_Juvenil = ""
        _GUID_Daten_Locked = ""

        ' On an empty GUID the method exits before touching _ID_Art, so _ID_Art keeps its previous
        ' value while all three GUIDs are cleared.
        If GUID_Empty(GUID_Daten) = True Then
            Exit Sub
        End If

        ' Reads the ID_Art of the given row. A missing row or a null value becomes 0 and ends the
        ' method.
        _ID_Art = CInt(Nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), 0))
        If _ID_Art = 0 Then Exit Sub

        ' The given GUID is used only to find ID_Art. _GUID_Daten is then looked up again inside
        ' the current Aufnahme group, so a GUID from another group can end up as a different row
        ' or as an empty value.
        _GUID_Daten = Nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & ID_Art & " AND ID_Einheit <> 9 AND GUID_Group=" & FormatGUID(Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & CType(BaseClasses.clsEnums.eAddInType.Fischkataster, Integer), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
        _GUID_Daten_Juvenil = Nz(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & ID_Art & " AND ID_Einheit=9 AND GUID_Group=" & FormatGUID(Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & CType(BaseClasses.clsEnums.eAddInType.Fischkataster, Integer), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
    End Sub


    ''' <summary>
    ''' The steps run in a fixed order: optional reload of lookup data, clearing for a new
    ''' observation, loading the data, then setting edit state and back colours.
    ''' </summary>
    Public Sub RefreshForm(Optional ReloadCombos As Boolean = False)
        If ReloadCombos = True Then
            ' Refreshes the shared combo datasets and clears the tables cached in the three lookup
            ' fields, so they do not keep stale entries.
            _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.auto)

            txtQualitaet.ClearDataTable()
            txtVerhalten.ClearDataTable()
            txtReproduktion.ClearDataTable()
        End If

        If Beobachtung_IsNew = True Then
            ClearForm()
        End If

        RefreshData()
        RefreshEnabled()
        RefreshBackColors()
    End Sub

    Private Sub RefreshEnabled()
        ' Reads the edit permission once and applies that single value to every control below.
        Dim canEdit As Boolean = CanEditBeobachtung

        'Header
        If Beobachtung_IsNew = True Then
            HeaderMain.Text = "Neue Beobachtung erfassen (" & BaseClasses.clsEnums.GetEnumDescription(BaseClasses.clsEnums.eAddInType.Fischkataster) & "): " & _App.NetObjects.ArtData.ArtData(ID_Art).DisplayText
        Else
            HeaderMain.Text = "Beobachtung bearbeiten (" & BaseClasses.clsEnums.GetEnumDescription(BaseClasses.clsEnums.eAddInType.Fischkataster) & "): " & _App.NetObjects.ArtData.ArtData(ID_Art).DisplayText
        End If

        ' The lock button is updated only when an adult-row GUID exists. Otherwise its Visible and
        ' Checked state stay as earlier code left them.
        If GUID_Empty(_GUID_Daten) = False Then
            If IsLocked Then
                cmdLock.Visible = True
                cmdLock.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
                cmdLock.ToolTipTitle = "Änderungsschutz für diese Gruppe aktiv"
            Else
                cmdLock.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
                cmdLock.ToolTipTitle = "Änderungsschutz für diese Gruppe nicht aktiv"
                cmdLock.Visible = True
            End If
        End If

        ' Comparison binds tighter than assignment, so this means IsReadOnly = (canEdit = False):
        ' read-only exactly when editing is not allowed.
        txtVerhalten.IsReadOnly = canEdit = False
        txtVerhalten.IsButtonEnabled = canEdit
        txtQualitaet.IsReadOnly = canEdit = False
        txtQualitaet.IsButtonEnabled = canEdit
        txtReproduktion.IsReadOnly = canEdit = False
        txtReproduktion.IsButtonEnabled = canEdit
        txtMasseKgGesamt.IsReadOnly = canEdit = False
        txtGrenzlaenge.IsReadOnly = canEdit = False
        txtBemerkung.IsReadOnly = canEdit = False

        txtAnzahlMaennlich.IsReadOnly = canEdit = False
        txtAnzahlWeiblich.IsReadOnly = canEdit = False
        ' The two total fields stay read-only even when editing is allowed.
        txtAnzahlGesamt.IsReadOnly = True
        txtAnzahlGesamtAdultJuvenil.IsReadOnly = True

        'Anzahl
        txtAnzahl_01.IsReadOnly = canEdit = False
        txtAnzahl_02.IsReadOnly = canEdit = False
        txtAnzahl_03.IsReadOnly = canEdit = False
        txtAnzahl_04.IsReadOnly = canEdit = False
        txtAnzahl_05.IsReadOnly = canEdit = False
        txtAnzahl_06.IsReadOnly = canEdit = False
        txtAnzahl_07.IsReadOnly = canEdit = False
        txtAnzahl_08.IsReadOnly = canEdit = False
        txtAnzahl_09.IsReadOnly = canEdit = False
        txtAnzahl_10.IsReadOnly = canEdit = False

        txtAnzahl_11.IsReadOnly = canEdit = False
        txtAnzahl_12.IsReadOnly = canEdit = False
        txtAnzahl_13.IsReadOnly = canEdit = False
        txtAnzahl_14.IsReadOnly = canEdit = False
        txtAnzahl_15.IsReadOnly = canEdit = False
        txtAnzahl_16.IsReadOnly = canEdit = False
        txtAnzahl_17.IsReadOnly = canEdit = False
        txtAnzahl_18.IsReadOnly = canEdit = False
        txtAnzahl_19.IsReadOnly = canEdit = False
        txtAnzahl_20.IsReadOnly = canEdit = False

        txtAnzahl_21.IsReadOnly = canEdit = False
        txtAnzahl_22.IsReadOnly = canEdit = False
        txtAnzahl_23.IsReadOnly = canEdit = False
        txtAnzahl_24.IsReadOnly = canEdit = False
        txtAnzahl_25.IsReadOnly = canEdit = False
        txtAnzahl_26.IsReadOnly = canEdit = False
        txtAnzahl_27.IsReadOnly = canEdit = False
        txtAnzahl_28.IsReadOnly = canEdit = False
        txtAnzahl_29.IsReadOnly = canEdit = False
        txtAnzahl_30.IsReadOnly = canEdit = False

        txtAnzahl_31.IsReadOnly = canEdit = False
        txtAnzahl_32.IsReadOnly = canEdit = False
        txtAnzahl_33.IsReadOnly = canEdit = False
        txtAnzahl_34.IsReadOnly = canEdit = False
        txtAnzahl_35.IsReadOnly = canEdit = False
        txtAnzahl_36.IsReadOnly = canEdit = False
        txtAnzahl_37.IsReadOnly = canEdit = False
        txtAnzahl_38.IsReadOnly = canEdit = False
        txtAnzahl_39.IsReadOnly = canEdit = False
        txtAnzahl_40.IsReadOnly = canEdit = False

        txtAnzahl_40_45.IsReadOnly = canEdit = False
        txtAnzahl_45_50.IsReadOnly = canEdit = False
        txtAnzahl_50_55.IsReadOnly = canEdit = False
        txtAnzahl_55_60.IsReadOnly = canEdit = False
        txtAnzahl_60_70.IsReadOnly = canEdit = False
        txtAnzahl_70_80.IsReadOnly = canEdit = False
        txtAnzahl_80_90.IsReadOnly = canEdit = False
        txtAnzahl_90_100.IsReadOnly = canEdit = False

        txtAnzahl_100.IsReadOnly = canEdit = False

        If canEdit = True Then
            ' Both the clear button and the OK button are disabled when editing is not allowed.
            cmdFanglisteClear.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
        Else
            cmdFanglisteClear.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
        End If

        'FormFooter
        If canEdit = True Then
            FormFooter.OKButtonEnabled = True
        Else
            FormFooter.OKButtonEnabled = False
        End If
    End Sub

End Class
