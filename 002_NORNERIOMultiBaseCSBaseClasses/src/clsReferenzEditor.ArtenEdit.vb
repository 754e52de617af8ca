' Maintains the species ("Arten") reference tree held in tblArten and its dependent tables: rights
' checks, adding, deleting, duplicate-name lookup, moving nodes and loading a single node. The
' mutating functions first ask the rights checks, which read the shared state User_IsUser,
' _IsAdmin and the _Edit* lists. They then build SQL text and run it through
' Application.NetObjects.Access on DataBase.Connection. Afterwards they drop the affected entries
' from the _DataSets_Art cache so later readers reload them. A node's place in the tree is a
' dotted SystemCode path; adding builds it from the parent's code, and moving rewrites it for the
' node and its descendants. Species created here get negative IDs, and deletion treats those
' differently from positive-ID rows.
Imports System.Drawing
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.GlobalUDCollector
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsReferenzEditor
#Region "Fields"
#End Region

#Region "Arten"

    ''' <summary>
    ''' Deletes in one of two ways. Negative IDs, which Arten_AddNew hands out, are removed
    ''' physically from tblArten and its six dependent tables. Positive IDs are kept but flagged
    ''' Flag_Deleted=1 with Flag_Sync=0, and the old-to-new mapping is recorded in tblDeletedArten.
    ''' In both cases the Natura 2000 rows in tblFFHLRTArten are moved to ID_Art_Replace.
    ''' </summary>
    Public Function Arten_Delete(ByVal oData As clsArtNodeData, ByVal ID_Art_Replace As Integer) As Boolean
        If Not Arten_CanDelete(oData) Then Return False

        ' Per the comment below, a negative ID has only had changes in the reference, so nothing
        ' else has to learn of its removal and the rows can go.
        If oData.ID_Art < 0 Then
            'Wenn die ID_Art kleiner null ist hat sie nur in der Referenz eine Aktualisierungen gegeben
            Application.NetObjects.Access.Execute(DataBase.Connection, "DELETE FROM tblArten WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "DELETE FROM tblArtenMemos WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "DELETE FROM tblArtenDetails WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "DELETE FROM tblArtenIDMapping WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "DELETE FROM tblArtenImages WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "DELETE FROM tblArtenPhaenogramm WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "DELETE FROM tblArtenRegionMapping WHERE ID_Art=" & oData.ID_Art)
        Else
            ' This row has Flag_Deleted=0, which is exactly what Arten_Exists filters on, so the
            ' old ID stops counting as an existing species at once.
            Application.NetObjects.Access.Execute(DataBase.Connection, "INSERT INTO tblDeletedArten (ID_Art_Old,ID_Art_New,Flag_Sync,Flag_Deleted) VALUES (" & oData.ID_Art & "," & ID_Art_Replace & ",0,0)")
            Application.NetObjects.Access.Execute(DataBase.Connection, "UPDATE tblArten SET Flag_Deleted=1,Flag_Sync=0 WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "UPDATE tblArtenMemos SET Flag_Deleted=1,Flag_Sync=0 WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "UPDATE tblArtenDetails SET Flag_Deleted=1,Flag_Sync=0 WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "UPDATE tblArtenIDMapping SET Flag_Deleted=1,Flag_Sync=0 WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "UPDATE tblArtenImages SET Flag_Deleted=1,Flag_Sync=0 WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "UPDATE tblArtenPhaenogramm SET Flag_Deleted=1,Flag_Sync=0 WHERE ID_Art=" & oData.ID_Art)
            Application.NetObjects.Access.Execute(DataBase.Connection, "UPDATE tblArtenRegionMapping SET Flag_Deleted=1,Flag_Sync=0 WHERE ID_Art=" & oData.ID_Art)
        End If

        'Natura 2000 Reporting umhängen
        Application.NetObjects.Access.Execute(DataBase.Connection, "UPDATE tblFFHLRTArten SET ID_Art=" & ID_Art_Replace & ", Flag_Sync=0 WHERE ID_Art=" & oData.ID_Art)

        ' Returns True once the statements have been sent; Execute's affected-row counts are not
        ' checked, so a delete that touched no rows still reports success.
        Return True
    End Function
    ''' <summary>
    ''' True if an active species already has the given German name, or a scientific name equal to
    ''' either Art_Wissenschaftlich or Art_Subgenus. A blank argument skips its checks, so two blank
    ''' arguments give False. Active means Flag_Deleted is 0 or NULL and the ID is not an old ID in
    ''' a pending tblDeletedArten row. Single quotes are doubled so the name stays inside its SQL
    ''' literal. The comparison uses LIKE, so the database's LIKE rules apply to the input.
    ''' </summary>
    Public Function Arten_Exists(ByVal Art_Deutsch As String, ByVal Art_Wissenschaftlich As String) As Boolean
        Select Case Application.Database.DBMS
            ' Both sides are wrapped in UPPER on PostgreSQL and SQLite so that "carabus" and
            ' "Carabus" match whatever the engine's own LIKE case handling is. The other engines
            ' compare as they are and rely on their own LIKE case rules.
            Case eDBMS.ePostGreSQL, eDBMS.eSQLite
                If Art_Deutsch.Trim <> "" Then
                    If Application.NetObjects.Access.DCount(DataBase.Connection, "*", "tblArten", "UPPER(Art_Deutsch) LIKE UPPER('" & Art_Deutsch.Replace("'", "''") & "') AND (Flag_Deleted=0 OR Flag_Deleted IS NULL) AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)") > 0 Then Return True
                End If
                If Art_Wissenschaftlich.Trim <> "" Then
                    If Application.NetObjects.Access.DCount(DataBase.Connection, "*", "tblArten", "UPPER(Art_Wissenschaftlich) LIKE UPPER('" & Art_Wissenschaftlich.Replace("'", "''") & "') AND (Flag_Deleted=0 OR Flag_Deleted IS NULL) AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)") > 0 Then Return True
                    ' Also compares against the subgenus form that Arten_AddNew stores, e.g.
                    ' "Carabus (Megodontus) violaceus", so an input given in that full form is
                    ' found too.
                    If Application.NetObjects.Access.DCount(DataBase.Connection, "*", "tblArten", "UPPER(Art_Subgenus) LIKE UPPER('" & Art_Wissenschaftlich.Replace("'", "''") & "') AND (Flag_Deleted=0 OR Flag_Deleted IS NULL) AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)") > 0 Then Return True
                End If
            Case Else
                If Art_Deutsch.Trim <> "" Then
                    If Application.NetObjects.Access.DCount(DataBase.Connection, "*", "tblArten", "Art_Deutsch LIKE '" & Art_Deutsch.Replace("'", "''") & "' AND (Flag_Deleted=0 OR Flag_Deleted IS NULL) AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)") > 0 Then Return True
                End If
                If Art_Wissenschaftlich.Trim <> "" Then
                    If Application.NetObjects.Access.DCount(DataBase.Connection, "*", "tblArten", "Art_Wissenschaftlich LIKE '" & Art_Wissenschaftlich.Replace("'", "''") & "' AND (Flag_Deleted=0 OR Flag_Deleted IS NULL) AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)") > 0 Then Return True
                    If Application.NetObjects.Access.DCount(DataBase.Connection, "*", "tblArten", "Art_Subgenus LIKE '" & Art_Wissenschaftlich.Replace("'", "''") & "' AND (Flag_Deleted=0 OR Flag_Deleted IS NULL) AND NOT ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)") > 0 Then Return True
                End If
        End Select

        Return False
    End Function
    ''' <summary>
    ''' Inserts a species under ArtNodeParent and returns its new negative ID. It returns 0 when the
    ''' caller is not a user, lacks edit rights on the parent, or both names are blank. AddArt=True
    ''' lets a parent with ID_Art 0 pass the rights check. On a failed insert it returns Nothing,
    ''' which for an Integer is also 0.
    ''' </summary>
    Public Function Arten_AddNew(ByVal ArtNodeParent As clsArtNodeData,
                                 ByVal Art_Wissenschaftlich As String,
                                 ByVal Art_Deutsch As String,
                                 ByVal Autor As String,
                                 ByVal Art_Kuerzel As String,
                                 ByVal ID_ArtenTyp As Integer,
                                 ByVal ID_Secundum As Integer,
                                 ByVal ID_TaxaStatus As clsEnums.eTaxaStatus) As Integer

        Dim Command As StringBuilder = New StringBuilder
        Dim NewID As Integer
        Dim SystemCode As String

        Dim ArtSubgenus As String = ""

        If Not User_IsUser Then Return 0
        If Not Arten_CanEdit(ArtNodeParent, True) Then Return 0
        If Art_Wissenschaftlich.Trim = "" And Art_Deutsch.Trim = "" Then Return 0

        ' Splits a subgenus in parentheses out of the scientific name. For example, "Carabus
        ' (Megodontus) violaceus" gives Passage1 "Carabus", Passage2 "Megodontus" and Passage3
        ' "violaceus". It stores "Carabus violaceus" as Art_Wissenschaftlich and the full text as
        ' Art_Subgenus. The split expects a ")" somewhere after the first "("; otherwise IndexOf
        ' returns -1 and Substring throws.
        If Art_Wissenschaftlich.Contains("(") And Art_Wissenschaftlich.Contains(")") Then
            Dim Passage1 As String
            Dim Passage2 As String
            Dim Passage3 As String

            Passage1 = Art_Wissenschaftlich.Substring(0, Art_Wissenschaftlich.IndexOf("(")).Trim
            Passage2 = Art_Wissenschaftlich.Substring(Art_Wissenschaftlich.IndexOf("(") + 1).Trim
            Passage3 = Passage2.Substring(Passage2.IndexOf(")") + 1).Trim
            Passage2 = Passage2.Substring(0, Passage2.IndexOf(")")).Trim

            Art_Wissenschaftlich = Passage1 & " " & Passage3
            ' With nothing after ")", e.g. "Carabus (Megodontus)", the name stays in its bracketed
            ' form. The subgenus then gets a trailing space, "Carabus (Megodontus) ".
            If Passage3 = "" Then Art_Wissenschaftlich = Passage1 & " (" & Passage2 & ")"
            ArtSubgenus = Passage1 & " (" & Passage2 & ") " & Passage3

        End If

        ' Each name falls back to the other so both columns are filled; the guard above ensures at
        ' least one is non-blank. This runs after the split, so a German-only entry is copied
        ' unchanged.
        If Art_Wissenschaftlich.Trim = "" Then Art_Wissenschaftlich = Art_Deutsch
        If Art_Deutsch.Trim = "" Then Art_Deutsch = Art_Wissenschaftlich

        ' Takes one below the smallest existing ID, capped at -1, so new IDs are always negative.
        ' If the minimum is 250, 249 becomes -1; if the minimum is -7, the result is -8.
        NewID = Application.NetObjects.Access.DMin(DataBase.Connection, "ID_Art", "tblArten") - 1
        If NewID > -1 Then NewID = -1


        ' A synonym shares its parent's SystemCode and gets no segment of its own. Any other
        ' status appends ".NewID", so parent "3.12" with NewID -8 gives "3.12.-8".
        Select Case ID_TaxaStatus
            Case clsEnums.eTaxaStatus.TaxaSynonym
                SystemCode = ArtNodeParent.SystemCode
            Case Else
                SystemCode = ArtNodeParent.SystemCode & "." & NewID
        End Select

        Command.Append("INSERT INTO tblArten (")
        Command.Append("GUID_Art,ID_Art,Art_Deutsch,Art_Wissenschaftlich,Art_Kuerzel,Autor,ID_Gruppe,ID_Kategorie,")
        Command.Append("Art_Subgenus,ID_Parent,Flag_Visible,Flag_Sync,Flag_Deleted,ID_ArtenTyp,ID_Secundum,SystemCode,ID_TaxaStatus")
        Command.Append(") VALUES (")
        Command.Append(clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, DataBase.Connection, ",", True) & "," & NewID & ",")
        ' The N prefix marks the names as Unicode literals so umlauts and other non-ASCII
        ' characters survive.
        Command.Append("N'" & Art_Deutsch.Replace("'", "''") & "',N'" & Art_Wissenschaftlich.Replace("'", "''") & "',")
        Command.Append("'" & Art_Kuerzel.Replace("'", "''") & "',N'" & Autor.Replace("'", "''") & "',")
        Command.Append(ArtNodeParent.ID_Gruppe & "," & ArtNodeParent.ID_Kategorie & ",")
        Command.Append("N'" & ArtSubgenus.Replace("'", "''") & "',")
        ' Writes the parent's ID as ID_Parent, then Flag_Visible true and Flag_Sync and
        ' Flag_Deleted as 0 on the next line.
        Command.Append(FormatValue(ArtNodeParent.ID_Art, False, True, "0") & "," & FormatBoolean(True, DataBase.Connection) & ",")
        Command.Append("0,0," & FormatValue(ID_ArtenTyp, False, True, "") & "," & FormatValue(ID_Secundum, False, True, "") & "," & FormatValue(SystemCode, True, True, "") & "," & FormatValue(CInt(ID_TaxaStatus), False, True, ""))
        Command.Append(")")

        ' The cached Arten list is dropped so the next reader reloads it and sees the new row.
        If Application.NetObjects.Access.Execute(DataBase.Connection, Command.ToString) > 0 Then
            If _DataSets_Art.ContainsKey(eArtenTables.Arten) Then _DataSets_Art.Remove(eArtenTables.Arten)
            Return NewID
        Else
            Return Nothing
        End If


    End Function
    ''' <summary>
    ''' Moves oData under oNewParentData. Both need edit rights; a target with ID_Art 0 is checked
    ''' with AddArt=True because Arten_CanEdit otherwise refuses ID 0. The new SystemCode follows
    ''' the same rule as Arten_AddNew. If it equals the current one, nothing is written and the
    ''' result is True.
    ''' </summary>
    Public Function Arten_SetNewParent(ByVal oData As clsArtNodeData, ByVal oNewParentData As clsArtNodeData) As Boolean

        Dim Command As StringBuilder = New StringBuilder

        If Not Arten_CanEdit(oData) Then Return False

        If oNewParentData.ID_Art = 0 Then
            If Not Arten_CanEdit(oNewParentData, True) Then Return False
        Else
            If Not Arten_CanEdit(oNewParentData) Then Return False
        End If

        Dim sSystemCode As String = oData.SystemCode
        Dim sNewSystemCode As String

        Select Case oData.ID_TaxaStatus
            Case clsEnums.eTaxaStatus.TaxaSynonym
                sNewSystemCode = oNewParentData.SystemCode
            Case Else
                sNewSystemCode = oNewParentData.SystemCode & "." & oData.ID_Art
        End Select


        If sSystemCode = sNewSystemCode Then Return True

        ' The target kind decides the parent columns. Under a species, ID_Parent points at it and
        ' its category and group are copied. Under a category, parent, group and subgroup are
        ' cleared. Under a group, parent and subgroup are cleared and the group's category and
        ' group are copied.
        Select Case oNewParentData.Table
            Case clsTables.eTables.tblArten
                Command.Append("UPDATE tblArten SET ID_Parent=" & oNewParentData.ID_Art & ",")
                Command.Append("ID_Kategorie = " & oNewParentData.ID_Kategorie & ",")
                ' A group ID of 0 is written as NULL rather than 0.
                If oNewParentData.ID_Gruppe > 0 Then Command.Append("ID_Gruppe = " & oNewParentData.ID_Gruppe & ",")
                If oNewParentData.ID_Gruppe = 0 Then Command.Append("ID_Gruppe = NULL,")

                Command.Append("SystemCode = '" & sNewSystemCode & "',Flag_Sync=0 ")
                Command.Append("WHERE ID_Art=" & oData.ID_Art)
            Case clsTables.eTables.tblKategorie
                Command.Append("UPDATE tblArten SET ID_Parent=NULL,")
                Command.Append("ID_Kategorie = " & oNewParentData.ID_Kategorie & ",")
                Command.Append("ID_Gruppe = NULL,")
                Command.Append("ID_Untergruppe = NULL,")
                Command.Append("SystemCode = '" & sNewSystemCode & "',Flag_Sync=0 ")
                Command.Append("WHERE ID_Art=" & oData.ID_Art)
            Case clsTables.eTables.tblArtengruppen
                Command.Append("UPDATE tblArten SET ID_Parent=NULL,")
                Command.Append("ID_Kategorie = " & oNewParentData.ID_Kategorie & ",")
                If oNewParentData.ID_Gruppe > 0 Then Command.Append("ID_Gruppe = " & oNewParentData.ID_Gruppe & ",")
                If oNewParentData.ID_Gruppe = 0 Then Command.Append("ID_Gruppe = NULL,")
                Command.Append("ID_Untergruppe = NULL,")
                Command.Append("SystemCode = '" & sNewSystemCode & "',Flag_Sync=0 ")
                Command.Append("WHERE ID_Art=" & oData.ID_Art)
        End Select
        Application.NetObjects.Access.Execute(DataBase.Connection, Command.ToString)

        If sSystemCode.Trim <> "" And oData.ID_TaxaStatus <> clsEnums.eTaxaStatus.TaxaSynonym Then
            Command.Clear()
            Command.Append("UPDATE tblArten SET SystemCode=REPLACE(SystemCode,'" & sSystemCode & "','" & sNewSystemCode & "'),")
            Command.Append("ID_Kategorie = " & oNewParentData.ID_Kategorie & ",")
            If oNewParentData.ID_Gruppe > 0 Then Command.Append("ID_Gruppe = " & oNewParentData.ID_Gruppe & ",")
            If oNewParentData.ID_Gruppe = 0 Then Command.Append("ID_Gruppe = NULL,")
            Command.Append("Flag_Sync=0 ")
            Command.Append("WHERE SystemCode LIKE '" & sSystemCode & "%'")
            Application.NetObjects.Access.Execute(DataBase.Connection, Command.ToString)
        End If

        ' Both the ArtData and Arten caches are dropped, since parent, codes and categories may
        ' all have changed.
        If _DataSets_Art.ContainsKey(eArtenTables.ArtData) Then _DataSets_Art.Remove(eArtenTables.ArtData)
        If _DataSets_Art.ContainsKey(eArtenTables.Arten) Then _DataSets_Art.Remove(eArtenTables.Arten)

        Return True

    End Function
    ''' <summary>
    ''' Non-users and eBundeslaender.None are refused even for admins. Admins may edit any other
    ''' state; everyone else needs the state in _EditIDBundesland.
    ''' </summary>
    Public Function Arten_CanEditBundesland(ByVal ID_Bundesland As eBundeslaender) As Boolean
        If Not User_IsUser Then Return False
        If ID_Bundesland = eBundeslaender.None Then Return False
        If _IsAdmin Then Return True

        If _EditIDBundesland.Contains(ID_Bundesland) Then Return True

        Return False
    End Function
    ''' <summary>
    ''' The order of checks matters. A missing node and a non-user are refused first. A node with
    ''' ID_Art 0 is refused unless AddArt is set, and this comes before the admin bypass, so it
    ''' applies to admins too. Non-admins need rights on the node's group or category, and a 0 in
    ''' either never matches.
    ''' </summary>
    Public Function Arten_CanEdit(ByVal oData As clsArtNodeData, Optional ByVal AddArt As Boolean = False) As Boolean

        If oData Is Nothing Then Return False
        If Not User_IsUser Then Return False

        If oData.ID_Art = 0 And Not AddArt Then Return False
        If _IsAdmin Then Return True

        If oData.ID_Gruppe > 0 And _EditIDGruppe.Contains(oData.ID_Gruppe) Then Return True
        If oData.ID_Kategorie > 0 And _EditIDKategorie.Contains(oData.ID_Kategorie) Then Return True
        Return False

    End Function
    ''' <summary>
    ''' Admins may edit any reference table; others only those listed in _EditReferenzTables.
    ''' </summary>
    Public Function Arten_CanEditTable(ByVal Table As clsTables.eTables) As Boolean

        If Not User_IsUser Then Return False
        If _IsAdmin Then Return True
        Return _EditReferenzTables.Contains(Table)

    End Function
    ''' <summary>
    ''' Delegates to the shared function on this database connection.
    ''' </summary>
    Public Function Arten_GetArtenChildNodes(ByVal oData As clsArtNodeData) As List(Of clsArtNodeData)
        Return Application.NetObjects.Functions.GetArtenChildNodes(DataBase.Connection, oData)
    End Function
    ''' <summary>
    ''' Maps the species table enumeration to the table definitions. Arten and any value not listed
    ''' return Nothing.
    ''' </summary>
    Public Function Arten_Table(ByVal Table As eArtenTables) As clsTable
        Select Case Table
            Case eArtenTables.ArtData
                Return DataBase_Tables.Table(clsTables.eTables.tblArten)
            Case eArtenTables.ArtenDetailReferenz
                Return DataBase_Tables.Table(clsTables.eTables.tblArtenDetailReferenz)
            Case eArtenTables.ArtenDetailTyp
                Return DataBase_Tables.Table(clsTables.eTables.tblArtenDetailTyp)
            Case eArtenTables.ArtenMemoData
                Return DataBase_Tables.Table(clsTables.eTables.tblArtenMemos)
            Case eArtenTables.ArtenMemoDataBundesland
                Return DataBase_Tables.Table(clsTables.eTables.tblArtenMemosBundesland)
            Case eArtenTables.ArtenPhaenogrammTyp
                Return DataBase_Tables.Table(clsTables.eTables.tblArtenPhaenogrammTyp)
            Case eArtenTables.ArtenSecundum
                Return DataBase_Tables.Table(clsTables.eTables.tblArtenSecundum)
            Case eArtenTables.ArtenTyp
                Return DataBase_Tables.Table(clsTables.eTables.tblArtenTyp)
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns True only for tblArtenImages and tblFFHLRTArten.
    ''' </summary>
    Public Function List_AddJoinFieldArtenNamen(ByVal Table As clsTable) As Boolean
        Select Case Table.Table
            Case clsTables.eTables.tblArtenImages
                Return True
            Case clsTables.eTables.tblFFHLRTArten
                Return True
#If False Then ' kartenFilter: no such table in this schema (008 clsTables.eTables)
            Case clsTables.eTables.kartenFilter
                Return True
#End If
        End Select

        Return False

    End Function
    Public Function List_AddJoinFieldLRTNamen(ByVal Table As clsTable) As Boolean
        Select Case Table.Table
#If False Then ' ArtenNatura2000Mapping: no such table in this schema (008 clsTables.eTables)
            Case clsTables.eTables.ArtenNatura2000Mapping
                Return True
#End If
#If False Then ' ArtenSchutzListen: no such table in this schema (008 clsTables.eTables)
            Case clsTables.eTables.ArtenSchutzListen
                Return True
#End If
        End Select

        Return False

    End Function
    ''' <summary>
    ''' Returns the columns of the cached DataSet's first table. Returns Nothing when that entry is
    ''' not cached, e.g. right after Arten_AddNew or Arten_SetNewParent removed it.
    ''' </summary>
    Public Function Arten_GetColumns(ByVal Table As eArtenTables) As DataColumnCollection
        If _DataSets_Art.ContainsKey(Table) = False Then Return Nothing
        Return _DataSets_Art(Table).Tables(0).Columns
    End Function
    ''' <summary>
    ''' Caches the node for _ID_Art in _ArtData and reloads it when _ID_Art has changed. An _ID_Art
    ''' of 0 yields an empty node. If the lookup finds no row, _ArtData stays Nothing and every call
    ''' queries again.
    ''' </summary>
    Public Function Arten_ArtenNode() As clsArtNodeData

        If _ArtData IsNot Nothing Then
            If _ArtData.ID_Art <> _ID_Art Then _ArtData = Nothing
        End If
        If _ArtData Is Nothing Then
            If _ID_Art = 0 Then
                _ArtData = New clsArtNodeData
            Else
                _ArtData = Arten_ArtenNode(_ID_Art)
            End If
        End If

        Return _ArtData

    End Function
    ''' <summary>
    ''' Loads one tblArten row and runs inside DataBase.Transaction. The LEFT OUTER JOIN means a
    ''' species without a type still loads, with ArtenTyp "". Returns Nothing when no DataSet comes
    ''' back or no row matches. Each column is read through NZ with a 0 or "" fallback.
    ''' </summary>
    Public Function Arten_ArtenNode(ByVal ID_Art As Integer) As clsArtNodeData

        Dim SQLCommand As StringBuilder = New StringBuilder
        Dim ds As DataSet = Nothing
        Dim ArtNode As clsArtNodeData = Nothing

        SQLCommand.Append("SELECT ID_Art AS ID_Art, ID_Parent AS ID_Parent, ID_Untergruppe AS ID_Untergruppe, ID_Gruppe AS ID_Gruppe,")
        SQLCommand.Append("ID_Kategorie AS ID_Kategorie, Art_Deutsch AS Art_Deutsch, Art_wissenschaftlich AS Art_wissenschaftlich,")
        SQLCommand.Append("Art_Subgenus AS Art_Subgenus,")
        SQLCommand.Append("Autor AS Autor, SystemCode AS SystemCode, tblArten.ID_ArtenTyp AS ID_ArtenTyp, tblArtenTyp.Artentyp AS Artentyp, ID_TaxaStatus AS ID_TaxaStatus ")
        SQLCommand.Append("FROM tblArten ")
        SQLCommand.Append("LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp = tblArtenTyp.ID_ArtenTyp ")
        SQLCommand.Append("WHERE ID_Art=" & ID_Art)

        ds = Application.NetObjects.Access.GetDataSet(DataBase.Connection, SQLCommand.ToString, , , DataBase.Transaction)
        If ds Is Nothing Then Return Nothing
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing

        ArtNode = New clsArtNodeData
        With ArtNode
            ' Marks the node as a species so Arten_SetNewParent takes the species-parent branch
            ' when this node is a target.
            .Table = clsTables.eTables.tblArten
            .ID_Kategorie = NZ(ds.Tables(0).Rows(0).Item("ID_Kategorie"), 0)
            .ID_Gruppe = NZ(ds.Tables(0).Rows(0).Item("ID_Gruppe"), 0)
            .ID_Art = NZ(ds.Tables(0).Rows(0).Item("ID_Art"), 0)
            .Art_Deutsch = NZ(ds.Tables(0).Rows(0).Item("Art_Deutsch"), "")
            .Art_Wissenschaftlich = NZ(ds.Tables(0).Rows(0).Item("Art_wissenschaftlich"), "")
            .Art_Subgenus = NZ(ds.Tables(0).Rows(0).Item("Art_Subgenus"), "")
            .Autor = NZ(ds.Tables(0).Rows(0).Item("Autor"), "")
            .SystemCode = NZ(ds.Tables(0).Rows(0).Item("SystemCode"), "")
            .ArtenTyp = NZ(ds.Tables(0).Rows(0).Item("ArtenTyp"), "")
            .ID_ArtenTyp = NZ(ds.Tables(0).Rows(0).Item("ID_ArtenTyp"), 0)
            .ID_TaxaStatus = NZ(ds.Tables(0).Rows(0).Item("ID_TaxaStatus"), 0)
            .ID_Parent = NZ(ds.Tables(0).Rows(0).Item("ID_Parent"), 0)
        End With

        Return ArtNode


    End Function
#End Region

End Class
