Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
Public Class frmEditReferenzMissingSpecies
    Inherits Standard.Controls.DevEx.frmBase

    ' Zweck: Artmeldung in der Referenz verarbeiten, indem die gemeldete Art einer
    ' vorhandenen Art zugeordnet wird oder ohne Art abgeschlossen wird. Der
    ' Dialog ist nicht modal und meldet sein Ergebnis über Ereignisse.
    ' Eingaben:
    '  - Vorhandene Art (optional): Die zugeordnete Art wird per Artensuche
    '    ausgewählt. Fehlt diese, wird die Meldung entweder nach Rückfrage
    '    ohne Art abgeschlossen oder nicht abgeschlossen, wenn der Anwender
    '    abbricht.
    '  - Bearbeiter-Kommentar: Pflichtangabe. Der Kommentar richtet sich an
    '    den Melder.
    ' Funktionen:
    '  - "Bearbeitung abschließen": Ruft das Serverprogramm auf, um die
    '    Artmeldung abzuschließen.
    '  - "Abbrechen": Soll die Bearbeitung der Artmeldung abbrechen, ohne
    '    dass sie abgeschlossen wird. Beachte, dass der Dialog nicht modal
    '    ist.

#Region " Declarations "

    ' Namen in der Registry
    Private Const cRegistryName As String = "Forms.frmEditReferenzMissingSpecies"

    ' Zwischenspeicher für die Klasse, in die dieser Dialog integriert ist.
    Private _App As clsApplication

    ' Der Referenz-Editor, der alle Funktionen für die Verarbeitung der
    ' Artmeldungen bereitstellt
    Private _RefEditor As clsReferenzEditor

    ' Meldedatensatz, der abgeschlossen werden soll
    Private _DataRecordMissingSpecies As DataRowView

    ' Der Dialog zum Auswählen der Art aus der Referenz; wird bei Bedarf
    ' erzeugt und bei FormClosed aufgeräumt.
    Private _Artensuche As frmSearchArt

    ' Ereignis "Dialog wurde mit OK geschlossen"
    Public Event CloseForm_OK()

    ' Ereignis "Dialog wurde abgebrochen"
    Public Event CloseForm_Cancel()

#End Region ' Declarations

#Region " Public Properties "

    <ComponentModel.Browsable(False)>
    Public Property DataRecordMissingSpecies As DataRowView
        ' Zweck: Datensatz der Artmeldung, der abgeschlossen werden soll.
        ' Setzen eines neuen Datensatzes befüllt die Felder neu, wenn der
        ' Dialog bereits sichtbar ist.
        Get
            Return _DataRecordMissingSpecies
        End Get
        Set(Value As DataRowView)
            _DataRecordMissingSpecies = Value
            ' Before the first Shown the fields are filled by the Shown handler, so setting the
            ' record while hidden only stores it.
            If Me.Visible Then
                FelderBelegen()
            End If
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Shadows Property Application As clsApplication
        ' Zweck: Standard-Wrapper für vom Hauptprogramm geöffnete Formulare
        ' Das Setzen von Nothing wird ignoriert.
        Get
            Return _App
        End Get
        Set(Obj As clsApplication)
            ' Assigning Nothing is ignored, so a later call cannot clear the application object
            ' used by FelderBelegen, Store and the species search.
            If Obj Is Nothing Then Exit Property
            _App = Obj
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        ' Zweck: Zwischenspeicher für den Referenz-Editor, der alle Funktionen
        ' für die Verarbeitung der Artmeldungen bereitstellt.
        Get
            Return _RefEditor
        End Get
        Set(Obj As clsReferenzEditor)
            _RefEditor = Obj
        End Set
    End Property

#End Region ' Public Properties

