Imports System.ComponentModel
Imports System.Text
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace BirdBase.DevEx

    ''' <summary>
    ''' UserControl zur Eingabe der Ortsdaten von Beobachtung oder Beringung in BirdBase.
    ''' Enthält ein LayoutControl mit Ort, Ortsbezeichnung, Koordinaten, Richtungskorrektur und Toleranz,
    ''' sowie Kopfknöpfe mit Funktionen.
    ''' </summary>
    Public Class BirdBase_Ortsdaten

#Region "Private Klassenvariable"

        Private Const cID_Modul As Int32 = 14

        Private _App As clsApplication = Nothing
        Private _Beobachtung As clsBirdBaseBeobachtung = Nothing
        Private _Beringung As clsBirdBaseBeobachtung = Nothing

        Private _CanEdit As Boolean = False
        Private _CanEditKoordinaten As Boolean = False
        Private _IsKarteMoeglich As Boolean = False

        Private _IsKoordinatenGesperrt As Boolean = False

        Private _IsUmschaltenIntern As Boolean = False

        Private _cmdReferenzort As GroupBoxButton = Nothing
        Private _cmdVektor As GroupBoxButton = Nothing
        Private _cmdRaster As GroupBoxButton = Nothing
        Private _cmdKarte As GroupBoxButton = Nothing
        Private _cmdKopieren As GroupBoxButton = Nothing
        Private _cmdSperre As GroupBoxButton = Nothing
        Private _cmdBearbeiten As GroupBoxButton = Nothing
        Private _cmdMenu As GroupBoxButton = Nothing

#End Region

#Region "Ereignisse"

        ''' <summary>
        ''' Wird ausgelöst, wenn ein Feld im Control (nicht in der Kopfzeile) den Fokus erhält.
        ''' Kann zur Anzeige dynamischer Hilfe genutzt werden.
        ''' </summary>
        ''' <param name="Sender">Das in den Fokus gerückte Control.</param>
        ''' <param name="Hilfetext">Dynamischer Hilfetext (Festwert für Felder, als Ergänzung weitere Infos wie Inhalte des Beringungsortes)</param>
        Public Event FeldFokussiert(ByVal Sender As Object, Hilfetext As String)

        ''' <summary>
        ''' Wird ausgelöst, wenn der Klick-Event eines Kopfknopfes in der Kopfzeile ausgelöst wird
        ''' und der Knopf mit Funktion "Ort bearbeiten" verbunden ist.
        ''' Parameter: Keine.
        ''' </summary>
        Public Event OrtBearbeiten()

        ''' <summary>
        ''' Wird ausgelöst, wenn der Klick-Event eines Kopfknopfes in der Kopfzeile ausgelöst wird
        ''' und der Knopf mit Funktion "Referenzort suchen" verbunden ist.
        ''' Parameter: Keine.
        ''' </summary>
        Public Event ReferenzortSuchen()

        ''' <summary>
        ''' Wird ausgelöst, wenn der Klick-Event eines Kopfknopfes in der Kopfzeile ausgelöst wird
        ''' und der Knopf mit Funktion "Vektor zum Beringungsort setzen" verbunden ist.
        ''' Parameter: Keine.
        ''' </summary>
        Public Event VektorSetzen()

        ''' <summary>
        ''' Wird ausgelöst, wenn der Klick-Event eines Kopfknopfes in der Kopfzeile ausgelöst wird
        ''' und der Knopf mit Funktion "Raster-Assistent öffnen" verbunden ist.
        ''' Parameter: Keine.
        ''' </summary>
        Public Event RasterassistentOeffnen()

        ''' <summary>
        ''' Wird ausgelöst, wenn der Klick-Event eines Kopfknopfes in der Kopfzeile ausgelöst wird
        ''' und der Knopf mit Funktion "Ort in der Karte bearbeiten" verbunden ist.
        ''' Parameter: Keine.
        ''' </summary>
        Public Event OrtInKarte()

        ''' <summary>
        ''' Wird ausgelöst, wenn der Klick-Event eines Kopfknopfes in der Kopfzeile ausgelöst wird
        ''' und der Knopf mit der Funktion "Angaben der Beringung übernehmen" verbunden ist.
        ''' Zuvor werden Ortsbeschreibung und Toleranz der Beringung in die Felder übernommen.
        ''' </summary>
        Public Event OrtUebernehmen()

        ''' <summary>
        ''' Wird ausgelöst, wenn der Klick-Event eines Kopfknopfes in der Kopfzeile ausgelöst wird
        ''' und der Knopf mit Funktion "Koordinaten sperren/entsperren" verbunden ist.
        ''' </summary>
        ''' <param name="Gesperrt">True, wenn nach dem Klick die Koordinaten gesperrt sind.
        ''' False, wenn nach dem Klick Koordinatenänderungen möglich sind.</param>
        Public Event KoordinatensperreGeaendert(ByVal Gesperrt As Boolean)

        ''' <summary>
        ''' Wird ausgelöst, wenn der Klick-Event eines Kopfknopfes in der Kopfzeile ausgelöst wird
        ''' und der Knopf mit Funktion "Menü öffnen" verbunden ist.
        ''' </summary>
        ''' <param name="Punkt">Position, an der sich das Menü öffnen soll (rechts unterhalb der Kopfzeile).</param>
        Public Event MenueOeffnen(ByVal Punkt As System.Drawing.Point)

