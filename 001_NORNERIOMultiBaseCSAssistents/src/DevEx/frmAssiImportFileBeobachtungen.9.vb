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
        If SearchArt.ShowDialog(Application.System.MainWindow) <> DialogResult.OK Then Return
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

End Class
End Namespace
