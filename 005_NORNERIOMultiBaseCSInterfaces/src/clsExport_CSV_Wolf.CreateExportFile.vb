' Writes the first line of a delimited export file for one record type. Any file at the path from
' GetFilePath(FileName) is removed first. A header of 23 common column names plus a list chosen by
' the eAddInType value is then built and appended to that path as UTF-8 text ending in a line
' break. My.Resources.Textbegrenzung and My.Resources.Trennzeichen supply the quote around each
' name and the separator between names. After the write, the type is mapped to FileName in the
' shared _FileNames collection. Data rows for the same path belong after this call, since the
' header is line one only when the file was empty before it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.IO
Imports System.Text

Partial Public Class clsExport_CSV_Wolf


    ''' <summary>
    ''' Writes a fresh CSV file for one record type. It removes any existing file at the path
    ''' for FileName and builds one header row from 23 shared columns plus the columns of
    ''' ID_AddIn. It writes that row and records FileName under ID_AddIn in _FileNames. It
    ''' returns False when the old file cannot be removed, when ID_AddIn has no header layout,
    ''' or when no file exists after the write, and True otherwise. Exceptions from the file
    ''' calls are not caught here. The names and order in this header fix the positions every
    ''' later row in the file has to follow, because a CSV reader maps values to names by
    ''' position.
    ''' </summary>
    Private Function CreateExportFile(ByVal ID_AddIn As clsEnums.eAddInType, ByVal FileName As String) As Boolean

        ' The whole header is built in memory and written in one call. A type that falls
        ' through to Case Else therefore leaves no partial header behind.
        Dim tempLine As New StringBuilder
        ' Every existence check and the write each call GetFilePath(FileName) again. They only
        ' guard the written file as long as every call returns the same path for the same
        ' FileName.
        If File.Exists(GetFilePath(FileName)) Then
            ' File.Delete does not throw for a missing path, but it throws when the file is
            ' read-only or held open by another process. Nothing here turns that into False.
            File.Delete(GetFilePath(FileName))
            ' This second delete runs only when File.Delete returned without throwing and the
            ' path still exists. If it also leaves the file in place, the check below catches
            ' it. Neither call is wrapped, so an exception from either one reaches the caller
            ' instead of turning into False.
            If File.Exists(GetFilePath(FileName)) Then FileIO.FileSystem.DeleteFile(GetFilePath(FileName))
        End If

        ' This check keeps the header from being appended to an old file. If the path survived
        ' both delete attempts, the method returns False before building anything, writes
        ' nothing and leaves _FileNames untouched.
        If File.Exists(GetFilePath(FileName)) Then
            ' Leaving through this Return skips the whole Else block. The StringBuilder created
            ' above is never filled, and the path is neither written nor registered. A file that
            ' could not be deleted keeps its old content exactly as it was, so the caller has to
            ' treat False as "header not written" rather than as a partial result.
            Return False
        Else
            ' Shared block: 23 columns from ID to XYGenau, the same for every record type and
            ' always first. Each field is the name wrapped in Textbegrenzung and followed by
            ' Trennzeichen. The type-specific part can therefore start right after XYGenau
            ' without a leading separator of its own. Inserting or removing a shared column
            ' shifts every type-specific column by one position in all eleven layouts.
            tempLine.Append(My.Resources.Textbegrenzung & "ID" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            ' IDE is row column 2, counting ID as 1. Data rows for all eleven types have to place
            ' the IDE value as their second field, that is, after exactly one separator counted
            ' from the start of the line. A row that skipped the ID value would shift IDE and
            ' everything after it one place to the left.
            tempLine.Append(My.Resources.Textbegrenzung & "IDE" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            ' Endbwert and Rudel are row columns 3 and 4. Swapping these two lines would keep
            ' every count intact, so nothing in this method would notice. The third and fourth
            ' values of each data row, for any type, would then stand under the wrong names.
            tempLine.Append(My.Resources.Textbegrenzung & "Endbwert" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "Rudel" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "SCALP" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "Individ" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            ' Datum starts the six names from Datum to DatGenau, which take row columns 7 to 12.
            ' Inserting one more name in this run would move Adresse1 from column 13 to 14 and
            ' push every later shared and type column one place to the right in all eleven files
            ' at once.
            tempLine.Append(My.Resources.Textbegrenzung & "Datum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "Jahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            ' Jahr and Mjahr are row columns 8 and 9, and Monat and Saison follow at 10 and 11.
            ' Each of these names is appended in its own call, so its column equals its place in
            ' the list of shared Append calls.
            tempLine.Append(My.Resources.Textbegrenzung & "Mjahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "Monat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "Saison" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "DatGenau" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            ' Adresse1, Adresse2 and Adresse3 are row columns 13, 14 and 15, followed by BLand at
            ' 16, Lkr at 17 and BeiOrt at 18. Because each name is a separate call that adds one
            ' quoted name and one separator, deleting a call removes exactly one column and one
            ' separator. The row stays well formed and only becomes one column shorter.
            tempLine.Append(My.Resources.Textbegrenzung & "Adresse1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "Adresse2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "Adresse3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            ' BLand opens the three names BLand, Lkr and BeiOrt, row columns 16 to 18. Reordering
            ' them changes no count, so only the data rows written for these positions would
            ' reveal a mismatch.
            tempLine.Append(My.Resources.Textbegrenzung & "BLand" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "Lkr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "BeiOrt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            ' RW and HW are row columns 19 and 20, DECLNG and DECLAT columns 21 and 22, and
            ' XYGenau closes the shared block at 23. With 23 shared names the first type column of
            ' any layout is row column 24. A type column k is therefore row column 23 + k; for
            ' example OrtInfo, the first Verbreitung name, is column 24 of that file.
            tempLine.Append(My.Resources.Textbegrenzung & "RW" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "HW" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            tempLine.Append(My.Resources.Textbegrenzung & "DECLNG" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            ' Each Append reads My.Resources.Textbegrenzung and My.Resources.Trennzeichen again,
            ' so the quote and separator characters of the whole header come from those two
            ' resources alone. Any code that splits this file or appends data rows to it has to
            ' use the same two strings, or its fields no longer line up with these names.
            tempLine.Append(My.Resources.Textbegrenzung & "DECLAT" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
            ' XYGenau has to keep its trailing Trennzeichen. Every branch below starts with a
            ' delimiter and a name, not with a separator, so without it the last shared field
            ' and the first type field would run together.
            tempLine.Append(My.Resources.Textbegrenzung & "XYGenau" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)

            ' Every branch follows the same rule. Each name except the last carries a trailing
            ' Trennzeichen and the last one has none, so a row of n columns holds n − 1
            ' separators and 2n text delimiters. A branch that ended with a separator would
            ' give the header an extra, nameless column. Every branch also contains the same
            ' 17-column run in the same order: BimaNr, BimaName, BimaNutzer, BimaAGV,
            ' AndereArt, AnzRuede through ZusBezIndi, FallNum and MeldDat. That run sits at a
            ' different index in each type, so a reader cannot find these columns at one fixed
            ' position across the files.
            Select Case ID_AddIn

                ' Verbreitung adds 53 columns, from OrtInfo to Freigabe, so its header has 23
                ' + 53 = 76 columns and 75 separators. Each Append argument is joined into one
                ' string by the line continuations before it is appended. The five calls, with
                ' 11, 11, 10, 9 and 12 names, could be regrouped without changing the output
                ' as long as the order stays.
                Case clsEnums.eAddInType.Verbreitung
                    'Beobachtungsrelevante Datenfelder Verbreitung
                    tempLine.Append(My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Gelaende" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Umstand" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "ArtBeob" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Uhrzeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Dauer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Fotodoku" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Abstand" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Tagzeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "DokTiere" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Sicht" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Gross, Schwanz and HelleZei stand here between BesKennz and Details. In
                    ' the Foto layout the same names come near the end, after FotoPfad, so one
                    ' column name does not have one position across record types.
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzTiere" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "BesKennz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Gross" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Schwanz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Farbe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "FarbeDet" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "HelleZei" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Details" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BimaNr begins this call as type column 23, which is row column 23 + 23 = 46.
                    ' The first two calls end with IntKomm at type column 22. IntKomm directly
                    ' before BimaNr is the order kept by every layout except Vorkommen_CH, so the
                    ' join between these two calls has to stay as it is when names are added
                    ' around it.
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' AnzAltJahr is type column 33, row column 56, and MeldDat follows as row
                    ' column 62, closing the 17-name run that began at BimaNr. InfoMail after it
                    ' is row column 63. In the Foto file the name directly after MeldDat is
                    ' FotoQual instead, so the column that follows the run differs between the two
                    ' layouts.
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "InfoMail" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' WWolf through WHInterA appear only in this layout. Freigabe closes the
                    ' row and has no trailing Trennzeichen. A column added after it needs a
                    ' separator appended to Freigabe first.
                    tempLine.Append(My.Resources.Textbegrenzung & "WWild" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WWInterA" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WMensch" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WMensch2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WMensch3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WHund" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WHund2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WHund3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WHund4" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "WHInterA" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                                    My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung)

                ' Foto adds 44 columns, OrtInfo to Freigabe, giving 67 in all and 66
                ' separators. FotoQual and FotoPfad appear only in this layout.
                Case clsEnums.eAddInType.Foto
                    'Beobachtungsrelevante Datenfelder Foto
                    tempLine.Append(My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "FFTyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "FotoFilm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "Platzung" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "Uhrzeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "MEZ" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "BAnzFsec" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "Abstand" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "Tagzeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "Belicht" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "Sicht" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' This call ends with BimaNr and the next one continues with BimaName. The
                    ' 17-column shared run spans two Append calls here, and that boundary has
                    ' no effect on the row.
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzTiere" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BesKennz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Farbe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FarbeDet" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Verhalten" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Details" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BimaName opens this call as type column 22, row column 45, one place after
                    ' BimaNr at 44, which closed the previous call. In Verbreitung BimaName is row
                    ' column 47. Every name of the shared run therefore stands two columns earlier
                    ' in the Foto file, because Foto places 20 type names before BimaNr against 22
                    ' in Verbreitung.
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' AnzAltJahr is type column 31, row column 54, and MeldDat at type column 37
                    ' ends the shared run as row column 60. FotoQual and FotoPfad take row columns
                    ' 61 and 62, so the Gross, Schwanz and HelleZei group in the next call starts
                    ' at row column 63.
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FotoQual" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FotoPfad" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' The last call holds Gross, Schwanz, HelleZei, LogDat and Freigabe.
                    ' Freigabe is the final column of the Foto row and has no trailing
                    ' separator.
                    tempLine.Append(My.Resources.Textbegrenzung & "Gross" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Schwanz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "HelleZei" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung)

                ' Sicht adds 31 columns in three calls of 12, 11 and 8 names, giving 54 in all
                ' and 53 separators. It is the shortest of the eleven layouts.
                Case clsEnums.eAddInType.Sicht
                    'Beobachtungsrelevante Datenfelder Sicht
                    tempLine.Append(My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Kontext" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Uhrzeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Dauer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Distanz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "NOSW" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Anzahl" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Details" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Aufnahme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BimaNr is type column 13 here, row column 36, because the first call holds
                    ' only 12 names. This call ends with AnzAltJahr at type column 23, the
                    ' eleventh name of the shared run. The run finishes in the next call with
                    ' MeldDat at row column 52, directly before LogDat at 53 and Freigabe at 54.
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' LogDat then Freigabe close this row, the same final pair as in every
                    ' layout except Vorkommen_CH.
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung)

                ' Losung adds 46 columns in calls of 13, 13, 11 and 9 names, 69 in all. Like
                ' Riss it opens with AltWert1, AltWert2, GenNum, Haplotyp, Genotyp and OrtInfo
                ' in that order. MorphoMaterial, Vorkommen and MolSample start at GenNum
                ' instead, so the same genetics names stand two positions earlier there.
                Case clsEnums.eAddInType.Losung
                    'Beobachtungsrelevante Datenfelder Losung
                    tempLine.Append(My.Resources.Textbegrenzung & "AltWert1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AltWert2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "GenNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Haplotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Genotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProbeNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Gelaende" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Platzung" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "HochPos" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "NaheWild" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "LosAlter" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "LosLang" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' LosDm is type column 14, row column 37, right after LosLang, which closed
                    ' the first call. This call carries Genprobe at row column 40, then Bemerk,
                    ' Fotodoku, ProtoAm, ProtoVon and IntKomm. BimaNr follows at type column 23,
                    ' row column 46, and the call stops after BimaAGV at row column 49.
                    tempLine.Append(My.Resources.Textbegrenzung & "LosDm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Geruch" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Inhalt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Genprobe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Bemerk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Fotodoku" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' AndereArt continues the shared run as type column 27, row column 50, and
                    ' this call ends with ZusBezIndi at row column 60. FallNum and MeldDat, the
                    ' last two names of the run, open the next call at row columns 61 and 62.
                    ' FundDurch then follows as row column 63.
                    tempLine.Append(My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' FundDurch also appears in MolSample, where it sits directly before
                    ' LogDat. Here five more columns, Sichtbarkeit to SonstBem, follow it
                    ' before the closing pair.
                    tempLine.Append(My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FundDurch" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Sichtbarkeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FKontrast" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FormAbgeh" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "SonstBem" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung)

                ' MorphoMaterial adds 38 columns in eight Append calls of five names each,
                ' except the last with three: 7 × 5 + 3 = 38, giving 61 in all. Typ, Hoehe and
                ' Kontamin appear only in this layout.
                Case clsEnums.eAddInType.MorphoMaterial
                    'Beobachtungsrelevante Datenfelder MorphoMaterial
                    tempLine.Append(My.Resources.Textbegrenzung & "GenNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Haplotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Genotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProbeNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Gelaende opens the second group of five at type column 6, row column 29.
                    ' Because every call before the last holds five names, a name at place p of
                    ' call g is type column 5 × (g − 1) + p. Hoehe, fifth in the second call, is 5
                    ' + 5 = 10, row column 33.
                    tempLine.Append(My.Resources.Textbegrenzung & "Gelaende" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Platzung" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "HochPos" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "NaheWild" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Hoehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Typ is type column 11, row column 34, and Genprobe follows at row column 35.
                    ' Losung has Genprobe at row column 40: it places 16 names before Genprobe
                    ' against 11 here, so the same name stands five columns apart in the two
                    ' files.
                    tempLine.Append(My.Resources.Textbegrenzung & "Typ" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Genprobe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Kontamin" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Bemerk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Fotodoku" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' ProbeAn is type column 16, row column 39. MolSample also has ProbeAn, as its
                    ' eleventh type column, row column 34. BimaNr ends this group as row column
                    ' 43, preceded by ProtoAm, ProtoVon and IntKomm, the triple that stands
                    ' directly before BimaNr in every layout except Vorkommen_CH.
                    tempLine.Append(My.Resources.Textbegrenzung & "ProbeAn" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BimaName to AnzRuede fill type columns 21 to 25, row columns 44 to 48.
                    ' Adding a name to an earlier call would break the five-per-call pattern. The
                    ' group formula would then no longer give a name's column, although the row
                    ' itself would still be written correctly.
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' AnzFaehe to AnzAltJahr are type columns 26 to 30, row columns 49 to 53.
                    ' AnzAltJahr is row column 56 in Verbreitung and 54 in Foto, so any code that
                    ' addresses these counts by position needs a separate index for each record
                    ' type.
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' AnzJahrWelp opens this group at row column 54 and FallNum closes it at 58.
                    ' MeldDat, the last name of the shared run, therefore moves into the final
                    ' short call as row column 59.
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' The final call holds three names: MeldDat at row column 59, LogDat at 60 and
                    ' Freigabe at 61. With 61 columns the row has 60 separators. Only Freigabe
                    ' lacks one, so a data row for this type ends with its 61st value and no
                    ' trailing separator.
                    tempLine.Append(My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung)

                ' Riss adds 75 columns in eleven Append calls. The first ten hold seven names
                ' each and the last holds five, so 10 × 7 + 5 = 75, giving 98 columns in all
                ' and 97 separators. The grouping itself has no effect on the output; only the
                ' order of the names counts.
                Case clsEnums.eAddInType.Riss
                    'Beobachtungsrelevante Datenfelder Riss
                    tempLine.Append(My.Resources.Textbegrenzung & "AltWert1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AltWert2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "GenNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Haplotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Genotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Gelaende" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' TodZeit opens the second group of seven at type column 8, row column 31.
                    ' With seven names per call before the last, a name at place p of call g is
                    ' type column 7 × (g − 1) + p. Tierart, second in the second call, is 7 + 2 =
                    ' 9, row column 32.
                    tempLine.Append(My.Resources.Textbegrenzung & "TodZeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "Tierart" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "Gschlcht" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "Gewicht" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "BeuteAlter" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "MehrInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                    My.Resources.Textbegrenzung & "ZahnSchnitt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Verschlppt starts the third call at type column 15, row column 38, and
                    ' VerletztA ends it at type column 21, row column 44. KrallenA then opens the
                    ' fourth call at row column 45, as the formula gives with 7 × 3 + 1 = 22.
                    tempLine.Append(My.Resources.Textbegrenzung & "Verschlppt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Vergraben" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Verwertng" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FrassKg" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Aasfresser" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BissAussen" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "VerletztA" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Trennfeld is a literal column name. It has nothing to do with
                    ' My.Resources.Trennzeichen and is quoted like every other name.
                    tempLine.Append(My.Resources.Textbegrenzung & "KrallenA" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FehlKoerp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "RestKoerp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Trennfeld" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Gehaeutet" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "GwbeHeil" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "GwbeBlut" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' HalsBiss is the first name of the fifth call, type column 29, row column 52.
                    ' The seven names from HalsBiss to BissNoBlut fill row columns 52 to 58, and
                    ' the sixth call resumes at 59.
                    tempLine.Append(My.Resources.Textbegrenzung & "HalsBiss" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "SonstBiss" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BissDecke" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BissDiam" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ZahnAbst" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BlutNoBiss" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BissNoBlut" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Krallspur begins the sixth call at type column 36, row column 59. Proben at
                    ' row column 63 and Genprobe at 64 are two separate names. Genprobe also
                    ' appears in Losung, MorphoMaterial, Totfund, Telemetrie, Vorkommen and
                    ' MolSample, each time at a different row column.
                    tempLine.Append(My.Resources.Textbegrenzung & "Krallspur" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BissKnchn" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Pansen" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "KMOSchkl" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Proben" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Genprobe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Anzahl" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Koerperst opens the seventh call at row column 66. Telemetrie in this call
                    ' is only a column-name string of the Riss layout, at type column 48, row
                    ' column 71. It is unrelated to the eAddInType.Telemetrie branch further down,
                    ' which builds a different file.
                    tempLine.Append(My.Resources.Textbegrenzung & "Koerperst" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "TodGrund" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Fotodoku" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "EinEndb" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Grund" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Telemetrie" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' ProtoVon and IntKomm carry on from the ProtoAm that closed the previous
                    ' call, and BimaNr follows at type column 52, row column 75. Of the eleven
                    ' layouts, only Totfund, Telemetrie, Vorkommen and Vorkommen_CH place BimaNr
                    ' further right than this.
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' AnzRuede to AnzJahrWelp fill type columns 57 to 63, row columns 80 to 86.
                    ' Reordering them in this branch alone would make the Riss header disagree
                    ' with the order the other ten layouts share for these names.
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' AnzWUnklar, WolfSumme, ZusBezIndi, FallNum and MeldDat end the shared run at
                    ' row columns 87 to 91. Bauchraum and Kondition, at row columns 92 and 93,
                    ' appear in no other layout.
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Bauchraum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Kondition" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' VOrtGut, VOrtGutAm and VOrtGutVon appear only in the Riss and Totfund
                    ' layouts, directly before LogDat in both. Freigabe ends the row without a
                    ' separator.
                    tempLine.Append(My.Resources.Textbegrenzung & "VOrtGut" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "VOrtGutAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "VOrtGutVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen & _
                        My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung)

                ' Totfund adds 105 columns with one Append per name, from OrtInfo to Freigabe,
                ' giving 128 in all and 127 separators. One name per call keeps the count
                ' equal to the number of Append lines in the branch, which makes a header
                ' change easy to check against the rows.
                Case clsEnums.eAddInType.Totfund
                    'Beobachtungsrelevante Datenfelder Totfund
                    tempLine.Append(My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' MeldZeit is type column 2, row column 25, the same place it has in the
                    ' Telemetrie header, whose first two names are also OrtInfo and MeldZeit. The
                    ' two files match on through GenNum, Haplotyp and Genotyp at row columns 26 to
                    ' 28. They part at column 29, where Totfund has Genprobe and Telemetrie has
                    ' Gschlcht.
                    tempLine.Append(My.Resources.Textbegrenzung & "MeldZeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GenNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Haplotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Genotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Genprobe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Herkunft" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "IZW_Nr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Fundort is type column 9, row column 32. Vorkommen also carries Fundort, at
                    ' row column 61, so the two files share the name but not the position.
                    tempLine.Append(My.Resources.Textbegrenzung & "Fundort" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FundDeta" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' TodGrund is row column 34 here and row column 67 in the Riss header. A
                    ' reader combining both files by position would read different data for the
                    ' same name.
                    tempLine.Append(My.Resources.Textbegrenzung & "TodGrund" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "TodVorOrt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "TodDeta" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Diagnose" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Tierart appears at row column 38 in this file, at 32 in Riss and at 35 in
                    ' Vorkommen.
                    tempLine.Append(My.Resources.Textbegrenzung & "Tierart" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Gschlcht" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Gschlcht and AlterCa are row columns 39 and 40 here and 29 and 30 in
                    ' Telemetrie. The two headers are already ten columns apart at these names,
                    ' before the measurement block begins.
                    tempLine.Append(My.Resources.Textbegrenzung & "AlterCa" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "IZWAlter" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AlterKlasse" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Verbleib" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "V_Bmrk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KurzKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VorKrank" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' SMNG is type column 24, row column 47. MolSample also has SMNG, at row
                    ' column 35.
                    tempLine.Append(My.Resources.Textbegrenzung & "SMNG" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Mikrochp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' GwichtKg opens a block of 34 names that ends at Cani_ACU, row columns 49 to
                    ' 82 in this file. Telemetrie repeats the block in the same order at row
                    ' columns 58 to 91. A change to one name or to the order here needs the same
                    ' change in that branch to keep the two headers comparable.
                    tempLine.Append(My.Resources.Textbegrenzung & "GwichtKg" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KopfRmpf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "T_Laenge" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HfLaenge" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "WidHoehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KopfLang" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KopfBreit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SL1Haare" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SL0Haare" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "OhrLangA" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "OhrLangI" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Baculum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Um_Hals" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Um_Brust" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Um_Bauch" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' The eight Pfote names from PfoteVRL to PfoteHLB take row columns 64 to 71.
                    ' The four Kralle names follow at 72 to 75.
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteVRL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteVRB" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteVLL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteVLB" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteHRL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteHRB" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteHLL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteHLB" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KralleVL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KralleVR" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KralleHL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KralleHR" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZahnAllg" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Cani_CLO to Cani_ACU, the six Cani names, are row columns 77 to 82 and close
                    ' the block shared with Telemetrie.
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_CLO" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_CRO" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_CLU" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_CRU" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_ACO" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_ACU" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Inci_IOL to Inci_IUR, row columns 83 to 86, follow Cani_ACU here. In
                    ' Telemetrie, Cani_ACU is followed directly by Grndfarb.
                    tempLine.Append(My.Resources.Textbegrenzung & "Inci_IOL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Inci_IOR" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Inci_IUL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Inci_IUR" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Grndfarb is type column 64, row column 87. FbDetail, Schwanz and Sa_fleck
                    ' follow at 88 to 90.
                    tempLine.Append(My.Resources.Textbegrenzung & "Grndfarb" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FbDetail" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Schwanz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Sa_fleck" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Fang, OhrRueck and OhrMusch take row columns 91 to 93 and separate Sa_fleck
                    ' from VorBeine. In Telemetrie those two names stand side by side.
                    tempLine.Append(My.Resources.Textbegrenzung & "Fang" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "OhrRueck" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "OhrMusch" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VorBeine" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZehenZus" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "WKrallen" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BesKennz is row column 97 here, after WKrallen. In this file Fotodoku
                    ' follows BesKennz and Genprobe already stood at row column 29. Telemetrie
                    ' instead places Genprobe directly after BesKennz.
                    tempLine.Append(My.Resources.Textbegrenzung & "BesKennz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Fotodoku" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BimaNr is type column 79, row column 102, so the 17-name shared run fills
                    ' row columns 102 to 118 in this file.
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' GenProben, row column 119, is a separate name from Genprobe at row column
                    ' 29. Both are in this header, and a name-based reader has to keep them apart
                    ' by the trailing n and the capital P.
                    tempLine.Append(My.Resources.Textbegrenzung & "GenProben" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GenInfoAlter" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GenotypM" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GenotypV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "InfoEltern" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' VOrtGut, VOrtGutAm and VOrtGutVon are row columns 124 to 126. LogDat follows
                    ' at 127 and Freigabe at 128.
                    tempLine.Append(My.Resources.Textbegrenzung & "VOrtGut" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VOrtGutAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VOrtGutVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Freigabe is row column 128. Each of the other 127 Append calls in the shared
                    ' block and this branch adds exactly one separator, which gives the row its
                    ' 127 separators.
                    tempLine.Append(My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung)

                ' Telemetrie adds 104 columns, OrtInfo to Freigabe, 127 in all. Its body
                ' measurements from GwichtKg to Cani_ACU carry the same names in the same
                ' order as in Totfund, but at other indexes. GwichtKg is the 35th type column
                ' here and the 26th there, so it is column 23 + 35 = 58 of this row against 23
                ' + 26 = 49 in Totfund. This layout has no Inci_IOL to Inci_IUR, Fang,
                ' OhrRueck, OhrMusch or WKrallen. It also places Genprobe after BesKennz
                ' instead of near the top.
                Case clsEnums.eAddInType.Telemetrie
                    'Beobachtungsrelevante Datenfelder Telemetrie
                    tempLine.Append(My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MeldZeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GenNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Haplotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Genotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Gschlcht" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AlterCa" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' FaSender begins 25 names, FaSender to Frequenz at row columns 31 to 55, none
                    ' of which occurs in the Totfund header.
                    tempLine.Append(My.Resources.Textbegrenzung & "FaSender" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FaMethod" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "WlchPfote" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Lockstff" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BTB_Zeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BTBMittl" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AppMenge" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AppliArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AppliOrt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SchlfZeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "T1_Temp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "StrtTemp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "T2_Temp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MaxTemp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "T3_Temp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "EndTemp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "T_Aufwach" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ErkVltzt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Nebnwirk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Bhndlung" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Bemerk is row column 51 here. Losung, MorphoMaterial, Vorkommen,
                    ' Vorkommen_CH and MolSample also use Bemerk, at row columns 41, 37, 75, 99
                    ' and 32.
                    tempLine.Append(My.Resources.Textbegrenzung & "Bemerk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Sender" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FarbeSen" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SenderId" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Frequenz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Spelled Microchp here and Mikrochp in the Totfund header. The two
                    ' headers therefore differ at this name even though the neighbouring
                    ' columns match.
                    tempLine.Append(My.Resources.Textbegrenzung & "Microchp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Halsseite" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GwichtKg" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KopfRmpf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "T_Laenge" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HfLaenge" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "WidHoehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KopfLang" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KopfBreit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SL1Haare" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SL0Haare" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "OhrLangA" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "OhrLangI" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Baculum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Um_Hals" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Um_Brust" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Um_Bauch" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' The Pfote and Kralle names take row columns 73 to 84 here, against 64 to 75
                    ' in Totfund. They keep the same nine-column offset as the rest of the
                    ' measurement block.
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteVRL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteVRB" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteVLL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteVLB" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteHRL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteHRB" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteHLL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "PfoteHLB" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KralleVL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KralleVR" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KralleHL" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "KralleHR" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' ZahnAllg is row column 85, and the six Cani names follow at 86 to 91.
                    ' Cani_ACU at 91 is the last name of the block shared with Totfund.
                    tempLine.Append(My.Resources.Textbegrenzung & "ZahnAllg" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_CLO" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_CRO" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_CLU" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_CRU" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_ACO" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Cani_ACU" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Grndfarb follows Cani_ACU directly, as row column 92. In Totfund Grndfarb is
                    ' row column 87, so past the measurement block the offset between the two
                    ' files drops from nine to five.
                    tempLine.Append(My.Resources.Textbegrenzung & "Grndfarb" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FbDetail" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Schwanz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Sa_fleck" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VorBeine" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZehenZus" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BesKennz lands at row column 98, one column after its Totfund position of
                    ' 97. The gap, nine columns at GwichtKg, shrinks through the names that each
                    ' of the two layouts has alone.
                    tempLine.Append(My.Resources.Textbegrenzung & "BesKennz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Genprobe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Fotodoku" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BimaNr is row column 104, two columns further right than in Totfund, and the
                    ' shared run ends with MeldDat at row column 120.
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' GenProben is row column 121 here and 119 in Totfund. After it, both headers
                    ' continue with four names in the same order, and only the first of those four
                    ' is spelled differently.
                    tempLine.Append(My.Resources.Textbegrenzung & "GenProben" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' This header spells the column GInfoAlter, while the Totfund header uses
                    ' GenInfoAlter at the matching place in its genetics block. A tool that
                    ' joins the two files by header name treats them as two separate columns.
                    tempLine.Append(My.Resources.Textbegrenzung & "GInfoAlter" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GenotypM" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GenotypV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' InfoEltern, at row column 125, is followed directly by LogDat and Freigabe.
                    ' Totfund puts VOrtGut, VOrtGutAm and VOrtGutVon at this point, and its row
                    ' ends at 128 against 127 here.
                    tempLine.Append(My.Resources.Textbegrenzung & "InfoEltern" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Freigabe is row column 127. With 127 columns the header holds 126
                    ' separators, and a data row for this type needs 127 values, empty ones
                    ' included, to stay aligned with these names.
                    tempLine.Append(My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung)

                ' Vorkommen adds 99 columns, GenNum to Freigabe, 122 in all. Besitzer, BesTel,
                ' BesAdres and the columns from TorSpiel to NvOrtBegut appear only in this
                ' layout.
                Case clsEnums.eAddInType.Vorkommen
                    'Beobachtungsrelevante Datenfelder Vorkommen
                    tempLine.Append(My.Resources.Textbegrenzung & "GenNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Haplotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Genotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' OrtInfo is type column 4, row column 27, the same position it has in
                    ' MorphoMaterial and MolSample.
                    tempLine.Append(My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Besitzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BesTel" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BesAdres" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HNErwerb" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Kontroll" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FundDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HerdeAnz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Tierart" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Rasse" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SchadAnz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Ttot" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Tverletzt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Tvschwund" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Zaun opens a run through BodenMax at row columns 41 to 52. Zaun and Zaun_um,
                    ' the latter at row column 62, are two distinct names and get separate
                    ' columns.
                    tempLine.Append(My.Resources.Textbegrenzung & "Zaun" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Nacht" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ElekZaun" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "LitzZahl" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "LitzAbst" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Volt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AngabVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Festzaun" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZaunMin" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZaunMax" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BodenMin" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BodenMax" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' HundRass to W_Schutz take row columns 53 to 60. Hund_Ges, Hund_m and Hund_w
                    ' come first, then Hund_1 to Hund_3 in ascending order.
                    tempLine.Append(My.Resources.Textbegrenzung & "HundRass" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Hund_Ges" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Hund_m" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Hund_w" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Hund_1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Hund_2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Hund_3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "W_Schutz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Fundort" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Zaun_um" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HerdeWeg" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Tot_Zaun" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Tschlepp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SchlSpur" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "TierGrab" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FotoGanz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "RissZeit" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "T_Grund" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Gutachtr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "G_Grund" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Untersuch" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Genprobe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Bemerk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Unterlag" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BegutAm and BegutVon are row columns 77 and 78, and AltSCALP follows at 79.
                    ' BegutUm, much later at row column 116, is a different name and not part of
                    ' this pair.
                    tempLine.Append(My.Resources.Textbegrenzung & "BegutAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BegutVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' AltSCALP is its own column, separate from the shared SCALP column, which
                    ' is always the fifth column of every row.
                    tempLine.Append(My.Resources.Textbegrenzung & "AltSCALP" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Fotodoku is row column 80 in this file. Four names, RelevAbw to ExternID,
                    ' stand between Fotodoku and ProtoAm, which therefore reaches row column 85.
                    tempLine.Append(My.Resources.Textbegrenzung & "Fotodoku" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "RelevAbw" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' EinEndb is row column 82 here and 69 in Riss.
                    tempLine.Append(My.Resources.Textbegrenzung & "EinEndb" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BgrLupus" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ExternID" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BimaNr is row column 88, and the shared run ends with MeldDat at row column
                    ' 104.
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' TorSpiel begins 16 names, TorSpiel to NvOrtBegut, at row columns 105 to 120.
                    ' They follow the shared run directly, so any change in the length of the run
                    ' moves all 16.
                    tempLine.Append(My.Resources.Textbegrenzung & "TorSpiel" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GrbSchtz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ALitzeBd" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZaunBd" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Schuerze" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SchBdOk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Torsonst" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZSpannung" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZGeraetJ" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZAnders" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZKontrolle" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BegutUm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FotoSchutz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GSchutzOk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ESchutzOk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "NvOrtBegut" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' LogDat and Freigabe are row columns 121 and 122. A data row for this type
                    ' ends with its 122nd value and no separator after it.
                    tempLine.Append(My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung)

                ' Vorkommen_CH adds 100 columns, 123 in all. Its tail is ordered unlike every
                ' other layout. Freigabe comes before BimaNr, IntKomm follows MeldDat, and
                ' LogDat is the last column instead of the LogDat, Freigabe pair. Data rows
                ' for this type have to follow this order, not the order shared by the other
                ' ten layouts.
                Case clsEnums.eAddInType.Vorkommen_CH
                    'Beobachtungsrelevante Datenfelder Vorkommen
                    tempLine.Append(My.Resources.Textbegrenzung & "AltWert1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' AltWert1 and AltWert2 are row columns 24 and 25, as in Losung and Riss. Here
                    ' OrtInfo follows at once as row column 26, the place where those two layouts
                    ' start GenNum, Haplotyp and Genotyp.
                    tempLine.Append(My.Resources.Textbegrenzung & "AltWert2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Gelaende" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Fahrspur to Gangart, type columns 5 to 14, take row columns 28 to 37. The
                    ' numbered series start at 38.
                    tempLine.Append(My.Resources.Textbegrenzung & "Fahrspur" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SpurNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Untergrnd" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Bedingung" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Kontur" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Tiefe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SpurAlt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SpurLang" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "LaengeGT" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Gangart here and GTGngArt later, at row column 98, are two separate names.
                    tempLine.Append(My.Resources.Textbegrenzung & "Gangart" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Eight numbered series of six columns follow, VL1–VL6 through GM1–GM6, 8
                    ' × 6 = 48 columns in all. Each series keeps the suffixes 1 to 6 in
                    ' ascending order.
                    tempLine.Append(My.Resources.Textbegrenzung & "VL1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' VL1 is row column 38. Series s, counted from 1 for VL to 8 for GM, with
                    ' suffix k sits at row column 37 + 6 × (s − 1) + k. HL3, in the third series,
                    ' is 37 + 12 + 3 = 52.
                    tempLine.Append(My.Resources.Textbegrenzung & "VL2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VL3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VL4" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VL5" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VL6" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VB1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VB2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VB3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VB4" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VB5" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "VB6" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HL1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HL2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HL3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HL4" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HL5" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HL6" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HB1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HB2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HB3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HB4" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HB5" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "HB6" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' GA1 opens the fifth series, and the formula gives 37 + 24 + 1 = 62 as its
                    ' row column.
                    tempLine.Append(My.Resources.Textbegrenzung & "GA1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GA2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GA3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GA4" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GA5" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GA6" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ML1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ML2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ML3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ML4" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ML5" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ML6" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MB1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MB2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MB3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MB4" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MB5" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MB6" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' GM1 opens the eighth and last series at row column 80, so GM6 ends the 48
                    ' columns at row column 85.
                    tempLine.Append(My.Resources.Textbegrenzung & "GM1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GM2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GM3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GM4" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GM5" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GM6" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' The GTL series runs from 1 to 10, not to 6. With GTLAnz, GTLMed and
                    ' GTGngArt after it, 13 columns stand between GM6 and Bemerk.
                    tempLine.Append(My.Resources.Textbegrenzung & "GTL1" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' GTL1 is row column 86, and GTL k is row column 85 + k, which puts GTL10 at
                    ' 95.
                    tempLine.Append(My.Resources.Textbegrenzung & "GTL2" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GTL3" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GTL4" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GTL5" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GTL6" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GTL7" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GTL8" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GTL9" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GTL10" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' GTLAnz, GTLMed and GTGngArt take row columns 96 to 98.
                    tempLine.Append(My.Resources.Textbegrenzung & "GTLAnz" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GTLMed" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "GTGngArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Bemerk is row column 99. AnzTiere at 100 is the same name that Verbreitung
                    ' and Foto place at row column 35.
                    tempLine.Append(My.Resources.Textbegrenzung & "Bemerk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzTiere" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Fotodoku" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' ProtoAm and ProtoVon, row columns 102 and 103, keep their usual order. The
                    ' next column, 104, is Freigabe.
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Freigabe is not the last column here, so unlike in the other layouts it
                    ' carries a trailing Trennzeichen.
                    tempLine.Append(My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BimaNr is row column 105, the rightmost position it has in any of the eleven
                    ' layouts.
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' MeldDat is row column 121, followed by IntKomm at 122 and LogDat at 123.
                    ' With 123 columns the row has 122 separators.
                    tempLine.Append(My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' IntKomm comes after MeldDat in this layout; in the other layouts it
                    ' stands just before BimaNr.
                    tempLine.Append(My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' LogDat closes this row and so is the only name in the branch without a
                    ' trailing Trennzeichen.
                    tempLine.Append(My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung)

                ' MolSample adds 35 columns, GenNum to Freigabe, 58 in all and 57 separators.
                ' FundUmst appears only in this layout.
                Case clsEnums.eAddInType.MolSample
                    'Beobachtungsrelevante Datenfelder Probe
                    tempLine.Append(My.Resources.Textbegrenzung & "GenNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Haplotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Genotyp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "OrtInfo" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Genprobe comes right after OrtInfo here, as row column 28. MorphoMaterial,
                    ' which also begins with GenNum, Haplotyp, Genotyp and OrtInfo, puts ProbeNum
                    ' there instead and places Genprobe at row column 35.
                    tempLine.Append(My.Resources.Textbegrenzung & "Genprobe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' ProbeNum is row column 29 here, 28 in MorphoMaterial and 30 in Losung.
                    tempLine.Append(My.Resources.Textbegrenzung & "ProbeNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Gelaende" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FundUmst" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Bemerk" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "Fotodoku" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ProbeAn" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "SMNG" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' ProtoAm, ProtoVon and IntKomm are row columns 36 to 38, and BimaNr follows
                    ' at 39.
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoAm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ProtoVon" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "IntKomm" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' BimaNr at row column 39 starts the shared run, which ends with MeldDat at
                    ' row column 55.
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaName" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaNutzer" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "BimaAGV" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AndereArt" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzRuede" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzFaehe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltWolf" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWelpe" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzAltJahr" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzJahrWelp" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "AnzWUnklar" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "WolfSumme" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "ZusBezIndi" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "FallNum" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    tempLine.Append(My.Resources.Textbegrenzung & "MeldDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' FundDurch is row column 56 here and 63 in Losung, and both layouts place it
                    ' right after MeldDat.
                    tempLine.Append(My.Resources.Textbegrenzung & "FundDurch" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' LogDat and Freigabe end the row as columns 57 and 58.
                    tempLine.Append(My.Resources.Textbegrenzung & "LogDat" & My.Resources.Textbegrenzung & My.Resources.Trennzeichen)
                    ' Freigabe is the last column of the MolSample row and so has no trailing
                    ' separator.
                    tempLine.Append(My.Resources.Textbegrenzung & "Freigabe" & My.Resources.Textbegrenzung)

                ' Any eAddInType value without a branch above ends here. By this point the old
                ' file at the path has already been deleted. An unsupported type therefore
                ' leaves no file at all, writes nothing and registers nothing in _FileNames.
                ' The caller only sees False, the same result as an old file that could not be
                ' removed.
                Case Else
                    ' Because the Return sits inside the Select, WriteAllText, the _FileNames.Add
                    ' call and the final existence check are all skipped. The 23 shared fields
                    ' already appended are dropped together with the builder.
                    Return False
            End Select

            ' The file is opened in append mode, so the header lands after whatever the path
            ' already holds; only the deletion and the check above make it the first line. On
            ' a new file the UTF-8 encoding writes a byte order mark before the header.
            ' vbNewLine adds CR LF, so the header is exactly one row and the next text
            ' appended to this path starts the second row. Rows written to this file later
            ' have to use the same encoding and line ending, or the file mixes two formats.
            My.Computer.FileSystem.WriteAllText(GetFilePath(FileName), tempLine.ToString & vbNewLine, True, Encoding.UTF8)

            ' The name is registered after the write but before the existence check below. A
            ' call that ends with False there still leaves ID_AddIn mapped to FileName. The
            ' two early returns, for an undeletable old file and for an unsupported type,
            ' never reach this line.
            _FileNames.Add(ID_AddIn, FileName)

            ' The result reflects only whether a file exists at the path after the write. It
            ' does not compare the file content with the header built above.
            If File.Exists(GetFilePath(FileName)) Then
                ' True means the header write returned without an exception and a file is present
                ' at GetFilePath(FileName). Given the delete and the check before the write, the
                ' first line of that file is the header built here.
                Return True
            Else
                ' Reached when the write returned without an exception but no file is found.
                ' FileName is already registered in _FileNames at this point.
                Return False
            End If

        End If

    End Function

End Class
