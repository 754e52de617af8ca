' Builds the header buttons of three group boxes (ratings, overall rating, site information) and
' sends their click, check and uncheck events to one dispatcher, which calls the matching handler.
' The handlers flip display flags, show stored error texts, open editors on grid double clicks,
' and aggregate the grid's ratings into a modal dialog. CreateHeaderButtons must run before
' SetzeKopfsymbole, which does nothing until the buttons exist. KnopfSetzen changes a toggle
' button from code and raises _SetztKnopfSelbst while doing so, so the dispatcher ignores the
' event that change causes. The group title of the ratings box is rebuilt from a title and an
' optional status whenever either is set.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraLayout
Imports System.Data.Common

Namespace DevEx

    Partial Public Class FFH_Bewertungen
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


#Region "Steuerelemente"
        '================
#End Region

#Region "Interne Variable"
        '================
#End Region

#Region "Kopfknöpfe"
        '=====================

#End Region

#Region "Weitere Interne Variable"
        '=============================
#End Region

#Region "Aggregation für das Bundesland"
        '=================================================
        Private Sub cmdAggregationBundesland_Click()
            Dim i As Integer
            Dim iID_Kategorie As Integer
            Dim iID_KBS_Parameter As Integer
            Dim iID_KBSGruppe As Integer
            Dim iID_Mapping As Integer
            Dim iBewertung As Integer
            Dim iBewertung_Gutachterlich As Integer
            Dim sIDs As String
            Dim oForm As frmFFHAggregation
            Dim oFFHAggregation As clsFFHAggregation

            ' Walks every row of the ratings grid and feeds it into a fresh aggregation object,
            ' then shows the four aggregated results. Each column read goes through NZ, so a null
            ' cell becomes 0 (or an empty ID list) instead of failing the Integer conversion.
            sIDs = ""
            oFFHAggregation = New clsFFHAggregation

            For i = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
                iID_Mapping = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "ID_DataType"), 0), Integer)
                iID_Kategorie = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "ID_KBS"), 0), Integer)
                iID_KBSGruppe = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "ID_KBSGruppe"), 0), Integer)
                iID_KBS_Parameter = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "ID_Mapping"), 0), Integer)
                iBewertung = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_Grid"), 0), Integer)
                iBewertung_Gutachterlich = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid"), 0), Integer)
                sIDs = CType(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "IDs_Required"), ""), String)
                ' A row without a required-ID list is filed under its own category ID, e.g. ID_KBS
                ' 42 with an empty IDs_Required gives the list "42".
                If (sIDs.Trim = "") Then sIDs = iID_Kategorie.ToString.Trim

                ' Werte Unknow, iD_KBS,
                ' Population, Habitatqualität, Beeinträchtigung -> Gesamt
                Select Case (iID_Mapping)
                    ' Only data types 6 to 21 are checked against the overall categories. For the
                    ' population, habitat and impairment categories the row's expert rating is
                    ' also stored in the matching expert field, and the row still goes on to
                    ' AddBewertung. The overall-rating category jumps past AddBewertung. Rows of
                    ' any other data type skip this check and are always added.
                    Case 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21
                        Select Case (iID_Kategorie)
                            Case _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Zustand_Population)
                                oFFHAggregation.Gutachterlich_Pop = iBewertung_Gutachterlich

                            Case _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Habitat)
                                oFFHAggregation.Gutachterlich_Hab = iBewertung_Gutachterlich

                            Case _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung_Beeinträchtigungen)
                                oFFHAggregation.Gutachterlich_Beein = iBewertung_Gutachterlich

                            Case _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Gesamtbewertung)
                                ' Nix damit machen
                                GoTo Weiter

                        End Select
                End Select

                ' Each remaining row contributes its row and expert rating under its ID list, group
                ' and data type.
                oFFHAggregation.AddBewertung(sIDs, iID_KBSGruppe, iID_Mapping, iBewertung, iBewertung_Gutachterlich)
