' Describes one filter field and works out, from its FilterType, the lookup list that a filter
' control can bind to. The list comes either from a SQL query on the application's OLE DB
' connection or from a standard dataset in ComboBoxDatasets. DataTable, DisplayMember, ValueMember
' and VisibleColumns branch the same way, so the column names they report match the columns the
' table carries. GetDisplayValue and GetKeyValue convert between stored keys and shown text by
' filtering that table. Application must be set before any of these are read; without it the
' lookup getters return Nothing, empty strings or an empty list.
Imports NORNERIO.Standard.BaseClasses

Public Class clsFilterField

    ''' <summary>
    ''' Picks the branch that every lookup getter takes; left unset, it holds the enum's zero value.
    ''' </summary>
    Public Property FilterType As clsFilterFields.eFilterType = Nothing
    ''' <summary>
    ''' Supplies the connection, transaction, command timeout and NetObjects helpers; the lookup
    ''' getters check it for Nothing before anything else.
    ''' </summary>
    Public Property Application As clsApplication = Nothing
    Public Property Caption As String = ""
    Public Property FieldName As String = ""
    Public Property RefFieldName As String = ""
    ''' <summary>
    ''' Its meaning depends on FilterType: it is matched against ID_Zusatzinfo for Orte_Details,
    ''' ID_UF for Beobachtungen_Details and Aufnahme_Details, ID_Parameter for
    ''' Beobachtungen_Monitoring_Daten and ID_Referenz for Arten_Steckbrief; for
    ''' Beobachtungen_Details a value of 0 or less switches to the free-text query on tblDetails.
    ''' </summary>
    Public Property ID_Field As Integer = 0
    ''' <summary>
    ''' ID_Kategorie and ID_Modul reach StdDataTable only in the Orte_Ortstypen and Case Else
    ''' branches; the detail branches pass fixed defaults instead.
    ''' </summary>
    Public Property ID_Kategorie As Integer = 0
    Public Property ID_Modul As Integer = 0
    ''' <summary>
    ''' A value of 0, the default, means no standard dataset; each branch tests DatasetType &gt; 0
    ''' before calling ComboBoxDatasets.
    ''' </summary>
    Public Property DatasetType As clsComboBoxDatasets.eComboDatasetTyp = Nothing
    ''' <summary>
    ''' Written into the IN list of the Arten_Steckbrief query next to the fixed values 0 and 20016.
    ''' </summary>
    Public Property Bundesland As Enums.eBundeslaender = Nothing
    ''' <summary>
    ''' Passed to StdDataTable only in the Case Else branch of DataTable.
    ''' </summary>
    Public Property DatasetRowFilter As String = ""
    ''' <summary>
    ''' Used only for Orte_Ortstypen and the Case Else branch; the detail branches always request
    ''' the table without an empty entry.
    ''' </summary>
    Public Property AddEmptyText As Boolean = False
    Public Property EmptyText As String = ""

    ''' <summary>
    ''' True for the eleven species dataset types listed, the same types for which VisibleColumns
    ''' shows three name columns in its Case Else branch.
    ''' </summary>
    Public ReadOnly Property IsSearchArt
        Get
            Select Case DatasetType
                Case clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse,
                    clsComboBoxDatasets.eComboDatasetTyp.FFHArten,
                    clsComboBoxDatasets.eComboDatasetTyp.Beutegreifer,
                    clsComboBoxDatasets.eComboDatasetTyp.Amphibien_Reptilien,
                    clsComboBoxDatasets.eComboDatasetTyp.Fische,
                    clsComboBoxDatasets.eComboDatasetTyp.Saeugetiere,
                    clsComboBoxDatasets.eComboDatasetTyp.Voegel,
                    clsComboBoxDatasets.eComboDatasetTyp.Wirbellose,
                    clsComboBoxDatasets.eComboDatasetTyp.Pflanzen,
                    clsComboBoxDatasets.eComboDatasetTyp.Pilze,
                    clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property DataTable As DataTable
        Get

            ' Every query below needs the connection held by Application, so without it no table
            ' can be built.
            If Application Is Nothing Then Return Nothing

            Select Case FilterType
                Case clsFilterFields.eFilterType.Orte_Details
                    ' The aliases ID and Wert are the names that DisplayMember and ValueMember
                    ' return for this filter type, so renaming them here means changing those
                    ' getters too; with ID_Field 7 the WHERE clause ends in ID_Zusatzinfo=7.
                    Dim SQL As String = "SELECT ID_Referenz AS 'ID', Wert AS 'Wert' FROM tblGeometrieReferenzen WHERE Flag_Visible=1 AND ID_Zusatzinfo=" & ID_Field
                    ' ReplaceFieldAlias, given the DBMS of the open connection, runs before every
                    ' query in this getter; ReplaceAsStatements runs only here and for the
                    ' tblDetails query.
                    SQL = Application.NetObjects.Access.ReplaceFieldAlias(SQL, Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection))
                    NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Application.Database.OLEDBConnection)
                    ' Runs within the application's current transaction and command timeout; only
                    ' the first table of the returned DataSet is used.
                    Dim DT As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                    Return DT.Tables(0)
                Case clsFilterFields.eFilterType.Beobachtungen_Details
                    ' A positive ID_Field selects a standard dataset or a user reference list; 0
                    ' or less means the values come from the entries stored in tblDetails.
                    If ID_Field > 0 Then
                        'getriggert über Berichte
                        If DatasetType > 0 Then Return Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetType, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                        ' Visible entries of the user reference list whose ID_UF equals ID_Field.
                        Dim SQL As String = "SELECT ID_URef AS 'ID', ItemValue AS 'Wert' FROM tblUserRefList WHERE Flag_Visible=1 AND ID_UF=" & ID_Field
                        SQL = Application.NetObjects.Access.ReplaceFieldAlias(SQL, Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection))
                        Dim DT As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                        Return DT.Tables(0)
                    Else
                        'getriggert über Details
                        Dim SQL As String
                        ' Branches on Application.Database.DBMS. On PostgreSQL and MySQL both
                        ' sides are upper-cased, so the UserItem match ignores case; other systems
                        ' use plain equality.
                        Select Case Application.Database.DBMS
                            Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eMySQL
                                ' ID and Wert are the same column, so the key of such a filter is
                                ' the text itself, and DISTINCT merges repeated entries into one
                                ' row; apostrophes in FieldName are doubled, e.g. a'b becomes
                                ' 'a''b'.
                                SQL = "SELECT DISTINCT Wert AS 'ID',Wert AS 'Wert'" &
                                 " FROM tblDetails" &
                                 " WHERE UPPER(UserItem)=UPPER('" & FieldName.Replace("'", "''") & "')"
                            Case Else
                                SQL = "SELECT DISTINCT Wert AS 'ID', Wert AS 'Wert'" &
                                 " FROM tblDetails" &
                                 " WHERE UserItem='" & FieldName.Replace("'", "''") & "'"
                        End Select
                        SQL = Application.NetObjects.Access.ReplaceFieldAlias(SQL, Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection))
                        NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Application.Database.OLEDBConnection)
                        Dim DT As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                        Return DT.Tables(0)
                    End If
                Case clsFilterFields.eFilterType.Aufnahme_Details
                    ' A standard dataset takes precedence over the user reference list and is
                    ' requested without empty entry, category, module or row filter.
                    If DatasetType > 0 Then Return Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetType, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                    Dim SQL As String = "SELECT ID_URef AS 'ID', ItemValue AS 'Wert' FROM tblUserRefList WHERE Flag_Visible=1 AND ID_UF=" & ID_Field
                    SQL = Application.NetObjects.Access.ReplaceFieldAlias(SQL, Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection))
                    Dim DT As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                    Return DT.Tables(0)
                Case clsFilterFields.eFilterType.Beobachtungen_Monitoring_Daten
                    If DatasetType > 0 Then Return Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetType, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                    ' Reference values of the monitoring parameter whose ID_Parameter equals
                    ' ID_Field.
                    Dim SQL As String = "SELECT ID_Referenz AS 'ID', Referenz AS 'Wert' FROM tblMonitoringReferenz WHERE ID_Parameter=" & ID_Field
                    SQL = Application.NetObjects.Access.ReplaceFieldAlias(SQL, Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection))
                    Dim DT As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                    Return DT.Tables(0)
                Case clsFilterFields.eFilterType.Arten_Steckbrief
                    ' Uses the DataType property, not the backing field; only eAuswahlID yields a
                    ' table, and any other data type falls through to Return Nothing.
                    Select Case DataType
                        ' Rows are limited to Bundesland 0, 20016 or this field's Bundesland; the
                        ' extra Kuerzel column is not reported by DisplayMember, ValueMember or
                        ' VisibleColumns.
                        Case clsEnums.eDataType.eAuswahlID

                            '30.04.19 => ID_Bundesland 20016 => Gewässerform Kategorie kann standortunabhängig bearbeitet werden darf aber nicht nach NRW kopiert werden
                            Dim SQL As String = "SELECT ID_ArtenDetailReferenz AS 'ID', Referenz AS 'Wert', Kuerzel AS 'Kuerzel' FROM tblArtenDetailReferenz WHERE ID_Referenz=" & ID_Field & " AND Bundesland IN (0,20016," & Bundesland & ")"
                            SQL = Application.NetObjects.Access.ReplaceFieldAlias(SQL, Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection))
                            Dim DT As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                            Return DT.Tables(0)
                    End Select

                Case clsFilterFields.eFilterType.Orte_Ortstypen
                    ' Unlike the detail branches, this call passes AddEmptyText, ID_Kategorie,
                    ' ID_Modul and EmptyText through, with the dataset type fixed to Ortstypen
                    ' whatever DatasetType holds.
                    Return Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen, AddEmptyText, ID_Kategorie, ID_Modul, "", EmptyText)
                Case Else
                    ' Fallback for all other filter types: the configured standard dataset with
                    ' every option, or Nothing when DatasetType is 0.
                    If DatasetType > 0 Then Return Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetType, AddEmptyText, ID_Kategorie, ID_Modul, DatasetRowFilter, EmptyText)
            End Select

            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Returns the column that matches the branch DataTable took: Wert for the SQL queries, the
    ''' dataset's own display column when a standard dataset was used, and an empty string when no
    ''' table applies.
    ''' </summary>
    Public ReadOnly Property DisplayMember As String
        Get
            If Application Is Nothing Then Return ""
            Select Case FilterType
                Case clsFilterFields.eFilterType.Orte_Details, clsFilterFields.eFilterType.Beobachtungen_Monitoring_Daten, clsFilterFields.eFilterType.Arten_Steckbrief
                    Return "Wert"
                Case clsFilterFields.eFilterType.Beobachtungen_Details
                    ' Mirrors DataTable: only with a positive ID_Field does DatasetType switch to
                    ' the dataset's column, while the tblDetails query always uses Wert.
                    If ID_Field > 0 Then
                        If DatasetType > 0 Then Return Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetType)
                    End If
                    Return "Wert"
                Case clsFilterFields.eFilterType.Aufnahme_Details
                    If DatasetType > 0 Then Return Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetType)
                    Return "Wert"
                Case clsFilterFields.eFilterType.Orte_Ortstypen
                    Return Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen)
                Case Else
                    If DatasetType > 0 Then Return Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetType)
            End Select
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Branches the same way as DisplayMember but returns the key column; GetDisplayValue and
    ''' GetKeyValue build their DataTable.Select filters from it.
    ''' </summary>
    Public ReadOnly Property ValueMember As String
        Get
            If Application Is Nothing Then Return ""
            Select Case FilterType
                Case clsFilterFields.eFilterType.Orte_Details, clsFilterFields.eFilterType.Beobachtungen_Monitoring_Daten, clsFilterFields.eFilterType.Arten_Steckbrief
                    Return "ID"
                Case clsFilterFields.eFilterType.Beobachtungen_Details
                    If ID_Field > 0 Then
                        If DatasetType > 0 Then Return Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetType)
                    End If
                    Return "ID"
                Case clsFilterFields.eFilterType.Aufnahme_Details
                    If DatasetType > 0 Then Return Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetType)
                    Return "ID"
                Case clsFilterFields.eFilterType.Orte_Ortstypen
                    Return Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen)
                Case Else
                    If DatasetType > 0 Then Return Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetType)
            End Select
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Columns a list control should show; a new list is built on each read and stays empty when
    ''' Application is missing or no branch adds a name.
    ''' </summary>
    Public ReadOnly Property VisibleColumns As List(Of String)
        Get
            Dim L As New List(Of String)
            If Application Is Nothing Then Return L

            Select Case FilterType
                Case clsFilterFields.eFilterType.Orte_Ortstypen
                    L.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ortstypen))
                Case clsFilterFields.eFilterType.Orte_Details, clsFilterFields.eFilterType.Beobachtungen_Monitoring_Daten, clsFilterFields.eFilterType.Arten_Steckbrief
                    L.Add("Wert")
                Case clsFilterFields.eFilterType.Beobachtungen_Details
                    If ID_Field > 0 Then
                        If DatasetType > 0 Then
                            L.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetType))
                        Else
                            L.Add("Wert")
                        End If
                    Else
                        L.Add("Wert")
                    End If
                Case clsFilterFields.eFilterType.Aufnahme_Details
                    If DatasetType > 0 Then
                        L.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetType))
                    Else
                        L.Add("Wert")
                    End If
                Case Else
                    ' Species datasets in the fallback branch show German name, scientific name
                    ' and author rather than one display column; this list is the same as the one
                    ' in IsSearchArt, so the two have to be changed together.
                    Select Case DatasetType
                        Case clsComboBoxDatasets.eComboDatasetTyp.Fledermaeuse,
                             clsComboBoxDatasets.eComboDatasetTyp.FFHArten,
                             clsComboBoxDatasets.eComboDatasetTyp.Beutegreifer,
                             clsComboBoxDatasets.eComboDatasetTyp.Amphibien_Reptilien,
                             clsComboBoxDatasets.eComboDatasetTyp.Fische,
                             clsComboBoxDatasets.eComboDatasetTyp.Saeugetiere,
                             clsComboBoxDatasets.eComboDatasetTyp.Voegel,
                             clsComboBoxDatasets.eComboDatasetTyp.Wirbellose,
                             clsComboBoxDatasets.eComboDatasetTyp.Pflanzen,
                             clsComboBoxDatasets.eComboDatasetTyp.Pilze,
                             clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume

                            L.Add("Art_Deutsch")
                            L.Add("Art_Wissenschaftlich")
                            L.Add("Autor")

                        Case Else
                            If DatasetType > 0 Then L.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetType))
                    End Select
            End Select
            Return L
        End Get
    End Property

    ''' <summary>
    ''' Defaults to eText, for which GetDisplayValue and GetKeyValue both return an empty string.
    ''' </summary>
    Private _DataType As clsEnums.eDataType = clsEnums.eDataType.eText
    Public Property DataType As clsEnums.eDataType
        Get
            ' Orte_Ortstypen always reports eAuswahlID whatever was assigned, while the setter
            ' still stores the value.
            Select Case FilterType
                Case clsFilterFields.eFilterType.Orte_Ortstypen
                    Return clsEnums.eDataType.eAuswahlID
                Case Else
                    Return _DataType
            End Select
        End Get
        Set(ByVal value As clsEnums.eDataType)
            _DataType = value
        End Set
    End Property

    ''' <summary>
    ''' Looks up the display text for a stored key; only the GUID and ID data types are handled, and
    ''' any other type or a missing row yields an empty string. Each reference to DataTable runs its
    ''' getter again, so one call can query the database several times.
    ''' </summary>
    Public Function GetDisplayValue(KeyValue As String) As String
        Select Case _DataType
            Case clsEnums.eDataType.eAuswahlGUID, clsEnums.eDataType.eMultiValuesGUID
                If DataTable Is Nothing Then Return ""
                ' Input that is not a GUID returns before filtering, so it never reaches the
                ' filter expression.
                If Not NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(KeyValue) Then Return ""
                ' The GUID is formatted for the DBMS and then quoted, e.g. with ValueMember ID the
                ' filter reads ID='formatted GUID'; the first matching row supplies the text.
                Dim oRow() As DataRow = DataTable.Select(ValueMember & "='" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(KeyValue, Application.Database.DBMS) & "'")
                If oRow Is Nothing Then Return ""
                If oRow.Length = 0 Then Return ""
                Return oRow(0).Item(DisplayMember)
            Case clsEnums.eDataType.eAuswahlID, clsEnums.eDataType.eMultiValuesID
                If DataTable Is Nothing Then Return ""
                ' The number goes into the filter unquoted, e.g. KeyValue 12 with ValueMember ID
                ' becomes the filter ID=12.
                If Not clsGlobalFunctions.IsNumber(KeyValue) Then Return ""
                Dim oRow() As DataRow = DataTable.Select(ValueMember & "=" & KeyValue.Trim)
                If oRow Is Nothing Then Return ""
                If oRow.Length = 0 Then Return ""
                Return oRow(0).Item(DisplayMember)
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Reverse of GetDisplayValue: finds the first row whose display column equals the trimmed text
    ''' and returns its key; multi-value types are not handled and return an empty string.
    ''' </summary>
    Public Function GetKeyValue(DisplayValue As String) As String
        Select Case _DataType
            Case clsEnums.eDataType.eAuswahlGUID
                If DataTable Is Nothing Then Return ""
                If DisplayValue.Trim = "" Then Return ""
                ' Apostrophes are doubled for the filter expression, e.g. a'b with DisplayMember
                ' Wert becomes Wert='a''b'.
                Dim oRow() As DataRow = DataTable.Select(DisplayMember & "='" & DisplayValue.Trim.Replace("'", "''") & "'")
                If oRow Is Nothing OrElse oRow.Length = 0 Then Return ""
                ' NZ turns a null key into an empty string before the value is passed through
                ' FormatGUID_Std.
                Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(0).Item(ValueMember), "").ToString)
            Case clsEnums.eDataType.eAuswahlID
                If DataTable Is Nothing Then Return ""
                If DisplayValue.Trim = "" Then Return ""
                Dim oRow() As DataRow = DataTable.Select(DisplayMember & "='" & DisplayValue.Trim.Replace("'", "''") & "'")
                If oRow Is Nothing Then Return ""
                If oRow.Length = 0 Then Return ""
                ' The ID key is returned as the text NZ gives, with no further formatting.
                Return NORNERIO.Standard.Components.clsGlobalFunctions.NZ(oRow(0).Item(ValueMember), "")
        End Select
        Return ""
    End Function

End Class
