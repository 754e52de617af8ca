' Edits or creates one observation record (clsBeobachtung) in a dialog whose input controls are
' built at run time from a list of field names. RefreshForm rebuilds controls and layout only when
' the field set, category, add-in type or mode flags change, then loads the record into the
' controls and sets read-only state, titles and header buttons. Each control keeps its eFields
' value in Tag, which GetControl, GetFieldValue and SetFieldValue use to find it. OK runs
' StoreData, which copies control values back, saves the record and writes survey details. The
' lock button and the menu save the record before switching change protection.
#Region "Imports"

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Text
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

#End Region

Namespace DevEx
    Partial Public Class frmEditZusatzBeobachtung

#Region "Declarations"

#Region "Constants"

        ''' <summary>
        ''' Base key for saving and restoring window size and position; RegistryName appends the
        ''' add-in type so each add-in keeps its own window layout.
        ''' </summary>
        Private Const cRegistryName As String = "Forms.frmEditZusatzBeobachtung"
        Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
        Private Const cErrorModul As String = "frmEditZusatzBeobachtung"
        Private Const cLabelWidth As Integer = 210

#End Region

#Region "Fields"

        ''' <summary>
        ''' Internal field IDs starting at 10001. Each created control stores its value in Tag and
        ''' in its name (ctl_10002 for Datum), and GetFieldID maps the names in VisibleFields onto
        ''' these values, so 0 stands for an unknown name.
        ''' </summary>
        Private Enum eFields
            Art = 10001
            Datum = 10002
            Jahr = 10003
            Beobachter = 10004
            Bestimmer = 10005
            WeitereBeobachter = 10006
            Nachweistyp = 10007
            Reproduktion = 10008
            Einheit = 10009
            Anzahl_Min = 10010
            Anzahl_Adult = 10011
            Anzahl_Juvenil = 10012
            Details = 10013
            Bemerkung = 10014
            Revierstatus = 10015
            Besatz = 10016
            Anzahl_Totfunde_Adult = 10017
            Anzahl_Totfunde_Juvenil = 10018
            Anzahl_Geschaetzt_Adult = 10019
            Anzahl_Geschaetzt_Juvenil = 10020
            Anzahl_Geschaetzt_Gesamt = 10021
            Flag_Aggregiert = 10022
            Quartiertyp = 10023
            Habitat = 10024
            Material = 10025
            Anzahl_Maennlich = 10026
            Anzahl_Weiblich = 10027
            Anzahl_Wiederfunde_Maennlich = 10028
            Anzahl_Wiederfunde_Weiblich = 10029
            Ringnummer = 10030
            Unterarmlaenge = 10031
            Laenge_5_Finger = 10032
            Daumenlaenge = 10033
            Masse = 10034
            Qualitaet = 10036
            UF_55 = 10037
            UF_56 = 10038
            UF_57 = 10039
            UF_58 = 10040
            UF_59 = 10041
            UF_60 = 10042
            UF_61 = 10043
            UF_62 = 10044
            UF_63 = 10045
            Herkunft = 10046
            Quelle = 10047
            FundTyp = 10048
            GenauigkeitAnzahl = 10049
            Anzahl_Max = 10050
            Verhalten = 10051
        End Enum

        ''' <summary>
        ''' Set once InitControl has created the header buttons and the context menu, so assigning
        ''' Application again does not repeat that setup.
        ''' </summary>
        Private _IsInit As Boolean = False
        Private _App As clsApplication = Nothing
        ''' <summary>
        ''' Created input controls, in reverse order of _VisibleFields because CreateControls walks
        ''' that list backwards; FillControlPanel walks this list backwards again to restore the
        ''' original order, and the Shown handler focuses its last entry.
        ''' </summary>
        Private ReadOnly _Controls As New List(Of Control)
        ''' <summary>
        ''' Optional species restriction: exactly one entry hides the species box and fixes ID_Art
        ''' to that entry, while more entries become an IN condition for the species combo query.
        ''' </summary>
        Private _Filter_ID_Art As List(Of Integer) = Nothing
        Private _Filter_ID_Gruppe As Integer = 0
        Private _Init_Data_String As String = ""
        Private _ArtComboQuery As String = ""
        ''' <summary>
        ''' Nothing here is the enum value 0; CanEditBeobachtung refuses editing while the loaded
        ''' record's category is 0.
        ''' </summary>
        Private _ID_Kategorie As eKategorie = Nothing
        Private _ID_AddIn As eAddInType = Nothing
        Private _VisibleFields As New List(Of String)
        Private _GUID_Daten As String
        Private _CopyData As Boolean = False
        Private _GUID_Ort As String
        ''' <summary>
        ''' These caller-supplied keys stay Nothing until their property is set;
        ''' WriteDataToBeobachtung copies into the record only those that are not Nothing, while the
        ''' public getters return them formatted with FormatGUID_Std.
        ''' </summary>
        Private _GUID_Herkunft As String
        Private _GUID_Sammlung As String
        Private _GUID_Bestimmer As String
        Private _GUID_Group As String
        ''' <summary>
        ''' Created lazily by the Beobachtung property from _App and _GUID_Daten; setting GUID_Daten
        ''' or Application drops it, so the next access loads the record matching the current key.
        ''' </summary>
        Private _Beobachtung As clsBeobachtung = Nothing
        ''' <summary>
        ''' Signature of the control set last built by RefreshForm; compared with ControlsCheckSum
        ''' to decide whether controls and layout must be recreated.
        ''' </summary>
        Private _ControlsCheckSum As String = ""
        Private _CanEditBeobachtung As Boolean = True
        ''' <summary>
        ''' Cached lock state, valid for the record whose key is held in _GUID_Daten_Ext;
        ''' FillDataExt refreshes it.
        ''' </summary>
        Private _IsLocked As Boolean = False
        Private _IsWriteProtected As Boolean = False
        ''' <summary>
        ''' Key for which _IsLocked was last fetched; emptying it forces the next IsLocked read to
        ''' query the lock items again.
        ''' </summary>
        Private _GUID_Daten_Ext As String = ""
        Private _IsNegativNachweis As Boolean = False
        Private _IsNichtKartiert As Boolean = False
        Private _ContextMenu_Allgemein As DXPopupMenu = Nothing
        Private _MenueAllgemein As clsContextMenu = Nothing
        ''' <summary>
        ''' Layout items in display order, used by ElementBeschriften to find the caption that
        ''' belongs to a given control.
        ''' </summary>
        Private ReadOnly _Elemente As New List(Of LayoutControlItem)
        ''' <summary>
        ''' True only while KopfknopfSetzen changes a header button, so the checked/unchecked
        ''' handler can ignore state changes made by code.
        ''' </summary>
        Private _SetzeKopfknoepfe As Boolean = False
        Private _cmdLock As GroupBoxButton = Nothing
        Private _cmdAllgemeinMenu As GroupBoxButton = Nothing

        ''' <summary>
        ''' Menu item IDs handed to clsContextMenu; Menu_Clicked switches on the numeric ID it gets
        ''' back from the clicked item or from its tag argument.
        ''' </summary>
        Private Const cMenu_Allgemein_Lock_Splitter As Integer = 200005
        Private Const cMenu_Allgemein_Lock_Enable As Integer = 200006
        Private Const cMenu_Allgemein_Lock_Disable As Integer = 200007

        Private Const cMenu_Art_SearchArt As Integer = 400001

#End Region

#End Region

#Region "Properties"
        ''' <summary>
        ''' False only when the species filter holds exactly one ID; then CreateControlsEx builds no
        ''' species box and ID_Art returns that ID. No filter, or a filter with zero or several IDs,
        ''' leaves the choice to the user.
        ''' </summary>
        Private ReadOnly Property CanSelectArt As Boolean
            Get
                If _Filter_ID_Art IsNot Nothing Then
                    If _Filter_ID_Art.Count = 1 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            End Get
        End Property

        ''' <summary>
        ''' Species ID to write into the record. With a single-entry filter such as {42} it returns
        ''' 42 without looking at any control; otherwise it reads the species box and returns its
        ''' value when numeric. Without a numeric value it returns Nothing, which is 0 for an
        ''' Integer.
        ''' </summary>
        Private ReadOnly Property ID_Art As Integer
            Get
                Dim sID_Art As String

                If _Filter_ID_Art Is Nothing Then
                    sID_Art = CStr(GetFieldValue(eFields.Art))
                    If IsNumber(sID_Art) Then Return CInt(sID_Art)
                Else
                    If _Filter_ID_Art.Count <> 1 Then
                        sID_Art = CStr(GetFieldValue(eFields.Art))
                        If IsNumber(sID_Art) Then Return CInt(sID_Art)
                    Else
                        Return _Filter_ID_Art(0)
                    End If
                End If
                Return Nothing
            End Get
        End Property

        Public Property IsNegativNachweis As Boolean
            Get
                Return _IsNegativNachweis
            End Get
            Set(value As Boolean)
                _IsNegativNachweis = value
            End Set
        End Property

        Public Property IsNichtKartiert As Boolean
            Get
                Return _IsNichtKartiert
            End Get
            Set(value As Boolean)
                _IsNichtKartiert = value
            End Set
        End Property

        ''' <summary>
        ''' Example: an add-in type with value 5 gives the key Forms.frmEditZusatzBeobachtung_5, so
        ''' each add-in type keeps separate window geometry.
        ''' </summary>
        Private ReadOnly Property RegistryName As String
            Get
                Return cRegistryName & "_" & CInt(AddInType)
            End Get
        End Property

        ''' <summary>
        ''' The first access after GUID_Daten or Application changed builds a clsBeobachtung for the
        ''' current key; with an empty key this is a new, unsaved record.
        ''' </summary>
        Private ReadOnly Property Beobachtung As clsBeobachtung
            Get
                If _Beobachtung Is Nothing Then _Beobachtung = New clsBeobachtung(_App, _GUID_Daten)
                Return _Beobachtung
            End Get
        End Property

        Public Property GUID_Daten As String
            Get
                Return FormatGUID_Std(_GUID_Daten)
            End Get
            Set(value As String)
                ' Changing the key discards the loaded record and the cached lock key, so both
                ' Beobachtung and IsLocked reload for the new key.
                _GUID_Daten = value
                _Beobachtung = Nothing
                _GUID_Daten_Ext = ""
            End Set
        End Property

        Public Property CopyData As Boolean
            Get
                Return _CopyData
            End Get
            Set(value As Boolean)
                _CopyData = value
            End Set
        End Property

        Public Property GUID_Group As String
            Get
                Return FormatGUID_Std(_GUID_Group)
            End Get
            Set(value As String)
                _GUID_Group = value
            End Set
        End Property

        Public Property GUID_Herkunft As String
            Get
                Return FormatGUID_Std(_GUID_Herkunft)
            End Get
            Set(value As String)
                _GUID_Herkunft = value
            End Set
        End Property

        Public Property GUID_Bestimmer As String
            Get
                Return FormatGUID_Std(_GUID_Bestimmer)
            End Get
            Set(value As String)
                _GUID_Bestimmer = value
            End Set
        End Property

        Public Property GUID_Sammlung As String
            Get
                Return FormatGUID_Std(_GUID_Sammlung)
            End Get
            Set(value As String)
                _GUID_Sammlung = value
            End Set
        End Property

        Public Property GUID_Ort As String
            Get
                Return FormatGUID_Std(_GUID_Ort)
            End Get
            Set(value As String)
                _GUID_Ort = value
            End Set
        End Property

        Public Property Init_Data_String As String
            Get
                Return _Init_Data_String
            End Get
            Set(value As String)
                _Init_Data_String = value
            End Set
        End Property

        Public Property VisibleFields As List(Of String)
            Get
                Return _VisibleFields
            End Get
            Set(value As List(Of String))
                _VisibleFields = value
            End Set
        End Property

        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set(value As clsApplication)
                ' Dropping the record and running InitControl here means _App has to be assigned
                ' before RefreshForm, which reads it throughout; InitControl itself only runs
                ' once.
                _App = value
                _Beobachtung = Nothing
                InitControl()
            End Set
        End Property

        Public Property Filter_ID_Art As List(Of Integer)
            Get
                Return _Filter_ID_Art
            End Get
            Set(value As List(Of Integer))
                _Filter_ID_Art = value
            End Set
        End Property

        Public Property Filter_ID_Gruppe As Integer
            Get
                Return _Filter_ID_Gruppe
            End Get
            Set(value As Integer)
                _Filter_ID_Gruppe = value
            End Set
        End Property

        Public Property ID_Kategorie As eKategorie
            Get
                Return _ID_Kategorie
            End Get
            Set(value As eKategorie)
                _ID_Kategorie = value
            End Set
        End Property

        ''' <summary>
        ''' Category passed to the lookup tables of the combo boxes: the Totfund add-in keeps the
        ''' form's category, any other add-in type above 0 widens the lists to eKategorie.Alle, and
        ''' with no add-in type the form's category is used.
        ''' </summary>
        Public ReadOnly Property ID_Kategorie_ComboBoxen As eKategorie
            Get
                Select Case AddInType
                    Case eAddInType.EditTotfund
                        Return _ID_Kategorie
                    Case Else
                        If _ID_AddIn > 0 Then
                            Return eKategorie.Alle
                        Else
                            Return _ID_Kategorie
                        End If
                End Select
            End Get
        End Property

        Public Property AddInType As eAddInType
            Get
                Return _ID_AddIn
            End Get
            Set(value As eAddInType)
                _ID_AddIn = value
            End Set
        End Property

        Public Property IsWriteProtected As Boolean
            Get
                Return _IsWriteProtected
            End Get
            Set(value As Boolean)
                _IsWriteProtected = value
            End Set
        End Property

        ''' <summary>
        ''' For an unsaved record with an empty key it returns Nothing, read as False; otherwise
        ''' FillDataExt queries the lock items only when the key changed since the last query.
        ''' </summary>
        Public ReadOnly Property IsLocked As Boolean
            Get
                If GUID_Daten.Trim = "" Then
                    Return Nothing
                Else
                    FillDataExt()
                    Return _IsLocked
                End If
            End Get
        End Property

        ''' <summary>
        ''' Decides whether the record may be changed; RefreshEnabled turns this into read-only
        ''' controls and a hidden OK button, and WriteDataToBeobachtung writes nothing when it is
        ''' False. The export add-in never edits. A record not yet loaded or with category 0 is not
        ''' editable. A new record needs the create right; an existing one must be neither
        ''' write-protected nor locked and needs the edit right, checked against the record's owner
        ''' and origin.
        ''' </summary>
        Public ReadOnly Property CanEditBeobachtung As Boolean
            Get
                Select Case _ID_AddIn
                    Case eAddInType.ExportBeobachtung
                        Return False
                    Case Else
                        ' Reads the field rather than the lazy property, so before LoadData has
                        ' run this returns False instead of creating a record.
                        If _Beobachtung Is Nothing Then Return False
                        If _Beobachtung.ID_Kategorie = 0 Then Return False
                        If _App.CanEditFileDataBase = False Then Return False
                        If Beobachtung_IsNew Then
                            Return _App.User.HasRights(eUserRights.DatenErzeugen, "", "", "")
                        Else
                            If IsWriteProtected Then Return False
                            If IsLocked Then Return False

                            Return _App.User.HasRights(eUserRights.DatenBearbeiten, _Beobachtung.GUID_User, "", _Beobachtung.GUID_Herkunft)
                        End If
                End Select
            End Get
        End Property

        ''' <summary>
        ''' True only for a loaded record with a non-zero category and an empty key; the Nothing
        ''' returned on the other paths is False for a Boolean.
        ''' </summary>
        Public ReadOnly Property Beobachtung_IsNew As Boolean
            Get
                If _Beobachtung Is Nothing Then Return Nothing
                If _Beobachtung.ID_Kategorie = 0 Then Return Nothing
                If GUID_Daten.Trim = "" Then Return True

                Return False
            End Get
        End Property
#End Region

#Region "Functions"

        ''' <summary>
        ''' Refreshes _IsLocked from the shared lock items, skipping the lookup when _GUID_Daten_Ext
        ''' already equals the current key; storing the key afterwards means repeated IsLocked reads
        ''' in RefreshEnabled cost only one query.
        ''' </summary>
        Private Sub FillDataExt()
            If GUID_Equal(_GUID_Daten_Ext, GUID_Daten) Then Exit Sub

            '#######################################################################################################
            ' Lock-Status aus der Datenbank abrufen.
            '#######################################################################################################
            _IsLocked = False
            If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) Then _IsLocked = True
            _GUID_Daten_Ext = GUID_Daten

        End Sub

        ''' <summary>
        ''' Maps a visible-field name, trimmed and compared in lower case, to its eFields value.
        ''' Several names share one field: Art_Deutsch and Art_Wissenschaftlich both give Art, Monat
        ''' gives Jahr, Anzahl gives Anzahl_Min, ID_GenauigkeitAnzahl gives GenauigkeitAnzahl.
        ''' Unknown names return Nothing, which is 0; ControlsCheckSum skips such entries and
        ''' CreateControlsEx builds no control for them.
        ''' </summary>
        Private Function GetFieldID(ByVal FieldName As String) As eFields

            Select Case FieldName.Trim.ToLower
                Case "Art_Deutsch".ToLower
                    Return eFields.Art
                Case "Art_Wissenschaftlich".ToLower
                    Return eFields.Art
                Case "Jahr".ToLower
                    Return eFields.Jahr
                Case "Monat".ToLower
                    Return eFields.Jahr
                Case "Datum".ToLower
                    Return eFields.Datum
                Case "Beobachter".ToLower
                    Return eFields.Beobachter
                Case "Bestimmer".ToLower
                    Return eFields.Bestimmer
                Case "WeitereBeobachter".ToLower
                    Return eFields.WeitereBeobachter
                Case "Nachweistyp".ToLower
                    Return eFields.Nachweistyp
                Case "Herkunft".ToLower
                    Return eFields.Herkunft
                Case "Reproduktion".ToLower
                    Return eFields.Reproduktion
                Case "Verhalten".ToLower
                    Return eFields.Verhalten
                Case "Einheit".ToLower
                    Return eFields.Einheit
                Case "Anzahl_Min".ToLower
                    Return eFields.Anzahl_Min
                Case "Anzahl".ToLower
                    Return eFields.Anzahl_Min
                Case "Anzahl_Max".ToLower
                    Return eFields.Anzahl_Max
                Case "GenauigkeitAnzahl".ToLower
                    Return eFields.GenauigkeitAnzahl
                Case "ID_GenauigkeitAnzahl".ToLower
                    Return eFields.GenauigkeitAnzahl
                Case "Quelle".ToLower
                    Return eFields.Quelle
                Case "AnzahlAdult".ToLower
                    Return eFields.Anzahl_Adult
                Case "AnzahlJuvenil".ToLower
                    Return eFields.Anzahl_Juvenil
                Case "Details".ToLower
                    Return eFields.Details
                Case "Bemerkung".ToLower
                    Return eFields.Bemerkung
                Case "Revierstatus".ToLower
                    Return eFields.Revierstatus
                Case "Besatz".ToLower
                    Return eFields.Besatz
                Case "AnzahlTFAdult".ToLower
                    Return eFields.Anzahl_Totfunde_Adult
                Case "AnzahlTFJuvenil".ToLower
                    Return eFields.Anzahl_Totfunde_Juvenil
                Case "AnzahlGeschAdult".ToLower
                    Return eFields.Anzahl_Geschaetzt_Adult
                Case "AnzahlGeschJuvenil".ToLower
                    Return eFields.Anzahl_Geschaetzt_Juvenil
                Case "AnzahlGeschGesamt".ToLower
                    Return eFields.Anzahl_Geschaetzt_Gesamt
                Case "Flag_Aggregiert".ToLower
                    Return eFields.Flag_Aggregiert
                Case "Quartiertyp".ToLower
                    Return eFields.Quartiertyp
                Case "Habitat".ToLower
                    Return eFields.Habitat
                Case "Material".ToLower
                    Return eFields.Material
                Case "AnzahlMaennl".ToLower
                    Return eFields.Anzahl_Maennlich
                Case "AnzahlWeibl".ToLower
                    Return eFields.Anzahl_Weiblich
                Case "AnzahlWFMaennl".ToLower
                    Return eFields.Anzahl_Wiederfunde_Maennlich
                Case "AnzahlWFWeibl".ToLower
                    Return eFields.Anzahl_Wiederfunde_Weiblich
                Case "Ringnummer".ToLower
                    Return eFields.Ringnummer
                Case "LenUnterarm".ToLower
                    Return eFields.Unterarmlaenge
                Case "Len5Finger".ToLower
                    Return eFields.Laenge_5_Finger
                Case "LenDaumen".ToLower
                    Return eFields.Daumenlaenge
                Case "Masse".ToLower
                    Return eFields.Masse
                Case "Qualitaet".ToLower
                    Return eFields.Qualitaet
                Case "FundTyp".ToLower
                    Return eFields.FundTyp
                Case "UserField_55".ToLower
                    Return eFields.UF_55
                Case "UserField_56".ToLower
                    Return eFields.UF_56
                Case "UserField_57".ToLower
                    Return eFields.UF_57
                Case "UserField_58".ToLower
                    Return eFields.UF_58
                Case "UserField_59".ToLower
                    Return eFields.UF_59
                Case "UserField_60".ToLower
                    Return eFields.UF_60
                Case "UserField_61".ToLower
                    Return eFields.UF_61
                Case "UserField_62".ToLower
                    Return eFields.UF_62
                Case "UserField_63".ToLower
                    Return eFields.UF_63
                Case Else
                    Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' Creates the two header buttons only once, guarded by _cmdLock, and wires the group's
        ''' click and checked/unchecked events; the lock button is a check button so its pressed
        ''' state can mirror the lock.
        ''' </summary>
        Private Sub Kopfschaltflaechen_Init()
            If _cmdLock IsNot Nothing Then Exit Sub

            _cmdLock = NeuerKopfknopf("Änderungsschutz", True)
            _cmdAllgemeinMenu = NeuerKopfknopf("Weitere Befehle", False)

            Root.CustomHeaderButtons.Add(_cmdLock)
            Root.CustomHeaderButtons.Add(_cmdAllgemeinMenu)

            AddHandler Root.CustomButtonClick, AddressOf Kopfschaltflaeche_Click
            AddHandler Root.CustomButtonChecked, AddressOf Kopfschaltflaeche_Umschalten
            AddHandler Root.CustomButtonUnchecked, AddressOf Kopfschaltflaeche_Umschalten
        End Sub

        ''' <summary>
        ''' Builds an image-only header button that starts hidden, with the hint as caption and
        ''' tooltip; InitControl and RefreshEnabled decide later when it becomes visible.
        ''' </summary>
        Private Function NeuerKopfknopf(Hinweis As String, Umschalter As Boolean) As GroupBoxButton
            Dim Knopf As New GroupBoxButton
            With Knopf
                .Caption = Hinweis
                .ToolTip = Hinweis
                .UseCaption = False
                .UseImage = True
                .Visible = False
                If Umschalter Then .Style = ButtonStyle.CheckButton
            End With

            NeuerKopfknopf = Knopf
        End Function

        ''' <summary>
        ''' Sets visibility and pressed state while _SetzeKopfknoepfe is True, so
        ''' Kopfschaltflaeche_Umschalten, which returns at once while the flag is set, does not
        ''' treat the change as a user click that would save the record and toggle the lock.
        ''' </summary>
        Private Sub KopfknopfSetzen(Knopf As GroupBoxButton, Sichtbar As Boolean, Gedrueckt As Boolean)
            If Knopf Is Nothing Then Exit Sub

            _SetzeKopfknoepfe = True

            Knopf.Visible = Sichtbar
            Knopf.Checked = Gedrueckt

            _SetzeKopfknoepfe = False
        End Sub

        ''' <summary>
        ''' Only the general menu button reacts here; the lock button is handled through its
        ''' checked/unchecked events.
        ''' </summary>
        Private Sub Kopfschaltflaeche_Click(sender As Object, e As BaseButtonEventArgs)
            If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub
            If e.Button IsNot _cmdAllgemeinMenu Then Exit Sub

            ' Popup anchor near the top right of the layout: 20 logical units left of the right
            ' edge and 24 down, converted with LogicalToDeviceUnits so the position scales with
            ' display DPI.
            Dim oPoint As Point = New Point(Me.LayoutMain.Width - Me.LayoutMain.LogicalToDeviceUnits(20), Me.LayoutMain.LogicalToDeviceUnits(24))

            ' Entries are enabled according to the current rights and lock state just before the
            ' menu is shown.
            ContextMenu_Allgemein_Vorbereiten()
            _ContextMenu_Allgemein.ShowPopup(Me.LayoutMain, oPoint)

        End Sub

        ''' <summary>
        ''' Handles a user click on the lock button. With lock rights it saves first, because
        ''' SetNewLockStatus needs a stored key, then requests the opposite of the current lock
        ''' state. RefreshEnabled afterwards sets the button to the real state, which also undoes
        ''' the pressed state when saving fails or a dialog is cancelled.
        ''' </summary>
        Private Sub Kopfschaltflaeche_Umschalten(sender As Object, e As BaseButtonEventArgs)
            If _SetzeKopfknoepfe Then Exit Sub
            If e Is Nothing OrElse e.Button Is Nothing Then Exit Sub
            If e.Button IsNot _cmdLock Then Exit Sub

            If _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.DatenloeschbarkeitEinschraenken, "", "", "") Then
                If StoreData() Then SetNewLockStatus(Not IsLocked)
                RefreshEnabled()
            End If

        End Sub

        ''' <summary>
        ''' One-time setup once _App is known: header buttons with their images and the general
        ''' context menu; DoEvents lets pending window messages run before the flag marks the setup
        ''' as done.
        ''' </summary>
        Private Sub InitControl()
            If _IsInit Then Exit Sub

            Kopfschaltflaechen_Init()

            _cmdAllgemeinMenu.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Einstellungen)
            _cmdAllgemeinMenu.Visible = True

            _cmdLock.ImageOptions.Image = Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SchlossZu)

            CreateContextMenu()

            System.Windows.Forms.Application.DoEvents()

            _IsInit = True

        End Sub

        ''' <summary>
        ''' Linear search of _Controls by the eFields value stored in Tag; returns Nothing when the
        ''' field has no control, which the getters and setters treat as a field that is not shown.
        ''' </summary>
        Private Function GetControl(ByVal Field As eFields) As Object
            For Each Ctl As Control In _Controls
                If CInt(Ctl.Tag) = Field Then Return Ctl
            Next Ctl
            Return Nothing
        End Function
        ''' <summary>
        ''' Caption for a field's layout item and accessible name. The species caption follows the
        ''' mode flags with negative proof checked first, so with both flags set it reads Kein
        ''' Nachweis. Fields without a case get an empty caption.
        ''' </summary>
        Private Function GetCaption(ByVal Field As eFields) As String
            Select Case Field
                Case eFields.Art
                    If IsNegativNachweis = True Then Return "Kein Nachweis"
                    If IsNichtKartiert = True Then Return "Nicht Kartiert"
                    Return "Art"
                Case eFields.Datum
                    Return "Datum"
                Case eFields.Jahr
                    Return "Monat/Jahr"
                Case eFields.Beobachter
                    Return "Beobachter"
                Case eFields.Bestimmer
                    Return "Bestimmer"
                Case eFields.WeitereBeobachter
                    Return "Weitere Beobachter"
                Case eFields.Nachweistyp
                    Return "Nachweistyp"
                Case eFields.Herkunft
                    Return "Herkunft"
                Case eFields.Reproduktion
                    Return "Reproduktion"
                Case eFields.Verhalten
                    Return "Verhalten"
                Case eFields.Einheit
                    Return "Einheit"
                Case eFields.Anzahl_Min
                    Return "Anzahl"
                Case eFields.Anzahl_Max
                    Return "Anzahl (bis)"
                Case eFields.GenauigkeitAnzahl
                    Return "Genauigkeit (Anzahl)"
                Case eFields.Anzahl_Adult
                    Return "Anzahl adult"
                Case eFields.Anzahl_Juvenil
                    Return "Anzahl juvenil"
                Case eFields.Details
                    Return "Details zur Anzahl"
                Case eFields.Bemerkung
                    Return "Bemerkung"
                Case eFields.Quelle
                    Return "Quelle"
                Case eFields.Revierstatus
                    Return "Revierstatus"
                Case eFields.Besatz
                    Return "Besatz"
                Case eFields.Anzahl_Totfunde_Adult
                    Return "Anzahl Totfunde adult"
                Case eFields.Anzahl_Totfunde_Juvenil
                    Return "Anzahl Totfunde juvenil"
                Case eFields.Anzahl_Geschaetzt_Adult
                    Return "Anzahl geschätzt adult"
                Case eFields.Anzahl_Geschaetzt_Juvenil
                    Return "Anzahl geschätzt juvenil"
                Case eFields.Anzahl_Geschaetzt_Gesamt
                    Return "Anzahl geschätzt gesamt"
                Case eFields.Flag_Aggregiert
                    Return "Aggregierte Daten"
                Case eFields.Quartiertyp
                    Return "Quartiertyp"
                Case eFields.Habitat
                    Return "Habitat"
                Case eFields.Material
                    Return "Material"
                Case eFields.Anzahl_Maennlich
                    Return "Anzahl männlich"
                Case eFields.Anzahl_Weiblich
                    Return "Anzahl weiblich"
                Case eFields.Anzahl_Wiederfunde_Maennlich
                    Return "Anzahl Wiederfunde männlich"
                Case eFields.Anzahl_Wiederfunde_Weiblich
                    Return "Anzahl Wiederfunde weiblich"
                Case eFields.Ringnummer
                    Return "Ringnummer"
                Case eFields.Unterarmlaenge
                    Return "Unterarmlänge"
                Case eFields.Laenge_5_Finger
                    Return "Länge 5. Finger"
                Case eFields.Daumenlaenge
                    Return "Daumenlänge"
                Case eFields.Masse
                    Return "Masse"
                Case eFields.FundTyp
                    Return "FundTyp"
                Case eFields.Qualitaet
                    Return "Qualität"
                Case eFields.UF_55
                    Return "teilweise vereist (in %)"
                Case eFields.UF_56
                    Return "Bedingungen ungünstig"
                Case eFields.UF_57
                    Return "sonstige ungünstige Bedingungen"
                Case eFields.UF_58
                    Return "Uhrzeit von/bis"
                Case eFields.UF_59
                    Return "Vorkommen natürlicher Feinde"
                Case eFields.UF_60
                    Return "Anzahl Nester"
                Case eFields.UF_61
                    Return "Anzahl fast flügger Jungen"
                Case eFields.UF_62
                    Return "Anzahl flügge/Nestjung (geschätzt)"
                Case eFields.UF_63
                    Return "Weitere Arten in der Kolonie"
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Switches change protection for the saved record after checking key and rights again.
        ''' Turning it on opens the lock dialog for this single record; turning it off asks for
        ''' confirmation and deletes the lock item. Cancelling either dialog leaves without
        ''' reloading anything.
        ''' </summary>
        Private Sub SetNewLockStatus(ByVal NewStatus As Boolean)
            If Beobachtung.GUID_Daten.Trim = "" Then Exit Sub
            If _App.UserRights.AllowLockItems = False Then Exit Sub
            If _App.User.HasRights(eUserRights.DatenloeschbarkeitEinschraenken, "", "", "") = False Then Exit Sub

            If NewStatus = True Then
                Using frm As New frmEditLockStatus
                    With frm
                        .Application = _App
                        .ID_Entity = eLockEntity.Beobachtung
                        .GUIDs_Clear()
                        .GUID_Add(Beobachtung.GUID_Daten)

                        If .ShowDialog(Me) <> DialogResult.OK Then
                            Exit Sub
                        End If
                    End With
                End Using
            Else
                If clsTaskDialog.ZeigeMeldung(Nothing,
                                                           "Änderungsschutz ausschalten?",
                                                           "Möchten Sie den Änderungsschutz für diesen Datensatz wirklich ausschalten?",
                                                           _App.Version.AppTitle,
                                                           MessageBoxButtons.YesNo,
                                                           MessageBoxIcon.Question,
                                                           MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

                _App.NetObjects.LockItems.Item_Delete(Beobachtung.GUID_Daten)

            End If

            ' Clearing the cached key makes the next IsLocked read query the lock items, so
            ' RefreshData and RefreshEnabled see the new state.
            _GUID_Daten_Ext = "" 'Vorhandenen Status verwerfen erzwingen

            RefreshData()
            RefreshEnabled()

        End Sub

        ''' <summary>
        ''' Shared handler for context menu entries; the item ID comes from the sender, or from sTag
        ''' when a caller passes one, and non-numeric IDs are ignored. Open combo popups are closed
        ''' first. Both lock entries save the record before changing the lock and refresh the
        ''' enabled state afterwards, whether or not saving succeeded.
        ''' </summary>
        Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
            Dim nMenuItem As Object = Nothing

            'Automatisch schließen...
            CloseCombos()
            System.Windows.Forms.Application.DoEvents()

            If sTag.Trim = "" Then
                nMenuItem = clsContextMenu.KennungVon(sender)
                If IsNumber(nMenuItem) = False Then Exit Sub
            Else
                If IsNumber(sTag) = False Then Exit Sub
                nMenuItem = sTag
            End If

            Select Case CInt(nMenuItem)

                Case cMenu_Allgemein_Lock_Disable
                    If _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.DatenloeschbarkeitEinschraenken, "", "", "") Then
                        If StoreData() Then SetNewLockStatus(False)
                        RefreshEnabled()
                    End If

                Case cMenu_Allgemein_Lock_Enable
                    If _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.DatenloeschbarkeitEinschraenken, "", "", "") Then
                        If StoreData() Then SetNewLockStatus(True)
                        RefreshEnabled()
                    End If

            End Select
        End Sub

        ''' <summary>
        ''' Reads a field's value as text. Nothing means the field has no control of the expected
        ''' type, which WriteDataToBeobachtung uses to leave the record untouched; an empty string
        ''' means the control exists but is empty. Combo fields return their selected value, the
        ''' date returns dd.MM.yyyy and text boxes return their text.
        ''' </summary>
        Private Function GetFieldValue(ByVal Field As eFields) As String
            Dim Eingabe As Eingabe
            Dim FilterTextBox As FilterTextBox
            Dim Ctl As Object = GetControl(Field)

            If Ctl Is Nothing Then Return Nothing

            Select Case Field
                Case eFields.Art, eFields.Beobachter, eFields.Bestimmer, eFields.Nachweistyp, eFields.Reproduktion, eFields.Einheit, eFields.Revierstatus, eFields.Besatz, eFields.Flag_Aggregiert, eFields.Quartiertyp, eFields.Habitat, eFields.Material, eFields.Qualitaet, eFields.UF_56, eFields.UF_59, eFields.Herkunft, eFields.Quelle, eFields.FundTyp, eFields.GenauigkeitAnzahl, eFields.Verhalten
                    If TypeOf Ctl Is FilterTextBox = False Then Return Nothing
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    ' A combo without a selection returns an empty string instead of Nothing, so
                    ' the field still counts as shown.
                    Return If(FilterTextBox.Value?.ToString, "")

                Case eFields.Datum
                    Dim DateEdit As DateEdit
                    DateEdit = TryCast(Ctl, DateEdit)
                    If DateEdit Is Nothing Then Return Nothing
                    If DateEdit.EditValue Is Nothing Then Return ""
                    ' Nothing for a Date is its minimum value, so an edit holding that value also
                    ' counts as empty.
                    If DateEdit.DateTime = Nothing Then Return ""
                    Return DateEdit.DateTime.ToString("dd.MM.yyyy")

                Case eFields.Jahr, eFields.WeitereBeobachter, eFields.Anzahl_Max, eFields.Anzahl_Min, eFields.Anzahl_Adult, eFields.Anzahl_Juvenil, eFields.Details, eFields.Bemerkung, eFields.Anzahl_Totfunde_Adult, eFields.Anzahl_Totfunde_Juvenil, eFields.Anzahl_Geschaetzt_Adult, eFields.Anzahl_Geschaetzt_Juvenil, eFields.Anzahl_Geschaetzt_Gesamt, eFields.Anzahl_Maennlich, eFields.Anzahl_Weiblich, eFields.Anzahl_Wiederfunde_Maennlich, eFields.Anzahl_Wiederfunde_Weiblich, eFields.Ringnummer, eFields.Unterarmlaenge, eFields.Laenge_5_Finger, eFields.Daumenlaenge, eFields.Masse, eFields.UF_55, eFields.UF_57, eFields.UF_58, eFields.UF_60, eFields.UF_61, eFields.UF_62, eFields.UF_63
                    If TypeOf Ctl Is Eingabe = False Then Return Nothing
                    Eingabe = CType(Ctl, Eingabe)
                    Return CStr(Eingabe.Value)

                Case Else
                    Return Nothing
            End Select
        End Function
        ''' <summary>
        ''' Builds the general popup menu with the two lock entries; both report clicks to
        ''' Menu_Clicked, which tells them apart by their IDs.
        ''' </summary>
        Private Sub CreateContextMenu()
            _MenueAllgemein = New clsContextMenu
            _ContextMenu_Allgemein = _MenueAllgemein.MenueAnlegen(Me.LayoutMain)

            _MenueAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Enable, "Änderungsschutz einschalten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SchlossZu), "Änderungsschutz einschalten", AddressOf Menu_Clicked)
            _MenueAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Disable, "Änderungsschutz ausschalten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SchlossOffen), "Änderungsschutz ausschalten", AddressOf Menu_Clicked)

        End Sub

        ''' <summary>
        ''' Fills the species combo and selects sValue. The filter query is built from option
        ''' settings and the group or species filter; the lookup table is reloaded only when that
        ''' query changed or the box has no table, otherwise the existing table is reused. The value
        ''' to show is added when missing, so a record can display a species the filter excludes.
        ''' The caption is updated last because it depends on the mode flags.
        ''' </summary>
        Private Sub CheckCombo_Art(oFilterTextBox As FilterTextBox, sValue As String)

            Dim Query As New StringBuilder
            Dim QueryArtIDs As New StringBuilder
            Dim sort As String = ""
            Dim columns As New List(Of String)

            ' When the shared species dataset is no longer cached, the box's table is dropped and
            ' the remembered query emptied, which forces the reload further down.
            If _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)) = False Then
                oFilterTextBox.ClearDataTable()
                _ArtComboQuery = ""  'Gespeicherte Abfrage zurücksetzen, um den Update zu erzwingen
            End If

            'Abfrage erzeugen - Beim Hinzufügen von Bedingungen bitte beachten, darauf zu achten, dass beim Kopieren von Beobachtungen bei temporär oder unbekannt bestimmbaren Arten, auch eine Auswahl in der Combobox des Formulars ermöglicht wird. Hierzu vielleicht vorher die eigentlichen Ergebnisse ermitteln und dann mit den Zusatzarten zusammenlegen.
            Query = New StringBuilder
            Query.Append(_App.Optionen.Options.ID_Artentyp_Where_Clause)

            ' Zusätzliche Art die Beobachtung entfernen.
            Query.Append(" AND ID_Art < 9999991")

            ' Restricts the list to species of the configured federal state through a column named
            ' after the state number; for state number 3 this appends AND BL3=True.
            If _App.Optionen.Options.IsOnlyBundeslandArten Then
                Query.Append(" AND " & "BL" & CInt(_App.System.Bundesland) & "=True")
            End If

            sort = "Art_User_Display"

            ' A group filter takes precedence: while Filter_ID_Gruppe is above 0, Filter_ID_Art is
            ' not used for the query.
            If Filter_ID_Gruppe > 0 Then
                _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
                If Query.Length > 0 Then
                    Query.Append(" AND ID_Gruppe=" & Filter_ID_Gruppe)
                Else
                    Query.Append("ID_Gruppe=" & Filter_ID_Gruppe)
                End If
            ElseIf Filter_ID_Art IsNot Nothing Then
                ' Only a list with more than one ID becomes a query condition, since a single ID
                ' means no species box at all. For IDs 5, 7 and 9 the loop builds 5,7,9 and
                ' appends AND ID_Art IN (5,7,9).
                If Filter_ID_Art.Count > 1 Then
                    QueryArtIDs = New StringBuilder
                    For Each ID_Art As Integer In Filter_ID_Art
                        If QueryArtIDs.ToString.Trim = "" Then
                            QueryArtIDs.Append(ID_Art)
                        Else
                            QueryArtIDs.Append("," & ID_Art)
                        End If
                    Next ID_Art
                    _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
                    If Query.Length > 0 Then
                        Query.Append(" AND ID_Art IN (" & QueryArtIDs.ToString & ")")
                    Else
                        Query.Append("ID_Art IN (" & QueryArtIDs.ToString & ")")
                    End If
                End If
            End If


            If Query.Length = 0 Then
                _App.NetObjects.ComboBoxDatasets.ID_Parent = 0
            End If

            sort = "Art_User_Display"
            columns.Clear()
            columns.Add(sort)

            If oFilterTextBox.Tag Is Nothing Then oFilterTextBox.Tag = ""

            ' The comparison is trimmed and case-insensitive because _ArtComboQuery is stored
            ' trimmed and upper-cased after a reload.
            If _ArtComboQuery.Trim.ToUpper = Query.ToString.Trim.ToUpper = False Or oFilterTextBox.DataTable Is Nothing Then
                If IsNegativNachweis = True Then
                    oFilterTextBox.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), True, Me.ID_Kategorie, 0, Query.ToString, ""), sort, _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)), columns)
                ElseIf IsNichtKartiert = True Then
                    oFilterTextBox.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), True, Me.ID_Kategorie, 0, Query.ToString, ""), sort, _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)), columns)
                Else
                    oFilterTextBox.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), True, Me.ID_Kategorie, 0, Query.ToString, ""), sort, _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie)), columns)
                End If
                _ArtComboQuery = Query.ToString.Trim.ToUpper
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(oFilterTextBox.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie))
            End If
            ' An empty value becomes 0 so ContainsValue and AddValue always receive a key.
            If sValue.Trim = "" Then sValue = "0"
            With oFilterTextBox

                .VisibleColumns = columns
                If .DisplayMember <> sort Then
                    .DisplayMember = sort
                End If
                ' Adds the requested species when the table lacks it, so setting Value below finds
                ' a matching row.
                If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(Me.ID_Kategorie), sValue)
                .Refresh()
                .Value = sValue

            End With

            ' Updates the caption of the layout item holding this box; when called during control
            ' creation the box is not yet in _Controls, so nothing changes and FillControlPanel
            ' sets the caption later.
            ElementBeschriften(eFields.Art)

        End Sub
        ''' <summary>
        ''' Shows a value in a field's control and returns False when the field has no control of
        ''' the expected type. Most combo cases share one pattern: empty input becomes 0, the value
        ''' is added to the lookup table when missing, then the box is refreshed and the value set.
        ''' Beobachter, Bestimmer and Herkunft also load their table lazily. Fields without a case
        ''' leave the function with its default result, False.
        ''' </summary>
        Private Function SetFieldValue(ByVal Field As eFields, ByVal sValue As String) As Boolean
            Dim Eingabe As Eingabe
            Dim FilterTextBox As FilterTextBox
            Dim columns As New List(Of String)
            Dim Ctl As Object
            Dim StyleFilter As String = ""

            Ctl = GetControl(Field)
            If Ctl Is Nothing Then Return False

            Select Case Field

                Case eFields.GenauigkeitAnzahl
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Genauigkeit_Anzahl, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Genauigkeit_Anzahl, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.FundTyp
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.FundTyp, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.FundTyp, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Einheit
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Einheit, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Einheit, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Beobachter, eFields.Bestimmer
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)

                    ' An empty person is shown as the formatted empty GUID, so the lookup still
                    ' has a key to match.
                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    ' Beobachter and Bestimmer boxes are created without data, so the first call
                    ' loads the table; later calls reload only when the shared Beobachter dataset
                    ' changed since the ticks stored in the box, otherwise ClearValues is applied
                    ' to the existing table.
                    If FilterTextBox.DataTable Is Nothing OrElse _App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.Beobachter, FilterTextBox.Ticks) Then

                        columns.Clear()
                        columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter))
                        With FilterTextBox
                            .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Beobachter, True, 0, 0, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Beobachter), columns)
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(FilterTextBox.DataTable, eComboDatasetTyp.Beobachter)
                    End If

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(FilterTextBox.DataTable, eComboDatasetTyp.Beobachter, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(FilterTextBox.DataTable, eComboDatasetTyp.Beobachter, sValue)
                    With FilterTextBox
                        If .MustRefresh Then .Refresh()
                        .Value = sValue
                        ' Remembers the dataset ticks, so the next call can tell whether the
                        ' shared list changed in the meantime.
                        .Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.Beobachter)
                    End With
                    Return True

                Case eFields.Art
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    Call CheckCombo_Art(FilterTextBox, sValue)
                    Return True

                Case eFields.Besatz
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Besatz, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Besatz, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.UF_56
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    ' Normalises yes/no input: 1, ja, wahr and true give 1, -1 is kept, anything
                    ' else gives 0. LoadData passes -1 when the detail is missing, and
                    ' StoreDetails stores an empty value for it.
                    Select Case sValue.Trim.ToLower
                        Case "1", "ja", "wahr", "true"
                            sValue = "1"
                        Case "-1"
                            sValue = "-1"
                        Case Else
                            sValue = "0"
                    End Select
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.JaNein, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.JaNein, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Flag_Aggregiert
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    ' Here -1 is also accepted as yes, together with 1 and the text forms;
                    ' everything else becomes 0.
                    Select Case sValue.Trim.ToLower
                        Case "1", "-1", "ja", "wahr", "true"
                            sValue = "1"
                        Case Else
                            sValue = "0"
                    End Select
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.JaNein, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.JaNein, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Habitat
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Habitatstyp, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Habitatstyp, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Material
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Material, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Material, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Nachweistyp
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Nachweistyp, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Nachweistyp, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Verhalten
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Verhalten, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Verhalten, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                ' Quelle, like UF_59 below, does not turn an empty value into 0; the empty text is
                ' shown as it is.
                Case eFields.Quelle
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)

                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Quelle, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Quelle, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Herkunft
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)

                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    StyleFilter = ""
                    ' The Herkunft list may be restricted by the user's origin filter: in
                    ' IndividuellandOwnerItem mode only when editing an existing record created by
                    ' another user, in IndividualOnlyOwnerItem mode whenever the user has own
                    ' origin items. In every other case the filter stays empty.
                    Select Case _App.User.Herkunft_Mode
                        Case eModeHerkunft.IndividuellandOwnerItem
                            If Not Beobachtung_IsNew _
                            AndAlso GUID_Equal(_Beobachtung.GUID_User, _App.User.GUID_User) = False Then
                                StyleFilter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
                            End If
                        Case eModeHerkunft.IndividualOnlyOwnerItem
                            If _App.User.Herkunft_HasItems Then
                                StyleFilter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
                            End If

                    End Select

                    ' The filter last used for loading is kept in TagExt; a different filter drops
                    ' the table so it is reloaded below with the new condition.
                    If FilterTextBox.DataTable IsNot Nothing Then If FilterTextBox.TagExt.ToString <> StyleFilter Then FilterTextBox.ClearDataTable()

                    If sValue.Trim = "" Then sValue = FormatGUID_Std(System.Guid.Empty.ToString)

                    If FilterTextBox.DataTable Is Nothing _
                    Or _App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.Herkunft, FilterTextBox.Ticks) Then

                        columns.Clear()
                        columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Herkunft))
                        With FilterTextBox
                            .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                            .OwnerForm = Me.ParentForm
                            ' Loads the Herkunft list with the origin filter as its condition, so
                            ' a restricted user sees only permitted entries plus the value added
                            ' below.
                            .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Herkunft, True, 0, 0, StyleFilter, ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Herkunft), columns)
                        End With
                    Else
                        _App.NetObjects.ComboBoxDatasets.ClearValues(FilterTextBox.DataTable, eComboDatasetTyp.Herkunft)
                    End If

                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(FilterTextBox.DataTable, eComboDatasetTyp.Herkunft, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(FilterTextBox.DataTable, eComboDatasetTyp.Herkunft, sValue)
                    With FilterTextBox
                        If .MustRefresh Then .Refresh()
                        .Value = sValue
                        .Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.Herkunft)
                        ' Stores the filter used, for the comparison on the next call.
                        .TagExt = StyleFilter
                    End With
                    Return True

                Case eFields.Qualitaet
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Qualitaet, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Qualitaet, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Quartiertyp
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Quartiertyp, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Quartiertyp, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Reproduktion
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Reproduktion, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Reproduktion, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Revierstatus
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    If sValue.Trim = "" Then sValue = "0"
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.Revierstatus, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.Revierstatus, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.UF_59
                    If TypeOf Ctl Is FilterTextBox = False Then Return False
                    FilterTextBox = CType(Ctl, FilterTextBox)
                    With FilterTextBox
                        If _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, eComboDatasetTyp.NeuC_vorkommFeinde, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, eComboDatasetTyp.NeuC_vorkommFeinde, sValue)
                        .Refresh()
                        .Value = sValue
                    End With
                    Return True

                Case eFields.Datum
                    Dim DateEdit As DateEdit = TryCast(Ctl, DateEdit)
                    If DateEdit Is Nothing Then Return False
                    ' Text that is not a date clears the edit. Setting a date raises the edit's
                    ' change event, whose handler Datum_Geaendert writes month and year into the
                    ' Jahr box.
                    If IsDate(sValue) Then DateEdit.EditValue = CDate(sValue) Else DateEdit.EditValue = Nothing
                    Return True

                ' Free-text and number boxes take the string unchanged.
                Case eFields.Anzahl_Min, eFields.Anzahl_Max, eFields.Anzahl_Adult, eFields.Anzahl_Juvenil, eFields.Details, eFields.Bemerkung, eFields.Anzahl_Totfunde_Adult, eFields.Anzahl_Totfunde_Juvenil, eFields.Anzahl_Geschaetzt_Adult, eFields.Anzahl_Geschaetzt_Juvenil, eFields.Anzahl_Geschaetzt_Gesamt, eFields.Anzahl_Maennlich, eFields.Anzahl_Weiblich, eFields.Anzahl_Wiederfunde_Maennlich, eFields.Anzahl_Wiederfunde_Weiblich, eFields.Ringnummer, eFields.Unterarmlaenge, eFields.Laenge_5_Finger, eFields.Daumenlaenge, eFields.Masse, eFields.UF_55, eFields.UF_57, eFields.UF_58, eFields.UF_60, eFields.UF_61, eFields.UF_62, eFields.UF_63, eFields.WeitereBeobachter, eFields.Jahr
                    If TypeOf Ctl Is Eingabe = False Then Return False
                    Eingabe = CType(Ctl, Eingabe)
                    Eingabe.Value = sValue
                    Return True

            End Select
        End Function

        ''' <summary>
        ''' Creates the control for one field and returns Nothing when the field already has one
        ''' (name aliases such as Art_Deutsch and Art_Wissenschaftlich) or when the field has no
        ''' case. Numeric inputs restrict typed characters, and lookup fields get a FilterTextBox
        ''' with its table; Beobachter, Bestimmer and Herkunft start without a table, which
        ''' SetFieldValue loads. Every created control gets name, Tag and accessible name at the
        ''' end.
        ''' </summary>
        Private Function CreateControlsEx(ByVal Field As eFields) As Object
            Dim Eingabe As Eingabe = Nothing
            Dim FilterTextBox As FilterTextBox = Nothing
            Dim Datum As DateEdit = Nothing
            Dim columns As New List(Of String)

            If GetControl(Field) IsNot Nothing Then Return Nothing

            Select Case Field
                ' Measurements accept digits plus both decimal separators; WriteDataToBeobachtung
                ' turns a point into a comma before converting.
                Case eFields.Unterarmlaenge, eFields.Laenge_5_Finger, eFields.Daumenlaenge, eFields.Masse
                    Eingabe = New Eingabe
                    With Eingabe
                        .AllowedChars = "1234567890.,"
                        .IsButtonVisible = False
                    End With

                Case eFields.Anzahl_Min, eFields.Anzahl_Max, eFields.Anzahl_Adult, eFields.Anzahl_Juvenil, eFields.Anzahl_Totfunde_Adult, eFields.Anzahl_Totfunde_Juvenil, eFields.Anzahl_Geschaetzt_Adult, eFields.Anzahl_Geschaetzt_Juvenil, eFields.Anzahl_Geschaetzt_Gesamt, eFields.Anzahl_Maennlich, eFields.Anzahl_Weiblich, eFields.Anzahl_Wiederfunde_Maennlich, eFields.Anzahl_Wiederfunde_Weiblich, eFields.UF_60, eFields.UF_61, eFields.UF_62
                    Eingabe = New Eingabe
                    With Eingabe
                        .AllowedChars = "1234567890"
                        .IsButtonVisible = False
                    End With

                ' Percentage input of at most three digits; StoreDetails keeps only values from 0
                ' to 100.
                Case eFields.UF_55
                    Eingabe = New Eingabe
                    With Eingabe
                        .AllowedChars = "1234567890"
                        .MaxLength = 3
                        .IsButtonVisible = False
                    End With

                ' Multi-line remark; FillControlPanel gives multi-line inputs a larger minimum
                ' height and a top-aligned caption.
                Case eFields.Bemerkung
                    Eingabe = New Eingabe
                    With Eingabe
                        .AllowedChars = ""
                        .IsMultiLine = True
                        .IsButtonVisible = False
                    End With

                Case eFields.WeitereBeobachter, eFields.Details, eFields.Ringnummer, eFields.UF_57, eFields.UF_58, eFields.UF_63
                    Eingabe = New Eingabe
                    With Eingabe
                        .AllowedChars = ""
                        .IsMultiLine = False
                        .IsButtonVisible = False
                    End With

                ' Date input with a dd.MM.yyyy mask, allowed from 1 January 1753 up to the current
                ' day at the time the control is created; the change handler keeps the Jahr box in
                ' step.
                Case eFields.Datum
                    Datum = New DateEdit
                    With Datum
                        .EditValue = Nothing
                        .Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
                        .Properties.Mask.EditMask = "dd.MM.yyyy"
                        .Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
                        .Properties.Mask.UseMaskAsDisplayFormat = True

                        .Properties.NullText = ""
                        .Properties.ShowClear = True
                        .Properties.ShowToday = True

                        .Properties.MinValue = New Date(1753, 1, 1)
                        .Properties.MaxValue = Now.Date

                    End With
                    clsDatumsfeld.Einrichten(Datum)
                    AddHandler Datum.EditValueChanged, AddressOf Datum_Geaendert

                ' Month/year text such as 3/2024 or 12/2024; seven characters fit the longest form
                ' MM/yyyy.
                Case eFields.Jahr
                    Eingabe = New Eingabe
                    With Eingabe
                        .AllowedChars = "1234567890/"
                        .IsButtonVisible = False
                        .MaxLength = 7
                    End With

                ' Lookup tables here are requested with the add-in type, and several of them also
                ' with ID_Kategorie_ComboBoxen, so the offered entries follow add-in and category.
                Case eFields.GenauigkeitAnzahl
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Genauigkeit_Anzahl))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Genauigkeit_Anzahl, True, 0, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Genauigkeit_Anzahl), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Genauigkeit_Anzahl), columns)
                    End With

                Case eFields.FundTyp
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.FundTyp))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.FundTyp, True, 0, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.FundTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.FundTyp), columns)
                    End With

                Case eFields.Einheit
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Einheit))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Einheit, True, Me.ID_Kategorie_ComboBoxen, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Einheit), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Einheit), columns)
                    End With

                Case eFields.Quelle
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Quelle))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.TextBox
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Quelle, True, 0, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Quelle), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Quelle), columns)
                    End With

                ' No table is loaded here; SetFieldValue loads the Beobachter list when it sets
                ' the first value.
                Case eFields.Beobachter, eFields.Bestimmer
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        'Achtung, Neuladen erzwingen
                        'Dies ist wichtig, da einige benötigte Beobachter als Referenz hinzugefügt wurden
                    End With

                ' No species box when a single species is fixed by the filter. Rows with
                ' ID_TaxaStatus 1 are struck out and rows with 2 are italic. CheckCombo_Art with 0
                ' fills the list straight away.
                Case eFields.Art
                    If CanSelectArt = False Then Return Nothing
                    FilterTextBox = New FilterTextBox
                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .ClearStyles()
                        .AddStyle("ID_TaxaStatus", "1", Nothing, FontStyle.Strikeout)
                        .AddStyle("ID_TaxaStatus", "2", Nothing, FontStyle.Italic)
                    End With
                    Call CheckCombo_Art(FilterTextBox, CStr(0))

                Case eFields.Besatz
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Besatz))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Besatz, True, Me.ID_Kategorie_ComboBoxen, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Besatz), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Besatz), columns)
                    End With

                Case eFields.UF_56
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.JaNein, True, 0, 0, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.JaNein), columns)
                    End With

                Case eFields.Flag_Aggregiert
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.JaNein, False, 0, 0, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.JaNein), columns)
                    End With

                Case eFields.Habitat
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Habitatstyp))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Habitatstyp, True, Me.ID_Kategorie_ComboBoxen, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Habitatstyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Habitatstyp), columns)
                    End With

                Case eFields.Material
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Material))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Material, True, Me.ID_Kategorie_ComboBoxen, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Material), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Material), columns)
                    End With

                Case eFields.Nachweistyp
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Nachweistyp))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Nachweistyp, True, Me.ID_Kategorie_ComboBoxen, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Nachweistyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Nachweistyp), columns)
                    End With

                Case eFields.Verhalten
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Verhalten))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Verhalten, True, Me.ID_Kategorie_ComboBoxen, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Verhalten), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Verhalten), columns)
                    End With

                Case eFields.Herkunft
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Herkunft))
                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    End With

                Case eFields.Qualitaet
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Qualitaet))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Qualitaet, True, 0, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Qualitaet), columns)
                    End With

                Case eFields.Quartiertyp
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Quartiertyp))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Quartiertyp, True, Me.ID_Kategorie_ComboBoxen, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Quartiertyp), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Quartiertyp), columns)
                    End With

                Case eFields.Reproduktion
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Reproduktion))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Reproduktion, True, Me.ID_Kategorie_ComboBoxen, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Reproduktion), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Reproduktion), columns)
                    End With

                Case eFields.Revierstatus
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Revierstatus))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Revierstatus, True, Me.ID_Kategorie_ComboBoxen, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Revierstatus), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Revierstatus), columns)
                    End With

                Case eFields.UF_59
                    FilterTextBox = New FilterTextBox
                    columns.Clear()
                    columns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.NeuC_vorkommFeinde))

                    With FilterTextBox
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.NeuC_vorkommFeinde, True, Me.ID_Kategorie_ComboBoxen, _ID_AddIn, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.NeuC_vorkommFeinde), _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.NeuC_vorkommFeinde), columns)
                    End With
            End Select
            ' Common finishing step: the name is ctl_ plus the field number, such as ctl_10013 for
            ' Details, and Tag holds the field, which GetControl relies on.
            If Eingabe IsNot Nothing Then
                With Eingabe
                    .Name = "ctl_" & CInt(Field)
                    .Tag = Field
                    .AccessibleName = GetCaption(Field)
                End With
                Return Eingabe
            ElseIf FilterTextBox IsNot Nothing Then
                With FilterTextBox
                    .OwnerForm = Me.ParentForm
                    .Name = "ctl_" & CInt(Field)
                    .Tag = Field
                    .AccessibleName = GetCaption(Field)
                End With
                Return FilterTextBox
            ElseIf Datum IsNot Nothing Then
                With Datum
                    .Name = "ctl_" & CInt(Field)
                    .Tag = Field
                    .AccessibleName = GetCaption(Field)
                End With
                Return Datum
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' Only forgets the old controls; FillControlPanel removes them from the layout.
        ''' </summary>
        Private Sub ClearControls()
            _Controls.Clear()

        End Sub

        ''' <summary>
        ''' Signature of everything that decides which controls exist and how the species caption
        ''' reads: category, add-in type, recognised field IDs in reverse list order and the two
        ''' mode flags. Example: category 2, add-in 5 and the fields Datum, Art_Deutsch give
        ''' 2;5;10001;10002;0;0;.
        ''' </summary>
        Private Function ControlsCheckSum() As String
            Dim Result As New StringBuilder

            Result.Append(CInt(ID_Kategorie) & ";" & CInt(AddInType) & ";")

            Dim fID As Integer

            For i As Integer = _VisibleFields.Count - 1 To 0 Step -1
                fID = GetFieldID(_VisibleFields(i))
                If fID > 0 Then
                    Result.Append(fID & ";")
                End If
            Next i

            Result.Append(IIf(IsNegativNachweis, "1;", "0;"))
            Result.Append(IIf(IsNichtKartiert, "1;", "0;"))

            Return Result.ToString

        End Function

        ''' <summary>
        ''' Rebuilds _Controls from _VisibleFields. A species field is put in front when neither
        ''' species name is listed; this changes the caller's list, and because RefreshForm computes
        ''' the stored checksum afterwards, the next comparison already includes it. Walking the
        ''' list backwards leaves _Controls in reverse field order.
        ''' </summary>
        Private Sub CreateControls()
            Dim ctl As Object

            'Ggf. Anzeige von Artnamen erzwingen (für Fall, daß MinFields-Liste unvollständig ist.)
            Dim ShowArtname As Boolean = False
            For Each Field As String In _VisibleFields
                If Field.Trim.ToUpper = "Art_Deutsch".ToUpper Then ShowArtname = True
                If Field.Trim.ToUpper = "Art_Wissenschaftlich".ToUpper Then ShowArtname = True
            Next
            If ShowArtname = False Then _VisibleFields.Insert(0, "Art_Deutsch")

            ClearControls()

            ' CreateControlsEx returns Nothing for duplicates and unknown names, so only newly
            ' built controls are collected.
            For i As Integer = _VisibleFields.Count - 1 To 0 Step -1
                ctl = CreateControlsEx(GetFieldID(_VisibleFields(i)))
                If ctl IsNot Nothing Then _Controls.Add(ctl)
            Next i

        End Sub

        ''' <summary>
        ''' Rebuilds the layout between BeginUpdate and EndUpdate: removes all items and child
        ''' controls, then adds one item per control. Iterating _Controls backwards restores the
        ''' order of _VisibleFields, so the first listed field appears at the top. Items are named
        ''' itemEingabe_0, itemEingabe_1 and so on, and the item spaceRest is placed below the last
        ''' one. Row sizes are applied afterwards for the form's font.
        ''' </summary>
        Private Sub FillControlPanel()
            Dim ControlNumber As Integer = 0
            Dim LayoutControlItem As LayoutControlItem

            LayoutMain.BeginUpdate()

            Root.Clear()
            _Elemente.Clear()

            For i As Integer = LayoutMain.Controls.Count - 1 To 0 Step -1
                LayoutMain.Controls.RemoveAt(i)
            Next i

            For i As Integer = _Controls.Count - 1 To 0 Step -1
                Dim ctl As Control = _Controls.Item(i)

                LayoutControlItem = Root.AddItem
                If LayoutControlItem Is Nothing Then Continue For
                With LayoutControlItem
                    .Control = ctl
                    .Name = "itemEingabe_" & ControlNumber
                    .Text = GetCaption(CType(ctl.Tag, eFields))
                    ' Multi-line inputs get a minimum height of 80 logical units, scaled for DPI,
                    ' and a caption aligned to the top.
                    If TypeOf ctl Is Eingabe AndAlso CType(ctl, Eingabe).IsMultiLine = True Then
                        .AppearanceItemCaption.Options.UseTextOptions = True
                        .AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
                        .SizeConstraintsType = SizeConstraintsType.Custom
                        .MinSize = New Size(0, LayoutMain.LogicalToDeviceUnits(80))
                        .MaxSize = New Size
                    End If

                End With
                _Elemente.Add(LayoutControlItem)

                ControlNumber += 1
            Next
            If _Elemente.Count > 0 Then Root.AddItem(spaceRest, _Elemente.Item(_Elemente.Count - 1), InsertType.Bottom)
            LayoutMain.EndUpdate()

            clsLayoutZeilen.ApplyZeilenmasseAlle(Me, Font)

        End Sub

        ''' <summary>
        ''' Re-reads the caption of the layout item that holds the field's control; used when the
        ''' species caption changes with the mode flags.
        ''' </summary>
        Private Sub ElementBeschriften(Field As eFields)
            Dim Ctl As Object = GetControl(Field)
            If Ctl Is Nothing Then Exit Sub
            For Each Element As LayoutControlItem In _Elemente
                If Element.Control Is Ctl Then
                    Element.Text = GetCaption(Field)
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>
        ''' Copies a chosen date into the month/year box: 15.03.2024 gives 3/2024. A cleared date
        ''' leaves the Jahr box unchanged.
        ''' </summary>
        Private Sub Datum_Geaendert(sender As Object, e As EventArgs)
            Dim Datum As DateEdit = TryCast(sender, DateEdit)
            If Datum Is Nothing Then Exit Sub

            If Datum.EditValue Is Nothing Then Exit Sub
            If Datum.DateTime = Nothing Then Exit Sub

            SetFieldValue(eFields.Jahr, Datum.DateTime.Month & "/" & Datum.DateTime.Year)

        End Sub

        ''' <summary>
        ''' Moves record values into the controls. For a saved record, add-in type, place, category
        ''' and both mode flags are taken from the record, overriding what the caller set. For a new
        ''' record the form's settings go into the record, followed by defaults from the options.
        ''' Then every field is set through SetFieldValue and the count-survey details are loaded.
        ''' With CopyData the filled controls stay but the record is swapped for a new one.
        ''' </summary>
        Private Sub LoadData()
            Dim oDetail As clsDetail = Nothing

            ' A non-empty key means a saved record; this first access through the Beobachtung
            ' property loads it.
            If Beobachtung.GUID_Daten.Trim <> "" Then
                _ID_AddIn = Beobachtung.ID_AddIn
                _GUID_Ort = Beobachtung.GUID_Ort
                _ID_Kategorie = Beobachtung.ID_Kategorie

                _IsNegativNachweis = _App.NetObjects.Functions.IsNegativNachweis(_Beobachtung.ID_Art)
                _IsNichtKartiert = _App.NetObjects.Functions.IsNichtKartiert(_Beobachtung.ID_Art)

            Else
                Beobachtung.ID_AddIn = CInt(AddInType)
                Beobachtung.ID_Kategorie = ID_Kategorie
                Beobachtung.Set_GUID_Ort(GUID_Ort, False)

                'Jahr vorbelegen.
                Select Case AddInType
                    Case eAddInType.Eingabe
                        If _App.Optionen.AddInSettings.IsJahrAutomatisch Then
                            Beobachtung.Jahr = _App.Optionen.AddInSettings.Jahr
                        End If
                        If Init_Data_String.Trim <> "" Then
                            ' The shortcut text in Init_Data_String is parsed into count, adults,
                            ' juveniles, Besatz and Revierstatus for the new record.
                            Dim parse As udtParseBiberData = _App.NetObjects.Functions.ParseBiberTastaturKuerzel(Init_Data_String)
                            Call Beobachtung.SetNewAnzahl(CStr(parse.Anzahl))
                            Beobachtung.AnzahlAdult = parse.Anzahl_Adult
                            Beobachtung.AnzahlJuvenil = parse.Anzahl_Juvenil
                            Beobachtung.ID_Besatz = parse.ID_Besatz
                            Beobachtung.ID_Revierstatus = parse.ID_Revierstatus
                        Else
                            ' Without shortcut text, the default Revierstatus and Besatz depend on
                            ' the mode flags.
                            If IsNegativNachweis Then
                                Beobachtung.ID_Revierstatus = 2
                                Beobachtung.ID_Besatz = 6
                            ElseIf IsNichtKartiert Then
                                Beobachtung.ID_Revierstatus = 3
                                Beobachtung.ID_Besatz = 7
                            Else
                                Beobachtung.ID_Revierstatus = 1
                            End If
                        End If
                    ' Totfund entries start with fixed defaults for Nachweistyp and Einheit.
                    Case eAddInType.EditTotfund
                        Beobachtung.ID_Nachweistyp = 7
                        Beobachtung.ID_Einheit = 4
                End Select

                ' Standardbeobachter laden...
                If _App.Optionen.Actions.UseDefaultBeobachter Then
                    ' A default person or origin is used only when its GUID still exists in
                    ' tblBeobachter or tblHerkunft, counted with DCount, so a deleted default is
                    ' not assigned.
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_App.Optionen.Actions.GUID_DefaultBeobachter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                        Beobachtung.GUID_Beobachter = _App.Optionen.Actions.GUID_DefaultBeobachter.Trim
                    End If
                End If

                ' Standardbestimmer laden...
                If _App.Optionen.Actions.UseDefaultBestimmer Then
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(_App.Optionen.Actions.GUID_DefaultBestimmer, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                        Beobachtung.GUID_Bestimmer = _App.Optionen.Actions.GUID_DefaultBestimmer.Trim
                    End If
                End If

                ' Standardherkunft laden...
                If _App.Optionen.Actions.UseDefaultHerkunft Then
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblHerkunft", "GUID_Herkunft=" & FormatGUID(_App.Optionen.Actions.GUID_DefaultHerkunft, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) > 0 Then
                        Beobachtung.GUID_Herkunft = _App.Optionen.Actions.GUID_DefaultHerkunft.Trim
                    End If
                End If

                ' Standardquelle laden...
                If _App.Optionen.Actions.UseDefaultQuelle Then Beobachtung.Quelle = _App.Optionen.Actions.DefaultQuelle.Trim

                ' Standardfunktion laden...
                If _App.Optionen.Actions.UseDefaultFlagService Then Beobachtung.Flag_Service = _App.Optionen.Actions.DefaultFlagService
            End If

            ' Every field is set whether or not it is shown; SetFieldValue returns False for a
            ' missing control and the result is ignored here.
            SetFieldValue(eFields.Anzahl_Min, CStr(NZ(Beobachtung.AnzahlMin, "")))
            SetFieldValue(eFields.Anzahl_Max, CStr(NZ(Beobachtung.AnzahlMax, "")))
            SetFieldValue(eFields.GenauigkeitAnzahl, CStr(NZ(Beobachtung.ID_GenauigkeitAnzahl, 0)))
            SetFieldValue(eFields.Anzahl_Adult, CStr(NZ(Beobachtung.AnzahlAdult, "")))
            SetFieldValue(eFields.Anzahl_Geschaetzt_Adult, CStr(NZ(Beobachtung.AnzahlGeschAdult, "")))
            SetFieldValue(eFields.Anzahl_Geschaetzt_Gesamt, CStr(NZ(Beobachtung.AnzahlGeschGesamt, "")))
            SetFieldValue(eFields.Anzahl_Geschaetzt_Juvenil, CStr(NZ(Beobachtung.AnzahlGeschJuvenil, "")))
            SetFieldValue(eFields.Anzahl_Juvenil, CStr(NZ(Beobachtung.AnzahlJuvenil, "")))
            SetFieldValue(eFields.Anzahl_Maennlich, CStr(NZ(Beobachtung.AnzahlMaennlich, "")))
            SetFieldValue(eFields.Anzahl_Totfunde_Adult, CStr(NZ(Beobachtung.AnzahlTFAdult, "")))
            SetFieldValue(eFields.Anzahl_Totfunde_Juvenil, CStr(NZ(Beobachtung.AnzahlTFJuvenil, "")))
            SetFieldValue(eFields.Anzahl_Weiblich, CStr(NZ(Beobachtung.AnzahlWeiblich, "")))
            SetFieldValue(eFields.Anzahl_Wiederfunde_Maennlich, CStr(NZ(Beobachtung.AnzahlWFMaennl, "")))
            SetFieldValue(eFields.Anzahl_Wiederfunde_Weiblich, CStr(NZ(Beobachtung.AnzahlWFWeibl, "")))

            ' For a record whose ID_Art marks it as negative proof or not mapped, the species box
            ' shows the species from ID_Art_Negativnachweis or ID_Art_NichtKartiert instead.
            If _App.NetObjects.Functions.IsNegativNachweis(_Beobachtung.ID_Art) = True Then
                SetFieldValue(eFields.Art, CStr(NZ(Beobachtung.ID_Art_Negativnachweis, 0)))
            ElseIf _App.NetObjects.Functions.IsNichtKartiert(_Beobachtung.ID_Art) = True Then
                SetFieldValue(eFields.Art, CStr(NZ(Beobachtung.ID_Art_NichtKartiert, 0)))
            Else
                SetFieldValue(eFields.Art, CStr(NZ(Beobachtung.ID_Art, 0)))
            End If
            SetFieldValue(eFields.Bemerkung, CStr(NZ(Beobachtung.Bemerkung, "")))
            SetFieldValue(eFields.Quelle, CStr(NZ(Beobachtung.Quelle, "")))
            SetFieldValue(eFields.Beobachter, CStr(NZ(Beobachtung.GUID_Beobachter, "")))
            SetFieldValue(eFields.Besatz, CStr(NZ(Beobachtung.ID_Besatz, 0)))
            SetFieldValue(eFields.Bestimmer, CStr(NZ(Beobachtung.GUID_Bestimmer, "")))

            ' With a date, both boxes are filled from it. Without one, Jahr shows month/year or
            ' just the year: Monat 4 and Jahr 2020 give 4/2020, Monat 0 and Jahr 2020 give 2020.
            If Beobachtung.Datum.HasValue Then
                SetFieldValue(eFields.Datum, CStr(NZ(Beobachtung.Datum.Value.ToString("dd.MM.yyyy"), "")))
                SetFieldValue(eFields.Jahr, Beobachtung.Datum.Value.Month & "/" & Beobachtung.Datum.Value.Year)
            Else
                SetFieldValue(eFields.Datum, "")
                SetFieldValue(eFields.Jahr, "")
                If Beobachtung.Monat.HasValue And Beobachtung.Jahr.HasValue Then
                    If Beobachtung.Monat.Value > 0 Then
                        SetFieldValue(eFields.Jahr, Beobachtung.Monat.Value & "/" & Beobachtung.Jahr.Value)
                    Else
                        SetFieldValue(eFields.Jahr, Beobachtung.Jahr.Value)
                    End If
                ElseIf Beobachtung.Jahr.HasValue Then
                    SetFieldValue(eFields.Jahr, Beobachtung.Jahr.Value)
                End If
            End If

            SetFieldValue(eFields.Daumenlaenge, CStr(NZ(Beobachtung.LenDaumen, "")))
            SetFieldValue(eFields.Details, CStr(NZ(Beobachtung.AnzahlDetails, "")))
            SetFieldValue(eFields.Einheit, CStr(NZ(Beobachtung.ID_Einheit, 0)))
            SetFieldValue(eFields.FundTyp, CStr(NZ(Beobachtung.ID_FundTyp, 0)))
            SetFieldValue(eFields.Flag_Aggregiert, CStr(NZ(Beobachtung.Flag_Aggregiert, 0)))
            SetFieldValue(eFields.Habitat, CStr(NZ(Beobachtung.ID_Habitat, 0)))
            SetFieldValue(eFields.Laenge_5_Finger, CStr(NZ(Beobachtung.Len5Finger, "")))
            SetFieldValue(eFields.Masse, CStr(NZ(Beobachtung.Masse, "")))
            SetFieldValue(eFields.Material, CStr(NZ(Beobachtung.ID_Material, 0)))
            SetFieldValue(eFields.Qualitaet, CStr(NZ(Beobachtung.ID_Qualitaet, 0)))
            SetFieldValue(eFields.Quartiertyp, CStr(NZ(Beobachtung.ID_Quartiertyp, 0)))
            SetFieldValue(eFields.Reproduktion, CStr(NZ(Beobachtung.ID_Reproduktion, 0)))
            SetFieldValue(eFields.Nachweistyp, CStr(NZ(Beobachtung.ID_Nachweistyp, 0)))
            SetFieldValue(eFields.Verhalten, CStr(NZ(Beobachtung.ID_Verhalten, 0)))
            SetFieldValue(eFields.Herkunft, CStr(NZ(Beobachtung.GUID_Herkunft, "")))
            SetFieldValue(eFields.Revierstatus, CStr(NZ(Beobachtung.ID_Revierstatus, 0)))
            SetFieldValue(eFields.Ringnummer, CStr(NZ(Beobachtung.Ringnummer, "")))
            SetFieldValue(eFields.Unterarmlaenge, CStr(NZ(Beobachtung.LenUnterarm, "")))
            SetFieldValue(eFields.WeitereBeobachter, CStr(NZ(Beobachtung.Zusatz_WeitereBeobachter, "")))

            ' Wasservogelzaehlung and Koloniezaehlung keep extra values as details with user field
            ' IDs 55 to 63. A missing detail leaves its box as it is, except 56, which shows -1,
            ' and 59, which shows 0.
            Select Case AddInType
                Case eAddInType.Wasservogelzaehlung, eAddInType.Koloniezaehlung
                    oDetail = Beobachtung.Details.ItemByIDUF(55)
                    If oDetail IsNot Nothing Then
                        SetFieldValue(eFields.UF_55, oDetail.Wert)
                    End If

                    oDetail = Beobachtung.Details.ItemByIDUF(56)
                    If oDetail IsNot Nothing Then
                        Select Case oDetail.Wert.Trim.ToLower
                            Case "ja", "true", "1", "wahr"
                                SetFieldValue(eFields.UF_56, "1")
                            Case Else
                                SetFieldValue(eFields.UF_56, "0")
                        End Select
                    Else
                        SetFieldValue(eFields.UF_56, "-1")
                    End If

                    oDetail = Beobachtung.Details.ItemByIDUF(57)
                    If oDetail IsNot Nothing Then
                        SetFieldValue(eFields.UF_57, oDetail.Wert)
                    End If

                    oDetail = Beobachtung.Details.ItemByIDUF(58)
                    If oDetail IsNot Nothing Then
                        SetFieldValue(eFields.UF_58, oDetail.Wert)
                    End If

                    oDetail = Beobachtung.Details.ItemByIDUF(59)
                    If oDetail IsNot Nothing Then
                        SetFieldValue(eFields.UF_59, oDetail.Wert)
                    Else
                        SetFieldValue(eFields.UF_59, "0")
                    End If

                    oDetail = Beobachtung.Details.ItemByIDUF(60)
                    If oDetail IsNot Nothing Then
                        SetFieldValue(eFields.UF_60, oDetail.Wert)
                    End If

                    oDetail = Beobachtung.Details.ItemByIDUF(61)
                    If oDetail IsNot Nothing Then
                        SetFieldValue(eFields.UF_61, oDetail.Wert)
                    End If

                    oDetail = Beobachtung.Details.ItemByIDUF(62)
                    If oDetail IsNot Nothing Then
                        SetFieldValue(eFields.UF_62, oDetail.Wert)
                    End If

                    oDetail = Beobachtung.Details.ItemByIDUF(63)
                    If oDetail IsNot Nothing Then
                        SetFieldValue(eFields.UF_63, oDetail.Wert)
                    End If
            End Select

            ' Copy mode: after the source values are in the controls, key and record are dropped,
            ' so the Beobachtung property creates an empty record, which gets this form's add-in,
            ' category and place plus the source key in GUID_Daten_Original. Saving then creates a
            ' new record.
            If CopyData = True Then
                Dim GUID As String = _GUID_Daten

                _GUID_Daten = ""
                _Beobachtung = Nothing
                Beobachtung.ID_AddIn = CInt(AddInType)
                Beobachtung.ID_Kategorie = ID_Kategorie
                Beobachtung.Set_GUID_Ort(GUID_Ort, False)
                Beobachtung.GUID_Daten_Original = GUID
            End If
        End Sub

        ''' <summary>
        ''' Closes the popup of every FilterTextBox; called before menu handling and when the form
        ''' closes.
        ''' </summary>
        Public Sub CloseCombos()
            For Each Ctl As Control In _Controls

                If TypeOf Ctl Is FilterTextBox Then CType(Ctl, FilterTextBox).ClosePopup(False)
            Next Ctl
        End Sub

        ''' <summary>
        ''' Copies control values into the record without saving. Nothing is written when editing is
        ''' not allowed. A value from GetFieldValue that is Nothing, meaning the field is not shown,
        ''' is skipped. Caller-set GUIDs are applied first, so a shown Herkunft or Bestimmer box
        ''' overrides them.
        ''' </summary>
        Private Sub WriteDataToBeobachtung()

            If CanEditBeobachtung = False Then Exit Sub

            If _GUID_Herkunft IsNot Nothing Then Beobachtung.GUID_Herkunft = _GUID_Herkunft
            If _GUID_Sammlung IsNot Nothing Then Beobachtung.GUID_Sammlung = _GUID_Sammlung
            If _GUID_Bestimmer IsNot Nothing Then Beobachtung.GUID_Bestimmer = _GUID_Bestimmer
            If _GUID_Group IsNot Nothing Then Beobachtung.GUID_Group = _GUID_Group

            ' The mode flags decide how the species is stored; the Set_ methods also receive the
            ' category.
            If IsNegativNachweis Then
                Beobachtung.Set_Negativnachweis(ID_Kategorie, ID_Art)
            ElseIf IsNichtKartiert Then
                Beobachtung.Set_NichtKartiert(ID_Kategorie, ID_Art)
            Else
                Beobachtung.ID_Art = ID_Art
            End If

            ' Anzahl_Min and Anzahl_Max are cleared when their box is shown but not numeric; the
            ' other counts below change only on a numeric entry, so emptying one of them keeps the
            ' record's current count.
            Dim Field As String = GetFieldValue(eFields.Anzahl_Min)
            If Field IsNot Nothing Then
                If IsNumber(Field) Then
                    Beobachtung.AnzahlMin = CInt(Field)
                Else
                    Beobachtung.AnzahlMin = Nothing
                End If
            End If

            Field = GetFieldValue(eFields.Anzahl_Max)
            If Field IsNot Nothing Then
                If IsNumber(Field) Then
                    Beobachtung.AnzahlMax = CInt(Field)
                Else
                    Beobachtung.AnzahlMax = Nothing
                End If
            End If

            ' A numeric Genauigkeit value from the box takes precedence. Without one, and while
            ' the record's ID is 0, a minimum count leads to Exakt and a maximum count to VonBis.
            Field = GetFieldValue(eFields.GenauigkeitAnzahl)
            If IsNumber(Field) Then
                Beobachtung.ID_GenauigkeitAnzahl = CInt(Field)
            Else
                If Beobachtung.AnzahlMin IsNot Nothing Then
                    If Beobachtung.ID_GenauigkeitAnzahl = 0 Then Beobachtung.GenauigkeitAnzahl = eGenauigkeit_Anzahl.Exakt
                End If
                If Beobachtung.AnzahlMax IsNot Nothing Then
                    If Beobachtung.ID_GenauigkeitAnzahl = 0 Then Beobachtung.GenauigkeitAnzahl = eGenauigkeit_Anzahl.VonBis
                End If
            End If

            Field = GetFieldValue(eFields.Anzahl_Adult)
            If IsNumber(Field) Then Beobachtung.AnzahlAdult = CInt(Field)

            Field = GetFieldValue(eFields.Anzahl_Geschaetzt_Adult)
            If IsNumber(Field) Then Beobachtung.AnzahlGeschAdult = CInt(Field)

            Field = GetFieldValue(eFields.Anzahl_Geschaetzt_Gesamt)
            If IsNumber(Field) Then Beobachtung.AnzahlGeschGesamt = CInt(Field)

            Field = GetFieldValue(eFields.Anzahl_Geschaetzt_Juvenil)
            If IsNumber(Field) Then Beobachtung.AnzahlGeschJuvenil = CInt(Field)

            Field = GetFieldValue(eFields.Anzahl_Juvenil)
            If IsNumber(Field) Then Beobachtung.AnzahlJuvenil = CInt(Field)

            Field = GetFieldValue(eFields.Anzahl_Maennlich)
            If IsNumber(Field) Then Beobachtung.AnzahlMaennlich = CInt(Field)

            Field = GetFieldValue(eFields.Anzahl_Totfunde_Adult)
            If IsNumber(Field) Then Beobachtung.AnzahlTFAdult = CInt(Field)

            Field = GetFieldValue(eFields.Anzahl_Totfunde_Juvenil)
            If IsNumber(Field) Then Beobachtung.AnzahlTFJuvenil = CInt(Field)

            Field = GetFieldValue(eFields.Anzahl_Weiblich)
            If IsNumber(Field) Then Beobachtung.AnzahlWeiblich = CInt(Field)

            Field = GetFieldValue(eFields.Anzahl_Wiederfunde_Maennlich)
            If IsNumber(Field) Then Beobachtung.AnzahlWFMaennl = CInt(Field)

            Field = GetFieldValue(eFields.Anzahl_Wiederfunde_Weiblich)
            If IsNumber(Field) Then Beobachtung.AnzahlWFWeibl = CInt(Field)

            Field = GetFieldValue(eFields.Bemerkung)
            If Field IsNot Nothing Then Beobachtung.Bemerkung = Field

            Field = GetFieldValue(eFields.Quelle)
            If Field IsNot Nothing Then Beobachtung.Quelle = Field

            Field = GetFieldValue(eFields.Beobachter)
            If Field IsNot Nothing Then Beobachtung.GUID_Beobachter = Field

            Field = GetFieldValue(eFields.Besatz)
            If IsNumber(Field) Then Beobachtung.ID_Besatz = CInt(Field)

            Field = GetFieldValue(eFields.Bestimmer)
            If Field IsNot Nothing Then Beobachtung.GUID_Bestimmer = Field

            Field = GetFieldValue(eFields.Daumenlaenge)
            ' Decimal input is normalised to a comma before CDbl_DE, so 12.5 and 12,5 both give
            ' the same number.
            If IsNumber(Field) Then Beobachtung.LenDaumen = CDbl_DE(Field.Replace(".", ","))

            Field = GetFieldValue(eFields.Details)
            If Field IsNot Nothing Then Beobachtung.AnzahlDetails = Field

            Field = GetFieldValue(eFields.Einheit)
            If IsNumber(Field) Then Beobachtung.ID_Einheit = CInt(Field)

            Field = GetFieldValue(eFields.FundTyp)
            If IsNumber(Field) Then Beobachtung.ID_FundTyp = CInt(Field)

            Field = GetFieldValue(eFields.Flag_Aggregiert)
            ' The combo holds 1 or 0, which CBool turns into True or False.
            If IsNumber(Field) Then Beobachtung.Flag_Aggregiert = CBool(Field)

            Field = GetFieldValue(eFields.Habitat)
            If IsNumber(Field) Then Beobachtung.ID_Habitat = CInt(Field)

            ' A valid date in the box sets Datum. A shown but empty date falls back to the
            ' month/year text. Without a date box, the month/year text is used only when the
            ' record has no date yet.
            Field = GetFieldValue(eFields.Datum)
            If Field IsNot Nothing Then
                If IsDate(Field) Then
                    Beobachtung.Datum = CDate(Field)
                Else
                    Field = GetFieldValue(eFields.Jahr)
                    Beobachtung.SetMonatJahrFromText(Field)
                End If
            Else
                If Beobachtung.Datum Is Nothing Then
                    Field = GetFieldValue(eFields.Jahr)
                    Beobachtung.SetMonatJahrFromText(Field)
                End If
            End If

            Field = GetFieldValue(eFields.Laenge_5_Finger)
            If IsNumber(Field) Then Beobachtung.Len5Finger = CDbl_DE(Field.Replace(".", ","))

            Field = GetFieldValue(eFields.Masse)
            If IsNumber(Field) Then Beobachtung.Masse = CDbl_DE(Field.Replace(".", ","))

            Field = GetFieldValue(eFields.Material)
            If IsNumber(Field) Then Beobachtung.ID_Material = CInt(Field)

            Field = GetFieldValue(eFields.Nachweistyp)
            If IsNumber(Field) Then Beobachtung.ID_Nachweistyp = CInt(Field)

            Field = GetFieldValue(eFields.Verhalten)
            If IsNumber(Field) Then Beobachtung.ID_Verhalten = CInt(Field)

            Field = GetFieldValue(eFields.Herkunft)
            If Field IsNot Nothing Then Beobachtung.GUID_Herkunft = Field

            Field = GetFieldValue(eFields.Qualitaet)
            If IsNumber(Field) Then Beobachtung.ID_Qualitaet = CInt(Field)

            Field = GetFieldValue(eFields.Quartiertyp)
            If IsNumber(Field) Then Beobachtung.ID_Quartiertyp = CInt(Field)

            Field = GetFieldValue(eFields.Reproduktion)
            If IsNumber(Field) Then Beobachtung.ID_Reproduktion = CInt(Field)

            Field = GetFieldValue(eFields.Revierstatus)
            If IsNumber(Field) Then Beobachtung.ID_Revierstatus = CInt(Field)

            Field = GetFieldValue(eFields.Ringnummer)
            If Field IsNot Nothing Then Beobachtung.Ringnummer = Field

            Field = GetFieldValue(eFields.Unterarmlaenge)
            If IsNumber(Field) Then Beobachtung.LenUnterarm = CDbl_DE(Field.Replace(".", ","))

            Field = GetFieldValue(eFields.WeitereBeobachter)
            If Field IsNot Nothing Then Beobachtung.Zusatz_WeitereBeobachter = Field

        End Sub

        ''' <summary>
        ''' Runs before LoadData and calls ClearValues on the lookup tables of the Beobachter,
        ''' Bestimmer and Herkunft boxes. The backwards walk returns at the first visible field that
        ''' has no control or an unexpected control type, so fields after it in the walk are not
        ''' reached.
        ''' </summary>
        Private Sub ResetControls()
            Dim oCtl As Object
            Dim FilterTextBox As FilterTextBox

            For i As Integer = _VisibleFields.Count - 1 To 0 Step -1
                oCtl = GetControl(GetFieldID(_VisibleFields.Item(i)))
                If oCtl Is Nothing Then Exit Sub

                Select Case GetFieldID(_VisibleFields.Item(i))
                    Case eFields.Beobachter, eFields.Bestimmer
                        If TypeOf oCtl Is FilterTextBox = False Then Exit Sub
                        FilterTextBox = CType(oCtl, FilterTextBox)
                        With FilterTextBox
                            _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.Beobachter)
                        End With
                    Case eFields.Herkunft
                        If TypeOf oCtl Is FilterTextBox = False Then Exit Sub
                        FilterTextBox = CType(oCtl, FilterTextBox)

                        With FilterTextBox
                            _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.Herkunft)
                        End With

                End Select
            Next i


        End Sub
        ''' <summary>
        ''' Applies rights and lock state to the interface: inputs become read-only when editing is
        ''' not allowed, group and window titles name the mode and whether the record is new, the
        ''' lock button shows the current state, the menu button is enabled only for a saved record
        ''' with lock rights, and the OK button appears only when editing is allowed.
        ''' </summary>
        Private Sub RefreshEnabled()
            Dim CanEdit As Boolean = CanEditBeobachtung

            For Each Ctl As Control In _Controls
                If TypeOf Ctl Is FilterTextBox Then
                    CType(Ctl, FilterTextBox).IsReadOnly = Not CanEdit
                End If
            Next Ctl
            For Each Ctl As Control In _Controls
                If TypeOf Ctl Is Eingabe Then
                    CType(Ctl, Eingabe).IsReadOnly = Not CanEdit
                    CType(Ctl, Eingabe).IsButtonEnabled = CanEdit
                End If
            Next Ctl

            ' A new record has an empty key; each title names the add-in type through its enum
            ' description.
            If GUID_Daten.Trim = "" Then
                If IsNegativNachweis = True Then
                    Root.Text = "Negativnachweis erfassen (" & GetEnumDescription(AddInType) & ")"
                Else
                    If IsNichtKartiert = True Then
                        Root.Text = "Nicht kartierte Art erfassen (" & GetEnumDescription(AddInType) & ")"
                    Else
                        Root.Text = "Neue Beobachtung erfassen (" & GetEnumDescription(AddInType) & ")"
                    End If
                End If

            Else
                If IsNegativNachweis = True Then
                    Root.Text = "Negativnachweis bearbeiten (" & GetEnumDescription(AddInType) & ")"
                Else
                    If IsNichtKartiert = True Then
                        Root.Text = "Nicht kartierte Art bearbeiten (" & GetEnumDescription(AddInType) & ")"
                    Else
                        Root.Text = "Beobachtung bearbeiten (" & GetEnumDescription(AddInType) & ")"
                    End If
                End If
            End If

            If IsNegativNachweis = True Then
                Text = "Negativnachweis"
            Else
                If IsNichtKartiert = True Then
                    Text = "Nicht kartierte Art"
                Else
                    Text = "Beobachtung"
                End If
            End If

            ' Kopfschalter setzen
            If GUID_Empty(GUID_Daten) = False Then
                ' A locked record always shows a pressed lock button; the tooltip offers unlocking
                ' only to users with lock rights.
                If IsLocked = True Then
                    KopfknopfSetzen(_cmdLock, True, True)
                    If _App.UserRights.AllowLockItems _
                    And _App.User.HasRights(eUserRights.DatenloeschbarkeitEinschraenken, "", "", "") Then
                        _cmdLock.ToolTip = "Änderungsschutz aktiv, hier klicken, um den Änderungsschutz auszuschalten"
                    Else
                        _cmdLock.ToolTip = "Änderungsschutz aktiv"
                    End If
                Else
                    ' An unlocked record keeps the button's current visibility, unpressed, and
                    ' shows it only for users who may lock.
                    KopfknopfSetzen(_cmdLock, _cmdLock.Visible, False)
                    If _App.UserRights.AllowLockItems _
                    And _App.User.HasRights(eUserRights.DatenloeschbarkeitEinschraenken, "", "", "") Then
                        _cmdLock.ToolTip = "Änderungsschutz nicht aktiv, hier klicken, um den Änderungsschutz einzuschalten"
                        _cmdLock.Visible = True
                    End If
                End If
            End If

            ' The menu holds only lock entries, so it is enabled only when locking is allowed and
            ' the record is saved.
            If _App.UserRights.AllowLockItems _
            And _App.User.HasRights(eUserRights.DatenloeschbarkeitEinschraenken, "", "", "") _
            And GUID_Daten.Trim <> "" Then

                _cmdAllgemeinMenu.Enabled = True
            Else
                _cmdAllgemeinMenu.Enabled = False
            End If

            'Buttons am Ende des Fensters
            If CanEdit = True Then
                FormFooter.OKButtonVisible = True
            Else
                FormFooter.OKButtonVisible = False
            End If

        End Sub

        ''' <summary>
        ''' The optional reload discards the record object first; then the lookup tables are reset
        ''' and LoadData fills the controls again.
        ''' </summary>
        Private Sub RefreshData(Optional ByVal ReloadBeobachtung As Boolean = False)
            If ReloadBeobachtung Then _Beobachtung = Nothing

            ResetControls()
            LoadData()

        End Sub
        ''' <summary>
        ''' Public entry point once the caller has set application, key, fields and flags. Controls
        ''' are rebuilt only when the checksum changed, so repeated calls with the same setup only
        ''' reload data. Window geometry is restored under RegistryName with 700 by 620 and centred
        ''' placement as defaults, and enabled states come last because they depend on the loaded
        ''' record.
        ''' </summary>
        Public Sub RefreshForm()
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            If _ControlsCheckSum.Trim <> ControlsCheckSum() Then
                CreateControls()
                FillControlPanel()
                _ControlsCheckSum = ControlsCheckSum()
            End If
            RefreshData()

            _App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, RegistryName, 700, 620, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

            RefreshEnabled()

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
        End Sub

        ''' <summary>
        ''' Writes the count-survey values for user field IDs 55 to 63 into the record's details;
        ''' other add-in types write nothing. Each value comes through GetFieldValue, so fields that
        ''' are not shown are left alone. Always returns True.
        ''' </summary>
        Private Function StoreDetails() As Boolean
            Dim Field As String

            Select Case AddInType
                Case eAddInType.Wasservogelzaehlung, eAddInType.Koloniezaehlung
                    Field = GetFieldValue(eFields.UF_55)
                    If Field IsNot Nothing Then
                        If IsNumber(Field) Then
                            ' Only 0 to 100 is stored; an empty box clears the detail, and an
                            ' out-of-range number leaves the previous value.
                            If CInt(Field) >= 0 And CInt(Field) <= 100 Then
                                Beobachtung.Details.SetValue("", 55, Field)
                            End If
                        End If
                        If Field.Trim = "" Then
                            Beobachtung.Details.SetValue("", 55, "")
                        End If
                    End If

                    Field = GetFieldValue(eFields.UF_56)
                    If Field IsNot Nothing Then
                        ' 1 and 0 are stored; -1, which LoadData shows when the detail is missing,
                        ' is stored as an empty value.
                        Select Case Field
                            Case "1", "0"
                                Beobachtung.Details.SetValue("", 56, Field)
                            Case Else
                                Beobachtung.Details.SetValue("", 56, "")
                        End Select
                    End If

                    Field = GetFieldValue(eFields.UF_57)
                    If Field IsNot Nothing Then
                        Beobachtung.Details.SetValue("", 57, Field)
                    End If

                    Field = GetFieldValue(eFields.UF_58)
                    If Field IsNot Nothing Then
                        Beobachtung.Details.SetValue("", 58, Field)
                    End If

                    Field = GetFieldValue(eFields.UF_59)
                    If Field IsNot Nothing Then
                        If IsNumber(Field) Then
                            ' The choice 0 clears the detail; any other numeric choice is stored
                            ' trimmed.
                            If Field.Trim = "0" Then Beobachtung.Details.SetValue("", 59, "")
                            If Field.Trim <> "0" Then Beobachtung.Details.SetValue("", 59, Field.Trim)
                        End If
                    End If

                    Field = GetFieldValue(eFields.UF_60)
                    If Field IsNot Nothing Then
                        ' Counts are stored when numeric and cleared when empty; other text leaves
                        ' the detail unchanged.
                        If IsNumber(Field) Then Beobachtung.Details.SetValue("", 60, Field)
                        If Field.Trim = "" Then
                            Beobachtung.Details.SetValue("", 60, "")
                        End If
                    End If

                    Field = GetFieldValue(eFields.UF_61)
                    If Field IsNot Nothing Then
                        If IsNumber(Field) Then Beobachtung.Details.SetValue("", 61, Field)
                        If Field.Trim = "" Then
                            Beobachtung.Details.SetValue("", 61, "")
                        End If
                    End If

                    Field = GetFieldValue(eFields.UF_62)
                    If Field IsNot Nothing Then
                        If IsNumber(Field) Then Beobachtung.Details.SetValue("", 62, Field)
                        If Field.Trim = "" Then
                            Beobachtung.Details.SetValue("", 62, "")
                        End If
                    End If

                    Field = GetFieldValue(eFields.UF_63)
                    If Field IsNot Nothing Then
                        Beobachtung.Details.SetValue("", 63, Field)
                    End If
            End Select

            Return True

        End Function

        ''' <summary>
        ''' Saves the dialog content: controls go into the record, the record is stored, and on
        ''' failure a message is shown and False returned. On success the record's key is adopted,
        ''' so a new record now counts as saved for IsLocked and the lock actions; then details are
        ''' written and a shown Quelle is checked as a reference for its lookup list.
        ''' </summary>
        Private Function StoreData() As Boolean

            WriteDataToBeobachtung()

            If Beobachtung.Store(True) = False Then
                clsTaskDialog.ZeigeMeldung(Nothing,
                                           "Beobachtung nicht gespeichert",
                                           "Die Beobachtung konnte nicht gespeichert werden.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Exclamation,
                                           MessageBoxDefaultButton.Button1)
                Return False
            Else
                _GUID_Daten = Beobachtung.GUID_Daten
                Call StoreDetails()
                ' Contains compares exactly, so the check matches only the field name written as
                ' Quelle.
                If _VisibleFields.Contains("Quelle") Then _App.NetObjects.ComboBoxDatasets.CheckReferenz(Beobachtung.Quelle, eComboDatasetTyp.Quelle)
            End If

            Return True

        End Function
#End Region

#Region "EventHandlers"

        ''' <summary>
        ''' Saves window geometry under the add-in specific key and closes any open combo popup.
        ''' </summary>
        Private Sub frmEditZusatzBeobachtung_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

            _App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, RegistryName)

            CloseCombos()

        End Sub
        Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

            DialogResult = DialogResult.Cancel
            Close()

        End Sub

        ''' <summary>
        ''' The dialog stays open when saving fails; only a successful save returns OK to the
        ''' caller.
        ''' </summary>
        Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

            If StoreData() = False Then
                Exit Sub
            End If

            'Return OK to call form
            DialogResult = DialogResult.OK

            Me.Close()

        End Sub

