' Describes the column layout of one database table as an ordered list of clsField objects. Each
' object carries the table name, field name, caption, .NET type and settings such as AllowNull,
' FieldLength, decimal sizes, index flags, defaults and Unicode or SQL markers. The constructor
' stores the clsTable, empties _Fields and runs the one Select Case branch that matches the
' table's enum value. Each branch mixes direct _Fields.Add calls with AddField_ and AddFields_
' helpers that append shared column groups to the same list, so list order is call order.
' IsCloudDB reaches AddFields_Cloud and opens If blocks that append extra columns.
Namespace NORNERIO.MultiBaseCS.Tables
    Partial Public Class clsFields

        ''' <summary>
        ''' Fields of _Table, kept in the order they were added.
        ''' </summary>
        Private _Fields As New List(Of clsField)

        ''' <summary>
        ''' Builds the field list of one table, picked by Table.Table, in the order the Add calls
        ''' and helper calls run below. IsCloudDB never switches a whole table; it only adds columns
        ''' inside If blocks, except in tblDeletedRecords. That table's non-cloud layout has
        ''' Date_Service_Download, which the cloud layout lacks.
        ''' </summary>
        Public Sub New(Table As clsTable, IsCloudDB As Boolean)

            ' Every clsField below is built from _Table.TableName, so the table has to be stored
            ' before the Select runs. A Nothing argument is stored without complaint here, but the
            ' Select Case then throws when it reads Table.Table, before any field has been added.
            _Table = Table

            ' The list is empty here, so the table's fields follow in exactly the order of the Add
            ' calls below. Nothing checks names: adding the same field name twice in one Case puts
            ' two entries in the list.
            _Fields.Clear()

            ' There is no Case Else, so a table with no Case here gets no fields at all. A new
            ' eTables member needs its own Case, or its clsFields stays empty.
            Select Case Table.Table
                Case clsTables.eTables.tblAlter
                    ' Reference table of ages. Its first four columns are visible by default, and
                    ' the helpers append category, module, language, visibility, sort, reference
                    ' and Euring fields.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Alter", "ID_Alter", GetType(Integer)) With {.AllowNull = False, .DefaultVisible = True})
                    ' Altersdefinition and Kuerzel set no FieldLength, so they keep whatever
                    ' length clsField applies when none is given. Beschreibung below is the column
                    ' of this table marked with FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "Altersdefinition", "Altersdefinition", GetType(String)) With {.DefaultVisible = True})
                    ' Here the caption equals the field name. tblEinheiten, tblHerkunft,
                    ' tblNachweistyp, tblReproduktion and tblVerhalten give their Kuerzel the
                    ' caption "Kürzel" with an umlaut, so a lookup by caption text finds different
                    ' strings in different tables.
                    _Fields.Add(New clsField(_Table.TableName, "Kuerzel", "Kuerzel", GetType(String)) With {.DefaultVisible = True})
                    ' FieldLength = 0 marks free-text columns such as Beschreibung and Bemerkung
                    ' all through this file, mostly paired with ExcludeIndex. A new column of that
                    ' kind should take the same pair.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .AllowNull = True, .ExcludeIndex = True, .DefaultVisible = True})
                    ' RefID here sets no index or visibility option at all. tblArten, tblAtlas and
                    ' tblBeobachter mark their RefID ExcludeIndex, and tblEinheiten,
                    ' tblNachweistyp, tblReproduktion and tblVerhalten also hide it with
                    ' DefaultVisible = False.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)))
                    ' Every AddFields_Kategorie call in this constructor passes False three times.
                    ' Here it follows RefID, so the category columns come after the four visible
                    ' columns and RefID in the list.
                    AddFields_Kategorie(False, False, False)
                    ' The second Boolean is True here, as in tblReproduktion, tblUserFields and
                    ' tblVerhalten, while tblEinheiten, tblHabitat and tblNachweistyp call
                    ' AddFields_Modul with three False values. Whatever that argument changes
                    ' inside the helper therefore differs between those two groups of tables.
                    AddFields_Modul(False, True, False)
                    ' AddFields_Sprachen gets a base name and a length. It is called with "Art",
                    ' "Region", "ItemValue" and 255, with "UserField" and 100, and with "Content"
                    ' and 0.
                    AddFields_Sprachen("Alter", False, False, False, 255)
                    ' In tblAlter the helpers run in the order Sprachen, Visible, Sort, Reference,
                    ' Euring, while tblArten calls Visible, Reference and then Sprachen. Code that
                    ' finds helper columns by their position in _Fields gets different offsets in
                    ' each table.
                    AddField_Visible(False, False, False)
                    ' AddField_Sort is called with three False values here and in every other
                    ' table that uses it.
                    AddField_Sort(False, False, False)
                    ' Reference comes after Sort and before Euring here, so the Euring column is
                    ' the last entry of tblAlter.
                    AddField_Reference(False, False, False, "", "", "", "")
                    ' Euring length 5, the same as in tblRegionen, tblUserRefList and the direct
                    ' Euring column of tblGeometrie.
                    AddField_Euring(False, False, False, 5)

                ' Eight direct columns followed by the Reference helper. Nothing in this branch
                ' looks at IsCloudDB, so both layouts produce the same list.
                Case clsTables.eTables.tblApplicationConfig
                    ' The key is the only column of this table marked not null and visible by
                    ' default; the seven columns after it carry no option at all.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ApplicationConfig", "ID_ApplicationConfig", GetType(Integer)) With {.AllowNull = False, .DefaultVisible = True})
                    ' ID_Config and ID_ConfigType are plain Integers with no AllowNull, default or
                    ' index setting, so a row may leave them empty as far as this list says.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Config", "ID_Config", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_ConfigType", "ID_ConfigType", GetType(Integer)))
                    ' RegistrySection, RegistryFormName and RegistryKey are three String columns
                    ' without FieldLength, so none of them is marked as free text.
                    _Fields.Add(New clsField(_Table.TableName, "RegistrySection", "RegistrySection", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "RegistryFormName", "RegistryFormName", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "RegistryKey", "RegistryKey", GetType(String)))
                    ' ID_Parameter has the same name as the key of tblParameter and of
                    ' tblMonitoringParameter; nothing in this list ties the columns together
                    ' beyond the shared name.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Parameter", "ID_Parameter", GetType(Integer)))
                    ' ConfigValue is a String without FieldLength = 0, unlike the Wert column of
                    ' tblParameter, which sets it together with ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "ConfigValue", "ConfigValue", GetType(String)))
                    ' The Reference helper closes the list, so its columns follow ConfigValue.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' tblArten gets 60 direct columns: 19 before the loop, 34 from it, six after it
                ' and EUNomen at the end. The GUID, Visible, Reference and Sprachen helpers add
                ' their own columns around them. No step here looks at IsCloudDB, so both layouts
                ' are identical.
                Case clsTables.eTables.tblArten
                    ' GUID-keyed master tables add their GUID first, then an integer ID that is
                    ' not null and uniquely indexed. tblArten, tblAtlas, tblAufnahme,
                    ' tblBeobachter, tblDaten, tblEinheiten, tblGeometrie and others keep this
                    ' order.
                    AddField_GUID("GUID_Art", False, False, False, False, "", "")
                    ' The unique integer ID follows GUID_Art. RefID below is excluded from
                    ' indexing here, unlike in several lookup tables.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' Code_EU and Euring are Strings without FieldLength here. tblGeometrie gives
                    ' its Euring 5 characters, and the AddField_Euring calls pass 5.
                    _Fields.Add(New clsField(_Table.TableName, "Code_EU", "Code_EU", GetType(String)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Euring", "Euring", GetType(String)) With {.ExcludeIndex = True})
                    ' The caption "Sys-Code" carries a hyphen that the field name lacks, so
                    ' lookups by caption and by field name need different strings. SystemCode on
                    ' the next line is a separate column whose caption is its name.
                    _Fields.Add(New clsField(_Table.TableName, "SysCode", "Sys-Code", GetType(String)))
                    ' SystemCode sets no option, so it is neither excluded from indexing nor given
                    ' a length.
                    _Fields.Add(New clsField(_Table.TableName, "SystemCode", "SystemCode", GetType(String)))
                    ' wwSysCode is the first column of tblArten marked ExcludeIndexOnAccess
                    ' instead of ExcludeIndex. Its caption is the SysCode caption with
                    ' "(weltweit)" appended.
                    _Fields.Add(New clsField(_Table.TableName, "wwSysCode", "Sys-Code (weltweit)", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' BfN_Code is a String without length or index option, unlike Code_EU two
                    ' lines above.
                    _Fields.Add(New clsField(_Table.TableName, "BfN_Code", "BfN_Code", GetType(String)))
                    ' The three name columns use captions of the form "Artbezeichnung (...)"
                    ' rather than their field names. Art_User and Art_BirdBase further down follow
                    ' the same caption pattern.
                    _Fields.Add(New clsField(_Table.TableName, "Art_Deutsch", "Artbezeichnung (deutsch)", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)", GetType(String)))
                    ' Art_Subgenus carries the caption "Artbezeichnung (Untergattung)" and, like
                    ' the two name columns before it, sets no option.
                    _Fields.Add(New clsField(_Table.TableName, "Art_Subgenus", "Artbezeichnung (Untergattung)", GetType(String)))
                    ' Art_Kuerzel has no FieldLength, while Art_Kuerzel_BirdBase near the end of
                    ' this branch is held to 10 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Art_Kuerzel", "Art Kürzel", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' Autor is Unicode here, as in tblArtenSecundum and tblLiteratur. The Autor
                    ' columns of tblAtlas and tblFiles do not set IsUnicodeField.
                    _Fields.Add(New clsField(_Table.TableName, "Autor", "Autor", GetType(String)) With {.IsUnicodeField = True})
                    ' ID_Gruppe has the same name as the not-null key of tblArtengruppen, and no
                    ' default is given, so a row may leave it empty.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Gruppe", "ID_Gruppe", GetType(Integer)))
                    ' ID_Untergruppe defaults to "0", while ID_Gruppe above has no default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Untergruppe", "ID_Untergruppe", GetType(Integer)) With {.DefaultValue = "0"})
                    ' The caption "Natura 2000" differs completely from the field name FFH, so a
                    ' caption search for "FFH" does not find this column.
                    _Fields.Add(New clsField(_Table.TableName, "FFH", "Natura 2000", GetType(String)))
                    ' BNatSchG is limited to 10 characters, as is Art_Kuerzel_BirdBase below.
                    _Fields.Add(New clsField(_Table.TableName, "BNatSchG", "BNatSchG", GetType(String)) With {.FieldLength = 10})
                    ' ID_Kategorie and ID_Parent are plain Integers without default or not-null
                    ' setting.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Kategorie", "ID_Kategorie", GetType(Integer)))
                    ' ID_Parent sets no option. tblGeometrie and tblRegionen hold their parent
                    ' link as a GUID through AddField_GUID instead.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Parent", "ID_Parent", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Adds 34 columns, two for each number from 20001 to 20017. For 20001 these
                    ' are RL20001, a String, and BL20001, a Boolean. The field name keeps the raw
                    ' number. The caption takes the name GetBundeslandName returns for that number
                    ' cast to eBundeslaender, so every number in the range is used as a member of
                    ' that enum.
                    For Bundesland As Integer = 20001 To 20017
                        ' CType to eBundeslaender does not check that the number names a member of
                        ' the enum, so every value from 20001 to 20017 reaches GetBundeslandName
                        ' as it is. For the first pass the field name is "RL20001" and the caption
                        ' "Rote Liste " followed by the returned name.
                        _Fields.Add(New clsField(_Table.TableName, "RL" & CStr(Bundesland), "Rote Liste " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(Bundesland, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)), GetType(String)) With {.ExcludeIndexOnAccess = True})
                        ' The name is fetched a second time for the BL column. After 17 passes
                        ' with two Adds each, BL20017 is the last loop column and ID_ArtenTyp
                        ' follows it.
                        _Fields.Add(New clsField(_Table.TableName, "BL" & CStr(Bundesland), "Vorkommen " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(Bundesland, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)), GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    Next

                    ' After the per-number loop most columns are ExcludeIndexOnAccess rather than
                    ' ExcludeIndex. Art_User below sets only IsUnicodeField.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenTyp", "ID_ArtenTyp", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Secundum has the same name as the key of tblArtenSecundum; nothing here
                    ' links the two beyond the shared name.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Secundum", "ID_Secundum", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_TaxaStatus is an Integer marked ExcludeIndexOnAccess like the columns on
                    ' either side.
                    _Fields.Add(New clsField(_Table.TableName, "ID_TaxaStatus", "ID_TaxaStatus", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "Art_User", "Artbezeichnung (Benutzer)", GetType(String)) With {.IsUnicodeField = True})
                    ' Art_BirdBase sets no FieldLength, while Art_Kuerzel_BirdBase on the next
                    ' line is limited to 10 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Art_BirdBase", "Artbezeichnung (BirdBase)", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' Art_Kuerzel_BirdBase has the same 10-character limit as BNatSchG, and it
                    ' keeps ExcludeIndexOnAccess like its neighbours.
                    _Fields.Add(New clsField(_Table.TableName, "Art_Kuerzel_BirdBase", "Art Kürzel (BirdBase)", GetType(String)) With {.FieldLength = 10, .ExcludeIndexOnAccess = True})

                    ' Visible and Reference run before the language helper here. In tblArten the
                    ' AddFields_Sprachen columns therefore sit between the Reference columns and
                    ' EUNomen.
                    AddField_Visible(False, False, False)
                    ' Reference passes four empty strings here, as in every table except the two
                    ' phenogram tables.
                    AddField_Reference(False, False, False, "", "", "", "")
                    ' Base name "Art" and length 255; tblAlter passes "Alter" and tblRegionen
                    ' "Region" with the same length.
                    AddFields_Sprachen("Art", False, False, False, 255)

                    ' EUNomen comes after the language fields, so it is the last column of
                    ' tblArten.
                    _Fields.Add(New clsField(_Table.TableName, "EUNomen", "EUNomen", GetType(String)) With {.ExcludeIndexOnAccess = True})

                ' Two direct columns, both visible by default, then the Sort and Reference
                ' helpers. This table has no IsCloudDB block.
                Case clsTables.eTables.tblArtenDetailGruppen
                    ' ID, caption text, sort and reference: the smallest shape a lookup table
                    ' takes here.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenDetailGruppe", "ID_ArtenDetailGruppe", GetType(Integer)) With {.AllowNull = False, .DefaultVisible = True})
                    ' The caption equals the field name, and no FieldLength is set.
                    _Fields.Add(New clsField(_Table.TableName, "ArtenDetailGruppe", "ArtenDetailGruppe", GetType(String)) With {.DefaultVisible = True})
                    ' Sort is added before Reference, the same order tblArtenDetailReferenz,
                    ' tblArtenTyp and tblArtenRegionTyp use.
                    AddField_Sort(False, False, False)
                    ' The Reference helper ends this list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Six direct columns follow: key, ID_Referenz, Referenz, Kuerzel, Bemerkung and
                ' Bundesland. The Sort and Reference helpers come after them.
                Case clsTables.eTables.tblArtenDetailReferenz
                    ' Reference texts with a Bundesland number; Bemerkung is the only free-text
                    ' column.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenDetailReferenz", "ID_ArtenDetailReferenz", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Referenz is a plain Integer here, while tblArtenDetailTyp uses the same
                    ' name for its not-null key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Referenz", "ID_Referenz", GetType(Integer)))
                    ' Referenz and Kuerzel are Strings without length or index option.
                    _Fields.Add(New clsField(_Table.TableName, "Referenz", "Referenz", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Kuerzel", "Kuerzel", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Bundesland is an Integer without the ID_ prefix. tblArtenDetails and
                    ' tblArtenImages name their Integer column ID_Bundesland instead, so code that
                    ' joins them must use both names.
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))
                    ' Sort comes before Reference, so the Sort columns sit between Bundesland and
                    ' the reference columns.
                    AddField_Sort(False, False, False)
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Eight direct columns and then the Visible and Reference helpers. Only
                ' ID_ArtenDetails is marked not null; ID_Art, ID_Bundesland and ID_Referenz may be
                ' empty.
                Case clsTables.eTables.tblArtenDetails
                    ' One value per row, held in whichever of Wert_String, Wert_Long, Wert_Memo or
                    ' Wert_Bit fits.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenDetails", "ID_ArtenDetails", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art may be empty here, unlike in tblArtenIDMapping, tblArtenImages and
                    ' tblArtenMemos, where the same name is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' ID_Bundesland is a plain Integer with no default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Bundesland", "ID_Bundesland", GetType(Integer)))
                    ' ID_Referenz uses the same name as the key of tblArtenDetailTyp and sets no
                    ' option here.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Referenz", "ID_Referenz", GetType(Integer)))
                    ' Wert_String has no FieldLength, so it is not marked as free text like
                    ' Wert_Memo two lines below.
                    _Fields.Add(New clsField(_Table.TableName, "Wert_String", "Wert_String", GetType(String)))
                    ' Wert_Long is declared GetType(Integer), a 32-bit type in VB, despite its
                    ' name. tblFFHBewertung, tblFFHLRTBewertung and tblMonitoringDaten declare
                    ' their Wert_Long the same way.
                    _Fields.Add(New clsField(_Table.TableName, "Wert_Long", "Wert_Long", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "Wert_Memo", "Wert_Memo", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Wert_Bit is the Boolean slot of the four value columns and sets no default.
                    _Fields.Add(New clsField(_Table.TableName, "Wert_Bit", "Wert_Bit", GetType(Boolean)))
                    ' Visible comes before Reference in this table.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Eight direct columns, then four helpers: Kategorie, Visible, Sort and Reference.
                ' No IsCloudDB block.
                Case clsTables.eTables.tblArtenDetailTyp
                    ' The not-null key of this table is named ID_Referenz, not ID_ArtenDetailTyp.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Referenz", "ID_Referenz", GetType(Integer)) With {.AllowNull = False})
                    ' ArtenDetailTyp is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "ArtenDetailTyp", "ArtenDetailTyp", GetType(String)))
                    ' ID_ArtenDetailGruppe has the same name as the key of tblArtenDetailGruppen,
                    ' and it may be empty here.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenDetailGruppe", "ID_ArtenDetailGruppe", GetType(Integer)))
                    ' ID_ValueTyp is an Integer with no default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ValueTyp", "ID_ValueTyp", GetType(Integer)))
                    ' Flag_AllowEdit and Flag_MultiValue are Booleans without a default value, so
                    ' the list sets no value for a row that omits them.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_AllowEdit", "Flag_AllowEdit", GetType(Boolean)))
                    ' Flag_MultiValue follows Flag_AllowEdit and has the same settings.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_MultiValue", "Flag_MultiValue", GetType(Boolean)))
                    ' InfoText is free text with ExcludeIndex, the same pair
                    ' tblArtenPhaenogrammTyp gives its InfoText.
                    _Fields.Add(New clsField(_Table.TableName, "InfoText", "InfoText", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Bundesland is an Integer here, as in tblArtenDetailReferenz.
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))
                    ' Kategorie is added here, but AddFields_Modul is not, unlike tblAlter.
                    AddFields_Kategorie(False, False, False)
                    ' The Visible, Sort and Reference helpers follow Kategorie in that order.
                    AddField_Visible(False, False, False)
                    AddField_Sort(False, False, False)
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Four direct columns and the Reference helper, with no Visible or Sort helper.
                Case clsTables.eTables.tblArtengruppen
                    ' Species groups, keyed by ID_Gruppe, with a German and a scientific caption.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Gruppe", "ID_Gruppe", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Kategorie is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Kategorie", "ID_Kategorie", GetType(Integer)))
                    ' Gruppe is a String without length, and its caption equals the name.
                    _Fields.Add(New clsField(_Table.TableName, "Gruppe", "Gruppe", GetType(String)))
                    ' Gruppe_wiss shows the caption "Gruppe (wissenschaftlich)" and sets no
                    ' option.
                    _Fields.Add(New clsField(_Table.TableName, "Gruppe_wiss", "Gruppe (wissenschaftlich)", GetType(String)))
                    ' Reference is the only helper this table calls.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' With no helper and no IsCloudDB block, tblArtengruppenMapping yields exactly two
                ' entries in either layout.
                Case clsTables.eTables.tblArtengruppenMapping
                    ' No ID column of its own. Each row is a pair of two not-null IDs.
                    _Fields.Add(New clsField(_Table.TableName, "ID_SpezielleGruppe", "ID_SpezielleGruppe", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art is the second not-null column, so each row needs both values filled.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)) With {.AllowNull = False})

                ' Five direct columns plus Reference, three of them not null.
                Case clsTables.eTables.tblArtenIDMapping
                    ' SubSystem and ID_Art_SubSystem are not null, while ID_SubSystem may be
                    ' empty.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenIDMapping", "ID_ArtenIDMapping", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art is not null here, unlike in tblArtenDetails.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)) With {.AllowNull = False})
                    ' SubSystem is a not-null String without FieldLength.
                    _Fields.Add(New clsField(_Table.TableName, "SubSystem", "SubSystem", GetType(String)) With {.AllowNull = False})
                    ' ID_SubSystem is the one nullable column of the five.
                    _Fields.Add(New clsField(_Table.TableName, "ID_SubSystem", "ID_SubSystem", GetType(Integer)))
                    ' ID_Art_SubSystem is a String despite its ID_ prefix, so its values are held
                    ' as text, not as Integers.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art_SubSystem", "ID_Art_SubSystem", GetType(String)) With {.AllowNull = False})
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Seven direct columns and the Reference helper. No IsCloudDB block.
                Case clsTables.eTables.tblArtenImages
                    ' Four not-null columns: ID, image type, species and FileName.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenImage", "ID_ArtenImage", GetType(Integer)) With {.AllowNull = False})
                    ' ID_ImageType is not null here, while tblArtenRegion and tblArtenRegionTyp
                    ' carry ID_ImageType as a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ImageType", "ID_ImageType", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art is not null and follows the image type.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)) With {.AllowNull = False})
                    ' FileName is a not-null String without length; the FileName of tblFiles is
                    ' ExcludeIndex and may be empty.
                    _Fields.Add(New clsField(_Table.TableName, "FileName", "FileName", GetType(String)) With {.AllowNull = False})
                    ' ID_Bundesland may be empty, unlike in tblArtenMemosBundesland.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Bundesland", "ID_Bundesland", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "Copyright", "Copyright", GetType(String)))
                    ' The field name is the plural Bemerkungen, while other tables use Bemerkung,
                    ' so code that reads this column by name needs the plural here.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkungen", "Bemerkungen", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Eight direct columns plus Reference, with no IsCloudDB block.
                Case clsTables.eTables.tblArtenMemos
                    ' Keyed by ID_Art alone. Every text column but the key has FieldLength = 0 and
                    ' is excluded from indexing.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)) With {.AllowNull = False})
                    ' The caption "Bemerkung Taxonomie" adds a space that the field name
                    ' BemerkungTaxonomie lacks.
                    _Fields.Add(New clsField(_Table.TableName, "BemerkungTaxonomie", "Bemerkung Taxonomie", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Erscheinung keeps its name as caption.
                    _Fields.Add(New clsField(_Table.TableName, "Erscheinung", "Erscheinung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The caption "Biologie / Oekologie" contains spaces and a slash that the
                    ' field name lacks.
                    _Fields.Add(New clsField(_Table.TableName, "BiologieOekologie", "Biologie / Oekologie", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The caption "Verbreitung / Herkunft" is built the same way.
                    _Fields.Add(New clsField(_Table.TableName, "VerbreitungHerkunft", "Verbreitung / Herkunft", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Phaenologie shows the caption "Erläuterung Phänologie", which shares only
                    ' part of the field name.
                    _Fields.Add(New clsField(_Table.TableName, "Phaenologie", "Erläuterung Phänologie", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Bemerkung has the same settings as the memo columns before it.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Synonyme is the only Unicode column here, and it has no counterpart in
                    ' tblArtenMemosBundesland.
                    _Fields.Add(New clsField(_Table.TableName, "Synonyme", "Synonyme", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True, .IsUnicodeField = True})
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' 14 direct columns: three not-null keys, six memo columns and five ID_Modus_
                ' Integers, then the Reference helper.
                Case clsTables.eTables.tblArtenMemosBundesland
                    ' Same memo columns as tblArtenMemos, keyed per species and Bundesland.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenMemoBundesland", "ID_ArtenMemoBundesland", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Bundesland is not null here, unlike in tblArtenDetails and
                    ' tblArtenImages, where it may be empty.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Bundesland", "ID_Bundesland", GetType(Integer)) With {.AllowNull = False})
                    ' The memo columns repeat the names and captions of tblArtenMemos one for one.
                    _Fields.Add(New clsField(_Table.TableName, "BemerkungTaxonomie", "Bemerkung Taxonomie", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Erscheinung", "Erscheinung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "BiologieOekologie", "Biologie / Oekologie", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "VerbreitungHerkunft", "Verbreitung / Herkunft", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Phaenologie", "Erläuterung Phänologie", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Bemerkung is the sixth memo column and the one without a matching ID_Modus_
                    ' column.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' One ID_Modus_ column for each memo column above except Bemerkung; a new memo
                    ' column here would need its own.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Modus_BemerkungTaxonomie", "ID_Modus_BemerkungTaxonomie", GetType(Integer)))
                    ' Each ID_Modus_ column is a plain Integer whose caption equals its name, with
                    ' no default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Modus_Erscheinung", "ID_Modus_Erscheinung", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Modus_BiologieOekologie", "ID_Modus_BiologieOekologie", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Modus_VerbreitungHerkunft", "ID_Modus_VerbreitungHerkunft", GetType(Integer)))
                    ' ID_Modus_Phaenologie is the fifth and last of the mode columns.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Modus_Phaenologie", "ID_Modus_Phaenologie", GetType(Integer)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Eight direct columns, then AddField_Reference with four explicit names.
                Case clsTables.eTables.tblArtenPhaenogramm
                    ' Zeitraum_Beginn and Zeitraum_Ende are Integers, not dates.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Phaenogramm", "ID_Phaenogramm", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art and ID_Phaenogrammtyp are plain Integers without not-null setting.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' ID_Phaenogrammtyp may be empty here, although it is the not-null key of
                    ' tblArtenPhaenogrammTyp.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Phaenogrammtyp", "ID_Phaenogrammtyp", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "Zeitraum_Beginn", "Zeitraum_Beginn", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "Zeitraum_Ende", "Zeitraum_Ende", GetType(Integer)))
                    ' Flag_Hauptzeit and Flag_Unsicher are Booleans without default.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Hauptzeit", "Flag_Hauptzeit", GetType(Boolean)))
                    ' Flag_Unsicher has the same settings as Flag_Hauptzeit.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Unsicher", "Flag_Unsicher", GetType(Boolean)))
                    ' Bemerkung is the one free-text column here.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' tblArtenPhaenogramm and tblArtenPhaenogrammTyp are the only tables that pass
                    ' names to AddField_Reference; every other call here passes four empty
                    ' strings. The four names differ only in their last part. The longest,
                    ' I_ArtenPhaenoTyp_Flag_Deleted in the Typ table, reaches 30 characters.
                    AddField_Reference(False, False, False, "I_ArtenPhaeno_ID_Version", "I_ArtenPhaeno_Flag_Sync", "I_ArtenPhaeno_Flag_Deleted", "I_ArtenPhaeno_Flag_DownQ")

                ' Three direct columns, then the Kategorie, Sort and Reference helpers.
                Case clsTables.eTables.tblArtenPhaenogrammTyp
                    ' Key column of the phenogram types referenced by ID_Phaenogrammtyp in
                    ' tblArtenPhaenogramm.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Phaenogrammtyp", "ID_Phaenogrammtyp", GetType(Integer)) With {.AllowNull = False})
                    ' Phaenogrammtyp is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Phaenogrammtyp", "Phaenogrammtyp", GetType(String)))
                    ' InfoText has FieldLength = 0 and ExcludeIndex, as in tblArtenDetailTyp.
                    _Fields.Add(New clsField(_Table.TableName, "InfoText", "InfoText", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Kategorie comes before Sort here.
                    AddFields_Kategorie(False, False, False)
                    ' Sort is added before the named Reference call.
                    AddField_Sort(False, False, False)
                    ' Same four suffixes as tblArtenPhaenogramm, with the prefix I_ArtenPhaenoTyp.
                    ' Keep both sets in step if a suffix changes.
                    AddField_Reference(False, False, False, "I_ArtenPhaenoTyp_ID_Version", "I_ArtenPhaenoTyp_Flag_Sync", "I_ArtenPhaenoTyp_Flag_Deleted", "I_ArtenPhaenoTyp_Flag_DownQ")

                ' Ten direct columns and the Reference helper, with no IsCloudDB block.
                Case clsTables.eTables.tblArtenRegion
                    ' Geometry is stored as free text. The four bounding-box values use 18 and 8.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenRegion", "ID_ArtenRegion", GetType(Integer)) With {.AllowNull = False})
                    ' ArtenRegion is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "ArtenRegion", "ArtenRegion", GetType(String)))
                    ' Bundesland is an Integer without the ID_ prefix.
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))
                    ' Geometry has FieldLength = 0 and ExcludeIndex like the other free-text
                    ' columns.
                    _Fields.Add(New clsField(_Table.TableName, "Geometry", "Geometry", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Flag_UseForMap is a Boolean with no default.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_UseForMap", "Flag_UseForMap", GetType(Boolean)))
                    ' Bounding-box columns use 18 and 8 here, 18 and 10 in tblConfigWMS, 14 and 10
                    ' in tblGeographicItems and 18 and 14 in tblGeometrie. Each table keeps its
                    ' own setting.
                    _Fields.Add(New clsField(_Table.TableName, "xMinBBox", "xMinBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 8})
                    ' The bounding box runs xMin, xMax, yMin, yMax, as in tblConfigWMS and
                    ' tblGeometrie. tblGeographicItems adds xMin, yMin, xMax, yMax, so positional
                    ' reads of the four values differ between these tables.
                    _Fields.Add(New clsField(_Table.TableName, "xMaxBBox", "xMaxBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 8})
                    ' yMinBBox follows xMaxBBox with the same 18 and 8.
                    _Fields.Add(New clsField(_Table.TableName, "yMinBBox", "yMinBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 8})
                    ' yMaxBBox is the fourth bounding-box column.
                    _Fields.Add(New clsField(_Table.TableName, "yMaxBBox", "yMaxBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 8})
                    ' ID_ImageType is a plain Integer here, not null only in tblArtenImages.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ImageType", "ID_ImageType", GetType(Integer)))
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Four direct columns plus Reference.
                Case clsTables.eTables.tblArtenRegionMapping
                    ' Mapping rows with their own ID_Mapping; none of the three references is
                    ' marked not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Mapping", "ID_Mapping", GetType(Integer)) With {.AllowNull = False})
                    ' ID_ArtenRegion uses the name of the key of tblArtenRegion.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenRegion", "ID_ArtenRegion", GetType(Integer)))
                    ' ID_Art may be empty.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' ID_ArtenRegionTyp uses the name of the key of tblArtenRegionTyp.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenRegionTyp", "ID_ArtenRegionTyp", GetType(Integer)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Five direct columns, then Sort and Reference.
                Case clsTables.eTables.tblArtenRegionTyp
                    ' MapColor is limited to 11 characters.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenRegionTyp", "ID_ArtenRegionTyp", GetType(Integer)) With {.AllowNull = False})
                    ' Bezeichnung is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Bezeichnung", "Bezeichnung", GetType(String)))
                    ' Bundesland is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "MapColor", "MapColor", GetType(String)) With {.FieldLength = 11})
                    ' ID_ImageType is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ImageType", "ID_ImageType", GetType(Integer)))
                    ' Sort comes before Reference.
                    AddField_Sort(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' 18 direct columns: the ID_Art key and 17 RLStand Integers, then the Reference
                ' helper.
                Case clsTables.eTables.tblArtenRLStand
                    ' Keyed by ID_Art, followed by one RLStand column per number in the loop.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)) With {.AllowNull = False})
                    ' Same 20001 to 20017 range as the RL and BL columns of tblArten. This gives
                    ' 17 Integer columns, RLStand20001 to RLStand20017, whose captions take the
                    ' name from GetBundeslandName in the same way.
                    For Bundesland As Integer = 20001 To 20017
                        ' For the first pass the name is "RLStand20001" and the caption "Rote
                        ' Liste Stand " followed by the name from GetBundeslandName. These are
                        ' Integers, while the RL columns of tblArten are Strings.
                        _Fields.Add(New clsField(_Table.TableName, "RLStand" & CStr(Bundesland), "Rote Liste Stand " & NORNERIO.Standard.Components.clsGlobalFunctions.GetBundeslandName(CType(Bundesland, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)), GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    Next
                    ' Reference runs after the loop, so its columns follow RLStand20017.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Five direct columns plus Reference.
                Case clsTables.eTables.tblArtenSecundum
                    ' Secundum rows are visible by default by their ID; Autor is Unicode, as in
                    ' tblArten.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Secundum", "ID_Secundum", GetType(Integer)) With {.AllowNull = False, .DefaultVisible = True})
                    ' Secundum is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Secundum", "Secundum", GetType(String)))
                    ' Autor here is Unicode without ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Autor", "Autor", GetType(String)) With {.IsUnicodeField = True})
                    ' Jahr is an Integer, as in tblDaten, tblFFHBewertung and tblLiteratur.
                    ' tblAtlas keeps its Erscheinungsjahr as a String.
                    _Fields.Add(New clsField(_Table.TableName, "Jahr", "Jahr", GetType(Integer)))
                    ' Bemerkung is the one free-text column here.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Three direct columns, then Sort and Reference.
                Case clsTables.eTables.tblArtenTyp
                    ' Artentyp with a free-text Beschreibung and a sort field.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtenTyp", "ID_ArtenTyp", GetType(Integer)) With {.AllowNull = False, .DefaultVisible = True})
                    ' The text column is named Artentyp with a lower-case t, while the key and the
                    ' tblArten reference use ID_ArtenTyp.
                    _Fields.Add(New clsField(_Table.TableName, "Artentyp", "Artentyp", GetType(String)))
                    ' Beschreibung sets FieldLength = 0 and ExcludeIndex but not AllowNull, unlike
                    ' the Beschreibung of tblAlter.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Sort comes before Reference.
                    AddField_Sort(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' 15 direct columns and six helper calls: three AddField_GUID calls, Deleted,
                ' Visible and Cloud. Only AddFields_Cloud receives IsCloudDB here.
                Case clsTables.eTables.tblAtlas
                    ' Atlas entries carry the GUID, then a unique integer ID, then descriptive
                    ' columns that are all excluded from indexing.
                    AddField_GUID("GUID_Atlas", False, False, False, False, "", "")
                    ' ID_Atlas is not null and uniquely indexed.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Atlas", "ID_Atlas", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' Atlas is the one text column here that is not excluded from indexing.
                    _Fields.Add(New clsField(_Table.TableName, "Atlas", "Atlas", GetType(String)))
                    ' Zeitraum is a String, so a time span is kept as text here.
                    _Fields.Add(New clsField(_Table.TableName, "Zeitraum", "Zeitraum", GetType(String)) With {.ExcludeIndex = True})
                    ' Herausgeber, ISBN and Erscheinungsjahr are Strings without length, all
                    ' ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Herausgeber", "Herausgeber", GetType(String)) With {.ExcludeIndex = True})
                    ' ISBN is held as a String.
                    _Fields.Add(New clsField(_Table.TableName, "ISBN", "ISBN", GetType(String)) With {.ExcludeIndex = True})
                    ' Erscheinungsjahr is a String, while tables such as tblArtenSecundum keep
                    ' Jahr as an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Erscheinungsjahr", "Erscheinungsjahr", GetType(String)) With {.ExcludeIndex = True})
                    ' Autor is neither Unicode nor indexed here.
                    _Fields.Add(New clsField(_Table.TableName, "Autor", "Autor", GetType(String)) With {.ExcludeIndex = True})
                    ' Methodik is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Methodik", "Methodik", GetType(String)) With {.ExcludeIndex = True})
                    ' Bemerkung is the one column with FieldLength = 0 in tblAtlas.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' RefID is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Flag is a Boolean marked ExcludeIndex, as in tblBeobachter and tblSammlung.
                    _Fields.Add(New clsField(_Table.TableName, "Flag", "Flag", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' GUID_Replace and NewID, together with Deleted, Visible, the cloud fields,
                    ' ID_Owner, Flag_DownloadQuery, GUID_Import and ExternalKey, recur in
                    ' tblBeobachter, tblHerkunft and tblSammlung, in a different order in each.
                    AddField_GUID("GUID_Replace", True, False, False, False, "", "")
                    ' NewID is an Integer marked ExcludeIndex. tblHerkunft and tblLiteratur also
                    ' hide their NewID with DefaultVisible = False.
                    _Fields.Add(New clsField(_Table.TableName, "NewID", "NewID", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Deleted comes before Visible here; tblHerkunft and tblLiteratur call Visible
                    ' first.
                    AddField_Deleted(False, False, False)
                    ' Visible comes directly before the cloud columns.
                    AddField_Visible(False, False, False)
                    ' AddFields_Cloud gets IsCloudDB as its first argument, which is how the flag
                    ' reaches this table.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' ID_Owner and Flag_DownloadQuery appear together in tblAtlas, tblBeobachter,
                    ' tblGeometrie, tblHerkunft, tblRegionen, tblSammlung and tblUser. In this
                    ' file Flag_DownloadQuery always carries SQLField = False.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Owner", "ID_Owner", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "Flag_DownloadQuery", "Flag_DownloadQuery", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .SQLField = False})
                    ' GUID_Import gets True as the third argument here and almost everywhere else;
                    ' only tblBriefe and tblWorkerItems pass False.
                    AddField_GUID("GUID_Import", True, False, True, False, "", "")
                    ' ExternalKey is the last column of tblAtlas in both layouts.
                    _Fields.Add(New clsField(_Table.TableName, "ExternalKey", "ExternalKey", GetType(String)) With {.ExcludeIndexOnAccess = True})

                ' tblAufnahme gets 42 direct columns, six AddField_GUID calls and AddFields_Cloud.
                ' In the cloud layout AddField_Deleted follows at the end.
                Case clsTables.eTables.tblAufnahme
                    ' GUID_Aufnahme comes first, with four False values.
                    AddField_GUID("GUID_Aufnahme", False, False, False, False, "", "")
                    ' tblAufnahme refers to the site through GUID_Ort and to the observer and user
                    ' through GUID columns, not integer IDs.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Aufnahme", "ID_Aufnahme", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' ID_Aufnahmetyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Aufnahmetyp", "ID_Aufnahmetyp", GetType(Integer)))
                    ' ID_Art is a plain Integer without default, as in tblDaten.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' GUID_Ort passes False as the first argument, while GUID_Beobachter and
                    ' GUID_User pass True. tblDaten passes True for its GUID_Ort.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' GUID_Beobachter and GUID_User use the same four flags as in tblBriefe and
                    ' tblImporte.
                    AddField_GUID("GUID_Beobachter", True, False, False, False, "", "")
                    ' GUID_User comes directly before the Datum column.
                    AddField_GUID("GUID_User", True, False, False, False, "", "")
                    ' GETDATE() is passed as text. It is the only default in this file that is a
                    ' function call rather than a number. GETDATE is a SQL Server function, so
                    ' this default is written in that dialect.
                    _Fields.Add(New clsField(_Table.TableName, "Datum", "Datum", GetType(DateTime)) With {.DefaultValue = "GETDATE()"})
                    ' Boden is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Boden", "Boden", GetType(String)) With {.ExcludeIndex = True})
                    ' Gesamtdeckung, Hangneigung and Lage are Integers. tblLage has a String
                    ' column named Lage beside its key ID_Lage.
                    _Fields.Add(New clsField(_Table.TableName, "Gesamtdeckung", "Gesamtdeckung", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Hangneigung is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Hangneigung", "Hangneigung", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Lage here is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Lage", "Lage", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Bemerkung is the one free-text column before the layer flags.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Schichten
                    _Fields.Add(New clsField(_Table.TableName, "Flag_B1", "Flag_B1", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' The eight Flag_ columns share one setting, Boolean with ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_B2", "Flag_B2", GetType(Boolean)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Flag_B3", "Flag_B3", GetType(Boolean)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Flag_S1", "Flag_S1", GetType(Boolean)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Flag_S2", "Flag_S2", GetType(Boolean)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Flag_K1", "Flag_K1", GetType(Boolean)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Flag_K2", "Flag_K2", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' Flag_M1 is the eighth layer flag.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_M1", "Flag_M1", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' Deckung_ and Hoehe_ use the same eight suffixes as the Flag_ columns: B1,
                    ' B2, B3, S1, S2, K1, K2, M1. Keep the three groups on the same list.
                    _Fields.Add(New clsField(_Table.TableName, "Deckung_B1", "Deckung_B1", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Each Deckung_ column is an Integer with ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Deckung_B2", "Deckung_B2", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Deckung_B3", "Deckung_B3", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Deckung_S1", "Deckung_S1", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Deckung_S2", "Deckung_S2", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Deckung_K1", "Deckung_K1", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Deckung_K2", "Deckung_K2", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Deckung_M1 closes the Deckung group.
                    _Fields.Add(New clsField(_Table.TableName, "Deckung_M1", "Deckung_M1", GetType(Integer)) With {.ExcludeIndex = True})
                    ' The Hoehe_ columns are Doubles without decimal settings. The single Hoehe of
                    ' tblDaten is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe_B1", "Hoehe_B1", GetType(Double)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe_B2", "Hoehe_B2", GetType(Double)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe_B3", "Hoehe_B3", GetType(Double)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe_S1", "Hoehe_S1", GetType(Double)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe_S2", "Hoehe_S2", GetType(Double)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe_K1", "Hoehe_K1", GetType(Double)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe_K2", "Hoehe_K2", GetType(Double)) With {.ExcludeIndex = True})
                    ' Hoehe_M1 ends the 24 layer columns.
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe_M1", "Hoehe_M1", GetType(Double)) With {.ExcludeIndex = True})
                    ' WeitereBeobachter, Aktenzeichen, Abschnitt and Lagebeschreibung each hold up
                    ' to 255 characters.
                    _Fields.Add(New clsField(_Table.TableName, "WeitereBeobachter", "Weitere Beobachter", GetType(String)) With {.FieldLength = 255})
                    ' DatumGenehmigung has the caption "Datum (Genehmigung)" and no default,
                    ' unlike Datum above.
                    _Fields.Add(New clsField(_Table.TableName, "DatumGenehmigung", "Datum (Genehmigung)", GetType(DateTime)))
                    ' Aktenzeichen is held to 255 here. tblBriefe, tblDatenZusatz and tblImporte
                    ' set no FieldLength on Aktenzeichen.
                    _Fields.Add(New clsField(_Table.TableName, "Aktenzeichen", "Aktenzeichen", GetType(String)) With {.FieldLength = 255})
                    ' Abschnitt is held to 255 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Abschnitt", "Abschnitt", GetType(String)) With {.FieldLength = 255})
                    ' Coordinates in WGS84 use Decimal_Length 18 and Decimal_Precision 14 here and
                    ' in tblDaten, tblGeometrie and tblOrtssuche. Keep these four tables on the
                    ' same pair.
                    _Fields.Add(New clsField(_Table.TableName, "xWGS84", "xWGS84", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 14})
                    ' yWGS84 has the same two decimal settings as xWGS84.
                    _Fields.Add(New clsField(_Table.TableName, "yWGS84", "yWGS84", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 14})
                    ' Lagebeschreibung shows the caption "Probestelle / Lage".
                    _Fields.Add(New clsField(_Table.TableName, "Lagebeschreibung", "Probestelle / Lage", GetType(String)) With {.FieldLength = 255})
                    ' The cloud fields sit before GUID_Import, GUID_Datenbankherkunft, RefID and
                    ' ReferenzNr.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' GUID_Import passes True as the third argument.
                    AddField_GUID("GUID_Import", True, False, True, False, "", "")
                    ' GUID_Datenbankherkunft uses the same four flags as GUID_Import, in tblDaten
                    ' as well.
                    AddField_GUID("GUID_Datenbankherkunft", True, False, True, False, "", "")
                    ' RefID is an Integer with ExcludeIndexOnAccess here, not ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ReferenzNr shows its name as caption here, while tblDaten shows
                    ' "Referenz-Nr".
                    _Fields.Add(New clsField(_Table.TableName, "ReferenzNr", "ReferenzNr", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' Only the cloud layout of tblAufnahme gets the Deleted field. tblAtlas,
                    ' tblBeobachter, tblGeometrie and several others add it in both layouts.
                    If IsCloudDB Then
                        ' In the cloud layout the Deleted columns end the list, after ReferenzNr.
                        AddField_Deleted(False, False, False)
                    End If

                ' The non-cloud layout holds two GUID columns and three direct columns; the cloud
                ' layout appends ID_Detail and ID_Cloud.
                Case clsTables.eTables.tblAufnahmeDetails
                    ' Detail rows tie an ID_Zusatzinfo value to GUID_Aufnahme. Here ID_Zusatzinfo
                    ' may be empty; in tblGeometrieDetails it is not null.
                    AddField_GUID("GUID_Detail", False, False, False, False, "", "")
                    ' ID_Zusatzinfo is a plain Integer here.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Zusatzinfo", "ID_Zusatzinfo", GetType(Integer)))
                    ' GUID_Aufnahme passes four False values.
                    AddField_GUID("GUID_Aufnahme", False, False, False, False, "", "")
                    ' ID_Referenz is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Referenz", "ID_Referenz", GetType(Integer)))
                    ' Wert is a String without FieldLength here, while tblGeometrieDetails sets
                    ' FieldLength = 0 on its Wert.
                    _Fields.Add(New clsField(_Table.TableName, "Wert", "Wert", GetType(String)))
                    ' Pattern shared by many GUID-keyed child tables below. With a cloud database
                    ' they also get an integer ID that is not null and uniquely indexed, plus an
                    ' ID_Cloud that defaults to "0". Without one they have neither column, so code
                    ' that must run on both layouts cannot count on the integer ID here.
                    If IsCloudDB Then
                        ' ID_Detail has the same name and settings as the cloud ID of
                        ' tblGeometrieDetails.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Detail", "ID_Detail", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud sets only DefaultValue "0"; AllowNull stays untouched.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' tblBeobachter gets 46 direct columns and six AddField_GUID calls, then the
                ' Deleted, Visible and Cloud helpers. Only the Cloud helper receives IsCloudDB.
                Case clsTables.eTables.tblBeobachter
                    ' GUID_Beobachter is the key, added with four False values.
                    AddField_GUID("GUID_Beobachter", False, False, False, False, "", "")
                    ' Unique integer ID after GUID_Beobachter, as in the other GUID-keyed master
                    ' tables.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Beobachter", "ID_Beobachter", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' Name, place, street, institution and region text are Unicode. PLZ, phone,
                    ' fax, mobile and mail are not.
                    _Fields.Add(New clsField(_Table.TableName, "Beobachter", "Beobachter", GetType(String)) With {.IsUnicodeField = True})
                    ' Vorname and Nachname are Unicode and excluded from indexing, while
                    ' Beobachter above stays indexed.
                    _Fields.Add(New clsField(_Table.TableName, "Vorname", "Vorname", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    _Fields.Add(New clsField(_Table.TableName, "Nachname", "Nachname", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' PLZ is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "PLZ", "PLZ", GetType(String)) With {.ExcludeIndex = True})
                    ' Ort is Unicode and ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Ort", "Ort", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' GUID_Region passes True as the third argument here; tblBeobachterLizenzen
                    ' passes False for its GUID_Region.
                    AddField_GUID("GUID_Region", True, False, True, False, "", "")
                    ' The field is named Strasse, and its caption is "Straße".
                    _Fields.Add(New clsField(_Table.TableName, "Strasse", "Straße", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' Institution is Unicode.
                    _Fields.Add(New clsField(_Table.TableName, "Institution", "Institution", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' Telefon, Fax and Mobil are Strings without length.
                    _Fields.Add(New clsField(_Table.TableName, "Telefon", "Telefon", GetType(String)) With {.ExcludeIndex = True})
                    ' Fax has the same settings as Telefon.
                    _Fields.Add(New clsField(_Table.TableName, "Fax", "Fax", GetType(String)) With {.ExcludeIndex = True})
                    ' Mobil has the same settings as Telefon.
                    _Fields.Add(New clsField(_Table.TableName, "Mobil", "Mobil", GetType(String)) With {.ExcludeIndex = True})
                    ' eMail shows the caption "E-Mail" here, while tblUser shows "eMail".
                    _Fields.Add(New clsField(_Table.TableName, "eMail", "E-Mail", GetType(String)) With {.ExcludeIndex = True})
                    ' Region is Unicode without FieldLength here; tblDaten and tblGeometrie limit
                    ' Region to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Region", "Region", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' Bemerkung is free text with ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Beringergemeinschaft has FieldLength = 0 but, unlike the other free-text
                    ' columns of this table, no ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Beringergemeinschaft", "Beringergemeinschaft", GetType(String)) With {.FieldLength = 0})
                    ' Ansprechberinger is a String; GUID_Ansprechberinger further down is a
                    ' separate column.
                    _Fields.Add(New clsField(_Table.TableName, "Ansprechberinger", "Ansprechberinger", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' RefID is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.ExcludeIndex = True})
                    ' ID_Personentyp is an Integer marked ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Personentyp", "ID_Personentyp", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Flag is a Boolean marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Flag", "Flag", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' GUID_Replace uses the same four flags as in tblAtlas and tblSammlung.
                    AddField_GUID("GUID_Replace", True, False, False, False, "", "")
                    ' NewID is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "NewID", "NewID", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Geburtsdatum is a DateTime marked ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "Geburtsdatum", "Geburtsdatum", GetType(DateTime)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Sprache has the same name as the key of tblSprache.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Sprache", "ID_Sprache", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' From here the captions are not taken from the field names: ID_BeringerStatus
                    ' shows "BeringerStatus", ID_Aktivitaet shows "Ausgeschieden", and
                    ' ID_Mitteilung and ID_Adressierung show the name without the ID_ prefix.
                    _Fields.Add(New clsField(_Table.TableName, "ID_BeringerStatus", "BeringerStatus", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "ID_Aktivitaet", "Ausgeschieden", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Arten and Software are free text with ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Arten", "Arten", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Software has the same settings as Arten.
                    _Fields.Add(New clsField(_Table.TableName, "Software", "Software", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Code_Beringer holds at most 4 characters and Anrede at most 20.
                    _Fields.Add(New clsField(_Table.TableName, "Code_Beringer", "Code_Beringer", GetType(String)) With {.FieldLength = 4})
                    ' GUID_VerweisBeobachter passes True as the third argument.
                    AddField_GUID("GUID_VerweisBeobachter", True, False, True, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_Mitteilung", "Mitteilung", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "ID_Adressierung", "Adressierung", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "Anrede", "Anrede", GetType(String)) With {.FieldLength = 20})
                    ' ID_Anrede is an Integer kept beside the Anrede text.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Anrede", "ID_Anrede", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' GUID_Ansprechberinger passes True as the third argument.
                    AddField_GUID("GUID_Ansprechberinger", True, False, True, False, "", "")
                    ' AdresseAlternativ shows the caption "Alternative Adresse".
                    _Fields.Add(New clsField(_Table.TableName, "AdresseAlternativ", "Alternative Adresse", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' CStr(0) gives "0", so this default is the same text as the "0" literals
                    ' other Boolean and Integer fields use.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_OnlineAuskunft", "OnlineAuskunft", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .DefaultValue = CStr(0)})
                    ' Flag_eMail_OnlineAuskunft shows "OnlineAuskunft (E-Mail)". The
                    ' Flag_OnlineAuskunft of tblHerkunft has no default.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_eMail_OnlineAuskunft", "OnlineAuskunft (E-Mail)", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .DefaultValue = CStr(0)})
                    ' ID_Owner comes before Flag_DownloadQuery here; tblUser adds the two the
                    ' other way round.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Owner", "ID_Owner", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Flag_DownloadQuery is marked SQLField = False.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_DownloadQuery", "Flag_DownloadQuery", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .SQLField = False})
                    ' GUID_Import passes True as the third argument.
                    AddField_GUID("GUID_Import", True, False, True, False, "", "")
                    ' ExternalKey is followed by nine more direct columns here, while in tblAtlas
                    ' and tblSammlung it ends the list.
                    _Fields.Add(New clsField(_Table.TableName, "ExternalKey", "ExternalKey", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' Zentrale, Alias_Zentrale and Verweis_Zentrale are 3 characters here.
                    ' Zentrale is 5 in tblDaten, tblNestVerweise, tblRingnummerAlias and
                    ' tblRingserien.
                    _Fields.Add(New clsField(_Table.TableName, "Zentrale", "Zentrale", GetType(String)) With {.FieldLength = 3})
                    ' Alias_Zentrale is held to 3 characters here and to 5 in tblRingnummerAlias.
                    _Fields.Add(New clsField(_Table.TableName, "Alias_Zentrale", "Alias_Zentrale", GetType(String)) With {.FieldLength = 3})
                    ' Verweis_Zentrale is held to 3 characters, like Zentrale.
                    _Fields.Add(New clsField(_Table.TableName, "Verweis_Zentrale", "Verweis_Zentrale", GetType(String)) With {.FieldLength = 3})
                    ' Flag_Aktuell is a Boolean marked ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Aktuell", "Flag_Aktuell", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    ' Inschrift is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Inschrift", "Inschrift", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' Flag_Kontakt is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Kontakt", "Flag_Kontakt", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    ' Euring here has no FieldLength and is marked ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "Euring", "Euring", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' Namenszusatz is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Namenszusatz", "Namenszusatz", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' The only field in this file that sets both ExcludeIndex and
                    ' ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_HomeZentrale", "Flag_HomeZentrale", GetType(Boolean)) With {.ExcludeIndex = True, .ExcludeIndexOnAccess = True})
                    ' In tblBeobachter, Deleted, Visible and the cloud fields come last, after all
                    ' direct columns.
                    AddField_Deleted(False, False, False)
                    ' Visible follows Deleted.
                    AddField_Visible(False, False, False)
                    ' The cloud columns come last in both layouts.
                    AddFields_Cloud(IsCloudDB, False, False, False)

                ' The non-cloud layout holds three GUIDs; the cloud layout appends ID_Mapping and
                ' ID_Cloud.
                Case clsTables.eTables.tblBeobachterMapping
                    ' Each row ties GUID_Beobachter to GUID_ParentBeobachter. The integer
                    ' ID_Mapping exists only in the cloud layout.
                    AddField_GUID("GUID_Mapping", False, False, False, False, "", "")
                    ' GUID_Beobachter and GUID_ParentBeobachter pass four False values.
                    AddField_GUID("GUID_Beobachter", False, False, False, False, "", "")
                    ' GUID_ParentBeobachter is the third GUID.
                    AddField_GUID("GUID_ParentBeobachter", False, False, False, False, "", "")
                    ' The If block below runs only when IsCloudDB is True.
                    If IsCloudDB Then
                        ' ID_Mapping is uniquely indexed here, while tblArtenRegionMapping and
                        ' tblLiteraturMapping mark their ID_Mapping not null without a unique
                        ' index.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Mapping", "ID_Mapping", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' The non-cloud layout holds three GUID columns and four direct columns.
                Case clsTables.eTables.tblBeobachterLizenzen
                    ' Licence rows with a date range from Datum_Start to Datum_Ende and a
                    ' Bundesland number shown as "Bundesland".
                    AddField_GUID("GUID_BeobachterLizenz", False, False, False, False, "", "")
                    ' The only AddField_GUID call in this file with an explicit index name. At 26
                    ' characters it stays inside the 30 the other explicit names keep to.
                    AddField_GUID("GUID_Beobachter", False, False, False, False, "I_tblBeobachterL_GUID_Beob", "")
                    ' GUID_Region passes True, then three False values.
                    AddField_GUID("GUID_Region", True, False, False, False, "", "")
                    ' Datum_Start shows "Datum Start" with a space, as in
                    ' tblGeometrieRegionMapping and tblRegionen.
                    _Fields.Add(New clsField(_Table.TableName, "Datum_Start", "Datum Start", GetType(DateTime)))
                    ' Datum_Ende shows "Datum Ende".
                    _Fields.Add(New clsField(_Table.TableName, "Datum_Ende", "Datum Ende", GetType(DateTime)))
                    ' ID_Bundesland shows the caption "Bundesland".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Bundesland", "Bundesland", GetType(Integer)))
                    ' Bemerkung has FieldLength = 0 with ExcludeIndexOnAccess rather than
                    ' ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndexOnAccess = True})
                    ' The cloud block adds the integer ID and ID_Cloud after Bemerkung.
                    If IsCloudDB Then
                        ' ID_BeobachterLizenz is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_BeobachterLizenz", "ID_BeobachterLizenz", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' ID_Besatz is the key name that tblDaten and tblInterfaceMapping reuse; tblDaten
                ' gives its copy a default of "0".
                Case clsTables.eTables.tblBesatz
                    ' Small lookup tables like this one share a shape: a not-null integer ID, a
                    ' text column named after the table, then the Visible and Reference helpers.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Besatz", "ID_Besatz", GetType(Integer)) With {.AllowNull = False})
                    ' Besatz is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Besatz", "Besatz", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Three direct columns and the Reference helper, with no Visible helper.
                Case clsTables.eTables.tblBiotop
                    ' Biotope lists carry a Version text next to the name.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Biotop", "ID_Biotop", GetType(Integer)) With {.AllowNull = False})
                    ' Biotop is a String without length; the Biotop of tblDaten is limited to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Biotop", "Biotop", GetType(String)))
                    ' Version is a String here, while the Version of tblVersion is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Version", "Version", GetType(String)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Visible follows Reference here, the reverse of tblBesatz.
                Case clsTables.eTables.tblBiotopReferenz
                    ' The not-null key is ID_BiotopTyp. ID_Biotop points to the list in tblBiotop
                    ' by name.
                    _Fields.Add(New clsField(_Table.TableName, "ID_BiotopTyp", "ID_BiotopTyp", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Biotop is an Integer; tblDatenZusatz has an ID_Biotop of the same type.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Biotop", "ID_Biotop", GetType(Integer)))
                    ' Code is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Code", "Code", GetType(String)))
                    ' Biotoptyp is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Biotoptyp", "Biotoptyp", GetType(String)))
                    ' Reference comes before Visible.
                    AddField_Reference(False, False, False, "", "", "", "")
                    ' The Visible helper closes the list.
                    AddField_Visible(False, False, False)

                ' Seven direct columns and six AddField_GUID calls. No IsCloudDB block.
                Case clsTables.eTables.tblBriefe
                    ' Letters have no integer ID in either layout. All five references are GUIDs
                    ' added with the first argument True.
                    AddField_GUID("GUID_Brief", False, False, False, False, "", "")
                    ' ID_Brieftyp has no default here, while tblTextbausteine gives its
                    ' ID_Brieftyp a default of "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Brieftyp", "ID_Brieftyp", GetType(Integer)))
                    AddField_GUID("GUID_User", True, False, False, False, "", "")
                    AddField_GUID("GUID_Beobachter", True, False, False, False, "", "")
                    AddField_GUID("GUID_Daten", True, False, False, False, "", "")
                    AddField_GUID("GUID_Import", True, False, False, False, "", "")
                    ' GUID_RingnummerAlias is the last GUID of this table.
                    AddField_GUID("GUID_RingnummerAlias", True, False, False, False, "", "")
                    ' Date_Druck shows "Datum des Drucks" and is marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Date_Druck", "Datum des Drucks", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' FileName shows the caption "Dateiname", as in tblExporte, tblImporte and
                    ' tblWorkerItems.
                    _Fields.Add(New clsField(_Table.TableName, "FileName", "Dateiname", GetType(String)))
                    ' FolderName is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "FolderName", "FolderName", GetType(String)))
                    ' Adressat is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Adressat", "Adressat", GetType(String)))
                    ' Aktenzeichen is the last column.
                    _Fields.Add(New clsField(_Table.TableName, "Aktenzeichen", "Aktenzeichen", GetType(String)))

                ' Three direct columns plus Reference.
                Case clsTables.eTables.tblCheckGroups
                    ' Check groups are numbered per Bundesland; the items below refer to them by
                    ' ID_CheckGroup.
                    _Fields.Add(New clsField(_Table.TableName, "ID_CheckGroup", "ID_CheckGroup", GetType(Integer)) With {.AllowNull = False})
                    ' Bundesland is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))
                    ' CheckGroup is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "CheckGroup", "CheckGroup", GetType(String)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Six direct columns plus Reference.
                Case clsTables.eTables.tblCheckItems
                    ' Three not-null IDs. XMLValue and DataValue use FieldLength = 0 without
                    ' ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "ID_CheckItem", "ID_CheckItem", GetType(Integer)) With {.AllowNull = False})
                    ' ID_CheckGroup is not null here, as is the key of tblCheckGroups.
                    _Fields.Add(New clsField(_Table.TableName, "ID_CheckGroup", "ID_CheckGroup", GetType(Integer)) With {.AllowNull = False})
                    ' ID_CheckItemType is the third not-null column.
                    _Fields.Add(New clsField(_Table.TableName, "ID_CheckItemType", "ID_CheckItemType", GetType(Integer)) With {.AllowNull = False})
                    ' The text column is itself named Caption.
                    _Fields.Add(New clsField(_Table.TableName, "Caption", "Caption", GetType(String)))
                    ' XMLValue sets FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "XMLValue", "XMLValue", GetType(String)) With {.FieldLength = 0})
                    ' DataValue has the same setting as XMLValue.
                    _Fields.Add(New clsField(_Table.TableName, "DataValue", "DataValue", GetType(String)) With {.FieldLength = 0})
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' 32 direct columns, GUID_WMS and the Reference helper. No IsCloudDB block.
                Case clsTables.eTables.tblConfigWMS
                    ' The integer ID comes before GUID_WMS here, and the GUID is added with the
                    ' arguments used for secondary GUID references elsewhere.
                    _Fields.Add(New clsField(_Table.TableName, "ID_WMS", "ID_WMS", GetType(Integer)) With {.AllowNull = False})
                    AddField_GUID("GUID_WMS", True, False, False, False, "", "")
                    ' Bundesland is an Integer without ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))
                    ' BasisURL, SRS, Layer, Titel and Format are Strings without length, all
                    ' marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "BasisURL", "BasisURL", GetType(String)) With {.ExcludeIndex = True})
                    ' SRS has the same settings as BasisURL.
                    _Fields.Add(New clsField(_Table.TableName, "SRS", "SRS", GetType(String)) With {.ExcludeIndex = True})
                    ' Layer has the same settings as BasisURL.
                    _Fields.Add(New clsField(_Table.TableName, "Layer", "Layer", GetType(String)) With {.ExcludeIndex = True})
                    ' Titel has the same settings as BasisURL.
                    _Fields.Add(New clsField(_Table.TableName, "Titel", "Titel", GetType(String)) With {.ExcludeIndex = True})
                    ' Format has the same settings as BasisURL.
                    _Fields.Add(New clsField(_Table.TableName, "Format", "Format", GetType(String)) With {.ExcludeIndex = True})
                    ' Scale hints and bounding box use 18 and 10, as does Opacity below.
                    _Fields.Add(New clsField(_Table.TableName, "ScaleHintMin", "ScaleHintMin", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 10})
                    ' ScaleHintMax, like ScaleHintMin, is not marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "ScaleHintMax", "ScaleHintMax", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 10})
                    ' UseDefault and UseTransparent are Booleans without the Flag_ prefix.
                    _Fields.Add(New clsField(_Table.TableName, "UseDefault", "UseDefault", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' UseTransparent has the same settings as UseDefault.
                    _Fields.Add(New clsField(_Table.TableName, "UseTransparent", "UseTransparent", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' Transparent is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Transparent", "Transparent", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Copyright", "Copyright", GetType(String)) With {.ExcludeIndex = True})
                    ' Info is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Info", "Info", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Gruppe is the one String here that is not marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Gruppe", "Gruppe", GetType(String)))
                    ' Styles is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Styles", "Styles", GetType(String)) With {.ExcludeIndex = True})
                    ' Abstract, Fees and AccessConstraints are free text.
                    _Fields.Add(New clsField(_Table.TableName, "Abstract", "Abstract", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Fees has the same settings as Abstract.
                    _Fields.Add(New clsField(_Table.TableName, "Fees", "Fees", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' AccessConstraints has the same settings as Abstract.
                    _Fields.Add(New clsField(_Table.TableName, "AccessConstraints", "AccessConstraints", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The bounding box runs xMin, xMax, yMin, yMax with 18 and 10.
                    _Fields.Add(New clsField(_Table.TableName, "xMinBBox", "xMinBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 10})
                    ' xMaxBBox has the same settings as xMinBBox.
                    _Fields.Add(New clsField(_Table.TableName, "xMaxBBox", "xMaxBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 10})
                    ' yMinBBox has the same settings as xMinBBox.
                    _Fields.Add(New clsField(_Table.TableName, "yMinBBox", "yMinBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 10})
                    ' yMaxBBox is the fourth bounding-box column.
                    _Fields.Add(New clsField(_Table.TableName, "yMaxBBox", "yMaxBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 10})
                    ' DateUpdate is a DateTime marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "DateUpdate", "DateUpdate", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' Username and Password are Strings marked ExcludeIndex, as in tblConfigWMTS.
                    _Fields.Add(New clsField(_Table.TableName, "Username", "Username", GetType(String)) With {.ExcludeIndex = True})
                    ' Password has the same settings as Username.
                    _Fields.Add(New clsField(_Table.TableName, "Password", "Password", GetType(String)) With {.ExcludeIndex = True})
                    ' ID_AuthType is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "ID_AuthType", "ID_AuthType", GetType(Integer)) With {.ExcludeIndex = True})
                    ' MergeLayers is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "MergeLayers", "MergeLayers", GetType(String)) With {.ExcludeIndex = True})
                    ' MergeLayersTransparent is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "MergeLayersTransparent", "MergeLayersTransparent", GetType(Integer)) With {.ExcludeIndex = True})
                    ' ID_LayerType is an Integer, as in tblConfigWMTS.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LayerType", "ID_LayerType", GetType(Integer)) With {.ExcludeIndex = True})
                    ' ID_Sort is a direct column here, not one added through AddField_Sort.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Sort", "ID_Sort", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Opacity sets both decimal values and ExcludeIndex, while the bounding box
                    ' sets no index option.
                    _Fields.Add(New clsField(_Table.TableName, "Opacity", "Opacity", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 10, .ExcludeIndex = True})
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' 23 direct columns, GUID_WMTS and the Reference helper.
                Case clsTables.eTables.tblConfigWMTS
                    ' Same opening as tblConfigWMS: integer ID first, then GUID_WMTS.
                    _Fields.Add(New clsField(_Table.TableName, "ID_WMTS", "ID_WMTS", GetType(Integer)) With {.AllowNull = False})
                    ' GUID_WMTS passes True, then three False values.
                    AddField_GUID("GUID_WMTS", True, False, False, False, "", "")
                    ' Caption is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Caption", "Caption", GetType(String)) With {.ExcludeIndex = True})
                    ' Bundesland is an Integer without ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))
                    ' UrlFormat and UrlFormatOverlay are Strings without length.
                    _Fields.Add(New clsField(_Table.TableName, "UrlFormat", "UrlFormat", GetType(String)) With {.ExcludeIndex = True})
                    ' UrlFormatOverlay has the same settings as UrlFormat.
                    _Fields.Add(New clsField(_Table.TableName, "UrlFormatOverlay", "UrlFormatOverlay", GetType(String)) With {.ExcludeIndex = True})
                    ' OriginX and OriginY are Doubles without decimal settings, unlike the
                    ' bounding box of tblConfigWMS.
                    _Fields.Add(New clsField(_Table.TableName, "OriginX", "OriginX", GetType(Double)) With {.ExcludeIndex = True})
                    ' OriginY has the same settings as OriginX.
                    _Fields.Add(New clsField(_Table.TableName, "OriginY", "OriginY", GetType(Double)) With {.ExcludeIndex = True})
                    ' The four latitude and longitude limits are Doubles without decimal settings.
                    _Fields.Add(New clsField(_Table.TableName, "MinLatitude", "MinLatitude", GetType(Double)) With {.ExcludeIndex = True})
                    ' MaxLatitude has the same settings as MinLatitude.
                    _Fields.Add(New clsField(_Table.TableName, "MaxLatitude", "MaxLatitude", GetType(Double)) With {.ExcludeIndex = True})
                    ' MinLongitude has the same settings as MinLatitude.
                    _Fields.Add(New clsField(_Table.TableName, "MinLongitude", "MinLongitude", GetType(Double)) With {.ExcludeIndex = True})
                    ' MaxLongitude has the same settings as MinLatitude.
                    _Fields.Add(New clsField(_Table.TableName, "MaxLongitude", "MaxLongitude", GetType(Double)) With {.ExcludeIndex = True})
                    ' ScaleDenominator and MatrixSize are limited to 4000, the bound this file
                    ' uses for long but limited text, rather than 0.
                    _Fields.Add(New clsField(_Table.TableName, "ScaleDenominator", "ScaleDenominator", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' MatrixSize is held to 4000 characters.
                    _Fields.Add(New clsField(_Table.TableName, "MatrixSize", "MatrixSize", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' TileSize is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "TileSize", "TileSize", GetType(String)) With {.ExcludeIndex = True})
                    ' Proj4 is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Proj4", "Proj4", GetType(String)) With {.ExcludeIndex = True})
                    ' MinZoom and MaxZoom are Integers.
                    _Fields.Add(New clsField(_Table.TableName, "MinZoom", "MinZoom", GetType(Integer)) With {.ExcludeIndex = True})
                    ' MaxZoom has the same settings as MinZoom.
                    _Fields.Add(New clsField(_Table.TableName, "MaxZoom", "MaxZoom", GetType(Integer)) With {.ExcludeIndex = True})
                    ' InvertedAxisY is a Boolean marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "InvertedAxisY", "InvertedAxisY", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' Username and Password repeat the settings of tblConfigWMS.
                    _Fields.Add(New clsField(_Table.TableName, "Username", "Username", GetType(String)) With {.ExcludeIndex = True})
                    ' Password has the same settings as Username.
                    _Fields.Add(New clsField(_Table.TableName, "Password", "Password", GetType(String)) With {.ExcludeIndex = True})
                    ' ID_AuthType is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "ID_AuthType", "ID_AuthType", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Copyright", "Copyright", GetType(String)) With {.ExcludeIndex = True})
                    ' ID_LayerType is an Integer, as in tblConfigWMS.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LayerType", "ID_LayerType", GetType(Integer)) With {.ExcludeIndex = True})
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' tblDaten and tblTrash share this one layout. A column added, removed or changed
                ' in this Case changes both tables alike, and a column meant for only one of them
                ' needs a Case of its own.
                Case clsTables.eTables.tblDaten, clsTables.eTables.tblTrash
                    ' Each of the two tables gets 104 direct columns, 14 AddField_GUID calls and
                    ' AddFields_Cloud. With IsCloudDB True, two more flags follow.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    ' tblDaten's unique integer ID follows GUID_Daten, as in the other GUID-keyed
                    ' master tables.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Daten", "ID_Daten", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' ID_Kategorie is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Kategorie", "ID_Kategorie", GetType(Integer)))
                    ' Ortsbezeichnung and Region are Unicode and limited to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Ortsbezeichnung", "Ortsbezeichnung", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True, .IsUnicodeField = True})
                    ' xWGS84 sets no index option here, while tblGeometrie marks it
                    ' ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "xWGS84", "xWGS84", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 14})
                    ' yWGS84 has the same settings as xWGS84.
                    _Fields.Add(New clsField(_Table.TableName, "yWGS84", "yWGS84", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 14})
                    ' MTB and MTBQ are Integers marked ExcludeIndexOnAccess, as in tblGeometrie.
                    _Fields.Add(New clsField(_Table.TableName, "MTB", "MTB", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' MTBQ has the same settings as MTB.
                    _Fields.Add(New clsField(_Table.TableName, "MTBQ", "MTBQ", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Raster is held to 10 characters here and to 5 in tblDatenGeometrie.
                    _Fields.Add(New clsField(_Table.TableName, "Raster", "Raster", GetType(String)) With {.FieldLength = 10, .ExcludeIndexOnAccess = True})
                    ' LAEACellCode and LAEA1CellCode are Integers, and LAEARaster is a String of
                    ' 10, the same three settings as in tblGeometrie.
                    _Fields.Add(New clsField(_Table.TableName, "LAEACellCode", "LAEACellCode", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' LAEARaster is held to 10 characters.
                    _Fields.Add(New clsField(_Table.TableName, "LAEARaster", "LAEARaster", GetType(String)) With {.FieldLength = 10, .ExcludeIndexOnAccess = True})
                    ' LAEA1CellCode is an Integer marked ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "LAEA1CellCode", "LAEA1CellCode", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Most lookup references from here on default to "0", so a row inserted
                    ' without them gets 0 rather than nothing.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Toleranz", "ID_Toleranz", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' Hoehe is an Integer with the caption "Höhe". It is marked
                    ' ExcludeIndexOnAccess here and ExcludeIndex in tblGeometrie.
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe", "Höhe", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Biotop is held to 255 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Biotop", "Biotop", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "Region", "Region", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True, .IsUnicodeField = True})
                    ' Datum has no default here, while tblAufnahme gives Datum a GETDATE()
                    ' default.
                    _Fields.Add(New clsField(_Table.TableName, "Datum", "Datum", GetType(DateTime)))
                    ' Monat and Jahr are Integers kept beside Datum, with no default.
                    _Fields.Add(New clsField(_Table.TableName, "Monat", "Monat", GetType(Integer)))
                    ' Jahr has the same settings as Monat.
                    _Fields.Add(New clsField(_Table.TableName, "Jahr", "Jahr", GetType(Integer)))
                    ' ID_Art has no default, unlike ID_Art_Negativnachweis and
                    ' ID_Art_NichtKartiert near the end of this branch.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' Quelle is held to 255 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Quelle", "Quelle", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' ID_Verhalten defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Verhalten", "ID_Verhalten", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Reproduktion defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Reproduktion", "ID_Reproduktion", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' Among the default-0 references, ID_Nachweistyp is the only one without
                    ' ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Nachweistyp", "ID_Nachweistyp", GetType(Integer)) With {.DefaultValue = "0"})
                    ' ID_Qualitaet defaults to "0", as in tblGeometrie.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Qualitaet", "ID_Qualitaet", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Besatz defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Besatz", "ID_Besatz", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Revierstatus defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Revierstatus", "ID_Revierstatus", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Quartiertyp defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Quartiertyp", "ID_Quartiertyp", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' Anzahl is a String marked SQLField = False, while the Integer Anzahl_Min
                    ' below has the same caption "Anzahl". Captions alone do not tell the two
                    ' apart.
                    _Fields.Add(New clsField(_Table.TableName, "Anzahl", "Anzahl", GetType(String)) With {.FieldLength = 255, .SQLField = False, .ExcludeIndexOnAccess = True})
                    ' Details shows the caption "Details zur Anzahl" and is held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Details", "Details zur Anzahl", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "Anzahl_Min", "Anzahl", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Anzahl_Max shows "Anzahl (bis)".
                    _Fields.Add(New clsField(_Table.TableName, "Anzahl_Max", "Anzahl (bis)", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Einheit defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Einheit", "ID_Einheit", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' AnzahlMaennl and AnzahlWeibl are marked ExcludeIndexOnAccess, while
                    ' AnzahlBluehend and AnzahlNichtBluehend are marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlMaennl", "Anzahl männlich", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' AnzahlWeibl shows "Anzahl weiblich".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlWeibl", "Anzahl weiblich", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' AnzahlBluehend shows "Anzahl blühend".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlBluehend", "Anzahl blühend", GetType(Integer)) With {.ExcludeIndex = True})
                    ' AnzahlNichtBluehend shows "Anzahl nicht blühend".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlNichtBluehend", "Anzahl nicht blühend", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Allochthonie is a Boolean without the Flag_ prefix.
                    _Fields.Add(New clsField(_Table.TableName, "Allochthonie", "Allochthonie", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    ' Bemerkung has FieldLength = 0 with ExcludeIndexOnAccess rather than
                    ' ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndexOnAccess = True})
                    ' Merkmal is held to 255 characters without any index option; tblMerkmal has a
                    ' not-null Merkmal column.
                    _Fields.Add(New clsField(_Table.TableName, "Merkmal", "Merkmal", GetType(String)) With {.FieldLength = 255})
                    ' sDBHerkunft is held to 255 characters.
                    _Fields.Add(New clsField(_Table.TableName, "sDBHerkunft", "sDBHerkunft", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' ReferenzNr shows the caption "Referenz-Nr".
                    _Fields.Add(New clsField(_Table.TableName, "ReferenzNr", "Referenz-Nr", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' RefID is an Integer marked ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_AddIn defaults to "0", as in tblRingserien.
                    _Fields.Add(New clsField(_Table.TableName, "ID_AddIn", "ID_AddIn", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' Flag is a Boolean marked ExcludeIndexOnAccess here, while in tblAtlas it is
                    ' marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Flag", "Flag", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    ' GUID_Group and GUID_Ort pass True, then three False values.
                    AddField_GUID("GUID_Group", True, False, False, False, "", "")
                    ' GUID_Ort passes True as the first argument here, while in tblAufnahme it
                    ' passes False.
                    AddField_GUID("GUID_Ort", True, False, False, False, "", "")
                    ' Vector_Grad and Vector_Meter are Integers marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Vector_Grad", "Vector_Grad", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Vector_Meter has the same settings as Vector_Grad.
                    _Fields.Add(New clsField(_Table.TableName, "Vector_Meter", "Vector_Meter", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Flag_Export, Flag_Filter and Flag_LastImport are Booleans marked
                    ' ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Export", "Flag_Export", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    ' Flag_Filter has the same settings as Flag_Export.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Filter", "Flag_Filter", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    ' Flag_LastImport shows its name as caption here, while tblGeometrie shows
                    ' "Zuletzt importiert".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_LastImport", "Flag_LastImport", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    ' Flag_Beringung and Flag_DownloadQuery are the two SQLField = False flags of
                    ' tblDaten.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Beringung", "Flag_Beringung", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .SQLField = False})
                    _Fields.Add(New clsField(_Table.TableName, "Flag_DownloadQuery", "Flag_DownloadQuery", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .SQLField = False})
                    ' Flag_Basisort is a Boolean marked ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Basisort", "Flag_Basisort", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    ' Ringnummer is held to 255 here, to 15 in tblNestVerweise and
                    ' tblRingnummerAlias, and to 10 in tblRinge.
                    _Fields.Add(New clsField(_Table.TableName, "Ringnummer", "Ringnummer", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' Ringserie holds at most 5 characters; Ringnummer and RingnummerText hold
                    ' 255.
                    _Fields.Add(New clsField(_Table.TableName, "Ringserie", "Ringserie", GetType(String)) With {.FieldLength = 5, .ExcludeIndexOnAccess = True})
                    ' RingnummerText is held to 255, as in tblNestVerweise.
                    _Fields.Add(New clsField(_Table.TableName, "RingnummerText", "RingnummerText", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' Adds Anzahl_1 to Anzahl_12, twelve Integer columns whose captions equal
                    ' their names, all excluded from indexing.
                    For Alter As Integer = 1 To 12
                        ' For Alter = 1 the name is "Anzahl_1", and for Alter = 12 it is
                        ' "Anzahl_12". The loop variable is local and does not touch the ID_Alter
                        ' column.
                        _Fields.Add(New clsField(_Table.TableName, "Anzahl_" & CStr(Alter), "Anzahl_" & CStr(Alter), GetType(Integer)) With {.ExcludeIndex = True})
                    Next
                    ' Masse_kg_gesamt shows "Gesamtgewicht (kg)" and is a Double without decimal
                    ' settings.
                    _Fields.Add(New clsField(_Table.TableName, "Masse_kg_gesamt", "Gesamtgewicht (kg)", GetType(Double)) With {.ExcludeIndex = True}) ' Allgemeine Infos
                    ' AnzahlJuvenil shows "Anzahl juvenil".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlJuvenil", "Anzahl juvenil", GetType(Integer)) With {.ExcludeIndex = True}) ' Allgemeine Infos
                    ' AnzahlAdult shows "Anzahl adult".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlAdult", "Anzahl adult", GetType(Integer)) With {.ExcludeIndex = True}) ' Allgemeine Infos
                    ' AnzahlTFJuvenil shows "Anzahl juvenil (Totfund)".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlTFJuvenil", "Anzahl juvenil (Totfund)", GetType(Integer)) With {.ExcludeIndex = True})
                    ' AnzahlTFAdult shows "Anzahl adult (Totfund)".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlTFAdult", "Anzahl adult (Totfund)", GetType(Integer)) With {.ExcludeIndex = True})
                    ' AnzahlWFMaennl shows "Anzahl männlich (Wiederfunde)".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlWFMaennl", "Anzahl männlich (Wiederfunde)", GetType(Integer)) With {.ExcludeIndex = True})
                    ' AnzahlWFWeibl shows "Anzahl weiblich (Wiederfunde)".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlWFWeibl", "Anzahl weiblich (Wiederfunde)", GetType(Integer)) With {.ExcludeIndex = True})
                    ' AnzahlGeschJuvenil shows "Anzahl juvenil (geschätzt)".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlGeschJuvenil", "Anzahl juvenil (geschätzt)", GetType(Integer)) With {.ExcludeIndex = True})
                    ' AnzahlGeschAdult shows "Anzahl adult (geschätzt)".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlGeschAdult", "Anzahl adult (geschätzt)", GetType(Integer)) With {.ExcludeIndex = True})
                    ' AnzahlGeschGesamt shows "Anzahl gesamt (geschätzt)".
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlGeschGesamt", "Anzahl gesamt (geschätzt)", GetType(Integer)) With {.ExcludeIndex = True})
                    ' LenUnterarm, Len5Finger and LenDaumen are Doubles marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "LenUnterarm", "Länge Unterarm", GetType(Double)) With {.ExcludeIndex = True})
                    ' Len5Finger shows "Länge 5.Finger".
                    _Fields.Add(New clsField(_Table.TableName, "Len5Finger", "Länge 5.Finger", GetType(Double)) With {.ExcludeIndex = True})
                    ' LenDaumen shows "Länge Daumen".
                    _Fields.Add(New clsField(_Table.TableName, "LenDaumen", "Länge Daumen", GetType(Double)) With {.ExcludeIndex = True})
                    ' Masse shows "Gewicht".
                    _Fields.Add(New clsField(_Table.TableName, "Masse", "Gewicht", GetType(Double)) With {.ExcludeIndex = True})
                    ' ID_Habitat defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Habitat", "ID_Habitat", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Material defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Material", "ID_Material", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Herausgabegenauigkeit defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Herausgabegenauigkeit", "ID_Herausgabegenauigkeit", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Verwendung defaults to "0" here but has no default in tblGeometrie.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Verwendung", "ID_Verwendung", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_GenauigkeitDatum defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_GenauigkeitDatum", "ID_GenauigkeitDatum", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_GenauigkeitAnzahl defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_GenauigkeitAnzahl", "ID_GenauigkeitAnzahl", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_FundTyp defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_FundTyp", "ID_FundTyp", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Nachweissicherheit defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Nachweissicherheit", "ID_Nachweissicherheit", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' GUID_Kasten is the only GUID reference of tblDaten with True as the second
                    ' argument, like GUID_Ort_Copy and GUID_Ort_Original in tblGeometrie.
                    AddField_GUID("GUID_Kasten", True, True, False, False, "", "")
                    ' Flag_Aggregiert is a Boolean marked ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Aggregiert", "Flag_Aggregiert", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Schicht and ID_Deckungsgrad default to "0" but are marked ExcludeIndex,
                    ' not ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Schicht", "ID_Schicht", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndex = True})
                    ' ID_Deckungsgrad has the same settings as ID_Schicht.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Deckungsgrad", "ID_Deckungsgrad", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndex = True})
                    ' ID_Stadium defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Stadium", "ID_Stadium", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Substrat defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Substrat", "ID_Substrat", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Substratzustand defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Substratzustand", "ID_Substratzustand", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Traegerbaum defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Traegerbaum", "ID_Traegerbaum", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Wuchsstelle defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Wuchsstelle", "ID_Wuchsstelle", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' These five GUID references pass True, then three False values.
                    AddField_GUID("GUID_Beobachter", True, False, False, False, "", "")
                    ' GUID_Bestimmer has the same flags as GUID_Beobachter.
                    AddField_GUID("GUID_Bestimmer", True, False, False, False, "", "")
                    ' GUID_Sammlung has the same flags as GUID_Beobachter.
                    AddField_GUID("GUID_Sammlung", True, False, False, False, "", "")
                    ' GUID_Herkunft has the same flags as GUID_Beobachter.
                    AddField_GUID("GUID_Herkunft", True, False, False, False, "", "")
                    ' GUID_Atlas has the same flags as GUID_Beobachter.
                    AddField_GUID("GUID_Atlas", True, False, False, False, "", "")
                    ' GUID_Import through GUID_Creator pass True as the third argument, unlike the
                    ' GUID references above them.
                    AddField_GUID("GUID_Import", True, False, True, False, "", "")
                    ' GUID_Datenbankherkunft passes True as the third argument.
                    AddField_GUID("GUID_Datenbankherkunft", True, False, True, False, "", "")
                    ' GUID_User passes True as the third argument here, while in tblBriefe it
                    ' passes False.
                    AddField_GUID("GUID_User", True, False, True, False, "", "")
                    ' GUID_Creator passes True as the third argument, as in tblGeometrie.
                    AddField_GUID("GUID_Creator", True, False, True, False, "", "")
                    ' ID_Alter defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Alter", "ID_Alter", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' Zentrale is held to 5 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Zentrale", "Zentrale", GetType(String)) With {.FieldLength = 5, .ExcludeIndexOnAccess = True})
                    ' The only AddFields_Cloud call with True as the third argument; every other
                    ' call passes False there.
                    AddFields_Cloud(IsCloudDB, False, True, False)
                    ' Both species references default to "0", like the other lookup references of
                    ' this table.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art_Negativnachweis", "ID_Art (Negativnachweis)", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Art_NichtKartiert shows "ID_Art (Nicht kartiert)".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art_NichtKartiert", "ID_Art (Nicht kartiert)", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' Erfassungsname is held to 255 and marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Erfassungsname", "Erfassungsname", GetType(String)) With {.FieldLength = 255, .ExcludeIndex = True})
                    ' Datum_GeprueftAm shows "Geprüft am".
                    _Fields.Add(New clsField(_Table.TableName, "Datum_GeprueftAm", "Geprüft am", GetType(DateTime)) With {.ExcludeIndexOnAccess = True})
                    ' GUID_GeprueftVon passes True as the third argument.
                    AddField_GUID("GUID_GeprueftVon", True, False, True, False, "", "")
                    ' Geprueft_Info shows "Geprüft (Info)" and is held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Geprueft_Info", "Geprüft (Info)", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' Flag_Trash and Flag_Deleted exist only in the cloud layout of tblDaten and
                    ' tblTrash. They are added directly, not through AddField_Deleted.
                    If IsCloudDB Then
                        ' Flag_Trash is a Boolean marked ExcludeIndexOnAccess.
                        _Fields.Add(New clsField(_Table.TableName, "Flag_Trash", "Flag_Trash", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                        ' Flag_Deleted is the last column of tblDaten and tblTrash in the cloud
                        ' layout.
                        _Fields.Add(New clsField(_Table.TableName, "Flag_Deleted", "Flag_Deleted", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    End If

                ' The non-cloud layout holds two GUIDs and two Integers; the cloud layout appends
                ' ID_DatenAnzahl and ID_Cloud.
                Case clsTables.eTables.tblDatenAnzahl
                    ' Count rows of one Daten record, keyed by their own GUID. The integer ID is
                    ' cloud-only.
                    AddField_GUID("GUID_DatenAnzahl", False, False, False, False, "", "")
                    ' GUID_Daten passes four False values here.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    ' ID_AnzahlTyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_AnzahlTyp", "ID_AnzahlTyp", GetType(Integer)))
                    ' Anzahl is an Integer here, while the Anzahl of tblDaten is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Anzahl", "Anzahl", GetType(Integer)))
                    ' The cloud block adds two columns after Anzahl.
                    If IsCloudDB Then
                        ' ID_DatenAnzahl is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_DatenAnzahl", "ID_DatenAnzahl", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' Three direct columns, GUID_Datenbankherkunft and AddFields_Cloud.
                Case clsTables.eTables.tblDatenbankherkunft
                    ' GUID_Datenbankherkunft is the key, added with four False values.
                    AddField_GUID("GUID_Datenbankherkunft", False, False, False, False, "", "")
                    ' ID_Datenbankherkunft is not null and uniquely indexed.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Datenbankherkunft", "ID_Datenbankherkunft", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' Datenbankherkunft is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Datenbankherkunft", "Datenbankherkunft", GetType(String)))
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The cloud columns end the list.
                    AddFields_Cloud(IsCloudDB, False, False, False)

                Case clsTables.eTables.tblDatenDuplikate
                    ' No ID column of its own. Each row is GUID_Daten plus two not-null integers.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    ' ID_User is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_User", "ID_User", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Duplikat is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Duplikat", "ID_Duplikat", GetType(Integer)) With {.AllowNull = False})

                Case clsTables.eTables.tblDatenGeometrie
                    ' EPSG is not null, so every geometry row names its coordinate system.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    ' EPSG is not null here, while tblGeometrieGeometrie leaves its EPSG nullable.
                    _Fields.Add(New clsField(_Table.TableName, "EPSG", "EPSG", GetType(Integer)) With {.AllowNull = False})
                    ' Decimal_Precision is set before Decimal_Length here. The order inside With
                    ' does not matter; the pair is the same 18 and 8 used for the Raster_ columns
                    ' below.
                    _Fields.Add(New clsField(_Table.TableName, "X", "X", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Precision = 8, .Decimal_Length = 18})
                    ' Y has the same settings as X.
                    _Fields.Add(New clsField(_Table.TableName, "Y", "Y", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Precision = 8, .Decimal_Length = 18})
                    ' sFeature is limited to 100 here. In tblGeometrieGeometrie it uses
                    ' FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "sFeature", "sFeature", GetType(String)) With {.FieldLength = 100, .ExcludeIndex = True})
                    ' RasterItem and RasterName are held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "RasterItem", "RasterItem", GetType(String)) With {.FieldLength = 255, .ExcludeIndex = True})
                    ' RasterName has the same settings as RasterItem.
                    _Fields.Add(New clsField(_Table.TableName, "RasterName", "RasterName", GetType(String)) With {.FieldLength = 255, .ExcludeIndex = True})
                    ' Raster is held to 5 characters here and to 10 in tblDaten and tblGeometrie.
                    _Fields.Add(New clsField(_Table.TableName, "Raster", "Raster", GetType(String)) With {.FieldLength = 5, .ExcludeIndex = True}) ' wahrscheinlich nicht benötigt
                    ' Six passes, 0 to 5, each adding an X and a Y column: Raster_0_X and
                    ' Raster_0_Y up to Raster_5_X and Raster_5_Y. That is 12 Double columns, all
                    ' with the 18 and 8 settings that X and Y above use.
                    For RasterCount As Integer = 0 To 5
                        ' For RasterCount = 0 the names are "Raster_0_X" and "Raster_0_Y", and
                        ' each caption equals its name.
                        _Fields.Add(New clsField(_Table.TableName, "Raster_" & CStr(RasterCount) & "_X", "Raster_" & CStr(RasterCount) & "_X", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Precision = 8, .Decimal_Length = 18})
                        ' Raster_N_Y follows Raster_N_X within each pass.
                        _Fields.Add(New clsField(_Table.TableName, "Raster_" & CStr(RasterCount) & "_Y", "Raster_" & CStr(RasterCount) & "_Y", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Precision = 8, .Decimal_Length = 18})
                    Next

                ' Two GUIDs, then seven direct columns around a third GUID, GUID_User.
                Case clsTables.eTables.tblDatenLog
                    ' Same column set as tblUserLog, with GUID_Daten in place of the edited user
                    ' and no DomainUser.
                    AddField_GUID("GUID_Log", False, False, False, False, "", "")
                    ' GUID_Daten passes four False values.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    ' Tablename and Fieldname are limited to 50 characters, in this table and in
                    ' tblUserLog.
                    _Fields.Add(New clsField(_Table.TableName, "Tablename", "Tablename", GetType(String)) With {.FieldLength = 50, .ExcludeIndex = True})
                    ' Fieldname is held to 50 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Fieldname", "Fieldname", GetType(String)) With {.FieldLength = 50, .ExcludeIndex = True})
                    ' ValueOld shows "Alter Wert", and ValueNew "Neuer Wert". Neither sets
                    ' FieldLength.
                    _Fields.Add(New clsField(_Table.TableName, "ValueOld", "Alter Wert", GetType(String)) With {.ExcludeIndex = True})
                    ' ValueNew has the same settings as ValueOld.
                    _Fields.Add(New clsField(_Table.TableName, "ValueNew", "Neuer Wert", GetType(String)) With {.ExcludeIndex = True})
                    ' Description shows "Beschreibung".
                    _Fields.Add(New clsField(_Table.TableName, "Description", "Beschreibung", GetType(String)) With {.ExcludeIndex = True})
                    ' GUID_User passes four False values here.
                    AddField_GUID("GUID_User", False, False, False, False, "", "")
                    ' ChangeDate shows "Änderungsdatum".
                    _Fields.Add(New clsField(_Table.TableName, "ChangeDate", "Änderungsdatum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' LogText is free text.
                    _Fields.Add(New clsField(_Table.TableName, "LogText", "LogText", GetType(String)) With {.ExcludeIndex = True, .FieldLength = 0})

                ' Five direct columns and GUID_Daten.
                Case clsTables.eTables.tblDatenRegionen
                    ' Region assignments carry their own integer ID next to GUID_Daten.
                    _Fields.Add(New clsField(_Table.TableName, "ID_DatenRegion", "ID_DatenRegion", GetType(Integer)) With {.AllowNull = False})
                    ' GUID_Daten follows the integer key.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    ' Entfernung and EntfernungToleranz are Integers.
                    _Fields.Add(New clsField(_Table.TableName, "Entfernung", "Entfernung", GetType(Integer)))
                    ' EntfernungToleranz has the same settings as Entfernung.
                    _Fields.Add(New clsField(_Table.TableName, "EntfernungToleranz", "EntfernungToleranz", GetType(Integer)))
                    ' Region is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Region", "Region", GetType(String)))
                    ' Bundesland is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))

                Case clsTables.eTables.tblDatenZusatz
                    ' In the non-cloud layout this table has no key column besides GUID_Daten.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    ' The non-cloud layout holds GUID_Daten, 45 direct columns and two more GUIDs;
                    ' the cloud layout appends ID_DatenZusatz and ID_Cloud. Geburt is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Geburt", "Geburt", GetType(DateTime)))
                    ' Lebensalter, Zeitdifferenz and wwZeitdifferenz hold 8 characters, and the
                    ' Flugrichtung columns 4.
                    _Fields.Add(New clsField(_Table.TableName, "Lebensalter", "Lebensalter", GetType(String)) With {.FieldLength = 8})
                    ' ID_Geschlecht is a plain Integer without default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Geschlecht", "ID_Geschlecht", GetType(Integer)))
                    ' ID_UnklareMeldung is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_UnklareMeldung", "ID_UnklareMeldung", GetType(Integer)))
                    ' The six flags from Flag_Publiziert to Flag_CoordsLocked are Booleans without
                    ' default.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Publiziert", "Flag_Publiziert", GetType(Boolean)))
                    ' Flag_Benachrichtigt has the same settings as Flag_Publiziert.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Benachrichtigt", "Flag_Benachrichtigt", GetType(Boolean)))
                    ' Flag_DataValid has the same settings as Flag_Publiziert.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_DataValid", "Flag_DataValid", GetType(Boolean)))
                    ' Flag_KorrekturDataValid has the same settings as Flag_Publiziert.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_KorrekturDataValid", "Flag_KorrekturDataValid", GetType(Boolean)))
                    ' Flag_DruckstatusValid has the same settings as Flag_Publiziert.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_DruckstatusValid", "Flag_DruckstatusValid", GetType(Boolean)))
                    ' Flag_CoordsLocked is the last of the six flags.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_CoordsLocked", "Flag_CoordsLocked", GetType(Boolean)))
                    ' Aktenzeichen is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Aktenzeichen", "Aktenzeichen", GetType(String)))
                    ' Zeitdifferenz is a String of 8, while Tagesdifferenz is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Zeitdifferenz", "Zeitdifferenz", GetType(String)) With {.FieldLength = 8})
                    ' Tagesdifferenz is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Tagesdifferenz", "Tagesdifferenz", GetType(Integer)))
                    ' Flugstrecke is a Double without decimal settings.
                    _Fields.Add(New clsField(_Table.TableName, "Flugstrecke", "Flugstrecke", GetType(Double)))
                    ' Flugrichtung is held to 4 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Flugrichtung", "Flugrichtung", GetType(String)) With {.FieldLength = 4})
                    ' The four ww columns repeat Zeitdifferenz, Tagesdifferenz, Flugstrecke and
                    ' Flugrichtung with the same types and lengths.
                    _Fields.Add(New clsField(_Table.TableName, "wwZeitdifferenz", "Zeitdifferenz (WF)", GetType(String)) With {.FieldLength = 8})
                    ' wwTagesdifferenz shows "Tagesdifferenz (WF)".
                    _Fields.Add(New clsField(_Table.TableName, "wwTagesdifferenz", "Tagesdifferenz (WF)", GetType(Integer)))
                    ' wwFlugstrecke shows "Flugstrecke (WF)".
                    _Fields.Add(New clsField(_Table.TableName, "wwFlugstrecke", "Flugstrecke (WF)", GetType(Double)))
                    ' wwFlugrichtung shows "Flugrichtung (WF)".
                    _Fields.Add(New clsField(_Table.TableName, "wwFlugrichtung", "Flugrichtung (WF)", GetType(String)) With {.FieldLength = 4})
                    ' ID_Koerperseite, ID_Verletzung, ID_AktuellerZustand and ID_Biotop are plain
                    ' Integers; the default "0" starts at ID_Art_Wirtsvogel.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Koerperseite", "ID_Koerperseite", GetType(Integer)))
                    ' ID_Verletzung is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Verletzung", "ID_Verletzung", GetType(Integer)))
                    ' ID_AktuellerZustand is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_AktuellerZustand", "ID_AktuellerZustand", GetType(Integer)))
                    ' ID_Biotop is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Biotop", "ID_Biotop", GetType(Integer)))
                    ' GUID_Daten_Copy and GUID_Daten_Original pass False as the second argument.
                    ' The GUID_Ort_Copy and GUID_Ort_Original of tblGeometrie pass True there.
                    AddField_GUID("GUID_Daten_Copy", True, False, False, False, "", "")
                    ' GUID_Daten_Original has the same flags as GUID_Daten_Copy.
                    AddField_GUID("GUID_Daten_Original", True, False, False, False, "", "")
                    ' WeitereBeobachter is held to 255, as in tblAufnahme.
                    _Fields.Add(New clsField(_Table.TableName, "WeitereBeobachter", "Weitere Beobachter", GetType(String)) With {.FieldLength = 255})
                    ' DatumWiedervorlage shows "Wiedervorlage".
                    _Fields.Add(New clsField(_Table.TableName, "DatumWiedervorlage", "Wiedervorlage", GetType(DateTime)))
                    ' ID_Bearbeitungsstatus is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Bearbeitungsstatus", "ID_Bearbeitungsstatus", GetType(Integer)))
                    ' LenFluegel and LenTeilfeder are Doubles marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "LenFluegel", "Länge Flügel", GetType(Double)) With {.ExcludeIndex = True})
                    ' LenTeilfeder has the same settings as LenFluegel.
                    _Fields.Add(New clsField(_Table.TableName, "LenTeilfeder", "Länge Teilfeder", GetType(Double)) With {.ExcludeIndex = True})
                    ' ID_Art_Wirtsvogel defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art_Wirtsvogel", "ID_Art_Wirtsvogel", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Fundzustand defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Fundzustand", "ID_Fundzustand", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Fundursache defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Fundursache", "ID_Fundursache", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Fundstatus defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Fundstatus", "ID_Fundstatus", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_BStatus_1 to ID_BStatus_4 are written out, each defaulting to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_BStatus_1", "ID_BStatus_1", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_BStatus_2 has the same settings as ID_BStatus_1.
                    _Fields.Add(New clsField(_Table.TableName, "ID_BStatus_2", "ID_BStatus_2", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_BStatus_3 has the same settings as ID_BStatus_1.
                    _Fields.Add(New clsField(_Table.TableName, "ID_BStatus_3", "ID_BStatus_3", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_BStatus_4 ends the written-out status group.
                    _Fields.Add(New clsField(_Table.TableName, "ID_BStatus_4", "ID_BStatus_4", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_VerifikationRing defaults to "0", as in tblRingnummerAlias.
                    _Fields.Add(New clsField(_Table.TableName, "ID_VerifikationRing", "ID_VerifikationRing", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Vorgang defaults to "0", as in tblImporte.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Vorgang", "ID_Vorgang", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' Brutnummer and AnzahlUnberingt are Integers marked ExcludeIndex, without
                    ' default.
                    _Fields.Add(New clsField(_Table.TableName, "Brutnummer", "Brutnummer", GetType(Integer)) With {.ExcludeIndex = True})
                    ' AnzahlUnberingt has the same settings as Brutnummer.
                    _Fields.Add(New clsField(_Table.TableName, "AnzahlUnberingt", "AnzahlUnberingt", GetType(Integer)) With {.ExcludeIndex = True})
                    ' The field name has 26 characters ("ID_Nachweissicherheit_Erst"), while the
                    ' caption spells out "ID_Nachweissicherheit_Erstbewertung" with 35. A lookup
                    ' by caption needs the long form.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Nachweissicherheit_Erst", "ID_Nachweissicherheit_Erstbewertung", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' Formular_ID shows "Formular-ID" and is held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Formular_ID", "Formular-ID", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' Fett, Muskel and Durchgang are Integers marked ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "Fett", "Fett", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Muskel has the same settings as Fett.
                    _Fields.Add(New clsField(_Table.TableName, "Muskel", "Muskel", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Durchgang is the last column outside the cloud block.
                    _Fields.Add(New clsField(_Table.TableName, "Durchgang", "Durchgang", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' The cloud block adds two columns after Durchgang.
                    If IsCloudDB Then
                        ' ID_DatenZusatz is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_DatenZusatz", "ID_DatenZusatz", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' Three direct columns, then Sort, Visible and Reference.
                Case clsTables.eTables.tblDeckungsgrad
                    ' ID_Deckungsgrad is the key; tblDaten gives its ID_Deckungsgrad a default of
                    ' "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Deckungsgrad", "ID_Deckungsgrad", GetType(Integer)) With {.AllowNull = False})
                    ' Deckungsgrad is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Deckungsgrad", "Deckungsgrad", GetType(String)))
                    ' Beschreibung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Sort comes first among the helpers.
                    AddField_Sort(False, False, False)
                    ' Visible comes between Sort and Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblDeletedArten
                    ' Both IDs are not null; each row pairs an old species ID with a new one.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art_Old", "ID_Art_Old", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art_New is not null, like ID_Art_Old.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art_New", "ID_Art_New", GetType(Integer)) With {.AllowNull = False})
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Before the If there are four direct columns and GUID_DR. The cloud layout adds
                ' seven entries (one AddField_GUID call and six Adds), while the other layout adds
                ' one column.
                Case clsTables.eTables.tblDeletedRecords
                    ' The integer ID_DR comes before GUID_DR in this table.
                    _Fields.Add(New clsField(_Table.TableName, "ID_DR", "ID_DR", GetType(Integer)) With {.AllowNull = False})
                    ' GUID_DR passes four False values.
                    AddField_GUID("GUID_DR", False, False, False, False, "", "")
                    ' Ref_ID has an underscore, unlike the RefID columns of other tables.
                    _Fields.Add(New clsField(_Table.TableName, "Ref_ID", "Ref_ID", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Flag_InService is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_InService", "Flag_InService", GetType(Boolean)))
                    ' Delete_Date is a DateTime marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Delete_Date", "Delete_Date", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' The cloud and non-cloud layouts of this table differ. The cloud gets
                    ' GUID_Deleted, a not-null ID_Cloud with default 0, Date_Service and four more
                    ' columns. The non-cloud layout gets only Date_Service_Download. Code that
                    ' reads the download date has to use the field name of the layout in use.
                    If IsCloudDB Then
                        ' GUID_Deleted passes four False values.
                        AddField_GUID("GUID_Deleted", False, False, False, False, "", "")
                        ' ID_Cloud here is not null. The cloud-only ID_Cloud columns of the other
                        ' tables leave AllowNull untouched and only set the default.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0", .AllowNull = False})
                        ' Date_Service is marked SQLField = False and AllowNull = True, and its
                        ' caption differs from its field name.
                        _Fields.Add(New clsField(_Table.TableName, "Date_Service", "Serverdatum_Download", GetType(DateTime)) With {.SQLField = False, .AllowNull = True})
                        ' Username is a String without length.
                        _Fields.Add(New clsField(_Table.TableName, "Username", "Username", GetType(String)))
                        ' Source is a String without length.
                        _Fields.Add(New clsField(_Table.TableName, "Source", "Source", GetType(String)))
                        ' TableName here is a String column of each row, separate from the
                        ' _Table.TableName passed as the first argument of every clsField.
                        _Fields.Add(New clsField(_Table.TableName, "TableName", "TableName", GetType(String)))
                        ' Flag_Deleted sets no option.
                        _Fields.Add(New clsField(_Table.TableName, "Flag_Deleted", "Flag_Deleted", GetType(Boolean)))
                    Else
                        ' The only column this table has outside the cloud layout that the cloud
                        ' layout does not have.
                        _Fields.Add(New clsField(_Table.TableName, "Date_Service_Download", "Date_Service_Download", GetType(DateTime)))
                    End If

                ' Nine direct columns plus Reference.
                Case clsTables.eTables.tblDescriptionRefListItems
                    ' The same scope columns appear in tblInvalidRefListItems: ID_RefListTable,
                    ' ID_RefListItem, category, group, subgroup, species and Bundesland.
                    _Fields.Add(New clsField(_Table.TableName, "ID_DescriptionRefListItem", "ID_DescriptionRefListItem", GetType(Integer)) With {.AllowNull = False})
                    ' ID_RefListTable is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_RefListTable", "ID_RefListTable", GetType(Integer)))
                    ' ID_RefListItem is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_RefListItem", "ID_RefListItem", GetType(Integer)))
                    ' ID_Kategorie, ID_Gruppe and ID_Untergruppe are plain Integers here.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Kategorie", "ID_Kategorie", GetType(Integer)))
                    ' ID_Gruppe is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Gruppe", "ID_Gruppe", GetType(Integer)))
                    ' ID_Untergruppe has no default here, while tblArten gives it "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Untergruppe", "ID_Untergruppe", GetType(Integer)))
                    ' ID_Art is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' Bundesland is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))
                    ' Description shows "Beschreibung".
                    _Fields.Add(New clsField(_Table.TableName, "Description", "Beschreibung", GetType(String)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' The non-cloud layout holds two GUIDs and three direct columns; the cloud layout
                ' appends ID_Details and ID_Cloud.
                Case clsTables.eTables.tblDetails
                    ' ID_UF has the same name as the key of tblUserFields. The integer ID_Details
                    ' is cloud-only.
                    AddField_GUID("GUID_Details", False, False, False, False, "", "")
                    ' GUID_Daten passes four False values.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_UF", "ID_UF", GetType(Integer)))
                    ' UserItem is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "UserItem", "UserItem", GetType(String)))
                    ' Wert is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Wert", "Wert", GetType(String)))
                    ' The cloud block adds two columns after Wert.
                    If IsCloudDB Then
                        ' ID_Details is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Details", "ID_Details", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                Case clsTables.eTables.tblEinheiten
                    ' Lookup table with a GUID and a unique integer ID. RefID is hidden by
                    ' default.
                    AddField_GUID("GUID_Einheit", False, False, False, False, "", "")
                    ' ID_Einheit is not null and uniquely indexed.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Einheit", "ID_Einheit", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' Einheit is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Einheit", "Einheit", GetType(String)))
                    ' Kuerzel shows "Kürzel".
                    _Fields.Add(New clsField(_Table.TableName, "Kuerzel", "Kürzel", GetType(String)))
                    ' Beschreibung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' RefID is hidden by default and marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.DefaultVisible = False, .ExcludeIndex = True})
                    ' Kategorie comes first among the five helpers.
                    AddFields_Kategorie(False, False, False)
                    ' AddFields_Modul passes three False values here.
                    AddFields_Modul(False, False, False)
                    ' Sort comes after Modul.
                    AddField_Sort(False, False, False)
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblErrorLog
                    ' Every column but ID_Err is excluded from indexing.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Err", "ID_Err", GetType(Integer)) With {.AllowNull = False})
                    ' Application is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Application", "Application", GetType(String)) With {.ExcludeIndex = True})
                    ' DBMS is a String.
                    _Fields.Add(New clsField(_Table.TableName, "DBMS", "DBMS", GetType(String)) With {.ExcludeIndex = True})
                    ' AppVersion is a String.
                    _Fields.Add(New clsField(_Table.TableName, "AppVersion", "AppVersion", GetType(String)) With {.ExcludeIndex = True})
                    ' ErrNumber is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ErrNumber", "ErrNumber", GetType(Integer)) With {.ExcludeIndex = True})
                    ' ErrDescription has no FieldLength, unlike DebugInfo, CauseList and
                    ' StackList.
                    _Fields.Add(New clsField(_Table.TableName, "ErrDescription", "ErrDescription", GetType(String)) With {.ExcludeIndex = True})
                    ' ErrSource is a String.
                    _Fields.Add(New clsField(_Table.TableName, "ErrSource", "ErrSource", GetType(String)) With {.ExcludeIndex = True})
                    ' DBUser and OSUser are Strings.
                    _Fields.Add(New clsField(_Table.TableName, "DBUser", "DBUser", GetType(String)) With {.ExcludeIndex = True})
                    ' OSUser has the same settings as DBUser.
                    _Fields.Add(New clsField(_Table.TableName, "OSUser", "OSUser", GetType(String)) With {.ExcludeIndex = True})
                    ' Computername is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Computername", "Computername", GetType(String)) With {.ExcludeIndex = True})
                    ' The field is spelled IPAdress, as in tblProtokoll.
                    _Fields.Add(New clsField(_Table.TableName, "IPAdress", "IPAdress", GetType(String)) With {.ExcludeIndex = True})
                    ' Procedur is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Procedur", "Procedur", GetType(String)) With {.ExcludeIndex = True})
                    ' DebugInfo is free text.
                    _Fields.Add(New clsField(_Table.TableName, "DebugInfo", "DebugInfo", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' DateError shows "Fehlerdatum".
                    _Fields.Add(New clsField(_Table.TableName, "DateError", "Fehlerdatum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' CauseList and StackList are free text.
                    _Fields.Add(New clsField(_Table.TableName, "CauseList", "CauseList", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' StackList is the sixteenth and last column.
                    _Fields.Add(New clsField(_Table.TableName, "StackList", "StackList", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})

                ' Seven direct columns and two GUIDs.
                Case clsTables.eTables.tblExporte
                    ' Export records with a unique integer ID after GUID_Export.
                    AddField_GUID("GUID_Export", False, False, False, False, "", "")
                    ' ID_Export is not null and uniquely indexed.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Export", "ID_Export", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' DateExport shows "Exportdatum".
                    _Fields.Add(New clsField(_Table.TableName, "DateExport", "Exportdatum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' FileName shows "Dateiname".
                    _Fields.Add(New clsField(_Table.TableName, "FileName", "Dateiname", GetType(String)))
                    ' GUID_User passes True, then three False values.
                    AddField_GUID("GUID_User", True, False, False, False, "", "")
                    ' ID_Exporttyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Exporttyp", "ID_Exporttyp", GetType(Integer)))
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Empfaenger is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Empfaenger", "Empfaenger", GetType(String)))
                    ' Flag_Commit shows "Import abgeschlossen", the same caption as the
                    ' Flag_Commit of tblImporte.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Commit", "Import abgeschlossen", GetType(Boolean)))

                Case clsTables.eTables.tblExporteMapping
                    ' Three GUIDs only, in both layouts.
                    AddField_GUID("GUID_ExportMapping", False, False, False, False, "", "")
                    ' GUID_Export passes four False values.
                    AddField_GUID("GUID_Export", False, False, False, False, "", "")
                    ' GUID_Daten passes four False values.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")

                ' Twelve direct columns, five GUIDs and AddFields_Cloud. With IsCloudDB True,
                ' Flag_Deleted follows.
                Case clsTables.eTables.tblFFHBewertung
                    ' Same shape as tblFFHLRTBewertung, with ID_Art and ID_KBS in place of ID_LRT
                    ' and ID_KBSLRT, plus Flag_Zeitraum.
                    AddField_GUID("GUID_Bewertung", False, False, False, False, "", "")
                    ' ID_Bewertung is not null and uniquely indexed.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Bewertung", "ID_Bewertung", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' ID_Art is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' ID_KBS is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBS", "ID_KBS", GetType(Integer)))
                    ' GUID_Ort passes four False values here.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' Jahr is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Jahr", "Jahr", GetType(Integer)))
                    ' Flag_Zeitraum is a Boolean; tblFFHLRTBewertung has no such column.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Zeitraum", "Flag_Zeitraum", GetType(Boolean)))
                    ' GUID_Beobachter passes True, then three False values.
                    AddField_GUID("GUID_Beobachter", True, False, False, False, "", "")
                    ' GUID_User has the same flags as GUID_Beobachter.
                    AddField_GUID("GUID_User", True, False, False, False, "", "")
                    ' Bewertung is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Bewertung", "Bewertung", GetType(Integer)))
                    ' Wert is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Wert", "Wert", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The cloud columns sit between Wert and the typed value columns.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' Wert_Long is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Wert_Long", "Wert_Long", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Wert_Double is a Double without decimal settings.
                    _Fields.Add(New clsField(_Table.TableName, "Wert_Double", "Wert_Double", GetType(Double)) With {.ExcludeIndex = True})
                    ' Wert_String is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Wert_String", "Wert_String", GetType(String)) With {.ExcludeIndex = True})
                    ' Bewertung_Gutachterlich is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Bewertung_Gutachterlich", "Bewertung_Gutachterlich", GetType(Integer)))
                    ' The justification text is limited to 4000 characters, in this table and in
                    ' tblFFHLRTBewertung.
                    _Fields.Add(New clsField(_Table.TableName, "Gutachterlich_Begruendung", "Gutachterlich_Begruendung", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' GUID_Import passes True as the third argument.
                    AddField_GUID("GUID_Import", True, False, True, False, "", "")
                    ' Flag_Deleted is added directly and only in the cloud layout, with no index
                    ' setting; tblFFHLRTBewertung does the same.
                    If IsCloudDB Then
                        ' Flag_Deleted is the last column in the cloud layout.
                        _Fields.Add(New clsField(_Table.TableName, "Flag_Deleted", "Flag_Deleted", GetType(Boolean)))
                    End If

                ' 38 direct columns, then Sort, Visible and Reference.
                Case clsTables.eTables.tblFFHKBS
                    ' Criteria carry text for the levels A, B and C, but numeric limits only for A
                    ' and C.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBS", "ID_KBS", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' ID_KBSGruppe is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBSGruppe", "ID_KBSGruppe", GetType(Integer)))
                    ' Kriterium is a Unicode String.
                    _Fields.Add(New clsField(_Table.TableName, "Kriterium", "Kriterium", GetType(String)) With {.IsUnicodeField = True})
                    ' Kriterium_Info is Unicode free text.
                    _Fields.Add(New clsField(_Table.TableName, "Kriterium_Info", "Kriterium_Info", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True, .IsUnicodeField = True})
                    ' Description is Unicode free text.
                    _Fields.Add(New clsField(_Table.TableName, "Description", "Description", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True, .IsUnicodeField = True})
                    ' Einheit is a Unicode String.
                    _Fields.Add(New clsField(_Table.TableName, "Einheit", "Einheit", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' A is a Unicode String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "A", "A", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' B has the same settings as A.
                    _Fields.Add(New clsField(_Table.TableName, "B", "B", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' C has the same settings as A.
                    _Fields.Add(New clsField(_Table.TableName, "C", "C", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' Adds Flag_20001 to Flag_20017, 17 Boolean columns. Unlike the RL and BL
                    ' columns of tblArten, the caption here is the field name itself. tblFFHKBSLRT
                    ' and tblFFHLRTArten run the same loop over the same range.
                    For Bundesland As Integer = 20001 To 20017
                        ' For Bundesland = 20001 the name and the caption are both "Flag_20001".
                        ' The Booleans set no default.
                        _Fields.Add(New clsField(_Table.TableName, "Flag_" & CStr(Bundesland), "Flag_" & CStr(Bundesland), GetType(Boolean)))
                    Next
                    ' ID_Projekt is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Projekt", "ID_Projekt", GetType(Integer)))
                    ' ID_Mapping is a plain Integer here.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Mapping", "ID_Mapping", GetType(Integer)))
                    ' JahrVon and JahrBis are Integers.
                    _Fields.Add(New clsField(_Table.TableName, "JahrVon", "JahrVon", GetType(Integer)))
                    ' JahrBis has the same settings as JahrVon.
                    _Fields.Add(New clsField(_Table.TableName, "JahrBis", "JahrBis", GetType(Integer)))
                    ' ID_Wichtung is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Wichtung", "ID_Wichtung", GetType(Integer)) With {.ExcludeIndex = True})
                    ' ID_DataType is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "ID_DataType", "ID_DataType", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Grenze_A and Grenze_C are Doubles without decimal settings.
                    _Fields.Add(New clsField(_Table.TableName, "Grenze_A", "Grenze_A", GetType(Double)) With {.ExcludeIndex = True})
                    ' Grenze_C has the same settings as Grenze_A.
                    _Fields.Add(New clsField(_Table.TableName, "Grenze_C", "Grenze_C", GetType(Double)) With {.ExcludeIndex = True})
                    ' IDs_Required is a String.
                    _Fields.Add(New clsField(_Table.TableName, "IDs_Required", "IDs_Required", GetType(String)) With {.ExcludeIndex = True})
                    ' Flag_Begruendung is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Begruendung", "Flag_Begruendung", GetType(Boolean)))
                    ' ID_KBS_Prev is an Integer in the same table as ID_KBS.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBS_Prev", "ID_KBS_Prev", GetType(Integer)))
                    ' Sort comes first among the three helpers.
                    AddField_Sort(False, False, False)
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblFFHKBSLRT
                    ' Same criteria layout as tblFFHKBS, keyed to ID_LRT, without ID_Art,
                    ' ID_Projekt and ID_Wichtung, and with ID_LRTArtenliste.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBSLRT", "ID_KBSLRT", GetType(Integer)) With {.AllowNull = False})
                    ' ID_LRT is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LRT", "ID_LRT", GetType(Integer)) With {.AllowNull = False})
                    ' ID_KBSLRTGruppe is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBSLRTGruppe", "ID_KBSLRTGruppe", GetType(Integer)))
                    ' Kriterium is a Unicode String.
                    _Fields.Add(New clsField(_Table.TableName, "Kriterium", "Kriterium", GetType(String)) With {.IsUnicodeField = True})
                    ' Kriterium_Info is Unicode free text.
                    _Fields.Add(New clsField(_Table.TableName, "Kriterium_Info", "Kriterium_Info", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True, .IsUnicodeField = True})
                    ' Description is Unicode free text.
                    _Fields.Add(New clsField(_Table.TableName, "Description", "Description", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True, .IsUnicodeField = True})
                    ' Einheit is a Unicode String.
                    _Fields.Add(New clsField(_Table.TableName, "Einheit", "Einheit", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' A is a Unicode String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "A", "A", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' B has the same settings as A.
                    _Fields.Add(New clsField(_Table.TableName, "B", "B", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' C has the same settings as A.
                    _Fields.Add(New clsField(_Table.TableName, "C", "C", GetType(String)) With {.ExcludeIndex = True, .IsUnicodeField = True})
                    ' Same 17 Flag_ columns as in tblFFHKBS, so both criteria tables carry one
                    ' flag per number in the same range.
                    For Bundesland As Integer = 20001 To 20017
                        ' For Bundesland = 20001 the name and the caption are both "Flag_20001".
                        ' The Booleans set no default.
                        _Fields.Add(New clsField(_Table.TableName, "Flag_" & CStr(Bundesland), "Flag_" & CStr(Bundesland), GetType(Boolean)))
                    Next
                    ' ID_Mapping is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Mapping", "ID_Mapping", GetType(Integer)))
                    ' JahrVon is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "JahrVon", "JahrVon", GetType(Integer)))
                    ' JahrBis is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "JahrBis", "JahrBis", GetType(Integer)))
                    ' ID_DataType is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "ID_DataType", "ID_DataType", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Grenze_A is a Double.
                    _Fields.Add(New clsField(_Table.TableName, "Grenze_A", "Grenze_A", GetType(Double)) With {.ExcludeIndex = True})
                    ' Grenze_C is a Double.
                    _Fields.Add(New clsField(_Table.TableName, "Grenze_C", "Grenze_C", GetType(Double)) With {.ExcludeIndex = True})
                    ' IDs_Required is a String.
                    _Fields.Add(New clsField(_Table.TableName, "IDs_Required", "IDs_Required", GetType(String)) With {.ExcludeIndex = True})
                    ' Flag_Begruendung is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Begruendung", "Flag_Begruendung", GetType(Boolean)))
                    ' ID_KBSLRT_Prev is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBSLRT_Prev", "ID_KBSLRT_Prev", GetType(Integer)))
                    ' ID_LRTArtenliste has the same name as the key of tblFFHLRTArtenListen.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LRTArtenliste", "ID_LRTArtenliste", GetType(Integer)))
                    ' Sort comes first among the helpers.
                    AddField_Sort(False, False, False)
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Three direct columns, then Visible and Reference.
                Case clsTables.eTables.tblFFHLRT
                    ' CodeFFH is limited to 10 characters.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LRT", "ID_LRT", GetType(Integer)) With {.AllowNull = False})
                    ' Bezeichnung is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Bezeichnung", "Bezeichnung", GetType(String)) With {.ExcludeIndex = True})
                    ' CodeFFH is held to 10 characters.
                    _Fields.Add(New clsField(_Table.TableName, "CodeFFH", "CodeFFH", GetType(String)) With {.ExcludeIndex = True, .FieldLength = 10})
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' 31 direct columns, then Visible and Reference.
                Case clsTables.eTables.tblFFHLRTArten
                    ' ID_LRTArt, ID_LRT, ID_Art and ID_Listentyp are not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LRTArt", "ID_LRTArt", GetType(Integer)) With {.AllowNull = False})
                    ' ID_LRT is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LRT", "ID_LRT", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)) With {.AllowNull = False})
                    ' Same 17 Flag_ columns again, between the three not-null IDs and
                    ' ID_Listentyp.
                    For Bundesland As Integer = 20001 To 20017
                        ' For Bundesland = 20001 the name and the caption are both "Flag_20001".
                        _Fields.Add(New clsField(_Table.TableName, "Flag_" & CStr(Bundesland), "Flag_" & CStr(Bundesland), GetType(Boolean)))
                    Next
                    ' ID_Listentyp is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Listentyp", "ID_Listentyp", GetType(Integer)) With {.AllowNull = False})
                    ' ID_BioGeoReg is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_BioGeoReg", "ID_BioGeoReg", GetType(Integer)))
                    ' ID_Meer is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Meer", "ID_Meer", GetType(Integer)))
                    ' ID_Lebensform is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Lebensform", "ID_Lebensform", GetType(Integer)))
                    ' Flag_Kennzeichen is a Boolean without index option.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Kennzeichen", "Flag_Kennzeichen", GetType(Boolean)))
                    ' Flag_Invasive_Wald is a Boolean marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Invasive_Wald", "Flag_Invasive_Wald", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' Flag_Neophyt has the same settings.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Neophyt", "Flag_Neophyt", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' Flag_Characeen has the same settings.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Characeen", "Flag_Characeen", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' Anzeigename is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Anzeigename", "Anzeigename", GetType(String)) With {.ExcludeIndex = True})
                    ' JahrVon is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "JahrVon", "JahrVon", GetType(Integer)))
                    ' JahrBis is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "JahrBis", "JahrBis", GetType(Integer)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Seven direct columns, then Visible and Reference.
                Case clsTables.eTables.tblFFHLRTArtenListen
                    ' Description and the three query texts are limited to 4000 characters.
                    ' QueryAdditional_ID_Meer is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LRTArtenliste", "ID_LRTArtenliste", GetType(Integer)) With {.AllowNull = False})
                    ' Bezeichnung is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Bezeichnung", "Bezeichnung", GetType(String)) With {.ExcludeIndex = True})
                    ' Beschreibung is held to 4000 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' QueryArten is held to 4000.
                    _Fields.Add(New clsField(_Table.TableName, "QueryArten", "QueryArten", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' QueryLRTArten is held to 4000.
                    _Fields.Add(New clsField(_Table.TableName, "QueryLRTArten", "QueryLRTArten", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' QueryAdditional_ID_LRT is held to 4000.
                    _Fields.Add(New clsField(_Table.TableName, "QueryAdditional_ID_LRT", "QueryAdditional_ID_LRT", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' QueryAdditional_ID_Meer is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "QueryAdditional_ID_Meer", "QueryAdditional_ID_Meer", GetType(Boolean)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblFFHLRTBewertung
                    ' GUID_Bewertung passes four False values. Eleven direct columns and five
                    ' GUIDs follow, then AddFields_Cloud, with Flag_Deleted added only when
                    ' IsCloudDB is True.
                    AddField_GUID("GUID_Bewertung", False, False, False, False, "", "")
                    ' Same shape as tblFFHBewertung, keyed to ID_LRT and ID_KBSLRT.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Bewertung", "ID_Bewertung", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' ID_LRT is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LRT", "ID_LRT", GetType(Integer)))
                    ' ID_KBSLRT is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBSLRT", "ID_KBSLRT", GetType(Integer)))
                    ' GUID_Ort passes four False values.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' Jahr is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Jahr", "Jahr", GetType(Integer)))
                    ' GUID_Beobachter passes True, then three False values.
                    AddField_GUID("GUID_Beobachter", True, False, False, False, "", "")
                    ' GUID_User has the same flags.
                    AddField_GUID("GUID_User", True, False, False, False, "", "")
                    ' Bewertung is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Bewertung", "Bewertung", GetType(Integer)))
                    ' Wert is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Wert", "Wert", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The cloud columns sit between Wert and the typed value columns.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' Wert_Long is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Wert_Long", "Wert_Long", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Wert_Double is a Double.
                    _Fields.Add(New clsField(_Table.TableName, "Wert_Double", "Wert_Double", GetType(Double)) With {.ExcludeIndex = True})
                    ' Wert_String is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Wert_String", "Wert_String", GetType(String)) With {.ExcludeIndex = True})
                    ' Bewertung_Gutachterlich is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Bewertung_Gutachterlich", "Bewertung_Gutachterlich", GetType(Integer)))
                    ' Gutachterlich_Begruendung is held to 4000.
                    _Fields.Add(New clsField(_Table.TableName, "Gutachterlich_Begruendung", "Gutachterlich_Begruendung", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' GUID_Import passes True as the third argument.
                    AddField_GUID("GUID_Import", True, False, True, False, "", "")
                    ' Same cloud-only Flag_Deleted as in tblFFHBewertung.
                    If IsCloudDB Then
                        ' Flag_Deleted is the last column in the cloud layout.
                        _Fields.Add(New clsField(_Table.TableName, "Flag_Deleted", "Flag_Deleted", GetType(Boolean)))
                    End If

                Case clsTables.eTables.tblFFHLRTBewertungArten
                    ' Every explicit index name in this table is 30 characters or fewer. The name
                    ' on ID_Bewertung_Art reaches exactly 30, and I_FFHLRTBewArt_GUID_Bewertung
                    ' has 29, so a new or renamed index name here should stay within 30.
                    AddField_GUID("GUID_Bewertung", False, False, False, False, "I_FFHLRTBewArt_GUID_Bewertung", "")
                    ' I_FFHLRTBewArt_ID_LRTArt has 24 characters.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LRTArt", "ID_LRTArt", GetType(Integer)) With {.AllowNull = False, .IndexName = "I_FFHLRTBewArt_ID_LRTArt"})
                    ' The cloud block adds two columns after ID_LRTArt.
                    If IsCloudDB Then
                        ' The index name ends in "_Ar" because it is held to 30 characters; the
                        ' field name keeps its full spelling.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Bewertung_Art", "ID_Bewertung_Art", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True, .IndexName = "I_FFHLRTBewArt_ID_Bewertung_Ar"})
                        ' I_FFHLRTBewArt_ID_Cloud has 23 characters.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0", .IndexName = "I_FFHLRTBewArt_ID_Cloud"})
                    End If

                ' Four direct columns, then the Reference helper.
                Case clsTables.eTables.tblFFHKBSLog
                    ' Log texts are limited to 4000 characters, as in tblFFHKBSLRTLog.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBSLog", "ID_KBSLog", GetType(Integer)) With {.AllowNull = False})
                    ' ID_KBS is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBS", "ID_KBS", GetType(Integer)) With {.AllowNull = False})
                    ' LogText is held to 4000.
                    _Fields.Add(New clsField(_Table.TableName, "LogText", "LogText", GetType(String)) With {.ExcludeIndex = True, .FieldLength = 4000})
                    ' Datum is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Datum", "Datum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Same four-column shape as tblFFHKBSLog, keyed to ID_KBSLRT.
                Case clsTables.eTables.tblFFHKBSLRTLog
                    ' ID_KBSLRTLog is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBSLRTLog", "ID_KBSLRTLog", GetType(Integer)) With {.AllowNull = False})
                    ' ID_KBSLRT is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KBSLRT", "ID_KBSLRT", GetType(Integer)) With {.AllowNull = False})
                    ' LogText is held to 4000.
                    _Fields.Add(New clsField(_Table.TableName, "LogText", "LogText", GetType(String)) With {.ExcludeIndex = True, .FieldLength = 4000})
                    ' Datum is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Datum", "Datum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblFiles
                    ' GUID_Parent is added with the same arguments as the file's own GUID, so
                    ' every file row names a parent.
                    AddField_GUID("GUID_File", False, False, False, False, "", "")
                    ' GUID_Parent passes four False values. Eighteen direct columns follow; with
                    ' IsCloudDB True, ID_File and Flag_Deleted are added at the end.
                    AddField_GUID("GUID_Parent", False, False, False, False, "", "")
                    ' FileName is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "FileName", "FileName", GetType(String)) With {.ExcludeIndex = True})
                    ' FileExtension is a String.
                    _Fields.Add(New clsField(_Table.TableName, "FileExtension", "FileExtension", GetType(String)) With {.ExcludeIndex = True})
                    ' FileSize is declared GetType(Integer), whose range ends at 2,147,483,647.
                    _Fields.Add(New clsField(_Table.TableName, "FileSize", "FileSize", GetType(Integer)) With {.ExcludeIndex = True})
                    ' FileSourcePath is a String.
                    _Fields.Add(New clsField(_Table.TableName, "FileSourcePath", "FileSourcePath", GetType(String)) With {.ExcludeIndex = True})
                    ' FileURL is the only field in this file limited to 1000 characters.
                    _Fields.Add(New clsField(_Table.TableName, "FileURL", "FileURL", GetType(String)) With {.FieldLength = 1000})
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Thumb is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Thumb", "Thumb", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Date_FileChanged is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Date_FileChanged", "Date_FileChanged", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' Date_FileInserted is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Date_FileInserted", "Date_FileInserted", GetType(DateTime)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Copyright", "Copyright", GetType(String)))
                    ' Autor is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Autor", "Autor", GetType(String)))
                    ' Titel is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Titel", "Titel", GetType(String)))
                    ' Date_Recording shows "Aufnahmedatum".
                    _Fields.Add(New clsField(_Table.TableName, "Date_Recording", "Aufnahmedatum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' ID_Freigabe and ID_Motiv are not null and have no default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Freigabe", "ID_Freigabe", GetType(Integer)) With {.AllowNull = False})
                    ' AutorOeffentlich shows "Autor (Öffentlich)".
                    _Fields.Add(New clsField(_Table.TableName, "AutorOeffentlich", "Autor (Öffentlich)", GetType(String)))
                    ' Auftragnehmer is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Auftragnehmer", "Auftragnehmer", GetType(String)))
                    ' ID_Motiv is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Motiv", "ID_Motiv", GetType(Integer)) With {.AllowNull = False})
                    ' Motiv is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Motiv", "Motiv", GetType(String)))
                    ' GUID_Import passes True as the third argument.
                    AddField_GUID("GUID_Import", True, False, True, False, "", "")
                    ' AddFields_Cloud receives IsCloudDB.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' The cloud layout adds the integer ID_File, not null and unique, and a direct
                    ' Flag_Deleted column. Both come after whatever AddFields_Cloud adds.
                    If IsCloudDB Then
                        ' ID_File is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_File", "ID_File", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' Flag_Deleted sets no option.
                        _Fields.Add(New clsField(_Table.TableName, "Flag_Deleted", "Flag_Deleted", GetType(Boolean)))
                    End If

                Case clsTables.eTables.tblFilesMapping
                    ' Three GUIDs. The integer ID_FileMapping is cloud-only.
                    AddField_GUID("GUID_FileMapping", False, False, False, False, "", "")
                    ' GUID_Parent passes four False values.
                    AddField_GUID("GUID_Parent", False, False, False, False, "", "")
                    ' GUID_File passes four False values.
                    AddField_GUID("GUID_File", False, False, False, False, "", "")
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_FileMapping is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_FileMapping", "ID_FileMapping", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' Two direct columns, then Sort, Visible and Reference.
                Case clsTables.eTables.tblFlaechendeckung
                    ' Flaechendeckung text is limited to 255 characters.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Flaechendeckung", "ID_Flaechendeckung", GetType(Integer)) With {.AllowNull = False})
                    ' Flaechendeckung is held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Flaechendeckung", "Flaechendeckung", GetType(String)) With {.FieldLength = 255})
                    ' Sort comes first among the helpers.
                    AddField_Sort(False, False, False)
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Eight direct columns, then the Reference helper.
                Case clsTables.eTables.tblGeographicItems
                    ' WKT is free text. The bounding box uses the 14 and 10 setting.
                    _Fields.Add(New clsField(_Table.TableName, "ID_GeographicItem", "ID_GeographicItem", GetType(Integer)) With {.AllowNull = False, .DefaultVisible = True})
                    ' ID_GeographicItemGroup is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_GeographicItemGroup", "ID_GeographicItemGroup", GetType(Integer)))
                    ' WKT is free text.
                    _Fields.Add(New clsField(_Table.TableName, "WKT", "WKT", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' GeographicItem is a String.
                    _Fields.Add(New clsField(_Table.TableName, "GeographicItem", "GeographicItem", GetType(String)))
                    ' The bounding box uses 14 and 10 here, a smaller Decimal_Length than any
                    ' other bounding box in this file.
                    _Fields.Add(New clsField(_Table.TableName, "xMinBBox", "xMinBBox", GetType(Double)) With {.Decimal_Length = 14, .Decimal_Precision = 10})
                    ' yMinBBox comes second here, so the order is xMin, yMin, xMax, yMax.
                    _Fields.Add(New clsField(_Table.TableName, "yMinBBox", "yMinBBox", GetType(Double)) With {.Decimal_Length = 14, .Decimal_Precision = 10})
                    ' xMaxBBox is the third column of the box.
                    _Fields.Add(New clsField(_Table.TableName, "xMaxBBox", "xMaxBBox", GetType(Double)) With {.Decimal_Length = 14, .Decimal_Precision = 10})
                    ' yMaxBBox is the fourth column of the box.
                    _Fields.Add(New clsField(_Table.TableName, "yMaxBBox", "yMaxBBox", GetType(Double)) With {.Decimal_Length = 14, .Decimal_Precision = 10})
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' tblGeometrie gets 61 direct columns and twelve AddField_GUID calls, plus the
                ' Deleted, Visible and Cloud helpers. With IsCloudDB True, Max_Edit_UserGroup
                ' follows.
                Case clsTables.eTables.tblGeometrie
                    ' GUID_Ort passes four False values.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' The unique integer ID follows GUID_Ort. Other tables refer to sites through
                    ' GUID_Ort.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Ort", "ID_Ort", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' KastenNummer shows "Kasten-Nummer".
                    _Fields.Add(New clsField(_Table.TableName, "KastenNummer", "Kasten-Nummer", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Ortsbezeichnung is a Unicode String held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Ortsbezeichnung", "Ortsbezeichnung", GetType(String)) With {.FieldLength = 255, .IsUnicodeField = True})
                    ' Nummer is a String held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Nummer", "Nummer", GetType(String)) With {.FieldLength = 255})
                    ' xWGS84 is marked ExcludeIndexOnAccess here.
                    _Fields.Add(New clsField(_Table.TableName, "xWGS84", "xWGS84", GetType(Double)) With {.ExcludeIndexOnAccess = True, .Decimal_Length = 18, .Decimal_Precision = 14})
                    ' yWGS84 has the same settings as xWGS84.
                    _Fields.Add(New clsField(_Table.TableName, "yWGS84", "yWGS84", GetType(Double)) With {.ExcludeIndexOnAccess = True, .Decimal_Length = 18, .Decimal_Precision = 14})
                    ' MTB is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "MTB", "MTB", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' MTBQ is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "MTBQ", "MTBQ", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Raster is held to 10 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Raster", "Raster", GetType(String)) With {.FieldLength = 10, .ExcludeIndexOnAccess = True})
                    ' LAEACellCode is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "LAEACellCode", "LAEACellCode", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' LAEARaster is held to 10.
                    _Fields.Add(New clsField(_Table.TableName, "LAEARaster", "LAEARaster", GetType(String)) With {.FieldLength = 10, .ExcludeIndexOnAccess = True})
                    ' LAEA1CellCode is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "LAEA1CellCode", "LAEA1CellCode", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Toleranz has no default here, while tblDaten gives it "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Toleranz", "ID_Toleranz", GetType(Integer)))
                    ' Hoehe is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe", "Höhe", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Biotop is held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Biotop", "Biotop", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' Region is a Unicode String held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Region", "Region", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True, .IsUnicodeField = True})
                    ' Gewaesser shows "Gewässer" and is held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "Gewaesser", "Gewässer", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' GUID_Betreuer passes True as the third argument.
                    AddField_GUID("GUID_Betreuer", True, False, True, False, "", "")
                    ' GUID_User passes True as the third argument.
                    AddField_GUID("GUID_User", True, False, True, False, "", "")
                    ' GUID_Creator passes True as the third argument.
                    AddField_GUID("GUID_Creator", True, False, True, False, "", "")
                    ' GUID_Parent passes True, then three False values.
                    AddField_GUID("GUID_Parent", True, False, False, False, "", "")
                    ' Deleted sits between GUID_Parent and GUID_Replace.
                    AddField_Deleted(False, False, False)
                    ' GUID_Replace passes True as the third argument here, while in tblAtlas it
                    ' passes False.
                    AddField_GUID("GUID_Replace", True, False, True, False, "", "")
                    ' Flag_Group shows "Gruppe".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Group", "Gruppe", GetType(Boolean)))
                    ' ID_Kastentyp is an Integer marked ExcludeIndexOnAccess.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Kastentyp", "ID_Kastentyp", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Landschaftstyp is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Landschaftstyp", "ID_Landschaftstyp", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Gewaessertyp is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Gewaessertyp", "ID_Gewaessertyp", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Verwendung has no default here.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Verwendung", "ID_Verwendung", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' The field is named Geometrietyp, and its caption is "ID_Geometrietyp".
                    _Fields.Add(New clsField(_Table.TableName, "Geometrietyp", "ID_Geometrietyp", GetType(Integer)))
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Visible sits between Bemerkung and Flag_Intern.
                    AddField_Visible(False, False, False)
                    ' Flag_Intern shows "Intern".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Intern", "Intern", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' RefID is a String of up to 255 characters here; tblArten, tblDaten and
                    ' others hold RefID as an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' The five measured values set Decimal_Length = 0 and no Decimal_Precision,
                    ' unlike the coordinate and bounding-box columns of this table.
                    _Fields.Add(New clsField(_Table.TableName, "Area", "Fläche", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 0})
                    ' Length shows "Linienlänge".
                    _Fields.Add(New clsField(_Table.TableName, "Length", "Linienlänge", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 0})
                    ' Perimeter shows "Umfang".
                    _Fields.Add(New clsField(_Table.TableName, "Perimeter", "Umfang", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 0})
                    ' Width shows "Breite".
                    _Fields.Add(New clsField(_Table.TableName, "Width", "Breite", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 0})
                    ' Height shows "Höhe".
                    _Fields.Add(New clsField(_Table.TableName, "Height", "Höhe", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 0})
                    ' AddFields_Cloud receives IsCloudDB.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' WKB uses three settings together: type Object, SQLField = False and
                    ' FieldSQLType "LONGBINARY". Every binary flag column of tblUser uses the same
                    ' three.
                    _Fields.Add(New clsField(_Table.TableName, "WKB", "WKB", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' The bounding box runs xMin, xMax, yMin, yMax with 18 and 14.
                    _Fields.Add(New clsField(_Table.TableName, "xMinBBox", "xMinBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 14})
                    ' xMaxBBox has the same settings as xMinBBox.
                    _Fields.Add(New clsField(_Table.TableName, "xMaxBBox", "xMaxBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 14})
                    ' yMinBBox has the same settings as xMinBBox.
                    _Fields.Add(New clsField(_Table.TableName, "yMinBBox", "yMinBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 14})
                    ' yMaxBBox has the same settings as xMinBBox.
                    _Fields.Add(New clsField(_Table.TableName, "yMaxBBox", "yMaxBBox", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 14})
                    ' Five period flags, numbered 3 to 7 and written out rather than looped. Each
                    ' defaults to "1" and is hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_FFHZeitraum_3", "Flag_FFHZeitraum_3", GetType(Boolean)) With {.DefaultVisible = False, .DefaultValue = "1", .ExcludeIndexOnAccess = True})
                    ' Flag_FFHZeitraum_4 has the same settings as Flag_FFHZeitraum_3.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_FFHZeitraum_4", "Flag_FFHZeitraum_4", GetType(Boolean)) With {.DefaultVisible = False, .DefaultValue = "1", .ExcludeIndexOnAccess = True})
                    ' Flag_FFHZeitraum_5 has the same settings as Flag_FFHZeitraum_3.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_FFHZeitraum_5", "Flag_FFHZeitraum_5", GetType(Boolean)) With {.DefaultVisible = False, .DefaultValue = "1", .ExcludeIndexOnAccess = True})
                    ' Flag_FFHZeitraum_6 has the same settings as Flag_FFHZeitraum_3.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_FFHZeitraum_6", "Flag_FFHZeitraum_6", GetType(Boolean)) With {.DefaultVisible = False, .DefaultValue = "1", .ExcludeIndexOnAccess = True})
                    ' Flag_FFHZeitraum_7 is the last of the period flags.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_FFHZeitraum_7", "Flag_FFHZeitraum_7", GetType(Boolean)) With {.DefaultVisible = False, .DefaultValue = "1", .ExcludeIndexOnAccess = True})
                    ' ID_Ort_FFH_BfN is a String held to 50 and hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Ort_FFH_BfN", "ID_Ort_FFH_BfN", GetType(String)) With {.FieldLength = 50, .DefaultVisible = False, .ExcludeIndexOnAccess = True})
                    ' ID_Ort_FFH_Land is a String held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Ort_FFH_Land", "ID_Ort_FFH_Land", GetType(String)) With {.FieldLength = 255, .DefaultVisible = False, .ExcludeIndexOnAccess = True})
                    ' ID_Art_FFH_BfN is an Integer hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art_FFH_BfN", "ID_Art_FFH_BfN", GetType(Integer)) With {.DefaultVisible = False, .ExcludeIndexOnAccess = True})
                    ' ID_LRT_FFH_BfN is an Integer hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LRT_FFH_BfN", "ID_LRT_FFH_BfN", GetType(Integer)) With {.DefaultVisible = False, .ExcludeIndexOnAccess = True})
                    ' Synonyme is held to 255 here.
                    _Fields.Add(New clsField(_Table.TableName, "Synonyme", "Synonyme", GetType(String)) With {.FieldLength = 255})
                    ' Flag_LastImport shows "Zuletzt importiert".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_LastImport", "Zuletzt importiert", GetType(Boolean)))
                    ' GUID_Ort_Copy passes True as the second argument.
                    AddField_GUID("GUID_Ort_Copy", True, True, False, False, "", "")
                    ' GUID_Ort_Original passes True as the second argument.
                    AddField_GUID("GUID_Ort_Original", True, True, False, False, "", "")
                    ' Code_EU is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Code_EU", "Code_EU", GetType(String)) With {.ExcludeIndex = True})
                    ' Euring is limited to 5 characters, the length passed to AddField_Euring
                    ' elsewhere.
                    _Fields.Add(New clsField(_Table.TableName, "Euring", "Euring", GetType(String)) With {.FieldLength = 5, .ExcludeIndex = True})
                    ' ID_Qualitaet defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Qualitaet", "ID_Qualitaet", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' ID_Naturraum is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Naturraum", "ID_Naturraum", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Einzugsgebiet is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Einzugsgebiet", "ID_Einzugsgebiet", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Status is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Status", "ID_Status", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Gueltig_Ab shows "Gültig ab".
                    _Fields.Add(New clsField(_Table.TableName, "Gueltig_Ab", "Gültig ab", GetType(DateTime)) With {.ExcludeIndexOnAccess = True})
                    ' Gueltig_Bis shows "Gültig bis".
                    _Fields.Add(New clsField(_Table.TableName, "Gueltig_Bis", "Gültig bis", GetType(DateTime)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Biberrevierdetail is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Biberrevierdetail", "ID_Biberrevierdetail", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_Owner comes before Flag_DownloadQuery.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Owner", "ID_Owner", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Flag_DownloadQuery is marked SQLField = False.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_DownloadQuery", "Flag_DownloadQuery", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .SQLField = False})
                    ' GUID_Paechter passes True as the third argument.
                    AddField_GUID("GUID_Paechter", True, False, True, False, "", "")
                    ' GUID_Eigentuemer passes True as the third argument.
                    AddField_GUID("GUID_Eigentuemer", True, False, True, False, "", "")
                    ' GUID_Bearbeiter passes True as the third argument.
                    AddField_GUID("GUID_Bearbeiter", True, False, True, False, "", "")
                    ' ID_Art_Habitat is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art_Habitat", "ID_Art_Habitat", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' ID_LageFFHGebiet is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_LageFFHGebiet", "ID_LageFFHGebiet", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' GUID_Import passes True as the third argument.
                    AddField_GUID("GUID_Import", True, False, True, False, "", "")
                    ' Flag_Schutzwuerdigkeit is the last column outside the cloud block.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Schutzwuerdigkeit", "Flag_Schutzwuerdigkeit", GetType(Boolean)) With {.ExcludeIndexOnAccess = True})
                    ' Max_Edit_UserGroup is cloud-only and becomes the last column of tblGeometrie
                    ' in that layout.
                    If IsCloudDB Then
                        ' Max_Edit_UserGroup is a plain Integer.
                        _Fields.Add(New clsField(_Table.TableName, "Max_Edit_UserGroup", "Max_Edit_UserGroup", GetType(Integer)))
                    End If

                Case clsTables.eTables.tblGeometrieDetails
                    ' ID_Zusatzinfo is not null here. The integer ID_Detail is cloud-only.
                    AddField_GUID("GUID_Detail", False, False, False, False, "", "")
                    ' GUID_Ort passes four False values.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' ID_Zusatzinfo is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Zusatzinfo", "ID_Zusatzinfo", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Referenz is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Referenz", "ID_Referenz", GetType(Integer)))
                    ' Wert is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Wert", "Wert", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_Detail is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Detail", "ID_Detail", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' GUID_Ort and two direct columns, with no IsCloudDB block.
                Case clsTables.eTables.tblGeometrieGeometrie
                    ' GUID_Ort passes four False values.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' Geometry text with FieldLength = 0 and the EPSG code of its coordinates.
                    _Fields.Add(New clsField(_Table.TableName, "EPSG", "EPSG", GetType(Integer)))
                    ' sFeature is free text.
                    _Fields.Add(New clsField(_Table.TableName, "sFeature", "sFeature", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})

                ' Two GUIDs and eight direct columns; the cloud layout adds two more.
                Case clsTables.eTables.tblGeometrieJournal
                    ' Journal entries carry a date range and costs with 18 and 4.
                    AddField_GUID("GUID_GeometrieJournal", False, False, False, False, "", "")
                    ' GUID_Ort passes four False values.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' ID_JournalTyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_JournalTyp", "ID_JournalTyp", GetType(Integer)))
                    ' Datum is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Datum", "Datum", GetType(DateTime)))
                    ' Datum_Ende is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Datum_Ende", "Datum_Ende", GetType(DateTime)))
                    ' Beschreibung is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.ExcludeIndex = True})
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' ID_Status_Massnahme is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Status_Massnahme", "ID_Status_Massnahme", GetType(Integer)))
                    ' 18 and 4, the only setting in this file with a Decimal_Precision of 4.
                    _Fields.Add(New clsField(_Table.TableName, "Kosten_Massnahme", "Kosten_Massnahme", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 4})
                    ' ID_DetailTyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_DetailTyp", "ID_DetailTyp", GetType(Integer)))
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_GeometrieJournal is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_GeometrieJournal", "ID_GeometrieJournal", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' GUID_Ort and ID_Ortstyp; the cloud layout adds two more columns.
                Case clsTables.eTables.tblGeometrieOrtstypen
                    ' GUID_Ort passes four False values.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' ID_Ortstyp is not null. The cloud layout adds ID_GeometrieOrtstyp and
                    ' ID_Cloud.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Ortstyp", "ID_Ortstyp", GetType(Integer)) With {.AllowNull = False})
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_GeometrieOrtstyp is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_GeometrieOrtstyp", "ID_GeometrieOrtstyp", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' Five direct columns, then Reference and Visible.
                Case clsTables.eTables.tblGeometrieReferenzen
                    ' Reference values for ID_Zusatzinfo, with Reference and Visible helpers.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Referenz", "ID_Referenz", GetType(Integer)) With {.AllowNull = False})
                    ' Referenz is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Referenz", "Referenz", GetType(String)))
                    ' ID_Zusatzinfo is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Zusatzinfo", "ID_Zusatzinfo", GetType(Integer)))
                    ' Wert is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Wert", "Wert", GetType(String)))
                    ' Beschreibung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Reference comes before Visible.
                    AddField_Reference(False, False, False, "", "", "", "")
                    ' The Visible helper ends the list.
                    AddField_Visible(False, False, False)

                ' Two GUIDs and three direct columns; the cloud layout adds two more.
                Case clsTables.eTables.tblGeometrieShapeData
                    ' Shape attribute rows: FieldName, FieldType and Wert per site.
                    AddField_GUID("GUID_GeometrieShapeData", False, False, False, False, "", "")
                    ' GUID_Ort passes four False values.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' FieldName is a String.
                    _Fields.Add(New clsField(_Table.TableName, "FieldName", "FieldName", GetType(String)) With {.ExcludeIndex = True})
                    ' FieldType is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "FieldType", "FieldType", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Wert is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Wert", "Wert", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_GeometrieShapeData is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_GeometrieShapeData", "ID_GeometrieShapeData", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' Two GUIDs and four direct columns; the cloud layout adds two more.
                Case clsTables.eTables.tblGeometrieTimeLine
                    ' Timeline rows per site; Bemerkung is the free-text column.
                    AddField_GUID("GUID_GeometrieTimeLine", False, False, False, False, "", "")
                    ' GUID_Ort passes four False values.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' Beschreibung is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.ExcludeIndex = True})
                    ' ID_TimeLineTyp is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_TimeLineTyp", "ID_TimeLineTyp", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Datum is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Datum", "Datum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_GeometrieTimeLine is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_GeometrieTimeLine", "ID_GeometrieTimeLine", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' Three GUIDs and two dates; the cloud layout adds two more.
                Case clsTables.eTables.tblGeometrieRegionMapping
                    ' Site-to-region rows with a date range. The integer ID is cloud-only.
                    AddField_GUID("GUID_GeometrieRegionMapping", False, False, False, False, "", "")
                    ' GUID_Ort passes four False values.
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    ' GUID_Region passes four False values.
                    AddField_GUID("GUID_Region", False, False, False, False, "", "")
                    ' Datum_Start shows "Datum Start".
                    _Fields.Add(New clsField(_Table.TableName, "Datum_Start", "Datum Start", GetType(DateTime)))
                    ' Datum_Ende shows "Datum Ende".
                    _Fields.Add(New clsField(_Table.TableName, "Datum_Ende", "Datum Ende", GetType(DateTime)))
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_GeometrieRegionMapping is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_GeometrieRegionMapping", "ID_GeometrieRegionMapping", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                Case clsTables.eTables.tblGeometrieZusatzinfo
                    ' Flag_Hidden below defaults to "0", as it does in tblUserFields.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Zusatzinfo", "ID_Zusatzinfo", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Datentyp is hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Datentyp", "ID_Datentyp", GetType(Integer)) With {.DefaultVisible = False})
                    ' Kategorie is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Kategorie", "Kategorie", GetType(String)))
                    ' Kriterium is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Kriterium", "Kriterium", GetType(String)))
                    ' Kriterium_Info is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Kriterium_Info", "Kriterium_Info", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper comes before Flag_Hidden.
                    AddField_Reference(False, False, False, "", "", "", "")
                    ' Flag_Hidden shows "Ausgeblendet".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Hidden", "Ausgeblendet", GetType(Boolean)) With {.DefaultValue = "0"})

                ' Two direct columns, then Visible and Reference.
                Case clsTables.eTables.tblGewaessertyp
                    ' ID_Gewaessertyp is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Gewaessertyp", "ID_Gewaessertyp", GetType(Integer)) With {.AllowNull = False})
                    ' Gewaessertyp is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Gewaessertyp", "Gewaessertyp", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Two direct columns, then Kategorie, Modul, Visible and Reference.
                Case clsTables.eTables.tblHabitat
                    ' ID_Habitat is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Habitat", "ID_Habitat", GetType(Integer)) With {.AllowNull = False})
                    ' Habitat is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Habitat", "Habitat", GetType(String)))
                    ' Kategorie comes first among the helpers.
                    AddFields_Kategorie(False, False, False)
                    ' AddFields_Modul passes three False values.
                    AddFields_Modul(False, False, False)
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Two direct columns, then Visible and Reference.
                Case clsTables.eTables.tblHangplatz
                    ' ID_Hangplatz is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Hangplatz", "ID_Hangplatz", GetType(Integer)) With {.AllowNull = False})
                    ' Hangplatz is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Hangplatz", "Hangplatz", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Three direct columns, then Visible and Reference.
                Case clsTables.eTables.tblHerausgabegenauigkeit
                    ' ID_Herausgabegenauigkeit is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Herausgabegenauigkeit", "ID_Herausgabegenauigkeit", GetType(Integer)) With {.AllowNull = False})
                    ' Herausgabegenauigkeit is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Herausgabegenauigkeit", "Herausgabegenauigkeit", GetType(String)))
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblHerkunft
                    ' Unique integer ID after GUID_Herkunft, as in the other GUID-keyed master
                    ' tables.
                    AddField_GUID("GUID_Herkunft", False, False, False, False, "", "")
                    ' ID_Herkunft is not null and uniquely indexed.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Herkunft", "ID_Herkunft", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' Herkunft is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Herkunft", "Herkunft", GetType(String)))
                    ' Kontakt is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Kontakt", "Kontakt", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Erfassungstyp is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Erfassungstyp", "Erfassungstyp", GetType(String)) With {.ExcludeIndex = True})
                    ' Artengruppe is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Artengruppe", "Artengruppe", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Vollstaendigkeit is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Vollstaendigkeit", "Vollstaendigkeit", GetType(String)) With {.ExcludeIndex = True})
                    ' Erfassungsmethodik is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Erfassungsmethodik", "Erfassungsmethodik", GetType(String)) With {.ExcludeIndex = True})
                    ' Erfassungszeitraum is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Erfassungszeitraum", "Erfassungszeitraum", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Anzahl is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Anzahl", "Anzahl", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' RefID is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.ExcludeIndex = True})
                    ' NewID is hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "NewID", "NewID", GetType(Integer)) With {.DefaultVisible = False, .ExcludeIndex = True})
                    ' GUID_Ort passes True, then three False values.
                    AddField_GUID("GUID_Ort", True, False, False, False, "", "")
                    ' GUID_Replace passes True, then three False values.
                    AddField_GUID("GUID_Replace", True, False, False, False, "", "")
                    ' AddFields_Cloud receives IsCloudDB.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' Visible comes before Deleted.
                    AddField_Visible(False, False, False)
                    ' Deleted follows Visible.
                    AddField_Deleted(False, False, False)
                    ' Flag_OnlineAuskunft has no default here.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_OnlineAuskunft", "OnlineAuskunft", GetType(Boolean)))
                    ' Kuerzel holds at most 10 characters.
                    _Fields.Add(New clsField(_Table.TableName, "Kuerzel", "Kürzel", GetType(String)) With {.FieldLength = 10, .ExcludeIndex = True})
                    ' ID_Owner comes before Flag_DownloadQuery.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Owner", "ID_Owner", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Flag_DownloadQuery is marked SQLField = False.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_DownloadQuery", "Flag_DownloadQuery", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .SQLField = False})
                    ' GUID_Import passes True as the third argument.
                    AddField_GUID("GUID_Import", True, False, True, False, "", "")
                    ' ExternalKey is the last column outside the cloud block.
                    _Fields.Add(New clsField(_Table.TableName, "ExternalKey", "ExternalKey", GetType(String)) With {.ExcludeIndexOnAccess = True})
                    ' Flag_ExcludeCloud is added only when IsCloudDB is set.
                    If IsCloudDB Then
                        ' Flag_ExcludeCloud is a Boolean.
                        _Fields.Add(New clsField(_Table.TableName, "Flag_ExcludeCloud", "Flag_ExcludeCloud", GetType(Boolean)))
                    End If

                Case clsTables.eTables.tblImporte
                    ' Imports carry a unique integer ID after GUID_Import.
                    AddField_GUID("GUID_Import", False, False, False, False, "", "")
                    ' ID_Import is not null and uniquely indexed.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Import", "ID_Import", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' DateImport shows "Importdatum".
                    _Fields.Add(New clsField(_Table.TableName, "DateImport", "Importdatum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' DateFile shows "Datum der Importdatei".
                    _Fields.Add(New clsField(_Table.TableName, "DateFile", "Datum der Importdatei", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' FileName shows "Dateiname".
                    _Fields.Add(New clsField(_Table.TableName, "FileName", "Dateiname", GetType(String)))
                    ' GUID_User passes True, then three False values.
                    AddField_GUID("GUID_User", True, False, False, False, "", "")
                    ' GUID_Beobachter has the same flags.
                    AddField_GUID("GUID_Beobachter", True, False, False, False, "", "")
                    ' Flag_Commit shows "Import abgeschlossen".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Commit", "Import abgeschlossen", GetType(Boolean)))
                    ' AddFields_Cloud receives IsCloudDB.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' ID_Vorgang defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Vorgang", "ID_Vorgang", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' Aktenzeichen is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Aktenzeichen", "Aktenzeichen", GetType(String)))
                    ' ID_Importtyp is the last column.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Importtyp", "ID_Importtyp", GetType(Integer)))

                ' 25 direct columns plus Reference. No IsCloudDB block.
                Case clsTables.eTables.tblInterfaceMapping
                    ' The ID_ columns here have the same names as the lookup references of
                    ' tblDaten and tblDatenZusatz.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Mapping", "ID_Mapping", GetType(Integer)) With {.AllowNull = False, .DefaultVisible = True})
                    ' ID_MappingType is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_MappingType", "ID_MappingType", GetType(Integer)))
                    ' ID_InterfaceValue is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_InterfaceValue", "ID_InterfaceValue", GetType(Integer)))
                    ' The field is named Key_InterfaceValue, and its caption is "InterfaceValue".
                    _Fields.Add(New clsField(_Table.TableName, "Key_InterfaceValue", "InterfaceValue", GetType(String)))
                    ' InterfaceValue also shows "InterfaceValue".
                    _Fields.Add(New clsField(_Table.TableName, "InterfaceValue", "InterfaceValue", GetType(String)))
                    ' ID_Nachweistyp has no default here.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Nachweistyp", "ID_Nachweistyp", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Einheit", "ID_Einheit", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Verhalten", "ID_Verhalten", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Reproduktion", "ID_Reproduktion", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Toleranz", "ID_Toleranz", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Qualitaet", "ID_Qualitaet", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_GenauigkeitDatum", "ID_GenauigkeitDatum", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_GenauigkeitAnzahl", "ID_GenauigkeitAnzahl", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Nachweissicherheit", "ID_Nachweissicherheit", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Alter", "ID_Alter", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Geschlecht", "ID_Geschlecht", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Besatz", "ID_Besatz", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Revierstatus", "ID_Revierstatus", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Quartiertyp", "ID_Quartiertyp", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Habitat", "ID_Habitat", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Material", "ID_Material", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Kategorie", "ID_Kategorie", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Gruppe", "ID_Gruppe", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Untergruppe", "ID_Untergruppe", GetType(Integer)))
                    ' ID_Priority is the last direct column.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Priority", "ID_Priority", GetType(Integer)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Twelve direct columns plus Reference.
                Case clsTables.eTables.tblInvalidRefListItems
                    ' ID_InvalidRefListItem is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_InvalidRefListItem", "ID_InvalidRefListItem", GetType(Integer)) With {.AllowNull = False, .DefaultVisible = True})
                    ' ID_RefListTable is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_RefListTable", "ID_RefListTable", GetType(Integer)))
                    ' ID_RefListItem is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_RefListItem", "ID_RefListItem", GetType(Integer)))
                    ' ID_Kategorie is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Kategorie", "ID_Kategorie", GetType(Integer)))
                    ' ID_Gruppe is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Gruppe", "ID_Gruppe", GetType(Integer)))
                    ' ID_Untergruppe is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Untergruppe", "ID_Untergruppe", GetType(Integer)))
                    ' ID_Art is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' ID_Valid_Gruppe is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Valid_Gruppe", "ID_Valid_Gruppe", GetType(Integer)))
                    ' ID_Valid_Untergruppe is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Valid_Untergruppe", "ID_Valid_Untergruppe", GetType(Integer)))
                    ' ID_Valid_Art is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Valid_Art", "ID_Valid_Art", GetType(Integer)))
                    ' ErrorDescription shows "Fehlerbeschreibung".
                    _Fields.Add(New clsField(_Table.TableName, "ErrorDescription", "Fehlerbeschreibung", GetType(String)))
                    ' Bundesland is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Four direct columns, then Visible and Reference.
                Case clsTables.eTables.tblKastentyp
                    ' ID_Kastentyp is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Kastentyp", "ID_Kastentyp", GetType(Integer)) With {.AllowNull = False})
                    ' Kastentyp is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Kastentyp", "Kastentyp", GetType(String)))
                    ' Material is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Material", "Material", GetType(String)) With {.ExcludeIndex = True})
                    ' Hersteller is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Hersteller", "Hersteller", GetType(String)) With {.ExcludeIndex = True})
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Three direct columns plus Reference.
                Case clsTables.eTables.tblKategorie
                    ' ID_Kategorie is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Kategorie", "ID_Kategorie", GetType(Integer)) With {.AllowNull = False})
                    ' Kategorie is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Kategorie", "Kategorie", GetType(String)))
                    ' Beschreibung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblKorrekturElemente
                    ' Correction items refer to a site or a record through two GUIDs; the cloud
                    ' layout adds ID_KorrekturElement and ID_Cloud.
                    AddField_GUID("GUID_KorrekturElement", False, False, False, False, "", "")
                    ' GUID_Ort passes True, then three False values.
                    AddField_GUID("GUID_Ort", True, False, False, False, "", "")
                    ' GUID_Daten passes True, then three False values.
                    AddField_GUID("GUID_Daten", True, False, False, False, "", "")
                    ' ID_Status is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Status", "ID_Status", GetType(Integer)))
                    ' KorrekturInfo and Bemerkung are limited to 4000 characters.
                    _Fields.Add(New clsField(_Table.TableName, "KorrekturInfo", "KorrekturInfo", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' Bemerkung is held to 4000.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' Date_Create is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Date_Create", "Date_Create", GetType(DateTime)))
                    ' Date_Insert is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Date_Insert", "Date_Insert", GetType(DateTime)))
                    ' Date_Changed is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Date_Changed", "Date_Changed", GetType(DateTime)))
                    ' ID_Owner is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Owner", "ID_Owner", GetType(Integer)))
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_KorrekturElement is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_KorrekturElement", "ID_KorrekturElement", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                Case clsTables.eTables.tblKorrekturInformationen
                    ' Correction rows per record. ID_KorrekturTyp is not null.
                    AddField_GUID("GUID_KorrekturInformationen", False, False, False, False, "", "")
                    ' GUID_Daten passes four False values.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    ' ID_KorrekturTyp is not null.
                    _Fields.Add(New clsField(_Table.TableName, "ID_KorrekturTyp", "ID_KorrekturTyp", GetType(Integer)) With {.AllowNull = False})
                    ' Bemerkung is a String without length here.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)))

                ' Two direct columns, then Visible and Reference.
                Case clsTables.eTables.tblLage
                    ' ID_Lage is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Lage", "ID_Lage", GetType(Integer)) With {.AllowNull = False})
                    ' Lage is a String here.
                    _Fields.Add(New clsField(_Table.TableName, "Lage", "Lage", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Two direct columns, then Visible and Reference.
                Case clsTables.eTables.tblLandschaftstyp
                    ' ID_Landschaftstyp is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Landschaftstyp", "ID_Landschaftstyp", GetType(Integer)) With {.AllowNull = False})
                    ' Landschaftstyp is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Landschaftstyp", "Landschaftstyp", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblLiteratur
                    ' Literature with a unique integer ID after GUID_Literatur. Autor is Unicode.
                    AddField_GUID("GUID_Literatur", False, False, False, False, "", "")
                    ' ID_Literatur is not null and uniquely indexed.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Literatur", "ID_Literatur", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' Autor shows "Autor(en)".
                    _Fields.Add(New clsField(_Table.TableName, "Autor", "Autor(en)", GetType(String)) With {.IsUnicodeField = True})
                    ' Titel has FieldLength = 0 without ExcludeIndex; Untertitel has both.
                    _Fields.Add(New clsField(_Table.TableName, "Titel", "Titel", GetType(String)) With {.FieldLength = 0})
                    ' Untertitel is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Untertitel", "Untertitel", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Jahr is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Jahr", "Jahr", GetType(Integer)))
                    ' Dokumententyp is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Dokumententyp", "Dokumententyp", GetType(String)))
                    ' Zeitschrift is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Zeitschrift", "Zeitschrift", GetType(String)))
                    ' Jahrgang is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Jahrgang", "Jahrgang", GetType(String)))
                    ' Heft is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Heft", "Heft", GetType(String)))
                    ' Seiten is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Seiten", "Seiten", GetType(String)))
                    ' Verlag is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Verlag", "Verlag", GetType(String)))
                    ' Dateiname is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Dateiname", "Dateiname", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Signatur is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Signatur", "Signatur", GetType(String)))
                    ' Schlagwort is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Schlagwort", "Schlagwort", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Vorhanden is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Vorhanden", "Vorhanden", GetType(String)))
                    ' Flag_geprueft is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_geprueft", "Flag_geprueft", GetType(Boolean)))
                    ' NewID is hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "NewID", "NewID", GetType(Integer)) With {.DefaultVisible = False, .ExcludeIndex = True})
                    ' RefID is hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.DefaultVisible = False, .ExcludeIndex = True})
                    ' Journal is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Journal", "Journal", GetType(String)))
                    ' Vermerk is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Vermerk", "Vermerk", GetType(String)))
                    ' BandNr is a String.
                    _Fields.Add(New clsField(_Table.TableName, "BandNr", "BandNr", GetType(String)))
                    ' GUID_Replace passes True, then three False values.
                    AddField_GUID("GUID_Replace", True, False, False, False, "", "")
                    ' AddFields_Cloud receives IsCloudDB.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' Visible comes before Deleted.
                    AddField_Visible(False, False, False)
                    ' Deleted ends the list.
                    AddField_Deleted(False, False, False)

                Case clsTables.eTables.tblLiteraturMapping
                    ' Links literature to species or records through GUID_Literatur and
                    ' GUID_Daten, next to its own ID_Mapping.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Mapping", "ID_Mapping", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' RefID is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' GUID_Literatur passes True, then three False values.
                    AddField_GUID("GUID_Literatur", True, False, False, False, "", "")
                    ' GUID_Daten passes True, then three False values.
                    AddField_GUID("GUID_Daten", True, False, False, False, "", "")
                    ' This table already has ID_Mapping in both layouts, so the cloud layout adds
                    ' only ID_Cloud.
                    If IsCloudDB Then
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                Case clsTables.eTables.tblLockStatus
                    ' GUID_Item is the key. In the cloud layout ID_Item is added with default 0.
                    AddField_GUID("GUID_Item", False, False, False, False, "", "")
                    ' GUID_User passes True, then three False values.
                    AddField_GUID("GUID_User", True, False, False, False, "", "")
                    ' ID_Entity is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Entity", "ID_Entity", GetType(Integer)))
                    ' Date_Locked is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Date_Locked", "Date_Locked", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' ID_Locktype is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Locktype", "ID_Locktype", GetType(Integer)))
                    ' ID_Locktype_Tmp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Locktype_Tmp", "ID_Locktype_Tmp", GetType(Integer)))
                    ' Beschreibung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' AddFields_Cloud receives IsCloudDB.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' Deleted comes before the cloud block.
                    AddField_Deleted(False, False, False)
                    ' ID_Item is not null but defaults to "0". The integer IDs of the other
                    ' cloud-only blocks have no default at all.
                    If IsCloudDB Then
                        ' ID_Item sets both AllowNull = False and DefaultValue "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Item", "ID_Item", GetType(Integer)) With {.DefaultValue = "0", .AllowNull = False})
                    End If

                Case clsTables.eTables.tblLog
                    ' Action log rows. Every column after ID_Action is excluded from indexing.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Log", "ID_Log", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Action is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Action", "ID_Action", GetType(Integer)))
                    ' Datum is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Datum", "Datum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' DBUser is a String.
                    _Fields.Add(New clsField(_Table.TableName, "DBUser", "DBUser", GetType(String)) With {.ExcludeIndex = True})
                    ' Aktion is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Aktion", "Aktion", GetType(String)) With {.ExcludeIndex = True})
                    ' Description is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Description", "Description", GetType(String)) With {.ExcludeIndex = True})
                    ' CountNewRS is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "CountNewRS", "CountNewRS", GetType(Integer)) With {.ExcludeIndex = True})
                    ' CountChangedRS is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "CountChangedRS", "CountChangedRS", GetType(Integer)) With {.ExcludeIndex = True})

                ' Two direct columns, then Visible and Reference.
                Case clsTables.eTables.tblMaterial
                    ' ID_Material is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Material", "ID_Material", GetType(Integer)) With {.AllowNull = False})
                    ' Material is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Material", "Material", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblMerkmal
                    ' tblMerkmal has only this one not-null String column.
                    _Fields.Add(New clsField(_Table.TableName, "Merkmal", "Merkmal", GetType(String)) With {.AllowNull = False})

                Case clsTables.eTables.tblMonitoringDaten
                    ' Monitoring values with a unique integer ID after GUID_MonitoringDaten. Wert
                    ' is limited to 4000 characters.
                    AddField_GUID("GUID_MonitoringDaten", False, False, False, False, "", "")
                    ' ID_MonitoringDaten is not null and uniquely indexed.
                    _Fields.Add(New clsField(_Table.TableName, "ID_MonitoringDaten", "ID_MonitoringDaten", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' GUID_Daten passes four False values.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    ' ID_Monitoringtyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Monitoringtyp", "ID_Monitoringtyp", GetType(Integer)))
                    ' ID_Parameter is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Parameter", "ID_Parameter", GetType(Integer)))
                    ' ID_Referenz is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Referenz", "ID_Referenz", GetType(Integer)))
                    ' Data_1 is a String marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Data_1", "Data_1", GetType(String)) With {.ExcludeIndex = True})
                    ' Data_2 has the same settings.
                    _Fields.Add(New clsField(_Table.TableName, "Data_2", "Data_2", GetType(String)) With {.ExcludeIndex = True})
                    ' Data_3 has the same settings.
                    _Fields.Add(New clsField(_Table.TableName, "Data_3", "Data_3", GetType(String)) With {.ExcludeIndex = True})
                    ' Data_4 has the same settings.
                    _Fields.Add(New clsField(_Table.TableName, "Data_4", "Data_4", GetType(String)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Wert", "Wert", GetType(String)) With {.FieldLength = 4000, .ExcludeIndex = True})
                    ' Wert_Long is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Wert_Long", "Wert_Long", GetType(Integer)))
                    ' ID_Data_1 is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Data_1", "ID_Data_1", GetType(Integer)) With {.ExcludeIndex = True})
                    ' ID_Data_2 has the same settings.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Data_2", "ID_Data_2", GetType(Integer)) With {.ExcludeIndex = True})
                    ' ID_Data_3 has the same settings.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Data_3", "ID_Data_3", GetType(Integer)) With {.ExcludeIndex = True})
                    ' ID_Data_4 has the same settings.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Data_4", "ID_Data_4", GetType(Integer)) With {.ExcludeIndex = True})
                    ' ID_Data_5 has the same settings.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Data_5", "ID_Data_5", GetType(Integer)) With {.ExcludeIndex = True})
                    ' The cloud columns end the list.
                    AddFields_Cloud(IsCloudDB, False, False, False)

                ' Eight direct columns, then Deprecated, Sort and Reference.
                Case clsTables.eTables.tblMonitoringParameter
                    ' ID_Parameter is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Parameter", "ID_Parameter", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Art is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Art", "ID_Art", GetType(Integer)))
                    ' ID_Datentyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Datentyp", "ID_Datentyp", GetType(Integer)))
                    ' Parameter is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Parameter", "Parameter", GetType(String)))
                    ' Parameter_Info is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Parameter_Info", "Parameter_Info", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Einheit is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Einheit", "Einheit", GetType(String)) With {.ExcludeIndex = True})
                    ' ID_MonitoringTyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_MonitoringTyp", "ID_MonitoringTyp", GetType(Integer)))
                    ' MonitoringTyp is a String.
                    _Fields.Add(New clsField(_Table.TableName, "MonitoringTyp", "MonitoringTyp", GetType(String)) With {.ExcludeIndex = True})
                    ' AddField_Deprecated is used only in tblMonitoringParameter and
                    ' tblMonitoringReferenz.
                    AddField_Deprecated(False, False, False)
                    ' Sort comes between Deprecated and Reference.
                    AddField_Sort(False, False, False)
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Five direct columns, then Deprecated, Sort and Reference.
                Case clsTables.eTables.tblMonitoringReferenz
                    ' ID_Referenz is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Referenz", "ID_Referenz", GetType(Integer)) With {.AllowNull = False})
                    ' Parameter is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Parameter", "Parameter", GetType(String)))
                    ' ID_Parameter is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Parameter", "ID_Parameter", GetType(Integer)))
                    ' Referenz is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Referenz", "Referenz", GetType(String)))
                    ' Beschreibung is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)))
                    ' AddField_Deprecated passes three False values.
                    AddField_Deprecated(False, False, False)
                    ' Sort comes before Reference.
                    AddField_Sort(False, False, False)
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Two direct columns plus Reference.
                Case clsTables.eTables.tblMonitoringTyp
                    ' ID_MonitoringTyp is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_MonitoringTyp", "ID_MonitoringTyp", GetType(Integer)) With {.AllowNull = False})
                    ' MonitoringTyp is a String.
                    _Fields.Add(New clsField(_Table.TableName, "MonitoringTyp", "MonitoringTyp", GetType(String)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblNachweistyp
                    ' Flag_Short defaults to "1", as in tblReproduktion.
                    AddField_GUID("GUID_Nachweistyp", False, False, False, False, "", "")
                    ' ID_Nachweistyp is not null, uniquely indexed and visible by default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Nachweistyp", "ID_Nachweistyp", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True, .DefaultVisible = True})
                    ' Nachweistyp is visible by default.
                    _Fields.Add(New clsField(_Table.TableName, "Nachweistyp", "Nachweistyp", GetType(String)) With {.DefaultVisible = True})
                    ' Kuerzel shows "Kürzel".
                    _Fields.Add(New clsField(_Table.TableName, "Kuerzel", "Kürzel", GetType(String)) With {.DefaultVisible = True})
                    ' Beschreibung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' RefID is hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.DefaultVisible = False, .ExcludeIndex = True})
                    ' Flag_Short shows "Kurzliste".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Short", "Kurzliste", GetType(Boolean)) With {.DefaultValue = "1"})
                    ' Kategorie comes first among the helpers.
                    AddFields_Kategorie(False, False, False)
                    ' Visible comes before Modul.
                    AddField_Visible(False, False, False)
                    ' AddFields_Modul passes three False values.
                    AddFields_Modul(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblNestVerweise
                    ' Ring references with Zentrale 5, Ringserie 5 and Ringnummer 15, the lengths
                    ' tblRingnummerAlias uses.
                    AddField_GUID("GUID_Verweis", False, False, False, False, "", "")
                    ' GUID_Nest passes four False values.
                    AddField_GUID("GUID_Nest", False, False, False, False, "", "")
                    ' GUID_Daten passes True, then three False values.
                    AddField_GUID("GUID_Daten", True, False, False, False, "", "")
                    ' ID_Verweistyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Verweistyp", "ID_Verweistyp", GetType(Integer)))
                    ' Zentrale is held to 5.
                    _Fields.Add(New clsField(_Table.TableName, "Zentrale", "Zentrale", GetType(String)) With {.FieldLength = 5})
                    ' Ringserie is held to 5.
                    _Fields.Add(New clsField(_Table.TableName, "Ringserie", "Ringserie", GetType(String)) With {.FieldLength = 5})
                    ' Ringnummer is held to 15.
                    _Fields.Add(New clsField(_Table.TableName, "Ringnummer", "Ringnummer", GetType(String)) With {.FieldLength = 15})
                    ' RingnummerText is held to 255.
                    _Fields.Add(New clsField(_Table.TableName, "RingnummerText", "RingnummerText", GetType(String)) With {.FieldLength = 255, .ExcludeIndexOnAccess = True})
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_Verweis is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Verweis", "ID_Verweis", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                Case clsTables.eTables.tblOrtssuche
                    ' Land and Bundesland show the captions ID_Land and ID_Bundesland.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Ortssuche", "ID_Ortssuche", GetType(Integer)) With {.AllowNull = False, .DefaultVisible = True})
                    ' Land shows "ID_Land".
                    _Fields.Add(New clsField(_Table.TableName, "Land", "ID_Land", GetType(Integer)))
                    ' Bundesland shows "ID_Bundesland".
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "ID_Bundesland", GetType(Integer)))
                    ' Name is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Name", "Name", GetType(String)))
                    ' Province is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Province", "Province", GetType(String)))
                    ' xWGS84 uses 18 and 14.
                    _Fields.Add(New clsField(_Table.TableName, "xWGS84", "xWGS84", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 14})
                    ' yWGS84 uses 18 and 14.
                    _Fields.Add(New clsField(_Table.TableName, "yWGS84", "yWGS84", GetType(Double)) With {.Decimal_Length = 18, .Decimal_Precision = 14})
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Two direct columns, then Visible and Reference.
                Case clsTables.eTables.tblOrtstyp
                    ' ID_Ortstyp is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Ortstyp", "ID_Ortstyp", GetType(Integer)) With {.AllowNull = False})
                    ' Ortstyp is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Ortstyp", "Ortstyp", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Three direct columns, with no helper.
                Case clsTables.eTables.tblParameter
                    ' ID_Parameter is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Parameter", "ID_Parameter", GetType(Integer)) With {.AllowNull = False})
                    ' Parameter is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Parameter", "Parameter", GetType(String)))
                    ' The only field in this file that sets Oracle_MemoAsCLOB, here to False, on a
                    ' text column with FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "Wert", "Wert", GetType(String)) With {.ExcludeIndex = True, .FieldLength = 0, .Oracle_MemoAsCLOB = False})

                ' Ten direct columns, with no helper.
                Case clsTables.eTables.tblProtokoll
                    ' ID_Protokoll is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Protokoll", "ID_Protokoll", GetType(Integer)) With {.AllowNull = False})
                    ' LoginTime is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "LoginTime", "LoginTime", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' Datum is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Datum", "Datum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' UserName is a String.
                    _Fields.Add(New clsField(_Table.TableName, "UserName", "UserName", GetType(String)) With {.ExcludeIndex = True})
                    ' LoginName is a String.
                    _Fields.Add(New clsField(_Table.TableName, "LoginName", "LoginName", GetType(String)) With {.ExcludeIndex = True})
                    ' ComputerName is a String.
                    _Fields.Add(New clsField(_Table.TableName, "ComputerName", "ComputerName", GetType(String)) With {.ExcludeIndex = True})
                    ' IPAdress is a String.
                    _Fields.Add(New clsField(_Table.TableName, "IPAdress", "IPAdress", GetType(String)) With {.ExcludeIndex = True})
                    ' Status is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Status", "Status", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Transaktion is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Transaktion", "Transaktion", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' StartTrans is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "StartTrans", "StartTrans", GetType(DateTime)) With {.ExcludeIndex = True})

                ' Three direct columns, then Visible and Reference.
                Case clsTables.eTables.tblQualitaet
                    ' ID_Qualitaet is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Qualitaet", "ID_Qualitaet", GetType(Integer)) With {.AllowNull = False})
                    ' Qualitaet is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Qualitaet", "Qualitaet", GetType(String)))
                    ' Beschreibung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Four direct columns, then Visible and Reference.
                Case clsTables.eTables.tblQuartiertyp
                    ' ID_Quartiertyp is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Quartiertyp", "ID_Quartiertyp", GetType(Integer)) With {.AllowNull = False})
                    ' Quartiertyp is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Quartiertyp", "Quartiertyp", GetType(String)))
                    ' Kuerzel shows "Kuerzel".
                    _Fields.Add(New clsField(_Table.TableName, "Kuerzel", "Kuerzel", GetType(String)))
                    ' Beschreibung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblRegionen
                    ' ID_Region follows GUID_Region without AllowNull = False or IsUniqueIndex,
                    ' unlike the integer IDs of the other GUID-keyed master tables here.
                    AddField_GUID("GUID_Region", False, False, False, False, "", "")
                    ' ID_Region is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Region", "ID_Region", GetType(Integer)))
                    ' GUID_Parent passes four False values.
                    AddField_GUID("GUID_Parent", False, False, False, False, "", "")
                    ' Region is the not-null column of this table and is Unicode.
                    _Fields.Add(New clsField(_Table.TableName, "Region", "Region", GetType(String)) With {.AllowNull = False, .IsUnicodeField = True})
                    ' Kuerzel is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Kuerzel", "Kuerzel", GetType(String)))
                    ' Flag_Valid is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Valid", "Flag_Valid", GetType(Boolean)))
                    ' ID_Regiontyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Regiontyp", "ID_Regiontyp", GetType(Integer)))
                    ' AddFields_Sprachen passes "Region" and 255.
                    AddFields_Sprachen("Region", False, False, False, 255)
                    ' GUID_Zentrale passes True, then three False values.
                    AddField_GUID("GUID_Zentrale", True, False, False, False, "", "")
                    ' AddField_Euring passes 5.
                    AddField_Euring(False, False, False, 5)
                    ' AddFields_Cloud receives IsCloudDB.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' Visible comes before GUID_User.
                    AddField_Visible(False, False, False)
                    ' GUID_User passes True as the third argument.
                    AddField_GUID("GUID_User", True, False, True, False, "", "")
                    ' Deleted comes before GUID_Replace.
                    AddField_Deleted(False, False, False)
                    ' GUID_Replace passes True as the third argument.
                    AddField_GUID("GUID_Replace", True, False, True, False, "", "")
                    ' Flag_BatBaseRegion and Flag_BirdBaseRegion both default to "0".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_BatBaseRegion", "Flag_BatBaseRegion", GetType(Boolean)) With {.DefaultValue = "0"})
                    ' Flag_BirdBaseRegion defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_BirdBaseRegion", "Flag_BirdBaseRegion", GetType(Boolean)) With {.DefaultValue = "0"})
                    ' Flag_Group shows "Gruppe".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Group", "Gruppe", GetType(Boolean)))
                    ' Datum_Start shows "Datum Start".
                    _Fields.Add(New clsField(_Table.TableName, "Datum_Start", "Datum Start", GetType(DateTime)))
                    ' ID_Owner comes before Flag_DownloadQuery.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Owner", "ID_Owner", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Flag_DownloadQuery is marked SQLField = False.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_DownloadQuery", "Flag_DownloadQuery", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .SQLField = False})

                Case clsTables.eTables.tblReplaceChar
                    ' Chr_Old is a not-null Integer and Chr_New a String.
                    _Fields.Add(New clsField(_Table.TableName, "Chr_Old", "Chr_Old", GetType(Integer)) With {.AllowNull = False})
                    ' Chr_New is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Chr_New", "Chr_New", GetType(String)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblReproduktion
                    ' GUID_Reproduktion passes four False values.
                    AddField_GUID("GUID_Reproduktion", False, False, False, False, "", "")
                    ' Lookup table with a GUID and a unique integer ID. Flag_Short defaults to
                    ' "1".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Reproduktion", "ID_Reproduktion", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' Reproduktion is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Reproduktion", "Reproduktion", GetType(String)))
                    ' Kuerzel shows "Kürzel".
                    _Fields.Add(New clsField(_Table.TableName, "Kuerzel", "Kürzel", GetType(String)))
                    ' Beschreibung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' RefID is hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.DefaultVisible = False, .ExcludeIndex = True})
                    ' ID_Wertigkeit is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Wertigkeit", "ID_Wertigkeit", GetType(Integer)))
                    ' Flag_Short shows "Kurzliste".
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Short", "Kurzliste", GetType(Boolean)) With {.DefaultValue = "1"})
                    ' Kategorie comes first among the helpers.
                    AddFields_Kategorie(False, False, False)
                    ' Visible comes before Modul.
                    AddField_Visible(False, False, False)
                    ' AddFields_Modul passes True as the second argument.
                    AddFields_Modul(False, True, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Two direct columns, then Visible and Reference.
                Case clsTables.eTables.tblRevierstatus
                    ' ID_Revierstatus is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Revierstatus", "ID_Revierstatus", GetType(Integer)) With {.AllowNull = False})
                    ' Revierstatus is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Revierstatus", "Revierstatus", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblRingausgabe
                    ' Ring issue rows keyed by GUID_Ausgabe. Serie holds at most 5 characters.
                    AddField_GUID("GUID_Ausgabe", False, False, False, False, "", "")
                    ' GUID_Beobachter passes True, then three False values.
                    AddField_GUID("GUID_Beobachter", True, False, False, False, "", "")
                    ' Ausgabedatum is a DateTime.
                    _Fields.Add(New clsField(_Table.TableName, "Ausgabedatum", "Ausgabedatum", GetType(DateTime)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Serie", "Serie", GetType(String)) With {.FieldLength = 5, .ExcludeIndex = True})
                    ' SerienNr is a String.
                    _Fields.Add(New clsField(_Table.TableName, "SerienNr", "SerienNr", GetType(String)) With {.ExcludeIndex = True})
                    ' ID_Farbe is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Farbe", "ID_Farbe", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Flag_Liste is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Liste", "Flag_Liste", GetType(Boolean)))
                    ' Menge is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Menge", "Menge", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' LetzteLieferung is a String.
                    _Fields.Add(New clsField(_Table.TableName, "LetzteLieferung", "LetzteLieferung", GetType(String)) With {.ExcludeIndex = True})
                    ' Verbleib is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Verbleib", "Verbleib", GetType(String)) With {.ExcludeIndex = True})
                    ' NochBeiBeringer is a String.
                    _Fields.Add(New clsField(_Table.TableName, "NochBeiBeringer", "NochBeiBeringer", GetType(String)) With {.ExcludeIndex = True})
                    ' FehlendeRinge is free text.
                    _Fields.Add(New clsField(_Table.TableName, "FehlendeRinge", "FehlendeRinge", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' SummeFehlendeRinge is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "SummeFehlendeRinge", "SummeFehlendeRinge", GetType(Integer)))
                    ' ID_Bundesland is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Bundesland", "ID_Bundesland", GetType(Integer)))
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_Ausgabe is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Ausgabe", "ID_Ausgabe", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                Case clsTables.eTables.tblRingnummerHistory
                    ' History rows of ring numbers per record. The integer ID is cloud-only.
                    AddField_GUID("GUID_RingHistory", False, False, False, False, "", "")
                    ' GUID_Daten passes four False values.
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    ' Ringnummer is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Ringnummer", "Ringnummer", GetType(String)))
                    ' Flag_Status is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Status", "Flag_Status", GetType(Boolean)))
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_RingHistory is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_RingHistory", "ID_RingHistory", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' Two GUIDs and 13 direct columns; the cloud layout adds two more.
                Case clsTables.eTables.tblRingnummerAlias
                    ' GUID_RingnummerAlias passes four False values.
                    AddField_GUID("GUID_RingnummerAlias", False, False, False, False, "", "")
                    ' GUID_Daten passes True, then three False values.
                    AddField_GUID("GUID_Daten", True, False, False, False, "", "")
                    ' Zentrale is held to 5.
                    _Fields.Add(New clsField(_Table.TableName, "Zentrale", "Zentrale", GetType(String)) With {.FieldLength = 5})
                    ' Ringserie is held to 5.
                    _Fields.Add(New clsField(_Table.TableName, "Ringserie", "Ringserie", GetType(String)) With {.FieldLength = 5})
                    ' Ringnummer is held to 15.
                    _Fields.Add(New clsField(_Table.TableName, "Ringnummer", "Ringnummer", GetType(String)) With {.FieldLength = 15})
                    ' Alias_Zentrale is held to 5.
                    _Fields.Add(New clsField(_Table.TableName, "Alias_Zentrale", "Alias_Zentrale", GetType(String)) With {.FieldLength = 5})
                    ' Alias_Ringserie is held to 5.
                    _Fields.Add(New clsField(_Table.TableName, "Alias_Ringserie", "Alias_Ringserie", GetType(String)) With {.FieldLength = 5})
                    ' Alias_Ringnummer is held to 15.
                    _Fields.Add(New clsField(_Table.TableName, "Alias_Ringnummer", "Alias_Ringnummer", GetType(String)) With {.FieldLength = 15})
                    ' ID_ArtSonderkennzeichen is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_ArtSonderkennzeichen", "ID_ArtSonderkennzeichen", GetType(Integer)))
                    ' ID_InhaltSonderkennzeichen is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_InhaltSonderkennzeichen", "ID_InhaltSonderkennzeichen", GetType(Integer)))
                    ' Sonderkennzeichen is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Sonderkennzeichen", "Sonderkennzeichen", GetType(String)))
                    ' ID_AliasTyp is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_AliasTyp", "ID_AliasTyp", GetType(Integer)))
                    ' ID_VerifikationRing defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_VerifikationRing", "ID_VerifikationRing", GetType(Integer)) With {.DefaultValue = "0", .ExcludeIndexOnAccess = True})
                    ' RNText and ARNText hold 25 characters, while Ringnummer and Alias_Ringnummer
                    ' hold 15.
                    _Fields.Add(New clsField(_Table.TableName, "RNText", "RingnummerText", GetType(String)) With {.FieldLength = 25})
                    ' ARNText shows "Alias_RingnummerText".
                    _Fields.Add(New clsField(_Table.TableName, "ARNText", "Alias_RingnummerText", GetType(String)) With {.FieldLength = 25})
                    ' The cloud block adds two columns.
                    If IsCloudDB Then
                        ' ID_RingnummerAlias is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_RingnummerAlias", "ID_RingnummerAlias", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                        ' ID_Cloud defaults to "0".
                        _Fields.Add(New clsField(_Table.TableName, "ID_Cloud", "ID_Cloud", GetType(Integer)) With {.DefaultValue = "0"})
                    End If

                ' Four GUIDs, seven direct columns and AddFields_Cloud; the cloud layout adds
                ' ID_Ring.
                Case clsTables.eTables.tblRinge
                    ' GUID_Ring passes four False values.
                    AddField_GUID("GUID_Ring", False, False, False, False, "", "")
                    ' GUID_Ringserie passes True, then three False values.
                    AddField_GUID("GUID_Ringserie", True, False, False, False, "", "")
                    ' GUID_Beobachter passes True, then three False values.
                    AddField_GUID("GUID_Beobachter", True, False, False, False, "", "")
                    ' Ringnummer is limited to 10 characters here, RingnummerZahl holds it as an
                    ' Integer, and Ringpraegung holds 15.
                    _Fields.Add(New clsField(_Table.TableName, "Ringnummer", "Ringnummer", GetType(String)) With {.FieldLength = 10})
                    ' RingnummerZahl is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "RingnummerZahl", "RingnummerZahl", GetType(Integer)))
                    ' ID_Ringmaterial is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Ringmaterial", "ID_Ringmaterial", GetType(Integer)))
                    ' GUID_Beobachter_Alt passes True, then three False values.
                    AddField_GUID("GUID_Beobachter_Alt", True, False, False, False, "", "")
                    ' Date_Ausgabe shows "Ausgabedatum".
                    _Fields.Add(New clsField(_Table.TableName, "Date_Ausgabe", "Ausgabedatum", GetType(DateTime)) With {.ExcludeIndex = True})
                    ' Ringpraegung shows "Ringprägung".
                    _Fields.Add(New clsField(_Table.TableName, "Ringpraegung", "Ringprägung", GetType(String)) With {.FieldLength = 15})
                    ' ID_Ringverwendung is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Ringverwendung", "ID_Ringverwendung", GetType(Integer)))
                    ' Bemerkung is a String without length.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)))
                    ' AddFields_Cloud receives IsCloudDB.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' The cloud layout adds ID_Ring after the AddFields_Cloud columns. tblRinge
                    ' has no ID_Cloud of its own in this block.
                    If IsCloudDB Then
                        ' ID_Ring is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Ring", "ID_Ring", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    End If

                Case clsTables.eTables.tblRingserien
                    ' GUID_Ringserie passes four False values.
                    AddField_GUID("GUID_Ringserie", False, False, False, False, "", "")
                    ' Ringserie is 10 characters here, against 5 in the tables that refer to a
                    ' ring series.
                    _Fields.Add(New clsField(_Table.TableName, "Ringserie", "Ringserie", GetType(String)) With {.FieldLength = 10})
                    ' MinDigits is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "MinDigits", "MinDigits", GetType(Integer)))
                    ' MaxDigits is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "MaxDigits", "MaxDigits", GetType(Integer)))
                    ' Durchmesser is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Durchmesser", "Durchmesser", GetType(Integer)))
                    ' Hoehe is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "Hoehe", "Hoehe", GetType(Integer)))
                    ' Bemerkung is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)))
                    ' Zentrale is held to 5.
                    _Fields.Add(New clsField(_Table.TableName, "Zentrale", "Zentrale", GetType(String)) With {.FieldLength = 5})
                    ' ID_AddIn defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_AddIn", "ID_AddIn", GetType(Integer)) With {.DefaultValue = "0"})
                    ' AddFields_Cloud receives IsCloudDB.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' Same shape as tblRinge: the integer ID_Ringserie is cloud-only, with no
                    ' separate ID_Cloud.
                    If IsCloudDB Then
                        ' ID_Ringserie is not null and uniquely indexed.
                        _Fields.Add(New clsField(_Table.TableName, "ID_Ringserie", "ID_Ringserie", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    End If

                Case clsTables.eTables.tblSammlung
                    ' ID_Sammlung is not null but, unlike most GUID-keyed master tables here, not
                    ' marked as a unique index.
                    AddField_GUID("GUID_Sammlung", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_Sammlung", "ID_Sammlung", GetType(Integer)) With {.AllowNull = False})
                    ' Sammlung is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Sammlung", "Sammlung", GetType(String)))
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' RefID is hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.DefaultVisible = False, .ExcludeIndex = True})
                    ' Deleted comes before Visible.
                    AddField_Deleted(False, False, False)
                    ' Visible follows Deleted.
                    AddField_Visible(False, False, False)
                    ' NewID is an Integer marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "NewID", "NewID", GetType(Integer)) With {.ExcludeIndex = True})
                    ' Flag is a Boolean marked ExcludeIndex.
                    _Fields.Add(New clsField(_Table.TableName, "Flag", "Flag", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' GUID_Replace passes True, then three False values.
                    AddField_GUID("GUID_Replace", True, False, False, False, "", "")
                    ' AddFields_Cloud receives IsCloudDB.
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    ' ID_Owner comes before Flag_DownloadQuery.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Owner", "ID_Owner", GetType(Integer)) With {.ExcludeIndexOnAccess = True})
                    ' Flag_DownloadQuery is marked SQLField = False.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_DownloadQuery", "Flag_DownloadQuery", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .SQLField = False})
                    ' GUID_Import passes True as the third argument.
                    AddField_GUID("GUID_Import", True, False, True, False, "", "")
                    ' ExternalKey ends the list.
                    _Fields.Add(New clsField(_Table.TableName, "ExternalKey", "ExternalKey", GetType(String)) With {.ExcludeIndexOnAccess = True})

                ' Two direct columns, then Visible and Reference.
                Case clsTables.eTables.tblSchichten
                    ' ID_Schicht is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Schicht", "ID_Schicht", GetType(Integer)) With {.AllowNull = False})
                    ' Schicht is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Schicht", "Schicht", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblSpezielleArtengruppen
                    ' Special species groups with a category; Version is a text column.
                    _Fields.Add(New clsField(_Table.TableName, "ID_SpezielleGruppe", "ID_SpezielleGruppe", GetType(Integer)) With {.AllowNull = False})
                    ' ID_Kategorie is a plain Integer.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Kategorie", "ID_Kategorie", GetType(Integer)))
                    ' Artengruppe is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Artengruppe", "Artengruppe", GetType(String)) With {.ExcludeIndex = True})
                    ' Version is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Version", "Version", GetType(String)) With {.ExcludeIndex = True})
                    ' Bemerkung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Visible ends the list.
                    AddField_Visible(False, False, False)

                Case clsTables.eTables.tblSprache
                    ' FieldSuffix is kept per language next to the language name.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Sprache", "ID_Sprache", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    ' Sprache is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Sprache", "Sprache", GetType(String)))
                    ' FieldSuffix is a String.
                    _Fields.Add(New clsField(_Table.TableName, "FieldSuffix", "FieldSuffix", GetType(String)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblSQL
                    ' One SQL text per database system, each with FieldLength = 0, valid between
                    ' RefVersion_Min and RefVersion_Max.
                    _Fields.Add(New clsField(_Table.TableName, "ID_SQL", "ID_SQL", GetType(Integer)) With {.AllowNull = False})
                    ' sSQLAccess sets FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "sSQLAccess", "sSQLAccess", GetType(String)) With {.FieldLength = 0})
                    ' sSQLServer sets FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "sSQLServer", "sSQLServer", GetType(String)) With {.FieldLength = 0})
                    ' sSQLOracle sets FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "sSQLOracle", "sSQLOracle", GetType(String)) With {.FieldLength = 0})
                    ' sSQLPostgreSQL sets FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "sSQLPostgreSQL", "sSQLPostgreSQL", GetType(String)) With {.FieldLength = 0})
                    ' sSQLMySQL sets FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "sSQLMySQL", "sSQLMySQL", GetType(String)) With {.FieldLength = 0})
                    ' Description sets FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "Description", "Description", GetType(String)) With {.FieldLength = 0})
                    ' RefVersion_Min is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "RefVersion_Min", "RefVersion_Min", GetType(Integer)))
                    ' RefVersion_Max is an Integer.
                    _Fields.Add(New clsField(_Table.TableName, "RefVersion_Max", "RefVersion_Max", GetType(Integer)))
                    ' The Reference helper ends the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Three direct columns, then Visible and Reference.
                Case clsTables.eTables.tblStadium
                    ' ID_Stadium is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Stadium", "ID_Stadium", GetType(Integer)) With {.AllowNull = False})
                    ' Stadium is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Stadium", "Stadium", GetType(String)))
                    ' Stadium_Kurz is held to 100.
                    _Fields.Add(New clsField(_Table.TableName, "Stadium_Kurz", "Stadium_Kurz", GetType(String)) With {.FieldLength = 100})
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Two direct columns, then Visible and Reference.
                Case clsTables.eTables.tblSubstrat
                    ' ID_Substrat is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Substrat", "ID_Substrat", GetType(Integer)) With {.AllowNull = False})
                    ' Substrat is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Substrat", "Substrat", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' Two direct columns, then Visible and Reference.
                Case clsTables.eTables.tblSubstratzustand
                    ' ID_Substratzustand is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Substratzustand", "ID_Substratzustand", GetType(Integer)) With {.AllowNull = False})
                    ' Substratzustand is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Substratzustand", "Substratzustand", GetType(String)))
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' The Reference helper closes the list.
                    AddField_Reference(False, False, False, "", "", "", "")

                ' GUID_Textbaustein, two direct columns, Sort, Sprachen, Visible and three format
                ' flags.
                Case clsTables.eTables.tblTextbausteine
                    ' GUID_Textbaustein passes four False values.
                    AddField_GUID("GUID_Textbaustein", False, False, False, False, "", "")
                    ' Bezeichnung is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Bezeichnung", "Bezeichnung", GetType(String)) With {.ExcludeIndex = True})
                    ' ID_Brieftyp defaults to "0".
                    _Fields.Add(New clsField(_Table.TableName, "ID_Brieftyp", "ID_Brieftyp", GetType(Integer)) With {.DefaultValue = "0"})
                    ' Sort comes before Sprachen.
                    AddField_Sort(False, False, False)
                    ' The only AddFields_Sprachen call with all three flags True. Its length of 0
                    ' is the one free-text columns use.
                    AddFields_Sprachen("Content", True, True, True, 0)
                    ' Visible comes before the format flags.
                    AddField_Visible(False, False, False)
                    ' Flag_Bold is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Bold", "Flag_Bold", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' Flag_Italic is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Italic", "Flag_Italic", GetType(Boolean)) With {.ExcludeIndex = True})
                    ' Flag_Underline is a Boolean.
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Underline", "Flag_Underline", GetType(Boolean)) With {.ExcludeIndex = True})

                ' Three direct columns, then Sort, Visible, Reference and BirdBase.
                Case clsTables.eTables.tblToleranz
                    ' ID_Toleranz is the key.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Toleranz", "ID_Toleranz", GetType(Integer)) With {.AllowNull = False})
                    ' Toleranz is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Toleranz", "Toleranz", GetType(String)))
                    ' Beschreibung is free text.
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    ' Sort comes first among the helpers.
                    AddField_Sort(False, False, False)
                    ' Visible comes before Reference.
                    AddField_Visible(False, False, False)
                    ' Reference comes before BirdBase.
                    AddField_Reference(False, False, False, "", "", "", "")
                    ' AddField_BirdBase gets 255 here and 10 in tblUserRefList.
                    AddField_BirdBase(False, False, False, 255)

                Case clsTables.eTables.tblUser
                    ' GUID_User passes four False values. 32 direct columns follow, then the Cloud
                    ' and Deleted helpers.
                    AddField_GUID("GUID_User", False, False, False, False, "", "")
                    ' ID_User is not null but not marked as a unique index.
                    _Fields.Add(New clsField(_Table.TableName, "ID_User", "ID_User", GetType(Integer)) With {.AllowNull = False})
                    ' UserName is a String.
                    _Fields.Add(New clsField(_Table.TableName, "UserName", "UserName", GetType(String)))
                    ' Login is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Login", "Login", GetType(String)))
                    ' Abteilung is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Abteilung", "Abteilung", GetType(String)) With {.ExcludeIndex = True})
                    ' eMail shows "eMail".
                    _Fields.Add(New clsField(_Table.TableName, "eMail", "eMail", GetType(String)) With {.ExcludeIndex = True})
                    ' Telefon is a String.
                    _Fields.Add(New clsField(_Table.TableName, "Telefon", "Telefon", GetType(String)) With {.ExcludeIndex = True})
                    ' From here on most tblUser fields use the Object, SQLField = False and
                    ' LONGBINARY trio. UserPasswordHash, DomainUserHash and UserSQL are the
                    ' exceptions and are plain Strings.
                    _Fields.Add(New clsField(_Table.TableName, "UserGroup", "UserGroup", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' UserPassword uses the Object, SQLField and LONGBINARY settings.
                    _Fields.Add(New clsField(_Table.TableName, "UserPassword", "UserPassword", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' UserPasswordHash is a String.
                    _Fields.Add(New clsField(_Table.TableName, "UserPasswordHash", "UserPasswordHash", GetType(String)) With {.ExcludeIndex = True})
                    ' UseLogin uses the same three settings.
                    _Fields.Add(New clsField(_Table.TableName, "UseLogin", "UseLogin", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' Import uses the same three settings.
                    _Fields.Add(New clsField(_Table.TableName, "Import", "Import", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' Export uses the same three settings.
                    _Fields.Add(New clsField(_Table.TableName, "Export", "Export", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' EditKorrekturItems uses the same three settings.
                    _Fields.Add(New clsField(_Table.TableName, "EditKorrekturItems", "EditKorrekturItems", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' FFHMonitoring uses the same three settings.
                    _Fields.Add(New clsField(_Table.TableName, "FFHMonitoring", "FFHMonitoring", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' MaxListe uses the same three settings.
                    _Fields.Add(New clsField(_Table.TableName, "MaxListe", "MaxListe", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' NoIntern uses the same three settings.
                    _Fields.Add(New clsField(_Table.TableName, "NoIntern", "NoIntern", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' OnlyProtect uses the same three settings.
                    _Fields.Add(New clsField(_Table.TableName, "OnlyProtect", "OnlyProtect", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' SQLSelect uses the same three settings.
                    _Fields.Add(New clsField(_Table.TableName, "SQLSelect", "SQLSelect", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' SQLUpdate uses the same three settings.
                    _Fields.Add(New clsField(_Table.TableName, "SQLUpdate", "SQLUpdate", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "ChangePassword", "ChangePassword", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "CloudUser", "CloudUser", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "DomainUser", "DomainUser", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "DomainUserHash", "DomainUserHash", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "NoFalse", "NoFalse", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    ' UserSQL is limited to 4000 characters.
                    _Fields.Add(New clsField(_Table.TableName, "UserSQL", "UserSQL", GetType(String)) With {.ExcludeIndex = True, .FieldLength = 4000})
                    _Fields.Add(New clsField(_Table.TableName, "DisableUserSQL", "DisableUserSQL", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Herkuenfte", "Herkuenfte", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "UseHerkuenfte", "UseHerkuenfte", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "DisableHerausgabe", "DisableHerausgabe", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "ExportMBCS", "ExportMBCS", GetType(Object)) With {.SQLField = False, .FieldSQLType = "LONGBINARY", .ExcludeIndex = True})
                    AddFields_Cloud(IsCloudDB, False, False, False)
                    AddField_Deleted(False, False, False)
                    _Fields.Add(New clsField(_Table.TableName, "Flag_DownloadQuery", "Flag_DownloadQuery", GetType(Boolean)) With {.ExcludeIndexOnAccess = True, .SQLField = False})
                    _Fields.Add(New clsField(_Table.TableName, "ID_Owner", "ID_Owner", GetType(Integer)) With {.ExcludeIndexOnAccess = True})

                    ' Userfields
                Case clsTables.eTables.tblUserFields
                    ' UserField names hold at most 100 characters.
                    _Fields.Add(New clsField(_Table.TableName, "ID_UF", "ID_UF", GetType(Integer)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "UserField", "UserField", GetType(String)) With {.FieldLength = 100})
                    _Fields.Add(New clsField(_Table.TableName, "Description", "Description", GetType(String)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "ID_DT", "ID_DT", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "CountDecimal", "CountDecimal", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Kategorie", "Kategorie", GetType(String)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "ID_Datentyp", "ID_Datentyp", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "Flag_FilterField", "Flag_FilterField", GetType(Boolean)))
                    _Fields.Add(New clsField(_Table.TableName, "Flag_AufnahmeDetails", "Flag_AufnahmeDetails", GetType(Boolean)))
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Details", "Flag_Details", GetType(Boolean)))
                    ' 100 matches the FieldLength of the UserField column above.
                    AddFields_Sprachen("UserField", False, False, False, 100)
                    AddFields_Kategorie(False, False, False)
                    AddFields_Modul(False, True, False)
                    AddField_Reference(False, False, False, "", "", "", "")
                    AddField_Visible(False, False, False)
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Hidden", "Ausgeblendet", GetType(Boolean)) With {.DefaultValue = "0"})

                Case clsTables.eTables.tblUserLog
                    AddField_GUID("GUID_UserLog", False, False, False, False, "", "")
                    AddField_GUID("GUID_User", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Tablename", "Tablename", GetType(String)) With {.FieldLength = 50, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Fieldname", "Fieldname", GetType(String)) With {.FieldLength = 50, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "ValueOld", "Alter Wert", GetType(String)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "ValueNew", "Neuer Wert", GetType(String)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Description", "Beschreibung", GetType(String)) With {.ExcludeIndex = True})
                    AddField_GUID("GUID_UserEdit", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "DomainUser", "DomainUser", GetType(String)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "ChangeDate", "Änderungsdatum", GetType(DateTime)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "LogText", "LogText", GetType(String)) With {.ExcludeIndex = True, .FieldLength = 0})

                Case clsTables.eTables.tblUserLogin
                    AddField_GUID("GUID_UserLogin", False, False, False, False, "", "")
                    AddField_GUID("GUID_User", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_Action", "ID_Action", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "Date_Action", "Datum", GetType(DateTime)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "DomainUser", "DomainUser", GetType(String)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "MaschineName", "MaschineName", GetType(String)) With {.ExcludeIndex = True})

                    ' Userkarten
                Case clsTables.eTables.tblUserMaps
                    ' Raster map settings per user. The coordinate pairs use 18 and 8.
                    _Fields.Add(New clsField(_Table.TableName, "ID", "ID", GetType(Integer)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "Pfad", "Pfad", GetType(String)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "X", "X", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 18, .Decimal_Precision = 8})
                    _Fields.Add(New clsField(_Table.TableName, "Y", "Y", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 18, .Decimal_Precision = 8})
                    _Fields.Add(New clsField(_Table.TableName, "PicWidth", "PicWidth", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "PicHeight", "PicHeight", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "BAx", "BAx", GetType(Double)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "BAy", "BAy", GetType(Double)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Streifen", "Streifen", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "EPSG", "EPSG", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "nX1", "nX1", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 18, .Decimal_Precision = 8})
                    _Fields.Add(New clsField(_Table.TableName, "nY1", "nY1", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 18, .Decimal_Precision = 8})
                    _Fields.Add(New clsField(_Table.TableName, "nX2", "nX2", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 18, .Decimal_Precision = 8})
                    _Fields.Add(New clsField(_Table.TableName, "nY2", "nY2", GetType(Double)) With {.ExcludeIndex = True, .Decimal_Length = 18, .Decimal_Precision = 8})
                    _Fields.Add(New clsField(_Table.TableName, "UserName", "UserName", GetType(String)))

                Case clsTables.eTables.tblUserRefList
                    ' ID_UF links each list item to a user field and is hidden by default.
                    _Fields.Add(New clsField(_Table.TableName, "ID_URef", "ID_URef", GetType(Integer)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "ID_UF", "ID_UF", GetType(Integer)) With {.DefaultVisible = False})
                    _Fields.Add(New clsField(_Table.TableName, "ItemValue", "ItemValue", GetType(String)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Description", "Description", GetType(String)) With {.ExcludeIndex = True})
                    AddFields_Sprachen("ItemValue", False, False, False, 255)
                    AddField_Reference(False, False, False, "", "", "", "")
                    AddField_Euring(False, False, False, 5)
                    AddField_BirdBase(False, False, False, 10)
                    _Fields.Add(New clsField(_Table.TableName, "Kuerzel", "Kuerzel", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "KeyValue", "KeyValue", GetType(String)))
                    AddField_Visible(False, False, False)

                Case clsTables.eTables.tblUserSettings
                    ' Per-user settings. The bookmark and SQL texts use FieldLength = 0.
                    _Fields.Add(New clsField(_Table.TableName, "ID", "ID", GetType(Integer)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "Bookmarks", "Bookmarks", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "SQLDetails", "SQLDetails", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Bundesland", "Bundesland", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "UserName", "UserName", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Bookmarks_AddIns", "Bookmarks_AddIns", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Bookmarks_Geometrie", "Bookmarks_Geometrie", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})

                Case clsTables.eTables.tblUserSQL
                    ' Stored queries with the statement in a FieldLength = 0 column.
                    _Fields.Add(New clsField(_Table.TableName, "ID_SQL", "ID_SQL", GetType(Integer)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "SQLName", "SQLName", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Description", "Description", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "SQLStatement", "SQLStatement", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "ID_User", "ID_User", GetType(Integer)) With {.DefaultVisible = False})
                    _Fields.Add(New clsField(_Table.TableName, "ID_TableType", "ID_TableType", GetType(Integer)) With {.DefaultVisible = False})

                Case clsTables.eTables.tblVerhalten
                    AddField_GUID("GUID_Verhalten", False, False, False, False, "", "")
                    ' Lookup table with a GUID and a unique integer ID, plus the category,
                    ' visibility, module and reference helpers.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Verhalten", "ID_Verhalten", GetType(Integer)) With {.AllowNull = False, .IsUniqueIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "Verhalten", "Verhalten", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Kuerzel", "Kürzel", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "RefID", "RefID", GetType(Integer)) With {.DefaultVisible = False, .ExcludeIndex = True})
                    AddFields_Kategorie(False, False, False)
                    AddField_Visible(False, False, False)
                    AddFields_Modul(False, True, False)
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblVersion
                    ' Version and RefVersion are Integers; StdEPSG is a String.
                    _Fields.Add(New clsField(_Table.TableName, "ID", "ID", GetType(Integer)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "Version", "Version", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "RefVersion", "RefVersion", GetType(Integer)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "StdEPSG", "StdEPSG", GetType(String)) With {.ExcludeIndex = True})
                    ' RefVersionCheck exists only in the cloud layout, so a non-cloud tblVersion
                    ' has three columns after ID.
                    If IsCloudDB Then
                        _Fields.Add(New clsField(_Table.TableName, "RefVersionCheck", "RefVersionCheck", GetType(String)) With {.ExcludeIndex = True})
                    End If

                Case clsTables.eTables.tblVerwendung
                    _Fields.Add(New clsField(_Table.TableName, "ID_Verwendung", "ID_Verwendung", GetType(Integer)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "Verwendung", "Verwendung", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Bemerkung", "Bemerkung", GetType(String)) With {.FieldLength = 0, .ExcludeIndex = True})
                    AddField_Visible(False, False, False)
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblWorkerItems
                    ' ID_WorkerTyp and ID_Status default to "0". ID_Storage holds at most 10
                    ' characters.
                    AddField_GUID("GUID_WorkerItem", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_WorkerTyp", "ID_WorkerTyp", GetType(Integer)) With {.DefaultValue = "0"})
                    _Fields.Add(New clsField(_Table.TableName, "ID_Status", "ID_Status", GetType(Integer)) With {.DefaultValue = "0"})
                    _Fields.Add(New clsField(_Table.TableName, "FileName", "Dateiname", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Storage", "ID_Storage", GetType(String)) With {.FieldLength = 10})
                    _Fields.Add(New clsField(_Table.TableName, "StoragePassword", "StoragePassword", GetType(String)) With {.FieldLength = 0, .ExcludeIndexOnAccess = True})
                    AddField_GUID("GUID_User", True, False, False, False, "", "")
                    ' GUID_Import passes False as the third argument here, as in tblBriefe;
                    ' elsewhere it passes True.
                    AddField_GUID("GUID_Import", True, False, False, False, "", "")
                    AddField_GUID("GUID_Export", True, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Properties", "Properties", GetType(String)) With {.FieldLength = 0, .ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "Logs", "Logs", GetType(String)) With {.FieldLength = 0, .ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "LogsErrors", "LogsErrors", GetType(String)) With {.FieldLength = 0, .ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "LogsUpdates", "LogsUpdates", GetType(String)) With {.FieldLength = 0, .ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "LogsInserts", "LogsInserts", GetType(String)) With {.FieldLength = 0, .ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "GUIDs", "GUIDs", GetType(String)) With {.FieldLength = 0, .ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "IDs", "IDs", GetType(String)) With {.FieldLength = 0, .ExcludeIndexOnAccess = True})
                    _Fields.Add(New clsField(_Table.TableName, "DateInsert", "Erstelldatum", GetType(DateTime)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "DateStarted", "Startdatum", GetType(DateTime)) With {.ExcludeIndex = True})
                    _Fields.Add(New clsField(_Table.TableName, "DateFinished", "Enddatum", GetType(DateTime)) With {.ExcludeIndex = True})

                Case clsTables.eTables.tblWuchsstelle
                    ' Same lookup shape as tblSchichten and tblSubstrat.
                    _Fields.Add(New clsField(_Table.TableName, "ID_Wuchsstelle", "ID_Wuchsstelle", GetType(Integer)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "Wuchsstelle", "Wuchsstelle", GetType(String)))
                    AddField_Visible(False, False, False)
                    AddField_Reference(False, False, False, "", "", "", "")

                Case clsTables.eTables.tblFilterDaten
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Filter", "Flag_Filter", GetType(Boolean)) With {.DefaultValue = "0"})

                Case clsTables.eTables.tblFilterOrte
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Filter", "Flag_Filter", GetType(Boolean)) With {.DefaultValue = "0"})

                Case clsTables.eTables.tblGruppen
                    AddField_GUID("GUID_Gruppe", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Bezeichnung", "Bezeichnung", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Beschreibung", "Beschreibung", GetType(String)) With {.FieldLength = 0, .AllowNull = True, .ExcludeIndex = True})

                Case clsTables.eTables.tblGruppenDaten
                    AddField_GUID("GUID_Gruppe", False, False, False, False, "I_GruppenDaten_GUID_Gruppe", "")
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")

                Case clsTables.eTables.tblGruppenDokumenteDaten
                    AddField_GUID("GUID_Gruppe", False, False, False, False, "I_GrpDokDaten_GUID_Gruppe", "")
                    AddField_GUID("GUID_Daten", False, False, False, False, "I_GrpDokDaten_GUID_Daten", "")
                    AddField_GUID("GUID_File", False, False, False, False, "I_GrpDokDaten_GUID_File", "")

                Case clsTables.eTables.tblGruppenDokumenteFormulareDaten
                    AddField_GUID("GUID_Gruppe", False, False, False, False, "I_GrpDokForm_GUID_Gruppe", "")
                    AddField_GUID("GUID_Daten", False, False, False, False, "I_GrpDokForm_GUID_Daten", "")
                    AddField_GUID("GUID_File", False, False, False, False, "I_GrpDokForm_GUID_File", "")

                Case clsTables.eTables.tblGruppenDokumenteTextbausteineDaten
                    AddField_GUID("GUID_Gruppe", False, False, False, False, "I_GrpDokText_GUID_Gruppe", "")
                    AddField_GUID("GUID_Daten", False, False, False, False, "I_GrpDokText_GUID_Daten", "")
                    AddField_GUID("GUID_Textbaustein", False, False, False, False, "I_GrpDokText_GUID_Textbaust", "")

                Case clsTables.eTables.tblGruppenOrte
                    AddField_GUID("GUID_Gruppe", False, False, False, False, "", "")
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")

                Case clsTables.eTables.tblGruppenProjekte
                    AddField_GUID("GUID_Gruppe", False, False, False, False, "I_GruppenProj_GUID_Gruppe", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_Projekt", "ID_Projekt", GetType(Integer)) With {.AllowNull = False, .IndexName = "I_GruppenProj_ID_Projekt"})

                Case clsTables.eTables.tblLayerDaten
                    AddField_GUID("GUID_Layer", False, False, False, False, "", "")
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")

                Case clsTables.eTables.tblLayerKategorien
                    AddField_GUID("GUID_Layer", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Bezeichnung", "Bezeichnung", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Sort", "ID_Sort", GetType(Integer)))

                Case clsTables.eTables.tblLayerOrte
                    AddField_GUID("GUID_Layer", False, False, False, False, "", "")
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")

                Case clsTables.eTables.tblLayerProjekte
                    AddField_GUID("GUID_Layer", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_Projekt", "ID_Projekt", GetType(Integer)) With {.AllowNull = False})

                Case clsTables.eTables.tblOptionen
                    AddField_GUID("GUID_Option", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_User", "ID_User", GetType(Integer)))
                    _Fields.Add(New clsField(_Table.TableName, "Bezeichnung", "Bezeichnung", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Wert", "Wert", GetType(String)) With {.FieldLength = 0, .AllowNull = True, .ExcludeIndex = True})

                Case clsTables.eTables.tblRegister
                    AddField_GUID("GUID_Register", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Bezeichnung", "Bezeichnung", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "ID_Sort", "ID_Sort", GetType(Integer)))

                Case clsTables.eTables.tblStichwoerter
                    AddField_GUID("GUID_Stichwort", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Stichwort", "Stichwort", GetType(String)))

                Case clsTables.eTables.tblStichwoerterDaten
                    AddField_GUID("GUID_Stichwort", False, False, False, False, "I_StichwDaten_GUID_Stichwort", "")
                    AddField_GUID("GUID_Daten", False, False, False, False, "I_StichwDaten_GUID_Daten", "")

                Case clsTables.eTables.tblStichwoerterOrte
                    AddField_GUID("GUID_Stichwort", False, False, False, False, "I_StichwOrte_GUID_Stichwort", "")
                    AddField_GUID("GUID_Ort", False, False, False, False, "I_StichwOrte_GUID_Ort", "")

                Case clsTables.eTables.tblStichwoerterProjekte
                    AddField_GUID("GUID_Stichwort", False, False, False, False, "I_StichwProj_GUID_Stichwort", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_Projekt", "ID_Projekt", GetType(Integer)) With {.AllowNull = False, .IndexName = "I_StichwProj_ID_Projekt"})

                Case clsTables.eTables.tblTablesVisibility
                    _Fields.Add(New clsField(_Table.TableName, "ID_User", "ID_User", GetType(Integer)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "TableName", "TableName", GetType(String)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "Flag_Visible", "Flag_Visible", GetType(Boolean)) With {.DefaultValue = "0"})

                Case clsTables.eTables.tblTags
                    AddField_GUID("GUID_Tag", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Tag", "Tag", GetType(String)))

                Case clsTables.eTables.tblTempDaten
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")

                Case clsTables.eTables.tblTempOrte
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")

                Case clsTables.eTables.tblTempProjekte
                    _Fields.Add(New clsField(_Table.TableName, "ID_Projekt", "ID_Projekt", GetType(Integer)) With {.AllowNull = False})

                Case clsTables.eTables.tblUserClientDruckerConfig
                    _Fields.Add(New clsField(_Table.TableName, "ID_User", "ID_User", GetType(Integer)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "ClientName", "ClientName", GetType(String)) With {.AllowNull = False})
                    _Fields.Add(New clsField(_Table.TableName, "DruckerConfig", "DruckerConfig", GetType(String)) With {.FieldLength = 0, .AllowNull = True, .ExcludeIndex = True})

                Case clsTables.eTables.tblWeb
                    AddField_GUID("GUID_Web", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Bezeichnung", "Bezeichnung", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "URL", "URL", GetType(String)))

                Case clsTables.eTables.tblWebDateien
                    AddField_GUID("GUID_Web", False, False, False, False, "", "")
                    AddField_GUID("GUID_File", False, False, False, False, "", "")

                Case clsTables.eTables.tblWebFilter
                    AddField_GUID("GUID_Web", False, False, False, False, "", "")
                    AddField_GUID("GUID_Filter", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "FilterSQL", "FilterSQL", GetType(String)) With {.FieldLength = 0, .AllowNull = True, .ExcludeIndex = True})

                Case clsTables.eTables.tblWebSpeicher
                    AddField_GUID("GUID_Web", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_Storage", "ID_Storage", GetType(String)) With {.AllowNull = False, .FieldLength = 50})

                Case clsTables.eTables.tblZuordnungen
                    AddField_GUID("GUID_Zuordnung", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "Bezeichnung", "Bezeichnung", GetType(String)))

                Case clsTables.eTables.tblZuordnungenDaten
                    AddField_GUID("GUID_Zuordnung", False, False, False, False, "", "")
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")

                Case clsTables.eTables.tblZuordnungenOrte
                    AddField_GUID("GUID_Zuordnung", False, False, False, False, "", "")
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")

                Case clsTables.eTables.tblZuordnungenProjekte
                    AddField_GUID("GUID_Zuordnung", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_Projekt", "ID_Projekt", GetType(Integer)) With {.AllowNull = False})

                Case clsTables.eTables.tblGeometrieExport
                    AddField_GUID("GUID_Export", False, False, False, False, "", "")
                    AddField_GUID("GUID_Ort", False, False, False, False, "", "")

                Case clsTables.eTables.tblGeometrieImport
                    AddField_GUID("GUID_GeometrieImport", False, False, False, False, "", "")
                    AddField_GUID("GUID_Import", True, False, False, False, "I_GeometrieImp_GUID_Import", "")
                    _Fields.Add(New clsField(_Table.TableName, "Dateiname", "Dateiname", GetType(String)))
                    _Fields.Add(New clsField(_Table.TableName, "Datum", "Datum", GetType(DateTime)))

                Case clsTables.eTables.tblGeometrieImportDateien
                    AddField_GUID("GUID_GeometrieImport", False, False, False, False, "I_GeoImpDateien_GUID_GeoImp", "")
                    _Fields.Add(New clsField(_Table.TableName, "Dateiname", "Dateiname", GetType(String)) With {.AllowNull = False, .IndexName = "I_GeoImpDateien_Dateiname"})

                Case clsTables.eTables.tblGeometrieImportOrte
                    AddField_GUID("GUID_GeometrieImport", False, False, False, False, "I_GeoImpOrte_GUID_GeoImp", "")
                    AddField_GUID("GUID_Ort", False, False, False, False, "I_GeoImpOrte_GUID_Ort", "")

                Case clsTables.eTables.tblLayerAddOnDaten
                    AddField_GUID("GUID_Layer", False, False, False, False, "", "")
                    AddField_GUID("GUID_Daten", False, False, False, False, "", "")

                Case clsTables.eTables.tblLayerAddOnProjekte
                    AddField_GUID("GUID_Layer", False, False, False, False, "", "")
                    _Fields.Add(New clsField(_Table.TableName, "ID_Projekt", "ID_Projekt", GetType(Integer)) With {.AllowNull = False})
            End Select

        End Sub

    End Class
End Namespace
