Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Commands
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.Export
Imports DevExpress.XtraRichEdit.Export.Html
Imports DevExpress.XtraRichEdit.UI
Imports Bar = DevExpress.XtraBars.Bar
Imports BarDockControl = DevExpress.XtraBars.BarDockControl
Imports BarLinkCollection = DevExpress.XtraBars.BarLinkCollection
Imports BarManager = DevExpress.XtraBars.BarManager
Imports FormStartPosition = System.Windows.Forms.FormStartPosition

Namespace Components.Forms.DevEx
Public Class frmEditHTMLRichEdit

#Region "Konstanten, Variablen"

    Private _DisplayType As eDisplayType = eDisplayType.Editor
    Private _Umschaltend As Boolean = False
    Private _Leiste As RichEditBarController = Nothing

    Private Enum eDisplayType
        Editor = 1
        SourceCode = 2
        Browser = 3
    End Enum


#End Region

#Region "Eigenschaften"

    ''' <summary>
    ''' Liest oder bestimmt einen erweiterten HTML-Text für das Steuerelement. 
    ''' </summary>
    ''' <returns>Die im Moment angezeigte html-Formatierung des Textes.</returns>
    ''' <remarks>
    ''' RTF-Inhalt wird vom Inplace-Editor nicht unterstützt.
    ''' </remarks>
    Public Property HTMLText As String
        Get
            ' The source view returns its text unchanged. Editor and browser modes both read
            ' RichEdit, because the preview only displays content and RichEdit holds the latest
            ' edits.
            Select Case _DisplayType
                Case eDisplayType.SourceCode
                    ' Quelltext abrufen
                    Return txtSourceCode.Text
                Case Else
                    Return Fragment(RichEdit.HtmlText)
            End Select

        End Get
        Set(ByVal value As String)
            ' Null is stored as an empty string. All three views are filled, so each one shows the
            ' same content after any switch.
            RichEdit.HtmlText = If(value, "")
            txtSourceCode.Text = If(value, "")
            Vorschau.DocumentText = If(value, "")
        End Set
    End Property


#End Region

#Region "New"

    Public Sub New()

        MyBase.New()

        Try
            Dim oRessourcen As RessourcenFiles.clsRessourcen

            ' Dieser Aufruf ist für Objekt-Designer füor Windows Forms erforderlich.
            Try
                InitializeComponent()
            Catch oFehler As Exception
                ' Wraps designer failures in the same message the outer handler uses.
                Throw New Exception("Der HTML-Bearbeitungsdialog konnte nicht geladen werden.", oFehler)
            End Try

            ' Dialogsymbol setzen.
            oRessourcen = New RessourcenFiles.clsRessourcen
            IconOptions.ShowIcon = False
            cmdBrowserView.ImageOptions.Image = oRessourcen.GetImage(RessourcenFiles.eIcons16.Globus)
            cmdHTMLEdit.ImageOptions.Image = oRessourcen.GetImage(RessourcenFiles.eIcons16.Favoriten)
            cmdHTMLText.ImageOptions.Image = oRessourcen.GetImage(RessourcenFiles.eIcons16.HTML_Document)

            ' Must run before any content is read, because it defines the HTML that Fragment
            ' receives.
            Exporteinstellungen()

            Symbolleiste()

            ' Lineal auf unsichtbar
            RichEdit.Options.HorizontalRuler.Visibility = RichEditRulerVisibility.Hidden

            ' Sets the initial checked button, visible item and group title.
            SetNewDisplayType(eDisplayType.Editor)


        Catch ex As Exception
            Throw New Exception("Der HTML-Bearbeitungsdialog konnte nicht geladen werden.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Bestimmt, wie der Editor HTML-Code exportiert.
    ''' </summary>
    Private Sub Exporteinstellungen()

        Dim oOptionen As HtmlDocumentExporterOptions = RichEdit.Options.Export.Html

        ' Wurzel des Exports ist das <body>-Tag, ohne <html> und <head>.
        oOptionen.ExportRootTag = ExportRootTag.Body

        ' CSS-Eigenschaften inline
        oOptionen.CssPropertiesExportType = CssPropertiesExportType.Inline

        oOptionen.HtmlNumberingListExportFormat = HtmlNumberingListExportFormat.HtmlFormat
        oOptionen.DefaultCharacterPropertiesExportToCss = False

    End Sub

#End Region

