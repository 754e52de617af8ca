' Fills the ringing view of this control from the current Beobachtungen object, then refreshes the
' state of its buttons and section headers. ReloadData is the entry point: it copies the ringing
' record into the text fields, reloads place and species data, refills the alias, reference and
' main grids, and then calls RefreshDetails and RefreshButtons. RefreshButtons sets visibility,
' enabled state and the general header text from the record and Beringung_GUID_Daten, and ends by
' calling RefreshHeaders. RefreshHeaders builds the ringer label and the place header's heading,
' image and tooltip. ReloadData keeps the shared _LoadInProgress flag True while all of this runs.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Navigator
Imports NetTopologySuite.Index.Quadtree
Imports Syncfusion.GridHelperClasses.Windows
Imports Syncfusion.Windows.Forms.Grid.Grouping

Namespace BirdBase
Partial Public Class ctlBirdBase
    Inherits System.Windows.Forms.UserControl

#Region "Zusammengesetzte Form"

    ''' <summary>
    ''' ReloadDataset and GUID_Daten_Selected are passed only to FillDataGrid, while the alias and
    ''' reference grids are always refilled with False.
    ''' </summary>
    Private Sub ReloadData(Optional ReloadDataset As Boolean = False, Optional GUID_Daten_Selected As String = "")
        ' Stays True until every field, grid, button and header below has been refreshed, and is
        ' set back to False only on the last line.
        _LoadInProgress = True

        Me.txtRingnummer.Value = Me.Beobachtungen.RingnummerText(False, False, "")

        ' Runs before the HasBeringung check, so without a ringing record only the values
        ' ClearFields leaves remain and none of the fill below takes place.
        ClearFields()

        If Me.Beobachtungen.HasBeringung Then
            Me.txtBeringer.Value = Me.Beobachtungen.Beringung.BeobachterBirdBase

            ' The time is shown only when it is not midnight: 14:05 gives the "dd.MM.yyyy HH:mm"
            ' form, while 00:00 shows the date alone, even for an event really at midnight.
            If Me.Beobachtungen.Beringung.Datum.HasValue Then
                If Me.Beobachtungen.Beringung.Datum.Value.ToString("HH:mm") <> "00:00" Then
                    Me.txtDatum.Value = Me.Beobachtungen.Beringung.Datum.Value.ToString("dd.MM.yyyy HH:mm")
                Else
                    Me.txtDatum.Value = Me.Beobachtungen.Beringung.Datum.Value.ToString("dd.MM.yyyy")
                End If
            End If
            Me.txtGenauigkeitDatum.Value = Me.Beobachtungen.Beringung.GenauigkeitDatum
            Me.txtHerkunft.Value = Me.Beobachtungen.Beringung.Herkunft
            Me.txtAlter.Value = Me.Beobachtungen.Beringung.Alter
            Me.txtGeschlecht.Value = Me.Beobachtungen.Beringung.Geschlecht
            ' Each optional value passes through NZ with "" as the fallback, so the field is
            ' written as empty text rather than left with an older value.
            Me.txtGewicht.Value = NZ(Me.Beobachtungen.Beringung.Gewicht, "")
            Me.txtFluegellaenge.Value = NZ(Me.Beobachtungen.Beringung.Fluegellaenge, "")
            Me.txtTeilfederlaenge.Value = NZ(Me.Beobachtungen.Beringung.Teilfederlaenge, "")
            Me.txtFett.Value = NZ(Me.Beobachtungen.Beringung.Fett, "")
            Me.txtMuskel.Value = NZ(Me.Beobachtungen.Beringung.Muskel, "")
            Me.txtBStatus1.Value = NZ(Me.Beobachtungen.Beringung.BStatus1, "")
            Me.txtBStatus2.Value = NZ(Me.Beobachtungen.Beringung.Brutstatus, "")
            Me.txtBStatus3.Value = NZ(Me.Beobachtungen.Beringung.BStatus3, "")
            Me.txtBStatus4.Value = NZ(Me.Beobachtungen.Beringung.BStatus4, "")
            Me.txtQualitaet.Value = NZ(Me.Beobachtungen.Beringung.Qualitaet, "")
            Me.txtSonderkennzeichen.Value = NZ(Me.Beobachtungen.Beringung.Sonderkennzeichen, "")
            Me.txtSonderkennzeichenArt.Value = NZ(Me.Beobachtungen.Beringung.SonderkennzeichenArt(eSprache.German), "")
            Me.txtSonderkennzeichenInhalt.Value = NZ(Me.Beobachtungen.Beringung.SonderkennzeichenInhalt(eSprache.German), "")
            Me.txtBemerkung.Value = NZ(Me.Beobachtungen.Beringung.Bemerkung, "")

            ' Place and species data are reloaded only when a ringing record exists.
            Me.ReloadDataOrt()
            Me.ReloadDataArt()
        End If

        Me.FillDataGridAlias(False)

        Me.FillDataGridVerweise(False)

        ' The main grid is filled last, after the alias and reference grids, and before the
        ' details and buttons are refreshed.
        Me.FillDataGrid(ReloadDataset, GUID_Daten_Selected)
        Me.RefreshDetails()
        Me.RefreshButtons()
        _LoadInProgress = False
    End Sub

    Private Sub RefreshButtons()
        ' The Wirtsvogel field is shown and reachable by Tab only when ID_Art is 391; for any
        ' other value it is hidden and skipped by Tab.
        Select Case Me.Beobachtungen.Beringung.ID_Art
            Case 391
                Me.txtWirtsvogel.Visible = True
                Me.txtWirtsvogel.TabStop = True
            Case Else
                Me.txtWirtsvogel.Visible = False
                Me.txtWirtsvogel.TabStop = False
        End Select

        ' These four buttons are disabled first and enabled again only by the checks below, so no
        ' enabled state carries over from the previously shown record.
        Me.cmdShowInMapBeringung.Enabled = ButtonEnabled.False
        Me.cmdShowInMapFlugstrecke.Enabled = ButtonEnabled.False
        Me.cmdMenuAllgemein.Enabled = ButtonEnabled.False
        Me.cmdMenuArt.Enabled = ButtonEnabled.False

        If Me.IsRemoveDuplicateVerweise Then
            Me.cmdRemoveDuplicateVerweise.Checked = ButtonCheckState.Checked
        Else
            Me.cmdRemoveDuplicateVerweise.Checked = ButtonCheckState.Unchecked
        End If

        ' With a Beringung_GUID_Daten of, say, a set GUID, a Beringung_Point of Nothing and a
        ' Flugstrecke_Laenge of 12, only the route map button and both menus end up enabled, and
        ' the ringing map button stays disabled.
        If Not GUID_Empty(Me.Beringung_GUID_Daten) Then
            If Not Me.Beobachtungen.Beringung_Point Is Nothing Then
                Me.cmdShowInMapBeringung.Enabled = ButtonEnabled.True
            End If

            If Me.Beobachtungen.Flugstrecke_Laenge > 0 Then
                Me.cmdShowInMapFlugstrecke.Enabled = ButtonEnabled.True
            End If

            Me.cmdMenuAllgemein.Enabled = ButtonEnabled.True
            Me.cmdMenuArt.Enabled = ButtonEnabled.True
        End If

        'Addbuttons
        Me.cmdColumnSelector.Enabled = ButtonEnabled.True
        ' These buttons are enabled whatever record is loaded.
        Me.cmdAddWiederfund.Enabled = ButtonEnabled.True
        Me.cmdReloadList.Enabled = ButtonEnabled.True

        ' The Aktenzeichen is trimmed before the test and before display, so "  A12 " gives
        ' "Beringungsdaten (A12)" and a value of only spaces gives the plain heading.
        If Not GUID_Empty(Me.Beringung_GUID_Daten) Then
            If Me.Beobachtungen.Beringung.Aktenzeichen.Trim() <> "" Then
                Me.Header_Allgemein.ValuesPrimary.Heading = "Beringungsdaten (" & Me.Beobachtungen.Beringung.Aktenzeichen.Trim() & ")"
            Else
                Me.Header_Allgemein.ValuesPrimary.Heading = "Beringungsdaten"
            End If
        Else
            Me.Header_Allgemein.ValuesPrimary.Heading = "Beringungsdaten (Keine Beringung vorhanden)"
        End If

        ' Header refresh always follows the button refresh, because every ReloadData call reaches
        ' it only through here.
        Me.RefreshHeaders()
    End Sub

    ''' <summary>
    ''' TooTipText collects short terms joined by ", " for the place heading. Info collects full
    ''' sentences joined by line breaks for the place tooltip.
    ''' </summary>
    Private Sub RefreshHeaders()
        Dim Zentrale As String
        Dim TooTipText As New StringBuilder
        Dim Info As New StringBuilder
        Dim Image As Image = Nothing

        ' The ringer label changes only with a ringing record. For BirdBase_Zentrale with a blank
        ' Zentrale code, the label, header image and tooltip all keep their earlier values.
        If Me.Beobachtungen.HasBeringung Then
            Select Case Me.Beobachtungen.Beringung.Beobachter_ID_Personentyp
                Case ePersonentyp.BirdBase_Zentrale
                    Zentrale = Me.Beobachtungen.Beringung.Beobachter_Zentrale
                    If Zentrale.Trim() <> "" Then
                        Me.txtBeringer.Label = "Beringer (" & Zentrale & ")"
                        If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Zentrale).IsHomeZentrale Then
                            Me.Header_Allgemein.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Homezentrale_16)
                            Me.ToolTip.SetToolTip(Me.Header_Allgemein, "Beringer der Heimatzentrale (" & Zentrale & ")")
                        Else
                            Me.Header_Allgemein.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Homezentrale_16)
                            Me.ToolTip.SetToolTip(Me.Header_Allgemein, "Beringer der Zentrale " & Zentrale)
                        End If
                    End If
                ' set aside: ePersonentyp has no Zentralstelle: Case ePersonentyp.Zentralstelle
                ' set aside: (body of the case above) Me.txtBeringer.Label = "Beringer (Zentrale)"
                Case Else
                    ' Any other person type resets the label to plain "Beringer", removing a
                    ' centre code shown for a previous record.
                    Me.txtBeringer.Label = "Beringer"
            End Select
        End If

        ' The place header's image, tooltip and heading are reset on each call. Without a ringing
        ' record or a place, they stay at these defaults.
        Me.Header_Ortsdaten.ValuesPrimary.Image = Nothing
        Me.ToolTip.SetToolTip(Me.Header_Ortsdaten, "")

        Me.Header_Ortsdaten.ValuesPrimary.Heading = "Ortsdaten"
        TooTipText.Clear()
        Info.Clear()
        If Me.Beobachtungen.HasBeringung Then
            If Not Me.Beobachtungen.Beringung.Ort Is Nothing Then
                ' Type 28 sets the image for either quality: Info_16 when ID_Qualitaet is 2, and
                ' Homezentrale_16 otherwise. Type 29 sets an image only when the quality is 2, and
                ' leaves it Nothing otherwise.
                If Me.Beobachtungen.Beringung.Ort.IsOrtstyp(28) Then
                    Info.Append("Der angegebene Ort ist ein Referenzort.")
                    TooTipText.Append("Referenzort")
                    Select Case Me.Beobachtungen.Beringung.Ort.ID_Qualitaet
                        Case 2
                            Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Info_16)
                            If Info.Length > 0 Then Info.Append(Constants.vbNewLine)
                            Info.Append("Der angegebene Ort ist geprüft.")
                            If TooTipText.Length > 0 Then TooTipText.Append(", ")
                            TooTipText.Append("geprüft")
                        Case Else
                            Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Homezentrale_16)
                    End Select
                ElseIf Me.Beobachtungen.Beringung.Ort.IsOrtstyp(29) Then
                    Info.Append("Der angegebene Ort ist ein Fundort.")
                    TooTipText.Append("Fundort")
                    Select Case Me.Beobachtungen.Beringung.Ort.ID_Qualitaet
                        Case 2
                            Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Punkt_DB_Polygon_Linie)
                            If Info.Length > 0 Then Info.Append(Constants.vbNewLine)
                            Info.Append("Der angegebene Ort ist geprüft.")
                            If TooTipText.Length > 0 Then TooTipText.Append(", ")
                            TooTipText.Append("geprüft")
                        Case Else
                    End Select
                End If

                ' Example: type 28, quality 2 and ID_Toleranz 4 give the heading "Ortsdaten
                ' (Referenzort, geprüft, minutengenau)" and a three-line tooltip. A tolerance
                ' other than 0, 1 or 4 adds nothing.
                Select Case Me.Beobachtungen.Beringung.Ort.ID_Toleranz
                    Case 1
                        If Info.Length > 0 Then Info.Append(Constants.vbNewLine)
                        Info.Append("Der angegebene Ort ist sekundengenau.")
                        If TooTipText.Length > 0 Then TooTipText.Append(", ")
                        TooTipText.Append("sekundengenau")
                    Case 4
                        If Info.Length > 0 Then Info.Append(Constants.vbNewLine)
                        Info.Append("Der angegebene Ort ist minutengenau.")
                        If TooTipText.Length > 0 Then TooTipText.Append(", ")
                        TooTipText.Append("minutengenau")
                    Case 0
                        Dim ERG As Integer

                        ' With tolerance 0, accuracy is inferred from the coordinates, and only
                        ' the ERG output of the conversion is captured. A nonzero ERG for xWGS84
                        ' alone is enough to mark the place as second-accurate.
                        _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Me.Beobachtungen.Beringung.Ort.xWGS84, Nothing, Nothing, ERG, Nothing)
                        If ERG <> 0 Then
                            If Info.Length > 0 Then Info.Append(Constants.vbNewLine)
                            Info.Append("Der angegebene Ort ist sekundengenau.")
                            If TooTipText.Length > 0 Then TooTipText.Append(", ")
                            TooTipText.Append("sekundengenau")
                        Else
                            ' Only when x gives ERG 0 does yWGS84 decide between second-accurate
                            ' (nonzero) and minute-accurate (zero).
                            _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Me.Beobachtungen.Beringung.Ort.yWGS84, Nothing, Nothing, ERG, Nothing)
                            If Info.Length > 0 Then Info.Append(Constants.vbNewLine)
                            Info.Append(If(ERG <> 0, "Der angegebene Ort ist sekundengenau.", "Der angegebene Ort ist minutengenau."))
                            If TooTipText.Length > 0 Then TooTipText.Append(", ")
                            TooTipText.Append(If(ERG <> 0, "sekundengenau", "minutengenau"))
                        End If
                End Select

                Me.Header_Ortsdaten.ValuesPrimary.Image = Image
                ' The heading gets a bracketed suffix only if at least one term was collected, and
                ' the tooltip is set even when Info is empty.
                If TooTipText.Length > 0 Then Me.Header_Ortsdaten.ValuesPrimary.Heading = "Ortsdaten (" & TooTipText.ToString & ")"
                Me.ToolTip.SetToolTip(Me.Header_Ortsdaten, Info.ToString)
            End If
        End If

    End Sub
#End Region

End Class
End Namespace
