' Collects the settings for one import run and then closes that run out, as part of the clsImport
' class. ShowAssistent picks the wizard or file dialog that fits the current import Type and shows
' it over the main window. On OK it copies the user's choices into the matching
' Properties_Import_* object, FileName or OverwriteData, which the import code reads later. It
' starts the "Import" busy state itself: each cancel or refusal ends that state and returns False,
' while a True result leaves it running for the import that follows. RollBack and Commit are the
' two ways to finish that import; each settles any open database transaction, stops the import and
' ends the busy state, and Commit then stores a commit flag on the import record.
Imports System.Runtime.InteropServices
Imports NORNERIO.Standard.BaseClasses
Imports Microsoft.VisualBasic.FileIO
Imports Oracle.ManagedDataAccess.Client
Imports DocumentFormat.OpenXml.Drawing

Partial Public Class clsImport


    ''' <summary>
    ''' Returns True when the import may go ahead with the settings just gathered, and False when
    ''' the user cancelled or this type is refused. Any Type with no Case below, and
    ''' MDB_Beobachtungen, shows nothing and returns True with the settings left as they were.
    ''' </summary>
    Public Function ShowAssistent() As Boolean

        ' Only the Insectis branch uses this. It holds the last database path remembered for the
        ' chosen variant, so the file dialog can open in that folder.
        Dim Path As String = ""

        ' Started once for all branches. Here the matching BusyEnd is called only on the False
        ' paths. On True the busy state stays on until RollBack or Commit ends it after the
        ' import.
        Application.BusyStart("Import")

        ' Type is the import kind already set on this object, and it alone chooses the dialog. A
        ' value with no Case falls through to the final Return True.
        Select Case Type

            ' This type is refused outright: no dialog is shown, and the busy state is ended
            ' before returning False.
            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.MBCS_Datenkonverter

                Application.BusyEnd("Import")
                Return False

            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.DarwinCore

                ' Each wizard branch follows the same pattern. It builds the form with the
                ' application object and shows it modally over the main window. On OK it copies
                ' the form's results, and on any other result it ends the busy state and returns
                ' False.
                Dim ass As New Assistents.frmAssiImportDarwinCore(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        ' The multimedia and occurrence tables are handed over as the wizard
                        ' loaded them, together with the field and value mappings chosen for them.
                        Properties_Import_DarwinCore.Datatable_MultiMedia = .Datatable_MultiMedia
                        Properties_Import_DarwinCore.DataTable_Occurrence = .DataTable_Occurrence
                        Properties_Import_DarwinCore.FieldMapping = .FieldMapping
                        Properties_Import_DarwinCore.ValueMapping = .ValueMapping
                        Properties_Import_DarwinCore.FieldName_Art = .FieldName_Art
                        ' The ID field name comes from the wizard's occurrence-table setting, so
                        ' it names a column of the occurrence table handed over just above.
                        Properties_Import_DarwinCore.FieldName_ID = .Datatable_Occurrence_IDFieldName
                        Properties_Import_DarwinCore.UserFields = .UserFields

                        FileName = .FileName

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With


            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.Biofliege

                Dim ass As New Assistents.DevEx.frmAssiImportBiofliege(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        ' Only the connection string and the year are taken from this wizard.
                        Properties_Import_Biofliege.ConnectionString = .ConnectionString
                        Properties_Import_Biofliege.Jahr = .Jahr

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With


            Case BaseClasses.clsEnums.eImportTypes.Tables

                Dim ass As New Assistents.DevEx.frmAssiImportTable(Application)
                With ass
                    ' The wizard is told which table type is being imported before it opens.
                    ' Afterwards only the chosen storage ID is read back, so Table_Type itself is
                    ' left unchanged.
                    .Type = Properties_Import_Table.Table_Type
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        Properties_Import_Table.Storage_ID_Storage = .ID_Storage

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With

            Case BaseClasses.clsEnums.eImportTypes.FILE_Beobachtungen

                Dim ass As New Assistents.DevEx.frmAssiImportFileBeobachtungen(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        ' Writes the backing field _FileName directly, whereas the DarwinCore,
                        ' Insectis, Ornitho and Excel branches assign the FileName property.
                        _FileName = .Filename

                        Properties_Import_File_Beobachtungen.CreateOrtszuordnung = .CreateOrtszuordnung
                        Properties_Import_File_Beobachtungen.FieldMapping = .FieldMapping
                        Properties_Import_File_Beobachtungen.ValueMapping = .ValueMapping
                        ' Each FieldName_* value is the source column the user picked for that
                        ' location attribute. The wizard's Import_DataTable and Import_Features
                        ' are copied alongside them, so the names refer to columns of that data.
                        Properties_Import_File_Beobachtungen.FieldName_EPSG = .FieldName_EPSG
                        Properties_Import_File_Beobachtungen.FieldName_MTB = .FieldName_MTB
                        Properties_Import_File_Beobachtungen.FieldName_MTBQ = .FieldName_MTBQ
                        Properties_Import_File_Beobachtungen.FieldName_Raster = .FieldName_Raster
                        Properties_Import_File_Beobachtungen.FieldName_Toleranz = .FieldName_Toleranz
                        Properties_Import_File_Beobachtungen.FieldName_X = .FieldName_X
                        Properties_Import_File_Beobachtungen.FieldName_Y = .FieldName_Y
                        Properties_Import_File_Beobachtungen.FieldName_Biotop = .FieldName_Biotop
                        Properties_Import_File_Beobachtungen.FieldName_GUID_Ort = .FieldName_GUID_Ort
                        Properties_Import_File_Beobachtungen.FieldName_Hoehe = .FieldName_Hoehe
                        Properties_Import_File_Beobachtungen.FieldName_Ortsbezeichnung = .FieldName_Ortsbezeichnung
                        Properties_Import_File_Beobachtungen.FieldName_OrtsbezeichnungZusatz = .FieldName_OrtsbezeichnungZusatz
                        Properties_Import_File_Beobachtungen.FieldName_Region = .FieldName_Region
                        Properties_Import_File_Beobachtungen.Import_DataTable = .Import_DataTable
                        Properties_Import_File_Beobachtungen.Import_Features = .Import_Features
                        Properties_Import_File_Beobachtungen.Standard_EPSG = .Standard_EPSG
                        Properties_Import_File_Beobachtungen.Standard_ID_Toleranz = .Standard_ID_Toleranz
                        Properties_Import_File_Beobachtungen.TableName = .TableName
                        Properties_Import_File_Beobachtungen.EscapeOptimizeBeobachterNames = .EscapeOptimizeBeobachterNames
                        ' Forced to True whatever the wizard shows, so this setting is not a user
                        ' choice on this path.
                        Properties_Import_File_Beobachtungen.ImportItemsWithoutCoords = True

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With


            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.FischartenKataster

                Dim ass As New Assistents.frmAssiImportFischartenkataster(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        _FileName = .FileName
                        ' Here OverwriteData follows the wizard's ChangedProbestellen answer, not
                        ' a changed-observations flag as in the REST branches.
                        OverwriteData = .ChangedProbestellen
                        Properties_Import_FischartenKataster.PufferToleranz = .ToleranzGewaesserzuordnung
                        Properties_Import_FischartenKataster.UpdateProbestellenzuordnung = .UpdateProbestellenzuordnung

                        ' Builds a SQL filter on the year of the sampling date. For example, Jahr
                        ' 2015 yields "YEAR(probestelle.psDatum)=2015", while a year of 0 or below
                        ' clears the filter.
                        If .Jahr > 0 Then
                            Properties_Import_FischartenKataster.FischkatasterWhereClause = "YEAR(probestelle.psDatum)=" & .Jahr
                        Else
                            Properties_Import_FischartenKataster.FischkatasterWhereClause = ""
                        End If

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With


            ' Four MBCS source kinds share one wizard. Online and File first resolve their source
            ' through SetImportDataBase, while UDL and Files skip that step and go straight to the
            ' wizard.
            Case BaseClasses.clsEnums.eImportTypes.MBCS_Online, BaseClasses.clsEnums.eImportTypes.MBCS_Files, BaseClasses.clsEnums.eImportTypes.MBCS_UDL, BaseClasses.clsEnums.eImportTypes.MBCS_File

                Select Case Type

                    Case BaseClasses.clsEnums.eImportTypes.MBCS_Online

                        ' Online passes the ImportMBCEAsDataset setting, so the source may end up
                        ' in DataBase or in Dataset. If the call reports failure, the import is
                        ' abandoned and the busy state is ended.
                        If Not Application.NetObjects.Functions.SetImportDataBase(Application, FileName, Properties_Import_MBCS_MultiBaseCS.ImportMBCEAsDataset, Properties_Import_MBCS_MultiBaseCS.DataBase, Properties_Import_MBCS_MultiBaseCS.Dataset, True, "") Then
                            Application.BusyEnd("Import")
                            Return False
                        End If


                    Case BaseClasses.clsEnums.eImportTypes.MBCS_File

                        ' File passes False for the dataset option and otherwise makes the same
                        ' call as Online, with the same abandon-on-failure handling.
                        If Not Application.NetObjects.Functions.SetImportDataBase(Application, FileName, False, Properties_Import_MBCS_MultiBaseCS.DataBase, Properties_Import_MBCS_MultiBaseCS.Dataset, True, "") Then
                            Application.BusyEnd("Import")
                            Return False
                        End If

                End Select

                ' The wizard is kept in the class field _Assi_ImportMBCS rather than in a local
                ' variable, so it stays reachable from other members of the class after this
                ' method returns.
                _Assi_ImportMBCS = New Assistents.DevEx.frmAssiImportMBCS(Application)
                With _Assi_ImportMBCS
                    ' Bulk import is switched on only when the target DBMS is eAccess or
                    ' ePostGreSQL; every other DBMS gets ImportAsBulk False. This is fixed here
                    ' before the wizard opens and is not a wizard answer.
                    Select Case Application.Database.DBMS
                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                            Properties_Import_MBCS_MultiBaseCS.ImportAsBulk = True
                        Case Else
                            Properties_Import_MBCS_MultiBaseCS.ImportAsBulk = False
                    End Select

                    Select Case Type

                        Case BaseClasses.clsEnums.eImportTypes.MBCS_UDL
                            ' UDL opens the wizard in database mode without handing it a database
                            ' object, unlike the Online/File case further down.
                            .ImportModus = Assistents.DevEx.frmAssiImportMBCS.eMBCEImportModus.DataBase

                        Case BaseClasses.clsEnums.eImportTypes.MBCS_Files
                            .ImportModus = Assistents.DevEx.frmAssiImportMBCS.eMBCEImportModus.Files

                            ' ToList copies the file names into a new List, so the wizard gets its
                            ' own collection.
                            .Files = FileNames.ToList


                        Case Else

                            ' After SetImportDataBase, a set DataBase means the source was
                            ' resolved as a database, and only that object is given to the wizard.
                            ' Otherwise the wizard is switched to dataset mode and given Dataset
                            ' instead.
                            If Properties_Import_MBCS_MultiBaseCS.DataBase IsNot Nothing Then
                                .ImportModus = Assistents.DevEx.frmAssiImportMBCS.eMBCEImportModus.DataBase
                                .DataBase = Properties_Import_MBCS_MultiBaseCS.DataBase
                            Else
                                .ImportModus = Assistents.DevEx.frmAssiImportMBCS.eMBCEImportModus.Dataset
                                .Dataset = Properties_Import_MBCS_MultiBaseCS.Dataset
                            End If

                    End Select

                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        ' The Changed*, New* and Delete* settings are copied one-to-one from the
                        ' wizard answers of the same names.
                        Properties_Import_MBCS_MultiBaseCS.ChangedAtlas = .ChangedAtlas
                        Properties_Import_MBCS_MultiBaseCS.ChangedAufnahmen = .ChangedAufnahmen
                        Properties_Import_MBCS_MultiBaseCS.ChangedBeobachter = .ChangedBeobachter
                        Properties_Import_MBCS_MultiBaseCS.ChangedBeobachtungen = .ChangedBeobachtungen
                        Properties_Import_MBCS_MultiBaseCS.ChangedDetails = .ChangedDetails
                        Properties_Import_MBCS_MultiBaseCS.NewDetails = .NewDetails
                        Properties_Import_MBCS_MultiBaseCS.DeleteDetails = .DeleteDetails

                        Properties_Import_MBCS_MultiBaseCS.ChangedHerkunft = .ChangedHerkunft
                        Properties_Import_MBCS_MultiBaseCS.ChangedLiteratur = .ChangedLiteratur
                        Properties_Import_MBCS_MultiBaseCS.ChangedOrte = .ChangedOrte
                        Properties_Import_MBCS_MultiBaseCS.ChangedOrtsdetails = .ChangedOrtsdetails
                        Properties_Import_MBCS_MultiBaseCS.NewOrtsdetails = .NewOrtsdetails
                        Properties_Import_MBCS_MultiBaseCS.DeleteOrtsdetails = .DeleteOrtsdetails

                        Properties_Import_MBCS_MultiBaseCS.ChangedSammlung = .ChangedSammlung

                        Properties_Import_MBCS_MultiBaseCS.ChangedRegionen = .ChangedRegionen

                        ' The wizard's property is named ChangedFFHBewertungen, in the plural, and
                        ' it feeds the singular ChangedFFHBewertung setting.
                        Properties_Import_MBCS_MultiBaseCS.ChangedFFHBewertung = .ChangedFFHBewertungen

                        Properties_Import_MBCS_MultiBaseCS.DisableNewOrte = .DisableNewOrte

                        ' The FFH species, habitat-type and period filters are copied whether or
                        ' not FFH_ImportData is set.
                        Properties_Import_MBCS_MultiBaseCS.FFH_Arten = .Filter_ID_FFHArten
                        Properties_Import_MBCS_MultiBaseCS.FFH_LRT = .Filter_ID_FFHLRT
                        Properties_Import_MBCS_MultiBaseCS.FFH_Zeitraum_Start = .FFHZeitraumStart
                        Properties_Import_MBCS_MultiBaseCS.FFH_Zeitraum_Ende = .FFHZeitraumEnde

                        Properties_Import_MBCS_MultiBaseCS.FFH_ImportData = .ImportFFHData

                        Properties_Import_MBCS_MultiBaseCS.FilterText = .FilterText

                        Properties_Import_MBCS_MultiBaseCS.ImportDeleted = .ImportDeleted

                        Properties_Import_MBCS_MultiBaseCS.SetFlagSyncToTrue = .SetFlagSyncToTrue

                        Properties_Import_MBCS_MultiBaseCS.CheckTargetDBEmpty = .CheckTargetDBEmpty

                        ' The DevEx wizard asks the opposite ("Geänderte Herkunftszuordnung übernehmen"), so its answer is negated.
                        Properties_Import_MBCS_MultiBaseCS.NoChangedGUIDHerkunft = Not .ChangedGUIDHerkunft
                        ' The Used* answers are copied for the same master-data kinds as the
                        ' Changed* answers above.
                        Properties_Import_MBCS_MultiBaseCS.UsedAtlas = .UsedAtlas
                        Properties_Import_MBCS_MultiBaseCS.UsedBeobachter = .UsedBeobachter
                        Properties_Import_MBCS_MultiBaseCS.UsedHerkunft = .UsedHerkunft
                        Properties_Import_MBCS_MultiBaseCS.UsedOrte = .UsedOrte
                        Properties_Import_MBCS_MultiBaseCS.UsedSammlung = .UsedSammlung
                        Properties_Import_MBCS_MultiBaseCS.UsedRegionen = .UsedRegionen
                        Properties_Import_MBCS_MultiBaseCS.UsedLiteratur = .UsedLiteratur

                        Properties_Import_MBCS_MultiBaseCS.ChangedMode_OnlyNewer = .ChangedMode_OnlyNewer

                        ' Storage ID and password are copied unconditionally.
                        Properties_Import_MBCS_MultiBaseCS.MBCSStorage_ID_Storage = .MBCSStorage_ID_Storage
                        Properties_Import_MBCS_MultiBaseCS.MBCSStorage_StoragePassword = .MBCSStorage_StoragePassword

                        ' The remark is taken only when the storage ID is non-blank after
                        ' trimming. A blank ID leaves any earlier MBCSStorage_Bemerkung untouched.
                        If .MBCSStorage_ID_Storage.Trim <> "" Then
                            Properties_Import_MBCS_MultiBaseCS.MBCSStorage_Bemerkung = .MBCSStorage_Bemerkung
                        End If


                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With

            Case BaseClasses.clsEnums.eImportTypes.Images

                Dim ass As New Assistents.DevEx.frmAssiImportImages(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        ' Only the chosen files and the category are kept from this wizard.
                        Properties_Import_Images.Files = .Files
                        Properties_Import_Images.ID_Kategorie = .ID_Kategorie

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With


            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.WinArt

                Dim ass As New Assistents.frmAssiImportWinArt(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        Properties_Import_WinArt.Files = .Files
                        Properties_Import_WinArt.ID_Kategorie = .ID_Kategorie
                        Properties_Import_WinArt.GUID_Herkunft = .GUID_Herkunft
                        ' Herkunft receives the wizard's Herkunft_Text, and the GUID of the same
                        ' choice is stored just above.
                        Properties_Import_WinArt.Herkunft = .Herkunft_Text
                        Properties_Import_WinArt.ImportMode = .ImportMode
                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With


            Case BaseClasses.clsEnums.eImportTypes.Insectis

                ' Insectis and Mykis use a plain open-file dialog instead of a wizard.
                ' Properties_Import_Insectis.Type, set before this call, decides which remembered
                ' path, title and settings key are used.
                Dim dlg As New OpenFileDialog

                Select Case Properties_Import_Insectis.Type

                    Case clsEnums.eTypeInsectis.Insectis
                        ' Reads the last used path from the settings store, with an empty default
                        ' when nothing was saved.
                        Path = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastImportInsectisDB", "")

                    Case clsEnums.eTypeInsectis.Mykis
                        Path = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastImportMykisDB", "")

                End Select


                With dlg
                    .Filter = "Microsoft Access-Datenbanken (*.mdb, *.accdb)|*.mdb;*.accdb"
                    .FilterIndex = 1
                    ' The remembered folder is used only while the remembered file still exists. A
                    ' moved or deleted database therefore leaves the dialog at its own starting
                    ' folder.
                    If IO.File.Exists(Path) Then .InitialDirectory = IO.Path.GetDirectoryName(Path)

                    Select Case Properties_Import_Insectis.Type

                        Case clsEnums.eTypeInsectis.Insectis
                            .Title = "InsectIS-Austauschformat importieren"

                        Case clsEnums.eTypeInsectis.Mykis
                            .Title = "MykIS-Austauschformat importieren"

                    End Select

                    ' With both checks on, the dialog accepts only the name of an existing file in
                    ' an existing folder, so FileName can only receive an existing database.
                    .CheckPathExists = True
                    ' With RestoreDirectory False, the standard dialog does not put back the
                    ' process's current directory after the user browses.
                    .RestoreDirectory = False
                    .CheckFileExists = True
                    ' On OK the chosen path is saved under the variant's key for next time and
                    ' becomes FileName. Unlike the wizard branches, this path does not return
                    ' here; it falls through to the final Return True.
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        Select Case Properties_Import_Insectis.Type

                            Case clsEnums.eTypeInsectis.Insectis
                                Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastImportInsectISDB", .FileName)

                            Case clsEnums.eTypeInsectis.Mykis
                                Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastImportMykISDB", .FileName)

                        End Select

                        FileName = .FileName

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With

            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.REST_Naturgucker

                Dim ass As New Assistents.DevEx.frmAssiImportNaturgucker(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        Properties_Import_Naturgucker.PasswordMD5 = .PasswordMD5
                        Properties_Import_Naturgucker.EMailAdresse = .EMailAdresse
                        Properties_Import_Naturgucker.EndDatum = .EndDatum
                        Properties_Import_Naturgucker.StartDatum = .StartDatum
                        Properties_Import_Naturgucker.GUID_Beobachter = .GUID_Beobachter
                        Properties_Import_Naturgucker.GUID_Herkunft = .GUID_Herkunft
                        Properties_Import_Naturgucker.OnlyArten = .OnlyArten
                        Properties_Import_Naturgucker.OnlyProtectedArten = .OnlyProtectedArten
                        Properties_Import_Naturgucker.OnlyWithCoords = .OnlyWithCoords
                        ' OnlyUserData receives the wizard's OnlyEigeneDaten answer.
                        Properties_Import_Naturgucker.OnlyUserData = .OnlyEigeneDaten

                        ' OverwriteData follows the wizard's changed-observations answer, as it
                        ' also does in the Artenfinder, Werbeo, InSax and Ornitho branches.
                        OverwriteData = .ChangedBeobachtungen

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With

            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.REST_Artenfinder

                Dim ass As New Assistents.DevEx.frmAssiImportArtenfinder(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        Properties_Import_Artenfinder.PasswordSHA1 = .PasswordSHA1
                        Properties_Import_Artenfinder.Benutzername = .Benutzername
                        Properties_Import_Artenfinder.EndDatum = .EndDatum
                        Properties_Import_Artenfinder.StartDatum = .StartDatum
                        Properties_Import_Artenfinder.GUID_Herkunft = .GUID_Herkunft
                        Properties_Import_Artenfinder.OnlyArten = .OnlyArten
                        Properties_Import_Artenfinder.OnlyProtectedArten = .OnlyProtectedArten
                        Properties_Import_Artenfinder.OnlyWithCoords = .OnlyWithCoords

                        ' Artentyp and Bundesland are copied only in this branch.
                        Properties_Import_Artenfinder.Artentyp = .Artentyp
                        Properties_Import_Artenfinder.Bundesland = .Bundesland

                        OverwriteData = .ChangedBeobachtungen

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With


            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.REST_Werbeo

                Dim ass As New Assistents.DevEx.frmAssiImportWerbeo(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        Properties_Import_Werbeo.Password = .Password
                        Properties_Import_Werbeo.EMailAdresse = .EMailAdresse
                        Properties_Import_Werbeo.EndDatum = .EndDatum
                        Properties_Import_Werbeo.StartDatum = .StartDatum
                        ' Both the IDs and the display names of the chosen portal and survey are
                        ' kept.
                        Properties_Import_Werbeo.ID_Portal = .ID_Portal
                        Properties_Import_Werbeo.PortalName = .PortalName
                        Properties_Import_Werbeo.ID_Survey = .ID_Survey
                        Properties_Import_Werbeo.SurveyName = .SurveyName

                        Properties_Import_Werbeo.GUID_Herkunft = .GUID_Herkunft
                        Properties_Import_Werbeo.OnlyArten = .OnlyArten
                        Properties_Import_Werbeo.OnlyProtectedArten = .OnlyProtectedArten
                        Properties_Import_Werbeo.OnlyWithCoords = .OnlyWithCoords
                        ' Only this branch copies a WriteDataToUserFields choice.
                        Properties_Import_Werbeo.WriteDataToUserFields = .WriteDataToUserFields

                        OverwriteData = .ChangedBeobachtungen

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With


            Case BaseClasses.clsEnums.eImportTypes.REST_InSax

                Dim ass As New Assistents.DevEx.frmAssiImportInSax(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        Properties_Import_InSax.Password = .Password
                        Properties_Import_InSax.EMailAdresse = .EMailAdresse
                        Properties_Import_InSax.EndDatum = .EndDatum
                        Properties_Import_InSax.StartDatum = .StartDatum
                        ' Only ClientID and PortalName are copied, alongside the credentials and
                        ' date range.
                        Properties_Import_InSax.ClientID = .ClientID
                        Properties_Import_InSax.PortalName = .PortalName

                        OverwriteData = .ChangedBeobachtungen

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With

            Case BaseClasses.clsEnums.eImportTypes.MBCS_Cloud

                Dim ass As New Assistents.DevEx.frmAssiImportCloud(Application)
                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        ' The cloud import takes credentials and a date range.
                        ' ChangedBeobachtungen keeps its own wizard answer.
                        Properties_Import_Cloud.Password = .Password
                        Properties_Import_Cloud.Username = .Username
                        Properties_Import_Cloud.EndDatum = .EndDatum
                        Properties_Import_Cloud.StartDatum = .StartDatum

                        Properties_Import_Cloud.ChangedBeobachtungen = .ChangedBeobachtungen
                        ' One wizard answer, ChangedMasterData, is spread over all eight
                        ' master-data flags, so for a cloud import they are either all set or all
                        ' cleared together.
                        Properties_Import_Cloud.ChangedAtlas = .ChangedMasterData
                        Properties_Import_Cloud.ChangedAufnahmen = .ChangedMasterData
                        Properties_Import_Cloud.ChangedBeobachter = .ChangedMasterData
                        Properties_Import_Cloud.ChangedHerkunft = .ChangedMasterData
                        Properties_Import_Cloud.ChangedLiteratur = .ChangedMasterData
                        Properties_Import_Cloud.ChangedOrte = .ChangedMasterData
                        Properties_Import_Cloud.ChangedRegionen = .ChangedMasterData
                        Properties_Import_Cloud.ChangedSammlung = .ChangedMasterData

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With

            Case BaseClasses.clsEnums.eImportTypes.REST_Ornitho, BaseClasses.clsEnums.eImportTypes.XML_Ornitho

                ' REST and XML share one wizard and Properties_Import_Ornitho. The mode is set
                ' before the dialog opens, so the wizard starts in file mode for XML_Ornitho and
                ' in web-service mode for REST_Ornitho.
                Dim ass As New Assistents.DevEx.frmAssiImportOrnitho(Application)

                Select Case Type
                    Case BaseClasses.clsEnums.eImportTypes.XML_Ornitho
                        ass.Modus = BaseClasses.clsEnums.eImport_Ornitho_Modus.XMLDatei
                    Case BaseClasses.clsEnums.eImportTypes.REST_Ornitho
                        ass.Modus = BaseClasses.clsEnums.eImport_Ornitho_Modus.Webservice
                End Select


                With ass
                    If .ShowDialog(Application.System.MainWindow) = DialogResult.OK Then

                        Properties_Import_Ornitho.Password = .Password
                        Properties_Import_Ornitho.EMailAdresse = .EMailAdresse
                        Properties_Import_Ornitho.EndDatum = .EndDatum
                        Properties_Import_Ornitho.StartDatum = .StartDatum
                        Properties_Import_Ornitho.GUID_Beobachter = .GUID_Beobachter
                        Properties_Import_Ornitho.BeobachterMapping = .BeobachterMapping
                        Properties_Import_Ornitho.SplittDetails = .SplittDetails
                        Properties_Import_Ornitho.ImportGemeindeZuOrtsbezeichnung = .ImportGemeindeZuOrtsbezeichnung
                        Properties_Import_Ornitho.ImportKreisZuRegion = .ImportKreisZuRegion

                        ' FileName is copied in both modes and holds whatever the wizard reports,
                        ' even in web-service mode.
                        FileName = .FileName

                        OverwriteData = .ChangedBeobachtungen

                        Return True

                    Else
                        Application.BusyEnd("Import")
                        Return False

                    End If

                End With

            ' set aside: eImportTypes declares no such member: Case BaseClasses.clsEnums.eImportTypes.Files_MBCPL

                ' set aside: eImportTypes declares no such member: Return False

            ' The following types show no dialog here and drop through to Return True.
            ' set aside: eImportTypes declares no such member: Case BaseClasses.clsEnums.eImportTypes.Files_SICPL

            ' set aside: eImportTypes declares no such member: Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.Observado

            ' set aside: eImportTypes declares no such member: Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.FINA

            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.MDB_Beobachtungen

            ' set aside: eImportTypes declares no such member: Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.HTML

            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.Excel_Beobachtungen
                ' The Excel template wizard (file, sheet, place assignment) sets what the importer reads.
                Dim ass As New Assistents.frmAssiImportXLSX(Application) With {.ImportMode = Assistents.frmAssiImportXLSX.eImportMode.Excel}
                ' Any result other than OK ends the busy state and aborts, matching the wizard
                ' branches above.
                If ass.ShowDialog(Application.System.MainWindow) <> DialogResult.OK Then
                    Application.BusyEnd("Import")
                    Return False
                End If
                ' The chosen file, the TableName stored as DataTable, and the place-assignment
                ' choice are copied. This branch then falls through to the final Return True.
                FileName = ass.Filename
                Properties_Import_Excel_Beobachtungen.DataTable = ass.TableName
                Properties_Import_Excel_Beobachtungen.CreateOrtszuordnung = ass.CreateOrtszuordnung

            ' set aside: eImportTypes declares no such member: Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.SQLServer

            ' set aside: eImportTypes declares no such member: Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.SQLite

            ' set aside: eImportTypes declares no such member: Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.NextMBCS

            ' set aside: eImportTypes declares no such member: Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eImportTypes.OSM

        End Select

        ' Reached by the MDB_Beobachtungen, Insectis and Excel branches after their settings are
        ' stored, and by any Type without a Case. The busy state stays on in each of these cases.
        Return True

    End Function

    ''' <summary>
    ''' Abandons the current import: it rolls back any open transaction, then stops the import and
    ''' ends the busy state that ShowAssistent started. The last two steps run even when no
    ''' transaction is open.
    ''' </summary>
    Private Sub RollBack()

        If Application.Database.HasTransaction Then

            ' The current timeout is saved, raised by 500 for the rollback alone, and then
            ' restored. For example, 30 becomes 530 during RollbackTransaction and returns to 30
            ' afterwards, so later commands run with the usual limit.
            Dim tt As Integer = Application.Database.CommandTimeOut
            Application.Database.CommandTimeOut = Application.Database.CommandTimeOut + 500
            Application.Database.RollbackTransaction()
            Application.Database.CommandTimeOut = tt

        End If

        Application.Import_Stop("")
        Application.BusyEnd("Import")

    End Sub

    ''' <summary>
    ''' Finishes a successful import: it commits any open transaction, stops the import and ends the
    ''' busy state, then records on the import entry that it was committed.
    ''' </summary>
    Private Sub Commit()

        ' Holds the GUID of the current import record. It is filled only when _Import is set.
        Dim GUID As String = ""

        If Application.Database.HasTransaction Then
            Application.Database.CommitTransaction()
        End If

        Application.Import_Stop("")
        Application.BusyEnd("Import")

        ' Without an import record there is nothing to flag, and the commit, the stop and the busy
        ' end have already happened above.
        If _Import Is Nothing Then Exit Sub

        GUID = _Import.GUID_Import

        ' A new BaseClasses.clsImport built from the application and the same GUID replaces
        ' _Import. The commit flag is therefore set and stored on this new instance, not on the
        ' object used during the import, and Store runs only after the commit and Import_Stop.
        _Import = New BaseClasses.clsImport(Application, GUID)
        _Import.Flag_Commit = True
        _Import.Store()

    End Sub


End Class
