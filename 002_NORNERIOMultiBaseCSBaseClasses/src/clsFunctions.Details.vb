' Copies and deletes user detail rows in tblDetails, which are keyed by the GUID of the record
' they belong to. The copy reads the source rows, then inserts each one under a fresh GUID.
' Deletion for places, observers and regions goes through one private helper. All statements use
' the session's OLE DB connection and its current transaction, and return 0 when there is no
' connection or the GUID is empty.
Partial Public Class clsFunctions

    ''' <summary>Copies the user detail rows (tblDetails) of one observation to another, each under a new GUID_Details.</summary>
    Public Function Copy_tblDetails(ByVal App As clsApplication, ByVal GUID_Daten_Source As String, ByVal GUID_Daten_Target As String) As Integer
        If App.Database.OLEDBConnection Is Nothing OrElse GUID_Empty(GUID_Daten_Source) OrElse GUID_Empty(GUID_Daten_Target) Then Return 0
        Dim oCnn As Object = App.Database.OLEDBConnection
        ' The GUID is formatted for the SQL dialect of this connection before it is put into the
        ' query text.
        Dim DS As DataSet = App.Database.GetDataset("SELECT ID_UF, UserItem, Wert FROM tblDetails WHERE GUID_Daten=" & FormatGUID(GUID_Daten_Source, oCnn, ",", True))
        If DS Is Nothing OrElse DS.Tables.Count = 0 Then Return 0
        Dim iCount As Integer = 0
        For Each R As DataRow In DS.Tables(0).Rows
            ' Each row gets a new GUID in "B" (braced) form. ID_UF, UserItem and Wert are passed
            ' as parameters {0} to {2}, and iCount adds up what each insert returns.
            iCount += ExecuteParam(oCnn, App.Database.OLEDBTransaction,
                                   "INSERT INTO tblDetails (GUID_Details, GUID_Daten, ID_UF, UserItem, Wert) VALUES (" &
                                   SqlLit(FormatGUID(Guid.NewGuid.ToString("B"), oCnn, ",", True)) & "," & SqlLit(FormatGUID(GUID_Daten_Target, oCnn, ",", True)) & ",{0},{1},{2})",
                                   R.Item("ID_UF"), R.Item("UserItem"), R.Item("Wert"))
        Next
        Return iCount
    End Function

    ''' <summary>Deletes the user detail rows (tblDetails) kept under the GUID of a record, e.g. when the record is deleted.</summary>
    Private Function DeleteGUIDDetails(ByVal App As clsApplication, ByVal GUID As String) As Integer
        If App.Database.OLEDBConnection Is Nothing OrElse GUID_Empty(GUID) Then Return 0
        ' One statement removes all detail rows of this GUID at once.
        Return ExecuteParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "DELETE FROM tblDetails WHERE GUID_Daten=" & SqlLit(FormatGUID(GUID, App.Database.OLEDBConnection, ",", True)))
    End Function

    ''' <summary>
    ''' These wrappers differ only in name, because tblDetails keys every record by its GUID alone.
    ''' </summary>
    Public Function DeleteGUIDOrtDetails(ByVal App As clsApplication, ByVal GUID_Ort As String) As Integer
        Return DeleteGUIDDetails(App, GUID_Ort)
    End Function

    Public Function DeleteGUIDBeobachterDetails(ByVal App As clsApplication, ByVal GUID_Beobachter As String) As Integer
        Return DeleteGUIDDetails(App, GUID_Beobachter)
    End Function

    Public Function DeleteGUIDRegionDetails(ByVal App As clsApplication, ByVal GUID_Region As String) As Integer
        Return DeleteGUIDDetails(App, GUID_Region)
    End Function

End Class
