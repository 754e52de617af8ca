' Builds a two-column summary of the import source chosen on the form and shows it in the grouping
' grid. ImportModus selects where the values come from: an open OLE DB database queried with
' DCount, tables of a dataset loaded from a file, or an online storage queried with the stored
' access code and password. Each source reports its identity and creation date, then row counts
' for the same fixed list of tables, in the same order, so the grid reads alike in every mode. All
' rows are collected into a properties table first, and the grid is bound and sized only after
' that.
#Region "Imports"
Imports System.IO
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.clsGlobalFunctionsControls
Imports NORNERIO.Standard.Controls.clsGlobalFunctionsControls.clsGridHelper
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.clsGlobalFunctions_UC
Imports NORNERIO.MultiBaseCS.UserControls.clsGlobalFunctions_UC.clsTaskDialogHelper
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsAppParameters
#End Region
Partial Public Class frmAssiImportMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Expects the state for the current mode to be set beforehand: DataBase for database mode,
    ''' Dataset for dataset mode, or the storage ID and password for online mode. Nothing here
    ''' catches exceptions, so a failing file, query or storage call leaves the grid unbound.
    ''' </summary>
    Private Sub RefreshDataBaseProperties()
        ' e collects the label/value rows. o is a scratch count, reused for the tblRinge row,
        ' which appears only when its count is positive.
        Dim e As New clsPropertiesDataTable
        Dim o As Integer = 0
        ' The grid is unbound before anything is read. If the database branch returns early, the
        ' final SetDataSource is skipped and the grid stays empty instead of showing the previous
        ' source's figures.
        GridGrouping.DataSource = Nothing
        With e
            ' If ImportModus matches none of the three cases, no rows are added, but the empty
            ' table is still bound and formatted below.
            Select Case ImportModus
                Case eMBCEImportModus.DataBase
                    ' Both guards leave the method before binding, so a missing database or
                    ' connection shows an empty grid rather than an error.
                    If DataBase Is Nothing Then Return
                    If DataBase.OLEDBConnection Is Nothing Then Return
                    .AddItem("Dateiname", Path.GetFileName(DataBase.DataBasePath))
                    ' The date is the file system's creation time of the database file, formatted
                    ' day.month.year. For example, 5 March 2021 becomes "05.03.2021".
                    .AddItem("Erstellungsdatum", File.GetCreationTime(DataBase.DataBasePath).ToString("dd.MM.yyyy"))
                    .AddItem("Ursprung: Datenbank", DataBase.Parameter.DataBaseName)
                    ' DCount over "*" with an empty criteria string counts every row of the named
                    ' table. Each count is its own query, run on the database's current connection
                    ' and transaction with the application's command timeout. The grid shows the
                    ' result passed through FormatTausendertrennzeichen.
                    .AddItem("Anzahl Beobachtungen", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Zusatzfelder", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDetails", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Anzahlwerte", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDatenAnzahl", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Monitoring-Daten", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblMonitoringDaten", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Aufnahmen", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblAufnahme", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Aufnahmedetails", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblAufnahmeDetails", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Orte und Gebiete", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrie", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Ortsdetails", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrieDetails", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl räumliche Einheiten", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblRegionen", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Beobachter", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblBeobachter", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Herkunfts-Einträge", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblHerkunft", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Sammlungen", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblSammlung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Atlanten", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblAtlas", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl Literaturangaben", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblLiteratur", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    ' The count is held in o so tblRinge is queried only once. When the count is 0
                    ' the "Anzahl Ringe" row is left out, while every other count row is shown
                    ' even when it is zero.
                    o = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblRinge", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)
                    If o > 0 Then .AddItem("Anzahl Ringe", FormatTausendertrennzeichen(o))
                    .AddItem("Anzahl FFH-Bewertungen (Arten)", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblFFHBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                    .AddItem("Anzahl FFH-Bewertungen (LRT)", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                ' In dataset mode the counts are the row counts of the in-memory tables of the
                ' loaded file. A table absent from the dataset is reported as 0, not skipped,
                ' except tblRinge.
                Case eMBCEImportModus.Dataset
                    ' LoadedFileName is both the displayed name and the path passed to
                    ' File.GetCreationTime, so it must point to the file on disk.
                    .AddItem("Dateiname", Path.GetFileName(Dataset.LoadedFileName))
                    .AddItem("Erstellungsdatum", File.GetCreationTime(Dataset.LoadedFileName).ToString("dd.MM.yyyy"))
                    ' o is reset before every table check. Without the reset, a missing table
                    ' would report the previous table's count. For example, if tblDetails is
                    ' absent after tblDaten had 500 rows, Zusatzfelder would wrongly show 500.
                    o = 0
                    If Dataset.ContainsTable("tblDaten") Then o = Dataset.GetTable("tblDaten").Rows.Count
                    .AddItem("Anzahl Beobachtungen", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblDetails") Then o = Dataset.GetTable("tblDetails").Rows.Count
                    .AddItem("Anzahl Zusatzfelder", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblDatenAnzahl") Then o = Dataset.GetTable("tblDatenAnzahl").Rows.Count
                    .AddItem("Anzahl Anzahlwerte", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblMonitoringDaten") Then o = Dataset.GetTable("tblMonitoringDaten").Rows.Count
                    .AddItem("Anzahl Monitoring-Daten", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblAufnahme") Then o = Dataset.GetTable("tblAufnahme").Rows.Count
                    .AddItem("Anzahl Aufnahmen", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblAufnahmeDetails") Then o = Dataset.GetTable("tblAufnahmeDetails").Rows.Count
                    .AddItem("Anzahl Aufnahmedetails", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblGeometrie") Then o = Dataset.GetTable("tblGeometrie").Rows.Count
                    .AddItem("Anzahl Orte und Gebiete", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblGeometrieDetails") Then o = Dataset.GetTable("tblGeometrieDetails").Rows.Count
                    .AddItem("Anzahl Ortsdetails", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblRegionen") Then o = Dataset.GetTable("tblRegionen").Rows.Count
                    .AddItem("Anzahl räumliche Einheiten", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblBeobachter") Then o = Dataset.GetTable("tblBeobachter").Rows.Count
                    .AddItem("Anzahl Beobachter", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblHerkunft") Then o = Dataset.GetTable("tblHerkunft").Rows.Count
                    .AddItem("Anzahl Herkunfts-Einträge", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblSammlung") Then o = Dataset.GetTable("tblSammlung").Rows.Count
                    .AddItem("Anzahl Sammlungen", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblAtlas") Then o = Dataset.GetTable("tblAtlas").Rows.Count
                    .AddItem("Anzahl Atlanten", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblLiteratur") Then o = Dataset.GetTable("tblLiteratur").Rows.Count
                    .AddItem("Anzahl Literaturangaben", FormatTausendertrennzeichen(o))
                    o = 0
                    ' tblRinge gets the same reset-and-check as the other tables, but a missing or
                    ' empty table omits the row instead of showing 0.
                    If Dataset.ContainsTable("tblRinge") Then o = Dataset.GetTable("tblRinge").Rows.Count
                    If o > 0 Then .AddItem("Anzahl Ringe", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblFFHBewertung") Then o = Dataset.GetTable("tblFFHBewertung").Rows.Count
                    .AddItem("Anzahl FFH-Bewertungen (Arten)", FormatTausendertrennzeichen(o))
                    o = 0
                    If Dataset.ContainsTable("tblFFHLRTBewertung") Then o = Dataset.GetTable("tblFFHLRTBewertung").Rows.Count
                    .AddItem("Anzahl FFH-Bewertungen (LRT)", FormatTausendertrennzeichen(o))
                ' Online mode asks the storage for every value separately, passing the access code
                ' and password each time. The identity row shows the access code rather than a
                ' file name, and this mode adds a "Beschreibung" row that the other modes lack.
                Case eMBCEImportModus.Online
                    .AddItem("Zugangscode", MBCSStorage_ID_Storage)
                    ' The creation date and database name come from the storage itself, not from a
                    ' local file, and use the same day.month.year format as the other modes.
                    .AddItem("Erstellungsdatum", Storage.GetCreateDate(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword).ToString("dd.MM.yyyy"))
                    .AddItem("Ursprung: Datenbank", Storage.GetDataBaseName(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword))
                    .AddItem("Beschreibung", Storage.GetDescription(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword))
                    ' GetCountData gets the table name and an empty final string, mirroring the
                    ' empty criteria of the DCount calls. That keeps the figures comparable with
                    ' the database mode.
                    .AddItem("Anzahl Beobachtungen", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDaten", "")))
                    .AddItem("Anzahl Zusatzfelder", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDetails", "")))
                    .AddItem("Anzahl Anzahlwerte", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDatenAnzahl", "")))
                    .AddItem("Anzahl Monitoring-Daten", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblMonitoringDaten", "")))
                    .AddItem("Anzahl Aufnahmen", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblAufnahme", "")))
                    .AddItem("Anzahl Aufnahmedetails", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblAufnahmeDetails", "")))
                    .AddItem("Anzahl Orte und Gebiete", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblGeometrie", "")))
                    .AddItem("Anzahl Ortsdetails", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblGeometrieDetails", "")))
                    .AddItem("Anzahl räumliche Einheiten", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblRegionen", "")))
                    .AddItem("Anzahl Beobachter", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblBeobachter", "")))
                    .AddItem("Anzahl Herkunfts-Einträge", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblHerkunft", "")))
                    .AddItem("Anzahl Sammlungen", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblSammlung", "")))
                    .AddItem("Anzahl Atlanten", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblAtlas", "")))
                    .AddItem("Anzahl Literaturangaben", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblLiteratur", "")))
                    ' Same rule as the other modes: tblRinge is counted once into o and shown only
                    ' when the count is above zero.
                    o = Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblRinge", "")
                    If o > 0 Then .AddItem("Anzahl Ringe", FormatTausendertrennzeichen(o))
                    .AddItem("Anzahl FFH-Bewertungen (Arten)", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblFFHBewertung", "")))
                    .AddItem("Anzahl FFH-Bewertungen (LRT)", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblFFHLRTBewertung", "")))
            End Select
        End With
        ' Binding happens once, after every row is in place, so the grid never shows a partly
        ' filled table.
        GridGrouping.SetDataSource(e.DataTable, True, True)
        ' Widths are set by column index, first the label column and then the value column, 523
        ' pixels together. They must be applied after SetDataSource, because the column
        ' descriptors only exist for the bound table.
        GridGrouping.TableDescriptor.Columns(0).Width = 200
        GridGrouping.TableDescriptor.Columns(1).Width = 323
        ' With both scrollbars off, rows that do not fit the control cannot be reached. At most 20
        ' rows are produced in database mode, 19 in dataset mode and 21 in online mode, each count
        ' including the optional Ringe row.
        GridGrouping.TableControl.HScrollBar.Enabled = False
        GridGrouping.TableControl.VScrollBar.Enabled = False
    End Sub

End Class
