Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports Syncfusion.Windows.Forms.Grid.Grouping

Partial Public Class frmAssiExportHabidesPlus
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Private _IsInit As Boolean = False

    ' Speicherung zutrefffender Aktionsarten im Stapel von Individuals_real
    Private _Individuals_Real As New Dictionary(Of Integer, Integer)

    ' Eigenschaften zur Speicherung der ausgefüllten Karteikartenebenen
    Private _IDs_Art As New List(Of Integer)
    ''' <summary>
    ''' These lists, like _IDs_Art above, start empty, so an ID getter returns Nothing only after a
    ''' caller has assigned Nothing.
    ''' </summary>
    Private _IDs_Regionen As New List(Of Integer)
    Private _IDs_Grund As New List(Of Integer)
    Private _IDs_Begruendung As New List(Of Integer)
    Private _IDs_Taetigkeit As New List(Of Integer)
    Private _IDs_WeitereTaetigkeit As New List(Of Integer)
    Private _IDs_Methoden As New List(Of Integer)
    Private _IDs_Befoerderungsmittel As New List(Of Integer)

    ' Nachträgliches Erzeugen des ContextMenu zur Vermeidung ungewollten Neukompilierens beim Designeraufruf
    Private WithEvents _ContextMenu As ContextMenuStrip = New ContextMenuStrip

