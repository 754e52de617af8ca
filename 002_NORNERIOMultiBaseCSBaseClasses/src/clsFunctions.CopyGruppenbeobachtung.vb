''' <summary>
''' Copying a group observation (the tblDaten rows sharing one GUID_Group), as the group entry control
''' (009 Gruppenbeobachtung) calls it. Values go to the database as command parameters.
''' </summary>
Partial Public Class clsFunctions

    ''' <summary>Stores a copy of every observation of the group under a new GUID_Group; returns that GUID, "" when the group is empty or a copy fails.</summary>
    Public Function Copy_Gruppenbeobachtung(ByVal App As clsApplication, ByVal GUID_Group As String) As String
        Dim GUIDs As New List(Of String)
        Using oCmd As IDbCommand = CommandParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "SELECT GUID_Daten FROM tblDaten WHERE GUID_Group = {0}", {New Guid(GUID_Group)})
            Using oReader As IDataReader = oCmd.ExecuteReader()
                While oReader.Read()
                    GUIDs.Add(oReader(0).ToString)
                End While
            End Using
        End Using
        If GUIDs.Count = 0 Then Return ""
        Dim GUID_Group_New As String = Guid.NewGuid.ToString
        For Each GUID_Daten As String In GUIDs
            Dim Beob As New clsBeobachtung(App, GUID_Daten)
            Beob.Clear_GUID_Daten()
            Beob.GUID_Daten_Original = GUID_Daten
            Beob.GUID_Daten_Copy = ""
            Beob.GUID_Group = GUID_Group_New
            If Not Beob.Store(True) Then Return ""
        Next
        Return GUID_Group_New
    End Function

End Class
