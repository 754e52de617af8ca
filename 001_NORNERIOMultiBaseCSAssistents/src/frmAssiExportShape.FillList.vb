' Configures the field-selection page of the export assistant. The target-file dialog settings
' follow the selected export type, and the tree of exportable fields is built from _Fields.
' FillList merges the user field names and saved check states from the registry into the fields.
' It then groups non-standard fields under one node per data source in a fixed order, and lists
' the standard fields as read-only text. Each field node's Tag holds the field key, which
' GetFields uses to map checked nodes back to _Fields and count the columns the export will
' produce, while AddSubItems supplies the per-type column name shown beside each field.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.Eingabe


Partial Public Class frmAssiExportShape
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Fills in the ByRef dialog settings that the FileDialog event hands back, choosing title,
    ''' filter and overwrite prompt from Type. The current box value is preset as FileName so the
    ''' dialog starts from it. Types without their own case, including the shape exports, fall to
    ''' Case Else and get the .shp filter.
    ''' </summary>
    Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtShapeFile.FileDialog
        Cancel = False
        FileName = txtShapeFile.Value
        DialogType = eDialogType.Export
        Select Case Type
            Case eExportAssiType.XML_Beobachtungen_GML
                Title = "GML-Datei exportieren ..."
                FileFilter = "Geography Markup Language-Dateien (*.gml)|*.gml"
                FilterIndex = 1
                OverwritePromt = True
            Case eExportAssiType.XML_Beobachtungen_KML
                Title = "KML-Datei exportieren ..."
                FileFilter = "Keyhole Markup Language-Dateien (*.kml)|*.kml"
                FilterIndex = 1
                OverwritePromt = True
            Case eExportAssiType.XML_Beobachtungen_XML
                Title = "XML-Datei exportieren ..."
                FileFilter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                FilterIndex = 1
                OverwritePromt = True
            Case eExportAssiType.XML_Beobachtungen_FloraMV
                Title = "FloraMV-Datei exportieren ..."
                FileFilter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                FilterIndex = 1
                OverwritePromt = True
            Case eExportAssiType.XML_Beobachtungen_FlorWin
                Title = "FlorWin-Datei exportieren ..."
                FileFilter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                FilterIndex = 1
                OverwritePromt = True
            Case eExportAssiType.XML_Beobachtungen_Ornitho
                Title = "Ornitho-Datei exportieren ..."
                FileFilter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                FilterIndex = 1
                OverwritePromt = True
            Case eExportAssiType.XML_Beobachtungen_Samson
                Title = "Samson-Datei exportieren ..."
                FileFilter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                FilterIndex = 1
                OverwritePromt = True
            Case eExportAssiType.XML_Beobachtungen_GPX
                Title = "GPX-Datei exportieren ..."
                FileFilter = "GPS Exchange Format-Dateien (*.gpx)|*.gpx"
                FilterIndex = 1
                OverwritePromt = True
            Case eExportAssiType.Excel_Beobachtungen
                Title = "Microsoft Excel-Datei exportieren ..."
                ' Two filters are offered here, and FilterIndex 1 preselects the first entry,
                ' .xlsx.
                FileFilter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
                FilterIndex = 1
                OverwritePromt = True
            ' Both GeoPackage types share one dialog without an overwrite prompt, matching the
            ' title that offers to create a file or pick an existing one.
            Case eExportAssiType.GeoPackage_Orte, eExportAssiType.GeoPackage_Beobachtungen
                Title = "Geopackage-Datei erstellen oder auswählen ..."
                FileFilter = "Geopackage-Dateien (*.gpkg)|*.gpkg"
                FilterIndex = 1
                OverwritePromt = False
            Case eExportAssiType.MDB_Beobachtungen
                ' The MDB case opens its own open-file dialog directly instead of filling the
                ' ByRef settings. It then sets Cancel, leaving Title, FileFilter and the other
                ' ByRef settings as they came in.
                txtShapeFile.ShowFileDialog(Eingabe.eDialogType.OpenFileDialog, "Microsoft Access-Datenbank exportieren ...", txtShapeFile.Value,
                                            "Microsoft Access-Datenbank (*.mdb)|*.mdb", 1, False)
                Cancel = True
            Case eExportAssiType.PictureDocuments
                Title = "MultiBaseCS Bilder & Dokumente-Datei exportieren ..."
                FileFilter = "MultiBaseCS Bilder und Dokumente-Dateien (*.mbfilesx)|*.mbfilesx"
                FilterIndex = 1
                OverwritePromt = True
            Case Else
                Title = "Shape-Datei exportieren ..."
                FileFilter = "ESRI Shape-Dateien (*.shp)|*.shp"
                FilterIndex = 1
                OverwritePromt = True
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds TreeListView from _Fields for the current Type. Saved settings are read under
    ''' registry names suffixed with the numeric value of Type, so each export type keeps its own
    ''' selection and user names. Any exception is rethrown wrapped in a German message, and
    ''' _IsLoading is reset on every path, including the early exits.
    ''' </summary>
    Private Sub FillList()

        Dim sExportFields, sExportUserFieldNameFields As String
        sExportFields = ""
        sExportUserFieldNameFields = ""

        Dim Coll As String()

        Dim oUserFieldNames As New Dictionary(Of String, String)
        Dim oOtherFields As New SortedList

        Dim sb As New System.Text.StringBuilder
        Dim oTreeNode As Dictionary(Of Integer, WinControls.ListView.TreeListNode) = New Dictionary(Of Integer, WinControls.ListView.TreeListNode)
        Dim oMainNode As WinControls.ListView.TreeListNode
        Dim oSubNode As WinControls.ListView.TreeListNode

        Try
            ' The tree is cleared before the empty checks. With no fields, the page therefore
            ' shows an empty tree and txtStandardFields is left as it was.
            TreeListView.Nodes.Clear()
            If _Fields Is Nothing Then Exit Sub
            If _Fields.Count = 0 Then Exit Sub

            ' Saved selection: field keys each wrapped in '#', for example '#A##B#'. An empty
            ' string means nothing was saved, and IsVisible decides the check state below.
            sExportFields = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportFields_" & CInt(Type).ToString, "")
            sExportUserFieldNameFields = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserFieldNameFields_" & CInt(Type).ToString, "")

            ' The user-name string holds 'key|name' entries separated by '##'. Example:
            ' '#A|X##B|Y#' splits into '#A|X' and 'B|Y#', and removing every '#' gives 'A|X' and
            ' 'B|Y'. Because all '#' are stripped, keys and names cannot keep one.
            Coll = Split(sExportUserFieldNameFields, "##")

            For Each sField As String In Coll
                sField = sField.Replace("#", "").Trim
                If sField = "" Then Continue For
                Dim collField As String() = sField.Split("|"c)
                ' Entries without a '|' are skipped, and text after a second '|' is ignored. For a
                ' repeated key, only the first name is kept.
                If collField.Length < 2 Then Continue For
                If Not oUserFieldNames.ContainsKey(collField(0).Trim) Then oUserFieldNames.Add(collField(0).Trim, collField(1).Trim)
            Next

            ' Stored names are applied by key before RefreshFieldNames is called. Fields without a
            ' stored name are not touched.
            For i As Integer = 0 To _Fields.Count - 1
                If oUserFieldNames.ContainsKey(_Fields.Item(i).Key) Then _Fields.Item(i).UserShapeFieldName = oUserFieldNames.Item(_Fields.Item(i).Key)
            Next
            _Fields.RefreshFieldNames()

            ' _IsLoading stays True until the outer Finally. That span covers the tree build and
            ' the TreeListView_AfterCheckStateChanged call at the end.
            _IsLoading = True
            With TreeListView
                ' BeginUpdate is paired with EndUpdate in the inner Finally, so the update is
                ' ended even if building the tree throws.
                .BeginUpdate()
                Try
                For i As Integer = 0 To _Fields.Count - 1
                    ' Only non-standard fields go into the tree. Standard fields are collected by
                    ' caption for the text box instead.
                    If _Fields.Item(i).IsStandardField = False Then
                        Select Case _Fields.Item(i).DataSourceType
                            ' Group nodes are created lazily, once per data source that actually
                            ' has a field, and are held off the tree in oTreeNode until the
                            ' ordered add below. The literal keys must equal the numeric
                            ' eDataSourceType values, because both the lookup after this Select
                            ' and the ordering loop use the DataSourceType itself as the key.
                            Case BaseClasses.clsShapeField.eDataSourceType.Favorite
                                If oTreeNode.ContainsKey(0) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Favoriten")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(0, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.Specie
                                If oTreeNode.ContainsKey(2) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Art")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(2, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.Observation
                                If oTreeNode.ContainsKey(1) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Beobachtung")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(1, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.ObservationAmount
                                If oTreeNode.ContainsKey(12) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("weitere Anzahlfelder")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(12, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.ObservationAdditional
                                If oTreeNode.ContainsKey(3) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Zusatzfelder")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(3, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.Protocol
                                If oTreeNode.ContainsKey(4) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Monitoringdaten")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(4, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.Presentation
                                If oTreeNode.ContainsKey(13) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Aufnahmedaten")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(13, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.PresentationDetail
                                If oTreeNode.ContainsKey(14) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Aufnahmedetails")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(14, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.Site
                                If oTreeNode.ContainsKey(5) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Orte")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(5, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.SiteDetail
                                If oTreeNode.ContainsKey(6) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Ortsdetails")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(6, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.SpecieDetails
                                If oTreeNode.ContainsKey(9) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Artendetails")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(9, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.MappInfo
                                If oTreeNode.ContainsKey(8) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("weitere Daten")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(8, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.Mapping
                                If oTreeNode.ContainsKey(7) = False Then
                                    oMainNode = New WinControls.ListView.TreeListNode("Shape-Daten")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(7, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.BatBase
                                If Not oTreeNode.ContainsKey(11) Then
                                    oMainNode = New WinControls.ListView.TreeListNode("BatBase")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(11, oMainNode)
                                End If
                            Case BaseClasses.clsShapeField.eDataSourceType.BirdBase
                                If Not oTreeNode.ContainsKey(10) Then
                                    oMainNode = New WinControls.ListView.TreeListNode("BirdBase")
                                    oMainNode.Checked = False
                                    oTreeNode.Add(10, oMainNode)
                                End If
                        End Select

                        ' A field whose DataSourceType has no case above finds no group. It is
                        ' left out of the tree entirely, and so GetFields never counts it either.
                        If oTreeNode.ContainsKey(_Fields.Item(i).DataSourceType) Then
                            oMainNode = oTreeNode.Item(_Fields.Item(i).DataSourceType)
                            ' A blank caption falls back to FieldName for the node text.
                            If Not _Fields.Item(i).FieldCaption.Trim = "" Then
                                oSubNode = oMainNode.Nodes.Add(_Fields.Item(i).FieldCaption, -1, -1)
                            Else
                                oSubNode = oMainNode.Nodes.Add(_Fields.Item(i).FieldName, -1, -1)
                            End If
                            With oSubNode
                                ' With a saved selection, a field is checked only if its key
                                ' appears wrapped in '#'. The delimiters stop key 'A' from
                                ' matching inside '#AB#'. Without a saved selection, IsVisible
                                ' supplies the default.
                                If Not sExportFields.Trim = "" Then
                                    .Checked = sExportFields.Contains("#" & _Fields.Item(i).Key & "#")
                                Else
                                    .Checked = _Fields.Item(i).IsVisible
                                End If
                                ' The key stored in Tag is what GetFields uses to find the field
                                ' again.
                                .Tag = _Fields.Item(i).Key
                            End With

                            AddSubItems(oSubNode, _Fields.Item(i))

                        End If

                    Else
                        ' The SortedList keeps the captions in key order for the joined text. Add
                        ' throws on a repeated caption, and that error surfaces as the wrapped
                        ' exception.
                        oOtherFields.Add(_Fields.Item(i).FieldCaption, _Fields.Item(i).FieldCaption)
                    End If
                Next

                ' Fixes the display order of the groups, independent of the order in which fields
                ' appear in _Fields. It lists the same fifteen sources as the Select above, so
                ' every created group is added.
                Dim liSortOrder As New List(Of BaseClasses.clsShapeField.eDataSourceType) From {
                    BaseClasses.clsShapeField.eDataSourceType.Favorite,
                    BaseClasses.clsShapeField.eDataSourceType.Observation,
                    BaseClasses.clsShapeField.eDataSourceType.ObservationAmount,
                    BaseClasses.clsShapeField.eDataSourceType.ObservationAdditional,
                    BaseClasses.clsShapeField.eDataSourceType.Protocol,
                    BaseClasses.clsShapeField.eDataSourceType.Presentation,
                    BaseClasses.clsShapeField.eDataSourceType.PresentationDetail,
                    BaseClasses.clsShapeField.eDataSourceType.BatBase,
                    BaseClasses.clsShapeField.eDataSourceType.BirdBase,
                    BaseClasses.clsShapeField.eDataSourceType.Specie,
                    BaseClasses.clsShapeField.eDataSourceType.SpecieDetails,
                    BaseClasses.clsShapeField.eDataSourceType.Site,
                    BaseClasses.clsShapeField.eDataSourceType.SiteDetail,
                    BaseClasses.clsShapeField.eDataSourceType.Mapping,
                    BaseClasses.clsShapeField.eDataSourceType.MappInfo
                }

                For Each iFieldType As BaseClasses.clsShapeField.eDataSourceType In liSortOrder
                    If oTreeNode.ContainsKey(iFieldType) Then
                        oMainNode = oTreeNode.Item(iFieldType)
                        .Nodes.Add(oMainNode)
                        ' The children of each group are sorted once the group is on the tree.
                        oMainNode.Nodes.Sort()
                    End If
                Next

                Finally
                    .EndUpdate()
                End Try

            End With

            ' Joins the standard-field captions with ', ' in the SortedList's order; for example,
            ' captions B and A give 'A, B'.
            For Each oEntry As DictionaryEntry In oOtherFields
                If sb.ToString.Trim = "" Then
                    sb.Append(oEntry.Value)
                Else
                    sb.Append(", " & oEntry.Value)
                End If
            Next

            txtStandardFields.Text = "Standardfelder für diesen Export:" & vbNewLine & sb.ToString
            txtStandardFields.ReadOnly = True

            ' Runs the check-state handler once, with Nothing as sender and arguments, after the
            ' tree is filled and while _IsLoading is still True.
            TreeListView_AfterCheckStateChanged(Nothing, Nothing)

        Catch ex As Exception
            Throw New Exception("Die Feldkonfiguration konnte nicht erfolgreich geladen werden.", ex)
        Finally
            _IsLoading = False
        End Try

    End Sub

    ''' <summary>
    ''' Adds one sub-item column to a field node, holding the name the field gets in the chosen
    ''' format. Excel and the GPX, GML, KML and plain XML exports use ExcelFieldName; MDB and both
    ''' GeoPackage types use DataColumnFieldName. Everything else, including the FloraMV, FlorWin,
    ''' Ornitho and Samson XML exports, uses ShapeFieldName.
    ''' </summary>
    Private Sub AddSubItems(oContainerListViewObject As WinControls.ListView.ContainerListViewObject, oField As BaseClasses.clsShapeField)
        Dim li As WinControls.ListView.Collections.ContainerListViewSubItemCollection = oContainerListViewObject.SubItems

        Select Case Type
            Case eExportAssiType.Excel_Beobachtungen
                li.Add(oField.ExcelFieldName)
            Case eExportAssiType.MDB_Beobachtungen, eExportAssiType.GeoPackage_Orte, eExportAssiType.GeoPackage_Beobachtungen
                li.Add(oField.DataColumnFieldName)
            Case eExportAssiType.XML_Beobachtungen_GPX,
                eExportAssiType.XML_Beobachtungen_GML,
                eExportAssiType.XML_Beobachtungen_KML,
                eExportAssiType.XML_Beobachtungen_XML
                li.Add(oField.ExcelFieldName)
            Case Else
                li.Add(oField.ShapeFieldName)
        End Select
    End Sub

    ''' <summary>
    ''' Returns the number of columns the export will produce from the current selection, or 0 when
    ''' there are no fields or the element selection page is hidden. Standard fields always count.
    ''' From the tree, only the checked field nodes one level below the groups are counted.
    ''' </summary>
    Private Function GetFields() As Integer

        Dim iFieldCount As Integer = 0
        Dim iTransposeSiteCount As Integer = 0
        Dim oField As BaseClasses.clsShapeField

        If _Fields Is Nothing Then Return 0
        If Page_Elementauswahl.Visible = False Then Return 0

        ' Standard fields are counted from _Fields, because FillList never puts them into the
        ' tree.
        For i As Integer = 0 To _Fields.Count - 1
            If _Fields.Item(i).IsStandardField Then iFieldCount += 1
        Next

        For Each oNode As WinControls.ListView.TreeListNode In TreeListView.Nodes
            For Each oSubNode As WinControls.ListView.TreeListNode In oNode.Nodes
                ' Tag holds the field key set in FillList, and a node whose key does not resolve
                ' to a field is skipped.
                oField = _Fields.Item(oSubNode.Tag)
                If oField Is Nothing Then Continue For
                If oSubNode.Checked = True Or oField.IsStandardField = True Then
                    Select Case Type
                        ' For transposed sites, observation, species and additional fields become
                        ' one column per year. They are therefore tallied separately and
                        ' multiplied below, while all other fields count once.
                        Case eExportAssiType.Shape_Transponierte_Orte
                            Select Case oField.DataSourceType
                                Case BaseClasses.clsShapeField.eDataSourceType.Observation, BaseClasses.clsShapeField.eDataSourceType.Specie, BaseClasses.clsShapeField.eDataSourceType.ObservationAdditional
                                    iTransposeSiteCount += 1
                                Case Else
                                    iFieldCount += 1
                            End Select
                        Case Else
                            iFieldCount += 1
                    End Select
                End If
            Next
        Next


        ' The year span is inclusive and independent of order: 2010 to 2012 and 2012 to 2010 both
        ' give 3. If either box is not numeric, iYearCount stays 0 and the transposed fields add
        ' nothing. Example: 5 plain fields, 2 transposed fields and years 2010 to 2014 give 5 + 5
        ' × 2 = 15.
        Dim iYearCount As Integer
        Select Case Type
            Case eExportAssiType.Shape_Transponierte_Orte
                If IsNumber(txtJahrVon.Value) And IsNumber(txtJahrBis.Value) Then
                    If CInt(txtJahrBis.Value) >= CInt(txtJahrVon.Value) Then
                        iYearCount = CInt(txtJahrBis.Value) - CInt(txtJahrVon.Value) + 1
                    Else
                        iYearCount = CInt(txtJahrVon.Value) - CInt(txtJahrBis.Value) + 1
                    End If
                End If
                iFieldCount = iFieldCount + (iYearCount * iTransposeSiteCount)
        End Select


        Return iFieldCount

    End Function

End Class
