' Holds the setup, cancel flag and result counters for an edit run over observation records, and
' answers per-field questions about those records. The run's records are given as a list of GUID
' strings, and each string is normalised as soon as the list is assigned. The clsApplication
' passed to the constructor is stored before any other member needs it. The cancel flag and
' AllowEditField both reach through it, so neither can be used before construction finishes. The
' counters, messages and error list start empty and are meant to be read once an operation has
' finished. The field methods are plain lookups on clsEnums.eEditDataField: whether a field may be
' edited for the running application type, its German caption, whether its lock status can be
' disabled, and whether it is a memo field.
Partial Public Class clsBeobachtungenEdit


#Region "Eigene Class-Variablen"
    ''' <summary>
    ''' Declared WithEvents so that methods with Handles clauses on _App can receive events from
    ''' whichever application object is currently assigned. Reassigning the field through the
    ''' Application property moves that event wiring to the new object.
    ''' </summary>
    Private WithEvents _App As clsApplication
    ''' <summary>
    ''' Counts calls to the private DoEvents wrapper so that the Windows message queue is only
    ''' pumped every so often, not on every call.
    ''' </summary>
    Private _DoEventsCounter As Integer = 0
#End Region

#Region "Steuerung des Arbeitsvorganges (InfoForm / ProgressBar) aus der Anwendung"
    ''' <summary>
    ''' Raised to hand progress details to whatever InfoForm or progress bar the caller has
    ''' attached. The delegate type fixes the payload.
    ''' </summary>
    Public Event Progress_SetProgressData As Progress_SetProgressDataEventHandler

    ''' <summary>
    ''' Raised once per unit of work so an attached progress display can advance by one step.
    ''' </summary>
    Public Event Progress_PerformProgressStep As Progress_PerformProgressStepEventHandler

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this flag also copies the value to both the EditableItems and the LockItems
    ''' collections, so work running in those collections sees the request too. Application and its
    ''' NetObjects must therefore be set before the setter runs, or it throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Property SaveDataCancelRequested() As Boolean
        Get
            Return _SaveDataCancelRequested
        End Get
        Set(value As Boolean)
            _SaveDataCancelRequested = value
            ' The local field is set first, so the getter already reports the new value even if
            ' one of the two propagating assignments throws.
            Application.NetObjects.EditableItems.CancelRequested = value
            Application.NetObjects.LockItems.CancelRequested = value
        End Set
    End Property
    Private _SaveDataCancelRequested As Boolean = False
#End Region