#Region "Symbolleiste"

    Private Sub Symbolleiste()

        ' Symbolleiste konfigurieren
        RichEdit.MenuManager = CType(BarManager, IDXMenuManager)

        _Leiste = New RichEditBarController(components)

        Leistenbefehl(New UndoItem(BarManager), "Rückgängig", "Letzte Änderung zurücknehmen (Strg+Z)")
        Leistenbefehl(New RedoItem(BarManager), "Wiederherstellen", "Zurückgenommene Änderung wiederherstellen (Strg+Y)")

        Leistenbefehl(New ToggleFontBoldItem(BarManager), "Fett", "Markierten Text fett setzen (Strg+B)", True)
        Leistenbefehl(New ToggleFontItalicItem(BarManager), "Kursiv", "Markierten Text kursiv setzen (Strg+I)")
        Leistenbefehl(New ToggleFontUnderlineItem(BarManager), "Unterstrichen", "Markierten Text unterstreichen (Strg+U)")

        Leistenbefehl(New ToggleBulletedListItem(BarManager), "Aufzählung", "Absatz als Aufzählung mit Punkten", True)
        Leistenbefehl(New ToggleNumberingListItem(BarManager), "Nummerierung", "Absatz als nummerierte Liste")
        Leistenbefehl(New IncreaseIndentItem(BarManager), "Einzug vergrößern", "Absatz eine Stufe einrücken")
        Leistenbefehl(New DecreaseIndentItem(BarManager), "Einzug verkleinern", "Absatz eine Stufe ausrücken")

        Leistenbefehl(New InsertHyperlinkItem(BarManager), "Verweis", "Verweis auf eine Internetadresse einfügen (Strg+K)", True)
        Leistenbefehl(New ClearFormattingItem(BarManager), "Formatierung entfernen", "Alle Auszeichnungen vom markierten Text entfernen", True)

        ' Erst jetzt ist das Steuerelement bekannt.
        _Leiste.Control = RichEdit

        ' Captions are applied only after the controller is bound to RichEdit. Keep this order so
        ' the texts stored in Tag are the last ones set.
        Beschriftungen()

        ' Draft view shows plain flowing text without page layout.
        RichEdit.ActiveViewType = RichEditViewType.Draft

    End Sub


    ''' <summary>
    ''' Fügt einen beliebigen Befehl zur Symbolleiste hinzu.
    ''' </summary>
    ''' <param name="oItem">Das anzufügende BarItem</param>
    ''' <param name="Beschriftung">Das anzuzeigende Wort</param>
    ''' <param name="Hinweis">der zu zeigende Infotext</param>
    Private Sub Leistenbefehl(ByVal oItem As DevExpress.XtraBars.BarItem, ByVal Beschriftung As String, ByVal Hinweis As String, Optional ByVal NeueGruppe As Boolean = False)

        _Leiste.BarItems.Add(oItem)

        ' Die Standardwerte sind englisch und unzureichend. Sie werden später mit den hier übergebenen Werten überschrieben. Besser wäre eine Ressource
        ' oder Konstante, nur leider vom Bediener nicht übersetzbar.
        oItem.Tag = {Beschriftung, Hinweis}

        BarWerkzeuge.ItemLinks.Add(oItem, NeueGruppe)
        BarWerkzeuge.LinksPersistInfo(BarWerkzeuge.LinksPersistInfo.Count - 1).BeginGroup = NeueGruppe

    End Sub


    Private Sub Beschriftungen()

        For Each oItem As DevExpress.XtraBars.BarItem In _Leiste.BarItems()


            ' Items without a two-element String() in Tag keep their default caption and hint.
            Dim Infos() As String = TryCast(oItem.Tag, String())
            If Infos Is Nothing OrElse Infos.Length < 2 Then Continue For

            oItem.Caption = Infos(0)
            oItem.Hint = Infos(1)

            oItem.AccessibleName = Infos(0)
            oItem.AccessibleDescription = Infos(1)

        Next

    End Sub

#End Region

