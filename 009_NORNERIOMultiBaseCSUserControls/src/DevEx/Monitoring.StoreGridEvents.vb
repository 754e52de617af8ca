' Copies the monitoring form's header fields and grid rows back into the observation object and
' persists them, and drives editing in the monitoring grid. Store finishes grid editing, checks
' rights and storability, and calls WriteDataToBeobachtung to fill _Beobachtung from the Allgemein
' controls. It then saves the observation, the _DataTable rows, the wolf genetics and counts, and
' pending deletions, in that order. The grid event handlers decide per cell whether it may be
' edited and strip or append the unit around editing. ZelleBearbeitet mirrors each edited grid row
' into the matching _DataTable row, and Store later saves that table.
Imports DevExpress.XtraBars
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraEditors
Imports System.ComponentModel

Namespace DevEx
    Partial Public Class Monitoring
        Inherits ctlBase

#Region "Public-Methoden"

        ''' <summary>
        ''' Returns False only when no observation is loaded; otherwise it overwrites the
        ''' observation's fields from the form and returns True. It has no validation failure path
        ''' of its own, since invalid combo values are skipped, not rejected.
        ''' </summary>
        Private Function WriteDataToBeobachtung() As Boolean

            Dim TextZahl As String

            If _Beobachtung Is Nothing Then
                Return False
            Else

                With _Beobachtung

                    ' The detection type is set only when still 0, so an existing observation
                    ' keeps its type. An add-in type not listed in the Select leaves it at 0.
                    If .ID_Nachweistyp = 0 Then
                        Select Case ID_AddIn_Daten
                            Case clsEnums.eAddInType.AutoumatischerUhu
                                .ID_Nachweistyp = 94
                            Case clsEnums.eAddInType.BrutnachweisEulen
                                .ID_Nachweistyp = 241
                            Case clsEnums.eAddInType.CVO
                                .ID_Nachweistyp = 59
                            Case clsEnums.eAddInType.Growl
                                .ID_Nachweistyp = 75
                            Case clsEnums.eAddInType.MonitoringNesterGreifvoegel
                                .ID_Nachweistyp = 243
                            Case clsEnums.eAddInType.Waldfledermaus
                                .ID_Nachweistyp = 88
                            Case clsEnums.eAddInType.WasVogel
                                .ID_Nachweistyp = 43
                            Case clsEnums.eAddInType.Wiesenlimikole
                                .ID_Nachweistyp = 18
                            Case clsEnums.eAddInType.WinterlicheRastvoegel
                                .ID_Nachweistyp = 72
                            Case clsEnums.eAddInType.Kleinsaeuger
                                .ID_Nachweistyp = 16
                            Case clsEnums.eAddInType.BrutnachweisWasserzugvoegel
                                .ID_Nachweistyp = 242
                        End Select
                    End If

                    'Allgemeine Daten
                    If Allgemein.HatDatum Then
                        ' With a full date the month and year are left untouched. Without one, the
                        ' date is cleared and month and year come from the month text, or are
                        ' cleared when that text is blank.
                        .Datum = Allgemein.Datum
                    Else
                        .Datum = Nothing
                        If Not Allgemein.txtMonat.Value.Trim = "" Then
                            .SetMonatJahrFromText(Allgemein.txtMonat.Value)
                        Else
                            .Monat = Nothing
                            .Jahr = Nothing
                        End If
                    End If

                    ' Comboliste reads the value behind each combo box, and these GUID and text
                    ' fields are assigned unconditionally, blank included.
                    .GUID_Beobachter = Comboliste(Allgemein.txtBeobachter)
                    .GUID_Bestimmer = Comboliste(Allgemein.txtBestimmer)
                    .Zusatz.WeitereBeobachter = Allgemein.txtWeitereBeobachter.Value
                    .Zusatz.Aktenzeichen = Allgemein.txtAktenzeichen.Value

                    .Quelle = Comboliste(Allgemein.txtQuelle)
                    .GUID_Sammlung = Comboliste(Allgemein.txtSammlung)
                    .GUID_Herkunft = Comboliste(Allgemein.txtHerkunft)

                    ' Numeric IDs are assigned only when the combo value parses as a number. A
                    ' blank or non-numeric selection keeps the observation's previous ID rather
                    ' than clearing it.
                    TextZahl = Comboliste(Allgemein.txtQualitaet)
                    If IsNumber(TextZahl) Then .ID_Qualitaet = TextZahl

                    TextZahl = Comboliste(Allgemein.txtHerausgabe)
                    If IsNumber(TextZahl) Then .ID_Herausgabegenauigkeit = TextZahl

                    TextZahl = Comboliste(Allgemein.txtVerwendung)
                    If IsNumber(TextZahl) Then .ID_Verwendung = TextZahl

                    TextZahl = Comboliste(Allgemein.txtNachweissicherheit_Erstbewertung)
                    If IsNumber(TextZahl) Then .Zusatz.ID_Nachweissicherheit_Erstbewertung = TextZahl

                    TextZahl = Comboliste(Allgemein.txtNachweissicherheit)
                    If IsNumber(TextZahl) Then .ID_Nachweissicherheit = TextZahl

                    'Daten verortet?
                    If Not GUID_Empty(GUID_Ort) Then
                        'ja
                        .Set_GUID_Ort(GUID_Ort, Flag_Basisort)
                    Else
                        ' Without a place GUID, any previous place link is removed by passing an
                        ' empty GUID and False.
                        .Set_GUID_Ort("", False)
                    End If

                    'Ortsangaben anpassen
                    If GUID_Empty(GUID_Ort) Or Flag_Basisort = True Then

                        ' Free place name and find point are taken from the form only when the
                        ' data is not tied to a place, or the place is a base place. For an
                        ' ordinary linked place these fields are left as they are.
                        .Ortsbezeichnung = Allgemein.txtOrtsbezeichnung.Value

                        TextZahl = Comboliste(Allgemein.txtToleranz)
                        If IsNumber(TextZahl) Then
                            ' The find point is rebuilt only when its coordinates differ from
                            ' _Fundpunkt, so an unchanged point does not mark the observation as
                            ' changed.
                            If Not .xWGS84 = _Fundpunkt.X Or Not .yWGS84 = _Fundpunkt.Y Then
                                ' The tolerance is passed as the numeric combo value cast to the
                                ' tolerance enum.
                                .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, 4326, CType(TextZahl, clsEnums.eToleranz))
                            End If
                            ' The tolerance ID is written even when the point is unchanged, so
                            ' choosing only a new tolerance does not rebuild the point.
                            .ID_Toleranz = TextZahl
                        Else
                            ' With no numeric tolerance the point is rebuilt with Nothing as its
                            ' third argument, and ID_Toleranz keeps its old value.
                            If Not .xWGS84 = _Fundpunkt.X Or Not .yWGS84 = _Fundpunkt.Y Then
                                .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, Nothing)
                            End If
                        End If

                    End If
                    'Details
                    TextZahl = Comboliste(Allgemein.txtTerritorium)
                    ' A territory value is added as detail 111 only when it is a number greater
                    ' than 0. Blank, non-numeric and 0 add nothing.
                    If IsNumber(TextZahl) Then
                        If CInt(TextZahl) > 0 Then
                            .Details.Add(111, TextZahl) 'Territorium
                        End If
                    End If

                End With


                Return True

            End If

        End Function

        ''' <summary>
        ''' Discards pending grid edits before anything is reloaded, so the reload does not pick
        ''' them up.
        ''' </summary>
        Public Function Cancel() As Boolean

            DataGridMonitoring.BearbeitungAbbrechen()

            'Neues Monitoring -> lade leeres Monitoring
            If Beobachtung_IsNew Then

                ' For an unsaved new record the current GUID and the new flag are reset first. The
                ' last loaded dataset then reappears, and the result of that load is returned.
                _GUID_Daten = ""
                _Beobachtung_New = False
                Return LoadData(GUID_Daten_Last, False)

            Else 'Datenrefresh

                ' An existing record is re-read from its source, which drops unsaved form changes,
                ' and the method always reports success here.
                RefreshData(False)
                Return True

            End If

        End Function

        ''' <summary>
        ''' Saves everything on the control and returns True on success. On a validation failure it
        ''' returns False with the reason in ErrorMessage, and it wraps any exception in a new one.
        ''' Nothing is written before the checks at the top pass.
        ''' </summary>
        Public Function Store(Optional ReloadData As Boolean = False, Optional ByRef ErrorMessage As String = "") As Boolean

            Dim tmp As String
            Dim SpeicherErlaubt As New List(Of String)

            ' BearbeitungAbschliessen comes first so that a value still open in a grid editor
            ' reaches _DataTable through ZelleBearbeitet before saving.
            Try

                'Bearbeitung abschliessen
                DataGridMonitoring.BearbeitungAbschliessen()

                'Noch nichts geladen?
                If GUID_Empty(GUID_Daten) And Not Beobachtung_IsNew Then
                    ' Nothing loaded and nothing new counts as success, so callers can call Store
                    ' unconditionally.
                    Return True
                End If

                'Keine Bearbeitunsrechte auf dieses Monitoring?
                If Not Beobachtung_IsNew Then
                    If Not CanEditBeobachtung Then
                        ' Without edit rights on an existing record, Store reports success without
                        ' writing anything.
                        Return True
                    End If
                End If

                'Neues Bewertungsformular -> zuerst Typ prüfen
                If Beobachtung_IsNew Then
                    If ID_AddIn_Daten = 0 Then
                        ErrorMessage = "Es wurde kein Monitoring-Typ angegeben."
                        Return False
                    End If
                End If

                'Auf Speichermöglichkeit prüfen
                If Not CanStore(SpeicherErlaubt) Then
                    ' CanStore fills SpeicherErlaubt with reasons, which are joined with line
                    ' breaks into the error message.
                    ErrorMessage = StringListToString(SpeicherErlaubt, "", "", True, "", vbCrLf)
                    Return False
                End If

                'Daten aus dem Formular übernehmen
                If Not WriteDataToBeobachtung() Then
                    ErrorMessage = "Die eingegebenen Daten konnten nicht übernommen werden."
                    Return False
                End If

                'Beobachtung speichern
                With _Beobachtung

                    ' The observation is stored only when it has changes. Changes that are only in
                    ' the auto data pass this check but skip the Store call below, though CanStore
                    ' still has to succeed.
                    If (.HasChanges Or .HasChangesDetails Or .HasChangesZusatz Or .HasChangesAutoData) Then

                        If .CanStore Then

                            If .HasChanges Or .HasChangesDetails Or .HasChangesZusatz Then
                                If .Store(True) Then
                                    ' After a successful store, the source reference is checked
                                    ' against the combo datasets. _GUID_Daten is taken from the
                                    ' observation, so a new record gets its GUID here before the
                                    ' grid rows are saved under it.
                                    _App.NetObjects.ComboBoxDatasets.CheckReferenz(_Beobachtung.Quelle, clsComboBoxDatasets.eComboDatasetTyp.Monitoring)
                                    _GUID_Daten = _Beobachtung.GUID_Daten
                                Else
                                    ErrorMessage = StringListToString(.LastCanStoreErrors, "", "", True, "", vbCrLf)
                                    Return False
                                End If
                            End If

                        Else

                            ErrorMessage = StringListToString(.LastCanStoreErrors, "", "", True, "", vbCrLf)
                            Return False

                        End If

                    End If

                End With

                'Verbreitungsgebiet, Eingaben aus dem Grid speichern
                If _DataTable IsNot Nothing Then
                    If _DataTable.Rows.Count > 0 Then
                        ' The grid table is saved under the observation's GUID, which must already
                        ' exist at this point, so this step has to follow the observation store.
                        If Not MonitoringDaten.StoreDataTable(_DataTable, _Beobachtung.GUID_Daten) Then
                            ErrorMessage = "Die Daten konnten nicht gespeichert werden."
                            Return False
                        End If
                    End If
                End If

                'Wölfe - Genetik
                If CanShowGenetikWolf Then
                    ' Genetics and counts are saved only when their panels are shown. They receive
                    ' the observation's GUID or object, and any error message they set is passed
                    ' straight back.
                    Genetik.GUID_Daten = Beobachtung.GUID_Daten
                    If Not Genetik.Store(ErrorMessage) Then
                        Return False
                    End If
                End If

                'Wolfsrudel und Einzelwölfe - Anzahl
                If CanShowAnzahlWolf Then
                    Anzahl.Beobachtung = Beobachtung
                    If Not Anzahl.Store(ErrorMessage) Then
                        Return False
                    End If
                End If

                'Gelöschte Details löschen
                For Each tmp In _GUID_MonitoringDaten_Deleted
                    ' Rows removed in the grid are deleted only now, after everything else has
                    ' saved, and the list is then emptied so they are not deleted twice.
                    MonitoringDaten.DeleteItem(tmp)
                Next

                _GUID_MonitoringDaten_Deleted.Clear()

                'Umweltdaten im FileUploader eingebettet?
                If GUID_Empty(FileViewer.GUID_Parent) And Not GUID_Empty(_Beobachtung.GUID_Daten) Then
                    ' The file viewer is linked to the observation only once, when it has no
                    ' parent yet and the observation has a GUID. This covers a new record that
                    ' just received its GUID.
                    FileViewer.SetGUIDParent(_Beobachtung.GUID_Daten, CanEditBeobachtung)
                End If

                ' The grid is reloaded only on request; buttons are always refreshed, and
                ' listeners are always notified after a successful save.
                If ReloadData Then
                    RefreshDataGrid(True)
                End If

                RefreshButtons()

                RaiseEvent BeobachtungChanged()

                Return True

            Catch ex As Exception
                Throw New Exception("Die Daten konnten nicht erfolgreich gespeichert werden.", ex)
            End Try

        End Function