#Region "common"
    ''' <summary>
    ''' The setter keeps a reference to the caller's list and rewrites its entries in place, so the
    ''' caller's own list is changed as well. The getter returns that same live list. Assigning
    ''' Nothing throws when Count is read.
    ''' </summary>
    Public Property GUID_Daten() As List(Of String)
        Get
            Return _GUID_Daten
        End Get
        Set(ByVal Value As List(Of String))
            _GUID_Daten = Value
            Dim i As Integer
            ' Each entry is replaced at its own index by the output of FormatGUID_Std, so the
            ' count and order stay the same. Walking backwards makes no difference because nothing
            ' is removed. An empty list runs zero iterations.
            For i = _GUID_Daten.Count - 1 To 0 Step -1
                _GUID_Daten(i) = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std((_GUID_Daten.Item(i)))
            Next
        End Set
    End Property
    Private _GUID_Daten As New List(Of String)
    Private _IsRaiseErrorAsExceptionTemp As Boolean

    ''' <summary>
    ''' Pumps the message queue on one call out of every 31. For example, calls 1 to 30 raise the
    ''' counter to 30 and do nothing, while call 31 raises it to 31, which is above 30, so it pumps
    ''' and resets to 0. The UI stays responsive during long loops without the cost of pumping on
    ''' every record.
    ''' </summary>
    Private Sub DoEvents()
        _DoEventsCounter += 1
        If _DoEventsCounter > 30 Then
            System.Windows.Forms.Application.DoEvents()
            _DoEventsCounter = 0
        End If
    End Sub

#End Region

#Region "Properties für den Abschlussbericht am Ende eines Arbeitsvorganges"
    ''' <summary>
    ''' Created together with the instance and never cleared by the constructor, so each operation
    ''' should use a fresh instance if it needs an empty error list.
    ''' </summary>
    Public Property Errors() As New List(Of String)
    Public Property ResultMessage() As String
    ''' <summary>
    ''' These counters, down to Count_Excluded_GUID_Daten_In_Service, start at zero and feed the
    ''' final report. Count_Excluded sits beside the more specific Count_Excluded_GUID_Daten_*
    ''' counters, which each name one reason.
    ''' </summary>
    Public Property Count_Error As Integer
    Public Property Count_Updated As Integer
    Public Property Count_Excluded As Integer
    Public Property Count_Excluded_GUID_Daten_Wrong_Kategorie As Integer
    Public Property Count_Excluded_GUID_Daten_Locked As Integer
    Public Property Count_Excluded_GUID_Daten_NoRight As Integer
    Public Property Count_Excluded_GUID_Daten_GUID_Group As Integer
    Public Property Count_Excluded_GUID_Daten_GUID_Ort As Integer
    Public Property Count_Excluded_GUID_Daten_No_GUID_Ort As Integer
    Public Property Count_Excluded_GUID_Daten_InValid_ID_Art As Integer
    Public Property Count_Excluded_GUID_Daten_InValid_ID_Ortstyp As Integer
    Public Property Count_Excluded_GUID_Daten_In_Service As Integer
    ''' <summary>
    ''' Starts as Nothing, so readers must allow for no Fundpunkt having been chosen.
    ''' </summary>
    Public Property New_Fundpunkt As clsFundpunkt
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Public Property New_Raster As String
    Private Property Last_Update_Count As Integer

#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' The parameter named Application hides the property inside this constructor, so the last line
    ''' uses Me.Application to store the parameter. Every counter is reset explicitly before the
    ''' application object is assigned.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        ResultMessage = ""
        Count_Error = 0
        Count_Updated = 0
        Count_Excluded = 0
        Count_Excluded_GUID_Daten_Wrong_Kategorie = 0
        Count_Excluded_GUID_Daten_Locked = 0
        Count_Excluded_GUID_Daten_NoRight = 0
        Count_Excluded_GUID_Daten_GUID_Group = 0
        Count_Excluded_GUID_Daten_GUID_Ort = 0
        Count_Excluded_GUID_Daten_No_GUID_Ort = 0
        Count_Excluded_GUID_Daten_InValid_ID_Art = 0
        Count_Excluded_GUID_Daten_InValid_ID_Ortstyp = 0
        Count_Excluded_GUID_Daten_In_Service = 0

        Me.New_Fundpunkt = Nothing
        Me.New_Raster = ""
        Me.Application = Application
    End Sub
#End Region

#Region "Methoden zur Prüfung und Übersetzung der Property-Felder"
    ''' <summary>
    ''' Any field that reaches the end of the Select, whether it is listed without a rule or not
    ''' listed at all, is editable. For example, Anzahl_Adult returns False when AppType is Home,
    ''' but on any other application type it falls through to True.
    ''' </summary>
    Public Function AllowEditField(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            ' The thirteen detailed count fields, from Anzahl_Adult to Anzahl_Wiederfund_Weiblich,
            ' are locked only for the Home application type.
            Case clsEnums.eEditDataField.Anzahl_Adult
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Bluehend
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Adult
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Gesamt
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Juvenil
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Juvenil
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Maennlich
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_NichtBluehend
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Totfund_Adult
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Totfund_Juvenil
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Weiblich
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Wiederfund_Maennlich
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False
            Case clsEnums.eEditDataField.Anzahl_Wiederfund_Weiblich
                If Application.Version.AppType = clsEnums.eAppType.Home Then Return False

            ' Besitzer is the reverse case: it is editable only on Server and blocked on Home and
            ' on every other type.
            Case clsEnums.eEditDataField.Besitzer
                If Application.Version.AppType <> clsEnums.eAppType.Server Then Return False
            ' The observation-type, group-observation and calculation-status fields are refused on
            ' every application type, whatever else is configured.
            Case clsEnums.eEditDataField.Beobachtungstyp_Negativ
                Return False
            Case clsEnums.eEditDataField.Beobachtungstyp_NichtKartiert
                Return False
            Case clsEnums.eEditDataField.Beobachtungstyp_Positiv
                Return False
            Case clsEnums.eEditDataField.Gruppenbeobachtung_Einzelbeobachtungen
                Return False
            Case clsEnums.eEditDataField.Gruppenbeobachtung_Gruppe
                Return False
            Case clsEnums.eEditDataField.DataValid
                Return False
            Case clsEnums.eEditDataField.DataValidAll
                Return False
            Case clsEnums.eEditDataField.KorrekturDataValid
                Return False
            Case clsEnums.eEditDataField.DruckstatusValid
                Return False

            ' These cases have empty bodies, so they leave the Select and reach Return True. They
            ' behave exactly like fields that are not listed at all.
            Case clsEnums.eEditDataField.Anzahl
            Case clsEnums.eEditDataField.Unterarmlaenge
            Case clsEnums.eEditDataField.Finger5laenge
            Case clsEnums.eEditDataField.Daumenlaenge
        End Select

        Return True

    End Function

    ''' <summary>
    ''' Maps each edit field to the German label shown to the user. Several fields have qualified
    ''' labels, such as the calculation-status variants that are told apart by their bracketed
    ''' suffix.
    ''' </summary>
    Public Function EditDataFieldCaption(ByVal Field As clsEnums.eEditDataField) As String
        Select Case Field
            Case clsEnums.eEditDataField.Beobachter
                Return "Beobachter"
            Case clsEnums.eEditDataField.Bestimmer
                Return "Bestimmer"
            Case clsEnums.eEditDataField.Besitzer
                Return "Besitzer"
            Case clsEnums.eEditDataField.Bemerkung
                Return "Bemerkung"
            Case clsEnums.eEditDataField.Anzahl
                Return "Anzahl"
            Case clsEnums.eEditDataField.Anzahl_Max
                Return "Anzahl (Maximum)"
            Case clsEnums.eEditDataField.Genauigkeit_Anzahl
                Return "Genauigkeit (Anzahl)"
            Case clsEnums.eEditDataField.Genauigkeit_Datum
                Return "Genauigkeit (Datum)"
            Case clsEnums.eEditDataField.Nachweissicherheit
                Return "Nachweissicherheit"
            Case clsEnums.eEditDataField.Nachweissicherheit_Erstbewertung
                Return "Nachweissicherheit (Erstbewertung)"
            Case clsEnums.eEditDataField.Anzahl_Adult
                Return "Anzahl adult"
            Case clsEnums.eEditDataField.Anzahl_Bluehend
                Return "Anzahl blühend"
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Adult
                Return "Anzahl adult (geschätzt)"
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Gesamt
                Return "Anzahl gesamt (geschätzt)"
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Juvenil
                Return "Anzahl juvenil (geschätzt)"
            Case clsEnums.eEditDataField.Anzahl_Juvenil
                Return "Anzahl juvenil"
            Case clsEnums.eEditDataField.Anzahl_Maennlich
                Return "Anzahl männlich"
            Case clsEnums.eEditDataField.Anzahl_NichtBluehend
                Return "Anzahl nicht blühend"
            Case clsEnums.eEditDataField.Anzahl_Totfund_Adult
                Return "Anzahl adult (Totfund)"
            Case clsEnums.eEditDataField.Anzahl_Totfund_Juvenil
                Return "Anzahl juvenil (Totfund)"
            Case clsEnums.eEditDataField.Anzahl_Weiblich
                Return "Anzahl weiblich"
            Case clsEnums.eEditDataField.Anzahl_Wiederfund_Maennlich
                Return "Anzahl männlich (Wiederfunde)"
            Case clsEnums.eEditDataField.Anzahl_Wiederfund_Weiblich
                Return "Anzahl weiblich (Wiederfunde)"
            Case clsEnums.eEditDataField.AnzahlDetails
                Return "Details zur Anzahl"
            Case clsEnums.eEditDataField.Art
                Return "Art"
            Case clsEnums.eEditDataField.Negativnachweis
                Return "Negativnachweis"
            Case clsEnums.eEditDataField.NichtKartiert
                Return "Nicht Kartiert"
            Case clsEnums.eEditDataField.Atlas
                Return "Atlas"
            Case clsEnums.eEditDataField.Einheit
                Return "Einheit"
            Case clsEnums.eEditDataField.Herkunft
                Return "Herkunft"
            Case clsEnums.eEditDataField.Merkmal
                Return "Merkmal"
            Case clsEnums.eEditDataField.Nachweistyp
                Return "Nachweistyp"
            Case clsEnums.eEditDataField.Qualitaet
                Return "Qualität"
            Case clsEnums.eEditDataField.Quartiertyp
                Return "Quartiertyp"
            Case clsEnums.eEditDataField.Besatz
                Return "Besatz"
            Case clsEnums.eEditDataField.Revierstatus
                Return "Revierstatus"
            Case clsEnums.eEditDataField.Quelle
                Return "Quelle"
            Case clsEnums.eEditDataField.Reproduktion
                Return "Reproduktion"
            Case clsEnums.eEditDataField.Sammlung
                Return "Sammlung"
            Case clsEnums.eEditDataField.VerhaltenZustand
                Return "Verhalten/Zustand"
            Case clsEnums.eEditDataField.Herausgabegenauigkeit
                Return "Herausgabegenauigkeit"
            Case clsEnums.eEditDataField.Verwendung
                Return "Verwendung"
            Case clsEnums.eEditDataField.Synchronisation
                Return "Synchronisation"
            Case clsEnums.eEditDataField.WeitereBeobachter
                Return "Weitere Beobachter"
            Case clsEnums.eEditDataField.Habitat
                Return "Habitat"
            Case clsEnums.eEditDataField.BioTopBatBase
                Return "Biotop (BatBase)"
            Case clsEnums.eEditDataField.Zusatzmodul
                Return "Erweiterung"
            Case clsEnums.eEditDataField.Ortsbezeichnung
                Return "Ortsbezeichnung"
            Case clsEnums.eEditDataField.Toleranz
                Return "Toleranz"
            Case clsEnums.eEditDataField.Region
                Return "Region"
            Case clsEnums.eEditDataField.Hoehe
                Return "Höhe"
            Case clsEnums.eEditDataField.Biotop
                Return "Biotop"
            Case clsEnums.eEditDataField.Datum
                Return "Datum"
            Case clsEnums.eEditDataField.MonatJahr
                Return "Monat / Jahr"
            Case clsEnums.eEditDataField.OrtszuordnungBasisort
                Return "Ortszuordnung (Basisort)"
            Case clsEnums.eEditDataField.OrtszuordnungFest
                Return "Ortszuordnung (Feste Ortszuordnung)"
            Case clsEnums.eEditDataField.Allochthonie
                Return "Allochthonie"
            Case clsEnums.eEditDataField.Export
                Return "Exportmarkierung"
            Case clsEnums.eEditDataField.Filter
                Return "Filtermarkierung"
            Case clsEnums.eEditDataField.Alter
                Return "Alter"
            Case clsEnums.eEditDataField.Geschlecht
                Return "Geschlecht "
            Case clsEnums.eEditDataField.Fluegellaenge
                Return "Länge Flügel (mm)"
            Case clsEnums.eEditDataField.Teilfederlaenge
                Return "Länge Teilfeder (mm)"
            Case clsEnums.eEditDataField.Unterarmlaenge
                Return "Länge Unterarm (mm)"
            Case clsEnums.eEditDataField.Finger5laenge
                Return "Länge 5. Finger (mm)"
            Case clsEnums.eEditDataField.Daumenlaenge
                Return "Länge Daumen (mm)"
            Case clsEnums.eEditDataField.Fett
                Return "Fett"
            Case clsEnums.eEditDataField.Muskel
                Return "Muskel"
            Case clsEnums.eEditDataField.Durchgang
                Return "Durchgang"
            Case clsEnums.eEditDataField.Gewicht
                Return "Gewicht (g)"
            Case clsEnums.eEditDataField.Brutstatus
                Return "Brutstatus"
            Case clsEnums.eEditDataField.Fundstatus
                Return "Fundstatus"
            Case clsEnums.eEditDataField.Fundzustand
                Return "Fundzustand"
            Case clsEnums.eEditDataField.Fundursache
                Return "Fundursache"
            Case clsEnums.eEditDataField.B_Status_1
                Return "B-Status_1"
            Case clsEnums.eEditDataField.B_Status_3
                Return "B-Status_3"
            Case clsEnums.eEditDataField.B_Status_4
                Return "B-Status_4"
            Case clsEnums.eEditDataField.VerifikationRingnummer
                Return "Verifikation Ringnummer"
            Case clsEnums.eEditDataField.Bearbeitungsstatus
                Return "Bearbeitungsstatus"
            Case clsEnums.eEditDataField.Sonderkennzeichen
                Return "Sonderkennzeichen"
            Case clsEnums.eEditDataField.Sonderkennzeichen_Art
                Return "Sonderkennzeichen (Art)"
            Case clsEnums.eEditDataField.Sonderkennzeichen_Inhalt
                Return "Sonderkennzeichen (Inhalt)"
            Case clsEnums.eEditDataField.Fundpunkt
                Return "Fundpunkt"
            Case clsEnums.eEditDataField.DataValid
                Return "Berechnungsstatus (Flugstrecken)"
            Case clsEnums.eEditDataField.KorrekturDataValid
                Return "Berechnungsstatus (Fehlerprüfung)"
            Case clsEnums.eEditDataField.DruckstatusValid
                Return "Berechnungsstatus (Briefdruck)"
            Case clsEnums.eEditDataField.DataValidAll
                Return "Berechnungsstatus (alle)"
            Case clsEnums.eEditDataField.GeprueftAm
                Return "Geprüft am"
            Case clsEnums.eEditDataField.GeprueftVon
                Return "Geprüft von"
            Case clsEnums.eEditDataField.GeprueftInfo
                Return "Geprüft (Info)"
            Case clsEnums.eEditDataField.GeprueftAll
                Return "Geprüft (Alle Informationen)"
            Case clsEnums.eEditDataField.Substrat
                Return "Substrat"
            Case clsEnums.eEditDataField.Substratzustand
                Return "Substratzustand"
            Case clsEnums.eEditDataField.Deckungsgrad
                Return "Deckungsgrad"
            Case clsEnums.eEditDataField.Traegerbaum
                Return "Trägerbaum"
            Case clsEnums.eEditDataField.LiteraturMapping
                Return "Literaturzuordnung"
            Case clsEnums.eEditDataField.Ersteller
                Return "Ersteller"
            Case clsEnums.eEditDataField.ArtValid
                Return "Art (gültige Art verwenden)"
            ' Written on one line with a colon, but it behaves exactly like the other cases.
            Case clsEnums.eEditDataField.txtGefährdungskategorie : Return "Gefährdungskategorie"
            ' The value 0 matches no named field here and returns a "select a field" prompt, for
            ' use in a selector before anything has been chosen.
            Case 0
                Return "- Feld auswählen -"
        End Select

        ' Any field without a case, for example one added to the enum later, gets an empty caption
        ' instead of an exception.
        Return ""

    End Function

    ''' <summary>
    ''' Returns True for exactly eight fields: Qualitaet, Herausgabegenauigkeit, Verwendung, Filter
    ''' and the four Geprueft fields. Every other field, including the value 0, gives False.
    ''' </summary>
    Public Function CanDisbaleLockStatus(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.Qualitaet
                Return True
            Case clsEnums.eEditDataField.Herausgabegenauigkeit
                Return True
            Case clsEnums.eEditDataField.Verwendung
                Return True
            Case clsEnums.eEditDataField.Filter
                Return True
            Case clsEnums.eEditDataField.GeprueftAll
                Return True
            Case clsEnums.eEditDataField.GeprueftAm
                Return True
            Case clsEnums.eEditDataField.GeprueftVon
                Return True
            Case clsEnums.eEditDataField.GeprueftInfo
                Return True
        End Select

        Return False

    End Function


    ''' <summary>
    ''' Only Bemerkung counts as a memo field. Every other value returns False.
    ''' </summary>
    Public Function IsMemoField(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.Bemerkung
                Return True
        End Select
        Return False
    End Function

#End Region

End Class