' GoTo target for rows of the overall category, so they reach the next iteration without being
' added.
Weiter:
            Next i

            ' Formular anzeigen
            oForm = New frmFFHAggregation
            ' The four aggregated values are read only after the loop has fed in all rows.
            ' RefreshGrid runs after they are assigned and before the modal ShowDialog, and the
            ' form is disposed once the dialog closes.
            With oForm
                .Application = _App
                ' The caption is the species' display text, followed by "; " and the site name
                ' only when Ort_UG is set.
                .Caption = NORNERIO.Standard.Controls.DevEx.Beschriftung.Wortgetreu(_App.NetObjects.ArtData.ArtData(_ID_Art).DisplayText & If(Ort_UG Is Nothing, "", "; " & Ort_UG.Ortsbezeichnung))
                .Bewertung_Population = oFFHAggregation.BewertungPopulation
                .Bewertung_Habitatqualitaet = oFFHAggregation.BewertungHabitat
                .Bewertung_Beeintraechtigung = oFFHAggregation.BewertungBeeintraechtigung
                .Bewertung_Gesamtbewertung = oFFHAggregation.BewertungGesamt
                .RefreshGrid()
                .ShowDialog(Me)
            End With
            oForm.Dispose()
        End Sub
#End Region

#Region "Reaktion auf Mausklicks im Grid (Symbol und Hintergrundfarbe setzen)"
        '===================================
        Private Sub DataGrid_Bewertungen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid_Bewertungen.MouseDown
            Dim r As New clsControls
            r.SetMouseButtonSelection(sender, e)
        End Sub
#End Region

