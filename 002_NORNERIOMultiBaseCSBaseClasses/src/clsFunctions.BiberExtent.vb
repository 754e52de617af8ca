''' <summary>
''' Beaver territory items in a map extent, as clsPDFMaps calls it for the items of other territories
''' in the map section: the items of every territory with an item inside the extent (WGS84), each
''' territory filtered like GetBiberrevierItems by GUID_Ort.
''' </summary>
Partial Public Class clsFunctions

  Public Function GetBiberrevierItems(ByVal Application As clsApplication, ByVal Extent As DotSpatial.Data.Extent, ByVal Datum As Date?, ByVal ShowAllItems As Boolean, ExcludeDruckbereich As Boolean) As DataTable
    Dim oCnn As IDbConnection = DirectCast(Application.Database.OLEDBConnection, IDbConnection)
    Dim sType As String = oCnn.GetType.FullName.ToLower
    Dim oParents As New List(Of String)
    Dim oResult As DataTable = Nothing
    Using oCmd As IDbCommand = oCnn.CreateCommand()
      If Application.Database.OLEDBTransaction IsNot Nothing Then oCmd.Transaction = DirectCast(Application.Database.OLEDBTransaction, IDbTransaction)
      Dim sNames(3) As Object
      Dim oValues() As Double = {Extent.MinX, Extent.MaxX, Extent.MinY, Extent.MaxY}
      For i As Integer = 0 To 3
        sNames(i) = If(sType.Contains("oledb") OrElse sType.Contains("odbc"), "?", If(sType.Contains("oracle"), ":p" & i, "@p" & i))
        Dim oPar As IDbDataParameter = oCmd.CreateParameter()
        oPar.ParameterName = "p" & i
        oPar.Value = oValues(i)
        oCmd.Parameters.Add(oPar)
      Next
      oCmd.CommandText = String.Format("SELECT DISTINCT GUID_Parent FROM tblGeometrie WHERE ID_Biberrevierdetail>0 AND Flag_Deleted=0 AND xWGS84 BETWEEN {0} AND {1} AND yWGS84 BETWEEN {2} AND {3}", sNames)
      Using oReader As IDataReader = oCmd.ExecuteReader()
        While oReader.Read()
          If Not oReader.IsDBNull(0) Then oParents.Add(oReader.GetValue(0).ToString)
        End While
      End Using
    End Using
    For Each GUID_Parent As String In oParents
      Dim oItems As DataTable = GetBiberrevierItems(Application, GUID_Parent, Datum, ShowAllItems, ExcludeDruckbereich)
      If oItems Is Nothing Then Continue For
      If oResult Is Nothing Then oResult = oItems.Clone()
      oResult.Merge(oItems)
    Next
    Return If(oResult, New DataTable)
  End Function

End Class
