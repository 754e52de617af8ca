' Builds filtered and sorted DataTables that fill combo boxes, one table per combo dataset type.
' The two public properties turn add-in types into module numbers and pass them to
' StdDataTableExt. StdDataTableExt loads the source DataSet and builds a DataView row filter from
' the dataset type, category, modules, visibility columns and any extra filter. It then sorts the
' rows and copies them into a new table. The working DataSet, DataView and result table live in
' class fields, and each call disposes them and replaces them, so the table from the previous call
' is disposed by the next one. GetArtenComboDatasetTyp separately maps a species category to its
' combo dataset type.
Option Explicit On
Option Infer Off

Imports System.Data.SqlServerCe

Partial Public Class clsComboBoxDatasets
    ' Kein session-spezifischer Code hier erlaubt!

#Region "Function DataTable zurückgeben oder DataSet Connection reparieren"

    ''' <summary>
    ''' Takes several add-ins at once. A Nothing list leaves ID_Module empty, and StdDataTableExt
    ''' treats an empty list as "no module filter". So Nothing, an empty list, or add-ins that all
    ''' map to module 0 all give a table with no module restriction.
    ''' </summary>
    Public ReadOnly Property StdDataTableFromIDsAddIn(ComboDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp, _
                                          Optional ByVal AddEmptyText As Boolean = True, _
                                          Optional ByVal ID_Kategorie As Integer = 0, _
                                          Optional IDs_AddIn As List(Of clsEnums.eAddInType) = Nothing, _
                                          Optional ByVal RowFilterExtended As String = "", _
                                          Optional EmptyText As String = "") As DataTable
        Get

            Dim ID_Module As New List(Of Integer)
            Dim LIntModul As Integer

            If Not IDs_AddIn Is Nothing Then
                For Each ID_AddIn As clsEnums.eAddInType In IDs_AddIn

                    ' Each add-in is looked up separately. Only results above or below zero go
                    ' into the list; a result of 0 leaves the add-in unrestricted.
                    LIntModul = Application.NetObjects.Functions.Get_ID_Modul(ID_AddIn)

                    If LIntModul = 0 Then
                        'Hier nichts machen => AddIn global freigeben
                    Else
                        ' Duplicates are skipped. If two add-ins both map to module 4, the list is
                        ' [4] and the filter later reads "Modul_4=True" once.
                        If ID_Module.Contains(LIntModul) = False Then
                            ID_Module.Add(LIntModul)
                        End If
                    End If
                Next
            End If

            Return StdDataTableExt(ComboDatasetTyp, AddEmptyText, ID_Kategorie, ID_Module, RowFilterExtended, EmptyText)

        End Get
    End Property

    ''' <summary>
    ''' Single add-in version, with a default of Unbekannt. A module list is only created for a
    ''' module number above 0. Otherwise Nothing is passed and the table is not filtered by module,
    ''' unlike the list version, which also keeps negative numbers for later range checking.
    ''' </summary>
    Public ReadOnly Property StdDataTable(ComboDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp, _
                                          Optional ByVal AddEmptyText As Boolean = True, _
                                          Optional ByVal ID_Kategorie As Integer = 0, _
                                          Optional ByVal ID_AddIn As clsEnums.eAddInType = clsEnums.eAddInType.Unbekannt, _
                                          Optional ByVal RowFilterExtended As String = "", _
                                          Optional EmptyText As String = "") As DataTable
        Get

            Dim ID_Module As List(Of Integer) = Nothing
            Dim LIntModul As Integer

            LIntModul = Application.NetObjects.Functions.Get_ID_Modul(ID_AddIn)
            If LIntModul > 0 Then
                ID_Module = New List(Of Integer)
                ID_Module.Add(LIntModul)
            End If

            Return StdDataTableExt(ComboDatasetTyp, AddEmptyText, ID_Kategorie, ID_Module, RowFilterExtended, EmptyText)

        End Get
    End Property


    ''' <summary>
    ''' Any category not listed, including unknown enum values, falls back to Amphibien_Reptilien
    ''' instead of failing. A wrong category therefore silently returns the amphibian and reptile
    ''' list.
    ''' </summary>
    Public ReadOnly Property GetArtenComboDatasetTyp(ID_Kategorie As clsEnums.eKategorie) As clsComboBoxDatasets.eComboDatasetTyp
        Get

            Select Case ID_Kategorie

                Case clsEnums.eKategorie.Amphibien_Reptilien
                    Return eComboDatasetTyp.Amphibien_Reptilien
                Case clsEnums.eKategorie.Fische
                    Return eComboDatasetTyp.Fische
                Case clsEnums.eKategorie.Saeugetiere
                    Return eComboDatasetTyp.Saeugetiere
                Case clsEnums.eKategorie.Voegel
                    Return eComboDatasetTyp.Voegel
                Case clsEnums.eKategorie.Wirbellose
                    Return eComboDatasetTyp.Wirbellose
                Case clsEnums.eKategorie.Pflanzen
                    Return eComboDatasetTyp.Pflanzen
                Case clsEnums.eKategorie.Pilze
                    Return eComboDatasetTyp.Pilze
                Case Else
                    Return eComboDatasetTyp.Amphibien_Reptilien
            End Select

        End Get

    End Property

#End Region

#Region "StdDataTable"

    ''' <summary>
    ''' Does the real work for both public properties. It returns Nothing when the source DataSet
    ''' cannot be loaded, so callers must check for Nothing before binding. The filter pieces are
    ''' always joined with AND in a fixed order: type filter, category filter, module filter,
    ''' visibility flags, and finally RowFilterExtended.
    ''' </summary>
    Private ReadOnly Property StdDataTableExt(ComboDatasetTyp As clsComboBoxDatasets.eComboDatasetTyp, _
                                          Optional ByVal AddEmptyText As Boolean = True, _
                                          Optional ByVal ID_Kategorie As Integer = 0, _
                                          Optional ByVal ID_Modul As List(Of Integer) = Nothing, _
                                          Optional ByVal RowFilterExtended As String = "", _
                                          Optional EmptyText As String = "") As DataTable
        Get

            Dim StrRowFilter As String = ""
            Dim StrRowFilterA As String = ""
            Dim StrRowFilter_ID_Kategorie As String = ""
            Dim StrRowFilterExtended As String = ""

            Dim StrSort As String
            Dim StringBuilder As System.Text.StringBuilder

            Dim StringBuilderExt As New System.Text.StringBuilder
            Dim StrSQLInMulti As String = ""
            Dim I As Integer = 0

            ' An empty list is turned into Nothing so that the module-filter block below only
            ' needs the null check.
            If Not ID_Modul Is Nothing Then
                If ID_Modul.Count = 0 Then ID_Modul = Nothing
            End If

            'Dataset neu erstellen oder leeren
            If Not _TMPDataset Is Nothing Then
                ' The DataSet from the previous call is disposed before a new one is loaded. The
                ' field is therefore only valid until the next call.
                _TMPDataset.Dispose()
            End If
            _TMPDataset = Nothing

Check_Dataset:
            ' The ringer, finder, group and centre types have no DataSet of their own. They all
            ' read the Beobachter DataSet and are narrowed by ID_Personentyp further down.
            ' Beutegreifer, Traegerbaeume and Fledermaeuse likewise reuse the Voegel, Pflanzen and
            ' Saeugetiere species DataSets, narrowed by an ID_Art list.
            Select Case ComboDatasetTyp

                Case eComboDatasetTyp.BatBase_Beringer
                    _TMPDataset = Dataset(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BatBase_BeringerUndFinder
                    _TMPDataset = Dataset(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_Beringer
                    _TMPDataset = Dataset(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_BeringerUndFinder
                    _TMPDataset = Dataset(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_BeringerGruppen
                    _TMPDataset = Dataset(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_Zentralen
                    _TMPDataset = Dataset(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

                Case eComboDatasetTyp.Beutegreifer
                    _TMPDataset = Dataset(clsComboBoxDatasets.eComboDatasetTyp.Voegel)
                Case eComboDatasetTyp.Traegerbaeume
                    _TMPDataset = Dataset(clsComboBoxDatasets.eComboDatasetTyp.Pflanzen)
                Case eComboDatasetTyp.Fledermaeuse
                    _TMPDataset = Dataset(clsComboBoxDatasets.eComboDatasetTyp.Saeugetiere)

                Case Else
                    _TMPDataset = Dataset(ComboDatasetTyp)

            End Select

            'Dataset prüfen und evtl. Reconnect versuchen
            If _TMPDataset Is Nothing OrElse _TMPDataset.Tables.Count = 0 Then
                System.Windows.Forms.Application.DoEvents()
                I += 1
                If I > 3 Then Return Nothing
                GoTo Check_Dataset
            End If

            'Filter Beobachter, Beringer, etc.
            Select Case ComboDatasetTyp

                ' Enum values are joined into the DataView expression as integers. Every person
                ' type also requires a non-empty Beobachter, so blank names never appear in the
                ' list.
                Case eComboDatasetTyp.Beobachter
                    StrRowFilterA = "Beobachter <> ''"
                Case eComboDatasetTyp.BatBase_Beringer
                    StrRowFilterA = "ID_Personentyp=" & clsEnums.ePersonentyp.BatBase_Beringer & " AND Beobachter <> ''"
                Case eComboDatasetTyp.BatBase_BeringerUndFinder
                    StrRowFilterA = "(ID_Personentyp=" & clsEnums.ePersonentyp.BatBase_Beringer & " OR ID_Personentyp=" & clsEnums.ePersonentyp.BatBase_Finder & ") AND Beobachter <> ''"
                Case eComboDatasetTyp.BirdBase_Beringer
                    StrRowFilterA = "ID_Personentyp=" & clsEnums.ePersonentyp.BirdBase_Beringer & " AND Beobachter <> ''"
                Case eComboDatasetTyp.BirdBase_BeringerUndFinder
                    StrRowFilterA = "(ID_Personentyp=" & clsEnums.ePersonentyp.BirdBase_Beringer & " OR ID_Personentyp=" & clsEnums.ePersonentyp.BirdBase_Finder & ") AND Beobachter <> ''"
                Case eComboDatasetTyp.BirdBase_BeringerGruppen
                    StrRowFilterA = "(ID_Personentyp=" & clsEnums.ePersonentyp.BirdBase_Helfer & " OR ID_Personentyp=" & clsEnums.ePersonentyp.BirdBase_BeringerGruppe & ") AND Beobachter <> ''"


                Case eComboDatasetTyp.BatBase_Beringungsorte
                    StrRowFilterA = "(ID_Verwendung IS NULL OR ID_Verwendung > -1)"
                Case eComboDatasetTyp.BirdBase_Beringungsorte
                    StrRowFilterA = "(ID_Verwendung IS NULL OR ID_Verwendung > -1)"

                Case eComboDatasetTyp.BirdBase_Zentralen
                    ' Unlike the ringer cases, the centre filter does not require a non-empty
                    ' Beobachter.
                    StrRowFilterA = "(ID_Personentyp=" & clsEnums.ePersonentyp.BirdBase_Zentrale & ")"
                Case eComboDatasetTyp.BirdBase_Referenzorte
                    StrRowFilterA = "(ID_Verwendung IS NULL OR ID_Verwendung > -1)"

                Case eComboDatasetTyp.Orte
                    StrRowFilterA = "(ID_Verwendung IS NULL OR ID_Verwendung > -1)"

                    ' 29.10.2021, Spezielle Artengruppen Combo
                Case eComboDatasetTyp.ArtenSpezielleArtengruppe
                    ' The special species-group combo only lists groups whose Anzahl is above
                    ' zero.
                    StrRowFilterA = "(Anzahl > 0)"

                Case eComboDatasetTyp.Beutegreifer
                    ' When the subsystem yields a non-blank ID list, the caller's
                    ' RowFilterExtended is replaced, not extended. When the list is blank, the
                    ' caller's value stays in place.
                    Dim StrArtenSichtbar As String = Application.NetObjects.Functions.GetIDArtInSQLFromIDSubSystem(Application, clsEnums.eSubSystem.MBCS_Beutegreifer)
                    If StrArtenSichtbar.Trim <> "" Then
                        RowFilterExtended = "(ID_Art IN (" & StrArtenSichtbar & "))"
                    End If

                Case eComboDatasetTyp.Fledermaeuse
                    Dim StrArtenSichtbar As String = Application.NetObjects.Functions.GetIDArtInSQLFromIDSubSystem(Application, clsEnums.eSubSystem.MBCS_Fledermäuse)
                    If StrArtenSichtbar.Trim <> "" Then
                        RowFilterExtended = "(ID_Art IN (" & StrArtenSichtbar & "))"
                    End If

                Case eComboDatasetTyp.Traegerbaeume

                    Dim StrArtenSichtbar As String = Application.NetObjects.Functions.GetIDArtInSQLFromIDSubSystem(Application, clsEnums.eSubSystem.MBCS_Traegerbaeume)
                    If StrArtenSichtbar.Trim <> "" Then
                        RowFilterExtended = "(ID_Art IN (" & StrArtenSichtbar & "))"
                    End If

            End Select



            ' A category of 0 or less adds no category filter. Some types use one boolean column
            ' per category (ID_Kategorie 3 gives "Flag_3=True"), while group types compare the
            ' ID_Kategorie column ("ID_Kategorie=3"). Types not listed ignore the category.
            If ID_Kategorie > 0 Then

                'Filter Kategorie

                Select Case ComboDatasetTyp

                    Case eComboDatasetTyp.Reproduktion
                        StrRowFilter_ID_Kategorie = "Flag_" & ID_Kategorie & "=True"
                    Case eComboDatasetTyp.Nachweistyp
                        StrRowFilter_ID_Kategorie = "Flag_" & ID_Kategorie & "=True"

                    Case eComboDatasetTyp.Einheit
                        StrRowFilter_ID_Kategorie = "Flag_" & ID_Kategorie & "=True"
                    Case eComboDatasetTyp.Verhalten
                        StrRowFilter_ID_Kategorie = "Flag_" & ID_Kategorie & "=True"
                    Case eComboDatasetTyp.ArtenSpezielleArtengruppe
                        StrRowFilter_ID_Kategorie = "ID_Kategorie=" & ID_Kategorie
                    Case eComboDatasetTyp.Artengruppe
                        StrRowFilter_ID_Kategorie = "ID_Kategorie=" & ID_Kategorie
                    Case eComboDatasetTyp.SpezielleArtengruppe
                        StrRowFilter_ID_Kategorie = "ID_Kategorie=" & ID_Kategorie

                    Case eComboDatasetTyp.DatenDetailFieldsGlobal
                        StrRowFilter_ID_Kategorie = "Flag_" & ID_Kategorie & "=True"

                    Case eComboDatasetTyp.ArtengruppenSuche
                        StrRowFilter_ID_Kategorie = "ID_Kategorie=" & ID_Kategorie
                    Case eComboDatasetTyp.Alter
                        StrRowFilter_ID_Kategorie = "Flag_" & ID_Kategorie & "=True"

                End Select

            End If

            If Not ID_Modul Is Nothing Then

                StringBuilder = New System.Text.StringBuilder

                For Each Id As Integer In ID_Modul
                    ' Only modules 1 to 15 produce a term. For example [0, 3, 20] gives
                    ' "Modul_3=True", and [2, 5] gives "Modul_2=True OR Modul_5=True". If nothing
                    ' is in range, the builder stays empty and no module filter is applied.
                    If Id < 1 Or Id > 15 Then Continue For
                    If StringBuilder.Length = 0 Then
                        StringBuilder.Append("Modul_" & Id & "=True")
                    Else
                        StringBuilder.Append(" OR Modul_" & Id & "=True")
                    End If
                Next

                ' Only the listed types get the module filter. Besatz, Deckungsgrad and
                ' Flaechendeckung match but assign nothing, so they ignore modules just like any
                ' type not listed.
                Select Case ComboDatasetTyp
                    Case eComboDatasetTyp.Alter
                        StrRowFilterExtended = StringBuilder.ToString
                    Case eComboDatasetTyp.Reproduktion
                        StrRowFilterExtended = StringBuilder.ToString
                    Case eComboDatasetTyp.Nachweistyp
                        StrRowFilterExtended = StringBuilder.ToString
                    Case eComboDatasetTyp.Einheit
                        StrRowFilterExtended = StringBuilder.ToString
                    Case eComboDatasetTyp.Habitat
                        StrRowFilterExtended = StringBuilder.ToString
                    Case eComboDatasetTyp.Verhalten
                        StrRowFilterExtended = StringBuilder.ToString

                    Case eComboDatasetTyp.DatenDetailFieldsGlobal
                        StrRowFilterExtended = StringBuilder.ToString
                    Case eComboDatasetTyp.Besatz
                    Case eComboDatasetTyp.Deckungsgrad
                    Case eComboDatasetTyp.Flaechendeckung
                End Select
            End If


            'Filter Visible und Deleted
            'nur Datensätze anzeigen, die visible <> 0 und gelöscht = 0 sind
            If _TMPDataset.Tables(0).Columns.Contains("Flag_Visible") AndAlso _TMPDataset.Tables(0).Columns.Contains("Flag_Deleted") Then
                StrRowFilter = "Flag_Visible=True AND Flag_Deleted=False"
            ElseIf _TMPDataset.Tables(0).Columns.Contains("Flag_Visible") Then
                StrRowFilter = "Flag_Visible=True"
            ElseIf _TMPDataset.Tables(0).Columns.Contains("Flag_Deleted") Then
                ' A table with neither column gets no visibility filter, and all of its rows stay
                ' eligible.
                StrRowFilter = "Flag_Deleted=False"
            End If

            'Filter kombinieren
            If StrRowFilterA.Trim <> String.Empty Then
                ' The builder is still empty here, so the type filter always starts the
                ' expression. Each later part checks the length only to decide whether it needs a
                ' leading " AND ".
                If StringBuilderExt.Length = 0 Then
                    StringBuilderExt.Append(StrRowFilterA)
                Else
                    StringBuilderExt.Append(" AND " & StrRowFilterA)
                End If
            End If
            ' The three branches together add whichever of the category and module parts are
            ' non-blank. The module part is wrapped in parentheses because it is an OR chain;
            ' without them, AND would bind the category only to the first module. Example:
            ' Einheit, category 3, modules [2, 5] gives "Flag_3=True AND (Modul_2=True OR
            ' Modul_5=True)".
            If StrRowFilter_ID_Kategorie.Trim <> String.Empty AndAlso StrRowFilterExtended.Trim = String.Empty Then
                If StringBuilderExt.Length = 0 Then
                    StringBuilderExt.Append(StrRowFilter_ID_Kategorie)
                Else
                    StringBuilderExt.Append(" AND " & StrRowFilter_ID_Kategorie)
                End If
            ElseIf StrRowFilterExtended.Trim <> String.Empty AndAlso StrRowFilter_ID_Kategorie.Trim = String.Empty Then
                If StringBuilderExt.Length = 0 Then
                    StringBuilderExt.Append("(" & StrRowFilterExtended & ")")
                Else
                    StringBuilderExt.Append(" AND (" & StrRowFilterExtended & ")")
                End If
            ElseIf StrRowFilter_ID_Kategorie.Trim <> String.Empty AndAlso StrRowFilterExtended.Trim <> String.Empty Then
                If StringBuilderExt.Length = 0 Then
                    StringBuilderExt.Append(StrRowFilter_ID_Kategorie & " AND (" & StrRowFilterExtended & ")")
                Else
                    StringBuilderExt.Append(" AND " & StrRowFilter_ID_Kategorie & " AND (" & StrRowFilterExtended & ")")
                End If
            End If
            ' Visibility is added after the category and module parts, so the full example becomes
            ' "... AND Flag_Visible=True AND Flag_Deleted=False" for tables that have both
            ' columns.
            If StrRowFilter.Trim <> String.Empty Then
                If StringBuilderExt.Length = 0 Then
                    StringBuilderExt.Append(StrRowFilter)
                Else
                    StringBuilderExt.Append(" AND " & StrRowFilter)
                End If
            End If
            ' RowFilterExtended, whether passed by the caller or set to the ID_Art list above, is
            ' appended without parentheses. An expression containing OR must therefore bring its
            ' own parentheses to stay within the AND.
            If RowFilterExtended.Trim <> String.Empty Then
                If StringBuilderExt.Length = 0 Then
                    StringBuilderExt.Append(RowFilterExtended)
                Else
                    StringBuilderExt.Append(" AND " & RowFilterExtended)
                End If
            End If

            'Analytisches DataView erstellen (Filtern, sortieren etc.)
            StrRowFilter = StringBuilderExt.ToString

            ' An explicit ID_Sort column takes priority over the display column. Where
            ' ID_Kategorie exists, higher category numbers are listed first, and the rows are
            ' sorted within each category.
            If _TMPDataset.Tables(0).Columns.Contains("ID_Sort") Then
                If _TMPDataset.Tables(0).Columns.Contains("ID_Kategorie") Then
                    StrSort = "ID_Kategorie DESC,ID_Sort"
                Else
                    StrSort = "ID_Sort"
                End If
            Else

                If _TMPDataset.Tables(0).Columns.Contains("ID_Kategorie") Then
                    ' With no ID_Sort column, rows are sorted by the column that DisplayMember
                    ' returns for this type. That column name must exist in the table, or creating
                    ' the DataView fails.
                    StrSort = "ID_Kategorie DESC," & DisplayMember(ComboDatasetTyp)
                Else
                    StrSort = DisplayMember(ComboDatasetTyp)
                End If
            End If

            'D_Dispose Vorsorge
            If Not _TMPDataView Is Nothing Then
                ' Both the view and the table returned by the previous call are disposed here. A
                ' caller that still holds an earlier result is holding a disposed object once
                ' another table is requested.
                _TMPDataView.Dispose()
            End If
            _TMPDataView = Nothing

            If Not _ReturnDataTable Is Nothing Then
                _ReturnDataTable.Dispose()
            End If
            _ReturnDataTable = Nothing

            'Neues DataTable erstellen
            _TMPDataView = New System.Data.DataView(_TMPDataset.Tables(0), StrRowFilter, StrSort, System.Data.DataViewRowState.CurrentRows)
            ' Only current rows that pass the filter are copied, in sort order, into a new
            ' DataTable. This means the column removal and empty row below do not change the
            ' source DataSet.
            _ReturnDataTable = _TMPDataView.ToTable

            'Zentrale und private Beringer(in) entfernen
            Select Case ComboDatasetTyp
                ' The Zentrale column is dropped from the ringer and finder lists built from the
                ' Beobachter DataSet. BirdBase_Zentralen is not listed, so it keeps the column.
                ' Columns.Remove throws if the column is missing, so these types depend on the
                ' Beobachter table having a Zentrale column.
                Case eComboDatasetTyp.BatBase_Beringer
                    _ReturnDataTable.Columns.Remove("Zentrale")
                Case eComboDatasetTyp.BatBase_BeringerUndFinder
                    _ReturnDataTable.Columns.Remove("Zentrale")
                Case eComboDatasetTyp.BirdBase_Beringer
                    _ReturnDataTable.Columns.Remove("Zentrale")
                Case eComboDatasetTyp.BirdBase_BeringerUndFinder
                    _ReturnDataTable.Columns.Remove("Zentrale")
                Case eComboDatasetTyp.BirdBase_BeringerGruppen
                    _ReturnDataTable.Columns.Remove("Zentrale")
            End Select

            'Leerzeile einfügen
            If AddEmptyText = True Then
                ' The empty entry is added after filtering, sorting and copying. This keeps it out
                ' of the row filter, and its position is left to AddEmptyRow, which receives the
                ' type, category and optional EmptyText.
                AddEmptyRow(_ReturnDataTable, ComboDatasetTyp, ID_Kategorie, EmptyText)
            End If

            Return _ReturnDataTable

        End Get
    End Property

#End Region

End Class
