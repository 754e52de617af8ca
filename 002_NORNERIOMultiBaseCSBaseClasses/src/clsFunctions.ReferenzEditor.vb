' Builds display data for the reference editor: a German text for a phenogram period code, and one
' level of the species tree per call. GetArtenChildNodes runs two queries on every call, one for
' all non-deleted species with their group names and one for all non-deleted groups. It then
' filters both in memory by the Table of the given node. A category node passes its ID_Kategorie
' on to the group nodes it produces.
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsFunctions

    Private Shared ReadOnly _Zeitraumteile As String() = {"Anfang", "Mitte", "Ende"}

    ''' <summary>
    ''' Phenogram period code = month * 10 + part (1 Anfang, 2 Mitte, 3 Ende), e.g. 53 = "Ende Mai";
    ''' any other code gives "".
    ''' </summary>
    Public Function GetPhaenogrammZeitraumText(Zeitraum As Integer) As String
        ' Integer division and Mod split the code, so 53 gives Monat 5 and Teil 3, while 130 gives
        ' Monat 13 and is rejected.
        Dim Monat As Integer = Zeitraum \ 10, Teil As Integer = Zeitraum Mod 10
        If Monat < 1 OrElse Monat > 12 OrElse Teil < 1 OrElse Teil > 3 Then Return ""
        ' The month name comes from the de-DE culture whatever the current culture is, so the text
        ' stays German; Teil - 1 indexes the array of parts.
        Return _Zeitraumteile(Teil - 1) & " " & Globalization.CultureInfo.GetCultureInfo("de-DE").DateTimeFormat.GetMonthName(Monat)
    End Function

    ''' <summary>
    ''' One level of the species tree: an empty tblArten node gives the categories (of the species and the groups), a tblKategorie node
    ''' its groups (tblArtengruppen, also without species), a tblArtengruppen node the group's species without a parent, a species node its
    ''' child species.
    ''' </summary>
    Public Function GetArtenChildNodes(Connection As Object, oData As clsArtNodeData) As List(Of clsArtNodeData)
        Dim oList As New List(Of clsArtNodeData)
        Dim sSQL As String = "SELECT a.*, g.Gruppe, g.Gruppe_wiss FROM tblArten a LEFT JOIN tblArtengruppen g ON a.ID_Gruppe=g.ID_Gruppe WHERE (a.Flag_Deleted IS NULL OR a.Flag_Deleted=0)"
        Dim oDS As DataSet = New NORNERIO.Standard.Components.clsAccess().GetDataSet(Connection, sSQL, 0, False, Nothing, True, 0)
        ' If the species query returns nothing, an empty list is returned before the groups are
        ' queried.
        If oDS Is Nothing OrElse oDS.Tables.Count = 0 Then Return oList
        Dim Arten As DataTable = oDS.Tables(0)
        ' The groups of the reference list, also those without a species yet (a new list: EintragNeu adds the first ones).
        Dim Gruppen As DataTable = New NORNERIO.Standard.Components.clsAccess().GetDataSet(Connection, "SELECT ID_Gruppe, ID_Kategorie, Gruppe, Gruppe_wiss FROM tblArtengruppen WHERE (Flag_Deleted IS NULL OR Flag_Deleted=0)", 0, False, Nothing, True, 0).Tables(0)
        ' The same group or category can come from species rows and from tblArtengruppen rows.
        ' Seen keeps the first of each, so groups that have species come first, in ID order,
        ' followed by groups without species.
        Dim Seen As New HashSet(Of Integer)
        Select Case oData.Table
            Case clsTables.eTables.tblKategorie
                ' ToTable(True, ...) keeps only distinct groups among the category's species, and
                ' Concat appends the category's groups from tblArtengruppen.
                For Each dr As DataRow In New DataView(Arten, "ID_Kategorie=" & oData.ID_Kategorie, "ID_Gruppe", DataViewRowState.CurrentRows).ToTable(True, "ID_Gruppe", "Gruppe", "Gruppe_wiss").Rows.Cast(Of DataRow).Concat(Gruppen.Select("ID_Kategorie=" & oData.ID_Kategorie, "ID_Gruppe"))
                    ' Species with a NULL ID_Gruppe give 0 here and produce no group node.
                    If NZ(dr("ID_Gruppe"), 0) = 0 OrElse Not Seen.Add(NZ(dr("ID_Gruppe"), 0)) Then Continue For
                    ' SystemCode is category.group.0; for example, category 2 and group 14 give
                    ' "2.14.0".
                    oList.Add(New clsArtNodeData With {.Table = clsTables.eTables.tblArtengruppen, .ID_Kategorie = oData.ID_Kategorie, .ID_Gruppe = NZ(dr("ID_Gruppe"), 0),
                              .Art_Deutsch = NZ(dr("Gruppe"), ""), .Art_Wissenschaftlich = NZ(dr("Gruppe_wiss"), ""), .Art_Subgenus = "", .Autor = "",
                              .SystemCode = oData.ID_Kategorie & "." & NZ(dr("ID_Gruppe"), 0) & ".0", .ArtenTyp = "Artengruppe"})
                Next
            Case clsTables.eTables.tblArtengruppen, clsTables.eTables.tblArten
                ' A tblArten node with ID_Art 0 is the tree root.
                If oData.Table = clsTables.eTables.tblArten AndAlso oData.ID_Art = 0 Then
                    ' Categories are taken from the species and from the groups, so a category
                    ' whose groups have no species yet still appears.
                    For Each dr As DataRow In New DataView(Arten, "", "ID_Kategorie", DataViewRowState.CurrentRows).ToTable(True, "ID_Kategorie").Rows.Cast(Of DataRow).Concat(Gruppen.Select("", "ID_Kategorie"))
                        Dim ID_Kategorie As Integer = NZ(dr("ID_Kategorie"), 0)
                        If ID_Kategorie = 0 OrElse Not Seen.Add(ID_Kategorie) Then Continue For
                        ' [Enum].GetName returns Nothing for a value that eKategorie does not
                        ' define, and the node then carries Nothing as its names.
                        Dim sName As String = [Enum].GetName(GetType(clsEnums.eKategorie), ID_Kategorie)
                        oList.Add(New clsArtNodeData With {.Table = clsTables.eTables.tblKategorie, .ID_Kategorie = ID_Kategorie, .Art_Deutsch = sName, .Art_Wissenschaftlich = sName,
                                  .Art_Subgenus = "", .Autor = "", .SystemCode = ID_Kategorie & ".0.0", .ArtenTyp = "Kategorie"})
                    Next
                    Return oList
                End If
                ' A group node lists its top-level species, those with ID_Parent 0 or NULL. A
                ' species node lists the rows whose ID_Parent is its ID_Art.
                Dim sFilter As String = If(oData.Table = clsTables.eTables.tblArtengruppen, "ID_Gruppe=" & oData.ID_Gruppe & " AND (ID_Parent=0 OR ID_Parent IS NULL)", "ID_Parent=" & oData.ID_Art)
                For Each dr As DataRow In Arten.Select(sFilter, "SystemCode")
                    oList.Add(New clsArtNodeData With {.Table = clsTables.eTables.tblArten, .ID_Kategorie = NZ(dr("ID_Kategorie"), 0), .ID_Gruppe = NZ(dr("ID_Gruppe"), 0),
                              .ID_Art = NZ(dr("ID_Art"), 0), .Art_Deutsch = NZ(dr("Art_Deutsch"), ""), .Art_Wissenschaftlich = NZ(dr("Art_Wissenschaftlich"), ""),
                              .Art_Subgenus = NZ(dr("Art_Subgenus"), ""), .Autor = NZ(dr("Autor"), ""), .SystemCode = NZ(dr("SystemCode"), ""),
                              .ID_ArtenTyp = NZ(dr("ID_ArtenTyp"), 0), .ID_TaxaStatus = NZ(dr("ID_TaxaStatus"), 0), .ID_Parent = NZ(dr("ID_Parent"), 0)})
                Next
        End Select
        ' Any other Table value returns the empty list.
        Return oList
    End Function

End Class
