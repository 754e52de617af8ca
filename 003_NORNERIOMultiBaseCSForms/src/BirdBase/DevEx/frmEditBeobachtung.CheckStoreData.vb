' Edits a bird observation: it adds nest references, shows a find point or flight route on the
' map, and checks and saves the record. Store is the central path. It checks required fields
' across the section controls, writes section data and pending place, vector or coordinate edits
' into Beobachtung, and returns early when nothing changed. It then runs the rule checks, which
' split into blocking findings and findings the user may confirm, and finally stores. The OK
' button and DoCarryOn both go through Store, and DoCarryOn then loads a new, prefilled
' observation into the same form. Shared state is Beobachtung/_Beobachtung, the reused dialogs
' _frmCreateBeobachtung and _frmCreateNestverweise, and the error log shown in Bemerkung.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables.BirdBase
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports Microsoft.Samples
Imports Microsoft.Samples.TaskDialogCommonButtons
Imports Microsoft.Samples.TaskDialogIcon
Imports NetTopologySuite.Geometries

Namespace BirdBase.DevEx
Partial Public Class frmEditBeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Verweise erstellen"

    'nur für Kinder und Nestgeschwister (Nestlinge)
    Private Sub CreateVerweis(ID_VerweisTyp As clsEnums.eVerweisTyp,
                              ID_VerweisTyp_Verweis As clsEnums.eVerweisTyp,
                              IsHomeZentrale As Boolean,
                              IsMultiSelect As Boolean)
        ' Collects ring numbers from a dialog and adds each acceptable one to Beobachtung as a
        ' reference of type ID_VerweisTyp_Verweis. It counts the outcomes, updates the find status
        ' for nest siblings, reports any skipped numbers and reloads the reference list.
        Dim lRingnummern As New List(Of clsBirdBaseRingnummer)
        Dim IsBeringung As Boolean
        Dim Ringnummer As clsBirdBaseRingnummer
        ' Anzahl_2 counts added references. Anzahl_3 counts rings skipped because a ringing
        ' already exists. Anzahl_4 counts rings skipped because they are the bird's own ring or
        ' were refused by CanAddVerweis.
        Dim Anzahl_1, Anzahl_2, Anzahl_3, Anzahl_4 As Integer
        Dim sb As New StringBuilder
        '
        Select Case ID_VerweisTyp
            ' IsBeringung depends only on the referenced type: True when the other bird is a nest
            ' sibling, False when it is a child. The outer case does not change the result, and
            ' any other combination leaves it False.
            Case clsEnums.eVerweisTyp.Nestgeschwister
                Select Case ID_VerweisTyp_Verweis
                    Case = clsEnums.eVerweisTyp.Kind
                        IsBeringung = False
                    Case clsEnums.eVerweisTyp.Nestgeschwister
                        IsBeringung = True
                End Select
            Case clsEnums.eVerweisTyp.Kind
                Select Case ID_VerweisTyp_Verweis
                    Case = clsEnums.eVerweisTyp.Kind
                        IsBeringung = False
                    Case clsEnums.eVerweisTyp.Nestgeschwister
                        IsBeringung = True
                End Select
        End Select
        '
        If IsMultiSelect Then
            ' The dialog is created once and kept in the field, so later calls reuse the same
            ' instance; only IsHomeZentrale and Verweisart are set again.
            If _frmCreateNestverweise Is Nothing Then _frmCreateNestverweise = New frmCreateNestverweise(_App)
            With _frmCreateNestverweise
                .IsHomeZentrale = IsHomeZentrale
                .Verweisart = IIf(ID_VerweisTyp = clsEnums.eVerweisTyp.Nestgeschwister, "Nestgeschwister", "Kinder")
            End With
            If _frmCreateNestverweise.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' In multi-select mode every ring number chosen in the dialog is collected; a
                ' cancelled dialog ends the method without changes.
                For Each Ringnummer In _frmCreateNestverweise.RingnummerData
                    lRingnummern.Add(Ringnummer)
                Next
            Else
                Exit Sub
            End If
        Else
            ' Single mode uses the same create dialog as DoCarryOn, so the settings made here
            ' (IsBeringung, titles) stay on the shared instance.
            If _frmCreateBeobachtung Is Nothing Then _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
            With _frmCreateBeobachtung
                .IsHomeZentrale = IsHomeZentrale
                .IsBeringung = IsBeringung
                .Titel = "Nestverweis"
                .Ueberschrift = VerweisBezeichnung(ID_VerweisTyp, ID_VerweisTyp_Verweis) & " erfassen"
            End With
            If _frmCreateBeobachtung.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Ringnummer = _frmCreateBeobachtung.RingnummerData
                ' OK without a ring number is treated like cancel.
                If Ringnummer Is Nothing Then Exit Sub
                lRingnummern.Add(Ringnummer)
            Else
                Exit Sub
            End If
        End If
        ' Nothing chosen means no references, no status change and no reload.
        If lRingnummern.Count = 0 Then Exit Sub
        '
        Anzahl_1 = lRingnummern.Count
        For Each Ringnummer In lRingnummern
            'Wird die eigene Ringnummer erfasst, kann diese natürlich nicht hinzugefügt werden
            If Beobachtung.RingnummerText(True, False, "") = Ringnummer.RingnummerText(True, False, "") Then
                Anzahl_4 += 1
                Continue For
            End If
            '
            'wenn für Nestgeschwister (Nestlinge) Beringung: prüfen, ob Beringung vorhanden ist
            If IsBeringung Then
                ' Only for ringing references: the ring centre is found by code and asked whether
                ' this series and number is already used; such rings go to Anzahl_3 and are not
                ' added.
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Ringnummer.Zentrale).IsRingUsed(Ringnummer.Ringserie, Ringnummer.Ringnummer) Then
                    Anzahl_3 += 1
                    Continue For
                End If
            End If
            '
            'ist das überhaupt möglich?
            'wenn ja, fügen wir den Verweis hinzu
            If Not Beobachtung.CanAddVerweis(Ringnummer) Then
                Anzahl_4 += 1
                Continue For
            End If
            ' The observation's own reference type is set only while it is not yet in a nest, so
            ' an existing nest membership keeps its type.
            If Not (Beobachtung.IsInNest) Then
                Beobachtung.ID_Verweistyp = ID_VerweisTyp
            End If
            ' Each accepted ring number is added separately, so a list of five can end with any
            ' mix of added and skipped entries.
            Beobachtung.AddVerweis(Ringnummer, ID_VerweisTyp_Verweis, False)
            Anzahl_2 += 1
        Next
        '
        Select Case Beobachtung.ID_Verweistyp
            Case clsEnums.eVerweisTyp.Kind
            Case clsEnums.eVerweisTyp.Nestgeschwister
                Statusangaben.SetzeFundstatus(Functions.AnzahlJungvoegelToBStatus(Beobachtung.CountNestgeschwister))
        End Select
        '
        If Anzahl_3 + Anzahl_4 > 0 Then
            'nur zur Info:
            Select Case Anzahl_2
                ' Example: 5 picked, 3 added, 1 already ringed, 1 own ring gives "3 Nestverweise"
                ' plus one sentence per skip reason. The Information icon is used because Anzahl_2
                ' > 0. When everything was skipped, the Warning variant is shown instead.
                Case 1 : sb.Append("Es wurde 1 Nestverweis hinzugefügt.")
                Case 0 : sb.Append("Es wurden keine Nestverweise hinzugefügt.")
                Case Else : sb.Append("Es wurden " & Anzahl_2 & " Nestverweise hinzugefügt.")
            End Select
            Select Case Anzahl_3
                Case 1 : sb.Append($"{vbCrLf}{vbCrLf}1 Ringnummer konnte nicht hinzugefügt werden, da dafür schon eine Beringung vorhanden ist.")
                Case 0
                Case Else : sb.Append($"{vbCrLf}{vbCrLf}{Anzahl_3} Ringnummern konnten nicht hinzugefügt werden, da dafür schon Beringungen vorhanden sind.")
            End Select
            Select Case Anzahl_4
                Case 1 : sb.Append($"{vbCrLf}{vbCrLf}1 Ringnummer konnte nicht hinzugefügt werden, da sie bereits im Nest vorhanden ist.")
                Case 0
                Case Else : sb.Append($"{vbCrLf}{vbCrLf}{Anzahl_4} Ringnummern konnten nicht hinzugefügt werden, da sie bereits im Nest vorhanden sind.")
            End Select
            If Anzahl_2 > 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummern hinzugefügt", sb.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Ringnummern nicht hinzugefügt", sb.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
        End If
        '
        ReloadDataVerweise()
    End Sub

