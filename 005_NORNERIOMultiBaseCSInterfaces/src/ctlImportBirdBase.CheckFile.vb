Partial Public Class ctlImportBirdBase

    ''' <summary>
    ''' Checks one unchecked data file row by row (the readers DoImportFile uses) and writes every
    ''' finding to the .log next to it. The .checksum written there is what DoImportFile and the
    ''' file list test with CheckCheckSum: "FEHLERFREI" when every row passed, "FEHLERHAFT" when
    ''' rows have findings that still allow the import, none when a row blocks the import.
    ''' Returns True when every row passed.
    ''' </summary>
    Private Function DoCheckFile(Dateipfad As String) As Boolean
        Dim IsOK As Boolean = True
        Dim Basis As String = IO.Path.GetDirectoryName(Dateipfad) & "\" & IO.Path.GetFileNameWithoutExtension(Dateipfad)
        Dim mySDFType As clsEnums.eTypeBirdBaseSDF = GetSDFType(Dateipfad)
        Dim Index As Integer = 0

        _HasMainErrors = False
        _HasMainErrorsData = False
        _LogFileName = Basis & ".log"
        _Writer = Nothing

        Try
            Select Case mySDFType
                Case clsEnums.eTypeBirdBaseSDF.XML_Online
                    Dim Navi = New Xml.XPath.XPathDocument(Dateipfad).CreateNavigator
                    Dim Items = Navi.Select("//Meldung")
                    While Items.MoveNext()
                        Index += 1
                        IsOK = IsOK And DoCheckXMLItem(Index, Items)
                        Progress.PerformStep()
                    End While
                Case clsEnums.eTypeBirdBaseSDF.ICora_CSV, clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV, clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV,
                     clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX,
                     clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX,
                     clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX, clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX,
                     clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX, clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX,
                     clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX, clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                    If Not DoReadLinesDataTableFile(Dateipfad, mySDFType) Then Return False
                    Converter.ID_Fundtyp = GetIDFundTyp(IO.Path.GetFileName(Dateipfad), mySDFType)
                    For Each Row As DataRow In _LinesDataTable.Rows
                        Index += 1
                        IsOK = IsOK And DoCheckDataRowItem(Index, Row, mySDFType)
                        Progress.PerformStep()
                    Next
                Case Else
                    If Not DoReadLinesFile(Dateipfad, mySDFType) Then Return False
                    Dim ID_Fundtyp = GetIDFundTyp(IO.Path.GetFileName(Dateipfad), mySDFType)
                    Dim BeringerCode = GetCodeBeringer(IO.Path.GetFileName(Dateipfad), mySDFType)
                    Converter.ID_Fundtyp = ID_Fundtyp
                    Converter.GUID_Beobachter = Mapping.Get_GUID_Beobachter(BeringerCode)
                    For Each Line As String In _Lines
                        Index += 1
                        IsOK = IsOK And DoCheckLine(Index, Line, ID_Fundtyp, mySDFType, BeringerCode)
                        Progress.PerformStep()
                    Next
            End Select
        Finally
            If _Writer IsNot Nothing Then _Writer.Close()
            _Writer = Nothing
        End Try

        If IsOK OrElse Not (_HasMainErrors Or _HasMainErrorsData) Then
            Dim fi As New IO.FileInfo(Dateipfad)
            Dim Text = fi.LastWriteTime.ToString("dd.MM.yyyy") & "-" & fi.LastWriteTime.ToString("HH:mm") & "-" & fi.Length & "-" & If(IsOK, "FEHLERFREI", "FEHLERHAFT")
            IO.File.WriteAllText(Basis & ".checksum", clsGlobalFunctions.MD5StringHash(Text, False))
        End If

        Return IsOK
    End Function

    ''' <summary>
    ''' Stores the rows of one bulk table. DoImportFiles runs on SQL Server and PostgreSQL, and the
    ''' SQL Server bulk copy takes no PostgreSQL connection, so PostgreSQL gets its own bulk insert.
    ''' </summary>
    Private Function BulkInsert(TableName As String, Rows As DataTable) As Boolean
        If _App.Database.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL Then
            Return _App.NetObjects.Access.PostgreSQLBulkInsert(_App.Database.OLEDBConnection, TableName, Rows, True)
        End If
        Return _App.NetObjects.Access.SQLBulkInsert(_App.Database.OLEDBConnection, TableName, Rows, 0, _App.Database.OLEDBTransaction, 0, True)
    End Function

End Class
