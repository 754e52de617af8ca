' Collects the settings for one export run from the user before anything is written. A first
' Select on _Type and the open database can end the call at once. Otherwise a second Select on
' _Type prepares a wizard or save dialog, shows it modally and, only on OK, copies its values into
' _FileName, _EPSG, _DataSourceMode, _Places and the settings object for that type. Paired types,
' such as species and habitat variants or shape and GeoPackage variants, share one settings object
' and are told apart by a flag or a wizard mode set in the branch. Some branches return inside
' their case, and others fall through to the final Return True.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents

Partial Public Class clsExport

    ''' <summary>
    ''' Shows the wizard that matches _Type and stores the user's choices in this export's
    ''' fields and settings objects. Returns True when the user confirmed. Returns False on a
    ''' cancelled dialog, a blank CSV file name or a refused online storage export.
    ''' </summary>
    Public Function ShowAssistent() As Boolean

        ' This check runs before any wizard is created. For these two types the user sees no
        ' dialog when the open database is SQLite, and the call returns False after the
        ' warning, as if cancelled.
        Select Case _Type
            ' Going by the message shown, these two types write to the MultiBaseCS online
            ' storage, which is refused for an SQLite database. Every other DBMS falls through
            ' to the wizards below.
            Case clsEnums.eExportTypes.MBCS_Online, clsEnums.eExportTypes.MBCS_Online_MasterData
                ' The only case in this inner Select is the eSQLite value of the DBMS enum. With
                ' any other DBMS this Select does nothing, and control goes on to the wizard
                ' dispatch below with no field changed.
                Select Case _App.Database.DBMS

                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLite
                        ' The warning is modal and has only an OK button, so the user can only
                        ' acknowledge it before the method returns. The caption is the application
                        ' title from _App, and the German text is shown exactly as written.
                        MessageBox.Show("Ein Export in den MultiBaseCS-Onlinespeicher aus einer MBCS-Datenbank ist nicht möglich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' No export field has been assigned at this point. A refused online export
                        ' therefore leaves _FileName, _DataSourceMode, _EPSG and every settings
                        ' object exactly as they were before the call, and the caller sees the
                        ' same False as for a cancelled wizard.
                        Return False
                End Select
        End Select

        ' In every case the wizard's values are copied into the export settings only after the
        ' user confirms with OK. A cancel therefore leaves earlier settings and _FileName
        ' untouched. The exceptions are the field lists rebuilt before their dialogs open and
        ' the ExportZentralen flag set ahead of the master data wizard.
        Select Case _Type

            ' In the Darwin Core export, the wizard supplies the target file, the data source mode
            ' and a block of metadata. Nothing is assigned to the wizard before it opens, so it
            ' starts from its own defaults on each call.
            Case clsEnums.eExportTypes.DarwinCore

                ' Each branch builds a new wizard and hands it the application object, so no
                ' dialog state is kept from an earlier call. Any starting value a wizard needs is
                ' assigned explicitly before ShowDialog, as some later branches do with the field
                ' list or a stored selection.
                Dim f As New Assistents.DevEx.frmAssiExportDarwinCore(_App)
                With f
                    ' ShowDialog blocks until the wizard closes. Only DialogResult.OK counts as
                    ' confirmed. Cancel, closing the window or any other result skips the whole
                    ' block and reaches the Return False after the With, with nothing stored.
                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .FileName
                        _DataSourceMode = .DataSourceModus
                        ' The metadata values are written through the Properties_Export_DarwinCore
                        ' member. Most other branches assign the underscore field of their own
                        ' settings object directly.
                        Properties_Export_DarwinCore.MetaData_Nachname = .MetaData_Nachname
                        Properties_Export_DarwinCore.MetaData_Vorname = .MetaData_Vorname
                        Properties_Export_DarwinCore.MetaData_Titel = .MetaData_Titel
                        Properties_Export_DarwinCore.MetaData_Beschreibung = .MetaData_Beschreibung
                        Properties_Export_DarwinCore.MetaData_Organisation = .MetaData_Organisation
                        Properties_Export_DarwinCore.MetaData_Position = .MetaData_Position
                        Properties_Export_DarwinCore.MetaData_EMail = .MetaData_EMail
                        Properties_Export_DarwinCore.MetaData_License = .MetaData_License
                        Properties_Export_DarwinCore.MetaData_GeographischeBeschreibung = .MetaData_GeographischeBeschreibung
                        ' The four Is* switches are copied one to one from the wizard, with no
                        ' check on how they combine. Their effect on the written data depends on
                        ' the code that reads these settings when the export runs.
                        Properties_Export_DarwinCore.IsUseHerausgabe = .IsUseHerausgabe
                        Properties_Export_DarwinCore.IsUseVerwendung = .IsUseVerwendung
                        Properties_Export_DarwinCore.IsExportBehoerdenintern = .IsExportBehoerdenintern
                        Properties_Export_DarwinCore.IsExportBeobachterIDs = .IsExportBeobachterIDs
                        ' Returning inside the With ends the method right after the copy. A
                        ' confirmed Darwin Core export therefore never reaches the shared Return
                        ' True at the end of the method.
                        Return True
                    End If
                End With

                ' This line is reached only when the dialog did not end with OK. By then nothing
                ' has been assigned in this branch, so earlier metadata and switches stay in the
                ' settings object.
                Return False

            ' The two rating CSV types open no wizard, only a save file dialog, so the chosen file
            ' name is their whole configuration. _DataSourceMode, _EPSG and every settings object
            ' are left unchanged by these branches.
            Case clsEnums.eExportTypes.CSV_KBS_Arten

                ' The registry value name is "ExportFile_" followed by the numeric value of
                ' _Type, so each export type remembers its own last path. The suggested file
                ' name starts with today's date in yyyy-MM-dd form, so files from different
                ' days differ and sort by date.
                _FileName = Application.ShowSaveFileDialog("Bewertungsmerkmale (Arten) exportieren", cRegistryName, "ExportFile_" & _Type, "CSV-Dateien (*.csv)|*.csv", 1, ".csv", Now.ToString("yyyy-MM-dd") & "_KBS_Parameter_Arten.csv")
                ' A blank or whitespace-only file name counts as not confirmed.
                If _FileName.Trim = "" Then Return False Else Return True

            ' This branch uses the same save dialog flow as the species variant above and differs
            ' only in title and suggested file name. Each of the two reads and writes its own
            ' registry value, because _Type is part of the value name.
            Case clsEnums.eExportTypes.CSV_KBS_LRT

                ' Unlike the wizard branches, _FileName is overwritten before the check. A dialog
                ' that returns an empty string therefore still replaces whatever file name the
                ' export held, although the call reports False.
                _FileName = Application.ShowSaveFileDialog("Bewertungsmerkmale (LRT) exportieren", cRegistryName, "ExportFile_" & _Type, "CSV-Dateien (*.csv)|*.csv", 1, ".csv", Now.ToString("yyyy-MM-dd") & "_KBS_Parameter_LRT.csv")
                ' For example, a name made only of spaces trims to an empty string and returns
                ' False. Any other text, even without a folder or a .csv extension, returns True,
                ' and the code here checks nothing further.
                If _FileName.Trim = "" Then Return False Else Return True

            ' Both master data types share one wizard class. The file variant stores a target
            ' file, and the online variant stores storage credentials. The SQLite check at the top
            ' has already let the online variant through before this branch runs.
            Case clsEnums.eExportTypes.MBCS_MultiBaseCS_MasterData, clsEnums.eExportTypes.MBCS_Online_MasterData

                ' This is only ever set to True here, and in any other edition the existing
                ' value is left as it was. It is set before the dialog opens, so it stays set
                ' even if the user cancels.
                If Application.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then Properties_Export_MBCS_MultiBaseCS.ExportZentralen = True

                ' The mode is assigned before ShowDialog, the only point where this method can
                ' give the wizard a starting setting. The outer case admits only the two master
                ' data types, so exactly one of the two mode assignments below runs.
                Dim f As New frmAssiExportMBCSMasterData(_App)
                With f

                    Select Case _Type
                        Case clsEnums.eExportTypes.MBCS_MultiBaseCS_MasterData
                            .MBCEExportModus = frmAssiExportMBCSMasterData.eMBCEExportModus.File
                        Case clsEnums.eExportTypes.MBCS_Online_MasterData
                            .MBCEExportModus = frmAssiExportMBCSMasterData.eMBCEExportModus.Online
                    End Select

                    ' On OK the branch first stores the target, either a file or credentials
                    ' depending on _Type, and then the options shared by both modes. On any other
                    ' result nothing from the wizard is kept.
                    If .ShowDialog = DialogResult.OK Then

                        Select Case _Type
                            Case clsEnums.eExportTypes.MBCS_MultiBaseCS_MasterData
                                ' The wizard's file name becomes the export target, and its
                                ' extension alone decides the index and reference flags in the
                                ' Select that follows.
                                _FileName = .FileName
                                ' GetExtension includes the leading dot, and trimming and
                                ' lower-casing make "Export.MBCE" match ".mbce". The .mbce and
                                ' .mbcs files get indexes and references, .mbcx, .mbcex and
                                ' .mbcxe get indexes only, and .xml gets neither. Any other
                                ' extension leaves both flags at their previous values.
                                Select Case System.IO.Path.GetExtension(_FileName).Trim.ToLower
                                    ' Take a path such as Daten.v2.mbcs. Only the last dot counts,
                                    ' so the extension is .mbcs, and both flags become True. A
                                    ' name with no extension yields an empty string, which matches
                                    ' no case and leaves both flags as they were.
                                    Case ".mbce"
                                        _Properties_Export_MBCS_MultiBaseCS.CreateIndexes = True
                                        _Properties_Export_MBCS_MultiBaseCS.ExportReferences = True
                                    Case ".mbcs"
                                        _Properties_Export_MBCS_MultiBaseCS.CreateIndexes = True
                                        _Properties_Export_MBCS_MultiBaseCS.ExportReferences = True
                                    ' The .mbcx case and the .mbcex/.mbcxe case assign identical
                                    ' values: indexes on and references off. They are listed
                                    ' separately, but they behave the same.
                                    Case ".mbcx"
                                        _Properties_Export_MBCS_MultiBaseCS.CreateIndexes = True
                                        _Properties_Export_MBCS_MultiBaseCS.ExportReferences = False
                                    Case ".mbcex", ".mbcxe"
                                        _Properties_Export_MBCS_MultiBaseCS.CreateIndexes = True
                                        _Properties_Export_MBCS_MultiBaseCS.ExportReferences = False
                                    ' In this branch .xml is the only extension that turns index
                                    ' creation off. It also turns references off, so an XML target
                                    ' gets neither.
                                    Case ".xml"
                                        _Properties_Export_MBCS_MultiBaseCS.CreateIndexes = False
                                        _Properties_Export_MBCS_MultiBaseCS.ExportReferences = False
                                End Select
                            ' The online mode takes storage credentials instead of a file, so
                            ' _FileName keeps whatever it held before.
                            Case clsEnums.eExportTypes.MBCS_Online_MasterData
                                ' The four storage values are copied as the wizard returns them.
                                ' The password is held in the settings object next to user name,
                                ' e-mail and description. _FileName is not read or written on this
                                ' path.
                                _Properties_Export_MBCS_MultiBaseCS.MBCSStorage_OnlineDescription = .StorageDescription
                                _Properties_Export_MBCS_MultiBaseCS.MBCSStorage_OnlineEMail = .StorageEMail
                                _Properties_Export_MBCS_MultiBaseCS.MBCSStorage_OnlinePassword = .StoragePassword
                                _Properties_Export_MBCS_MultiBaseCS.MBCSStorage_OnlineUserName = .StorageUserName
                        End Select


                        ' The master data wizard always sets the EmptyDataBase data source,
                        ' whatever was active before.
                        _DataSourceMode = clsEnums.eDataSourceMode.EmptyDataBase
                        ' This branch copies only the lock states, the only-used filters and the
                        ' deleted master data switch. Fields such as Remove_*, FFH_* and
                        ' LockStatus_Beobachtungen, which the full export branch sets, keep
                        ' whatever values they already had.
                        _Properties_Export_MBCS_MultiBaseCS.LockStatus_OrteUndGebiete = .LockStatusOrteUndGebiete
                        _Properties_Export_MBCS_MultiBaseCS.LockStatus_Beobachter = .LockStatusBeobachter
                        _Properties_Export_MBCS_MultiBaseCS.LockStatus_Herkunft = .LockStatusHerkunft
                        ' Each MasterData_OnlyUsed_* flag goes to the settings field with the same
                        ' suffix. The one exception is the wizard's MasterData_OnlyUsed_Orte,
                        ' which is stored in MasterData_OnlyUsed_OrteUndGebiete.
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Atlas = .MasterData_OnlyUsed_Atlas
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Beobachter = .MasterData_OnlyUsed_Beobachter
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Herkunft = .MasterData_OnlyUsed_Herkunft
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_OrteUndGebiete = .MasterData_OnlyUsed_Orte
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Sammlung = .MasterData_OnlyUsed_Sammlung
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Regionen = .MasterData_OnlyUsed_Regionen
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Literatur = .MasterData_OnlyUsed_Literatur
                        _Properties_Export_MBCS_MultiBaseCS.ExportDeleted_Masterdata = .ExportDeleted_Masterdata
                        ' The Return comes after all assignments. A confirmed master data export
                        ' therefore never reaches the method's final Return True, and no later
                        ' branch can add to its settings.
                        Return True
                    End If
                End With

                ' This line is reached on any result other than OK. _FileName and _DataSourceMode
                ' keep their previous values, and so do all wizard-supplied options.
                Return False

            ' This is the full data export, in file or online mode. The online type gets here only
            ' when the SQLite check at the top let it through. Both modes share one settings
            ' object with the master data export.
            Case clsEnums.eExportTypes.MBCS_MultiBaseCS, clsEnums.eExportTypes.MBCS_Online

                ' This wizard and the master data wizard each declare their own nested
                ' eMBCEExportModus enum. The mode below is therefore set with the enum of the
                ' class actually shown.
                Dim f As New Assistents.DevEx.frmAssiExportMBCS(_App)
                With f

                    ' As in the master data branch, the outer case admits only these two types, so
                    ' exactly one mode assignment runs before the dialog opens.
                    Select Case _Type
                        Case clsEnums.eExportTypes.MBCS_MultiBaseCS
                            .MBCEExportModus = Assistents.DevEx.frmAssiExportMBCS.eMBCEExportModus.File
                        Case clsEnums.eExportTypes.MBCS_Online
                            .MBCEExportModus = Assistents.DevEx.frmAssiExportMBCS.eMBCEExportModus.Online
                    End Select

                    ' After OK the target is stored first, then a long list of options common to
                    ' both modes. Every assignment after the inner Select runs for file and online
                    ' alike.
                    If .ShowDialog = DialogResult.OK Then

                        Select Case _Type

                            Case clsEnums.eExportTypes.MBCS_MultiBaseCS

                                ' For example, Export.MBCEX becomes .mbcex after trimming and
                                ' lower-casing, which gives indexes on and references off. An .xml
                                ' target gets neither, and .mbce gets both.
                                _FileName = .FileName
                                ' This wizard recognises only .mbce, .mbcex and .xml. Any
                                ' other extension, .mbcs and .mbcx included, leaves
                                ' CreateIndexes and ExportReferences at their previous values.
                                Select Case System.IO.Path.GetExtension(_FileName).Trim.ToLower
                                    Case ".mbce"
                                        _Properties_Export_MBCS_MultiBaseCS.CreateIndexes = True
                                        _Properties_Export_MBCS_MultiBaseCS.ExportReferences = True
                                    Case ".mbcex"
                                        _Properties_Export_MBCS_MultiBaseCS.CreateIndexes = True
                                        _Properties_Export_MBCS_MultiBaseCS.ExportReferences = False
                                    Case ".xml"
                                        _Properties_Export_MBCS_MultiBaseCS.CreateIndexes = False
                                        _Properties_Export_MBCS_MultiBaseCS.ExportReferences = False
                                End Select

                            ' As in the master data branch, the online mode stores credentials
                            ' and leaves _FileName unchanged.
                            Case clsEnums.eExportTypes.MBCS_Online

                                ' These are the same four credential fields that the master data
                                ' online branch writes, on the same settings object. A run of
                                ' either online export therefore overwrites the credentials the
                                ' other one stored.
                                _Properties_Export_MBCS_MultiBaseCS.MBCSStorage_OnlineDescription = .StorageDescription
                                _Properties_Export_MBCS_MultiBaseCS.MBCSStorage_OnlineEMail = .StorageEMail
                                _Properties_Export_MBCS_MultiBaseCS.MBCSStorage_OnlinePassword = .StoragePassword
                                _Properties_Export_MBCS_MultiBaseCS.MBCSStorage_OnlineUserName = .StorageUserName

                        End Select

                        ' Here the data source mode is taken from the dialog, unlike the
                        ' master data branch, which always uses Stammdaten.
                        _DataSourceMode = .DataSourceModus
                        ' The wizard's RemoveItems_* members map to the Remove_* settings. The two
                        ' additional-field switches below keep their names unchanged on both
                        ' sides.
                        _Properties_Export_MBCS_MultiBaseCS.Remove_Bemerkung = .RemoveItems_Bemerkung
                        _Properties_Export_MBCS_MultiBaseCS.Remove_Beobachter = .RemoveItems_Beobachter
                        _Properties_Export_MBCS_MultiBaseCS.Remove_Bestimmer = .RemoveItems_Bestimmer
                        _Properties_Export_MBCS_MultiBaseCS.Remove_Ortsbezeichnung = .RemoveItems_Ortsbezeichnung
                        _Properties_Export_MBCS_MultiBaseCS.Remove_Zusatzfelder_IDUF = .Remove_Zusatzfelder_IDUF
                        _Properties_Export_MBCS_MultiBaseCS.Remove_Zusatzfelder_UserItems = .Remove_Zusatzfelder_UserItems
                        ' Here both deleted switches are copied, for observations and for master
                        ' data. The master data branch sets only the second one.
                        _Properties_Export_MBCS_MultiBaseCS.ExportDeleted_Beobachtungen = .ExportDeleted_Beobachtungen
                        _Properties_Export_MBCS_MultiBaseCS.ExportDeleted_Masterdata = .ExportDeleted_Masterdata
                        _Properties_Export_MBCS_MultiBaseCS.ExportKorrekturElemente = .ExportKorrekturElemente
                        _Properties_Export_MBCS_MultiBaseCS.IsUseVerwendung = .IsUseVerwendung
                        _Properties_Export_MBCS_MultiBaseCS.IsExportBehoerdenintern = .IsExportBehoerdenintern
                        ' The FFH filter IDs, period, Bundesland value and selection switches are
                        ' copied whatever ExportFFHData holds. Any decision to ignore them is left
                        ' to the code that reads the settings.
                        _Properties_Export_MBCS_MultiBaseCS.FFH_Arten = .Filter_ID_FFHArten
                        _Properties_Export_MBCS_MultiBaseCS.FFH_LRT = .Filter_ID_FFHLRT
                        _Properties_Export_MBCS_MultiBaseCS.FFH_ExportData = .ExportFFHData
                        _Properties_Export_MBCS_MultiBaseCS.FFH_ExportBeobachtungen = .ExportFFHBeobachtungen
                        _Properties_Export_MBCS_MultiBaseCS.FFH_ExportSelectedOrte = .ExportFFHSelectedOrte
                        _Properties_Export_MBCS_MultiBaseCS.FFH_Zeitraum_Ende = .FFHZeitraumEnde
                        _Properties_Export_MBCS_MultiBaseCS.FFH_Zeitraum_Start = .FFHZeitraumStart
                        _Properties_Export_MBCS_MultiBaseCS.FFH_Bundesland = .FFHBundeslandValue
                        ' This branch also copies LockStatus_Beobachtungen, which the master data
                        ' branch does not set. The other three lock states match the master data
                        ' branch.
                        _Properties_Export_MBCS_MultiBaseCS.LockStatus_Beobachtungen = .LockStatusBeobachtungen
                        _Properties_Export_MBCS_MultiBaseCS.LockStatus_OrteUndGebiete = .LockStatusOrteUndGebiete
                        _Properties_Export_MBCS_MultiBaseCS.LockStatus_Beobachter = .LockStatusBeobachter
                        _Properties_Export_MBCS_MultiBaseCS.LockStatus_Herkunft = .LockStatusHerkunft
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Atlas = .MasterData_OnlyUsed_Atlas
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Beobachter = .MasterData_OnlyUsed_Beobachter
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Herkunft = .MasterData_OnlyUsed_Herkunft
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_OrteUndGebiete = .MasterData_OnlyUsed_Orte
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Sammlung = .MasterData_OnlyUsed_Sammlung
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Regionen = .MasterData_OnlyUsed_Regionen
                        _Properties_Export_MBCS_MultiBaseCS.MasterData_OnlyUsed_Literatur = .MasterData_OnlyUsed_Literatur
                        ' The documents file name is copied even when ExportDocuments_ToFile is
                        ' False. A name from an earlier run can therefore be replaced by whatever
                        ' the wizard currently holds.
                        _Properties_Export_MBCS_MultiBaseCS.ExportDocuments_ToFile = .ExportDocuments_ToFile
                        _Properties_Export_MBCS_MultiBaseCS.ExportDocuments_FileName = .ExportDocumentsFileName
                        _Properties_Export_MBCS_MultiBaseCS.AddWorkerItems = .AddWorkerItems
                        ' A confirmed full export returns here, after the last option has been
                        ' copied.
                        Return True
                    End If
                End With

                Return False

            ' The wolf CSV export stores folder, separator, text delimiter and three switches in
            ' its own settings object. _FileName and _EPSG keep their previous values.
            Case clsEnums.eExportTypes.CSV_Wolf

                Dim f As New Assistents.DevEx.frmAssiExportCSVWolf(_App)
                With f

                    If .ShowDialog = DialogResult.OK Then

                        ' The folder from the wizard is stored as is, and this branch does not
                        ' check it.
                        _Properties_Export_CSV_Wolf.ExportFolder = .ExportFolder
                        _Properties_Export_CSV_Wolf.Trennzeichen = .Trennzeichen
                        _Properties_Export_CSV_Wolf.Textbegrenzung = .Textbegrenzung
                        _Properties_Export_CSV_Wolf.OnlyQualityChecked = .OnlyQualityChecked
                        _Properties_Export_CSV_Wolf.IsUseVerwendung = .IsUseVerwendung
                        _Properties_Export_CSV_Wolf.IsExportBehoerdenintern = .IsExportBehoerdenintern
                        ' This export writes to the folder held in its settings rather than to
                        ' _FileName.
                        _DataSourceMode = .DataSourceModus

                        ' OK returns True straight away. A cancel reaches the Return False below
                        ' with the settings object unchanged.
                        Return True
                    End If
                End With

                Return False

            ' The species and habitat PDF branches share one wizard class and one settings object.
            ' The wizard's ExportType is set before ShowDialog, and the same value is written to
            ' the settings after OK.
            Case clsEnums.eExportTypes.PDF_FFH_Arten

                Dim f As New Assistents.DevEx.frmAssiExportFFHPDF(_App)
                With f
                    .ExportType = clsEnums.eFFHExportType.Arten

                    If .ShowDialog = DialogResult.OK Then

                        ' The type is fixed by the branch both when configuring the wizard and
                        ' when storing the result, so the same dialog serves species and
                        ' habitat types.
                        _Properties_Export_FFH_PDF.ExportType = clsEnums.eFFHExportType.Arten
                        _Properties_Export_FFH_PDF.ExportPDFType = .ExportPDFType
                        _Properties_Export_FFH_PDF.ExportModus = .ExportModus
                        _Properties_Export_FFH_PDF.Jahr = .Jahr
                        ' Only ID_Art is copied here. The ID_LRT value stored by an earlier
                        ' habitat run therefore stays in the shared settings object.
                        _Properties_Export_FFH_PDF.ID_Art = .ID_Art
                        ' The PDF export is configured by folder, so neither _FileName nor
                        ' _DataSourceMode is changed in this branch.
                        _Properties_Export_FFH_PDF.FolderPath = .FolderPath
                        _Properties_Export_FFH_PDF.Bundesland = .Bundesland

                        Return True

                    End If
                End With

                Return False

            ' This is the habitat counterpart of the species PDF branch, with the same wizard and
            ' the same settings object.
            Case clsEnums.eExportTypes.PDF_FFH_LRT

                Dim f As New Assistents.DevEx.frmAssiExportFFHPDF(_App)
                With f
                    .ExportType = clsEnums.eFFHExportType.LRT

                    If .ShowDialog = DialogResult.OK Then

                        _Properties_Export_FFH_PDF.ExportType = clsEnums.eFFHExportType.LRT
                        _Properties_Export_FFH_PDF.ExportPDFType = .ExportPDFType
                        _Properties_Export_FFH_PDF.ExportModus = .ExportModus
                        _Properties_Export_FFH_PDF.Jahr = .Jahr
                        ' Only ID_LRT is copied, and ID_Art from any earlier species run stays
                        ' untouched in the shared settings.
                        _Properties_Export_FFH_PDF.ID_LRT = .ID_LRT
                        _Properties_Export_FFH_PDF.FolderPath = .FolderPath
                        _Properties_Export_FFH_PDF.Bundesland = .Bundesland

                        Return True

                    End If
                End With

                Return False

            ' Nothing is assigned to the Excel wizard before it opens, so it starts in the same
            ' state for species and habitat types. Only the branch decides IsExportArten after OK.
            Case clsEnums.eExportTypes.Excel_FFH_Bewertungen_Arten

                Dim f As New Assistents.DevEx.frmAssiExportFFHExcel(_App)
                With f

                    If .ShowDialog = DialogResult.OK Then

                        ' Both Excel monitoring branches share one wizard, and only this flag
                        ' tells the export whether species or habitat types are meant.
                        _Properties_Export_FFH_Excel.IsExportArten = True
                        _Properties_Export_FFH_Excel.Modus = .Modus
                        _Properties_Export_FFH_Excel.Jahr = .Jahr
                        ' The target file comes from the wizard's Filename member. Neither Excel
                        ' monitoring branch changes _DataSourceMode or _EPSG.
                        _FileName = .Filename
                        Return True

                    End If
                End With

                Return False

            Case clsEnums.eExportTypes.Excel_FFH_Bewertungen_LRT

                Dim f As New Assistents.DevEx.frmAssiExportFFHExcel(_App)
                With f

                    If .ShowDialog = DialogResult.OK Then

                        ' In the habitat branch the flag is False. Mode, year and file name are
                        ' copied exactly as in the species branch.
                        _Properties_Export_FFH_Excel.IsExportArten = False
                        _Properties_Export_FFH_Excel.Modus = .Modus
                        _Properties_Export_FFH_Excel.Jahr = .Jahr
                        _FileName = .Filename
                        Return True

                    End If
                End With

                Return False

            ' In the table export, the wizard gets its starting type from the settings. After OK
            ' only the storage identity is read back, so the table type in the settings is not
            ' updated from the dialog.
            Case clsEnums.eExportTypes.Table

                Dim f As New frmAssiExportTable(_App)
                With f
                    ' The wizard opens with the table type already held in the settings. This
                    ' export stores only the storage user, e-mail and description, and sets no
                    ' file name.
                    .Type = _Properties_Export_Table.Table_Type

                    If .ShowDialog = DialogResult.OK Then

                        _Properties_Export_Table.Storage_UserName = .UserName
                        _Properties_Export_Table.Storage_EMail = .EMail
                        _Properties_Export_Table.Storage_Description = .Description

                        ' This is the only path to True in the table branch. On a cancel the
                        ' storage values stay as they were.
                        Return True

                    End If
                End With

                Return False

            ' The BatBase shape export uses the shared shape wizard in its BatBase mode. It reads
            ' target file, coordinate code and data source from it, along with the
            ' BatBase-specific options.
            Case clsEnums.eExportTypes.Shape_BatBase

                Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                With f
                    .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.Shape_BatBase

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .ShapeFile
                        ' _EPSG takes the coordinate reference code chosen in the wizard. Branches
                        ' that do not assign it, such as Darwin Core or the BatBase MDB export,
                        ' leave the previous value in place.
                        _EPSG = .EPSG
                        _DataSourceMode = .DataSourceModus
                        _Properties_Export_Shape_BatBase.ExportModus = .BatBase_ExportModus
                        ' The wizard's names and the settings names differ here:
                        ' BatBase_ID_OrtstypAggregieren is stored as ID_OrtstypAggregiert. The
                        ' other BatBase_* members map by dropping the prefix.
                        _Properties_Export_Shape_BatBase.ID_OrtstypAggregiert = .BatBase_ID_OrtstypAggregieren
                        _Properties_Export_Shape_BatBase.Zentralpunkt_X = .BatBase_Zentralpunkt_X
                        _Properties_Export_Shape_BatBase.Zentralpunkt_Y = .BatBase_Zentralpunkt_Y
                        _Properties_Export_Shape_BatBase.UseAllDataFromRingnummer = .BatBase_UseAllDataFromRingnummer
                        _Properties_Export_Shape_BatBase.UseArtensteckbrief = .BatBase_UseArtensteckbrief
                        _Properties_Export_Shape_BatBase.WinterEnde = .BatBase_WinterEnde
                        _Properties_Export_Shape_BatBase.WinterStart = .BatBase_WinterStart
                        ' The ringing and recovery periods are copied as two separate values. The
                        ' BatBase shape wizard exposes no mode that relates the two periods,
                        ' unlike the mark and CSV BatBase wizards.
                        _Properties_Export_Shape_BatBase.Zeitraum_Beringung = .BatBase_Zeitraum_Beringung
                        _Properties_Export_Shape_BatBase.Zeitraum_Wiederfund = .BatBase_Zeitraum_Wiederfund

                        Return True
                    End If
                End With

                Return False

            ' The Bundesland occurrence export stores only the file, the year and Bundesland.
            ' _DataSourceMode and _EPSG are not touched.
            Case clsEnums.eExportTypes.MDB_Bundeslandvorkommen

                Dim f As New Assistents.DevEx.frmAssiExportBundeslandvorkommen(_App)
                With f

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .Filename
                        _Properties_Export_MDB_Bundeslandvorkommen.Jahr = .Jahr
                        _Properties_Export_MDB_Bundeslandvorkommen.Bundesland = .Bundesland
                        Return True
                    End If
                End With

                Return False

            ' The shape and GeoPackage observation exports share the settings object, the field
            ' list setup and the wizard class. The only difference in this method is the wizard
            ' mode chosen below.
            Case clsEnums.eExportTypes.Shape_Beobachtungen, clsEnums.eExportTypes.GeoPackage_Beobachtungen

                ' The field list is rebuilt from scratch on every call, before the dialog
                ' opens. A list edited in an earlier run is therefore not carried over, and
                ' the new list replaces the old one even if the user cancels. All flags are
                ' assigned before Init is called.
                _Properties_Export_Shape_Beobachtungen.ShapeFieldList = New clsShapeFieldList(_App)
                With _Properties_Export_Shape_Beobachtungen.ShapeFieldList
                    ' The field list type comes first. It is followed by eight insert switches,
                    ' each True for observations, and by UseForAllGUIDs.
                    .FieldListType = clsShapeFieldList.eFieldListType.Beobachtungen
                    .IsInsertOrtsDetails = True
                    .IsInsertShapeData = True
                    .IsInsertDetails = True
                    .IsInsertMonitoringDaten = True
                    .IsInsertAnzahlen = True
                    .IsInsertArtenDetails = True
                    .IsInsertAufnahmeDaten = True
                    .IsInsertAufnahmeDetails = True
                    .UseForAllGUIDs = True
                    .Init()
                End With


                Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                With f

                    ' Both shape types share the same settings object and field list; only the
                    ' wizard's mode differs.
                    Select Case _Type
                        ' Case Else covers Shape_Beobachtungen, the only other value the outer
                        ' case lets in.
                        Case clsEnums.eExportTypes.GeoPackage_Beobachtungen
                            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.GeoPackage_Beobachtungen
                        Case Else
                            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.Shape_Beobachtungen
                    End Select


                    ' The freshly built list is handed to the wizard before it opens, so the
                    ' dialog starts from the full observation configuration.
                    .ShapeFieldList = _Properties_Export_Shape_Beobachtungen.ShapeFieldList

                    If .ShowDialog = DialogResult.OK Then
                        ' The list is read back from the dialog, so the stored list is
                        ' whatever object the dialog holds after OK.
                        _Properties_Export_Shape_Beobachtungen.ShapeFieldList = .ShapeFieldList
                        _Properties_Export_Shape_Beobachtungen.IsUseHerausgabe = .IsUseHerausgabe
                        _Properties_Export_Shape_Beobachtungen.IsUseVerwendung = .IsUseVerwendung
                        _Properties_Export_Shape_Beobachtungen.IsExportBehoerdenintern = .IsExportBehoerdenintern
                        ' The raster accuracy values come from the wizard's Raster* members. They
                        ' are stored with this observation export too, not only with the raster
                        ' export.
                        _Properties_Export_Shape_Beobachtungen.Genauigkeit = .RasterGenauigkeit
                        _Properties_Export_Shape_Beobachtungen.FehlendeGenauigkeit = .RasterFehlendeGenauigkeit
                        ' The layer name is copied for the shape variant as well as for the
                        ' GeoPackage variant, whatever the file format.
                        _Properties_Export_Shape_Beobachtungen.Geopackage_LayerName = .Layername
                        _Properties_Export_Shape_Beobachtungen.AddWorkerItems = .AddWorkerItems
                        _FileName = .ShapeFile
                        _EPSG = .EPSG
                        _DataSourceMode = .DataSourceModus
                        ' A confirmed run returns True here. A cancel leaves the rebuilt list in
                        ' place and returns False below.
                        Return True
                    End If
                End With

                Return False

            ' The Excel observation export reuses the shape wizard and the same nine list
            ' settings, but with list type Excel. Its settings object is separate from the shape
            ' one.
            Case clsEnums.eExportTypes.Excel_Beobachtungen

                ' This is the same rebuild as for the shape export, but with the Excel field
                ' list type. It replaces the previous list even on cancel.
                _Properties_Export_Excel_Beobachtungen.ShapeFieldList = New clsShapeFieldList(_App)
                With _Properties_Export_Excel_Beobachtungen.ShapeFieldList
                    .FieldListType = clsShapeFieldList.eFieldListType.Excel
                    .IsInsertOrtsDetails = True
                    .IsInsertShapeData = True
                    .IsInsertDetails = True
                    .IsInsertMonitoringDaten = True
                    .IsInsertAnzahlen = True
                    .IsInsertArtenDetails = True
                    .IsInsertAufnahmeDaten = True
                    .IsInsertAufnahmeDetails = True
                    .UseForAllGUIDs = True
                    .Init()
                End With

                Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                With f
                    ' The Excel mode tells the shared shape wizard which pages or checks to use
                    ' for this output. The list assigned next is the one just built.
                    .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.Excel_Beobachtungen
                    .ShapeFieldList = _Properties_Export_Excel_Beobachtungen.ShapeFieldList

                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_Excel_Beobachtungen.ShapeFieldList = .ShapeFieldList
                        _Properties_Export_Excel_Beobachtungen.IsUseVerwendung = .IsUseVerwendung
                        _Properties_Export_Excel_Beobachtungen.IsUseHerausgabe = .IsUseHerausgabe
                        _Properties_Export_Excel_Beobachtungen.IsExportBehoerdenintern = .IsExportBehoerdenintern
                        _Properties_Export_Excel_Beobachtungen.AddWorkerItems = .AddWorkerItems
                        ' The Excel target is read from the wizard's ShapeFile member, and an EPSG
                        ' value is stored as well, as in the shape branches.
                        _FileName = .ShapeFile
                        _EPSG = .EPSG
                        _DataSourceMode = .DataSourceModus
                        Return True
                    End If
                End With

                Return False

            ' set aside: clsExport_MDB_Beobachtungen not in the build (another product's data model): Case clsEnums.eExportTypes.MDB_Beobachtungen

                ' ' These are the same flags as the shape observation list. The list is rebuilt
                ' ' and replaced before the dialog opens, even if the user then cancels.
                ' _Properties_Export_MDB_Beobachtungen.ShapeFieldList = New clsShapeFieldList(_App)
                ' With _Properties_Export_MDB_Beobachtungen.ShapeFieldList
                    ' .FieldListType = clsShapeFieldList.eFieldListType.Beobachtungen
                    ' .IsInsertOrtsDetails = True
                    ' .IsInsertShapeData = True
                    ' .IsInsertDetails = True
                    ' .IsInsertArtenDetails = True
                    ' .IsInsertMonitoringDaten = True
                    ' .IsInsertAnzahlen = True
                    ' .IsInsertAufnahmeDaten = True
                    ' .IsInsertAufnahmeDetails = True
                    ' .UseForAllGUIDs = True
                    ' .Init()
                ' End With

                ' Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                ' With f
                    ' .Type = frmAssiExportShape.eExportAssiType.MDB_Beobachtungen
                    ' .ShapeFieldList = _Properties_Export_MDB_Beobachtungen.ShapeFieldList

                    ' If .ShowDialog = DialogResult.OK Then
                        ' _Properties_Export_MDB_Beobachtungen.ShapeFieldList = .ShapeFieldList
                        ' _Properties_Export_MDB_Beobachtungen.IsUseVerwendung = .IsUseVerwendung
                        ' _Properties_Export_MDB_Beobachtungen.IsUseHerausgabe = .IsUseHerausgabe
                        ' _Properties_Export_MDB_Beobachtungen.IsExportBehoerdenintern = .IsExportBehoerdenintern
                        ' _Properties_Export_MDB_Beobachtungen.IsAppendDatabase = .IsAppendDatabase
                        ' _EPSG = .EPSG
                        ' _FileName = .ShapeFile
                        ' _DataSourceMode = .DataSourceModus
                        ' Return True
                    ' End If
                ' End With

                ' Return False

            Case clsEnums.eExportTypes.Shape_Raster

                ' The raster export builds no field list. Raster type, mode and accuracy all come
                ' from the shape wizard in raster mode.
                Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                With f
                    .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.Shape_Raster

                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_Shape_Raster.Genauigkeit = .RasterGenauigkeit
                        _Properties_Export_Shape_Raster.IsUseHerausgabe = .IsUseHerausgabe
                        _Properties_Export_Shape_Raster.IsUseVerwendung = .IsUseVerwendung
                        _Properties_Export_Shape_Raster.IsExportBehoerdenintern = .IsExportBehoerdenintern
                        ' The wizard's Raster member is stored as RasterType, and RasterModus is
                        ' stored under its own name.
                        _Properties_Export_Shape_Raster.RasterType = .Raster
                        _Properties_Export_Shape_Raster.FehlendeGenauigkeit = .RasterFehlendeGenauigkeit
                        _Properties_Export_Shape_Raster.RasterModus = .RasterModus
                        _FileName = .ShapeFile
                        _EPSG = .EPSG
                        _DataSourceMode = .DataSourceModus
                        Return True
                    End If
                End With

                Return False

            ' The shape and GeoPackage place exports share the list setup, the settings object and
            ' the wizard class.
            Case clsEnums.eExportTypes.Shape_Orte, clsEnums.eExportTypes.GeoPackage_Orte

                ' Place lists take only place details, shape data and details; the
                ' observation-specific flags are not set here.
                _Properties_Export_Shape_Orte.ShapeFieldList = New clsShapeFieldList(_App)
                With _Properties_Export_Shape_Orte.ShapeFieldList
                    ' The insert switches not assigned here keep whatever a new clsShapeFieldList
                    ' starts with, so the place list holds fewer content groups than the
                    ' observation list.
                    .FieldListType = clsShapeFieldList.eFieldListType.Orte
                    .IsInsertOrtsDetails = True
                    .IsInsertShapeData = True
                    .IsInsertDetails = True
                    .UseForAllGUIDs = True
                    .Init()
                End With

                Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                With f

                    'NEU: Raumbeo
                    Select Case _Type
                        ' GeoPackage_Orte selects the GeoPackage mode. Every other value here can
                        ' only be Shape_Orte and selects the shape mode.
                        Case clsEnums.eExportTypes.GeoPackage_Orte
                            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.GeoPackage_Orte
                        Case Else
                            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.Shape_Orte
                    End Select


                    .ShapeFieldList = _Properties_Export_Shape_Orte.ShapeFieldList

                    ' There is no Return inside the OK branch, so a confirmed dialog falls
                    ' through to the Return True at the end of the method.
                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .ShapeFile
                        _EPSG = .EPSG
                        _DataSourceMode = .DataSourceModus
                        _Properties_Export_Shape_Orte.ShapeFieldList = .ShapeFieldList
                        ' For places only IsUseVerwendung is copied. IsUseHerausgabe and
                        ' IsExportBehoerdenintern are not read from the wizard in this branch.
                        _Properties_Export_Shape_Orte.IsUseVerwendung = .IsUseVerwendung
                        _Properties_Export_Shape_Orte.Geopackage_LayerName = .Layername
                    Else
                        ' Only the cancel path returns here. The OK path has no Return and
                        ' continues past End Select.
                        Return False
                    End If
                End With


            ' The transposed place export has its own settings object and list, uses the
            ' transposed wizard mode and reads back a year range on OK.
            Case clsEnums.eExportTypes.Shape_Orte_Transponiert

                _Properties_Export_Shape_Orte_Transponiert.ShapeFieldList = New clsShapeFieldList(_App)
                With _Properties_Export_Shape_Orte_Transponiert.ShapeFieldList
                    ' Unlike the plain place export, the transposed list leaves out shape
                    ' data.
                    .FieldListType = clsShapeFieldList.eFieldListType.TransponierteOrte
                    .IsInsertOrtsDetails = True
                    .IsInsertShapeData = False
                    .IsInsertDetails = True
                    .UseForAllGUIDs = True
                    .Init()
                End With

                Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                With f
                    .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.Shape_Transponierte_Orte

                    .ShapeFieldList = _Properties_Export_Shape_Orte_Transponiert.ShapeFieldList

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .ShapeFile
                        _EPSG = .EPSG
                        _DataSourceMode = .DataSourceModus
                        ' The wizard's transposed start and end years become JahrVon and JahrBis.
                        ' No ordering between the two is enforced in this method.
                        _Properties_Export_Shape_Orte_Transponiert.JahrVon = .Transponiert_Jahr_Start
                        _Properties_Export_Shape_Orte_Transponiert.JahrBis = .Transponiert_Jahr_Ende
                        _Properties_Export_Shape_Orte_Transponiert.ShapeFieldList = .ShapeFieldList
                    Else
                        ' As in the place branch, OK falls through to the method's final Return
                        ' True, and a cancel returns False here.
                        Return False
                    End If
                End With

            ' The BatBase MDB export stores target, data source and winter period options, and it
            ' takes no EPSG from the wizard.
            Case clsEnums.eExportTypes.MDB_BatBase

                Dim f As New frmAssiExportMDBBatBase(_App)
                With f

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .FileName
                        _DataSourceMode = .DataSourceModus
                        _Properties_Export_MDB_BatBase.UseAllDataFromRingnummer = .UseAllDataFromRingnummer
                        _Properties_Export_MDB_BatBase.UseArtensteckbrief = .UseArtensteckbrief
                        _Properties_Export_MDB_BatBase.WinterStart = .WinterStart
                        _Properties_Export_MDB_BatBase.WinterEnde = .WinterEnde
                    Else
                        ' A cancel returns False. OK falls through to the final Return True with
                        ' the four BatBase options stored.
                        Return False
                    End If
                End With

            ' In the BatBase mark export, the target file comes from MarkFile. The year range, the
            ' period options and the winter options are copied.
            Case clsEnums.eExportTypes.Mark_BatBase

                Dim f As New Assistents.DevEx.frmAssiExportMark(_App)
                With f

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .MarkFile
                        _DataSourceMode = .DataSourceModus
                        ' Jahr_Start and Jahr_Ende map to StartJahr and EndJahr, the same names
                        ' the CSV BatBase branch uses.
                        _Properties_Export_Mark_BatBase.StartJahr = .Jahr_Start
                        _Properties_Export_Mark_BatBase.EndJahr = .Jahr_Ende
                        ' The description is always set empty here, whatever it held before.
                        _Properties_Export_Mark_BatBase.Beschreibungstext = ""
                        _Properties_Export_Mark_BatBase.UseAllDataFromRingnummer = .UseAllDataFromRingnummer
                        _Properties_Export_Mark_BatBase.Zeitraum_Beringung = .Zeitraum_Beringung
                        _Properties_Export_Mark_BatBase.Zeitraum_Wiederfund = .Zeitraum_Wiederfund
                        ' The mode that relates the ringing and recovery periods is stored next to
                        ' the two period values, so the export can read all three together.
                        _Properties_Export_Mark_BatBase.Zeitraum_ModusBeriWF = .Zeitraum_ModusBeriWF
                        _Properties_Export_Mark_BatBase.UseHalbjahre = .UseHalbjahre
                        _Properties_Export_Mark_BatBase.UseArtensteckbrief = .UseArtensteckbrief
                        _Properties_Export_Mark_BatBase.WinterStart = .WinterStart
                        _Properties_Export_Mark_BatBase.WinterEnde = .WinterEnde
                    Else
                        Return False
                    End If
                End With

            ' The BatBase CSV export takes the widest option set of the BatBase branches. It
            ' includes output mode, winter quarter period mode, metadata text and cofactor
            ' selections.
            Case clsEnums.eExportTypes.CSV_BatBase

                Dim f As New Assistents.DevEx.frmAssiExportCSVBatBase(_App)
                With f

                    If .ShowDialog = DialogResult.OK Then

                        _FileName = .CSVFile
                        _DataSourceMode = .DataSourceModus
                        ' Unlike the mark and MDB BatBase branches, this CSV branch also stores a
                        ' coordinate code from its wizard.
                        _EPSG = .EPSG
                        _Properties_Export_CSV_BatBase.StartJahr = .Jahr_Start
                        _Properties_Export_CSV_BatBase.EndJahr = .Jahr_Ende
                        _Properties_Export_CSV_BatBase.ModusCSVAusgabe = .ModusCSVAusgabe
                        _Properties_Export_CSV_BatBase.Zeitraum_Beringung = .Zeitraum_Beringung
                        _Properties_Export_CSV_BatBase.Zeitraum_Wiederfund = .Zeitraum_Wiederfund
                        _Properties_Export_CSV_BatBase.Zeitraum_ModusBeriWF = .Zeitraum_ModusBeriWF
                        _Properties_Export_CSV_BatBase.ModusZeitraumWinterquartier = .ModusZeitraumWinterquartier
                        _Properties_Export_CSV_BatBase.UseArtensteckbrief = .UseArtensteckbrief
                        _Properties_Export_CSV_BatBase.WinterStart = .WinterStart
                        _Properties_Export_CSV_BatBase.WinterEnde = .WinterEnde
                        _Properties_Export_CSV_BatBase.MetaArt = .MetaArt
                        _Properties_Export_CSV_BatBase.MetaUntersuchungsgebiet = .MetaUntersuchungsgebiet
                        _Properties_Export_CSV_BatBase.MetaBemerkung = .MetaBemerkung
                        _Properties_Export_CSV_BatBase.UseAllDataFromRingnummer = .UseAllDataFromRingnummer
                        ' Both cofactor values come straight from the wizard. Which additional
                        ' fields or user items they select is decided in the dialog.
                        _Properties_Export_CSV_BatBase.CoFaktoren_ID_UF = .CoFaktoren_ID_UF
                        _Properties_Export_CSV_BatBase.CoFaktoren_UserItem = .CoFaktoren_UserItem

                    Else
                        Return False
                    End If
                End With

            ' The range shape export stores only the buffer value in its settings object, besides
            ' the common target, EPSG and data source.
            Case clsEnums.eExportTypes.Shape_Verbreitungsgebiet

                Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                With f
                    .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.Shape_Verbreitungsgebiet

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .ShapeFile
                        _EPSG = .EPSG
                        _DataSourceMode = .DataSourceModus
                        _Properties_Export_Shape_Verbreitungsgebiet.Puffer = .Puffer
                    Else
                        Return False
                    End If
                End With

            Case clsEnums.eExportTypes.XML_Beobachtungen

                ' The field list depends on Export_Type, which must already be set on the
                ' settings before this call. KML, GML and GPX get a list without place
                ' details, shape data, details or counts, while XML gets the fuller
                ' list. For any other value the previous list is kept.
                Select Case _Properties_Export_XML_Beobachtungen.Export_Type

                    ' For GPX, for example, the list type is KML_GML_GPX, and four insert switches
                    ' are set False. The monitoring and species detail switches are not assigned
                    ' at all.
                    Case clsEnums.eExport_XML_Beobachtungen_Type.KML, clsEnums.eExport_XML_Beobachtungen_Type.GML, clsEnums.eExport_XML_Beobachtungen_Type.GPX

                        _Properties_Export_XML_Beobachtungen.ShapeFieldList = New clsShapeFieldList(_App)
                        With _Properties_Export_XML_Beobachtungen.ShapeFieldList
                            .FieldListType = clsShapeFieldList.eFieldListType.KML_GML_GPX
                            .IsInsertOrtsDetails = False
                            .IsInsertShapeData = False
                            .IsInsertDetails = False
                            .IsInsertAnzahlen = False
                            .UseForAllGUIDs = True
                            .Init()
                        End With

                    ' With XML, the list includes place details, details, counts and both
                    ' recording switches, but it still has no shape data.
                    Case clsEnums.eExport_XML_Beobachtungen_Type.XML

                        _Properties_Export_XML_Beobachtungen.ShapeFieldList = New clsShapeFieldList(_App)
                        With _Properties_Export_XML_Beobachtungen.ShapeFieldList
                            .FieldListType = clsShapeFieldList.eFieldListType.XML
                            .IsInsertOrtsDetails = True
                            .IsInsertShapeData = False
                            .IsInsertDetails = True
                            .IsInsertAnzahlen = True
                            .IsInsertAufnahmeDaten = True
                            .IsInsertAufnahmeDetails = True
                            .UseForAllGUIDs = True
                            .Init()
                        End With

                End Select


                Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                With f

                    ' For an Export_Type not listed here, no mode is assigned to the wizard.
                    Select Case _Properties_Export_XML_Beobachtungen.Export_Type
                        Case clsEnums.eExport_XML_Beobachtungen_Type.KML
                            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.XML_Beobachtungen_KML
                        Case clsEnums.eExport_XML_Beobachtungen_Type.GML
                            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.XML_Beobachtungen_GML
                        Case clsEnums.eExport_XML_Beobachtungen_Type.GPX
                            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.XML_Beobachtungen_GPX
                        Case clsEnums.eExport_XML_Beobachtungen_Type.XML
                            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.XML_Beobachtungen_XML
                    End Select


                    ' For an Export_Type outside the four handled values, the wizard gets whatever
                    ' list the settings already held from before.
                    .ShapeFieldList = _Properties_Export_XML_Beobachtungen.ShapeFieldList

                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_XML_Beobachtungen.ShapeFieldList = .ShapeFieldList
                        _Properties_Export_XML_Beobachtungen.IsUseHerausgabe = .IsUseHerausgabe
                        _Properties_Export_XML_Beobachtungen.IsUseVerwendung = .IsUseVerwendung
                        _Properties_Export_XML_Beobachtungen.IsExportBehoerdenintern = .IsExportBehoerdenintern
                        _FileName = .ShapeFile
                        _EPSG = .EPSG
                        _DataSourceMode = .DataSourceModus
                        ' A confirmed XML export returns True here. A cancel keeps the rebuilt
                        ' list and returns False below.
                        Return True
                    End If
                End With

                Return False

            ' The Habides Plus export copies a long list of legal, count and check fields. The
            ' species selection is passed in and read back, and all other fields are only read
            ' back.
            Case clsEnums.eExportTypes.XML_Habides_Plus

                Dim f As New frmAssiExportHabidesPlus(_App)
                With f
                    ' The previous species selection is handed to the wizard so it opens with
                    ' it, and the selection is read back after OK.
                    .IDs_Art = Properties_Export_XML_Habides_Plus.IDs_Art

                    If .ShowDialog = DialogResult.OK Then

                        ' This branch sets the file name only. _DataSourceMode and _EPSG are not
                        ' changed.
                        _FileName = .Filename

                        _Properties_Export_XML_Habides_Plus.AllBirdSpecies = .AllBirdSpecies
                        _Properties_Export_XML_Habides_Plus.AnforderungAnwendungSelektiv = .AnforderungAnwendungSelektiv
                        _Properties_Export_XML_Habides_Plus.AnforderungGeringeBegrenzteAnzahl = .AnforderungGeringeBegrenzteAnzahl
                        _Properties_Export_XML_Habides_Plus.AnforderungUeberwachteBedingungen = .AnforderungUeberwachteBedingungen
                        ' Each AnzahlMax* and AnzahlReal* field is copied under the same name, one
                        ' pair for each kind of count plus the reason and no-values entries.
                        _Properties_Export_XML_Habides_Plus.AnzahlMaxAndere = .AnzahlMaxAndere
                        _Properties_Export_XML_Habides_Plus.AnzahlMaxBegruendung = .AnzahlMaxBegruendung
                        _Properties_Export_XML_Habides_Plus.AnzahlMaxBrutstaetten = .AnzahlMaxBrutstaetten
                        _Properties_Export_XML_Habides_Plus.AnzahlMaxEier = .AnzahlMaxEier
                        _Properties_Export_XML_Habides_Plus.AnzahlMaxIndividuen = .AnzahlMaxIndividuen
                        _Properties_Export_XML_Habides_Plus.AnzahlMaxNester = .AnzahlMaxNester
                        _Properties_Export_XML_Habides_Plus.AnzahlMaxNoValues = .AnzahlMaxNoValues
                        _Properties_Export_XML_Habides_Plus.AnzahlMaxRastplaetze = .AnzahlMaxRastplaetze
                        _Properties_Export_XML_Habides_Plus.AnzahlRealAndere = .AnzahlRealAndere
                        _Properties_Export_XML_Habides_Plus.AnzahlRealBegruendung = .AnzahlRealBegruendung
                        _Properties_Export_XML_Habides_Plus.AnzahlRealBrutstaetten = .AnzahlRealBrutstaetten
                        _Properties_Export_XML_Habides_Plus.AnzahlRealEier = .AnzahlRealEier
                        _Properties_Export_XML_Habides_Plus.AnzahlRealIndividuen = .AnzahlRealIndividuen
                        _Properties_Export_XML_Habides_Plus.AnzahlRealNester = .AnzahlRealNester
                        _Properties_Export_XML_Habides_Plus.AnzahlRealNoValues = .AnzahlRealNoValues
                        _Properties_Export_XML_Habides_Plus.AnzahlRealRastplaetze = .AnzahlRealRastplaetze
                        _Properties_Export_XML_Habides_Plus.Behoerde = .Behoerde
                        _Properties_Export_XML_Habides_Plus.Bemerkungen = .Bemerkungen
                        _Properties_Export_XML_Habides_Plus.ChecksAlternativen = .ChecksAlternativen
                        _Properties_Export_XML_Habides_Plus.ChecksBernerAbkommen = .ChecksBernerAbkommen
                        _Properties_Export_XML_Habides_Plus.ChecksKeineAlternative = .ChecksKeineAlternative
                        _Properties_Export_XML_Habides_Plus.ChecksNichtSchaedlich = .ChecksNichtSchaedlich
                        _Properties_Export_XML_Habides_Plus.ChecksVSRL = .ChecksVSRL
                        _Properties_Export_XML_Habides_Plus.GueltigBis = .GueltigBis
                        _Properties_Export_XML_Habides_Plus.GueltigVon = .GueltigVon
                        ' The species IDs read back here replace the selection passed in before
                        ' the dialog opened. If the user changed nothing, the same selection is
                        ' stored again.
                        _Properties_Export_XML_Habides_Plus.IDs_Art = .IDs_Art
                        _Properties_Export_XML_Habides_Plus.IDs_Befoerderungsmittel = .IDs_Befoerderungsmittel
                        _Properties_Export_XML_Habides_Plus.IDs_Begruendung = .IDs_Begruendung
                        _Properties_Export_XML_Habides_Plus.IDs_Grund = .IDs_Grund
                        _Properties_Export_XML_Habides_Plus.IDs_Methoden = .IDs_Methoden
                        _Properties_Export_XML_Habides_Plus.IDs_Regionen = .IDs_Regionen
                        _Properties_Export_XML_Habides_Plus.IDs_Taetigkeit = .IDs_Taetigkeit
                        _Properties_Export_XML_Habides_Plus.IDs_WeitereTaetigkeit = .IDs_WeitereTaetigkeit
                        _Properties_Export_XML_Habides_Plus.IsSensible = .IsSensible
                        _Properties_Export_XML_Habides_Plus.Kontrollen = .Kontrollen
                        _Properties_Export_XML_Habides_Plus.Lagebeschreibung = .Lagebeschreibung
                        _Properties_Export_XML_Habides_Plus.MethodeWeiteres = .MethodeWeiteres
                        _Properties_Export_XML_Habides_Plus.RechtlicheBegruendung = .RechtlicheBegruendung
                        _Properties_Export_XML_Habides_Plus.Referenznummer = .Referenznummer
                        _Properties_Export_XML_Habides_Plus.ReferenznummerUser = .ReferenznummerUser
                        _Properties_Export_XML_Habides_Plus.TaetigkeitWeitereAngaben = .TaetigkeitWeitereAngaben
                        _Properties_Export_XML_Habides_Plus.UserID = .UserID

                        Return True

                    End If
                End With

                Return False


            ' In the species monitoring XML export, the wizard is set to species mode before it
            ' opens. After OK the target file, the study areas and the species-specific settings
            ' are taken.
            Case clsEnums.eExportTypes.XML_BFN_Monitoring_Arten

                Dim f As New frmAssiExportFFH(_App)
                With f
                    .ExportType = frmAssiExportFFH.eType.Arten

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .Filename
                        ' The study areas chosen in the wizard are kept in _Places for the
                        ' export.
                        _Places = .UGs

                        _Properties_Export_XML_Monitoring_Art.ID_Art = .ID_Art
                        _Properties_Export_XML_Monitoring_Art.Jahr = .Jahr
                        _Properties_Export_XML_Monitoring_Art.BioReg = .BioReg
                        _Properties_Export_XML_Monitoring_Art.Bundesland = .Bundesland
                        ' Exports started from this wizard are never marked as test exports.
                        _Properties_Export_XML_Monitoring_Art.IsTestExport = False
                        _Properties_Export_XML_Monitoring_Art.Personenkennzeichen = .Personenkennzeichen

                        Return True
                    End If
                End With

                Return False


            ' The bulk variant writes to a folder, so neither _FileName nor _Places is set, and it
            ' has a settings object separate from the single export.
            Case clsEnums.eExportTypes.XML_BFN_Monitoring_Arten_Bulk

                Dim f As New Assistents.DevEx.frmAssiExportFFHBulk(_App)
                With f
                    .ExportType = Assistents.DevEx.frmAssiExportFFHBulk.eType.Arten

                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_XML_Monitoring_Art_Bulk.FolderPath = .FolderPath
                        _Properties_Export_XML_Monitoring_Art_Bulk.OnlyBundesmonitoring = .OnlyBundesmonitoring
                        _Properties_Export_XML_Monitoring_Art_Bulk.Jahr = .Jahr
                        _Properties_Export_XML_Monitoring_Art_Bulk.Personenkennzeichen = .Personenkennzeichen
                        Return True
                    End If
                End With

                Return False

            ' This is the habitat counterpart of the species monitoring XML branch, with its own
            ' settings object and ID_LRT in place of ID_Art.
            Case clsEnums.eExportTypes.XML_BFN_Monitoring_LRT

                Dim f As New frmAssiExportFFH(_App)
                With f
                    .ExportType = frmAssiExportFFH.eType.LRT

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .Filename
                        ' _Places is replaced with the study areas chosen in this wizard, just as
                        ' in the species branch.
                        _Places = .UGs

                        _Properties_Export_XML_Monitoring_LRT.ID_LRT = .ID_LRT
                        _Properties_Export_XML_Monitoring_LRT.Jahr = .Jahr
                        _Properties_Export_XML_Monitoring_LRT.BioReg = .BioReg
                        _Properties_Export_XML_Monitoring_LRT.Bundesland = .Bundesland
                        _Properties_Export_XML_Monitoring_LRT.IsTestExport = False
                        _Properties_Export_XML_Monitoring_LRT.Personenkennzeichen = .Personenkennzeichen

                        Return True
                    End If
                End With

                Return False

            Case clsEnums.eExportTypes.XML_BFN_Monitoring_LRT_Bulk

                Dim f As New Assistents.DevEx.frmAssiExportFFHBulk(_App)
                With f
                    ' This is the habitat counterpart of the bulk branch. It uses the same wizard
                    ' in LRT mode and writes its own settings object.
                    .ExportType = Assistents.DevEx.frmAssiExportFFHBulk.eType.LRT

                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_XML_Monitoring_LRT_Bulk.FolderPath = .FolderPath
                        _Properties_Export_XML_Monitoring_LRT_Bulk.OnlyBundesmonitoring = .OnlyBundesmonitoring
                        _Properties_Export_XML_Monitoring_LRT_Bulk.Jahr = .Jahr
                        _Properties_Export_XML_Monitoring_LRT_Bulk.Personenkennzeichen = .Personenkennzeichen
                        Return True
                    End If
                End With

                Return False

            ' Both monitoring shape branches write one shared settings object. After the run, only
            ' the ExportType assigned below tells the two apart.
            Case clsEnums.eExportTypes.Shape_BFN_Monitoring_Arten

                Dim f As New Assistents.DevEx.frmAssiExportFFHShape(_App)
                With f
                    .ExportType = Assistents.DevEx.frmAssiExportFFHShape.eType.Arten

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .FileName
                        _EPSG = .EPSG

                        ' The stored export type is the wizard's own enum value, fixed by the
                        ' branch rather than read back from the dialog.
                        _Properties_Export_Shape_Monitoring.ExportType = Assistents.DevEx.frmAssiExportFFHShape.eType.Arten
                        _Properties_Export_Shape_Monitoring.Jahr = .Jahr
                        _Properties_Export_Shape_Monitoring.OnlyBundesmonitoring = .OnlyBundesmonitoring
                        _Properties_Export_Shape_Monitoring.LayerName = .Layername
                        ' CheckFFHData and OnlyBundesmonitoring are copied as the wizard holds
                        ' them. _DataSourceMode is not changed in either monitoring shape branch.
                        _Properties_Export_Shape_Monitoring.CheckFFHData = .CheckFFHData
                        Return True
                    End If
                End With

                Return False

            Case clsEnums.eExportTypes.Shape_BFN_Monitoring_LRT

                Dim f As New Assistents.DevEx.frmAssiExportFFHShape(_App)
                With f
                    .ExportType = Assistents.DevEx.frmAssiExportFFHShape.eType.LRT

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .FileName
                        _EPSG = .EPSG
                        _Properties_Export_Shape_Monitoring.ExportType = Assistents.DevEx.frmAssiExportFFHShape.eType.LRT
                        _Properties_Export_Shape_Monitoring.Jahr = .Jahr
                        _Properties_Export_Shape_Monitoring.OnlyBundesmonitoring = .OnlyBundesmonitoring
                        _Properties_Export_Shape_Monitoring.LayerName = .Layername
                        _Properties_Export_Shape_Monitoring.CheckFFHData = .CheckFFHData
                        Return True
                    End If
                End With

                Return False

            ' Only the species variant of the distribution Excel export is handled here. It stores
            ' a minimum year and Bundesland next to file and data source.
            Case clsEnums.eExportTypes.Excel_BFN_Monitoring_Arten_Verbreitung

                Dim f As New Assistents.DevEx.frmAssiExportFFHVerbreitung(_App)
                With f
                    .ExportType = Assistents.DevEx.frmAssiExportFFHVerbreitung.eType.Arten

                    If .ShowDialog = DialogResult.OK Then
                        _FileName = .Filename
                        _DataSourceMode = .DataSourceModus
                        _Properties_Export_Excel_BFN_Monitoring_Art_Verbreitung.MinJahr = .MinJahr
                        _Properties_Export_Excel_BFN_Monitoring_Art_Verbreitung.Bundesland = .Bundesland
                        Return True
                    End If
                End With

                Return False

            ' set aside: eExportTypes declares no exp_Shape_FFH_Area and eExportAssiType no Shape_FFH_Area; no exporter for it exists (format of another version): Case clsEnums.eExportTypes.exp_Shape_FFH_Area
                ' Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                ' With f
                    ' .Type = frmAssiExportShape.eExportAssiType.Shape_FFH_Area

                    ' If .ShowDialog = DialogResult.OK Then
                        ' _FileName = .ShapeFile
                        ' _DataSourceMode = .DataSourceModus
                    ' Else
                        ' Return False
                    ' End If
                ' End With

            ' set aside: eExportTypes declares no exp_Shape_Verbreitungshinweise and eExportAssiType no Shape_Verbreitungshinweise; no exporter for it exists (format of another version): Case clsEnums.eExportTypes.exp_Shape_Verbreitungshinweise

                ' Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                ' With f
                    ' .Type = frmAssiExportShape.eExportAssiType.Shape_Verbreitungshinweise

                    ' If .ShowDialog = DialogResult.OK Then
                        ' _FileName = .ShapeFile
                        ' _DataSourceMode = .DataSourceModus
                        ' _Properties_Export_XML_FlorWin.IsUseHerausgabe = .IsUseHerausgabe
                        ' _Properties_Export_XML_FlorWin.IsUseVerwendung = .IsUseVerwendung
                        ' _Properties_Export_XML_FlorWin.IsExportBehoerdenintern = .IsExportBehoerdenintern
                    ' Else
                        ' Return False
                    ' End If
                ' End With

            Case clsEnums.eExportTypes.BirdBase

                ' The BirdBase export stores a main file name and an export type. It also stores
                ' separate FileName_Beringungen and FileName_Wiederfunde values taken from the
                ' wizard.
                Dim f As New frmAssiExportBirdBase(_App)
                With f
                    ' The current master data choice is passed in as the wizard's starting
                    ' value and is not read back afterwards.
                    .Export_Stammdaten = Properties_Export_BirdBase.Export_Stammdaten

                    If .ShowDialog = DialogResult.OK Then

                        _FileName = .Filename
                        _Properties_Export_BirdBase.Export_Type = .ExportType
                        _Properties_Export_BirdBase.FileName_Beringungen = .Filename_Beringungen
                        _Properties_Export_BirdBase.FileName_Wiederfunde = .Filename_Wiederfunde
                        _DataSourceMode = .DataSourceModus
                    Else
                        ' The cancel path returns False here. OK falls through to the final Return
                        ' True, and Export_Stammdaten is left as it was.
                        Return False
                    End If
                End With

            ' The wizard depends on the ExportType already set on the MBFiles settings.
            ' Observations use the shape wizard, and places and areas use the MBFiles wizard.
            Case clsEnums.eExportTypes.MBFiles
                Select Case Properties_Export_MBFiles.ExportType
                    Case clsExport_MBFiles_Properties.eExportType.Beobachtungen

                        Dim f As New Assistents.DevEx.frmAssiExportShape(_App)
                        With f
                            .Type = Assistents.DevEx.frmAssiExportShape.eExportAssiType.PictureDocuments

                            If .ShowDialog = DialogResult.OK Then
                                ' Only the file and the data source are stored on the observation
                                ' path. UseTimeLine and UseJournal keep their previous values.
                                _FileName = .ShapeFile
                                _DataSourceMode = .DataSourceModus
                            Else
                                Return False
                            End If
                        End With

                    Case clsExport_MBFiles_Properties.eExportType.OrteUndGebiete

                        Dim f As New frmAssiExportMBFiles(_App)
                        With f

                            If .ShowDialog = DialogResult.OK Then
                                _FileName = .Filename
                                ' The timeline and journal options are stored only for the
                                ' places and areas export.
                                Properties_Export_MBFiles.UseTimeLine = .UseTimeLineItems
                                Properties_Export_MBFiles.UseJournal = .UseJournalItems

                            Else
                                ' A cancel on either MBFiles path returns False. OK falls through
                                ' to the final Return True.
                                Return False
                            End If
                        End With
                End Select

            ' The cloud wizard also gets _App through its Application property after construction.
            ' Only user name, password and data source mode are read back.
            Case clsEnums.eExportTypes.MBCS_Cloud

                Dim f As New Assistents.DevEx.frmAssiExportCloud(_App)
                With f
                    .Application = _App
                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_Cloud.Username = .Username
                        _Properties_Export_Cloud.Password = .Password
                        _DataSourceMode = .DataSourceModus
                    Else
                        Return False
                    End If
                End With

            ' As in the cloud branch, credentials and data source mode are copied. The password is
            ' read from the wizard's PasswordMD5 member and stored under the same name.
            Case clsEnums.eExportTypes.REST_Naturgucker

                Dim f As New frmAssiExportNaturgucker(_App)
                With f
                    .Application = _App
                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_REST_Naturgucker.EMailAdresse = .EMailAdresse
                        _Properties_Export_REST_Naturgucker.PasswordMD5 = .PasswordMD5
                        _DataSourceMode = .DataSourceModus
                    Else
                        Return False
                    End If
                End With

            ' Four connection values and the data source mode are stored. No file name or
            ' coordinate code is involved.
            Case clsEnums.eExportTypes.REST_InSax

                Dim f As New Assistents.DevEx.frmAssiExportInSax(_App)
                With f
                    .Application = _App
                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_REST_InSax.EMailAdresse = .EMailAdresse
                        _Properties_Export_REST_InSax.Password = .Password
                        _Properties_Export_REST_InSax.ClientID = .ClientID
                        _Properties_Export_REST_InSax.PortalName = .PortalName
                        _DataSourceMode = .DataSourceModus
                    Else
                        Return False
                    End If
                End With

            ' Portal, survey, species mapping and the UseNoRealObservers switch are read back
            ' together with the credentials. The IDs and display names are stored as separate
            ' values.
            Case clsEnums.eExportTypes.REST_Werbeo

                Dim f As New frmAssiExportWerbeo(_App)
                With f
                    .Application = _App
                    ' The data filter from the settings is passed to the wizard before it
                    ' opens.
                    .GUID_Daten_Filter = _Properties_Export_REST_Werbeo.GUID_Daten_Filter
                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_REST_Werbeo.EMailAdresse = .EMailAdresse
                        _Properties_Export_REST_Werbeo.Password = .Password
                        _Properties_Export_REST_Werbeo.ID_Portal = .ID_Portal
                        _Properties_Export_REST_Werbeo.PortalName = .PortalName
                        _Properties_Export_REST_Werbeo.ID_Survey = .ID_Survey
                        _Properties_Export_REST_Werbeo.SurveyName = .SurveyName
                        _Properties_Export_REST_Werbeo.ArtMapping = .ArtMapping
                        _Properties_Export_REST_Werbeo.UseNoRealObservers = .UseNoRealObservers
                        ' This is always False for exports started from this wizard, whatever
                        ' value it held before.
                        _Properties_Export_REST_Werbeo.FailOnError = False
                        _DataSourceMode = .DataSourceModus
                    Else
                        Return False
                    End If
                End With

            ' Username, password and NoRingingData are read back, and the data source mode is
            ' taken from the wizard.
            Case clsEnums.eExportTypes.REST_Batlas
                Dim f As New Assistents.DevEx.frmAssiExportBatlas(_App)
                With f
                    .Application = _App
                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_REST_Batlas.Username = .Username
                        _Properties_Export_REST_Batlas.Password = .Password
                        _Properties_Export_REST_Batlas.NoRingingData = .NoRingingData
                        ' IsDry is always False for runs started from this wizard.
                        _Properties_Export_REST_Batlas.IsDry = False
                        _DataSourceMode = .DataSourceModus
                    Else
                        Return False
                    End If
                End With

            ' Unlike the cloud and the other REST branches above, this branch does not assign the
            ' wizard's Application property and passes _App only to the constructor.
            Case clsEnums.eExportTypes.REST_Coleoweb

                Dim f As New frmAssiExportColeoweb(_App)
                With f
                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_REST_Coleoweb.Benutzername = .Benutzername
                        _Properties_Export_REST_Coleoweb.PasswordMD5 = .PasswordMD5
                        _DataSourceMode = .DataSourceModus
                    Else
                        Return False
                    End If
                End With

            ' The date range, the observer GUID and the ChangedBeobachtungen switch are stored
            ' along with the credentials.
            Case clsEnums.eExportTypes.REST_Ornitho

                Dim f As New frmAssiExportOrnitho(_App)
                With f
                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_REST_Ornitho.EMailAdresse = .EMailAdresse
                        _Properties_Export_REST_Ornitho.Password = .Password
                        _Properties_Export_REST_Ornitho.GUID_Beobachter = .GUID_Beobachter
                        _Properties_Export_REST_Ornitho.DatumEnde = .DatumEnde
                        _Properties_Export_REST_Ornitho.DatumStart = .DatumStart
                        _Properties_Export_REST_Ornitho.ChangedBeobachtungen = .ChangedBeobachtungen
                        _DataSourceMode = .DataSourceModus
                    Else
                        Return False
                    End If
                End With

            ' The Insectis MDB export stores two switches, the data source mode and the target
            ' file. OK falls through to the final Return True.
            Case clsEnums.eExportTypes.MDB_Insectis

                Dim f As New frmAssiExportMDBInsectis(_App)
                With f
                    If .ShowDialog = DialogResult.OK Then
                        _Properties_Export_Insectis.IsUseVerwendung = .IsUseVerwendung
                        _Properties_Export_Insectis.IsExportBehoerdenintern = .IsExportBehoerdenintern
                        _DataSourceMode = .DataSourceModus
                        _FileName = .FileName
                    Else
                        Return False
                    End If
                End With

        End Select
        ' Every branch that does not return inside its own case ends here, so a confirmed
        ' dialog in those branches yields True. An export type not listed above also yields
        ' True without showing any wizard. So does an MBFiles export type other than the two
        ' handled.
        Return True
    End Function

End Class
