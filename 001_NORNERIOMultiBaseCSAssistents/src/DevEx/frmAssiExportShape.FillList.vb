' This partial class is an export wizard form that chooses the output file extension and
' save-dialog settings for each export type. It builds a checkable tree of the exportable fields,
' grouped by data source, and restores the last selection and any user-renamed field names from
' registry strings stored per export type. It also checks each wizard page before moving on,
' including a count of the output columns against a limit for each format. FillList builds the
' tree that GetFields later reads back through each node's Tag key, and _IsLoading is true while
' the tree is being filled.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes

Namespace DevEx
Partial Public Class frmAssiExportShape
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Registry section for the saved settings; FillList adds CInt(Me.Type) to each key, so every
    ''' export type remembers its own field selection and field names.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiShapeExport"

    ''' <summary>
    ''' Maps the export type to the extension that txtShapeFile_Leave appends. The Else branch
    ''' returns ".shp" for the shape types and for any type not listed here.
    ''' </summary>
    Private Function GetExpectedFileExtension() As String

        Select Case Me.Type
            Case eExportAssiType.XML_Beobachtungen_GML
                Return ".gml"
            Case eExportAssiType.XML_Beobachtungen_KML
                Return ".kml"
            Case eExportAssiType.XML_Beobachtungen_GPX
                Return ".gpx"
            Case eExportAssiType.XML_Beobachtungen_XML,
                eExportAssiType.XML_Beobachtungen_FloraMV,
                eExportAssiType.XML_Beobachtungen_FlorWin,
                eExportAssiType.XML_Beobachtungen_Ornitho,
                eExportAssiType.XML_Beobachtungen_Samson
                Return ".xml"
            Case eExportAssiType.Excel_Beobachtungen
                Return ".xlsx"
            Case eExportAssiType.GeoPackage_Beobachtungen, eExportAssiType.GeoPackage_Orte
                Return ".gpkg"
            Case eExportAssiType.MDB_Beobachtungen
                Return ".mdb"
            Case eExportAssiType.PictureDocuments
                Return ".mbfilesx"
            Case Else
                Return ".shp"
        End Select
    End Function

    ''' <summary>
    ''' Adds the extension only when the name has none. For a GeoPackage export, "C:\out\daten"
    ''' becomes "C:\out\daten.gpkg". "a.txt" stays unchanged, because GetExtension finds ".txt" and
    ''' any existing extension is kept.
    ''' </summary>
    Private Sub txtShapeFile_Leave(sender As Object, e As EventArgs) Handles txtShapeFile.Leave
        Dim ShapeFile As String = Me.txtShapeFile.Value.Trim
        ' A blank entry stays blank rather than becoming just an extension such as ".shp".
        If ShapeFile = "" Then Exit Sub
        If System.IO.Path.GetExtension(ShapeFile) = "" Then
            Me.txtShapeFile.Value = ShapeFile & GetExpectedFileExtension()
        End If
    End Sub

    ''' <summary>
    ''' The input control raises this before it shows its file dialog, and the handler fills the
    ''' ByRef values that configure that dialog. Cancel is cleared first, so every branch except MDB
    ''' lets the control's own dialog open.
    ''' </summary>
    Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtShapeFile.FileDialog
        Cancel = False
        ' The dialog opens on the file name already typed into the box.
        FileName = Me.txtShapeFile.Value
        DialogType = Eingabe.eDialogType.SaveFileDialog

        Select Case Me.Type
            Case eExportAssiType.XML_Beobachtungen_GML
                Title = "GML-Datei exportieren"
                FileFilter = "Geography Markup Language-Dateien (*.gml)|*.gml"
                FilterIndex = 1
                OverwritePromt = True

            Case eExportAssiType.XML_Beobachtungen_KML
                Title = "KML-Datei exportieren"
                FileFilter = "Keyhole Markup Language-Dateien (*.kml)|*.kml"
                FilterIndex = 1
                OverwritePromt = True

            Case eExportAssiType.XML_Beobachtungen_XML
                Title = "XML-Datei exportieren"
                FileFilter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                FilterIndex = 1
                OverwritePromt = True

            Case eExportAssiType.XML_Beobachtungen_FloraMV
                Title = "FloraMV-Datei exportieren"
                FileFilter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                FilterIndex = 1
                OverwritePromt = True

            Case eExportAssiType.XML_Beobachtungen_FlorWin
                Title = "FlorWin-Datei exportieren"
                FileFilter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                FilterIndex = 1
                OverwritePromt = True

            Case eExportAssiType.XML_Beobachtungen_Ornitho
                Title = "Ornitho-Datei exportieren"
                FileFilter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                FilterIndex = 1
                OverwritePromt = True

            Case eExportAssiType.XML_Beobachtungen_Samson
                Title = "Samson-Datei exportieren"
                FileFilter = "Extensible Markup Language-Dateien (*.xml)|*.xml"
                FilterIndex = 1
                OverwritePromt = True

            Case eExportAssiType.XML_Beobachtungen_GPX
                Title = "GPX-Datei exportieren"
                FileFilter = "GPS Exchange Format-Dateien (*.gpx)|*.gpx"
                FilterIndex = 1
                OverwritePromt = True

            Case eExportAssiType.Excel_Beobachtungen
                Title = "Microsoft Excel-Datei exportieren"
                ' This is the only type with two filters. FilterIndex 1 preselects xlsx, and
                ' GetExpectedFileExtension also returns ".xlsx" for Excel.
                FileFilter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
                FilterIndex = 1
                OverwritePromt = True

            ' The overwrite prompt is off here, which matches the title: an existing GeoPackage
            ' can be picked without a warning.
            Case eExportAssiType.GeoPackage_Beobachtungen, eExportAssiType.GeoPackage_Orte
                Title = "Geopackage-Datei erstellen oder auswählen"
                FileFilter = "Geopackage-Dateien (*.gpkg)|*.gpkg"
                FilterIndex = 1
                OverwritePromt = False

            Case eExportAssiType.MDB_Beobachtungen
                ' MDB opens its own dialog through ShowFileDialog and then sets Cancel, so the
                ' ByRef values above are not used to show a second dialog.
                Me.txtShapeFile.ShowFileDialog(EingabeFileDialog.eDialogType.SaveFileDialog, "Microsoft Access-Datenbank exportieren", Me.txtShapeFile.Value, "Microsoft Access-Datenbank (*.mdb)|*.mdb", 1, False)
                Cancel = True

            Case eExportAssiType.PictureDocuments
                Title = "MultiBaseCS Bilder & Dokumente-Datei exportieren"
                FileFilter = "MultiBaseCS Bilder und Dokumente-Dateien (*.mbfilesx)|*.mbfilesx"
                FilterIndex = 1
                OverwritePromt = True

            Case Else
                Title = "Shape-Datei exportieren"
                FileFilter = "ESRI Shape-Dateien (*.shp)|*.shp"
                FilterIndex = 1
                OverwritePromt = True

        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the field tree. It applies the saved user field names, places the non-standard
    ''' fields under group roots with their saved or default check state, and lists the standard
    ''' fields as text. Any failure is rethrown wrapped in one German message.
    ''' </summary>
    Private Sub FillList()
        Dim FieldsValue As String = ""
        Dim FieldsUserField As String = ""

        Dim CleanedFields() As String
        Dim DataColumns As New Dictionary(Of String, String)
        Dim StandardFields As New SortedList
        Dim StandardFieldNames As New Text.StringBuilder
        Dim Groups As New Dictionary(Of clsShapeField.eDataSourceType, List(Of clsShapeField))

        Try
            '1. Felder sicherstellen
            SpaltenSicherstellen()

            '2. Liste komplett leeren
            Me.TreeListView.Nodes.Clear()

            '3. Feldliste durchführen
            If _Fields Is Nothing Then Exit Sub
            If _Fields.Count = 0 Then Exit Sub

            '3. Einstellungen der letzten Einstellung laden
            FieldsValue = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportFields_" & CInt(Me.Type), "")
            FieldsUserField = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserFieldNameFields_" & CInt(Me.Type), "")

            'Abarbeiten UserField
            For Each NodeValue As String In Split(FieldsUserField, "##")
                NodeValue = NodeValue.Replace("#", "").Trim
                If NodeValue = "" Then Continue For
                CleanedFields = NodeValue.Split(New Char() {"|"c}, StringSplitOptions.None)
                ' Entries without a '|' are skipped. When a key occurs twice, the first entry wins
                ' and later ones are ignored instead of throwing on Add.
                If CleanedFields.Length < 2 Then Continue For
                If DataColumns.ContainsKey(CleanedFields(0).Trim) Then Continue For
                DataColumns.Add(CleanedFields(0).Trim, CleanedFields(1).Trim)
            Next
            ' Only fields whose key was saved get a user name. RefreshFieldNames runs once, after
            ' all names have been assigned.
            For i As Integer = 0 To _Fields.Count - 1
                If DataColumns.ContainsKey(_Fields.Item(i).Key) Then _Fields.Item(i).UserShapeFieldName = DataColumns(_Fields.Item(i).Key)
            Next
            _Fields.RefreshFieldNames()

            '3. Sammeln der Standardfelder
            _IsLoading = True
            With Me.TreeListView
                ' EndUpdate is in its own Finally, so the tree is redrawn even if filling throws
                ' partway.
                .BeginUpdate()
                Try
                For i As Integer = 0 To _Fields.Count - 1
                    ' Only non-standard fields become tree nodes. Standard fields go into a
                    ' SortedList keyed by caption, so two standard fields with the same caption
                    ' make Add throw, and the outer Catch then reports that.
                    If _Fields.Item(i).IsStandardField = False Then
                        If Groups.ContainsKey(_Fields.Item(i).DataSourceType) = False Then Groups.Add(_Fields.Item(i).DataSourceType, New List(Of clsShapeField))
                        Groups(_Fields.Item(i).DataSourceType).Add(_Fields.Item(i))
                    Else
                        StandardFields.Add(_Fields.Item(i).FieldCaption, _Fields.Item(i).FieldCaption)
                    End If
                Next

                '3. Standardfelder übertragen
                Dim GroupRoot As TreeListNode
                Dim Fields As List(Of clsShapeField)
                Dim NewNode As TreeListNode
                ' Groups are added in the fixed GruppenReihenfolge order. Groups with no fields
                ' are skipped, so no empty roots appear, and a data source type missing from that
                ' array never shows up in the tree.
                For Each Gruppe As clsShapeField.eDataSourceType In GruppenReihenfolge()
                    If Groups.ContainsKey(Gruppe) = False Then Continue For
                    ' Group roots carry only the German group name, with an empty target-name
                    ' column and no Tag.
                    GroupRoot = .AppendNode(New Object() {Gruppenname(Gruppe), ""}, Nothing)
                    Fields = Groups(Gruppe)
                    ' Fields within a group are sorted by their display text using the current
                    ' culture, the same text shown in the first column.
                    Fields.Sort(Function(a, b) String.Compare(Anzeigetext(a), Anzeigetext(b), StringComparison.CurrentCulture))
                    For Each oField As clsShapeField In Fields
                        NewNode = .AppendNode(New Object() {Anzeigetext(oField), Zielfeldname(oField)}, GroupRoot)
                        ' The Tag holds the field key, which GetFields uses to map a checked node
                        ' back to its clsShapeField.
                        NewNode.Tag = oField.Key
                        ' A saved selection overrides IsVisible for every field. A field that was
                        ' not in the saved string comes up unchecked, even if it is visible by
                        ' default.
                        If Not FieldsValue.Trim = "" Then
                            NewNode.Checked = FieldsValue.Contains("#" & oField.Key & "#")
                        Else
                            NewNode.Checked = oField.IsVisible
                        End If
                    Next
                    ' Runs after all children of the group have been checked, so the root's
                    ' tri-state reflects the final child states.
                    ElternHakenNachziehen(GroupRoot)
                Next

                Finally
                    .EndUpdate()
                End Try
            End With

            ' SortedList enumerates in key order, so the standard captions appear alphabetically
            ' and comma-separated. For example, "Datum" and "Art" become "Art, Datum". The Trim
            ' test keeps a comma out of the first entry.
            For Each oField As System.Collections.DictionaryEntry In StandardFields
                If StandardFieldNames.ToString.Trim = "" Then
                    StandardFieldNames.Append(oField.Value)
                Else
                    StandardFieldNames.Append(", " & CStr(oField.Value))
                End If
            Next

            Me.txtStandardFields.Text = "Standardfelder für diesen Export:" & vbNewLine & StandardFieldNames.ToString
            Me.txtStandardFields.ReadOnly = True

            ' This runs while _IsLoading is still true, because the Finally clears it only
            ' afterwards.
            HakenGeaendert()
        Catch ex As Exception
            ' The original exception is kept as the InnerException beneath a single user-facing
            ' German message.
            Throw New Exception("Die Feldkonfiguration konnte nicht erfolgreich geladen werden.", ex)
        Finally
            _IsLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Sets the order of the group roots from top to bottom. FillList only shows data source types
    ''' that appear here.
    ''' </summary>
    Private Shared Function GruppenReihenfolge() As clsShapeField.eDataSourceType()
        Return New clsShapeField.eDataSourceType() _
            {
                clsShapeField.eDataSourceType.Favoriten,
                clsShapeField.eDataSourceType.Daten,
                clsShapeField.eDataSourceType.Anzahlen,
                clsShapeField.eDataSourceType.Monitoringdaten,
                clsShapeField.eDataSourceType.AufnahmeDaten,
                clsShapeField.eDataSourceType.AufnahmeDetails,
                clsShapeField.eDataSourceType.BatBase,
                clsShapeField.eDataSourceType.BirdBase,
                clsShapeField.eDataSourceType.Wetterdaten,
                clsShapeField.eDataSourceType.Zusatzfelder,
                clsShapeField.eDataSourceType.Arten,
                clsShapeField.eDataSourceType.ArtenDetails,
                clsShapeField.eDataSourceType.OrtsDaten,
                clsShapeField.eDataSourceType.OrtsDetails,
                clsShapeField.eDataSourceType.ShapeData,
                clsShapeField.eDataSourceType.OtherData
            }
    End Function

    ''' <summary>
    ''' German display names for the group roots. An unlisted type falls back to its enum name.
    ''' </summary>
    Private Shared Function Gruppenname(Gruppe As clsShapeField.eDataSourceType) As String
        Select Case Gruppe
            Case clsShapeField.eDataSourceType.Favoriten
                Return "Favoriten"
            Case clsShapeField.eDataSourceType.Arten
                Return "Art"
            Case clsShapeField.eDataSourceType.Daten
                Return "Beobachtung"
            Case clsShapeField.eDataSourceType.Anzahlen
                Return "weitere Anzahlfelder"
            Case clsShapeField.eDataSourceType.Zusatzfelder
                Return "Zusatzfelder"
            Case clsShapeField.eDataSourceType.Monitoringdaten
                Return "Monitoringdaten"
            Case clsShapeField.eDataSourceType.AufnahmeDaten
                Return "Aufnahmedaten"
            Case clsShapeField.eDataSourceType.AufnahmeDetails
                Return "Aufnahmedetails"
            Case clsShapeField.eDataSourceType.OrtsDaten
                Return "Orte"
            Case clsShapeField.eDataSourceType.OrtsDetails
                Return "Ortsdetails"
            Case clsShapeField.eDataSourceType.ArtenDetails
                Return "Artendetails"
            Case clsShapeField.eDataSourceType.OtherData
                Return "weitere Daten"
            Case clsShapeField.eDataSourceType.ShapeData
                Return "Shape-Daten"
            Case clsShapeField.eDataSourceType.BatBase
                Return "BatBase"
            Case clsShapeField.eDataSourceType.BirdBase
                Return "BirdBase"
            Case clsShapeField.eDataSourceType.Wetterdaten
                Return "Wetterdaten"
            Case Else
                Return Gruppe.ToString
        End Select
    End Function

    ''' <summary>
    ''' Uses the caption when it is not blank and falls back to FieldName. FillList uses this text
    ''' both for display and for sorting.
    ''' </summary>
    Private Shared Function Anzeigetext(oField As clsShapeField) As String
        If Not oField.FieldCaption.Trim = "" Then
            Return oField.FieldCaption
        Else
            Return oField.FieldName
        End If
    End Function

    ''' <summary>
    ''' Target column name shown in the second column. ExcelFieldName is used for Excel, GPX, GML,
    ''' KML and plain XML, and DataColumnFieldName for MDB and both GeoPackage types. ShapeFieldName
    ''' is used for everything else, including FloraMV, FlorWin, Ornitho, Samson, PictureDocuments
    ''' and the shape types.
    ''' </summary>
    Private Function Zielfeldname(oField As clsShapeField) As String
        Select Case Me.Type
            Case eExportAssiType.Excel_Beobachtungen
                Return oField.ExcelFieldName
            Case eExportAssiType.MDB_Beobachtungen
                Return oField.DataColumnFieldName
            Case eExportAssiType.GeoPackage_Orte
                Return oField.DataColumnFieldName
            Case eExportAssiType.GeoPackage_Beobachtungen
                Return oField.DataColumnFieldName
            Case eExportAssiType.XML_Beobachtungen_GPX
                Return oField.ExcelFieldName
            Case eExportAssiType.XML_Beobachtungen_GML
                Return oField.ExcelFieldName
            Case eExportAssiType.XML_Beobachtungen_KML
                Return oField.ExcelFieldName
            Case eExportAssiType.XML_Beobachtungen_XML
                Return oField.ExcelFieldName
            Case Else
                Return oField.ShapeFieldName
        End Select
    End Function

    ''' <summary>
    ''' Derives the group check state from its children: none checked gives Unchecked, all checked
    ''' gives Checked, and a mix gives Indeterminate. A group without children counts zero and ends
    ''' up Unchecked.
    ''' </summary>
    Private Sub ElternHakenNachziehen(oGruppe As TreeListNode)
        Dim Zaehler As Integer = 0
        For Each oNode As TreeListNode In oGruppe.Nodes
            If oNode.Checked Then
                Zaehler += 1
            End If
        Next
        If Zaehler = 0 Then
            Me.TreeListView.SetNodeCheckState(oGruppe, CheckState.Unchecked)
        ElseIf Zaehler = oGruppe.Nodes.Count Then
            Me.TreeListView.SetNodeCheckState(oGruppe, CheckState.Checked)
        Else
            Me.TreeListView.SetNodeCheckState(oGruppe, CheckState.Indeterminate)
        End If
    End Sub

    ''' <summary>
    ''' Counts the output columns for the limit checks. Every standard field counts whether or not
    ''' it is checked, and each checked tree field adds one. For transposed locations, checked
    ''' Daten, Arten and Zusatzfelder fields become one column per year. Example: 5 standard fields,
    ''' 3 other checked fields, 2 per-year fields and the years 2018 to 2020 give 5 + 3 + 2 × 3 =
    ''' 14.
    ''' </summary>
    Private Function GetFields() As Integer
        If _Fields Is Nothing Then Return 0

        Dim AnzahlFelder As Integer = 0
        Dim Kombinationen As Integer = 0
        For j As Integer = 0 To _Fields.Count - 1
            If _Fields.Item(j).IsStandardField Then AnzahlFelder += 1
        Next
        For Each oGroupNode As DevExpress.XtraTreeList.Nodes.TreeListNode In Me.TreeListView.Nodes
            For Each oGroupFieldNode As DevExpress.XtraTreeList.Nodes.TreeListNode In oGroupNode.Nodes
                ' The node's Tag key is looked up in _Fields, and nodes for which no field comes
                ' back are skipped. Group roots are not counted, because only their child nodes
                ' are visited here.
                Dim oField As clsShapeField = _Fields.Item(CStr(oGroupFieldNode.Tag))
                If oField Is Nothing Then Continue For
                ' Unchecked non-standard fields do not count. A standard field is counted here too
                ' if it has a node, in addition to the count taken in the loop above.
                If Not oField.IsStandardField = True And oGroupFieldNode.Checked = False Then Continue For
                Select Case Me.Type
                    Case eExportAssiType.Shape_Transponierte_Orte
                        Select Case oField.DataSourceType
                            Case clsShapeField.eDataSourceType.Daten, clsShapeField.eDataSourceType.Arten, clsShapeField.eDataSourceType.Zusatzfelder
                                Kombinationen += 1
                            Case Else
                                AnzahlFelder += 1
                        End Select
                    Case Else
                        AnzahlFelder += 1
                End Select
            Next
        Next

        Select Case Me.Type
            Case eExportAssiType.Shape_Transponierte_Orte
                Dim AnzahlJahre As Integer = 0
                ' The year span is inclusive in either order, so 2020 to 2018 also gives 3. If
                ' either year is not numeric, the span is 0 and the per-year fields add nothing.
                If clsGlobalFunctions.IsNumber(Me.txtJahrVon.Value) And clsGlobalFunctions.IsNumber(Me.txtJahrBis.Value) Then
                    If CInt(Me.txtJahrBis.Value) >= CInt(Me.txtJahrVon.Value) Then
                        AnzahlJahre = CInt(Me.txtJahrBis.Value) - CInt(Me.txtJahrVon.Value) + 1
                    Else
                        AnzahlJahre = CInt(Me.txtJahrVon.Value) - CInt(Me.txtJahrBis.Value) + 1
                    End If
                End If
                AnzahlFelder += (AnzahlJahre * Kombinationen)
        End Select

        Return AnzahlFelder
    End Function

    ''' <summary>
    ''' Checks the page being left. Setting e.Cancel keeps the wizard on that page after the warning
    ''' is shown.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Dim von As Integer
        Dim bis As Integer
        Dim AnzahlJahre As Integer

        Select Case Me.WizardControl.SelectedPage.Name
            Case Me.Page_ShapeFile.Name
                ' The result of AusgabedateiPruefen alone decides whether the file page may be
                ' left.
                If AusgabedateiPruefen() = False Then
                    e.Cancel = True
                    Exit Sub
                End If

            Case Me.Page_DataFilter.Name
                ' In period mode 3, the winter start and end must each parse as a date. A
                ' day-month fragment is tried with "2000" appended, so "01.11." is tested as
                ' "01.11.2000" under the current culture. A full date typed directly is tried as
                ' it stands.
                If CDbl(Me.cboZeitraumModus.Value) = 3 Then
                    If Not IsDate(Me.txtWinterStart.Value & "2000") And Not IsDate((Me.txtWinterStart.Value)) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Startdatum", "Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    End If
                    If Not IsDate(Me.txtWinterEnde.Value & "2000") And Not IsDate((Me.txtWinterEnde.Value)) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Enddatum", "Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

            ' Both years must be numeric, and the end year must not come before the start year.
            ' These are the same values GetFields later multiplies by.
            Case Me.Page_Properties_Transponierte_Orte.Name
                If Not clsGlobalFunctions.IsNumber(Me.txtJahrVon.Value) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Startjahr", "Es ist kein gültiges Startjahr festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If
                If Not clsGlobalFunctions.IsNumber(Me.txtJahrBis.Value) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Endjahr", "Es ist kein gültiges Endjahr festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                von = CInt(Me.txtJahrVon.Value)
                bis = CInt(Me.txtJahrBis.Value)
                If bis < von Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Endjahr vor Startjahr", "Das Endjahr liegt zeitlich vor dem Startjahr.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                AnzahlJahre = bis - von + 1

            ' The column count from GetFields, including standard fields and per-year columns, is
            ' checked against each format's limit: 1024 for GeoPackage, 255 for MDB, the XML
            ' formats, the shape types and any other type. Excel is not checked.
            Case Me.Page_Elementauswahl.Name
                Select Case Me.Type
                    Case eExportAssiType.Excel_Beobachtungen
                        'no limit, I think
                    Case eExportAssiType.MDB_Beobachtungen
                        If Me.GetFields > 255 Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Zu viele Attributfelder", "Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        End If
                    Case eExportAssiType.XML_Beobachtungen_KML, eExportAssiType.XML_Beobachtungen_GML, eExportAssiType.XML_Beobachtungen_GPX, eExportAssiType.XML_Beobachtungen_XML
                        If Me.GetFields > 255 Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Zu viele Attributfelder", "Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        End If
                    Case eExportAssiType.GeoPackage_Beobachtungen, eExportAssiType.GeoPackage_Orte
                        If Me.GetFields > 1024 Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Zu viele Attributfelder", "Sie können für diesen Export maximal 1024 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        End If
                    Case eExportAssiType.Shape_Beobachtungen, eExportAssiType.Shape_Transponierte_Orte, eExportAssiType.Shape_Orte
                        If Me.GetFields > 255 Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Zu viele Attributfelder", "Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        End If
                    Case Else
                        If Me.GetFields > 255 Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Zu viele Attributfelder", "Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        End If
                End Select
        End Select

        ' Only reached when every check passes, because each failed check exits earlier and leaves
        ' the cursor as it was.
        Me.Cursor = Cursors.Default
    End Sub

End Class
End Namespace