#End Region

#Region "Eigenschaften - Datenbasis"

        ''' <summary>
        ''' Objekt mit Applikation, Profil, DB-Verbindung, DB-Objekten und weiteren anwendungsbezogenen Infos.
        ''' </summary>
        <Browsable(False)>
        Property Application As clsApplication
            Get
                Return _App
            End Get
            Set(value As clsApplication)
                _App = value

                If _App Is Nothing = False Then
                    CreateHeaderButtons()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Datenobjekt mit Daten der Beobachtung.
        ''' </summary>
        Property Beobachtung As clsBirdBaseBeobachtung
            Get
                Return _Beobachtung
            End Get
            Set(value As clsBirdBaseBeobachtung)
                _Beobachtung = value
            End Set
        End Property

        ''' <summary>
        ''' Datenobjekt mit Daten der zugeordneten Beringung.
        ''' </summary>
        Property Beringung As clsBirdBaseBeobachtung
            Get
                Return _Beringung
            End Get
            Set(value As clsBirdBaseBeobachtung)
                _Beringung = value
            End Set
        End Property

        ''' <summary>
        ''' Kennzeichen, dass Daten bearbeitet werden können.
        ''' - False (Default): Alle Daten werden als ReadOnly dargestellt, die Kopfknöpfe ggfs. deaktiviert.
        ''' - True: Toleranz und Ortsbezeichnung können bearbeitet werden, die Kopfknöpfe aktiviert werden.
        ''' </summary>
        Property CanEdit As Boolean
            Get
                Return _CanEdit
            End Get
            Set(value As Boolean)
                _CanEdit = value
                ' CanEdit changes both field read-only states and header buttons. The
                ' coordinate-related properties only refresh the buttons.
                RefreshEnabled()
            End Set
        End Property

        ''' <summary>
        ''' Kennzeichen, dass Koordinatenwerte geändert werden dürfen.
        ''' Dann können auch weitere Kopfknöpfe aktiv sein.
        ''' </summary>
        Property CanEditKoordinaten As Boolean
            Get
                Return _CanEditKoordinaten
            End Get
            Set(value As Boolean)
                _CanEditKoordinaten = value
                RefreshHeaderButtons()
            End Set
        End Property

        ''' <summary>
        ''' Kennzeichen, dass Koordinaten in der Karte bearbeitet werden können.
        ''' </summary>
        Property IsKarteMoeglich As Boolean
            Get
                Return _IsKarteMoeglich
            End Get
            Set(value As Boolean)
                _IsKarteMoeglich = value
                RefreshHeaderButtons()
            End Set
        End Property

        ''' <summary>Überschrift des Controls, Standardtext "Ortsdaten".</summary>
        Property Ueberschrift As String
            Get
                Return Root.Text
            End Get
            Set(value As String)
                Root.Text = value
            End Set
        End Property

        ''' <summary>
        ''' ToolTip für die Überschrift.
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Property UeberschriftHinweis As String
            Get
                Return Root.OptionsToolTip.ToolTip
            End Get
            Set(value As String)
                Root.OptionsToolTip.ToolTip = value
            End Set
        End Property

        ''' <summary>
        ''' Beschriftungstext für den Ort, Standardtext "Ort".
        ''' </summary>
        Property OrtBeschriftung As String
            Get
                Return itemOrt.Text
            End Get
            Set(value As String)
                itemOrt.Text = value
            End Set
        End Property

        ''' <summary>Inhalt des Feldes Ort.</summary>
        Property OrtText() As String
            Get
                Return txtOrt.Value
            End Get
            Set(ByVal value As String)
                txtOrt.Value = value
            End Set
        End Property

        ''' <summary>Inhalt des Feldes Koordinaten.</summary>
        Property KoordinatenText() As String
            Get
                Return txtKoordinaten.Value
            End Get
            Set(ByVal value As String)
                txtKoordinaten.Value = value
            End Set
        End Property

        ''' <summary>Inhalt des Feldes Richtungskorrektur.</summary>
        Property RichtungskorrekturText() As String
            Get
                Return txtRichtungskorrektur.Value
            End Get
            Set(ByVal value As String)
                txtRichtungskorrektur.Value = value
            End Set
        End Property

        ''' <summary>
        ''' Kennzeichen, dass Koordinaten gesperrt sind.
        ''' 
        ''' Korrespondierende Kopfknöpfe anpassen.
        ''' </summary>
        Property IsKoordinatenGesperrt As Boolean
            Get
                Return _IsKoordinatenGesperrt
            End Get
            Set(value As Boolean)
                ' While this flag is set, HeaderButton_Click ignores every header button click. If
                ' updating the lock button's Checked state in RefreshHeaderButtons raises
                ' CustomButtonClick, that click does not raise KoordinatensperreGeaendert again.
                ' The flag is cleared right after the refresh, so only this update is suppressed.
                _IsUmschaltenIntern = True
                _IsKoordinatenGesperrt = value
                RefreshHeaderButtons()
                _IsUmschaltenIntern = False
            End Set
        End Property

#End Region

#Region "Eigenschaften - Sichtbarkeit"

        ''' <summary>
        ''' Kennzeichen, dass die Kopfknöpfe für die Bearbeitungs-Funktionen angezeigt werden sollen.
        ''' </summary>
        Property IsShowBearbeitungsknoepfe As Boolean = False

        ''' <summary>
        ''' Kennzeichen, dass der Button zum Bearbeiten des Ortes angezeigt werden soll.
        ''' </summary>
        Property IsShowOrtBearbeiten As Boolean = False

        ''' <summary>
        ''' Kennzeichen, dass der Kopfknopf für das Menü angezeigt werden soll.
        ''' Macht nur Sinn, wenn Menüpunkte installiert sind.
        ''' </summary>
        Property IsShowMenu As Boolean = False

#End Region

#Region "Methoden"

        ''' <summary>
        ''' Funktion: Leert alle Felder.
        ''' </summary>
        Public Sub Clear()
            ' Only the fields are emptied. The data objects are not changed until SaveData.
            txtOrt.Value = ""
            txtOrtsbezeichnung.Value = ""
            txtKoordinaten.Value = ""
            txtRichtungskorrektur.Value = ""
            txtToleranz.Value = ""
        End Sub

        Public Sub ClearDataTables()
            ' After this, the next CheckCombo loads the tolerance table again.
            txtToleranz.DataTable = Nothing
        End Sub

        Public Sub ClosePopups()
            txtToleranz.ClosePopup(False)
        End Sub

        ''' <summary>Funktion: Daten aus dem Datenobjekt übertragen.</summary>
        Public Sub RefreshData()
            ' Both fields are emptied first, so with no Beobachtung they do not keep the previous
            ' record's values.
            txtOrtsbezeichnung.Value = ""
            txtToleranz.Value = ""

            If _Beobachtung Is Nothing Then Exit Sub

            txtOrtsbezeichnung.Value = _Beobachtung.Ortsbezeichnung

            ' Only in edit mode is the tolerance list loaded, so the user can choose from it.
            ' Read-only mode shows the stored text without touching the list.
            If _CanEdit Then
                CheckCombo(txtToleranz, clsComboBoxDatasets.eComboDatasetTyp.Toleranzen, _Beobachtung.ID_Toleranz)
            Else
                txtToleranz.Value = _Beobachtung.Toleranz
            End If
        End Sub

        ''' <summary>Sub: Daten in das Datenobjekt übertragen.</summary>
        Public Sub SaveData()
            If _Beobachtung Is Nothing Then Exit Sub
            With _Beobachtung
                ' Stored trimmed, so leading and trailing spaces never reach the data object.
                .Ortsbezeichnung = txtOrtsbezeichnung.Value.Trim
                ' The ID is written only if the field holds a number. For an empty or non-numeric
                ' field the stored ID_Toleranz stays unchanged. The text is converted implicitly
                ' to the property's type.
                If clsGlobalFunctions.IsNumber(txtToleranz.Value) Then .ID_Toleranz = txtToleranz.Value
            End With
        End Sub

        ''' <summary>
        ''' Sub: Aufruf nach Änderung von Einstellungen, Laden neuer Daten, etc.
        ''' 
        ''' Aktivierung und ReadOnly-Kennzeichen der DevEx-Controls anpassen.
        ''' </summary>
        Public Sub RefreshEnabled()
            ' These three fields are never editable here. Their content changes only through
            ' OrtText, KoordinatenText, RichtungskorrekturText or Clear.
            txtOrt.IsReadOnly = True
            txtKoordinaten.IsReadOnly = True
            txtRichtungskorrektur.IsReadOnly = True

            txtOrtsbezeichnung.IsReadOnly = Not _CanEdit
            txtToleranz.IsReadOnly = Not _CanEdit
            txtToleranz.IsButtonEnabled = _CanEdit

            RefreshHeaderButtons()
        End Sub

        ''' <summary>Procedure: Parameter aus einem Suchfeld anzeigen.</summary>
        ''' <param name="oFeld">Suchfeld, für das die Parameter angezeigt werden sollen.</param>
        ''' <param name="nTyp">Typ der Filterung.</param>
        ''' <param name="sValue">Zu filternder Wert.</param>
        Private Sub CheckCombo(ByVal oFeld As FilterTextBox, ByVal nTyp As clsComboBoxDatasets.eComboDatasetTyp, ByVal sValue As String)
            Dim oColumns As New List(Of String)

            If _App Is Nothing Then Exit Sub

            ' The table is loaded only on the first call, or after ClearDataTables. Later calls
            ' reuse the existing table.
            If oFeld.DataTable Is Nothing Then
                oColumns.Clear()
                oColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(nTyp))

                With oFeld
                    .Type = FilterTextBox.eType.Normal
                    .OwnerForm = ParentForm
                    ' cID_Modul is passed on so the table is built for this module.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(nTyp, True, 0, cID_Modul), _App.NetObjects.ComboBoxDatasets.DisplayMember(nTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(nTyp), oColumns)
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(oFeld.DataTable, nTyp)
            End If

            ' The requested value is added to the table if it is missing, so the field can still
            ' show a tolerance that is not in the standard list.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(oFeld.DataTable, nTyp, sValue) = False Then
                _App.NetObjects.ComboBoxDatasets.AddValue(oFeld.DataTable, nTyp, sValue)
            End If

            If oFeld.MustRefresh Then oFeld.Refresh()
            oFeld.Value = sValue
            With oFeld
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False
                .ExcludeSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.ValueMember(nTyp))
            End With
        End Sub

        ''' <summary>
        ''' Prozedur: Anlegen der Kopfknöpfe.
        ''' </summary>
        Private Sub CreateHeaderButtons()
            ' Buttons are created only once, even if Application is set again. Without this guard
            ' the header would get a second set of buttons and a second click handler.
            If _cmdReferenzort Is Nothing = False Then Exit Sub

            _cmdBearbeiten = NeuerKopfknopf("Ort bearbeiten...", eIcons16.PhysicEntity)
            _cmdReferenzort = NeuerKopfknopf("Referenzort suchen", eIcons16.Search)
            _cmdVektor = NeuerKopfknopf("Richtungskorrektur setzen", eIcons16.DateTimePicker)
            _cmdRaster = NeuerKopfknopf("Rasterassistent", eIcons16.Calculate)
            _cmdKarte = NeuerKopfknopf("Ort in der Karte bearbeiten", eIcons16.Map)
            _cmdKopieren = NeuerKopfknopf("Ortsangaben aus der Beringung übernehmen", eIcons16.Punkte)
            _cmdSperre = NeuerKopfknopf("Koordinaten gegen Änderung sperren", eIcons16.Lock)
            _cmdMenu = NeuerKopfknopf("Weitere Funktionen", eIcons16.MenuAuto)

            ' Clear removes any header buttons already in the group, so the header holds exactly
            ' these eight buttons in this order.
            With Root.CustomHeaderButtons
                .Clear()
                .Add(_cmdBearbeiten)
                .Add(_cmdReferenzort)
                .Add(_cmdVektor)
                .Add(_cmdRaster)
                .Add(_cmdKarte)
                .Add(_cmdKopieren)
                .Add(_cmdSperre)
                .Add(_cmdMenu)
            End With

            AddHandler Root.CustomButtonClick, AddressOf HeaderButton_Click

            RefreshHeaderButtons()
        End Sub

        ''' <summary>
        ''' Funktion: Anlegen eines neuen Kopfknopfes anhand des ToolTip und des Icons.
        ''' </summary>
        ''' <param name="sToolTip">Text für den ToolTip (wird auch als Caption verwendet).</param>
        ''' <param name="nIcon">Enumerations-Wert für das Icon.</param>
        ''' <returns>GroupBoxButton-Objekt, das alle notwendigen Eigenschaften trägt.</returns>
        Private Function NeuerKopfknopf(ByVal sToolTip As String, ByVal nIcon As eIcons16) As GroupBoxButton
            Dim oButton As New GroupBoxButton

            With oButton
                .Caption = sToolTip
                ' Needs _App. This is only called from CreateHeaderButtons, which runs only after
                ' Application has been set to a non-null value.
                .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(nIcon)
                .ToolTip = sToolTip
                .UseCaption = False
                .UseImage = True
                .Visible = True
            End With

            Return oButton
        End Function

        ''' <summary>
        ''' Funktion: Aktivierung und Sichtbarkeit der Kopfknöpfe setzen.
        ''' </summary>
        Public Sub RefreshHeaderButtons()
            ' Does nothing until Application has been set. Values set earlier for CanEdit,
            ' CanEditKoordinaten or IsKarteMoeglich are applied when CreateHeaderButtons calls
            ' this.
            If _cmdReferenzort Is Nothing Then Exit Sub

            ' The three Show properties are plain auto-properties and trigger no refresh. A change
            ' takes effect only on the next call of this method.
            Dim bBearbeitung As Boolean = IsShowBearbeitungsknoepfe

            _cmdBearbeiten.Visible = IsShowOrtBearbeiten
            _cmdReferenzort.Visible = bBearbeitung
            _cmdVektor.Visible = bBearbeitung
            _cmdRaster.Visible = bBearbeitung
            _cmdKarte.Visible = bBearbeitung
            _cmdKopieren.Visible = bBearbeitung
            _cmdSperre.Visible = bBearbeitung
            _cmdMenu.Visible = IsShowMenu

            _cmdReferenzort.Enabled = _CanEdit
            _cmdVektor.Enabled = _CanEditKoordinaten
            _cmdRaster.Enabled = _CanEditKoordinaten
            ' The map can be opened for viewing even when coordinates may not be edited.
            _cmdKarte.Enabled = _IsKarteMoeglich OrElse _CanEditKoordinaten
            ' Copying needs an assigned Beringung in addition to coordinate editing.
            ' OrtsangabenUebernehmen checks this again before it reads from it.
            _cmdKopieren.Enabled = _CanEditKoordinaten AndAlso _Beringung Is Nothing = False
            _cmdSperre.Enabled = _CanEdit

            _cmdSperre.Checked = _IsKoordinatenGesperrt
        End Sub

        ''' <summary>
        ''' Ereignisprozedur: Nach Klick auf einen Kopfknopf.
        ''' </summary>
        Private Sub HeaderButton_Click(ByVal sender As Object, e As BaseButtonEventArgs)
            ' Clicks without a button are ignored.
            If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub

            If _IsUmschaltenIntern Then Exit Sub

            If e.Button Is _cmdBearbeiten Then
                RaiseEvent OrtBearbeiten()
            End If

            If e.Button Is _cmdReferenzort Then
                RaiseEvent ReferenzortSuchen()
            End If

            If e.Button Is _cmdVektor Then
                RaiseEvent VektorSetzen()
            End If

            If e.Button Is _cmdRaster Then
                RaiseEvent RasterassistentOeffnen()
            End If

            If e.Button Is _cmdKarte Then
                RaiseEvent OrtInKarte()
            End If

            If e.Button Is _cmdKopieren Then
                ' The fields are filled before the event is raised, so handlers of OrtUebernehmen
                ' already see the copied description and tolerance. Ort, coordinates and direction
                ' correction are not copied here. If CanEdit is False, nothing is copied but the
                ' event is still raised.
                OrtsangabenUebernehmen()
                RaiseEvent OrtUebernehmen()
            End If

            If e.Button Is _cmdSperre Then
                ' The lock state is not changed here. The event only proposes the opposite state.
                ' _IsKoordinatenGesperrt and the button's Checked state change only when the host
                ' sets IsKoordinatenGesperrt.
                RaiseEvent KoordinatensperreGeaendert(Not _IsKoordinatenGesperrt)
            End If

            If e.Button Is _cmdMenu Then
                ' The point is in this control's coordinates, 5 pixels inside the right edge and
                ' 24 below the top. With Width 420 it is (415, 24).
                RaiseEvent MenueOeffnen(New System.Drawing.Point(Me.Width - 5, 24))
            End If
        End Sub

        ''' <summary>
        ''' Ereignis: Bei Fokuserhalt in einem Eingabefeld.
        ''' 
        ''' Auslösen des Ereignisses <see cref="FeldFokussiert(Object, String)"/> mit Übergabewerten
        ''' des in den Fokus gerückten Feldes und dynamischem Hilfetext
        ''' (Festwert für Felder, als Ergänzung weitere Infos wie Inhalte des Beringungsortes)
        ''' </summary>
        ''' <param name="Sender">Das in den Fokus gerückte Feld.</param>
        Private Sub Eingabe_GotFocusEx(Sender As Object) Handles txtOrt.GotFocusEx, txtOrtsbezeichnung.GotFocusEx, txtKoordinaten.GotFocusEx, txtRichtungskorrektur.GotFocusEx, txtToleranz.GotFocusEx
            Dim oBuilder As New StringBuilder
            Dim sWert As String = ""
            Dim bGet As Boolean = True

            ' The Beringung value is offered as a hint only for the two Ortskontrolle find types.
            ' In every other case the event is raised with an empty text.
            If _Beobachtung Is Nothing = False AndAlso (_Beobachtung.ID_FundTyp = clsEnums.eFundTyp.Ortskontrolle_real OrElse
                    _Beobachtung.ID_FundTyp = clsEnums.eFundTyp.Ortskontrolle_leer) Then
                If _Beringung Is Nothing = False AndAlso _App Is Nothing = False Then
                    If Sender Is txtOrt Then
                        sWert = _Beringung.OrtsbezeichnungOrt
                    End If

                    If Sender Is txtOrtsbezeichnung Then
                        sWert = _Beringung.Ortsbezeichnung
                        ' For the description an empty Beringung value produces no hint. For the
                        ' other fields "- keine Auswahl -" is shown instead.
                        bGet = False
                    End If
                    If Sender Is txtToleranz Then
                        sWert = _Beringung.Toleranz
                    End If
                    If Sender Is txtKoordinaten Then
                        ' Coordinates and direction correction are formatted with the current view
                        ' and BirdBase settings, so the hint matches the notation used in the
                        ' fields.
                        sWert = _Beringung.KoordinatenText(_App.Optionen.ViewSettings.Notation)
                    End If
                    If Sender Is txtRichtungskorrektur Then
                        sWert = _Beringung.VectorText(_App.Optionen.BirdBaseSettings.IsShowVectorAsMeter, _App.Optionen.BirdBaseSettings.IsShowVectorAsGrad)
                    End If

                    If bGet And sWert.Trim = "" Then sWert = "- keine Auswahl -"

                    If sWert.Trim <> "" Then
                        oBuilder.Append("Wert bei Beringung: ")
                        oBuilder.Append(sWert)
                    End If
                End If
            End If

            RaiseEvent FeldFokussiert(Sender, oBuilder.ToString)
        End Sub

        Private Sub Eingabe_ControlKeyDown(Sender As Object, e As KeyEventArgs) Handles txtOrt.ControlKeyDown, txtKoordinaten.ControlKeyDown, txtRichtungskorrektur.ControlKeyDown
            ' Only a plain Return acts here. Ctrl+Return is left to the field.
            If e.KeyCode <> Keys.Return Then Exit Sub

            If e.Control Then Exit Sub

            If Sender Is txtOrt Then
                If _CanEdit Then
                    RaiseEvent ReferenzortSuchen()
                End If

                ' Return is marked handled only in the Ort field, even when the search was not
                ' raised. In the coordinate fields it is passed on after the event.
                e.Handled = True

            ElseIf Sender Is txtKoordinaten Then
                If _CanEditKoordinaten Then
                    RaiseEvent RasterassistentOeffnen()
                End If

            ElseIf Sender Is txtRichtungskorrektur Then
                If _CanEditKoordinaten Then
                    RaiseEvent VektorSetzen()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Funktion: Setzt den Fokus auf das Feld Ort.
        ''' </summary>
        Public Sub FokusOrt()
            txtOrt.Focus()
        End Sub

        ''' <summary>
        ''' Funktion: Setzt die Toleranz auf ein Element im Filtertextbox-Combobox-Datensatz.
        ''' Existiert das Element nicht, wird es angelegt.
        ''' </summary>
        ''' <param name="ID_Toleranz">ID_Toleranz</param>
        Public Sub SetzeToleranz(ByVal ID_Toleranz As Int32)
            If _App Is Nothing Then Exit Sub
            ' Zero or negative IDs are ignored, and the current tolerance stays in the field.
            If ID_Toleranz <= 0 Then Exit Sub

            ' The Int32 is converted implicitly to the String parameter, e.g. 7 becomes "7".
            CheckCombo(txtToleranz, clsComboBoxDatasets.eComboDatasetTyp.Toleranzen, ID_Toleranz)
        End Sub

        ''' <summary>
        ''' Funktion: Setzt die Toleranz auf ein Element im Filtertextbox-Combobox-Datensatz und
        ''' übernimmt die Ortsangaben aus dem Beringungsobjekt.
        ''' </summary>
        Private Sub OrtsangabenUebernehmen()

            If _CanEdit = False Then Exit Sub

            If _Beringung Is Nothing Then Exit Sub

            txtOrtsbezeichnung.Value = _Beringung.Ortsbezeichnung
            SetzeToleranz(_Beringung.ID_Toleranz)
        End Sub


#End Region

    End Class

End Namespace
