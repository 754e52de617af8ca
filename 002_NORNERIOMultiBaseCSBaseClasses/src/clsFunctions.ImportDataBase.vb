Partial Public Class clsFunctions

    ''' <summary>
    ''' Öffnet eine Importdatei: .xml als XML-Datenbank (mit Prüfsumme), alles andere als MultiBaseCS-Datenbankdatei.
    ''' </summary>
    Public Function SetImportDataBase(ByVal App As clsApplication, ByVal FileName As String, ByVal AsDataset As Boolean, ByRef DB As clsApplication_Database, ByRef Dataset As clsDataBaseDataset, ByVal ShowMessages As Boolean, Optional ByRef Info As String = "") As Boolean
        If IO.Path.GetExtension(FileName).Trim.ToLower = ".xml" Then
            DB = Nothing
            If SetImportDataBaseXML(App, FileName, Dataset) Then Return True
            Info = "Die Prüfsumme der Datei stimmt nicht mit dem Wert der Prüfsummendatei überein oder die Prüfsummendatei ist nicht vorhanden."
            If ShowMessages Then App.ShowMsgBox_Error(App.Version.AppTitle, Info)
            Return False
        End If
        Return SetImportDataBaseFile(App, FileName, AsDataset, DB, Dataset, ShowMessages, Info)
    End Function

    ''' <summary>
    ''' Lädt eine XML-Datenbank in ein neues Dataset; False, wenn die Datei fehlt oder die Prüfsumme nicht stimmt.
    ''' </summary>
    Public Function SetImportDataBaseXML(ByVal App As clsApplication, ByVal FileName As String, ByRef Dataset As clsDataBaseDataset) As Boolean
        Dataset = New clsDataBaseDataset(App)
        If Dataset.LoadXML(FileName) Then Return True
        Dataset = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Verbindet eine MultiBaseCS-Datenbankdatei. AsDataset: Daten in Dataset laden und Verbindung schließen (DB bleibt Nothing);
    ''' sonst bleibt die Verbindung in DB offen und Dataset ist Nothing.
    ''' </summary>
    Public Function SetImportDataBaseFile(ByVal App As clsApplication, ByVal FileName As String, ByVal AsDataset As Boolean, ByRef DB As clsApplication_Database, ByRef Dataset As clsDataBaseDataset, ByVal ShowMessages As Boolean, Optional ByRef Info As String = "") As Boolean
        Dim oDB As New clsApplication_Database
        Info = ""
        DB = Nothing
        Dataset = Nothing
        Try
            If Not IO.File.Exists(FileName) Then
                Info = "Die Datei " & FileName & " ist nicht vorhanden."
            Else
                oDB.ConnectDataBase(FileName, True, False, Info)
                If Info = "" AndAlso oDB.IsConnectionNothing Then Info = "Es konnte keine Verbindung zur angegebenen MultiBaseCS-Datenbank hergestellt werden."
                If Info = "" AndAlso Not IsMultiBaseCSDataBase(oDB.OLEDBConnection, FileName, Nothing) Then Info = "Die angegebene Datenbank ist keine MultiBaseCS-Datenbank."
            End If
            If Info = "" AndAlso AsDataset Then
                Dataset = New clsDataBaseDataset(App)
                If Not Dataset.LoadConnection(oDB.OLEDBConnection, FileName) Then
                    Dataset = Nothing
                    Info = "Die Daten der MultiBaseCS-Datenbank konnten nicht geladen werden."
                End If
            End If
        Catch ex As Exception
            Dataset = Nothing
            Info = ex.Message
        End Try
        If Info <> "" OrElse AsDataset Then oDB.DisposeConnection()
        If Info <> "" Then
            If ShowMessages Then App.ShowMsgBox_Error(App.Version.AppTitle, Info)
            Return False
        End If
        If Not AsDataset Then DB = oDB
        Return True
    End Function

    ''' <summary>
    ''' Lädt die angegebenen Tabellen aus dem Online-Speicher in ein neues Dataset.
    ''' </summary>
    Public Function SetImportDataBaseStorage(ByVal App As clsApplication, ByVal ID_Storage As String, ByVal StoragePassword As String, ByRef Dataset As clsDataBaseDataset, Optional ByVal WorkTables As List(Of NORNERIO.MultiBaseCS.Tables.clsTable) = Nothing) As Boolean
        Dataset = New clsDataBaseDataset(App)
        If Dataset.LoadStorage(ID_Storage, StoragePassword, WorkTables) Then Return True
        Dataset = Nothing
        Return False
    End Function

End Class
