' Builds SQL statements that select or delete the rows of a child table whose parent rows are
' flagged as updated. The constructor maps one enum value to the child table's name, its own key
' columns, the parent table and the parent-key column used for filtering. SQLWhereClause turns the
' flagged rows of a parent DataSet into a comma-separated value list. DatasetSQL and DeleteSQL
' wrap that list in an IN condition on the parent-key column. Both return "" when the list is
' empty, and both open the application's database connection through SQLWhereClause if it is
' closed.
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

''' <summary>
''' Holds the mapping for one dependent table. The constructor fills the fields once and read-only
''' properties expose them, so a different table needs a new instance.
''' </summary>
Public Class clsCloudDependentTable

    ''' <summary>
    ''' The constructor argument replaces this default instance, and so can the Application
    ''' property. SQLWhereClause uses its Database to check and open the OLE DB connection, so
    ''' swapping it changes which connection gets opened.
    ''' </summary>
    Private _App As New clsApplication

    Private _TableName As String = ""
    Private _GUID_FieldName As String = ""
    Private _ID_FieldName As String = ""
    ''' <summary>
    ''' Every mapped case in the constructor sets this to a column name and sets Parent_ID_FieldName
    ''' to "". For those tables, the GUID branches in DeleteSQL, DatasetSQL and SQLWhereClause are
    ''' the ones taken.
    ''' </summary>
    Private _Parent_GUID_FieldName As String = ""
    Private _Parent_ID_FieldName As String = ""
    Private _Parent_TableName As String = ""

    ''' <summary>
    ''' Keeps START only until the constructor runs, because the only constructor overwrites it with
    ''' its argument.
    ''' </summary>
    Private _CloudDependentTable As clsCloudTables.eCloudDependentTables = clsCloudTables.eCloudDependentTables.START

    ''' <summary>
    ''' Replacing the application after construction changes the database used by later
    ''' SQLWhereClause calls but leaves the table mapping as it is.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Default property. It returns "" when no parent row is flagged as updated. Callers must
    ''' treat "" as nothing to execute. Any error is passed on to them.
    ''' </summary>
    Default Public ReadOnly Property DeleteSQL(ByVal ParentItems As DataSet, ByVal DBMS As Enums.eDBMS) As String
        Get
            Dim strParentWhereClause As String
            Dim strDeleteSQL As String

            Try
                ' Flagged parent rows become a comma list. For example, two rows with IsUpdated
                ' True whose first columns hold a and b give "fa,fb", where fa and fb are what
                ' FormatGUID returns for them.
                strParentWhereClause = SQLWhereClause(ParentItems, DBMS)

                'If No Items To Delete Then Return No Sql Statement
                If strParentWhereClause.ToString.Trim = "" Then Return ""

                'Add Parent Table Where Clause To Dependent Select Statement
                If _Parent_GUID_FieldName.Trim <> "" Then
                    ' For tblDetails with that list, the result is "DELETE FROM tblDetails WHERE
                    ' GUID_Daten IN (fa,fb)", which removes every child row of both parents. Table
                    ' and column names come only from the constructor's fixed values.
                    strDeleteSQL = "DELETE FROM " & _TableName & " WHERE " & _Parent_GUID_FieldName & " IN (" & strParentWhereClause & ")"
                Else
                    'Add Parent Table Where Clause To Dependent Select Statement
                    strDeleteSQL = "DELETE FROM " & _TableName & " WHERE " & _Parent_ID_FieldName & " IN (" & strParentWhereClause & ")"
                End If

                Return strDeleteSQL

            Catch ex As Exception
                Throw
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Uses the same parent list and the same choice of filter column as DeleteSQL, so for the same
    ''' DataSet both statements cover the same child rows. It returns "" when no parent row is
    ''' flagged.
    ''' </summary>
    Public ReadOnly Property DatasetSQL(ByVal ParentItems As DataSet, ByVal DBMS As Enums.eDBMS) As String
        Get
            Dim strParentWhereClause As String
            Dim SelectSQL As String = ""

            Try
                strParentWhereClause = SQLWhereClause(ParentItems, DBMS)

                'If No Items To Insert Then Return No Sql Statement
                If strParentWhereClause.ToString.Trim = "" Then Return ""

                ' Selects every column. The column list is not built from the key-name fields.
                SelectSQL = "*"

                'Add Parent Table Where Clause To Dependent Select Statement
                If _Parent_GUID_FieldName.Trim <> "" Then
                    ' For tblRingausgabe this gives "SELECT * FROM tblRingausgabe WHERE
                    ' GUID_Beobachter IN (...)", with the formatted parent values inside the
                    ' brackets.
                    SelectSQL = "SELECT " & SelectSQL & " FROM " & _TableName & " WHERE " & _Parent_GUID_FieldName & " IN (" & strParentWhereClause & ")"
                Else
                    'Add Parent Table Where Clause To Dependent Select Statement
                    SelectSQL = "SELECT " & SelectSQL & " FROM " & _TableName & " WHERE " & _Parent_ID_FieldName & " IN (" & strParentWhereClause & ")"
                End If

                Return SelectSQL

            Catch ex As Exception
                ' This also passes on errors from a DataSet without tables, or a row whose
                ' IsUpdated value cannot be converted, since both throw inside SQLWhereClause.
                Throw
            End Try
        End Get
    End Property

    Public ReadOnly Property TableName() As String
        Get
            Return _TableName
        End Get
    End Property

    ''' <summary>
    ''' Returns "" for tblGeometrieOrtstypen, tblLiteraturMapping and tblFFHLRTBewertungArten, which
    ''' are mapped with no GUID column of their own. Callers relying on a GUID key must check for
    ''' that.
    ''' </summary>
    Public ReadOnly Property GUID_FieldName() As String
        Get
            Return _GUID_FieldName
        End Get
    End Property

    Public ReadOnly Property Parent_GUID_FieldName() As String
        Get
            Return _Parent_GUID_FieldName
        End Get
    End Property

    Public ReadOnly Property ID_FieldName() As String
        Get
            Return _ID_FieldName
        End Get
    End Property

    Public ReadOnly Property Parent_ID_FieldName() As String
        Get
            Return _Parent_ID_FieldName
        End Get
    End Property

    Public ReadOnly Property Parent_TableName() As String
        Get
            Return _Parent_TableName
        End Get
    End Property

    Public ReadOnly Property CloudDependentTable() As clsCloudTables.eCloudDependentTables
        Get
            Return _CloudDependentTable
        End Get
    End Property

    ''' <summary>
    ''' Stores the application before filling the mapping. Only the enum values listed below get
    ''' table and column names, and each listed case assigns all six name fields.
    ''' </summary>
    Sub New(ByVal Application As clsApplication, ByVal CloudDependentTable As clsCloudTables.eCloudDependentTables)

        _CloudDependentTable = CloudDependentTable

        _App = Application

        Select Case CloudDependentTable
            Case clsCloudTables.eCloudDependentTables.tblDetails
                _TableName = "tblDetails"
                _GUID_FieldName = "GUID_Details"
                _ID_FieldName = "ID_Details"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Daten"
                _Parent_TableName = "tblDaten"

            Case clsCloudTables.eCloudDependentTables.tblDatenAnzahl
                _TableName = "tblDatenAnzahl"
                _GUID_FieldName = "GUID_DatenAnzahl"
                _ID_FieldName = "ID_DatenAnzahl"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Daten"
                _Parent_TableName = "tblDaten"

            Case clsCloudTables.eCloudDependentTables.tblAufnahmeDetails
                _TableName = "tblAufnahmedetails"
                _GUID_FieldName = "GUID_Detail"
                _ID_FieldName = "ID_Detail"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Aufnahme"
                _Parent_TableName = "tblAufnahme"

            Case clsCloudTables.eCloudDependentTables.tblRingausgabe
                _TableName = "tblRingausgabe"
                _GUID_FieldName = "GUID_Ausgabe"
                _ID_FieldName = "ID_Ausgabe"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Beobachter"
                _Parent_TableName = "tblBeobachter"

            Case clsCloudTables.eCloudDependentTables.tblGeometrieDetails
                _TableName = "tblGeometrieDetails"
                _GUID_FieldName = "GUID_Detail"
                _ID_FieldName = "ID_Detail"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Ort"
                _Parent_TableName = "tblGeometrie"

            Case clsCloudTables.eCloudDependentTables.tblDatenZusatz
                _TableName = "tblDatenZusatz"
                ' For tblDatenZusatz, the table's own GUID column has the same name as its parent
                ' key, GUID_Daten.
                _GUID_FieldName = "GUID_Daten"
                _ID_FieldName = "ID_DatenZusatz"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Daten"
                _Parent_TableName = "tblDaten"

            Case clsCloudTables.eCloudDependentTables.tblRingnummerHistory
                _TableName = "tblRingnummerHistory"
                _GUID_FieldName = "GUID_RingHistory"
                _ID_FieldName = "ID_RingHistory"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Daten"
                _Parent_TableName = "tblDaten"

            Case clsCloudTables.eCloudDependentTables.tblGeometrieJournal
                _TableName = "tblGeometrieJournal"
                _GUID_FieldName = "GUID_GeometrieJournal"
                _ID_FieldName = "ID_GeometrieJournal"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Ort"
                _Parent_TableName = "tblGeometrie"

            Case clsCloudTables.eCloudDependentTables.tblGeometrieOrtstypen
                _TableName = "tblGeometrieOrtstypen"
                _GUID_FieldName = ""
                _ID_FieldName = "ID_GeometrieOrtstyp"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Ort"
                _Parent_TableName = "tblGeometrie"


            Case clsCloudTables.eCloudDependentTables.tblGeometrieTimeLine
                _TableName = "tblGeometrieTimeLine"
                _GUID_FieldName = "GUID_GeometrieTimeLine"
                _ID_FieldName = "ID_GeometrieTimeLine"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Ort"
                _Parent_TableName = "tblGeometrie"

            Case clsCloudTables.eCloudDependentTables.tblLiteraturMapping
                _TableName = "tblLiteraturMapping"
                _GUID_FieldName = ""
                _ID_FieldName = "ID_Mapping"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Literatur"
                _Parent_TableName = "tblLiteratur"

            Case clsCloudTables.eCloudDependentTables.tblBeobachterMapping
                _TableName = "tblBeobachterMapping"
                _GUID_FieldName = "GUID_Mapping"
                _ID_FieldName = "ID_Mapping"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Beobachter"
                _Parent_TableName = "tblBeobachter"

            Case clsCloudTables.eCloudDependentTables.tblBeobachterLizenzen
                _TableName = "tblBeobachterLizenzen"
                _GUID_FieldName = "GUID_BeobachterLizenz"
                _ID_FieldName = "ID_BeobachterLizenz"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Beobachter"
                _Parent_TableName = "tblBeobachter"

            Case clsCloudTables.eCloudDependentTables.tblGeometrieRegionMapping
                _TableName = "tblGeometrieRegionMapping"
                _GUID_FieldName = "GUID_GeometrieRegionMapping"
                _ID_FieldName = "ID_GeometrieRegionMapping"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Ort"
                _Parent_TableName = "tblGeometrie"

            Case clsCloudTables.eCloudDependentTables.tblGeometrieShapeData
                _TableName = "tblGeometrieShapeData"
                _GUID_FieldName = "GUID_GeometrieShapeData"
                _ID_FieldName = "ID_GeometrieShapeData"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Ort"
                _Parent_TableName = "tblGeometrie"

            Case clsCloudTables.eCloudDependentTables.tblNestVerweise
                _TableName = "tblNestVerweise"
                _GUID_FieldName = "GUID_Verweis"
                _ID_FieldName = "ID_Verweis"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Daten"
                _Parent_TableName = "tblDaten"

            Case clsCloudTables.eCloudDependentTables.tblRingnummerAlias
                _TableName = "tblRingnummerAlias"
                _GUID_FieldName = "GUID_RingnummerAlias"
                _ID_FieldName = "ID_RingnummerAlias"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Daten"
                _Parent_TableName = "tblDaten"

            Case clsCloudTables.eCloudDependentTables.tblFilesMapping
                _TableName = "tblFilesMapping"
                _GUID_FieldName = "GUID_FileMapping"
                _ID_FieldName = "ID_FileMapping"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_File"
                _Parent_TableName = "tblFiles"

            Case clsCloudTables.eCloudDependentTables.tblKorrekturElementeDaten
                ' Two enum values map to the same physical table, tblKorrekturElemente. This one
                ' filters by GUID_Daten against tblDaten, while the Orte value below filters by
                ' GUID_Ort against tblGeometrie.
                _TableName = "tblKorrekturElemente"
                _GUID_FieldName = "GUID_KorrekturElement"
                _ID_FieldName = "ID_KorrekturElement"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Daten"
                _Parent_TableName = "tblDaten"


            Case clsCloudTables.eCloudDependentTables.tblKorrekturElementeOrte
                _TableName = "tblKorrekturElemente"
                _GUID_FieldName = "GUID_KorrekturElement"
                _ID_FieldName = "ID_KorrekturElement"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Ort"
                _Parent_TableName = "tblGeometrie"

            Case clsCloudTables.eCloudDependentTables.tblFFHLRTBewertungArten
                _TableName = "tblFFHLRTBewertungArten"
                _GUID_FieldName = ""
                _ID_FieldName = "ID_Bewertung_Art"
                _Parent_ID_FieldName = ""
                _Parent_GUID_FieldName = "GUID_Bewertung"
                _Parent_TableName = "tblFFHLRTBewertung"

            ' Unlisted enum values, such as START, clear the table name and own key names. The
            ' parent fields keep their initial "" values.
            Case Else
                _TableName = ""
                _GUID_FieldName = ""
                _ID_FieldName = ""
        End Select

    End Sub

    ''' <summary>
    ''' Public helper shared by DeleteSQL and DatasetSQL. It reads only the first table of
    ''' ParentItems and expects an IsUpdated column convertible to Boolean. It returns "" when the
    ''' table has no rows or none is flagged.
    ''' </summary>
    Public Function SQLWhereClause(ByVal ParentItems As DataSet, ByVal DBMS As Enums.eDBMS) As String

        Dim strReturn As New System.Text.StringBuilder
        Dim strGUID As String

        ' Opens the connection as a side effect, even when no row turns out to be flagged. Nothing
        ' in this class closes it afterwards.
        If Not _App.Database.IsConnectionOpen Then _App.Database.OLEDBConnection.Open()

        'Build GUID Where Clause String
        For Each di As DataRow In ParentItems.Tables(0).Rows
            ' Rows whose IsUpdated converts to False add nothing to the list.
            If CType(di("IsUpdated"), Boolean) = True Then
                ' The parent key is read by position, column 0, so the parent query must put the
                ' key column first. A different first column would silently filter on the wrong
                ' values.
                strGUID = NZ(di(0), "").ToString
                If _Parent_GUID_FieldName.Trim <> "" Then
                    ' Values go through FormatGUID only when a parent GUID column is configured,
                    ' with the DBMS, "," and True passed in. For an ID-based parent, the value's
                    ' text is used as it is.
                    strGUID = FormatGUID(strGUID, DBMS, ",", True)
                End If
                ' Whether to add a separator depends on whether the builder is still empty, so the
                ' first flagged value gets no leading comma and each later one is preceded by one.
                If strReturn.ToString = "" Then
                    strReturn.Append(strGUID)
                Else
                    strReturn.Append("," & strGUID)
                End If
            End If

        Next

        ' Returns the joined list without brackets. The callers add the surrounding IN ( )
        ' themselves.
        Return strReturn.ToString

    End Function

End Class
