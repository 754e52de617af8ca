' Imports plant-finding reports from XML form exports into the application database as
' clsBeobachtung records. StartImport checks that FileName names a file or a folder, collects the
' files whose first Form element carries the expected FormType, prepares counters and an optional
' progress window, and then hands over to ImportData. ImportData parses each accepted file again
' and turns every Form element into one record, using fixed source values, mapped detail entries
' and remarks. The XPath fields are shared state: each parse replaces them, and GetStandortTyp and
' GetEntwicklungszustand read the iterator's current node, so they only work while it sits on the
' Form being imported. WorkState blocks a second start and carries a cancel request from outside,
' which is checked between files.
Imports System.Xml
Imports System.Xml.XPath
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

''' <summary>
''' A clsApplication must be supplied through the constructor or the Application property before
''' StartImport runs. Its Database, Version and System members are read throughout, including inside
''' the error handlers that show message boxes.
''' </summary>
Public Class clsImport_Ambrosia_Sachsen

#Region " Deklarationen "

    ''' <summary>
    ''' Raised only when the file loop in ImportData finishes without stopping at a file boundary.
    ''' It is not raised after an exception or when ImportData returns early because there is no
    ''' database connection.
    ''' </summary>
    Public Event WorkDone()
    ''' <summary>
    ''' Raised from ImportData after WorkState has been reset to NoImport and the progress window
    ''' has been closed. Forms from files processed before the cancel are not touched again.
    ''' </summary>
    Public Event WorkCanceled()

    ''' <summary>
    ''' Holds either a single file path or a folder path. StartImport tests File.Exists first, so a
    ''' path that is a file always takes the single-file branch.
    ''' </summary>
    Private _FileName As String
    ''' <summary>
    ''' Holds the accepted file paths. StartImport replaces this list on every run, and ImportData
    ''' iterates it in the order it was filled.
    ''' </summary>
    Private _Files As List(Of String) = Nothing
    Private _App As clsApplication
    Private _GUID_User As String = ""
    Private _ShowProgress As Boolean = True
    Private _GUID_Import As String = ""

    ''' <summary>
    ''' Nothing when ShowProgress is False and again after the window has been closed. Every use is
    ''' guarded by a Nothing check, so the import runs the same way without a window.
    ''' </summary>
    Private WithEvents _Progress As frmProgress

    ''' <summary>
    ''' IsAmbrosiaXML, ImportData and both Get helpers share these three fields. Each parse
    ''' overwrites all three, so the state left behind by the file check is discarded when
    ''' ImportData parses the file again.
    ''' </summary>
    Private _XmlPath As XPathDocument
    Private _XMLNavi As XPathNavigator
    Private _XmlNI As XPathNodeIterator

    ''' <summary>
    ''' Goes from NoImport to InProgress when ImportData starts. It returns to NoImport on normal
    ''' completion, on cancel and on an exception. StartImport only proceeds when the value is
    ''' NoImport.
    ''' </summary>
    Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
    Private _CancelQuery As Boolean = False
    Private _ImportErrors As New List(Of clsLogItem)
    ''' <summary>
    ''' Carries the counters and the transaction flag from StartImport into ImportData. It is also
    ''' exposed read-only through ImportStat, NumToWork and NumWorkDone.
    ''' </summary>
    Private _ImportState As New clsImportStat

#End Region

