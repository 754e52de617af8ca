' Shows a summary of the selected import source and prepares three filter combo boxes, branching
' each time on the import mode: an Access database, a loaded dataset or online storage.
' RefreshDataBaseProperties collects label/value rows in a properties table and binds them to
' GridGrouping. FillFilterCombos loads the choices for add-in type, origin and quality, and
' restores each combo's last selection from the registry, but only when that value is among the
' loaded items. Otherwise the "no selection" entry stays chosen. Both methods read the same form
' state (import mode, DataBase, Dataset, Storage, storage ID and password), so that state must be
' set before either runs. SafeIDList reduces comma lists to integers before they are inserted into
' SQL IN clauses.
Namespace DevEx
Partial Public Class frmAssiImportMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Grid - Allgmeine Informationen zur Datenbank"

    ''' <summary>
    ''' Rebuilds the grid from scratch on every call. Each mode adds its file or storage details
    ''' first, then one count row per table. The mode only changes where each number comes from.
    ''' </summary>
    Private Sub RefreshDataBaseProperties()

        ' Rows go in through AddItem in display order; the table's DataTable is bound at the end.
        Dim propData As New NORNERIO.Standard.Components.clsPropertiesDataTable
        ' Used where a count must be checked before a row is added (rings), and as the per-table
        ' counter in dataset mode.
        Dim lAnzahl As Integer = 0

        ' Unbinding first means an early return in database mode leaves an empty grid, not the
        ' rows of a previously shown source.
        GridGrouping.DataSource = Nothing

        With propData

            ' If the mode matches none of the cases, no rows are added and the grid is bound to an
            ' empty table.
            Select Case ImportModus

                Case eMBCEImportModus.DataBase


                    ' Without a database object or an open connection nothing can be counted, so
                    ' the method stops before any row is added.
                    If IsNothing(DataBase) = True Then Return
                    If IsNothing(DataBase.OLEDBConnection) = True Then Return

                    ' Datengrundlage
                    .AddItem("Dateiname", System.IO.Path.GetFileName(DataBase.DataBasePath))
                    ' The date is the file system creation time of the database file, not a value
                    ' stored inside the database.
                    .AddItem("Erstellungsdatum", System.IO.File.GetCreationTime(DataBase.DataBasePath).ToString("dd.MM.yyyy"))
                    .AddItem("Ursprung: Datenbank", DataBase.Parameter.DataBaseName)

                    ' Statistik
                    .AddItem("Anzahl Beobachtungen", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    ' Each statistic here is a DCount of all rows ("*", no criteria) in one table,
                    ' run on the import database's connection inside its current transaction with
                    ' the application's command timeout. The result is formatted with thousands
                    ' separators.
                    .AddItem("Anzahl Zusatzfelder", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDetails", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Anzahlwerte", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDatenAnzahl", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Monitoring-Daten", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblMonitoringDaten", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Aufnahmen", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblAufnahme", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Aufnahmedetails", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblAufnahmeDetails", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Orte und Gebiete", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrie", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Ortsdetails", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrieDetails", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl räumliche Einheiten", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblRegionen", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Beobachter", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblBeobachter", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Herkunfts-Einträge", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblHerkunft", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Sammlungen", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblSammlung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Atlanten", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblAtlas", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Literaturangaben", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblLiteratur", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    ' Rings are counted separately because that row is only shown when the table
                    ' has rows. Every other table gets a row even when its count is zero. The same
                    ' rule applies in all three modes.
                    lAnzahl = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblRinge", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)
                    ' A count of 0 adds no "Anzahl Ringe" row at all.
                    If lAnzahl > 0 Then
                        .AddItem("Anzahl Ringe", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    End If
                    .AddItem("Anzahl FFH-Bewertungen (Arten)", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblFFHBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl FFH-Bewertungen (LRT)", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))

                ' Dataset mode counts the rows of the in-memory tables. A table missing from the
                ' dataset counts as zero instead of raising an error.
                Case eMBCEImportModus.Dataset

                    ' Datengrundlage
                    .AddItem("Dateiname", System.IO.Path.GetFileName(Dataset.LoadedFileName))
                    ' Uses the creation time of the file the dataset was loaded from.
                    .AddItem("Erstellungsdatum", System.IO.File.GetCreationTime(Dataset.LoadedFileName).ToString("dd.MM.yyyy"))

                    ' Statistik
                    lAnzahl = 0
                    ' The counter is set back to 0 before each table check so a missing table does
                    ' not inherit the previous count.
                    If Dataset.ContainsTable("tblDaten") Then lAnzahl = Dataset.GetTable("tblDaten").Rows.Count
                    .AddItem("Anzahl Beobachtungen", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    ' Without this reset, if tblDaten held 1200 rows and tblDetails were missing,
                    ' "Anzahl Zusatzfelder" would also show 1.200.
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblDetails") Then lAnzahl = Dataset.GetTable("tblDetails").Rows.Count
                    .AddItem("Anzahl Zusatzfelder", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblDatenAnzahl") Then lAnzahl = Dataset.GetTable("tblDatenAnzahl").Rows.Count
                    .AddItem("Anzahl Anzahlwerte", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblMonitoringDaten") Then lAnzahl = Dataset.GetTable("tblMonitoringDaten").Rows.Count
                    .AddItem("Anzahl Monitoring-Daten", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblAufnahme") Then lAnzahl = Dataset.GetTable("tblAufnahme").Rows.Count
                    .AddItem("Anzahl Aufnahmen", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblAufnahmeDetails") Then lAnzahl = Dataset.GetTable("tblAufnahmeDetails").Rows.Count
                    .AddItem("Anzahl Aufnahmedetails", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblGeometrie") Then lAnzahl = Dataset.GetTable("tblGeometrie").Rows.Count
                    .AddItem("Anzahl Orte und Gebiete", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblGeometrieDetails") Then lAnzahl = Dataset.GetTable("tblGeometrieDetails").Rows.Count
                    .AddItem("Anzahl Ortsdetails", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblRegionen") Then lAnzahl = Dataset.GetTable("tblRegionen").Rows.Count
                    .AddItem("Anzahl räumliche Einheiten", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblBeobachter") Then lAnzahl = Dataset.GetTable("tblBeobachter").Rows.Count
                    .AddItem("Anzahl Beobachter", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblHerkunft") Then lAnzahl = Dataset.GetTable("tblHerkunft").Rows.Count
                    .AddItem("Anzahl Herkunfts-Einträge", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblSammlung") Then lAnzahl = Dataset.GetTable("tblSammlung").Rows.Count
                    .AddItem("Anzahl Sammlungen", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblAtlas") Then lAnzahl = Dataset.GetTable("tblAtlas").Rows.Count
                    .AddItem("Anzahl Atlanten", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblLiteratur") Then lAnzahl = Dataset.GetTable("tblLiteratur").Rows.Count
                    .AddItem("Anzahl Literaturangaben", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    ' A missing tblRinge leaves the counter at 0, so the ring row is skipped
                    ' exactly as for an empty table.
                    If Dataset.ContainsTable("tblRinge") Then lAnzahl = Dataset.GetTable("tblRinge").Rows.Count
                    If lAnzahl > 0 Then
                        .AddItem("Anzahl Ringe", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    End If
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblFFHBewertung") Then lAnzahl = Dataset.GetTable("tblFFHBewertung").Rows.Count
                    .AddItem("Anzahl FFH-Bewertungen (Arten)", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    lAnzahl = 0
                    If Dataset.ContainsTable("tblFFHLRTBewertung") Then lAnzahl = Dataset.GetTable("tblFFHLRTBewertung").Rows.Count
                    .AddItem("Anzahl FFH-Bewertungen (LRT)", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))

                ' Online mode takes every value from a separate Storage call. Each call passes the
                ' storage ID and password, and counts are requested per table name with an empty
                ' condition.
                Case eMBCEImportModus.Online

                    ' Datengrundlage
                    .AddItem("Zugangscode", MBCSStorage_ID_Storage)
                    ' The access code row shows the storage ID itself. The password is only passed
                    ' to the calls and is never shown.
                    .AddItem("Erstellungsdatum", Storage.GetCreateDate(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword).ToString("dd.MM.yyyy"))
                    .AddItem("Ursprung: Datenbank", Storage.GetDataBaseName(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword))
                    ' Only online mode adds a description row; the file-based modes add the file
                    ' name instead.
                    .AddItem("Beschreibung", Storage.GetDescription(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword))

                    ' Statistik
                    .AddItem("Anzahl Beobachtungen", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDaten", "")))
                    .AddItem("Anzahl Zusatzfelder", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDetails", "")))
                    .AddItem("Anzahl Anzahlwerte", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDatenAnzahl", "")))
                    .AddItem("Anzahl Monitoring-Daten", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblMonitoringDaten", "")))
                    .AddItem("Anzahl Aufnahmen", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblAufnahme", "")))
                    .AddItem("Anzahl Aufnahmedetails", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblAufnahmeDetails", "")))
                    .AddItem("Anzahl Orte und Gebiete", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblGeometrie", "")))
                    .AddItem("Anzahl Ortsdetails", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblGeometrieDetails", "")))
                    .AddItem("Anzahl räumliche Einheiten", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblRegionen", "")))
                    .AddItem("Anzahl Beobachter", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblBeobachter", "")))
                    .AddItem("Anzahl Herkunfts-Einträge", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblHerkunft", "")))
                    .AddItem("Anzahl Sammlungen", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblSammlung", "")))
                    .AddItem("Anzahl Atlanten", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblAtlas", "")))
                    .AddItem("Anzahl Literaturangaben", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblLiteratur", "")))
                    ' As in the other modes, the ring count is kept so the row can be left out
                    ' when it is zero.
                    lAnzahl = Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblRinge", "")
                    If lAnzahl > 0 Then
                        .AddItem("Anzahl Ringe", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(lAnzahl))
                    End If
                    .AddItem("Anzahl FFH-Bewertungen (Arten)", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblFFHBewertung", "")))
                    .AddItem("Anzahl FFH-Bewertungen (LRT)", NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblFFHLRTBewertung", "")))

            End Select

        End With

        ' Row size and font come from the user's view settings and are applied before the data is
        ' bound.
        GridGrouping.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
        GridGrouping.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        GridGrouping.BreiteAusfuellen = NORNERIO.Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.BeiEinerSpalte
        ' Binds the collected label/value table to the grid.
        GridGrouping.SetDataSource(propData.DataTable, True, True)
        ' This runs after binding because the first column is looked up by name among the bound
        ' columns; it fixes the label column at 200.
        GridGrouping.SpalteBreite(GridGrouping.SpaltenNamenAlle(0)) = 200
        ' Horizontal scrolling is switched off and vertical scrolling appears only when the rows
        ' do not fit.
        GridGrouping.BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Aus
        GridGrouping.BildlaufSenkrecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf

    End Sub

#End Region

    ''' <summary>
    ''' Fills the add-in, origin and quality filters. Each combo gets a "no selection" entry first,
    ''' then the available values. The stored registry value is applied only if one of those items
    ''' matches it.
    ''' </summary>
    Private Sub FillFilterCombos()

        ' Receives every member of the add-in enum for the loop below.
        Dim eValues As System.Array
        Dim eAddIn As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType
        ' Holds the stored numeric selection; it is reused for the add-in and the quality combo.
        Dim lAusgewählterFilter As Integer = 0
        Dim sValue As String = ""
        Dim sAusgewählterWert As String = ""
        ' Reused for the origin and quality lookups, so each branch overwrites it.
        Dim ds As System.Data.DataTable = Nothing
        ' sIDs and sb are only needed to build quality ID lists.
        Dim sIDs As String = ""
        Dim sb As New System.Text.StringBuilder

        ' ID_AddIn
        cboFilter_ID_AddIn.Clear()
        cboFilter_ID_AddIn.IsSorted = True
        lAusgewählterFilter = 0
        ' Settings are stored per form under cRegistryName. The default "0" means nothing was
        ' stored and leads to no selection.
        sValue = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Filter_ID_AddIn", "0")
        ' A stored value that is not a number leaves the filter at 0. For example, "3" selects
        ' add-in 3, while an unreadable entry falls back to "keine Auswahl".
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) = True Then _
            lAusgewählterFilter = CInt(sValue)
        ' Key "0" is the no-selection item and is preselected unless a later item matches.
        cboFilter_ID_AddIn.AddItem("0", "- keine Auswahl -", "", Nothing)
        sAusgewählterWert = "0"
        eValues = [Enum].GetValues(GetType(NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType))
        For Each eAddIn In eValues
            ' The unknown member is never offered as a filter choice.
            If eAddIn = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Unbekannt Then Continue For
            ' Each item's key is the enum's integer value as text and its caption is the enum
            ' description. For example, a member with value 4 gets key "4".
            cboFilter_ID_AddIn.AddItem(CStr(CInt(eAddIn)), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(eAddIn), "", Nothing)
            If lAusgewählterFilter = CInt(eAddIn) Then sAusgewählterWert = CStr(CInt(eAddIn))
        Next
        ' Set after all items are added so the chosen key already exists in the combo.
        cboFilter_ID_AddIn.Value = sAusgewählterWert

        ' Herkunft
        Select Case _ImportModus

            Case eMBCEImportModus.DataBase
                ' Only origins actually referenced by observations in tblDaten are offered, read
                ' from the import database itself.
                ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_Herkunft,Herkunft FROM tblHerkunft WHERE GUID_Herkunft IN (SELECT DISTINCT GUID_Herkunft FROM tblDaten)", _App.Database.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0).Tables(0)

            Case eMBCEImportModus.Dataset
                ' Dataset mode offers every row of its tblHerkunft table, whether or not any
                ' observation uses it.
                ds = Dataset.GetTable("tblHerkunft")

            Case eMBCEImportModus.Online
                ds = Storage.GetDataset_Herkunft(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword).Tables(0)

        End Select

        ' Origins are keyed by GUID text. The empty key stands for no selection, and the registry
        ' default is empty as well.
        cboFilter_GUID_Herkunft.Clear()
        cboFilter_GUID_Herkunft.IsSorted = True
        sValue = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Filter_GUID_Herkunft", "")
        cboFilter_GUID_Herkunft.AddItem("", "- keine Auswahl -", "", Nothing)
        sAusgewählterWert = ""
        ' If no table was obtained, only the no-selection entry is shown.
        If ds IsNot Nothing Then
            For Each dr As System.Data.DataRow In ds.Rows
                ' Null GUIDs or names become empty strings through NZ before they are added.
                cboFilter_GUID_Herkunft.AddItem(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Herkunft"), "").ToString(), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("Herkunft"), "").ToString(), "", Nothing)
                ' The stored value is compared with GUID_Equal rather than plain string equality.
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(sValue, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Herkunft"), "").ToString()) = True Then
                    sAusgewählterWert = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Herkunft"), "").ToString()
                End If
            Next
        End If
        cboFilter_GUID_Herkunft.Value = sAusgewählterWert

        ' Qualität
        Select Case _ImportModus

            Case eMBCEImportModus.DataBase
                ' As with origins, only quality levels used in tblDaten are listed, with names
                ' read from the import database.
                ds = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT ID_Qualitaet,Qualitaet FROM tblQualitaet WHERE ID_Qualitaet IN (SELECT DISTINCT ID_Qualitaet FROM tblDaten)", _App.Database.CommandTimeOut, False, DataBase.OLEDBTransaction, True, 0).Tables(0)

            Case eMBCEImportModus.Dataset

                ' For a dataset, the distinct quality IDs found in its observations are collected
                ' first. Their names are then looked up in the application's own database, not in
                ' the import source.
                ds = _App.NetObjects.Access.GetDistinctValues(Dataset.GetTable("tblDaten"), "ID_Qualitaet", "")
                sIDs = ""
                If ds IsNot Nothing Then
                    ' The builder is shared, so it is cleared before the list is built.
                    sb.Clear()
                    For Each dr As System.Data.DataRow In ds.Rows
                        If sb.Length > 0 Then sb.Append(",")
                        ' A null ID is appended as an empty string, which SafeIDList then drops.
                        sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("ID_Qualitaet"), ""))
                    Next
                    ' For example, collected values "3,,7" become "3,7".
                    sIDs = SafeIDList(sb.ToString())
                End If
                ' With no usable IDs, an IN () clause would be invalid SQL. The WHERE 1=0 query
                ' instead returns an empty table that still has the expected columns.
                If sIDs.Trim <> "" Then
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Qualitaet,Qualitaet FROM tblQualitaet WHERE ID_Qualitaet IN (" & sIDs.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
                Else
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Qualitaet,Qualitaet FROM tblQualitaet WHERE 1=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
                End If

            Case eMBCEImportModus.Online

                ' Online storage supplies the used quality IDs as a comma list. Like the dataset
                ' branch, the names come from the application's database.
                sIDs = SafeIDList(Storage.GetIDs_Qualitaet(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword))
                If sIDs.Trim <> "" Then
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Qualitaet,Qualitaet FROM tblQualitaet WHERE ID_Qualitaet IN (" & sIDs.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
                Else
                    ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Qualitaet,Qualitaet FROM tblQualitaet WHERE 1=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0).Tables(0)
                End If

        End Select

        cboFilter_ID_Qualitaet.Clear()
        cboFilter_ID_Qualitaet.IsSorted = True
        ' The counter is reset so a value left over from the add-in filter cannot carry over when
        ' the quality setting is missing or not numeric.
        lAusgewählterFilter = 0
        sValue = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Filter_ID_Qualitaet", "0")
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) = True Then _
            lAusgewählterFilter = CInt(sValue)
        ' As for add-ins, "0" is the no-selection key.
        cboFilter_ID_Qualitaet.AddItem("0", "- keine Auswahl -", "", Nothing)
        sAusgewählterWert = "0"
        If ds IsNot Nothing Then
            For Each dr As System.Data.DataRow In ds.Rows
                ' A null ID is shown under key "0", which is the same key as the no-selection
                ' entry.
                cboFilter_ID_Qualitaet.AddItem(CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("ID_Qualitaet"), 0)), NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("Qualitaet"), "").ToString(), "", Nothing)
                ' Matches the stored number against each row's ID; a null ID counts as 0.
                If CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("ID_Qualitaet"), 0)) = lAusgewählterFilter Then
                    sAusgewählterWert = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("ID_Qualitaet"), 0))
                End If
            Next
        End If
        ' Falls back to "0" when the stored quality no longer occurs in the source.
        cboFilter_ID_Qualitaet.Value = sAusgewählterWert

    End Sub

    ' Lässt nur ganzzahlige IDs in der kommagetrennten Liste zu
    Private Shared Function SafeIDList(ByVal sIDs As String) As String
        ' Splits on commas, trims each part and keeps only parts that parse as whole numbers in
        ' the invariant culture, written back in canonical form. For example, " 12, abc ,+07, 3.5"
        ' becomes "12,7": "abc" and "3.5" fail to parse, "+07" becomes "7", and values outside the
        ' Long range are dropped too.
        Dim lstIDs As New List(Of String)
        Dim lID As Long
        ' A Nothing input gives an empty list. An empty string also ends up as "" because its
        ' single empty part does not parse.
        If sIDs Is Nothing Then Return ""
        For Each sID As String In sIDs.Split(","c)
            If Long.TryParse(sID.Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, lID) Then
                lstIDs.Add(lID.ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        ' Joins the kept IDs without spaces; if none remain the result is empty, which callers
        ' handle with the WHERE 1=0 query.
        Return String.Join(",", lstIDs)
    End Function

End Class
End Namespace