#Region "Zeilengeometrie"

    ''' <summary>
    ''' Setzt abweichende Zeilenhöhen in die Oberfläche.
    ''' </summary>
    Protected Overrides Sub ApplyLayoutZeilen()

        MyBase.ApplyLayoutZeilen()

        ' The three view buttons are square, with each side equal to one line height. Setting
        ' MinSize and MaxSize to the same value fixes that size.
        Dim iLabelHeight As Integer = clsLayoutZeilen.Zeilenhoehe(Font)

        For Each oItem As DevExpress.XtraLayout.LayoutControlItem In {itemHTMLEdit, itemHTMLText, itemBrowserView}

            clsLayoutZeilen.SetItemHeight(oItem, iLabelHeight)

            oItem.MinSize = New Drawing.Size(iLabelHeight, iLabelHeight)
            oItem.MaxSize = New Drawing.Size(iLabelHeight, iLabelHeight)

        Next

    End Sub

#End Region

    ''' <summary>
    ''' Helfer: Extrahiert das Fragment.
    ''' Erwartet ein vollständiges HTML-Dokument und gibt nur den Inhalt zwischen &lt;body> und &lt;/body> zurück, ohne weiße Zeichen am Beginn/Ende. 
    ''' Falls kein &lt;body> vorhanden ist, wird der gesamte Text getrimmt. 
    ''' Diese Funktion wird verwendet, um nur den eigentlichen HTML-Code für die Bearbeitung in HTML-Editoren herauszuziehen, 
    ''' ohne die umgebenden HTML-Tags.
    ''' </summary>
    ''' <param name="Html">Vollständiges HTML-Dokument.</param>
    ''' <returns>Nur der Inhalt zwischen &lt;body> und &lt;/body> oder der gesamte Text. Falls kein &lt;body> vorhanden ist, wird der gesamte Text getrimmt.</returns>
    Private Shared Function Fragment(ByVal Html As String) As String

        If String.IsNullOrEmpty(Html) Then Return ""

        ' Example: "<body><p>a</p></body>". "<body" is found at 0 and its ">" at 5. "</body>" is
        ' found at 14. Substring(6, 14 - 5 - 1 = 8) gives "<p>a</p>".
        Dim bodyStart As Integer = Html.IndexOf("<body", StringComparison.OrdinalIgnoreCase)
        If bodyStart < 0 Then Return Html.Trim       ' kein body → gesamten Text zurückgeben

        bodyStart = Html.IndexOf(">"c, bodyStart)      ' → Ende des öffnenden Tags
        If bodyStart < 0 Then Return Html.Trim

        ' LastIndexOf keeps the content up to the final closing tag.
        Dim bodyEnd As Integer = Html.LastIndexOf("</body>", StringComparison.OrdinalIgnoreCase)
        ' If there is no closing tag, or it lies before the opening tag's end, everything after
        ' the opening tag is kept.
        If bodyEnd < 0 OrElse bodyEnd <= bodyStart Then Return Html.Substring(bodyStart + 1).Trim

        Return Html.Substring(bodyStart + 1, bodyEnd - bodyStart - 1).Trim

    End Function

    ''' <summary>
    ''' Switches the visible view. The flag blocks re-entry while a switch is in progress. Finally
    ''' clears it even if a view throws, so later switches still work.
    ''' </summary>
    Private Sub SetNewDisplayType(ByVal NewDisplayType As eDisplayType)

        If _Umschaltend = True Then Exit Sub
        _Umschaltend = True

        Try

            ' Aktuellen Inhalt übertragen
            Me.HTMLText = HTMLText

            _DisplayType = NewDisplayType

            AnsichtAnzeigen(itemEditor, _DisplayType = eDisplayType.Editor)
            AnsichtAnzeigen(itemBrowser, _DisplayType = eDisplayType.Browser)
            AnsichtAnzeigen(itemSourceCode, _DisplayType = eDisplayType.SourceCode)

            cmdHTMLEdit.Checked = (_DisplayType = eDisplayType.Editor)
            cmdBrowserView.Checked = (_DisplayType = eDisplayType.Browser)
            cmdHTMLText.Checked = (_DisplayType = eDisplayType.SourceCode)

            Select Case _DisplayType

                Case eDisplayType.Browser
                    Root.Text = "Browser-Vorschau"
                Case eDisplayType.Editor
                    Root.Text = "Editor-Ansicht"

                Case eDisplayType.SourceCode
                    Root.Text = "HTML-Code-Ansicht"

            End Select

        Finally
            _Umschaltend = False
        End Try

    End Sub

    Private Shared Sub AnsichtAnzeigen(ByVal oItem As DevExpress.XtraLayout.LayoutControlItem, ByVal Anzeigen As Boolean)

        oItem.Visibility = If(Anzeigen, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never)

    End Sub

#Region "Reaktion auf Benutzereingaben"

    Private Sub cmdHTMLEdit_Click(sender As Object, e As EventArgs) Handles cmdHTMLEdit.Click
        SetNewDisplayType(eDisplayType.Editor)
    End Sub

    Private Sub cmdHTMLText_Click(sender As Object, e As EventArgs) Handles cmdHTMLText.Click
        SetNewDisplayType(eDisplayType.SourceCode)
    End Sub

    Private Sub cmdBrowserView_Click(sender As Object, e As EventArgs) Handles cmdBrowserView.Click
        SetNewDisplayType(eDisplayType.Browser)
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' DialogResult is set before Close so that the caller of ShowDialog sees OK or Cancel.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' The result is taken from HTMLText in the view active at closing, without a prior switch.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub frmEditHTMLRichEdit_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Ein Fokus vor Shown wird vom Phasenmodell des Formulars gelöscht
        If RichEdit.Visible Then RichEdit.Select()

    End Sub

#End Region

End Class
End Namespace
