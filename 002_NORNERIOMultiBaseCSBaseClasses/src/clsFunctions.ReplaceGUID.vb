' Moves references from one GUID to another across fixed lists of "table.column" pairs. Each
' public ReplaceGUID method names the columns for one kind of record and passes them to
' ReplaceGUIDReferences. That method runs one UPDATE per column, in list order, on the
' application's OLEDB connection and current transaction. Tables missing from the database are
' skipped, so the same list works whether or not a table exists.
Partial Public Class clsFunctions

    ''' <summary>
    ''' Points every reference Columns ("table.column") holding GUID_Old at GUID_New and gives the row a new
    ''' Date_Changed where the table has one. The same references the Delete methods set to NULL.
    ''' </summary>
    Private Sub ReplaceGUIDReferences(ByVal App As clsApplication, ByVal GUID_Old As String, ByVal GUID_New As String, ByVal ParamArray Columns As String())
        ' Nothing is written without a connection or when GUID_Empty reports either GUID.
        If App.Database.OLEDBConnection Is Nothing OrElse GUID_Empty(GUID_Old) OrElse GUID_Empty(GUID_New) Then Exit Sub
        Dim oCnn As Object = App.Database.OLEDBConnection
        ' Every check and update gets this transaction, so the changes belong to whatever
        ' transaction the caller holds.
        Dim oTrans As Object = App.Database.OLEDBTransaction
        For Each sColumn As String In Columns
            ' Each entry must contain a dot; without one, Split(...)(1) throws
            ' IndexOutOfRangeException, and any text after a second dot is ignored.
            Dim sTable As String = sColumn.Split("."c)(0)
            Dim sField As String = sColumn.Split("."c)(1)
            If Not ExistTableParam(oCnn, oTrans, sTable) Then Continue For
            ' Date_Changed is checked for each table, because only some tables carry it.
            Dim bDate As Boolean = ExistColumnParam(oCnn, oTrans, sTable, "Date_Changed")
            ' Both GUIDs are formatted for the connection and written into the SQL as literals,
            ' and only the date goes in as a parameter. A column with no matching rows updates
            ' nothing.
            ExecuteParam(oCnn, oTrans, "UPDATE " & sTable & " SET " & sField & "=" & SqlLit(FormatGUID(GUID_New, oCnn, ",", True)) & If(bDate, ", Date_Changed={0}", "") &
                         " WHERE " & sField & "=" & SqlLit(FormatGUID(GUID_Old, oCnn, ",", True)), If(bDate, New Object() {Now}, New Object() {}))
        Next
    End Sub

    Public Sub ReplaceGUIDAtlas(ByVal App As clsApplication, ByVal GUID_Atlas As String, ByVal GUID_Replace As String)
        ' tblTrash is updated along with tblDaten, so trashed records also point to the
        ' replacement.
        ReplaceGUIDReferences(App, GUID_Atlas, GUID_Replace, "tblDaten.GUID_Atlas", "tblTrash.GUID_Atlas")
    End Sub

    Public Sub ReplaceGUIDSammlung(ByVal App As clsApplication, ByVal GUID_Sammlung As String, ByVal GUID_Replace As String)
        ReplaceGUIDReferences(App, GUID_Sammlung, GUID_Replace, "tblDaten.GUID_Sammlung", "tblTrash.GUID_Sammlung")
    End Sub

    Public Sub ReplaceGUIDHerkunft(ByVal App As clsApplication, ByVal GUID_Herkunft As String, ByVal GUID_Replace As String)
        ReplaceGUIDReferences(App, GUID_Herkunft, GUID_Replace, "tblDaten.GUID_Herkunft", "tblTrash.GUID_Herkunft")
    End Sub

    Public Sub ReplaceGUIDOrt(ByVal App As clsApplication, ByVal GUID_Ort As String, ByVal GUID_Replace As String)
        ' Places are also referenced by tblHerkunft and, as GUID_Parent, by tblFilesMapping.
        ReplaceGUIDReferences(App, GUID_Ort, GUID_Replace, "tblDaten.GUID_Ort", "tblTrash.GUID_Ort", "tblHerkunft.GUID_Ort", "tblFilesMapping.GUID_Parent")
    End Sub

    Public Sub ReplaceGUIDRegion(ByVal App As clsApplication, ByVal GUID_Region As String, ByVal GUID_Replace As String)
        ' Updating tblRegionen.GUID_Parent moves the child regions under the replacement region.
        ReplaceGUIDReferences(App, GUID_Region, GUID_Replace, "tblGeometrieRegionMapping.GUID_Region", "tblRegionen.GUID_Parent", "tblBeobachter.GUID_Region", "tblBeobachterLizenzen.GUID_Region")
    End Sub

    Public Sub ReplaceGUIDBeobachter(ByVal App As clsApplication, ByVal GUID_Beobachter As String, ByVal GUID_Replace As String)
        ' An observer GUID can fill many roles, such as observer, determiner, checker, contact and
        ' owner, and each of these columns is redirected.
        ReplaceGUIDReferences(App, GUID_Beobachter, GUID_Replace,
                              "tblDaten.GUID_Beobachter", "tblTrash.GUID_Beobachter", "tblDaten.GUID_Bestimmer", "tblTrash.GUID_Bestimmer",
                              "tblDaten.GUID_GeprueftVon", "tblTrash.GUID_GeprueftVon", "tblBeobachter.GUID_VerweisBeobachter", "tblBeobachter.GUID_Ansprechberinger",
                              "tblBeobachterLizenzen.GUID_Beobachter", "tblBeobachterMapping.GUID_Beobachter", "tblBeobachterMapping.GUID_ParentBeobachter",
                              "tblGeometrie.GUID_Betreuer", "tblGeometrie.GUID_Paechter", "tblGeometrie.GUID_Bearbeiter", "tblGeometrie.GUID_Eigentuemer",
                              "tblAufnahme.GUID_Beobachter", "tblFFHBewertung.GUID_Beobachter", "tblFFHLRTBewertung.GUID_Beobachter", "tblImporte.GUID_Beobachter",
                              "tblRingausgabe.GUID_Beobachter", "tblRinge.GUID_Beobachter", "tblRinge.GUID_Beobachter_Alt")
    End Sub

End Class
