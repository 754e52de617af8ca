' Holds a set of persisted options (true/false flags plus e-mail and address text) and moves them
' between memory and the settings store exposed as NetObjects.Registry on the clsApplication
' instance. Constructing the object, or assigning Application, loads every option from the store
' section named by cSection under the application's AppTitle. When a key is absent, the field's
' initial value is used as the fallback. Properties change only the in-memory fields, and nothing
' reaches the store until Store writes every option back under the same key names. Flags travel as
' CStr/CBool text, and the SMTP password also passes through ToBase64 on save and FromBase64 on
' load.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

''' <summary>
''' ComClass exposes the public members to COM under the three GUID constants below, so they become
''' part of the COM-visible contract of this type.
''' </summary>
<ComClass(clsBatBaseSettings.ClassId, clsBatBaseSettings.InterfaceId, clsBatBaseSettings.EventsId)> _
Public Class clsBatBaseSettings

    ' GUIDs
    Public Const ClassId As String = "8c0af24f-82a8-41a4-b9ee-95ee26ab6aa1"
    Public Const InterfaceId As String = "eeb6643c-3340-4a67-83b9-281adc17c4ca"
    Public Const EventsId As String = "699c6efe-0f76-42b6-9afc-a96600890b51"

    ''' <summary>
    ''' Every key read in LoadData and written in Store lives under this section name, so renaming
    ''' it makes previously saved values invisible and the initial field values come back.
    ''' </summary>
    Private Const cSection As String = "BatBaseSettings"

    ''' <summary>
    ''' Set by the constructor or the Application setter; while it is Nothing, both LoadData and
    ''' Store return False without touching any field or stored key.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' The initial values of these fields are the defaults: LoadData passes each current value as
    ''' the fallback for its key, so a fresh store yields False for every flag.
    ''' </summary>
    Private _IsRingnummerHochzaehlen As Boolean = False
    Private _IsBeringungRememBeringer As Boolean = False
    Private _IsBeringungRememOrt As Boolean = False
    Private _IsBeringungRememDatum As Boolean = False
    Private _IsBeringungRememArt As Boolean = False
    Private _IsBeringungRememAlter As Boolean = False
    Private _IsBeringungRememQuartier As Boolean = False
    Private _IsBeringungRememGeschlecht As Boolean = False
    Private _IsBeringungRememHabitat As Boolean = False
    Private _IsBeringungRememReproduktion As Boolean = False
    Private _IsBeringungRememBiotop As Boolean = False
    Private _IsBeringungRememQuartiertyp As Boolean = False
    Private _IsBeringungRememZustand As Boolean = False
    Private _IsWiederfundRememFinder As Boolean = False
    Private _IsWiederfundRememOrt As Boolean = False
    Private _IsWiederfundRememDatum As Boolean = False
    Private _IsWiederfundRememQuartier As Boolean = False
    Private _IsWiederfundRememGeschlecht As Boolean = False
    ''' <summary>
    ''' Empty until a value is saved; it is stored and loaded as plain text with no conversion.
    ''' </summary>
    Private _AnschriftZentrale As String = ""
    ''' <summary>
    ''' The #...# tokens are kept as literal text here and in the store; this class never replaces
    ''' them.
    ''' </summary>
    Private _EMailBetreff As String = "Karteikarte für den Wiederfund vom #Datum#, Ringnummer: #Ringnummer#"
    ''' <summary>
    ''' Each vbCrLf is a CR+LF pair, and the doubled pairs leave an empty line between the greeting,
    ''' the message, the closing and the sender line.
    ''' </summary>
    Private _EMailBody As String = "Sehr geehrte(r) Herr/Frau #Nachname#," + vbCrLf + vbCrLf + "als Anhang erhalten Sie die Karteikarte für den Wiederfund vom #Datum# mit der Ringnummer »#Ringnummer#«." + vbCrLf + vbCrLf + "Herzliche Grüße" + vbCrLf + vbCrLf + "Die Beringungsstelle Musterstadt"
    Private _EMailSMTPServer As String = ""
    Private _EMailSMTPUsername As String = ""
    ''' <summary>
    ''' Held here in decoded form; only the stored copy goes through ToBase64, and the properties
    ''' always return this in-memory form.
    ''' </summary>
    Private _EMailSMTPPassword As String = ""
    ''' <summary>
    ''' These e-mail fields follow the same load/save pattern as the others, with their initializers
    ''' acting as defaults when no key exists.
    ''' </summary>
    Private _EMailUseSMTP As Boolean = False
    Private _EMailSenderAdress As String = ""
    Private _EMailSenderName As String = "Beringungsstelle Musterstadt"
    Private _EMailSendCopyToSender As Boolean = False

    ''' <summary>
    ''' Assigning a new application reloads all options at once, so any property changes made since
    ''' the last Store are overwritten by the stored values.
    ''' </summary>
    Public Property Application() As clsApplication
        Set(ByVal value As clsApplication)
            _App = value
            ' LoadData's return value is ignored here; on failure the fields keep whatever was
            ' loaded before the exception plus their earlier values for the rest.
            LoadData()
        End Set
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' All the flag properties below are plain field accessors; a change is kept in memory only and
    ''' is lost on the next load unless Store runs first.
    ''' </summary>
    Public Property IsRingnummerHochzaehlen As Boolean
        Get
            Return _IsRingnummerHochzaehlen
        End Get
        Set(ByVal value As Boolean)
            _IsRingnummerHochzaehlen = value
        End Set
    End Property

    Public Property IsBeringungRememBeringer As Boolean
        Get
            Return _IsBeringungRememBeringer
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememBeringer = value
        End Set
    End Property

    Public Property IsBeringungRememOrt As Boolean
        Get
            Return _IsBeringungRememOrt
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememOrt = value
        End Set
    End Property

    Public Property IsBeringungRememGeschlecht As Boolean
        Get
            Return _IsBeringungRememGeschlecht
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememGeschlecht = value
        End Set
    End Property

    Public Property IsBeringungRememDatum As Boolean
        Get
            Return _IsBeringungRememDatum
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememDatum = value
        End Set
    End Property

    Public Property IsBeringungRememArt As Boolean
        Get
            Return _IsBeringungRememArt
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememArt = value
        End Set
    End Property

    Public Property IsBeringungRememAlter As Boolean
        Get
            Return _IsBeringungRememAlter
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememAlter = value
        End Set
    End Property

    Public Property IsBeringungRememQuartier As Boolean
        Get
            Return _IsBeringungRememQuartier
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememQuartier = value
        End Set
    End Property

    Public Property IsBeringungRememHabitat As Boolean
        Get
            Return _IsBeringungRememHabitat
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememHabitat = value
        End Set
    End Property

    Public Property IsBeringungRememReproduktion As Boolean
        Get
            Return _IsBeringungRememReproduktion
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememReproduktion = value
        End Set
    End Property

    Public Property IsBeringungRememBiotop As Boolean
        Get
            Return _IsBeringungRememBiotop
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememBiotop = value
        End Set
    End Property

    Public Property IsBeringungRememQuartiertyp As Boolean
        Get
            Return _IsBeringungRememQuartiertyp
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememQuartiertyp = value
        End Set
    End Property

    Public Property IsBeringungRememZustand As Boolean
        Get
            Return _IsBeringungRememZustand
        End Get
        Set(ByVal value As Boolean)
            _IsBeringungRememZustand = value
        End Set
    End Property

    Public Property IsWiederfundRememFinder As Boolean
        Get
            Return _IsWiederfundRememFinder
        End Get
        Set(ByVal value As Boolean)
            _IsWiederfundRememFinder = value
        End Set
    End Property

    Public Property IsWiederfundRememGeschlecht As Boolean
        Get
            Return _IsWiederfundRememGeschlecht
        End Get
        Set(ByVal value As Boolean)
            _IsWiederfundRememGeschlecht = value
        End Set
    End Property

    Public Property IsWiederfundRememOrt As Boolean
        Get
            Return _IsWiederfundRememOrt
        End Get
        Set(ByVal value As Boolean)
            _IsWiederfundRememOrt = value
        End Set
    End Property

    Public Property IsWiederfundRememDatum As Boolean
        Get
            Return _IsWiederfundRememDatum
        End Get
        Set(ByVal value As Boolean)
            _IsWiederfundRememDatum = value
        End Set
    End Property

    Public Property IsWiederfundRememQuartier As Boolean
        Get
            Return _IsWiederfundRememQuartier
        End Get
        Set(ByVal value As Boolean)
            _IsWiederfundRememQuartier = value
        End Set
    End Property

    Public Property AnschriftZentrale As String
        Get
            Return _AnschriftZentrale
        End Get
        Set(ByVal value As String)
            _AnschriftZentrale = value
        End Set
    End Property

    Public Property EMailBetreff As String
        Get
            Return _EMailBetreff
        End Get
        Set(ByVal value As String)
            _EMailBetreff = value
        End Set
    End Property

    Public Property EMailBody As String
        Get
            Return _EMailBody
        End Get
        Set(ByVal value As String)
            _EMailBody = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this to an empty or blank string does not remove the stored password, because Store
    ''' skips blank passwords and LoadData then decodes the old stored value again.
    ''' </summary>
    Public Property EMailSMTPPassword As String
        Get
            Return _EMailSMTPPassword
        End Get
        Set(ByVal value As String)
            _EMailSMTPPassword = value
        End Set
    End Property

    Public Property EMailSMTPUsername As String
        Get
            Return _EMailSMTPUsername
        End Get
        Set(ByVal value As String)
            _EMailSMTPUsername = value
        End Set
    End Property

    Public Property EMailSMTPServer As String
        Get
            Return _EMailSMTPServer
        End Get
        Set(ByVal value As String)
            _EMailSMTPServer = value
        End Set
    End Property

    Public Property EMailSenderName As String
        Get
            Return _EMailSenderName
        End Get
        Set(ByVal value As String)
            _EMailSenderName = value
        End Set
    End Property

    Public Property EMailSenderAdress As String
        Get
            Return _EMailSenderAdress
        End Get
        Set(ByVal value As String)
            _EMailSenderAdress = value
        End Set
    End Property

    Public Property EMailUseSMTP As Boolean
        Get
            Return _EMailUseSMTP
        End Get
        Set(ByVal value As Boolean)
            _EMailUseSMTP = value
        End Set
    End Property

    Public Property EMailSendCopyToSender As Boolean
        Get
            Return _EMailSendCopyToSender
        End Get
        Set(ByVal value As Boolean)
            _EMailSendCopyToSender = value
        End Set
    End Property

    ''' <summary>
    ''' Reads each option through Get34uAppSetting, passing the field's current value (as text for
    ''' flags) as the default, so a missing key leaves that field unchanged. Returns True when every
    ''' key was read, and False when no application is set or any read or conversion throws.
    ''' </summary>
    Private Function LoadData() As Boolean
        Dim sTemp As String = ""
        Try
            ' Guarding here keeps the method from throwing on the first _App member access when no
            ' application was supplied.
            If _App Is Nothing Then Return False
            ' CBool accepts "True"/"False" as written by CStr, and also numeric text such as "0"
            ' (False) or "1" (True). Text such as "yes" throws, which jumps to the Catch, so every
            ' later field in this sequence keeps its previous value.
            _IsBeringungRememAlter = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememAlter", CStr(_IsBeringungRememAlter)))
            _IsBeringungRememArt = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememArt", CStr(_IsBeringungRememArt)))
            _IsBeringungRememBeringer = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememBeringer", CStr(_IsBeringungRememBeringer)))
            _IsBeringungRememDatum = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememDatum", CStr(_IsBeringungRememDatum)))
            _IsBeringungRememOrt = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememOrt", CStr(_IsBeringungRememOrt)))
            _IsBeringungRememQuartier = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememQuartier", CStr(_IsBeringungRememQuartier)))
            _IsBeringungRememHabitat = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememHabitat", CStr(_IsBeringungRememHabitat)))
            _IsBeringungRememReproduktion = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememReproduktion", CStr(_IsBeringungRememReproduktion)))
            _IsBeringungRememBiotop = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememBiotop", CStr(_IsBeringungRememBiotop)))
            _IsBeringungRememQuartiertyp = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememQuartiertyp", CStr(_IsBeringungRememQuartiertyp)))
            _IsBeringungRememZustand = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememZustand", CStr(_IsBeringungRememZustand)))
            _IsBeringungRememGeschlecht = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememGeschlecht", CStr(_IsBeringungRememGeschlecht)))
            _IsRingnummerHochzaehlen = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsRingnummerHochzaehlen", CStr(_IsRingnummerHochzaehlen)))
            _IsWiederfundRememDatum = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsWiederfundRememDatum", CStr(_IsWiederfundRememDatum)))
            _IsWiederfundRememFinder = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsWiederfundRememFinder", CStr(_IsWiederfundRememFinder)))
            _IsWiederfundRememOrt = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsWiederfundRememOrt", CStr(_IsWiederfundRememOrt)))
            _IsWiederfundRememQuartier = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsWiederfundRememQuartier", CStr(_IsWiederfundRememQuartier)))
            _IsWiederfundRememGeschlecht = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "IsWiederfundRememGeschlecht", CStr(_IsWiederfundRememGeschlecht)))
            ' String settings are taken exactly as stored, so an empty stored value replaces the
            ' initial default rather than falling back to it.
            _AnschriftZentrale = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "AnschriftZentrale", _AnschriftZentrale)
            _EMailBetreff = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EMailBetreff", _EMailBetreff)
            _EMailBody = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EMailBody", _EMailBody)
            ' Unlike the other keys, the default here is an empty string rather than the current
            ' field, so a missing key can be told apart from a stored value.
            sTemp = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EMailSMTPPassword", "")
            ' A blank stored value leaves _EMailSMTPPassword as it was, and only non-blank text is
            ' handed to FromBase64.
            If sTemp.Trim <> "" Then
                _EMailSMTPPassword = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FromBase64(sTemp)
            End If
            _EMailSMTPServer = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EMailSMTPServer", _EMailSMTPServer)
            _EMailSMTPUsername = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EMailSMTPUsername", _EMailSMTPUsername)
            ' The remaining e-mail flags use the same CBool round trip, so malformed stored text
            ' for them also ends the load early with False.
            _EMailUseSMTP = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EMailUseSMTP", CStr(_EMailUseSMTP)))
            _EMailSenderAdress = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EMailSenderAdress", _EMailSenderAdress)
            _EMailSenderName = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EMailSenderName", _EMailSenderName)
            _EMailSendCopyToSender = CBool(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "EMailSendCopyToSender", CStr(_EMailSendCopyToSender)))
            ' True is reached only after all the reads and conversions above have completed
            ' without an exception.
            Return True
        Catch ex As Exception
            ' The exception is swallowed, and fields assigned before the failing key keep their
            ' newly loaded values; there is no rollback.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes every in-memory option back under the same key names LoadData reads, with flags as
    ''' CStr text ("True"/"False"). Returns False when no application is set or any write throws,
    ''' and returns True after the last write.
    ''' </summary>
    Public Function Store() As Boolean
        Try
            ' Without an application nothing is written and the caller gets False, the same signal
            ' as a failed write.
            If _App Is Nothing Then Return False
            ' Writes happen one key at a time with no transaction, so an exception partway leaves
            ' earlier keys updated and later ones holding their old stored values.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsRingnummerHochzaehlen", CStr(_IsRingnummerHochzaehlen))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememBeringer", CStr(_IsBeringungRememBeringer))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememOrt", CStr(_IsBeringungRememOrt))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememDatum", CStr(_IsBeringungRememDatum))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememArt", CStr(_IsBeringungRememArt))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememAlter", CStr(_IsBeringungRememAlter))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememQuartier", CStr(_IsBeringungRememQuartier))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememHabitat", CStr(_IsBeringungRememHabitat))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememReproduktion", CStr(_IsBeringungRememReproduktion))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememBiotop", CStr(_IsBeringungRememBiotop))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememQuartiertyp", CStr(_IsBeringungRememQuartiertyp))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememZustand", CStr(_IsBeringungRememZustand))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsBeringungRememGeschlecht", CStr(_IsBeringungRememGeschlecht))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsWiederfundRememFinder", CStr(_IsWiederfundRememFinder))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsWiederfundRememOrt", CStr(_IsWiederfundRememOrt))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsWiederfundRememDatum", CStr(_IsWiederfundRememDatum))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsWiederfundRememQuartier", CStr(_IsWiederfundRememQuartier))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "IsWiederfundRememGeschlecht", CStr(_IsWiederfundRememGeschlecht))
            ' Text options are saved unchanged, including empty strings, which LoadData will later
            ' return as empty rather than as the initial defaults.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "AnschriftZentrale", _AnschriftZentrale)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EMailBetreff", _EMailBetreff)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EMailBody", _EMailBody)
            ' A blank password is not written at all, so the previously stored encoded value stays
            ' in place. If the field was set to Nothing, Trim throws and Store returns False after
            ' the keys above have already been written.
            If _EMailSMTPPassword.Trim <> "" Then
                ' ToBase64 here pairs with FromBase64 in LoadData; changing one without the other
                ' would make stored passwords unreadable on the next load.
                _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EMailSMTPPassword", NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.ToBase64(_EMailSMTPPassword))
            End If
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EMailSMTPServer", _EMailSMTPServer)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EMailSMTPUsername", _EMailSMTPUsername)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EMailUseSMTP", CStr(_EMailUseSMTP))
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EMailSenderAdress", _EMailSenderAdress)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EMailSenderName", _EMailSenderName)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "EMailSendCopyToSender", CStr(_EMailSendCopyToSender))
            ' True is returned only after every write above has gone through without an exception.
            Return True
        Catch ex As Exception
            ' The caller gets False with no detail about which key failed; the stored section may
            ' be partly updated.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The constructor is the usual way in: it binds the application and loads at once, so the
    ''' properties reflect stored values immediately after construction.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        ' When Application is Nothing, LoadData returns False and every field keeps its
        ' initializer default; the result is not checked here.
        LoadData()
    End Sub
End Class
