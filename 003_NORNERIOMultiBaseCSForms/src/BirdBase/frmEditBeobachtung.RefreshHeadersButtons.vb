' Refreshes the visible state of the observation edit form and copies data from the linked ringing
' record into a refind. RefreshHeaders sets the person field label and the general header's icon
' and tooltip from the selected person's type and centre. It also builds the location header's
' heading and tooltip from Valid_Ort. RefreshButtons sets which editors are read-only and which
' commands are enabled, mostly from CanEdit and CanEditKoordinaten, the find type and whether the
' record is new. CopyArt and CopyOrt act only on non-ringing records that have a Beringung;
' CopyOrt stores the new location GUID and coordinates in the _New fields and then hands over to
' RefreshDataOrt.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.UserControls
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports DevExpress.XtraLayout
Imports NORNERIO.Standard.RessourcenFiles

Namespace BirdBase
    Partial Public Class frmEditBeobachtung
        Inherits KryptonForm

#Region "Private Methods"

        ''' <summary>
        ''' Rebuilds the person label and both headers from the current control values and
        ''' Valid_Ort. Each icon and tooltip is reset before it is set, so nothing from an earlier
        ''' call survives a change of person or location.
        ''' </summary>
        Private Sub RefreshHeaders()

            ' Receives the fourth argument of Dezimalgrad2Grad_ex; only whether it is zero after
            ' the call is read.
            Dim nDummy As Integer

            ' Two builders hold the same facts in two formats: short words joined by ", " for the
            ' location heading, and full sentences joined by line breaks for its tooltip.
            Dim sHeaderTextAllgemein As New Text.StringBuilder
            Dim sHeaderTextOrt As New Text.StringBuilder

            Dim oImageOrt As Image = Nothing

            ' Assigning Nothing gives the enum its zero value. When no person is selected, neither
            ' branch below assigns it, so it stays at zero and sZentrale stays "".
            Dim oZentrale As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.ePersonentyp = Nothing
            Dim sZentrale As String = ""

            ' Beringer
            Header_Allgemein.ValuesPrimary.Image = Nothing
            ' Cleared here because only the centre-person branches below set a tooltip; other
            ' person types must end with none.
            Me.ToolTip.SetToolTip(Me.Header_Allgemein, "")
            ' If the selected person is the observer already stored on the record, type and centre
            ' come from the loaded object and no database lookup runs.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(txtBeringer.Value, _Beobachtung.GUID_Beobachter) Then
                oZentrale = Beobachtung.Beobachter_ID_Personentyp
                sZentrale = Beobachtung.Beobachter_Zentrale
            ElseIf Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(txtBeringer.Value) Then
                ' For any other non-empty GUID, both values are read from tblBeobachter using the
                ' same formatted GUID criterion.
                oZentrale = _App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(txtBeringer.Value, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True)
                ' NZ replaces a missing centre with "", so the Trim test below always gets a
                ' string.
                sZentrale = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Zentrale", "tblBeobachter", "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(txtBeringer.Value, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), "")
            End If
            ' The find type picks the role word, "Beringer" for a ringing and "Finder" for any
            ' other type. The person type then picks the suffix and whether a tooltip and icon
            ' appear.
            Select Case Beobachtung.ID_FundTyp
                Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Beringung
                    Select Case oZentrale
                        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.ePersonentyp.BirdBase_Zentrale
                            txtBeringer.Label = "Beringer"
                            Me.ToolTip.SetToolTip(Me.Header_Allgemein, "Beringer")
                            ' Only a non-blank centre code is appended and looked up. For example,
                            ' a centre person with a blank centre field keeps the plain label,
                            ' gets the role word as tooltip and gets no icon.
                            If Not sZentrale.Trim = "" Then
                                txtBeringer.Label = "Beringer (" & sZentrale & ")"
                                ' Both outcomes set the same image; only the tooltip wording shows
                                ' whether the centre is the home centre.
                                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(sZentrale).IsHomeZentrale Then
                                    Header_Allgemein.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Heart)
                                    Me.ToolTip.SetToolTip(Me.Header_Allgemein, "Beringer ist Beringer der Heimatzentrale (" & sZentrale & ")")
                                Else
                                    Header_Allgemein.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Heart)
                                    Me.ToolTip.SetToolTip(Me.Header_Allgemein, "Beringer ist Beringer der Zentrale " & sZentrale)
                                End If
                            End If
                        ' A person of ringer type gets the "(Zentrale)" suffix and no tooltip or
                        ' icon.
                        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.ePersonentyp.BirdBase_Beringer
                            txtBeringer.Label = "Beringer (Zentrale)"
                        Case Else
                            txtBeringer.Label = "Beringer"
                    End Select
                ' Mirrors the ringing branch with "Finder" for every non-ringing find type.
                Case Else
                    Select Case oZentrale
                        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.ePersonentyp.BirdBase_Zentrale
                            txtBeringer.Label = "Finder"
                            Me.ToolTip.SetToolTip(Me.Header_Allgemein, "Finder")
                            If Not sZentrale.Trim = "" Then
                                txtBeringer.Label = "Finder (" & sZentrale & ")"
                                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(sZentrale).IsHomeZentrale Then
                                    Header_Allgemein.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Heart)
                                    Me.ToolTip.SetToolTip(Me.Header_Allgemein, "Finder ist Beringer der Heimatzentrale (" & sZentrale & ")")
                                Else
                                    Header_Allgemein.ValuesPrimary.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Heart)
                                    Me.ToolTip.SetToolTip(Me.Header_Allgemein, "Finder ist Beringer der Zentrale " & sZentrale)
                                End If
                            End If
                        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.ePersonentyp.BirdBase_Beringer
                            txtBeringer.Label = "Finder (Zentrale)"
                        Case Else
                            txtBeringer.Label = "Finder"
                    End Select
            End Select

            ' Ortsdaten
            Header_Ortsdaten.ValuesPrimary.Image = Nothing
            Me.ToolTip.SetToolTip(Me.Header_Ortsdaten, "")
            ' The plain heading is set first because the suffix in parentheses is added further
            ' down only when accuracy text exists.
            Header_Ortsdaten.ValuesPrimary.Heading = "Ortsdaten"
            ' Both builders are emptied so repeated refreshes never accumulate text.
            sHeaderTextAllgemein.Clear()
            sHeaderTextOrt.Clear()
            ' With no valid location, the heading stays plain, the tooltip stays empty and the
            ' icon stays cleared.
            If Not Valid_Ort Is Nothing Then
                ' set aside (no eOrtstyp/eQualitaet in this version): If Valid_Ort.IsOrtstyp(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eOrtstyp.Referenzort) Then
                    ' set aside (no eOrtstyp/eQualitaet in this version): sHeaderTextOrt.Append("Der angegebene Ort ist ein Referenzort.")
                    ' set aside (no eOrtstyp/eQualitaet in this version): sHeaderTextAllgemein.Append("Referenzort")
                    ' set aside (no eOrtstyp/eQualitaet in this version): Select Case Valid_Ort.ID_Qualitaet
                        ' set aside (no eOrtstyp/eQualitaet in this version): Case clsEnums.eQualitaet.freigegeben
                            ' set aside (no eOrtstyp/eQualitaet in this version): oImageOrt = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.ag_generic_ticket_16)
' set aside (no eOrtstyp/eQualitaet in this version): 
                            ' set aside (no eOrtstyp/eQualitaet in this version): ' A separator is added only when text is already present, which builds
                            ' set aside (no eOrtstyp/eQualitaet in this version): ' e.g. "Referenzort, geprüft, minutengenau" for the heading and the
                            ' set aside (no eOrtstyp/eQualitaet in this version): ' same facts one per line for the tooltip.
                            ' set aside (no eOrtstyp/eQualitaet in this version): If sHeaderTextOrt.Length > 0 Then sHeaderTextOrt.Append(System.Environment.NewLine)
                            ' set aside (no eOrtstyp/eQualitaet in this version): sHeaderTextOrt.Append("Der angegebene Ort ist geprüft.")
                            ' set aside (no eOrtstyp/eQualitaet in this version): If sHeaderTextAllgemein.Length > 0 Then sHeaderTextAllgemein.Append(", ")
                            ' set aside (no eOrtstyp/eQualitaet in this version): sHeaderTextAllgemein.Append("geprüft")
                        ' set aside (no eOrtstyp/eQualitaet in this version): ' An unreleased Referenzort gets an icon. An unreleased Fundort leaves
                        ' set aside (no eOrtstyp/eQualitaet in this version): ' oImageOrt at Nothing, which clears the header icon below.
                        ' set aside (no eOrtstyp/eQualitaet in this version): Case Else
                            ' set aside (no eOrtstyp/eQualitaet in this version): oImageOrt = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Heart)
                    ' set aside (no eOrtstyp/eQualitaet in this version): End Select
                ' set aside (no eOrtstyp/eQualitaet in this version): ElseIf Valid_Ort.IsOrtstyp(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eOrtstyp.Fundort) Then
                    ' set aside (no eOrtstyp/eQualitaet in this version): sHeaderTextOrt.Append("Der angegebene Ort ist ein Fundort.")
                    ' set aside (no eOrtstyp/eQualitaet in this version): sHeaderTextAllgemein.Append("Fundort")
                    ' set aside (no eOrtstyp/eQualitaet in this version): Select Case Valid_Ort.ID_Qualitaet
                        ' set aside (no eOrtstyp/eQualitaet in this version): Case clsEnums.eQualitaet.freigegeben
                            ' set aside (no eOrtstyp/eQualitaet in this version): oImageOrt = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.FundortGeprueft)
                            ' set aside (no eOrtstyp/eQualitaet in this version): If sHeaderTextOrt.Length > 0 Then sHeaderTextOrt.Append(System.Environment.NewLine)
                            ' set aside (no eOrtstyp/eQualitaet in this version): sHeaderTextOrt.Append("Der angegebene Ort ist geprüft.")
                            ' set aside (no eOrtstyp/eQualitaet in this version): If sHeaderTextAllgemein.Length > 0 Then sHeaderTextAllgemein.Append(", ")
                            ' set aside (no eOrtstyp/eQualitaet in this version): sHeaderTextAllgemein.Append("geprüft")
                    ' set aside (no eOrtstyp/eQualitaet in this version): End Select
                ' set aside (no eOrtstyp/eQualitaet in this version): End If
                ' Tolerance 1 reads as seconds and 4 as minutes. 0 is judged from the coordinates,
                ' and any other value adds no accuracy text.
                Select Case Valid_Ort.ID_Toleranz
                    Case 1
                        ' The separator is added only if text already exists, so the first entry
                        ' never starts with ", " or a line break.
                        If sHeaderTextOrt.Length > 0 Then sHeaderTextOrt.Append(System.Environment.NewLine)
                        sHeaderTextOrt.Append("Der angegebene Ort ist sekundengenau.")
                        If sHeaderTextAllgemein.Length > 0 Then sHeaderTextAllgemein.Append(", ")
                        sHeaderTextAllgemein.Append("sekundengenau")
                    Case 4
                        If sHeaderTextOrt.Length > 0 Then sHeaderTextOrt.Append(System.Environment.NewLine)
                        sHeaderTextOrt.Append("Der angegebene Ort ist minutengenau.")
                        If sHeaderTextAllgemein.Length > 0 Then sHeaderTextAllgemein.Append(", ")
                        sHeaderTextAllgemein.Append("minutengenau")
                    ' With tolerance 0 the coordinates decide. A nonzero result from either
                    ' coordinate gives "sekundengenau", and both zero give "minutengenau".
                    Case 0
                        ' The x coordinate is tested first; if its result is nonzero, the y
                        ' coordinate is never checked.
                        _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Valid_Ort.xWGS84, 0, 0, nDummy, 0)
                        If Not nDummy = 0 Then
                            If sHeaderTextOrt.Length > 0 Then sHeaderTextOrt.Append(System.Environment.NewLine)
                            sHeaderTextOrt.Append("Der angegebene Ort ist sekundengenau.")
                            If sHeaderTextAllgemein.Length > 0 Then sHeaderTextAllgemein.Append(", ")
                            sHeaderTextAllgemein.Append("sekundengenau")
                        Else
                            ' Reached only when x gave zero, so y alone decides between seconds
                            ' and minutes here.
                            _App.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(Valid_Ort.yWGS84, 0, 0, nDummy, 0)
                            If Not nDummy = 0 Then
                                If sHeaderTextOrt.Length > 0 Then sHeaderTextOrt.Append(System.Environment.NewLine)
                                sHeaderTextOrt.Append("Der angegebene Ort ist sekundengenau.")
                                If sHeaderTextAllgemein.Length > 0 Then sHeaderTextAllgemein.Append(", ")
                                sHeaderTextAllgemein.Append("sekundengenau")
                            Else
                                ' Both coordinates gave zero, so the location is reported as
                                ' accurate to the minute.
                                If sHeaderTextOrt.Length > 0 Then sHeaderTextOrt.Append(System.Environment.NewLine)
                                sHeaderTextOrt.Append("Der angegebene Ort ist minutengenau.")
                                If sHeaderTextAllgemein.Length > 0 Then sHeaderTextAllgemein.Append(", ")
                                sHeaderTextAllgemein.Append("minutengenau")
                            End If
                        End If
                End Select
                Header_Ortsdaten.ValuesPrimary.Image = oImageOrt
                ' The tooltip gets every sentence, one per line; if no tolerance case matched, the
                ' tooltip ends up empty.
                Me.ToolTip.SetToolTip(Me.Header_Ortsdaten, sHeaderTextOrt.ToString)
                ' Example: tolerance 4 yields the heading "Ortsdaten (minutengenau)". An unmatched
                ' tolerance leaves the plain "Ortsdaten" set above.
                If sHeaderTextAllgemein.Length > 0 Then
                    Header_Ortsdaten.ValuesPrimary.Heading = "Ortsdaten (" & sHeaderTextAllgemein.ToString & ")"
                End If
            End If

        End Sub

        ''' <summary>
        ''' Sets icons, read-only flags and enabled states for the whole form. CanEdit governs most
        ''' editors and commands, and CanEditKoordinaten governs the map, raster, vector and
        ''' location-copy commands.
        ''' </summary>
        Private Sub RefreshButtons()

            ' The button shows the icon and title of the other list mode. While the centre is used
            ' as observer, it offers the observer list, and otherwise the centre list.
            If IsUseZentraleAsBeobachter Then
                cmdBeobachterModus.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.User_Male_icon_16)
                cmdBeobachterModus.ToolTipTitle = "Beobachterliste verwenden"
            Else
                cmdBeobachterModus.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Medical_Medical_Center_icon_16)
                cmdBeobachterModus.ToolTipTitle = "Zentralenliste verwenden"
            End If

            ' readonly
            txtRingnummer.IsReadOnly = True
            txtRichtungskorrektur.IsReadOnly = True
            txtKoordinaten.IsReadOnly = True
            txtOrt.IsReadOnly = True

            ' kommt aus Vorgaben
            txtBeringer.IsReadOnly = Not CanEdit
            txtBeringer.IsButtonEnabled = CanEdit
            txtDatum.IsReadOnly = Not CanEdit
            txtDatum.IsButtonEnabled = CanEdit
            txtDatumWiedervorlage.IsReadOnly = Not CanEdit
            txtDatumWiedervorlage.IsButtonEnabled = CanEdit
            txtGenauigkeitDatum.IsReadOnly = Not CanEdit
            txtGenauigkeitDatum.IsButtonEnabled = CanEdit
            txtHerkunft.IsReadOnly = Not CanEdit
            txtHerkunft.IsButtonEnabled = CanEdit
            txtOrtsbezeichnung.IsReadOnly = Not CanEdit
            txtOrt.IsButtonEnabled = CanEdit
            txtToleranz.IsReadOnly = Not CanEdit
            txtToleranz.IsButtonEnabled = CanEdit
            txtArt.IsReadOnly = Not CanEdit
            txtArt.IsButtonEnabled = CanEdit
            txtAlter.IsReadOnly = Not CanEdit
            txtAlter.IsButtonEnabled = CanEdit
            txtGeschlecht.IsReadOnly = Not CanEdit
            txtGeschlecht.IsButtonEnabled = CanEdit
            txtBrutstatusW.IsReadOnly = Not CanEdit
            txtBrutstatusW.IsButtonEnabled = CanEdit
            txtFundstatusW.IsReadOnly = Not CanEdit
            txtFundstatusW.IsButtonEnabled = CanEdit
            txtFundursacheW.IsReadOnly = Not CanEdit
            txtFundursacheW.IsButtonEnabled = CanEdit
            txtFundzustandW.IsReadOnly = Not CanEdit
            txtFundzustandW.IsButtonEnabled = CanEdit
            txtQualitaetW.IsReadOnly = Not CanEdit
            txtQualitaetW.IsButtonEnabled = CanEdit
            ' CInt turns a Nothing value into 0, which falls into Case Else. The host bird field
            ' appears only for the value 391.
            Select Case CInt(txtArt.Value)
                Case 391
                    txtWirtsvogel.Visible = True
                    txtWirtsvogel.IsReadOnly = Not CanEdit
                    txtWirtsvogel.IsButtonEnabled = CanEdit
                    txtWirtsvogel.TabStop = True
                Case Else
                    ' When hidden, the field is also locked and drops its tab stop, so keyboard
                    ' navigation skips it.
                    txtWirtsvogel.Visible = False
                    txtWirtsvogel.IsReadOnly = True
                    txtWirtsvogel.IsButtonEnabled = False
                    txtWirtsvogel.TabStop = False
            End Select

            ' These fields have no picker buttons, so only their read-only flag follows CanEdit.
            txtFluegellaenge.IsReadOnly = Not CanEdit
            txtTeilfederlaenge.IsReadOnly = Not CanEdit
            txtGewicht.IsReadOnly = Not CanEdit
            txtFett.IsReadOnly = Not CanEdit
            txtMuskel.IsReadOnly = Not CanEdit
            txtSonderkennzeichenArt.IsReadOnly = Not CanEdit
            txtSonderkennzeichenArt.IsButtonEnabled = CanEdit
            txtSonderkennzeichenInhalt.IsReadOnly = Not CanEdit
            txtSonderkennzeichenInhalt.IsButtonEnabled = CanEdit
            txtSonderkennzeichen.IsReadOnly = Not CanEdit
            txtBemerkung.IsReadOnly = Not CanEdit
            ' Processing status is fixed for a ringing. For other find types its button stays
            ' enabled even when CanEdit is false, while the text follows CanEdit.
            Select Case _Beobachtung.ID_FundTyp
                Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundTyp.Beringung
                    txtBearbeitungsstatus.IsReadOnly = True
                    txtBearbeitungsstatus.IsButtonEnabled = False
                Case Else
                    txtBearbeitungsstatus.IsReadOnly = Not CanEdit
                    txtBearbeitungsstatus.IsButtonEnabled = True
            End Select
            txtAnzahlUnberingt.IsReadOnly = Not CanEdit

            ' nur editieren ???
            cmdEditInMapBeringung.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdMenuAllgemein.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdShowRasterAssistent.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdSearchReferenzOrt.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdSetVector.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdCoordsLocked.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            cmdGetWebData.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            ' The web button stays hidden unless the origin check near the end shows it.
            cmdShowInWeb.Visible = False

            ' immer
            cmdMenuAllgemein.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True

            ' editieren ???
            If Not Valid_Point Is Nothing Then
                cmdEditInMapBeringung.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            ElseIf CanEditKoordinaten Then
                cmdEditInMapBeringung.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            End If
            If CanEdit Then
                cmdCoordsLocked.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
                cmdSearchReferenzOrt.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
                cmdGetWebData.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            End If
            If CanEditKoordinaten Then
                cmdShowRasterAssistent.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
                cmdSetVector.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            End If

            ' The caption is reset to the application title on each refresh.
            Me.Text = _App.Version.AppTitle

            ' The heading depends on whether the record is new and on its find type. Only existing
            ' records show the Aktenzeichen; for example, " 123 " on a ringing gives "Beringung
            ' bearbeiten: 123".
            If Beobachtung_IsNew Then
                Select Case Beobachtung.ID_FundTyp
                    Case clsEnums.eFundTyp.Beringung
                        Header_Allgemein.ValuesPrimary.Heading = "Neue Beringung erfassen"
                    Case Else
                        Header_Allgemein.ValuesPrimary.Heading = "Neuen Wiederfund erfassen"
                End Select
            Else
                Select Case Beobachtung.ID_FundTyp
                    Case clsEnums.eFundTyp.Beringung
                        If Not Beobachtung.Aktenzeichen.Trim = "" Then
                            Header_Allgemein.ValuesPrimary.Heading = "Beringung bearbeiten: " & Beobachtung.Aktenzeichen.Trim
                        Else
                            Header_Allgemein.ValuesPrimary.Heading = "Beringung bearbeiten"
                        End If
                    Case Else
                        If Not Beobachtung.Aktenzeichen.Trim = "" Then
                            Header_Allgemein.ValuesPrimary.Heading = "Wiederfund bearbeiten: " & Beobachtung.Aktenzeichen.Trim
                        Else
                            Header_Allgemein.ValuesPrimary.Heading = "Wiederfund bearbeiten"
                        End If
                End Select
            End If

            ' kopieren
            If (Not Beobachtung.ID_FundTyp = clsEnums.eFundTyp.Beringung) And Not Beringung Is Nothing And CanEdit Then
                cmdCopyArt.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
                cmdCopySonderkennzeichen.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Else
                cmdCopyArt.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
                cmdCopySonderkennzeichen.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            End If
            ' The location copy is gated by CanEditKoordinaten rather than CanEdit, since it
            ' replaces coordinates.
            If (Not Beobachtung.ID_FundTyp = clsEnums.eFundTyp.Beringung) And Not Beringung Is Nothing And CanEditKoordinaten Then
                cmdCopyOrt.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.True
            Else
                cmdCopyOrt.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.False
            End If

            ' Ort
            Select Case Beobachtung.ID_FundTyp
                Case clsEnums.eFundTyp.Beringung
                    txtOrt.Label = "Beringungsort"
                Case Else
                    txtOrt.Label = "Fundort"
            End Select

            ' Web-Link
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Beobachtung.GUID_Datenbankherkunft, "{7E8DF1EB-A6F2-4C2C-846B-425F760B7310}") Then cmdShowInWeb.Visible = True

            ' OK is disabled whenever CanEdit is false.
            FormFooter.OKButtonEnabled = CanEdit

        End Sub

        ''' <summary>
        ''' Copies species and sex from the linked ringing into the current record. The guards
        ''' repeat the conditions of the copy buttons, so a call in any other state returns without
        ''' changing anything.
        ''' </summary>
        Private Sub CopyArt()

            If CanEdit = False Then Exit Sub
            If _Beobachtung Is Nothing Then Exit Sub
            If Beringung Is Nothing Then Exit Sub
            Select Case _Beobachtung.ID_FundTyp
                Case clsEnums.eFundTyp.Beringung
                    Exit Sub
            End Select

            ' Each value from the ringing is passed with its target combo to CheckCombo.
            CheckCombo(txtArt, Beringung.ID_Art)
            CheckCombo(txtGeschlecht, Beringung.ID_Geschlecht)

        End Sub

        ''' <summary>
        ''' Copies tolerance, place name, location GUID and coordinates from the linked ringing.
        ''' This guard checks CanEdit, while the button in RefreshButtons is enabled from
        ''' CanEditKoordinaten.
        ''' </summary>
        Private Sub CopyOrt()

            If CanEdit = False Then Exit Sub
            If _Beobachtung Is Nothing Then Exit Sub
            If Beringung Is Nothing Then Exit Sub
            Select Case _Beobachtung.ID_FundTyp
                Case clsEnums.eFundTyp.Beringung
                    Exit Sub
            End Select

            ' Tolerance and place name go straight into the controls, while the GUID and
            ' coordinates are held in the _New fields.
            CheckCombo(txtToleranz, Beringung.ID_Toleranz)
            txtOrtsbezeichnung.Value = Beringung.Ortsbezeichnung
            _NewGUID_Ort = Beringung.GUID_Ort
            _NewPoint_X = Beringung.xWGS84
            _NewPoint_Y = Beringung.yWGS84
            ' Called last so that the location GUID and both coordinates are all set before
            ' RefreshDataOrt runs.
            RefreshDataOrt()

        End Sub

#End Region

    End Class
End Namespace
