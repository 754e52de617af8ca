''' <summary>
''' The timeline and journal entries of places, whose files the MBFiles export of places and areas
''' (005 clsExport_MBFiles) takes along as further file parents.
''' </summary>
Partial Public Class clsFunctions

    Public Function GetGUIDGeometrieTimeLineFromGUIDOrt(ByVal Application As clsApplication, ByVal GUIDs_Ort As NORNERIO.ZalveLia.BaseClasses.clsGUIDCollection) As NORNERIO.ZalveLia.BaseClasses.clsGUIDCollection
        Return GetGUIDsOfPlaces(Application, GUIDs_Ort, "tblGeometrieTimeLine", "GUID_GeometrieTimeLine")
    End Function

    Public Function GetGUIDGeometrieJournalFromGUIDOrt(ByVal Application As clsApplication, ByVal GUIDs_Ort As NORNERIO.ZalveLia.BaseClasses.clsGUIDCollection) As NORNERIO.ZalveLia.BaseClasses.clsGUIDCollection
        Return GetGUIDsOfPlaces(Application, GUIDs_Ort, "tblGeometrieJournal", "GUID_GeometrieJournal")
    End Function

    ''' <summary>The entries of the table whose GUID_Ort is one of the places (matched here, so the SQL takes no values).</summary>
    Private Function GetGUIDsOfPlaces(ByVal Application As clsApplication, ByVal GUIDs_Ort As NORNERIO.ZalveLia.BaseClasses.clsGUIDCollection, ByVal Table As String, ByVal GUID_FieldName As String) As NORNERIO.ZalveLia.BaseClasses.clsGUIDCollection
        Dim Result As New NORNERIO.ZalveLia.BaseClasses.clsGUIDCollection(Application)
        Dim DS As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT " & GUID_FieldName & ", GUID_Ort FROM " & Table, 0, False, Application.Database.OLEDBTransaction)
        If DS Is Nothing OrElse DS.Tables.Count = 0 Then Return Result
        For Each Row As DataRow In DS.Tables(0).Rows
            If GUIDs_Ort.Contains(Standard.Components.clsGlobalFunctions.NZ(Row(1), "").ToString) Then Result.Add(Row(0).ToString)
        Next
        Return Result
    End Function

End Class
