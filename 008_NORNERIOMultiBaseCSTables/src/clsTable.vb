' Maps each eTables value to a fixed description of one database table: table name, display
' caption, local and cloud key columns with their data types, edit and reference flags, and delete
' handling. The constructor stores the enum value and runs SetTableData. Its single Select Case
' assigns the settings, then reads the column list once through the lazily built Fields property
' to set the four Has flags. Both key definitions are worked out on every read from fallback
' chains over the assigned names. The remaining properties walk the same cached column list to
' build memo and Unicode column lists and a DBMS-specific select list.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Component.MultiBase

Namespace NORNERIO.MultiBaseCS.Tables

''' <summary>
''' Describes one database table, chosen by an eTables value. The constructor fills all settings
''' from a fixed case list. The column list itself comes from clsFields, which is created on first
''' use.
''' </summary>
Public Class clsTable

    ''' <summary>
    ''' Built on first use by the Fields property, not in the constructor.
    ''' </summary>
    Private _Fields As clsFields = Nothing

    ''' <summary>
    ''' A comma-separated list of key columns for tables without a single key field. It is set only
    ''' in SetTableData and takes precedence over KeyFieldName and GUIDFieldName in
    ''' PrimaryKeyDefinition.
    ''' </summary>
    Private _PrimaryKeyDefinition As String = ""
    ''' <summary>
    ''' A comma-separated list of cloud key columns. Only tblDeletedRecords sets it, and it takes
    ''' precedence over every other cloud key source.
    ''' </summary>
    Private _PrimaryKeyDefinitionCloud As String = ""

    ''' <summary>
    ''' Backing store for Caption. Because it starts as "", the getter has a string to trim when a
    ''' case assigns no caption, and it then returns TableName. Cases write this field only through
    ''' the Caption setter, never directly.
    ''' </summary>
    Private _Caption As String = ""

    ''' <summary>
    ''' Empty for tables without a separate cloud key. PrimaryKeyDefinitionCloud then falls back to
    ''' the local key fields.
    ''' </summary>
    Public Property KeyFieldNameCloud As String = ""
    ''' <summary>
    ''' Set True together with KeyFieldNameCloud and KeyFieldDataTypeCloud in the cloud cases.
    ''' tblDeletedRecords is the exception: it has a cloud key definition and an identity column but
    ''' leaves this False. A caller that picks cloud tables by this flag therefore skips it, while
    ''' PrimaryKeyDefinitionCloud still returns a key for it.
    ''' </summary>
    Public Property IsCloudDBDataTable As Boolean = False

    ''' <summary>
    ''' Never changed by SetTableData, so every table described here reports True.
    ''' </summary>
    Public Property IsMultiBaseCSDBTable As Boolean = True

    ''' <summary>
    ''' Besides marking a reference table, True also makes BulkRemoveDoubleQuotes answer False.
    ''' </summary>
    Public Property IsReferenzDBTable As Boolean = False
    ''' <summary>
    ''' Set only together with IsReferenzDBTable = True.
    ''' </summary>
    Public Property IsExcludeReferenzOnSDF As Boolean = False

    ''' <summary>
    ''' Every case assigns it first, and in each case shown it equals the name of the matching enum
    ''' member. FieldsSQL builds every column reference as Schema &amp; TableName &amp; "." &amp;
    ''' FieldName, and Caption returns it when no caption text is set. For an eTables value without
    ''' a case, both therefore work with an empty table name.
    ''' </summary>
    Public Property TableName As String = ""
    ''' <summary>
    ''' Empty for composite-key tables and for tblFiles, tblFilesMapping, tblLockStatus,
    ''' tblDeletedRecords and tblTextbausteine, which rely on GUIDFieldName instead.
    ''' </summary>
    Public Property KeyFieldName As String = ""
    ''' <summary>
    ''' Used by the cloud master tables (Atlas, Beobachter, Geometrie, Herkunft, Sammlung).
    ''' Reference tables use the CaptionFields list instead.
    ''' </summary>
    Public Property CaptionFieldName As String = ""

    ''' <summary>
    ''' Int32 for every table with a cloud key, including tblLiteraturMapping, whose local key is
    ''' Int32 too.
    ''' </summary>
    Public Property KeyFieldDataTypeCloud As Type = Nothing
    ''' <summary>
    ''' Nothing for composite-key tables. It can be Guid even when KeyFieldName is empty, for
    ''' example on tblFiles and tblLockStatus.
    ''' </summary>
    Public Property KeyFieldDataType As Type = Nothing

    ''' <summary>
    ''' Stored independently of EditableFields and CanEditReferenzData, and this class never
    ''' reconciles them. tblAlter has CanEdit False yet lists Flag_Visible as editable, and
    ''' tblArtenMemos has CanEdit True with CanEditReferenzData False. A caller must read the
    ''' specific flag it needs rather than infer one from another.
    ''' </summary>
    Public Property CanEdit As Boolean = False
    ''' <summary>
    ''' The default is an array holding one empty string, not an empty array. Several cases put more
    ''' than one name into a single element: {"Flag_Visible,Flag_Deleted"} is one element, not two.
    ''' A caller checking the array for "Flag_Deleted" must split each element on commas first.
    ''' </summary>
    Public Property EditableFields() As String() = {""}

    ''' <summary>
    ''' Whatever a case assigns here is provisional. The last steps of SetTableData overwrite it
    ''' with Fields.Contains("Flag_Visible"), so the final value follows the column list built for
    ''' this instance, also for tables whose case never mentions the flag.
    ''' </summary>
    Public Property HasFlagVisible As Boolean = False
    ''' <summary>All SQL fields of the table are offered in the IntelliSense of the SQL filter editor.</summary>
    Public Property AllFieldsIntelliSense As Boolean = True
    ''' <summary>
    ''' No case assigns this flag. It is set only at the end of SetTableData, from whether the
    ''' column list contains Flag_1, and stays False for a table without that column.
    ''' </summary>
    Public Property HasFlagKategorie As Boolean = False
    ''' <summary>
    ''' Set at the end of SetTableData from a Flag_Deleted column. EditableFields plays no part, and
    ''' there Flag_Deleted appears only inside the single comma-joined element of tblAtlas,
    ''' tblBeobachter, tblHerkunft, tblLiteratur and tblSammlung.
    ''' </summary>
    Public Property HasFlagDeleted As Boolean = False

    ''' <summary>
    ''' Like HasFlagKategorie, no case sets it. The end of SetTableData derives it from a
    ''' Date_Changed column in the column list, so it is False for every table that lacks one.
    ''' </summary>
    Public Property HasDateChanged As Boolean = False

    ''' <summary>
    ''' Last fallback of both key definitions. It can name a different column from KeyFieldName:
    ''' tblArten, tblEinheiten, tblNachweistyp, tblReproduktion, tblVerhalten and tblTrash put a
    ''' GUID column here and an Int32 column in KeyFieldName, and both key definitions then return
    ''' the Int32 column. Cases that never assign it, such as tblAlter, keep "".
    ''' </summary>
    Public Property GUIDFieldName As String = ""
    ''' <summary>
    ''' Left "" by most cases. Where it is set, in cloud cases such as tblDaten and tblAtlas and in
    ''' tblTrash, it holds the Int32 ID column, for example "ID_Daten". Neither PrimaryKeyDefinition
    ''' nor PrimaryKeyDefinitionCloud reads it, so it has no effect on key resolution.
    ''' </summary>
    Public Property IDFieldName As String = ""

    ''' <summary>
    ''' Nothing converts to the enum value 0. The constructor overwrites it before SetTableData
    ''' reads it.
    ''' </summary>
    Public Property Table As clsTables.eTables = Nothing

    ''' <summary>
    ''' Defaults to False. The tblErrorLog and tblUserSQL cases never assign it.
    ''' </summary>
    Public Property CanCheckUnicode As Boolean = False
    ''' <summary>
    ''' Defaults to True. Only the cases that set it False differ.
    ''' </summary>
    Public Property CanEditReferenzData As Boolean = True

    ''' <summary>
    ''' Defaults to False. Cases such as tblAufnahmeDetails, tblDatenAnzahl, tblLockStatus and most
    ''' link tables with a composite key set it True. tblArtengruppenMapping, tblTablesVisibility
    ''' and tblUserClientDruckerConfig have a composite key but leave it False, so a composite key
    ''' alone does not imply this flag.
    ''' </summary>
    Public Property IsDeleteFirst As Boolean = False

    ''' <summary>
    ''' True only for tblParameter, tblUser, tblUserLog, tblUserLogin, tblUserMaps, tblUserSettings,
    ''' tblUserSQL and tblVersion; every other case keeps False. None of these eight is a reference
    ''' table.
    ''' </summary>
    Public Property EscapeDeleteData As Boolean = False

    ''' <summary>
    ''' Stays Nothing until SetTableData runs, then holds zero or more column names. Many tables add
    ''' none, so callers must handle an empty list.
    ''' </summary>
    Public Property CaptionFields As List(Of String)

    ''' <summary>
    ''' Equals KeyFieldNameCloud in every case that sets both. tblDeletedRecords sets only this one
    ''' ("ID_DR").
    ''' </summary>
    Public Property IdentityFieldNameCloud As String = ""

    Public Property Caption As String
        Get
            ' A blank or whitespace-only caption falls back to TableName. Tables whose case sets
            ' no caption, such as tblDatenGeometrie, tblDatenLog, tblDatenRegionen,
            ' tblMonitoringDaten, tblRinge, tblRingserien, tblRingnummerHistory and
            ' tblUserSettings, therefore display their table name.
            If _Caption.Trim = "" Then Return TableName Else Return _Caption
        End Get
        Set(value As String)
            ' Stored untrimmed. The getter trims only to test for emptiness, so a value with
            ' surrounding spaces is returned with them, and assigning "" or blanks makes the
            ' getter fall back to TableName again.
            _Caption = value
        End Set
    End Property

    ''' <summary>
    ''' Double quotes are kept for reference tables and for tblUserSQL, whose SQLStatement column
    ''' holds SQL text. Every other table answers True.
    ''' </summary>
    Public ReadOnly Property BulkRemoveDoubleQuotes As Boolean
        Get
            ' Checked before the switch on Table, so every table with IsReferenzDBTable True
            ' answers False, whatever its enum value.
            If Me.IsReferenzDBTable Then Return False
            Select Case Table
                ' tblUserSQL leaves IsReferenzDBTable False in its case. Without this entry the
                ' check above would not exempt it, and it would answer True like the other
                ' non-reference tables.
                Case clsTables.eTables.tblUserSQL : Return False
            End Select
            ' Reached by every non-reference table other than tblUserSQL, including an eTables
            ' value without a case, because IsReferenzDBTable then keeps its False default.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The local key is resolved in this order: the explicit composite definition, then
    ''' KeyFieldName, then GUIDFieldName, and finally "". For example, tblDatenGeometrie gives
    ''' "GUID_Daten,EPSG", tblFiles has an empty KeyFieldName and gives "GUID_File", and
    ''' tblDeletedRecords gives "GUID_DR". A composite result is a single comma-joined string that
    ''' callers must split.
    ''' </summary>
    Public ReadOnly Property PrimaryKeyDefinition As String
        Get
            ' Trim is used only for the test, and the stored string is returned unchanged. A
            ' composite definition wins even when KeyFieldName or GUIDFieldName is also filled, so
            ' the order of these checks decides which key callers receive.
            If _PrimaryKeyDefinition.Trim <> "" Then Return _PrimaryKeyDefinition
            ' Checked before GUIDFieldName, so tables that set both to different columns resolve
            ' to this one. tblArten gives "ID_Art" rather than "GUID_Art", and tblTrash gives
            ' "ID_Daten" rather than "GUID_Daten".
            If KeyFieldName.Trim <> "" Then Return KeyFieldName
            ' Reached only when there is no composite definition and KeyFieldName is blank. If
            ' GUIDFieldName is blank too, as for an eTables value without a case, the empty string
            ' below is returned and callers receive no key column at all.
            If GUIDFieldName.Trim <> "" Then Return GUIDFieldName
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The cloud key is resolved in this order: the explicit cloud definition, then
    ''' KeyFieldNameCloud, then the local KeyFieldName, then GUIDFieldName, and finally "". The
    ''' local composite _PrimaryKeyDefinition is never consulted here. For example,
    ''' tblFFHLRTBewertungArten gives "GUID_Bewertung,ID_LRTArt" locally but "ID_Bewertung_Art"
    ''' here. tblDatenDuplikate gives "GUID_Daten,ID_User" locally but "" here.
    ''' </summary>
    Public ReadOnly Property PrimaryKeyDefinitionCloud As String
        Get
            ' Because this check comes first, the cloud key of tblDeletedRecords is the two-column
            ' "GUID_Deleted,ID_Cloud", although its IdentityFieldNameCloud names the single column
            ' "ID_DR".
            If _PrimaryKeyDefinitionCloud.Trim <> "" Then Return _PrimaryKeyDefinitionCloud
            ' For cloud tables this replaces the local GUID key with the Int32 identity column:
            ' tblDaten gives "GUID_Daten" from PrimaryKeyDefinition but "ID_Daten" here.
            If KeyFieldNameCloud.Trim <> "" Then Return KeyFieldNameCloud
            ' Tables without a cloud key reuse their local single key on this line, so both
            ' definitions agree: tblBriefe gives "GUID_Brief" and tblAlter gives "ID_Alter" on
            ' both sides.
            If KeyFieldName.Trim <> "" Then Return KeyFieldName
            ' Reached when the cloud key and KeyFieldName are both blank but a GUID column is
            ' named. tblTextbausteine has no cloud settings and an empty KeyFieldName, so it
            ' resolves here to "GUID_Textbaustein".
            If GUIDFieldName.Trim <> "" Then Return GUIDFieldName
            ' Composite-only tables with no GUID column and no cloud key, such as tblGruppenDaten
            ' or tblWebDateien, end here with "", even though their local definition lists two or
            ' three columns.
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Resets CaptionFields, then assigns the settings for the one matching table. An eTables value
    ''' without a case keeps every default: TableName and Caption stay "", and both key definitions
    ''' resolve to "".
    ''' </summary>
    Private Sub SetTableData()
        ' A new list on every call, so caption fields from a previous call never accumulate.
        CaptionFields = New List(Of String)

        ' Each case is expected to set TableName and the key properties. Properties a case leaves
        ' out keep their declared defaults.
        Select Case Me.Table
            ' Typical reference-table case: an Int32 key, no GUID column and IsReferenzDBTable
            ' True. Both key definitions resolve to "ID_Alter", BulkRemoveDoubleQuotes answers
            ' False, and Caption returns "Altersdefinition", which is also the single caption
            ' field name here.
            Case clsTables.eTables.tblAlter
                TableName = "tblAlter"
                KeyFieldName = "ID_Alter"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                ' Flag_Visible is listed as editable although CanEdit is False. The two settings
                ' are stored side by side and nothing in this class checks one against the other.
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Altersdefinition"
                CaptionFields.Add("Altersdefinition")
            ' GUIDFieldName is not assigned in this case and keeps its "" default, which has the
            ' same effect as the explicit GUIDFieldName = "" in most other Int32 cases. The three
            ' caption fields keep the order in which they are added: RegistrySection,
            ' RegistryFormName, RegistryKey.
            Case clsTables.eTables.tblApplicationConfig
                TableName = "tblApplicationConfig"
                KeyFieldName = "ID_ApplicationConfig"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Anwendungskonfiguration"
                CaptionFields.Add("RegistrySection")
                CaptionFields.Add("RegistryFormName")
                CaptionFields.Add("RegistryKey")
            ' GUIDFieldName and KeyFieldName name different columns here. PrimaryKeyDefinition and
            ' PrimaryKeyDefinitionCloud both return "ID_Art", because KeyFieldName is checked
            ' before GUIDFieldName, so GUID_Art is never returned as a key.
            Case clsTables.eTables.tblArten
                TableName = "tblArten"
                GUIDFieldName = "GUID_Art"
                KeyFieldName = "ID_Art"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Arten"
                CanEditReferenzData = False
                CaptionFields.Add("Art_Deutsch")
                CaptionFields.Add("Art_Wissenschaftlich")
            Case clsTables.eTables.tblArtenDetailGruppen
                TableName = "tblArtenDetailGruppen"
                GUIDFieldName = ""
                KeyFieldName = "ID_ArtenDetailGruppe"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Artendetail-Gruppen"
                CaptionFields.Add("ArtenDetailGruppe")
            Case clsTables.eTables.tblArtenDetailReferenz
                TableName = "tblArtenDetailReferenz"
                GUIDFieldName = ""
                KeyFieldName = "ID_ArtenDetailReferenz"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Artendetail-Referenzen"
                CaptionFields.Add("Referenz")
            Case clsTables.eTables.tblArtenDetails
                TableName = "tblArtenDetails"
                GUIDFieldName = ""
                KeyFieldName = "ID_ArtenDetails"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Arten-Details"
                CanEditReferenzData = False
            Case clsTables.eTables.tblArtenDetailTyp
                TableName = "tblArtenDetailTyp"
                GUIDFieldName = ""
                KeyFieldName = "ID_Referenz"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Arten-Detail-Typen"
                CaptionFields.Add("ArtenDetailTyp")
            Case clsTables.eTables.tblArtengruppen
                TableName = "tblArtengruppen"
                GUIDFieldName = ""
                KeyFieldName = "ID_Gruppe"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Artengruppen"
                CaptionFields.Add("Gruppe")
                CaptionFields.Add("Gruppe_wiss")
            ' Unlike the reference tables around it, this case does not set IsReferenzDBTable. The
            ' link table therefore answers True in BulkRemoveDoubleQuotes, and CanEditReferenzData
            ' keeps its True default.
            Case clsTables.eTables.tblArtengruppenMapping
                TableName = "tblArtengruppenMapping"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                ' Composite key with no single key field and no data type. Without a GUID field
                ' and a cloud key, PrimaryKeyDefinitionCloud resolves to "" for this table.
                _PrimaryKeyDefinition = "ID_SpezielleGruppe,ID_Art"
                Caption = "Spezielle Artengruppe"
            ' IsExcludeReferenzOnSDF is set together with IsReferenzDBTable True, as its
            ' declaration describes. CanCheckUnicode is False here, while most reference tables
            ' nearby set it True.
            Case clsTables.eTables.tblArtenIDMapping
                TableName = "tblArtenIDMapping"
                GUIDFieldName = ""
                KeyFieldName = "ID_ArtenIDMapping"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Arten-ID-Mapping"
                CanEditReferenzData = False
            Case clsTables.eTables.tblArtenImages
                TableName = "tblArtenImages"
                GUIDFieldName = ""
                KeyFieldName = "ID_ArtenImage"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Arten-Bilder"
                CanEditReferenzData = False
            Case clsTables.eTables.tblArtenMemos
                TableName = "tblArtenMemos"
                GUIDFieldName = ""
                ' Keyed by ID_Art, the same key name as tblArten.
                KeyFieldName = "ID_Art"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Arten-Memos"
                CanEditReferenzData = False
            Case clsTables.eTables.tblArtenMemosBundesland
                TableName = "tblArtenMemosBundesland"
                GUIDFieldName = ""
                KeyFieldName = "ID_ArtenMemoBundesland"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Arten-Memos (Bundesland)"
                CanEditReferenzData = False
            Case clsTables.eTables.tblArtenPhaenogramm
                TableName = "tblArtenPhaenogramm"
                GUIDFieldName = ""
                KeyFieldName = "ID_Phaenogramm"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Arten-Phänogramme"
                CanEditReferenzData = False
            Case clsTables.eTables.tblArtenPhaenogrammTyp
                TableName = "tblArtenPhaenogrammTyp"
                GUIDFieldName = ""
                KeyFieldName = "ID_Phaenogrammtyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Arten-Phänogramm-Typen"
                CaptionFields.Add("Phaenogrammtyp")
            Case clsTables.eTables.tblArtenRegion
                TableName = "tblArtenRegion"
                GUIDFieldName = ""
                KeyFieldName = "ID_ArtenRegion"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Arten-Regionen"
                CaptionFields.Add("ArtenRegion")
            Case clsTables.eTables.tblArtenRegionMapping
                TableName = "tblArtenRegionMapping"
                GUIDFieldName = ""
                KeyFieldName = "ID_Mapping"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Arten-Regionen-Mapping"
                CanEditReferenzData = False
            Case clsTables.eTables.tblArtenRegionTyp
                TableName = "tblArtenRegionTyp"
                GUIDFieldName = ""
                KeyFieldName = "ID_ArtenRegionTyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Arten-Regionen-Typ"
                CaptionFields.Add("Bezeichnung")
            ' A third table keyed by "ID_Art", next to tblArten and tblArtenMemos, so KeyFieldName
            ' alone does not identify a table. No caption field is added, which leaves
            ' CaptionFields as an empty list.
            Case clsTables.eTables.tblArtenRLStand
                TableName = "tblArtenRLStand"
                GUIDFieldName = ""
                KeyFieldName = "ID_Art"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                Caption = "Rote Liste Stand"
            Case clsTables.eTables.tblArtenSecundum
                TableName = "tblArtenSecundum"
                GUIDFieldName = ""
                KeyFieldName = "ID_Secundum"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Secundum"
                CaptionFields.Add("Secundum")
            Case clsTables.eTables.tblArtenTyp
                TableName = "tblArtenTyp"
                GUIDFieldName = ""
                KeyFieldName = "ID_ArtenTyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Arten-Typen"
                CaptionFields.Add("Artentyp")
            Case clsTables.eTables.tblAtlas
                TableName = "tblAtlas"
                GUIDFieldName = "GUID_Atlas"
                KeyFieldName = "GUID_Atlas"
                KeyFieldDataType = GetType(System.Guid)
                ' Pattern for cloud tables: the local key is a GUID column, while the cloud key
                ' and identity column is an Int32 ID column. PrimaryKeyDefinition gives
                ' "GUID_Atlas" and PrimaryKeyDefinitionCloud gives "ID_Atlas".
                Me.KeyFieldNameCloud = "ID_Atlas"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Atlas"
                Me.IDFieldName = "ID_Atlas"
                CanEdit = True
                ' One element holding two names; split on the comma before use.
                EditableFields = {"Flag_Visible,Flag_Deleted"}
                CanCheckUnicode = True
                Caption = "Atlas"
                ' Caption is the display text of the table and CaptionFieldName is a column name.
                ' Here both happen to be "Atlas"; in tblBeobachter and tblGeometrie they differ.
                CaptionFieldName = "Atlas"
            ' Same cloud pattern as tblAtlas but with CanEdit False and EditableFields holding a
            ' single empty element. IDFieldName is assigned before KeyFieldDataType here, which
            ' changes nothing because the assignments do not depend on each other.
            Case clsTables.eTables.tblAufnahme
                TableName = "tblAufnahme"
                GUIDFieldName = "GUID_Aufnahme"
                KeyFieldName = "GUID_Aufnahme"
                Me.IDFieldName = "ID_Aufnahme"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Aufnahme"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Aufnahme"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Aufnahmen"
            ' No IDFieldName is assigned, so it stays "" although ID_Detail is named as the cloud
            ' identity column. IsDeleteFirst is True here, while tblAufnahme above leaves it
            ' False.
            Case clsTables.eTables.tblAufnahmeDetails
                TableName = "tblAufnahmeDetails"
                GUIDFieldName = "GUID_Detail"
                KeyFieldName = "GUID_Detail"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Detail"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Detail"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Aufnahme-Details"
                Me.IsDeleteFirst = True
            ' CaptionFieldName "Beobachter" differs from the long display Caption, so code that
            ' needs a column for row captions must read CaptionFieldName, not Caption.
            Case clsTables.eTables.tblBeobachter
                TableName = "tblBeobachter"
                GUIDFieldName = "GUID_Beobachter"
                KeyFieldName = "GUID_Beobachter"
                Me.IDFieldName = "ID_Beobachter"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Beobachter"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Beobachter"
                CanEdit = True
                EditableFields = {"Flag_Visible,Flag_Deleted"}
                CanCheckUnicode = True
                Caption = "Beobachter / Bestimmer / Beringer / Behörden"
                CaptionFieldName = "Beobachter"
            ' Cloud pattern with CanEdit True and IsDeleteFirst True. The cloud key name
            ' "ID_Mapping" is also the key of tblLiteraturMapping, tblArtenRegionMapping and
            ' tblInterfaceMapping, so key names are unique only together with TableName.
            Case clsTables.eTables.tblBeobachterMapping
                TableName = "tblBeobachterMapping"
                GUIDFieldName = "GUID_Mapping"
                KeyFieldName = "GUID_Mapping"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Mapping"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Mapping"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Beobachter-Mapping"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblBeobachterLizenzen
                TableName = "tblBeobachterLizenzen"
                GUIDFieldName = "GUID_BeobachterLizenz"
                KeyFieldName = "GUID_BeobachterLizenz"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_BeobachterLizenz"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_BeobachterLizenz"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Beringer-Lizenzen"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblBesatz
                TableName = "tblBesatz"
                GUIDFieldName = ""
                KeyFieldName = "ID_Besatz"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Besatz"
            Case clsTables.eTables.tblBiotop
                TableName = "tblBiotop"
                GUIDFieldName = ""
                KeyFieldName = "ID_Biotop"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                Caption = "Biotoptypen"
                CaptionFields.Add("Biotop")
            Case clsTables.eTables.tblBiotopReferenz
                TableName = "tblBiotopReferenz"
                GUIDFieldName = ""
                KeyFieldName = "ID_BiotopTyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Biotope (Referenzen)"
                CanEditReferenzData = False
                CaptionFields.Add("Biotoptyp")
            ' A GUID key with no cloud settings: IsCloudDBDataTable stays False, and
            ' PrimaryKeyDefinitionCloud falls back to the local "GUID_Brief" through KeyFieldName.
            Case clsTables.eTables.tblBriefe
                TableName = "tblBriefe"
                GUIDFieldName = "GUID_Brief"
                KeyFieldName = "GUID_Brief"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Briefe"
            Case clsTables.eTables.tblCheckGroups
                TableName = "tblCheckGroups"
                GUIDFieldName = ""
                KeyFieldName = "ID_CheckGroup"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                Caption = "Prüfgruppen"
                CaptionFields.Add("CheckGroup")
            Case clsTables.eTables.tblCheckItems
                TableName = "tblCheckItems"
                GUIDFieldName = ""
                KeyFieldName = "ID_CheckItem"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                Caption = "Prüfschritte"
                CaptionFields.Add("Caption")
            Case clsTables.eTables.tblConfigWMS
                TableName = "tblConfigWMS"
                GUIDFieldName = ""
                KeyFieldName = "ID_WMS"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                Caption = "WMS-Dienste"
                CaptionFields.Add("Bundesland")
                CaptionFields.Add("Layer")
            Case clsTables.eTables.tblConfigWMTS
                TableName = "tblConfigWMTS"
                GUIDFieldName = ""
                KeyFieldName = "ID_WMTS"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                Caption = "WMTS-Dienste"
                CaptionFields.Add("Bundesland")
                CaptionFields.Add("Caption")
            ' The central cloud case, written with explicit Me. qualifiers, which behave exactly
            ' like the unqualified assignments elsewhere. The local key "GUID_Daten" has type
            ' Guid, and the cloud key and identity "ID_Daten" have type Int32.
            Case clsTables.eTables.tblDaten
                TableName = "tblDaten"
                Me.GUIDFieldName = "GUID_Daten"
                Me.KeyFieldName = "GUID_Daten"
                Me.IDFieldName = "ID_Daten"
                Me.KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Daten"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                Me.IdentityFieldNameCloud = "ID_Daten"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Beobachtungen"
            Case clsTables.eTables.tblDatenAnzahl
                TableName = "tblDatenAnzahl"
                Me.GUIDFieldName = "GUID_DatenAnzahl"
                Me.KeyFieldName = "GUID_DatenAnzahl"
                Me.KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_DatenAnzahl"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                Me.IdentityFieldNameCloud = "ID_DatenAnzahl"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Anzahlwerte zu Beobachtungen"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblDatenbankherkunft
                TableName = "tblDatenbankherkunft"
                GUIDFieldName = "GUID_Datenbankherkunft"
                KeyFieldName = "GUID_Datenbankherkunft"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Datenbankherkunft"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Datenbankherkunft"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Datenbankherkunft"
            Case clsTables.eTables.tblDatenDuplikate
                TableName = "tblDatenDuplikate"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                ' Composite local key only. With no GUID or cloud key, PrimaryKeyDefinitionCloud
                ' resolves to "".
                _PrimaryKeyDefinition = "GUID_Daten,ID_User"
                Caption = "Duplikate für Beobachtungen"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblDatenGeometrie
                TableName = "tblDatenGeometrie"
                ' GUIDFieldName is set while KeyFieldName is empty. Locally the composite
                ' "GUID_Daten,EPSG" wins, but PrimaryKeyDefinitionCloud falls through to
                ' "GUID_Daten".
                GUIDFieldName = "GUID_Daten"
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Daten,EPSG"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = False
                Me.IsDeleteFirst = True
            ' A GUID key without cloud settings and without a caption. Both key definitions return
            ' "GUID_Log".
            Case clsTables.eTables.tblDatenLog
                TableName = "tblDatenLog"
                GUIDFieldName = "GUID_Log"
                KeyFieldName = "GUID_Log"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblDatenRegionen
                TableName = "tblDatenRegionen"
                GUIDFieldName = ""
                KeyFieldName = "ID_DatenRegion"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Me.IsDeleteFirst = True
            ' The local key has the same name as tblDaten's, GUID_Daten, while the cloud key
            ' ID_DatenZusatz differs from tblDaten's ID_Daten. Code that translates local keys to
            ' cloud keys must take both names from this table's own settings.
            Case clsTables.eTables.tblDatenZusatz
                TableName = "tblDatenZusatz"
                GUIDFieldName = "GUID_Daten"
                KeyFieldName = "GUID_Daten"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_DatenZusatz"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_DatenZusatz"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Datenzusatz"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblDeckungsgrad
                TableName = "tblDeckungsgrad"
                GUIDFieldName = ""
                KeyFieldName = "ID_Deckungsgrad"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Deckungsgrad"
                CaptionFields.Add("Deckungsgrad")
            Case clsTables.eTables.tblDeletedArten
                TableName = "tblDeletedArten"
                GUIDFieldName = ""
                KeyFieldName = "ID_Art_Old"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                Caption = "Gelöschte Arten"
                CanEditReferenzData = False
                IsExcludeReferenzOnSDF = True
            ' KeyFieldNameCloud and KeyFieldDataTypeCloud are not set, so the cloud data type
            ' stays Nothing even though PrimaryKeyDefinitionCloud returns a two-column key. The
            ' local type Guid belongs to GUID_DR, which is reached through GUIDFieldName.
            Case clsTables.eTables.tblDeletedRecords
                TableName = "tblDeletedRecords"
                GUIDFieldName = "GUID_DR"
                ' There is no local key field, so PrimaryKeyDefinition resolves to "GUID_DR". The
                ' cloud side uses the explicit composite "GUID_Deleted,ID_Cloud".
                ' IsCloudDBDataTable stays False even though cloud settings are given.
                KeyFieldName = ""
                KeyFieldDataType = GetType(System.Guid)
                Me.IdentityFieldNameCloud = "ID_DR"
                _PrimaryKeyDefinitionCloud = "GUID_Deleted,ID_Cloud"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Gelöschte Einträge"
            ' GUIDFieldName is not assigned here, as in tblAlter, tblApplicationConfig,
            ' tblGeographicItems, tblInterfaceMapping, tblInvalidRefListItems and tblOrtssuche. It
            ' keeps the "" default, so key resolution stops at KeyFieldName.
            Case clsTables.eTables.tblDescriptionRefListItems
                TableName = "tblDescriptionRefListItems"
                KeyFieldName = "ID_DescriptionRefListItem"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Beschreibungen für Referenzlisteneinträge"
            Case clsTables.eTables.tblDetails
                TableName = "tblDetails"
                GUIDFieldName = "GUID_Details"
                KeyFieldName = "GUID_Details"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Details"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Details"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Beobachtungsdetails"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblEinheiten
                TableName = "tblEinheiten"
                GUIDFieldName = "GUID_Einheit"
                KeyFieldName = "ID_Einheit"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Einheiten"
                CaptionFields.Add("Einheit")
            Case clsTables.eTables.tblErrorLog
                TableName = "tblErrorLog"
                GUIDFieldName = ""
                KeyFieldName = "ID_Err"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                ' CanCheckUnicode is not assigned and stays False.
                Caption = "Fehlerprotokoll"
            Case clsTables.eTables.tblExporte
                TableName = "tblExporte"
                GUIDFieldName = "GUID_Export"
                KeyFieldName = "GUID_Export"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Exporte"
            Case clsTables.eTables.tblExporteMapping
                TableName = "tblExporteMapping"
                GUIDFieldName = "GUID_ExportMapping"
                KeyFieldName = "GUID_ExportMapping"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Exporte"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblFFHBewertung
                TableName = "tblFFHBewertung"
                GUIDFieldName = "GUID_Bewertung"
                KeyFieldName = "GUID_Bewertung"
                Me.IDFieldName = "ID_Bewertung"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Bewertung"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Bewertung"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "FFH-Bewertungen (Arten)"
            ' A reference table with CanEdit True and Flag_Visible editable, while most reference
            ' tables set CanEdit False. CanEditReferenzData is not assigned and keeps its True
            ' default.
            Case clsTables.eTables.tblFFHKBS
                TableName = "tblFFHKBS"
                GUIDFieldName = ""
                KeyFieldName = "ID_KBS"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "FFH: Bewertungsmerkmale (Arten)"
            Case clsTables.eTables.tblFFHKBSLRT
                TableName = "tblFFHKBSLRT"
                GUIDFieldName = ""
                KeyFieldName = "ID_KBSLRT"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "FFH: Bewertungsmerkmale (LRT)"
            Case clsTables.eTables.tblFFHLRT
                TableName = "tblFFHLRT"
                GUIDFieldName = ""
                KeyFieldName = "ID_LRT"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "FFH: LRT-Typen"
                CaptionFields.Add("CodeFFH")
                CaptionFields.Add("Bezeichnung")
            Case clsTables.eTables.tblFFHLRTArten
                TableName = "tblFFHLRTArten"
                GUIDFieldName = ""
                KeyFieldName = "ID_LRTArt"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "FFH: LRT-Arten"
            Case clsTables.eTables.tblFFHLRTArtenListen
                TableName = "tblFFHLRTArtenListen"
                GUIDFieldName = ""
                KeyFieldName = "ID_LRTArtenliste"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "FFH: LRT-Artenlisten"
                CaptionFields.Add("Bezeichnung")
            ' Uses the same key names as tblFFHBewertung, GUID_Bewertung locally and ID_Bewertung
            ' in the cloud, including IDFieldName. Only TableName tells the two configurations
            ' apart when keys are resolved.
            Case clsTables.eTables.tblFFHLRTBewertung
                TableName = "tblFFHLRTBewertung"
                GUIDFieldName = "GUID_Bewertung"
                KeyFieldName = "GUID_Bewertung"
                Me.IDFieldName = "ID_Bewertung"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Bewertung"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Bewertung"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "FFH-Bewertungen (LRT)"
            Case clsTables.eTables.tblFFHLRTBewertungArten
                TableName = "tblFFHLRTBewertungArten"
                GUIDFieldName = ""
                KeyFieldName = ""
                ' KeyFieldDataType Nothing describes the local composite key, while the cloud
                ' single key has KeyFieldDataTypeCloud Int32. A caller must read the type that
                ' belongs to the side, local or cloud, it works with.
                KeyFieldDataType = Nothing
                Me.KeyFieldNameCloud = "ID_Bewertung_Art"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Bewertung_Art"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                ' The local key is the composite definition, while the cloud key is the single
                ' identity column ID_Bewertung_Art.
                _PrimaryKeyDefinition = "GUID_Bewertung,ID_LRTArt"
                Caption = "FFH-Bewertungen (LRT-Artenzuordnung)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblFFHKBSLog
                TableName = "tblFFHKBSLog"
                GUIDFieldName = ""
                KeyFieldName = "ID_KBSLog"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "FFH: Bewertungsmerkmale (Änderungsprotokoll, Arten)"
            Case clsTables.eTables.tblFFHKBSLRTLog
                TableName = "tblFFHKBSLRTLog"
                GUIDFieldName = ""
                KeyFieldName = "ID_KBSLRTLog"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "FFH: Bewertungsmerkmale (Änderungsprotokoll, LRT)"
            Case clsTables.eTables.tblFiles
                TableName = "tblFiles"
                GUIDFieldName = "GUID_File"
                ' Without a KeyFieldName, the local key resolves through GUIDFieldName to
                ' "GUID_File", which is why KeyFieldDataType is Guid.
                KeyFieldName = ""
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_File"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_File"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Bilder & Dokumente"
            Case clsTables.eTables.tblFilesMapping
                TableName = "tblFilesMapping"
                GUIDFieldName = "GUID_FileMapping"
                ' As for tblFiles, the local key resolves to "GUID_FileMapping".
                KeyFieldName = ""
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_FileMapping"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_FileMapping"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Bilder & Dokumente"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblFlaechendeckung
                TableName = "tblFlaechendeckung"
                GUIDFieldName = ""
                KeyFieldName = "ID_Flaechendeckung"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Flächendeckung"
                CaptionFields.Add("Flaechendeckung")
            Case clsTables.eTables.tblGeographicItems
                TableName = "tblGeographicItems"
                KeyFieldName = "ID_GeographicItem"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Geographische Elemente"
                CaptionFields.Add("GeographicItem")
            ' Caption "Orte & Gebiete" and CaptionFieldName "Ortsbezeichnung" differ. CanEdit is
            ' False, so EditableFields holds only the empty element, unlike the other tables with
            ' a CaptionFieldName, which set CanEdit True.
            Case clsTables.eTables.tblGeometrie
                TableName = "tblGeometrie"
                GUIDFieldName = "GUID_Ort"
                KeyFieldName = "GUID_Ort"
                Me.IDFieldName = "ID_Ort"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Ort"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Ort"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Orte & Gebiete"
                CaptionFieldName = "Ortsbezeichnung"
            ' Same key names as tblAufnahmeDetails: GUID_Detail locally and ID_Detail in the
            ' cloud. Only TableName distinguishes the two when key definitions are compared.
            Case clsTables.eTables.tblGeometrieDetails
                TableName = "tblGeometrieDetails"
                GUIDFieldName = "GUID_Detail"
                KeyFieldName = "GUID_Detail"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Detail"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Detail"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Geometrie-Details"
                Me.IsDeleteFirst = True

            ' Same local key GUID_Ort as tblGeometrie but no cloud settings.
            ' PrimaryKeyDefinitionCloud therefore returns "GUID_Ort" here instead of
            ' tblGeometrie's "ID_Ort".
            Case clsTables.eTables.tblGeometrieGeometrie
                TableName = "tblGeometrieGeometrie"
                GUIDFieldName = "GUID_Ort"
                KeyFieldName = "GUID_Ort"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Geometrie-Daten für Orte & Gebiete"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGeometrieJournal
                TableName = "tblGeometrieJournal"
                GUIDFieldName = "GUID_GeometrieJournal"
                KeyFieldName = "GUID_GeometrieJournal"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_GeometrieJournal"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_GeometrieJournal"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Geometrie-Journal"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGeometrieOrtstypen
                TableName = "tblGeometrieOrtstypen"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                Me.KeyFieldNameCloud = "ID_GeometrieOrtstyp"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_GeometrieOrtstyp"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                ' The local key is the composite "GUID_Ort,ID_Ortstyp". The cloud key is
                ' ID_GeometrieOrtstyp.
                _PrimaryKeyDefinition = "GUID_Ort,ID_Ortstyp"
                Caption = "Ortstypen-Mapping"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGeometrieReferenzen
                TableName = "tblGeometrieReferenzen"
                GUIDFieldName = ""
                KeyFieldName = "ID_Referenz"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                ' Replaced after the Select by whether the table really has a Flag_Visible column.
                HasFlagVisible = True
                Caption = "Geometrie-Referenzen"
                CaptionFields.Add("Referenz")
                CaptionFields.Add("Wert")
            Case clsTables.eTables.tblGeometrieRegionMapping
                TableName = "tblGeometrieRegionMapping"
                GUIDFieldName = "GUID_GeometrieRegionMapping"
                KeyFieldName = "GUID_GeometrieRegionMapping"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_GeometrieRegionMapping"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_GeometrieRegionMapping"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Mapping für Orte & Gebiete und Regionen"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGeometrieShapeData
                TableName = "tblGeometrieShapeData"
                GUIDFieldName = "GUID_GeometrieShapeData"
                KeyFieldName = "GUID_GeometrieShapeData"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_GeometrieShapeData"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_GeometrieShapeData"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Geometrie-Shape-Daten"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGeometrieTimeLine
                TableName = "tblGeometrieTimeLine"
                GUIDFieldName = "GUID_GeometrieTimeLine"
                KeyFieldName = "GUID_GeometrieTimeLine"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_GeometrieTimeLine"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_GeometrieTimeLine"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Geometrie-Timeline"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGeometrieZusatzinfo
                TableName = "tblGeometrieZusatzinfo"
                GUIDFieldName = ""
                KeyFieldName = "ID_Zusatzinfo"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Geometrie-Zusatzinfo"
                CaptionFields.Add("Kategorie")
                CaptionFields.Add("Kriterium")
            Case clsTables.eTables.tblGewaessertyp
                TableName = "tblGewaessertyp"
                GUIDFieldName = ""
                KeyFieldName = "ID_Gewaessertyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Gewässertypen"
                CaptionFields.Add("Gewaessertyp")
            Case clsTables.eTables.tblHabitat
                TableName = "tblHabitat"
                GUIDFieldName = ""
                KeyFieldName = "ID_Habitat"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Habitate"
                CaptionFields.Add("Habitat")
            Case clsTables.eTables.tblHangplatz
                TableName = "tblHangplatz"
                GUIDFieldName = ""
                KeyFieldName = "ID_Hangplatz"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Hangplätze"
                CaptionFields.Add("Hangplatz")
            Case clsTables.eTables.tblHerausgabegenauigkeit
                TableName = "tblHerausgabegenauigkeit"
                GUIDFieldName = ""
                KeyFieldName = "ID_Herausgabegenauigkeit"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Herausgabegenauigkeit"
                CaptionFields.Add("Herausgabegenauigkeit")
            Case clsTables.eTables.tblHerkunft
                TableName = "tblHerkunft"
                GUIDFieldName = "GUID_Herkunft"
                KeyFieldName = "GUID_Herkunft"
                Me.IDFieldName = "ID_Herkunft"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Herkunft"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Herkunft"
                CanEdit = True
                EditableFields = {"Flag_Visible,Flag_Deleted"}
                CanCheckUnicode = True
                Caption = "Herkunft / Projekt / Kartierprogramm"
                CaptionFieldName = "Herkunft"
            Case clsTables.eTables.tblImporte
                TableName = "tblImporte"
                GUIDFieldName = "GUID_Import"
                KeyFieldName = "GUID_Import"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Import"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Import"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Importe"
            Case clsTables.eTables.tblInterfaceMapping
                TableName = "tblInterfaceMapping"
                KeyFieldName = "ID_Mapping"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Schnittstellen-Mapping"
            Case clsTables.eTables.tblInvalidRefListItems
                TableName = "tblInvalidRefListItems"
                KeyFieldName = "ID_InvalidRefListItem"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Ungültige Referenzlisteneinträge"
            Case clsTables.eTables.tblKastentyp
                TableName = "tblKastentyp"
                GUIDFieldName = ""
                KeyFieldName = "ID_Kastentyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Fledermauskastentypen"
                CaptionFields.Add("Kastentyp")
            Case clsTables.eTables.tblKategorie
                TableName = "tblKategorie"
                GUIDFieldName = ""
                KeyFieldName = "ID_Kategorie"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                Caption = "Artenkategorien"
                CaptionFields.Add("Kategorie")
            Case clsTables.eTables.tblKorrekturElemente
                TableName = "tblKorrekturElemente"
                GUIDFieldName = "GUID_KorrekturElement"
                KeyFieldName = "GUID_KorrekturElement"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_KorrekturElement"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_KorrekturElement"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Korrekturliste"
            ' Unlike tblKorrekturElemente just above, this case has no cloud settings, so
            ' IsCloudDBDataTable stays False and the cloud key falls back to
            ' "GUID_KorrekturInformationen".
            Case clsTables.eTables.tblKorrekturInformationen
                TableName = "tblKorrekturInformationen"
                GUIDFieldName = "GUID_KorrekturInformationen"
                KeyFieldName = "GUID_KorrekturInformationen"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Korrektur-Informationen"
            Case clsTables.eTables.tblLage
                TableName = "tblLage"
                GUIDFieldName = ""
                KeyFieldName = "ID_Lage"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Lage"
                CaptionFields.Add("Lage")
            Case clsTables.eTables.tblLandschaftstyp
                TableName = "tblLandschaftstyp"
                GUIDFieldName = ""
                KeyFieldName = "ID_Landschaftstyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Landschaftstypen"
                CaptionFields.Add("Landschaftstyp")
            Case clsTables.eTables.tblLiteratur
                TableName = "tblLiteratur"
                GUIDFieldName = "GUID_Literatur"
                KeyFieldName = "GUID_Literatur"
                Me.IDFieldName = "ID_Literatur"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Literatur"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Literatur"
                CanEdit = True
                EditableFields = {"Flag_Visible,Flag_Deleted"}
                CanCheckUnicode = True
                Caption = "Literaturzitate"
            Case clsTables.eTables.tblLiteraturMapping
                TableName = "tblLiteraturMapping"
                GUIDFieldName = ""
                ' One of the few cloud tables keyed by the same Int32 column locally and in the
                ' cloud.
                KeyFieldName = "ID_Mapping"
                Me.IDFieldName = "ID_Mapping"
                KeyFieldDataType = GetType(Int32)
                Me.KeyFieldNameCloud = "ID_Mapping"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Mapping"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Literatur-Mapping"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblLockStatus
                TableName = "tblLockStatus"
                GUIDFieldName = "GUID_Item"
                ' The local key resolves through GUIDFieldName to "GUID_Item".
                KeyFieldName = ""
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Item"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Item"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Änderungsschutz"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblLog
                TableName = "tblLog"
                GUIDFieldName = ""
                KeyFieldName = "ID_Log"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Aktivitätsprotokoll"
            Case clsTables.eTables.tblMaterial
                TableName = "tblMaterial"
                GUIDFieldName = ""
                KeyFieldName = "ID_Material"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Material"
                CaptionFields.Add("Material")
            Case clsTables.eTables.tblMerkmal
                TableName = "tblMerkmal"
                GUIDFieldName = ""
                ' One of the few tables keyed by a String column.
                KeyFieldName = "Merkmal"
                KeyFieldDataType = GetType(System.String)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Merkmale"
            Case clsTables.eTables.tblMonitoringDaten
                TableName = "tblMonitoringDaten"
                Me.GUIDFieldName = "GUID_MonitoringDaten"
                Me.KeyFieldName = "GUID_MonitoringDaten"
                Me.IDFieldName = "ID_MonitoringDaten"
                Me.KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_MonitoringDaten"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                Me.IdentityFieldNameCloud = "ID_MonitoringDaten"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
            ' No caption is set, so Caption returns "tblMonitoringDaten".
            Case clsTables.eTables.tblMonitoringParameter
                TableName = "tblMonitoringParameter"
                GUIDFieldName = ""
                KeyFieldName = "ID_Parameter"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Monitoring-Parameter"
                CaptionFields.Add("Parameter")
            Case clsTables.eTables.tblMonitoringReferenz
                TableName = "tblMonitoringReferenz"
                GUIDFieldName = ""
                KeyFieldName = "ID_Referenz"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Monitoring-Referenz"
                CaptionFields.Add("Parameter")
                CaptionFields.Add("Referenz")
            Case clsTables.eTables.tblMonitoringTyp
                TableName = "tblMonitoringTyp"
                GUIDFieldName = ""
                KeyFieldName = "ID_MonitoringTyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Monitoring-Typen"
                CaptionFields.Add("MonitoringTyp")
            ' Another table with a GUID column and a separate Int32 key. Both key definitions
            ' return "ID_Nachweistyp", never "GUID_Nachweistyp".
            Case clsTables.eTables.tblNachweistyp
                TableName = "tblNachweistyp"
                GUIDFieldName = "GUID_Nachweistyp"
                KeyFieldName = "ID_Nachweistyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Nachweistypen"
                CaptionFields.Add("Nachweistyp")
            Case clsTables.eTables.tblNestVerweise
                TableName = "tblNestVerweise"
                GUIDFieldName = "GUID_Verweis"
                KeyFieldName = "GUID_Verweis"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Verweis"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Verweis"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Verweise"
            Case clsTables.eTables.tblOrtssuche
                TableName = "tblOrtssuche"
                KeyFieldName = "ID_Ortssuche"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                IsExcludeReferenzOnSDF = True
                Caption = "Ortssuche"
                CaptionFields.Add("Province")
                CaptionFields.Add("Name")
            Case clsTables.eTables.tblOrtstyp
                TableName = "tblOrtstyp"
                GUIDFieldName = ""
                KeyFieldName = "ID_Ortstyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Ortstypen"
                CaptionFields.Add("Ortstyp")
            ' Shares the key name ID_Parameter with tblMonitoringParameter, but only this case
            ' sets EscapeDeleteData and leaves IsReferenzDBTable False. The key name alone
            ' therefore does not decide delete handling or quote removal.
            Case clsTables.eTables.tblParameter
                TableName = "tblParameter"
                GUIDFieldName = ""
                KeyFieldName = "ID_Parameter"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "System-Parameter"
                Me.EscapeDeleteData = True
            Case clsTables.eTables.tblProtokoll
                TableName = "tblProtokoll"
                GUIDFieldName = ""
                KeyFieldName = "ID_Protokoll"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                ' Captions are not unique across tables (tblUser uses the same text, as do
                ' tblExporte/tblExporteMapping and tblFiles/tblFilesMapping), so captions cannot
                ' identify a table.
                Caption = "Datenbankbenutzer"
            Case clsTables.eTables.tblQualitaet
                TableName = "tblQualitaet"
                GUIDFieldName = ""
                KeyFieldName = "ID_Qualitaet"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Qualität"
                CaptionFields.Add("Qualitaet")
            Case clsTables.eTables.tblQuartiertyp
                TableName = "tblQuartiertyp"
                GUIDFieldName = ""
                KeyFieldName = "ID_Quartiertyp"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Quartiertypen"
                CaptionFields.Add("Quartiertyp")
            ' A cloud table with CanCheckUnicode False, like tblRingausgabe, tblRinge,
            ' tblLockStatus and tblGeometrieRegionMapping. UnicodeFields still lists flagged
            ' String columns, since it never reads CanCheckUnicode.
            Case clsTables.eTables.tblRegionen
                TableName = "tblRegionen"
                GUIDFieldName = "GUID_Region"
                KeyFieldName = "GUID_Region"
                Me.IDFieldName = "ID_Region"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Region"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Region"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Regionen"

            ' The key column Chr_Old is declared Int32, so key values for this table are numbers,
            ' and filters built from KeyFieldDataType must use Int32 values.
            Case clsTables.eTables.tblReplaceChar
                TableName = "tblReplaceChar"
                GUIDFieldName = ""
                KeyFieldName = "Chr_Old"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                Caption = "Zeichenersetzung"
            Case clsTables.eTables.tblReproduktion
                TableName = "tblReproduktion"
                GUIDFieldName = "GUID_Reproduktion"
                KeyFieldName = "ID_Reproduktion"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Reproduktion"
                CaptionFields.Add("Reproduktion")
            Case clsTables.eTables.tblRevierstatus
                TableName = "tblRevierstatus"
                GUIDFieldName = ""
                KeyFieldName = "ID_Revierstatus"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Revierstatus"
                CaptionFields.Add("Revierstatus")
            Case clsTables.eTables.tblRingausgabe
                TableName = "tblRingausgabe"
                GUIDFieldName = "GUID_Ausgabe"
                KeyFieldName = "GUID_Ausgabe"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Ausgabe"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Ausgabe"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Ringausgabe"
            Case clsTables.eTables.tblRingnummerAlias
                TableName = "tblRingnummerAlias"
                GUIDFieldName = "GUID_RingnummerAlias"
                KeyFieldName = "GUID_RingnummerAlias"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_RingnummerAlias"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_RingnummerAlias"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Ringnummer-Alias"
            Case clsTables.eTables.tblRingnummerHistory
                TableName = "tblRingnummerHistory"
                GUIDFieldName = "GUID_RingHistory"
                KeyFieldName = "GUID_RingHistory"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_RingHistory"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_RingHistory"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
            Case clsTables.eTables.tblRinge
                TableName = "tblRinge"
                GUIDFieldName = "GUID_Ring"
                KeyFieldName = "GUID_Ring"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Ring"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Ring"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = False
            Case clsTables.eTables.tblRingserien
                TableName = "tblRingserien"
                GUIDFieldName = "GUID_Ringserie"
                KeyFieldName = "GUID_Ringserie"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Ringserie"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Ringserie"
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = False
            Case clsTables.eTables.tblSammlung
                TableName = "tblSammlung"
                GUIDFieldName = "GUID_Sammlung"
                KeyFieldName = "GUID_Sammlung"
                Me.IDFieldName = "ID_Sammlung"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_Sammlung"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_Sammlung"
                CanEdit = True
                EditableFields = {"Flag_Visible,Flag_Deleted"}
                CanCheckUnicode = True
                Caption = "Sammlungen"
                CaptionFieldName = "Sammlung"

            Case clsTables.eTables.tblSchichten
                TableName = "tblSchichten"
                GUIDFieldName = ""
                KeyFieldName = "ID_Schicht"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Schichten"
                CaptionFields.Add("Schicht")
            ' Not marked as a reference table, so BulkRemoveDoubleQuotes answers True. Its key
            ' name ID_SpezielleGruppe is also the first column of tblArtengruppenMapping's
            ' composite key.
            Case clsTables.eTables.tblSpezielleArtengruppen
                TableName = "tblSpezielleArtengruppen"
                GUIDFieldName = ""
                KeyFieldName = "ID_SpezielleGruppe"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                Caption = "Spezielle Artengruppen"
            Case clsTables.eTables.tblSprache
                TableName = "tblSprache"
                GUIDFieldName = ""
                KeyFieldName = "ID_Sprache"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Sprachen"
                CaptionFields.Add("Sprache")
            Case clsTables.eTables.tblSQL
                TableName = "tblSQL"
                GUIDFieldName = ""
                KeyFieldName = "ID_SQL"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                IsReferenzDBTable = True
                Caption = "SQL-Statements"
            Case clsTables.eTables.tblStadium
                TableName = "tblStadium"
                GUIDFieldName = ""
                KeyFieldName = "ID_Stadium"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Stadium"
                CaptionFields.Add("Stadium")
            Case clsTables.eTables.tblSubstrat
                TableName = "tblSubstrat"
                GUIDFieldName = ""
                KeyFieldName = "ID_Substrat"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Substrat"
                CaptionFields.Add("Substrat")
            Case clsTables.eTables.tblSubstratzustand
                TableName = "tblSubstratzustand"
                GUIDFieldName = ""
                KeyFieldName = "ID_Substratzustand"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Substratzustand"
                CaptionFields.Add("Substratzustand")
            Case clsTables.eTables.tblTextbausteine
                TableName = "tblTextbausteine"
                GUIDFieldName = "GUID_Textbaustein"
                ' EditableFields is not assigned, so it keeps the default single empty element.
                ' The local key resolves to "GUID_Textbaustein".
                KeyFieldName = ""
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = True
                CanCheckUnicode = True
                Caption = "Textbausteine"
            Case clsTables.eTables.tblToleranz
                TableName = "tblToleranz"
                GUIDFieldName = ""
                KeyFieldName = "ID_Toleranz"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Toleranzen"
                CaptionFields.Add("Toleranz")
            Case clsTables.eTables.tblTrash
                TableName = "tblTrash"
                Me.GUIDFieldName = "GUID_Daten"
                ' Unlike tblDaten, the key here is the Int32 ID_Daten, and GUID_Daten serves only
                ' as GUIDFieldName.
                Me.KeyFieldName = "ID_Daten"
                Me.IDFieldName = "ID_Daten"
                ' No cloud key is set, so PrimaryKeyDefinitionCloud also returns "ID_Daten". Both
                ' key definitions and IDFieldName agree on the Int32 column, and GUID_Daten is
                ' never returned as a key.
                Me.KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Papierkorb"
            Case clsTables.eTables.tblUser
                TableName = "tblUser"
                GUIDFieldName = "GUID_User"
                KeyFieldName = "GUID_User"
                KeyFieldDataType = GetType(System.Guid)
                Me.KeyFieldNameCloud = "ID_User"
                Me.KeyFieldDataTypeCloud = GetType(Int32)
                Me.IsCloudDBDataTable = True
                IdentityFieldNameCloud = "ID_User"
                ' The single EditableFields element below ends in a comma, so String.Split on ","
                ' yields the five names followed by an empty string.
                CanEdit = True
                ' All five names sit in one comma-joined element of the array, not in five
                ' elements.
                EditableFields = {"UserName,Login,Abteilung,eMail,Telefon,"}
                CanCheckUnicode = True
                Caption = "Datenbankbenutzer"
                Me.EscapeDeleteData = True
            Case clsTables.eTables.tblUserFields
                TableName = "tblUserFields"
                GUIDFieldName = ""
                KeyFieldName = "ID_UF"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                ' Replaced after the Select by the Flag_Visible column check.
                HasFlagVisible = True
                Caption = "Benutzerdefinierte Felder"
                CaptionFields.Add("UserField")
            Case clsTables.eTables.tblUserLog
                TableName = "tblUserLog"
                GUIDFieldName = "GUID_UserLog"
                KeyFieldName = "GUID_UserLog"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Änderungsprotokoll (Datenbankbenutzer)"
                Me.EscapeDeleteData = True
            Case clsTables.eTables.tblUserLogin
                TableName = "tblUserLogin"
                GUIDFieldName = "GUID_UserLogin"
                KeyFieldName = "GUID_UserLogin"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = True
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "An- und Abmeldungen (Datenbankbenutzer)"
                Me.EscapeDeleteData = True
            ' KeyFieldName is the bare "ID", as in tblUserSettings and tblVersion. All three set
            ' EscapeDeleteData True and have Int32 keys.
            Case clsTables.eTables.tblUserMaps
                TableName = "tblUserMaps"
                GUIDFieldName = ""
                KeyFieldName = "ID"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Konfiguration für dateibasierte Karten"
                Me.EscapeDeleteData = True
            ' A reference table whose reference data is not editable, with HasFlagVisible preset
            ' and later replaced by the column check. ItemValue is its only caption field.
            Case clsTables.eTables.tblUserRefList
                TableName = "tblUserRefList"
                GUIDFieldName = ""
                KeyFieldName = "ID_URef"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                CanEditReferenzData = False
                ' Replaced after the Select by the Flag_Visible column check.
                HasFlagVisible = True
                Caption = "Benutzerdefinierte Referenzlisteneinträge"
                CaptionFields.Add("ItemValue")
            Case clsTables.eTables.tblUserSettings
                TableName = "tblUserSettings"
                GUIDFieldName = ""
                KeyFieldName = "ID"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Me.EscapeDeleteData = True
            Case clsTables.eTables.tblUserSQL
                TableName = "tblUserSQL"
                GUIDFieldName = ""
                KeyFieldName = "ID_SQL"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                ' Three editable columns are stored as one comma-joined element. CanCheckUnicode
                ' is not assigned here, so it stays False.
                EditableFields = {"SQLName,Description,SQLStatement"}
                Caption = "Benutzerdefinierte SQL-Statements"
                Me.EscapeDeleteData = True
            Case clsTables.eTables.tblVerhalten
                TableName = "tblVerhalten"
                GUIDFieldName = "GUID_Verhalten"
                KeyFieldName = "ID_Verhalten"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Verhalten"
                CaptionFields.Add("Verhalten")
            Case clsTables.eTables.tblVersion
                TableName = "tblVersion"
                GUIDFieldName = ""
                KeyFieldName = "ID"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                ' Same as the default; kept explicit for this table.
                IsReferenzDBTable = False
                Caption = "System-Informationen"
                Me.EscapeDeleteData = True
            Case clsTables.eTables.tblVerwendung
                TableName = "tblVerwendung"
                GUIDFieldName = ""
                KeyFieldName = "ID_Verwendung"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Verwendung"
                CaptionFields.Add("Verwendung")
            Case clsTables.eTables.tblWorkerItems
                TableName = "tblWorkerItems"
                GUIDFieldName = "GUID_WorkerItem"
                KeyFieldName = "GUID_WorkerItem"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Worker-Elemente"
                ' Same as the default; kept explicit for this table.
                IsReferenzDBTable = False
            Case clsTables.eTables.tblWuchsstelle
                TableName = "tblWuchsstelle"
                GUIDFieldName = ""
                KeyFieldName = "ID_Wuchsstelle"
                KeyFieldDataType = GetType(Int32)
                CanEdit = True
                EditableFields = {"Flag_Visible"}
                CanCheckUnicode = True
                IsReferenzDBTable = True
                Caption = "Wuchsstelle"
                CaptionFields.Add("Wuchsstelle")
            ' Keyed by the same GUID_Daten as tblDaten, with no cloud settings and IsDeleteFirst
            ' True. tblTempDaten follows the same pattern, and tblFilterOrte and tblTempOrte
            ' mirror it with GUID_Ort.
            Case clsTables.eTables.tblFilterDaten
                TableName = "tblFilterDaten"
                GUIDFieldName = "GUID_Daten"
                KeyFieldName = "GUID_Daten"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Filtermarkierung (Beobachtungen)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblFilterOrte
                TableName = "tblFilterOrte"
                GUIDFieldName = "GUID_Ort"
                KeyFieldName = "GUID_Ort"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Filtermarkierung (Orte)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGruppen
                TableName = "tblGruppen"
                GUIDFieldName = "GUID_Gruppe"
                KeyFieldName = "GUID_Gruppe"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Gruppen"
            ' First of a run of link tables that share one pattern: no single key or type, a
            ' composite _PrimaryKeyDefinition of two or three columns, CanEdit False and
            ' IsDeleteFirst True. With GUIDFieldName and the cloud fields empty,
            ' PrimaryKeyDefinitionCloud returns "" for each of them.
            Case clsTables.eTables.tblGruppenDaten
                TableName = "tblGruppenDaten"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Gruppe,GUID_Daten"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Gruppen (Beobachtungen)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGruppenDokumenteDaten
                TableName = "tblGruppenDokumenteDaten"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Gruppe,GUID_Daten,GUID_File"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Gruppen (Dokumente)"
                Me.IsDeleteFirst = True
            ' Exactly the same composite definition as tblGruppenDokumenteDaten. Only TableName
            ' and Caption tell the two tables apart.
            Case clsTables.eTables.tblGruppenDokumenteFormulareDaten
                TableName = "tblGruppenDokumenteFormulareDaten"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Gruppe,GUID_Daten,GUID_File"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Gruppen (Formulare)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGruppenDokumenteTextbausteineDaten
                TableName = "tblGruppenDokumenteTextbausteineDaten"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Gruppe,GUID_Daten,GUID_Textbaustein"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Gruppen (Textbausteine)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGruppenOrte
                TableName = "tblGruppenOrte"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Gruppe,GUID_Ort"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Gruppen (Orte)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGruppenProjekte
                TableName = "tblGruppenProjekte"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Gruppe,ID_Projekt"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Gruppen (Projekte)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblLayerDaten
                TableName = "tblLayerDaten"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Layer,GUID_Daten"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Layer (Beobachtungen)"
                Me.IsDeleteFirst = True
            ' Keyed singly by GUID_Layer, which is the first column of the composite keys of
            ' tblLayerDaten, tblLayerOrte, tblLayerProjekte and the two AddOn link tables.
            Case clsTables.eTables.tblLayerKategorien
                TableName = "tblLayerKategorien"
                GUIDFieldName = "GUID_Layer"
                KeyFieldName = "GUID_Layer"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Layer-Kategorien"
            Case clsTables.eTables.tblLayerOrte
                TableName = "tblLayerOrte"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Layer,GUID_Ort"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Layer (Orte)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblLayerProjekte
                TableName = "tblLayerProjekte"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Layer,ID_Projekt"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Layer (Projekte)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblOptionen
                TableName = "tblOptionen"
                GUIDFieldName = "GUID_Option"
                KeyFieldName = "GUID_Option"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Optionen"
            Case clsTables.eTables.tblRegister
                TableName = "tblRegister"
                GUIDFieldName = "GUID_Register"
                KeyFieldName = "GUID_Register"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Register"
            ' Keyed singly by GUID_Stichwort, the first column of the composite keys of the three
            ' tblStichwoerter link cases below. With no cloud settings, both key definitions
            ' return "GUID_Stichwort".
            Case clsTables.eTables.tblStichwoerter
                TableName = "tblStichwoerter"
                GUIDFieldName = "GUID_Stichwort"
                KeyFieldName = "GUID_Stichwort"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Stichwörter"
            Case clsTables.eTables.tblStichwoerterDaten
                TableName = "tblStichwoerterDaten"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Stichwort,GUID_Daten"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Stichwörter (Beobachtungen)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblStichwoerterOrte
                TableName = "tblStichwoerterOrte"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Stichwort,GUID_Ort"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Stichwörter (Orte)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblStichwoerterProjekte
                TableName = "tblStichwoerterProjekte"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Stichwort,ID_Projekt"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Stichwörter (Projekte)"
                Me.IsDeleteFirst = True
            ' One of the composite tables that keep IsDeleteFirst False. Its second key column is
            ' named TableName; that is a database column name, not this class's TableName
            ' property.
            Case clsTables.eTables.tblTablesVisibility
                TableName = "tblTablesVisibility"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "ID_User,TableName"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Sichtbarkeit der Tabellen"
            Case clsTables.eTables.tblTags
                TableName = "tblTags"
                GUIDFieldName = "GUID_Tag"
                KeyFieldName = "GUID_Tag"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Tags"
            Case clsTables.eTables.tblTempDaten
                TableName = "tblTempDaten"
                GUIDFieldName = "GUID_Daten"
                KeyFieldName = "GUID_Daten"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Temporäre Beobachtungen"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblTempOrte
                TableName = "tblTempOrte"
                GUIDFieldName = "GUID_Ort"
                KeyFieldName = "GUID_Ort"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Temporäre Orte"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblTempProjekte
                TableName = "tblTempProjekte"
                GUIDFieldName = ""
                KeyFieldName = "ID_Projekt"
                KeyFieldDataType = GetType(Int32)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Temporäre Projekte"
                Me.IsDeleteFirst = True
            ' Composite key of ID_User and ClientName, with IsDeleteFirst False and
            ' CanCheckUnicode True, unlike most composite link cases. PrimaryKeyDefinitionCloud
            ' returns "" here.
            Case clsTables.eTables.tblUserClientDruckerConfig
                TableName = "tblUserClientDruckerConfig"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "ID_User,ClientName"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Druckereinstellungen"
            Case clsTables.eTables.tblWeb
                TableName = "tblWeb"
                GUIDFieldName = "GUID_Web"
                KeyFieldName = "GUID_Web"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Web"
            Case clsTables.eTables.tblWebDateien
                TableName = "tblWebDateien"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Web,GUID_File"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Web (Dateien)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblWebFilter
                TableName = "tblWebFilter"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Web,GUID_Filter"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Web (Filter)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblWebSpeicher
                TableName = "tblWebSpeicher"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Web,ID_Storage"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Web (Online-Speicher)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblZuordnungen
                TableName = "tblZuordnungen"
                GUIDFieldName = "GUID_Zuordnung"
                KeyFieldName = "GUID_Zuordnung"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Zuordnungen"
            Case clsTables.eTables.tblZuordnungenDaten
                TableName = "tblZuordnungenDaten"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Zuordnung,GUID_Daten"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Zuordnungen (Beobachtungen)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblZuordnungenOrte
                TableName = "tblZuordnungenOrte"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Zuordnung,GUID_Ort"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Zuordnungen (Orte)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblZuordnungenProjekte
                TableName = "tblZuordnungenProjekte"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Zuordnung,ID_Projekt"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Zuordnungen (Projekte)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGeometrieExport
                TableName = "tblGeometrieExport"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Export,GUID_Ort"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Orte (Export)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGeometrieImport
                TableName = "tblGeometrieImport"
                GUIDFieldName = "GUID_GeometrieImport"
                KeyFieldName = "GUID_GeometrieImport"
                KeyFieldDataType = GetType(System.Guid)
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Orte (Import)"
            ' Composite key of the import GUID and a Dateiname column. KeyFieldDataType stays
            ' Nothing, so the types of the key columns can only be read from the column list.
            Case clsTables.eTables.tblGeometrieImportDateien
                TableName = "tblGeometrieImportDateien"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_GeometrieImport,Dateiname"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = True
                Caption = "Orte (Importdateien)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblGeometrieImportOrte
                TableName = "tblGeometrieImportOrte"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_GeometrieImport,GUID_Ort"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Orte (Import-Orte)"
                Me.IsDeleteFirst = True
            ' Same composite definition as tblLayerDaten, "GUID_Layer,GUID_Daten", and
            ' tblLayerAddOnProjekte below repeats tblLayerProjekte's. Only TableName and Caption
            ' differ between these pairs.
            Case clsTables.eTables.tblLayerAddOnDaten
                TableName = "tblLayerAddOnDaten"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Layer,GUID_Daten"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Layer-Erweiterungen (Beobachtungen)"
                Me.IsDeleteFirst = True
            Case clsTables.eTables.tblLayerAddOnProjekte
                TableName = "tblLayerAddOnProjekte"
                GUIDFieldName = ""
                KeyFieldName = ""
                KeyFieldDataType = Nothing
                _PrimaryKeyDefinition = "GUID_Layer,ID_Projekt"
                CanEdit = False
                EditableFields = {""}
                CanCheckUnicode = False
                Caption = "Layer-Erweiterungen (Projekte)"
                Me.IsDeleteFirst = True
        End Select

        ' This is the first access to Fields, so the clsFields instance is built with Me only
        ' after the case above has filled TableName and the key properties. Moving these four
        ' lines above the Select would build it while TableName is still empty. The results also
        ' replace any HasFlagVisible value set in the Select: the explicit True on
        ' tblGeometrieReferenzen, tblUserFields and tblUserRefList holds only if the field list
        ' really contains Flag_Visible.
        Me.HasFlagVisible = Fields.Contains("Flag_Visible")
        ' The Kategorie flag is detected by a column named Flag_1, not by a name containing
        ' "Kategorie".
        Me.HasFlagKategorie = Fields.Contains("Flag_1")
        ' Read from the column list cached by Fields, so the five cases that list Flag_Deleted in
        ' EditableFields do not themselves decide this flag.
        Me.HasFlagDeleted = Fields.Contains("Flag_Deleted")
        ' The last use of the column list inside SetTableData. It is already built at this point,
        ' so these four Contains calls all query one clsFields instance.
        Me.HasDateChanged = Fields.Contains("Date_Changed")


    End Sub


    ''' <summary>
    ''' The whole configuration is fixed here. Changing Table afterwards does not rerun
    ''' SetTableData.
    ''' </summary>
    Public Sub New(ByVal Table As clsTables.eTables)
        ' Me. is required here: the parameter Table hides the property of the same name, and a
        ' bare Table = Table would only assign the parameter to itself.
        Me.Table = Table
        ' Must follow the assignment, because SetTableData switches on Me.Table. Called first, it
        ' would configure whichever case matches the default value 0.
        SetTableData()
    End Sub

    ''' <summary>
    ''' SetTableData already reads this property, so once the constructor has completed, every read
    ''' returns the instance created there.
    ''' </summary>
    Public ReadOnly Property Fields As clsFields
        Get
            ' Created on first access and then reused. The field list is therefore read once per
            ' clsTable instance; later schema changes are not picked up by this instance.
            If _Fields Is Nothing Then _Fields = New clsFields(Me, False)
            ' Every caller receives the same instance, so MemoFields, UnicodeFields and FieldsSQL
            ' all read one list.
            Return _Fields
        End Get
    End Property

    ''' <summary>
    ''' A memo field here means a String column with FieldLength 0, i.e. no fixed maximum length.
    ''' The type is compared by lower-cased full name, i.e. "system.string". A new list is built on
    ''' each access.
    ''' </summary>
    Public ReadOnly Property MemoFields As List(Of String)
        Get
            ' A fresh list is built on every read, so a caller may change the returned list
            ' without affecting later reads or other callers.
            Dim l As New List(Of String)
            For i As Int32 = 0 To Me.Fields.Count - 1
                ' Both sides are compared by lower-cased FullName, so only a DataType of exactly
                ' System.String matches, whatever the case of the text.
                If Me.Fields(i).DataType.FullName.ToLower = GetType(System.String).FullName.ToLower Then
                    ' Example: a String field with FieldLength 0 is listed, while one with
                    ' FieldLength 255 is skipped. A non-string field is skipped whatever its
                    ' length.
                    If Me.Fields(i).FieldLength = 0 Then
                        l.Add(Me.Fields(i).FieldName)
                    End If
                End If
            Next
            ' Empty when the table has no String field of length 0. Callers receive an empty list,
            ' not Nothing.
            Return l
        End Get
    End Property
    ''' <summary>
    ''' The same selection as MemoFields, with names upper-cased for comparisons that ignore case.
    ''' </summary>
    Public ReadOnly Property MemoFields_Upper As List(Of String)
        Get
            ' Same loop and tests as MemoFields; only the value added differs, so the two lists
            ' always have the same count and order.
            Dim l As New List(Of String)
            For i As Int32 = 0 To Me.Fields.Count - 1
                If Me.Fields(i).DataType.FullName.ToLower = GetType(System.String).FullName.ToLower Then
                    If Me.Fields(i).FieldLength = 0 Then
                        ' ToUpper without arguments uses the current culture. Names compared
                        ' against this list should be upper-cased the same way.
                        l.Add(Me.Fields(i).FieldName.ToUpper)
                    End If
                End If
            Next
            Return l
        End Get
    End Property


    ''' <summary>
    ''' Only String columns are considered, so a non-string field flagged as Unicode is never
    ''' listed.
    ''' </summary>
    Public ReadOnly Property UnicodeFields As List(Of String)
        Get
            ' A fresh list on each read, built from the cached column list in its order.
            Dim l As New List(Of String)
            For i As Int32 = 0 To Me.Fields.Count - 1
                If Me.Fields(i).DataType.FullName.ToLower = GetType(System.String).FullName.ToLower Then
                    ' IsUnicodeField comes from the clsFields entry, and CanCheckUnicode on this
                    ' table is not consulted. The list is therefore filled even for tables whose
                    ' case leaves CanCheckUnicode False.
                    If Me.Fields(i).IsUnicodeField Then
                        l.Add(Me.Fields(i).FieldName)
                    End If
                End If
            Next
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The same selection as UnicodeFields, with names upper-cased for comparisons that ignore
    ''' case.
    ''' </summary>
    Public ReadOnly Property UnicodeFields_Upper As List(Of String)
        Get
            ' Same selection and order as UnicodeFields, with each name passed through ToUpper,
            ' which uses the current culture.
            Dim l As New List(Of String)
            For i As Int32 = 0 To Me.Fields.Count - 1
                If Me.Fields(i).DataType.FullName.ToLower = GetType(System.String).FullName.ToLower Then
                    If Me.Fields(i).IsUnicodeField Then
                        l.Add(Me.Fields(i).FieldName.ToUpper)
                    End If
                End If
            Next
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Builds a comma-separated select list of "Schema.Table.Field AS &lt;alias&gt;". Alias
    ''' delimiters are brackets for SQL Server and Azure SQL, double quotes for Oracle and
    ''' PostgreSQL, and single quotes for any other eDBMS value. For example, Schema "dbo", table
    ''' tblAlter, field ID_Alter, MSSQLServer and UseCaption False give "dbo.tblAlter.ID_Alter AS
    ''' [ID_Alter]". Returns "" when the table has no fields or every field is skipped.
    ''' </summary>
    Public ReadOnly Property FieldsSQL(ByVal Schema As String, ByVal OnlySQLFields As Boolean, ByVal UseCaption As Boolean, ByVal oDBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS, Optional ByVal ExcludeFieldNames As List(Of String) = Nothing) As String
        Get
            ' Collects the select list. Its current text also serves as the first-item test inside
            ' the loop.
            Dim oSQL As New System.Text.StringBuilder
            Dim oFields As clsFields
            ' Single quotes are the fallback delimiters, kept for any eDBMS value the Select below
            ' does not name.
            Dim CaptionLeft As String = "'"
            Dim CaptionRight As String = "'"

            ' Only the alias delimiters are chosen here. Eq.eSQLServer and DBMSTables.azureSQL
            ' share brackets, and the Azure-only cast is applied separately inside the loop.
            Select Case oDBMS
                Case Enums.eDBMS.eSQLServer, DBMSTables.azureSQL
                    CaptionLeft = "["
                    CaptionRight = "]"
                Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                    ' Chr(34) is the double-quote character, so aliases become "Name" on these two
                    ' systems.
                    CaptionLeft = Chr(34)
                    CaptionRight = Chr(34)
            End Select

            ' oFields and Fields refer to the same lazily created instance, so the loop below and
            ' the alias lookups index the same list.
            oFields = Fields

            ' A table whose field list is empty yields an empty string rather than an empty select
            ' list.
            If oFields.Count = 0 Then Return ""

            ' A schema not ending in a dot gets one appended, so "dbo" and "dbo." both give
            ' "dbo.tblAlter.ID_Alter". A blank schema is left as is, and the column is then
            ' qualified by table name only, e.g. "tblAlter.ID_Alter".
            If Schema.Trim <> "" Then
                If Schema.EndsWith(".") = False Then Schema += "."
            End If

            ' Skipped fields do not shift indices. Index n always refers to the same entry in
            ' Fields and oFields; only the output omits the skipped ones.
            For n As Int32 = 0 To Fields.Count - 1
                ' With OnlySQLFields False, every field is listed whatever its SQLField value.
                If OnlySQLFields And Fields(n).SQLField = False Then Continue For

                If ExcludeFieldNames IsNot Nothing Then
                    ' List.Contains compares strings exactly and case-sensitively, so an exclusion
                    ' must match the FieldName spelling. Passing Nothing excludes nothing.
                    If ExcludeFieldNames.Contains(Fields(n).FieldName) Then Continue For
                End If

                ' Built before the DBMS switch, so every system except the Azure case below uses
                ' this plain qualified name unchanged.
                Dim sqlFieldName As String = Schema & Me.TableName & "." & Fields(n).FieldName

                Select Case oDBMS
                    Case DBMSTables.azureSQL
                        ' On Azure SQL only, a string field with FieldLength 0 (the same test
                        ' MemoFields uses) is cast to NVARCHAR(4000). Values longer than 4000
                        ' characters come back cut to that length. The alias stays the plain field
                        ' name or caption, so callers see the same column name as on other DBMS.
                        ' Example: "CAST (dbo.tblDaten.M AS NVARCHAR(4000)) AS [M]" for a memo
                        ' field M.
                        If Fields(n).DataType = GetType(String) And Fields(n).FieldLength = 0 Then
                            sqlFieldName = "CAST (" & Schema & Me.TableName & "." & Fields(n).FieldName & " AS NVARCHAR(4000))"
                        End If
                End Select



                ' With UseCaption True the alias is the field's caption. Two fields with the same
                ' caption then produce duplicate column names in the result, while with False the
                ' aliases are the field names.
                If UseCaption = True Then
                    ' The caption is wrapped in the same delimiters as the field name, so captions
                    ' with spaces or umlauts still form a single alias.
                    sqlFieldName = sqlFieldName & " AS " & CaptionLeft & oFields(n).FieldCaption & CaptionRight
                Else
                    ' Example for PostgreSQL: field ID_Alter of tblAlter with schema "public"
                    ' gives public.tblAlter.ID_Alter AS "ID_Alter".
                    sqlFieldName = sqlFieldName & " AS " & CaptionLeft & oFields(n).FieldName & CaptionRight
                End If

                ' Only the first item is written without a leading comma. Emptiness is tested on
                ' the built text, so skipped fields never leave a stray comma at the start.
                If oSQL.ToString = "" Then
                    ' Example on SQL Server for two fields: "dbo.tblAlter.ID_Alter AS
                    ' [ID_Alter],dbo.tblAlter.Altersdefinition AS [Altersdefinition]", joined by a
                    ' comma with no space.
                    oSQL.Append(sqlFieldName)
                Else
                    oSQL.Append("," & sqlFieldName)
                End If
            Next
            ' The result holds only the column list, without SELECT or FROM, so callers add those
            ' keywords around it.
            Return oSQL.ToString
        End Get
    End Property


End Class
End Namespace
