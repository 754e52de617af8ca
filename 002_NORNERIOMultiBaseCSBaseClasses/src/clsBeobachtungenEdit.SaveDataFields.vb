Imports NORNERIO.Standard.Components

Partial Public Class clsBeobachtungenEdit

    ''' <summary>
    ''' SaveData for the fields stored in a column of tblDaten or tblDatenZusatz: the records of GUID_Daten
    ''' are written in batches (find point, valid species and the special functions through their own
    ''' routines, every other field through SaveDataToDataBase). Count_Updated holds the records written.
    ''' </summary>
    Private Function SaveDataFields(ByVal Field As clsEnums.eEditDataField, ByVal NewValue As String, ByVal SpecialFunction As eSpecialFunctions, ByVal NewValueExt As String, ByVal NewValueExt2 As String) As Boolean
        If SpecialFunction = eSpecialFunctions.None AndAlso Field <> clsEnums.eEditDataField.Fundpunkt AndAlso Field <> clsEnums.eEditDataField.ArtValid AndAlso DatenColumn(Field) = "" Then
            Errors.Add("Das Feld '" & EditDataFieldCaption(Field) & "' kann hier nicht gespeichert werden.")
            Return False
        End If
        Dim DateChanged As String = FormatDate(Now, Application.Database.OLEDBConnection, True)
        RaiseEvent Progress_SetProgressData("Beobachtungen werden bearbeitet ...", GUID_Daten.Count)
        For i As Integer = 0 To GUID_Daten.Count - 1 Step 500
            If SaveDataCancelRequested Then Return False
            DoEvents()
            Dim Batch As List(Of String) = GUID_Daten.Skip(i).Take(500).ToList
            Dim GUIDs As String = String.Join(",", Batch.Select(Function(g) FormatGUID(g, Application.Database.OLEDBConnection)))
            Dim Ok As Boolean
            Try
                If SpecialFunction = eSpecialFunctions.CalculateHoehe Then
                    Ok = CalcHoehe(GUIDs, DateChanged)
                ElseIf SpecialFunction = eSpecialFunctions.CalculateOrtsbezeichnung Then
                    Ok = CalcOrtsbezeichnung(GUIDs, DateChanged)
                ElseIf Field = clsEnums.eEditDataField.Fundpunkt Then
                    Ok = SaveFundpunkt(GUIDs, DateChanged)
                ElseIf Field = clsEnums.eEditDataField.ArtValid Then
                    Ok = CalcArtValid(GUIDs, DateChanged)
                Else
                    Ok = SaveDataToDataBase(Field, NewValue, GUIDs, DateChanged, "", NewValueExt, NewValueExt2)
                    If Ok AndAlso Application.Optionen.Options.IsLogForDaten Then StoreLogForDaten(Batch, Field, NewValue)
                End If
            Catch ex As Exception
                Errors.Add(ex.Message)
                Ok = False
            End Try
            If Ok Then Count_Updated += Last_Update_Count Else Count_Error += Batch.Count
            For Each g As String In Batch
                RaiseEvent Progress_PerformProgressStep()
            Next
        Next
        Return Count_Error = 0
    End Function

    ''' <summary>
    ''' Writes NewValue into the column of Field (a date with its month and year; Monat / Jahr as these, the date cleared) for the records
    ''' GUIDs (formatted GUIDs, comma separated), limited to the categories ID_Kategories when given.
    ''' Last_Update_Count holds the rows written; False when the field has no column of its own.
    ''' </summary>
    Private Function SaveDataToDataBase(ByVal Field As clsEnums.eEditDataField, ByVal NewValue As String, ByVal GUIDs As String, ByVal DateChanged As String, ByVal ID_Kategories As String, ByVal NewValueExt As String, ByVal NewValueExt2 As String) As Boolean
        Last_Update_Count = 0
        Dim Table As String = ""
        Dim Column As String = DatenColumn(Field, Table)
        If Column = "" Then Return False
        Dim Value As Object = Nothing
        Dim Beob As New clsBeobachtung(Application)
        If NewValue.Trim <> "" Then
            Select Case Field
                Case clsEnums.eEditDataField.Datum
                    ' As on the entry page, clsBeobachtung.Datum sets the month and year with the date.
                    Beob.Datum = Date.ParseExact(NewValue.Trim, {"dd.MM.yyyy", "d.M.yyyy", "yyyy-MM-dd"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None)
                    Value = Beob.Datum
                Case clsEnums.eEditDataField.MonatJahr
                    ' As on the entry page, the month and year without the date (stored below).
                    If Not Beob.SetMonatJahrFromText(NewValue) Then Throw New FormatException("'" & NewValue & "' ist kein Monat / Jahr.")
                Case clsEnums.eEditDataField.Hoehe, clsEnums.eEditDataField.Art
                    Value = CLng(NewValue)
                Case Else
                    ' As its column's type (a text is not taken for a number, date or uuid); a list's empty GUID clears it.
                    Dim ColumnType As Type = Application.Database.GetDataset("SELECT " & Column & " FROM " & Table & " WHERE 1=0").Tables(0).Columns(0).DataType
                    Value = If(ColumnType IsNot GetType(Guid), Convert.ChangeType(NewValue.Trim, ColumnType), If(clsGlobalFunctions.GUID_Empty(NewValue), Nothing, CObj(New Guid(NewValue.Trim))))
            End Select
        End If
        Dim SQL As String = "UPDATE " & Table & " SET " & Column & "={0}" & If(Table = "tblDaten", ", Date_Changed=" & DateChanged, "") & " WHERE GUID_Daten IN (" & GUIDs & ")"
        If ID_Kategories.Trim <> "" Then SQL &= " AND ID_Kategorie IN (" & ID_Kategories & ")"
        ' tblDatenZusatz holds one row per record (by GUID_Daten): the missing rows are added first, as the entry
        ' page's clsBeobachtungZusatz.Store adds its row, and the records' change date is set in tblDaten.
        If Table <> "tblDaten" Then ExecuteParam(Application, ("INSERT INTO tblDatenZusatz (GUID_Daten) SELECT GUID_Daten FROM tblDaten WHERE GUID_Daten IN (" & GUIDs & ") AND GUID_Daten NOT IN (SELECT GUID_Daten FROM tblDatenZusatz)").Replace("{", "{{").Replace("}", "}}"))
        Last_Update_Count = ExecuteParam(Application, SQL.Replace("{", "{{").Replace("}", "}}").Replace("{{0}}", "{0}"), Value)
        If Table <> "tblDaten" Then ExecuteParam(Application, ("UPDATE tblDaten SET Date_Changed=" & DateChanged & " WHERE GUID_Daten IN (" & GUIDs & ")").Replace("{", "{{").Replace("}", "}}"))
        ' The date's (or Monat / Jahr's) month and year are stored with it; a cleared date leaves them, as the entry page does.
        If Beob.Jahr.HasValue Then ExecuteParam(Application, "UPDATE tblDaten SET Monat={0}, Jahr={1} WHERE GUID_Daten IN (" & GUIDs.Replace("{", "{{").Replace("}", "}}") & ")", Beob.Monat, Beob.Jahr)
        Return True
    End Function

    ''' <summary>
    ''' The column a field is stored in and its table (tblDaten or tblDatenZusatz), as its change log names them
    ''' (StoreOfField); "" for fields whose name there is no column of that table.
    ''' </summary>
    Private Function DatenColumn(ByVal Field As clsEnums.eEditDataField, Optional ByRef Table As String = "") As String
        Dim LogTable As clsDatenLog.eLogTable, Column As String = ""
        StoreOfField(Field, LogTable, Column, "")
        Table = LogTable.ToString
        Return If(Column <> "" AndAlso Application.Database.ExistField(Table, Column), Column, "")
    End Function

End Class
