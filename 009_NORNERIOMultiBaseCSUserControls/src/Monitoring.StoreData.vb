' Builds the Monitoring control's save and edit-permission logic. Store drives a save by
' committing pending grid edits, validating through CanStore, copying the form fields into
' _Beobachtung via WriteDataToBeobachtung, and persisting the observation. It then saves both data
' tables, the wolf genetics and count sub-controls, and the queued soft deletes, all keyed by the
' observation's GUID_Daten. Cancel instead discards a new record or reloads the current one. The
' remaining handlers place the two header context menus, mark the active entry in each, and decide
' which grid cells can enter edit mode.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports System.Runtime.InteropServices
Imports NORNERIO.Standard.Attributes
Imports System.Drawing
Imports System.Drawing.Imaging
Imports DotSpatial.Data
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders
Imports System.Windows.Forms
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NetTopologySuite
Imports DotSpatial.Symbology

Partial Public Class Monitoring
  Inherits UserControl

#Region "Daten speichern"

  ''' <summary>
  ''' Copies the general-data panel into _Beobachtung and returns False only when no observation
  ''' object exists. The Fischotter add-in reads Monitoring_Fischotter_Allgemein. Every other add-in
  ''' reads Monitoring_Wolf_Allgemein and also fills the default proof type, the file reference, the
  ''' proof-certainty values and the territory detail.
  ''' </summary>
  Private Function WriteDataToBeobachtung() As Boolean

    If _Beobachtung Is Nothing Then Return False
    Select Case ID_AddIn
      Case eAddInType.Fischotter_Monitoring
        With _Beobachtung
          ' A parseable date whose text equals the control's empty date value is handled as no
          ' date. The Datum field is then cleared, and a non-blank month text fills Monat/Jahr
          ' instead.
          If IsDate(Monitoring_Fischotter_Allgemein.txtDatum.Value) Then
            If Monitoring_Fischotter_Allgemein.txtDatum.Value.ToString = "01.01.0001 00:00:00" Then
              'Kein gültiges Datum eingegeben
              .Datum = New Date?
              If Not Monitoring_Fischotter_Allgemein.txtMonat.Value.Trim = "" Then
                .SetMonatJahrFromText(Monitoring_Fischotter_Allgemein.txtMonat.Value)
              End If
            Else
              ' Only a real date reaches this branch. Monat and Jahr are left untouched here.
              .Datum = CDate(Monitoring_Fischotter_Allgemein.txtDatum.Value)
            End If
          Else
            ' With no parseable date, a month text sets Monat/Jahr. A blank one clears both, so a
            ' record can end up with no time reference at all.
            .Datum = New Date?
            If Not Monitoring_Fischotter_Allgemein.txtMonat.Value.Trim = "" Then
              .SetMonatJahrFromText(Monitoring_Fischotter_Allgemein.txtMonat.Value)
            Else
              .Monat = New Integer?
              .Jahr = New Integer?
            End If
          End If
          .GUID_Beobachter = Monitoring_Fischotter_Allgemein.txtBeobachter.Value
          .GUID_Bestimmer = Monitoring_Fischotter_Allgemein.txtBestimmer.Value
          .Zusatz.WeitereBeobachter = Monitoring_Fischotter_Allgemein.txtWeitereBeobachter.Value
          .Quelle = Monitoring_Fischotter_Allgemein.txtQuelle.Value
          .GUID_Sammlung = Monitoring_Fischotter_Allgemein.txtSammlung.Value
          .GUID_Herkunft = Monitoring_Fischotter_Allgemein.txtHerkunft.Value
          ' Each numeric ID is written only when the field holds a number. A blank or non-numeric
          ' entry therefore keeps the observation's previous value instead of clearing it.
          If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Fischotter_Allgemein.txtQualitaet.Value) Then .ID_Qualitaet = Monitoring_Fischotter_Allgemein.txtQualitaet.Value
          If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Fischotter_Allgemein.txtHerausgabe.Value) Then .ID_Herausgabegenauigkeit = Monitoring_Fischotter_Allgemein.txtHerausgabe.Value
          If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Fischotter_Allgemein.txtVerwendung.Value) Then .ID_Verwendung = Monitoring_Fischotter_Allgemein.txtVerwendung.Value

          ' A chosen place is linked together with its base-place flag. With no place, the link is
          ' cleared by passing an empty GUID and False.
          If GUID_Empty(GUID_Ort) = False Then
            .Set_GUID_Ort(GUID_Ort, Flag_Basisort)
          Else
            .Set_GUID_Ort("", False)
          End If

          ' The place name, tolerance and find point belong to the observation only when it has no
          ' linked place or the place is a base place. Otherwise these values come from the place
          ' itself and are not overwritten.
          If GUID_Empty(GUID_Ort) Or Flag_Basisort Then
            .Ortsbezeichnung = Monitoring_Fischotter_Allgemein.txtOrtsbezeichnung.Value
            If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Fischotter_Allgemein.txtToleranz.Value) Then
              ' The find point is reset only when it moved. Example: a stored point (13.40, 52.50)
              ' against _Fundpunkt (13.40, 52.51) differs in Y, so SetNewFundpunkt runs with WGS84
              ' code 4326 and the tolerance. When both coordinates match, only ID_Toleranz is
              ' assigned.
              If .xWGS84 <> _Fundpunkt.X Or .yWGS84 <> _Fundpunkt.Y Then
                .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, 4326, CInt(Monitoring_Fischotter_Allgemein.txtToleranz.Value))
              End If
              .ID_Toleranz = Monitoring_Fischotter_Allgemein.txtToleranz.Value
            Else
              If .xWGS84 <> _Fundpunkt.X Or .yWGS84 <> _Fundpunkt.Y Then
                ' With a non-numeric tolerance, a moved point is still set, but through the
                ' overload without a tolerance, and ID_Toleranz is left as it was.
                .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, Nothing)
              End If
            End If
          End If
        End With
      Case Else
        With _Beobachtung

          '20200324: Hier fehlte häufig der Nachweistyp
          If .ID_Nachweistyp = 0 Then
            ' A missing proof type (0) gets a fixed default chosen by ID_AddIn_Daten rather than
            ' ID_AddIn. Add-in types not listed here keep 0.
            Select Case ID_AddIn_Daten
              Case eAddInType.Schiffshalter
                .ID_Nachweistyp = 94
              Case eAddInType.Quappen
                .ID_Nachweistyp = 241
              Case eAddInType.Luchs
                .ID_Nachweistyp = 59
              Case eAddInType.Biber
                .ID_Nachweistyp = 75
              Case eAddInType.Molch
                .ID_Nachweistyp = 243
              Case eAddInType.Tagfalter '2023
                .ID_Nachweistyp = 88
              Case eAddInType.Fledermaus
                .ID_Nachweistyp = 43
              Case eAddInType.Haselmaus
                .ID_Nachweistyp = 18
              Case eAddInType.DBU_VSP
                .ID_Nachweistyp = 72
              Case eAddInType.Fische '28.09.2023
                .ID_Nachweistyp = 16
              Case eAddInType.Insekten
                .ID_Nachweistyp = 242
            End Select
          End If

          ' The same date, month and year rules as the Fischotter branch, applied to the wolf
          ' panel's fields.
          If IsDate(Monitoring_Wolf_Allgemein.txtDatum.Value) Then
            If Monitoring_Wolf_Allgemein.txtDatum.Value.ToString = "01.01.0001 00:00:00" Then
              'Kein gültiges Datum eingegeben
              .Datum = New Date?
              If Not Monitoring_Wolf_Allgemein.txtMonat.Value.Trim = "" Then
                .SetMonatJahrFromText(Monitoring_Wolf_Allgemein.txtMonat.Value)
              End If
            Else
              .Datum = CDate(Monitoring_Wolf_Allgemein.txtDatum.Value)
            End If
          Else
            .Datum = New Date?
            If Not Monitoring_Wolf_Allgemein.txtMonat.Value.Trim = "" Then
              .SetMonatJahrFromText(Monitoring_Wolf_Allgemein.txtMonat.Value)
            Else
              .Monat = New Integer?
              .Jahr = New Integer?
            End If
          End If
          .GUID_Beobachter = Monitoring_Wolf_Allgemein.txtBeobachter.Value
          .GUID_Bestimmer = Monitoring_Wolf_Allgemein.txtBestimmer.Value
          .Zusatz.WeitereBeobachter = Monitoring_Wolf_Allgemein.txtWeitereBeobachter.Value
          .Zusatz.Aktenzeichen = Monitoring_Wolf_Allgemein.txtAktenzeichen.Value '20240527
          .Quelle = Monitoring_Wolf_Allgemein.txtQuelle.Value
          .GUID_Sammlung = Monitoring_Wolf_Allgemein.txtSammlung.Value
          .GUID_Herkunft = Monitoring_Wolf_Allgemein.txtHerkunft.Value
          If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Wolf_Allgemein.txtQualitaet.Value) Then .ID_Qualitaet = Monitoring_Wolf_Allgemein.txtQualitaet.Value
          If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Wolf_Allgemein.txtHerausgabe.Value) Then .ID_Herausgabegenauigkeit = Monitoring_Wolf_Allgemein.txtHerausgabe.Value
          If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Wolf_Allgemein.txtVerwendung.Value) Then .ID_Verwendung = Monitoring_Wolf_Allgemein.txtVerwendung.Value
          If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.Value) Then .Zusatz.ID_Nachweissicherheit_Erstbewertung = Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.Value
          If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Wolf_Allgemein.txtNachweissicherheit.Value) Then .ID_Nachweissicherheit = Monitoring_Wolf_Allgemein.txtNachweissicherheit.Value '20220928

          ' The place linking and find-point handling match the Fischotter branch.
          If GUID_Empty(GUID_Ort) = False Then
            .Set_GUID_Ort(GUID_Ort, Flag_Basisort)
          Else
            .Set_GUID_Ort("", False)
          End If

          If GUID_Empty(GUID_Ort) Or Flag_Basisort Then
            .Ortsbezeichnung = Monitoring_Wolf_Allgemein.txtOrtsbezeichnung.Value
            If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Wolf_Allgemein.txtToleranz.Value) Then
              If .xWGS84 <> _Fundpunkt.X Or .yWGS84 <> _Fundpunkt.Y Then
                .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, 4326, CInt(Monitoring_Wolf_Allgemein.txtToleranz.Value))
              End If
              .ID_Toleranz = Monitoring_Wolf_Allgemein.txtToleranz.Value
            Else
              If .xWGS84 <> _Fundpunkt.X Or .yWGS84 <> _Fundpunkt.Y Then
                .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, Nothing)
              End If
            End If
          End If

          'Details
          If BaseClasses.clsGlobalFunctions.IsNumber(Monitoring_Wolf_Allgemein.txtTerritorium.Value) Then
            ' The territory is stored as detail 111 only when it is numeric and greater than zero.
            ' A value of 0 or a blank field adds nothing.
            If CInt(Monitoring_Wolf_Allgemein.txtTerritorium.Value) > 0 Then
              '20190328
              .Details.Add(111, Monitoring_Wolf_Allgemein.txtTerritorium.Value)
            End If
          End If

        End With
    End Select

    Return True

  End Function

  ''' <summary>
  ''' Discards unsaved input. For a new observation, the data GUID and the new flag are reset and
  ''' the previously shown record (GUID_Daten_Last) is reloaded, and the result of LoadData is
  ''' returned. For an existing record, the data is refreshed from its source and True is returned.
  ''' </summary>
  Public Function Cancel() As Boolean

    If Beobachtung_IsNew Then
      _GUID_Daten = ""
      _Beobachtung_New = False
      Return LoadData(GUID_Daten_Last, False)
    Else
      RefreshData(False)
      Return True
    End If

  End Function

  ''' <summary>
  ''' Saves the observation and everything attached to it. On a validation or save failure it
  ''' returns False and reports the reason through ErrorMessage. Unexpected exceptions are wrapped
  ''' in a new exception rather than returned as False. ReloadData refreshes the grid after a
  ''' successful save.
  ''' </summary>
  Public Function Store(Optional ByVal ReloadData As Boolean = False, Optional ByRef ErrorMessage As String = "") As Boolean

    Dim tmpIsOK As Boolean = True
    Dim tmpFehler As New List(Of String)

    'Daten aus DatagridView in Datensätze schreiben
    Try

      ' An active cell editor still holds its value outside the row. EndEdit commits it, and the
      ' CellEndEdit handler is called directly so the value is also transferred into the data
      ' table before anything is checked or stored.
      If DataGridMonitoring.CurrentCell IsNot Nothing Then
        If DataGridMonitoring.CurrentCell.IsInEditMode Then
          DataGridMonitoring.EndEdit()
          DataGridMonitoring_CellEndEdit(DataGridMonitoring, New DataGridViewCellEventArgs(DataGridMonitoring.CurrentCell.ColumnIndex, DataGridMonitoring.CurrentCell.RowIndex))
        End If
      End If

      If DataGridMonitoringExtended.CurrentCell IsNot Nothing Then
        If DataGridMonitoringExtended.CurrentCell.IsInEditMode Then
          DataGridMonitoringExtended.EndEdit()
          DataGridMonitoringExtended_CellEndEdit(DataGridMonitoringExtended, New DataGridViewCellEventArgs(DataGridMonitoringExtended.CurrentCell.ColumnIndex, DataGridMonitoringExtended.CurrentCell.RowIndex))
        End If
      End If

      ' No record is loaded and none is being created, so there is nothing to save and the call
      ' counts as successful.
      If GUID_Empty(GUID_Daten) And Not Beobachtung_IsNew Then Return True

      'Schauen, ob alles für Store vorhanden ist...
      If Beobachtung_IsNew Then
        ' A new observation needs a monitoring type. With Unbekannt, saving stops before any
        ' validation or write takes place.
        Select Case ID_AddIn_Daten
          Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Unbekannt
            ErrorMessage = "Es wurde kein Monitoring-Typ angegeben."
            Return False
          Case Else

        End Select
      End If

      'Zuerst Prüfung direkt auf die Objekte
      'Beobachtung sowie Daten-Grid prüfen
      'Wenn CanStore false ist, Fehlermeldung ausgeben...
      If Not CanStore(tmpFehler) Then
        ' CanStore collects every problem in tmpFehler, and all of them are joined into a single
        ' message.
        ErrorMessage = BaseClasses.clsGlobalFunctions.StringListToString(tmpFehler)
        Return False
      End If

      'Werte aus Bedieneinstellungen in das Beobachtungs-Objekt schreiben
      If Not WriteDataToBeobachtung() Then
        ' WriteDataToBeobachtung fails only when _Beobachtung is Nothing.
        ErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden."
        Return False
      End If

      ' The block is entered when any change flag is set, but the observation itself is stored
      ' only for the first three. A change limited to auto data is validated here and not stored.
      ' After a successful store, the source is registered as a reference and the possibly new
      ' GUID_Daten is taken over.
      If _Beobachtung.HasChanges Or
          _Beobachtung.HasChangesDetails Or
          _Beobachtung.HasChangesZusatz Or
          _Beobachtung.HasChangesAutoData Then
        With _Beobachtung
          If .CanStore = False Then
            ErrorMessage = BaseClasses.clsGlobalFunctions.StringListToString(.LastCanStoreErrors)
            Return False
          End If

          If .HasChanges Or .HasChangesDetails Or .HasChangesZusatz Then
            If .Store(True) = True Then
              'Hinzufügen der Quelle (=MD) in Tabelle  tblQuelle
              _App.NetObjects.ComboBoxDatasets.CheckReferenz(_Beobachtung.Quelle, clsComboBoxDatasets.eComboDatasetTyp.Quelle)
              _GUID_Daten = _Beobachtung.GUID_Daten
            Else
              ErrorMessage = BaseClasses.clsGlobalFunctions.StringListToString(.LastCanStoreErrors)
              Return False
            End If
          End If
        End With
      End If

      ' The data rows are stored only after the observation is saved, because they are keyed by
      ' its GUID_Daten. A missing or empty table is skipped without error.
      If _DataTable IsNot Nothing Then
        If _DataTable.Rows.Count > 0 Then
          If Not MonitoringDaten.StoreDataTable(_DataTable, _Beobachtung.GUID_Daten) Then
            ErrorMessage = "Die Daten konnten nicht gespeichert werden."
            Return False
          End If
        End If
      End If

      ' The extended table follows the same rule as the main data table.
      If _DataTableExtented IsNot Nothing Then
        If _DataTableExtented.Rows.Count > 0 Then
          If Not MonitoringDaten.StoreDataTable(_DataTableExtented, _Beobachtung.GUID_Daten) Then
            ErrorMessage = "Die Daten konnten nicht gespeichert werden."
            Return False
          End If
        End If
      End If

      If CanShowGenetikWolf Then
        ' The genetics and count sub-controls receive the current GUID or observation before their
        ' own Store runs. Their error text is written directly into ErrorMessage.
        Monitoring_Wolf_Genetik.GUID_Daten = Beobachtung.GUID_Daten
        If Monitoring_Wolf_Genetik.Store(ErrorMessage) = False Then
          Return False
        End If
      End If

      '20250120
      If CanShowAnzahlWolf Then
        ' The count panel is handed the whole observation, whereas the genetics panel only gets
        ' its GUID.
        Monitoring_Wolf_Anzahl.Beobachtung = Beobachtung
        If Monitoring_Wolf_Anzahl.Store(ErrorMessage) = False Then
          Return False
        End If
      End If

      'Zu löschende Datensätze aus Datenbank entfernen
      For Each tmpGUID_MonitoringDaten As String In _GUID_MonitoringDaten_Deleted
        'Soft-Löschen
        MonitoringDaten.DeleteItem(tmpGUID_MonitoringDaten)
      Next
      ' Rows removed in the grid are soft-deleted only at this point, so a Cancel before saving
      ' keeps them. Clearing the list stops a later save from deleting them again.
      _GUID_MonitoringDaten_Deleted.Clear()

      ' The file viewer is attached only once: when it has no parent yet and the observation now
      ' has a GUID, which is the case after a new record's first save.
      If GUID_Empty(FileViewer.GUID_Parent) And GUID_Empty(_Beobachtung.GUID_Daten) = False Then
        'Bilder und Dokumente aktualisieren
        FileViewer.SetGUIDParent(_Beobachtung.GUID_Daten, CanEditBeobachtung)
      End If

      If ReloadData Then RefreshDataGrid(True)

      ' The buttons are refreshed and BeobachtungChanged is raised only on success, so listeners
      ' never see a failed save.
      Call RefreshButtons()

      'Event ausführen, um die Daten in der Datenzusammenstellung zu aktualisieren
      RaiseEvent BeobachtungChanged()
      Return True

    Catch ex As Exception
      Throw New Exception("Die Daten konnten nicht erfolgreich gespeichert werden.", ex)
    Finally

    End Try

  End Function

  Private Sub cmdSaveData_Click(sender As Object, e As EventArgs) Handles cmdSaveData.Click

    Dim ErrorMessage As String = ""

    ' A failed save shows the collected message in a warning box. Exceptions thrown by Store are
    ' not caught here.
    If Store(True, ErrorMessage) = False Then
      MessageBox.Show(ErrorMessage, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If

  End Sub

#End Region

#Region "MenuItems"

  Private Sub cmdAddInType_Click(sender As Object, e As EventArgs) Handles cmdAddInType.Click
    ' The menu is anchored at the right edge of the Ortsdetails header, 27 pixels below its top.
    ' The point is converted from tlpTop client coordinates to screen coordinates, and the menu
    ' opens below-left of it.
    Dim p As Point = New Point(HeaderOrtsdetails.Left + HeaderOrtsdetails.Width - 2, HeaderOrtsdetails.Top + 27)
    p = tlpTop.PointToScreen(p)
    _ContextMenu_AddInType.Show(p, ToolStripDropDownDirection.BelowLeft)
  End Sub

  Private Sub cmdDetailModus_Click(sender As Object, e As EventArgs) Handles cmdDetailModus.Click
    ' Same anchor as the add-in menu, shifted left by the width of the cmdAddInType image.
    Dim p As Point = New Point(HeaderOrtsdetails.Left + HeaderOrtsdetails.Width - cmdAddInType.Image.Width - 2, HeaderOrtsdetails.Top + 27)
    p = tlpTop.PointToScreen(p)
    _ContextMenu_DetailModus.Show(p, ToolStripDropDownDirection.BelowLeft)
  End Sub

  Private Sub _ContextMenu_DetailModus_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_DetailModus.Opening
    ' Each entry is looked up by its eDetailModus name, and the entry matching DetailModusInt is
    ' checked. The genetics and count entries are shown only when their panels may be displayed.
    With CType(_ContextMenu_DetailModus.Items(eDetailModus.GMapViewer.ToString), ToolStripMenuItem)
      .Checked = (DetailModusInt = eDetailModus.GMapViewer)
      .Visible = True
    End With

    With CType(_ContextMenu_DetailModus.Items(eDetailModus.GeographicItems.ToString), ToolStripMenuItem)
      .Checked = (DetailModusInt = eDetailModus.GeographicItems)
      .Visible = True
    End With

    With CType(_ContextMenu_DetailModus.Items(eDetailModus.GenetikWolf.ToString), ToolStripMenuItem)
      .Checked = (DetailModusInt = eDetailModus.GenetikWolf)
      .Visible = CanShowGenetikWolf '20241217
    End With

    '20250120
    With CType(_ContextMenu_DetailModus.Items(eDetailModus.AnzahlWolf.ToString), ToolStripMenuItem)
      .Checked = (DetailModusInt = eDetailModus.AnzahlWolf)
      .Visible = CanShowAnzahlWolf '20241217
    End With

    With CType(_ContextMenu_DetailModus.Items(eDetailModus.BilderUndDokumente.ToString), ToolStripMenuItem)
      .Checked = (DetailModusInt = eDetailModus.BilderUndDokumente)
      .Visible = True '20241217
    End With
 End Sub

  Private Sub _ContextMenu_AddInType_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_AddInType.Opening

    ' Fischotter monitoring leaves the menu untouched. For all other add-ins, the entry named
    ' after the current ID_AddIn is checked and the others unchecked, and entries missing from the
    ' menu are skipped.
    Select Case ID_AddIn
      Case eAddInType.Fischotter_Monitoring
      Case Else
        Dim miDetailmodus As ToolStripMenuItem
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.Luchs.ToString)
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.Luchs)
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.Molch.ToString)
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.Molch)
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.Biber.ToString)
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.Biber)
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.Haselmaus.ToString)
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.Haselmaus)
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.DBU_VSP.ToString)
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.DBU_VSP)
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.Schiffshalter.ToString)
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.Schiffshalter)
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.Quappen.ToString)
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.Quappen)
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.Fische.ToString) '2023
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.Fische)
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.Fledermaus.ToString)
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.Fledermaus)
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.Tagfalter.ToString)
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.Tagfalter)
        miDetailmodus = _ContextMenu_AddInType.Items(eAddInType.Insekten.ToString)
        If miDetailmodus IsNot Nothing Then miDetailmodus.Checked = (ID_AddIn = eAddInType.Insekten)
    End Select
  End Sub

#End Region

#Region "Datentabelle und Bedien-Einstellungen"

  Private Sub DataGridMonitoring_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridMonitoring.CellBeginEdit

    Dim tmpColumnName = DataGridMonitoring.Columns(e.ColumnIndex).Name
    Dim tmpRowDaten As DataGridViewRow
    Dim key As String
    Dim tmp_Type As eMonitoringDataType

    'Nicht editieren, wenn keine Beobachterechte
    If CanEditBeobachtung = False Then
      ' Without edit rights on the observation, no cell of this grid can be edited.
      e.Cancel = True
      Exit Sub
    End If

    tmpRowDaten = DataGridMonitoring.Rows(e.RowIndex)

    ' An empty ID_Datentyp counts as 0 and matches none of the accepted types, so every
    ' type-dependent column stays locked.
    tmp_Type = CInt(NZ(tmpRowDaten.Cells("ID_Datentyp").Value, 0))

    key = tmpColumnName.Trim.ToLower
    Select Case key
      ' Eingabe_1 is editable for every data type. Eingabe_2 accepts Text, Zahl and
      ' Auswahlliste_Einfach_Bemerkung_Zahl rows. Eingabe_3 and Eingabe_4 accept only
      ' Auswahlliste_Einfach_Bemerkung_Zahl rows.
      Case "Eingabe_1".ToLower
      Case "Eingabe_2".ToLower
        If tmp_Type = eMonitoringDataType.Text Then
        ElseIf tmp_Type = eMonitoringDataType.Text Then
        ElseIf tmp_Type = eMonitoringDataType.Zahl Then
        ElseIf tmp_Type = eMonitoringDataType.Zahl Then
        ElseIf tmp_Type = eMonitoringDataType.Text Then
        ElseIf tmp_Type = eMonitoringDataType.Text Then
        ElseIf tmp_Type = eMonitoringDataType.Text Then
        ElseIf tmp_Type = eMonitoringDataType.Auswahlliste_Einfach_Bemerkung_Zahl Then
        Else
          e.Cancel = True
        End If
      Case "Eingabe_3".ToLower
        If tmp_Type = eMonitoringDataType.Auswahlliste_Einfach_Bemerkung_Zahl Then
        Else
          e.Cancel = True
        End If
      Case "Eingabe_4".ToLower
        If tmp_Type = eMonitoringDataType.Auswahlliste_Einfach_Bemerkung_Zahl Then
        Else
          e.Cancel = True
        End If
      Case Else
        'Bei neuen Spalten erstmal nicht editierbar...
        e.Cancel = True
        ' The column name is compared trimmed and lower-cased, so any other column, including ones
        ' added later, stays read-only.
        Exit Sub
    End Select

  End Sub

  ''' <summary>
  ''' Editing in the extended grid is permitted only for rows of type Extended_Wolf_GangArt, and
  ''' only in columns Eingabe_1 to Eingabe_5. Every other row type and column is cancelled, just
  ''' like missing edit rights.
  ''' </summary>
  Private Sub DataGridMonitoringExtended_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridMonitoringExtended.CellBeginEdit
    Dim tmpColumnName = DataGridMonitoringExtended.Columns(e.ColumnIndex).Name

    'Nicht editieren, wenn keine Beobachterechte
    If CanEditBeobachtung = False Then
      e.Cancel = True
      Exit Sub
    End If

    Dim tmpRow As DataGridViewRow = DataGridMonitoringExtended.Rows(e.RowIndex)
    Dim tmp_Type As eMonitoringDataType = CInt(NZ(tmpRow.Cells("ID_Datentyp").Value, 0))

    Select Case tmp_Type
      Case eMonitoringDataType.Extended_Wolf_GangArt
        Select Case tmpColumnName.Trim.ToLower
          Case "Eingabe_1".ToLower,
               "Eingabe_2".ToLower,
               "Eingabe_3".ToLower,
               "Eingabe_4".ToLower,
               "Eingabe_5".ToLower
          Case Else
            'Bei neuen Spalten erstmal nicht editierbar...
            e.Cancel = True
            Exit Sub
        End Select

      Case Else
        e.Cancel = True
        Exit Sub
    End Select

  End Sub

#End Region

 End Class
