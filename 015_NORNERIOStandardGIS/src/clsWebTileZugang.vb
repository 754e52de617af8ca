Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.WebTile.Kacheln

''' <summary>
''' <para>
''' Verwaltet die hinterlegten <see cref="Zugangsdaten"/> fuer WebTile-Dienste.
''' </para>
''' <para>
''' Die Daten werden in der Registry unter dem Zweig WMTS-Credentials fuer
''' WMTS-Kacheldienste und unter dem Zweig WMS-Credentials fuer WMS-Fallback-Dienste
''' abgelegt. Als Schluessel dient die URL-Vorlage des Dienstes in Kleinbuchstaben.
''' Je Eintrag wird unter dem Wert Username der Benutzername und unter dem Wert Password
''' das verschluesselte Kennwort hinterlegt. Die Voreinstellungen dienen als Rueckfall,
''' wenn kein Eintrag vorhanden ist.
''' </para>
''' </summary>
Public NotInheritable Class clsWebTileZugang

#Region "Globale Variablen"

    ''' <summary>
    ''' Zweig in der Registry fuer WMTS-Kacheldienste.
    ''' </summary>
    Private Const ZweigWmts As String = "WMTS-Credentials"

    ''' <summary>
    ''' Zweig in der Registry fuer WMS-Fallback-Dienste.
    ''' </summary>
    Private Const ZweigWms As String = "WMS-Credentials"

    ''' <summary>
    ''' Zugriff auf die Registry.
    ''' </summary>
    Private Shared ReadOnly _Registry As New clsRegistry()

#End Region

