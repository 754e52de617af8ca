' Keeps a set of user preferences (Boolean flags, an address text, e-mail subject and body
' templates, and SMTP account and sender values) as properties with declared defaults, and moves
' them to and from the registry object of an attached clsApplication. LoadData reads every
' property from _App.NetObjects.Registry and Store writes them back under the same key names.
' Loading runs in the constructor and again each time Application is assigned, so attaching an
' application refreshes the values from its store. While no application is attached, both methods
' return at once and the in-memory values stay as they are.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class clsBatBaseSettings

#Region " Declarations "

    ''' <summary>
    ''' Every read and write uses these two constants plus the property name as its key. Changing
    ''' either one makes LoadData and Store address different entries than before.
    ''' </summary>
    Private Const cAppTitle = "MultiBaseCS"
    Private Const cSection = "BatBaseSettings"

    ''' <summary>
    ''' This is the only route to the registry object. While it is Nothing, LoadData and Store do
    ''' nothing.
    ''' </summary>
    Private _App As clsApplication

#End Region

#Region " Properties "

    ''' <summary>
    ''' Assigning a value replaces _App and then reloads every setting through the new application's
    ''' registry, so unsaved property changes can be replaced by stored values. Assigning Nothing
    ''' keeps the current values because LoadData exits early.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return (_App)
        End Get
        Set(value As clsApplication)
            _App = value
            Call LoadData()
        End Set
    End Property




    ''' <summary>
    ''' These flags are persisted as the strings "1" and "0" by Store. LoadData assigns whatever
    ''' Get34uAppSetting returns straight back into the Boolean property.
    ''' </summary>
    Public Property IsRingnummerHochzaehlen As Boolean = False
    Public Property IsBeringungRememBeringer As Boolean = False
    Public Property IsBeringungRememOrt As Boolean = False
    Public Property IsBeringungRememGeschlecht As Boolean = False
    Public Property IsBeringungRememDatum As Boolean = False
    Public Property IsBeringungRememArt As Boolean = False
    Public Property IsBeringungRememAlter As Boolean = False
    Public Property IsBeringungRememQuartier As Boolean = False
    Public Property IsBeringungRememHabitat As Boolean = False
    Public Property IsBeringungRememReproduktion As Boolean = False
    Public Property IsBeringungRememBiotop As Boolean = False
    Public Property IsBeringungRememQuartiertyp As Boolean = False
    Public Property IsBeringungRememZustand As Boolean = False

    Public Property IsWiederfundRememFinder As Boolean = False
    Public Property IsWiederfundRememGeschlecht As Boolean = False
    Public Property IsWiederfundRememOrt As Boolean = False
    Public Property IsWiederfundRememDatum As Boolean = False
    Public Property IsWiederfundRememQuartier As Boolean = False

    ''' <summary>
    ''' Empty by default. LoadData replaces it with the stored text, and Store writes it back
    ''' unchanged, including when it is empty.
    ''' </summary>
    Public Property AnschriftZentrale As String = ""


    ''' <summary>
    ''' The subject and body templates contain tokens between # signs, such as #Datum#, #Ringnummer#
    ''' and #Nachname#. This class stores them verbatim and performs no substitution itself.
    ''' </summary>
    Public Property EMailBetreff As String = "Karteikarte für den Wiederfund vom #Datum#, Ringnummer: #Ringnummer#"
    Public Property EMailBody As String = "Guten Tag Herr/Frau #Nachname#," & vbCrLf & vbCrLf &
                                          "als Anhang erhalten Sie die Karteikarte für den Wiederfund vom #Datum# mit der Ringnummer »#Ringnummer#«." & vbCrLf & vbCrLf &
                                          "Herzliche Grüße" & vbCrLf & vbCrLf &
                                          "Die Beringungsstelle Musterstadt"
    ''' <summary>
    ''' In memory this holds the value after FromBase64 has been applied on load. Store applies
    ''' ToBase64 to it before writing.
    ''' </summary>
    Public Property EMailSMTPPassword As String = ""
    Public Property EMailSMTPUsername As String = ""
    Public Property EMailSMTPServer As String = ""
    Public Property EMailSenderName As String = "Beringungsstelle Musterstadt"
    Public Property EMailSenderAdress As String = ""
    Public Property EMailUseSMTP As Boolean = False
    Public Property EMailSendCopyToSender As Boolean = False

