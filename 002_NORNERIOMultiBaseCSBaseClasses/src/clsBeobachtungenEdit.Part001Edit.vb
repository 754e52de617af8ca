Imports NORNERIO.Standard.Components

Partial Public Class clsBeobachtungenEdit

    ''' <summary>
    ''' SaveData for the fields stored in tblDaten: the records of GUID_Daten are written in batches
    ''' (find point, valid species and the special functions through their own routines, every other
    ''' field through SaveDataToDataBase). Count_Updated holds the records written.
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
    ''' Writes NewValue into the tblDaten column of Field (a date with its month and year) for the records
    ''' GUIDs (formatted GUIDs, comma separated), limited to the categories ID_Kategories when given.
    ''' Last_Update_Count holds the rows written; False when the field has no column of its own.
    ''' </summary>
    Private Function SaveDataToDataBase(ByVal Field As clsEnums.eEditDataField, ByVal NewValue As String, ByVal GUIDs As String, ByVal DateChanged As String, ByVal ID_Kategories As String, ByVal NewValueExt As String, ByVal NewValueExt2 As String) As Boolean
        Last_Update_Count = 0
        Dim Column As String = DatenColumn(Field)
        If Column = "" Then Return False
        Dim Value As Object = Nothing
        Dim Beob As New clsBeobachtung(Application)
        If NewValue.Trim <> "" Then
            Select Case Field
                Case clsEnums.eEditDataField.Datum
                    ' As on the entry page, clsBeobachtung.Datum sets the month and year with the date.
                    Beob.Datum = Date.ParseExact(NewValue.Trim, {"dd.MM.yyyy", "d.M.yyyy", "yyyy-MM-dd"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None)
                    Value = Beob.Datum
                Case clsEnums.eEditDataField.Hoehe, clsEnums.eEditDataField.Art
                    Value = CLng(NewValue)
                Case Else
                    Value = NewValue
            End Select
        End If
        Dim SQL As String = "UPDATE tblDaten SET " & Column & "={0}, Date_Changed=" & DateChanged & " WHERE GUID_Daten IN (" & GUIDs & ")"
        If ID_Kategories.Trim <> "" Then SQL &= " AND ID_Kategorie IN (" & ID_Kategories & ")"
        Last_Update_Count = ExecuteParam(Application, SQL.Replace("{", "{{").Replace("}", "}}").Replace("{{0}}", "{0}"), Value)
        ' The date's month and year are stored with it; a cleared date leaves them, as the entry page does.
        If Beob.Jahr.HasValue Then ExecuteParam(Application, "UPDATE tblDaten SET Monat={0}, Jahr={1} WHERE GUID_Daten IN (" & GUIDs.Replace("{", "{{").Replace("}", "}}") & ")", Beob.Monat, Beob.Jahr)
        Return True
    End Function

    ''' <summary>The tblDaten column a field is stored in; "" for fields without a column of their own.</summary>
    Private Shared Function DatenColumn(ByVal Field As clsEnums.eEditDataField) As String
        Select Case Field
            Case clsEnums.eEditDataField.Datum : Return "Datum"
            Case clsEnums.eEditDataField.Bemerkung : Return "Bemerkung"
            Case clsEnums.eEditDataField.Ortsbezeichnung : Return "Ortsbezeichnung"
            Case clsEnums.eEditDataField.Hoehe : Return "Hoehe"
            Case clsEnums.eEditDataField.Art : Return "ID_Art"
            Case clsEnums.eEditDataField.Quelle : Return "Quelle"
            Case clsEnums.eEditDataField.Merkmal : Return "Merkmal"
            Case Else : Return ""
        End Select
    End Function

End Class
