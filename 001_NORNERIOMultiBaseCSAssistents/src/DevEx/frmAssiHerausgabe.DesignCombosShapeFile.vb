' Drives a multi-page export wizard whose page order and output options depend on the selected
' mode in _Modus. FillCombos fills every choice list with defaults and then calls LoadUserData,
' and UpdateDesign rebuilds the caption, the page chain and the format controls for the current
' mode. SetNextPage reroutes single page links from the current radio buttons.
' ShapeFileUebernehmen validates a chosen shape file through CheckShapeFile, which also sets the
' filter coordinate system and the field list, and stores the accepted path in _ShapeFile_Geprueft
' and the registry. _AllowExportMBCX and _AllowExportShape decide which modes are offered and
' which format combos stay editable.
Imports System.Data.Common
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS

Namespace DevEx
Partial Public Class frmAssiHerausgabe
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Registry section under which ShapeFileUebernehmen saves the last opened shape file path.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiHerausgabe"

#Region "Variablen/Member"

#End Region

    ''' <summary>
    ''' Derives the window caption, mode info text, wizard page chain and format-option controls
    ''' from _Modus; an empty mode caption leaves just the plain title.
    ''' </summary>
    Private Sub UpdateDesign()
        If GetCaption_Modus_Herausgabe(_Modus) = "" Then
            Me.Text = "Herausgabeassistent"
        Else
            Me.Text = "Herausgabeassistent: " & GetCaption_Modus_Herausgabe(_Modus)
        End If

        txtModusInfo.Text = GetDescription_Modus_Herausgabe(_Modus)
        ' The info item is hidden when the description is blank or only whitespace.
        SetzeSichtbar(itemModusInfo, txtModusInfo.Text.Trim <> "")

        ' The old sequence is cleared first so links from a previously chosen mode do not survive;
        ' each Case then builds a full chain starting at Page_Modus.
        Wizzard.SeitenfolgeLeeren()
        Select Case _Modus
            Case eModus_Herausgabe.Artenliste_MTB
                Wizzard.FolgeseiteSetzen(Page_Modus, Page_MTB)
                Wizzard.FolgeseiteSetzen(Page_MTB, Page_Ausgabepfad)
                Wizzard.FolgeseiteSetzen(Page_Ausgabepfad, Page_Zusammenfassung)

                SetzeSichtbar(itemFormatMBCS, False)
                SetzeSichtbar(itemFormatShapeFile, False)
                SetzeSichtbar(itemEPSGExport, False)
            Case eModus_Herausgabe.Artenliste_Shape
                Wizzard.FolgeseiteSetzen(Page_Modus, Page_Geometriequelle)
                Wizzard.FolgeseiteSetzen(Page_Geometriequelle, Page_Shape_Datei)
                Wizzard.FolgeseiteSetzen(Page_Shape_Datei, Page_Shape_Feld_Wert)
                Wizzard.FolgeseiteSetzen(Page_Shape_Feld_Wert, Page_Puffer)
                ' Page_RaemlicherFilter also links to Page_Puffer, so the non-shape-file geometry
                ' branch chosen in SetNextPage rejoins the same chain.
                Wizzard.FolgeseiteSetzen(Page_RaemlicherFilter, Page_Puffer)
                Wizzard.FolgeseiteSetzen(Page_Puffer, Page_Ausgabepfad)
                Wizzard.FolgeseiteSetzen(Page_Ausgabepfad, Page_Zusammenfassung)

                SetzeSichtbar(itemFormatMBCS, False)
                SetzeSichtbar(itemFormatShapeFile, False)
                SetzeSichtbar(itemEPSGExport, False)
            Case eModus_Herausgabe.Punktgenau_MTB
                Wizzard.FolgeseiteSetzen(Page_Modus, Page_MTB)
                Wizzard.FolgeseiteSetzen(Page_MTB, Page_Ausgabepfad)
                Wizzard.FolgeseiteSetzen(Page_Ausgabepfad, Page_Zusammenfassung)

                SetzeSichtbar(itemFormatMBCS, True)
                SetzeSichtbar(itemFormatShapeFile, True)
                SetzeSichtbar(itemEPSGExport, True)

                ' Without MBCX permission the MBCS format is forced to "0" (Nein) and locked, so
                ' it cannot be switched on.
                If Not _AllowExportMBCX Then
                    cboFormatMBCS.Value = "0"
                    cboFormatMBCS.Enabled = False
                Else
                    cboFormatMBCS.Enabled = True
                End If
            Case eModus_Herausgabe.Punktgenau_Shape
                Wizzard.FolgeseiteSetzen(Page_Modus, Page_Geometriequelle)
                Wizzard.FolgeseiteSetzen(Page_Geometriequelle, Page_Shape_Datei)
                Wizzard.FolgeseiteSetzen(Page_Shape_Datei, Page_Shape_Feld_Wert)
                Wizzard.FolgeseiteSetzen(Page_Shape_Feld_Wert, Page_Puffer)
                Wizzard.FolgeseiteSetzen(Page_RaemlicherFilter, Page_Puffer)
                Wizzard.FolgeseiteSetzen(Page_Puffer, Page_Ausgabepfad)
                Wizzard.FolgeseiteSetzen(Page_Ausgabepfad, Page_Zusammenfassung)

                SetzeSichtbar(itemFormatMBCS, True)
                SetzeSichtbar(itemFormatShapeFile, True)
                SetzeSichtbar(itemEPSGExport, True)

                If Not _AllowExportMBCX Then
                    cboFormatMBCS.Value = "0"
                    cboFormatMBCS.Enabled = False
                Else
                    cboFormatMBCS.Enabled = True
                End If
            ' This mode adds Page_Artenauswahl and Page_Eigenschaften between the buffer page and
            ' the output path.
            Case eModus_Herausgabe.Punktgenau_Shape_Erweitert
                Wizzard.FolgeseiteSetzen(Page_Modus, Page_Geometriequelle)
                Wizzard.FolgeseiteSetzen(Page_Geometriequelle, Page_Shape_Datei)
                Wizzard.FolgeseiteSetzen(Page_Shape_Datei, Page_Shape_Feld_Wert)
                Wizzard.FolgeseiteSetzen(Page_Shape_Feld_Wert, Page_Puffer)
                Wizzard.FolgeseiteSetzen(Page_RaemlicherFilter, Page_Puffer)
                Wizzard.FolgeseiteSetzen(Page_Puffer, Page_Artenauswahl)
                Wizzard.FolgeseiteSetzen(Page_Artenauswahl, Page_Eigenschaften)
                Wizzard.FolgeseiteSetzen(Page_Eigenschaften, Page_Ausgabepfad)
                Wizzard.FolgeseiteSetzen(Page_Ausgabepfad, Page_Zusammenfassung)

                SetzeSichtbar(itemFormatMBCS, True)
                SetzeSichtbar(itemFormatShapeFile, True)
                SetzeSichtbar(itemEPSGExport, True)

                If Not _AllowExportMBCX Then
                    cboFormatMBCS.Value = "0"
                    cboFormatMBCS.Enabled = False
                Else
                    cboFormatMBCS.Enabled = True
                End If
        End Select

        ' The shape format lock is applied for every mode, including modes where its item is
        ' hidden.
        If Not _AllowExportShape Then
            cboFormatShapeFile.Value = "0"
            cboFormatShapeFile.Enabled = False
        Else
            cboFormatShapeFile.Enabled = True
        End If

        ' The EPSG export choice is enabled only outside the two Artenliste modes and only while
        ' shape format is "1"; for example Punktgenau_MTB with shape format "0" leaves it
        ' disabled.
        Select Case _Modus
            Case eModus_Herausgabe.Artenliste_MTB, eModus_Herausgabe.Artenliste_Shape
                cboEPSGExport.Enabled = False
            Case Else
                cboEPSGExport.Enabled = (cboFormatShapeFile.Value = "1")
        End Select

        ' Must run after the Select above, because it overwrites the default links just set for
        ' these two pages with the ones the radio buttons call for.
        SetNextPage(Page_Geometriequelle)
        SetNextPage(Page_Shape_Datei)

        ' The MBCS format item is visible only in the three Punktgenau modes, so only they get the
        ' text mentioning formats.
        If IstSichtbar(itemFormatMBCS) Then
            Page_Ausgabepfad.DescriptionText = "Legen Sie den Ausgabepfad und die Ausgabeformate fest."
            grpAusgabe.Text = "Ausgabedatei und Formate"
        Else
            Page_Ausgabepfad.DescriptionText = "Legen Sie den Ausgabepfad fest."
            grpAusgabe.Text = "Ausgabedatei"
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every combo's items and defaults; LoadUserData is called last, after all lists are
    ''' filled and defaulted.
    ''' </summary>
    Private Sub FillCombos()
        ' These three combos use the codes "0" and "1", which UpdateDesign compares and forces.
        For Each neuesEingabeFeld As Eingabe In {cboAddBuffer, cboFormatShapeFile, cboFormatMBCS}
            neuesEingabeFeld.Clear()
            neuesEingabeFeld.AddItem("0", "Nein", "", Nothing)
            neuesEingabeFeld.AddItem("1", "Ja", "", Nothing)
            neuesEingabeFeld.Value = "0"
        Next
        cboMTBQ.Clear()
        ' Value 0 means the whole MTB, 1 to 4 pick one quadrant.
        cboMTBQ.AddItem(0, "gesamtes MTB")
        cboMTBQ.AddItem(1, "NW")
        cboMTBQ.AddItem(2, "NO")
        cboMTBQ.AddItem(3, "SW")
        cboMTBQ.AddItem(4, "SO")
        cboMTBQ.Value = CStr(0)

        cboModus.Clear()
        ' Modes with an empty caption add a placeholder entry with value 0 instead. Punktgenau
        ' modes are listed only if at least one export format is allowed; with both flags False
        ' only the other modes appear.
        For Each ModeValue As Integer In [Enum].GetValues(GetType(eModus_Herausgabe))
            If GetCaption_Modus_Herausgabe(CType(ModeValue, eModus_Herausgabe)) <> "" Then
                Select Case CType(ModeValue, eModus_Herausgabe)
                    Case eModus_Herausgabe.Punktgenau_MTB, eModus_Herausgabe.Punktgenau_Shape, eModus_Herausgabe.Punktgenau_Shape_Erweitert
                        If _AllowExportMBCX OrElse _AllowExportShape Then
                            cboModus.AddItem(ModeValue, GetCaption_Modus_Herausgabe(CType(ModeValue, eModus_Herausgabe)))
                        End If
                    Case Else
                        cboModus.AddItem(ModeValue, GetCaption_Modus_Herausgabe(CType(ModeValue, eModus_Herausgabe)))
                End Select

            Else
                cboModus.AddItem(0, "- Bitte Modus auswählen -")
            End If
        Next
        ' Value 0 selects the placeholder entry added above.
        cboModus.Value = CStr(0)

        cboArtenModus.Clear()
        ' Unlike cboModus, filter modes with an empty caption are skipped entirely, with no
        ' placeholder.
        For Each ModeValue As Integer In [Enum].GetValues(GetType(eModus_Artenfilter))
            If GetCaption_Modus_Artenfilter(CType(ModeValue, eModus_Artenfilter)) <> "" Then
                cboArtenModus.AddItem(ModeValue, GetCaption_Modus_Artenfilter(CType(ModeValue, eModus_Artenfilter)))
            End If
        Next
        cboArtenModus.Value = CStr(0)


        cboBuffer.Clear()
        cboBuffer.AddItem(100, "100", "", Nothing)
        cboBuffer.AddItem(250, "250", "", Nothing)
        cboBuffer.AddItem(500, "500", "", Nothing)
        cboBuffer.AddItem(1000, "1000", "", Nothing)
        cboBuffer.AddItem(5000, "5000", "", Nothing)
        ' Default buffer distance is the first entry, 100.
        cboBuffer.Value = CStr(100)

        ' Both selectors start at WGS4326; CheckShapeFile later replaces the filter one from the
        ' chosen file.
        cboEPSGFilterShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.WGS4326
        cboEPSGExport.EPSG = clsCoordinateSystems.eKnownEPSGSystems.WGS4326

        With cboMinTolerance
            ' Keys are ID_Toleranz, shown text is Toleranz, ordered by ID_Sort; the entry with key
            ' 9 is preselected.
            .SetDataSource(_App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Toleranz, Toleranz FROM tblToleranz ORDER BY ID_Sort", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0), "ID_Toleranz", "Toleranz")
            .Value = CStr(9)
        End With

        LoadUserData()
    End Sub

    ''' <summary>
    ''' Returns True only if the file exists, opens and holds polygons; on success it also sets
    ''' cboEPSGFilterShape and refills cboShapeField. Each return path resets the wait cursor.
    ''' </summary>
    Private Function CheckShapeFile(ShapeFilePath As String) As Boolean
        Cursor = Cursors.WaitCursor

        If Not IO.File.Exists(ShapeFilePath) Then
            Cursor = Cursors.Default
            Return False
        End If

        ' Shape-Datei prüfen
        Dim ShapeFile As Vektorsatz = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(ShapeFilePath)

        If ShapeFile Is Nothing Then
            Cursor = Cursors.Default
            Return False
        End If

        ' A non-polygon file is closed before returning so it is not left open.
        If ShapeFile.Geometrieart <> Geometrieart.Flaeche Then
            ShapeFile.Schliessen()
            Cursor = Cursors.Default
            Return False
        End If

        ' EPSG bestimmen
        Dim PRJ As New clsCoordinateSystem
        ' The coordinate system comes from the file's ESRI projection info; an EPSG of 0 or less
        ' means none was recognized.
        PRJ.FromESRIPRJFile(ShapeFilePath)

        If PRJ.EPSG > 0 Then
            cboEPSGFilterShape.EPSG = CType(PRJ.EPSG, clsCoordinateSystems.eKnownEPSGSystems)
        Else
            ' Schätzen
            Dim CenterCoord As Double = (ShapeFile.Ausdehnung.MaxX + ShapeFile.Ausdehnung.MinX) / 2
            With cboEPSGFilterShape
                If CenterCoord < 180 Then
                    .EPSG = clsCoordinateSystems.eKnownEPSGSystems.WGS4326
                ElseIf CenterCoord < 3000000 Then
                    .EPSG = clsCoordinateSystems.eKnownEPSGSystems.ETRS89_DHDN_Gauss_Krueger_Zone2
                ElseIf CenterCoord < 4000000 Then
                    .EPSG = clsCoordinateSystems.eKnownEPSGSystems.ETRS89_DHDN_Gauss_Krueger_Zone3
                ElseIf CenterCoord < 5000000 Then
                    .EPSG = clsCoordinateSystems.eKnownEPSGSystems.ETRS89_DHDN_Gauss_Krueger_Zone4
                ElseIf CenterCoord < 6000000 Then
                    .EPSG = clsCoordinateSystems.eKnownEPSGSystems.ETRS89_DHDN_Gauss_Krueger_Zone5
                Else
                    .EPSG = clsCoordinateSystems.eKnownEPSGSystems.ETRS89_UTM_33N
                End If
            End With
        End If

        ' Datenfelder mit Werten füllen
        cboShapeField.Clear()

        ' Key is the column name, shown text its caption; the value "" leaves no field
        ' preselected.
        For Each Col As DataColumn In ShapeFile.GetColumns
            cboShapeField.AddItem(Col.ColumnName, Col.Caption)
        Next
        cboShapeField.Value = ""

        ' The file is closed after its metadata is read; only the fields and EPSG stay in the
        ' form.
        ShapeFile.Schliessen()
        Cursor = Cursors.Default
        Return True
    End Function

    Private Function ShapeFileUebernehmen(ShapeFilePath As String) As Boolean
        ' Cleared first so a failed check never leaves an earlier path marked as checked.
        _ShapeFile_Geprueft = ""

        ' Existence is tested here too so a missing file gets its own message; a False from
        ' CheckShapeFile then means unreadable or not polygons.
        If Not IO.File.Exists(ShapeFilePath) Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                                 "Shape-Datei nicht gefunden",
                                                 "Die angegebene Shape-Datei ist nicht vorhanden.",
                                                 _App.Version.AppTitle,
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Warning,
                                                 MessageBoxDefaultButton.Button1)
            Return False
        End If

        If Not CheckShapeFile(ShapeFilePath) Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                                 "Shape-Datei nicht lesbar",
                                                 "Die angegebene Shape-Datei enthält keine Polygone oder lässt sich nicht lesen.",
                                                 _App.Version.AppTitle,
                                                 MessageBoxButtons.OK,
                                                 MessageBoxIcon.Warning,
                                                 MessageBoxDefaultButton.Button1)
            Return False
        End If

        ' Only a path that passed both checks is stored and remembered in the registry.
        _ShapeFile_Geprueft = ShapeFilePath

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenShapeFile", ShapeFilePath)
        Return True
    End Function

    ''' <summary>
    ''' Matches pages by Name and ignores any other page. Geometry source: optShapeFile leads to the
    ''' shape file page, otherwise to the spatial filter page.
    ''' </summary>
    Private Sub SetNextPage(Page As DevExpress.XtraWizard.BaseWizardPage)
        Select Case Page.Name
            Case Page_Geometriequelle.Name
                If optShapeFile.Checked Then
                    Wizzard.FolgeseiteSetzen(Page_Geometriequelle, Page_Shape_Datei)
                Else
                    Wizzard.FolgeseiteSetzen(Page_Geometriequelle, Page_RaemlicherFilter)
                End If
            Case Page_Shape_Datei.Name
                ' With optAllShapes the field/value page is skipped; otherwise the Shape_Feld_Wert
                ' to Puffer link is written again so that route is complete.
                If optAllShapes.Checked Then
                    Wizzard.FolgeseiteSetzen(Page_Shape_Datei, Page_Puffer)
                Else
                    Wizzard.FolgeseiteSetzen(Page_Shape_Datei, Page_Shape_Feld_Wert)
                    Wizzard.FolgeseiteSetzen(Page_Shape_Feld_Wert, Page_Puffer)
                End If
        End Select
    End Sub

End Class
End Namespace
