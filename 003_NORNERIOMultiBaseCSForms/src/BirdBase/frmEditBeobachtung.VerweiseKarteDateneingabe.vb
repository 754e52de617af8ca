' Manages the reference and alias grids, the map view and the date and colour helpers of the
' observation edit form. Deleting reads the key columns of each selected grid record, hands them
' to the `Beobachtung` object, then reloads the grid. Creating references opens a ring-number
' dialog that is kept in a form field and reused: either the multi-select or the single-select
' dialog. The chosen ring numbers are filtered, added to `Beobachtung`, and, for the `Jungvogel`
' type, `txtFundstatusW` is recomputed from the nest sibling count. `ShowInMap` clears the map's
' geometry layers, draws points or a line in SRID 4326 and shows the map modally. The date
' pickers, `ClosePopup` and `RefreshBackColors` apply positioning and option settings to the input
' controls.
#Region "Imports"

Imports System.Text
Imports DevExpress.Utils.Layout
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces.MultiBase
Imports NORNERIO.Standard.Base
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.UserControls

Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Styles
Imports System.Collections.Generic
Imports System.Drawing.Printing
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Navigator

Imports System.Windows.Forms
Imports System.Drawing

Imports NORNERIO.MultiBaseCS.UserControls.clsMap
Imports NetTopologySuite.Operation.Distance

Imports Syncfusion.Windows.Forms.Grid


#End Region 'Imports

Namespace BirdBase

Partial Public Class frmEditBeobachtung
    Inherits KryptonForm

