' Shows a queue of PDF letters one at a time in a DevExpress PDF viewer inside a Krypton ribbon
' form, and lets the user print, mail, save or skip each one. Callers pass in the application
' object, fill the queue with AddDocument and then show the form. The Shown handler moves the
' cursor to the first entry, and RefreshForm loads that entry from its memory stream, the letter's
' file or its Base64 text. Printing or mailing may first ask the letter object to write its file,
' then advances the cursor with SetNextDocument and closes the form with OK once the last entry is
' handled. All ribbon buttons feed one click handler that dispatches on a numeric id, and the same
' ids are used later to find buttons again to enable or retitle them.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.KryptonEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraPdfViewer
Imports ComponentFactory.Krypton.Ribbon

Namespace BirdBase
''' <summary>
''' _SelectedItemIndex acts as a cursor into _Documents, with -1 meaning no current entry.
''' SelectedItem turns any out-of-range value into Nothing, so every action that starts with a
''' SelectedItem check does nothing once the queue is exhausted. _Ribbon is only used to find
''' existing buttons by tag, while the buttons themselves are built through a separate clsRibbon in
''' Create_ModulRibbonButtons.
''' </summary>
Public Class frmShowBrief
    '
    Private Const cRegistryName As String = "Forms.BirdBase.frmShowBrief"

    '
    Private _App As clsApplication = Nothing
    '
    Private _Documents As List(Of udtDocument) = New List(Of udtDocument)
    '
    Private _Functions As clsBirdBaseFunctions = Nothing
    '
    Private _SelectedItemIndex As Integer = -1
    '
    Private _Ribbon As clsRibbon = New clsRibbon

    '
    Private Const cRibbon_Group_Print As Integer = 1000
    Private Const cRibbon_Group_Navigate As Integer = 1001
    Private Const cRibbon_Group_Zoom As Integer = 1002

    '
    Private Const cMenu_Print As Integer = 2001
    ''' <summary>
    ''' Menu ids are matched in Menu_Clicked and passed to GetRibbonGroupButtonFromTag to find
    ''' buttons, so each id has to stay unique across the form.
    ''' </summary>
    Private Const cMenu_EMail_Send As Integer = 2002
    Private Const cMenu_EMail_Show As Integer = 2003
    Private Const cMenu_Next As Integer = 2004

    'Navigieren:
    Private Const cMenu_Navigate_First As Integer = 2010
    Private Const cMenu_Navigate_Prev As Integer = 2011
    Private Const cMenu_Navigate_Next As Integer = 2012
    Private Const cMenu_Navigate_Last As Integer = 2013

    'Zoomen:
    Private Const cMenu_Zoom_In As Integer = 2020
    Private Const cMenu_Zoom_Out As Integer = 2021
    Private Const cMenu_Zoom_100 As Integer = 2022
    Private Const cMenu_Zoom_Page As Integer = 2023

    Private Const cMenu_Print_Dialog As Integer = 2024
    Private Const cMenu_PDF_Save As Integer = 2025


    ''' <summary>
    ''' Value type: reading an entry from _Documents or through SelectedItem yields a copy, so a
    ''' changed field only persists once the copy is assigned back into the list, as RefreshForm
    ''' does with the stream it creates.
    ''' </summary>
    Private Structure udtDocument
        '
        Dim PDF_Base64 As String
        '
        Dim PDF_FileName As String
        '
        Dim PDF_MemoryStream As System.IO.MemoryStream
        '
        Dim Brief As NORNERIO.MultiBaseCS.BaseClasses.clsBrief
        '
        Dim eMail_Adresse As String
        '
        Dim eMail_Betreff As String
        '
        Dim eMail_Content As String
        ''' <summary>
        ''' Folder prefix, year, Aktenzeichen and the address texts are handed to
        ''' clsBrief.SetPDFDocument_Brief by StoreDocumentFile, which skips that call when both
        ''' folder parts or the Aktenzeichen are blank.
        ''' </summary>
        Dim FolderPraefix As String
        Dim FolderJahr As String
        Dim Aktenzeichen As String
        Dim AnschriftText As String
        Dim AnredeText As String
        Dim HasLebensgeschichte As Boolean
    End Structure



    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            ' Created on first use with the current _App, so Application must already be set when
            ' AddDocument has to derive a file name; a later change of Application keeps the
            ' instance built with the earlier value.
            If (_Functions Is Nothing) Then _Functions = New clsBirdBaseFunctions(_App)
            Return _Functions
        End Get
    End Property

    ''' <summary>
    ''' Read by RefreshForm each time an entry is shown; when False, both mail buttons stay disabled
    ''' whatever address the entry holds.
    ''' </summary>
    Public Property IsAllowEMail As Boolean = True


    Public ReadOnly Property CountDocuments As Integer
        Get
            '
            Return _Documents.Count
            '
        End Get
    End Property

    ''' <summary>
    ''' Returns a copy of the current entry, or Nothing when the list is empty, the index is -1 or
    ''' it lies past the end, e.g. index 3 with three entries.
    ''' </summary>
    Private ReadOnly Property SelectedItem As udtDocument?
        Get
            '
            If (_Documents.Count = 0) Then Return Nothing
            If (_SelectedItemIndex = -1) Then Return Nothing
            If (_SelectedItemIndex >= _Documents.Count) Then Return Nothing
            Return _Documents.Item(_SelectedItemIndex)
            '
        End Get
    End Property

    ''' <summary>
    ''' Assigning runs InitForm, which adds the ribbon groups to Tab_Briefvorschau; the constructor
    ''' therefore sets it only after InitializeComponent has created that tab.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            '
            Return _App
            '
        End Get
        Set(value As clsApplication)
            '
            _App = value
            '
            InitForm()
            '
        End Set
    End Property

    ''' <summary>
    ''' Window size and position are restored from the settings stored under cRegistryName, the same
    ''' key that FormClosing writes back.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        '
        Me.InitializeComponent()
        '
        Me.Application = Application
        '
        Me.Application.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 1100, 800, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
        '
    End Sub

    ''' <summary>
    ''' Walks backwards so RemoveAt never shifts entries still to be visited, disposing each memory
    ''' stream before its entry is dropped. The cursor is not reset here, so SelectedItem relies on
    ''' its range check afterwards.
    ''' </summary>
    Public Sub ClearDocuments()
        '
        If (_Documents Is Nothing) Then Exit Sub
        '
        For i As Integer = _Documents.Count - 1 To 0 Step -1
            '
            If (_Documents(i).PDF_MemoryStream IsNot Nothing) Then _Documents(i).PDF_MemoryStream?.Dispose()
            _Documents.RemoveAt(i)
            '
        Next
        '
        _Documents.Clear()
        '
    End Sub

    ''' <summary>
    ''' Queues one letter; entries are shown in the order they are added. The stream passed in is
    ''' stored as is and disposed by ClearDocuments when the form closes.
    ''' </summary>
    Public Sub AddDocument(PDF_Base64 As String, PDF_MemoryStream As System.IO.MemoryStream, PDF_FileName As String, oBrief As NORNERIO.MultiBaseCS.BaseClasses.clsBrief,
                           eMail_Adresse As String, eMail_Betreff As String, eMail_Content As String,
                           FolderPraefix As String, FolderJahr As String,
                           Aktenzeichen As String, AnschriftText As String, AnredeText As String, HasLebensgeschichte As Boolean)
        '
        Dim oDocument As udtDocument = New udtDocument
        '
        Dim sRingnummerText As String = ""
        ' A blank file name is derived from the Aktenzeichen and the letter type; for a
        ' Beringerbrief the ringer code of the letter's observer, loaded by GUID, becomes an extra
        ' part of the name.
        If (PDF_FileName.Trim = "") Then
            sRingnummerText = ""
            If (oBrief.ID_Brieftyp = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBrieftypen.Beringerbrief) Then
                Dim oBeobachter As clsBeobachter = New clsBeobachter(_App, oBrief.GUID_Beobachter)
                sRingnummerText = oBeobachter.Code_Beringer
            End If
            PDF_FileName = Functions.GetPDFFileName(Aktenzeichen, Functions.GetRingnummerTextFromAktenzeichen(Aktenzeichen), sRingnummerText, "", oBrief.ID_Brieftyp)
            ' The check ignores case, so a generated name ending in ".PDF" stays as is, while a
            ' name without an extension gets ".pdf" appended.
            If Not PDF_FileName.ToLower.EndsWith(".pdf") Then PDF_FileName = PDF_FileName + ".pdf"
        End If

        '
        oDocument.PDF_Base64 = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(PDF_Base64, "")
        oDocument.PDF_MemoryStream = PDF_MemoryStream
        ' NZ with an empty default is applied to each text field so the later Trim calls in
        ' RefreshForm and StoreDocumentFile work on strings.
        oDocument.PDF_FileName = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(PDF_FileName, "")
        oDocument.Brief = oBrief
        '
        oDocument.eMail_Adresse = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(eMail_Adresse, "")
        oDocument.eMail_Betreff = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(eMail_Betreff, "")
        oDocument.eMail_Content = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(eMail_Content, "")
        oDocument.FolderPraefix = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(FolderPraefix, "")
        oDocument.FolderJahr = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(FolderJahr, "")
        oDocument.Aktenzeichen = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Aktenzeichen, "")
        oDocument.AnschriftText = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(AnschriftText, "")
        oDocument.AnredeText = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(AnredeText, "")
        oDocument.HasLebensgeschichte = HasLebensgeschichte
        '
        Me._Documents.Add(oDocument)
        '
    End Sub

    Private Sub InitForm()
        '
        Create_ModulRibbonButtons()
        '
    End Sub

    ''' <summary>
    ''' Builds three groups of large buttons on Tab_Briefvorschau, each wired to Menu_Clicked with
    ''' its menu id; AllowFormChrome is taken from the clsRibbon settings before any group is added.
    ''' </summary>
    Private Sub Create_ModulRibbonButtons()
        '
        Dim oGroup As KryptonRibbonGroup
        Dim oTriple As KryptonRibbonGroupTriple
        Dim oRibbon As clsRibbon = New clsRibbon
        '
        Me.AllowFormChrome = oRibbon.AllowFormChrome
        '
        'Ausgabe:
        oGroup = oRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Print, "Ausgabe", "", False, Nothing, True, False)
        '
        oTriple = New KryptonRibbonGroupTriple
        oTriple.MinimumSize = GroupItemSize.Large
        oTriple.MaximumSize = GroupItemSize.Large
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Drucken", "", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.printer), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.printer), cMenu_Print, GroupButtonType.Push, "Dokument drucken", "Dokument auf dem Standarddrucker ausdrucken.", Keys.Control Or Keys.D, True, True, AddressOf Menu_Clicked)
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Drucken", "(Dialog)", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.printer_dialog), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.printer_dialog), cMenu_Print_Dialog, GroupButtonType.Push, "Dokument drucken", "Dokument über den System-Druckdialog ausdrucken.", Keys.None, True, True, AddressOf Menu_Clicked)
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "E-Mail", "versenden", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.mail_send), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.mail_send), cMenu_EMail_Send, GroupButtonType.Push, "Dokument per E-Mail versenden", "Dokument per Outlook an die hinterlegte E-Mail-Adresse versenden.", Keys.Control Or Keys.E, True, True, AddressOf Menu_Clicked)
        oGroup.Items.Add(oTriple)
        '
        oTriple = New KryptonRibbonGroupTriple
        oTriple.MinimumSize = GroupItemSize.Large
        oTriple.MaximumSize = GroupItemSize.Large
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "E-Mail", "öffen", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.mail_open), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.mail_open), cMenu_EMail_Show, GroupButtonType.Push, "E-Mail erzeugen und anzeigen", "E-Mail erzeugen und im Outlook anzeigen.", Keys.Control Or Keys.S, True, True, AddressOf Menu_Clicked)
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Brief als PDF", "speichern", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.document_pdf_save), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.document_pdf_save), cMenu_PDF_Save, GroupButtonType.Push, "Brief als PDF-Datei speichern", "Speichert den aktuellen Brief als PDF-Datei.", Keys.None, True, True, AddressOf Menu_Clicked)
        ' Skipping moves the cursor without printing or mailing and, unlike those actions, never
        ' closes the form; RefreshForm disables it on the last entry.
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Nächstes", "Dokument", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.document_next), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.document_next), cMenu_Next, GroupButtonType.Push, "Dokument überspringen", "Dokument nicht drucken oder per E-Mail versenden.", Keys.Control Or Keys.N, True, True, AddressOf Menu_Clicked)
        oGroup.Items.Add(oTriple)
        '
        Tab_Briefvorschau.Groups.Add(oGroup)
        '
        'Navigieren:
        oGroup = oRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Navigate, "Dokument Navigation", "", False, Nothing, True, False)
        '
        oTriple = New KryptonRibbonGroupTriple
        oTriple.MinimumSize = GroupItemSize.Large
        oTriple.MaximumSize = GroupItemSize.Large
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Erste", "Seite", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.navigate_first), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.navigate_first), cMenu_Navigate_First, GroupButtonType.Push, "Erste Seite", "Zur ersten Seite des Dokumentes navigieren.", Keys.None, True, True, AddressOf Menu_Clicked)
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Vorherige", "Seite", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.navigate_previous), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.navigate_previous), cMenu_Navigate_Prev, GroupButtonType.Push, "Vorherige Seite", "Zur vorherigen Seite des Dokumentes navigieren.", Keys.None, True, True, AddressOf Menu_Clicked)
        oGroup.Items.Add(oTriple)
        '
        oTriple = New KryptonRibbonGroupTriple
        oTriple.MinimumSize = GroupItemSize.Large
        oTriple.MaximumSize = GroupItemSize.Large
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Nächste", "Seite", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.navigate_next), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.navigate_next), cMenu_Navigate_Next, GroupButtonType.Push, "Nächste Seite", "Zur nächsten Seite des Dokumentes navigieren.", Keys.None, True, True, AddressOf Menu_Clicked)
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Letzte", "Seite", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.navigate_last), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.navigate_last), cMenu_Navigate_Last, GroupButtonType.Push, "Letzte Seite", "Zur letzten Seite des Dokumentes navigieren.", Keys.None, True, True, AddressOf Menu_Clicked)
        oGroup.Items.Add(oTriple)
        '
        Tab_Briefvorschau.Groups.Add(oGroup)
        '
        'Zoomen:
        oGroup = oRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Zoom, "Zoom", "", False, Nothing, True, False)
        '
        oTriple = New KryptonRibbonGroupTriple
        oTriple.MinimumSize = GroupItemSize.Large
        oTriple.MaximumSize = GroupItemSize.Large
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Zoom", "In", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.zoom_in), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.zoom_in), cMenu_Zoom_In, GroupButtonType.Push, "Zoom In", "In das Dokument hereinzoomen.", Keys.None, True, True, AddressOf Menu_Clicked)
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Zoom", "Out", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.zoom_out), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.zoom_out), cMenu_Zoom_Out, GroupButtonType.Push, "Zoom Out", "Aus dem Dokument herauszoomen.", Keys.None, True, True, AddressOf Menu_Clicked)
        oGroup.Items.Add(oTriple)
        '
        oTriple = New KryptonRibbonGroupTriple
        oTriple.MinimumSize = GroupItemSize.Large
        oTriple.MaximumSize = GroupItemSize.Large
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Zoom", "100", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.zoom_100), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.zoom_100), cMenu_Zoom_100, GroupButtonType.Push, "Zoom 100%", "Auf 100% zoomen.", Keys.None, True, True, AddressOf Menu_Clicked)
        ' This button is hidden once all groups exist, so the fit-to-page branch in Menu_Clicked
        ' is not reached from the ribbon.
        oRibbon.Control_Create_KryptonRibbonGroupButton(oTriple, "Ganze", "Seite", _App.NetObjects.RessourcenFiles.GetImage(eIcons32.zoom_page), _App.NetObjects.RessourcenFiles.GetImage(eIcons16.zoom_page), cMenu_Zoom_Page, GroupButtonType.Push, "Ganze Seite", "Die ganze Seite anzeigen.", Keys.None, True, True, AddressOf Menu_Clicked)
        oGroup.Items.Add(oTriple)
        '
        Tab_Briefvorschau.Groups.Add(oGroup)
        '
        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_Zoom_Page).Visible = False
        '
    End Sub

    ''' <summary>
    ''' Loads the current entry into the viewer and updates the mail and skip buttons; with no
    ''' current entry it exits at once, leaving the last loaded document and the button states
    ''' unchanged.
    ''' </summary>
    Private Sub RefreshForm()
        '
        If (SelectedItem Is Nothing) Then Exit Sub
        '
        'PDF einblenden:
        If (SelectedItem.Value.PDF_MemoryStream IsNot Nothing) Then
            ' The stream may already have been read by an earlier load, so it is rewound before
            ' the viewer reads it again.
            SelectedItem.Value.PDF_MemoryStream.Position = 0
            PdfViewer.LoadDocument(SelectedItem.Value.PDF_MemoryStream)
        Else
            ' Without an existing Brief file the Base64 data is loaded through a stream kept in the
            ' list; if that is empty too, the viewer keeps the previous document.
            If (SelectedItem.Value.Brief IsNot Nothing) AndAlso (System.IO.File.Exists(SelectedItem.Value.Brief.FilePath)) Then
                PdfViewer.LoadDocument(SelectedItem.Value.Brief.FilePath)
            ElseIf (SelectedItem.Value.PDF_Base64.Trim <> "") Then
                Dim oDocument As udtDocument = SelectedItem.Value
                ' Decoding happens once per entry: after the write-back the entry owns a stream,
                ' so a later visit takes the first branch and ClearDocuments disposes it.
                oDocument.PDF_MemoryStream = New System.IO.MemoryStream(Convert.FromBase64String(oDocument.PDF_Base64))
                _Documents(_SelectedItemIndex) = oDocument
                PdfViewer.LoadDocument(oDocument.PDF_MemoryStream)
            End If
        End If
        '
        'MailMenus aktivieren:
        If (IsAllowEMail = True) Then
            ' Mail buttons are switched per entry, so in a queue that mixes entries with and
            ' without an address they toggle as the user moves on.
            If (SelectedItem.Value.eMail_Adresse.Trim <> "") Then
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Send).ToolTipTitle = "E-Mail an " & SelectedItem.Value.eMail_Adresse.Trim & " versenden."
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Show).ToolTipTitle = "E-Mail an " & SelectedItem.Value.eMail_Adresse.Trim & " erzeugen und anzeigen."
                '
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Send).Enabled = True
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Show).Enabled = True
            Else
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Send).ToolTipTitle = ""
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Show).ToolTipTitle = ""
                '
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Send).Enabled = False
                _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Show).Enabled = False
            End If
        Else
            _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Send).Enabled = False
            _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Send).ToolTipTitle = ""
            _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Show).Enabled = False
            _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_EMail_Show).ToolTipTitle = ""
        End If
        '
        If (_Documents.Count > 1) Then
            ' With three entries the skip button is enabled at index 0 and 1 and disabled at index
            ' 2, the last one.
            _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_Next).Enabled = (_SelectedItemIndex < _Documents.Count - 1)
        Else
            _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cMenu_Next).Enabled = False
        End If
        '
    End Sub

    ''' <summary>
    ''' Shared by every ribbon button. The numeric id comes from a ToolStripMenuItem's Tag when the
    ''' sender is one, otherwise from the sender's Tag through late binding; a non-numeric tag ends
    ''' the handler without action.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        '
        Dim i As Integer = 0
        Dim oValue As Object = Nothing
        '
        Dim oItem As System.Windows.Forms.ToolStripMenuItem = TryCast(sender, System.Windows.Forms.ToolStripMenuItem)
        If Not oItem Is Nothing Then
            oValue = oItem.Tag
            i = oValue
        End If
        '
        If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oValue) = False) Then
            If (oValue Is Nothing) Then
                oValue = sender.Tag
            End If
            If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oValue) = False) Then Exit Sub
            i = oValue
        End If
        '
        Select Case i
            Case cMenu_Print : PrintDocument(False)
            Case cMenu_Print_Dialog : PrintDocument(True)
            Case cMenu_EMail_Send : CreateMail(True)
            Case cMenu_EMail_Show : CreateMail(False)
            Case cMenu_PDF_Save : SaveDocument()
            Case cMenu_Next : GotoNextDocument()
            Case cMenu_Navigate_First : PdfViewer.CurrentPageNumber = 1
            ' Page numbers start at 1; Prev and Next stay within 1 to PageCount.
            Case cMenu_Navigate_Prev : If (PdfViewer.CurrentPageNumber > 1) Then PdfViewer.CurrentPageNumber -= 1
            Case cMenu_Navigate_Next : If (PdfViewer.CurrentPageNumber < PdfViewer.PageCount) Then PdfViewer.CurrentPageNumber += 1
            Case cMenu_Navigate_Last : PdfViewer.CurrentPageNumber = PdfViewer.PageCount
            Case cMenu_Zoom_100 : PdfViewer.ZoomFactor = 100
            Case cMenu_Zoom_Page : PdfViewer.ZoomMode = PdfZoomMode.FitToVisible
            ' Zoom moves in steps of 25 and is clamped: from 480, Zoom In gives 500; from 40, Zoom
            ' Out gives 25.
            Case cMenu_Zoom_In : PdfViewer.ZoomFactor = Math.Min(PdfViewer.ZoomFactor + 25, 500)
            Case cMenu_Zoom_Out : PdfViewer.ZoomFactor = Math.Max(PdfViewer.ZoomFactor - 25, 25)
        End Select
        '
    End Sub

    ''' <summary>
    ''' Skips the current entry; when it was the last one the cursor becomes -1, and RefreshForm
    ''' then leaves the viewer showing that last document.
    ''' </summary>
    Private Sub GotoNextDocument()
        '
        SetNextDocument()
        RefreshForm()
        '
    End Sub


    ''' <summary>
    ''' Writes the current entry's Base64 PDF to the temp folder under its PDF_FileName and returns
    ''' the path. It returns an empty string when an existing file of that name cannot be removed or
    ''' when the write leaves no file. A temp path without a trailing backslash gets one before the
    ''' name is appended.
    ''' </summary>
    Private Function StoreToTempFile(oItem As udtDocument) As String
        '
        Dim Result As String
        Dim oFileFunctions As New clsFileFunctions
        '
        'Nach Datei als Temp-Datei speichern:
        Result = System.IO.Path.GetTempPath
        If (Result.EndsWith("\") = False) Then Result += "\"
        Result += oItem.PDF_FileName
        ' Deleting first keeps a stale file of the same name from being mailed or saved; the
        ' second Exists check catches a delete that did not take effect.
        If (System.IO.File.Exists(Result) = True) Then System.IO.File.Delete(Result)
        If (System.IO.File.Exists(Result) = True) Then Return ""
        '
        oFileFunctions.Base64ToFile(SelectedItem.Value.PDF_Base64, Result)
        If (System.IO.File.Exists(Result) = False) Then Return ""
        '
        Return Result
        '
    End Function

    ''' <summary>
    ''' Attaches the letter's file, or a temp copy when the letter has no file on disk, to an
    ''' Outlook mail that is either sent directly or only displayed, then advances to the next
    ''' entry.
    ''' </summary>
    Private Sub CreateMail(SendMail As Boolean)
        '
        Dim sFilePath As String = ""
        Dim bIsTempFile As Boolean = False
        '
        If (SelectedItem Is Nothing) Then Exit Sub
        '
        'Nach Datei als Temp-Datei speichern:
        If (StoreDocumentFile() = False) Then Exit Sub
        ' StoreDocumentFile has just run, so the letter's file may now exist even if it did not
        ' before; only when it is still missing is a temp copy made.
        If (SelectedItem.Value.Brief IsNot Nothing) Then sFilePath = SelectedItem.Value.Brief.FilePath
        If (System.IO.File.Exists(sFilePath) = False) Then
            sFilePath = StoreToTempFile(SelectedItem.Value)
            bIsTempFile = True
        End If
        If (System.IO.File.Exists(sFilePath) = False) Then Exit Sub
        '
        'Email soll versendet werden:
        If (SendMail = True) Then
            clsWeb.CreateAndSendOutlookMail(SelectedItem.Value.eMail_Betreff, SelectedItem.Value.eMail_Adresse, SelectedItem.Value.eMail_Content, sFilePath)
        Else
            clsWeb.CreateAndDisplayOutlookMail(SelectedItem.Value.eMail_Betreff, SelectedItem.Value.eMail_Adresse, SelectedItem.Value.eMail_Content, sFilePath)
        End If
        '
        'Zum nächsten Dokument wechseln:
        If (SetNextDocument() = False) Then
            'Alle Dokumente wurden bearbeitet:
            DialogResult = DialogResult.OK
            ' After the last entry the form closes with OK; RefreshForm below then exits at once
            ' because the cursor is -1, and the temp copy is still removed afterwards.
            Close()
        End If
        'Formular neu initialisieren:
        RefreshForm()
        '
        If (bIsTempFile = True) Then NORNERIO.Standard.Components.clsGlobalFunctions.TryDelete(sFilePath)
        '
    End Sub

    ''' <summary>
    ''' Prints whatever the viewer currently shows, which RefreshForm loaded for the current entry.
    ''' A cancelled print dialog returns before the cursor moves, so the same entry stays current.
    ''' </summary>
    Private Sub PrintDocument(ShowPrintDialog As Boolean)
        '
        If (SelectedItem Is Nothing) Then Exit Sub
        'Nach Datei als Temp-Datei speichern:
        If (StoreDocumentFile() = False) Then Exit Sub
        '
        If (ShowPrintDialog = True) Then
            Using oPrintDialog As PrintDialog = New PrintDialog
                oPrintDialog.UseEXDialog = False
                If (oPrintDialog.ShowDialog(Me) <> DialogResult.OK) Then Exit Sub
                Me.PdfViewer.Print(oPrintDialog.PrinterSettings)
            End Using
        Else
            ' A new PrinterSettings targets the system default printer.
            Me.PdfViewer.Print(New System.Drawing.Printing.PrinterSettings)
        End If
        '
        'Zum nächsten Dokument wechseln:
        If (SetNextDocument() = False) Then
            'Dokument wurde gedruckt:
            DialogResult = DialogResult.OK
            Close()
        End If
        'Formular neu initialisieren:
        RefreshForm()
        '
    End Sub

    ''' <summary>
    ''' Advances the cursor and returns True, or resets it to -1 and returns False when no entry
    ''' follows. With three entries, -1 becomes 0, 1 becomes 2, and 2 becomes -1 with False.
    ''' </summary>
    Private Function SetNextDocument() As Boolean
        '
        If (_Documents.Count <= _SelectedItemIndex + 1) Then
            'Alle Dokumente wurden gedruckt / versendet.
            _SelectedItemIndex = -1
            Return False
        End If
        _SelectedItemIndex += 1
        Return True
        '
    End Function

    ''' <summary>
    ''' Returns False only after telling the user that the letter object could not write its PDF.
    ''' Every case with nothing to write, or without a letter object, counts as success, so printing
    ''' and mailing go ahead.
    ''' </summary>
    Private Function StoreDocumentFile() As Boolean
        '
        If (SelectedItem Is Nothing) Then Return True
        If (SelectedItem.Value.PDF_Base64.Trim = "") Then Return True
        ' The write is skipped only when both folder parts are blank; one of them is enough to go
        ' on.
        If (SelectedItem.Value.FolderPraefix.Trim = "") And (SelectedItem.Value.FolderJahr.Trim = "") Then Return True
        If (SelectedItem.Value.Aktenzeichen.Trim = "") Then Return True
        '
        'Datei noch nicht erzeugt, um EMail zu versenden:
        If (SelectedItem.Value.Brief IsNot Nothing) Then
            If (SelectedItem.Value.Brief.SetPDFDocument_Brief(SelectedItem.Value.PDF_Base64, SelectedItem.Value.FolderPraefix, SelectedItem.Value.FolderJahr, SelectedItem.Value.Aktenzeichen, SelectedItem.Value.AnschriftText, SelectedItem.Value.AnredeText, SelectedItem.Value.HasLebensgeschichte) = False) Then
                MessageBox.Show("Der Brief konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If
        Return True
        '
    End Function


    'FormShown:
    Private Sub frmShowBrief_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '
        _SelectedItemIndex = -1
        ' The cursor is reset and then advanced, landing on index 0; with an empty queue it stays
        ' -1 and RefreshForm does nothing.
        SetNextDocument()
        RefreshForm()
        '
    End Sub


    ''' <summary>
    ''' Closing through the footer returns OK even when entries remain unhandled.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        '
        DialogResult = DialogResult.OK
        Close()
        '
    End Sub

    Private Sub frmShowBrief_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '
        If (_App Is Nothing = False) Then
            _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
        End If
        '
        If (PdfViewer IsNot Nothing) Then PdfViewer.CloseDocument()
        ' The viewer is closed before ClearDocuments disposes the streams it may have been loaded
        ' from.
        ClearDocuments()
        '
    End Sub

    ''' <summary>
    ''' Copies the letter's file, or a temp copy built from the Base64 data, to a location the user
    ''' picks; an existing target is overwritten.
    ''' </summary>
    Private Sub SaveDocument()
        '
        Dim sFilePath As String = ""
        Dim sFilePath_Target As String = ""
        ' The initial folder is read from the form settings under cRegistryName; this method does
        ' not write that value back.
        Dim InitialDirectory As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileDialogSaveRestore_Brief", "")
        Dim bIsTempFile As Boolean = False
        '
        If (SelectedItem Is Nothing) Then Exit Sub
        '
        'Nach Datei als Temp-Datei speichern:
        If (Me.SelectedItem.Value.Brief IsNot Nothing) Then sFilePath = SelectedItem.Value.Brief.FilePath
        If (System.IO.File.Exists(sFilePath) = False) Then
            sFilePath = StoreToTempFile(SelectedItem.Value)
            bIsTempFile = True
        End If
        If (System.IO.File.Exists(sFilePath) = False) Then Exit Sub
        '
        Using oDialog As SaveFileDialog = New SaveFileDialog
        ' Exit Sub inside the Try still runs Finally, so a cancelled dialog also removes the temp
        ' copy.
        Try
        With oDialog
            .Filter = "Adobe PDF-Dateien|*.pdf"
            .FilterIndex = 1
            .InitialDirectory = InitialDirectory
            .DefaultExt = "pdf"
            .FileName = System.IO.Path.GetFileName(sFilePath)
            .Title = "Speichern unter"
            .CheckPathExists = True
            '
            If Not oDialog.ShowDialog(Me) = DialogResult.OK Then Exit Sub
            sFilePath_Target = .FileName
            If (sFilePath_Target = "") Then Exit Sub
        End With
        '
        If (sFilePath_Target.Trim = "") Then Exit Sub
        If (sFilePath.Trim = "") Then Exit Sub
        '
        System.IO.File.Copy(sFilePath, sFilePath_Target, True)
        ' Only a missing target after the copy is reported; an exception from File.Copy is not
        ' handled here, and Finally still deletes the temp copy before it passes on.
        If (System.IO.File.Exists(sFilePath_Target) = False) Then
            MessageBox.Show("Das Speichern des Briefes war nicht erfolgreich.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Finally
        'Temporäre Datei löschen:
        If (bIsTempFile = True) Then NORNERIO.Standard.Components.clsGlobalFunctions.TryDelete(sFilePath)
        End Try
        End Using
        '
    End Sub


End Class
End Namespace