#Region " Properties "

    ''' <summary>
    ''' Read only inside StartImport, at the point where the window would be created. Changing it
    ''' during a run has no effect on that run.
    ''' </summary>
    Public Property ShowProgress() As Boolean
        Get
            Return Me._ShowProgress
        End Get
        Set(ByVal Value As Boolean)
            Me._ShowProgress = Value
        End Set
    End Property

    Public ReadOnly Property ImportErrors() As List(Of clsLogItem)
        Get
            Return Me._ImportErrors
        End Get
    End Property

    Public ReadOnly Property ImportStat() As clsImportStat
        Get
            Return Me._ImportState
        End Get
    End Property

    Public Property GUID_Import() As String
        Get
            Return Me._GUID_Import
        End Get
        Set(ByVal Value As String)
            ' The value is trimmed, so surrounding spaces are dropped. Passing Nothing throws
            ' NullReferenceException at Trim. The result is copied into every stored record's
            ' GUID_Import.
            Me._GUID_Import = Value.Trim
        End Set
    End Property

    Public Property GUID_User() As String
        Get
            Return Me._GUID_User
        End Get
        Set(ByVal Value As String)
            ' Trimmed like GUID_Import. Each new record receives this value as its GUID_User.
            Me._GUID_User = Value.Trim
        End Set
    End Property

    Public Property Application() As clsApplication
        Get
            Return Me._App
        End Get
        Set(ByVal Value As clsApplication)
            Me._App = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return Me._FileName
        End Get
        Set(ByVal Value As String)
            ' Trimmed before it is stored, so a path typed with trailing spaces still passes the
            ' File.Exists and Directory.Exists checks in StartImport.
            Me._FileName = Value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Setting CancelQuestioned from outside while ImportData is running stops the run at the start
    ''' of the next file. Any value other than NoImport makes StartImport return Cancel without
    ''' doing anything.
    ''' </summary>
    Public Property WorkState() As clsEnums.eImportState
        Get
            Return Me._WorkState
        End Get
        Set(ByVal Value As clsEnums.eImportState)
            Me._WorkState = Value
        End Set
    End Property

    ''' <summary>
    ''' Equals the number of accepted files, which StartImport sets before ImportData runs.
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            Return Me._ImportState.NumToWork
        End Get
    End Property

    ''' <summary>
    ''' ImportData resets this to 0 when it starts, so reading it between runs shows the count from
    ''' the last run.
    ''' </summary>
    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return Me._ImportState.NumDone
        End Get
    End Property

#End Region

#Region " Import "

    ''' <summary>
    ''' Decides whether a file belongs to this import and has a side effect: it leaves the shared
    ''' XPath fields pointing at this file's first Form. It returns False when the file is missing,
    ''' when reading or parsing fails, or when the FormType does not match.
    ''' </summary>
    Private Function IsAmbrosiaXML(ByVal FilePath As String) As Boolean
        Dim FileStream As IO.StreamReader
        Dim FileContents As String
        Dim StringReader As IO.StringReader
        Dim sReturn As String

        Try
            If IO.File.Exists(FilePath) = False Then Return False

            ' The text is decoded with the system's default code page before parsing. Because the
            ' XML is then read from a string, an encoding declared in the file does not change how
            ' its bytes are decoded. ImportData reads files the same way, so both parse identical
            ' text.
            FileStream = New IO.StreamReader(FilePath, System.Text.Encoding.Default)

            FileContents = FileStream.ReadToEnd
            FileStream.Close()

            ' Bug im Export korrigieren:
            FileContents = FileContents.Replace("<form>", "<Form>")

            StringReader = New IO.StringReader(FileContents)

            Me._XmlPath = New XPathDocument(StringReader)
            Me._XMLNavi = Me._XmlPath.CreateNavigator
            Me._XMLNavi.MoveToRoot()
            ' XPath names are case-sensitive, so "//Form" only matches elements spelled Form. The
            ' replacement above makes the lower-case spelling match.
            Me._XmlNI = Me._XMLNavi.Select("//Form")

            ' Only the first Form element is checked. Its FormType decides for the whole file, and
            ' ImportData later imports every Form in that file without checking each one
            ' separately.
            Me._XmlNI.MoveNext()

            sReturn = ""
            If Me._XmlNI.Current.SelectSingleNode("FormGenerate/FormType") IsNot Nothing Then
                sReturn = Me._XmlNI.Current.SelectSingleNode("FormGenerate/FormType").InnerXml.Trim
            End If

            ' Both sides are trimmed and lower-cased, so " SMS_SMS_04600 " still matches. A
            ' missing FormType node leaves sReturn empty, and the file is rejected.
            If sReturn.Trim.ToLower = "sms_sms_04600".Trim.ToLower Then Return True

            Return False
        Catch ex As Exception
            ' A malformed or unreadable file counts as "not this format". In folder mode it is
            ' skipped silently. In single-file mode it leads to the "no data" message in
            ' StartImport.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Entry point for a run. It validates the path, builds _Files, sets up counters and progress,
    ''' and then calls ImportData synchronously. Outcomes are reported through the return value for
    ''' the preparation phase and through the two events for the import itself.
    ''' </summary>
    Public Function StartImport() As clsEnums.eImportResult
        Dim Search As clsFileSearch = Nothing

        Try
            ' This prevents a second run from starting while one is active or while a cancel
            ' request is pending.
            If Not (Me._WorkState = clsEnums.eImportState.NoImport) Then Return clsEnums.eImportResult.Cancel

            ' Clears the parse result of a previous run before any new file is read.
            Me._XmlPath = Nothing

            ' The path must exist as either a file or a folder. Otherwise the user sees a message
            ' and nothing else changes; no progress window exists yet at this point.
            If IO.File.Exists(Me._FileName) = False And IO.Directory.Exists(Me._FileName) = False Then
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & _
                                "Die angegebene Importdatei ist nicht vorhanden.", Me._App.Version.AppTitle, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return clsEnums.eImportResult.Cancel
            End If

            Me._Files = New List(Of String)

            ' During the file check the window starts with a range of 0 to 100. In folder mode the
            ' range is changed to the number of candidate files, and it is set again before the
            ' import begins.
            If Me._ShowProgress Then
                Me._Progress = New frmProgress(False)
                With Me._Progress
                    .AllowCancel = True
                    .Title = Me._App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = 100
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Import wird vorbereitet... Bitte warten..."
                    .Show(Me._App.System.MainWindow)
                    .Refresh()
                End With
            End If

            ' The folder branch: only files matching *.xml are considered, and the subdirectory
            ' flag is set to False before the search.
            If IO.File.Exists(Me._FileName) = False Then

                Search = New clsFileSearch(Me._FileName, "*.*", "*")
                Search.IsSearchInSubDirectorys = False

                Search.Search(New IO.DirectoryInfo(Me._FileName), "*.xml", Nothing)

                ' The bar advances once for every candidate file checked, whether or not that file
                ' is accepted. Five .xml files with two matches give five steps.
                If Me._Progress IsNot Nothing Then
                    With Me._Progress
                        .MinValue = 0
                        .MaxValue = Search.Files.Count
                        .Value = 0
                    End With
                End If

                For Each FI As IO.FileInfo In Search.Files
                    If Me.IsAmbrosiaXML(FI.FullName) Then Me._Files.Add(FI.FullName)
                    If Me._Progress IsNot Nothing Then Me._Progress.PerformStep()
                Next
            Else
                ' A single file is checked by its content only. A file with another extension is
                ' accepted if its first Form carries the expected FormType.
                If Me.IsAmbrosiaXML(Me._FileName) Then Me._Files.Add(Me._FileName)
            End If

            ' Nothing to import: the window is closed first so the message box is not hidden
            ' behind it, and the run ends with Cancel while WorkState stays NoImport.
            If Me._Files.Count = 0 Then
                If Not (Me._Progress Is Nothing) Then
                    Me._Progress.CloseProgress()
                    Me._Progress = Nothing
                End If
                MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & _
                                "Es sind keine Daten zum Importieren vorhanden.", Me._App.Version.AppTitle, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return clsEnums.eImportResult.Cancel
            End If

            ' The index bounds cover the whole list of files. For three accepted files, Max and
            ' End are 3, and Start and Current are 0.
            Me._ImportState.IndexDaten_Max = Me._Files.Count
            Me._ImportState.IndexDaten_Current = 0
            Me._ImportState.IndexDaten_Start = 0
            Me._ImportState.IndexDaten_End = Me._ImportState.IndexDaten_Max

            ' Records whether the database already had an open transaction when the run began.
            ' ImportData reads this flag before its loop.
            Me._ImportState.UseTransaction = Me._App.Database.HasTransaction
            If Not Me._App.Database.HasTransaction And Me._ImportState.UseTransaction Then Me._App.Database.BeginTransaction()

            ' NumToWork counts files, while ImportData processes and counts individual Form
            ' elements, of which one file may hold several.
            Me._ImportState.NumToWork = Me._Files.Count
            If Me._Progress IsNot Nothing Then
                With Me._Progress
                    .MinValue = 0
                    .MaxValue = Me._Files.Count
                    .Value = 0
                    .InfoText = "Daten werden importiert... Bitte warten..."
                    ' Lets the window repaint with the new text before the import loop, which runs
                    ' on the calling thread, keeps it busy.
                    System.Windows.Forms.Application.DoEvents()
                End With
            End If

            'Daten verarbeiten
            Me.ImportData()

            ' Successful is returned whenever ImportData returns, including after a cancel or
            ' after ImportData has handled its own exception. Callers need the WorkDone and
            ' WorkCanceled events to tell these outcomes apart.
            Return clsEnums.eImportResult.Successful
        Catch ex As Exception
            ' This handler reads _App to get the title, so _App must be set. Otherwise the handler
            ' throws as well.
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & _
                            ex.Message, Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return clsEnums.eImportResult.Cancel
        End Try
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of location labels for the Form under the shared iterator. For
    ''' example, garten = 1, park = 0 and wald = 1 give "Garten, Wald". Labels always appear in the
    ''' fixed order of the checks below.
    ''' </summary>
    Private Function GetStandortTyp() As String
        Dim sb As New System.Text.StringBuilder
        Dim FundSW As String = ""

        Try
            sb.Clear()

            ' Standort Garten
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_garten") Is Nothing Then
                ' Each flag counts only when its trimmed text passes IsNumber and converts to
                ' exactly 1. A missing element, empty text or any other number adds nothing.
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_garten").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_garten").InnerXml.Trim) = 1 Then
                        ' The first label is added without a separator. Every later one gets ", "
                        ' in front, so the result never starts with a comma.
                        If sb.ToString.Trim = "" Then
                            sb.Append("Garten")
                        Else
                            sb.Append(", Garten")
                        End If
                    End If
                End If
            End If

            ' Standort Park
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_park") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_park").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_park").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("Park")
                        Else
                            sb.Append(", Park")
                        End If
                    End If
                End If
            End If

            ' Standort Straßenrand
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_straßenrand") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_straßenrand").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_straßenrand").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("Straßenrand")
                        Else
                            sb.Append(", Straßenrand")
                        End If
                    End If
                End If
            End If

            ' Standort Grünland
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_gruenland") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_gruenland").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_gruenland").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("Grünland")
                        Else
                            sb.Append(", Grünland")
                        End If
                    End If
                End If
            End If

            ' Standort Wald
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_wald") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_wald").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_wald").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("Wald")
                        Else
                            sb.Append(", Wald")
                        End If
                    End If
                End If
            End If

            ' Standort Ruderalfläche
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_ruderalflaeche") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_ruderalflaeche").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_ruderalflaeche").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("Ruderalfläche")
                        Else
                            sb.Append(", Ruderalfläche")
                        End If
                    End If
                End If
            End If

            ' Standort Acker
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_acker") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_acker").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_acker").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            ' The label written here differs from the element name; "Acker/Feld"
                            ' is the text the record receives.
                            sb.Append("Acker/Feld")
                        Else
                            sb.Append(", Acker/Feld")
                        End If
                    End If
                End If
            End If

            ' Standort Abgrabung
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_abgrabung") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_abgrabung").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_abgrabung").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("Abgrabung")
                        Else
                            sb.Append(", Abgrabung")
                        End If
                    End If
                End If
            End If

            ' Standort Sonstiges
            FundSW = ""
            ' Only the word "Sonstiges" is added here. The free text from standort_sonstiges_text
            ' is stored by ImportData as its own detail.
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_sonstiges") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_sonstiges").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/standort_sonstiges").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("Sonstiges")
                        Else
                            sb.Append(", Sonstiges")
                        End If
                    End If
                End If
            End If

            ' Returns an empty string when no flag is set. ImportData then adds no Standorttyp
            ' detail.
            Return sb.ToString
        Catch ex As Exception
            ' Any exception discards the labels collected so far, so one bad flag removes the
            ' whole Standorttyp detail for that record.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses the same pattern as GetStandortTyp for the development stage flags. For example,
    ''' bluehend = 1 and fruchtend = 1 give "blühend, fruchtend".
    ''' </summary>
    Private Function GetEntwicklungszustand() As String
        Dim sb As New System.Text.StringBuilder
        Dim FundSW As String = ""

        Try
            sb.Clear()

            ' Pflanzenentwicklung: Keimling
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_keimling") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_keimling").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_keimling").InnerXml.Trim) = 1 Then
                        ' The separator rule matches GetStandortTyp: the first label has no comma
                        ' and each later label is preceded by ", ".
                        If sb.ToString.Trim = "" Then
                            sb.Append("Keimling")
                        Else
                            sb.Append(", Keimling")
                        End If
                    End If
                End If
            End If

            ' Pflanzenentwicklung: Jungpflanze
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_jungpflanze") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_jungpflanze").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_jungpflanze").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("Jungpflanze")
                        Else
                            sb.Append(", Jungpflanze")
                        End If
                    End If
                End If
            End If

            ' Pflanzenentwicklung: blühend
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_bluehend") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_bluehend").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_bluehend").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("blühend")
                        Else
                            sb.Append(", blühend")
                        End If
                    End If
                End If
            End If

            ' Pflanzenentwicklung: fruchtend
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_fruchtend") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_fruchtend").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_fruchtend").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("fruchtend")
                        Else
                            sb.Append(", fruchtend")
                        End If
                    End If
                End If
            End If

            ' Pflanzenentwicklung: abgestorben
            If Not Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_abgestorben") Is Nothing Then
                If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_abgestorben").InnerXml.Trim) Then
                    If CInt(Me._XmlNI.Current.SelectSingleNode("FormContent/entwicklungszustand_abgestorben").InnerXml.Trim) = 1 Then
                        If sb.ToString.Trim = "" Then
                            sb.Append("abgestorben")
                        Else
                            sb.Append(", abgestorben")
                        End If
                    End If
                End If
            End If

            ' An empty result means no stage flag equals 1, and ImportData then skips the
            ' Entwicklungszustand detail.
            Return sb.ToString
        Catch ex As Exception
            ' On any exception the method returns an empty string, so the record gets no
            ' Entwicklungszustand detail, even for stages matched before the failure.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Turns every Form in every accepted file into a stored record and keeps the counters, the
    ''' progress window and WorkState in step. Exceptions are caught here and never reach
    ''' StartImport.
    ''' </summary>
    Private Sub ImportData()
        Dim tmp As String
        Dim oBeob As clsBeobachtung = Nothing
        Dim FormID As String = ""
        Dim FP As String
        Dim FileStream As IO.StreamReader = Nothing
        Dim FileContents As String
        Dim StringReader As IO.StringReader

        Try
            ' Without a connection the method returns before WorkState changes. No event is
            ' raised, and StartImport still returns Successful.
            If Me._App.Database.OLEDBConnection Is Nothing Then Return

            ' When no transaction was open at the start, CommitTransaction is called once before
            ' any record is stored.
            If Not Me._ImportState.UseTransaction Then Me._App.Database.CommitTransaction()
            Me._ImportState.NumDone = 0
            Me._WorkState = clsEnums.eImportState.InProgress

            For Each FP In Me._Files
                ' The cancel request is checked once per file, before that file is read. Forms
                ' inside a file already being processed are all imported before the request takes
                ' effect.
                If Me._WorkState = clsEnums.eImportState.CancelQuestioned Then
                    ' Abbruch angefordert -> Vorgang abbrechen:
                    Me._WorkState = clsEnums.eImportState.NoImport
                    If Not (Me._Progress Is Nothing) Then
                        Me._Progress.CloseProgress()
                        Me._Progress = Nothing
                    End If
                    RaiseEvent WorkCanceled()
                    Return
                End If

                ' The file is read and corrected exactly as in IsAmbrosiaXML, so this parse sees
                ' the same text that passed the FormType check.
                FileStream = New IO.StreamReader(FP, System.Text.Encoding.Default)

                FileContents = FileStream.ReadToEnd
                FileStream.Close()

                ' Bug im Export korrigieren:
                FileContents = FileContents.Replace("<form>", "<Form>")

                StringReader = New IO.StringReader(FileContents)

                Me._XmlPath = New XPathDocument(StringReader)
                Me._XMLNavi = Me._XmlPath.CreateNavigator
                Me._XMLNavi.MoveToRoot()
                ' Selects all Form elements, not just the first, so one file can yield several
                ' records.
                Me._XmlNI = Me._XMLNavi.Select("//Form")

                While Me._XmlNI.MoveNext
                    FormID = ""
                    ' Datensatz-ID:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormProcess/FormID") Is Nothing Then
                        FormID = Me._XmlNI.Current.SelectSingleNode("FormProcess/FormID").InnerXml.Trim
                    End If

                    ' A numeric FormID builds the record through the constructor that takes the
                    ' source GUID and the ID. Any other value, including an empty one, uses the
                    ' plain constructor.
                    If clsGlobalFunctions.IsNumber(FormID.Trim) Then
                        oBeob = New clsBeobachtung(Me._App, "{5FD7F912-D123-4B80-ADCF-2F9B7D57157A}", CInt(FormID.Trim))
                    Else
                        oBeob = New clsBeobachtung(Me._App)
                    End If

                    ' When the object already has a GUID_Daten, the form is counted with
                    ' WorkStep(False, True) and skipped. Nothing is stored, and the progress bar
                    ' does not advance.
                    If Not (oBeob.GUID_Daten.Trim = "") Then
                        Me._ImportState.WorkStep(False, True)
                        Continue While
                    End If

                    oBeob.Flag_LastImport = True
                    oBeob.GUID_User = Me._GUID_User
                    oBeob.GUID_Datenbankherkunft = "{5FD7F912-D123-4B80-ADCF-2F9B7D57157A}"
                    ' ReferenzNr must be set before this point, because FormID is reused as a
                    ' scratch variable from the next block onward and its original value is lost.
                    oBeob.ReferenzNr = FormID.Trim
                    oBeob.ID_Art = 729
                    oBeob.Beobachter = "AmbrosiaXML"
                    oBeob.GUID_Import = Me._GUID_Import

                    ' Fund-Datum:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/fund_datum") Is Nothing Then
                        FormID = Me._XmlNI.Current.SelectSingleNode("FormContent/fund_datum").InnerXml.Trim
                        ' IsDate and CDate follow the current culture. Text that does not parse
                        ' goes into the remarks instead, and an empty fund_datum element produces
                        ' the remark "Fund-Datum: " with nothing after it.
                        If IsDate(FormID) Then
                            oBeob.Datum = CDate(FormID)
                        Else
                            ' Fund-Datum in die Bemerkungen:
                            AddBemerkung("Fund-Datum: " & FormID, oBeob)
                        End If
                    End If

                    ' Fundort:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/fund_ort") Is Nothing Then
                        ' Unlike the detail fields below, there is no empty check here, so an
                        ' existing but empty fund_ort element sets an empty Ortsbezeichnung.
                        oBeob.Ortsbezeichnung = Me._XmlNI.Current.SelectSingleNode("FormContent/fund_ort").InnerXml.Trim
                    End If

                    ' Fundort-Beschreibung:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/fund_angaben") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/fund_angaben").InnerXml.Trim = "" Then
                            ' InnerXml returns the node's markup and entity escapes as written in
                            ' the file. For example, "A &amp; B" is stored that way, not as "A &
                            ' B". The same holds for all text details below.
                            oBeob.Add_UserDetail("Ortsbeschreibung", Me._XmlNI.Current.SelectSingleNode("FormContent/fund_angaben").InnerXml.Trim)
                        End If
                    End If

                    ' GPS-Koordinaten:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/fund_gps") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/fund_gps").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("GPS-Koordinaten", Me._XmlNI.Current.SelectSingleNode("FormContent/fund_gps").InnerXml.Trim)
                        End If
                    End If

                    ' Standorttyp
                    tmp = Me.GetStandortTyp
                    ' GetStandortTyp reads the shared iterator's current node, so it must be
                    ' called here inside the While loop, while the iterator still points at this
                    ' Form.
                    If Not tmp.Trim = "" Then
                        oBeob.Add_UserDetail("Standorttyp", tmp)
                    End If

                    ' Standorttyp "Sonstiges": Text
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_sonstiges_text") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/standort_sonstiges_text").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Standorttyp (Sonstiges)", Me._XmlNI.Current.SelectSingleNode("FormContent/standort_sonstiges_text").InnerXml.Trim)
                        End If
                    End If

                    ' Pflanzenbestand:
                    FormID = ""
                    ' FormID is cleared first so that a value from an earlier block cannot carry
                    ' over. Only values that pass IsNumber are kept.
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/bestandsgroesse") Is Nothing Then
                        If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/bestandsgroesse").InnerXml.Trim) Then
                            FormID = Me._XmlNI.Current.SelectSingleNode("FormContent/bestandsgroesse").InnerXml.Trim
                        End If
                    End If
                    ' Matching uses the trimmed string. "3" maps to "mehr als 100", while "03" or
                    ' "5" match no case and add no detail.
                    Select Case FormID
                        Case "1"
                            ' weniger als 10
                            oBeob.Add_UserDetail("Bestandsgröße", "weniger als 10")
                        Case "2"
                            ' ca. 10 - 100
                            oBeob.Add_UserDetail("Bestandsgröße", "ca. 10 - 100")
                        Case "3"
                            ' mehr als 100
                            oBeob.Add_UserDetail("Bestandsgröße", "mehr als 100")
                        Case "4"
                            ' mehr als 1000
                            oBeob.Add_UserDetail("Bestandsgröße", "mehr als 1000")
                        Case Else
                    End Select

                    ' Fläche in m²:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/flaeche") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/flaeche").InnerXml.Trim = "" Then
                            ' The area is stored as text without a numeric check, so units or
                            ' other wording in the element are kept as written.
                            oBeob.Add_UserDetail("Flächengröße in m²", Me._XmlNI.Current.SelectSingleNode("FormContent/flaeche").InnerXml.Trim)
                        End If
                    End If

                    ' Standort bekannt seit:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/seit_wann") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/seit_wann").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Standort bekannt seit", Me._XmlNI.Current.SelectSingleNode("FormContent/seit_wann").InnerXml.Trim)
                        End If
                    End If

                    ' Pflanzenentwicklung:
                    tmp = Me.GetEntwicklungszustand
                    ' GetEntwicklungszustand depends on the shared iterator in the same way as
                    ' GetStandortTyp above.
                    If Not tmp.Trim = "" Then
                        oBeob.Add_UserDetail("Entwicklungszustand", tmp)
                    End If

                    ' Höhe der Pflanzen:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/hoehe_pflanzen") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/hoehe_pflanzen").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Höhe der Pflanzen in cm", Me._XmlNI.Current.SelectSingleNode("FormContent/hoehe_pflanzen").InnerXml.Trim)
                        End If
                    End If

                    ' Herkunft/Ursprung der Pflanzen:
                    FormID = ""
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/herkunft") Is Nothing Then
                        If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/herkunft").InnerXml.Trim) Then
                            FormID = Me._XmlNI.Current.SelectSingleNode("FormContent/herkunft").InnerXml.Trim
                        End If
                    End If
                    ' Codes 1 to 4 map to fixed texts. Any other value, or a missing or
                    ' non-numeric element, adds no detail. The free text is handled separately
                    ' just below.
                    Select Case FormID
                        Case "1"
                            ' unbekannt
                            oBeob.Add_UserDetail("Herkunft/Ursprung der Pflanzen", "unbekannt")
                        Case "2"
                            ' durch verunreinigtes Saatgut
                            oBeob.Add_UserDetail("Herkunft/Ursprung der Pflanzen", "durch verunreinigtes Saatgut")
                        Case "3"
                            ' durch Erdmaterial
                            oBeob.Add_UserDetail("Herkunft/Ursprung der Pflanzen", "durch Erdmaterial")
                        Case "4"
                            ' durch Aussamen vorjähriger Pflanzen
                            oBeob.Add_UserDetail("Herkunft/Ursprung der Pflanzen", "durch Aussamen vorjähriger Pflanzen")
                        Case Else
                    End Select

                    ' Herkunft/Ursprung der Pflanzen - Text:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/herkunft_sonstiges_text") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/herkunft_sonstiges_text").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Herkunft/Ursprung (Sonstiges)", Me._XmlNI.Current.SelectSingleNode("FormContent/herkunft_sonstiges_text").InnerXml.Trim)
                        End If
                    End If

                    ' Bekämpfung der Pflanzen?
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Bekämpfung der Pflanzen?", Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen").InnerXml.Trim)
                        End If
                    End If

                    ' Bekämpfung durch?
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_wer") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_wer").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Bekämpfung durch?", Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_wer").InnerXml.Trim)
                        End If
                    End If

                    ' Bekämpfungsart?
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_wie") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_wie").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Bekämpfungsart?", Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_wie").InnerXml.Trim)
                        End If
                    End If

                    ' Meldung an öffentliche Stelle (welche)?
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_meldung") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_meldung").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Meldung an öffentliche Stelle (welche)?", Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_meldung").InnerXml.Trim)
                        End If
                    End If

                    ' Beseitigung der Pflanzen festgestellt (wann)?
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_beseitigung") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_beseitigung").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Beseitigung der Pflanzen festgestellt (wann)?", Me._XmlNI.Current.SelectSingleNode("FormContent/unternommen_beseitigung").InnerXml.Trim)
                        End If
                    End If

                    ' Identifikation der Pflanzen:
                    FormID = ""
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/identifikation") Is Nothing Then
                        If clsGlobalFunctions.IsNumber(Me._XmlNI.Current.SelectSingleNode("FormContent/identifikation").InnerXml.Trim) Then
                            FormID = Me._XmlNI.Current.SelectSingleNode("FormContent/identifikation").InnerXml.Trim
                        End If
                    End If
                    ' Only codes 1 to 3 are mapped here, so "4" adds nothing.
                    Select Case FormID
                        Case "1"
                            ' Vergleich mit Abbildung
                            oBeob.Add_UserDetail("Identifikation der Pflanzen", "Vergleich mit Abbildung")
                        Case "2"
                            ' Bestimmungsbuch
                            oBeob.Add_UserDetail("Identifikation der Pflanzen", "Bestimmungsbuch")
                        Case "3"
                            ' von Experten bestätigt
                            oBeob.Add_UserDetail("Identifikation der Pflanzen", "von Experten bestätigt")
                        Case Else
                    End Select

                    ' Bilder vorhanden?
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/bilder") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/bilder").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Bilder vorhanden", Me._XmlNI.Current.SelectSingleNode("FormContent/bilder").InnerXml.Trim)
                        End If
                    End If

                    ' Bildname:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/foto_pflanzen") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/foto_pflanzen").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Bildname", Me._XmlNI.Current.SelectSingleNode("FormContent/foto_pflanzen").InnerXml.Trim)
                        End If
                    End If

                    ' Name des Finders/Melders:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_name") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_name").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Kontaktdaten: Name des Finders/Melders", Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_name").InnerXml.Trim)
                        End If
                    End If

                    ' Straße/Nr:
                    FormID = ""
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_strasse") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_strasse").InnerXml.Trim = "" Then
                            FormID = Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_strasse").InnerXml.Trim
                        End If
                    End If
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_hausnummer") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_hausnummer").InnerXml.Trim = "" Then
                            ' The house number is appended after a space. With a number of 12 and
                            ' no street, FormID becomes " 12", which the Trim below turns into
                            ' "12".
                            FormID &= " " & Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_hausnummer").InnerXml.Trim
                        End If
                    End If
                    ' The detail is added only when at least one of the two parts was present.
                    If Not FormID.Trim = "" Then
                        oBeob.Add_UserDetail("Kontaktdaten: Straße/Nr", FormID.Trim)
                    End If

                    ' PLZ/Ort:
                    FormID = ""
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_plz") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_plz").InnerXml.Trim = "" Then
                            FormID = Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_plz").InnerXml.Trim
                        End If
                    End If
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_ort") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_ort").InnerXml.Trim = "" Then
                            ' Uses the same joining as Straße/Nr: postal code, a space, then the
                            ' town, and either part may be missing.
                            FormID &= " " & Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_ort").InnerXml.Trim
                        End If
                    End If
                    If Not FormID.Trim = "" Then
                        oBeob.Add_UserDetail("Kontaktdaten: PLZ/Ort", FormID.Trim)
                    End If

                    ' E-Mail:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_email") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_email").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Kontaktdaten: E-Mail", Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_email").InnerXml.Trim)
                        End If
                    End If

                    ' Telefon:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_telefon") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_telefon").InnerXml.Trim = "" Then
                            oBeob.Add_UserDetail("Kontaktdaten: Telefon", Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_telefon").InnerXml.Trim)
                        End If
                    End If

                    ' Sonstiges:
                    If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_sonstiges") Is Nothing Then
                        If Not Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_sonstiges").InnerXml.Trim = "" Then
                            ' The free text goes into the remarks through AddBemerkung instead of
                            ' becoming a named detail.
                            AddBemerkung(Me._XmlNI.Current.SelectSingleNode("FormContent/meldender_sonstiges").InnerXml.Trim, oBeob)
                        End If
                    End If

                    ' Stores the record only after every field and detail has been set on the
                    ' object.
                    oBeob.Store(True)

                    ' Stored forms are counted with WorkStep(True, True), and skipped forms with
                    ' WorkStep(False, True) above.
                    Me._ImportState.WorkStep(True, True)

                    If Me._Progress IsNot Nothing Then Me._Progress.PerformStep()

                End While

            Next

            ' This is only reached when no cancel was taken at a file boundary. A cancel requested
            ' while the last file is running is never checked, so the run still ends here and
            ' raises WorkDone.
            If Me._WorkState <> clsEnums.eImportState.NoImport Then
                Me._WorkState = clsEnums.eImportState.NoImport
                If Not (Me._Progress Is Nothing) Then
                    Me._Progress.CloseProgress()
                    Me._Progress = Nothing
                End If
                RaiseEvent WorkDone()
            End If
        Catch ex As Exception
            ' On error the state is reset and the window closed so a new run can start. Neither
            ' WorkDone nor WorkCanceled is raised, and only the message box reports the failure.
            Me._WorkState = clsEnums.eImportState.NoImport
            If Not (Me._Progress Is Nothing) Then
                Me._Progress.CloseProgress()
                Me._Progress = Nothing
            End If
            MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & _
                            ex.Message, Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Any exception from Add_Bemerkung is swallowed, so a failing remark does not stop the rest of
    ''' the record from being imported.
    ''' </summary>
    Private Sub AddBemerkung(ByVal Text As String, ByVal oBeobachtung As clsBeobachtung)
        Try
            oBeobachtung.Add_Bemerkung(Text)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " New "

    ''' <summary>
    ''' Only the application reference is set here. FileName, GUID_User and GUID_Import keep their
    ''' defaults until the caller sets them, and FileName stays Nothing until then.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me._App = Application
    End Sub

#End Region

End Class
