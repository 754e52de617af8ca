' Supports a form for editing an additional observation: it reads values from the form's input
' controls, checks a typed observation date and derives the month/year field from it, builds the
' date and general-field context menus, and fills the species filter box. GetFieldValue and
' txtDatum_Validating both find their control through GetControl by field id, and the date check
' writes its result back through SetFieldValue. CheckCombo_Art builds a where-clause and compares
' it with _ArtComboQuery to decide whether to reload the species table or keep the loaded one. The
' date menu that cmdDatum_Click shows only has items once CreateContextMenu has run.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class frmEditZusatzBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Picks the control type from the field group: list fields are read from a FilterTextBox,
    ''' free-entry fields from an Eingabe. Nothing comes back when the control is missing, is of the
    ''' other type, or the field is in neither group.
    ''' </summary>
    Private Function GetFieldValue(ByVal Field As eFields) As String
        Dim ctl = GetControl(Field)
        ' Fields without a control on this form give Nothing instead of failing.
        If ctl Is Nothing Then Return Nothing

        Select Case Field
            Case eFields.Art, eFields.Beobachter, eFields.Bestimmer, eFields.Nachweistyp, eFields.Reproduktion, eFields.Einheit, eFields.Revierstatus,
                 eFields.Besatz, eFields.Flag_Aggregiert, eFields.Quartiertyp, eFields.Habitat, eFields.Material, eFields.Qualitaet, eFields.UF_56,
                 eFields.UF_59, eFields.Herkunft, eFields.Quelle, eFields.FundTyp, eFields.GenauigkeitAnzahl, eFields.Verhalten 'Filter-Textbox
                ' The type check keeps a field from being cast to the wrong control kind if it is
                ' mapped to a different control.
                If TypeOf ctl Is FilterTextBox Then
                    With CType(ctl, FilterTextBox)
                        Return .Value
                    End With
                Else
                    Return Nothing
                End If
            ' Free-entry fields, including the date, the derived month/year field and the counts
            ' and measures, whose text is held by an Eingabe.
            Case eFields.Datum, eFields.Jahr, eFields.WeitereBeobachter, eFields.Anzahl_Min, eFields.Anzahl_Adult, eFields.Anzahl_Juvenil,
                  eFields.Details, eFields.Bemerkung, eFields.Anzahl_Totfunde_Adult, eFields.Anzahl_Totfunde_Juvenil, eFields.Anzahl_Geschaetzt_Adult,
                  eFields.Anzahl_Geschaetzt_Juvenil, eFields.Anzahl_Geschaetzt_Gesamt, eFields.Anzahl_Maennlich, eFields.Anzahl_Weiblich,
                  eFields.Anzahl_Wiederfunde_Maennlich, eFields.Anzahl_Wiederfunde_Weiblich, eFields.Ringnummer, eFields.Unterarmlaenge,
                  eFields.Laenge_5_Finger, eFields.Daumenlaenge, eFields.Masse, eFields.UF_55, eFields.UF_57, eFields.UF_58, eFields.UF_60,
                  eFields.UF_61, eFields.UF_62, eFields.UF_63, eFields.Anzahl_Max
                If TypeOf ctl Is Eingabe Then
                    With CType(ctl, Eingabe)
                        Return .Value
                    End With
                Else
                    Return Nothing
                End If
        End Select

        'Wenn nichts zugewiesen werden konnte, dann NULL zurückliefern
        Return Nothing
    End Function

    ''' <summary>
    ''' Checks the typed date and, only when it passes, writes it as month/year into the Jahr field.
    ''' On any rejection, focus returns to the date box and Jahr is left unchanged.
    ''' </summary>
    Private Sub txtDatum_Validating()
        Dim ctl = GetControl(eFields.Datum)
        If ctl Is Nothing Then Exit Sub

        If TypeOf ctl Is Eingabe Then
            With CType(ctl, Eingabe)
                ' Reads the displayed text rather than the value, so the check sees what the user
                ' typed. Dots are stripped before the emptiness test, so a mask showing only
                ' separators counts as empty, and then no check is done and Jahr is not touched.
                Dim sVal As String = .DisplayTextInt
                'Wenn UI nicht leer ...
                If sVal.Replace(".", "").Trim <> "" Then
                    'Prüfung auf gültiges Datum
                    If Not IsDate(sVal) Then
                        ' IsDate and CDate follow the current culture, so the accepted formats
                        ' depend on the system settings.
                        MessageBox.Show("Bitte geben Sie ein gültiges Datum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        .Focus()
                        Exit Sub
                    ElseIf CDate(sVal).Year < 1753 Then
                        ' Any date whose year is below 1753 is rejected, for example 31.12.1752.
                        MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        .Focus()
                        Exit Sub
                    ElseIf CDate(sVal) > Now Then
                        ' The comparison with Now includes the time of day, so today's date, which
                        ' converts to midnight, is not treated as future.
                        MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine & "Hinweis: Das Beobachtungsdatum darf nicht in der Zukunft liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        .Focus()
                        Exit Sub
                    Else
                        ' Month and year are joined without padding: 05.03.2021 gives "3/2021".
                        SetFieldValue(eFields.Jahr, CDate(sVal).Month & "/" & CDate(sVal).Year)
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub cmdDatum_Click(sender As Object)
        ' Opens the date menu at the mouse cursor, extending below and to the left of it; the
        ' sender argument is not used.
        Me._ContextMenu_Datum.Show(System.Windows.Forms.Control.MousePosition, ToolStripDropDownDirection.BelowLeft)
    End Sub

    Private Sub CreateContextMenu()
        ' The helper object builds each menu item from the name, text, tag, image, tooltip, style
        ' and click handler given to it.
        Dim oControls As Standard.Components.clsControls = New Standard.Components.clsControls()

        'Erstelen des ContextMenus für das Datum
        With Me._ContextMenu_Datum
            ' Clearing first keeps repeated calls from adding the same items again.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' Every item's click lambda passes the same empty string to Menu_Clicked, so only the
        ' sender tells the items apart; the item name is the constant's ToString and the constant
        ' itself is passed as well.
        With oControls
            'Heute Menüpunkt anfügen
            .AddToolStripMenuItem(Me._ContextMenu_Datum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, Nothing,
                                  "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text,
                                  Sub(sender As Object, e As EventArgs) Menu_Clicked(sender, e, ""), Keys.None)
            'Kalender Menüpunkt anfügen
            .AddToolStripMenuItem(Me._ContextMenu_Datum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...",
                                  ToolStripItemDisplayStyle.Text, Sub(sender As Object, e As EventArgs) Menu_Clicked(sender, e, ""), Keys.None)
            'Datum löschen Menüpunkt anfügen
            .AddToolStripMenuItem(Me._ContextMenu_Datum, cMenu_Datum_Delete.ToString, "Datum löschen", cMenu_Datum_Delete, Nothing, "Datum löschen",
                                  ToolStripItemDisplayStyle.Text, Sub(sender As Object, e As EventArgs) Menu_Clicked(sender, e, ""), Keys.None)
        End With


        'Erstelen des ContextMenu für Allgemeine Felder
        With Me._ContextMenu_Allgemein
            ' The general-field menu is reset in the same way as the date menu before its two lock
            ' items are added.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True

        End With

        'Allgemeine Felder sperren Menüpunkt anfügen
        With oControls
            ' Both the lock and unlock entries are added, each with its own 16-pixel icon from the
            ' resource files.
            .AddToolStripMenuItem(Me._ContextMenu_Allgemein, cMenu_Allgemein_Lock_Enable.ToString, "Änderungsschutz einschalten", cMenu_Allgemein_Lock_Enable,
                                  _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock), "Änderungsschutz einschalten",
                                  ToolStripItemDisplayStyle.ImageAndText, Sub(sender As Object, e As EventArgs) Menu_Clicked(sender, e, ""), Keys.None)
            'Allgemeine Felder entsperren Menüpunkt anfügen
            .AddToolStripMenuItem(Me._ContextMenu_Allgemein, cMenu_Allgemein_Lock_Disable.ToString, "Änderungsschutz ausschalten", cMenu_Allgemein_Lock_Disable,
                                  _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock_Open), "Änderungsschutz ausschalten",
                                  ToolStripItemDisplayStyle.ImageAndText, Sub(sender As Object, e As EventArgs) Menu_Clicked(sender, e, ""), Keys.None)


        End With

    End Sub

#Region "Artcombo"
    ''' <summary>
    ''' Builds the filter for the species list, reloads the list only when that filter changed or no
    ''' table is loaded, makes sure sValue is among the rows and selects it. The label is then set
    ''' from the record kind.
    ''' </summary>
    Private Sub CheckCombo_Art(ByVal oFilterTextBox As FilterTextBox, ByVal sValue As String)
        Dim sb As New System.Text.StringBuilder, sbLast As New System.Text.StringBuilder, sDisplayMember As String = "", VisibleColumns As New List(Of String)

        ' When the dataset for this category is no longer cached, the box's table and the stored query are
        ' reset before the list is built.
        If Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)) Then
            ' Dropping the table forces the reload further down, since the condition there checks
            ' for a missing table.
            oFilterTextBox.ClearDataTable()
            _ArtComboQuery = ""
        End If

        sb = New StringBuilder
        ' Starts from the species-type clause in the options and limits it to ID_Art below
        ' 9999991.
        sb.Append(_App.Optionen.Options.ID_Artentyp_Where_Clause)
        sb.Append(" AND ID_Art < 9999991")

        'Abfrage auf Bundesland-Arten
        If _App.Optionen.Options.IsOnlyBundeslandArten Then
            ' The state number is put into the column name, so state 5 gives " AND BL5=True".
            sb.Append(" AND BL" & _App.System.Bundesland & "=True")
        End If

        sDisplayMember = "Art_User_Display"

        'Sonderfall für den EW. Da beschränken wir uns auf einen Taxon
        If Me.Filter_ID_Gruppe > 0 Then
            ' A positive group filter restricts the list to that group and resets ID_Parent; it
            ' takes precedence over any ID_Art list.
            _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
            If sb.Length > 0 Then
                sb.Append(" AND ID_Gruppe=" & Me.Filter_ID_Gruppe)
            Else
                sb.Append("ID_Gruppe=" & Me.Filter_ID_Gruppe)
            End If
        ElseIf Me.Filter_ID_Art IsNot Nothing Then
            'Bei mehr als einer ID_Art in der Liste ...
            If Me.Filter_ID_Art.Count > 1 Then
                ' The IDs are joined with commas, {12, 40, 7} giving "12,40,7". Only a list of
                ' more than one ID adds a restriction; a single ID or an empty list adds none.
                sbLast = New StringBuilder
                For Each ID As Integer In Me.Filter_ID_Art
                    If sbLast.ToString.Trim = "" Then
                        sbLast.Append(ID)
                    Else
                        sbLast.Append("," & ID)
                    End If
                Next

                _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
                If sb.Length > 0 Then
                    sb.Append(" AND ID_Art IN (" & sbLast.ToString & ")")
                Else
                    sb.Append("ID_Art IN (" & sbLast.ToString & ")")
                End If
            End If
        End If

        If sb.Length = 0 Then _App.NetObjects.ComboBoxDatasets.ID_Parent = 0

        sDisplayMember = "Art_User_Display"
        VisibleColumns.Clear()
        VisibleColumns.Add(sDisplayMember)

        ' Tag is set to an empty string when it is unset.
        If oFilterTextBox.Tag Is Nothing Then oFilterTextBox.Tag = ""

        ' Compared trimmed and upper-cased against the stored query, so a difference only in case
        ' or outer spaces does not cause a reload.
        If _ArtComboQuery.Trim.ToUpper <> sb.ToString.Trim.ToUpper Or oFilterTextBox.DataTable Is Nothing Then
            'An dieser Stelle abfragen ob es sich um keinen Nachweis Datensatz handelt 
            If IsNegativNachweis Then
                oFilterTextBox.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), True, Me.ID_Kategorie, ,
                                                                    sb.ToString), sDisplayMember,
                            _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)), VisibleColumns)
            ElseIf IsNichtKartiert Then
                oFilterTextBox.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), True, Me.ID_Kategorie, ,
                                                                    sb.ToString), sDisplayMember,
                            _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)), VisibleColumns)
            Else
                oFilterTextBox.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), True, Me.ID_Kategorie, ,
                                                                    sb.ToString), sDisplayMember,
                            _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)), VisibleColumns)
            End If
            ' Stored in the same normalised form that the comparison above uses.
            _ArtComboQuery = sb.ToString.Trim.ToUpper
        Else
            ' The loaded table is kept and ClearValues is run on it for this dataset type.
            _App.NetObjects.ComboBoxDatasets.ClearValues(oFilterTextBox.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie))
        End If

        ' An empty value becomes "0", so the lookup and selection below always get an ID string.
        If sValue.Trim = "" Then sValue = "0"

        With oFilterTextBox
            .VisibleColumns = VisibleColumns
            If .DisplayMember <> sDisplayMember Then .DisplayMember = sDisplayMember

            ' A value missing from the filtered rows, such as a species outside the current
            ' filter, is added so that assigning Value below finds a row.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), sValue)
            End If

            ' Refresh runs before Value is set.
            .Refresh()
            .Value = sValue
        End With

        ' A negative record takes precedence over a not-mapped one; all others are labelled as
        ' species.
        If IsNegativNachweis Then oFilterTextBox.Label = "Kein Nachweis" Else If IsNichtKartiert Then oFilterTextBox.Label = "Nicht Kartiert" Else oFilterTextBox.Label = "Art"
    End Sub

#End Region

End Class
