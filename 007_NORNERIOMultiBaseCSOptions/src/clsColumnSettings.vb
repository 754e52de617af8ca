' Keeps one Boolean per column name and persists the whole set through the settings store of an
' attached clsApplication. An instance is bound to its application either by the constructor or by
' the Application property, and both paths call LoadData. LoadData hands off to ReadFromRegistry,
' which pulls every flag from cSection under the application title and assigns each one through
' its public property. Callers then read or change flags through the properties, which touch only
' memory, and must call Store to write the set back. Reading and writing both run key by key
' inside a Try and return False on an exception or when no application is attached, and neither
' undoes flags already handled.
Option Strict Off
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.RTF.RtfStrings
Imports System.Windows.Forms

''' <summary>
''' ComClass exposes the public members to COM, and the public properties become members of the
''' class interface. Renaming or removing one changes what COM clients can call.
''' </summary>
<ComClass(clsColumnSettings.ClassId, clsColumnSettings.InterfaceId, clsColumnSettings.EventsId)> _
Public Class clsColumnSettings

#Region "COM-GUIDs"
    ''' <summary>
    ''' These three GUIDs identify the class, its interface and its events interface to COM clients.
    ''' Changing any of them stops registered clients from finding or binding to the class.
    ''' </summary>
    Public Const ClassId As String = "FD95CE46-CFF6-4844-9989-EF376B485ABC"
    ''' <summary>
    ''' This is the second ComClass argument and names the interface that carries the public
    ''' properties and Store. It has to stay distinct from ClassId and EventsId.
    ''' </summary>
    Public Const InterfaceId As String = "9F73EAFD-6EC5-4355-AC3C-5DDE0645C663"
    ''' <summary>
    ''' The class declares no Event members, so although an events interface is identified here,
    ''' nothing is ever raised through it.
    ''' </summary>
    Public Const EventsId As String = "4798C142-5026-40E3-8563-97D6B8BDF79F"
#End Region

