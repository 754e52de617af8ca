' Previews a queue of PDF letters one at a time in a DevExpress PdfViewer and lets the user print,
' mail, save or skip each one. Callers construct the form with the application object and then
' fill the queue with AddDocument before showing it, because the Shown handler selects the first
' entry. RefreshForm loads the selected entry's PDF and sets the e-mail and next buttons. Every
' ribbon click goes through Ribbon_Clicked into MenueVerteilen, which dispatches on the integer
' menu constants. Printing and mailing advance the index and close the form with OK once no entry
' is left, and closing disposes the queued streams.
Imports NORNERIO.Standard.BaseClasses
Imports System.IO
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.Pdf
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils
Imports DevExpress.XtraPdfViewer

' PDF-Viewer-Doku:
' https://docs.devexpress.com/WindowsForms/118068/controls-and-libraries/pdf-viewer/viewing-pdf-documents/document-display-modes

Namespace BirdBase.DevEx
Public Class frmShowBrief

#Region "Konstanten"
    ''' <summary>
    ''' Registry key under which the window state is restored and saved, and under which
    ''' SaveDocument reads the last save directory.
    ''' </summary>
    Const cRegistryName As String = "Forms.BirdBase.frmShowBrief"
#End Region


#Region "Eigene Variablen"
    Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Queue of documents in the order AddDocument received them; the form walks it strictly by
    ''' position through _SelectedItemIndex.
    ''' </summary>
    Private _Documents As New List(Of udtDocument)
    Private _Functions As clsBirdBaseFunctions = Nothing
    ''' <summary>
    ''' -1 means no document is selected; SetNextDocument moves it forward and resets it to -1 after
    ''' the last entry.
    ''' </summary>
    Private _SelectedItemIndex As Integer = -1
    ''' <summary>
    ''' Created in the constructor before Application is assigned, because the Application setter
    ''' builds the ribbon buttons through this wrapper.
    ''' </summary>
    Private _Ribbon As clsRibbon = Nothing
#End Region


#Region "Konstanten"
    ' ----------------------------------------------------------------------
    ' Konstanten für die Ribbonaktivitäten
    ' ----------------------------------------------------------------------

    Const cRibbon_Group_Print As Integer = 1000
    Const cRibbon_Group_Navigate As Integer = 1001
    Const cRibbon_Group_Zoom As Integer = 1002

    Const cMenu_Print As Integer = 2001
    Const cMenu_EMail_Send As Integer = 2002
    Const cMenu_EMail_Show As Integer = 2003
    Const cMenu_Next As Integer = 2004

    Const cMenu_Navigate_First As Integer = 2010
    Const cMenu_Navigate_Prev As Integer = 2011
    Const cMenu_Navigate_Next As Integer = 2012
    Const cMenu_Navigate_Last As Integer = 2013

    Const cMenu_Zoom_In As Integer = 2020
    Const cMenu_Zoom_Out As Integer = 2021
    Const cMenu_Zoom_100 As Integer = 2022
    Const cMenu_Zoom_Page As Integer = 2023

    Const cMenu_Print_Dialog As Integer = 2024
    Const cMenu_PDF_Save As Integer = 2025
#End Region