#Region "Konstruktoren und Destruktoren"

    ''' <summary>
    ''' Privater Konstruktor. Die Klasse stellt nur statische Methoden und Eigenschaften zur Verfuegung.
    ''' </summary>
    Private Sub New()
    End Sub

#End Region

#Region "Eigenschaften"

    ''' <summary>
    ''' Liefert die hinterlegten <see cref="Zugangsdaten"/> fuer einen WMTS-Kacheldienst.
    ''' </summary>
    ''' <param name="Art">Gewuenschte Zugangsart. Bei 0 wird Nothing zurueckgegeben.</param>
    ''' <param name="Muster">URL-Vorlage des Kacheldienstes, die als Schluessel dient.</param>
    ''' <param name="Benutzer">Voreingestellter Benutzername.</param>
    ''' <param name="Kennwort">Voreingestelltes Kennwort.</param>
    ''' <returns>Die ermittelten Zugangsdaten oder Nothing, wenn die Zugangsart 0 ist.</returns>
    Public Shared Function FuerKacheldienst(ByVal Art As Integer,
                                            ByVal Muster As String,
                                            ByVal Benutzer As String,
                                            ByVal Kennwort As String) As Zugangsdaten

        ' WMTS entries live in their own branch, so the same address used for a WMS service has
        ' separate credentials.
        Return Baue(ZweigWmts, Art, Muster, Benutzer, Kennwort)

    End Function

    ''' <summary>
    ''' Liefert die hinterlegten <see cref="Zugangsdaten"/> fuer einen WMS-Fallback-Dienst.
    ''' </summary>
    ''' <param name="Art">Gewuenschte Zugangsart. Bei 0 wird Nothing zurueckgegeben.</param>
    ''' <param name="Grundanschrift">Grundanschrift des WMS-Dienstes, die als Schluessel dient.</param>
    ''' <param name="Benutzer">Voreingestellter Benutzername.</param>
    ''' <param name="Kennwort">Voreingestelltes Kennwort.</param>
    ''' <returns>Die ermittelten Zugangsdaten oder Nothing, wenn die Zugangsart 0 ist.</returns>
    Public Shared Function FuerWmsDienst(ByVal Art As Integer,
                                         ByVal Grundanschrift As String,
                                         ByVal Benutzer As String,
                                         ByVal Kennwort As String) As Zugangsdaten

        Return Baue(ZweigWms, Art, Grundanschrift, Benutzer, Kennwort)

    End Function

    ''' <summary>
    ''' Merkt sich die Zugangsdaten fuer einen WMTS-Kacheldienst. Der Benutzername wird im
    ''' Klartext, das Kennwort verschluesselt in der Registry hinterlegt.
    ''' </summary>
    ''' <param name="Muster">URL-Vorlage des Kacheldienstes, die als Schluessel dient.</param>
    ''' <param name="Benutzer">Zu speichernder Benutzername.</param>
    ''' <param name="Kennwort">Zu speicherndes Kennwort.</param>
    Public Shared Sub MerkeKacheldienst(ByVal Muster As String,
                                        ByVal Benutzer As String,
                                        ByVal Kennwort As String)

        Merke(ZweigWmts, Muster, Benutzer, Kennwort)

    End Sub

    ''' <summary>
    ''' Merkt sich die Zugangsdaten fuer einen WMS-Fallback-Dienst. Der Benutzername wird im
    ''' Klartext, das Kennwort verschluesselt in der Registry hinterlegt.
    ''' </summary>
    ''' <param name="Grundanschrift">Grundanschrift des WMS-Dienstes, die als Schluessel dient.</param>
    ''' <param name="Benutzer">Zu speichernder Benutzername.</param>
    ''' <param name="Kennwort">Zu speicherndes Kennwort.</param>
    Public Shared Sub MerkeWmsDienst(ByVal Grundanschrift As String,
                                     ByVal Benutzer As String,
                                     ByVal Kennwort As String)

        Merke(ZweigWms, Grundanschrift, Benutzer, Kennwort)

    End Sub

#End Region

#Region "Hilfsmethoden"

    ''' <summary>
    ''' Baut die Zugangsdaten zu einer Zugangsart, einem Dienst-Schluessel und den
    ''' Voreinstellungen zusammen.
    ''' </summary>
    ''' <param name="Zweig">Zweig in der Registry.</param>
    ''' <param name="Art">Gewuenschte Zugangsart. Bei 0 wird Nothing zurueckgegeben.</param>
    ''' <param name="Schluessel">Schluessel (URL-Vorlage oder Grundanschrift) des Dienstes.</param>
    ''' <param name="Benutzer">Voreingestellter Benutzername.</param>
    ''' <param name="Kennwort">Voreingestelltes Kennwort.</param>
    ''' <returns>Die ermittelten Zugangsdaten oder Nothing, wenn die Zugangsart 0 ist.</returns>
    Private Shared Function Baue(ByVal Zweig As String,
                                 ByVal Art As Integer,
                                 ByVal Schluessel As String,
                                 ByVal Benutzer As String,
                                 ByVal Kennwort As String) As Zugangsdaten

        ' Zugangsart 0 means no credentials, so the registry is not read at all and callers must
        ' handle Nothing.
        If Art = 0 Then Return Nothing

        Dim SchluesselKlein As String = Kleingeschrieben(Schluessel)

        Dim AktuellerBenutzer As String = _Registry.Get34uFormSetting(Zweig, SchluesselKlein, "Username", "")
        ' A stored value that is empty or only whitespace counts as absent and the default is
        ' used. A default of Nothing becomes "". A non-blank stored value is returned untrimmed.
        If AktuellerBenutzer.Trim() = "" Then AktuellerBenutzer = If(Benutzer, "")

        ' The stored password goes through Entschluesselt, so a value that cannot be decrypted
        ' arrives as "" and falls back to the default below.
        Dim AktuellesKennwort As String = _Registry.Get34uFormSettingGeschuetzt(Zweig, SchluesselKlein, "Password", "", AddressOf Entschluesselt)
        If AktuellesKennwort.Trim() = "" Then AktuellesKennwort = If(Kennwort, "")

        ' Art is passed on unchecked; any non-zero value is cast to Zugangsart as is.
        Return New Zugangsdaten(CType(Art, Zugangsart), AktuellerBenutzer, AktuellesKennwort, "")

    End Function

    ''' <summary>
    ''' Merkt sich die Zugangsdaten zu einem Dienst-Schluessel im angegebenen Zweig der Registry.
    ''' Der Benutzername wird im Klartext, das Kennwort verschluesselt hinterlegt.
    ''' </summary>
    ''' <param name="Zweig">Zweig in der Registry.</param>
    ''' <param name="Schluessel">Schluessel (URL-Vorlage oder Grundanschrift) des Dienstes.</param>
    ''' <param name="Benutzer">Zu speichernder Benutzername.</param>
    ''' <param name="Kennwort">Zu speicherndes Kennwort.</param>
    Private Shared Sub Merke(ByVal Zweig As String,
                             ByVal Schluessel As String,
                             ByVal Benutzer As String,
                             ByVal Kennwort As String)

        ' A blank or missing key skips saving completely, so no entry is ever written under an
        ' empty key.
        If Schluessel Is Nothing OrElse Schluessel.Trim() = "" Then Exit Sub

        Dim SchluesselKlein As String = Kleingeschrieben(Schluessel)

        ' Nothing is saved as "", which Baue later treats as absent. Saving an empty user name
        ' therefore brings back the default rather than an empty login.
        _Registry.Save34uFormSetting(Zweig, SchluesselKlein, "Username", If(Benutzer, ""))
        ' The password is written after the user name. If this call fails, the new user name stays
        ' stored next to the old password.
        _Registry.Save34uFormSettingGeschuetzt(Zweig, SchluesselKlein, "Password", If(Kennwort, ""))

    End Sub

    ''' <summary>
    ''' Kleinschreibung und Abschneiden von fuehrendem und folgendem Leerraum.
    ''' </summary>
    ''' <param name="Schluessel">Zeichenfolge, die bereinigt werden soll.</param>
    ''' <returns>Von Leerraum befreite und in Kleinbuchstaben umgewandelte Zeichenfolge.</returns>
    Private Shared Function Kleingeschrieben(ByVal Schluessel As String) As String

        If Schluessel Is Nothing Then Return ""

        Return Schluessel.Trim().ToLower()

    End Function

    ''' <summary>
    ''' Entschluesselt die in der Registry verschluesselt hinterlegten Zeichenfolgen.
    ''' </summary>
    ''' <param name="Verschluesselt">Verschluesselter Text.</param>
    ''' <returns>Entschluesselter Text.</returns>
    Private Shared Function Entschluesselt(ByVal Verschluesselt As String) As String

        ' Blank input returns "" without calling Decrypt.
        If Verschluesselt Is Nothing OrElse Verschluesselt.Trim() = "" Then Return ""

        Try
            ' Surrounding whitespace is removed before decrypting, matching the blank test above.
            Return Components.clsGlobalFunctions.Decrypt(Verschluesselt.Trim())
        Catch
            ' Any decryption error yields "". Baue then uses the default password instead of
            ' failing.
            Return ""
        End Try

    End Function

#End Region

End Class
