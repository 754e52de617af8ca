' Closes a ring issue for one observer by producing their ring list as a PDF, which can be
' emailed, displayed, or both. The caller sets Application and GUID_Beobachter before showing the
' form. The Beobachter property builds the observer object on first use and keeps it matched to
' the current GUID. On OK the form builds the list, saves it under a dated file name and opens an
' Outlook mail from language-specific text templates, opens a PDF viewer if requested, and then
' closes with DialogResult.OK.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Namespace BirdBase
''' <summary>
''' Definiert ein Formular zum Abschließen einer Ringausgabe (Ringliste speichern)
''' </summary>
Public Class frmCreateRingliste

    Private _App As clsApplication = Nothing
    Private _GUID_Beobachter As String = ""
    Private _Beobachter As clsBeobachter = Nothing

    ''' <summary>
    ''' Gibt bzw setzt die verwendete DBApplication
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)
            _App = Value
            ' Dropping the cached observer makes the next read of Beobachter rebuild it against
            ' the new application.
            _Beobachter = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Gibt bzw setzt die GUID des Beobachter
    ''' </summary>
    Public Property GUID_Beobachter() As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(Value As String)
            _GUID_Beobachter = Value
        End Set
    End Property

    ''' <summary>
    ''' Gibt die verwendete Beobachter-Klasse zurück
    ''' </summary>
    Private ReadOnly Property Beobachter() As clsBeobachter
        Get
            ' Created on first access; afterwards the same instance is reused and only its GUID is
            ' reassigned when the stored GUID differs.
            If _Beobachter Is Nothing Then
                _Beobachter = New clsBeobachter(_App, _GUID_Beobachter)
            Else
                If clsGlobalFunctions.GUID_Equal(_Beobachter.GUID_Beobachter, _GUID_Beobachter) = False Then
                    _Beobachter.GUID_Beobachter = _GUID_Beobachter
                End If
            End If

            Return _Beobachter
        End Get
    End Property

    ''' <summary>
    ''' Wird beim Starten des Formulars initial aufgerufen
    ''' </summary>
    Private Sub frmCreateRingliste_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        txtBeobachter.Value = Beobachter.Beobachter

        ' The email option is offered only when the observer has a non-blank address; it starts
        ' unchecked either way.
        If Beobachter.eMail.Trim = "" Then
            chkCreateEMail.Checked = False
            chkCreateEMail.Enabled = False
        Else
            chkCreateEMail.Checked = False
            chkCreateEMail.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Führt die eigentliche Ringausgabe durch
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' With no observer GUID the form neither builds anything nor closes.
        If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then Exit Sub

        Dim objRingbase As New clsBirdBaseFunctions(_App)
        Dim objPdfBase As Syncfusion.Pdf.PdfDocumentBase, doc As Global.NORNERIO.Standard.PDF.SyncfusionPDF.PDFDocument, objShowPDF As Global.NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF
        Dim strFile As String = ""

        If chkCreateEMail.Checked = True Then
            doc = objRingbase.GetRingliste(GUID_Beobachter)

            Dim strPath As String = ""
            Dim objFileFunctions As New Global.NORNERIO.Standard.BaseClasses.clsFileFunctions
            ' The temp file name returned here is overwritten below; only strPath is used further.
            strFile = objFileFunctions.GetTempFileName(".pdf", strPath, False)

            If strPath.EndsWith("\") = False Then
                strPath = strPath + "\"
            End If
            ' The date has its dots removed, giving eight digits, so observer code X1 yields a
            ' file name like Ringbestand_X1_ddMMyyyy.pdf; a second run on the same day reuses that
            ' name.
            strFile = strPath + "Ringbestand_" + Beobachter.Code_Beringer + "_" + Microsoft.VisualBasic.DateAndTime.Now.ToString("dd.MM.yyyy").Replace(".", "") + ".pdf"
            ' An earlier file with the same name is removed so the save writes a fresh list.
            If System.IO.File.Exists(strFile) = True Then
                System.IO.File.Delete(strFile)
            End If

            ' If the delete left the file in place, nothing is saved and no mail is created.
            If System.IO.File.Exists(strFile) = False Then
                objPdfBase = doc.PDFDocument
                objPdfBase.Save(strFile)

                ' The mail is created only once the saved PDF is present on disk.
                If System.IO.File.Exists(strFile) = True Then
                    CreateEMail(strFile)
                End If
            End If
        End If


        If chkOpenRingliste.Checked = True Then
            ' The ring list is fetched again here, separately from the email branch, so both
            ' options together build it twice.
            doc = objRingbase.GetRingliste(GUID_Beobachter)
            objShowPDF = New Global.NORNERIO.Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
            With objShowPDF
                .Text = _App.Version.AppTitle
                .Icon = _App.NetObjects.RessourcenFiles.GetIcon(eIcons16.document_pdf)
                .ShowIcon = True
                ' The viewer is shown modeless before the document is loaded and stays open after
                ' this form closes.
                .Show()
                .LoadDocument(doc)
            End With
        End If

        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub CreateEMail(ByVal FileName As String)
        If System.IO.File.Exists(FileName) = False Then Exit Sub

        Dim strVorname As String = Beobachter.Vorname
        Dim strNachame As String = Beobachter.Nachname
        Dim strInstitution As String = Beobachter.Institution

        Dim strSubject As String, strBody As String

        Dim strEmail As String = Beobachter.eMail
        Dim strBeobachterName As String = Beobachter.Beobachter_Name
        ' Subject and body come from two templates of the ring-stock email letter type, each
        ' resolved in the observer's language.
        Dim objText As New clsTextbaustein(_App, clsEnums.eBrieftypen.EMailRingbestand, "Betreff")

        strSubject = objText.Content(Beobachter.ID_Sprache)

        objText = New clsTextbaustein(_App, clsEnums.eBrieftypen.EMailRingbestand, "Inhalt")
        strBody = objText.Content(Beobachter.ID_Sprache)
        Dim strDate As String = Microsoft.VisualBasic.DateAndTime.Now.ToString("dd.MM.yyyy")

        ' The #Datum#, #Nachname# and #Vorname# placeholders are replaced identically in subject
        ' and body.
        strSubject = strSubject.Replace("#Datum#", strDate)
        strBody = strBody.Replace("#Datum#", strDate)

        strSubject = strSubject.Replace("#Nachname#", strNachame)
        strBody = strBody.Replace("#Nachname#", strNachame)
        strSubject = strSubject.Replace("#Vorname#", strVorname)
        strBody = strBody.Replace("#Vorname#", strVorname)

        ' The mail is addressed to the observer's email with the saved PDF attached.
        Global.NORNERIO.Standard.BaseClasses.clsWeb.CreateAndDisplayOutlookMail(strSubject, strEmail, strBody, FileName)
    End Sub

    ''' <summary>
    ''' Schließt das Formular
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Cancel closes without creating any PDF or mail.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
End Namespace
