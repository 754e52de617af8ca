' Copies the fields of a newly entered observation into the application's preserve-field options,
' maps free license text to a Creative Commons license value, and writes a feature set into a SQL
' Server, Oracle or PostgreSQL table. The table step first creates the table if needed and adds
' any missing X, Y, sFeature, EPSG, key, geometry and attribute columns. Only then does it hand
' the rows to InsertFeatureSetToTable. Every schema change is built as SQL text and run through
' Application.NetObjects.Access. Each added column is checked again right after it is created, so
' later steps can count on the column being there.
Option Explicit On

Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses.clsFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsFeatureSet
Imports NORNERIO.Standard.Components.clsGeneralFunctions
Imports NORNERIO.Standard.Components.clsRegEx
Imports NORNERIO.Standard.Components.clsStringFunctions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.PDF.clsPDFDocument
Imports NORNERIO.Standard.PropertyGrid.clsCreativeCommons
Imports NORNERIO.Standard.RessourcenFiles
Imports DotSpatial.Data
Imports DialogResult = System.Windows.Forms.DialogResult
Imports Syncfusion.DocIO
Imports Syncfusion.DocIO.DLS
Imports ImageFormat = System.Drawing.Imaging.ImageFormat
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports DotSpatial.Projections
Imports NORNERIO.Standard.Controls.clsFileSearchData
Imports DotSpatial.Data.MathTransform
Imports NORNERIO.MultiBaseCS.Grids
Imports NORNERIO.Standard.Controls
Imports System.Drawing.Drawing2D
Imports System.Web
Imports Syncfusion.DocToPDFConverter