#Region "Behandelt die Kopfleisten-Knöpfe"
        '=================================================
        Private Sub cmdZusatzinfos_Click()
            IsShowZusatzinfos = Not IsShowZusatzinfos
        End Sub

        Private Sub cmdGesamtbewertungen_Click()
            IsShowGesamtbewertungen = Not IsShowGesamtbewertungen
        End Sub

        Private Sub cmdParameterInfos_Click()
            IsShowParameterInfos = Not IsShowParameterInfos
        End Sub

        Private Sub cmdEmptyData_Click()
            IsShowEmptyParameters = Not IsShowEmptyParameters
        End Sub

        Private Sub cmdShowPDF_Click()
            ShowFFHPDF()
        End Sub

        Private Sub cmdOtherData_Click()

            ShowOtherData()
        End Sub

        ''' <summary>
        ''' Negative row indexes (header or empty area) are ignored. The column name is trimmed and
        ''' lowercased and compared with lowercased constants, so the comparison does not depend on
        ''' case. Double clicks on any other column do nothing.
        ''' </summary>
        Private Sub DataGrid_Bewertungen_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGrid_Bewertungen.CellDoubleClick
            Dim sColumnName As String

            If (RowIndex < 0) Then Exit Sub

            sColumnName = DataGrid_Bewertungen.ColumnName(ColumnIndex).Trim.ToLower

            If (sColumnName = "Img_Gutachterlich_Begruendung".ToLower) Then
                EditGutachterlichBegruendung(RowIndex)

            ElseIf (sColumnName = "Img_Bemerkung".ToLower) Then
                EditBemerkung(RowIndex)

            ElseIf (sColumnName = "Kriterium".ToLower) Then
                ShowParameterBewertungsInfo(RowIndex)
            End If

        End Sub

        ''' <summary>
        ''' In the overall grid, a double click on any column of a data row opens the editor for the
        ''' expert justification of that row.
        ''' </summary>
        Private Sub DataGrid_Gesamtbewertung_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles DataGrid_Gesamtbewertung.CellDoubleClick
            If (RowIndex < 0) Then Exit Sub

            EditGutachterlichBegruendungGesamtbewertung(RowIndex)
        End Sub

        Private Sub DataGrid_Gesamtbewertung_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGrid_Gesamtbewertung.MouseDown
            Dim oControl As New clsControls
            oControl.SetMouseButtonSelection(sender, e)
        End Sub
#End Region

#Region "Ortsfehler"
        '===========
        Private Sub cmdHasErrors_Click()
            ZeigeOrtsfehler()
        End Sub

        Public ReadOnly Property Ortsfehler As String
            Get
                Return _Ortsfehler
            End Get
        End Property

        ''' <summary>
        ''' Blank or whitespace-only error text shows no message. The text is trimmed before
        ''' display, and _Ortsfehler must not be Nothing because Trim is called on it.
        ''' </summary>
        Public Sub ZeigeOrtsfehler()
            If (_Ortsfehler.Trim = "") Then Exit Sub

            _App.ShowMsgBox_Error("Ortsangaben fehlerhaft", _Ortsfehler.Trim)
        End Sub
#End Region

#Region "Bewertungsfehler"
        '=====================
        Private Sub cmdHasErrorsBewertungen_Click()
            ' The error text of the ratings is kept in the button's Tag, which must hold a String
            ' for the DirectCast. A hidden button or a blank Tag shows no message.
            If (cmdHasErrorsBewertungen.Visible = False) Then Exit Sub
            If (DirectCast(cmdHasErrorsBewertungen.Tag, String).Trim = "") Then Exit Sub

            _App.ShowMsgBox_Error("Bewertungen fehlerhaft", DirectCast(cmdHasErrorsBewertungen.Tag, String).Trim)
        End Sub
#End Region

#Region "Zwischengespeicherte Formularinstanz entladen"
        '=============================================
        Private Sub _FormInfo_Closed(sender As Object, e As EventArgs) Handles _FormInfo.Closed
            ' Disposes the cached info form once it closes and clears the field, so no closed
            ' instance stays referenced.
            If _FormInfo IsNot Nothing Then
                _FormInfo.Dispose()
                _FormInfo = Nothing
            End If

        End Sub

        Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
            ' The null-conditional call covers the case where the control is disposed while no
            ' cached form exists.
            _FormInfo?.Dispose()
        End Sub
#End Region

#Region "Gruppenfeld für Bewertungen beschriften"
        '=======================================
        Private WriteOnly Property BewertungenTitel As String
            Set(value As String)
                ' Nothing is stored as an empty string so that ZeigeGruppentitel can call Trim on
                ' both values. Each of the two setters redraws the title immediately.
                _BewertungenTitel = If(value, "")
                ZeigeGruppentitel()
            End Set
        End Property

        Private WriteOnly Property BewertungenStand As String
            Set(value As String)
                _BewertungenStand = If(value, "")
                ZeigeGruppentitel()
            End Set
        End Property

        Private Sub ZeigeGruppentitel()
            If (_BewertungenStand.Trim = "") Then
                grpBewertungen.Text = _BewertungenTitel
            Else
                ' Trim with the characters of " — " strips every leading or trailing space and
                ' dash. For example, an empty title with the status "Entwurf" gives "Entwurf"
                ' rather than " — Entwurf". A dash at the end of the title itself is stripped as
                ' well.
                grpBewertungen.Text = (_BewertungenTitel & " — " & _BewertungenStand).Trim(CType(" — ", Char()))
            End If

        End Sub
#End Region

#Region "Knöpfe in der Kopfleiste"
        '=============================
        Private Sub CreateHeaderButtons()

            ' cmdReload serves as the marker that the buttons already exist, so repeated calls
            ' create no duplicate buttons or duplicate event handlers.
            If (cmdReload IsNot Nothing) Then Exit Sub

            ' The order of the Add calls below sets the order in the headers. The second argument
            ' True makes a button a check-style toggle.
            cmdHasErrorsBewertungen = NeuerKopfknopf("Auf Fehler in den Bewertungen hinweisen", False)

            cmdReload = NeuerKopfknopf("Alle Daten zurücksetzen", False)
            cmdSave = NeuerKopfknopf("Alle Daten speichern", False)
            cmdCopy = NeuerKopfknopf("Daten kopieren", False)
            cmdOtherData = NeuerKopfknopf("Weitere Daten anzeigen", False)

            cmdEmptyData = NeuerKopfknopf("Leere Merkmale anzeigen", True)
            cmdZusatzinfos = NeuerKopfknopf("Weitere Zusatzinformationen zum Untersuchungsgebiet anzeigen", True)
            cmdGesamtbewertungen = NeuerKopfknopf("Aggregierte Gesamtbewertungen anzeigen", True)
            cmdParameterInfos = NeuerKopfknopf("Merkmalsinformationen anzeigen", True)

            cmdAggregationBundesland = NeuerKopfknopf("Aggregierte Gesamtbewertungen für alle Merkmale anzeigen", False)

            cmdHasErrorsOrt = NeuerKopfknopf("Auf Fehler beim Ort hinweisen", False)
            cmdShowMap = NeuerKopfknopf("Ort in Karte anzeigen", False)
            cmdEdit = NeuerKopfknopf("Ort bearbeiten", False)
            cmdAddBeobachtung = NeuerKopfknopf("Beobachtung hinzufügen", False)
            cmdShowPDF = NeuerKopfknopf("Zusammenfassung öffnen", False)

            ' Gruppe Bewertungen
            grpBewertungen.CustomHeaderButtons.Clear()
            grpBewertungen.CustomHeaderButtons.Add(cmdHasErrorsBewertungen)
            grpBewertungen.CustomHeaderButtons.Add(cmdReload)
            grpBewertungen.CustomHeaderButtons.Add(cmdSave)
            grpBewertungen.CustomHeaderButtons.Add(cmdCopy)
            grpBewertungen.CustomHeaderButtons.Add(cmdOtherData)

            grpBewertungen.CustomHeaderButtons.Add(cmdEmptyData)
            grpBewertungen.CustomHeaderButtons.Add(cmdZusatzinfos)
            grpBewertungen.CustomHeaderButtons.Add(cmdGesamtbewertungen)
            grpBewertungen.CustomHeaderButtons.Add(cmdParameterInfos)

            ' Click, check and uncheck all go to the same dispatcher, which tells the buttons
            ' apart by reference.
            AddHandler grpBewertungen.CustomButtonClick, AddressOf HeaderButton_Click
            AddHandler grpBewertungen.CustomButtonChecked, AddressOf HeaderButton_Click
            AddHandler grpBewertungen.CustomButtonUnchecked, AddressOf HeaderButton_Click

            ' Gruppe Gesamtbewertung
            grpGesamtbewertung.CustomHeaderButtons.Clear()
            grpGesamtbewertung.CustomHeaderButtons.Add(cmdAggregationBundesland)

            AddHandler grpGesamtbewertung.CustomButtonClick, AddressOf HeaderButton_Click
            AddHandler grpGesamtbewertung.CustomButtonChecked, AddressOf HeaderButton_Click
            AddHandler grpGesamtbewertung.CustomButtonUnchecked, AddressOf HeaderButton_Click


            ' Gruppe grpOrtsinfos
            grpOrtsInfos.CustomHeaderButtons.Clear()
            grpOrtsInfos.CustomHeaderButtons.Add(cmdHasErrorsOrt)
            grpOrtsInfos.CustomHeaderButtons.Add(cmdShowMap)
            grpOrtsInfos.CustomHeaderButtons.Add(cmdEdit)
            grpOrtsInfos.CustomHeaderButtons.Add(cmdAddBeobachtung)
            grpOrtsInfos.CustomHeaderButtons.Add(cmdShowPDF)

            AddHandler grpOrtsInfos.CustomButtonClick, AddressOf HeaderButton_Click
            AddHandler grpOrtsInfos.CustomButtonChecked, AddressOf HeaderButton_Click
            AddHandler grpOrtsInfos.CustomButtonUnchecked, AddressOf HeaderButton_Click
        End Sub

        ''' <summary>
        ''' The tooltip text also serves as the caption, but only the image is shown. Buttons that
        ''' are not toggles keep the default style.
        ''' </summary>
        Private Function NeuerKopfknopf(ByVal sToolTip As String, ByVal bUmschalter As Boolean) As GroupBoxButton
            Dim oButton As New GroupBoxButton

            With oButton
                .Caption = sToolTip
                .ToolTip = sToolTip

                .UseCaption = False
                .UseImage = True
                .Visible = True

                If (bUmschalter = True) Then
                    .Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
                End If
            End With

            Return oButton
        End Function

        ''' <summary>
        ''' Ignores events without a button and events caused by KnopfSetzen. The button is matched
        ''' by object identity with the fields set in CreateHeaderButtons. A button that matches
        ''' none of them does nothing.
        ''' </summary>
        Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)

            If (e Is Nothing) Then Exit Sub
            If (e.Button Is Nothing) Then Exit Sub

            If (_SetztKnopfSelbst = True) Then Exit Sub

            If (e.Button Is cmdHasErrorsBewertungen) Then
                cmdHasErrorsBewertungen_Click()
            ElseIf (e.Button Is cmdReload) Then
                cmdReload_Click()
            ElseIf (e.Button Is cmdSave) Then
                cmdSave_Click()
            ElseIf (e.Button Is cmdCopy) Then
                cmdCopy_Click()
            ElseIf (e.Button Is cmdOtherData) Then
                cmdOtherData_Click()
            ElseIf (e.Button Is cmdEmptyData) Then
                cmdEmptyData_Click()
            ElseIf (e.Button Is cmdZusatzinfos) Then
                cmdZusatzinfos_Click()
            ElseIf (e.Button Is cmdGesamtbewertungen) Then
                cmdGesamtbewertungen_Click()
            ElseIf (e.Button Is cmdParameterInfos) Then
                cmdParameterInfos_Click()
            ElseIf (e.Button Is cmdAggregationBundesland) Then
                cmdAggregationBundesland_Click()
            ElseIf (e.Button Is cmdHasErrorsOrt) Then
                cmdHasErrors_Click()
            ElseIf (e.Button Is cmdShowMap) Then
                cmdShowMapUG_Click()
            ElseIf (e.Button Is cmdEdit) Then
                cmdEditUG_Click()
            ElseIf (e.Button Is cmdAddBeobachtung) Then
                cmdAddBeobachtung_Click()
            ElseIf (e.Button Is cmdShowPDF) Then
                cmdShowPDF_Click()
            End If

        End Sub

        ''' <summary>
        ''' Panel 1 counts as visible unless only Panel2 is shown, and any iPanel other than 1 is
        ''' treated as panel 2. For example, with PanelVisibility = Panel1, PanelSichtbar(s, 2)
        ''' returns False. A missing splitter counts as not visible.
        ''' </summary>
        Private Function PanelSichtbar(ByVal oSplitter As SplitContainerControl, ByVal iPanel As Integer) As Boolean
            If (oSplitter Is Nothing) Then Return False

            If (iPanel = 1) Then
                Return (oSplitter.PanelVisibility <> SplitPanelVisibility.Panel2)
            Else
                Return (oSplitter.PanelVisibility <> SplitPanelVisibility.Panel1)
            End If

        End Function

        ''' <summary>
        ''' Showing a panel always sets Both, so it also reveals the other panel. Hiding panel 1
        ''' leaves only Panel2 visible, and hiding any other panel leaves only Panel1.
        ''' </summary>
        Private Sub PanelSichtbarSetzen(ByVal oSplitter As SplitContainerControl, ByVal iPanel As Integer, ByVal bSichtbar As Boolean)
            Dim eVisibility As SplitPanelVisibility

            If (oSplitter Is Nothing) Then Exit Sub

            If (bSichtbar = True) Then
                eVisibility = SplitPanelVisibility.Both
            Else
                If (iPanel = 1) Then
                    eVisibility = SplitPanelVisibility.Panel2
                Else
                    eVisibility = SplitPanelVisibility.Panel1
                End If
            End If


            ' The property is assigned only when its value changes, so an unchanged state does not
            ' trigger a relayout.
            If (oSplitter.PanelVisibility <> eVisibility) Then
                oSplitter.PanelVisibility = eVisibility
            End If
        End Sub

        Private Sub SetzeKopfsymbole()
            ' cmdHasErrorsBewertungen stands in for all the buttons: CreateHeaderButtons creates
            ' them together, so once it exists the other fields are set as well.
            If (_App Is Nothing) Then Exit Sub
            If (cmdHasErrorsBewertungen Is Nothing) Then Exit Sub

            ' Bewertungsgruppe
            cmdHasErrorsBewertungen.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Warning)
            cmdReload.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Reset16)
            cmdSave.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Save)
            cmdCopy.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Copy)
            cmdOtherData.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Forms16)
            cmdEmptyData.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Empty)
            cmdZusatzinfos.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Info16)
            cmdGesamtbewertungen.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Selection16)
            cmdParameterInfos.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Help)

            ' Gruppe Gesamtbewertung
            cmdAggregationBundesland.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Selection16)

            ' Gruppe grpOrtsinfos
            cmdHasErrorsOrt.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Warning)
            cmdShowMap.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Map16)
            cmdEdit.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Edit16)
            cmdAddBeobachtung.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Anchestors16)
            cmdShowPDF.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.PDF)

        End Sub

        ''' <summary>
        ''' Returns early when the state already matches, so no event fires. The Finally block
        ''' resets the flag even if setting Checked throws, so the dispatcher never stays muted.
        ''' </summary>
        Private Sub KnopfSetzen(ByVal oKnopf As GroupBoxButton, ByVal bChecked As Boolean)
            If (oKnopf Is Nothing) Then Exit Sub

            If (oKnopf.Checked = bChecked) Then Exit Sub

            Try
                _SetztKnopfSelbst = True

                oKnopf.Checked = bChecked

            Finally
                _SetztKnopfSelbst = False
            End Try
        End Sub
#End Region

#Region "Eigene Ereignisse"
        '===================
        Public Delegate Sub AddBeibeobachtungEventHandler(GUID_Ort As String, ID_Kategorie As Integer)
        Public Delegate Sub AddFFHBeobachtungEventHandler(GUID_Ort As String, IsNegativnachweis As Boolean, IsNichtKartiert As Boolean)
        Public Delegate Sub BewertungenLoadedEventHandler()
        Public Delegate Sub EditOrtEventHandler(Ort As clsOrt)
        Public Delegate Sub OrtsdatenGeladenEventHandler()
        Public Delegate Sub ShowInMapEventHandler(Ort As clsOrt)
#End Region

    End Class

End Namespace