#End Region

#Region " Methods "

    ''' <summary>
    ''' Each read passes the property's current value as the last argument. On the first load from
    ''' the constructor that is the declared initializer, and on a later reload it is the previous
    ''' value.
    ''' </summary>
    Private Sub LoadData()

        If _App Is Nothing Then Exit Sub

        With _App.NetObjects.Registry

            Me.IsBeringungRememAlter = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememAlter", Me.IsBeringungRememAlter)
            Me.IsBeringungRememArt = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememArt", Me.IsBeringungRememArt)
            Me.IsBeringungRememBeringer = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememBeringer", Me.IsBeringungRememBeringer)
            Me.IsBeringungRememDatum = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememDatum", Me.IsBeringungRememDatum)
            Me.IsBeringungRememOrt = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememOrt", Me.IsBeringungRememOrt)
            Me.IsBeringungRememQuartier = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememQuartier", Me.IsBeringungRememQuartier)
            Me.IsBeringungRememHabitat = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememHabitat", Me.IsBeringungRememHabitat)
            Me.IsBeringungRememReproduktion = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememReproduktion", Me.IsBeringungRememReproduktion)
            Me.IsBeringungRememBiotop = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememBiotop", Me.IsBeringungRememBiotop)
            Me.IsBeringungRememQuartiertyp = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememQuartiertyp", Me.IsBeringungRememQuartiertyp)
            Me.IsBeringungRememZustand = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememZustand", Me.IsBeringungRememZustand)
            Me.IsBeringungRememGeschlecht = .Get34uAppSetting(cAppTitle, cSection, "IsBeringungRememGeschlecht", Me.IsBeringungRememGeschlecht)

            Me.IsRingnummerHochzaehlen = .Get34uAppSetting(cAppTitle, cSection, "IsRingnummerHochzaehlen", Me.IsRingnummerHochzaehlen)

            Me.IsWiederfundRememDatum = .Get34uAppSetting(cAppTitle, cSection, "IsWiederfundRememDatum", Me.IsWiederfundRememDatum)
            Me.IsWiederfundRememFinder = .Get34uAppSetting(cAppTitle, cSection, "IsWiederfundRememFinder", Me.IsWiederfundRememFinder)
            Me.IsWiederfundRememOrt = .Get34uAppSetting(cAppTitle, cSection, "IsWiederfundRememOrt", Me.IsWiederfundRememOrt)
            Me.IsWiederfundRememQuartier = .Get34uAppSetting(cAppTitle, cSection, "IsWiederfundRememQuartier", Me.IsWiederfundRememQuartier)
            Me.IsWiederfundRememGeschlecht = .Get34uAppSetting(cAppTitle, cSection, "IsWiederfundRememGeschlecht", Me.IsWiederfundRememGeschlecht)


            Me.AnschriftZentrale = .Get34uAppSetting(cAppTitle, cSection, "AnschriftZentrale", Me.AnschriftZentrale)

            Me.EMailBetreff = .Get34uAppSetting(cAppTitle, cSection, "EMailBetreff", Me.EMailBetreff)
            Me.EMailBody = .Get34uAppSetting(cAppTitle, cSection, "EMailBody", Me.EMailBody)
            ' The password is read with an empty fallback rather than the current property value.
            ' It is assigned only when the stored text is non-blank, so a missing or blank entry
            ' leaves EMailSMTPPassword unchanged and FromBase64 is never given an empty string.
            Dim s As String = .Get34uAppSetting(cAppTitle, cSection, "EMailSMTPPassword", "")
            If s.Trim <> "" Then
                Me.EMailSMTPPassword = Standard.Components.clsGlobalFunctions.FromBase64(s)
            End If

            Me.EMailSMTPServer = .Get34uAppSetting(cAppTitle, cSection, "EMailSMTPServer", Me.EMailSMTPServer)
            Me.EMailSMTPUsername = .Get34uAppSetting(cAppTitle, cSection, "EMailSMTPUsername", Me.EMailSMTPUsername)
            Me.EMailUseSMTP = .Get34uAppSetting(cAppTitle, cSection, "EMailUseSMTP", Me.EMailUseSMTP)
            Me.EMailSenderAdress = .Get34uAppSetting(cAppTitle, cSection, "EMailSenderAdress", Me.EMailSenderAdress)
            Me.EMailSenderName = .Get34uAppSetting(cAppTitle, cSection, "EMailSenderName", Me.EMailSenderName)
            Me.EMailSendCopyToSender = .Get34uAppSetting(cAppTitle, cSection, "EMailSendCopyToSender", Me.EMailSendCopyToSender)
        End With

    End Sub

    ''' <summary>
    ''' Writes every property under the same key names that LoadData reads. It is called explicitly
    ''' by the owner; assigning properties alone persists nothing.
    ''' </summary>
    Public Sub Store()

        If _App Is Nothing Then Exit Sub

        With _App.NetObjects.Registry

            ' IIf returns Object, so what reaches Save34uAppSetting is the String "1" or "0",
            ' never the Boolean itself.
            .Save34uAppSetting(cAppTitle, cSection, "IsRingnummerHochzaehlen", IIf(Me.IsRingnummerHochzaehlen, "1", "0"))

            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememBeringer", IIf(Me.IsBeringungRememBeringer, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememOrt", IIf(Me.IsBeringungRememOrt, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememDatum", IIf(Me.IsBeringungRememDatum, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememArt", IIf(Me.IsBeringungRememArt, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememAlter", IIf(Me.IsBeringungRememAlter, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememQuartier", IIf(Me.IsBeringungRememQuartier, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememHabitat", IIf(Me.IsBeringungRememHabitat, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememReproduktion", IIf(Me.IsBeringungRememReproduktion, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememBiotop", IIf(Me.IsBeringungRememBiotop, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememQuartiertyp", IIf(Me.IsBeringungRememQuartiertyp, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememZustand", IIf(Me.IsBeringungRememZustand, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsBeringungRememGeschlecht", IIf(Me.IsBeringungRememGeschlecht, "1", "0"))



            .Save34uAppSetting(cAppTitle, cSection, "IsWiederfundRememFinder", IIf(Me.IsWiederfundRememFinder, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsWiederfundRememOrt", IIf(Me.IsWiederfundRememOrt, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsWiederfundRememDatum", IIf(Me.IsWiederfundRememDatum, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsWiederfundRememQuartier", IIf(Me.IsWiederfundRememQuartier, "1", "0"))
            .Save34uAppSetting(cAppTitle, cSection, "IsWiederfundRememGeschlecht", IIf(Me.IsWiederfundRememGeschlecht, "1", "0"))

            .Save34uAppSetting(cAppTitle, cSection, "AnschriftZentrale", Me.AnschriftZentrale)

            .Save34uAppSetting(cAppTitle, cSection, "EMailBetreff", Me.EMailBetreff)
            .Save34uAppSetting(cAppTitle, cSection, "EMailBody", Me.EMailBody)
            ' A blank password is skipped rather than written. Any entry saved earlier therefore
            ' remains in the store, and LoadData will bring it back on the next load.
            If Me.EMailSMTPPassword.Trim <> "" Then
                .Save34uAppSetting(cAppTitle, cSection, "EMailSMTPPassword", Standard.Components.clsGlobalFunctions.ToBase64(Me.EMailSMTPPassword))
            End If
            .Save34uAppSetting(cAppTitle, cSection, "EMailSMTPServer", Me.EMailSMTPServer)
            .Save34uAppSetting(cAppTitle, cSection, "EMailSMTPUsername", Me.EMailSMTPUsername)
            ' These two Booleans are handed to Save34uAppSetting as Boolean values, not converted
            ' to "1" or "0" like the flags above.
            .Save34uAppSetting(cAppTitle, cSection, "EMailUseSMTP", Me.EMailUseSMTP)
            .Save34uAppSetting(cAppTitle, cSection, "EMailSenderAdress", Me.EMailSenderAdress)
            .Save34uAppSetting(cAppTitle, cSection, "EMailSenderName", Me.EMailSenderName)
            .Save34uAppSetting(cAppTitle, cSection, "EMailSendCopyToSender", Me.EMailSendCopyToSender)
        End With


    End Sub

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Follows the same load path as the Application setter. The argument is stored in _App first
    ''' because LoadData reads only through that field, so the declared defaults apply when it is
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        Call LoadData()
    End Sub

#End Region

End Class
