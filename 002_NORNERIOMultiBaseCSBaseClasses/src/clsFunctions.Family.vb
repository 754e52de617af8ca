' Family lookup for the grouped species list and the range list (002 clsGroupList, clsRangeList).
Partial Public Class clsFunctions

    ''' <summary>The ID_Art of the family a species belongs to: the species of type "Familie" whose
    ''' SystemCode is the longest start of the given SystemCode; 0 when none.</summary>
    Public Function GetFamilyIDArt(Application As clsApplication, SystemCode As String) As Integer
        If String.IsNullOrEmpty(SystemCode) Then Return 0
        If _DataTable_Familys Is Nothing Then
            Dim DS As DataSet = Application.Database.GetDataset("SELECT tblArten.ID_Art AS ID_Art, tblArten.SystemCode AS SystemCode FROM tblArten INNER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp=tblArtenTyp.ID_ArtenTyp WHERE tblArtenTyp.ArtenTyp='Familie'")
            If DS Is Nothing Then Return 0
            _DataTable_Familys = DS.Tables(0)
        End If
        Dim ID As Integer = 0, Len As Integer = 0
        For Each Row As DataRow In _DataTable_Familys.Rows
            Dim Code As String = NZ(Row("SystemCode"), "").ToString.Trim
            If Code.Length > Len AndAlso SystemCode.StartsWith(Code) Then ID = CInt(Row("ID_Art")) : Len = Code.Length
        Next
        Return ID
    End Function

End Class