Partial Public Class clsFunctions
#Region " Declarations"

    Private Const cRegistryName As String = "BaseClasses.clsFunctions"

    ''' <summary>
    ''' Public image key constants: each value is the constant's name without its leading c, so
    ''' callers share one spelling instead of typing literals.
    ''' </summary>
    Public Const cBall_Glass_Blue As String = "Ball_Glass_Blue"
    Public Const cBall_Glass_Green As String = "Ball_Glass_Green"
    Public Const cBall_Glass_Grey As String = "Ball_Glass_Grey"
    Public Const cBall_Glass_Red As String = "Ball_Glass_Red"
    Public Const cBall_Glass_Yellow As String = "Ball_Glass_Yellow"
    Public Const cBall_Glass_Orange As String = "Ball_Glass_Orange"

    Public Const cEqual_Small As String = "Equal_Small"
    Public Const cErrorCross_Small As String = "ErrorCross_Small"

    Private _FFHAggregation As clsFFHAggregation = Nothing
    Private _FFHLRTAggregation As clsFFHLRTAggregation = Nothing
    Private _Acc As clsAccess = Nothing
    Private _GeometryFactory As clsGeometryFactory = Nothing

    Private _DataTable_DetailData As DataTable = Nothing
    Private _DataTable_ArtData As DataTable = Nothing
    Private _DataTable_Tables As DataTable = Nothing
    Private _DataTable_Fields As DataTable = Nothing
    Private _DataTable_Biberrevierdetails As DataTable = Nothing
    Private _DataTable_Familys As DataTable = Nothing
    Private _DataTable_LRTArten As DataTable = Nothing

    Private _DeletedArten As Dictionary(Of Integer, Integer) = Nothing

    ''' <summary>
    '''     Liste der Oracle CLOBUpdates
    ''' </summary>
    Private _OracleCLOBUpdates As New List(Of udtOracleCLOBUpdates)

    ''' <summary>
    '''     Mapping Regionen Daten
    ''' </summary>
    Private _Mapping_Regionen_Data As Dictionary(Of String, List(Of clsRegionMappingDaten)) = Nothing

    ''' <summary>
    '''     Regiontyp für den Ablageort des Mappings
    ''' </summary>
    Private _Mapping_Regionen_ID_Regiontyp As clsEnums.eRegionTyp = Nothing
#End Region

#Region "Liste NewDataPreserve"
    ''' <summary>
    '''     Schreibt die Liste der zu speichernden Felder auf eine neu erfasste Beobachtung
    ''' </summary>
    Public Sub WritePreserveDataToRegistry(ByVal oBeobachtung As clsBeobachtung)
        ' Erst die "Registry" aufspielen
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.GUID_Beobachter,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.GUID_Beobachter
        ' Every field is written through the same indexed option: the first index picks the data
        ' field and the second picks the category. Entries under eKategorie.Alle hold one value
        ' shared by all categories, so the observer, identifier, origin, collection and source
        ' carry over whatever category is entered next.
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.GUID_Bestimmer,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.GUID_Bestimmer
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.WeitereBeobachter,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.Zusatz_WeitereBeobachter
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.GUID_Herkunft,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.GUID_Herkunft
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.GUID_Sammlung,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.GUID_Sammlung
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.Quelle,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.Quelle
        ' From here the species and the species-specific details are keyed by the observation's
        ' own ID_Kategorie. A value saved while entering one category is therefore kept apart from
        ' the value saved for another category.
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.ID_Art,
                                                        oBeobachtung.ID_Kategorie) = oBeobachtung.ID_Art
        oBeobachtung.Application.Optionen.NewDataPreserveFields(
            clsNewDataPreserveFields.eDataField.ID_Art_Negativnachweis, oBeobachtung.ID_Kategorie) =
            oBeobachtung.ID_Art_Negativnachweis
        oBeobachtung.Application.Optionen.NewDataPreserveFields(
            clsNewDataPreserveFields.eDataField.ID_Art_NichtKartiert, oBeobachtung.ID_Kategorie) =
            oBeobachtung.ID_Art_NichtKartiert
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.DummyArt,
                                                                oBeobachtung.ID_Kategorie) =
            oBeobachtung.Detail_DummyArt
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.ID_Nachweistyp,
                                                        oBeobachtung.ID_Kategorie) = oBeobachtung.ID_Nachweistyp
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.ID_Verhalten,
                                                        oBeobachtung.ID_Kategorie) = oBeobachtung.ID_Verhalten
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.ID_Reproduktion,
                                                        oBeobachtung.ID_Kategorie) = oBeobachtung.ID_Reproduktion
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.ID_Substrat,
                                                        oBeobachtung.ID_Kategorie) = oBeobachtung.ID_Substrat
        oBeobachtung.Application.Optionen.NewDataPreserveFields(
            clsNewDataPreserveFields.eDataField.ID_Substratzustand, oBeobachtung.ID_Kategorie) =
            oBeobachtung.ID_Substratzustand
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.ID_Traegerbaum,
                                                        oBeobachtung.ID_Kategorie) = oBeobachtung.ID_Traegerbaum
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.ID_Deckungsgrad,
                                                        oBeobachtung.ID_Kategorie) = oBeobachtung.ID_Deckungsgrad
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.ID_Quartiertyp,
                                                        oBeobachtung.ID_Kategorie) = oBeobachtung.ID_Quartiertyp
        ' The count accuracy goes back to the shared Alle key, while the count unit further down
        ' stays per category.
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.ID_Genauigkeit_Anzahl,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.ID_GenauigkeitAnzahl

        ' Nullable numbers are stored as their value when set and as an empty string when not. The
        ' stored entry is therefore always overwritten, and a value kept from an earlier
        ' observation never survives a blank field.
        If oBeobachtung.AnzahlMin.HasValue Then
            oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.
                                                        Anzahl_Min, clsEnums.eKategorie.Alle) = oBeobachtung.AnzahlMin.Value
        Else
            oBeobachtung.Application.Optionen.NewDataPreserveFields(
                clsNewDataPreserveFields.eDataField.Anzahl_Min, clsEnums.eKategorie.Alle) = ""
        End If
        If oBeobachtung.AnzahlMax.HasValue Then
            oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.
                                                        Anzahl_Max, clsEnums.eKategorie.Alle) = oBeobachtung.AnzahlMax.Value
        Else
            oBeobachtung.Application.Optionen.NewDataPreserveFields(
                clsNewDataPreserveFields.eDataField.Anzahl_Max, clsEnums.eKategorie.Alle) = ""
        End If

        ' The unit is saved per category, but the remark is shared across all categories.
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.ID_Einheit,
                                                        oBeobachtung.ID_Kategorie) = oBeobachtung.ID_Einheit
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.Bemerkung,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.Bemerkung


        ' The date is stored as text in the fixed pattern dd.MM.yyyy HH:mm, two-digit day and
        ' month with a 24-hour time. Whatever reads it back must parse that same pattern.
        If oBeobachtung.Datum.HasValue Then
            oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.Datum,
                                                        clsEnums.eKategorie.Alle) =
                oBeobachtung.Datum.Value.ToString("dd.MM.yyyy HH:mm")
        Else
            oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.Datum,
                                                        clsEnums.eKategorie.Alle) = ""
        End If
        ' MonatJahr holds one of three forms: "Monat/Jahr" when a month is set, the bare year when
        ' only the year is set, or an empty string when neither is set. Reading code has to tell
        ' these apart by the presence of the slash.
        If oBeobachtung.Monat.HasValue Then
            oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.MonatJahr,
                                                        clsEnums.eKategorie.Alle) =
                oBeobachtung.Monat & "/" & oBeobachtung.Jahr
        ElseIf oBeobachtung.Jahr.HasValue Then
            oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.MonatJahr,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.Jahr.Value
        Else
            oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.MonatJahr,
                                                        clsEnums.eKategorie.Alle) = ""
        End If

        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.
                                                    ID_Genauigkeit_Datum, clsEnums.eKategorie.Alle) = oBeobachtung.ID_GenauigkeitDatum
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.GUID_Ort,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.GUID_Ort
        ' The flag is stored as the text "1" or "0", not as a Boolean. IIf evaluates both branches
        ' and returns Object, which is harmless here because both branches are constants.
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.
                                                    Flag_Basisort, clsEnums.eKategorie.Alle) =
            IIf(oBeobachtung.Flag_Basisort, "1", "0")
        ' The WGS84 coordinates and the biotope are shared across all categories, so a new
        ' observation of any category starts at the same place.
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.xWGS84,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.xWGS84
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.yWGS84,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.yWGS84
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.Biotop,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.Biotop

        ' Height uses the same value-or-empty-string rule as the counts, so a missing height
        ' clears the previously preserved one.
        If oBeobachtung.Hoehe.HasValue Then
            oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.Hoehe,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.Hoehe.Value
        Else
            oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.Hoehe,
                                                        clsEnums.eKategorie.Alle) = ""
        End If

        ' The place name, region and tolerance close the list, all under the shared Alle key.
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.
                                                    Ortsbezeichnung, clsEnums.eKategorie.Alle) = oBeobachtung.Ortsbezeichnung
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.Region,
                                                        clsEnums.eKategorie.Alle) = oBeobachtung.Region
        oBeobachtung.Application.Optionen.NewDataPreserveFields(clsNewDataPreserveFields.eDataField.
                                                    ID_Toleranz, clsEnums.eKategorie.Alle) = oBeobachtung.ID_Toleranz
    End Sub
