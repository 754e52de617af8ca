' Provides the per-file actions of an import list control and the values derived from an import
' file's name. The create and open actions all follow one chain: the file must exist on disk,
' Get_GUID_Import finds its import record, and Get_GUID_Brief finds that import's letters, whose
' PDFs are then mailed or opened. MoveFiles shifts every companion file sharing the file's base
' name between two status folders. RefreshFilesList rebuilds _DataTable, binds it to the grid and
' hides columns by _FolderMode. The remaining functions derive a find type, process ID and ringer
' code from the file name, its SDF type and the shared _Lines list.
Imports NORNERIO.Standard.BaseClasses.clsStandardFunctions
Imports NORNERIO.Standard.BaseClasses.clsStandardFunctionsDbWrapper
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions
Imports System.IO
Imports System.IO.Path
Imports System.Drawing.Imaging
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsStandardFunctionsApplication
Imports NORNERIO.MultiBaseCS.BaseClasses.clsMembersCommonGlobal
Imports NORNERIO.Standard.BaseClasses.clsMembersCommonApplication

Partial Public Class ctlImportBirdBase
    Inherits UserControl

#Region "   Declarations"


#End Region
#Region " Create / Open "

    ''' <summary>
    ''' Follows the import to its observer and then to that observer's addressee, so the name,
    ''' e-mail address and text language all come from the addressee, not from the observer stored
    ''' on the import. Attachments are optional: the mail is still created when neither PDF is
    ''' found.
    ''' </summary>
    Private Sub CreateEMail(
                                    ByVal FileName As String)

        ' =====================================================================
        '   Beschreibung:
        '                   Erstellt eine E-Mail an den Beobachter mit den
        '                   vorhandenen Briefen zu dieser Datei als Anhang
        '   Aufruf:
        '                   -
        '   Aufgerufene Funktionen:
        '                   -
        '   Rückgabewert:
        '                   -
        '   Übergabeparameter:
        '                   FileName
        ' =====================================================================
        ' Standardvariablen
        Dim TempGUID As String
        Dim TempGUID_Beobachter As String
        Dim TempGUID_Brief As String
        Dim cls_Beobachter As BaseClasses.clsBeobachter
        Dim cls_Brief As BaseClasses.clsBrief
        Dim cls_Import As BaseClasses.clsImport
        Dim cls_Textbaustein As BaseClasses.clsTextbaustein
        Dim Attachments As New List(Of String)
        ' The letter type selects which text block (subject and body) is loaded. It starts as 861
        ' and becomes 571 only when the ID list PDF is attached. Example: both PDFs on disk gives
        ' two attachments and type 571; only the control list gives one attachment and type 861.
        Dim Brieftyp As BaseClasses.clsEnums.eBrieftypen = 861
        Dim Betreff As String
        Dim Message As String
        ' Datum stays empty when the import has no date, so any "#Datum#" placeholder is replaced
        ' by nothing.
        Dim Datum As String = ""

        ' A missing file returns without a message; only the database lookups below report
        ' failures to the user.
        If Not File.Exists(FileName) Then
            Exit Sub
        End If

        ' Zusammensuchen des zu dieser Datei gehörigen Imports
        TempGUID = Get_GUID_Import(FileName)
        ' An empty string from Get_GUID_Import means no import record matches this file.
        If TempGUID = "" Then
            MessageBox.Show(
                        "Es konnte kein Import zu dieser Datei in" &
                        " der Datenbank gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        cls_Import = New BaseClasses.clsImport(_App, TempGUID)
        TempGUID_Beobachter = cls_Import.GUID_Beobachter
        cls_Beobachter = New BaseClasses.clsBeobachter(_App, TempGUID_Beobachter)
        ' The second clsBeobachter replaces the first, so everything below reads the addressee's
        ' record.
        TempGUID_Beobachter = cls_Beobachter.GUID_Beobachter_Adressat
        cls_Beobachter = New BaseClasses.clsBeobachter(_App, TempGUID_Beobachter)

        'Beobachter-Adressat vorhanden ?
        Dim Beobachter_Vorname As String = cls_Beobachter.Vorname
        Dim Beobachter_Nachname As String = cls_Beobachter.Nachname
        Dim Beobachter_Institution As String = cls_Beobachter.Institution
        Dim Beobachter_eMail As String = cls_Beobachter.eMail
        Dim Beobachter_Bezeichnung As String = cls_Beobachter.Beobachter_Name
        ' Only the address is checked; empty first or last names simply produce empty placeholder
        ' replacements.
        If Beobachter_eMail.Trim = "" Then
            MessageBox.Show(
                        "Es ist keine E-Mail-Adresse für " & Beobachter_Bezeichnung & " vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Vorhandene Briefe als Anhänge sammeln
        ' Kontrollliste
        TempGUID_Brief = Get_GUID_Brief(TempGUID, BaseClasses.clsEnums.eBrieftypen.Kontrollliste)
        ' A missing letter record or a missing PDF only skips that attachment, with no message,
        ' unlike the open methods below.
        If TempGUID_Brief.Trim <> "" Then
            cls_Brief = New BaseClasses.clsBrief(_App, TempGUID_Brief)
            If File.Exists(cls_Brief.FilePath) Then
                Attachments.Add(cls_Brief.FilePath)
            End If
        End If

        ' ID-Liste
        TempGUID_Brief = Get_GUID_Brief(TempGUID, BaseClasses.clsEnums.eBrieftypen.Ringbestandsmeldung)
        If TempGUID_Brief.Trim <> "" Then
            cls_Brief = New BaseClasses.clsBrief(_App, TempGUID_Brief)
            If File.Exists(cls_Brief.FilePath) Then
                Attachments.Add(cls_Brief.FilePath)
                ' Changing the type here ties the mail text to whether the ID list is actually
                ' attached, not merely recorded in the database.
                Brieftyp = CType(571, BaseClasses.clsEnums.eBrieftypen)
            End If
        End If

        ' Textbaustein laden
        cls_Textbaustein = New BaseClasses.clsTextbaustein(_App, Brieftyp, "Betreff")
        ' Content is picked by the addressee's language ID, so subject and body come in the same
        ' language.
        Betreff = cls_Textbaustein.Content(cls_Beobachter.ID_Sprache)
        cls_Textbaustein = New BaseClasses.clsTextbaustein(_App, Brieftyp, "Inhalt")
        Message = cls_Textbaustein.Content(cls_Beobachter.ID_Sprache)
        If cls_Import.DateImport.HasValue Then
            Datum = cls_Import.DateImport.Value.ToString("dd.MM.yyyy")
        End If
        ' Each placeholder is replaced identically in subject and body by case-sensitive
        ' String.Replace; any placeholder not handled here stays as literal text. The names come
        ' from the import record, not the parameter. Example: an import FileName of "B0001.sdf"
        ' gives "#Dateiname#" = "B0001.sdf" and "#Importname#" = "B0001".
        Betreff = Betreff.Replace("#Datum#", Datum)
        Message = Message.Replace("#Datum#", Datum)
        Betreff = Betreff.Replace("#Dateiname#", cls_Import.FileName)
        Message = Message.Replace("#Dateiname#", cls_Import.FileName)
        Betreff = Betreff.Replace("#Nachname#", Beobachter_Nachname)
        Message = Message.Replace("#Nachname#", Beobachter_Nachname)
        Betreff = Betreff.Replace("#Vorname#", Beobachter_Vorname)
        Message = Message.Replace("#Vorname#", Beobachter_Vorname)
        Betreff = Betreff.Replace("#Importname#", GetFileNameWithoutExtension(cls_Import.FileName))
        Message = Message.Replace("#Importname#", GetFileNameWithoutExtension(cls_Import.FileName))

        ' E-Mail anzeigen
        NORNERIO.Standard.BaseClasses.clsWeb.CreateAndDisplayOutlookMail(Betreff, Beobachter_eMail, Message, Attachments)

    End Sub
    ''' <summary>
    ''' Uses the same lookup chain as CreateEMail, but reports each missing step (import, control
    ''' list record, PDF file) in its own message box. It then passes the PDF path to Process.Start,
    ''' which opens it with the program associated with that file type.
    ''' </summary>
    Private Sub OpenKontrollliste(
                                    ByVal FileName As String)

        ' =====================================================================
        '   Beschreibung:
        '                   Öffnet die Kontrollliste zu dieser Datei
        '   Aufruf:
        '                   -
        '   Aufgerufene Funktionen:
        '                   -
        '   Rückgabewert:
        '                   -
        '   Übergabeparameter:
        '                   FileName
        ' =====================================================================
        ' Standardvariablen
        Dim TempGUID As String
        Dim TempGUID_Brief As String
        Dim cls_Brief As BaseClasses.clsBrief

        If Not File.Exists(FileName) Then
            Exit Sub
        End If

        ' Zusammensuchen des zu dieser Datei gehörigen Imports
        TempGUID = Get_GUID_Import(FileName)
        If TempGUID = "" Then
            MessageBox.Show(
                        "Es konnte kein Import zu dieser Datei in" &
                        " der Datenbank gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Hiervorhandene Kontrollliste öffnen, Kontrollliste bereits erzeugt ?
        TempGUID_Brief = Get_GUID_Brief(TempGUID, BaseClasses.clsEnums.eBrieftypen.Kontrollliste)
        ' Here the letter GUID is compared without Trim, while CreateEMail trims it before
        ' testing.
        If TempGUID_Brief = "" Then
            MessageBox.Show(
                        "Es konnte keine Kontrollliste zu diesem Import in" &
                        " der Datenbank gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        cls_Brief = New BaseClasses.clsBrief(_App, TempGUID_Brief)

        ' PDF-Check
        If File.Exists(cls_Brief.FilePath) = False Then
            MessageBox.Show(
                        "Es konnte kein PDF-Dokument zu dieser Kontrollliste gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' PDF öffnen
        Process.Start(cls_Brief.FilePath)

    End Sub
    ''' <summary>
    ''' Mirrors OpenKontrollliste step for step; only the letter type (Ringbestandsmeldung) and the
    ''' message texts differ.
    ''' </summary>
    Private Sub OpenRingbestand(
                                    ByVal FileName As String)

        ' =====================================================================
        '   Beschreibung:
        '                   Öffnet die Ringbestandsliste zu dieser Datei
        '   Aufruf:
        '                   -
        '   Aufgerufene Funktionen:
        '                   -
        '   Rückgabewert:
        '                   -
        '   Übergabeparameter:
        '                   FileName
        ' =====================================================================
        ' Standardvariablen
        Dim TempGUID As String
        Dim TempGUID_Brief As String
        Dim cls_Brief As BaseClasses.clsBrief

        If Not File.Exists(FileName) Then
            Exit Sub
        End If

        ' Zusammensuchen des zu dieser Datei gehörigen Imports
        TempGUID = Get_GUID_Import(FileName)
        If TempGUID = "" Then
            MessageBox.Show(
                        "Es konnte kein Import zu dieser Datei in" &
                        " der Datenbank gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' eine zuvor erzeugt Ringbestandsliste öffnen ?
        TempGUID_Brief = Get_GUID_Brief(TempGUID, BaseClasses.clsEnums.eBrieftypen.Ringbestandsmeldung)
        If TempGUID_Brief = "" Then
            MessageBox.Show(
                        "Es konnte keine Ringbestandsliste zu diesem Import in" &
                        " der Datenbank gefunden werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        cls_Brief = New BaseClasses.clsBrief(_App, TempGUID_Brief)

        ' PDF-Check
        If File.Exists(cls_Brief.FilePath) = False Then
            MessageBox.Show(
                        "Es konnte kein PDF-Dokument zu dieser Ringbestandsliste gefunden " &
                        "werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' PDF öffnen
        Process.Start(cls_Brief.FilePath)

    End Sub
    ''' <summary>
    ''' Only the base name of FileName is used; its own folder and extension are ignored. Each path
    ''' is the status folder from GetFolderPath plus that base name plus one extension from the
    ''' list. Example: "C:\x\B0001.sdf" with ".log" becomes GetFolderPath(SourceFolder) &amp;
    ''' "B0001.log". The concatenation adds no separator, so GetFolderPath must return a path that
    ''' already ends with one.
    ''' </summary>
    Private Sub MoveFiles(
                                ByVal FileName As String,
                                ByVal SourceFolder As clsEnums.eTypeBirdBaseStatus,
                                ByVal TargetFolder As clsEnums.eTypeBirdBaseStatus)

        ' =====================================================================
        '   Beschreibung:
        '                   Verschiebt alle zu dieser Datei gehörigen Dateien
        '                   in einen anderen Unterordner
        '   Aufruf:
        '                   -
        '   Aufgerufene Funktionen:
        '                   -
        '   Rückgabewert:
        '                   -
        '   Übergabeparameter:
        '                   FileName, SourceFolder, TargetFolder
        ' =====================================================================
        ' Standardvariablen
        Dim SourceFilePath As String
        Dim TargetFilePath As String
        Dim FileExtensions As New List(Of String)

        ' Suffixe zusammentragen
        FileExtensions.Add(".sdf")
        FileExtensions.Add(".sd4")
        FileExtensions.Add(".xml")
        FileExtensions.Add(".euring")
        FileExtensions.Add(".icora")
        FileExtensions.Add(".geeseb")
        FileExtensions.Add(".geesew")
        FileExtensions.Add(".larusb")
        FileExtensions.Add(".larusw")
        FileExtensions.Add(".larusridib")
        FileExtensions.Add(".larusridiw")
        FileExtensions.Add(".laruskleinb")
        FileExtensions.Add(".laruskleinw")
        FileExtensions.Add(".log")
        FileExtensions.Add(".checksum")
        FileExtensions.Add(".whereclause")
        FileExtensions.Add(".aixgalew")
        FileExtensions.Add(".otistardw")
        FileExtensions.Add(".albifrons")
        FileExtensions.Add(".oceanicus")

        ' Verschieben durchführen
        For Each Extension As String In FileExtensions

            ' The extension is trimmed and lowercased, so moved files always end with the
            ' lowercase extension from this list.
            SourceFilePath = GetFolderPath(SourceFolder) & GetFileNameWithoutExtension(FileName) & Extension.Trim.ToLower
            TargetFilePath = GetFolderPath(TargetFolder) & GetFileNameWithoutExtension(FileName) & Extension.Trim.ToLower
            If System.IO.File.Exists(SourceFilePath) Then
                ' File.Move throws when the destination exists, so an existing target is deleted
                ' first and the move in effect overwrites it. An exception from Delete or Move
                ' reaches the caller with earlier extensions already moved.
                If System.IO.File.Exists(TargetFilePath) Then
                    System.IO.File.Delete(TargetFilePath)
                End If
                System.IO.File.Move(SourceFilePath, TargetFilePath)
            End If

        Next

    End Sub


#End Region

    ''' <summary>
    ''' Steps run in order: check _App, show the wait cursor, rebuild the table
    ''' (CreateFilesDataTable), fill it for the current folder (AddFilesToList), bind and style the
    ''' grid, hide columns, then raise the refresh events. Any early exit still passes through
    ''' Finally.
    ''' </summary>
    Public Sub RefreshFilesList()

        ' =====================================================================
        '   Beschreibung:
        '                   Füllt die Liste mit allen vorhandenen Dateien
        '                   dieses Ordners                                    
        '   Aufruf:
        '                   -
        '   Aufgerufene Funktionen:
        '                   -
        '   Rückgabewert:
        '                   -
        '   Übergabeparameter:
        '                   -
        ' =====================================================================
        ' Standardvariablen
        Dim [Continue] As Boolean = True

        Try

            ' Rückkehr, falls noch nicht alles initialisiert ist
            If (_App Is Nothing) Then
                Exit Sub
            End If

            ' Cursor umstellen
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' DataView erstellen
            If Not CreateFilesDataTable() Then
                Exit Sub
            End If

            ' Grid initialisieren, Daten laden
            If AddFilesToList(_FolderMode) Then

                ' Display options are read from the application options on every refresh, so
                ' changed settings take effect the next time the list is refreshed.
                With GridGroupingControl
                    .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
                    .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
                    .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
                    .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
                    .IsReadOnly = True
                    ' BeginUpdate suspends grid painting while the data source is set; Finally
                    ' resumes it with EndUpdate(True).
                    .BeginUpdate()
                    .SetDataSource(_DataTable, False, True)
                End With

            End If

            ' Spalten ausblenden, die im jeweiligem Ordner nicht mehr benötigt werden
            Select Case _FolderMode
                Case clsEnums.eTypeBirdBaseStatus.Ungeprueft, clsEnums.eTypeBirdBaseStatus.Geprueft_OK
                    GridGroupingControl.TableDescriptor.VisibleColumns.Remove("Date_Import")
                    GridGroupingControl.TableDescriptor.VisibleColumns.Remove("AnzahlFehler")
                    GridGroupingControl.TableDescriptor.VisibleColumns.Remove("Fehlermeldung")
                    GridGroupingControl.TableDescriptor.VisibleColumns.Remove("AnzahlBeobachtungenDataBase")
                Case clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft
                    GridGroupingControl.TableDescriptor.VisibleColumns.Remove("Date_Import")
                    GridGroupingControl.TableDescriptor.VisibleColumns.Remove("AnzahlBeobachtungenDataBase")
                Case clsEnums.eTypeBirdBaseStatus.Importiert
                    GridGroupingControl.TableDescriptor.VisibleColumns.Remove("AnzahlFehler")
                    GridGroupingControl.TableDescriptor.VisibleColumns.Remove("Fehlermeldung")
            End Select

            ' These events are raised only on the success path. The Catch ends the refresh
            ' with a message box, without telling the status bar or buttons.
            RaiseEvent RefreshStatusBar()
            RaiseEvent RefreshButtons()

        Catch ex As Exception

            MessageBox.Show(ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub

        Finally
            ' Finally runs on every path out of the Try, including the early Exit Sub statements
            ' and the Catch.
            GridGroupingControl.EndUpdate(True)
            GridGroupingControl.Refresh()
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
        End Try

    End Sub
    ''' <summary>
    ''' The explicitly listed SDF types map directly to a find type and never look at the file name.
    ''' Only the other types, for example plain SDF files, fall through to the name rules in Case
    ''' Else.
    ''' </summary>
    Private Function GetIDFundTyp(ByVal FileName As String,
            ByVal ID_ImportSDFFileType As clsEnums.eTypeBirdBaseSDF) As BaseClasses.clsEnums.eFundTyp

        '====================================================================
        ' Beschreibung: gibt den FundTyp der Datei zurück                                          
        ' Parameter:    ID_ImportSDFFileType = Die zu prüfende FileTyp
        '               SDF-String
        ' Return:       FundTyp                           
        ' Besonderes:   Es wird der FundTyp ermittelt anhand der Endung der Datei 
        '               oder anhand der Übergabeparameter ID_ImportSDFFileType
        '====================================================================

        Select Case ID_ImportSDFFileType
            Case clsEnums.eTypeBirdBaseSDF.ICora_CSV
                Return BaseClasses.clsEnums.eFundTyp.Unbekannt
            Case clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX
                Return BaseClasses.clsEnums.eFundTyp.Wiederfund
            Case clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                Return BaseClasses.clsEnums.eFundTyp.Unbekannt
            Case clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX
                Return BaseClasses.clsEnums.eFundTyp.Beringung
            Case clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                Return BaseClasses.clsEnums.eFundTyp.Wiederfund
            Case clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX
                Return BaseClasses.clsEnums.eFundTyp.Beringung
            Case clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                Return BaseClasses.clsEnums.eFundTyp.Wiederfund
            Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX
                Return BaseClasses.clsEnums.eFundTyp.Beringung
            Case clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                Return BaseClasses.clsEnums.eFundTyp.Wiederfund
            Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV
                Return BaseClasses.clsEnums.eFundTyp.Wiederfund
            Case clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV
                Return BaseClasses.clsEnums.eFundTyp.Beringung
            Case clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX
                Return BaseClasses.clsEnums.eFundTyp.Wiederfund
            Case clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                Return BaseClasses.clsEnums.eFundTyp.Wiederfund
            Case Else
                ' Suffix checks run before prefix checks, so a name such as "B..._K.SDF"
                ' counts as Wiederfund, not Beringung. The suffix tests do not trim, but the
                ' prefix tests do.
                If FileName.ToUpper.EndsWith("_E.SDF") Then
                    Return BaseClasses.clsEnums.eFundTyp.Beringung
                ElseIf FileName.ToUpper.EndsWith("_K.SDF") Then
                    Return BaseClasses.clsEnums.eFundTyp.Wiederfund
                ElseIf FileName.ToUpper.EndsWith("_W.SDF") Then
                    Return BaseClasses.clsEnums.eFundTyp.Wiederfund
                ElseIf FileName.Trim.ToUpper.StartsWith("B") Then
                    Return BaseClasses.clsEnums.eFundTyp.Beringung
                ElseIf FileName.Trim.ToUpper.StartsWith("W") Then
                    Return BaseClasses.clsEnums.eFundTyp.Wiederfund
                ElseIf FileName.Trim.ToUpper.StartsWith("POS") Then
                    Return BaseClasses.clsEnums.eFundTyp.Beringung
                End If
        End Select

        ' Reached only from Case Else when no name rule matched, because every explicit case
        ' returns directly.
        Return BaseClasses.clsEnums.eFundTyp.Unbekannt

    End Function
    ''' <summary>
    ''' For names starting with "POS", or containing ".XML", the ID is one more than the number of
    ''' rows in tblImporte with import type 19 and the same name pattern. Example: three such POS
    ''' imports already stored gives 4. Every other name falls back to digits taken from the name
    ''' itself.
    ''' </summary>
    Private Function GetID_Vorgang(
                                        ByVal FileName As String) As Integer

        ' =====================================================================
        '   Beschreibung:
        '                   Es wird die ID_Vorgang ermittelt
        '   Aufruf:
        '                   -
        '   Aufgerufene Funktionen:
        '                   -
        '   Rückgabewert:
        '                   Integer
        '   Übergabeparameter:
        '                   -
        ' =====================================================================
        ' Standardvariablen
        Dim NewValue As Integer = 0
        Dim TempString As String

        ' The POS test comes first, so a POS file whose name also contains ".xml" is counted with
        ' the POS imports.
        If FileName.Trim.ToUpper.StartsWith("POS") Then
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                    ' On both SQL Server variants UPPER on both sides makes the pattern match
                    ' regardless of case; the other branch uses LIKE without UPPER. The count runs
                    ' on the current connection and transaction.
                    NewValue = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*",
                          "tblImporte", "UPPER(Filename) LIKE UPPER('POS%') AND ID_Importtyp=" & 19,
                          _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                Case Else
                    NewValue = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblImporte", "Filename LIKE 'POS%' AND ID_Importtyp=" & 19,
                        _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End Select
            NewValue += 1
        ElseIf FileName.Trim.ToUpper.Contains(".XML") Then
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                    NewValue = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*",
                          "tblImporte", "UPPER(Filename) LIKE UPPER('%.xml') AND ID_Importtyp=" & 19,
                          _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                Case Else
                    NewValue = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblImporte", "Filename LIKE '%.xml' AND ID_Importtyp=" & 19,
                                                             _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            End Select
            NewValue += 1
        End If

        ' The counting branches always return at least 1, so this fallback only runs for names
        ' that are neither POS nor XML.
        If NewValue = 0 Then
            ' Example: "B12340057.sdf" loses the leading "B", then ".sdf", giving "12340057".
            ' Substring(4) leaves "0057", which IsNumber accepts, so the ID is 57. A non-numeric
            ' remainder leaves 0. Unlike the prefix test above, the name is not trimmed here, and
            ' both the "B" and "W" strips can apply in turn.
            TempString = FileName
            If TempString.ToUpper.StartsWith("B") Then
                TempString = TempString.Substring(1)
            End If
            If TempString.ToUpper.StartsWith("W") Then
                TempString = TempString.Substring(1)
            End If
            If TempString.ToUpper.EndsWith(".SDF") Then
                TempString = TempString.Substring(0, TempString.Length - 4)
            End If
            If TempString.ToUpper.EndsWith(".SD4") Then
                TempString = TempString.Substring(0, TempString.Length - 4)
            End If
            TempString = TempString.Substring(4)
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(TempString) Then
                NewValue = CInt(TempString)
            End If
        End If

        Return NewValue

    End Function
    ''' <summary>
    ''' The two GreifswalderOie types always return "0001". Every other explicitly listed type
    ''' returns an empty code. All remaining types use the first line of _Lines for POS files, or
    ''' else the file name.
    ''' </summary>
    Private Function GetCodeBeringer(
                                                                   ByVal FileName As String,
                                                                   ByVal SDFType As clsEnums.eTypeBirdBaseSDF) As String

        ' =====================================================================
        '   Beschreibung:
        '                   Je nach Dateityp wird der Code des Beringers ermittelt
        '   Aufruf:
        '                   -
        '   Aufgerufene Funktionen:
        '                   -
        '   Rückgabewert:
        '                   String
        '   Übergabeparameter:
        '                   -
        ' =====================================================================
        ' Standardvariablen
        Dim NewValue As String = ""

        If SDFType = clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen Then
            Return "0001"
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde Then
            Return "0001"
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.ICora_CSV Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX Then
            Return ""
        ElseIf SDFType = clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX Then
            Return ""
        Else
            ' Reads the first entry of the shared _Lines list, so the code found for a POS file
            ' depends on what was loaded into that list before the call.
            If FileName.Trim.ToUpper.StartsWith("POS") Then
                If _Lines.Count > 0 Then
                    Dim TempString As String = _Lines(0)
                    ' The four characters starting at index 179 are read only when the first line
                    ' is at least 183 characters long. A shorter line, or an empty list, falls
                    ' through to the file name.
                    If TempString.Length >= (179 + 4) Then
                        NewValue = TempString.Substring(179, 4).Trim
                    End If
                End If

            End If

            ' Alternativ Versuch aus dem Dateinamen zu kopieren
            If NewValue.Trim = "" Then
                ' Uses the same stripping as GetID_Vorgang, but keeps the front of the name.
                ' Example: "B12340057.sdf" becomes "12340057" and then "1234". The same name
                ' therefore yields ringer code "1234" and process ID 57.
                NewValue = FileName
                If NewValue.ToUpper.StartsWith("B") Then
                    NewValue = NewValue.Substring(1)
                End If
                If NewValue.ToUpper.StartsWith("W") Then
                    NewValue = NewValue.Substring(1)
                End If
                If NewValue.ToUpper.EndsWith(".SDF") Then
                    NewValue = NewValue.Substring(0, NewValue.Length - 4)
                End If

                If NewValue.ToUpper.EndsWith(".SD4") Then
                    NewValue = NewValue.Substring(0, NewValue.Length - 4)
                End If

                ' A name with four or fewer characters left after stripping is returned whole.
                If NewValue.Length > 4 Then
                    NewValue = NewValue.Substring(0, 4)
                End If

            End If
        End If

        Return NewValue

    End Function


End Class