#Region " Formular "

    Public Sub New()
        ' Zweck: Initialisieren des Dialogs
        MyBase.New()
        ' Zwischenspeicher initialisieren
        _RefEditor = Nothing
        _DataRecordMissingSpecies = Nothing
        _Artensuche = Nothing
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' Zweck: Ergänzungen nach Initialisierung
        MyBase.OnLoad(e)
        ' Satz von Pflichtfeldern definieren
        Standard.Controls.DevEx.Pflichtfelder.Kennzeichnen(txtEditorBemerkung, True)
    End Sub

    Private Sub frmEditReferenzMissingSpecies_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Zweck: Dialog anzeigen
        FelderBelegen()
    End Sub

    Private Sub FelderBelegen()
        ' Zweck: Felder belegen
        If _DataRecordMissingSpecies Is Nothing Then Exit Sub
        ' Zustand initialisieren
        txtArt.Tag = Nothing
        txtArt.Value = ""
        txtEditorBemerkung.Value = ""
        ' Daten der gemeldeten Art anzeigen
        txtArtDeutsch.Value = NZ(_DataRecordMissingSpecies("Art_Deutsch"), "")
        txtArtWissenschaftlich.Value = NZ(_DataRecordMissingSpecies("Art_Wissenschaftlich"), "")
        txtAutor.Value = NZ(_DataRecordMissingSpecies("Autor"), "")
        txtBemerkungen.Value = NZ(_DataRecordMissingSpecies("Bemerkungen"), "")
        ' Bezeichnung der Kategorie ermitteln
        txtKategorie.Value = ""
        Dim ID As String = NZ(_DataRecordMissingSpecies("ID_Kategorie"), "")
        ' A numeric "0" means no category, so no lookup is made. Empty or non-numeric values, such
        ' as DBNull turned into "", also leave the field empty.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID) And ID.Trim() <> "0" Then
            txtKategorie.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Kategorie, ID, clsEnums.eSprache.Deutsch)
        End If
        ' Bezeichnung der Artengruppe ermitteln
        txtGruppe.Value = ""
        ID = NZ(_DataRecordMissingSpecies("ID_Gruppe"), "")
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID) And ID.Trim() <> "0" Then
            txtGruppe.Value = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Gruppe, ID, clsEnums.eSprache.Deutsch)
        End If
        ' Daten des Melders anzeigen
        txtUserEMail.Value = NZ(_DataRecordMissingSpecies("User_EMail"), "")
        txtUserName.Value = NZ(_DataRecordMissingSpecies("User_Name"), "")
        txtUserTelefon.Value = NZ(_DataRecordMissingSpecies("User_Telefon"), "")
        txtEditorBemerkung.MaxLength = 255
    End Sub

    ''' <summary>
    ''' Returns True only when the server reports success. Every False return raises no event, so
    ''' the dialog stays open with its input. The comment is checked before the species confirmation
    ''' is asked.
    ''' </summary>
    Private Function Store() As Boolean
        ' Zweck: Datensatz auf Server verarbeiten
        ' Hinweise:
        '  - Die Artmeldung kann jederzeit ohne vorhandene Art abgeschlossen
        '    werden. In diesem Fall wird der Nutzer gefragt, ob das so gewünscht
        '    ist.
        Dim ID_Art As Integer = 0
        ' Zunächst kontrollieren, ob ein Datensatz zur Verarbeitung vorhanden ist.
        ' Andernfalls kann der Server nicht aufgerufen werden. Dies sollte im
        ' normalen Betrieb nie passieren. Im Zweifel einfach die Funktion beenden.
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(_DataRecordMissingSpecies("ID_MissingSpecies"), "")) Then Return False
        ' Bearbeitungskommentar muss vorhanden sein
        If txtEditorBemerkung.Value.Trim() = "" Then
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Kein Kommentar angegeben",
                                                               "Um die Artmeldung abzuschließen, geben Sie einen " &
                                                               "Kommentar zu dieser Artmeldung für den Melder an.",
                                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            txtEditorBemerkung.FocusEditor()
            Return False
        End If
        ' Die ID der vorhandenen Art liegt im Tag, sofern die Art einer zur Art
        ' bekannten Art zugeordnet werden soll. Schlägt die Konvertierung fehl,
        ' ist die ID gleich Null und anschließend soll die Artmeldung ohne Art
        ' abgeschlossen werden.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Tag) Then ID_Art = CInt(txtArt.Tag)
        ' Falls keine Art ausgewählt wurde, die Meldung ggf. ohne Art abschließen
        If ID_Art = 0 Then
            ' Fragen, ob die gewünschte Bearbeitung tatsächlich ohne die Zuordnung
            ' einer vorhandenen Art abgeschlossen werden soll.
            If Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Me, "Artmeldung ohne Art abschließen?",
                                                                  "Sie haben keine vorhandene Art ausgewählt." & vbCrLf & vbCrLf &
                                                                  "Möchten Sie die Artmeldung wirklich ohne Art abschließen, " &
                                                                  "etwa weil die Meldung fehlerhaft war?",
                                                                  _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' OK, fortfahren
            Else
                ' Bearbeitung soll nicht ohne Art abgeschlossen werden. Kein Fehler.
                txtArt.FocusEditor()
                ' Declining is not treated as an error. No message is shown and focus moves to the
                ' species field so one can be picked.
                Return False
            End If
        End If
        ' Artmeldung verarbeiten
        Dim fSuccess As Boolean
        ' Stays empty unless the call throws, so a server that just returns False gets only the
        ' general message.
        Dim strFehlermeldung As String = ""
        Try
            ' ID_Art 0 closes the report without a species. The key passes the IsNumber check at
            ' the top, so CInt gets a numeric string here.
            fSuccess = ReferenzEditor.Server_CloseMissingSpecies(CInt(NZ(_DataRecordMissingSpecies("ID_MissingSpecies"), "")),
                                                                 ID_Art, txtEditorBemerkung.Value)
        Catch ex As Exception
            ' The exception is logged and shown, not rethrown, so the OK click ends normally with
            ' the dialog still open.
            _App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.Forms", "frmEditReferenzMissingSpecies", "Store", 0, 0, "", False)
            strFehlermeldung = vbCrLf & vbCrLf & "Der Server ist nicht erreichbar oder hat einen Fehler gemeldet:" & vbCrLf & ex.Message
            fSuccess = False
        End Try
        ' Verarbeitung aufarbeiten
        If fSuccess Then
            Return True
        Else
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                               "Artmeldung nicht abgeschlossen",
                                                               "Die Artmeldung konnte nicht abgeschlossen werden." & strFehlermeldung,
                                                               _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Only raises the event. This handler does not close the form, so the receiver decides what
    ''' happens to it.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Zweck: Button zum Abbrechen der Erfassung geklickt. An die aufrufende
        ' Klasse signalisieren, dass die Artmeldung nicht abgeschlossen wurde.
        RaiseEvent CloseForm_Cancel()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Zweck: Daten speichern
        If Store() = False Then Exit Sub
        ' Raised only after Store has reported a successful server call.
        RaiseEvent CloseForm_OK()
    End Sub

    Private Sub txtArt_ButtonClick(Sender As Object) Handles txtArt.ButtonClick
        ' Zweck: Dialog zur Auswahl der Art anzeigen
        ' Als Standardcursor die Sanduhr anzeigen, da das ggf. eine Weile dauert.
        Cursor.Current = Cursors.WaitCursor
        ' Dialog instanziieren
        If _Artensuche Is Nothing Then
            ' Created once and reused on later clicks until FormClosed disposes it. The settings
            ' below are applied again on every click.
            _Artensuche = New frmSearchArt(_App)
        End If
        ' Suche aufbereiten
        Dim strID As String
        With _Artensuche
            .Verbindung = ReferenzEditor.DataBase.Connection
            .NurOeffentlicheArten = True
            .MultiSelect = False
            ' Kategorie vorbelegen, falls möglich.
            strID = NZ(_DataRecordMissingSpecies?("ID_Kategorie"), "")
            ' AndAlso keeps CInt from running on a non-numeric string. Zero and negative values
            ' set no category.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(strID) AndAlso CInt(strID) > 0 Then
                .Kategorie_Init = CType(CInt(strID), clsEnums.eKategorie)
            End If
            ' Dialog initialisieren
            .RefreshForm()
        End With
        ' Restored before the modal search opens so the wait cursor does not stay during the
        ' search.
        Cursor.Current = Cursors.Default
        ' Dialog zur Auswahl der Art anzeigen
        If _Artensuche.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' A result of 0 counts as no selection. Like a cancelled search, it keeps the previous Tag
        ' and text.
        If _Artensuche.Selected_ID_Art = 0 Then Exit Sub
        ' Gewählte ID merken und Bezeichnung anzeigen
        txtArt.Tag = _Artensuche.Selected_ID_Art
        txtArt.Value = ArtBezeichnung(_Artensuche.Selected_ID_Art)
    End Sub

    ''' <summary>
    ''' For example, "Abies alba", "Mill." and "Weißtanne" give "Abies alba Mill. (Weißtanne)". An
    ''' empty author leaves no trailing space, and a missing row or empty names give "ID_Art: 42".
    ''' </summary>
    Private Function ArtBezeichnung(ID_Art As Integer) As String
        ' Zweck: Anzeigetext für die gewählte Art aufbereiten.
        Dim set_ As Data.DataSet = Nothing
        Try
            set_ = _App.NetObjects.Access.GetDataSet(ReferenzEditor.DataBase.Connection,
                                                     "SELECT " &
                                                      "Art_Wissenschaftlich, " &
                                                      "Autor, " &
                                                      "Art_Deutsch " &
                                                      "FROM tblArten WHERE ID_Art=" & CStr(ID_Art),
                                                     0, False, Nothing, True, 0)
            ' Ohne Datensatz nur die ID anzeigen
            If set_ Is Nothing OrElse set_.Tables.Count = 0 OrElse set_.Tables(0).Rows.Count = 0 Then Return "ID_Art: " & CStr(ID_Art)
            Dim tbl As Data.DataRow = set_.Tables(0).Rows(0)
            ' Wissenschaftliche Bezeichnung und Autor
            Dim pobj_Name As String = (NZ(tbl("Art_Wissenschaftlich"), "").Trim() &
                                       " " &
                                       NZ(tbl("Autor"), "").Trim()).Trim()
            ' Deutscher Name
            If NZ(tbl("Art_Deutsch"), "").Trim() <> "" Then
                pobj_Name = pobj_Name & " (" & NZ(tbl("Art_Deutsch"), "").Trim() & ")"
            End If
            ' Fallback
            If pobj_Name.Trim() = "" Then pobj_Name = "ID_Art: " & CStr(ID_Art)
            ' Ergebnis
            Return pobj_Name
        Finally
            ' Runs in Finally, so the early Return paths also release the DataSet.
            If Not set_ Is Nothing Then set_.Dispose()
        End Try
    End Function

#End Region ' Formular

#Region " Steuerung für Fenster mit aufwändiger Initialisierung "

    Private Sub frmEditReferenzMissingSpecies_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Zweck: Aufräumen
        If _Artensuche Is Nothing Then Exit Sub
        ' Set to Nothing so a later button click builds a new search dialog and the Disposed
        ' handler skips it.
        _Artensuche.Dispose()
        _Artensuche = Nothing
    End Sub

    ''' <summary>
    ''' Covers disposal of the form when FormClosed has not already released the search dialog.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Zweck: Aufräumen
        If Not _Artensuche Is Nothing Then _Artensuche.Dispose()
    End Sub

#End Region ' Steuerung für Fenster mit aufwändiger Initialisierung 

End Class
End Namespace
