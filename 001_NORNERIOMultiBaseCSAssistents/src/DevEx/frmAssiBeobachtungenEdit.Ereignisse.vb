' Provides the event handlers and helpers of the wizard form that applies one new value to many
' Beobachtungen in a single run. When the form is shown, it checks edit rights and fills the
' fields. It then enables only the data-source options that have entries and opens either the
' source page or the input page. The start button validates the chosen field and confirms any
' deletion before SaveData hands the work list, Fundpunkt and Raster to the shared
' _BeobachtungenEdit object. That object reports progress back through events and reads the cancel
' flag set by cmdCancel. Three separate dialogs can fill New_Fundpunkt and New_Raster, which
' SaveData later passes on with the other values.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard

Namespace DevEx

  Partial Public Class frmAssiBeobachtungenEdit
    Inherits frmBase

#Region "Variablen"

#End Region 'Variablen

#Region "Ereignishandler"

    ''' <summary>
    ''' Listeners of BeobachtungenEdited receive no arguments, so they must read any changed data
    ''' themselves once the run is over.
    ''' </summary>
    Public Delegate Sub BeobachtungenEditedEventHandler()

#End Region 'Ereignishandler

#Region "Ereignisse"

    ''' <summary>
    ''' Runs once the form is visible, so the rights message and a possible Close happen on a shown
    ''' window rather than during construction.
    ''' </summary>
    Private Sub frmAssiBeobachtungenEdit_Shown(sender As Object, e As EventArgs) Handles Me.Shown
      Dim Fehlermeldung As String = ""

      ' The rights check runs only for database systems other than SQLite and OleDB; those two
      ' skip straight to filling the fields.
      Select Case Application.Database.DBMS
        Case eDBMS.eSQLite

        Case eDBMS.OleDB

        Case Else

          If Application.User.HasRights(clsEnums.eUserRights.eEdit, "", Fehlermeldung, "") = False Then
            ' HasRights may deny without giving a reason, so a generic German text is used when
            ' the returned message is blank.
            If Fehlermeldung.Trim() = "" Then
              Fehlermeldung = "Sie besitzen keine Berechtigung für diese Aktion."
            End If
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung",
                                       Fehlermeldung,
                                       Application.Version.AppTitle,
                                       , System.Windows.Forms.MessageBoxIcon.Warning)
            ' Returning after Close keeps FillFields and the page selection from running on a form
            ' that is closing.
            Me.Close()
            Return
          End If

      End Select

      ' FillFields runs before the option captions and page selection, so the field list is ready
      ' when cboField receives focus.
      Call FillFields()               'Felder füllen

      cboField.Focus()

      ' An option stays disabled when its GUID list is Nothing, so the user cannot pick a data
      ' source that has no entries; a list of 12 entries gives the caption "(12)" in
      ' thousands-separated form.
      If Not GUID_Daten_SelectedEntrys Is Nothing Then
        optSelected.Properties.Caption = "Ausgewählte Beobachtungen (" & clsGlobalFunctions.FormatTausendertrennzeichen(GUID_Daten_SelectedEntrys.Count) & ")"
        optSelected.Enabled = True
      Else
        optSelected.Enabled = False
      End If

      If Not GUID_Daten_Filter Is Nothing Then
        optFilter.Properties.Caption = "Aktueller Filter (" & clsGlobalFunctions.FormatTausendertrennzeichen(GUID_Daten_Filter.Count) & ")"
        optFilter.Enabled = True
      Else
        optFilter.Enabled = False
      End If

      'Datenquellenauswahl berücksichtigen
      If _DataSourceModusSelectEnabled Then
        'Datenquellenauswahl anzeigen
        WizardControl.SelectedPage = Page_Datenquelle
      Else
        'Es wird nur die Bearbeitung angestoßen, also gleich weiter
        WizardControl.SelectedPage = Page_NewData
      End If

      ' All input boxes start empty on each show, so a value typed in a previous session is never
      ' applied by accident.
      txtGeprueft_GeprueftAm.Value = ""
      txtGeprueft_GeprueftDurch.Value = ""

      txtEingabe_Wert.Value = ""
      txtEingabe_Fundpunkt.Value = ""
      txtEingabeBemerkung_Wert.Value = ""
      txtFilterTextBox_Wert.Value = ""

      Me.ResumeLayout(True)

    End Sub
    ''' <summary>
    ''' Changes made while the list is dropped down are ignored, so FillValues runs once for the
    ''' committed choice and not for every item the user scrolls past.
    ''' </summary>
    Private Sub cboField_ValueChanged(Sender As Object) Handles cboField.ValueChanged

      If cboField.IsDroppedDown Then Return

      Call FillValues()

    End Sub

    ''' <summary>
    ''' Performs one edit run: it shows the result page, checks the Fundpunkt case, passes the work
    ''' data to _BeobachtungenEdit, calls its SaveData and then reports errors, cancellation, the
    ''' update count and the final message.
    ''' </summary>
    Private Sub SaveData(EditDataField As clsEnums.eEditDataField,
                         NewValue As String,
                         Optional SpecialFunction As clsBeobachtungenEdit.eSpecialFunctions = clsBeobachtungenEdit.eSpecialFunctions.None,
                         Optional NewValueExt As String = "")

      Dim ResultMessage As New Text.StringBuilder
      Dim Ok As Boolean

      ' The progress bar and result list are reset before the result page is shown, so the output
      ' of an earlier run does not mix with this one.
      Progress.Position = 0                     'Anzeige zurücksetzen
      lstResults.Items.Clear()                  'Ausgabe zurücksetzen
      WizardControl.SelectedPage = Page_Result  'Seite anzeigen
      lstResults.Refresh()
      ' DoEvents lets the page switch and cleared list paint before the long-running work blocks
      ' the UI thread.
      System.Windows.Forms.Application.DoEvents()

      'Auf Sonderfälle prüfen
      Select Case Me.EditDataField
        Case clsEnums.eEditDataField.Fundpunkt

          ' Without a Fundpunkt there is nothing to write for that field, so the run stops here,
          ' after the result page is shown but before cmdCancel is enabled or any data is changed.
          If New_Fundpunkt Is Nothing Then
            Call clsTaskDialog.ZeigeMeldung(Nothing, "Kein Fundpunkt gesetzt",
                                            "Es wurde bisher kein Fundpunkt gesetzt.",
                                            Me.Application.Version.AppTitle,
                                            , System.Windows.Forms.MessageBoxIcon.Warning)
            Return
          End If

      End Select

      Select Case DataSourceModus
        Case clsEnums.eDataSourceMode.ActiveFilter
          'Infotext für die Zusammenstellung einblenden
          lstResults.Items.Add("Die zu verarbeitenden Beobachtungen werden zusammengestellt.")
          lstResults.Refresh()
          System.Windows.Forms.Application.DoEvents()
      End Select

      ' The work list, Fundpunkt and Raster are set on the shared edit object right before
      ' SaveData so that it uses the current selection and the values from the last coordinate
      ' dialog.
      With _BeobachtungenEdit
        'Titeldaten verarbeiten
        .GUID_Daten = GUID_Daten_Work
        .New_Fundpunkt = New_Fundpunkt
        .New_Raster = New_Raster
      End With
      ' cmdCancel is enabled only while SaveData runs; cmdCancel_Click sets the flag that is read
      ' after the call returns.
      cmdCancel.Enabled = True
      System.Windows.Forms.Application.DoEvents()
      Ok = _BeobachtungenEdit.SaveData(EditDataField, NewValue, SpecialFunction, NewValueExt, NewValueExt2)
      Progress.Position = 0
      Progress.Refresh()
      cmdCancel.Enabled = False
      System.Windows.Forms.Application.DoEvents()

      With _BeobachtungenEdit


        ' Any collected error turns the run into a failure even when SaveData itself returned
        ' True.
        If .Errors.Count > 0 Then
          Ok = False
        End If

        For Each Fehler As String In .Errors
          lstResults.Items.Add("Fehler: " & Fehler)
        Next

        ' A cancel request decides the list text ahead of the success and failure texts, but Ok
        ' still chooses the dialog title and icon below.
        If .SaveDataCancelRequested Then
          'Abbruch durch den User
          lstResults.Items.Add("Die Verarbeitung wurde abgebrochen.")
          ResultMessage.Append("Die Verarbeitung wurde abgebrochen.")
        Else
          'Ergebnis wurde zurückgegeben
          If Ok Then
            lstResults.Items.Add("Die Verarbeitung wurde erfolgreich abgeschlossen.")
            ResultMessage.Append("Die Verarbeitung wurde erfolgreich abgeschlossen.")
          Else
            lstResults.Items.Add("Die Verarbeitung wurde nicht erfolgreich abgeschlossen.")
            ResultMessage.Append("Die Verarbeitung wurde nicht erfolgreich abgeschlossen.")
          End If
        End If

        ' Chooses the German singular or plural wording; for example 1500 updates are shown as "Es
        ' wurden" plus the formatted count plus "Beobachtungen aktualisiert."
        Select Case .Count_Updated
          Case 0
            lstResults.Items.Add("Es wurden keine Beobachtungen aktualisiert.")
          Case 1
            lstResults.Items.Add("Es wurde 1 Beobachtung aktualisiert.")
          Case Else
            lstResults.Items.Add("Es wurden " & clsGlobalFunctions.FormatTausendertrennzeichen(.Count_Updated) & " Beobachtungen aktualisiert.")
        End Select
        lstResults.Refresh()
        System.Windows.Forms.Application.DoEvents()

        ' The edit object's own message is appended after a blank line, so the status sentence
        ' always comes first in the dialog.
        If .ResultMessage.Trim() <> "" Then
          ResultMessage.Append(vbNewLine & vbNewLine & .ResultMessage.Trim())
        End If

        If Ok Then
          Call clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung abgeschlossen",
                                          ResultMessage.ToString(),
                                          Me.Application.Version.AppTitle,
                                          , System.Windows.Forms.MessageBoxIcon.Information)
        Else
          Call clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung fehlgeschlagen",
                                          ResultMessage.ToString(),
                                          Me.Application.Version.AppTitle,
                                          , System.Windows.Forms.MessageBoxIcon.Warning)
        End If

        ' Raised on every path that reaches this point, including failed and cancelled runs,
        ' because some records may already have been updated.
        RaiseEvent BeobachtungenEdited()

      End With
    End Sub

#End Region 'Ereignisse

#Region "Steuerelementereignisse"

    ''' <summary>
    ''' The start button is disabled for the whole run, so a second click cannot start an
    ''' overlapping SaveData.
    ''' </summary>
    Private Sub CmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click

      cmdStart.Enabled = False
      Try

        ' For an enum, Nothing is its zero value, so this catches a field selection that is still
        ' at that default.
        If EditDataField = Nothing Then
          Call clsTaskDialog.ZeigeMeldung(Nothing, "Kein Datenfeld ausgewählt",
                                          "Bitte wählen Sie ein Datenfeld für die Änderungen aus.",
                                          Me.Application.Version.AppTitle,
                                          , System.Windows.Forms.MessageBoxIcon.Warning)
          Return
        End If

        ' Stops when the user declines to clear the field's values.
        If Not CheckDeleteData() Then
          Return
        End If

        SaveData(EditDataField, NewValue, , NewValueExt)

      Finally
        ' Finally re-enables the button on every exit, including the early returns and any
        ' exception.
        cmdStart.Enabled = True
      End Try
    End Sub

    ''' <summary>
    ''' Returns False only when a deletion is detected and the user answers anything other than Yes;
    ''' every other case, including Fundpunkt, returns True.
    ''' </summary>
    Private Function CheckDeleteData() As Boolean

      Select Case EditDataField

        Case clsEnums.eEditDataField.Fundpunkt
          Return True
        ' set aside: field not in this version's eEditDataField
        ' Case clsEnums.eEditDataField.ManagementTags

        '   If NewValue.Trim() = "" And
        '     NewValueExt.Trim() = "" And
        '      NewValueExt2.Trim() = "" Then

        '     If clsTaskDialog.ZeigeMeldung(Nothing,
        '                                   "Feldwerte löschen?",
        '                                   "Möchten Sie die enthaltenen Werte für alle diese Felder wirklich löschen?",
        '                                   Me.Application.Version.AppTitle,
        '                                   MessageBoxButtons.YesNo,
        '                                   MessageBoxIcon.Warning,
        '                                   MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then

        '       Return False

        '     Else

        '       Return True

        '     End If

        '   End If

        Case Else

          ' What counts as a deletion depends on the field type: numeric fields treat any
          ' non-number as a delete, and other fields treat blank text or the empty GUID as a
          ' delete.
          If IsFieldNumeric Then

            'Numerischer Wert kann nur gelöscht werden, wenn eine ungültige Where-Bedingung übergeben wird
            If Not IsNumber(NewValue) Then

              If clsTaskDialog.ZeigeMeldung(Nothing,
                                            "Feldwerte löschen?",
                                            "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?",
                                            Me.Application.Version.AppTitle,
                                            MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Warning,
                                            MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then

                Return False

              Else

                Return True

              End If

            End If

          Else

            ' Blank text, including whitespace only, is treated as clearing the field.
            If NewValue.Trim() = "" Then

              If clsTaskDialog.ZeigeMeldung(Nothing,
                                            "Feldwerte löschen?",
                                            "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?",
                                            Me.Application.Version.AppTitle,
                                            MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Warning,
                                            MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then

                Return False

              Else

                Return True

              End If

            Else

              ' A value that parses as a GUID and equals Guid.Empty also means removing the
              ' assignment, so it gets the same confirmation.
              If IsGUID(NewValue.Trim()) Then

                If GUID_Equal(NewValue, Guid.Empty.ToString()) Then

                  If clsTaskDialog.ZeigeMeldung(Nothing,
                                                "Feldwerte löschen?",
                                                "Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?",
                                                Me.Application.Version.AppTitle,
                                                MessageBoxButtons.YesNo,
                                                MessageBoxIcon.Warning,
                                                MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
                    Return False
                  Else
                    Return True
                  End If

                End If

              End If

            End If

          End If

      End Select

      ' Reached when no deletion is detected, for example a non-empty text that is not the empty
      ' GUID.
      Return True

    End Function

    ''' <summary>
    ''' Lets the user pick one Art, limited to the current Kategorie, and writes its ID into the
    ''' filter text box.
    ''' </summary>
    Private Sub SearchArt()

      Dim frmSearchArt As UserControls.DevEx.frmSearchArt
      Dim Art_ID As Integer = 0

      ' The search form is created once and stored in Application.Objects, so later calls reuse
      ' the same instance.
      If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchArt) = False Then
        frmSearchArt = New UserControls.DevEx.frmSearchArt(Application)
        Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchArt, frmSearchArt)
      End If
      frmSearchArt = CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchArt), UserControls.DevEx.frmSearchArt)

      ' Every option is set again on each call because the cached form may still hold settings
      ' from another caller.
      With frmSearchArt
        .UseFilterArtentyp = True
        .Kategorie_Init = ID_Kategorie
        .Kategorie_Locked = True
        .Root_SystemCode = ""
        .Root_Gruppe = 0
        .Include_DummyArt = False
        .Include_Negativnachweis = False
        .Include_NichtKartiert = False
        .MultiSelect = False
        .RefreshForm()
        If .ShowDialog(Application.System.MainWindow) = Windows.Forms.DialogResult.OK Then
          Art_ID = .Selected_ID_Art
        End If
      End With

      ' An Art_ID of 0 means the dialog was cancelled or nothing was chosen, so the filter value
      ' is left unchanged.
      If Art_ID <> 0 Then
        txtFilterTextBox_Wert.Value = CStr(Art_ID)
      End If

    End Sub

    ''' <summary>
    ''' Called by the edit object at the start of each phase: the info text is logged, and the bar
    ''' is sized so that each later step adds exactly 1; for example, a MaxValue of 250 fills the
    ''' bar after 250 steps.
    ''' </summary>
    Private Sub _BeobachtungenEdit_Progress_SetProgressData(InfoText As String, MaxValue As Integer) Handles _BeobachtungenEdit.Progress_SetProgressData

      With Progress
        lstResults.Items.Add(InfoText)
        lstResults.Refresh()
        .Position = 0
        .Properties.Maximum = MaxValue
        .Properties.Step = 1
        ' DoEvents lets queued input, such as a click on cmdCancel, be handled while the call that
        ' raised this event is still running.
        System.Windows.Forms.Application.DoEvents()
      End With

    End Sub

    Private Sub _BeobachtungenEdit_Progress_PerformProgressStep() Handles _BeobachtungenEdit.Progress_PerformProgressStep

      Progress.PerformStep()

    End Sub

    ''' <summary>
    ''' Both special-function buttons share this handler; disabling both stops either one from
    ''' starting the action again while it runs.
    ''' </summary>
    Private Sub cmdSpecialFunction_Click(sender As Object, e As EventArgs) Handles cmdEingabe_SpecialFunction.Click, cmdFilterTextBox_SpecialFunction.Click

      cmdEingabe_SpecialFunction.Enabled = False
      cmdFilterTextBox_SpecialFunction.Enabled = False

      Select Case EditDataField

        ' set aside: field not in this version's eEditDataField
        ' Case clsEnums.eEditDataField.ArtID,
        '   clsEnums.eEditDataField.Ursprungsangabe,
        '   clsEnums.eEditDataField.TaxonErfasstDurch

        '   SearchArt()

        ' set aside: field not in this version's eEditDataField
        ' Case clsEnums.eEditDataField.UUID_Ort,
        '   clsEnums.eEditDataField.UUID_Ortsbezug

          ' Tag holds the place GUID and Value only the display text. The empty Tag means no place
          ' assignment.
        '   txtEingabe_Wert.Tag = ""
        '   txtEingabe_Wert.Value = "- keine Ortszuordnung -"

        ' set aside: field not in this version's eEditDataField
        ' Case clsEnums.eEditDataField.Status
          'Negativnachweis setzen
        '   SaveData(clsEnums.eEditDataField.Status, CStr(0),
        '           clsBeobachtungenEdit.eSpecialFunctions.SetStatus_Negativnachweis)

        ' set aside: field not in this version's eEditDataField
        ' Case clsEnums.eEditDataField.UrsprungFundort
          'Fremdlandartangabe entfernen
        '   SaveData(clsEnums.eEditDataField.UrsprungFundort, "",
        '           clsBeobachtungenEdit.eSpecialFunctions.RemoveFremdlandartangabe)

      End Select

      cmdEingabe_SpecialFunction.Enabled = True
      cmdFilterTextBox_SpecialFunction.Enabled = True

    End Sub

    ''' <summary>
    ''' Opens the map in Fundpunkt mode with earlier point and polygon geometries cleared, so only
    ''' the current New_Fundpunkt, if any, is shown.
    ''' </summary>
    Private Sub cmdEingabeFundpunkt_Fundpunktverortung_Click(sender As Object, e As EventArgs) Handles cmdEingabeFundpunkt_Fundpunktverortung.Click

      With Me.Map
        .AllowEdit = True
        .MapControlModus = clsMap.eMapControlModus.Fundpunktanzeige
        .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
        .ClearGeometries(clsMap.eGeometrieTypes.Polygons)
        ' set aside: no such geometry type here (rectangles and raster cells are Polygons, cleared above)
        ' .ClearGeometries(clsMap.eGeometrieTypes.Rechteck)
        ' set aside: no such geometry type here (rectangles and raster cells are Polygons, cleared above)
        ' .ClearGeometries(clsMap.eGeometrieTypes.Raster)

        If New_Fundpunkt IsNot Nothing Then

          ' A point at 0/0 counts as unset and is not drawn on the map.
          If New_Fundpunkt.X <> 0 Or New_Fundpunkt.Y <> 0 Then
            .SetFundpunkt(New_Fundpunkt.X, New_Fundpunkt.Y, 4326)
          End If

        End If

        ' New_Fundpunkt is created only when needed, and New_Raster is always derived again from
        ' the accepted point, so the two stay consistent.
        If .ShowDialog(Me) Then

          If New_Fundpunkt Is Nothing Then
            New_Fundpunkt = New clsFundpunkt
          End If

          New_Fundpunkt.SetNewFundpunkt(.Fundpunkt_X, .Fundpunkt_Y, 4326)
          New_Raster = New_Fundpunkt.TK25RasterValue(5)
          ' Commas are replaced by dots so the display uses a dot as the decimal separator
          ' whatever the culture; for example, 7,25 is shown as 7.25.
          txtEingabe_Fundpunkt.Value = "X: " & New_Fundpunkt.X.ToString.Replace(",", ".") & ", Y: " & New_Fundpunkt.Y.ToString.Replace(",", ".")

        End If

      End With

    End Sub
    ''' <summary>
    ''' Opens the coordinate dialog and pre-fills it from the current point and raster, skipping a
    ''' point at 0/0.
    ''' </summary>
    Private Sub cmdEingabeFundpunkt_Rasterassistent_Click(sender As Object, e As EventArgs) Handles cmdEingabeFundpunkt_Rasterassistent.Click

      Using frmKoordinaten As New frmKoordinaten

        With frmKoordinaten

          .Application = Application

          If Not Me.New_Fundpunkt Is Nothing Then

            If New_Fundpunkt.X <> 0 Or New_Fundpunkt.Y <> 0 Then

              .xWGS84 = Me.New_Fundpunkt.X
              .yWGS84 = Me.New_Fundpunkt.Y


              ' A blank New_Raster is not passed, so the dialog works out or asks for the raster
              ' itself.
              If New_Raster.Trim() <> "" Then
                .Raster = Me.New_Raster
              End If

            End If

          End If

          If .ShowDialog(Me) = DialogResult.OK Then

            Select Case .Result

              ' For both coordinate results, the raster is derived from the point, just as the map
              ' handler does.
              Case frmKoordinaten.Result_frmAssiKoordinaten.Koordinaten, frmKoordinaten.Result_frmAssiKoordinaten.GeoGrKoordinaten
                'Koordinaten übernehmen

                If New_Fundpunkt Is Nothing Then
                  New_Fundpunkt = New clsFundpunkt
                End If

                New_Fundpunkt.SetNewFundpunkt(.xWGS84, .yWGS84, 4326)
                New_Raster = New_Fundpunkt.TK25RasterValue(5)
                txtEingabe_Fundpunkt.Value = "X: " & New_Fundpunkt.X.ToString.Replace(",", ".") & ", Y: " & New_Fundpunkt.Y.ToString.Replace(",", ".")

              ' When a raster was chosen, the dialog's raster text is kept as it is instead of
              ' being derived from its coordinates.
              Case frmKoordinaten.Result_frmAssiKoordinaten.Raster
                'Raster wurde ausgewählt

                If New_Fundpunkt Is Nothing Then
                  New_Fundpunkt = New clsFundpunkt
                End If

                New_Fundpunkt.SetNewFundpunkt(.xWGS84, .yWGS84, 4326)
                New_Raster = .Raster
                txtEingabe_Fundpunkt.Value = "X: " & New_Fundpunkt.X.ToString.Replace(",", ".") & ", Y: " & New_Fundpunkt.Y.ToString.Replace(",", ".")

            End Select

          End If

        End With

      End Using

    End Sub
    ''' <summary>
    ''' The reaction to the input box's button depends on the selected field; for date fields, it
    ''' opens the date context menu.
    ''' </summary>
    Private Sub txtEingabe_Wert_ButtonClick(Sender As Object) Handles txtEingabe_Wert.ButtonClick

      Dim Buffer As String = ""

      Select Case EditDataField

        ' set aside: field not in this version's eEditDataField
        ' Case clsEnums.eEditDataField.UUID_Ort,
        '      clsEnums.eEditDataField.UUID_Ortsbezug

        '   Dim Ort As clsOrt

        '   With Me.SearchOrte
        '     If .ShowDialog(Me) = DialogResult.OK Then
              ' Only a single selection is accepted; several places leave the field unchanged.
        '       If .Selected_GUIDs_Ort.Count = 1 Then
        '         Buffer = .Selected_GUIDs_Ort.Item(0).ToString
        '       End If
        '     End If
        '   End With

          ' A cancelled or ambiguous selection leaves the field as it is.
        '   If Not IsGUID(Buffer.Trim()) Then
        '     Exit Sub
        '   End If

        '   Ort = New clsOrt(Application, Buffer, False)
          ' The GUID is stored in standard form in Tag; the field shows the place name.
        '   txtEingabe_Wert.Tag = FormatGUID_Std(Buffer)
        '   txtEingabe_Wert.Value = Ort.Ortsbezeichnung

        Case clsEnums.eEditDataField.GeprueftAm,
             clsEnums.eEditDataField.Datum

          _ContextMenu_Datum.ShowPopup(txtGeprueft_GeprueftAm, txtGeprueft_GeprueftAm.PointToClient(MousePosition))

      End Select

    End Sub

    ''' <summary>
    ''' The button is disabled while the question is shown, so a repeated click cannot open a second
    ''' prompt.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
      cmdCancel.Enabled = False
      System.Windows.Forms.Application.DoEvents()

      If clsTaskDialog.ZeigeMeldung(Nothing,
                                    "Bearbeitung abbrechen?",
                                    "Möchten Sie die Bearbeitung wirklich abbrechen?",
                                    Me.Application.Version.AppTitle,
                                    MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Question,
                                    MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
        ' Only sets the flag on the edit object; SaveData reads it after the call returns to
        ' report the cancellation.
        _BeobachtungenEdit.SaveDataCancelRequested = True
      Else
        ' Answering No re-enables the button so the run can still be cancelled later.
        cmdCancel.Enabled = True
        System.Windows.Forms.Application.DoEvents()
      End If


    End Sub

    Private Sub txtGeprueft_GeprueftAm_ButtonClick(Sender As Object) Handles txtGeprueft_GeprueftAm.ButtonClick
      _ContextMenu_Datum.ShowPopup(txtGeprueft_GeprueftAm, txtGeprueft_GeprueftAm.PointToClient(MousePosition))
    End Sub

    ''' <summary>
    ''' Works like the other coordinate dialogs: it pre-fills a non-zero point, and on OK it creates
    ''' New_Fundpunkt if needed and derives New_Raster from the new point.
    ''' </summary>
    Private Sub cmdEingabeFundpunkt_Code_Click(sender As Object, e As EventArgs) Handles cmdEingabeFundpunkt_Code.Click
      Using frmKoordinatenCodes As New NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinatenCodes
        With frmKoordinatenCodes

          .Application = Me.Application

          If Not Me.New_Fundpunkt Is Nothing Then

            If New_Fundpunkt.X <> 0 Or New_Fundpunkt.Y <> 0 Then

              .xWGS84 = Me.New_Fundpunkt.X
              .yWGS84 = Me.New_Fundpunkt.Y

            End If

          End If

          If .ShowDialog(Me) = DialogResult.OK Then

            If New_Fundpunkt Is Nothing Then
              New_Fundpunkt = New clsFundpunkt
            End If

            New_Fundpunkt.SetNewFundpunkt(.xWGS84, .yWGS84, 4326)
            New_Raster = New_Fundpunkt.TK25RasterValue(5)

            txtEingabe_Fundpunkt.Value = "X: " & New_Fundpunkt.X.ToString.Replace(",", ".") & ", Y: " & New_Fundpunkt.Y.ToString.Replace(",", ".")

          End If
        End With

      End Using
    End Sub

#End Region 'Steuerelementereignisse

#Region "Methoden"

    ''' <summary>
    ''' On Disposed, the edit object's Application reference is cleared and the field released, so
    ''' the edit object no longer holds the application once the form is gone.
    ''' </summary>
    Private Sub BearbeitungAbmelden(sender As Object, e As EventArgs) Handles Me.Disposed

      If _BeobachtungenEdit IsNot Nothing Then
        _BeobachtungenEdit.Application = Nothing
      End If

      _BeobachtungenEdit = Nothing

    End Sub

#End Region 'Methoden
  End Class

End Namespace
