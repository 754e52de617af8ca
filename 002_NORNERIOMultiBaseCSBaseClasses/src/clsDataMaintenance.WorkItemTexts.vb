' Builds the German display titles and longer explanations for maintenance work items, and decides
' which work items count as service functions. AddData fills two keyed collections,
' _WorkItemsNames and _WorkItemsDescriptions, with one entry for each of 59 eWorkItems values. It
' clears each collection first, so repeated calls rebuild the collections rather than extend them,
' and both receive exactly the same keys. The fill sits inside a conditional-compilation block
' driven by DEBUG_FillWorkItemsTexts, which is set to True, so the body is compiled in.
' WorkItemIsServiceFunction does not read either collection: it answers from a fixed Select Case
' over the enum, returning True for 25 values and False for every other value.
Partial Public Class clsDataMaintenance


    ''' <summary>
    ''' Sollen die alten Beschreibungen für Workitems bereinigt werden
    ''' </summary>
#Const DEBUG_FillWorkItemsTexts = True
    ''' <summary>
    ''' Fills both text collections from literals only and reads no other state, so every call
    ''' produces the same texts. A work item's title and its description are registered under the
    ''' same enum key in two separate blocks. Adding a work item therefore means adding one line to
    ''' each block; otherwise one collection has the key and the other does not.
    ''' </summary>
    Private Sub AddData()
#If DEBUG_FillWorkItemsTexts Then
        ' Short display titles. Each enum key appears exactly once in this block.
        With _WorkItemsNames
            ' Clearing first makes the method repeatable. A second call replaces the entries
            ' instead of adding the same keys again, which a keyed collection such as a Dictionary
            ' would reject with an exception.
            .Clear()
            .Add(eWorkItems.Beobachtungen_Details, "Konsistenz der Zusatzfelder prüfen")
            .Add(eWorkItems.Beobachtungen_Koordinaten, "Koordinaten aus Rasterwerten berechnen")
            .Add(eWorkItems.OrteUndGebiete, "Räumliche Ausdehnung gespeicherter Orte berechnen")
            .Add(eWorkItems.OrteUndGebiete_Details, "Konsistenz der Ortsdetails prüfen")
            ' BatBase and BirdBase tasks share a "BatBase:" or "BirdBase:" prefix in their titles.
            ' The FFH-Monitoring and WebTile-Cache entries further down follow the same prefix
            ' pattern.
            .Add(eWorkItems.BatBase, "BatBase: Datenpflege durchführen")
            .Add(eWorkItems.BatBase_Ringnummern, "BatBase: Veraltete Ringnummern prüfen")
            .Add(eWorkItems.BirdBase, "BirdBase: Datenpflege durchführen")
            .Add(eWorkItems.BirdBase_Reset_FlagValid, "BirdBase: Berechnungsstatus der Flugstrecken zurücksetzen")
            .Add(eWorkItems.BirdBase_KorrekturInformationen, "BirdBase: Berechnung der Korrektur-Informationen")
            .Add(eWorkItems.BirdBase_Druckstatus, "BirdBase: Berechnung der druckpflichtigen Dokumente")
            .Add(eWorkItems.BirdBase_Ringverwendung, "BirdBase: Ringverwendung neu setzen")
            .Add(eWorkItems.DefaultValues, "Standard- und GUID-Werte prüfen")
            .Add(eWorkItems.StandardSQLs, "Basis-Datenpflege")
            .Add(eWorkItems.FillErfassungsnamen, "Erfassungsnamen ergänzen")
            .Add(eWorkItems.CreateMapTiles, "Kacheldatenbank erstellen")
            .Add(eWorkItems.Ortsinformationen, "Ortsinformationen aktualisieren")
            .Add(eWorkItems.SetVisibleOn, "Ausgeblendete Werte sichtbar setzen")
            .Add(eWorkItems.DetailFields_Delete, "Zusatzfeld löschen")
            .Add(eWorkItems.DetailFields_Rename, "Zusatzfeld umbenennen")
            ' The two SQL-batch items differ only in error handling, and their titles state it in
            ' parentheses. ImportSQLBatch continues after an error, while
            ' ImportSQLBatchFailOnError aborts.
            .Add(eWorkItems.ImportSQLBatch, "SQL-Batch ausführen (bei Fehlern weiter durchführen)")
            .Add(eWorkItems.ImportSQLBatchFailOnError, "SQL-Batch ausführen (bei Fehlern abbrechen)")
            ' The MTB group and the LAEA group that follows each consist of three entries: reset
            ' for all records, compute where empty, and check.
            .Add(eWorkItems.ResetMTBRaster, "MTB, MTBQ und Raster für alle Datensätze zurücksetzen")
            .Add(eWorkItems.UpdateMTBRasterNULL, "MTB, MTBQ und Raster berechnen ")
            .Add(eWorkItems.CheckMTBRaster, "MTB, MTBQ und Raster prüfen")
            .Add(eWorkItems.ResetLAEARaster, "LAEACellcode, LAEARaster und LAEA1Cellcode für alle Datensätze zurücksetzen")
            .Add(eWorkItems.UpdateLAEARasterNULL, "LAEACellcode, LAEARaster und LAEA1Cellcode berechnen")
            .Add(eWorkItems.CheckLAEARaster, "LAEACellcode, LAEARaster und LAEA1Cellcode prüfen")
            .Add(eWorkItems.CreatePRJ, "Projektionsdateien erstellen")
            .Add(eWorkItems.NoUsedItems_Delete, "Nicht verwendete Elemente löschen")
            .Add(eWorkItems.NoUsedItems_Invisible, "Nicht verwendete Elemente ausblenden")
            .Add(eWorkItems.DuplicateItems_Delete, "Doppelte Beobachter löschen")
            .Add(eWorkItems.ImportShapeInfos, "Shape-Informationen importieren")
            .Add(eWorkItems.ClearRegistry, "Benutzer-Registry zurücksetzen")
            .Add(eWorkItems.GetArtenMapping, "Arten-Mapping herstellen")
            .Add(eWorkItems.BirdBase_CheckBeringungWithLostRings, "BirdBase: Beringungen mit verlorenen Ringen prüfen")
            ' Admin_Delete and Admin_Restore form an opposite pair, and both also return True from
            ' WorkItemIsServiceFunction.
            .Add(eWorkItems.Admin_Delete, "Admin-Konto entfernen")
            .Add(eWorkItems.Admin_Restore, "Admin-Konto wiederherstellen")
            .Add(eWorkItems.RefreshIndices, "Indizes optimieren")
            .Add(eWorkItems.UpdateUhrzeitDetailsFromDatum, "Uhrzeit aktualisieren (Zusatzfeld)")
            .Add(eWorkItems.UpdateUhrzeitDatumFromDetails, "Uhrzeit aktualisieren (Datum)")
            .Add(eWorkItems.DeleteUhrzeitFromDatum, "Uhrzeit löschen (Datum)")
            .Add(eWorkItems.BatBase_KorrekturInformationen, "BatBase: Berechnung der Korrektur-Informationen")
            ' All three connection-string and password entries starting here are also classified
            ' as service functions further down.
            .Add(eWorkItems.CreateConnectionString, "Connection-String erstellen")
            .Add(eWorkItems.GetEncryptedConnectionString, "Connection-String verschlüsseln")
            .Add(eWorkItems.GetEncryptedServicePassword, "WMS/WMTS-Dienst Kennwort verschlüsseln")
            .Add(eWorkItems.GMapDataBase, "WebTile-Cache-Datenbank: Datenpflege durchführen")
            .Add(eWorkItems.AfterImportDataBase, "Datenpflege nach Datenimport")
            .Add(eWorkItems.CheckWMSServices, "WMS-Dienste prüfen")
            .Add(eWorkItems.ClearLastDataBases, "Zuletzt verwendete Datenbanken leeren")
            .Add(eWorkItems.CheckFFHData, "FFH-Monitoring: Werte prüfen")
            .Add(eWorkItems.UpdateFFHData, "FFH-Monitoring: Bewertungen aktualisieren")
            .Add(eWorkItems.UpdateLocalRefXFile, "Lokale Referenz-Datenbank aktualisieren (MBRefX)")
            .Add(eWorkItems.CreateSQLEmptyDB, "SQL-Script zum Leeren der Datenbank erzeugen")
            .Add(eWorkItems.CreateSQLEmptyDBLarge, "SQL-Script zum Leeren der Datenbank erzeugen (große Datenbank)")
            ' EmptyDB sits next to the two script-generating items, and all three return True from
            ' WorkItemIsServiceFunction.
            .Add(eWorkItems.EmptyDB, "Datenbank leeren")
            .Add(eWorkItems.CalculateRegionenBundesland, "Bundeslandzuordnung berechnen")
            .Add(eWorkItems.ReduceTransferProtokoll, "Transaktionsprotokoll verkleinern")
            .Add(eWorkItems.SetPicturePathDatabase, "Bilder & Dokumente-Verzeichnis für Datenbank setzen")
            ' This is the last entry of the titles block. The descriptions block ends with the
            ' same key, although the order in between differs; BatBase_Ringnummern, for example,
            ' appears much later there.
            .Add(eWorkItems.ShowApplicationConfigItems, "Anwendungskonfiguration anzeigen")
        End With
        ' Longer explanations stored under the same keys as the titles above. Several of them span
        ' multiple paragraphs through embedded CR LF pairs.
        With _WorkItemsDescriptions
            ' Cleared for the same reason as the titles collection, so that repeated calls do not
            ' add duplicate keys.
            .Clear()
            .Add(eWorkItems.Beobachtungen_Details, "Prüft die Konsistenz der Zusatzfelder. Dabei werden leere und doppelt vorhandene Details entfernt.")
            .Add(eWorkItems.Beobachtungen_Koordinaten, "Berechnet die Koordinaten von Beobachtungen aus den vorhandenen Rasterwerten. Diese Funktion wird nur für Beobachtungen ohne vorhandene Koordinaten und ohne Ortszuordnung durchgeführt.")
            .Add(eWorkItems.OrteUndGebiete, "Berechnet die räumliche Ausdehnung von gespeicherten Orten. Die räumliche Ausdehnung wird zur schnelleren Filterung von Beobachtungen benötigt. Diese Funktion wird nur für Orte durchgeführt, die noch kein räumliche Ausdehnung besitzen.")
            .Add(eWorkItems.OrteUndGebiete_Details, "Prüft die Konsistenz der Ortsdetails. Dabei werden leere und doppelt vorhandene Details entfernt.")
            ' Chr(13) & Chr(10) is a carriage return plus a line feed, so the text shows as two
            ' paragraphs. The second paragraph says this item includes the old-ring-number check
            ' that is registered separately as BatBase_Ringnummern.
            .Add(eWorkItems.BatBase, "Führt die BatBase-Datenpflege durch. Es werden Flugstrecken und Zeitdifferenzen berechnet. Diese Funktion wird nur für Beobachtungen mit Berechnungsbedarf durchgeführt." & Chr(13) & Chr(10) & "Diese Datenpflege schließt die Datenpflege »BatBase: Veraltete Ringnummern prüfen« mit ein.")
            .Add(eWorkItems.BirdBase, "Führt die BirdBase-Datenpflege durch. Es werden Flugstrecken und Zeitdifferenzen berechnet. Diese Funktion wird nur für Beobachtungen mit Berechnungsbedarf durchgeführt.")
            .Add(eWorkItems.BirdBase_Reset_FlagValid, "Setzt den Berechnungsstatus der Flugstrecken zurück. Vögel, mit nur einer Beobachtung werden als berechnet markiert, alle übrigen Vögel erhalten den Status unberechnet.")
            .Add(eWorkItems.BirdBase_KorrekturInformationen, "Berechnung der Korrektur-Informationen für Beringungen und Wiederfunde. Diese Funktion prüft die enthaltenen Beobachtungen auf Fehler. Diese Funktion wird nur für Beobachtungen mit Berechnungsbedarf durchgeführt.")
            .Add(eWorkItems.BirdBase_Druckstatus, "Berechnung der druckpflichtigen Dokumente für Wiederfunde. Diese Funktion prüft die enthaltenen Beobachtungen auf deren Druckpflicht. Diese Funktion wird nur für Beobachtungen mit Berechnungsbedarf durchgeführt.")
            .Add(eWorkItems.BirdBase_Ringverwendung, "Setzt die Ringverwendung für alle Beobachtungen neu. Diese Funktion prüft die enthaltenen Beobachtungen auf die Verwendung der jeweiligen Ringnummer.")
            ' vbNewLine is the same CR LF pair as Chr(13) & Chr(10), so both styles of line break
            ' used in this block produce identical text.
            .Add(eWorkItems.DefaultValues, "Belegt leere ID- und Flag-Felder mit einem Standardwert." & vbNewLine & "Prüft bei Oracle und PostGreSQL-Datenbanken das Format der Werte in den GUID Feldern (Großschreibung, mit geschweiften Klammern).")
            .Add(eWorkItems.StandardSQLs, "Führt die Standard-Datenpflege aus. Dabei werden zahlreiche vordefinierte SQL-Statements abgearbeitet. Zudem werden gelöschte Arten in der Datenbank nachgezogen.")
            .Add(eWorkItems.FillErfassungsnamen, "Ergänzt fehlende Erfassungsnamen.")
            ' This entry appears here rather than right after BatBase as in the titles block. Its
            ' position does not change which key the text belongs to.
            .Add(eWorkItems.BatBase_Ringnummern, "Prüft die Datenbank auf veraltete Ringnummern. Dabei werden alte Ringnummern durch die neuen Ringnummern ersetzt, die bei einer Umberingung vergeben wurden.")
            .Add(eWorkItems.CreateMapTiles, "Erzeugt aus Kartenkacheln im Dateisystem eine Kacheldatenbank zur Verwendung in MultiBaseCS.")
            .Add(eWorkItems.Ortsinformationen, "Überträgt die Eigenschaften der gespeicherten Orte an die zugehörigen Beobachtungen.")
            .Add(eWorkItems.SetVisibleOn, "Setzt die Sichtbarkeit für alle ausgeblendeten Referenzlisteneinträge der Datenbank wieder auf -Sichtbar-.")
            .Add(eWorkItems.DetailFields_Delete, "Löscht alle Werte für ein Zusatzfeld aus der Datenbank.")
            .Add(eWorkItems.DetailFields_Rename, "Ändert die Bezeichnung für ein benutzerdefiniertes Zusatzfeld.")
            ' This entry and the next share their first sentence. They differ only in the sentence
            ' after the line break, which states how errors are handled.
            .Add(eWorkItems.ImportSQLBatch, "Führt mehrere SQL-Befehle aus einer Textdatei auf der Datenbank aus." & Chr(13) & Chr(10) & "Im Fehlerfall wird die Ausführung fortgesetzt.")
            .Add(eWorkItems.ImportSQLBatchFailOnError, "Führt mehrere SQL-Befehle aus einer Textdatei auf der Datenbank aus." & Chr(13) & Chr(10) & "Im Fehlerfall wird die weitere Ausführung abgebrochen.")
            .Add(eWorkItems.ResetMTBRaster, "Setzt die Werte für MTB, MTBQ und Raster für Beobachtungen und Orte und Gebiete für alle Datensätze zurück.")
            .Add(eWorkItems.UpdateMTBRasterNULL, "Berechnet die Werte für MTB, MTBQ und Raster für Beobachtungen und Orte und Gebiete, bei denen Koordinaten vorhanden sind und das Feld MTB keinen Wert (NULL) enthält.")
            .Add(eWorkItems.CheckMTBRaster, "Prüft die Werte für MTB, MTBQ und Raster für Beobachtungen und Orte und Gebiete, bei denen Koordinaten vorhanden sind. Aktualisiert diese Daten bei Bedarf.")

            .Add(eWorkItems.ResetLAEARaster, "Setzt die Werte für LAEACellcode, LAEARaster und LAEA1Cellcode für Beobachtungen und Orte und Gebiete für alle Datensätze zurück.")
            .Add(eWorkItems.UpdateLAEARasterNULL, "Berechnet die Werte für LAEACellcode, LAEARaster und LAEA1Cellcode für Beobachtungen und Orte und Gebiete, bei denen Koordinaten vorhanden sind und die Felder LAEACellCode oder LAEA1CellCode keinen Wert (NULL) enthalten.")
            .Add(eWorkItems.CheckLAEARaster, "Prüft die Werte für LAEACellcode, LAEARaster und LAEA1Cellcode für Beobachtungen und Orte und Gebiete, bei denen Koordinaten vorhanden sind. Aktualisiert diese Daten bei Bedarf.")

            .Add(eWorkItems.CreatePRJ, "Erstellt Projektionsdateien für alle Geodaten in einem definierten Verzeichnis.")
            ' The second line lists the entities the operation applies to. The same list is
            ' repeated in the description for hiding unused items on the next line.
            .Add(eWorkItems.NoUsedItems_Delete, "Löscht nicht verwendete Stammdaten-Elemente aus der Datenbank." & Chr(13) & Chr(10) & "Kann für die Entitäten Beobachter, Sammlung, Herkunft, Atlas durchgeführt werden.")
            .Add(eWorkItems.NoUsedItems_Invisible, "Blendet nicht verwendete Stammdaten-Elemente in der Datenbank aus." & Chr(13) & Chr(10) & "Kann für die Entitäten Beobachter, Sammlung, Herkunft, Atlas durchgeführt werden.")
            .Add(eWorkItems.DuplicateItems_Delete, "Löscht doppelte Beobachter aus der Datenbank." & Chr(13) & Chr(10) & "Dabei wird nur das Feld »Beobachter« zur Prüfung auf doppelte Beobachter herangezogen.")
            .Add(eWorkItems.ImportShapeInfos, "Importiert Informationen aus einem Attributfeld einer Shape-Datei über die räumliche Zuordnung in die Datenbank.")

            .Add(eWorkItems.ClearRegistry, "Löscht vorhandene Einträge aus einem Zweig der Benutzer-Registry.")
            ' The description spells out what the Access database must contain: table tblArten
            ' with field Artbezeichnung, plus a field ID with primary-key property. The field
            ' ID_Art is created when needed.
            .Add(eWorkItems.GetArtenMapping, "Stellt für Datensätze in einer Microsoft Access-Datenbank das Mapping zur MultiBaseCS Referenzliste her." & Chr(13) & Chr(10) & "Die Daten müssen in der Access-Datenbank in der Tabelle »tblArten« im Feld »Artbezeichnung« vorhanden sein. Zusätzlich muss ein Feld »ID« mit Primärschlüsseleigenschaft vorhanden sein. Das Feld ID_Art wird bei Bedarf angelegt.")
            ' Three paragraphs separated by CR LF pairs. The last paragraph states a precondition:
            ' the ringing may have no remaining recoveries.
            .Add(eWorkItems.BirdBase_CheckBeringungWithLostRings, "Prüft, ob es in der Datenbank Beringungen mit dem B-Status 4 »Ring verloren« gibt." & Chr(13) & Chr(10) & "Verschiebt diese Beringungen in den Papierkorb und korrigiert die Ringverwendung." & Chr(13) & Chr(10) & "Hinweis: Es dürfen zu der Beringung keine Wiederfunde mehr vorhanden sein.")
            ' The text warns that restoring the admin account is afterwards possible only through
            ' the company named in it. Admin_Restore gets its own entry right below.
            .Add(eWorkItems.Admin_Delete, "Entfernt das Admin-Konto aus der aktuellen Datenbank. Achtung: Das Wiederherstellen des Admin-Kontos ist anschließend nur über die Musterfirma Softwarehaus möglich.")
            .Add(eWorkItems.Admin_Restore, "Stellt das Admin-Konto in der aktuellen Datenbank wieder her.")
            .Add(eWorkItems.RefreshIndices, "Optimiert alle Indizes mit Optimierungsbedarf.")

            .Add(eWorkItems.UpdateUhrzeitDetailsFromDatum, "Aktualisiert die Werte im Zusatzfeld Uhrzeit nach den Uhrzeitwerten aus dem Feld Datum. Legt bei Bedarf das Zusatzfeld Uhrzeit für die Beobachtung an.")
            .Add(eWorkItems.UpdateUhrzeitDatumFromDetails, "Aktualisiert die Uhrzeit im Feld Datum aus dem Wert im Zusatzfeld Uhrzeit.")
            .Add(eWorkItems.DeleteUhrzeitFromDatum, "Entfernt die Uhrzeit aus dem Feld Datum.")
            .Add(eWorkItems.BatBase_KorrekturInformationen, "Berechnung der Korrektur-Informationen für Beringungen und Wiederfunde. Diese Funktion prüft die enthaltenen Beobachtungen auf Fehler. Diese Funktion wird nur für Beobachtungen mit Berechnungsbedarf durchgeführt.")
            .Add(eWorkItems.CreateConnectionString, "Formular um einen Connection-String für eine Datenbank zu erstellen.")
            .Add(eWorkItems.GetEncryptedConnectionString, "Funktion um Connection-String für eine Datenbank zu verschlüsseln.")
            .Add(eWorkItems.GetEncryptedServicePassword, "Funktion um das Kennwort für einen WMS/WMTS-Dienst für die Konfigurationsdatei zu verschlüsseln.")
            .Add(eWorkItems.GMapDataBase, "Führt die Datenpflege für WebTile-Cache-Datenbanken durch. Dabei wird die Datenbank auf das in den Optionen eingestellte maximale Kachelalter und die maximale Kachelanzahl geprüft.")
            ' The second paragraph states that running this item resets the flag recording that
            ' maintenance is due after a data import.
            .Add(eWorkItems.AfterImportDataBase, "Führt die notwendige Datenpflege nach einem Datenimport durch." & Chr(13) & Chr(10) & "Diese Datenpflege setzt den Status über die Notwendigkeit einer Datenpflege nach einem Datenimport zurück.")
            .Add(eWorkItems.CheckWMSServices, "Prüft die Verfügbarkeit der konfigurierten WMS-Dienste.")
            .Add(eWorkItems.ClearLastDataBases, "Leert die Liste der zuletzt verwendeten Datenbanken.")
            .Add(eWorkItems.CheckFFHData, "Prüft die Angabe von Werten für Merkmale des FFH-Monitoring." & Chr(13) & Chr(10) & "Bei Bedarf werden Werte für Merkmale aus einer vorhandenen Bewertung ergänzt.")
            ' The string is concatenated with & across three source lines, using implicit line
            ' continuation after the operator. The result has four paragraphs, the last of which
            ' advises making a database backup first.
            .Add(eWorkItems.UpdateFFHData, "Prüft die Gültigkeit von Bewertungsmerkmalen für den aktuellen Berichtszeitraum." & Chr(13) & Chr(10) & "Bei Bedarf werden die Daten den für das jeweilige Jahr gültigen Bewertungsmerkmalen zugeordnet." & Chr(13) & Chr(10) &
                      "Zusätzlich werden doppelte Bewertungsmerkmale gelöscht, wenn diese identische Informationen enthalten." & Chr(13) & Chr(10) &
                      "Es wird empfohlen vor dem Ausführen dieser Funktion ein Backup der Datenbank zu erstellen.")
            .Add(eWorkItems.UpdateLocalRefXFile, "Aktualisiert die lokale MultiBaseCS.mbrefx Datei.")
            .Add(eWorkItems.CreateSQLEmptyDB, "Erzeugt ein SQL-Script zum Löschen aller Daten in Datentabellen aus einer MultiBaseCS Datenbank.")
            .Add(eWorkItems.CreateSQLEmptyDBLarge, "Erzeugt ein SQL-Script zum Löschen aller Daten in Datentabellen aus einer MultiBaseCS großen Datenbank. Dieses Script muss ggf. mehrfach ausgeführt werden.")
            .Add(eWorkItems.EmptyDB, "Löscht alle Daten in Datentabellen aus der aktuellen Datenbank.")
            ' The 1000 m maximum distance is only stated in the text; nothing in this method
            ' computes or enforces it.
            .Add(eWorkItems.CalculateRegionenBundesland, "Berechnet die Zuordnung zu einem Bundesland und stellt die Daten in der Tabelle tblDatenRegionen bereit. Die Maximale Entfernung beträgt bei dieser Berechnung 1000m.")
            .Add(eWorkItems.ReduceTransferProtokoll, "Verkleinert das Transaktionsprotokoll.")
            .Add(eWorkItems.SetPicturePathDatabase, "Legt das Verzeichnis für Bilder und Dokumente für diese Datenbank fest.")
            ' This is the last description. After this line both collections hold the same 59
            ' keys.
            .Add(eWorkItems.ShowApplicationConfigItems, "Zeigt alle Einstellungen einer Anwendungskonfiguration an.")
        End With
#End If
    End Sub


    ''' <summary>
    ''' Methode zum Prüfen ob ein als Workitem angegebener Wert eine Serviceüberprüfung ist
    ''' </summary>
    ''' <param name="WorkItem">Das Workitem</param>
    ''' <returns>Ist ein Servicebefehl</returns>
    Public Function WorkItemIsServiceFunction(ByVal WorkItem As eWorkItems) As Boolean

        ' This is a pure membership test over fixed enum values, independent of the two text
        ' collections. All 25 values listed here also have a title and a description in AddData.
        Select Case WorkItem
            ' Each of the 25 Case branches returns True on its own; one Case with a
            ' comma-separated list would behave the same. For example, DetailFields_Delete returns
            ' True here, while CheckWMSServices matches no Case and reaches the final Return
            ' False.
            Case eWorkItems.DetailFields_Delete
                Return True
            Case eWorkItems.DetailFields_Rename
                Return True
            ' Both SQL-batch variants count as service functions, whatever their error mode.
            Case eWorkItems.ImportSQLBatchFailOnError
                Return True
            Case eWorkItems.ImportSQLBatch
                Return True
            Case eWorkItems.CreatePRJ
                Return True
            Case eWorkItems.NoUsedItems_Delete
                Return True
            Case eWorkItems.NoUsedItems_Invisible
                Return True
            Case eWorkItems.DuplicateItems_Delete
                Return True
            Case eWorkItems.ImportShapeInfos
                Return True
            Case eWorkItems.GetArtenMapping
                Return True
            Case eWorkItems.CreateMapTiles
                Return True
            Case eWorkItems.BirdBase_CheckBeringungWithLostRings
                Return True
            ' Both admin-account items count as service functions.
            Case eWorkItems.Admin_Delete
                Return True
            Case eWorkItems.Admin_Restore
                Return True
            Case eWorkItems.RefreshIndices
                Return True
            Case eWorkItems.ReduceTransferProtokoll
                Return True
            ' Only the delete-time item of the three time-related items is listed.
            ' UpdateUhrzeitDetailsFromDatum and UpdateUhrzeitDatumFromDetails fall through to
            ' False.
            Case eWorkItems.DeleteUhrzeitFromDatum
                Return True
            Case eWorkItems.CreateConnectionString
                Return True
            Case eWorkItems.GetEncryptedConnectionString
                Return True
            Case eWorkItems.GetEncryptedServicePassword
                Return True
            ' UpdateFFHData returns True, while CheckFFHData is not listed and returns False.
            Case eWorkItems.UpdateFFHData
                Return True
            ' Both script-generating variants for emptying the database are listed, together with
            ' EmptyDB itself.
            Case eWorkItems.CreateSQLEmptyDB
                Return True
            Case eWorkItems.CreateSQLEmptyDBLarge
                Return True
            Case eWorkItems.EmptyDB
                Return True
            Case eWorkItems.SetPicturePathDatabase
                Return True

        End Select

        ' Reached for every value without a matching Case, including any enum member that has no
        ' Case here. Such work items are treated as non-service until a Case is added.
        Return False

    End Function

End Class