#Region "Class Member"
    ''' <summary>
    ''' All flags are stored in this section, paired with the application title. Changing this
    ''' string makes the class read and write a different section, so flags saved earlier are no
    ''' longer found.
    ''' </summary>
    Private Const cSection As String = "ColumnSettings"


    ''' <summary>
    ''' The application is supplied from outside and only referenced here. It provides both the
    ''' settings store and the title used in every read and write.
    ''' </summary>
    Private _App As clsApplication


    ''' <summary>
    ''' There is one flag per column, 106 in all, and 13 of them start as True. The initializer is
    ''' the value in effect while no application is attached, and the value passed to each settings
    ''' read. Adding a column needs a field, a property, a read line and a Store line, all using the
    ''' same key name.
    ''' </summary>
    Private _ID_Daten As Boolean = False
    Private _Ringnummer As Boolean = False
    ''' <summary>
    ''' Kategorie, Datum, Art_deutsch and Art_wissenschaftlich form a run of four adjacent fields
    ''' that start True. The remaining True initializers are scattered further down rather than
    ''' grouped.
    ''' </summary>
    Private _Kategorie As Boolean = True
    Private _Datum As Boolean = True
    Private _Art_deutsch As Boolean = True
    Private _Art_wissenschaftlich As Boolean = True
    Private _Gruppe As Boolean = False
    Private _Untergruppe As Boolean = False
    ''' <summary>
    ''' The RL fields run consecutively from 20001 to 20017 with no gaps, and all seventeen start
    ''' False.
    ''' </summary>
    Private _RL20001 As Boolean = False
    Private _RL20002 As Boolean = False
    Private _RL20003 As Boolean = False
    Private _RL20004 As Boolean = False
    Private _RL20005 As Boolean = False
    Private _RL20006 As Boolean = False
    Private _RL20007 As Boolean = False
    Private _RL20008 As Boolean = False
    Private _RL20009 As Boolean = False
    Private _RL20010 As Boolean = False
    Private _RL20011 As Boolean = False
    Private _RL20012 As Boolean = False
    Private _RL20013 As Boolean = False
    Private _RL20014 As Boolean = False
    Private _RL20015 As Boolean = False
    Private _RL20016 As Boolean = False
    Private _RL20017 As Boolean = False
    ''' <summary>
    ''' FFH and BNatschG follow the RL block here and in both the read and the write sequences, so
    ''' the fields, the reads and the writes agree on this stretch.
    ''' </summary>
    Private _FFH As Boolean = False
    Private _BNatschG As Boolean = False
    Private _SysCode As Boolean = False
    Private _wwSysCode As Boolean = False
    ''' <summary>
    ''' Ortsbezeichnung starts True while its neighbours Monat and Jahr start False. The
    ''' initializers are set one field at a time, not by group.
    ''' </summary>
    Private _Ortsbezeichnung As Boolean = True
    Private _Monat As Boolean = False
    Private _Jahr As Boolean = False
    ''' <summary>
    ''' MTB, Quadrant and xWGS84 start True, and Raster, declared between them, starts False.
    ''' </summary>
    Private _MTB As Boolean = True
    Private _Quadrant As Boolean = True
    Private _Raster As Boolean = False
    Private _xWGS84 As Boolean = True
    Private _Toleranz As Boolean = False
    Private _Region As Boolean = False
    Private _Hoehe As Boolean = False
    Private _Biotop As Boolean = False
    Private _Beobachter As Boolean = True
    Private _Bestimmer As Boolean = False
    Private _Quelle As Boolean = False
    Private _Verhalten As Boolean = False
    Private _Nachweistyp As Boolean = True
    Private _Reproduktion As Boolean = False
    Private _Herkunft As Boolean = False
    Private _Kontakt As Boolean = False
    Private _Erfassungstyp As Boolean = False
    Private _Qualitaet As Boolean = False
    Private _Sammlung As Boolean = False
    Private _Atlas As Boolean = False
    Private _Herausgabegenauigkeit As Boolean = False
    Private _Verwendung As Boolean = False
    Private _Allochthonie As Boolean = False
    ''' <summary>
    ''' Anzahl and Einheit are the last adjacent pair that starts True. After them, Bemerkung is the
    ''' only remaining field with a True initializer.
    ''' </summary>
    Private _Anzahl As Boolean = True
    Private _Einheit As Boolean = True
    Private _Besatz As Boolean = False
    Private _Revierstatus As Boolean = False
    Private _Quartiertyp As Boolean = False
    Private _Stadium As Boolean = False
    Private _Substrat As Boolean = False
    Private _Substratzustand As Boolean = False
    Private _Wuchsstelle As Boolean = False
    Private _Details As Boolean = False
    Private _AnzahlMaennl As Boolean = False
    Private _AnzahlWeibl As Boolean = False
    Private _AnzahlBluehend As Boolean = False
    Private _AnzahlNichtBluehend As Boolean = False
    Private _Bemerkung As Boolean = True
    Private _Merkmal As Boolean = False
    ''' <summary>
    ''' The four Flag_ fields declared here are read and written as one group together with
    ''' ID_LockType, Date_Create and Date_Changed. Flag_Publiziert and Flag_Benachrichtigt further
    ''' down are handled elsewhere in both sequences.
    ''' </summary>
    Private _Flag_Filter As Boolean = False
    Private _Flag_Export As Boolean = False
    Private _Flag_Service As Boolean = False
    Private _Flag_Beringung As Boolean = False
    Private _ID_LockType As Boolean = False
    Private _Date_Create As Boolean = False
    Private _Date_Changed As Boolean = False
    ''' <summary>
    ''' Erfassungsname and WeitereBeobachter sit after Date_Changed here. That matches the write
    ''' order but not the read order, where both come right after Erfassungstyp.
    ''' </summary>
    Private _Erfassungsname As Boolean = False
    Private _WeitereBeobachter As Boolean = False
    Private _Masse As Boolean = False
    Private _LenDaumen As Boolean = False
    Private _LenUnterarm As Boolean = False
    Private _Len5Finger As Boolean = False
    ''' <summary>
    ''' The fields list Alter before Geburt, while the properties, the reads and the writes all take
    ''' Geburt first. Each field is reached only through its own property, so the declaration order
    ''' has no effect.
    ''' </summary>
    Private _Alter As Boolean = False
    Private _Geburt As Boolean = False
    Private _Lebensalter As Boolean = False
    Private _ID_Geschlecht As Boolean = False
    Private _ID_UnklareMeldung As Boolean = False
    Private _Flag_Publiziert As Boolean = False
    Private _Flag_Benachrichtigt As Boolean = False
    Private _Aktenzeichen As Boolean = False
    Private _Zentrale As Boolean = False
    ''' <summary>
    ''' Zeitdifferenz, Tagesdifferenz, Flugstrecke and Flugrichtung each have a ww-prefixed
    ''' counterpart declared just below. All eight are separate flags with their own keys, so
    ''' setting one member of a pair leaves the other as it is.
    ''' </summary>
    Private _Zeitdifferenz As Boolean = False
    Private _Tagesdifferenz As Boolean = False
    Private _Flugstrecke As Boolean = False
    Private _Flugrichtung As Boolean = False
    Private _wwZeitdifferenz As Boolean = False
    Private _wwTagesdifferenz As Boolean = False
    Private _wwFlugstrecke As Boolean = False
    Private _wwFlugrichtung As Boolean = False
    Private _Koerperseite As Boolean = False
    Private _Verletzung As Boolean = False
    Private _AktuellerZustand As Boolean = False
    ''' <summary>
    ''' The reads and the writes both end with BatBase_Biotop and Habitat, though their properties
    ''' are declared near the top. A failure anywhere earlier in either sequence leaves these two
    ''' unprocessed.
    ''' </summary>
    Private _BatBase_Biotop As Boolean = False
    Private _Habitat As Boolean = False

#End Region

#Region "Class Property"


    ''' <summary>
    ''' Within this class the name Application refers to this property. Any use of the Windows Forms
    ''' Application class here must be written with its full namespace.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            ' Reading the property has no side effect and triggers no reload. It hands back the
            ' reference held in _App, or Nothing when no application is attached.
            Application = _App

        End Get
        Set(ByVal Value As clsApplication)
            ' Assigning an application reloads every flag from that application's settings. This
            ' replaces any changes made through the properties that were not yet saved with Store.
            _App = Value
            ' The load result is ignored here. If Value is Nothing, _App is cleared, the load
            ' returns False and the current flags are left as they are.
            Call LoadData()
        End Set


    End Property

    ''' <summary>
    ''' The properties only assign the backing field. Nothing is raised and nothing is saved, so a
    ''' change lasts only in memory until Store is called.
    ''' </summary>
    Public Property ID_Daten() As Boolean
        Get
            ' Store and ReadFromRegistry both go through this getter rather than through _ID_Daten
            ' directly. Any logic placed in a getter therefore also shapes the value that is saved
            ' and the value passed along with the key on a read.
            ID_Daten = _ID_Daten
        End Get
        Set(ByVal Value As Boolean)
            ' ReadFromRegistry assigns loaded values through this setter. Code added to any setter
            ' runs once per flag on each load, including during construction before the
            ' constructor returns.
            _ID_Daten = Value
        End Set
    End Property

    ''' <summary>
    ''' Ringnummer is the second flag read. If its read throws, only ID_Daten has taken a stored
    ''' value, and every other flag, Ringnummer included, keeps what it had.
    ''' </summary>
    Public Property Ringnummer() As Boolean
        Get
            Ringnummer = _Ringnummer
        End Get
        Set(ByVal Value As Boolean)
            _Ringnummer = Value
        End Set
    End Property

    ''' <summary>
    ''' This property and Habitat use Return instead of assigning to the property name; both forms
    ''' give the same result.
    ''' </summary>
    Public Property BatBase_Biotop() As Boolean
        Get
            ' BatBase_Biotop and Biotop are two separate flags with separate keys. Changing one
            ' leaves the other as it is.
            Return _BatBase_Biotop
        End Get
        Set(ByVal Value As Boolean)
            _BatBase_Biotop = Value
        End Set
    End Property

    ''' <summary>
    ''' Although Habitat is declared near the top, it is the last flag read and the last written. It
    ''' is updated only when every earlier key succeeded.
    ''' </summary>
    Public Property Habitat() As Boolean
        Get
            Return _Habitat
        End Get
        Set(ByVal Value As Boolean)
            _Habitat = Value
        End Set
    End Property

    ''' <summary>
    ''' Kategorie reports True on a new object that has no application, because its initializer is
    ''' True and no read has replaced it.
    ''' </summary>
    Public Property Kategorie() As Boolean
        Get
            Kategorie = _Kategorie
        End Get
        Set(ByVal Value As Boolean)
            _Kategorie = Value
        End Set
    End Property

    ''' <summary>
    ''' Datum holds only a Boolean, read and saved under the key Datum, like every other property
    ''' here.
    ''' </summary>
    Public Property Datum() As Boolean
        Get
            Datum = _Datum
        End Get
        Set(ByVal Value As Boolean)
            _Datum = Value
        End Set
    End Property


    ''' <summary>
    ''' Art_deutsch and Art_wissenschaftlich are separate flags that both start True. Turning one
    ''' off leaves the other on.
    ''' </summary>
    Public Property Art_deutsch() As Boolean
        Get
            Art_deutsch = _Art_deutsch
        End Get
        Set(ByVal Value As Boolean)
            _Art_deutsch = Value
        End Set
    End Property

    Public Property Art_wissenschaftlich() As Boolean
        Get
            Art_wissenschaftlich = _Art_wissenschaftlich
        End Get
        Set(ByVal Value As Boolean)
            _Art_wissenschaftlich = Value
        End Set
    End Property

    ''' <summary>
    ''' Gruppe and Untergruppe are independent. Nothing here turns Untergruppe off when Gruppe is
    ''' switched off, or the reverse.
    ''' </summary>
    Public Property Gruppe() As Boolean
        Get
            Gruppe = _Gruppe
        End Get
        Set(ByVal Value As Boolean)
            _Gruppe = Value
        End Set
    End Property

    Public Property Untergruppe() As Boolean
        Get
            Untergruppe = _Untergruppe
        End Get
        Set(ByVal Value As Boolean)
            _Untergruppe = Value
        End Set
    End Property

    ''' <summary>
    ''' RL20001 to RL20017 are seventeen independent flags, each stored under a key of the same
    ''' name.
    ''' </summary>
    Public Property RL20001() As Boolean
        Get
            RL20001 = _RL20001
        End Get
        Set(ByVal Value As Boolean)
            _RL20001 = Value
        End Set
    End Property

    Public Property RL20002() As Boolean
        Get
            RL20002 = _RL20002
        End Get
        Set(ByVal Value As Boolean)
            _RL20002 = Value
        End Set
    End Property

    Public Property RL20003() As Boolean
        Get
            RL20003 = _RL20003
        End Get
        Set(ByVal Value As Boolean)
            _RL20003 = Value
        End Set
    End Property

    Public Property RL20004() As Boolean
        Get
            RL20004 = _RL20004
        End Get
        Set(ByVal Value As Boolean)
            _RL20004 = Value
        End Set
    End Property

    Public Property RL20005() As Boolean
        Get
            RL20005 = _RL20005
        End Get
        Set(ByVal Value As Boolean)
            _RL20005 = Value
        End Set
    End Property

    Public Property RL20006() As Boolean
        Get
            RL20006 = _RL20006
        End Get
        Set(ByVal Value As Boolean)
            _RL20006 = Value
        End Set
    End Property

    Public Property RL20007() As Boolean
        Get
            RL20007 = _RL20007
        End Get
        Set(ByVal Value As Boolean)
            _RL20007 = Value
        End Set
    End Property

    Public Property RL20008() As Boolean
        Get
            RL20008 = _RL20008
        End Get
        Set(ByVal Value As Boolean)
            _RL20008 = Value
        End Set
    End Property

    Public Property RL20009() As Boolean
        Get
            RL20009 = _RL20009
        End Get
        Set(ByVal Value As Boolean)
            _RL20009 = Value
        End Set
    End Property

    Public Property RL20010() As Boolean
        Get
            RL20010 = _RL20010
        End Get
        Set(ByVal Value As Boolean)
            _RL20010 = Value
        End Set
    End Property

    Public Property RL20011() As Boolean
        Get
            RL20011 = _RL20011
        End Get
        Set(ByVal Value As Boolean)
            _RL20011 = Value
        End Set
    End Property

    Public Property RL20012() As Boolean
        Get
            RL20012 = _RL20012
        End Get
        Set(ByVal Value As Boolean)
            _RL20012 = Value
        End Set
    End Property

    Public Property RL20013() As Boolean
        Get
            RL20013 = _RL20013
        End Get
        Set(ByVal Value As Boolean)
            _RL20013 = Value
        End Set
    End Property

    Public Property RL20014() As Boolean
        Get
            RL20014 = _RL20014
        End Get
        Set(ByVal Value As Boolean)
            _RL20014 = Value
        End Set
    End Property

    Public Property RL20015() As Boolean
        Get
            RL20015 = _RL20015
        End Get
        Set(ByVal Value As Boolean)
            _RL20015 = Value
        End Set
    End Property

    Public Property RL20016() As Boolean
        Get
            RL20016 = _RL20016
        End Get
        Set(ByVal Value As Boolean)
            _RL20016 = Value
        End Set
    End Property

    ''' <summary>
    ''' RL20017 is the last RL flag in both the read and the write sequences, and FFH and BNatschG
    ''' come right after it in each.
    ''' </summary>
    Public Property RL20017() As Boolean
        Get
            RL20017 = _RL20017
        End Get
        Set(ByVal Value As Boolean)
            _RL20017 = Value
        End Set
    End Property

    Public Property FFH() As Boolean
        Get
            FFH = _FFH
        End Get
        Set(ByVal Value As Boolean)
            _FFH = Value
        End Set
    End Property

    Public Property BNatschG() As Boolean
        Get
            BNatschG = _BNatschG
        End Get
        Set(ByVal Value As Boolean)
            _BNatschG = Value
        End Set
    End Property

    ''' <summary>
    ''' SysCode and wwSysCode each have their own key, and nothing in this class links their values.
    ''' </summary>
    Public Property SysCode() As Boolean
        Get
            SysCode = _SysCode
        End Get
        Set(ByVal Value As Boolean)
            _SysCode = Value
        End Set
    End Property

    Public Property wwSysCode() As Boolean
        Get
            wwSysCode = _wwSysCode
        End Get
        Set(ByVal Value As Boolean)
            _wwSysCode = Value
        End Set
    End Property

    Public Property Ortsbezeichnung() As Boolean
        Get
            Ortsbezeichnung = _Ortsbezeichnung
        End Get
        Set(ByVal Value As Boolean)
            _Ortsbezeichnung = Value
        End Set
    End Property

    ''' <summary>
    ''' Monat and Jahr are flags separate from Datum. Setting Datum leaves both of them unchanged.
    ''' </summary>
    Public Property Monat() As Boolean
        Get
            Monat = _Monat
        End Get
        Set(ByVal Value As Boolean)
            _Monat = Value
        End Set
    End Property

    Public Property Jahr() As Boolean
        Get
            Jahr = _Jahr
        End Get
        Set(ByVal Value As Boolean)
            _Jahr = Value
        End Set
    End Property

    ''' <summary>
    ''' MTB starts True along with Quadrant, so both report True on an object that has not loaded
    ''' stored values.
    ''' </summary>
    Public Property MTB() As Boolean
        Get
            MTB = _MTB
        End Get
        Set(ByVal Value As Boolean)
            _MTB = Value
        End Set
    End Property

    Public Property Quadrant() As Boolean
        Get
            Quadrant = _Quadrant
        End Get
        Set(ByVal Value As Boolean)
            _Quadrant = Value
        End Set
    End Property

    Public Property Raster() As Boolean
        Get
            Raster = _Raster
        End Get
        Set(ByVal Value As Boolean)
            _Raster = Value
        End Set
    End Property

    ''' <summary>
    ''' xWGS84 starts True and is loaded only from the key xWGS84.
    ''' </summary>
    Public Property xWGS84() As Boolean
        Get
            xWGS84 = _xWGS84
        End Get
        Set(ByVal Value As Boolean)
            _xWGS84 = Value
        End Set
    End Property

    ''' <summary>
    ''' Toleranz is read and written just before the Region and Hoehe pair, whose order differs
    ''' between the two methods.
    ''' </summary>
    Public Property Toleranz() As Boolean
        Get
            Toleranz = _Toleranz
        End Get
        Set(ByVal Value As Boolean)
            _Toleranz = Value
        End Set
    End Property

    ''' <summary>
    ''' This property shares its name with the #Region directives that group the file. The
    ''' directives only organise the source and do not touch the property or its key.
    ''' </summary>
    Public Property Region() As Boolean
        Get
            Region = _Region
        End Get
        Set(ByVal Value As Boolean)
            _Region = Value
        End Set
    End Property

    Public Property Hoehe() As Boolean
        Get
            Hoehe = _Hoehe
        End Get
        Set(ByVal Value As Boolean)
            _Hoehe = Value
        End Set
    End Property

    Public Property Biotop() As Boolean
        Get
            Biotop = _Biotop
        End Get
        Set(ByVal Value As Boolean)
            _Biotop = Value
        End Set
    End Property

    ''' <summary>
    ''' Beobachter starts True while WeitereBeobachter starts False. They use separate keys, and a
    ''' change to one is not reflected in the other.
    ''' </summary>
    Public Property Beobachter() As Boolean
        Get
            Beobachter = _Beobachter
        End Get
        Set(ByVal Value As Boolean)
            _Beobachter = Value
        End Set
    End Property

    Public Property Bestimmer() As Boolean
        Get
            Bestimmer = _Bestimmer
        End Get
        Set(ByVal Value As Boolean)
            _Bestimmer = Value
        End Set
    End Property

    Public Property Quelle() As Boolean
        Get
            Quelle = _Quelle
        End Get
        Set(ByVal Value As Boolean)
            _Quelle = Value
        End Set
    End Property

    Public Property Verhalten() As Boolean
        Get
            Verhalten = _Verhalten
        End Get
        Set(ByVal Value As Boolean)
            _Verhalten = Value
        End Set
    End Property

    ''' <summary>
    ''' Nachweistyp is one of the thirteen True-initialized flags, so it reads True on an object
    ''' whose load has not run or has failed before reaching it.
    ''' </summary>
    Public Property Nachweistyp() As Boolean
        Get
            Nachweistyp = _Nachweistyp
        End Get
        Set(ByVal Value As Boolean)
            _Nachweistyp = Value
        End Set
    End Property

    Public Property Reproduktion() As Boolean
        Get
            Reproduktion = _Reproduktion
        End Get
        Set(ByVal Value As Boolean)
            _Reproduktion = Value
        End Set
    End Property

    Public Property Herkunft() As Boolean
        Get
            Herkunft = _Herkunft
        End Get
        Set(ByVal Value As Boolean)
            _Herkunft = Value
        End Set
    End Property

    Public Property Kontakt() As Boolean
        Get
            Kontakt = _Kontakt
        End Get
        Set(ByVal Value As Boolean)
            _Kontakt = Value
        End Set
    End Property

    ''' <summary>
    ''' Erfassungstyp has its own key. Erfassungsname, which is read immediately after it, is a
    ''' different flag.
    ''' </summary>
    Public Property Erfassungstyp() As Boolean
        Get
            Erfassungstyp = _Erfassungstyp
        End Get
        Set(ByVal Value As Boolean)
            _Erfassungstyp = Value
        End Set
    End Property

    Public Property Qualitaet() As Boolean
        Get
            Qualitaet = _Qualitaet
        End Get
        Set(ByVal Value As Boolean)
            _Qualitaet = Value
        End Set
    End Property

    Public Property Sammlung() As Boolean
        Get
            Sammlung = _Sammlung
        End Get
        Set(ByVal Value As Boolean)
            _Sammlung = Value
        End Set
    End Property

    Public Property Atlas() As Boolean
        Get
            Atlas = _Atlas
        End Get
        Set(ByVal Value As Boolean)
            _Atlas = Value
        End Set
    End Property

    Public Property Herausgabegenauigkeit() As Boolean
        Get
            Herausgabegenauigkeit = _Herausgabegenauigkeit
        End Get
        Set(ByVal Value As Boolean)
            _Herausgabegenauigkeit = Value
        End Set
    End Property

    Public Property Verwendung() As Boolean
        Get
            Verwendung = _Verwendung
        End Get
        Set(ByVal Value As Boolean)
            _Verwendung = Value
        End Set
    End Property

    Public Property Allochthonie() As Boolean
        Get
            Allochthonie = _Allochthonie
        End Get
        Set(ByVal Value As Boolean)
            _Allochthonie = Value
        End Set
    End Property

    ''' <summary>
    ''' Anzahl is independent of AnzahlMaennl, AnzahlWeibl, AnzahlBluehend and AnzahlNichtBluehend.
    ''' Each of the five has its own key, and setting Anzahl does not change the other four.
    ''' </summary>
    Public Property Anzahl() As Boolean
        Get
            Anzahl = _Anzahl
        End Get
        Set(ByVal Value As Boolean)
            _Anzahl = Value
        End Set
    End Property

    ''' <summary>
    ''' Einheit starts True like Anzahl just above it, but the two are stored under separate keys
    ''' and can differ after a load.
    ''' </summary>
    Public Property Einheit() As Boolean
        Get
            Einheit = _Einheit
        End Get
        Set(ByVal Value As Boolean)
            _Einheit = Value
        End Set
    End Property

    Public Property Besatz() As Boolean
        Get
            Besatz = _Besatz
        End Get
        Set(ByVal Value As Boolean)
            _Besatz = Value
        End Set
    End Property

    Public Property Revierstatus() As Boolean
        Get
            Revierstatus = _Revierstatus
        End Get
        Set(ByVal Value As Boolean)
            _Revierstatus = Value
        End Set
    End Property

    Public Property Quartiertyp() As Boolean
        Get
            Quartiertyp = _Quartiertyp
        End Get
        Set(ByVal Value As Boolean)
            _Quartiertyp = Value
        End Set
    End Property

    Public Property Stadium() As Boolean
        Get
            Stadium = _Stadium
        End Get
        Set(ByVal Value As Boolean)
            _Stadium = Value
        End Set
    End Property

    ''' <summary>
    ''' Substrat and Substratzustand are two flags read and written next to each other. Neither
    ''' one's value depends on the other.
    ''' </summary>
    Public Property Substrat() As Boolean
        Get
            Substrat = _Substrat
        End Get
        Set(ByVal Value As Boolean)
            _Substrat = Value
        End Set
    End Property

    Public Property Substratzustand() As Boolean
        Get
            Substratzustand = _Substratzustand
        End Get
        Set(ByVal Value As Boolean)
            _Substratzustand = Value
        End Set
    End Property

    Public Property Wuchsstelle() As Boolean
        Get
            Wuchsstelle = _Wuchsstelle
        End Get
        Set(ByVal Value As Boolean)
            _Wuchsstelle = Value
        End Set
    End Property

    Public Property Details() As Boolean
        Get
            Details = _Details
        End Get
        Set(ByVal Value As Boolean)
            _Details = Value
        End Set
    End Property

    ''' <summary>
    ''' AnzahlMaennl and AnzahlWeibl are read and written as adjacent keys. A failure at AnzahlWeibl
    ''' leaves AnzahlMaennl already processed and AnzahlWeibl not.
    ''' </summary>
    Public Property AnzahlMaennl() As Boolean
        Get
            AnzahlMaennl = _AnzahlMaennl
        End Get
        Set(ByVal Value As Boolean)
            _AnzahlMaennl = Value
        End Set
    End Property

    Public Property AnzahlWeibl() As Boolean
        Get
            AnzahlWeibl = _AnzahlWeibl
        End Get
        Set(ByVal Value As Boolean)
            _AnzahlWeibl = Value
        End Set
    End Property

    ''' <summary>
    ''' AnzahlBluehend and AnzahlNichtBluehend are separate flags, so both may be True or both False
    ''' at once; nothing forces one to be the opposite of the other.
    ''' </summary>
    Public Property AnzahlBluehend() As Boolean
        Get
            AnzahlBluehend = _AnzahlBluehend
        End Get
        Set(ByVal Value As Boolean)
            _AnzahlBluehend = Value
        End Set
    End Property

    Public Property AnzahlNichtBluehend() As Boolean
        Get
            AnzahlNichtBluehend = _AnzahlNichtBluehend
        End Get
        Set(ByVal Value As Boolean)
            _AnzahlNichtBluehend = Value
        End Set
    End Property

    ''' <summary>
    ''' Bemerkung is the last flag in declaration order that starts True.
    ''' </summary>
    Public Property Bemerkung() As Boolean
        Get
            Bemerkung = _Bemerkung
        End Get
        Set(ByVal Value As Boolean)
            _Bemerkung = Value
        End Set
    End Property

    ''' <summary>
    ''' Merkmal is the last flag before the Flag_ group in both the read and the write sequences.
    ''' </summary>
    Public Property Merkmal() As Boolean
        Get
            Merkmal = _Merkmal
        End Get
        Set(ByVal Value As Boolean)
            _Merkmal = Value
        End Set
    End Property

    Public Property Flag_Filter() As Boolean
        Get
            Flag_Filter = _Flag_Filter
        End Get
        Set(ByVal Value As Boolean)
            _Flag_Filter = Value
        End Set
    End Property

    Public Property Flag_Export() As Boolean
        Get
            Flag_Export = _Flag_Export
        End Get
        Set(ByVal Value As Boolean)
            _Flag_Export = Value
        End Set
    End Property

    Public Property Flag_Service() As Boolean
        Get
            Flag_Service = _Flag_Service
        End Get
        Set(ByVal Value As Boolean)
            _Flag_Service = Value
        End Set
    End Property


    ''' <summary>
    ''' Date_Create holds a Boolean like every other property here, not a date value. Only that flag
    ''' is stored under the Date_Create key.
    ''' </summary>
    Public Property Date_Create() As Boolean
        Get
            Date_Create = _Date_Create
        End Get
        Set(ByVal Value As Boolean)
            _Date_Create = Value
        End Set
    End Property

    Public Property Date_Changed() As Boolean
        Get
            Date_Changed = _Date_Changed
        End Get
        Set(ByVal Value As Boolean)
            _Date_Changed = Value
        End Set
    End Property

    ''' <summary>
    ''' ID_LockType is declared after Date_Changed, but it is read and written before Date_Create,
    ''' straight after Flag_Beringung.
    ''' </summary>
    Public Property ID_LockType() As Boolean
        Get
            ID_LockType = _ID_LockType
        End Get
        Set(ByVal Value As Boolean)
            _ID_LockType = Value
        End Set
    End Property

    ''' <summary>
    ''' Erfassungsname is declared among the later Flag_ properties, but it is read early, after
    ''' Erfassungstyp, and written late, after Date_Changed.
    ''' </summary>
    Public Property Erfassungsname() As Boolean
        Get
            Erfassungsname = _Erfassungsname
        End Get
        Set(ByVal Value As Boolean)
            _Erfassungsname = Value
        End Set
    End Property

    Public Property WeitereBeobachter() As Boolean
        Get
            WeitereBeobachter = _WeitereBeobachter
        End Get
        Set(ByVal Value As Boolean)
            _WeitereBeobachter = Value
        End Set
    End Property

    ''' <summary>
    ''' Flag_Beringung is declared after WeitereBeobachter, but it is read and written as the fourth
    ''' member of the Flag_ group, before ID_LockType.
    ''' </summary>
    Public Property Flag_Beringung() As Boolean
        Get
            Flag_Beringung = _Flag_Beringung
        End Get
        Set(ByVal Value As Boolean)
            _Flag_Beringung = Value
        End Set
    End Property

    ''' <summary>
    ''' Masse starts the block that runs through Zentrale. That block is read and written in exactly
    ''' the order its properties are declared here.
    ''' </summary>
    Public Property Masse() As Boolean
        Get
            Masse = _Masse
        End Get
        Set(ByVal Value As Boolean)
            _Masse = Value
        End Set
    End Property

    ''' <summary>
    ''' LenDaumen, LenUnterarm and Len5Finger are three independent flags stored under three keys.
    ''' </summary>
    Public Property LenDaumen() As Boolean
        Get
            LenDaumen = _LenDaumen
        End Get
        Set(ByVal Value As Boolean)
            _LenDaumen = Value
        End Set
    End Property

    Public Property LenUnterarm() As Boolean
        Get
            LenUnterarm = _LenUnterarm
        End Get
        Set(ByVal Value As Boolean)
            _LenUnterarm = Value
        End Set
    End Property

    Public Property Len5Finger() As Boolean
        Get
            Len5Finger = _Len5Finger
        End Get
        Set(ByVal Value As Boolean)
            _Len5Finger = Value
        End Set
    End Property


    ''' <summary>
    ''' Geburt is declared before Alter here and is also read and written before it. Only the field
    ''' declarations put Alter first.
    ''' </summary>
    Public Property Geburt() As Boolean
        Get
            Geburt = _Geburt
        End Get
        Set(ByVal Value As Boolean)
            _Geburt = Value
        End Set
    End Property

    Public Property Alter() As Boolean
        Get
            Alter = _Alter
        End Get
        Set(ByVal Value As Boolean)
            _Alter = Value
        End Set
    End Property

    ''' <summary>
    ''' Lebensalter is a flag separate from Alter and Geburt, with its own key.
    ''' </summary>
    Public Property Lebensalter() As Boolean
        Get
            Lebensalter = _Lebensalter
        End Get
        Set(ByVal Value As Boolean)
            _Lebensalter = Value
        End Set
    End Property

    ''' <summary>
    ''' Despite its ID_ prefix, ID_Geschlecht is a Boolean flag like the rest, not an identifier
    ''' value.
    ''' </summary>
    Public Property ID_Geschlecht() As Boolean
        Get
            ID_Geschlecht = _ID_Geschlecht
        End Get
        Set(ByVal Value As Boolean)
            _ID_Geschlecht = Value
        End Set
    End Property


    Public Property ID_UnklareMeldung() As Boolean
        Get
            ID_UnklareMeldung = _ID_UnklareMeldung
        End Get
        Set(ByVal Value As Boolean)
            _ID_UnklareMeldung = Value
        End Set
    End Property

    ''' <summary>
    ''' Although Flag_Publiziert and Flag_Benachrichtigt are named like the Flag_ group, they are
    ''' read and written in the later block next to Aktenzeichen and Zentrale.
    ''' </summary>
    Public Property Flag_Publiziert() As Boolean
        Get
            Flag_Publiziert = _Flag_Publiziert
        End Get
        Set(ByVal Value As Boolean)
            _Flag_Publiziert = Value
        End Set
    End Property

    Public Property Flag_Benachrichtigt() As Boolean
        Get
            Flag_Benachrichtigt = _Flag_Benachrichtigt
        End Get
        Set(ByVal Value As Boolean)
            _Flag_Benachrichtigt = Value
        End Set
    End Property

    Public Property Aktenzeichen() As Boolean
        Get
            Aktenzeichen = _Aktenzeichen
        End Get
        Set(ByVal Value As Boolean)
            _Aktenzeichen = Value
        End Set
    End Property

    ''' <summary>
    ''' Zentrale closes the block that starts at Masse in both sequences, and Zeitdifferenz follows
    ''' it.
    ''' </summary>
    Public Property Zentrale() As Boolean
        Get
            Zentrale = _Zentrale
        End Get
        Set(ByVal Value As Boolean)
            _Zentrale = Value
        End Set
    End Property

    ''' <summary>
    ''' Zeitdifferenz and the three flags after it are read and written before their ww-prefixed
    ''' counterparts in both methods.
    ''' </summary>
    Public Property Zeitdifferenz() As Boolean
        Get
            Zeitdifferenz = _Zeitdifferenz
        End Get
        Set(ByVal Value As Boolean)
            _Zeitdifferenz = Value
        End Set
    End Property

    Public Property Tagesdifferenz() As Boolean
        Get
            Tagesdifferenz = _Tagesdifferenz
        End Get
        Set(ByVal Value As Boolean)
            _Tagesdifferenz = Value
        End Set
    End Property

    Public Property Flugstrecke() As Boolean
        Get
            Flugstrecke = _Flugstrecke
        End Get
        Set(ByVal Value As Boolean)
            _Flugstrecke = Value
        End Set
    End Property

    Public Property Flugrichtung() As Boolean
        Get
            Flugrichtung = _Flugrichtung
        End Get
        Set(ByVal Value As Boolean)
            _Flugrichtung = Value
        End Set
    End Property

    ''' <summary>
    ''' wwZeitdifferenz opens the four ww flags, which come after the four unprefixed ones in both
    ''' the read and the write.
    ''' </summary>
    Public Property wwZeitdifferenz() As Boolean
        Get
            wwZeitdifferenz = _wwZeitdifferenz
        End Get
        Set(ByVal Value As Boolean)
            _wwZeitdifferenz = Value
        End Set
    End Property

    Public Property wwTagesdifferenz() As Boolean
        Get
            wwTagesdifferenz = _wwTagesdifferenz
        End Get
        Set(ByVal Value As Boolean)
            _wwTagesdifferenz = Value
        End Set
    End Property

    Public Property wwFlugstrecke() As Boolean
        Get
            wwFlugstrecke = _wwFlugstrecke
        End Get
        Set(ByVal Value As Boolean)
            _wwFlugstrecke = Value
        End Set
    End Property

    Public Property wwFlugrichtung() As Boolean
        Get
            wwFlugrichtung = _wwFlugrichtung
        End Get
        Set(ByVal Value As Boolean)
            _wwFlugrichtung = Value
        End Set
    End Property

    ''' <summary>
    ''' Koerperseite, Verletzung and AktuellerZustand are read and written together as a group of
    ''' three, just before BatBase_Biotop and Habitat.
    ''' </summary>
    Public Property Koerperseite() As Boolean
        Get
            Koerperseite = _Koerperseite
        End Get
        Set(ByVal Value As Boolean)
            _Koerperseite = Value
        End Set
    End Property

    Public Property Verletzung() As Boolean
        Get
            Verletzung = _Verletzung
        End Get
        Set(ByVal Value As Boolean)
            _Verletzung = Value
        End Set
    End Property

    ''' <summary>
    ''' AktuellerZustand is declared last among the properties, yet BatBase_Biotop and Habitat,
    ''' declared near the top, are read and written after it.
    ''' </summary>
    Public Property AktuellerZustand() As Boolean
        Get
            AktuellerZustand = _AktuellerZustand
        End Get
        Set(ByVal Value As Boolean)
            _AktuellerZustand = Value
        End Set
    End Property

#End Region

#Region "Class Method"

    ''' <summary>
    ''' This is the single loading path, used by the constructor and the Application setter. It
    ''' returns the ReadFromRegistry result unchanged.
    ''' </summary>
    Private Function LoadData() As Boolean

        ' Because the value is passed through as it is, a False here can mean either that no
        ' application is attached or that a read threw. The caller cannot tell the two apart.
        LoadData = ReadFromRegistry()

    End Function



    ''' <summary>
    ''' Reads each flag through the attached application's NetObjects.Registry, using the property
    ''' name as the key and Version.AppTitle as the first argument.
    ''' </summary>
    Private Function ReadFromRegistry() As Boolean
        ' The flags are read one by one and nothing is rolled back. If a read fails part-way, the
        ' flags before it hold the stored values and the rest keep whatever they had.
        Try
            ' Without an application there is no settings store to read, so all flags keep their
            ' current values and the caller gets False.
            If (_App Is Nothing) Then Return False

            ' Option Strict is Off, so the value returned here is converted to Boolean at run
            ' time. A value that cannot be converted throws, and the Catch turns that into False.
            ' Each call passes the property's current value along with the key, so the field
            ' initializers are the values the read starts from.
            ID_Daten = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "ID_Daten", ID_Daten)
            Ringnummer = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Ringnummer", Ringnummer)
            Kategorie = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Kategorie", Kategorie)
            Datum = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Datum", Datum)
            Art_deutsch = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Art_deutsch", Art_deutsch)
            Art_wissenschaftlich = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Art_wissenschaftlich", Art_wissenschaftlich)
            Gruppe = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Gruppe", Gruppe)
            Untergruppe = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Untergruppe", Untergruppe)
            ' If the RL20010 read throws, RL20001 to RL20009 already hold stored values, while
            ' RL20010 to RL20017 and every flag read after them keep their previous values.
            RL20001 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20001", RL20001)
            RL20002 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20002", RL20002)
            RL20003 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20003", RL20003)
            RL20004 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20004", RL20004)
            RL20005 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20005", RL20005)
            RL20006 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20006", RL20006)
            RL20007 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20007", RL20007)
            RL20008 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20008", RL20008)
            RL20009 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20009", RL20009)
            RL20010 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20010", RL20010)
            RL20011 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20011", RL20011)
            RL20012 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20012", RL20012)
            RL20013 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20013", RL20013)
            RL20014 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20014", RL20014)
            RL20015 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20015", RL20015)
            RL20016 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20016", RL20016)
            RL20017 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "RL20017", RL20017)
            FFH = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "FFH", FFH)
            BNatschG = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "BNatschG", BNatschG)
            SysCode = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "SysCode", SysCode)
            wwSysCode = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "wwSysCode", wwSysCode)
            Ortsbezeichnung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Ortsbezeichnung", Ortsbezeichnung)
            Monat = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Monat", Monat)
            Jahr = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Jahr", Jahr)
            MTB = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "MTB", MTB)
            Quadrant = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Quadrant", Quadrant)
            Raster = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Raster", Raster)
            xWGS84 = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "xWGS84", xWGS84)
            Toleranz = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Toleranz", Toleranz)
            ' Region is read before Hoehe, but Store writes Hoehe before Region. If the second key
            ' of the pair fails, the read has already updated Region while the write has already
            ' saved Hoehe, so the two methods stop on different flags.
            Region = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Region", Region)
            Hoehe = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Hoehe", Hoehe)
            Biotop = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Biotop", Biotop)
            Beobachter = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Beobachter", Beobachter)
            Bestimmer = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Bestimmer", Bestimmer)
            Quelle = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Quelle", Quelle)
            Verhalten = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Verhalten", Verhalten)
            Nachweistyp = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Nachweistyp", Nachweistyp)
            Reproduktion = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Reproduktion", Reproduktion)
            Herkunft = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Herkunft", Herkunft)
            Kontakt = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Kontakt", Kontakt)
            Erfassungstyp = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Erfassungstyp", Erfassungstyp)
            ' Erfassungsname and WeitereBeobachter are read here, right after Erfassungstyp, but
            ' Store writes them much later. If the Qualitaet key fails, both flags were already
            ' loaded on a read, whereas on a write neither has been saved yet.
            Erfassungsname = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Erfassungsname", Erfassungsname)
            WeitereBeobachter = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "WeitereBeobachter", WeitereBeobachter)
            Qualitaet = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Qualitaet", Qualitaet)
            Sammlung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Sammlung", Sammlung)
            Atlas = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Atlas", Atlas)
            Herausgabegenauigkeit = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Herausgabegenauigkeit", Herausgabegenauigkeit)
            Verwendung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Verwendung", Verwendung)
            Allochthonie = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Allochthonie", Allochthonie)
            Anzahl = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Anzahl", Anzahl)
            Einheit = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Einheit", Einheit)
            Besatz = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Besatz", Besatz)
            Revierstatus = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Revierstatus", Revierstatus)
            Quartiertyp = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Quartiertyp", Quartiertyp)
            Stadium = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Stadium", Stadium)
            Substrat = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Substrat", Substrat)
            Substratzustand = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Substratzustand", Substratzustand)
            Wuchsstelle = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Wuchsstelle", Wuchsstelle)
            Details = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Details", Details)
            AnzahlMaennl = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "AnzahlMaennl", AnzahlMaennl)
            AnzahlWeibl = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "AnzahlWeibl", AnzahlWeibl)
            AnzahlBluehend = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "AnzahlBluehend", AnzahlBluehend)
            AnzahlNichtBluehend = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "AnzahlNichtBluehend", AnzahlNichtBluehend)
            Bemerkung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Bemerkung", Bemerkung)
            Merkmal = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Merkmal", Merkmal)

            ' The group from Flag_Filter to Date_Changed is read in the same order Store writes
            ' it, so a failure inside this group stops both methods at the same key.
            Flag_Filter = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Filter", Flag_Filter)
            Flag_Export = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Export", Flag_Export)
            Flag_Service = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Service", Flag_Service)
            Flag_Beringung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Beringung", Flag_Beringung)
            ID_LockType = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "ID_LockType", ID_LockType)
            Date_Create = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Date_Create", Date_Create)
            Date_Changed = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Date_Changed", Date_Changed)

            Masse = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Masse", Masse)
            LenDaumen = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "LenDaumen", LenDaumen)
            LenUnterarm = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "LenUnterarm", LenUnterarm)
            Len5Finger = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Len5Finger", Len5Finger)
            Geburt = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Geburt", Geburt)
            Alter = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Alter", Alter)
            Lebensalter = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Lebensalter", Lebensalter)
            ID_Geschlecht = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "ID_Geschlecht", ID_Geschlecht)
            ID_UnklareMeldung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "ID_UnklareMeldung", ID_UnklareMeldung)
            Flag_Publiziert = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Publiziert", Flag_Publiziert)
            Flag_Benachrichtigt = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Benachrichtigt", Flag_Benachrichtigt)
            Aktenzeichen = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Aktenzeichen", Aktenzeichen)
            Zentrale = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Zentrale", Zentrale)

            ' These four come before their ww counterparts. If the wwZeitdifferenz read throws,
            ' these four hold stored values, and wwZeitdifferenz and every flag after it keep
            ' their previous ones.
            Zeitdifferenz = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Zeitdifferenz", Zeitdifferenz)
            Tagesdifferenz = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Tagesdifferenz", Tagesdifferenz)
            Flugstrecke = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Flugstrecke", Flugstrecke)
            Flugrichtung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Flugrichtung", Flugrichtung)
            wwZeitdifferenz = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "wwZeitdifferenz", wwZeitdifferenz)
            wwTagesdifferenz = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "wwTagesdifferenz", wwTagesdifferenz)
            wwFlugstrecke = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "wwFlugstrecke", wwFlugstrecke)
            wwFlugrichtung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "wwFlugrichtung", wwFlugrichtung)

            Koerperseite = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Koerperseite", Koerperseite)
            Verletzung = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Verletzung", Verletzung)
            AktuellerZustand = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "AktuellerZustand", AktuellerZustand)

            ' These are the last reads. When the method returns True they have run. When it
            ' returns False with an application attached, they may or may not have run, depending
            ' on where the exception came from.
            BatBase_Biotop = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "BatBase_Biotop", BatBase_Biotop)
            Habitat = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "Habitat", Habitat)


            ' True means all 106 flags were read without an exception.
            Return True
        Catch ex As Exception
            ' The exception is swallowed, so callers only see False and cannot tell which key
            ' failed.
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Writes every flag to the section named by cSection, passing the application title with each
    ''' key. Nothing here checks whether a value changed, so every key is rewritten on each call.
    ''' </summary>
    Public Function Store() As Boolean
        ' The Try also covers the lookups of _App.NetObjects.Registry and _App.Version.AppTitle.
        ' An exception from either one surfaces here as False, just like a failing write.
        Try

            ' Returns False and writes nothing when no application is attached, for example after
            ' the constructor received Nothing.
            If (_App Is Nothing) Then Return False

            ' Every key name here must match the name used in ReadFromRegistry exactly. A flag
            ' written under any other name is never read back by this class.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "ID_Daten", ID_Daten)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Ringnummer", Ringnummer)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Kategorie", Kategorie)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Datum", Datum)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Art_deutsch", Art_deutsch)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Art_wissenschaftlich", Art_wissenschaftlich)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Gruppe", Gruppe)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Untergruppe", Untergruppe)
            ' The RL writes run in ascending order, matching the reads. A write that fails at
            ' RL20005 leaves RL20001 to RL20004 saved, and RL20005 onward keep whatever the store
            ' held before.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20001", RL20001)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20002", RL20002)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20003", RL20003)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20004", RL20004)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20005", RL20005)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20006", RL20006)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20007", RL20007)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20008", RL20008)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20009", RL20009)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20010", RL20010)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20011", RL20011)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20012", RL20012)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20013", RL20013)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20014", RL20014)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20015", RL20015)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20016", RL20016)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "RL20017", RL20017)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "FFH", FFH)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "BNatschG", BNatschG)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "SysCode", SysCode)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "wwSysCode", wwSysCode)
            ' Ortsbezeichnung is written with the value it holds now. After a successful load that
            ' is the stored value, not its True initializer.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Ortsbezeichnung", Ortsbezeichnung)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Monat", Monat)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Jahr", Jahr)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "MTB", MTB)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Quadrant", Quadrant)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Raster", Raster)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "xWGS84", xWGS84)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "yWGS84", xWGS84)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Toleranz", Toleranz)
            ' Hoehe is written before Region, the reverse of the read order. The order affects
            ' only which keys are already written when a later call throws.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Hoehe", Hoehe)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Region", Region)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Biotop", Biotop)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Beobachter", Beobachter)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Bestimmer", Bestimmer)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Quelle", Quelle)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Verhalten", Verhalten)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Nachweistyp", Nachweistyp)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Reproduktion", Reproduktion)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Herkunft", Herkunft)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Kontakt", Kontakt)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Erfassungstyp", Erfassungstyp)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Qualitaet", Qualitaet)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Sammlung", Sammlung)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Atlas", Atlas)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Herausgabegenauigkeit", Herausgabegenauigkeit)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Verwendung", Verwendung)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Allochthonie", Allochthonie)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Anzahl", Anzahl)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Einheit", Einheit)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Besatz", Besatz)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Revierstatus", Revierstatus)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Quartiertyp", Quartiertyp)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Stadium", Stadium)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Substrat", Substrat)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Substratzustand", Substratzustand)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Wuchsstelle", Wuchsstelle)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Details", Details)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "AnzahlMaennl", AnzahlMaennl)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "AnzahlWeibl", AnzahlWeibl)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "AnzahlBluehend", AnzahlBluehend)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "AnzahlNichtBluehend", AnzahlNichtBluehend)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Bemerkung", Bemerkung)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Merkmal", Merkmal)

            ' This group is written in the same order ReadFromRegistry reads it, from Flag_Filter
            ' through Date_Changed.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Filter", Flag_Filter)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Export", Flag_Export)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Service", Flag_Service)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Beringung", Flag_Beringung)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "ID_LockType", ID_LockType)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Date_Create", Date_Create)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Date_Changed", Date_Changed)

            ' Erfassungsname and WeitereBeobachter are written here, after Date_Changed, although
            ' ReadFromRegistry reads them right after Erfassungstyp.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Erfassungsname", Erfassungsname)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "WeitereBeobachter", WeitereBeobachter)

            ' From Masse to Zentrale, the write order matches both the read order and the order in
            ' which the properties are declared.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Masse", Masse)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "LenDaumen", LenDaumen)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "LenUnterarm", LenUnterarm)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Len5Finger", Len5Finger)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Geburt", Geburt)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Alter", Alter)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Lebensalter", Lebensalter)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "ID_Geschlecht", ID_Geschlecht)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "ID_UnklareMeldung", ID_UnklareMeldung)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Publiziert", Flag_Publiziert)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Flag_Benachrichtigt", Flag_Benachrichtigt)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Aktenzeichen", Aktenzeichen)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Zentrale", Zentrale)

            ' The four unprefixed flags are written before their ww counterparts, as in the read.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Zeitdifferenz", Zeitdifferenz)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Tagesdifferenz", Tagesdifferenz)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Flugstrecke", Flugstrecke)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Flugrichtung", Flugrichtung)

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "wwZeitdifferenz", wwZeitdifferenz)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "wwTagesdifferenz", wwTagesdifferenz)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "wwFlugstrecke", wwFlugstrecke)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "wwFlugrichtung", wwFlugrichtung)

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Koerperseite", Koerperseite)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Verletzung", Verletzung)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "AktuellerZustand", AktuellerZustand)

            ' These are the final two writes, so when Store returns True, both have been saved
            ' with their current property values.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "BatBase_Biotop", BatBase_Biotop)
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "Habitat", Habitat)

            ' True means every write finished. On an exception, the writes already done stay in
            ' the store and the rest are skipped. The store can then hold new values for some keys
            ' and older values for the others.
            Return True
        Catch ex As Exception
            ' As in ReadFromRegistry, the exception is swallowed and only False reaches the
            ' caller.
            Return False
        End Try

    End Function

#End Region

#Region "Class Init"

    ''' <summary>
    ''' Creating the object reads the saved flags at once. If Application is Nothing, the read
    ''' returns False and the initializers stay in effect until the Application property is set.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        ' The class names no base type, so this calls the Object constructor, which does no setup
        ' of its own before _App is assigned.
        MyBase.New()

        ' Inside this constructor the name Application means the parameter, not the property. This
        ' assignment therefore bypasses the property setter and its reload, which is why LoadData
        ' is called explicitly on the next line.
        _App = Application
        ' The Boolean result is discarded, so the constructor completes normally even when a read
        ' throws. The failure shows only as flags that kept their initializers from the failing
        ' key onward.
        Call LoadData()

    End Sub

#End Region


End Class
