' Helper part of a Krypton export wizard: it builds mode captions and descriptions, sets which
' wizard page follows which, fills the combos, edits the MTB list and checks a chosen polygon
' shape file. On load, Page_Modus is selected, UpdateDesign runs and then FillCombos. Each later
' mode change in cboModus stores the mode in _Modus and runs UpdateDesign again, which sets the
' NextPage links and the export options for that mode. SetNextPage then adjusts the two branch
' points to the current option buttons. _Modus, _AllowExportMBCX and _AllowExportShape are the
' shared state read by these methods.
Option Explicit On

Imports NORNERIO.Standard.BaseClasses
Imports System.IO
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard
Imports DDW = DevExpress.Data.Mask
Imports ICSharpCode.SharpZipLib
Imports Syncfusion.Windows.Forms.Tools
Imports System.Drawing
Imports NORNERIO.Standard.GIS
Imports DotSpatial.Data
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class frmAssiHerausgabe
    Inherits KryptonForm

#Region "Helper Funktionen"

    ''' <summary>
    ''' Builds the multi-line info text for a mode. The Bundesland name is looked up from
    ''' _App.System.Bundesland each time it is called, so the text follows the current system
    ''' setting.
    ''' </summary>
    Public Function GetDescription_Modus_Herausgabe(Modus As eModus_Herausgabe) As String
        Select Case Modus
            Case eModus_Herausgabe.Artenliste_MTB
                ' The MTB species list allows quadrant tolerance, while the area species list
                ' below asks for a 16th-quadrant raster or finer.
                Return "Gibt eine gruppierte Artenliste für Messtischblätter oder Messtischblattquadranten zurück." & vbNewLine & vbNewLine _
                    & "Folgende Datenfilter werden verwendet:" & vbNewLine & vbNewLine _
                    & "Jahre: keine Einschränkung" & vbNewLine _
                    & "Schutzstatus: Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(_App.System.Bundesland) & ", Natura2000 oder BNatSchG" & vbNewLine _
                    & "Qualität: Geprüft: sicher, Geprüft: plausibel oder nicht geprüft" & vbNewLine _
                    & "Verwendung: Ohne Einschränkung oder Herausgabe mit reduzierten Informationen" & vbNewLine _
                    & "Toleranz: Raster Quadrant oder genauer"
            Case eModus_Herausgabe.Artenliste_Shape
                Return "Gibt eine gruppierte Artenliste für ein Gebiet zurück. Das Suchgebiet wird mit Hilfe einer Shape-Datei definiert." & vbNewLine & vbNewLine _
                    & "Folgende Datenfilter werden verwendet:" & vbNewLine & vbNewLine _
                    & "Jahre: keine Einschränkung" & vbNewLine _
                    & "Schutzstatus: Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(_App.System.Bundesland) & ", Natura2000 oder BNatSchG" & vbNewLine _
                    & "Qualität: Geprüft: sicher, Geprüft: plausibel oder nicht geprüft" & vbNewLine _
                    & "Verwendung: Ohne Einschränkung oder Herausgabe mit reduzierten Informationen" & vbNewLine _
                    & "Toleranz: Raster 16-tel Quadrant oder genauer"
            ' The year bound is computed as Now.Year - 6 when the text is built, so it moves with
            ' the clock: in year N the text reads "ab N-6".
            Case eModus_Herausgabe.Punktgenau_MTB
                Return "Gibt eine Shape-Datei oder eine MultiBaseCS-Datenbank mit Beobachtungsdaten für Messtischblätter oder Messtischblattquadranten zurück." & vbNewLine & vbNewLine _
                    & "Folgende Datenfilter werden verwendet:" & vbNewLine & vbNewLine _
                    & "Jahre: ab " & (Now.Year - 6) & vbNewLine _
                    & "Schutzstatus: Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(_App.System.Bundesland) & ", Natura2000 oder BNatSchG" & vbNewLine _
                    & "Störungsempfindliche Arten werden ausgeschlossen" & vbNewLine _
                    & "Qualität: Geprüft: sicher, Geprüft: plausibel oder nicht geprüft" & vbNewLine _
                    & "Verwendung: Ohne Einschränkung" & vbNewLine _
                    & "Toleranz: genau 100 - 500 m oder genauer" & vbNewLine _
                    & vbNewLine _
                    & "Bei der Ausgabe als Shape-Datei werden die bei den Beobachtungen vorhandenen Werte für die Herausgabegenauigkeit berücksichtigt."
            ' Same filter text as Punktgenau_MTB, differing only in how the search area is
            ' defined.
            Case eModus_Herausgabe.Punktgenau_Shape
                Return "Gibt eine Shape-Datei oder eine MultiBaseCS-Datenbank mit Beobachtungsdaten für ein Gebiet zurück. Das Suchgebiet wird mit Hilfe einer Shape-Datei definiert." & vbNewLine & vbNewLine _
                    & "Folgende Datenfilter werden verwendet:" & vbNewLine & vbNewLine _
                     & "Jahre: ab " & (Now.Year - 6) & vbNewLine _
                    & "Schutzstatus: Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(_App.System.Bundesland) & ", Natura2000 oder BNatSchG" & vbNewLine _
                    & "Störungsempfindliche Arten werden ausgeschlossen" & vbNewLine _
                    & "Qualität: Geprüft: sicher, Geprüft: plausibel oder nicht geprüft" & vbNewLine _
                    & "Verwendung: Ohne Einschränkung" & vbNewLine _
                    & "Toleranz: genau 100 - 500 m oder genauer" & vbNewLine _
                    & vbNewLine _
                    & "Bei der Ausgabe als Shape-Datei werden die bei den Beobachtungen vorhandenen Werte für die Herausgabegenauigkeit berücksichtigt."
            ' Only the quality filter is listed, because in this mode the other filters are chosen
            ' on the wizard's own pages (Artenauswahl, Eigenschaften).
            Case eModus_Herausgabe.Punktgenau_Shape_Erweitert
                Return "Gibt eine Shape-Datei oder eine MultiBaseCS-Datenbank mit Beobachtungsdaten für ein Gebiet zurück. Das Suchgebiet wird mit Hilfe einer Shape-Datei definiert. Es können weitere Filter im Assistenten gesetzt werden." & vbNewLine & vbNewLine _
                    & "Folgende Datenfilter werden verwendet:" & vbNewLine & vbNewLine _
                    & "Qualität: Geprüft: sicher, Geprüft: plausibel oder nicht geprüft"
            ' An empty string for any other value makes UpdateDesign hide txtModusInfo.
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Returns the display caption for a mode. An empty caption marks a value that FillCombos
    ''' replaces with the "please choose" placeholder, and it makes UpdateDesign leave the title
    ''' plain.
    ''' </summary>
    Public Function GetCaption_Modus_Herausgabe(Modus As eModus_Herausgabe) As String
        Select Case Modus
            Case eModus_Herausgabe.Artenliste_MTB
                Return "Gruppierte Artenliste für ein MTB / MTBQ"
            Case eModus_Herausgabe.Artenliste_Shape
                Return "Gruppierte Artenliste für ein Gebiet"
            Case eModus_Herausgabe.Punktgenau_MTB
                Return "Punktgenaue Daten für ein MTB / MTBQ"
            Case eModus_Herausgabe.Punktgenau_Shape
                Return "Punktgenaue Daten für ein Gebiet"
            Case eModus_Herausgabe.Punktgenau_Shape_Erweitert
                Return "Punktgenaue Daten für ein Gebiet (erweitert)"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Captions for the species filter modes. Values without a caption are left out of
    ''' cboArtenModus by FillCombos.
    ''' </summary>
    Public Function GetCaption_Modus_Artenfilter(Modus As eModus_Artenfilter) As String
        Select Case Modus
            Case eModus_Artenfilter.Include
                Return "nur folgende Arten verwenden"
            Case eModus_Artenfilter.Exclude
                Return "folgende Arten ausschließen"
            Case eModus_Artenfilter.KeinFilter
                Return "keine Artenfilterung verwenden"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Applies the current _Modus to the form: title, info text, the NextPage chain of the wizard,
    ''' and the visibility and enabled state of the export format controls. It must run again after
    ''' each change of _Modus, because the page links are only rewired here.
    ''' </summary>
    Private Sub UpdateDesign()

        If GetCaption_Modus_Herausgabe(_Modus) = "" Then
            Me.Text = "Herausgabeassistent"
        Else
            Me.Text = "Herausgabeassistent: " & GetCaption_Modus_Herausgabe(_Modus)
        End If

        txtModusInfo.Text = GetDescription_Modus_Herausgabe(_Modus)
        ' The info box is shown only when the mode has a description, so the placeholder mode
        ' shows none.
        txtModusInfo.Visible = (txtModusInfo.Text.Trim <> "")

        ' MTB modes go Modus, MTB, Ausgabepfad, Zusammenfassung. Shape modes go Modus,
        ' Geometriequelle, Shape_Datei, Shape_Feld_Wert, Puffer, with RaemlicherFilter also
        ' leading to Puffer. The extended mode inserts Artenauswahl and Eigenschaften before
        ' Ausgabepfad. A mode not listed here keeps the links it had before.
        Select Case _Modus
            Case eModus_Herausgabe.Artenliste_MTB
                Page_Modus.NextPage = Page_MTB
                Page_MTB.NextPage = Page_Ausgabepfad
                Page_Ausgabepfad.NextPage = Page_Zusammenfassung
                ' Species lists have no file-format choice, so all three export controls are
                ' hidden.
                chkFormatMBCS.Visible = False
                chkFormatShapeFile.Visible = False
                cboEPSGExport.Visible = False
            Case eModus_Herausgabe.Artenliste_Shape
                Page_Modus.NextPage = Page_Geometriequelle
                Page_Geometriequelle.NextPage = Page_Shape_Datei
                Page_Shape_Datei.NextPage = Page_Shape_Feld_Wert
                Page_Shape_Feld_Wert.NextPage = Page_Puffer
                Page_RaemlicherFilter.NextPage = Page_Puffer
                Page_Puffer.NextPage = Page_Ausgabepfad
                Page_Ausgabepfad.NextPage = Page_Zusammenfassung
                chkFormatMBCS.Visible = False
                chkFormatShapeFile.Visible = False
                cboEPSGExport.Visible = False
            Case eModus_Herausgabe.Punktgenau_MTB
                Page_Modus.NextPage = Page_MTB
                Page_MTB.NextPage = Page_Ausgabepfad
                Page_Ausgabepfad.NextPage = Page_Zusammenfassung
                chkFormatMBCS.Visible = True
                chkFormatShapeFile.Visible = True
                cboEPSGExport.Visible = True
                chkFormatMBCS.Text = "MultiBaseCS Austauschformat erstellen"
                ' Without permission for the MultiBaseCS exchange format, the box is unchecked and
                ' locked, so the option cannot be switched on from the UI.
                If Not _AllowExportMBCX Then
                    chkFormatMBCS.Checked = False
                    chkFormatMBCS.Enabled = False
                Else
                    chkFormatMBCS.Enabled = True
                End If
            Case eModus_Herausgabe.Punktgenau_Shape
                Page_Modus.NextPage = Page_Geometriequelle
                Page_Geometriequelle.NextPage = Page_Shape_Datei
                Page_Shape_Datei.NextPage = Page_Shape_Feld_Wert
                Page_Shape_Feld_Wert.NextPage = Page_Puffer
                Page_RaemlicherFilter.NextPage = Page_Puffer
                Page_Puffer.NextPage = Page_Ausgabepfad
                Page_Ausgabepfad.NextPage = Page_Zusammenfassung
                chkFormatMBCS.Visible = True
                chkFormatShapeFile.Visible = True
                cboEPSGExport.Visible = True
                chkFormatMBCS.Text = "MultiBaseCS Austauschformat erstellen"
                If Not _AllowExportMBCX Then
                    chkFormatMBCS.Checked = False
                    chkFormatMBCS.Enabled = False
                Else
                    chkFormatMBCS.Enabled = True
                End If
            Case eModus_Herausgabe.Punktgenau_Shape_Erweitert
                Page_Modus.NextPage = Page_Geometriequelle
                Page_Geometriequelle.NextPage = Page_Shape_Datei
                Page_Shape_Datei.NextPage = Page_Shape_Feld_Wert
                Page_Shape_Feld_Wert.NextPage = Page_Puffer
                Page_RaemlicherFilter.NextPage = Page_Puffer
                Page_Puffer.NextPage = Page_Artenauswahl
                Page_Artenauswahl.NextPage = Page_Eigenschaften
                Page_Eigenschaften.NextPage = Page_Ausgabepfad
                Page_Ausgabepfad.NextPage = Page_Zusammenfassung
                chkFormatMBCS.Visible = True
                chkFormatShapeFile.Visible = True
                cboEPSGExport.Visible = True
                chkFormatMBCS.Text = "MultiBaseCS Austauschformat erstellen"
                If Not _AllowExportMBCX Then
                    chkFormatMBCS.Checked = False
                    chkFormatMBCS.Enabled = False
                Else
                    chkFormatMBCS.Enabled = True
                End If
        End Select

        ' The Select above writes default links for these two branch pages. These calls re-apply
        ' the state of optShapeFile and optAllShapes, so a mode change does not lose the user's
        ' branch choice.
        SetNextPage(Page_Geometriequelle)
        SetNextPage(Page_Shape_Datei)

        ' The shape permission is applied for every mode after the Select, so it also covers modes
        ' where the checkbox is hidden.
        If Not _AllowExportShape Then
            chkFormatShapeFile.Checked = False
            chkFormatShapeFile.Enabled = False
        Else
            chkFormatShapeFile.Enabled = True
        End If

        ' The export coordinate system is only editable for point modes, and only while shape
        ' output is checked at the time this runs.
        Select Case _Modus
            Case eModus_Herausgabe.Artenliste_MTB, eModus_Herausgabe.Artenliste_Shape
                cboEPSGExport.Enabled = False
            Case Else
                cboEPSGExport.Enabled = chkFormatShapeFile.Checked
        End Select

    End Sub

    ''' <summary>
    ''' Fills every combo with its items and defaults, then calls LoadUserData last, once all combos
    ''' have their items.
    ''' </summary>
    Private Sub FillCombos()

        cboMTBQ.Clear()
        ' Quadrant keys 0 to 4 are the values cmdMTBAdd_Click maps to " (NW)", " (NO)" and so on.
        ' Key 0 means the whole sheet, with no suffix.
        cboMTBQ.AddItem(0, "gesamtes MTB", "", Nothing)
        cboMTBQ.AddItem(1, "NW", "", Nothing)
        cboMTBQ.AddItem(2, "NO", "", Nothing)
        cboMTBQ.AddItem(3, "SW", "", Nothing)
        cboMTBQ.AddItem(4, "SO", "", Nothing)
        cboMTBQ.Value = CStr(0)

        cboModus.Clear()
        ' Walks all mode enum values. Point-exact modes are offered only when at least one of the
        ' two export formats is allowed. A value without a caption becomes the placeholder entry
        ' with key 0.
        For Each enumValue As Integer In [Enum].GetValues(GetType(eModus_Herausgabe))
            If GetCaption_Modus_Herausgabe(CType(enumValue, eModus_Herausgabe)) <> "" Then
                Select Case enumValue
                    Case eModus_Herausgabe.Punktgenau_MTB, eModus_Herausgabe.Punktgenau_Shape, eModus_Herausgabe.Punktgenau_Shape_Erweitert
                        If _AllowExportMBCX OrElse _AllowExportShape Then
                            cboModus.AddItem(enumValue, GetCaption_Modus_Herausgabe(CType(enumValue, eModus_Herausgabe)), "", Nothing)
                        End If
                    Case Else
                        cboModus.AddItem(enumValue, GetCaption_Modus_Herausgabe(CType(enumValue, eModus_Herausgabe)), "", Nothing)
                End Select
            Else
                cboModus.AddItem(0, "- Bitte Modus auswählen -", "", Nothing)
            End If
        Next
        ' Selecting key 0 starts the wizard on the placeholder entry.
        cboModus.Value = CStr(0)

        cboArtenModus.Clear()
        For Each enumValue As Integer In [Enum].GetValues(GetType(eModus_Artenfilter))
            If GetCaption_Modus_Artenfilter(CType(enumValue, eModus_Artenfilter)) <> "" Then
                cboArtenModus.AddItem(enumValue, GetCaption_Modus_Artenfilter(CType(enumValue, eModus_Artenfilter)), "", Nothing)
            End If
        Next
        cboArtenModus.Value = CStr(0)

        cboBuffer.Clear()
        ' Buffer choices are keyed by their own numeric value, so the key can be used directly as
        ' the buffer size. The default is 100.
        cboBuffer.AddItem(100, "100", "", Nothing)
        cboBuffer.AddItem(250, "250", "", Nothing)
        cboBuffer.AddItem(500, "500", "", Nothing)
        cboBuffer.AddItem(1000, "1000", "", Nothing)
        cboBuffer.AddItem(5000, "5000", "", Nothing)
        cboBuffer.Value = CStr(100)

        ' Both coordinate combos start at WGS 84. CheckShapeFile later replaces the filter value
        ' from the shape's projection or its extent.
        cboEPSGFilterShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        cboEPSGExport.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84

        With cboMinTolerance
            ' The tolerance list is read from tblToleranz in ID_Sort order, with ID_Toleranz as
            ' the key and Toleranz as the text. ID 9 is preselected.
            .SetDataSource(_App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Toleranz, Toleranz FROM tblToleranz ORDER BY ID_Sort", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0), "ID_Toleranz", "Toleranz")
            .Value = CStr(9)
        End With

        LoadUserData()
    End Sub

#End Region

    ''' <summary>
    ''' The first page is selected before UpdateDesign builds the page chain for the initial _Modus.
    ''' The combos are filled afterwards.
    ''' </summary>
    Private Sub frmAssiHerausgabe_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Wizzard.SelectedPage = Page_Modus
        UpdateDesign()
        FillCombos()

    End Sub

    ''' <summary>
    ''' Only numeric combo values change the mode. The placeholder key 0 is numeric too, so choosing
    ''' it sets _Modus to enum value 0 and redraws the form.
    ''' </summary>
    Private Sub cboModus_ValueChanged() Handles cboModus.ValueChanged

        If clsGlobalFunctions.IsNumber(cboModus.Value) Then
            _Modus = CType(CInt(cboModus.Value), eModus_Herausgabe)
            UpdateDesign()
        End If

    End Sub

    ''' <summary>
    ''' Adds the typed sheet number, with an optional quadrant suffix, to lstMTB. For example,
    ''' "3745" with quadrant key 2 gives "3745 (NO)". Text and Tag hold the same string, so the
    ''' duplicate check compares display strings. Input that is not numeric is ignored and left in
    ''' the field.
    ''' </summary>
    Private Sub cmdMTBAdd_Click(sender As Object, e As EventArgs) Handles cmdMTBAdd.Click

        Dim strMTB As String = ""
        Dim Item As ListViewItem

        If clsGlobalFunctions.IsNumber(txtMTB.Value) Then
            Select Case cboMTBQ.Value
                Case CStr(0)
                    strMTB = txtMTB.Value
                Case CStr(1)
                    strMTB = txtMTB.Value & " (NW)"
                Case CStr(2)
                    strMTB = txtMTB.Value & " (NO)"
                Case CStr(3)
                    strMTB = txtMTB.Value & " (SW)"
                Case CStr(4)
                    strMTB = txtMTB.Value & " (SO)"
            End Select

            ' strMTB stays empty if the quadrant value is not one of the five keys, and then
            ' nothing is added.
            If strMTB.Trim <> "" Then
                Item = New ListViewItem(strMTB)
                Item.Tag = strMTB
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsTagStringInListViewItems(lstMTB, CStr(Item.Tag)) Then lstMTB.Items.Add(Item)
            End If

            ' After a numeric entry, the input and quadrant are reset whether or not the item was
            ' a duplicate.
            txtMTB.Value = ""
            cboMTBQ.Value = CStr(0)
            ' Sorting and the display and value members are set again on each add, so new items
            ' are kept in sorted order.
            lstMTB.Sorted = True
            lstMTB.DisplayMember = "Text"
            lstMTB.ValueMember = "Tag"
        End If

    End Sub

    ''' <summary>
    ''' Empties the whole MTB list and resets the input fields for a new entry.
    ''' </summary>
    Private Sub cmdMTBClear_Click(sender As Object, e As EventArgs) Handles cmdMTBClear.Click

        lstMTB.Items.Clear()
        txtMTB.Value = ""
        cboMTBQ.Value = CStr(0)
        txtMTB.Focus()

    End Sub

    ''' <summary>
    ''' Removes every selected MTB entry.
    ''' </summary>
    Private Sub cmdMTBDelete_Click(sender As Object, e As EventArgs) Handles cmdMTBDelete.Click

        Dim intCounter As Integer

        If lstMTB.SelectedItems.Count = 0 Then Exit Sub
        ' Removal runs from the last selected index to the first, because removing an item shifts
        ' the positions of all items after it. Going forward would skip items or hit the wrong
        ' ones.
        For intCounter = lstMTB.SelectedIndices.Count - 1 To 0 Step -1
            lstMTB.Items.RemoveAt(lstMTB.SelectedIndices.Item(intCounter))
        Next intCounter
        txtMTB.Value = ""
        cboMTBQ.Value = CStr(0)
        txtMTB.Focus()

    End Sub

#Region "Page Shape"

    ''' <summary>
    ''' Lets the user pick a .shp file, starting in the folder of the last accepted file stored in
    ''' the registry. The path is saved and shown only if CheckShapeFile accepts it, and a rejected
    ''' file clears the field.
    ''' </summary>
    Private Sub txtShapeFile_ButtonClick() Handles txtShapeFile.ButtonClick

        Dim FileDialog As New OpenFileDialog
        Dim strPath As String = ""
        Dim InfoFile As FileInfo

        With FileDialog
            .Filter = "ESRI Shape-Dateien|*.shp"
            .FilterIndex = 1
            strPath = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenShapeFile", "")
            If strPath <> "" Then
                InfoFile = New FileInfo(strPath)
                strPath = InfoFile.DirectoryName
            End If
            .InitialDirectory = strPath
            .Title = "Polygon Shape-Datei öffnen"
            .DefaultExt = "*.shp"

            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
            strPath = .FileName
            If strPath = "" Then Exit Sub
            If CheckShapeFile(strPath) Then
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenShapeFile", strPath)
                txtShapeFile.Value = strPath
                ' The Shape_Datei branch is re-evaluated after a valid file is chosen, so
                ' optAllShapes decides again whether the field/value page is skipped.
                SetNextPage(Page_Shape_Datei)
            Else
                txtShapeFile.Value = ""
            End If
        End With

    End Sub

    ''' <summary>
    ''' Returns False if the file is missing or not a polygon layer, closing the shape and restoring
    ''' the cursor on that path. On success it sets the filter coordinate system and fills
    ''' cboShapeField from the layer's columns before closing the file.
    ''' </summary>
    Private Function CheckShapeFile(ShapeFilePath As String) As Boolean

        Dim Shape As Shapefile
        Dim SRS As clsCoordinateSystem
        Dim dblCenterPoint As Double

        Cursor = Cursors.WaitCursor


        If Not File.Exists(ShapeFilePath) Then
            Cursor = Cursors.Default
            Return False
        End If

        Shape = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(ShapeFilePath)
        If Shape Is Nothing OrElse Shape.FeatureType <> FeatureType.Polygon Then
            If Shape IsNot Nothing Then Shape.Close()
            Cursor = Cursors.Default
            Return False
        End If

        'try to read the Projection

        SRS = New clsCoordinateSystem
        ' The projection is read using the .shp path. An EPSG greater than zero is taken as a
        ' recognised system and used directly.
        SRS.FromESRIPRJFile(ShapeFilePath)
        If SRS.EPSG > 0 Then
            cboEPSGFilterShape.EPSG = CType(SRS.EPSG, clsCoordinateSystems.eKnownEPSGSystems)
        Else
            'guess the coordinate system from the x value of the extent's center
            dblCenterPoint = (Shape.Extent.MaxX + Shape.Extent.MinX) / 2
            ' Without a usable projection file, only the X centre of the extent is used to guess
            ' the system. Below 180 it is read as degrees, so a negative centre also gives WGS84.
            ' Higher values are sorted by their millions digit: a centre of 3,450,000 selects
            ' Pulkovo zone 3, and 6,000,000 or more selects UTM 33 with zone prefix. A projected layer whose
            ' centre is below 180 would be wrongly taken as WGS84.
            If dblCenterPoint < 180 Then
                cboEPSGFilterShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
            ElseIf dblCenterPoint < 3000000 Then
                cboEPSGFilterShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
            ElseIf dblCenterPoint < 4000000 Then
                cboEPSGFilterShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_3
            ElseIf dblCenterPoint < 5000000 Then
                cboEPSGFilterShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_4
            ElseIf dblCenterPoint < 6000000 Then
                cboEPSGFilterShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Pulkovo_194283_Zone_5
            Else
                cboEPSGFilterShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_BB
            End If
        End If

        'fill shape Columns
        cboShapeField.Clear()
        ' Each column name becomes a key and its caption the display text. The value is cleared
        ' afterwards so no field is preselected.
        For Each col In Shape.GetColumns
            cboShapeField.AddItem(col.ColumnName, col.Caption, "", Nothing)
        Next col
        cboShapeField.Value = ""

        'Close DataSets
        Shape.Close()


        Cursor = Cursors.Default

        Return True

    End Function

    ''' <summary>
    ''' Sets the following page for the two branch pages, matched by page name. Any other page
    ''' passed in is left untouched.
    ''' </summary>
    Private Sub SetNextPage(Page As WizardPage)

        Select Case Page.Name
            Case Page_Geometriequelle.Name
                ' With optShapeFile checked, the area comes from a file; otherwise the spatial
                ' filter page is shown instead.
                If optShapeFile.Checked Then
                    Page_Geometriequelle.NextPage = Page_Shape_Datei
                Else
                    Page_Geometriequelle.NextPage = Page_RaemlicherFilter
                End If
            Case Page_Shape_Datei.Name
                ' With optAllShapes checked, all polygons are used and the field/value page is
                ' skipped. Otherwise that page is restored and pointed on to Puffer.
                If optAllShapes.Checked Then
                    Page_Shape_Datei.NextPage = Page_Puffer
                Else
                    Page_Shape_Datei.NextPage = Page_Shape_Feld_Wert
                    Page_Shape_Feld_Wert.NextPage = Page_Puffer
                End If
        End Select

    End Sub


#End Region

    ''' <summary>
    ''' Keeps the Geometriequelle link in step with the option buttons whenever the spatial filter
    ''' option changes.
    ''' </summary>
    Private Sub optRaeumlicherFilter_CheckedChanged(sender As Object, e As EventArgs) Handles optRaeumlicherFilter.CheckedChanged
        SetNextPage(Page_Geometriequelle)
    End Sub

    ''' <summary>
    ''' Keeps the Shape_Datei link in step with the "all shapes" choice.
    ''' </summary>
    Private Sub optAllShapes_CheckedChanged(sender As Object, e As EventArgs) Handles optAllShapes.CheckedChanged
        SetNextPage(Page_Shape_Datei)
    End Sub

End Class