#Region "Structure"
    ''' <summary>
    ''' Holds one letter's data, with its PDF content as Base64 text, as a memory stream, or via the
    ''' file path of Brief. Being a value type, a copy is returned through SelectedItem, so changing
    ''' fields on that copy would not change the list entry.
    ''' </summary>
    Private Structure udtDocument
        Public PDF_Base64 As String
        Public PDF_FileName As String
        ''' <summary>
        ''' Once added, the stream belongs to the form: ClearDocuments disposes it when the form
        ''' closes.
        ''' </summary>
        Public PDF_MemoryStream As MemoryStream
        Public Brief As clsBrief
        Public eMail_Adresse As String
        Public eMail_Betreff As String
        Public eMail_Content As String
        Public FolderPraefix As String
        Public FolderJahr As String
        Public Aktenzeichen As String
        Public AnschriftText As String
        Public AnredeText As String
        Public HasLebensgeschichte As Boolean
    End Structure
#End Region


#Region "Eigenschaften"
    ''' <summary>
    ''' Created on first access with the current _App and reused for all later calls.
    ''' </summary>
    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(_App)
            Return _Functions
        End Get
    End Property

    ''' <summary>
    ''' When False, RefreshForm disables both e-mail buttons even if an address is present.
    ''' </summary>
    Public Property IsAllowEMail As Boolean = True

    Public ReadOnly Property CountDocuments As Integer
        Get
            Return _Documents.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing for an empty queue, for index -1 and for an index past the end; with three
    ''' documents, index 2 gives the third entry and index 3 gives Nothing.
    ''' </summary>
    Private ReadOnly Property SelectedItem As udtDocument?
        Get
            If _Documents.Count = 0 Then Return Nothing
            If _SelectedItemIndex = -1 Then Return Nothing
            If _SelectedItemIndex < _Documents.Count Then Return _Documents(_SelectedItemIndex) Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The setter also runs InitForm, which adds the ribbon tab, so _Ribbon must already exist when
    ''' this is assigned.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            InitForm()
        End Set
    End Property
#End Region