#End Region

#Region "Fundpunkt anzeigen"

    ''' <summary>
    ''' Does nothing without a point. Otherwise it builds a fresh point from the first coordinate
    ''' and passes it as the only geometry, so ShowInMap sets it as the find point.
    ''' </summary>
    Public Sub ShowInMap_Beobachtung()

        If Beobachtung.Point Is Nothing Then Exit Sub
        ShowInMap(Nothing, _App.NetObjects.Factory.CreatePoint(Beobachtung.Point.Coordinates(0)), Nothing)

    End Sub

    ''' <summary>
    ''' All geometries are passed as EPSG 4326 (WGS84). A flight route is drawn alone in blue; two
    ''' points are drawn red and blue. A single point geometry becomes the find point, and a single
    ''' non-point geometry is drawn red.
    ''' </summary>
    Private Sub ShowInMap(Optional PointBeringung As Geometry = Nothing,
                          Optional PointWiederfund As Geometry = Nothing,
                          Optional Flugstrecke As Geometry = Nothing)
        ' Returns before touching the cursor or the map when there is nothing to show.
        If PointBeringung Is Nothing And
           PointWiederfund Is Nothing And
           Flugstrecke Is Nothing Then Exit Sub
        Dim pt As NetTopologySuite.Geometries.Point
        Cursor = Cursors.WaitCursor
        UseWaitCursor = True
        With Map
            .AllowEdit = False
            .MapControlModus = clsMap.eMapControlModus.Browse
            ' Clears four geometry layers so that results from an earlier call do not stay on the
            ' map.
            .ClearGeometries(clsMap.eGeometrieTypes.Messungen)
            .ClearGeometries(clsMap.eGeometrieTypes.MessaeuleGPS)
            .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
            .ClearGeometries(clsMap.eGeometrieTypes.Suchgebiet)
            ' When a flight route is given, any points passed with it are ignored.
            If Flugstrecke Is Nothing Then
                If PointBeringung IsNot Nothing And PointWiederfund IsNot Nothing Then
                    .AddGeometrie(PointBeringung, 4326, Color.Red, Color.Black, 4, 50, True)
                    .AddGeometrie(PointWiederfund, 4326, Color.Blue, Color.Black, 4, 50, True)
                Else
                    If PointBeringung IsNot Nothing Then
                        ' Only a real point can be set as the find point; lines or polygons are
                        ' drawn as geometry instead.
                        If TypeOf PointBeringung Is NetTopologySuite.Geometries.Point Then
                            pt = PointBeringung
                            .SetFundpunkt(pt.X, pt.Y, 4326)
                        Else
                            .AddGeometrie(PointBeringung, 4326, Color.Red, Color.Black, 4, 50, True)
                        End If
                    End If
                    If PointWiederfund IsNot Nothing Then
                        If TypeOf PointWiederfund Is NetTopologySuite.Geometries.Point Then
                            pt = PointWiederfund
                            .SetFundpunkt(pt.X, pt.Y, 4326)
                        Else
                            .AddGeometrie(PointWiederfund, 4326, Color.Red, Color.Black, 4, 50, True)
                        End If
                    End If
                End If
            Else
                .AddGeometrie(Flugstrecke, 4326, Color.Blue, Color.Blue, 2, 50, True)
            End If
            ' The map is shown modally, so the cursor is reset only after the user closes it.
            .ShowDialog(Me)
        End With
        Cursor = Cursors.Default
        UseWaitCursor = False
    End Sub

#End Region

#Region "Daten prüfen und speichern"

    ''' <summary>
    ''' Resets the checker, runs the rule checks on Beobachtung and splits KorrekturData by
    ''' CanStore. Any item that cannot be stored is logged in Bemerkung and shown with OK only, and
    ''' the method returns False. Otherwise, storable findings are logged and the user is asked
    ''' Yes/No. With no findings the log is cleared and True is returned.
    ''' </summary>
    Private Function DoCheckBeobachtung() As Boolean
        Dim sb As New StringBuilder
        Dim MainInstruction, Footer As String
        Dim CommonButtons As TaskDialogCommonButtons
        Dim Result As DialogResult
        '
        MainInstruction = "Bei der Prüfung der eingegebenen Daten wurden folgende Fehler festgestellt:"
        Footer = "Bei diesen Fehlern kann der Datensatz nicht gespeichert werden." & vbCrLf & "Bitte korrigieren Sie die Fehler und speichern Sie anschließend den Datensatz."
        CommonButtons = TaskDialogCommonButtons.Ok
        '
        '------------------- Fehlerprotokoll erstellen -----------------------------------
        CheckBeobachtung.Reset()
        CheckBeobachtung.CheckBirdBaseBeobachtung(Beobachtung, False)
        '------------------- Fehlerprotokoll zeigen --------------------------------------
        sb.Clear()
        ' The empty If branch selects only items with CanStore False; the second loop below uses
        ' the reverse test.
        For Each KorrekturItem In CheckBeobachtung.KorrekturData
            If KorrekturItem.CanStore Then
            Else
                If sb.Length > 0 Then sb.Append(vbCrLf)
                sb.Append(clsEnums.GetEnumDescription(KorrekturItem.ID_KorrekturTyp))
            End If
        Next
        If sb.Length > 0 Then
            Bemerkung.FehlerprotokollZeigen(sb.ToString)
            'Die Anzeige als Ballontip sollten wir unterlassen (das legt sich einfach über die anderen Ballontips, die dann nicht mehr da sind!)
            UseWaitCursor = False : Cursor = Cursors.Default : System.Windows.Forms.Application.DoEvents()
            ShowTaskDialog(_App.Version.AppTitle, MainInstruction, sb.ToString, CommonButtons, Microsoft.Samples.TaskDialogIcon.Warning, 250, Footer, True)
            Return False
        Else
            sb.Clear()
            For Each KorrekturItem In CheckBeobachtung.KorrekturData
                If Not KorrekturItem.CanStore Then
                Else
                    If sb.Length > 0 Then sb.Append(vbCrLf)
                    sb.Append(clsEnums.GetEnumDescription(KorrekturItem.ID_KorrekturTyp))
                End If
            Next
            If sb.Length > 0 Then
                Bemerkung.FehlerprotokollZeigen(sb.ToString)
                ' The question is appended after the log has been written, so Bemerkung receives
                ' only the findings.
                sb.Append($"{vbCrLf}{vbCrLf}{"Möchten Sie diesen Datensatz trotzdem speichern?"}")
                CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No
                Footer = "Bei diesen Fehlern kann der Datensatz trotzdem gespeichert werden." & vbCrLf & "Der Datensatz wird jedoch ggf. als korrekturpflichtig markiert."
                UseWaitCursor = False : Cursor = Cursors.Default : System.Windows.Forms.Application.DoEvents()
                Result = ShowTaskDialog(_App.Version.AppTitle, MainInstruction, sb.ToString, CommonButtons, Microsoft.Samples.TaskDialogIcon.Warning, 250, Footer, True)
                ' Any answer other than Yes, including closing the dialog, blocks the save.
                If Result = System.Windows.Forms.DialogResult.Yes Then Return True
                Return False
            Else
                Bemerkung.FehlerprotokollZeigen("")
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Fills a TaskDialog and shows it through clsThemenKontext.Zeige with this form as owner,
    ''' returning that call's integer result. A blank or whitespace title is replaced with the
    ''' application title. The footer starts collapsed, with German expand and collapse captions.
    ''' </summary>
    Private Function ShowTaskDialog(sWindowTitle As String, sMainInstruction As String, sContent As String, CommonButtons As TaskDialogCommonButtons,
                                   MainIcon As TaskDialogIcon, Width As Integer, Footer As String, ExpandFooterArea As Boolean) As Integer
        Dim td As New TaskDialog
        Dim intResult As Integer
        '
        If sWindowTitle.Trim = "" Then sWindowTitle = _App.Version.AppTitle
        With td
            .WindowTitle = sWindowTitle
            .MainInstruction = sMainInstruction
            .MainIcon = MainIcon
            .Content = sContent
            .CommonButtons = CommonButtons
            .Width = Width
            .Footer = Footer
            .ExpandFooterArea = ExpandFooterArea
            .ExpandedControlText = "Weniger Informationen"
            .CollapsedControlText = "Mehr Informationen"
            .ExpandedByDefault = False
            .FooterIcon = Microsoft.Samples.TaskDialogIcon.Information
        End With
        '
        intResult = clsThemenKontext.Zeige(td, Me)
        Return intResult
        '
    End Function

    ''' <summary>
    ''' Collects required-field messages in a fixed order: general, place, species, status. IsFocus
    ''' records whether a field has already been focused. The place field is focused only when no
    ''' earlier check did, and the flag is then handed on to the later section checks.
    ''' </summary>
    Private Function DoCheckStoreData() As List(Of String)
        Dim lErrors As New List(Of String)
        Dim IsFocus As Boolean

        'Allgemein
        lErrors.AddRange(Allgemein.PruefePflichtfelder(IsFocus))

        'Ort
        If Valid_Ort Is Nothing Then
            ' The wording depends on the find type: a ringing asks for the ringing place, every
            ' other type asks for the find place.
            Select Case _Beobachtung.ID_FundTyp
                Case = clsEnums.eFundTyp.Beringung
                    lErrors.Add("Bitte geben Sie einen Beringungsort an.")
                Case Else
                    lErrors.Add("Bitte geben Sie einen Fundort an.")
            End Select
            If Not IsFocus Then
                Ortsdaten.FokusOrt()
                IsFocus = True
            End If
        End If

        'Art
        lErrors.AddRange(Artangaben.PruefePflichtfelder(IsFocus))

        'Status
        lErrors.AddRange(Statusangaben.PruefePflichtfelder(IsFocus))

        ' An empty list means every required field is filled; Store relies on this to continue.
        Return lErrors

    End Function

#End Region

#Region "Daten in Beobachtung schreiben und speichern, wichtige Tables aktualisieren"


    ''' <summary>
    ''' First copies every section into the object, then applies the place edits held in form
    ''' fields. Every path returns True.
    ''' </summary>
    Private Function WriteDataToBeobachtung() As Boolean

        SaveBereicheInBeobachtung()

        With Beobachtung
            ' A place is set only when a new place GUID was chosen; the coordinate lock state
            ' travels with it.
            If Not GUID_Empty(_NewGUID_Ort) Then
                .SetOrt(_NewGUID_Ort, Ortsdaten.IsKoordinatenGesperrt)
            End If

            ' The vector takes priority over coordinates. A positive distance sets direction and
            ' distance; otherwise coordinates are set when either value is nonzero. For example,
            ' X=8.5 and Y=0 calls SetKoords(8.5, 0), while X=0 and Y=0 counts as no new
            ' coordinates.
            If _NewVector_Meter > 0 Then
                .SetVector(_NewVector_Grad, _NewVector_Meter)
            ElseIf _NewPoint_Y <> 0 Or _NewPoint_X <> 0 Then
                .SetKoords(_NewPoint_X, _NewPoint_Y)
            End If

            'merken, ob der Ort gesperrt oder nicht war
            .Flag_CoordsLocked = Ortsdaten.IsKoordinatenGesperrt

            ' A non-numeric count clears the value to Nothing instead of storing text.
            If IsNumber(Verweise.AnzahlUnberingt) Then
                .AnzahlUnberingt = Verweise.AnzahlUnberingt
            Else
                .AnzahlUnberingt = Nothing
            End If

            'bei Beringung mit ID_Umberingung: ID_Fundtyp ändern
            If Beobachtung.HasUmberingung Then
                .ID_FundTyp = clsEnums.eFundTyp.Beringungskontrolle
            End If

        End With
        Return True
    End Function

    ''' <summary>
    ''' Writes the inputs of the section controls into Beobachtung; callers run it before checks,
    ''' storing or refreshing so that no input is lost.
    ''' </summary>
    Private Sub SaveBereicheInBeobachtung()
        Allgemein.SaveData()

        Artangaben.SaveData()
        Biometrie.SaveData()
        Ortsdaten.SaveData()
        Statusangaben.SaveData()
        Sonderkennzeichen.SaveData()
        Bemerkung.SaveData()
    End Sub

    ''' <summary>
    ''' Saves the sections first so that the reload in RefreshForm(True) starts from the current
    ''' inputs.
    ''' </summary>
    Private Sub RefreshComboBoxen()
        SaveBereicheInBeobachtung()
        RefreshForm(True)
    End Sub

    ''' <summary>
    ''' Clears the cached lookup tables of six sections; Biometrie is not part of this list.
    ''' </summary>
    Private Sub ResetComboDataTables()

        Allgemein.ClearDataTables()
        Ortsdaten.ClearDataTables()
        Artangaben.ClearDataTables()
        Statusangaben.ClearDataTables()
        Sonderkennzeichen.ClearDataTables()
        Bemerkung.ClearDataTables()

    End Sub


    ''' <summary>
    ''' Returns False without storing when the form is not editable, and passes on a failed Store of
    ''' the object.
    ''' </summary>
    Private Function StoreData() As Boolean
        If CanEdit = False Then Return False
        If Beobachtung.Store(True, True, True) = False Then Return False
        Return True
    End Function


    ''' <summary>
    ''' Saves the current record through Store, then either asks for a new ring number or keeps the
    ''' same one. It builds a new observation prefilled from the saved one and loads it into the
    ''' form as writable. It returns False when saving fails, the dialog is cancelled or no ring
    ''' number is returned.
    ''' </summary>
    Private Function DoCarryOn(IsBeringung As Boolean,
                               IsHomeZentrale As Boolean,
                               IsSameRingnummer As Boolean) As Boolean
        Dim Ringnummer As clsBirdBaseRingnummer
        Dim Beringungen As clsBirdBaseBeobachtungen
        Dim lBeobachtung As New clsBirdBaseBeobachtung(_App)
        '
        If Not Store() Then Return False

        If Not IsSameRingnummer Then
            If _frmCreateBeobachtung Is Nothing Then _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
            With _frmCreateBeobachtung
                .IsHomeZentrale = IsHomeZentrale
                .IsBeringung = IsBeringung
                ' The dialog is prefilled only when the current record's centre is of the
                ' requested kind (home or not); otherwise series and number start empty.
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_Beobachtung.Zentrale).IsHomeZentrale = IsHomeZentrale Then
                    .Init_GUID_Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_Beobachtung.Zentrale).GUID_Zentrale
                    If IsHomeZentrale Then
                        ' When the registry setting "UseHochzaehlen" is true (default "0"), series
                        ' and number are left blank for the dialog to fill.
                        If CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "Forms.BirdBase.frmCreateBeobachtung", "UseHochzaehlen", "0")) Then
                            .Init_GUID_Ringserie = ""
                            .Init_Ringnummer = ""
                        Else
                            ' SQL Server and PostgreSQL compare centre and series
                            ' case-insensitively with UPPER; other database systems use plain
                            ' equality. Single quotes in the values are doubled, and NZ turns a
                            ' missing result into "".
                            Select Case _App.Database.DBMS
                                Case Enums.eDBMS.SqlServer,
                                     Enums.eDBMS.PostgreSQL
                                    .Init_GUID_Ringserie = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ringserie", "tblRingserien",
                                                                                             "Flag_Deleted=0 AND UPPER(Zentrale)=UPPER('" & Replace(_Beobachtung.Zentrale, "'", "''") & "') AND UPPER(Ringserie)=UPPER('" & Replace(_Beobachtung.Ringserie, "'", "''") & "')", 0, Nothing, True), "").ToString
                                Case Else
                                    .Init_GUID_Ringserie = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ringserie", "tblRingserien",
                                                                                             "Flag_Deleted=0 AND Zentrale='" & Replace(_Beobachtung.Zentrale, "'", "''") & "' AND Ringserie='" & Replace(_Beobachtung.Ringserie, "'", "''") & "'", 0, Nothing, True), "").ToString
                            End Select
                            .Init_Ringnummer = _Beobachtung.Ringnummer
                        End If
                    Else
                        ' With this option set, centres that are not the home centre get a fixed
                        ' series GUID instead of a database lookup.
                        If _App.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                            .Init_GUID_Ringserie = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
                        Else
                            Select Case _App.Database.DBMS
                                Case Enums.eDBMS.SqlServer,
                                     Enums.eDBMS.PostgreSQL
                                    .Init_GUID_Ringserie = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ringserie", "tblRingserien",
                                                                                             "Flag_Deleted=0 AND UPPER(Zentrale)=UPPER('" & Replace(_Beobachtung.Zentrale, "'", "''") & "') AND UPPER(Ringserie)=UPPER('" & Replace(_Beobachtung.Ringserie, "'", "''") & "')", 0, Nothing, True), "").ToString
                                Case Else
                                    .Init_GUID_Ringserie = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ringserie", "tblRingserien",
                                                                                             "Flag_Deleted=0 AND Zentrale='" & Replace(_Beobachtung.Zentrale, "'", "''") & "' AND Ringserie='" & Replace(_Beobachtung.Ringserie, "'", "''") & "'", 0, Nothing, True), "").ToString
                            End Select
                        End If
                        .Init_Ringnummer = _Beobachtung.Ringnummer
                    End If
                Else
                    .Init_GUID_Ringserie = ""
                    .Init_Ringnummer = ""
                End If
            End With
            If _frmCreateBeobachtung.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Ringnummer = _frmCreateBeobachtung.RingnummerData
                If Ringnummer Is Nothing Then Return False

                Beringungen = New clsBirdBaseBeobachtungen(_App)
                ' The chosen ring number is loaded into a collection. Species and sex come from
                ' its first entry, and its ringing becomes the form's Beringung.
                Beringungen.SetNewRingnummer(Ringnummer, True, "", True, False)

                lBeobachtung.ID_Art = Beringungen.First_ID_Art
                lBeobachtung.ID_Geschlecht = Beringungen.First_ID_Geschlecht
                lBeobachtung.Zentrale = Ringnummer.Zentrale
                lBeobachtung.Ringserie = Ringnummer.Ringserie
                lBeobachtung.Ringnummer = Ringnummer.Ringnummer
                Me.Beringung = Beringungen.Beringung
            Else
                Return False
            End If
        Else
            ' The same ring means the same bird, so its identity fields are copied unchanged.
            lBeobachtung.ID_Art = _Beobachtung.ID_Art
            lBeobachtung.ID_Geschlecht = _Beobachtung.ID_Geschlecht
            lBeobachtung.Zentrale = _Beobachtung.Zentrale
            lBeobachtung.Ringserie = _Beobachtung.Ringserie
            lBeobachtung.Ringnummer = _Beobachtung.Ringnummer
        End If
        '
        If IsBeringung Then
            lBeobachtung.ID_FundTyp = clsEnums.eFundTyp.Beringung
        Else
            lBeobachtung.ID_FundTyp = clsEnums.eFundTyp.Fund
        End If
        '
        If IsSameRingnummer Then
            lBeobachtung.GUID_Beobachter = _Beobachtung.GUID_Beobachter
            lBeobachtung.GUID_Herkunft = _Beobachtung.GUID_Herkunft
            lBeobachtung.ID_GenauigkeitDatum = _Beobachtung.ID_GenauigkeitDatum
            lBeobachtung.ID_Toleranz = _Beobachtung.ID_Toleranz
            lBeobachtung.GUID_Ort = _Beobachtung.GUID_Ort
            lBeobachtung.xWGS84 = _Beobachtung.xWGS84
            lBeobachtung.yWGS84 = _Beobachtung.yWGS84
            lBeobachtung.Vector_Grad = _Beobachtung.Vector_Grad
            lBeobachtung.Vector_Meter = _Beobachtung.Vector_Meter
            lBeobachtung.Ortsbezeichnung = _Beobachtung.Ortsbezeichnung
            'Für Nest-Verweise benötigen wir auch die gleichen Funddaten
            lBeobachtung.ID_Fundzustand = _Beobachtung.ID_Fundzustand
            lBeobachtung.ID_Fundursache = _Beobachtung.ID_Fundursache
            '
            lBeobachtung.ID_ArtSonderkennzeichen = _Beobachtung.ID_ArtSonderkennzeichen
            lBeobachtung.ID_InhaltSonderkennzeichen = _Beobachtung.ID_InhaltSonderkennzeichen
            lBeobachtung.Sonderkennzeichen = _Beobachtung.Sonderkennzeichen
        Else
            lBeobachtung.Datum = _Beobachtung.Datum
            lBeobachtung.GUID_Beobachter = _Beobachtung.GUID_Beobachter
            lBeobachtung.GUID_Herkunft = _Beobachtung.GUID_Herkunft
            lBeobachtung.ID_GenauigkeitDatum = _Beobachtung.ID_GenauigkeitDatum
            lBeobachtung.ID_Toleranz = _Beobachtung.ID_Toleranz
            lBeobachtung.GUID_Ort = _Beobachtung.GUID_Ort
            lBeobachtung.xWGS84 = _Beobachtung.xWGS84
            lBeobachtung.yWGS84 = _Beobachtung.yWGS84
            lBeobachtung.Vector_Grad = _Beobachtung.Vector_Grad
            lBeobachtung.Vector_Meter = _Beobachtung.Vector_Meter
            lBeobachtung.Ortsbezeichnung = _Beobachtung.Ortsbezeichnung
            If Not IsBeringung Then
                lBeobachtung.ID_Fundzustand = _Beobachtung.ID_Fundzustand
                lBeobachtung.ID_Fundursache = _Beobachtung.ID_Fundursache
            End If
        End If
        '
        Beobachtung = lBeobachtung
        Me.IsWriteProtected = False
        RefreshForm(False)
        Return True
    End Function

    ''' <summary>
    ''' Closes without any check or save and reports Cancel to the caller.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' The form closes only after a successful Store; on failure it stays open with the errors
    ''' shown.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If Not Store() Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Runs the save pipeline: wait cursor, close popup, required-field check, writing into the
    ''' object, change test, rule check, then storing. Each return path resets the cursor, and each
    ''' failure shows its own message or dialog.
    ''' </summary>
    Private Function Store() As Boolean
        Dim CommonButtons As TaskDialogCommonButtons
        Dim Footer As String
        Dim lErrors As List(Of String)
        Dim sError As String
        '
        CommonButtons = TaskDialogCommonButtons.Ok
        Footer = "Bei diesen Fehlern kann der Datensatz nicht gespeichert werden." & vbCrLf & "Bitte korrigieren Sie die Fehler und speichern Sie anschließend den Datensatz."
        '
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        ' Processes pending messages so that the wait cursor appears before the checks start.
        System.Windows.Forms.Application.DoEvents()
        ClosePopup()

        'Daten prüfen
        lErrors = DoCheckStoreData()
        If lErrors.Count > 0 Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            '
            'Fehlerprotokoll erstellen 
            sError = StringListToString(lErrors, "", "", True, "", vbCrLf)
            '
            'Fehlerprotokoll zeigen
            Bemerkung.FehlerprotokollZeigen(sError)
            'ggf. einen Task Dialog zeigen
            ShowTaskDialog(_App.Version.AppTitle,
                              "Die Daten konnten nicht gespeichert werden.",
                              sError, CommonButtons,
                              Microsoft.Samples.TaskDialogIcon.Warning,
                              250, Footer, True)
            Return False
        Else
            ' Clears an earlier error log once the required fields pass.
            Bemerkung.FehlerprotokollZeigen("")
        End If

        'Daten in Beobachtung schreiben
        If Not WriteDataToBeobachtung() Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If

        'und speichern
        If Not (Beobachtung.HasChanges Or Beobachtung.HasChangesSonderkennzeichen) Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            Return True
        End If
        ' DoCheckBeobachtung shows its own dialogs, so only the cursor is reset here.
        If Not DoCheckBeobachtung() Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            Return False
        End If
        If Not StoreData() Then
            UseWaitCursor = False
            Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If

        UseWaitCursor = False
        Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
        Return True
    End Function

#End Region

End Class
End Namespace
