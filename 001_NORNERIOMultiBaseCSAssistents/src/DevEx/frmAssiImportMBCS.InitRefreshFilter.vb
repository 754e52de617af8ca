Namespace DevEx
    ''' <summary>
    ''' Written in the rebuild: the wizard's start-up, source refresh and filter check, which its other parts call
    ''' (InitForm, RefreshImportDBData, CheckFilters) but which were not in the repository.
    ''' </summary>
    Partial Public Class frmAssiImportMBCS

        ''' <summary>Header buttons, layout and enabled states for the application just set.</summary>
        Private Sub InitForm()
            If _App Is Nothing Then Exit Sub
            KopfschaltflaechenBelegen()
            RefreshDesign()
            RefreshEnabled()
        End Sub

        ''' <summary>Reads the chosen source again: whether it holds observations and FFH assessments, its counts and the filter lists.</summary>
        Private Sub RefreshImportDBData()
            If _App Is Nothing Then Exit Sub
            _HasData = CountRows("tblDaten", "") > 0
            _HasFFHData = CountRows("tblFFHBewertung", "") + CountRows("tblFFHLRTBewertung", "") > 0
            RefreshDataBaseProperties()
            FillFilterCombos()
            RefreshDesign()
            RefreshEnabled()
        End Sub

        Private Function CountRows(Table As String, Where As String) As Integer
            Select Case ImportModus
                Case eMBCEImportModus.DataBase
                    If DataBase Is Nothing OrElse DataBase.OLEDBConnection Is Nothing Then Return 0
                    Return _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", Table, Where, _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)
                Case eMBCEImportModus.Dataset
                    If Dataset Is Nothing OrElse Not Dataset.ContainsTable(Table) Then Return 0
                    Return Dataset.GetTable(Table).Rows.Count
                Case eMBCEImportModus.Online
                    Return Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, Table, Where)
            End Select
            Return 0
        End Function

        ''' <summary>True when the filter can be read by the source and leaves observations to import; otherwise says why.</summary>
        Private Function CheckFilters() As Boolean
            If FilterText = "" OrElse ImportModus = eMBCEImportModus.Dataset OrElse ImportModus = eMBCEImportModus.Files Then Return True
            Dim Anzahl As Integer
            Try
                Anzahl = CountRows("tblDaten", FilterText)
            Catch ex As Exception
                MessageBox.Show("Der Filter kann nicht angewendet werden." & vbCrLf & vbCrLf & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try
            If Anzahl = 0 Then MessageBox.Show("Der Filter lässt keine Beobachtungen zum Import übrig.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Anzahl > 0
        End Function

    End Class
End Namespace
