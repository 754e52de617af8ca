' Drives the field-selection steps of an export wizard form. It sets up the save-file dialog for
' the chosen export type. It builds a tree of exportable fields from the shared _Fields collection
' and from selections stored in the registry for that type. It counts the attribute columns those
' selections would produce, and it validates each wizard page before the wizard moves on. FillList
' must run first: it stores each field's Key in its node's Tag, GetFields later reads those Tags
' back against _Fields, and BeforeNext calls GetFields to enforce the 200-field cap.
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports WinControls.ListView
Imports System.Text

Partial Public Class frmAssiShapeExport
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Fills in the save dialog requested by the file input. It starts from the control's current
    ''' value and always uses filter index 1. The title and filter follow Type, and any type not
    ''' listed, such as the shape exports, falls back to the .shp filter. Exceptions are swallowed,
    ''' so the dialog gets whatever values were assigned before the failure.
    ''' </summary>
    Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String) Handles txtShapeFile.FileDialog
        Try

            Cancel = False
            FileName = txtShapeFile.Value
            DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.SaveFileDialog

            Select Case Type
                Case eExportAssiType.XML_Beobachtungen_GML
                    Title = "GML-Datei exportieren ..."
                    FileFilter = "Geography Markup Language-Datei (*.gml)|*.gml"
                    FilterIndex = 1
                Case eExportAssiType.XML_Beobachtungen_KML
                    Title = "KML-Datei exportieren ..."
                    FileFilter = "Keyhole Markup Language-Datei (*.kml)|*.kml"
                    FilterIndex = 1
                Case eExportAssiType.XML_Beobachtungen_XML
                    Title = "XML-Datei exportieren ..."
                    FileFilter = "Extensible Markup Language-Datei (*.xml)|*.xml"
                    FilterIndex = 1
                Case eExportAssiType.XML_Beobachtungen_FloraMV
                    Title = "FloraMV-Datei exportieren ..."
                    FileFilter = "Extensible Markup Language-Datei (*.xml)|*.xml"
                    FilterIndex = 1
                Case eExportAssiType.XML_Beobachtungen_FlorWin
                    Title = "FlorWin-Datei exportieren ..."
                    FileFilter = "Extensible Markup Language-Datei (*.xml)|*.xml"
                    FilterIndex = 1
                Case eExportAssiType.XML_Beobachtungen_GPX
                    Title = "GPX-Datei exportieren ..."
                    FileFilter = "GPS Exchange Format-Datei (*.gpx)|*.gpx"
                    FilterIndex = 1
                Case eExportAssiType.Excel_Beobachtungen
                    Title = "Microsoft Excel-Datei exportieren ..."
                    FileFilter = "Microsoft Excel-Datei (*.xlsx)|*.xlsx"
                    FilterIndex = 1
                ' Every export type without its own case, including the transposed-places shape
                ' export, lands here.
                Case Else
                    Title = "Shape-Datei exportieren ..."
                    FileFilter = "ESRI Shape-Datei (*.shp)|*.shp"
                    FilterIndex = 1
            End Select

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the field tree from scratch. It reads the saved checked fields and saved user field
    ''' names for the current Type, and applies those names to _Fields. It then groups every
    ''' non-standard field under one category node per data source type. Standard fields are only
    ''' collected as a sorted, comma-separated caption list for the read-only text box.
    ''' </summary>
    Private Sub FillList()
        Dim s As String = ""
        Dim v As String = ""
        Dim values As String()
        Dim valueStrings As String()
        ' Maps a field Key to the user-defined output name read from the registry.
        Dim ValueList As New Dictionary(Of String, String)
        Dim Registry As New clsRegistry
        ' SortedList keyed by caption, so the standard field captions come out alphabetically and
        ' each caption appears once.
        Dim StandardFieldsSorted As New SortedList

        Dim StandardFields As New System.Text.StringBuilder
        ' Category container nodes keyed 0 to 8; the key also fixes the order in which categories
        ' are added to the tree.
        Dim oContainerListView_Beobachtungen As New Dictionary(Of Integer, TreeListNode)
        Dim oContainerListViewObject_Spez As TreeListNode
        Dim oContainerListViewObject_Field As TreeListNode

        Try

            ' Struktur muss noch angelegt werden - sortiert
            TreeListView.Nodes.Clear()

            ' With no fields, the tree stays empty and the standard-field text is left untouched.
            ' The Finally block still resets _IsLoading.
            If _Fields Is Nothing Then Exit Sub
            If _Fields.Count = 0 Then Exit Sub

            ' Both setting names end with the integer value of Type, so each export type keeps its
            ' own saved selection and names. s holds checked field names wrapped in '#', and its
            ' empty default means no saved selection.
            s = Registry.Get34uFormSetting(cApplicationName, cRegistryName, "ExportFields_" & CInt(Type), "")
            v = Registry.Get34uFormSetting(cApplicationName, cRegistryName, "UserFieldNameFields_" & CInt(Type), "")


            ' v holds entries separated by "##", each of the form key|name. For example,
            ' "#A|Erste##B|Zweite#" splits into "#A|Erste" and "B|Zweite#", and removing every '#'
            ' leaves "A|Erste" and "B|Zweite".
            values = Split(v, "##")
            For Each nValue As String In values
                nValue = nValue.Replace("#", "").Trim
                If nValue = "" Then Continue For
                ' Entries with fewer than two parts are ignored, and any parts after the second
                ' are dropped.
                valueStrings = nValue.Split({"|"c})
                If valueStrings.Length >= 2 Then
                    ' A key that appears twice keeps the name of its first entry.
                    If Not ValueList.ContainsKey(valueStrings(0).Trim) Then
                        ValueList.Add(valueStrings(0).Trim, valueStrings(1).Trim)
                    End If
                End If
            Next

            ' Spezielle Benutzer- und Userbenutzerfelder dem Feld zu weisen
            For i As Integer = 0 To _Fields.Count - 1
                ' Only fields whose Key matches a saved entry get a user name; all others keep
                ' their current UserShapeFieldName.
                If ValueList.ContainsKey(_Fields.Item(i).Key) Then
                    _Fields.Item(i).UserShapeFieldName = ValueList.Item(_Fields.Item(i).Key)
                End If
            Next

            ' Called after the user names are assigned and before FieldName is read for the tree
            ' nodes and for matching against the saved selection.
            _Fields.RefreshFieldNames()
            ' Stays True while nodes are created and checked. The outer Finally resets it even
            ' after an exception or an early exit.
            _IsLoading = True

            With TreeListView
                ' EndUpdate sits in a Finally block, so the tree resumes drawing even if filling
                ' throws.
                .BeginUpdate()
                Try

                ' Category nodes are created lazily: the first field of a data source type creates
                ' its container, and later fields of the same type reuse it.
                For i As Integer = 0 To _Fields.Count - 1
                    If Not _Fields.Item(i).IsStandardField Then
                        Select Case _Fields.Item(i).DataSourceType
                            Case clsShapeField.eDataSourceType.Favoriten
                                If Not oContainerListView_Beobachtungen.ContainsKey(0) Then
                                    oContainerListViewObject_Spez = New TreeListNode("Favoriten")
                                    oContainerListViewObject_Spez.Checked = False
                                    oContainerListView_Beobachtungen.Add(0, oContainerListViewObject_Spez)
                                Else
                                End If
                            Case clsShapeField.eDataSourceType.Beobachtung
                                If Not oContainerListView_Beobachtungen.ContainsKey(1) Then
                                    oContainerListViewObject_Spez = New TreeListNode("Beobachtung")
                                    oContainerListViewObject_Spez.Checked = False
                                    oContainerListView_Beobachtungen.Add(1, oContainerListViewObject_Spez)
                                Else
                                End If
                            Case clsShapeField.eDataSourceType.Taxon
                                If Not oContainerListView_Beobachtungen.ContainsKey(2) Then
                                    oContainerListViewObject_Spez = New TreeListNode("Art")
                                    oContainerListViewObject_Spez.Checked = False
                                    oContainerListView_Beobachtungen.Add(2, oContainerListViewObject_Spez)
                                Else
                                End If
                            Case clsShapeField.eDataSourceType.Details
                                If Not oContainerListView_Beobachtungen.ContainsKey(3) Then
                                    oContainerListViewObject_Spez = New TreeListNode("Details")
                                    oContainerListViewObject_Spez.Checked = False
                                    oContainerListView_Beobachtungen.Add(3, oContainerListViewObject_Spez)
                                Else
                                End If
                            Case clsShapeField.eDataSourceType.UserDetails
                                If Not oContainerListView_Beobachtungen.ContainsKey(4) Then
                                    oContainerListViewObject_Spez = New TreeListNode("Benutzer-Details")
                                    oContainerListViewObject_Spez.Checked = False
                                    oContainerListView_Beobachtungen.Add(4, oContainerListViewObject_Spez)
                                End If
                            Case clsShapeField.eDataSourceType.Locality
                                If Not oContainerListView_Beobachtungen.ContainsKey(5) Then
                                    oContainerListViewObject_Spez = New TreeListNode("Orte")
                                    oContainerListViewObject_Spez.Checked = False
                                    oContainerListView_Beobachtungen.Add(5, oContainerListViewObject_Spez)
                                Else
                                End If
                            Case clsShapeField.eDataSourceType.LocalityDetails
                                If Not oContainerListView_Beobachtungen.ContainsKey(6) Then
                                    oContainerListViewObject_Spez = New TreeListNode("Ortsdetails")
                                    oContainerListViewObject_Spez.Checked = False
                                    oContainerListView_Beobachtungen.Add(6, oContainerListViewObject_Spez)
                                Else
                                End If
                            Case clsShapeField.eDataSourceType.ShapeData
                                If Not oContainerListView_Beobachtungen.ContainsKey(7) Then
                                    oContainerListViewObject_Spez = New TreeListNode("Shape-Daten")
                                    oContainerListViewObject_Spez.Checked = False
                                    oContainerListView_Beobachtungen.Add(7, oContainerListViewObject_Spez)
                                Else
                                End If
                            Case clsShapeField.eDataSourceType.UserShapeData
                                If Not oContainerListView_Beobachtungen.ContainsKey(8) Then
                                    oContainerListViewObject_Spez = New TreeListNode("weitere Daten")
                                    oContainerListViewObject_Spez.Checked = False
                                    oContainerListView_Beobachtungen.Add(8, oContainerListViewObject_Spez)
                                Else
                                End If
                        End Select

                        ' The lookup uses the DataSourceType value itself as the dictionary key. A
                        ' field is attached only when that numeric value equals the key its
                        ' category was stored under, and a field without a matching container gets
                        ' no node.
                        If oContainerListView_Beobachtungen.ContainsKey(_Fields.Item(i).DataSourceType) Then
                            oContainerListViewObject_Spez = oContainerListView_Beobachtungen.Item(_Fields.Item(i).DataSourceType)
                            oContainerListViewObject_Field = oContainerListViewObject_Spez.Nodes.Add(_Fields.Item(i).FieldName)
                            With oContainerListViewObject_Field
                                ' When a saved selection exists and the export is not plain XML, a
                                ' node is checked exactly when "#FieldName#" occurs in s. For
                                ' example, with s = "#Art#Datum#", Datum is checked and Ort is
                                ' not. Otherwise the node is checked according to IsVisible.
                                ' Matching uses the possibly user-renamed FieldName, not the Key.
                                If s.Trim <> "" And Not Type = eExportAssiType.XML_Beobachtungen_XML Then
                                    .Checked = s.Contains("#" & _Fields.Item(i).FieldName & "#")
                                Else
                                    .Checked = _Fields.Item(i).IsVisible
                                End If
                                ' GetFields uses this Key to find the field in _Fields again.
                                .Tag = _Fields.Item(i).Key
                            End With

                            ' Adds the output column name shown beside the field.
                            AddSubItems(oContainerListViewObject_Field, _Fields.Item(i))
                        End If
                    Else
                        ' Standard fields never get a tree node; they are only listed by caption,
                        ' sorted alphabetically. A duplicate caption is listed only once.
                        If Not StandardFieldsSorted.ContainsKey(_Fields.Item(i).FieldCaption) Then
                            StandardFieldsSorted.Add(_Fields.Item(i).FieldCaption, _Fields.Item(i).FieldCaption)
                        End If
                        ' StandardFields Direkt eintragen
                    End If
                Next

                ' Categories are attached only after all fields are processed, always in key order
                ' 0 to 8, and each one's children are then sorted. A category with no fields never
                ' appears.
                For d As Integer = 0 To 8
                    If oContainerListView_Beobachtungen.ContainsKey(d) Then
                        oContainerListViewObject_Spez = oContainerListView_Beobachtungen.Item(d)
                        .Nodes.Add(oContainerListViewObject_Spez)
                        oContainerListViewObject_Spez.Nodes.Sort()
                    End If
                Next
                Finally
                    .EndUpdate()
                End Try
            End With


            ' Standardfeldnamen anzeigen
            For Each foo As DictionaryEntry In StandardFieldsSorted
                If StandardFields.ToString.Trim = "" Then
                    StandardFields.Append(foo.Value)
                Else
                    StandardFields.Append(", " & foo.Value)
                End If
            Next

            txtStandardFields.Text = "Standardfelder für diesen Export:" & vbCrLf & StandardFields.ToString
            txtStandardFields.ReadOnly = True

            ' Runs the check-state handler once on the finished tree, with Nothing for both
            ' arguments, while _IsLoading is still True.
            TreeListView_AfterCheckStateChanged(Nothing, Nothing)

        Catch ex As Exception
        Finally
            _IsLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Gives the node one sub-item: the Excel field name for the Excel export, and ShapeFieldName
    ''' for every other type, including the XML-based ones. If this throws, the node is left without
    ''' a sub-item.
    ''' </summary>
    Private Sub AddSubItems(ByVal oContainerListViewObject As WinControls.ListView.ContainerListViewObject, ByVal oField As clsShapeField)
        Try
            With oContainerListViewObject.SubItems
                Select Case Type
                    Case frmAssiShapeExport.eExportAssiType.Excel_Beobachtungen
                        .Add(oField.ExcelFieldName)
                    Case Else
                        .Add(oField.ShapeFieldName)
                End Select

            End With

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Counts the attribute columns the export would produce. It returns 0 when _Fields is Nothing
    ''' or when anything throws.
    ''' </summary>
    Private Function GetFields() As Integer
        Dim j As Integer
        Dim orte As Integer
        Dim standardfelder As Integer
        Dim xBeobField As clsShapeField

        Try

            standardfelder = 0
            orte = 0

            ' Every standard field in _Fields is counted once, whether or not it appears in the
            ' tree.
            If _Fields Is Nothing Then Return 0

            For j = 0 To _Fields.Count - 1
                If _Fields(j).IsStandardField Then
                    standardfelder = standardfelder + 1
                End If
            Next

            ' Walks exactly two levels, category then field. FillList only puts non-standard
            ' fields there, so in practice the check state decides whether a field node is
            ' counted.
            For Each workNode As WinControls.ListView.TreeListNode In TreeListView.Nodes
                For Each workField As WinControls.ListView.TreeListNode In workNode.Nodes

                    ' Finds the field by the Key stored in Tag; a node whose lookup yields Nothing
                    ' is skipped.
                    xBeobField = CType(_Fields.Item(workField.Tag), clsShapeField)

                    If Not xBeobField Is Nothing Then
                        If (workField.Checked Or xBeobField.IsStandardField) = True Then

                            Select Case Type

                                ' For the transposed-places export, checked observation, taxon,
                                ' details and user-details fields are counted per year. All other
                                ' checked fields count once.
                                Case eExportAssiType.Shape_Transponierte_Orte

                                    Select Case xBeobField.DataSourceType
                                        Case clsShapeField.eDataSourceType.Beobachtung, _
                                             clsShapeField.eDataSourceType.Taxon, _
                                             clsShapeField.eDataSourceType.Details, _
                                             clsShapeField.eDataSourceType.UserDetails
                                            orte = orte + 1
                                        Case Else
                                            standardfelder = standardfelder + 1
                                    End Select

                                Case Else
                                    standardfelder = standardfelder + 1
                            End Select
                        End If
                    End If
                Next
            Next

            Select Case Type

                ' Per-year fields are multiplied by the number of years, counted inclusively and
                ' regardless of order. For example, 3 standard fields, 2 other checked fields and
                ' 4 per-year fields over 2010 to 2012 give 3 + 2 + 4 × 3 = 17. If either year is
                ' not numeric, jahre stays 0 and the per-year fields add nothing.
                Case eExportAssiType.Shape_Transponierte_Orte
                    ' Die Anzahl der Orte multiplizieren; Anzahl der Jahre im Zeitraum
                    Dim jahre As Integer
                    If IsNumeric(txtJahrVon.Value) And IsNumeric(txtJahrBis.Value) Then
                        If CType(txtJahrBis.Value, Integer) >= CType(txtJahrVon.Value, Integer) Then
                            jahre = CType(txtJahrBis.Value, Integer) - CType(txtJahrVon.Value, Integer) + 1
                        Else
                            jahre = CType(txtJahrVon.Value, Integer) - CType(txtJahrBis.Value, Integer) + 1
                        End If
                    End If

                    standardfelder = standardfelder + ((jahre * orte))

            End Select

            Return standardfelder

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Validates the page being left. Setting e.Cancel keeps the wizard on that page after a
    ''' warning is shown. The Finally block always resets the cursor.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Dim ZeitraumMonate As Integer
        Dim ZeitraumJahrVon As Integer
        Dim ZeitraumJahrBis As Integer
        Try
            Select Case WizardControl.SelectedPage.Name

                ' Every export type requires a non-empty target file. Only emptiness is checked
                ' here.
                Case Page_ShapeFile.Name
                    Select Case Type
                        Case eExportAssiType.XML_Beobachtungen_GML
                            If Not txtShapeFile.Value = "" Then
                            Else
                                MessageBox.Show("Es ist keine Export GML-Datei festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case eExportAssiType.XML_Beobachtungen_GPX
                            If Not txtShapeFile.Value = "" Then
                            Else
                                MessageBox.Show("Es ist keine Export GPX-Datei festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                e.Cancel = True
                                Exit Sub
                            End If

                        Case eExportAssiType.XML_Beobachtungen_KML
                            If Not txtShapeFile.Value = "" Then
                            Else
                                MessageBox.Show("Es ist keine Export KML-Datei festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                e.Cancel = True
                                Exit Sub
                            End If

                        Case eExportAssiType.XML_Beobachtungen_XML, eExportAssiType.XML_Beobachtungen_FloraMV, eExportAssiType.XML_Beobachtungen_FlorWin
                            If Not txtShapeFile.Value = "" Then
                            Else
                                MessageBox.Show("Es ist keine Export XML-Datei festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case eExportAssiType.Excel_Beobachtungen
                            If Not txtShapeFile.Value = "" Then
                            Else
                                MessageBox.Show("Es ist keine Export Microsoft Excel-Datei festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case Else
                            If txtShapeFile.Value = "" Then

                                MessageBox.Show("Es ist keine Export Shape-Datei festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                e.Cancel = True
                                Exit Sub

                            Else
                                Exit Sub

                            End If
                    End Select

                Case Page_DataFilter.Name
                    ' Winter quarter mode needs a start and an end date. A value passes if it
                    ' parses as a date on its own or with "2000" appended, so a day and month
                    ' entered without a year is accepted. IsDate parses according to the current
                    ' culture.
                    If (cboZeitraumModus.Value = 3) Then
                        If Not (IsDate(txtWinterStart.Value & "2000") Or IsDate(txtWinterStart.Value)) Then

                            MessageBox.Show("Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            e.Cancel = True

                            Exit Sub

                        End If

                        If Not (IsDate(txtWinterEnde.Value & "2000") Or IsDate(txtWinterEnde.Value)) Then

                            MessageBox.Show("Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            e.Cancel = True

                            Exit Sub

                        End If
                    End If
                    Exit Select

                ' Both years must be numeric and the end year must not precede the start year;
                ' equal years are allowed.
                Case Page_Properties_Transponierte_Orte.Name

                    If Not IsNumeric(txtJahrVon.Value) Then
                        MessageBox.Show("Es ist kein gültiges Startjahr festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True

                        Exit Sub
                    End If
                    If Not IsNumeric(txtJahrBis.Value) Then
                        MessageBox.Show("Es ist kein gültiges Endjahr festgelegt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True

                        Exit Sub
                    End If
                    ZeitraumJahrVon = txtJahrVon.Value
                    ZeitraumJahrBis = txtJahrBis.Value
                    If ZeitraumJahrBis < ZeitraumJahrVon Then
                        MessageBox.Show("Das Endjahr liegt zeitlich vor dem Startjahr.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        e.Cancel = True

                        Exit Sub
                    End If

                    ZeitraumMonate = ((ZeitraumJahrBis - ZeitraumJahrVon) + 1)

                ' The cap is 200 columns for every export type, and only the message text differs.
                ' Since GetFields returns 0 after an exception, a failed count lets the wizard
                ' move on.
                Case Page_Elementauswahl.Name
                    Select Case Type
                        Case eExportAssiType.Excel_Beobachtungen
                            If GetFields() > 200 Then
                                MessageBox.Show("Sie können für die Export Microsoft Excel-Datei maximal 200 Attributfelder angeben.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case Else
                            If GetFields() > 200 Then
                                MessageBox.Show("Sie können für die Export Shape-Datei maximal 200 Attributfelder angeben.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                e.Cancel = True
                                Exit Sub
                            End If
                    End Select
            End Select

        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    ''' <summary>
    ''' Sets DialogResult to Cancel before closing, so the caller of the form sees the wizard as
    ''' cancelled.
    ''' </summary>
    Private Sub WizardControlPage1_CancelClick(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