#Region "Eigenschaften"

    ''' <summary>
    ''' MultiBase Anwendungsklasse
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' The setter does not compare against the current value. Every assignment, even of the
            ' same instance, reruns Init and RefreshDesign below.
            _App = value

            ' Initialisierungen bei Setzen der Anwendung (erst hier ist die _App gesetzt)
            Init()
            ' Same order as in the constructor, Init first and then RefreshDesign.
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Dateiname (ohne Pfad, ohne Endung)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Filename As String
        Get
            Return Me.txtFileName.Value.Trim
        End Get
        Set(value As String)
            ' The setter calls Trim on the value, so Nothing must not be passed in. The getter
            ' trims as well, so leading and trailing blanks never reach the caller; every trimmed
            ' string property below keeps these rules.
            Me.txtFileName.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Liste mit IDs der Arten aus der Karteikarte
    ''' </summary>
    ''' <returns>Liste mit IDs</returns>
    ''' <remarks></remarks>
    Public Property IDs_Art As List(Of Integer)
        Get
            ' Returns the live list, not a copy. A caller that adds or removes IDs changes this
            ' form's state directly.
            Return _IDs_Art
        End Get
        Set(value As List(Of Integer))
            ' Stores the caller's list itself, so later changes to that list show up here. Nothing
            ' is stored as given, and the getter then returns Nothing.
            _IDs_Art = value
        End Set
    End Property

    ''' <summary>
    ''' Liste mit Regionen-IDs aus der Karteikarte
    ''' </summary>
    ''' <returns>Liste mit IDs</returns>
    ''' <remarks></remarks>
    Public Property IDs_Regionen As List(Of Integer)
        Get
            Return _IDs_Regionen
        End Get
        Set(value As List(Of Integer))
            _IDs_Regionen = value
        End Set
    End Property

    ''' <summary>
    ''' Liste mit Gruende-IDs aus der Karteikarte
    ''' </summary>
    ''' <returns>Liste mit IDs</returns>
    ''' <remarks></remarks>
    Public Property IDs_Grund As List(Of Integer)
        Get
            Return _IDs_Grund
        End Get
        Set(value As List(Of Integer))
            _IDs_Grund = value
        End Set
    End Property

    ''' <summary>
    ''' Liste mit WeitereTaetigkeiten-IDs aus der Karteikarte
    ''' </summary>
    ''' <returns>Liste mit IDs</returns>
    ''' <remarks></remarks>
    Public Property IDs_WeitereTaetigkeit As List(Of Integer)
        Get
            Return _IDs_WeitereTaetigkeit
        End Get
        Set(value As List(Of Integer))
            _IDs_WeitereTaetigkeit = value
        End Set
    End Property

    ''' <summary>
    ''' Liste mit Methoden-IDs aus der Karteikarte
    ''' </summary>
    ''' <returns>Liste mit IDs</returns>
    ''' <remarks></remarks>
    Public Property IDs_Methoden As List(Of Integer)
        Get
            Return _IDs_Methoden
        End Get
        Set(value As List(Of Integer))
            _IDs_Methoden = value
        End Set
    End Property

    ''' <summary>
    ''' Liste mit Befoerderungsmittel-IDs aus der Karteikarte
    ''' </summary>
    ''' <returns>Liste mit IDs</returns>
    ''' <remarks></remarks>
    Public Property IDs_Befoerderungsmittel As List(Of Integer)
        Get
            Return _IDs_Befoerderungsmittel
        End Get
        Set(value As List(Of Integer))
            _IDs_Befoerderungsmittel = value
        End Set
    End Property

    ''' <summary>
    ''' Liste mit Begruendung-IDs aus der Karteikarte
    ''' </summary>
    ''' <returns>Liste mit IDs</returns>
    ''' <remarks></remarks>
    Public Property IDs_Begruendung As List(Of Integer)
        Get
            Return _IDs_Begruendung
        End Get
        Set(value As List(Of Integer))
            _IDs_Begruendung = value
        End Set
    End Property

    ''' <summary>
    ''' Liste mit Taetigkeiten-IDs aus der Karteikarte
    ''' </summary>
    ''' <returns>Liste mit IDs</returns>
    ''' <remarks></remarks>
    Public Property IDs_Taetigkeit As List(Of Integer)
        Get
            Return _IDs_Taetigkeit
        End Get
        Set(value As List(Of Integer))
            _IDs_Taetigkeit = value
        End Set
    End Property

    ''' <summary>
    ''' Referenznummer
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Referenznummer As String
        Get
            Return Me.txtReferenznummer.Value.Trim
        End Get
        Set(value As String)
            ' Same precondition as Filename: a Nothing value makes Trim throw before the field is
            ' touched.
            Me.txtReferenznummer.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Referenznummer Kreis
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ReferenznummerUser As String
        Get
            Return Me.txtReferenznummerUser.Value.Trim
        End Get
        Set(value As String)
            Me.txtReferenznummerUser.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Behörde
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Behoerde As String
        Get
            Return Me.txtBehoerde.Value.Trim
        End Get
        Set(value As String)
            Me.txtBehoerde.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Gültig von und Gültig bis
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GueltigVon As Date?
        Get
            ' Empty or unparseable text yields Nothing instead of an exception. CDate parses with
            ' the current culture, so the day-first text written by the setter reads back as the
            ' same date only where that culture accepts day.month.year order.
            If Not IsDate(Me.txtGueltigVon.Value) Then Return Nothing
            Return CDate(Me.txtGueltigVon.Value)
        End Get
        Set(value As Date?)
            If value.HasValue Then
                ' Writes a two-digit day and month and a four-digit year, separated by dots.
                Me.txtGueltigVon.Value = value.Value.ToString("dd.MM.yyyy")
            Else
                ' Nothing clears the field, and the getter then reads the blank field back as
                ' Nothing.
                Me.txtGueltigVon.Value = ""
            End If
        End Set
    End Property

    Public Property GueltigBis As Date?
        Get
            ' Same rules as GueltigVon; each date is read on its own, and neither is compared with
            ' the other here.
            If Not IsDate(Me.txtGueltigBis.Value) Then Return Nothing
            Return CDate(Me.txtGueltigBis.Value)
        End Get
        Set(value As Date?)
            If value.HasValue Then
                Me.txtGueltigBis.Value = value.Value.ToString("dd.MM.yyyy")
            Else
                Me.txtGueltigBis.Value = ""
            End If
        End Set
    End Property

    Public Property UserID As String
        Get
            Return Me.txtUserID.Value.Trim
        End Get
        Set(value As String)
            Me.txtUserID.Value = value.Trim
        End Set
    End Property

    Public Property AllBirdSpecies As Boolean
        Get
            Return Me.chkAllBirdSpecies.Checked
        End Get
        Set(value As Boolean)
            Me.chkAllBirdSpecies.Checked = value
        End Set
    End Property

    Public Property IsSensible As Boolean
        Get
            Return Me.chkIsSensible.Checked
        End Get
        Set(value As Boolean)
            Me.chkIsSensible.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Lagebeschreibung
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Lagebeschreibung As String
        Get
            ' KryptonTextBox fields are read and written through Text, the Eingabe fields through
            ' Value. The matching member has to change along with the control type.
            Return Me.txtLage.Text.Trim
        End Get
        Set(value As String)
            Me.txtLage.Text = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Rechtliche Begründung
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RechtlicheBegruendung As String
        Get
            Return Me.txtBegruendung.Text.Trim
        End Get
        Set(value As String)
            Me.txtBegruendung.Text = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Anforderung: geringe begrenzte Anzahl
    ''' </summary>
    ''' <returns>Inhalt oder Leeren String zurück</returns>
    ''' <remarks></remarks>
    Public Property AnforderungGeringeBegrenzteAnzahl As String
        Get
            Return txtGeringeBegrenzteAnzahl.Value.Trim
        End Get
        Set(value As String)
            txtGeringeBegrenzteAnzahl.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Anforderung: Anwendung selektiv
    ''' </summary>
    ''' <returns>Inhalt oder Leeren String zurück</returns>
    ''' <remarks></remarks>
    Public Property AnforderungAnwendungSelektiv As String
        Get
            Return txtAnwendungSelektiv.Value.Trim
        End Get
        Set(value As String)
            txtAnwendungSelektiv.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Anforderung: ueberwachte Bedingungen
    ''' </summary>
    ''' <returns>Inhalt oder Leeren String zurück</returns>
    ''' <remarks></remarks>
    Public Property AnforderungUeberwachteBedingungen As String
        Get
            Return txtUeberwachteBedingungen.Value.Trim
        End Get
        Set(value As String)
            txtUeberwachteBedingungen.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Taetigkeit weitere Angaben
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TaetigkeitWeitereAngaben As String
        Get
            Return Me.txtTaetigkeitWeitereAngaben.Text.Trim
        End Get
        Set(value As String)
            Me.txtTaetigkeitWeitereAngaben.Text = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Methode
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MethodeWeiteres As String
        Get
            Return Me.txtMethodeWeiteres.Text.Trim
        End Get
        Set(value As String)
            Me.txtMethodeWeiteres.Text = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Real -> Anzahl -> Andere
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlRealAndere As String
        Get
            ' Unlike the numeric counts, Andere stays free text. It is never parsed, so no 0 is
            ' substituted for it.
            Return Me.txtAnzahlRealAndere.Value.Trim
        End Get
        Set(value As String)
            Me.txtAnzahlRealAndere.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Only mirrors the checkbox. The real count fields are neither cleared nor checked by this
    ''' property.
    ''' </summary>
    Public Property AnzahlRealNoValues As Boolean
        Get
            Return Me.chkAnzahlRealNoValues.Checked
        End Get
        Set(value As Boolean)
            Me.chkAnzahlRealNoValues.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Real -> Anzahl -> Begründung
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlRealBegruendung As String
        Get
            Return Me.txtAnzahlRealBegruendung.Text.Trim
        End Get
        Set(value As String)
            Me.txtAnzahlRealBegruendung.Text = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Real -> Anzahl -> Brutstaetten
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlRealBrutstaetten As Integer
        Get
            ' Empty text or text that IsNumber rejects reads as 0, and the setter writes 0 as an
            ' empty field. So an unfilled field and a zero cannot be told apart: setting 0 shows
            ' "", and reading "" gives 0.
            If IsNumber(Me.txtAnzahlRealBrutstaetten.Value.Trim) Then Return CInt(Me.txtAnzahlRealBrutstaetten.Value.Trim) Else Return 0
        End Get
        Set(value As Integer)
            ' A nonzero value is written as the number, for example 12 shows 12, while 0 clears
            ' the field. Every other count property below follows this same rule.
            If value = 0 Then Me.txtAnzahlRealBrutstaetten.Value = "" Else Me.txtAnzahlRealBrutstaetten.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Real -> Anzahl -> Eier
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlRealEier As Integer
        Get
            If IsNumber(Me.txtAnzahlRealEier.Value.Trim) Then Return CInt(Me.txtAnzahlRealEier.Value.Trim) Else Return 0
        End Get
        Set(value As Integer)
            If value = 0 Then Me.txtAnzahlRealEier.Value = "" Else Me.txtAnzahlRealEier.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Real -> Anzahl -> Individuen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlRealIndividuen As Integer
        Get
            If IsNumber(Me.txtAnzahlRealIndividuen.Value.Trim) Then Return CInt(Me.txtAnzahlRealIndividuen.Value.Trim) Else Return 0
        End Get
        Set(value As Integer)
            If value = 0 Then Me.txtAnzahlRealIndividuen.Value = "" Else Me.txtAnzahlRealIndividuen.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Real -> Anzahl -> Nester
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlRealNester As Integer
        Get
            If IsNumber(Me.txtAnzahlRealNester.Value.Trim) Then Return CInt(Me.txtAnzahlRealNester.Value.Trim) Else Return 0
        End Get
        Set(value As Integer)
            If value = 0 Then Me.txtAnzahlRealNester.Value = "" Else Me.txtAnzahlRealNester.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Real -> Anzahl -> Rastplaetze
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlRealRastplaetze As Integer
        Get
            If IsNumber(Me.txtAnzahlRealRastplaetze.Value.Trim) Then Return CInt(Me.txtAnzahlRealRastplaetze.Value.Trim) Else Return 0
        End Get
        Set(value As Integer)
            If value = 0 Then Me.txtAnzahlRealRastplaetze.Value = "" Else Me.txtAnzahlRealRastplaetze.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Max -> Anzahl -> Andere
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlMaxAndere As String
        Get
            ' Free text like AnzahlRealAndere, returned only trimmed and never converted to a
            ' number.
            Return Me.txtAnzahlMaxAndere.Value.Trim
        End Get
        Set(value As String)
            Me.txtAnzahlMaxAndere.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Only mirrors the checkbox, like AnzahlRealNoValues; the maximum count fields keep whatever
    ''' they hold.
    ''' </summary>
    Public Property AnzahlMaxNoValues As Boolean
        Get
            Return Me.chkAnzahlMaxNoValues.Checked
        End Get
        Set(value As Boolean)
            Me.chkAnzahlMaxNoValues.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Max -> Anzahl -> Begründung
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlMaxBegruendung As String
        Get
            Return Me.txtAnzahlMaxBegruendung.Text.Trim
        End Get
        Set(value As String)
            Me.txtAnzahlMaxBegruendung.Text = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Max -> Anzahl -> Brutstaetten
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlMaxBrutstaetten As Integer
        Get
            ' The maximum counts use the same rule as the real counts: empty or non-numeric text
            ' reads as 0, and 0 is written as an empty field.
            If IsNumber(Me.txtAnzahlMaxBrutstaetten.Value.Trim) Then Return CInt(Me.txtAnzahlMaxBrutstaetten.Value.Trim) Else Return 0
        End Get
        Set(value As Integer)
            If value = 0 Then Me.txtAnzahlMaxBrutstaetten.Value = "" Else Me.txtAnzahlMaxBrutstaetten.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Max -> Anzahl -> Eier
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlMaxEier As Integer
        Get
            If IsNumber(Me.txtAnzahlMaxEier.Value.Trim) Then Return CInt(Me.txtAnzahlMaxEier.Value.Trim) Else Return 0
        End Get
        Set(value As Integer)
            If value = 0 Then Me.txtAnzahlMaxEier.Value = "" Else Me.txtAnzahlMaxEier.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Max -> Anzahl -> Individuen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlMaxIndividuen As Integer
        Get
            If IsNumber(Me.txtAnzahlMaxIndividuen.Value.Trim) Then Return CInt(Me.txtAnzahlMaxIndividuen.Value.Trim) Else Return 0
        End Get
        Set(value As Integer)
            If value = 0 Then Me.txtAnzahlMaxIndividuen.Value = "" Else Me.txtAnzahlMaxIndividuen.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Max -> Anzahl -> Nester
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlMaxNester As Integer
        Get
            If IsNumber(Me.txtAnzahlMaxNester.Value.Trim) Then Return CInt(Me.txtAnzahlMaxNester.Value.Trim) Else Return 0
        End Get
        Set(value As Integer)
            If value = 0 Then Me.txtAnzahlMaxNester.Value = "" Else Me.txtAnzahlMaxNester.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Max -> Anzahl -> Rastplaetze
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AnzahlMaxRastplaetze As Integer
        Get
            If IsNumber(Me.txtAnzahlMaxRastplaetze.Value.Trim) Then Return CInt(Me.txtAnzahlMaxRastplaetze.Value.Trim) Else Return 0
        End Get
        Set(value As Integer)
            If value = 0 Then Me.txtAnzahlMaxRastplaetze.Value = "" Else Me.txtAnzahlMaxRastplaetze.Value = value
        End Set
    End Property

    ''' <summary>
    ''' Checks -> Berner Abkommen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ChecksBernerAbkommen As Boolean
        Get
            Return Me.chkBernerAbkommen.Checked
        End Get
        Set(value As Boolean)
            Me.chkBernerAbkommen.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Checks -> VSRL
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ChecksVSRL As Boolean
        Get
            Return Me.chkVSRL.Checked
        End Get
        Set(value As Boolean)
            Me.chkVSRL.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Checks -> keine Alternative
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ChecksKeineAlternative As Boolean
        Get
            Return Me.chkKeineAlternative.Checked
        End Get
        Set(value As Boolean)
            Me.chkKeineAlternative.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Checks -> nicht schaedlich
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ChecksNichtSchaedlich As String
        Get
            Return Me.txtNichtSchaedlich.Value.Trim
        End Get
        Set(value As String)
            Me.txtNichtSchaedlich.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Checks -> Alternativen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ChecksAlternativen As String
        Get
            Return Me.txtAlternativen.Value.Trim
        End Get
        Set(value As String)
            Me.txtAlternativen.Value = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Bemerkungen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Bemerkungen As String
        Get
            Return Me.txtBemerkungen.Text.Trim
        End Get
        Set(value As String)
            Me.txtBemerkungen.Text = value.Trim
        End Set
    End Property

    ''' <summary>
    ''' Kontrollen
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Kontrollen As String
        Get
            Return Me.txtKontrollen.Text.Trim
        End Get
        Set(value As String)
            Me.txtKontrollen.Text = value.Trim
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The parameter named Application hides the property of the same name inside this constructor.
    ''' The assignment below therefore goes straight to _App without running the property setter, so
    ''' Init and RefreshDesign run only once here.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Initialisierungen nach Aufruf des Initializecomponents (ansonsten gibt es diverse Zugriffsfehler auf die Komponenten)
        _App = Application
        ' Init and RefreshDesign come after _App is assigned and after InitializeComponent.
        ' Setting the Application property later runs both of them again.
        Init()
        RefreshDesign()

    End Sub

End Class