#End Region

#Region "Constructors"
        ''' <summary>
        ''' Designer setup only; Application has to be assigned and RefreshForm called before the
        ''' dialog is usable.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub

#End Region

#Region "Context Menu"

        ''' <summary>
        ''' Enables the lock entries for a saved record when the user has lock rights: the enable
        ''' entry only while unlocked, the disable entry only while locked. It reads the cached
        ''' _IsLocked, which RefreshEnabled keeps current through IsLocked.
        ''' </summary>
        Private Sub ContextMenu_Allgemein_Vorbereiten()
            Dim bEnabled As Boolean

            If _Beobachtung IsNot Nothing Then
                If _Beobachtung.GUID_Daten.Trim = "" Then bEnabled = True
            End If

            If GUID_Daten.Trim <> "" Then

                bEnabled = _App.UserRights.AllowLockItems And _App.User.HasRights(eUserRights.DatenloeschbarkeitEinschraenken, "", "", "")

                _MenueAllgemein.Eintrag(cMenu_Allgemein_Lock_Enable).Enabled = bEnabled And Not _IsLocked
                _MenueAllgemein.Eintrag(cMenu_Allgemein_Lock_Disable).Enabled = bEnabled And _IsLocked
            End If


        End Sub

#End Region

        ''' <summary>
        ''' Focuses the last entry of _Controls, which because of the reversed order is the control
        ''' of the first visible field, usually the species box that CreateControls puts in front.
        ''' </summary>
        Private Sub frmEditZusatzBeobachtung_Shown(sender As Object, e As EventArgs) Handles Me.Shown
            If _Controls.Count = 0 Then Exit Sub
            If _Controls(_Controls.Count - 1) IsNot Nothing Then _Controls(_Controls.Count - 1).Focus()
        End Sub
    End Class
End Namespace
