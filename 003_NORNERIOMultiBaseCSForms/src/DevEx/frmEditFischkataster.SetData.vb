' Loads the data-row keys for one species in the current survey and refreshes the form's state
' from them. Both SetData overloads end at a species ID and search tblDaten under
' Aufnahme.GUID_Aufnahme with ID_AddIn 24. A row with ID_Einheit 9 goes into _GUID_Daten_Juvenil,
' and a row with any other unit goes into _GUID_Daten. RefreshForm can reload the combo datasets
' first, then clears a new observation and runs RefreshData, RefreshEnabled and
' RefreshPflichtfelder in that order. RefreshEnabled sets the caption, the lock button and the
' editability of the inputs from CanEditBeobachtung.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
Partial Public Class frmEditFischkataster
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Kopfknöpfe"

#End Region

    ''' <summary>
    ''' Clears all three keys before anything else, so an ID of 0 returns with no keys left over
    ''' from an earlier call.
    ''' </summary>
    Public Sub SetData(ID_Art As Integer)

        _GUID_Daten = ""
        _GUID_Daten_Juvenil = ""
        _GUID_Daten_Locked = ""

        _ID_Art = ID_Art
        If _ID_Art = 0 Then Exit Sub

        ' NZ turns a missing row into "", so _GUID_Daten stays empty when the survey has no row
        ' for the species. For ID_Art 5 the criteria read "ID_Art=5 AND ID_Einheit <> 9 AND
        ' GUID_Group=… AND ID_AddIn=24".
        _GUID_Daten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & Me.ID_Art & " AND ID_Einheit <> 9 AND GUID_Group=" & FormatGUID(Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & 24, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
        ' Uses the same criteria but with ID_Einheit=9, so the juvenile row of the species is kept
        ' apart from the other row.
        _GUID_Daten_Juvenil = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & Me.ID_Art & " AND ID_Einheit=9 AND GUID_Group=" & FormatGUID(Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & 24, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString

    End Sub

    ''' <summary>
    ''' Uses the passed GUID only to find the species. Both keys are then looked up again in the
    ''' current survey, so passing either row of a species gives the same pair of keys.
    ''' </summary>
    Public Sub SetData(GUID_Daten As String)

        _GUID_Daten = ""
        _GUID_Daten_Juvenil = ""
        _GUID_Daten_Locked = ""

        ' Returns before _ID_Art is assigned, so _ID_Art keeps its earlier value while all three
        ' keys are empty.
        If GUID_Empty(GUID_Daten) Then Exit Sub

        ' If no row matches, NZ gives 0 and CInt keeps it 0, and the next check then stops the
        ' method.
        _ID_Art = CInt(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Art", "tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), 0))

        If _ID_Art = 0 Then Exit Sub

        _GUID_Daten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & ID_Art & " AND ID_Einheit <> 9 AND GUID_Group=" & FormatGUID(Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & 24, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString
        _GUID_Daten_Juvenil = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Art=" & ID_Art & " AND ID_Einheit=9 AND GUID_Group=" & FormatGUID(Aufnahme.GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & 24, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False), "").ToString

    End Sub

    ''' <summary>
    ''' When ReloadCombos is set, the combo datasets and the cached tables of the three lookup
    ''' fields are reset before any data is loaded. ClearForm runs only for a new observation and
    ''' always before RefreshData.
    ''' </summary>
    Public Sub RefreshForm(Optional ReloadCombos As Boolean = False)
        If ReloadCombos Then
            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Unspezifiziert)
            txtQualitaet.ClearDataTable()
            txtVerhalten.ClearDataTable()
            txtReproduktion.ClearDataTable()
        End If
        If Beobachtung_IsNew Then ClearForm()
        RefreshData()
        RefreshEnabled()
        RefreshPflichtfelder()
    End Sub

    Private Sub RefreshEnabled()

        Dim CanEditBeob As Boolean = CanEditBeobachtung()

        If Beobachtung_IsNew Then
            ' The caption reads ArtData.Items(ID_Art), so ID_Art must have been set by SetData
            ' before the form is refreshed.
            Root.Text = "Neue Beobachtung erfassen (" & clsEnums.GetEnumDescription(clsEnums.eAddInType.Fischkataster) & "): " & Beschriftung.Wortgetreu(_App.NetObjects.ArtData.Items(ID_Art).DisplayText)
        Else
            Root.Text = "Beobachtung bearbeiten (" & clsEnums.GetEnumDescription(clsEnums.eAddInType.Fischkataster) & "): " & Beschriftung.Wortgetreu(_App.NetObjects.ArtData.Items(ID_Art).DisplayText)
        End If

        ' The lock button is updated only when a non-juvenile key exists. Otherwise it keeps
        ' whatever state it had before.
        If Not GUID_Empty(_GUID_Daten) Then
            If IsLocked() Then
                KopfknopfSetzen(_cmdLock, True, True)
                _cmdLock.ToolTip = "Änderungsschutz für diese Gruppe aktiv"
            Else
                KopfknopfSetzen(_cmdLock, True, False)
                _cmdLock.ToolTip = "Änderungsschutz für diese Gruppe nicht aktiv"
            End If
        End If

        ' The lookup fields also lose their button, so values can neither be typed nor picked
        ' without edit rights.
        txtVerhalten.IsReadOnly = Not CanEditBeob
        txtVerhalten.IsButtonEnabled = CanEditBeob

        txtQualitaet.IsReadOnly = Not CanEditBeob
        txtQualitaet.IsButtonEnabled = CanEditBeob

        txtReproduktion.IsReadOnly = Not CanEditBeob
        txtReproduktion.IsButtonEnabled = CanEditBeob

        txtMasseKgGesamt.IsReadOnly = Not CanEditBeob
        txtGrenzlaenge.IsReadOnly = Not CanEditBeob
        txtBemerkung.IsReadOnly = Not CanEditBeob

        txtAnzahlMaennlich.IsReadOnly = Not CanEditBeob
        txtAnzahlWeiblich.IsReadOnly = Not CanEditBeob
        ' Both totals are read-only whatever CanEditBeob says.
        txtAnzahlGesamt.IsReadOnly = True
        txtAnzahlGesamtAdultJuvenil.IsReadOnly = True

        ' Every count field follows the same edit flag as the other inputs.
        txtAnzahl_01.IsReadOnly = Not CanEditBeob
        txtAnzahl_02.IsReadOnly = Not CanEditBeob
        txtAnzahl_03.IsReadOnly = Not CanEditBeob
        txtAnzahl_04.IsReadOnly = Not CanEditBeob
        txtAnzahl_05.IsReadOnly = Not CanEditBeob
        txtAnzahl_06.IsReadOnly = Not CanEditBeob
        txtAnzahl_07.IsReadOnly = Not CanEditBeob
        txtAnzahl_08.IsReadOnly = Not CanEditBeob
        txtAnzahl_09.IsReadOnly = Not CanEditBeob
        txtAnzahl_10.IsReadOnly = Not CanEditBeob
        txtAnzahl_11.IsReadOnly = Not CanEditBeob
        txtAnzahl_12.IsReadOnly = Not CanEditBeob
        txtAnzahl_13.IsReadOnly = Not CanEditBeob
        txtAnzahl_14.IsReadOnly = Not CanEditBeob
        txtAnzahl_15.IsReadOnly = Not CanEditBeob
        txtAnzahl_16.IsReadOnly = Not CanEditBeob
        txtAnzahl_17.IsReadOnly = Not CanEditBeob
        txtAnzahl_18.IsReadOnly = Not CanEditBeob
        txtAnzahl_19.IsReadOnly = Not CanEditBeob
        txtAnzahl_20.IsReadOnly = Not CanEditBeob
        txtAnzahl_21.IsReadOnly = Not CanEditBeob
        txtAnzahl_22.IsReadOnly = Not CanEditBeob
        txtAnzahl_23.IsReadOnly = Not CanEditBeob
        txtAnzahl_24.IsReadOnly = Not CanEditBeob
        txtAnzahl_25.IsReadOnly = Not CanEditBeob
        txtAnzahl_26.IsReadOnly = Not CanEditBeob
        txtAnzahl_27.IsReadOnly = Not CanEditBeob
        txtAnzahl_28.IsReadOnly = Not CanEditBeob
        txtAnzahl_29.IsReadOnly = Not CanEditBeob
        txtAnzahl_30.IsReadOnly = Not CanEditBeob
        txtAnzahl_31.IsReadOnly = Not CanEditBeob
        txtAnzahl_32.IsReadOnly = Not CanEditBeob
        txtAnzahl_33.IsReadOnly = Not CanEditBeob
        txtAnzahl_34.IsReadOnly = Not CanEditBeob
        txtAnzahl_35.IsReadOnly = Not CanEditBeob
        txtAnzahl_36.IsReadOnly = Not CanEditBeob
        txtAnzahl_37.IsReadOnly = Not CanEditBeob
        txtAnzahl_38.IsReadOnly = Not CanEditBeob
        txtAnzahl_39.IsReadOnly = Not CanEditBeob
        txtAnzahl_40.IsReadOnly = Not CanEditBeob
        txtAnzahl_40_45.IsReadOnly = Not CanEditBeob
        txtAnzahl_45_50.IsReadOnly = Not CanEditBeob
        txtAnzahl_50_55.IsReadOnly = Not CanEditBeob
        txtAnzahl_55_60.IsReadOnly = Not CanEditBeob
        txtAnzahl_60_70.IsReadOnly = Not CanEditBeob
        txtAnzahl_70_80.IsReadOnly = Not CanEditBeob
        txtAnzahl_80_90.IsReadOnly = Not CanEditBeob
        txtAnzahl_90_100.IsReadOnly = Not CanEditBeob
        txtAnzahl_100.IsReadOnly = Not CanEditBeob

        ' Clearing the catch list is tied to the same edit right as the fields.
        If CanEditBeob Then
            _cmdFanglisteClear.Enabled = True
        Else
            _cmdFanglisteClear.Enabled = False
        End If

        ' Without edit rights the OK button is disabled, so the form cannot be confirmed.
        If CanEditBeob Then
            FormFooter.OKButtonEnabled = True
        Else
            FormFooter.OKButtonEnabled = False
        End If

    End Sub

End Class

End Namespace
