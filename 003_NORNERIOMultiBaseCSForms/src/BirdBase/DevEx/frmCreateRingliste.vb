' Builds a ring-list PDF for one observer, identified by a GUID, and then does either or both of
' two things. It can save the PDF under a dated name in the temp folder and open a mail draft with
' that file attached. It can also show the PDF in a viewer window. The caller sets Application and
' GUID_Beobachter before showing the form. The observer object is built lazily from both values
' and then reused. On show, the mail option always starts unchecked and is enabled only when the
' observer has an e-mail address.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports System.ComponentModel
Imports NORNERIO.Standard.PDF.Engine
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBirdBaseFunctions

Namespace BirdBase.DevEx
Public Class frmCreateRingliste
    Inherits Standard.Controls.DevEx.frmBase

#Region "Initialize"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    Private _App As clsApplication = Nothing

    Public Overloads Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' Clearing the cached observer makes the Beobachter property rebuild it with the new
            ' application on its next read.
            _Beobachter = Nothing
        End Set
    End Property
    Private _GUID_Beobachter As String = ""
    Public Property GUID_Beobachter() As String
        Get
            ' The getter returns the stored value passed through FormatGUID_Std, so it can differ
            ' from what was set; the empty check in the OK handler sees this formatted form.
            Return FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(ByVal value As String)
            _GUID_Beobachter = value
        End Set
    End Property

#End Region

    Private _Beobachter As clsBeobachter = Nothing
    ''' <summary>
    ''' The observer is created on first read. Later reads keep the same instance and push a changed
    ''' GUID into it, so setting GUID_Beobachter after first use retargets the existing object
    ''' instead of replacing it.
    ''' </summary>
    Private ReadOnly Property Beobachter As clsBeobachter
        Get
            If _Beobachter Is Nothing Then
                _Beobachter = New clsBeobachter(_App, _GUID_Beobachter)
            Else
                If Not GUID_Equal(_Beobachter.GUID_Beobachter, _GUID_Beobachter) Then
                    _Beobachter.GUID_Beobachter = _GUID_Beobachter
                End If
            End If
            Return _Beobachter
        End Get
    End Property

    Private Sub frmCreateRingliste_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        txtBeobachter.Value = Beobachter.Beobachter
        ' Because of Trim, an address made only of whitespace counts as no address.
        If Beobachter.eMail.Trim = "" Then
            chkCreateEMail.Checked = False
            chkCreateEMail.Enabled = False
        Else
            chkCreateEMail.Checked = False
            chkCreateEMail.Enabled = True
        End If

    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        Dim FileFuntions As clsFileFunctions
        Dim FileName As String = ""
        Dim DirName As String = ""
        Dim BirdBaseFunctions As clsBirdBaseFunctions
        Dim PDFriengliste As PdfLegacyDocument
        Dim frmPDF As frmShowPDF

        ' Without an observer GUID the click does nothing and the dialog stays open.
        If GUID_Empty(GUID_Beobachter) Then
            Exit Sub
        End If

        BirdBaseFunctions = New clsBirdBaseFunctions(_App)
        PDFriengliste = BirdBaseFunctions.GetRingliste(GUID_Beobachter)

        If chkCreateEMail.Checked Then
            FileFuntions = New clsFileFunctions
            ' The call is used only for the directory it returns through DirName; the file name it
            ' returns is overwritten below.
            FileName = FileFuntions.GetTempFileName(".pdf", DirName, False)
            If Not DirName.EndsWith("\") Then
                DirName &= "\"
            End If
            ' The date in dd.MM.yyyy form with its dots removed gives eight digits, so the name
            ' becomes Ringbestand_<ringer code>_<ddMMyyyy>.pdf.
            FileName = DirName & "Ringbestand_" & Beobachter.Code_Beringer & "_" & Now.ToString("dd.MM.yyyy").Replace(".", "") & ".pdf"
            ' A file already saved under today's name is deleted first. The following checks then
            ' create the mail only if that delete worked and the save actually produced the file.
            If IO.File.Exists(FileName) Then IO.File.Delete(FileName)

            If Not IO.File.Exists(FileName) Then
                PDFriengliste.SaveWithBasisContent(FileName)
                If IO.File.Exists(FileName) Then
                    CreateEMail(FileName)
                End If
            End If
        End If

        If chkOpenRingliste.Checked Then
            frmPDF = New frmShowPDF(_App.Version.AppTitle)
            With frmPDF
                .Text = _App.Version.AppTitle
                .Icon = _App.NetObjects.RessourcenFiles.GetIcon(Standard.RessourcenFiles.eIcons16.fa_chart_bar)
                .ShowIcon = True
                .Show()
                ' The viewer is shown modelessly and gets its document only after Show.
                .LoadDocument(PDFriengliste.ToStreamWithBasisContent())
            End With
        End If

        ' OK is returned to a ShowDialog caller whether or not either checkbox was ticked.
        DialogResult = Windows.Forms.DialogResult.OK

        Close()

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        DialogResult = Windows.Forms.DialogResult.Cancel

        Close()

    End Sub

    ''' <summary>
    ''' Subject and body come from the personal letter-type text blocks "Betreff" and "Inhalt" in
    ''' the observer's language. #Datum#, #Nachname# and #Vorname# are replaced in both, and here
    ''' the date keeps its dots, unlike in the file name.
    ''' </summary>
    Private Sub CreateEMail(FileName As String)

        Dim Vorname As String
        Dim Nachname As String
        Dim eMail As String
        Dim Textbaustein As clsTextbaustein
        Dim Betreff As String
        Dim Inhalt As String
        Dim Datum As String

        If Not IO.File.Exists(FileName) Then
            Exit Sub
        End If

        Vorname = Beobachter.Vorname
        Nachname = Beobachter.Nachname
        eMail = Beobachter.eMail

        Textbaustein = New clsTextbaustein(_App, clsEnums.eBrieftypen.Persönlich, "Betreff")
        Betreff = Textbaustein.Content(Beobachter.ID_Sprache)

        Textbaustein = New clsTextbaustein(_App, clsEnums.eBrieftypen.Persönlich, "Inhalt")
        Inhalt = Textbaustein.Content(Beobachter.ID_Sprache)

        Datum = Now.ToString("dd.MM.yyyy")

        Betreff = Betreff.Replace("#Datum#", Datum)
        Inhalt = Inhalt.Replace("#Datum#", Datum)

        Betreff = Betreff.Replace("#Nachname#", Nachname)
        Inhalt = Inhalt.Replace("#Nachname#", Nachname)

        Betreff = Betreff.Replace("#Vorname#", Vorname)
        Inhalt = Inhalt.Replace("#Vorname#", Vorname)

        clsWeb.CreateAndDisplayOutlookMail(Betreff, eMail, Inhalt, FileName)

    End Sub


End Class
End Namespace
