' Chooses between the simple filter bar and the SQL filter bar for the master-data control and
' configures the chosen one from the control's Data object. PrepareFilter reads Data's first
' table, key field, captions, row limit and excluded columns into the simple bar. For the SQL bar
' it reads Data's SQL filter items into the syntax menu. Which SQL menu gets built depends on the
' control's Type.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class ctlMasterData
    Inherits System.Windows.Forms.UserControl

#Region "Private Attributes"

#End Region

#Region "Private functions and methods"

    ''' <summary>
    ''' Returns without changing either bar when Data, its Dataset or its first table is missing.
    ''' PreserveFilter only matters the first time a table is bound.
    ''' </summary>
    Private Sub PrepareFilter(Optional PreserveFilter As Boolean = False)

        Dim BooleanFilter As Boolean

        Dim FilterSyntax As System.Collections.SortedList

        If Me.Data Is Nothing Then Exit Sub
        If Me.Data.Dataset Is Nothing Then Exit Sub
        If Me.Data.Dataset.Tables.Count = 0 OrElse Me.Data.Dataset.Tables(0) Is Nothing Then Exit Sub

        ' The simple bar wins unless the SQL filter is shown and Data does not request the simple
        ' bar. For example, _ShowSQLFilter True with UseSimpleFilterBar False shows FilterBar.
        BooleanFilter = Not Me._ShowSQLFilter
        If Not BooleanFilter Then BooleanFilter = Me.Data.UseSimpleFilterBar
        Me.FilterBar.Visible = Not BooleanFilter
        Me.SimpleFilterBar.Visible = BooleanFilter

        If BooleanFilter Then

            Me.SimpleFilterBar.KeyFieldName = Me.Data.KeyFieldName
            Me.SimpleFilterBar.MaxRows = Me.Data.MaxRows
            Me.SimpleFilterBar.ReturnBindingSource = Me.Data.ReturnBindingSource

            Me.SimpleFilterBar.FieldCaptions = Me.Data.ColumnCaptions
            Me.SimpleFilterBar.DataBaseFieldNames = Me.Data.DataBaseFieldNames
            Me.SimpleFilterBar.SetFocusToFilterText()

            'Do not allow search of some columns in SimpleFilterBar
            Me.SimpleFilterBar.ExcludeColumns = Me.Data.ExcludeColumnsSimpleFilterBar
            Me.SimpleFilterBar.DBMS = Me.Application.Database.DBMS

            ' The first binding honors PreserveFilter and re-applies any non-blank filter text.
            ' Later calls always pass True, so rebinding keeps the current filter.
            If Me.SimpleFilterBar.DataTable Is Nothing Then

                Me.SimpleFilterBar.SetDataTable(Me.Data.Dataset.Tables(0), PreserveFilter)

                If Me.SimpleFilterBar.FilterText.Trim <> "" Then
                    Me.SimpleFilterBar.ApplyFilterText()
                End If
            Else
                Me.SimpleFilterBar.SetDataTable(Me.Data.Dataset.Tables(0), True)
            End If

        Else
            ' SortedList enumerates in key order, so the custom syntax entries appear
            ' alphabetically by caption. Each key is converted to String for the caption.
            FilterSyntax = Me.Data.SQLFilterItems

            ' Types not listed here leave FilterBar's settings and syntax items exactly as they
            ' were.
            Select Case Me.Type
                Case clsEnums.eMasterData.mdTaxons
                    With Me.FilterBar
                        .IsLoadSaveVisible = True
                        .IsSyntaxVisible = True
                        ' The menu is cleared first so repeated calls do not duplicate entries.
                        .SyntaxItems.Clear()
                        .SyntaxItems.AddItem("Syntaxhilfe", "", True)
                        .SyntaxItems.AddItem("Filter-Assistent", clsFilterFields.eFilterType.ftTaxon, True)
                        .SyntaxItems.AddSeparator()
                        .SyntaxItems.AddItem("UND Verknüpfung", "AND", True)
                        .SyntaxItems.AddItem("ODER Verknüpfung", "OR", True)
                        .SyntaxItems.AddSeparator()
                        For Each foSyntax As System.Collections.DictionaryEntry In FilterSyntax
                            Dim fs As String = foSyntax.Key
                            .SyntaxItems.AddItem(fs, foSyntax.Value, True)
                        Next
                    End With

                ' These types get the free-text assistant plus the taxon memo, taxon and phenogram
                ' assistants, whereas taxons get only the taxon assistant.
                Case clsEnums.eMasterData.mdEvents, clsEnums.eMasterData.mdExsiccatae, clsEnums.eMasterData.mdPredefinedQueries, clsEnums.eMasterData.mdPropStatusWerte, _
                     clsEnums.eMasterData.mdSources, clsEnums.eMasterData.mdSpecimens, clsEnums.eMasterData.mdTaxaLists
                    With Me.FilterBar
                        .IsLoadSaveVisible = True
                        .IsSyntaxVisible = True
                        .SyntaxItems.Clear()
                        .SyntaxItems.AddItem("Syntaxhilfe", "", True)
                        .SyntaxItems.AddItem("Filter-Assistent", clsFilterFields.eFilterType.ftFreierBuchungstext, True)
                        .SyntaxItems.AddSeparator()
                        .SyntaxItems.AddItem("UND Verknüpfung", "AND", True)
                        .SyntaxItems.AddItem("ODER Verknüpfung", "OR", True)
                        .SyntaxItems.AddSeparator()
                        .SyntaxItems.AddItem("Nach Artensteckbrief (Memo)", clsFilterFields.eFilterType.ftTaxonMemo, True)
                        .SyntaxItems.AddItem("Nach Artensteckbrief", clsFilterFields.eFilterType.ftTaxon, True)
                        .SyntaxItems.AddItem("Nach Phänogramm", clsFilterFields.eFilterType.ftPhaenogramm, True)
                        .SyntaxItems.AddSeparator()
                        For Each foSyntax As System.Collections.DictionaryEntry In FilterSyntax
                            Dim fs As String = foSyntax.Key
                            .SyntaxItems.AddItem(fs, foSyntax.Value, True)
                        Next
                    End With
            End Select
        End If
    End Sub

#End Region

End Class
