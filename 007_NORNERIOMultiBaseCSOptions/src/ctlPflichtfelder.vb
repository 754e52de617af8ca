' A panel that shows sixteen required-field flags held by a clsRequiredFields object as checkboxes
' and writes the user's choices back to it. The Application setter creates that object, LoadData
' copies its flags into the checkboxes once, and every checkbox change copies all checkboxes back
' into it. Store then saves the object only when a change was recorded. The expected order is
' construction, LoadData, user edits, then Store.
Option Explicit On
Option Strict On

Public Class ctlPflichtfelder

  ''' <summary>
  ''' Created by the first Application assignment, which the constructor makes, so LoadData, Store
  ''' and ControlChanged find it set once the control exists.
  ''' </summary>
  Private _Options As clsRequiredFields = Nothing
  Private _App As BaseClasses.clsApplication = Nothing
  ''' <summary>
  ''' Set only by ControlChanged and never cleared here, so after one edit every later Store call
  ''' saves.
  ''' </summary>
  Private _HasChanged As Boolean = False
  ''' <summary>
  ''' Guard flag that is True while LoadData sets the checkboxes, so the CheckedChanged events this
  ''' raises are not taken as user edits.
  ''' </summary>
  Private _NoToDo As Boolean = False
  ''' <summary>
  ''' Makes LoadData run only once, so a second call cannot overwrite checkboxes the user has
  ''' already changed.
  ''' </summary>
  Private _ReadSettings As Boolean = False

#Region "Init..."
  ''' <summary>
  ''' Initialisiert ein neues Objekt
  ''' </summary>
  ''' <param name="Application">Liefert die App</param>
  Public Sub New(ByVal Application As BaseClasses.clsApplication)
    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    Me.Application = Application
  End Sub
#End Region

#Region "Properties"
  Public Property Application() As BaseClasses.clsApplication
    Get
      Application = _App
    End Get
    Set(ByVal value As BaseClasses.clsApplication)
      _App = value
      ' On the first assignment the options object is built for the application. Later assignments
      ' only hand the new application to the existing object, so flags already copied into it are
      ' kept.
      If _Options Is Nothing Then
        _Options = New clsRequiredFields(_App)
      Else
        _Options.Application = _App
      End If
    End Set
  End Property
  'gibt an ob Daten geändert wurden

  Public ReadOnly Property HasChanged() As Boolean
    Get
      HasChanged = _HasChanged
    End Get
  End Property
#End Region

#Region "LoadData..."
  ''' <summary>
  ''' Lädt die Daten in das Form
  ''' </summary>
  ''' <returns>True = Ok | False = Fehler</returns>
  Public Function LoadData() As Boolean
    Try
      ' A repeated call reports success without touching the checkboxes.
      If _ReadSettings = True Then Return True

      ' Assigning Checked raises CheckedChanged whenever the value differs. Without this flag,
      ' loading would set _HasChanged and cause a save even though the user changed nothing.
      _NoToDo = True

      'Datum
      Me.chkDatum.Checked = _Options.Datum
      'Monat/Jahr
      Me.chkJahr.Checked = _Options.Jahr
      'Beobachter
      Me.chkBeobachter.Checked = _Options.Beobachter
      'Bestimmer
      Me.chkBestimmer.Checked = _Options.Bestimmer
      'Quelle
      Me.chkQuelle.Checked = _Options.Quelle
      'Herkunft
      Me.chkHerkunft.Checked = _Options.Herkunft
      'Herausgabe
      Me.chkHerausgabe.Checked = _Options.Herausgabe
      'Verwendung
      Me.chkVerwendung.Checked = _Options.Verwendung
      'Ortsbezeichnung
      Me.chkOrt.Checked = _Options.Ortsbezeichnung
      'Koordinaten
      Me.chkKoordinaten.Checked = _Options.Koordinaten
      'Toleranz
      Me.chkToleranz.Checked = _Options.Toleranz
      'Nachweistyp
      Me.chkNachweistyp.Checked = _Options.Nachweistyp
      'Qualität
      Me.chkQualitaet.Checked = _Options.Qualitaet
      'Reproduktion
      Me.chkReproduktion.Checked = _Options.Reproduktion
      'Anzahl
      Me.chkAnzahl.Checked = _Options.Anzahl
      'Einheit
      Me.chkEinheit.Checked = _Options.Einheit

      _NoToDo = False
      ' Set only after every checkbox has been filled. A load that throws returns False from the
      ' catch, and the next call tries again.
      _ReadSettings = True
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function
#End Region

