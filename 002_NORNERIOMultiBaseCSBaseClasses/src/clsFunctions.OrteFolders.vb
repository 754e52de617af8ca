Partial Public Class clsFunctions

    ''' <summary>
    ''' The place groups (tblGeometrie.Flag_Group=1, not deleted) as a table GUID_Ort, Ortsbezeichnung, Pfad, where
    ''' Pfad is the chain of parent group names down to the group ("A\B\C"); for choosing the folder new places go in.
    ''' </summary>
    Public Function GetOrteFoldersDataTable(ByVal Application As clsApplication) As DataTable
        Dim DT As New DataTable
        DT.Columns.Add("GUID_Ort", GetType(String))
        DT.Columns.Add("Ortsbezeichnung", GetType(String))
        DT.Columns.Add("Pfad", GetType(String))
        Dim DS As DataSet = Application.Database.GetDataset("SELECT GUID_Ort, GUID_Parent, Ortsbezeichnung FROM tblGeometrie WHERE Flag_Group=1 AND Flag_Deleted=0")
        If DS Is Nothing OrElse DS.Tables.Count = 0 Then Return DT
        Dim Parent As New Dictionary(Of String, String), Name As New Dictionary(Of String, String)
        For Each R As DataRow In DS.Tables(0).Rows
            Dim G As String = FormatGUID_Std(NZ(R("GUID_Ort"), "").ToString)
            Parent(G) = FormatGUID_Std(NZ(R("GUID_Parent"), "").ToString)
            Name(G) = NZ(R("Ortsbezeichnung"), "").ToString
        Next
        For Each G As String In Name.Keys
            Dim Pfad As String = Name(G), P As String = Parent(G), Depth As Integer = 0
            While Name.ContainsKey(P) AndAlso Depth < 100
                Pfad = Name(P) & "\" & Pfad
                P = Parent(P) : Depth += 1
            End While
            DT.Rows.Add(G, Name(G), Pfad)
        Next
        Return DT
    End Function

End Class
