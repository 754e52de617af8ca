' Provides an options page with legal information and two links, one to the imprint and one to the
' helpdesk. It plugs into the ctlOptionsseite base by overriding the title, icon, help topic and
' search synonyms. The synonym dictionary maps control names to keyword strings that extend the
' base's entries. Both link clicks pass through one helper that opens the address through
' clsProzess.Oeffnen and shows any exception in a task dialog instead of letting it propagate to
' the caller.
Imports NORNERIO.MultiBaseCS.BaseClasses.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class ctlRechtliches
    Inherits ctlOptionsseite

    ''' ---------------------------------------------------------------------------
    ''' <summary>Impressums-Adresse von MultiBaseCS.</summary>
    ''' ---------------------------------------------------------------------------
    Private Const cAdresseImpressum As String = "https://www.multibasecs.example/impressum"

    ''' ---------------------------------------------------------------------------
    ''' <summary>Helpdesk-Adresse.</summary>
    ''' ---------------------------------------------------------------------------
    Private Const cAdresseHelpdesk As String = "https://helpdesk.melrevik.example/"

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Titel, der in der Optionsliste erscheint.
    ''' </summary>
    ''' ---------------------------------------------------------------------------
    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Rechtliche Informationen"
        End Get
    End Property

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Symbol für den Seitenkopf und die Liste.
    ''' </summary>
    ''' ---------------------------------------------------------------------------
    Public Overrides ReadOnly Property Symbol As eIcons32
        Get
            Return eIcons32.Fernglas_32
        End Get
    End Property

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Hilfethema für die rechtlichen Informationen.
    ''' </summary>
    ''' ---------------------------------------------------------------------------
    Public Overrides ReadOnly Property Hilfekapitel As clsEnums.eHelpContext
        Get
            ' No dedicated help context is returned, so this page opens the same help topic as the
            ' general options.
            Return clsEnums.eHelpContext.Optionen_Allgemein
        End Get
    End Property

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Liefert einen neuen Oberflächencontroller für die rechtlichen Informationen.
    ''' </summary>
    ''' ---------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()

        ' Creates the designer controls, which attaches the Handles clauses on the two link click
        ' methods once their WithEvents fields are assigned here.
        Me.InitializeComponent()

    End Sub

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Liefert einen neuen Oberflächencontroller für die rechtlichen Informationen.
    ''' </summary>
    ''' <param name="Application">Anwendung, aus der der Controller aufgerufen wird.</param>
    ''' ---------------------------------------------------------------------------
    Public Sub New(Application As clsApplication)
        ' Chaining to the parameterless constructor builds all controls before Application is set.
        Me.New()

        ' Application is assigned only after InitializeComponent has run, so nothing done during
        ' initialization can rely on it.
        Me.Application = Application

    End Sub

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Liefert die Synonyme der Suche.
    ''' </summary>
    ''' ---------------------------------------------------------------------------
    Protected Overrides Function Synonyme() As Generic.Dictionary(Of String, String)

        Dim d As Generic.Dictionary(Of String, String)

        ' Starts from the base dictionary and adds this page's entries to it; Dictionary.Add
        ' throws an ArgumentException on a duplicate key, so none of these control names may
        ' already be present in the base's dictionary.
        d = MyBase.Synonyme()

        ' Each key is a control name and each value is a single string of space-separated search
        ' words, so a search for a word such as Handelsregister can point at the matching label.
        d.Add("lblFirma", "Impressum Anbieter Anbieterkennzeichnung Herausgeber Hersteller melrevik Firma Unternehmen rechtlich")
        d.Add("lblAnschrift", "Impressum Adresse Anschrift Sitz Postanschrift Musterdorf")
        d.Add("lblGeschaeftsfuehrer", "Impressum Vertretung vertretungsberechtigt Geschaeftsfuehrung Inhaber")
        d.Add("lblRegister", "Impressum Handelsregister Registergericht HRB Amtsgericht Musterstadt")
        d.Add("lblUmsatzsteuer", "Impressum Umsatzsteuer Mehrwertsteuer USt UID Steuer")
        d.Add("lblSteuernummer", "Impressum Steuernummer Finanzamt Steuer")
        d.Add("lblTelefon", "Impressum Telefon Rufnummer Kontakt erreichbar")
        d.Add("lnkImpressum", "Impressum rechtlich Datenschutz Anbieterkennzeichnung Internetseite")
        d.Add("lnkHelpdesk", "Support Hilfe Helpdesk Ticket Anfrage Störung Fehler melden Kontakt")

        ' Returns the same dictionary instance the base supplied, now extended with this page's
        ' nine entries.
        Return d

    End Function

    Private Sub lnkImpressum_Click(sender As Object, e As EventArgs) Handles lnkImpressum.Click

        ' Both link handlers share OeffneAdresse, so they behave the same way when opening fails.
        OeffneAdresse(cAdresseImpressum)

    End Sub

    Private Sub lnkHelpdesk_Click(sender As Object, e As EventArgs) Handles lnkHelpdesk.Click

        OeffneAdresse(cAdresseHelpdesk)

    End Sub

    ''' ---------------------------------------------------------------------------
    ''' <summary>
    ''' Öffnet eine Adresse im Browser.
    ''' </summary>
    ''' <param name="Adresse">Zu öffnende Adresse (Webseite oder ähnliches)</param>
    ''' ---------------------------------------------------------------------------
    Private Sub OeffneAdresse(Adresse As String)

        Try
            ' Any exception raised while opening the address is handled by the Catch block below
            ' and does not reach the click event.
            clsProzess.Oeffnen(Adresse)

        Catch ex As Exception

            ' No owner window is passed, and the message places the failed address and the
            ' exception text on separate tab-aligned lines.
            clsTaskDialog.ZeigeMeldung(Nothing, "Seite konnte nicht geöffnet werden",
            "Die Seite konnte nicht geöffnet werden." & vbCrLf & vbCrLf _
            & "Adresse:" & vbTab & Adresse & vbCrLf _
            & "Beschreibung:" & vbTab & ex.Message, "MultiBaseCS",
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

        End Try

    End Sub

End Class
End Namespace