#Region "Store..."
  ''' <summary>
  ''' Speichert die Eingaben
  ''' </summary>
  ''' <returns>True = Ok | False = Fehler</returns>
  Public Function Store() As Boolean
    Try
      ' Only an edited panel reaches _Options.Store, and its result is passed on. For example,
      ' calling LoadData and then Store without clicking anything returns True and saves nothing.
      If _HasChanged = True Then Return _Options.Store()
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function
#End Region

#Region "ControlChanged..."
  ''' <summary>
  ''' Whichever checkbox raised the event, all sixteen values are copied, not only the sender's, so
  ''' the options object always matches the whole panel after any edit.
  ''' </summary>
  Private Sub ControlChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
                                                                                    chkDatum.CheckedChanged, _
                                                                                    chkJahr.CheckedChanged, _
                                                                                    chkBeobachter.CheckedChanged, _
                                                                                    chkBestimmer.CheckedChanged, _
                                                                                    chkQuelle.CheckedChanged, _
                                                                                    chkHerkunft.CheckedChanged, _
                                                                                    chkHerausgabe.CheckedChanged, _
                                                                                    chkVerwendung.CheckedChanged, _
                                                                                    chkOrt.CheckedChanged, _
                                                                                    chkKoordinaten.CheckedChanged, _
                                                                                    chkToleranz.CheckedChanged, _
                                                                                    chkNachweistyp.CheckedChanged, _
                                                                                    chkQualitaet.CheckedChanged, _
                                                                                    chkReproduktion.CheckedChanged, _
                                                                                    chkAnzahl.CheckedChanged, _
                                                                                    chkEinheit.CheckedChanged
    ' If a property assignment throws, the error is swallowed, and the flags before it stay copied
    ' while those after it keep their old values.
    Try
      ' Ignores the events that LoadData triggers while it fills the checkboxes.
      If _NoToDo = True Then Exit Sub
      'Option Flag setzen
      _HasChanged = True

      'Datum
      _Options.Datum = Me.chkDatum.Checked
      'Monat/Jahr
      _Options.Jahr = Me.chkJahr.Checked
      'Beobachter
      _Options.Beobachter = Me.chkBeobachter.Checked
      'Bestimmer
      _Options.Bestimmer = Me.chkBestimmer.Checked
      'Quelle
      _Options.Quelle = Me.chkQuelle.Checked
      'Herkunft
      _Options.Herkunft = Me.chkHerkunft.Checked
      'Herausgabe
      _Options.Herausgabe = Me.chkHerausgabe.Checked
      'Verwendung
      _Options.Verwendung = Me.chkVerwendung.Checked
      'Ortsbezeichnung
      _Options.Ortsbezeichnung = Me.chkOrt.Checked
      'Koordinaten
      _Options.Koordinaten = Me.chkKoordinaten.Checked
      'Toleranz
      _Options.Toleranz = Me.chkToleranz.Checked
      'Nachweistyp
      _Options.Nachweistyp = Me.chkNachweistyp.Checked
      'Qualität
      _Options.Qualitaet = Me.chkQualitaet.Checked
      'Reproduktion
      _Options.Reproduktion = Me.chkReproduktion.Checked
      'Anzahl
      _Options.Anzahl = Me.chkAnzahl.Checked
      'Einheit
      _Options.Einheit = Me.chkEinheit.Checked

    Catch ex As Exception 'Fehler -> tu nichts
    End Try
  End Sub
#End Region

End Class
