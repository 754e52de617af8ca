Partial Public Class Regionen_Tree

    ''' <summary>Clears the download date of the selected regions flagged for the service, which marks them for download again.</summary>
    Private Sub ResetCloudDownload(oGUIDs As clsGUIDCollection)
        For Each Item As String In oGUIDs.Querys
            _App.Database.Execute("UPDATE tblRegionen SET Date_Service_Download=NULL WHERE Flag_Service=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection) & " AND GUID_Region IN (" & Item & ")")
        Next

        Call UpdateList()
    End Sub

End Class
