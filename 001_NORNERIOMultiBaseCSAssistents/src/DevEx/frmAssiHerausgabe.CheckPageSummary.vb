' Validates each step of the export wizard before it advances, builds the summary list shown at
' the end, supplies a fixed lookup table of protection statuses and manages the list of
' user-defined filter geometries. CheckPage branches on the page name and, on the first failed
' check, shows a warning, usually focuses the offending editor and returns False. Two fields
' remember the last confirmed output file and the last checked shape file path, so neither the
' overwrite question nor the shape file loading repeats while the path is unchanged. Clipboard
' WKT, map digitizing and clearing all change _Geometries and then call RefreshGeometrieAnzeige.
' The spatial filter check, the buffer check and the summary all read that same list. On load the
' mode page is shown before UpdateDesign and FillCombos run, and each numeric mode selection
' stores _Modus and calls UpdateDesign again.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsAppBase
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard
Imports ICSharpCode.SharpZipLib.Zip
Imports NetTopologySuite.Geometries
Imports TaskDialogInterop

Namespace DevEx
    Partial Public Class frmAssiHerausgabe
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

        ''' <summary>
        ''' Returns True for any page without its own case and for any page whose checks all pass.
        ''' Each failing check returns at once, so later checks on the same page run only after the
        ''' earlier ones succeed.
        ''' </summary>
        Private Function CheckPage(ByVal Page As BaseWizardPage) As Boolean

            Select Case Page.Name

                Case Page_Modus.Name

                    ' The combo value is converted with CDbl, so it must hold a number. A value of
                    ' 0 counts as no mode being selected.
                    If CDbl(Me.cboModus.Value) = 0 Then

                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Herausgabemodus ausgewählt", "Bitte wählen Sie einen Herausgabemodus aus.",
                                                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        Me.cboModus.FocusEditor()
                        Return False

                    End If

                Case Page_MTB.Name

                    ' If the list is empty but text was typed, the add handler is called directly
                    ' with Nothing arguments, so a single typed sheet is taken over without
                    ' pressing the add button.
                    If Me.lstMTB.Items.Count = 0 And Me.txtMTB.Value <> "" Then cmdMTBAdd_Click(Nothing, Nothing)
                    ' This is checked again after the implicit add, so the page is blocked only if
                    ' the list is still empty.
                    If Me.lstMTB.Items.Count = 0 Then

                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Messtischblatt angegeben", "Bitte fügen Sie mindestens ein Messtischblatt oder einen Quadranten hinzu.",
                                                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        Return False

                    End If

                Case Page_Ausgabepfad.Name

                    If Me.txtAusgabePath.Value.Trim = "" Then

                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Ausgabepfad angegeben", "Bitte geben Sie einen Ausgabepfad an.",
                                                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        Me.txtAusgabePath.FocusEditor()
                        Return False

                    Else

                        ' A path without an extension gets ".zip" appended and is written back
                        ' trimmed, so all later checks and the summary see the completed name. For
                        ' example, "C:\Export\daten" becomes "C:\Export\daten.zip", while
                        ' "daten.txt" is kept as it is.
                        If IO.Path.GetExtension(Me.txtAusgabePath.Value.Trim) = "" Then Me.txtAusgabePath.Value = Me.txtAusgabePath.Value.Trim & ".zip"

                    End If

                    ' Only the folder part of the path is tested. The file itself may or may not
                    ' exist at this point.
                    If IO.Directory.Exists(IO.Path.GetDirectoryName(Me.txtAusgabePath.Value.Trim)) = False Then

                        clsTaskDialog.ZeigeMeldung(Nothing, "Ordner nicht gefunden", "Der Ordner der Ausgabedatei ist nicht vorhanden.",
                                                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        Me.txtAusgabePath.FocusEditor()
                        Return False

                    End If

                    ' The format choice is checked only while the format item is visible. One of
                    ' the two format combos must then hold "1".
                    If IstSichtbar(Me.itemFormatMBCS) = True Then

                        If cboFormatMBCS.Value <> "1" And cboFormatShapeFile.Value <> "1" Then

                            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Ausgabeformat ausgewählt", "Bitte wählen Sie mindestens ein Ausgabeformat für die Herausgabe aus.",
                                                       _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)

                            Return False

                        End If

                    End If

                    If IO.File.Exists(Me.txtAusgabePath.Value.Trim) = True Then

                        ' The overwrite question is skipped when the path matches the one already
                        ' confirmed, compared case-insensitively. Going Back and then Next with
                        ' the same file therefore asks only once, while any other path asks again.
                        If Not String.Equals(Me.txtAusgabePath.Value.Trim, _Ausgabedatei_Bestaetigt, StringComparison.OrdinalIgnoreCase) Then

                            ' Any answer other than Yes keeps the user on this page and leaves the
                            ' stored confirmation unchanged.
                            If clsTaskDialog.ZeigeMeldung(Nothing, "Ausgabedatei überschreiben?", "Die angegebene Ausgabedatei ist bereits vorhanden." & vbNewLine & vbNewLine &
                                                          "Möchten Sie die Ausgabedatei wirklich überschreiben?",
                                                          _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then

                                Me.txtAusgabePath.FocusEditor()
                                Return False

                            Else

                                ' The trimmed path is remembered so that a later visit to this
                                ' page does not ask again.
                                _Ausgabedatei_Bestaetigt = Me.txtAusgabePath.Value.Trim

                            End If

                        End If

                    End If

                Case Page_Shape_Datei.Name

                    If Me.txtShapeFile.Value.Trim = "" Then

                        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Shape-Datei angegeben", "Bitte geben Sie eine Shape-Datei an.",
                                                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        Me.txtShapeFile.FocusEditor()
                        Return False

                    Else

                        ' ShapeFileUebernehmen runs only when the path differs from the last
                        ' checked one, held in _ShapeFile_Geprueft. Revisiting the page with the
                        ' same file does not load it again.
                        If String.Equals(Me.txtShapeFile.Value.Trim, _ShapeFile_Geprueft, StringComparison.OrdinalIgnoreCase) = False Then

                            If ShapeFileUebernehmen(Me.txtShapeFile.Value.Trim) = False Then

                                Me.txtShapeFile.FocusEditor()
                                Return False

                            End If

                        End If

                        ' The reference system is checked on every pass, including when the file
                        ' was not loaded again.
                        If Me.cboEPSGFilterShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.NotAvailable Then

                            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Referenzsystem ausgewählt", "Bitte wählen Sie ein Referenzsystem aus.",
                                                              _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                            Me.cboEPSGFilterShape.FocusEditor()
                            Return False

                        End If

                    End If

                Case Page_Shape_Feld_Wert.Name

                    ' The field is checked before the value, so only the first missing entry is
                    ' reported.
                    If Me.ShapeFeld.Trim = "" Then

                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Shape-Feld ausgewählt", "Bitte wählen Sie das Shape-Feld für den zu suchenden Wert aus.",
                                                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        Me.cboShapeField.FocusEditor()
                        Return False

                    ElseIf Me.ShapeWert.Trim = "" Then

                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Suchwert ausgewählt", "Bitte wählen Sie den zu suchenden Wert aus.",
                                                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        Me.cboShapeValue.FocusEditor()
                        Return False

                    End If

                Case Page_RaemlicherFilter.Name

                    ' At least one geometry must be present in _Geometries. The clipboard WKT or
                    ' the map digitizing below adds such geometries.
                    If _Geometries.Count = 0 Then

                        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Suchgeometrie", "Bitte erstellen Sie eine Suchgeometrie.",
                                                          _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
                        Return False

                    End If

                Case Page_Puffer.Name

                    ' The buffer warning applies only when user geometries are used and at least
                    ' one of them is not a polygon.
                    If Me.UseUserGeometrys = True Then

                        If Me.HasNonPolygonGeometries = True Then

                            ' The buffer counts as missing when adding a buffer is not "1", or
                            ' when the buffer text is empty or "0". For example, add-buffer "1"
                            ' with a buffer of "0" still raises the question.
                            If Me.cboAddBuffer.Value <> "1" Or Me.cboBuffer.Value.Trim = "" Or Me.cboBuffer.Value.Trim = "0" Then

                                ' Unlike the other checks, this one is only a question. Answering
                                ' Yes lets the wizard continue without a buffer.
                                If clsTaskDialog.ZeigeMeldung(Nothing, "Geometrien ohne Polygone", "Es sind Geometrieobjekte zur Filterung ausgewählt, die keine Polygone darstellen." & vbNewLine & vbNewLine &
                                                            "Diese Geometrieobjekte können nur unter Verwendung eines Puffers zur Filterung verwendet werden." & vbNewLine & vbNewLine &
                                                            "Möchten Sie wirklich ohne Puffer fortsetzen?",
                                                            _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then

                                    Return False

                                End If

                            End If

                        End If

                    End If

            End Select

            ' Reached only when no check on the current page returned False.
            Return True

        End Function

        ''' <summary>
        ''' Rebuilds the two-column summary from the wizard's current settings. The mode row always
        ''' comes first, then the rows for the mode, and the output file always comes last. Each
        ''' AddItem receives "label&lt;Tab&gt;value" and passes vbTab as the separator, so the label
        ''' and the value land in the two columns.
        ''' </summary>
        Private Sub AddSummary()

            With Me.ListInfo

                ' Clearing first lets AddSummary run again on a later visit without appending to
                ' the earlier rows.
                .Clear()

                ' The columns are 170 and 330 wide and both hold text.
                .AddColumn("Eigenschaft", "Eigenschaft", Standard.Controls.ListInfo.eDataTypes.Text, 170, True)
                .AddColumn("Werte", "Werte", Standard.Controls.ListInfo.eDataTypes.Text, 330, True)

                .AddItem("Modus" & vbTab & GetCaption_Modus_Herausgabe(_Modus), vbTab)

                Select Case _Modus

                    ' The MTB species-list mode shows only the sheet list.
                    Case eModus_Herausgabe.Artenliste_MTB

                        .AddItem("MTBs / MTBQs" & vbTab & Standard.Components.clsGlobalFunctions.StringListToString(Me.Filter_MTBs, "", "", False, "", ", "), vbTab)

                    Case eModus_Herausgabe.Artenliste_Shape

                        ' For user geometries only their count is shown. Otherwise the shape file,
                        ' its selection mode and its EPSG are listed.
                        If Me.UseUserGeometrys = True Then

                            .AddItem("Filter-Geometrien" & vbTab & _Geometries.Count, vbTab)

                        Else

                            .AddItem("Filter-Shape-Datei" & vbTab & Me.ShapeFile, vbTab)

                            ' Field and value rows appear only when a subset of the shapes is
                            ' used.
                            If Me.UseAllShapes = True Then

                                .AddItem("Filter-Shape-Modus" & vbTab & "alle enthaltenen Elemente verwenden", vbTab)

                            Else

                                .AddItem("Filter-Shape-Modus" & vbTab & "nur folgende Elemente verwenden", vbTab)
                                .AddItem("Filter-Shape-Feld" & vbTab & Me.ShapeFeld, vbTab)
                                .AddItem("Filter-Shape-Wert" & vbTab & Me.ShapeWert, vbTab)

                            End If

                            .AddItem("Filter-Shape-EPSG" & vbTab & Me.ShapeEPSG, vbTab)

                        End If

                        ' The buffer row appears only for a positive value and is labelled in
                        ' metres.
                        If Me.Puffer > 0 Then .AddItem("Filter-Shape-Puffer" & vbTab & Me.Puffer & " m", vbTab)

                    ' The point-accurate MTB mode always shows the MBS and Shape export rows, each
                    ' as "ja" or "nein".
                    Case eModus_Herausgabe.Punktgenau_MTB

                        .AddItem("MTBs / MTBQs" & vbTab & Standard.Components.clsGlobalFunctions.StringListToString(Me.Filter_MTBs, "", "", False, "", ", "), vbTab)

                        If Me.IsExport_MBS = True Then

                            .AddItem("Ausgabe als MBS-Datei" & vbTab & "ja", vbTab)

                        Else

                            .AddItem("Ausgabe als MBS-Datei" & vbTab & "nein", vbTab)

                        End If

                        If Me.IsExport_SHP = True Then

                            .AddItem("Ausgabe als Shape-Datei" & vbTab & "ja", vbTab)

                        Else

                            .AddItem("Ausgabe als Shape-Datei" & vbTab & "nein", vbTab)

                        End If

                        ' The EPSG row appears when Shape or PDF output is chosen. PDF has no
                        ' yes/no row of its own here.
                        If Me.IsExport_SHP = True Or Me.IsExport_PDF = True Then

                            .AddItem("Ausgabe-EPSG" & vbTab & Me.ExportEPSG, vbTab)

                        End If

                    ' This mode repeats the shape filter block of the species-list shape mode and
                    ' then adds the export rows.
                    Case eModus_Herausgabe.Punktgenau_Shape

                        If Me.UseUserGeometrys = True Then

                            .AddItem("Filter-Geometrien" & vbTab & _Geometries.Count, vbTab)

                        Else

                            .AddItem("Filter-Shape-Datei" & vbTab & Me.ShapeFile, vbTab)

                            If Me.UseAllShapes = True Then

                                .AddItem("Filter-Shape-Modus" & vbTab & "alle enthaltenen Elemente verwenden", vbTab)

                            Else

                                .AddItem("Filter-Shape-Modus" & vbTab & "nur folgende Elemente verwenden", vbTab)
                                .AddItem("Filter-Shape-Feld" & vbTab & Me.ShapeFeld, vbTab)
                                .AddItem("Filter-Shape-Wert" & vbTab & Me.ShapeWert, vbTab)

                            End If

                            .AddItem("Filter-Shape-EPSG" & vbTab & Me.ShapeEPSG, vbTab)

                        End If

                        If Me.Puffer > 0 Then .AddItem("Filter-Shape-Puffer" & vbTab & Me.Puffer & " m", vbTab)

                        If Me.IsExport_MBS = True Then

                            .AddItem("Ausgabe als MBS-Datei" & vbTab & "ja", vbTab)

                        Else

                            .AddItem("Ausgabe als MBS-Datei" & vbTab & "nein", vbTab)

                        End If

                        If Me.IsExport_SHP = True Then

                            .AddItem("Ausgabe als Shape-Datei" & vbTab & "ja", vbTab)

                        Else

                            .AddItem("Ausgabe als Shape-Datei" & vbTab & "nein", vbTab)

                        End If

                        If Me.IsExport_SHP = True Or Me.IsExport_PDF = True Then

                            .AddItem("Ausgabe-EPSG" & vbTab & Me.ExportEPSG, vbTab)

                        End If

                    ' The extended mode adds species filter, tolerance, year and usage rows
                    ' between the spatial filter and the export rows.
                    Case eModus_Herausgabe.Punktgenau_Shape_Erweitert

                        If Me.UseUserGeometrys = True Then

                            .AddItem("Filter-Geometrien" & vbTab & _Geometries.Count, vbTab)

                        Else

                            .AddItem("Filter-Shape-Datei" & vbTab & Me.ShapeFile, vbTab)

                            If Me.UseAllShapes = True Then

                                .AddItem("Filter-Shape-Modus" & vbTab & "alle enthaltenen Elemente verwenden", vbTab)

                            Else

                                .AddItem("Filter-Shape-Modus" & vbTab & "nur folgende Elemente verwenden", vbTab)
                                .AddItem("Filter-Shape-Feld" & vbTab & Me.ShapeFeld, vbTab)
                                .AddItem("Filter-Shape-Wert" & vbTab & Me.ShapeWert, vbTab)

                            End If

                            .AddItem("Filter-Shape-EPSG" & vbTab & Me.ShapeEPSG, vbTab)

                        End If

                        If Me.Puffer > 0 Then .AddItem("Filter-Shape-Puffer" & vbTab & Me.Puffer & " m", vbTab)

                        ' A filter mode outside these three cases adds no row.
                        Select Case Me.FilterModusArten

                            Case eArtfilterModus.Nicht_Filtern

                                .AddItem("Artenfilter" & vbTab & "keinen Artenfilter verwenden", vbTab)

                            Case eArtfilterModus.AusschliessenderModus

                                .AddItem("Artenfilter" & vbTab & "folgende Arten ausschließen", vbTab)

                            Case eArtfilterModus.EinschliessenderModus

                                .AddItem("Artenfilter" & vbTab & "nur folgende Arten einschließen", vbTab)

                        End Select

                        ' Detail rows appear only while species filtering is active, and each list
                        ' appears only when it has entries.
                        If Me.FilterModusArten <> eArtfilterModus.Nicht_Filtern Then

                            If Me.Filter_ID_Arten.Count > 0 Then .AddItem("Artenfilter: ID_Art" & vbTab & Standard.Components.clsGlobalFunctions.IntegerListToString(Me.Filter_ID_Arten, "", "", False, "", ", "), vbTab)
                            If Me.Filter_ID_Gruppe.Count > 0 Then .AddItem("Artenfilter: ID_Gruppe" & vbTab & Standard.Components.clsGlobalFunctions.IntegerListToString(Me.Filter_ID_Gruppe, "", "", False, "", ", "), vbTab)
                            If Me.Filter_ID_SpezielleGruppe.Count > 0 Then .AddItem("Artenfilter: ID_SpezGruppe" & vbTab & Standard.Components.clsGlobalFunctions.IntegerListToString(Me.Filter_ID_SpezielleGruppe, "", "", False, "", ", "), vbTab)
                            If Me.Filter_Schutzstatus.Count > 0 Then .AddItem("Artenfilter: Schutzstatus" & vbTab & Standard.Components.clsGlobalFunctions.StringListToString(Me.Filter_Schutzstatus, "", "", False, "", ", "), vbTab)
                            If Me.Filter_SensibleSpecies = True Then .AddItem("Artenfilter: Sensible Arten" & vbTab & "ja", vbTab)

                        End If

                        ' MindestToleranz holds an ID, and the shown text is looked up in the
                        ' Toleranz column of tblToleranz using the app's connection, timeout and
                        ' transaction. For example, ID 3 uses the criteria "ID_Toleranz=3". A
                        ' value of 0 or less adds no row.
                        If Me.MindestToleranz > 0 Then .AddItem("Mindesttoleranz" & vbTab & CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Toleranz", "tblToleranz", "ID_Toleranz=" & Me.MindestToleranz,
                                                                                                                       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)), vbTab)


                        ' One year or a range is shown. For example, 2010/2010 and 2010/0 both
                        ' give "Jahr 2010", 2005/2010 gives "Zeitraum 2005 - 2010", and 0/0 adds
                        ' nothing.
                        If Me.StartJahr = Me.EndJahr OrElse Me.EndJahr = 0 Then

                            If Me.StartJahr > 0 Then .AddItem("Jahr" & vbTab & Me.StartJahr, vbTab)

                        Else

                            .AddItem("Zeitraum" & vbTab & Me.StartJahr & " - " & Me.EndJahr, vbTab)

                        End If

                        ' The two usage flags are independent. When both are set, two rows with
                        ' the same label appear.
                        If Me.UseVerwendung_KeineHerausgabe = True Then .AddItem("Verwendung beachten" & vbTab & "keine Herausgabe beachten", vbTab)
                        If Me.UseVerwendung_Reduziert = True Then .AddItem("Verwendung beachten" & vbTab & "Herausgabe mit reduzierten Informationen beachten", vbTab)
                        If Me.UseHerausgabe = True Then .AddItem("Herausgabe beachten" & vbTab & "Herausgabegenauigkeit beachten", vbTab)

                        If Me.IsExport_MBS = True Then

                            .AddItem("Ausgabe als MBS-Datei" & vbTab & "ja", vbTab)

                        Else

                            .AddItem("Ausgabe als MBS-Datei" & vbTab & "nein", vbTab)

                        End If

                        If Me.IsExport_SHP = True Then

                            .AddItem("Ausgabe als Shape-Datei" & vbTab & "ja", vbTab)

                        Else

                            .AddItem("Ausgabe als Shape-Datei" & vbTab & "nein", vbTab)

                        End If

                        If Me.IsExport_SHP = True Or Me.IsExport_PDF = True Then

                            .AddItem("Ausgabe-EPSG" & vbTab & Me.ExportEPSG, vbTab)

                        End If

                End Select

                ' The output path is listed in every mode, after the mode-specific rows.
                .AddItem("Ausgabedatei" & vbTab & Me.AusgabePfad, vbTab)

                ' RefreshTable runs once, after all rows have been added.
                .RefreshTable()

            End With

        End Sub

        ''' <summary>
        ''' Builds a new in-memory table on each call, with three text columns and 23 fixed rows in
        ''' this order: 2 BNatSchG rows, 5 FFH rows and 16 Rote Liste rows.
        ''' </summary>
        Private Function GetSchutzStatusTable() As DataTable

            Dim SchutzTable As DataTable
            SchutzTable = New Data.DataTable()

            Dim Spalte As DataColumn

            ' Type.GetType("System.String") yields the same type as GetType(String), so all three
            ' columns are plain strings.
            Spalte = New DataColumn("ID", Type.GetType("System.String"))
            SchutzTable.Columns.Add(Spalte)

            Spalte = New DataColumn("Gruppe", Type.GetType("System.String"))
            SchutzTable.Columns.Add(Spalte)

            Spalte = New DataColumn("Schutzstatus", Type.GetType("System.String"))
            SchutzTable.Columns.Add(Spalte)

            Dim rNew As DataRow
            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "BNatSchG"
            rNew("Schutzstatus") = "SG"
            ' The ID joins a group prefix and the status with ": ". Every ID in this table is
            ' distinct.
            rNew("ID") = "BNatSchG: SG"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "BNatSchG"
            rNew("Schutzstatus") = "BG"
            rNew("ID") = "BNatSchG: BG"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "FFH"
            rNew("Schutzstatus") = "FFH-II"
            rNew("ID") = "FFH: FFH-II"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "FFH"
            rNew("Schutzstatus") = "FFH-II *"
            rNew("ID") = "FFH: FFH-II *"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "FFH"
            rNew("Schutzstatus") = "FFH-IV"
            rNew("ID") = "FFH: FFH-IV"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "FFH"
            rNew("Schutzstatus") = "FFH-V"
            rNew("ID") = "FFH: FFH-V"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "FFH"
            rNew("Schutzstatus") = "VRL-Anh.I"
            rNew("ID") = "FFH: VRL-Anh.I"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            ' Rote Liste rows use the short prefix "RL" in the ID, while the Gruppe column holds
            ' the full group name.
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "*"
            rNew("ID") = "RL: *"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "0"
            rNew("ID") = "RL: 0"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "0.1"
            rNew("ID") = "RL: 0.1"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "0.2"
            rNew("ID") = "RL: 0.2"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "0a"
            rNew("ID") = "RL: 0a"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "1"
            rNew("ID") = "RL: 1"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "2"
            rNew("ID") = "RL: 2"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "3"
            rNew("ID") = "RL: 3"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "4"
            rNew("ID") = "RL: 4"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "D"
            rNew("ID") = "RL: D"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "G"
            rNew("ID") = "RL: G"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "nb"
            rNew("ID") = "RL: nb"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "R"
            rNew("ID") = "RL: R"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "u"
            rNew("ID") = "RL: u"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "V"
            rNew("ID") = "RL: V"
            SchutzTable.Rows.Add(rNew)

            rNew = SchutzTable.NewRow
            rNew("Gruppe") = "Rote Liste"
            rNew("Schutzstatus") = "VG"
            rNew("ID") = "RL: VG"
            SchutzTable.Rows.Add(rNew)

            Return SchutzTable

        End Function

        ''' <summary>
        ''' Takes one geometry from clipboard text in WKT form and appends it to the filter
        ''' geometries. Empty or whitespace-only text, or a parse result of Nothing, leaves the list
        ''' and the display unchanged.
        ''' </summary>
        Private Sub NewSpatialFilterWKT()

            Dim Text As String = Clipboard.GetText

            If Text.Trim = "" Then Exit Sub

            ' For example, clipboard text "POINT (10 20)" yields one point geometry. Text that
            ' cannot be read as WKT gives Nothing and is ignored by the check below.
            Dim FilterGeometrie As NetTopologySuite.Geometries.Geometry = _App.NetObjects.GISFunctions.WKTToGeometry(Text)

            If FilterGeometrie Is Nothing Then Exit Sub

            ' The wait cursor covers only adding the geometry and refreshing the display.
            Me.Cursor = Cursors.WaitCursor
            Me.UseWaitCursor = True

            _Geometries.Add(FilterGeometrie)

            RefreshGeometrieAnzeige()

            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False

        End Sub

        ''' <summary>
        ''' Opens a modal map in drawing mode and, when the dialog returns True, appends every drawn
        ''' geometry to _Geometries. Earlier geometries stay in the list, so repeated sessions add
        ''' up.
        ''' </summary>
        Private Sub FillGeometries_Digitalisierung()

            Using Map As New MultiBaseCS.UserControls.clsMap

                Me.Cursor = Cursors.WaitCursor

                With Map

                    ' The map receives this form's Application object before it is configured.
                    .Application = Me.Application

                    .Result_RasterValueLength = 5
                    .MapControlModus = MultiBaseCS.UserControls.clsMap.eMapControlModus.UserDraw

                    ' Polygons, rectangles, points and lines are all allowed. The point and line
                    ' geometries are what the buffer check in CheckPage later warns about.
                    .AllowUserDrawPolygons = True
                    .AllowUserDrawRects = True
                    .AllowUserDrawPoints = True
                    .AllowUserDrawLines = True
                    ' Several geometries can be drawn in one session instead of just one.
                    .AllowUserDrawOnlyOne = False

                    ' ShowDialog returns a Boolean here. Only True takes over the drawn
                    ' geometries, and cancelling adds nothing.
                    If .ShowDialog(Me) = True Then

                        If .UserGeometries.Count > 0 Then

                            For i As Integer = 0 To .UserGeometries.Count - 1

                                _Geometries.Add(.UserGeometries(i))

                            Next

                        End If

                    End If

                End With

            End Using

            ' This runs after the map has been disposed and whether or not the dialog was
            ' confirmed, so the count text is current either way.
            RefreshGeometrieAnzeige()

            Me.Cursor = Cursors.Default

        End Sub

        ''' <summary>
        ''' Removes all filter geometries. After this call the spatial filter page blocks until new
        ''' geometries are added.
        ''' </summary>
        Private Sub ClearGeometries()

            _Geometries.Clear()

            RefreshGeometrieAnzeige()

        End Sub

        ''' <summary>
        ''' Writes the geometry count to txtSpatialQuery with a singular and a plural form. For
        ''' example, 3 geometries give "3 Filtergeometrien vorhanden".
        ''' </summary>
        Private Sub RefreshGeometrieAnzeige()

            Select Case _Geometries.Count

                Case 0

                    Me.txtSpatialQuery.Text = "keine Filtergeometrie vorhanden"

                Case 1

                    Me.txtSpatialQuery.Text = "1 Filtergeometrie vorhanden"

                Case Else

                    Me.txtSpatialQuery.Text = _Geometries.Count & " Filtergeometrien vorhanden"

            End Select

        End Sub

        Private Sub grpFilterelemente_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpFilterelemente.CustomButtonClick

            ' KennungVon maps the clicked header button to its identifier. Identifiers not listed
            ' here are ignored.
            Select Case Kopfschaltflaechen.KennungVon(e)

                Case cKnopfArtenDelete

                    FilterelementeEntfernen()

                Case cKnopfArtenClear

                    FilterelementeLeeren()

            End Select

        End Sub

        Private Sub grpRaeumlich_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpRaeumlich.CustomButtonClick

            ' The spatial group offers set, delete and paste actions for the spatial reference.
            Select Case Kopfschaltflaechen.KennungVon(e)

                Case cKnopfSpatialSet

                    RaumbezugSetzen()

                Case cKnopfSpatialDelete

                    RaumbezugEntfernen()

                Case cKnopfSpatialPaste

                    RaumbezugEinfuegen()

            End Select

        End Sub

        Private Sub grpMTBListe_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpMTBListe.CustomButtonClick

            ' The MTB group offers removing the selected entries or clearing the whole list.
            Select Case Kopfschaltflaechen.KennungVon(e)

                Case cKnopfMTBDelete

                    MTBEntfernen()

                Case cKnopfMTBClear

                    MTBListeLeeren()

            End Select

        End Sub

        Private Sub frmAssiHerausgabe_Load(sender As Object, e As EventArgs) Handles MyBase.Load

            ' The wizard starts on the mode page before UpdateDesign and FillCombos run.
            Wizzard.SeiteZeigen(Page_Modus)

            Call UpdateDesign()
            Call FillCombos()

        End Sub

        Private Sub frmAssiHerausgabe_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

            ' ClearObjects runs when the form closes, once the window is gone.
            ClearObjects()

        End Sub

        Private Sub cboModus_ValueChanged() Handles cboModus.ValueChanged

            ' Only numeric combo values change _Modus. Any other value leaves the mode and the
            ' layout as they are.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.cboModus.Value) Then

                ' The number is converted to the mode enum with CType, and UpdateDesign is then
                ' called again for the new mode.
                _Modus = CType(Me.cboModus.Value, eModus_Herausgabe)
                UpdateDesign()

            End If

        End Sub

    End Class

End Namespace
