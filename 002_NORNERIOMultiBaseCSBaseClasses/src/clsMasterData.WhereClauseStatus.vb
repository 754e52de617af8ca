' Runs the status and visibility actions on the master-data table that this instance stands for,
' and builds a probe query that checks a user's WHERE clause. Every action reads the same shared
' state: the connection, transaction and timeout on _App.Database, plus _Type, DataTableName,
' KeyFieldName and KeyFieldDataType. Key values arrive as one ready-made list for an IN clause.
' Quotes are stripped from that list when the key column is Int32. The status functions catch
' every exception and report failure through their return value. SetVisibleStatus then refreshes
' the combo box datasets that show the changed type.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets

Partial Public Class clsMasterData

#Region "Private Properties"

#End Region


#Region "Public Properties"

    ''' <summary>
    ''' Wraps the text from GetSQLPart in a query that returns at most one row, using each DBMS's
    ''' own limit syntax, so the clause is run cheaply against the database. The string CheckSQL
    ''' returns is passed back unchanged.
    ''' </summary>
    Public Function CheckWhereClause(sWhereClause As String) As String
        Dim SQL As New Text.StringBuilder
        Select Case _App.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.eOracle
                SQL.Append("SELECT * ")
                SQL.Append(Me.GetSQLPart(sWhereClause))
                ' The text " AND ROWNUM < 2" is appended after the generated part, so it only
                ' forms valid SQL when GetSQLPart ends in a WHERE condition.
                SQL.Append(" AND ROWNUM < 2")

            Case Standard.BaseClasses.Enums.eDBMS.eMySQL
                SQL.Append("SELECT * ")
                SQL.Append(Me.GetSQLPart(sWhereClause))
                SQL.Append(" LIMIT 1")

            Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                SQL.Append("SELECT TOP (1) * ")
                SQL.Append(Me.GetSQLPart(sWhereClause))

            Case Else
                SQL.Append("SELECT TOP 1 * ")
                SQL.Append(Me.GetSQLPart(sWhereClause))

        End Select
        Return _App.NetObjects.Access.CheckSQL(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.OLEDBTransaction, _App.Database.CommandTimeOut, -1)
    End Function

    ''' <summary>
    ''' Moves every column of _AllFields that is neither a standard nor an additional field into
    ''' _AdditionalFields.
    ''' </summary>
    Public Sub AllFieldsVisible()
        Dim bNeedRefresh As Boolean = False
        For Each ColumnName As String In _AllFields.Collection

            ' Both checks use And rather than AndAlso, so each column is tested against both lists
            ' before the decision.
            If Not IsFieldInStdFields(ColumnName) And Not IsFieldInAdditionalFields(ColumnName) Then
                _AdditionalFields.AddItemToCollection(ColumnName)
                bNeedRefresh = True
            End If
        Next

        ' The cached dataset is discarded only when at least one field was added, so a call that
        ' changes nothing keeps the current dataset.
        If bNeedRefresh Then
            _Dataset = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Unconditionally drops the cached dataset, unlike AllFieldsVisible, which drops it only after
    ''' a change.
    ''' </summary>
    Public Sub ResetDataset()
        _Dataset = Nothing
    End Sub

    ''' <summary>
    ''' Turns the asterisk wildcard into the SQL LIKE wildcard. For example, "Name LIKE 'Ab*'"
    ''' becomes "Name LIKE 'Ab%'". Every asterisk in the string is replaced, wherever it stands.
    ''' </summary>
    Public Function UpdateWhereClauseSyntax(WhereClause As String) As String
        Return WhereClause.Replace("*", "%")
    End Function

    ''' <summary>
    ''' Shows or hides the given records. The special species group type is handed to
    ''' clsSpezielleArtengruppe, and every other type writes Flag_Visible. True means the change was
    ''' made and the matching combo datasets were refreshed.
    ''' </summary>
    Public Function SetVisibleStatus(KeyValuesInSQL As String, NewVisibleStatus As Boolean) As Boolean
        Try
            Dim SQL As String

            ' Without an open connection nothing is attempted.
            If _App.Database.OLEDBConnection Is Nothing Then Return False

            Select Case _Type
                Case clsEnums.eMasterData.SpezielleArtengruppe_Arten
                    ' _TypeTag must be present and numeric, because CInt turns it into the group
                    ' ID on the next lines.
                    If _TypeTag Is Nothing Then Return False
                    If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(_TypeTag) Then Return False
                    Dim SpezArtGruppe As New clsSpezielleArtengruppe(_App, CInt(_TypeTag))
                    ' Both branches return at once, so the combo refresh further down is never
                    ' reached for this type.
                    If NewVisibleStatus Then
                        'Arten hinzufuegen
                        Return SpezArtGruppe.AddArten(KeyValuesInSQL)
                    Else
                        'Arten entfernen 
                        Return SpezArtGruppe.RemoveArten(KeyValuesInSQL)
                    End If
                Case Else
                    ' Tables without a visibility flag are refused instead of producing an UPDATE
                    ' on a missing column.
                    If Not HasVisibleFlag Then Return False
                    SQL = "UPDATE " & DataTableName & " SET Flag_Visible=" & Standard.Components.clsGlobalFunctions.FormatBoolean(NewVisibleStatus, _App.Database.OLEDBConnection)
                    If Not KeyFieldDataType Is Nothing Then
                        ' For Int32 keys the quoted list becomes a plain number list. For example,
                        ' "'3','7'" first becomes "3,7" and then loses any remaining quotes.
                        If KeyFieldDataType.ToString = System.Type.GetType("System.Int32").ToString Then
                            KeyValuesInSQL = KeyValuesInSQL.Replace("','", ",")
                            KeyValuesInSQL = KeyValuesInSQL.Replace("'", "")
                        End If
                    End If
                    ' KeyValuesInSQL is placed into the IN clause exactly as given, so the caller
                    ' must pass a list already formatted for this key type.
                    SQL &= " WHERE " & KeyFieldName & " IN (" & KeyValuesInSQL & ")"

                    ' A result of 0 from Execute counts as failure, so the method returns False
                    ' and skips the refresh below.
                    If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                        Return False
                    End If

            End Select

            ' After a successful update, the combo dataset that lists this master-data type is
            ' rebuilt so pick lists show the new visibility. Types not listed here refresh
            ' nothing.
            Select Case _Type
                Case eMasterData.Alter : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Alter)
                Case eMasterData.Amphibien_Reptilien : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Amphibien_Reptilien)
                Case eMasterData.Fische : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Fische)
                Case eMasterData.Saeugetiere : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Saeugetiere)
                Case eMasterData.Voegel : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Voegel)
                Case eMasterData.Wirbellose : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Wirbellose)
                Case eMasterData.Pflanzen : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Pflanzen)
                Case eMasterData.Pilze : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Pilze)
                Case eMasterData.Beobachter : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Beobachter)
                Case eMasterData.Biotoptyp : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Biotop)
                Case eMasterData.Einheit : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Einheit)
                Case eMasterData.Nachweistyp : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Nachweistyp)
                Case eMasterData.Ortstyp : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Ortstypen)
                Case eMasterData.Quartiertyp : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Quartiertyp)
                Case eMasterData.Region : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Region)
                Case eMasterData.Reproduktionsstadium : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Reproduktion)
                Case eMasterData.BatBase_Ringfarben : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.BatBase_Ringfarbe)
                Case eMasterData.Toleranz : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Toleranz)
                Case eMasterData.Verhalten : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Verhalten)
                Case eMasterData.Verletzung_Aktueller_Zustand : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.AktuellerZustand)
                Case eMasterData.Verletzung_Art : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Verletzung)
                Case eMasterData.Verletzung_Koerperseite : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Koerperseite)
                Case eMasterData.Habitat : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Habitat)
                Case eMasterData.BatBase_Biotope : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.BatBase_Biotope)
                Case eMasterData.GenauigkeitAnzahl : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.GenauigkeitAnzahl)
                Case eMasterData.GenauigkeitDatum : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.GenauigkeitDatum)
                Case eMasterData.FundTyp : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.FundTyp)
                Case eMasterData.Nachweissicherheit : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Nachweissicherheit)
                Case eMasterData.BirdBase_BStatus_1 : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.BirdBase_BStatus_1)
                Case eMasterData.BirdBase_BStatus_2 : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.BirdBase_BStatus_2)
                Case eMasterData.BirdBase_BStatus_3 : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.BirdBase_BStatus_3)
                Case eMasterData.BirdBase_BStatus_4 : _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.BirdBase_BStatus_4)
                ' The all-species type touches every species group, so each of the seven species
                ' datasets is refreshed.
                Case eMasterData.AlleArten
                    _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Amphibien_Reptilien)
                    _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Fische)
                    _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Saeugetiere)
                    _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Voegel)
                    _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Wirbellose)
                    _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Pflanzen)
                    _App.NetObjects.ComboBoxDatasets.Refresh(eComboDatasetTyp.Pilze)
                ' These two types are not refreshed by enum value; each has its own refresh
                ' method.
                Case eMasterData.Vordefiniertes_Zusatzfeld_Wert : _App.NetObjects.ComboBoxDatasets.RefreshUserRefListValues()
                Case eMasterData.Ortsdetail_Referenzen : _App.NetObjects.ComboBoxDatasets.RefreshGeometrieReferenzenValues()
            End Select
            Return True

        Catch ex As Exception
            ' Any exception, from the database or from the delegated group object, is reported
            ' only as False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets Flag_Service on the given records that have not been uploaded yet. It returns the keys
    ''' that carry the new flag value afterwards, or an empty list when the update cannot run or
    ''' changes nothing.
    ''' </summary>
    Public Function SetFlagService(KeyValuesInSQL As String, NewFlagService As Boolean) As List(Of String)
        Dim SQL As String
        Dim ListOfUpdateItems As New List(Of String)
        Dim reader As DataSet
        Try

            If _App.Database.OLEDBConnection Is Nothing Then Return ListOfUpdateItems
            ' A table without a Flag_Service column returns the empty list before any update.
            If Not _App.NetObjects.Access.ExistField(_App.Database.OLEDBConnection, DataTableName, "Flag_Service", Nothing) Then Return ListOfUpdateItems
            SQL = "UPDATE " & DataTableName & " SET Flag_Service=" & Standard.Components.clsGlobalFunctions.FormatBoolean(NewFlagService, _App.Database.OLEDBConnection)
            If KeyFieldDataType IsNot Nothing Then
                ' GetType(Integer) is System.Int32, so this is the same number-key test as in
                ' SetVisibleStatus.
                If KeyFieldDataType.ToString = GetType(Integer).ToString Then
                    KeyValuesInSQL = KeyValuesInSQL.Replace("','", ",")
                    KeyValuesInSQL = KeyValuesInSQL.Replace("'", "")
                End If
            End If
            ' Rows that already have a Date_Service_Upload keep their flag.
            SQL &= " WHERE " & KeyFieldName & " IN (" & KeyValuesInSQL & ") AND Date_Service_Upload IS NULL"
            ' The table name is compared without regard to case. For the user table, the Admin
            ' login is never changed, in any letter case.
            If DataTableName.Trim.ToLower = "tblUser".Trim.ToLower Then SQL &= " AND NOT UPPER(Login)=UPPER('Admin')"
            ' An update result of 0 returns the empty list, and the read-back below is skipped.
            If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then Return ListOfUpdateItems

            'Nachfragen ob wirklich kein Error aufgetreten ist
            SQL = "SELECT " & KeyFieldName & " FROM " & DataTableName & " WHERE " & KeyFieldName & " IN (" & KeyValuesInSQL & ") AND Flag_Service=" & Standard.Components.clsGlobalFunctions.FormatBoolean(NewFlagService, _App.Database.OLEDBConnection)
            ' The read-back has no upload-date or Admin filter. Keys that already held the new
            ' value, including ones the update skipped, therefore appear in the list too.
            reader = _App.Database.GetDataset(SQL)
            For Each oRow As DataRow In reader.Tables(0).Rows
                ' GUID keys pass through FormatGUID_Std so callers get one standard spelling. A
                ' null key becomes "" before formatting.
                If KeyFieldDataTypeIsGUID Then
                    ListOfUpdateItems.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(oRow(KeyFieldName), "").ToString))
                Else
                    ListOfUpdateItems.Add(Standard.Components.clsGlobalFunctions.NZ(oRow(KeyFieldName), "").ToString)
                End If
            Next
            Return ListOfUpdateItems
        Catch ex As Exception
            ' The list may already hold some keys when an exception occurs during the read-back,
            ' so a partial list can be returned.
            Return ListOfUpdateItems
        End Try
    End Function

    ''' <summary>
    ''' Clears Date_Service_Upload on service-flagged records of the four cloud-shared types. Other
    ''' types build no statement and return True without touching the database.
    ''' </summary>
    Public Function ResetCloudUpload(KeyValuesInSQL As String) As Boolean
        Dim SQL As String = ""
        Try
            If _App.Database.OLEDBConnection Is Nothing Then Return False

            Select Case _Type
                Case clsEnums.eMasterData.Beobachter, clsEnums.eMasterData.Herkunft, clsEnums.eMasterData.Sammlung, clsEnums.eMasterData.Atlas
                    SQL = "UPDATE " & DataTableName & " SET Date_Service_Upload=NULL"
                    If KeyFieldDataType IsNot Nothing Then
                        If KeyFieldDataType.ToString = GetType(Integer).ToString Then
                            KeyValuesInSQL = KeyValuesInSQL.Replace("','", ",")
                            KeyValuesInSQL = KeyValuesInSQL.Replace("'", "")
                        End If
                    End If
                    ' Only rows whose Flag_Service equals 1 are reset.
                    SQL &= " WHERE Flag_Service=1 AND " & KeyFieldName & " IN (" & KeyValuesInSQL & ")"
            End Select

            ' This second Select appends to the statement from the first. For these two types,
            ' rows listed in tblLockStatus with a lock type above 0 are left alone.
            Select Case _Type
                Case clsEnums.eMasterData.Herkunft
                    SQL &= " AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)"
                Case clsEnums.eMasterData.Beobachter
                    SQL &= " AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"
            End Select

            ' An empty statement means the type was not one of the four. The method then reports
            ' success without executing anything.
            If SQL.Trim <> "" Then
                If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets Flag_DownloadQuery to true on service-flagged records of the four cloud-shared types.
    ''' Type handling, lock exclusion and return values are the same as in ResetCloudUpload.
    ''' </summary>
    Public Function ResetCloudDownload(KeyValuesInSQL As String) As Boolean
        Dim SQL As String = ""
        Try
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            Select Case _Type
                Case clsEnums.eMasterData.Beobachter, clsEnums.eMasterData.Herkunft, clsEnums.eMasterData.Sammlung, clsEnums.eMasterData.Atlas
                    SQL = "UPDATE " & DataTableName & " SET Flag_DownloadQuery=" & Standard.Components.clsGlobalFunctions.FormatBoolean(True, _App.Database.OLEDBConnection)
                    If KeyFieldDataType IsNot Nothing Then
                        If KeyFieldDataType.ToString = GetType(Integer).ToString Then
                            KeyValuesInSQL = KeyValuesInSQL.Replace("','", ",")
                            KeyValuesInSQL = KeyValuesInSQL.Replace("'", "")
                        End If
                    End If
                    SQL &= " WHERE Flag_Service=1 AND " & KeyFieldName & " IN (" & KeyValuesInSQL & ")"
            End Select

            Select Case _Type
                Case clsEnums.eMasterData.Herkunft
                    SQL &= " AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)"
                Case clsEnums.eMasterData.Beobachter
                    SQL &= " AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"
            End Select

            If SQL.Trim <> "" Then
                If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marks records as official or no longer official by writing ID_Owner. Suppose the current
    ''' owner ID is 5. Setting the status turns rows with owner 0 or NULL into 5. Clearing it turns
    ''' only rows owned by 5 back to 0, and rows owned by 7 are never touched.
    ''' </summary>
    Public Function SetOffiziellStatus(KeyValuesINSQL As String, NewOffiziellStatus As Boolean) As Boolean
        Dim SQL As String = ""
        Try
            If _App.Database.OLEDBConnection Is Nothing Then Return False

            ' An owner ID of 0 is the value for no owner, so a user without an owner ID cannot
            ' make this change. The user must also hold the right to edit the official status.
            If _App.UserRights.ID_Owner = 0 Then Return False
            If Not _App.User.HasRights(clsEnums.eUserRights.eEditOffiziellStatus, "", "", "") Then Return False

            Select Case _Type
                Case clsEnums.eMasterData.Beobachter, clsEnums.eMasterData.Herkunft, clsEnums.eMasterData.Sammlung, clsEnums.eMasterData.Atlas
                    SQL = "UPDATE " & DataTableName & " SET "
                    If NewOffiziellStatus Then
                        'Datensatz muss als offiziell gekennzeichnet werden (=ID_Owner auf MyID_Owner setzen)
                        SQL &= "ID_Owner=" & _App.UserRights.ID_Owner & ","
                    Else
                        'Datensatz muss als ehemals offiziell gekennzeichnet werden (=ID_Owner auf 0 stetzen)
                        SQL &= "ID_Owner=0,"
                    End If
                    ' Date_Changed is stamped with the current time, formatted for the connected
                    ' database, on every row the statement updates.
                    SQL &= "Date_Changed=" & Standard.Components.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, True)

                    If KeyFieldDataType IsNot Nothing Then
                        If KeyFieldDataType.ToString = GetType(Integer).ToString Then
                            KeyValuesINSQL = KeyValuesINSQL.Replace("','", ",")
                            KeyValuesINSQL = KeyValuesINSQL.Replace("'", "")
                        End If
                    End If

                    If NewOffiziellStatus Then
                        SQL &= " WHERE (ID_Owner=0 OR ID_Owner IS NULL) AND " & KeyFieldName & " IN (" & KeyValuesINSQL & ")"
                    Else
                        SQL &= " WHERE ID_Owner=" & _App.UserRights.ID_Owner & " AND " & KeyFieldName & " IN (" & KeyValuesINSQL & ")"
                    End If
            End Select

            Select Case _Type
                Case clsEnums.eMasterData.Herkunft
                    SQL &= " AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)"
                Case clsEnums.eMasterData.Beobachter
                    SQL &= " AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"
            End Select

            ' As in the reset functions, other types leave the statement empty and get True
            ' without an update. An update that changes no rows returns False.
            If SQL.Trim <> "" Then
                If _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
