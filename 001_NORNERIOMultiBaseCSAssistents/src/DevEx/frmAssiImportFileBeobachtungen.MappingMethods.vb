Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.Utils.Menu
Imports NZ = NORNERIO.Standard.Components.clsGlobalFunctions
Imports TD = NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Namespace DevEx
Partial Public Class frmAssiImportFileBeobachtungen

    ' The value mapping controls built in InitializeComponent, the registry section, the loaded
    ' table and the actions of the value mapping header buttons and context menu, which the other
    ' parts of this class use.
    Friend WithEvents cboValueMapping As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents DataGrid_ValueMapping As NORNERIO.Standard.Controls.DevEx.GridEx

    Private Const cRegistryName As String = "Assistents.frmAssiImportFileBeobachtungen"

    Private _Import_DataTable As DataTable
    Private _DataTable_FieldMapping As DataTable

    ''' <summary>
    ''' Writes the value mappings to an XML file the user picks.
    ''' </summary>
    Private Sub ExportMapping()
        Using sfd As New SaveFileDialog With {.Filter = "XML-Dateien (*.xml)|*.xml", .Title = "Wertezuordnungen exportieren"}
            If sfd.ShowDialog(Me) <> DialogResult.OK Then Return
            SaveFieldMappings(sfd.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Reads value mappings from an XML file the user picks and shows them in the grid.
    ''' </summary>
    Private Sub ImportMapping()
        Using ofd As New OpenFileDialog With {.Filter = "XML-Dateien (*.xml)|*.xml", .Title = "Wertezuordnungen importieren", .CheckFileExists = True}
            If ofd.ShowDialog(Me) <> DialogResult.OK Then Return
            If LoadFieldMappings(ofd.FileName) Then RefreshTable_ValueMapping()
        End Using
    End Sub

    ''' <summary>
    ''' Writes the mapped and the unmapped source values to an Excel file the user picks.
    ''' </summary>
    Private Sub ExportMappingItems()
        Using sfd As New SaveFileDialog With {.Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx", .Title = "Wertzuordnungen exportieren"}
            If sfd.ShowDialog(Me) <> DialogResult.OK Then Return
            SaveMappingItems(sfd.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Shows the mapping of one grid row: the species name for species fields, else the mapped
    ''' ID, or "-" when the value has no mapping.
    ''' </summary>
    Private Sub RefreshRowStyle_ValueMapping(Zeilennummer As Integer, FieldType As eImportTargetFieldType)
        Dim sMapping As String = "-"
        Dim sKey As String = NZ.NZ(DataGrid_ValueMapping.Wert(Zeilennummer, "Key"), "").ToString.Trim.ToUpper
        If ValueMapping.ContainsKey(sKey) Then sMapping = ValueMapping(sKey)

        DataGrid_ValueMapping.Wert(Zeilennummer, "ID") = If(TD.IsNumber(sMapping), CInt(sMapping), 0)
        If FieldType = eImportTargetFieldType.Extended_Art AndAlso TD.IsNumber(sMapping) Then
            DataGrid_ValueMapping.Wert(Zeilennummer, "Mapping") = Application.NetObjects.ArtData.ArtData(CInt(sMapping)).DisplayText
        Else
            DataGrid_ValueMapping.Wert(Zeilennummer, "Mapping") = sMapping
        End If
    End Sub

    ''' <summary>
    ''' The category of a species text: from an ID_Kategorie column of the import file in a row
    ''' whose species column holds the text, else from the category names.
    ''' </summary>
    Private Function GetIDKategorieFromText(sText As String) As Integer
        If _Import_DataTable IsNot Nothing AndAlso _Import_DataTable.Columns.Contains("ID_Kategorie") Then
            For Each Spalte As String In ArtQuellfelder()
                For Each oRow As DataRow In _Import_DataTable.Rows
                    If NZ.NZ(oRow(Spalte), "").ToString.Trim.ToLower <> sText.Trim.ToLower Then Continue For
                    If TD.IsNumber(NZ.NZ(oRow("ID_Kategorie"), 0)) Then Return CInt(NZ.NZ(oRow("ID_Kategorie"), 0))
                Next
            Next
        End If
        Return ArtLookup.GetID_KategorieFromName(sText)
    End Function

    ''' <summary>
    ''' Opens the species search for one row, or for the selected rows when Zeilennummer is -1,
    ''' and maps their values to the chosen species.
    ''' </summary>
    Private Sub SetArtMapping(Zeilennummer As Integer)
        Dim Zeilen As List(Of Integer) = If(Zeilennummer >= 0, New List(Of Integer) From {Zeilennummer}, AusgewaehlteZeilen())
        If Zeilen.Count = 0 Then Return

        Dim ID_Kategorie As Integer = 0
        Dim ID_Art As Integer = CInt(NZ.NZ(DataGrid_ValueMapping.Wert(Zeilen(0), "ID"), 0))
        If ID_Art > 0 Then ID_Kategorie = Application.NetObjects.ArtData.ArtData(ID_Art).ID_Kategorie
        If ID_Kategorie = 0 Then ID_Kategorie = GetIDKategorieFromText(NZ.NZ(DataGrid_ValueMapping.Wert(Zeilen(0), "Caption"), "").ToString)
        If ID_Kategorie = 0 Then ID_Kategorie = 1

        If SearchArt.Kategorie_Init <> ID_Kategorie Then
            SearchArt.Kategorie_Init = ID_Kategorie
            SearchArt.RefreshForm()
        End If
        ' A cancelled search or one that found no species (ID 0) leaves the mappings untouched.
        If SearchArt.ShowDialog(Application.System.MainWindow) <> DialogResult.OK OrElse SearchArt.Selected_ID_Art = 0 Then Return
        WertzuordnungSetzen(Zeilen, CStr(SearchArt.Selected_ID_Art))
    End Sub

    Private Function AusgewaehlteZeilen() As List(Of Integer)
        Dim Zeilen As New List(Of Integer)
        For i As Integer = 0 To DataGrid_ValueMapping.AnzahlAusgewaehlt - 1
            Zeilen.Add(DataGrid_ValueMapping.AusgewaehlterZeilenindex(i))
        Next
        Return Zeilen
    End Function

    ''' <summary>
    ''' Maps the values of the given species rows to Wert; an empty Wert removes their mapping.
    ''' </summary>
    Private Sub WertzuordnungSetzen(Zeilen As List(Of Integer), Wert As String)
        For Each i As Integer In Zeilen
            Dim sKey As String = NZ.NZ(DataGrid_ValueMapping.Wert(i, "Key"), "").ToString.Trim.ToUpper
            If ValueMapping.ContainsKey(sKey) Then ValueMapping.Remove(sKey)
            If Wert <> "" Then ValueMapping.Add(sKey, Wert)
            RefreshRowStyle_ValueMapping(i, eImportTargetFieldType.Extended_Art)
        Next
    End Sub

    Private Sub ContextMenu_ValueMapping_Set_Click(sender As Object, e As EventArgs)
        SetArtMapping(-1)
    End Sub

    Private Sub ContextMenu_ValueMapping_Remove_Click(sender As Object, e As EventArgs)
        WertzuordnungSetzen(AusgewaehlteZeilen(), "")
    End Sub

    ''' <summary>
    ''' Maps the selected rows to the placeholder species held in the menu item's Tag.
    ''' </summary>
    Private Sub ContextMenu_ValueMapping_DummyArt_Click(sender As Object, e As EventArgs)
        Dim ID_DummyArt As Integer = CInt(NZ.NZ(DirectCast(sender, DXMenuItem).Tag, 0))
        If ID_DummyArt = 0 Then Return
        WertzuordnungSetzen(AusgewaehlteZeilen(), CStr(ID_DummyArt))
    End Sub

    ' The field mapping grid, as the first commit's left-out Import_Func_Namensliste.DevEx.vb fills it: one row per
    ' source column that IsMappingField accepts, its Mapping cell a choice of the target fields; FieldMapping stays the
    ' source of truth, the grid shows it and an edit writes back into it.
    Private Const cAuswahl_FieldMapping As String = "FieldMapping"

    Public Sub RefreshTable_FieldMapping()
        _DataTable_FieldMapping?.Dispose()
        _DataTable_FieldMapping = New DataTable
        _DataTable_FieldMapping.Columns.Add("Key", Type.GetType("System.String"))
        _DataTable_FieldMapping.Columns.Add("Caption", Type.GetType("System.String"))
        _DataTable_FieldMapping.Columns.Add("Mapping", Type.GetType("System.String"))
        _DataTable_FieldMapping.Columns.Add("Beispielwerte", Type.GetType("System.String"))

        For Each Key In _AllFields.Keys
            If IsMappingField(Key) = False Then Continue For
            Dim row As DataRow = _DataTable_FieldMapping.NewRow()
            row.Item("Key") = Key
            row.Item("Caption") = _AllFields.Item(Key)
            row.Item("Mapping") = ""
            row.Item("Beispielwerte") = Beispielwerte(Key)
            _DataTable_FieldMapping.Rows.Add(row)
        Next

        With DataGrid_FieldMapping
            .BeginUpdate()
            .EditorenLeeren()
            .AuswahllisteAnlegen(cAuswahl_FieldMapping, Zielfeldliste(), "Anzeige", "Wert", "", Nothing)
            .SpalteEditor("Mapping") = cAuswahl_FieldMapping
            .IsCanEditCell = True
            .IsReadOnly = False
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            .SetDataSource(_DataTable_FieldMapping, False, False)
            .SpalteSichtbar("Key") = False
            .SpalteSichtbar("Beispielwerte") = False
            .SpalteUeberschrift("Caption") = "Quelldatei"
            .SpalteUeberschrift("Mapping") = "MultiBaseCS"
            .SpalteFuellgewicht("Caption") = 50
            .SpalteFuellgewicht("Mapping") = 50
            .SpalteSortierenErlaubt("Caption") = False
            .SpalteSortierenErlaubt("Mapping") = False
            .AlleSpaltenSperren()
            .SpalteBearbeitbar("Mapping") = True
            .EndUpdate(True)
        End With

        ' ID_Toleranz and Toleranz are shown as "-" even when mapped (the choice list leaves ID_Toleranz out).
        For i = 0 To DataGrid_FieldMapping.AnzahlZeilen - 1
            Dim sKey As String = CStr(NZ.NZ(DataGrid_FieldMapping.Wert(i, "Key"), "")).Trim.ToUpper
            Dim sFieldName As String = If(FieldMapping.ContainsKey(sKey), FieldMapping(sKey).Key.Trim.ToUpper, "-")
            If sFieldName.Trim.ToLower = "id_toleranz" OrElse sFieldName.Trim.ToLower = "toleranz" Then sFieldName = "-"
            DataGrid_FieldMapping.Wert(i, "Mapping") = sFieldName
        Next
    End Sub

    ''' <summary>
    ''' Choice list for the field grid; "-" is "do not import". User and detail fields are shown framed by dashes.
    ''' </summary>
    Private Function Zielfeldliste() As DataTable
        Dim tabl As New DataTable("Zielfelder")
        tabl.Columns.Add("Anzeige", GetType(String))
        tabl.Columns.Add("Wert", GetType(String))
        tabl.Rows.Add("- nicht importieren -", "-")
        For Each keyvalue In ImportTargetFields.List
            If keyvalue.Key = "ID_Toleranz".ToUpper Then Continue For
            Select Case keyvalue.Value.FieldType
                Case eImportTargetFieldType.Zusatz_UserField To eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID
                    tabl.Rows.Add("- " & keyvalue.Value.Caption & " -", keyvalue.Value.Key.Trim.ToUpper)
                Case Else
                    tabl.Rows.Add(keyvalue.Value.Caption, keyvalue.Value.Key.Trim.ToUpper)
            End Select
        Next
        tabl.DefaultView.Sort = "Anzeige ASC"
        Return tabl.DefaultView.ToTable
    End Function

    ''' <summary>
    ''' The old entry is always removed first, so choosing "-" or an unknown field leaves the column unmapped. A user
    ''' field gets a copy that carries the source column's caption.
    ''' </summary>
    Private Sub DataGrid_FieldMapping_ZelleBearbeitet(e As NORNERIO.Standard.Controls.DevEx.ZelleBearbeitetEventArgs) Handles DataGrid_FieldMapping.ZelleBearbeitet
        If e.Spaltenname.Trim.ToLower <> "mapping" Then Exit Sub
        Dim keyFeldName As String = CStr(NZ.NZ(DataGrid_FieldMapping.Wert(e.Zeilennummer, "Key"), "")).Trim.ToUpper
        Dim sFeldName As String = CStr(NZ.NZ(DataGrid_FieldMapping.Wert(e.Zeilennummer, "Mapping"), ""))
        If FieldMapping.ContainsKey(keyFeldName) Then FieldMapping.Remove(keyFeldName)
        If sFeldName.Trim = "-" Then Exit Sub
        Dim ImportTargetField = ImportTargetFields.ImportTargetField(sFeldName.Trim)
        If ImportTargetField Is Nothing Then Exit Sub
        If ImportTargetField.FieldType = eImportTargetFieldType.Zusatz_UserField Then
            ImportTargetField = ImportTargetField.Copy
            ImportTargetField.CaptionImportFile = CStr(NZ.NZ(DataGrid_FieldMapping.Wert(e.Zeilennummer, "Caption"), ""))
        End If
        FieldMapping.Add(keyFeldName, ImportTargetField)
    End Sub

    Private Sub DataGrid_FieldMapping_Paint(sender As Object, e As PaintEventArgs) Handles DataGrid_FieldMapping.Paint
        If _DataGrid_FieldMapping_Painted = True Then Exit Sub
        _DataGrid_FieldMapping_Painted = True
        RefreshTable_FieldMapping()
    End Sub

End Class
End Namespace
