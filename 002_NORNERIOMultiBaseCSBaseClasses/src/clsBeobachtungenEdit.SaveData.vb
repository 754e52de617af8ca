' SaveData applies one edit to every record listed in GUID_Daten, after it clears the counters and
' Errors and checks the edit right. It branches on the field. Literature mappings are inserted row
' by row, and the flag, place, group, count and check fields become a SET clause that UpdateDaten
' runs over batches of 500 GUIDs. Validity flags go to Reset_FlagValid, observation types to
' SaveBeobachtungstyp and every other field to SaveDataFields. ExecuteParam turns {n} places into
' provider parameters through String.Format, so any literal brace in SQL passed to it must be
' doubled. Results are True only while Count_Error stays 0.
Imports NORNERIO.Standard.Components

Partial Public Class clsBeobachtungenEdit

    ''' <summary>
    ''' Sets Field to NewValue on every record of GUID_Daten. The counters and Errors report the run.
    ''' Fields this method does not write are refused with an entry in Errors.
    ''' </summary>
    Public Function SaveData(ByVal Field As clsEnums.eEditDataField, ByVal NewValue As String, Optional ByVal SpecialFunction As eSpecialFunctions = eSpecialFunctions.None, Optional ByVal NewValueExt As String = "", Optional ByVal NewValueExt2 As String = "") As Boolean
        Dim sMessage As String = ""
        ' Counters and Errors are reset before the rights check, so even a refused run reports
        ' only itself.
        ClearCounters()
        Errors.Clear()
        If Not Application.User.HasRights(clsEnums.eUserRights.eEdit, "", sMessage) Then
            ' Without the right, every record counts as excluded and nothing is written.
            Count_Excluded_GUID_Daten_NoRight = GUID_Daten.Count
            Count_Excluded = GUID_Daten.Count
            ' HasRights may leave sMessage empty, and then this fixed text is reported instead.
            Errors.Add(If(sMessage.Trim = "", "Sie besitzen keine Berechtigung für diese Aktion.", sMessage))
            Return False
        End If
        Select Case Field
            Case clsEnums.eEditDataField.LiteraturMapping
                ' An empty literature GUID is no error: nothing is written and the result is True.
                If clsGlobalFunctions.GUID_Empty(NewValue) Then Return True
                Dim nAll As Integer = GUID_Daten.Count
                ' GUID_Daten can be smaller after this call. The difference is counted as
                ' excluded: with 10 records and 7 left, Count_Excluded is 3.
                Update_GUIDs_Daten(Field, NewValue)
                If SaveDataCancelRequested Then Return False
                Count_Excluded = nAll - GUID_Daten.Count
                ' IDs are handed out here from the table's current maximum (0 when the table is
                ' empty) and raised once per record. With a maximum of 41 and three records, the
                ' rows get 42, 43 and 44, and a failed insert still uses up its number.
                Dim iID_Mapping As Integer = CInt(clsGlobalFunctions.NZ(Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, "ID_Mapping", "tblLiteraturMapping", "", 0, Nothing, True), 0))
                Dim gLiteratur As New Guid(clsGlobalFunctions.FormatGUID_Std(NewValue))
                For Each sGUID As String In GUID_Daten
                    If SaveDataCancelRequested Then Return False
                    DoEvents()
                    iID_Mapping += 1
                    Try
                        ExecuteParam(Application, "INSERT INTO tblLiteraturMapping (ID_Mapping,GUID_Literatur,GUID_Daten) VALUES ({0},{1},{2})", iID_Mapping, gLiteratur, New Guid(sGUID))
                        ' The change date is set only after the insert succeeded, because a
                        ' failing insert jumps to Catch first.
                        clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, sGUID)
                        Count_Updated += 1
                    Catch ex As Exception
                        Count_Error += 1
                        Errors.Add(sGUID & ": " & ex.Message)
                    End Try
                    RaiseEvent Progress_PerformProgressStep()
                Next
                ' One failed record makes the whole result False, while the others stay inserted.
                Return Count_Error = 0
            Case clsEnums.eEditDataField.Export, clsEnums.eEditDataField.Filter, clsEnums.eEditDataField.Synchronisation
                ' Switches: "1" sets the flag, any other value clears it. Synchronisation is the cloud
                ' flag Flag_Service, switched off only on records not yet uploaded.
                Dim Flag As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(NewValue.Trim = "1", Application.Database.OLEDBConnection)
                ' Flag holds the boolean already formatted for the connection, and only "1" after
                ' trimming counts as set.
                Select Case Field
                    Case clsEnums.eEditDataField.Export : Return UpdateDaten("Flag_Export=" & Flag, "")
                    Case clsEnums.eEditDataField.Filter
                        ' On server databases the list's filter reads the marks from the session's filter table
                        ' (clsBeobachtungenList SetFilter): the records' rows are deleted there and, when set, inserted with Flag_Filter 1.
                        Select Case Application.Database.DBMS
                            ' Only these four systems use the filter table. Any other DBMS leaves
                            ' the inner Select without returning and writes Flag_Filter in
                            ' tblDaten on the line after it.
                            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eMySQL
                                Dim FilterTable As String = Application.Database.FilterTable
                                For Each sGUID As String In GUID_Daten
                                    If SaveDataCancelRequested Then Return False
                                    DoEvents()
                                    Try
                                        ' Deleting first keeps at most one row per record, and
                                        ' clearing the mark leaves no row at all.
                                        ExecuteParam(Application, "DELETE FROM " & FilterTable & " WHERE GUID_Daten={0}", New Guid(sGUID))
                                        If NewValue.Trim = "1" Then ExecuteParam(Application, "INSERT INTO " & FilterTable & " (GUID_Daten,Flag_Filter) VALUES ({0},1)", New Guid(sGUID))
                                        Count_Updated += 1
                                    Catch ex As Exception
                                        Count_Error += 1
                                        Errors.Add(sGUID & ": " & ex.Message)
                                    End Try
                                    RaiseEvent Progress_PerformProgressStep()
                                Next
                                Return Count_Error = 0
                        End Select
                        Return UpdateDaten("Flag_Filter=" & Flag, "")
                    ' When cleared, the extra condition follows the IN list, so records that
                    ' already have Date_Service_Upload keep their flag.
                    Case Else : Return UpdateDaten("Flag_Service=" & Flag, If(NewValue.Trim = "1", "", " AND Date_Service_Upload IS NULL"))
                End Select
            Case clsEnums.eEditDataField.OrtszuordnungFest, clsEnums.eEditDataField.OrtszuordnungBasisort
                ' The place NewValue (empty: the assignment is cleared); Flag_Basisort follows the field.
                RemoveAddInData(Field)
                ' The flag is True only for the Basisort field with a place given, so clearing
                ' through either field also clears Flag_Basisort.
                Dim Basisort As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(Field = clsEnums.eEditDataField.OrtszuordnungBasisort AndAlso Not clsGlobalFunctions.GUID_Empty(NewValue), Application.Database.OLEDBConnection)
                ' DBNull.Value binds as SQL NULL, so GUID_Ort is emptied.
                If clsGlobalFunctions.GUID_Empty(NewValue) Then Return UpdateDaten("GUID_Ort={0}, Flag_Basisort=" & Basisort, "", DBNull.Value)
                Return UpdateDaten("GUID_Ort={0}, Flag_Basisort=" & Basisort, "", New Guid(clsGlobalFunctions.FormatGUID_Std(NewValue)))
            Case clsEnums.eEditDataField.Gruppenbeobachtung_Gruppe
                ' One group for all records; they must agree in the group's base information.
                Dim GUID_Group As String = ""
                ' Any difference in the returned list stops the run before a record is written.
                Dim NotEqual As List(Of String) = CheckBeobachtungenForGroup(GUID_Group)
                If NotEqual.Count > 0 Then
                    Errors.Add("Die Beobachtungen unterscheiden sich in: " & String.Join(", ", NotEqual))
                    Return False
                End If
                ' When no group GUID is known yet, a fresh one makes the records a new group.
                If clsGlobalFunctions.GUID_Empty(GUID_Group) Then GUID_Group = Guid.NewGuid.ToString
                Return UpdateDaten("GUID_Group={0}", "", New Guid(clsGlobalFunctions.FormatGUID_Std(GUID_Group)))
            Case clsEnums.eEditDataField.Gruppenbeobachtung_Einzelbeobachtungen
                ' GUID_Group set to NULL turns the records back into single observations.
                Return UpdateDaten("GUID_Group={0}", "", DBNull.Value)
            Case clsEnums.eEditDataField.DataValid, clsEnums.eEditDataField.KorrekturDataValid, clsEnums.eEditDataField.DruckstatusValid, clsEnums.eEditDataField.DataValidAll
                Dim bAll As Boolean = Field = clsEnums.eEditDataField.DataValidAll
                ' DataValidAll resets all three flags, each other field only its own.
                ' Count_Updated takes the count Reset_FlagValid returns, and Count_Error is not
                ' touched.
                Count_Updated = Application.NetObjects.Functions.Reset_FlagValid(Application, "", GUID_Daten, "", "", "", "",
                                                                                 bAll OrElse Field = clsEnums.eEditDataField.DataValid,
                                                                                 bAll OrElse Field = clsEnums.eEditDataField.KorrekturDataValid,
                                                                                 bAll OrElse Field = clsEnums.eEditDataField.DruckstatusValid, True)
                Return True
            Case clsEnums.eEditDataField.Beobachtungstyp_Positiv, clsEnums.eEditDataField.Beobachtungstyp_Negativ, clsEnums.eEditDataField.Beobachtungstyp_NichtKartiert
                Return SaveBeobachtungstyp(Field)
            Case clsEnums.eEditDataField.Anzahl
                ' The count as the entry page stores it: "7" or "5-7" into Anzahl_Min/Anzahl_Max and its accuracy.
                Dim Beob As New clsBeobachtung(Application)
                ' A count that cannot be parsed rejects the whole edit before any record is
                ' written.
                If Not Beob.SetNewAnzahl(NewValue) Then Errors.Add("'" & NewValue & "' ist keine gültige Anzahl.") : Return False
                Return UpdateDaten("Anzahl_Min={0}, Anzahl_Max={1}, ID_GenauigkeitAnzahl={2}", "", Beob.AnzahlMin, Beob.AnzahlMax, Beob.ID_GenauigkeitAnzahl)
            Case clsEnums.eEditDataField.GeprueftAll
                ' The check date, checker and info text as the entry page stores them through clsBeobachtung.
                Dim Beob As New clsBeobachtung(Application)
                ' Text that is no date leaves Datum_GeprueftAm as the new clsBeobachtung holds it.
                If IsDate(NewValue.Trim) Then Beob.Datum_GeprueftAm = CDate(NewValue.Trim)
                Beob.GUID_GeprueftVon = NewValueExt
                Beob.Geprueft_Info = NewValueExt2
                ' An empty checker binds DBNull, and an empty info text passes Nothing, which
                ' ExecuteParam also binds as NULL.
                Return UpdateDaten("Datum_GeprueftAm={0}, GUID_GeprueftVon={1}, Geprueft_Info={2}", "", Beob.Datum_GeprueftAm, If(Beob.GUID_GeprueftVon = "", DBNull.Value, CObj(New Guid(Beob.GUID_GeprueftVon))), If(Beob.Geprueft_Info = "", Nothing, Beob.Geprueft_Info))
            Case Else
                ' Only the fields not handled above reach SaveDataFields.
                Return SaveDataFields(Field, NewValue, SpecialFunction, NewValueExt, NewValueExt2)
        End Select
    End Function

    ''' <summary>
    ''' Runs "UPDATE tblDaten SET SetSQL" (its places {0}, {1}, ... take Values) plus Where on the records
    ''' of GUID_Daten in batches; Count_Updated counts the rows written.
    ''' </summary>
    Private Function UpdateDaten(ByVal SetSQL As String, ByVal Where As String, ByVal ParamArray Values As Object()) As Boolean
        ' The date literal is passed through String.Format in ExecuteParam, so its braces are
        ' doubled. The same holds for the formatted GUIDs below.
        Dim DateChanged As String = FormatDate(Now, Application.Database.OLEDBConnection, True).Replace("{", "{{").Replace("}", "}}")
        RaiseEvent Progress_SetProgressData("Beobachtungen werden bearbeitet ...", GUID_Daten.Count)
        ' The records are worked in batches of 500. For 1203 records, i takes the values 0, 500
        ' and 1000, and the batches hold 500, 500 and 203 records.
        For i As Integer = 0 To GUID_Daten.Count - 1 Step 500
            If SaveDataCancelRequested Then Return False
            DoEvents()
            Dim Batch As List(Of String) = GUID_Daten.Skip(i).Take(500).ToList
            Dim GUIDs As String = String.Join(",", Batch.Select(Function(g) FormatGUID(g, Application.Database.OLEDBConnection))).Replace("{", "{{").Replace("}", "}}")
            Try
                ' Where is appended after the IN list, so a non-empty condition must begin with "
                ' AND".
                Count_Updated += ExecuteParam(Application, "UPDATE tblDaten SET " & SetSQL & ", Date_Changed=" & DateChanged & " WHERE GUID_Daten IN (" & GUIDs & ")" & Where, Values)
            Catch ex As Exception
                Errors.Add(ex.Message)
                ' A failed batch counts all its records as errors, and the loop goes on with the
                ' next batch.
                Count_Error += Batch.Count
            End Try
            ' One progress step per record keeps the bar in step with the total given to
            ' Progress_SetProgressData, also for failed batches.
            For Each g As String In Batch
                RaiseEvent Progress_PerformProgressStep()
            Next
        Next
        Return Count_Error = 0
    End Function

    ''' <summary>
    ''' Converts the records of GUID_Daten into observations, negative records or not mapped species, as
    ''' clsBeobachtung.Set_Negativnachweis/Set_NichtKartiert do: the species moves between ID_Art and
    ''' ID_Art_Negativnachweis/ID_Art_NichtKartiert, ID_Art takes the category's placeholder.
    ''' </summary>
    Private Function SaveBeobachtungstyp(ByVal Field As clsEnums.eEditDataField) As Boolean
        Dim Fn As clsFunctions = Application.NetObjects.Functions
        Dim DateChanged As String = FormatDate(Now, Application.Database.OLEDBConnection, True).Replace("{", "{{").Replace("}", "}}")
        RaiseEvent Progress_SetProgressData("Beobachtungen werden bearbeitet ...", GUID_Daten.Count)
        For i As Integer = 0 To GUID_Daten.Count - 1 Step 500
            If SaveDataCancelRequested Then Return False
            ' These GUIDs go to GetDataset and not through String.Format, so their braces stay
            ' single.
            Dim GUIDs As String = String.Join(",", GUID_Daten.Skip(i).Take(500).Select(Function(g) FormatGUID(g, Application.Database.OLEDBConnection)))
            Dim Ds As DataSet = Application.Database.GetDataset("SELECT GUID_Daten, ID_Kategorie, ID_Art, ID_Art_Negativnachweis, ID_Art_NichtKartiert FROM tblDaten WHERE GUID_Daten IN (" & GUIDs & ")")
            ' A batch without a dataset is skipped and adds no counter and no progress step.
            If Ds Is Nothing Then Continue For
            For Each rw As DataRow In Ds.Tables(0).Rows
                DoEvents()
                Dim ID_Art As Integer = CInt(clsGlobalFunctions.NZ(rw("ID_Art"), 0))
                Dim Art As Integer = ID_Art
                ' Art becomes the species itself, taken from whichever column holds it when ID_Art
                ' is a negative or not-mapped placeholder.
                If Fn.IsNegativNachweis(ID_Art) Then Art = CInt(clsGlobalFunctions.NZ(rw("ID_Art_Negativnachweis"), 0))
                If Fn.IsNichtKartiert(ID_Art) Then Art = CInt(clsGlobalFunctions.NZ(rw("ID_Art_NichtKartiert"), 0))
                Dim Kategorie As Integer = CInt(clsGlobalFunctions.NZ(rw("ID_Kategorie"), 0))
                ' For Positiv the species returns to ID_Art, and both side columns become 0.
                Dim NewArt() As Integer = {Art, 0, 0}
                ' For example, species 123 in category 5 becomes {placeholder of category 5, 123,
                ' 0}.
                If Field = clsEnums.eEditDataField.Beobachtungstyp_Negativ Then NewArt = {Fn.Get_ID_Art_NegativNachweis(Kategorie), Art, 0}
                If Field = clsEnums.eEditDataField.Beobachtungstyp_NichtKartiert Then NewArt = {Fn.Get_ID_Art_NichtKartiert(Kategorie), 0, Art}
                ' Without a species or a category's placeholder the record stays as it is.
                If Art = 0 OrElse NewArt(0) = 0 Then
                    ' Excluded records raise no progress step.
                    Count_Excluded += 1
                    Continue For
                End If
                Try
                    ' Each record is written on its own, so one failing row does not stop the
                    ' rest.
                    Count_Updated += ExecuteParam(Application, "UPDATE tblDaten SET ID_Art={0}, ID_Art_Negativnachweis={1}, ID_Art_NichtKartiert={2}, Date_Changed=" & DateChanged & " WHERE GUID_Daten={3}", NewArt(0), NewArt(1), NewArt(2), New Guid(clsGlobalFunctions.FormatGUID_Std(rw("GUID_Daten").ToString)))
                Catch ex As Exception
                    Count_Error += 1
                    Errors.Add(ex.Message)
                End Try
                RaiseEvent Progress_PerformProgressStep()
            Next
        Next
        ' The result is False only when a row failed; excluded rows do not count as errors.
        Return Count_Error = 0
    End Function

    ''' <summary>Runs SQL whose places {0}, {1}, ... become command parameters in the provider's syntax.</summary>
    Friend Shared Function ExecuteParam(ByVal App As clsApplication, ByVal SQL As String, ByVal ParamArray Values As Object()) As Integer
        ' Commands use the application's shared connection, which is opened if needed, and its
        ' current transaction when there is one.
        Dim oCnn As IDbConnection = DirectCast(App.Database.OLEDBConnection, IDbConnection)
        If oCnn.State <> ConnectionState.Open Then oCnn.Open()
        Dim sType As String = oCnn.GetType.FullName.ToLower
        ' The provider is told apart by the connection's type name.
        Dim bPositional As Boolean = sType.Contains("oledb") OrElse sType.Contains("odbc")
        Using oCmd As IDbCommand = oCnn.CreateCommand()
            If App.Database.OLEDBTransaction IsNot Nothing Then oCmd.Transaction = DirectCast(App.Database.OLEDBTransaction, IDbTransaction)
            Dim sNames(Values.Length - 1) As Object
            Dim oOrder As New List(Of Integer)
            For i As Integer = 0 To Values.Length - 1
                ' Named providers get @p0, @p1 and so on, and Oracle gets :p0, :p1. Positional
                ' ones get "?" for every place.
                sNames(i) = If(bPositional, "?", If(sType.Contains("oracle"), ":p" & i, "@p" & i))
                If Not bPositional Then oOrder.Add(i)
            Next
            ' OleDb and ODBC bind by position: one parameter per place, in the order the places stand.
            If bPositional Then
                ' Each place is bound once for every time it appears. "SET a={1}, b={0}" gives the
                ' order 1, 0, and a place used twice adds two parameters with the same value.
                For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(SQL, "\{(\d+)\}")
                    oOrder.Add(CInt(m.Groups(1).Value))
                Next
            End If
            For n As Integer = 0 To oOrder.Count - 1
                Dim oPar As IDbDataParameter = oCmd.CreateParameter()
                oPar.ParameterName = "p" & If(bPositional, n, oOrder(n))
                ' Nothing values are bound as DBNull.
                oPar.Value = If(Values(oOrder(n)), DBNull.Value)
                oCmd.Parameters.Add(oPar)
            Next
            ' String.Format puts the parameter names in the places, which is why callers double
            ' any literal braces.
            oCmd.CommandText = String.Format(SQL, sNames)
            ' The result is the number of rows affected, which callers add to Count_Updated.
            Return oCmd.ExecuteNonQuery()
        End Using
    End Function

End Class
