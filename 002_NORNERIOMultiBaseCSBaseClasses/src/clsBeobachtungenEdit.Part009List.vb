Imports NORNERIO.Standard.Components

Partial Public Class clsBeobachtungenEdit

    ''' <summary>
    ''' Sets Field to NewValue on every record of GUID_Daten. The counters and Errors report the run.
    ''' Fields this method does not write are refused with an entry in Errors.
    ''' </summary>
    Public Function SaveData(ByVal Field As clsEnums.eEditDataField, ByVal NewValue As String, Optional ByVal SpecialFunction As eSpecialFunctions = eSpecialFunctions.None, Optional ByVal NewValueExt As String = "", Optional ByVal NewValueExt2 As String = "") As Boolean
        Dim sMessage As String = ""
        ClearCounters()
        Errors.Clear()
        If Not Application.User.HasRights(clsEnums.eUserRights.eEdit, "", sMessage) Then
            Count_Excluded_GUID_Daten_NoRight = GUID_Daten.Count
            Count_Excluded = GUID_Daten.Count
            Errors.Add(If(sMessage.Trim = "", "Sie besitzen keine Berechtigung für diese Aktion.", sMessage))
            Return False
        End If
        Select Case Field
            Case clsEnums.eEditDataField.LiteraturMapping
                If clsGlobalFunctions.GUID_Empty(NewValue) Then Return True
                Dim nAll As Integer = GUID_Daten.Count
                Update_GUIDs_Daten(Field, NewValue)
                If SaveDataCancelRequested Then Return False
                Count_Excluded = nAll - GUID_Daten.Count
                Dim iID_Mapping As Integer = CInt(clsGlobalFunctions.NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, "ID_Mapping", "tblLiteraturMapping", "", 0, Nothing, True), 0))
                Dim gLiteratur As New Guid(clsGlobalFunctions.FormatGUID_Std(NewValue))
                For Each sGUID As String In GUID_Daten
                    If SaveDataCancelRequested Then Return False
                    DoEvents()
                    iID_Mapping += 1
                    Try
                        ExecuteParam(Application, "INSERT INTO tblLiteraturMapping (ID_Mapping,GUID_Literatur,GUID_Daten) VALUES ({0},{1},{2})", iID_Mapping, gLiteratur, New Guid(sGUID))
                        clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, sGUID)
                        Count_Updated += 1
                    Catch ex As Exception
                        Count_Error += 1
                        Errors.Add(sGUID & ": " & ex.Message)
                    End Try
                    RaiseEvent Progress_PerformProgressStep()
                Next
                Return Count_Error = 0
            Case Else
                Return SaveDataFields(Field, NewValue, SpecialFunction, NewValueExt, NewValueExt2)
        End Select
    End Function

    ''' <summary>Runs SQL whose places {0}, {1}, ... become command parameters in the provider's syntax.</summary>
    Friend Shared Function ExecuteParam(ByVal App As clsApplication, ByVal SQL As String, ByVal ParamArray Values As Object()) As Integer
        Dim oCnn As IDbConnection = DirectCast(App.Database.OLEDBConnection, IDbConnection)
        If oCnn.State <> ConnectionState.Open Then oCnn.Open()
        Dim sType As String = oCnn.GetType.FullName.ToLower
        Dim bPositional As Boolean = sType.Contains("oledb") OrElse sType.Contains("odbc")
        Using oCmd As IDbCommand = oCnn.CreateCommand()
            If App.Database.OLEDBTransaction IsNot Nothing Then oCmd.Transaction = DirectCast(App.Database.OLEDBTransaction, IDbTransaction)
            Dim sNames(Values.Length - 1) As Object
            Dim oOrder As New List(Of Integer)
            For i As Integer = 0 To Values.Length - 1
                sNames(i) = If(bPositional, "?", If(sType.Contains("oracle"), ":p" & i, "@p" & i))
                If Not bPositional Then oOrder.Add(i)
            Next
            ' OleDb and ODBC bind by position: one parameter per place, in the order the places stand.
            If bPositional Then
                For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(SQL, "\{(\d+)\}")
                    oOrder.Add(CInt(m.Groups(1).Value))
                Next
            End If
            For n As Integer = 0 To oOrder.Count - 1
                Dim oPar As IDbDataParameter = oCmd.CreateParameter()
                oPar.ParameterName = "p" & If(bPositional, n, oOrder(n))
                oPar.Value = If(Values(oOrder(n)), DBNull.Value)
                oCmd.Parameters.Add(oPar)
            Next
            oCmd.CommandText = String.Format(SQL, sNames)
            Return oCmd.ExecuteNonQuery()
        End Using
    End Function

End Class