#End Region

#Region "Private Funktionen"

        ''' <summary>
        ''' Cell edit rule for the monitoring grid: nothing is editable without edit rights.
        ''' Eingabe_1 is editable for every data type, and Eingabe_2 only for the listed types.
        ''' Eingabe_3 and Eingabe_4 are editable only for geolocation with elevation, and any other
        ''' column never.
        ''' </summary>
        Private Function DarfBearbeitetWerden(ID_Datentyp As clsEnums.eMonitoringDataType, Spaltenname As String) As Boolean

            If Not CanEditBeobachtung Then Return False

            ' Column names are compared trimmed and lower-cased, so "Eingabe_1 " and "EINGABE_1"
            ' match too.
            Select Case Spaltenname.Trim.ToLower

                Case "eingabe_1"
                    Return True

                Case "eingabe_2"

                    Select Case ID_Datentyp

                        Case clsEnums.eMonitoringDataType.BooleanWahrFalsch,
                             clsEnums.eMonitoringDataType.Liste,
                             clsEnums.eMonitoringDataType.Von_Bis_Jahr,
                             clsEnums.eMonitoringDataType.Von_Bis_Text,
                             clsEnums.eMonitoringDataType.Eingabe_Zahl_mit_begrenzter_Moeglichkeit,
                             clsEnums.eMonitoringDataType.Text_mit_begrenzter_Moeglichkeit,
                             clsEnums.eMonitoringDataType.Entfernung,
                             clsEnums.eMonitoringDataType.GeolokationMitElevation
                            Return True

                        Case Else
                            Return False

                    End Select

                Case "eingabe_3",
                     "eingabe_4"
                    Return ID_Datentyp = clsEnums.eMonitoringDataType.GeolokationMitElevation

                Case Else
                    Return False

            End Select

        End Function

        ''' <summary>
        ''' Handles the button column "createnewitem". When a row has both CanAdd and CanDelete set
        ''' to 1, adding wins, because the CanAdd branch is tested first.
        ''' </summary>
        Private Sub DataGridMonitoring_SchaltflaecheGeklickt(Zeilennummer As Integer, Spaltenname As String) Handles DataGridMonitoring.SchaltflaecheGeklickt

            If Not CanEditBeobachtung Then Return
            If Spaltenname.Trim.ToLower <> "createnewitem" Then Return

            If Zeilennummer < 0 Then Return

            'Hinzufügen einer Zeile
            If CInt(NZ(DataGridMonitoring.Wert(Zeilennummer, "CanAdd"), 0)) = 1 Then
                ' The new row is added for the clicked row's parameter ID, and removal uses the
                ' row's Zeile number. A missing value becomes 0 through NZ.
                AddParameter_Standard(NZ(DataGridMonitoring.Wert(Zeilennummer, "ID_Parameter"), 0))

                'Löschen einer Zeile
            ElseIf CInt(NZ(DataGridMonitoring.Wert(Zeilennummer, "CanDelete"), 0)) = 1 Then
                RemoveParameter_Standard(NZ(DataGridMonitoring.Wert(Zeilennummer, "Zeile"), 0))
            End If

        End Sub

        Private Sub DataGridMonitoring_ZelleAnlaufbarGesucht(e As ZellEditorEventArgs) Handles DataGridMonitoring.ZelleAnlaufbarGesucht

            Dim ID_Datentyp As clsEnums.eMonitoringDataType

            ID_Datentyp = CType(NZ(e.Wert("ID_Datentyp"), 0), clsEnums.eMonitoringDataType)

            If e.Spaltenname.Trim.ToLower = "createnewitem" Then
                ' The button cell stays usable only when the row allows adding or deleting. For
                ' example, CanAdd 0 and CanDelete 1 leaves it editable.
                e.Schreibgeschuetzt = Not CInt(NZ(e.Wert("CanAdd"), 0)) = 1 AndAlso Not CInt(NZ(e.Wert("CanDelete"), 0)) = 1
                Return
            End If

            ' Every other cell follows DarfBearbeitetWerden, with a missing ID_Datentyp treated as
            ' 0.
            e.Schreibgeschuetzt = Not DarfBearbeitetWerden(ID_Datentyp, e.Spaltenname)

        End Sub

        ''' <summary>
        ''' Before an Eingabe_1 cell is edited, the unit is stripped so the editor shows only the
        ''' number. BearbeitungBeendet appends it again afterwards.
        ''' </summary>
        Private Sub DataGridMonitoring_BearbeitungBeginnt(e As ZellEditorEventArgs) Handles DataGridMonitoring.BearbeitungBeginnt

            Dim Einheit As String
            Dim Eingabe As String
            Dim Pos As Integer

            If Not e.Spaltenname.Trim.ToLower = "eingabe_1" Then Return

            With DataGridMonitoring
                'Nur bei ID_DatenTyp = 4 prüfen
                If Not CInt(NZ(.Wert(e.Zeilennummer, "ID_Datentyp"), 0)) = 4 Then Return

                'Einheit prüfen
                Einheit = NZ(.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim
                If Einheit = "" Then Return

                'Eingabe holen
                Eingabe = NZ(.Wert(e.Zeilennummer, "Eingabe_1"), "").ToString
                If Eingabe.Trim = "" Then Return

                ' The last occurrence is removed, matched case-insensitively. For example, "12 M"
                ' with unit "m" gives position 3, and "12 " trims to "12".
                Pos = Eingabe.LastIndexOf(Einheit, StringComparison.OrdinalIgnoreCase)
                If Pos < 0 Then Return

                'Einheit aus Eingabe entfernen
                .Wert(e.Zeilennummer, "Eingabe_1") = Eingabe.Remove(Pos, Einheit.Length).Trim

            End With

        End Sub

        ''' <summary>
        ''' After editing, the unit is appended again unless the trimmed input already ends with it.
        ''' For example, "12" with unit "m" becomes "12 m", and blank input is left blank.
        ''' </summary>
        Private Sub DataGridMonitoring_BearbeitungBeendet(e As ZellEditorEventArgs) Handles DataGridMonitoring.BearbeitungBeendet

            Dim Einheit As String
            Dim Eingabe As String

            If Not e.Spaltenname.Trim.ToLower = "eingabe_1" Then Return

            With DataGridMonitoring
                'Nur bei ID_DatenTyp = 4 prüfen
                If Not CInt(NZ(.Wert(e.Zeilennummer, "ID_Datentyp"), 0)) = 4 Then Return

                'Einheit prüfen
                Einheit = NZ(.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim
                If Einheit = "" Then Return

                'Eingabe holen
                Eingabe = NZ(.Wert(e.Zeilennummer, "Eingabe_1"), "").ToString.Trim
                If Eingabe = "" Then Return

                'Einheit in Eingabe vorhanden?
                If Eingabe.EndsWith(Einheit, StringComparison.OrdinalIgnoreCase) Then Return

                'Einheit in Eingabe eintragen
                .Wert(e.Zeilennummer, "Eingabe_1") = Eingabe & " " & Einheit

            End With

        End Sub

        ''' <summary>
        ''' Copies an edited grid row into _DataTable, the table Store saves. Which row columns are
        ''' filled depends on the row's data type.
        ''' </summary>
        Private Sub DataGridMonitoring_ZelleBearbeitet(e As ZelleBearbeitetEventArgs) Handles DataGridMonitoring.ZelleBearbeitet

            Dim dr As DataRow = Nothing
            Dim ID_Datentyp As clsEnums.eMonitoringDataType
            Dim RowFound As Boolean = False
            Dim Eingabe2 As String
            Dim Einheit As String
            Dim Eingabe As String

            With DataGridMonitoring

                If _DataTable Is Nothing Then Return

                ID_Datentyp = CType(NZ(.Wert(e.Zeilennummer, "ID_Datentyp"), 0), clsEnums.eMonitoringDataType)

                'Datenzeile finden
                For Each dr In _DataTable.Rows
                    ' The table row is matched on the Zeile value. If none matches, the grid is
                    ' reloaded from the table and the edit is not written.
                    If Equals(NZ(.Wert(e.Zeilennummer, "Zeile"), 0), NZ(dr.Item("Zeile"), 0)) Then
                        RowFound = True
                        Exit For
                    End If
                Next

                If Not RowFound Then
                    RefreshDataGrid(True)
                    Return
                End If

                Select Case ID_Datentyp

                    Case clsEnums.eMonitoringDataType.Liste,
                         clsEnums.eMonitoringDataType.Text_mit_begrenzter_Moeglichkeit,
                         clsEnums.eMonitoringDataType.Von_Bis_Jahr,
                         clsEnums.eMonitoringDataType.Von_Bis_Text

                        ' List-like types keep the chosen entry in ID_Referenz and the free text
                        ' from Eingabe_2 in Wert.
                        dr.Item("ID_Referenz") = NZ(.Wert(e.Zeilennummer, "Eingabe_1"), "").ToString.Trim
                        dr.Item("Wert") = NZ(.Wert(e.Zeilennummer, "Eingabe_2"), "").ToString.Trim

                    Case clsEnums.eMonitoringDataType.BooleanWahrFalsch,
                         clsEnums.eMonitoringDataType.Eingabe_Zahl_mit_begrenzter_Moeglichkeit

                        Eingabe2 = NZ(.Wert(e.Zeilennummer, "Eingabe_1"), "").ToString.Trim.ToLower

                        ' The input is mapped to a reference: "1", "true" or "checked" give 1,
                        ' "0", "false" or "unchecked" give 2, and "2" or blank give 0. Any other
                        ' text leaves ID_Referenz unchanged.
                        If Eingabe2 = 1.ToString OrElse Eingabe2 = "true" OrElse Eingabe2 = "checked" Then
                            dr.Item("ID_Referenz") = 1
                        ElseIf Eingabe2 = 0.ToString OrElse Eingabe2 = "false" OrElse Eingabe2 = "unchecked" Then
                            dr.Item("ID_Referenz") = 2
                        ElseIf Eingabe2 = 2.ToString OrElse Eingabe2 = "" Then
                            dr.Item("ID_Referenz") = 0
                        End If

                        dr.Item("Wert") = NZ(.Wert(e.Zeilennummer, "Eingabe_2"), "").ToString.Trim

                    Case clsEnums.eMonitoringDataType.GeolokationMitElevation

                        ' Geolocation keeps all four input columns in Data_1 to Data_4 as trimmed
                        ' text.
                        dr.Item("Data_1") = NZ(.Wert(e.Zeilennummer, "Eingabe_1"), "").ToString.Trim
                        dr.Item("Data_2") = NZ(.Wert(e.Zeilennummer, "Eingabe_2"), "").ToString.Trim
                        dr.Item("Data_3") = NZ(.Wert(e.Zeilennummer, "Eingabe_3"), "").ToString.Trim
                        dr.Item("Data_4") = NZ(.Wert(e.Zeilennummer, "Eingabe_4"), "").ToString.Trim

                    Case clsEnums.eMonitoringDataType.Eingabe_Text

                        dr.Item("Wert") = NZ(.Wert(e.Zeilennummer, "Eingabe_1"), "").ToString.Trim

                    Case clsEnums.eMonitoringDataType.Entfernung 'Entfernung

                        ' Distance input is normalised to a bare number. For example, "12 M" with
                        ' unit "m" is lower-cased to "12 m", the unit is removed, and "12"
                        ' remains.
                        Einheit = NZ(.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim
                        Eingabe = NZ(.Wert(e.Zeilennummer, "Eingabe_1"), "").ToString.Trim

                        'Einheit vorhanden?
                        If Not Einheit.Trim = "" Then

                            'Einheit in Eingabe enhalten?
                            If Eingabe.ToLower.Contains(Einheit.Trim.ToLower) Then Eingabe = Eingabe.ToLower.Replace(Einheit.Trim.ToLower, "")

                        End If

                        Eingabe = Eingabe.Trim

                        'Eingabe kein Zahlenwert?
                        If Not IsNumber(Eingabe) Then
                            ' Non-numeric input becomes "0", and so does a negative number after a
                            ' warning. Bad input is never kept.
                            Eingabe = "0"
                        End If

                        If CDbl_DE(Eingabe) < 0 Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Negative Zahl nicht zulässig", "Negative Zahlen sind hier nicht zulässig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            Eingabe = "0"
                        End If

                        ' The number is written to Wert_Long, and the display text is the number
                        ' plus unit, or blank for 0. For example, "12" and unit "m" give "12 m",
                        ' and that text is written back into the grid cell.
                        dr.Item("Wert_Long") = Eingabe
                        dr.Item("Wert") = NZ(.Wert(e.Zeilennummer, "Eingabe_2"), "").ToString.Trim

                        If Eingabe.Trim = "" Or Eingabe.Trim = "0" Then
                            dr.Item("Eingabe_1") = ""
                        Else
                            dr.Item("Eingabe_1") = CStr(Eingabe & " " & Einheit).Trim
                        End If

                        .Wert(e.Zeilennummer, "Eingabe_1") = CStr(dr.Item("Eingabe_1"))

                End Select

            End With

        End Sub

        ''' <summary>
        ''' The info panel follows the first selected row, and -1 is passed when no row is selected.
        ''' </summary>
        Private Sub DataGrid_Bewertungen_SelectionChanged() Handles DataGridMonitoring.SelectionChanged
            If DataGridMonitoring.AnzahlAusgewaehlt = 0 Then
                RefreshInfoData(-1)
            Else
                RefreshInfoData(DataGridMonitoring.AusgewaehlterZeilenindex(0))
            End If
        End Sub

        ''' <summary>
        ''' The grid is filled once, on the first paint after the application and its database
        ''' connection exist. Earlier paints return without setting _IsPainted, so loading is
        ''' retried on the next paint.
        ''' </summary>
        Private Sub DataGridMonitoring_Paint(sender As Object, e As PaintEventArgs) Handles DataGridMonitoring.Paint

            If _IsPainted Then Return

            If _App Is Nothing OrElse _App.Database.OLEDBConnection Is Nothing Then Return

            _IsPainted = True
            RefreshDataGrid(True)

        End Sub

        ''' <summary>
        ''' The delete entry is enabled only when a row is selected and the first selected row has a
        ''' non-zero CanDelete.
        ''' </summary>
        Private Sub DataGridMonitoring_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles DataGridMonitoring.ContextMenuOeffnet

            Dim enabled As Boolean = True

            'Rechteprüfung
            If DataGridMonitoring.AnzahlAusgewaehlt = 0 Then enabled = False
            If enabled Then If CInt(NZ(DataGridMonitoring.AusgewaehlterWert(0, "CanDelete"), 0)) = 0 Then enabled = False

            _MenuHelferList.Eintrag(cMenu_List_DeleteItem).Enabled = enabled

        End Sub

        ''' <summary>
        ''' The mouse button press is passed to the clsControls helper, so a press also changes the
        ''' row selection before the context menu opens.
        ''' </summary>
        Private Sub DataGridMonitoring_MouseDown(sender As Object, e As Windows.Forms.MouseEventArgs) Handles DataGridMonitoring.MouseDown

            Dim helfer As New clsControls

            helfer.SetMouseButtonSelection(sender, e)

        End Sub

        ''' <summary>
        ''' Dispatches the header buttons of the general group by their identifier. Jumping to the
        ''' single record is ignored while no dataset is loaded.
        ''' </summary>
        Private Sub grpAllgemein_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpAllgemein.CustomButtonClick

            Select Case Kopfschaltflaechen.KennungVon(e)

                Case cKnopf_RasterAssi
                    ShowRasterAssistent()

                Case cKnopf_CoordsCode
                    ShowCoordsCode()

                Case cKnopf_SearchOrt
                    SearchOrt()

                Case cKnopf_ShowInMap
                    ShowInMap()

                Case cKnopf_GotoEinzeldatensatz
                    If GUID_Empty(GUID_Daten) Then Return
                    RaiseEvent ShowDatensatz(GUID_Daten)

                Case cKnopf_AllgemeinMenu
                    ' The general menu opens at the current mouse position, converted into this
                    ' control's coordinates.
                    _ContextMenu_Allgemein.ShowPopup(Me, PointToClient(Windows.Forms.Control.MousePosition))

            End Select

        End Sub

#End Region

    End Class
End Namespace