#End Region

#Region "Creative Commons"

    ''' <summary>
    '''     Gibt die Creative Commons Lizenz für die eingegebenen Text zurück
    ''' </summary>
    Public Function GetCreativeCommonsLicense(ByVal sText As String) As clsEnums.eCreativeCommonsLicense
        ' The text is trimmed and lowercased, then searched for substrings. The most specific
        ' patterns are tested first: "by-nc-sa" contains "by-nc", and every variant contains "by".
        ' For example, "CC BY-NC-SA 4.0" becomes "cc by-nc-sa 4.0" and returns CC_BY_NC_SA before
        ' the shorter "by-nc" test is reached. Note that "by" is a plain substring test, so any
        ' text containing those two letters maps to CC_BY. sText must not be Nothing, because Trim
        ' is called on it directly.
        If sText.Trim.ToLower.Contains("zero".ToLower) Then
            Return clsEnums.eCreativeCommonsLicense.CC_0
        ElseIf sText.Trim.ToLower.Contains("by-nc-nd".ToLower) Then
            Return clsEnums.eCreativeCommonsLicense.CC_BY_NC_ND
        ElseIf sText.Trim.ToLower.Contains("by-nc-sa".ToLower) Then
            Return clsEnums.eCreativeCommonsLicense.CC_BY_NC_SA
        ElseIf sText.Trim.ToLower.Contains("by-nc".ToLower) Then
            Return clsEnums.eCreativeCommonsLicense.CC_BY_NC
        ElseIf sText.Trim.ToLower.Contains("by-nd".ToLower) Then
            Return clsEnums.eCreativeCommonsLicense.CC_BY_ND
        ElseIf sText.Trim.ToLower.Contains("by-sa".ToLower) Then
            Return clsEnums.eCreativeCommonsLicense.CC_BY_SA
        ElseIf sText.Trim.ToLower.Contains("by".ToLower) Then
            Return clsEnums.eCreativeCommonsLicense.CC_BY
        Else
            ' When no pattern matches, including for empty text, -1 is returned and converted to
            ' the enum type. Callers have to check for that value rather than expect a named
            ' member.
            Return -1
        End If
    End Function

#End Region

    ''' <summary>
    ''' Returns False when an input is missing, the database type is not supported, or a required
    ''' column still cannot be found after it was added. If the feature set has no features, it
    ''' returns True once the table layout is ready. Otherwise the result comes from
    ''' InsertFeatureSetToTable.
    ''' </summary>
    Public Function TransferFeatureSet(ByVal Application As clsApplication, ByVal oFeatureSet As FeatureSet, ByVal oCnn As Object, ByVal TableName As String,
                                  ByVal SchemaName As String, ByVal PrimaryKeyFieldName As String, ByVal PrimaryKeyFieldDataType As eBasisDataTypes, ByVal EPSG As Integer) As Boolean
        Dim DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS
        Dim str As New System.Text.StringBuilder
        Dim TableName_Full As String = ""
        Dim TableNamePrefix As String = ""
        Dim HasGeometrie As Boolean = False

        ' These checks run before any database call, so a missing feature set, connection or table
        ' name changes nothing in the database.
        If oFeatureSet Is Nothing Then Return False
        If oCnn Is Nothing Then Return False
        If TableName.Trim = "" Then Return False

        ' The database type is read from the connection itself. It decides the supported-engine
        ' check, the column type names, the index name prefix, the primary key syntax and the
        ' geometry column type.
        DBMS = Application.NetObjects.Access.DBMS(oCnn)
        ' Only SQL Server, Oracle and PostgreSQL pass this check; every other database type
        ' returns False before any SQL is built.
        Select Case DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer,
            NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
            Case Else
                Return False
        End Select

        ' A non-empty schema is kept ending in a dot so it can be put straight in front of the
        ' table name.
        If SchemaName.Trim <> "" AndAlso SchemaName.EndsWith(".") = False Then SchemaName = SchemaName & "."

        ' Example: SchemaName "gis" (already turned into "gis." above) and TableName " Points "
        ' give TableName_Full "gis.Points". With an empty schema the result is just "Points".
        If SchemaName.Trim <> "" Then
            TableName_Full = SchemaName & TableName.Trim
        Else
            TableName_Full = TableName.Trim
        End If

        ' Index names get the table name as a prefix, uppercased for Oracle and lowercased for
        ' PostgreSQL. With table "Points" this gives Idx_POINTS_X on Oracle and Idx_points_X on
        ' PostgreSQL. SQL Server gets no prefix, so its index is simply Idx_X.
        Select Case DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                TableNamePrefix = TableName.Trim.ToUpper & "_"
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                TableNamePrefix = TableName.Trim.ToLower & "_"
        End Select

        ' The existence check receives the schema joined with TableName as passed in, while all
        ' later statements use the trimmed TableName_Full.
        If Application.NetObjects.Access.ExistTable(oCnn, SchemaName & TableName) = False Then
            'Tabelle hat noch nicht existiert

            str.Clear()
            str.Append("CREATE TABLE ")
            str.Append(TableName_Full & " (")

            ' The key column, when one is named, becomes the first column of the new table, typed
            ' from PrimaryKeyFieldDataType.
            If PrimaryKeyFieldName.Trim <> "" Then
                str.Append(PrimaryKeyFieldName & " " & Application.NetObjects.Access.GetSQLDataType(PrimaryKeyFieldDataType, DBMS) & ", ")
            End If

            ' X and Y are double columns, sFeature is a string column, and EPSG is an integer
            ' column. They are created with the table so that the field checks below find them
            ' already there.
            str.Append("X " & Application.NetObjects.Access.GetSQLDataType(eBasisDataTypes.System_Double, DBMS) & ", ")
            str.Append("Y " & Application.NetObjects.Access.GetSQLDataType(eBasisDataTypes.System_Double, DBMS) & ", ")
            str.Append("sFeature " & Application.NetObjects.Access.GetSQLDataType(eBasisDataTypes.System_String, DBMS) & ", ")
            ' The EPSG column is the only one that passes the extra arguments 5 and 0 to
            ' GetSQLDataType.
            str.Append("EPSG " & Application.NetObjects.Access.GetSQLDataType(eBasisDataTypes.System_Integer, DBMS, , , , 5, 0))

            ' For SQL Server the PRIMARY KEY clause follows the EPSG type with no comma before it.
            ' For PostgreSQL and Oracle it is a separate table constraint placed after a comma.
            If PrimaryKeyFieldName.Trim <> "" Then
                Select Case DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        str.Append(" PRIMARY KEY (" & PrimaryKeyFieldName.Trim & ")")
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                        str.Append(", PRIMARY KEY (" & PrimaryKeyFieldName.Trim & ")")
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                        str.Append(", PRIMARY KEY (" & PrimaryKeyFieldName.Trim & ")")
                End Select
            End If
            str.Append(")")

            ' The table must exist before the four index statements that follow, since each one
            ' refers to TableName_Full.
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

            'Indizes zur Koordinaten anlegen
            str.Clear()
            ' Each coordinate and metadata column gets its own single-column index, named Idx_
            ' plus the prefix plus the column name.
            str.Append("CREATE INDEX Idx_" & TableNamePrefix & "X ON ")
            str.Append(TableName_Full & " (X)")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

            str.Clear()
            str.Append("CREATE INDEX Idx_" & TableNamePrefix & "Y ON ")
            str.Append(TableName_Full & " (Y)")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

            str.Clear()
            str.Append("CREATE INDEX Idx_" & TableNamePrefix & "sFeature ON ")
            str.Append(TableName_Full & " (sFeature)")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

            str.Clear()
            str.Append("CREATE INDEX Idx_" & TableNamePrefix & "EPSG ON ")
            str.Append(TableName_Full & " (EPSG)")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

        End If

        ' This block also runs for tables that already existed, so a named key column that is
        ' missing there is added afterwards. For a table just created above, the field is already
        ' present and nothing happens.
        If PrimaryKeyFieldName.Trim <> "" Then
            If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, PrimaryKeyFieldName) = False Then
                'PrimaryKey Feld neu anlegen
                str.Clear()
                str.Append("ALTER TABLE ")
                str.Append(TableName_Full & " ")
                str.Append("ADD " & PrimaryKeyFieldName & " ")
                str.Append(Application.NetObjects.Access.GetSQLDataType(PrimaryKeyFieldDataType, DBMS) & " ")
                Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

                ' If the key column still cannot be found after the ALTER, the method returns
                ' False before adding the constraint, so no constraint is ever pointed at a
                ' missing column.
                If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, PrimaryKeyFieldName) = False Then Return False

                ' The added constraint is named PK_ followed by the trimmed table name, without
                ' the schema.
                str.Clear()
                str.Append("ALTER TABLE ")
                str.Append(TableName_Full & " ")
                str.Append("ADD CONSTRAINT PK_" & TableName.Trim & " ")
                str.Append("PRIMARY KEY (" & PrimaryKeyFieldName & ")")
                Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

            End If
        End If

        ' X, Y, sFeature and EPSG each follow the same order: add the column, confirm it exists
        ' (returning False otherwise), then create its index. This brings older tables up to the
        ' layout that CREATE TABLE produces.
        If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "X") = False Then
            str.Clear()
            str.Append("ALTER TABLE ")
            str.Append(TableName_Full & " ")
            str.Append("ADD X ")
            str.Append(Application.NetObjects.Access.GetSQLDataType(eBasisDataTypes.System_Double, DBMS) & " ")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

            If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "X") = False Then Return False

            str.Clear()
            str.Append("CREATE INDEX Idx_" & TableNamePrefix & "X ON ")
            str.Append(TableName_Full & " (X)")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)
        End If

        If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "Y") = False Then
            str.Clear()
            str.Append("ALTER TABLE ")
            str.Append(TableName_Full & " ")
            str.Append("ADD Y ")
            str.Append(Application.NetObjects.Access.GetSQLDataType(eBasisDataTypes.System_Double, DBMS) & " ")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

            If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "Y") = False Then Return False

            str.Clear()
            str.Append("CREATE INDEX Idx_" & TableNamePrefix & "Y ON ")
            str.Append(TableName_Full & " (Y)")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)
        End If

        If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "sFeature") = False Then
            str.Clear()
            str.Append("ALTER TABLE ")
            str.Append(TableName_Full & " ")
            str.Append("ADD sFeature ")
            str.Append(Application.NetObjects.Access.GetSQLDataType(eBasisDataTypes.System_String, DBMS) & " ")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

            If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "sFeature") = False Then Return False

            str.Clear()
            str.Append("CREATE INDEX Idx_" & TableNamePrefix & "sFeature ON ")
            str.Append(TableName_Full & " (sFeature)")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)
        End If

        If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "EPSG") = False Then
            str.Clear()
            str.Append("ALTER TABLE ")
            str.Append(TableName_Full & " ")
            str.Append("ADD EPSG ")
            str.Append(Application.NetObjects.Access.GetSQLDataType(eBasisDataTypes.System_Integer, DBMS) & " ")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)

            If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "EPSG") = False Then Return False

            str.Clear()
            str.Append("CREATE INDEX Idx_" & TableNamePrefix & "EPSG ON ")
            str.Append(TableName_Full & " (EPSG)")
            Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)
        End If

        ' A geometry column named GEOM is added only for PostgreSQL and Oracle; SQL Server tables
        ' get no GEOM column here.
        Select Case DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "GEOM") = False Then
                    ' Enabling the postgis extension and adding the geometry column are each
                    ' wrapped in their own Try block with an empty Catch. A failure in either step
                    ' does not stop the method; it only shows up later in HasGeometrie.
                    Try
                        str.Clear()
                        str.Append("CREATE EXTENSION IF NOT EXISTS postgis")
                        Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)
                    Catch ex As Exception

                    End Try

                    Try
                        str.Clear()
                        str.Append("ALTER TABLE ")
                        str.Append(TableName_Full & " ")
                        str.Append("ADD GEOM geometry ")
                        Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)
                    Catch ex As Exception

                    End Try
                End If
            ' For Oracle, GEOM is added as SDO_GEOMETRY with no Try block, so an error from
            ' Execute is not caught here.
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "GEOM") = False Then

                    str.Clear()
                    str.Append("ALTER TABLE ")
                    str.Append(TableName_Full & " ")
                    str.Append("ADD GEOM SDO_GEOMETRY")
                    Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)
                End If
        End Select

        ' Whether geometry is written is decided by checking again whether GEOM really exists, not
        ' by whether the ALTER above seemed to succeed. This value is passed on to
        ' InsertFeatureSetToTable.
        HasGeometrie = Application.NetObjects.Access.ExistField(oCnn, TableName_Full, "GEOM")

        ' Each attribute column of the feature set's DataTable that the table lacks is added using
        ' the column's .NET type. The trailing True is passed as the last argument to
        ' GetSQLDataType.
        For Each Column As DataColumn In oFeatureSet.DataTable.Columns
            Select Case Column.ColumnName.Trim.ToLower
                ' Reserved names are matched after trimming and lowercasing, so a column named " X
                ' " is skipped as well. When PrimaryKeyFieldName is empty, this case matches only
                ' a column whose trimmed name is empty.
                Case "x", "y", "sfeature", "epsg", "geom", PrimaryKeyFieldName.ToLower
                Case Else
                    If Application.NetObjects.Access.ExistField(oCnn, TableName_Full, Column.ColumnName) = False Then

                        str.Clear()
                        str.Append("ALTER TABLE ")
                        str.Append(TableName_Full & " ")
                        str.Append("ADD ")
                        str.Append(Column.ColumnName & " ")
                        ' The new column uses the DataTable column name exactly as it stands,
                        ' untrimmed, which is also the name checked by ExistField just above.
                        str.Append(Application.NetObjects.Access.GetSQLDataType(Column.DataType, DBMS, , , , , , True) & " ")
                        Application.NetObjects.Access.Execute(oCnn, str.ToString, Application.Database.CommandTimeOut)
                    End If
            End Select
        Next

        ' An empty feature set still leaves the table and all its columns created, and counts as
        ' success.
        If oFeatureSet.Features.Count = 0 Then Return True

        ' At this point SchemaName is empty or ends with a dot, and TableName is passed untrimmed.
        Return InsertFeatureSetToTable(Application, oFeatureSet, oCnn, DBMS, TableName, SchemaName, PrimaryKeyFieldName,
                                       PrimaryKeyFieldDataType, HasGeometrie, EPSG)

    End Function

End Class
