Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Data.Sql
Imports System.Data.SqlClient

''' <summary>
''' Control zur Anzeige der Pflichtfelder in der Eingabe (mit Checkboxen)
''' </summary>
Public Class ctlPflichtfelder
  Private _Options As clsRequiredFields = Nothing
  Private _App As clsApplication = Nothing
  Private _HasChanged As Boolean = False
  Private _NoToDo As Boolean = False
  Private _ReadSettings As Boolean = False

  ''' <summary>
  ''' Gibt bzw. setzt die Anwendung, die zur Verwaltung der Daten verwendet wird. 
  ''' </summary>
  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
      ' The first assignment creates the options object. Later assignments only rebind it, so
      ' edits already made to the options are kept.
      If (_Options Is Nothing) Then _Options = New clsRequiredFields(_App) Else _Options.Application = _App
    End Set
  End Property

  ''' <summary>
  ''' Gibt zurück, ob die Einstellungen seit dem letzten Speichern geändert wurden. 
  ''' </summary>
  Public ReadOnly Property HasChanged() As Boolean
    Get
      Return _HasChanged
    End Get
  End Property

  Public Sub New(ByVal Application As clsApplication)
    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Me.Application = Application

  End Sub

  Public Sub LoadData()
    ' Loads only once, so a later call keeps unsaved edits in the checkboxes.
    If (_ReadSettings) Then Exit Sub
    ' Suppresses the change handler while loading. Each handler call copies all checkboxes back
    ' into _Options, so a call now would overwrite options whose boxes are not loaded yet and
    ' would set _HasChanged.
    _NoToDo = True ' temporaer auf TRUE wg. checked changed-Ereignis

    chkDatum.Checked = _Options.Datum
    chkJahr.Checked = _Options.Jahr
    chkBeobachter.Checked = _Options.Beobachter
    chkBestimmer.Checked = _Options.Bestimmer
    chkQuelle.Checked = _Options.Quelle
    chkHerkunft.Checked = _Options.Herkunft
    chkHerausgabe.Checked = _Options.Herausgabe
    chkVerwendung.Checked = _Options.Verwendung
    chkOrt.Checked = _Options.Ortsbezeichnung
    chkKoordinaten.Checked = _Options.Koordinaten
    chkToleranz.Checked = _Options.Toleranz
    chkNachweistyp.Checked = _Options.Nachweistyp
    chkQualitaet.Checked = _Options.Qualitaet
    chkReproduktion.Checked = _Options.Reproduktion
    chkAnzahl.Checked = _Options.Anzahl
    chkEinheit.Checked = _Options.Einheit
    chkVerhalten.Checked = _Options.Verhalten
    chkGenauigkeitAnzahl.Checked = _Options.GenauigkeitAnzahl
    _NoToDo = False
    _ReadSettings = True

  End Sub

  ''' <summary>
  ''' Speichert die Einstellungen der Pflichtfelder in der Datenbank 
  ''' </summary>
  Public Sub Store()
    ' Without a change since loading, nothing is written to the database.
    If (_HasChanged) Then
      _Options.Store()
      _HasChanged = False
    End If
  End Sub

  ''' <summary>
  ''' aktualisiert die gespeicherten Pflichtfelder in der Datenbank, wenn sich der Wert in der Checkbox aendert  
  ''' </summary>
  Private Sub ControlChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDatum.CheckedChanged, chkJahr.CheckedChanged, chkBeobachter.CheckedChanged, chkBestimmer.CheckedChanged, chkQuelle.CheckedChanged, chkHerkunft.CheckedChanged, _
  chkHerausgabe.CheckedChanged, chkVerwendung.CheckedChanged, chkOrt.CheckedChanged, chkKoordinaten.CheckedChanged, chkToleranz.CheckedChanged, chkNachweistyp.CheckedChanged, chkQualitaet.CheckedChanged, chkReproduktion.CheckedChanged, chkAnzahl.CheckedChanged, chkEinheit.CheckedChanged, chkVerhalten.CheckedChanged, chkGenauigkeitAnzahl.CheckedChanged
    ' Any single box change writes the state of all eighteen boxes, so one handler serves every
    ' checkbox.
    If Not (_NoToDo) Then
      _HasChanged = True
      _Options.Datum = chkDatum.Checked
      _Options.Jahr = chkJahr.Checked
      _Options.Beobachter = chkBeobachter.Checked
      _Options.Bestimmer = chkBestimmer.Checked
      _Options.Quelle = chkQuelle.Checked
      _Options.Herkunft = chkHerkunft.Checked
      _Options.Herausgabe = chkHerausgabe.Checked
      _Options.Verwendung = chkVerwendung.Checked
      _Options.Ortsbezeichnung = chkOrt.Checked
      _Options.Koordinaten = chkKoordinaten.Checked
      _Options.Toleranz = chkToleranz.Checked
      _Options.Nachweistyp = chkNachweistyp.Checked
      _Options.Qualitaet = chkQualitaet.Checked
      _Options.Reproduktion = chkReproduktion.Checked
      _Options.Anzahl = chkAnzahl.Checked
      _Options.Einheit = chkEinheit.Checked
      _Options.Verhalten = chkVerhalten.Checked
      _Options.GenauigkeitAnzahl = chkGenauigkeitAnzahl.Checked
    End If
  End Sub

End Class