#Region "Konstruktor"
    ''' <summary>
    ''' Order matters: controls first, then the ribbon wrapper, then the application (which builds
    ''' the buttons), then the stored window state, which needs _App.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()

        CancelButton = FormFooter.CancelButton
        _Ribbon = New clsRibbon(RibbonControl)

        Me.Application = Application

        _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 1100, 800, -1, -1,
                                                   FormStartPosition.CenterScreen, FormWindowState.Normal)
    End Sub
#End Region


#Region "Methoden"
    ''' <summary>
    ''' Walks the list from the last index down so that RemoveAt never shifts an entry still to be
    ''' visited; each non-null stream is disposed before its entry is removed.
    ''' </summary>
    Public Sub ClearDocuments()
        If _Documents Is Nothing Then Return
        For nDoc As Integer = _Documents.Count - 1 To 0 Step -1
            If _Documents.Item(nDoc).PDF_MemoryStream IsNot Nothing Then
                _Documents.Item(nDoc).PDF_MemoryStream?.Dispose()
            End If
            _Documents.RemoveAt(nDoc)
        Next nDoc
        _Documents.Clear()
    End Sub

    ''' <summary>
    ''' Appends one letter to the queue without changing the selection. A blank file name is derived
    ''' from the Aktenzeichen, and for Beobachtungsbogen letters the observer's Beringer code is
    ''' added to it. ".pdf" is appended when missing, checked case-insensitively: "ABC" becomes
    ''' "ABC.pdf", while "X.PDF" stays as it is.
    ''' </summary>
    Public Sub AddDocument(ByVal PDF_Base64 As String, ByVal PDF_MemoryStream As MemoryStream, ByVal PDF_FileName As String,
                           ByVal oBrief As clsBrief, ByVal eMail_Adresse As String, ByVal eMail_Betreff As String, ByVal eMail_Content As String,
                           ByVal FolderPraefix As String, ByVal FolderJahr As String, ByVal Aktenzeichen As String,
                           ByVal AnschriftText As String, ByVal AnredeText As String,
                           ByVal HasLebensgeschichte As Boolean)
        Dim oItem As New udtDocument
        Dim BeringerCode As String = ""

        If PDF_FileName.Trim = "" Then
            BeringerCode = ""
            If oBrief.ID_Brieftyp = eBriefTyp.Beobachtungsbogen Then
                Dim oBeobachter As New clsBeobachter(_App, oBrief.GUID_Beobachter)
                BeringerCode = oBeobachter.Code_Beringer
            End If
            PDF_FileName = Functions.GetPDFFileName(Aktenzeichen, Functions.GetRingnummerTextFromAktenzeichen(Aktenzeichen), BeringerCode, "", oBrief.ID_Brieftyp)
            If Not PDF_FileName.ToLower.EndsWith(".pdf") Then PDF_FileName += ".pdf"
        End If

        ' NZ turns Nothing into "", so the Trim calls in RefreshForm and StoreDocumentFile always
        ' work on strings.
        oItem.PDF_Base64 = Standard.Components.clsGlobalFunctions.NZ(PDF_Base64, "")
        oItem.PDF_MemoryStream = PDF_MemoryStream
        oItem.PDF_FileName = Standard.Components.clsGlobalFunctions.NZ(PDF_FileName, "")
        oItem.Brief = oBrief
        oItem.eMail_Adresse = Standard.Components.clsGlobalFunctions.NZ(eMail_Adresse, "")
        oItem.eMail_Betreff = Standard.Components.clsGlobalFunctions.NZ(eMail_Betreff, "")
        oItem.eMail_Content = Standard.Components.clsGlobalFunctions.NZ(eMail_Content, "")
        oItem.FolderPraefix = Standard.Components.clsGlobalFunctions.NZ(FolderPraefix, "")
        oItem.FolderJahr = Standard.Components.clsGlobalFunctions.NZ(FolderJahr, "")
        oItem.Aktenzeichen = Standard.Components.clsGlobalFunctions.NZ(Aktenzeichen, "")
        oItem.AnschriftText = Standard.Components.clsGlobalFunctions.NZ(AnschriftText, "")
        oItem.AnredeText = Standard.Components.clsGlobalFunctions.NZ(AnredeText, "")
        oItem.HasLebensgeschichte = HasLebensgeschichte

        _Documents.Add(oItem)
    End Sub
#End Region


#Region "ContextMenu"
    Private Sub InitForm()
        Create_ModulRibbonButtons()
    End Sub

    ''' <summary>
    ''' Builds one tab with three groups: output, page navigation and zoom. Each menu constant is
    ''' the button's identifier, used both for GetButton lookups and for dispatch in MenueVerteilen,
    ''' and every button is wired to Ribbon_Clicked.
    ''' </summary>
    Private Sub Create_ModulRibbonButtons()
        Dim oPage As RibbonPage = _Ribbon.AddTab("Briefvorschau", Nothing, "Tab_Briefvorschau",
                                                 "", "Ausgabe und Anzeige des Briefes",
                                                 "Briefvorschau", AccessibleRole.Default, True)
        Dim oGroup As RibbonPageGroup = _Ribbon.AddGroup(oPage, "Ausgabe", cRibbon_Group_Print, 0, Nothing, "", True)

        _Ribbon.AddBigButton(oGroup, "Drucken", cMenu_Print, 0, Standard.RessourcenFiles.eIcons16.Drucken,
                             Standard.RessourcenFiles.eIcons32.Drucken_32,
                             "Dokument auf dem Standarddrucker ausdrucken.", "Dokument drucken",
                             Keys.Control Or Keys.D, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
        _Ribbon.AddBigButton(oGroup, "Drucken (Dialog)", cMenu_Print_Dialog, 0, Standard.RessourcenFiles.eIcons16.Drucken_Dialog,
                             Standard.RessourcenFiles.eIcons32.Drucken_32_Dialog,
                             "Dokument über den System-Druckdialog ausdrucken.", "Dokument drucken mit Dialog",
                             Nothing, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)

        _Ribbon.AddBigButton(oGroup, "E-Mail versenden", cMenu_EMail_Send, 0, Standard.RessourcenFiles.eIcons16.EMail_senden,
                             Standard.RessourcenFiles.eIcons32.EMail_OL_32,
                             "Dokument per Outlook an die hinterlegte E-Mail-Adresse versenden.", "Dokument per E-Mail versenden",
                             Keys.Control Or Keys.E, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
        _Ribbon.AddBigButton(oGroup, "E-Mail öffnen", cMenu_EMail_Show, 0, Standard.RessourcenFiles.eIcons16.EMail_oeffnen,
                             Standard.RessourcenFiles.eIcons32.EMail_Oeffnen_32,
                             "E-Mail erzeugen und im Outlook anzeigen.", "E-Mail erzeugen und anzeigen",
                             Keys.Control Or Keys.S, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, True)

        _Ribbon.AddBigButton(oGroup, "Brief als PDF speichern", cMenu_PDF_Save, 0, Standard.RessourcenFiles.eIcons16.SaveAs,
                             Standard.RessourcenFiles.eIcons32.SaveAs,
                             "Speichert den aktuellen Brief als PDF-Datei.", "Brief als PDF-Datei speichern",
                             Nothing, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)

        ' Skipping only moves on through GotoNextDocument; unlike printing or mailing it never
        ' closes the form, even on the last document.
        _Ribbon.AddBigButton(oGroup, "Nächstes Dokument", cMenu_Next, 0, Standard.RessourcenFiles.eIcons16.Next,
                             Standard.RessourcenFiles.eIcons32.Next2,
                             "Dokument nicht drucken oder per E-Mail versenden.", "Dokument überspringen",
                             Keys.Control Or Keys.N, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, True)



        oGroup = _Ribbon.AddGroup(oPage, "Dokument Navigation", cRibbon_Group_Navigate, 0, Nothing, "", True)

        _Ribbon.AddBigButton(oGroup, "Erste Seite", cMenu_Navigate_First, 0, Standard.RessourcenFiles.eIcons16.First,
                             Standard.RessourcenFiles.eIcons32.First2,
                             "Zur ersten Seite des Dokumentes navigieren.", "Erste Seite",
                             Nothing, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
        _Ribbon.AddBigButton(oGroup, "Vorherige Seite", cMenu_Navigate_Prev, 0, Standard.RessourcenFiles.eIcons16.Prev,
                             Standard.RessourcenFiles.eIcons32.Prev2,
                             "Zur vorherigen Seite des Dokumentes navigieren.", "Vorherige Seite",
                             Nothing, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
        _Ribbon.AddBigButton(oGroup, "Nächste Seite", cMenu_Navigate_Next, 0, Standard.RessourcenFiles.eIcons16.Next_1,
                             Standard.RessourcenFiles.eIcons32.Next,
                             "Zur nächsten Seite des Dokumentes navigieren.", "Nächste Seite",
                             Nothing, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, True)
        _Ribbon.AddBigButton(oGroup, "Letzte Seite", cMenu_Navigate_Last, 0, Standard.RessourcenFiles.eIcons16.Last,
                             Standard.RessourcenFiles.eIcons32.Last2,
                             "Zur letzten Seite des Dokumentes navigieren.", "Letzte Seite",
                             Nothing, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)


        oGroup = _Ribbon.AddGroup(oPage, "Zoom", cRibbon_Group_Zoom, 0, Nothing, "", True)

        _Ribbon.AddBigButton(oGroup, "Zoom In", cMenu_Zoom_In, 0, Standard.RessourcenFiles.eIcons16.Zoom_In,
                             Standard.RessourcenFiles.eIcons32.Lupe_Plus_32,
                             "In das Dokument hereinzoomen.", "Zoom In",
                             Nothing, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)

        _Ribbon.AddBigButton(oGroup, "Zoom Out", cMenu_Zoom_Out, 0, Standard.RessourcenFiles.eIcons16.Zoom_Out,
                             Standard.RessourcenFiles.eIcons32.Lupe_Neg_32,
                             "Aus dem Dokument herauszoomen.", "Zoom Out",
                             Nothing, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)

        _Ribbon.AddBigButton(oGroup, "Zoom 100", cMenu_Zoom_100, 0, Standard.RessourcenFiles.eIcons16.Zoom_100,
                             Standard.RessourcenFiles.eIcons32.Lupe_100_32,
                             "Auf 100% zoomen.", "Zoom 100 Prozent",
                             Nothing, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, True)

        _Ribbon.AddBigButton(oGroup, "Ganze Seite", cMenu_Zoom_Page, 0, Standard.RessourcenFiles.eIcons16.FullPage_View,
                             Standard.RessourcenFiles.eIcons32.FullPage_View_32,
                             "Die ganze Seite anzeigen.", "Ganze Seite",
                             Nothing, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)


        ' The fit-page button is created but kept hidden.
        Dim oButton As BarButtonItem = _Ribbon.GetButton(cMenu_Zoom_Page)
        oButton.Visibility = BarItemVisibility.Never
    End Sub

    ''' <summary>
    ''' Reads the menu constant from the clicked item's clsRibbonTag; items without such a tag are
    ''' ignored.
    ''' </summary>
    Private Sub Ribbon_Clicked(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        If e Is Nothing Then Exit Sub
        If e.Item Is Nothing Then Exit Sub

        Dim oTag As clsRibbonTag = TryCast(e.Item.Tag, clsRibbonTag)
        If oTag Is Nothing Then Exit Sub

        MenueVerteilen(oTag.MenuConstants)
    End Sub

    ''' <summary>
    ''' Changes only the title text of the first SuperTip item, and only when that item is a title
    ''' item; a missing button, tooltip or item leaves everything unchanged.
    ''' </summary>
    Private Sub HinweisSetzen(ByVal Kennung As Integer, ByVal Titel As String)
        Dim oBarButton As BarButtonItem = _Ribbon.GetButton(Kennung)
        If oBarButton Is Nothing OrElse oBarButton.SuperTip Is Nothing Then
            Exit Sub
        End If

        If oBarButton.SuperTip.Items.Count = 0 Then Exit Sub

        Dim oTitleItem As ToolTipTitleItem = TryCast(oBarButton.SuperTip.Items(0), ToolTipTitleItem)
        If oTitleItem IsNot Nothing Then
            oTitleItem.Text = Titel
        End If
    End Sub

    ''' <summary>
    ''' A stored memory stream takes priority and is rewound to 0, since an earlier load may have
    ''' left it at its end; otherwise the letter's file is loaded if it exists. If neither applies,
    ''' the viewer keeps the previous document while the buttons are updated for the new entry.
    ''' </summary>
    Private Sub RefreshForm()
        If Not SelectedItem.HasValue Then Exit Sub

        If SelectedItem.Value.PDF_MemoryStream IsNot Nothing Then
            SelectedItem.Value.PDF_MemoryStream.Position = 0
            PdfViewer.LoadDocument(SelectedItem.Value.PDF_MemoryStream)
        ElseIf SelectedItem.Value.Brief IsNot Nothing Then
            If File.Exists(SelectedItem.Value.Brief.FilePath) Then
                PdfViewer.LoadDocument(SelectedItem.Value.Brief.FilePath)
            End If
        End If

        If IsAllowEMail Then
            ' Auch versenden ist Möglich
            If SelectedItem.Value.eMail_Adresse.Trim <> "" Then
                HinweisSetzen(cMenu_EMail_Send, "E-Mail an " & SelectedItem.Value.eMail_Adresse.Trim & " versenden.")
                HinweisSetzen(cMenu_EMail_Show, "E-Mail an " & SelectedItem.Value.eMail_Adresse.Trim & " erzeugen und anzeigen.")
                _Ribbon.GetButton(cMenu_EMail_Send).Enabled = True
                _Ribbon.GetButton(cMenu_EMail_Show).Enabled = True
            Else
                HinweisSetzen(cMenu_EMail_Send, "")
                HinweisSetzen(cMenu_EMail_Show, "")
                _Ribbon.GetButton(cMenu_EMail_Send).Enabled = False
                _Ribbon.GetButton(cMenu_EMail_Show).Enabled = False
            End If
        Else
            _Ribbon.GetButton(cMenu_EMail_Send).Enabled = False
            HinweisSetzen(cMenu_EMail_Send, "")
            _Ribbon.GetButton(cMenu_EMail_Show).Enabled = False
            HinweisSetzen(cMenu_EMail_Show, "")
        End If
        ' Next is enabled only when a later entry exists: with three documents, index 1 gives 1 <
        ' 2 and enables it, while index 2 disables it.
        If _Documents.Count > 1 Then
            _Ribbon.GetButton(cMenu_Next).Enabled = (_SelectedItemIndex < (_Documents.Count - 1))
        Else
            _Ribbon.GetButton(cMenu_Next).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Entry point for context-menu items: the identifier comes from clsContextMenu.KennungVon, and
    ''' non-numeric identifiers are ignored.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim nTag As Integer = 0
        Dim oTagVal As Object = Nothing
        oTagVal = clsContextMenu.KennungVon(sender)
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTagVal) Then Exit Sub
        nTag = CInt(oTagVal)
        MenueVerteilen(nTag)
    End Sub

    Private Sub MenueVerteilen(ByVal nTag As Integer)
        Select Case nTag
            Case cMenu_Print
                PrintDocument(False)

            Case cMenu_Print_Dialog
                PrintDocument(True)
            Case cMenu_EMail_Send
                CreateMail(True)
            Case cMenu_EMail_Show
                CreateMail(False)
            Case cMenu_PDF_Save
                SaveDocument()
            Case cMenu_Next
                GotoNextDocument()

            Case cMenu_Navigate_First
                ' Viewer page numbers start at 1; previous and next are guarded so they stay
                ' within 1 to PageCount.
                PdfViewer.CurrentPageNumber = 1
            Case cMenu_Navigate_Prev
                If PdfViewer.CurrentPageNumber > 1 Then
                    PdfViewer.CurrentPageNumber -= 1
                End If
            Case cMenu_Navigate_Next
                If PdfViewer.CurrentPageNumber < PdfViewer.PageCount Then
                    PdfViewer.CurrentPageNumber += 1
                End If
            Case cMenu_Navigate_Last
                PdfViewer.CurrentPageNumber = PdfViewer.PageCount

            Case cMenu_Zoom_100
                PdfViewer.ZoomFactor = 100
            Case cMenu_Zoom_Page
                PdfViewer.ZoomMode = PdfZoomMode.FitToVisible
            Case cMenu_Zoom_In
                ' Zooms in 25-point steps with an upper cap of 500, so 490 becomes 500; zooming
                ' out stops at 25, so 40 becomes 25.
                PdfViewer.ZoomFactor = Math.Min(PdfViewer.ZoomFactor + 25, 500)
            Case cMenu_Zoom_Out
                PdfViewer.ZoomFactor = Math.Max(PdfViewer.ZoomFactor - 25, 25)
        End Select
    End Sub

    ''' <summary>
    ''' On the last entry SetNextDocument resets the index to -1, so RefreshForm exits early and the
    ''' viewer keeps showing the last document.
    ''' </summary>
    Private Sub GotoNextDocument()
        SetNextDocument()
        RefreshForm()
    End Sub


    ''' <summary>
    ''' Writes the Base64 content to the temp folder under the document's file name, deleting any
    ''' older file of that name first. Returns "" when the old file cannot be removed or no new file
    ''' appears, and callers treat "" as a failure via File.Exists.
    ''' </summary>
    Private Function StoreToTempFile(ByVal oItem As udtDocument) As String
        Dim StoreFunctions As New clsFileFunctions
        Dim FilePath As String = ""

        FilePath = Path.GetTempPath
        ' Path.GetTempPath normally ends with a separator; this guard keeps the concatenation
        ' valid if it does not.
        If FilePath.EndsWith("\") = False Then FilePath += "\"
        FilePath += oItem.PDF_FileName

        If File.Exists(FilePath) Then File.Delete(FilePath)
        If File.Exists(FilePath) Then Return ""   ' Datei konnte nicht gelöscht werden

        StoreFunctions.Base64ToFile(SelectedItem.Value.PDF_Base64, FilePath)

        ' Datei überprüfen ob sie erzeugt wurde.
        If Not File.Exists(FilePath) Then
            Return ""
        End If
        Return FilePath
    End Function


    ''' <summary>
    ''' Makes sure the letter file is produced first, then attaches the letter's own file, falling
    ''' back to a temp copy from the Base64 content. If neither exists it aborts without advancing.
    ''' SendMail chooses between sending directly and only displaying the mail. Afterwards it
    ''' advances, and after the last entry it closes with OK.
    ''' </summary>
    Private Sub CreateMail(ByVal SendMail As Boolean)
        Dim sAttachment As String = ""
        Dim UseTemp As Boolean = False

        If Not SelectedItem.HasValue Then Exit Sub
        If StoreDocumentFile() = False Then Exit Sub

        If SelectedItem.Value.Brief IsNot Nothing Then
            sAttachment = SelectedItem.Value.Brief.FilePath
        End If

        If Not File.Exists(sAttachment) Then
            sAttachment = StoreToTempFile(SelectedItem.Value)
            UseTemp = True
        End If
        If Not File.Exists(sAttachment) Then
            Exit Sub
        End If

        If SendMail Then
            clsWeb.CreateAndSendOutlookMail(SelectedItem.Value.eMail_Betreff,
                                   SelectedItem.Value.eMail_Adresse,
                                   SelectedItem.Value.eMail_Content,
                                   sAttachment)
        Else
            clsWeb.CreateAndDisplayOutlookMail(SelectedItem.Value.eMail_Betreff,
                                                SelectedItem.Value.eMail_Adresse,
                                                SelectedItem.Value.eMail_Content,
                                                sAttachment)
        End If

        If SetNextDocument() = False Then
            DialogResult = DialogResult.OK
            Close()
        End If
        RefreshForm()

        ' The temp attachment is removed only after the mail call has returned, since that call
        ' still needs the file.
        If UseTemp Then
            Standard.Components.clsGlobalFunctions.TryDelete(sAttachment)
        End If
    End Sub

    ''' <summary>
    ''' Produces the letter file if needed, reloads the viewer and prints what is loaded. It then
    ''' advances like CreateMail and closes with OK after the last entry.
    ''' </summary>
    Private Sub PrintDocument(ByVal ShowPrintDialog As Boolean)
        If Not SelectedItem.HasValue Then Exit Sub
        If StoreDocumentFile() = False Then Exit Sub
        RefreshForm()

        If ShowPrintDialog Then
            Using oDialog As New PrintDialog
                oDialog.UseEXDialog = False
                ' Cancelling the print dialog returns before advancing, so the same document stays
                ' selected.
                If oDialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                PdfViewer.Print(New PdfPrinterSettings(oDialog.PrinterSettings))
            End Using
        Else
            ' A fresh PrinterSettings targets the system default printer, so no dialog is shown.
            PdfViewer.Print(New PdfPrinterSettings(New Printing.PrinterSettings))
        End If

        If SetNextDocument() = False Then
            DialogResult = DialogResult.OK
            Close()
        End If

        RefreshForm()
    End Sub


    ''' <summary>
    ''' Returns False and resets to -1 when no later entry exists. With two documents: index -1
    ''' gives 2 &lt;= 0, which is false, so the index becomes 0 and it returns True; index 1 gives 2
    ''' &lt;= 2, so it returns False. An empty queue returns False at once.
    ''' </summary>
    Private Function SetNextDocument() As Boolean
        If _Documents.Count <= _SelectedItemIndex + 1 Then
            _SelectedItemIndex = -1
            Return False
        End If

        _SelectedItemIndex += 1
        Return True
    End Function

    ''' <summary>
    ''' Returns True, meaning nothing to do, when no document is selected, there is no Base64
    ''' content, both folder parts are blank or the Aktenzeichen is blank. It returns False only
    ''' when the letter's SetPDFDocument_Brief reports a failure, after showing a message, and
    ''' callers then stop without printing or mailing.
    ''' </summary>
    Private Function StoreDocumentFile() As Boolean
        If Not SelectedItem.HasValue Then Return True
        If SelectedItem.Value.PDF_Base64.Trim = "" Then Return True
        If SelectedItem.Value.FolderPraefix.Trim = "" And SelectedItem.Value.FolderJahr.Trim = "" Then Return True
        If SelectedItem.Value.Aktenzeichen.Trim = "" Then Return True

        ' Dokument erst erzeugen, wenn das Dokument zur Ausgabe anstehtr.
        If SelectedItem.Value.Brief IsNot Nothing Then
            If SelectedItem.Value.Brief.SetPDFDocument_Brief(SelectedItem.Value.PDF_Base64,
                                                             SelectedItem.Value.FolderPraefix, SelectedItem.Value.FolderJahr, SelectedItem.Value.Aktenzeichen,
                                                             SelectedItem.Value.AnschriftText, SelectedItem.Value.AnredeText,
                                                             SelectedItem.Value.HasLebensgeschichte) = False Then

                clsTaskDialog.ZeigeMeldung(Nothing, "Brief nicht erstellt",
                                            "Der Brief konnte nicht erstellt werden.",
                                            _App.Version.AppTitle,
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Return False
            End If
        End If

        Return True
    End Function
#End Region


#Region "Ereignisse"
    ''' <summary>
    ''' Selects the first queued document; documents added after this point are reached only by
    ''' advancing.
    ''' </summary>
    Private Sub frmShowBrief_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        _SelectedItemIndex = -1
        SetNextDocument()
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Cancel closes with DialogResult.Cancel and leaves the selected document unprinted.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Runs on every close path, including the OK close after the last document. The viewer's
    ''' document is closed before ClearDocuments disposes the streams it may have been loaded from,
    ''' and the queue is empty afterwards, so CountDocuments is 0.
    ''' </summary>
    Private Sub frmShowBrief_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If _App IsNot Nothing Then
            _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
        End If
        If PdfViewer IsNot Nothing Then PdfViewer.CloseDocument()
        ClearDocuments()
    End Sub

    ''' <summary>
    ''' Offers the letter's own file, or a temp copy made from the Base64 content, in a save dialog
    ''' that starts in the directory read from the registry. The temp copy is deleted on cancel, on
    ''' a copy failure and after a successful copy.
    ''' </summary>
    Private Sub SaveDocument()
        Dim sTargetFileName As String = ""
        Dim sFile As String = ""
        Dim sSaveDirectory As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle,
                                                                                  cRegistryName,
                                                                                  "FileDialogSaveRestore_Brief", "")
        Dim IsTempFile As Boolean = False

        If Not SelectedItem.HasValue Then Exit Sub
        If SelectedItem.Value.Brief IsNot Nothing Then sFile = SelectedItem.Value.Brief.FilePath

        If Not File.Exists(sFile) Then
            sFile = StoreToTempFile(SelectedItem.Value)
            IsTempFile = True
        End If
        If Not File.Exists(sFile) Then Exit Sub

        Using oSaveDialog As New SaveFileDialog
            With oSaveDialog
                .Filter = "Adobe PDF-Dateien|*.pdf"
                .FilterIndex = 1
                .InitialDirectory = sSaveDirectory
                .DefaultExt = "pdf"
                .FileName = Path.GetFileName(sFile)
                .Title = "Speichern unter"
                .CheckPathExists = True
                If .ShowDialog(Me) <> DialogResult.OK Then
                    If IsTempFile Then Standard.Components.clsGlobalFunctions.TryDelete(sFile)
                    Exit Sub
                End If
                sTargetFileName = .FileName
                If sTargetFileName = "" Then Exit Sub
            End With
        End Using

        If sTargetFileName.Trim = "" Then Exit Sub
        If sFile.Trim = "" Then Exit Sub

        Try
            ' Overwrite is allowed, so an existing target file is replaced; errors such as a
            ' target opened elsewhere are reported with the exception message.
            File.Copy(sFile, sTargetFileName, True)
        Catch ex As Exception
            clsTaskDialog.ZeigeMeldung(Nothing, "Brief nicht gespeichert",
                                        "Das Speichern des Briefes war nicht erfolgreich." & vbCrLf & vbCrLf &
                                        "Moeglicherweise ist die Datei bereits in einem anderen Programm geoeffnet." & vbCrLf & vbCrLf &
                                        ex.Message,
                                        _App.Version.AppTitle,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            If IsTempFile Then Standard.Components.clsGlobalFunctions.TryDelete(sFile)
            Exit Sub
        End Try

        ' A copy without an exception is still checked for the target file before the save is
        ' taken as successful.
        If Not File.Exists(sTargetFileName) Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Brief nicht gespeichert",
                                        "Das Speichern des Briefes war nicht erfolgreich.",
                                        _App.Version.AppTitle,
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
        If IsTempFile Then Standard.Components.clsGlobalFunctions.TryDelete(sFile)
    End Sub
#End Region
End Class
End Namespace