#Region "Ring aktionen"
    Private Sub DeleteSelectedVerweise()

        ' With nothing selected, the method returns before touching `Beobachtung`, so neither the
        ' find status nor the grid is refreshed.
        If GridGroupingControlNestVerweise.Table.SelectedRecords.Count = 0 Then
            Exit Sub
        End If

        Dim strRingnummerGuid As String
        Dim strZentrale As String
        Dim strSerie As String
        Dim strRing As String

        For Each Row As SelectedRecord In GridGroupingControlNestVerweise.Table.SelectedRecords

            ' `NZ` turns a null cell into an empty string, so a record without a GUID or ring part
            ' still reaches `DeleteVerweis` with "" instead of failing on `ToString`.
            strRingnummerGuid = NZ(Row.Record.GetData.Item("GUID_Verweis"), "").ToString
            strZentrale = NZ(Row.Record.GetData.Item("Zentrale"), "").ToString
            strSerie = NZ(Row.Record.GetData.Item("Ringserie"), "").ToString
            strRing = NZ(Row.Record.GetData.Item("Ringnummer"), "").ToString

            Beobachtung.DeleteVerweis(strRingnummerGuid, strZentrale, strSerie, strRing)
        Next Row

        ' Deleting references changes the number of nest siblings, so for a `Jungvogel`-type
        ' observation the find status is derived again from `CountNestgeschwister`; the `Altvogel`
        ' case leaves the field as it is.
        Select Case Beobachtung.ID_Verweistyp

            Case eVerweisTyp.Jungvogel

                txtFundstatusW.Value = Functions.AnzahlJungvoegelToBStatus(Beobachtung.CountNestgeschwister)

            Case eVerweisTyp.Altvogel

        End Select

        ' Runs after every deletion and after the status update, so the grid is rebuilt once
        ' rather than per record.
        ReloadDataVerweise()

    End Sub

    ''' <summary>
    ''' Works like `DeleteSelectedVerweise` but on the alias grid and its `GUID_RingnummerAlias`
    ''' column, with no find-status update afterwards.
    ''' </summary>
    Private Sub DeleteSelectedAlias()

        If GridGroupingControlAlias.Table.SelectedRecords.Count = 0 Then
            Exit Sub
        End If

        Dim strRingnummerGuid As String
        Dim strZentrale As String
        Dim strSerie As String
        Dim strRing As String

        For Each Row As SelectedRecord In GridGroupingControlAlias.Table.SelectedRecords

            strRingnummerGuid = NZ(Row.Record.GetData.Item("GUID_RingnummerAlias"), "").ToString
            strZentrale = NZ(Row.Record.GetData.Item("Zentrale"), "").ToString
            strSerie = NZ(Row.Record.GetData.Item("Ringserie"), "").ToString
            strRing = NZ(Row.Record.GetData.Item("Ringnummer"), "").ToString

            Beobachtung.DeleteAlias(strRingnummerGuid, strZentrale, strSerie, strRing)
        Next Row

        ReloadDataAlias()

    End Sub

    ''' <summary>
    ''' Collects ring numbers from one of the two creation dialogs and adds each acceptable one as a
    ''' reference. It passes True as the last `AddVerweis` argument, where `CreateVerweis` passes
    ''' False, and it has no used-ring check, no find-status update and no message box.
    ''' </summary>
    Private Sub CreateVerweisInfo(ID_VerweisTyp As eVerweisTyp, ID_VerweisTyp_Verweis As eVerweisTyp, IsHomeZentrale As Boolean, IsMultiSelect As Boolean)

        Dim Ringnummern As New List(Of clsBirdBaseRingnummer)
        Dim Ringnummer As clsBirdBaseRingnummer
        Dim AnzahlHinzugefuegt As Integer = 0
        Dim AnzahlHinzugefuegtVerweis As Integer = 0

        Dim AnzahlVorhanden As Integer = 0
        Dim AnzahlUnberingtVorhanden As Integer = 0

        Dim strMsg As New StringBuilder

        If IsMultiSelect Then

            ' The dialog is created once and kept in the field, so later calls reuse the same
            ' instance; only `IsHomeZentrale` is set again each time.
            If _frmCreateNestverweise Is Nothing Then
                _frmCreateNestverweise = New frmCreateNestverweise(_App)
            End If

            With _frmCreateNestverweise
                .IsHomeZentrale = IsHomeZentrale
            End With

            ' Cancelling the dialog ends the method without changing `Beobachtung` or reloading
            ' the grid.
            If _frmCreateNestverweise.ShowDialog() = DialogResult.OK Then

                For Each Ringnummer In _frmCreateNestverweise.RingnummerData
                    Ringnummern.Add(Ringnummer)
                Next Ringnummer

            Else

                Exit Sub

            End If

        Else

            If _frmCreateBeobachtung Is Nothing Then
                _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
            End If

            With _frmCreateBeobachtung
                .IsHomeZentrale = IsHomeZentrale
                ' Here the single-select dialog is always opened with `IsBeringung` False, unlike
                ' `CreateVerweis`, which derives it from the two reference types.
                .IsBeringung = False
            End With

            If _frmCreateBeobachtung.ShowDialog() = DialogResult.OK Then

                Ringnummer = _frmCreateBeobachtung.RingnummerData

                ' An OK result can still carry no ring number; that case is treated like a cancel.
                If Ringnummer Is Nothing Then
                    Exit Sub
                End If

                Ringnummern.Add(Ringnummer)

            Else

                Exit Sub

            End If

        End If

        If Ringnummern.Count = 0 Then
            Exit Sub
        End If

        AnzahlVorhanden = Ringnummern.Count

        For Each Ringnummer In Ringnummern

            ' A ring number equal to the observation's own ring is skipped, so an observation
            ' never references itself; the text comparison uses the same formatting arguments on
            ' both sides.
            If Beobachtung.RingnummerText(True, False, "") = Ringnummer.RingnummerText(True, False, "") Then
                'Beobachtung
                AnzahlUnberingtVorhanden += 1
                Continue For
            End If

            If Not Beobachtung.CanAddVerweis(Ringnummer) Then
                AnzahlUnberingtVorhanden += 1
                Continue For
            End If

            ' The observation's own reference type is set only while it is not yet in a nest, so
            ' the first added reference decides it and later additions keep it.
            If Not Beobachtung.IsInNest Then
                Beobachtung.ID_Verweistyp = ID_VerweisTyp
            End If

            Beobachtung.AddVerweis(Ringnummer, ID_VerweisTyp_Verweis, True)
            AnzahlHinzugefuegtVerweis += 1

        Next Ringnummer

        ReloadDataVerweise()

    End Sub

    ''' <summary>
    ''' Shows a ring-number dialog, filters the chosen rings, adds each remaining one to
    ''' `Beobachtung` as a reference of type `ID_VerweisTyp_Verweis`, refreshes the find status and
    ''' reports any rejected rings in a message box. `IsMultiSelect` chooses between the
    ''' nest-reference dialog and the single observation dialog.
    ''' </summary>
    Private Sub CreateVerweis(ID_VerweisTyp As eVerweisTyp, ID_VerweisTyp_Verweis As eVerweisTyp, IsHomeZentrale As Boolean, IsMultiSelect As Boolean)

        Dim Ringnummern As New List(Of clsBirdBaseRingnummer)
        Dim IsBeringung As Boolean = False
        Dim Ringnummer As clsBirdBaseRingnummer
        Dim AnzahlVorhanden As Integer = 0

        Dim AnzahlHinzugefuegt As Integer = 0
        Dim AnzahlHinzugefuegtVerweis As Integer = 0

        Dim AnzahlUnberingtVorhanden As Integer = 0

        Dim strMsg As New StringBuilder

        ' For both outer types, `IsBeringung` becomes True only when the referenced bird is
        ' `Jungvogel`; any other combination leaves it False. It is passed to the single-select
        ' dialog and turns on the used-ring check below.
        Select Case ID_VerweisTyp

            Case eVerweisTyp.Jungvogel

                Select Case ID_VerweisTyp_Verweis
                    Case eVerweisTyp.Altvogel
                        IsBeringung = False
                    Case eVerweisTyp.Jungvogel
                        IsBeringung = True
                End Select


            Case eVerweisTyp.Altvogel

                Select Case ID_VerweisTyp_Verweis
                    Case eVerweisTyp.Altvogel
                        IsBeringung = False
                    Case eVerweisTyp.Jungvogel
                        IsBeringung = True
                End Select


        End Select

        If IsMultiSelect Then

            If _frmCreateNestverweise Is Nothing Then
                _frmCreateNestverweise = New frmCreateNestverweise(_App)
            End If

            With _frmCreateNestverweise
                .IsHomeZentrale = IsHomeZentrale
            End With

            If _frmCreateNestverweise.ShowDialog() = DialogResult.OK Then

                For Each Ringnummer In _frmCreateNestverweise.RingnummerData
                    Ringnummern.Add(Ringnummer)
                Next Ringnummer

            Else

                Exit Sub

            End If

        Else

            If _frmCreateBeobachtung Is Nothing Then
                _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
            End If

            With _frmCreateBeobachtung
                .IsHomeZentrale = IsHomeZentrale
                ' Only the single-select dialog receives `IsBeringung`; the multi-select dialog is
                ' configured with `IsHomeZentrale` alone.
                .IsBeringung = IsBeringung
            End With

            If _frmCreateBeobachtung.ShowDialog() = DialogResult.OK Then

                Ringnummer = _frmCreateBeobachtung.RingnummerData

                If Ringnummer Is Nothing Then
                    Exit Sub
                End If

                Ringnummern.Add(Ringnummer)

            Else

                Exit Sub

            End If

        End If

        If Ringnummern.Count = 0 Then
            Exit Sub
        End If

        ' `AnzahlVorhanden` records how many rings came back from the dialog; the loop below
        ' splits them into added, self-referencing or present and already-used.
        AnzahlVorhanden = Ringnummern.Count


        For Each Ringnummer In Ringnummern

            ' A ring equal to the observation's own ring counts into `AnzahlUnberingtVorhanden`
            ' and is skipped, the same way as a ring `CanAddVerweis` rejects.
            If Beobachtung.RingnummerText(True, False, "") = Ringnummer.RingnummerText(True, False, "") Then
                'Beobachtung
                AnzahlUnberingtVorhanden += 1
                Continue For

            End If

            If IsBeringung Then

                ' The ring is looked up at the Zentrale named by its code. If that Zentrale
                ' reports the series and number as used, the ring is counted in
                ' `AnzahlHinzugefuegt`, which here counts rejections, and is not added.
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Ringnummer.Zentrale).IsRingUsed(Ringnummer.Ringserie, Ringnummer.Ringnummer) Then
                    AnzahlHinzugefuegt += 1
                    Continue For
                End If

            End If


            ' This check comes after the used-ring check, so a ring that is both used and rejected
            ' here is counted once, as used.
            If Not Beobachtung.CanAddVerweis(Ringnummer) Then
                AnzahlUnberingtVorhanden += 1
                Continue For
            End If

            If Not Beobachtung.IsInNest Then
                Beobachtung.ID_Verweistyp = ID_VerweisTyp
            End If

            Beobachtung.AddVerweis(Ringnummer, ID_VerweisTyp_Verweis, False)
            AnzahlHinzugefuegtVerweis += 1

        Next Ringnummer

        ' Recomputed after all additions, so the find status reflects the final number of nest
        ' siblings, not each step.
        Select Case Beobachtung.ID_Verweistyp

            Case eVerweisTyp.Jungvogel

                txtFundstatusW.Value = Functions.AnzahlJungvoegelToBStatus(Beobachtung.CountNestgeschwister)

            Case eVerweisTyp.Altvogel

        End Select

        ' The message appears only when at least one ring was rejected. For example, with 3 chosen
        ' rings, one equal to the observation's own ring and one already used, 1 reference is
        ' added and both the used-ring and the already-in-nest lines are appended.
        If AnzahlUnberingtVorhanden + AnzahlHinzugefuegt > 0 Then

            Select Case AnzahlHinzugefuegtVerweis
                Case 1
                    strMsg.Append("Es wurde 1 Nestverweis hinzugefügt.")
                Case 0
                    strMsg.Append("Es wurden keine Nestverweise hinzugefügt.")

                Case Else
                    strMsg.Append("Es wurden " & AnzahlHinzugefuegtVerweis & " Nestverweise hinzugefügt.")
            End Select

            Select Case AnzahlHinzugefuegt
                Case 1
                    strMsg.Append(vbNewLine & vbNewLine & "1 Ringnummer konnte nicht hinzugefügt werden, da dafür schon eine Beringung vorhanden ist.")
                Case 0

                Case Else
                    strMsg.Append(vbNewLine & vbNewLine & AnzahlHinzugefuegt & " Ringnummern konnten nicht hinzugefügt werden, da dafür schon Beringungen vorhanden sind.")
            End Select

            Select Case AnzahlUnberingtVorhanden
                Case 1
                    strMsg.Append(vbNewLine & vbNewLine & "1 Ringnummer konnte nicht hinzugefügt werden, da sie bereits im Nest vorhanden ist.")
                Case 0

                Case Else
                    strMsg.Append(vbNewLine & vbNewLine & AnzahlUnberingtVorhanden & " Ringnummern konnten nicht hinzugefügt werden, da sie bereits im Nest vorhanden sind.")
            End Select

            ' The information icon is used when at least one reference was added and the warning
            ' icon when none were, so a dialog made up entirely of rejections shows as a warning.
            If AnzahlHinzugefuegtVerweis > 0 Then
                MessageBox.Show(strMsg.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(strMsg.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End If

        ' Reloads even when nothing was added, as long as the dialog returned rings.
        ReloadDataVerweise()

    End Sub

#End Region 'Ring aktionen

#Region "Karte"

    ''' <summary>
    ''' Without a stored point the map is not opened. A new geometry is built from the first
    ''' coordinate of `Beobachtung.Point` and passed as `PointWiederfund` alone, so `ShowInMap`
    ''' takes its single-point branch.
    ''' </summary>
    Public Sub ShowInMap_Beobachtung()

        If Beobachtung.Point Is Nothing Then
            Exit Sub
        End If

        Dim Point As Geometry = _App.NetObjects.Factory.CreatePoint(Beobachtung.Point.Coordinates(0))

        ShowInMap(Nothing, Point, Nothing)

    End Sub

    ''' <summary>
    ''' Chooses one of three drawings: a flight line alone when `Flugstrecke` is given, two coloured
    ''' markers when both points are given, or one find point otherwise. All geometries are passed
    ''' with SRID 4326.
    ''' </summary>
    Private Sub ShowInMap(Optional ByVal PointBeringung As Geometry = Nothing, Optional ByVal PointWiederfund As Geometry = Nothing,
                          Optional ByVal Flugstrecke As Geometry = Nothing)

        'Setzt in der Karte den Fundpunkt

        If PointBeringung Is Nothing And PointWiederfund Is Nothing And Flugstrecke Is Nothing Then
            ' Returns before the cursor changes or the map is cleared when there is nothing to
            ' draw.
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        ' Editing is switched off and the find-point mode is set before drawing, and four geometry
        ' layers are cleared so that nothing from a previous call stays on the reused map.
        With Map

            .AllowEdit = False
            .MapControlModus = eMapControlModus.Fundpunktanzeige

            .ClearGeometries(eGeometrieTypes.UserGeometries)
            .ClearGeometries(eGeometrieTypes.Lines)
            .ClearGeometries(eGeometrieTypes.Points)
            .ClearGeometries(eGeometrieTypes.Fundpunkt)

            If Flugstrecke Is Nothing Then

                ' With both points present they are always added as geometries: red for
                ' `PointBeringung` and blue for `PointWiederfund`. `SetFundpunkt` is used only in
                ' the single-point branch.
                If PointBeringung IsNot Nothing And PointWiederfund IsNot Nothing Then

                    .AddGeometrie(PointBeringung, 4326, Color.Red, Color.Black, 4, 50, True)
                    .AddGeometrie(PointWiederfund, 4326, Color.Blue, Color.Black, 4, 50, True)

                Else

                    If PointBeringung IsNot Nothing Then
                        ' A real `Point` is placed through `SetFundpunkt` from its X and Y. Any
                        ' other geometry type is drawn in red with the same style as the two-point
                        ' case.
                        If TypeOf PointBeringung Is NetTopologySuite.Geometries.Point Then
                            Dim SetFundpunkt As NetTopologySuite.Geometries.Point = CType(PointBeringung, NetTopologySuite.Geometries.Point)
                            .SetFundpunkt(SetFundpunkt.X, SetFundpunkt.Y, 4326)
                        Else
                            .AddGeometrie(PointBeringung, 4326, Color.Red, Color.Black, 4, 50, True)
                        End If

                    End If

                    If PointWiederfund IsNot Nothing Then
                        If TypeOf PointWiederfund Is NetTopologySuite.Geometries.Point Then
                            Dim SetFundpunkt As NetTopologySuite.Geometries.Point = CType(PointWiederfund, NetTopologySuite.Geometries.Point)
                            .SetFundpunkt(SetFundpunkt.X, SetFundpunkt.Y, 4326)
                        Else
                            .AddGeometrie(PointWiederfund, 4326, Color.Red, Color.Black, 4, 50, True)
                        End If
                    End If

                End If

            Else

                ' When a flight line is given, both point arguments are ignored and only the blue
                ' line is drawn.
                .AddGeometrie(Flugstrecke, 4326, Color.Blue, Color.Blue, 2, 50, True)

            End If

            ' The map is shown modally, so the wait cursor set above is reset only after it
            ' closes.
            .ShowDialog(Nothing)

        End With

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

#End Region 'Karte

#Region "Dateneingabe"

    ''' <summary>
    ''' Opens a date picker under the date field and writes the chosen date back as dd.MM.yyyy text;
    ''' `Using` disposes the picker after each call.
    ''' </summary>
    Private Sub ShowDatePicker()

        Using frm As New frmDatePicker

        ' The field location is relative to `Header_Allgemein`, so it is converted to screen
        ' coordinates. It is then shifted right by the label width and down by the field height
        ' plus 25 pixels, so the picker opens below the input area.
        Dim Punkt As System.Drawing.Point = Header_Allgemein.PointToScreen(txtDatum.Location)
        Punkt.Offset(txtDatum.LabelWidth, txtDatum.Height + 25)

        With frm
            .Location = Punkt

            ' The picker is preset only when the current text parses as a date; otherwise it keeps
            ' its own default.
            If IsDate(txtDatum.Text) Then
                .Datum = CDate(txtDatum.Text)
            End If

            If .ShowDialog(Me) = DialogResult.OK Then
                txtDatum.Value = .Datum.ToString("dd.MM.yyyy")
            End If

        End With
        End Using
    End Sub

    ''' <summary>
    ''' Same placement and write-back as `ShowDatePicker`, but relative to `Header_Bemerkung` and
    ''' with a limited range.
    ''' </summary>
    Private Sub ShowDatePickerWiedervorlage()

        Using frm As New frmDatePicker

        Dim Punkt As System.Drawing.Point = Header_Bemerkung.PointToScreen(txtDatumWiedervorlage.Location)
        Punkt.Offset(txtDatumWiedervorlage.LabelWidth, txtDatumWiedervorlage.Height + 25)

        With frm

            .Location = Punkt

            ' The range runs from the current moment to the end of the tenth following year. If
            ' opened in year Y, the latest selectable date is 31 December of Y+10.
            .MinDate = Now()
            .MaxDate = New Date(Now().Year + 10, 12, 31)

            If IsDate(txtDatumWiedervorlage.Text) Then
                .Datum = CDate(txtDatumWiedervorlage.Text)
            End If

            If .ShowDialog(Me) = DialogResult.OK Then
                txtDatumWiedervorlage.Value = .Datum.ToString("dd.MM.yyyy")
            End If

        End With
        End Using

    End Sub

    ''' <summary>
    ''' Calls `ClosePopup(False)` on each popup-capable lookup field, from the general data fields
    ''' through the status and special-mark fields.
    ''' </summary>
    Private Sub ClosePopup()

        txtBeringer.ClosePopup(False)
        txtGenauigkeitDatum.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtToleranz.ClosePopup(False)
        txtArt.ClosePopup(False)
        txtAlter.ClosePopup(False)
        txtGeschlecht.ClosePopup(False)
        txtWirtsvogel.ClosePopup(False)
        txtBrutstatusW.ClosePopup(False)
        txtFundstatusW.ClosePopup(False)
        txtFundzustandW.ClosePopup(False)
        txtFundursacheW.ClosePopup(False)
        txtQualitaetW.ClosePopup(False)
        txtBStatus1B.ClosePopup(False)
        txtBrutstatusB.ClosePopup(False)
        txtBStatus3B.ClosePopup(False)
        txtBStatus4B.ClosePopup(False)
        txtQualitaetB.ClosePopup(False)

        txtSonderkennzeichenArt.ClosePopup(False)
        txtSonderkennzeichenInhalt.ClosePopup(False)

        txtBearbeitungsstatus.ClosePopup(False)

    End Sub

    ''' <summary>
    ''' Applies the two view options. `IsMarkRequiredControls` colours required fields with the
    ''' required-field colour, or white when off. `IsMarkActiveControl` turns the active-field
    ''' colour on or off for every input control listed.
    ''' </summary>
    Private Sub RefreshBackColors()

        Dim MarkControls As Boolean
        Dim MarkActiveControl As Boolean

        MarkControls = _App.Optionen.ViewSettings.IsMarkRequiredControls
        MarkActiveControl = _App.Optionen.ViewSettings.IsMarkActiveControl

        If MarkControls Then

            ' Ring number, Beringer, date and place count as required in every case once marking
            ' is on.
            txtRingnummer.TextBackColor = _App.System.EingabeRequiredFieldColor

            txtBeringer.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtDatum.TextBackColor = _App.System.EingabeRequiredFieldColor
            txtOrt.TextBackColor = _App.System.EingabeRequiredFieldColor

        Else

            txtRingnummer.TextBackColor = Color.White

            txtBeringer.TextBackColor = Color.White
            txtDatum.TextBackColor = Color.White
            txtOrt.TextBackColor = Color.White

        End If

        If Beobachtung IsNot Nothing Then

            ' `Art` and `Alter` are marked as required only for `Beringung` finds; with no
            ' `Beobachtung` loaded they stay white.
            If MarkControls And Beobachtung.ID_FundTyp = eFundTyp.Beringung Then

                txtArt.TextBackColor = _App.System.EingabeRequiredFieldColor
                txtAlter.TextBackColor = _App.System.EingabeRequiredFieldColor

            Else

                txtArt.TextBackColor = Color.White
                txtAlter.TextBackColor = Color.White

            End If

        Else

            txtArt.TextBackColor = Color.White
            txtAlter.TextBackColor = Color.White

        End If

        If Beobachtung IsNot Nothing Then

            ' The reverse rule applies to condition and cause: they are required only for finds
            ' that are not `Beringung`, and they stay white when no `Beobachtung` is loaded.
            If MarkControls And Beobachtung.ID_FundTyp <> eFundTyp.Beringung Then
                txtFundzustandW.TextBackColor = _App.System.EingabeRequiredFieldColor
                txtFundursacheW.TextBackColor = _App.System.EingabeRequiredFieldColor
            Else
                txtFundzustandW.TextBackColor = Color.White
                txtFundursacheW.TextBackColor = Color.White
            End If

        Else
            txtFundzustandW.TextBackColor = Color.White
            txtFundursacheW.TextBackColor = Color.White
        End If

        ''IsShowActiveBackColor
        txtRingnummer.IsShowActiveBackColor = MarkActiveControl
        ' The active colour is assigned even when highlighting is off, so switching the option on
        ' later needs only the flag.
        txtRingnummer.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBeringer.IsShowActiveBackColor = MarkActiveControl
        txtBeringer.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtDatum.IsShowActiveBackColor = MarkActiveControl
        txtDatum.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtDatumWiedervorlage.IsShowActiveBackColor = MarkActiveControl
        txtDatumWiedervorlage.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtGenauigkeitDatum.IsShowActiveBackColor = MarkActiveControl
        txtGenauigkeitDatum.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtHerkunft.IsShowActiveBackColor = MarkActiveControl
        txtHerkunft.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtArt.IsShowActiveBackColor = MarkActiveControl
        txtArt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAlter.IsShowActiveBackColor = MarkActiveControl
        txtAlter.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtGeschlecht.IsShowActiveBackColor = MarkActiveControl
        txtGeschlecht.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtWirtsvogel.IsShowActiveBackColor = MarkActiveControl
        txtWirtsvogel.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtFluegellaenge.IsShowActiveBackColor = MarkActiveControl
        txtFluegellaenge.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtTeilfederlaenge.IsShowActiveBackColor = MarkActiveControl
        txtTeilfederlaenge.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtGewicht.IsShowActiveBackColor = MarkActiveControl
        txtGewicht.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtFett.IsShowActiveBackColor = MarkActiveControl
        txtFett.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtMuskel.IsShowActiveBackColor = MarkActiveControl
        txtMuskel.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtOrt.IsShowActiveBackColor = MarkActiveControl
        txtOrt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtOrtsbezeichnung.IsShowActiveBackColor = MarkActiveControl
        txtOrtsbezeichnung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtKoordinaten.IsShowActiveBackColor = MarkActiveControl
        txtKoordinaten.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtRichtungskorrektur.IsShowActiveBackColor = MarkActiveControl
        txtRichtungskorrektur.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtToleranz.IsShowActiveBackColor = MarkActiveControl
        txtToleranz.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBrutstatusW.IsShowActiveBackColor = MarkActiveControl
        txtBrutstatusW.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtFundstatusW.IsShowActiveBackColor = MarkActiveControl
        txtFundstatusW.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtFundursacheW.IsShowActiveBackColor = MarkActiveControl
        txtFundursacheW.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtFundzustandW.IsShowActiveBackColor = MarkActiveControl
        txtFundzustandW.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtQualitaetW.IsShowActiveBackColor = MarkActiveControl
        txtQualitaetW.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBStatus1B.IsShowActiveBackColor = MarkActiveControl
        txtBStatus1B.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBStatus3B.IsShowActiveBackColor = MarkActiveControl
        txtBStatus3B.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBrutstatusB.IsShowActiveBackColor = MarkActiveControl
        txtBrutstatusB.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBStatus4B.IsShowActiveBackColor = MarkActiveControl
        txtBStatus4B.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtQualitaetB.IsShowActiveBackColor = MarkActiveControl
        txtQualitaetB.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtSonderkennzeichen.IsShowActiveBackColor = MarkActiveControl
        txtSonderkennzeichen.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtSonderkennzeichenArt.IsShowActiveBackColor = MarkActiveControl
        txtSonderkennzeichenArt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtSonderkennzeichenInhalt.IsShowActiveBackColor = MarkActiveControl
        txtSonderkennzeichenInhalt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBemerkung.IsShowActiveBackColor = MarkActiveControl
        txtBemerkung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBearbeitungsstatus.IsShowActiveBackColor = MarkActiveControl
        txtBearbeitungsstatus.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtAnzahlUnberingt.IsShowActiveBackColor = MarkActiveControl
        txtAnzahlUnberingt.TextActiveBackColor = _App.System.EingabeActiveFieldColor

    End Sub


#End Region  'Dateneingabe

End Class

End Namespace
