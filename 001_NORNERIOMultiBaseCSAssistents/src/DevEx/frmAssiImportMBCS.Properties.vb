' Collects the import wizard's settings and exposes them as properties that the import code reads,
' such as filter values, FFH options, change-tracking flags and the "all items" toggles. Most
' getters read a control on demand, so each read reflects the control's current state rather than
' a stored copy. Assigning Application, Dataset, DataBase or ImportModus triggers refresh
' routines, so the order of assignments decides which refresh runs last. The FFH properties are
' all gated by _HasFFHData through ImportFFHData. FilterText combines the filter controls into one
' condition string whose GUID syntax depends on the import mode.
Imports System.IO
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils.Animation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWizard

Namespace DevEx
    ''' <summary>
    ''' Assistent zum Importieren von Datensätzen aus einer anderen MultiBaseCS-Datenbank in die aktuelle Datenbank
    ''' </summary>
    Partial Public Class frmAssiImportMBCS : Inherits frmBase

#Region "Page - Extended Properties"
#End Region

#Region "Membervariable"

#Region "FFH-Daten"
        ''' <summary>
        ''' Master gate for every FFH property: while False, ImportFFHData is False, so the FFH
        ''' flags return False, the period bounds return 0 and the FFH ID filters return empty
        ''' lists, whatever the checkboxes show.
        ''' </summary>
        Private _HasFFHData As Boolean = False
#End Region


        Private _HasData As Boolean = False
        Private _IsLoading As Boolean = False

        ''' <summary>
        ''' Welcher Import-Modus aktuell zugewiesen ist
        ''' </summary>
        Private _ImportModus As eMBCEImportModus = eMBCEImportModus.Dataset

#Region "Online Storage"
#End Region

#Region "Textdatei"


        ''' <summary>
        ''' Starts as an empty list rather than Nothing, so callers can add to Files without a null
        ''' check; the Files setter replaces this instance instead of copying into it.
        ''' </summary>
        Private _Files As New List(Of String)
#End Region

#End Region

#Region "Transition Animation"
        ''' <summary>
        ''' Created together with the form; InitTransitionManager binds it to WizardControl and
        ''' registers it with the transition manager.
        ''' </summary>
        Private transition2 As New Transition()
#End Region


#Region "Create Change-File"
        ''' <summary>
        ''' Der Name/Pfad der erzeugten Datei mit den Änderungen
        ''' </summary>
        Public Property FileName As String = ""
#End Region


#Region "Constructor"
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="Application">Aktuelles Application-Objekt</param>
        Sub New(Application As clsApplication)
            ' InitializeComponent must run before InitTransitionManager, because that method uses
            ' WizardControl and components, which the designer code creates.
            MyBase.new()

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Initialisierungen nach dem InitializeComponent()-Aufruf hinzufügen.
            InitTransitionManager()
            ' Assigned after the controls and the transition exist, because the Application setter
            ' clears the database reference and runs InitForm.
            Me.Application = Application

            WizardControl.HilfeSichtbar = True
        End Sub

        ''' <summary>
        ''' Creates the transition manager inside the designer's components container, which
        ''' disposes its members together with the form. It then configures transition2 with empty
        ''' captions and descriptions on all three waiting indicators and hides caption and
        ''' description on the generic indicator.
        ''' </summary>
        Private Sub InitTransitionManager()
            transitionManager = New TransitionManager(components)

            ' The control must be set before the transition is added, because the lookup by
            ' WizardControl further down finds the transition through this control.
            transition2.Control = WizardControl
            transition2.LineWaitingIndicatorProperties.AnimationElementCount = 5
            transition2.LineWaitingIndicatorProperties.Caption = ""
            transition2.LineWaitingIndicatorProperties.Description = ""
            transition2.RingWaitingIndicatorProperties.AnimationElementCount = 5
            transition2.RingWaitingIndicatorProperties.Caption = ""
            transition2.RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
            transition2.RingWaitingIndicatorProperties.Description = ""
            transition2.WaitingIndicatorProperties.Caption = ""
            transition2.WaitingIndicatorProperties.Description = ""
            transition2.WaitingIndicatorProperties.ShowCaption = False
            transition2.WaitingIndicatorProperties.ShowDescription = False

            transitionManager.Transitions.Add(transition2)

            ' Looks the transition up again by its control and repeats the ring alignment on the
            ' entry stored in the manager's collection.
            With transitionManager.Transitions.Item(WizardControl)
                .RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter
            End With
        End Sub
#End Region

#Region "Eigenschaften"
        ''' <summary>
        ''' Stellt fest, ob der CSV-Import auch bei FHH-Daten stattfinden soll
        ''' </summary>
        Private ReadOnly Property HasFFHData As Boolean
            Get
                Return _HasFFHData
            End Get
        End Property

#Region "Member aktueller Storage aus dem Online-Bereich"
        ''' <summary>
        ''' Daten aus dem Online-Storage
        ''' </summary>
        Private ReadOnly Property Storage As clsStorage
            Get
                ' Created lazily on first access and reused afterwards. The proxy is copied from
                ' _App only at creation, so _App must already be assigned at first access, and
                ' later proxy changes do not reach an existing instance.
                If _Storage Is Nothing Then
                    _Storage = New clsStorage()
                    _Storage.Proxy = _App.Proxy.Proxy
                End If
                Return _Storage
            End Get
        End Property
#End Region

#Region "Member aktuelle Textdateien"
        ''' <summary>
        ''' Dateinamen der eingelesenen Textdateien
        ''' </summary>
        Public Property Files() As List(Of String)
            Get
                ' Returns the live list instance, so changes a caller makes to it are visible to
                ' the form.
                Return _Files
            End Get
            Set
                _Files = Value
            End Set
        End Property
#End Region

#Region "Modus ändere/neuere Felder"
        Public ReadOnly Property ChangedMode_OnlyNewer() As Boolean
            Get
                ' True when the optChangedNewer option is selected.
                Return optChangedNewer.Checked
            End Get
        End Property
#End Region

#Region "Dataset"
        Public Property Dataset As clsDataBaseDataset
            Get
                Return _Dataset
            End Get
            Set
                ' Every assignment, including the same value again, runs RefreshImportDBData.
                _Dataset = Value

                RefreshImportDBData()
            End Set
        End Property
#End Region

#Region "Access-Datenbank"
        Public Property DataBase As clsApplication_Database
            Get
                Return _DataBase
            End Get
            Set
                ' As with Dataset, each assignment runs RefreshImportDBData. The Application
                ' setter writes _DataBase directly and so bypasses this refresh.
                _DataBase = Value

                RefreshImportDBData()
            End Set
        End Property
#End Region

#Region "Import-Modus"
        ''' <summary>
        ''' Import-Modus der zum Zugriff auf die Daten zu verwenden ist
        ''' </summary>
        Property ImportModus As eMBCEImportModus
            Get
                Return _ImportModus
            End Get
            Set
                ' The field is stored first, because both refresh methods run afterwards;
                ' RefreshDesign is called before RefreshEnabled.
                _ImportModus = Value

                RefreshDesign()
                RefreshEnabled()
            End Set
        End Property
#End Region

#Region "Online-Daten"
        Public ReadOnly Property MBCSStorage_StoragePassword As String
            Get
                ' Returned exactly as entered, without trimming; CheckOnlineStorage instead uses
                ' the trimmed Text of the same control.
                Return txt_Storage_Password.Value
            End Get
        End Property

        Public ReadOnly Property MBCSStorage_ID_Storage As String
            Get
                ' Normalised by trimming and converting to upper case, e.g. " ab12 " becomes
                ' "AB12".
                Return txt_ID_Storage.Value.Trim.ToUpper
            End Get
        End Property


        Public ReadOnly Property MBCSStorage_Bemerkung As String
            Get
                ' Queries the storage on every read, using the normalised ID and the untrimmed
                ' password; the result is not cached.
                Return Storage.GetDescription(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword)
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Aktuelles Objekt Application
        ''' </summary>
        Public Property Application As clsApplication
            Get
                Return _App
            End Get
            Set
                ' Replacing the application discards any previously chosen database, because
                ' _DataBase is cleared before InitForm rebuilds the form.
                _App = Value

                _DataBase = Nothing

                InitForm()
            End Set
        End Property

#Region "Allgemeiner Filter - Zeitraum für FFH-Arten (von)"
        Public ReadOnly Property FFHZeitraumStart As Integer
            Get
                ' A result of 0 means no lower bound. It is returned when FFH import is off, the
                ' period option is unchecked or the combo holds no number; for example, "1990"
                ' with both options checked yields 1990, and an empty combo yields 0.
                If Not ImportFFHData Then Return 0
                If Not chkFFHZeitraum.Checked Then Return 0
                If Not clsGlobalFunctions.IsNumber(cboFFHZeitraumVon.Value) Then Return 0

                Return CInt(cboFFHZeitraumVon.Value)
            End Get
        End Property
#End Region

#Region "Allgemeiner Filter - Erweiterter Filter über Zusatzmodule/Zertifikate"
        Public ReadOnly Property Filter_ID_AddIn As Integer
            Get
                ' 0 stands for no selection; FilterText adds a condition only for values greater
                ' than 0.
                If Not clsGlobalFunctions.IsNumber(cboFilter_ID_AddIn.Value) Then Return 0

                Return CInt(cboFilter_ID_AddIn.Value)
            End Get
        End Property
#End Region

#Region "Allgemeiner Filter - Erweiterter Filter über Qualität"
        Public ReadOnly Property Filter_ID_Qualitaet As Integer
            Get
                ' Same convention as Filter_ID_AddIn: non-numeric gives 0, and only values greater
                ' than 0 reach FilterText.
                If Not clsGlobalFunctions.IsNumber(cboFilter_ID_Qualitaet.Value) Then Return 0

                Return CInt(cboFilter_ID_Qualitaet.Value)
            End Get
        End Property
#End Region

#Region "Allgemeiner Filter - Erweiterter Filter über Herkunft"
        Public ReadOnly Property Filter_GUID_Herkunft As String
            Get
                ' An empty trimmed selection returns "" and makes FilterText skip the origin
                ' condition; otherwise the value is normalised with FormatGUID_Std.
                Dim GUID As String = cboFilter_GUID_Herkunft.Value.Trim

                If GUID = "" Then
                    Return ""
                Else
                    Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID)
                End If
            End Get
        End Property
#End Region

#Region "Allgemeiner Filter - SQL-Bedingung"
        Public ReadOnly Property Filter_SQL As String
            Get
                ' Strips a leading "where " case-insensitively, since FilterText adds its own
                ' parentheses. For example, "WHERE Jahr>2000" becomes "Jahr>2000". The substring
                ' is taken from the original text, so its casing is kept, and only "where"
                ' followed by a space is removed.
                If txtFilter_SQL.Text.Trim.ToLower.StartsWith("where ") Then
                    Return txtFilter_SQL.Text.Trim.Substring(6).Trim
                Else
                    Return txtFilter_SQL.Text.Trim
                End If

            End Get
        End Property
#End Region

#Region "Allgemeiner Filter - gesamten Filtertext ermitteln"
        Public ReadOnly Property FilterText As String
            Get
                ' Each active part is wrapped in parentheses and joined with " AND "; the length
                ' check before every append keeps a leading " AND " out. Example: AddIn 3, quality
                ' 0, no origin, SQL "x=1" gives "(tblDaten.ID_AddIn=3) AND (x=1)".
                Dim Filter As New StringBuilder()

                If Filter_ID_AddIn > 0 Then
                    If Filter.Length > 0 Then Filter.Append(" AND ")

                    Filter.Append("(tblDaten.ID_AddIn=" & CStr(Filter_ID_AddIn) & ")")
                End If

                If Filter_ID_Qualitaet > 0 Then
                    If Filter.Length > 0 Then Filter.Append(" AND ")

                    Filter.Append("(tblDaten.ID_Qualitaet=" & CStr(Filter_ID_Qualitaet) & ")")
                End If

                ' The GUID literal depends on the mode. DataBase mode lets FormatGUID build it for
                ' the open OLE DB connection, or falls back to the quoted standard form if there
                ' is none. Online mode builds it for SQL Server, and Dataset mode quotes the
                ' standard form with braces removed.
                If Filter_GUID_Herkunft.Trim <> "" Then
                    Select Case ImportModus
                        Case eMBCEImportModus.DataBase
                            With DataBase
                                If .OLEDBConnection IsNot Nothing Then
                                    If Filter.Length > 0 Then Filter.Append(" AND ")

                                    Filter.Append("(tblDaten.GUID_Herkunft=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Filter_GUID_Herkunft, DataBase.OLEDBConnection, ",", True) & ")")
                                Else
                                    If Filter.Length > 0 Then Filter.Append(" AND ")

                                    Filter.Append("(tblDaten.GUID_Herkunft='" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Filter_GUID_Herkunft) & "')")
                                End If
                            End With

                        Case eMBCEImportModus.Online
                            If Filter.Length > 0 Then Filter.Append(" AND ")

                            Filter.Append("(tblDaten.GUID_Herkunft=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Filter_GUID_Herkunft, eDBMS.eSQLServer, ",", True) & ")")

                        Case eMBCEImportModus.Dataset
                            If Filter.Length > 0 Then Filter.Append(" AND ")

                            Filter.Append("(tblDaten.GUID_Herkunft='" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Filter_GUID_Herkunft).Replace("{", "").Replace("}", "") & "')")

                    End Select
                End If

                If Filter_SQL.Trim <> "" Then
                    If Filter.Length > 0 Then Filter.Append(" AND ")

                    Filter.Append("(" & Filter_SQL & ")")

                End If

                ' In Dataset mode every "tblDaten." prefix is removed, including any inside the
                ' user's SQL text, so the example above becomes "(ID_AddIn=3) AND (x=1)". All
                ' other modes keep the prefix.
                Select Case ImportModus
                    Case eMBCEImportModus.Dataset
                        Return Filter.ToString.Replace("tblDaten.", "")

                End Select

                Return Filter.ToString
            End Get
        End Property
#End Region

#Region "Allgemeiner Filter - Zeitraum für FFH-Arten (bis)"
        Public ReadOnly Property FFHZeitraumEnde As Integer
            Get
                ' Mirrors FFHZeitraumStart: 0 means no upper bound and is returned under the same
                ' three conditions.
                If Not ImportFFHData Then Return 0
                If Not chkFFHZeitraum.Checked Then Return 0
                If Not clsGlobalFunctions.IsNumber(cboFFHZeitraumBis.Value) Then Return 0

                Return CInt(cboFFHZeitraumBis.Value)
            End Get
        End Property
#End Region

#Region "FFH-Daten importieren"
        Public ReadOnly Property ImportFFHData As Boolean
            Get
                ' The checkbox is ignored while _HasFFHData is False, which makes this the gate
                ' for all dependent FFH properties.
                If Not HasFFHData Then Return False

                Return chkImportFFHData.Checked
            End Get
        End Property
#End Region

#Region "FFH-Daten importieren - Zeitraum?"
        Public ReadOnly Property FFHZeitraum As Boolean
            Get
                ' Only meaningful while FFH import is active; otherwise False regardless of the
                ' checkbox.
                If Not ImportFFHData Then Return False

                Return chkFFHZeitraum.Checked
            End Get
        End Property
#End Region

#Region "FFH-Daten importieren - FFH-LRT?"
        Public ReadOnly Property FFHLRT As Boolean
            Get
                ' Gated by ImportFFHData like the other FFH flags.
                If Not ImportFFHData Then Return False

                Return chkFFHLRT.Checked
            End Get
        End Property
#End Region

#Region "FFH-Daten importieren - FFH-Arten?"
        Public ReadOnly Property FFHArten As Boolean
            Get
                ' Gated by ImportFFHData like the other FFH flags.
                If Not ImportFFHData Then Return False

                Return chkFFHArten.Checked
            End Get
        End Property
#End Region

#Region "FFH-Daten importieren - Filter über FFW-Arten?"
        Public ReadOnly Property Filter_ID_FFHArten As List(Of Integer)
            Get
                ' An empty list means the species filter is inactive: FFH import is off or the
                ' species option is unchecked.
                If Not ImportFFHData Then Return New List(Of Integer)
                If Not chkFFHArten.Checked Then Return New List(Of Integer)

                Dim Liste As New List(Of Integer)
                Dim LRT As String

                ' Each item's Tag is expected in the form "ID_Art=<n>". Non-numeric IDs are
                ' skipped and duplicates are kept only once, e.g. tags "ID_Art=12", "ID_Art=12"
                ' and "ID_Art=x" give [12].
                For Each objLRT As Object In lstFFHArten.Items
                    Dim Code As ListViewItem = TryCast(objLRT, ListViewItem)

                    If Code IsNot Nothing Then
                        LRT = Code.Tag.ToString.Replace("ID_Art=", "").Trim

                        If clsGlobalFunctions.IsNumber(LRT) Then
                            If Not Liste.Contains(CInt(LRT)) Then Liste.Add(CInt(LRT))
                        End If
                    End If
                Next

                ' An active filter with no usable entries returns [0] rather than the empty list
                ' that marks the inactive case.
                If Liste.Count = 0 Then
                    Liste.Add(0)
                End If

                Return Liste

            End Get
        End Property
#End Region

#Region "FFH-Daten importieren - Filter über FFW-LRT?"
        Public ReadOnly Property Filter_ID_FFHLRT As List(Of Integer)
            Get
                ' Same contract as Filter_ID_FFHArten: an empty list means the habitat-type filter
                ' is inactive.
                If Not ImportFFHData Then Return New List(Of Integer)
                If Not chkFFHLRT.Checked Then Return New List(Of Integer)

                Dim Liste As New List(Of Integer)
                Dim LRT As String

                ' Tags are expected in the form "ID_LRT=<n>"; non-numeric IDs are skipped and
                ' duplicates removed.
                For Each objLRT As Object In lstFFHLRT.Items
                    Dim Code As ListViewItem = TryCast(objLRT, ListViewItem)

                    If Code IsNot Nothing Then
                        LRT = Code.Tag.ToString.Replace("ID_LRT=", "").Trim

                        If clsGlobalFunctions.IsNumber(LRT) Then
                            If Not Liste.Contains(CInt(LRT)) Then Liste.Add(CInt(LRT))
                        End If
                    End If
                Next

                ' As with species, an active filter with nothing usable yields [0] instead of an
                ' empty list.
                If Liste.Count = 0 Then
                    Liste.Add(0)
                End If

                Return Liste

            End Get
        End Property
#End Region

#Region "Gelöschte Datensätze importieren?"
        Public ReadOnly Property ImportDeleted As Boolean
            Get
                ' Read directly from the checkbox, without any gate.
                Return chkImportDeleted.Checked
            End Get
        End Property
#End Region

#Region "Flag 'SynchronisierenMitNeuenDaten' in der Ursprungsdatenbank auf den Wert 'True' setzen."
        Public ReadOnly Property SetFlagSyncToTrue As Boolean
            Get
                ' Read directly from the checkbox; no other option affects it.
                Return chkSetFlagSyncToTrue.Checked
            End Get
        End Property
#End Region

#Region "Überprüfen, ob die Datenbank leer ist."
        Public ReadOnly Property CheckTargetDBEmpty As Boolean
            Get
                Return chkCheckTargetDBEmpty.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Regionen auf Änderungen überprüfen"
        Public ReadOnly Property ChangedRegionen As Boolean
            Get
                Return chkChangedRegionen.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Atlas auf Änderungen überprüfen"
        Public ReadOnly Property ChangedAtlas As Boolean
            Get
                Return chkChangedAtlas.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Aufnahmen auf Änderungen überprüfen"
        Public ReadOnly Property ChangedAufnahmen As Boolean
            Get
                Return chkChangedAufnahmen.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Beobachter auf Änderungen überprüfen"
        Public ReadOnly Property ChangedBeobachter As Boolean
            Get
                Return chkChangedBeobachter.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft FFH-Bewertungen auf Änderungen überprüfen"
        Public ReadOnly Property ChangedFFHBewertungen As Boolean
            Get
                Return chkChangedFFHBewertung.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Beobachtungen auf Änderungen überprüfen"
        Public ReadOnly Property ChangedBeobachtungen As Boolean
            Get
                Return chkChangedBeobachtungen.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Beobachtungen-Details auf Änderungen überprüfen"
        Public ReadOnly Property ChangedDetails As Boolean
            Get
                ' Detail handling depends on observations: with chkChangedBeobachtungen unchecked,
                ' this and the next two detail flags are False.
                If Not ChangedBeobachtungen Then Return False

                Return chkChangedDetails.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Beobachtungen-Details auf Neu aufnehmen"
        Public ReadOnly Property NewDetails As Boolean
            Get
                ' Depends on ChangedBeobachtungen like ChangedDetails.
                If Not ChangedBeobachtungen Then Return False

                Return chkNewDetails.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Beobachtungen-Details auf Löschen (vor Neu aufnehmen)"
        Public ReadOnly Property DeleteDetails As Boolean
            Get
                ' Depends on ChangedBeobachtungen like ChangedDetails.
                If Not ChangedBeobachtungen Then Return False

                Return chkDeleteDetails.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft GUID-Herkunft auf Änderungen überprüfen"
        Public ReadOnly Property ChangedGUIDHerkunft As Boolean
            Get
                Return chkChangedGUIDHerkunft.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Herkunft auf Änderungen überprüfen"
        Public ReadOnly Property ChangedHerkunft As Boolean
            Get
                Return chkChangedHerkunft.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Literatur auf Änderungen überprüfen"
        Public ReadOnly Property ChangedLiteratur As Boolean
            Get
                Return chkChangedLiteratur.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Orte auf Änderungen überprüfen"
        Public ReadOnly Property ChangedOrte As Boolean
            Get
                Return chkChangedOrte.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Ortsdetails auf Änderungen überprüfen"
        Public ReadOnly Property ChangedOrtsdetails As Boolean
            Get
                ' Location-detail handling depends on locations: with chkChangedOrte unchecked,
                ' this and the next two flags are False.
                If Not ChangedOrte Then Return False

                Return chkChangedOrtsdetails.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Ortsdetails auf Neu aufnehmen?"
        Public ReadOnly Property NewOrtsdetails As Boolean
            Get
                ' Depends on ChangedOrte like ChangedOrtsdetails.
                If Not ChangedOrte Then Return False

                Return chkNewOrtsdetails.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Ortsdetails auf Löschen überprüfen"
        Public ReadOnly Property DeleteOrtsdetails As Boolean
            Get
                ' Depends on ChangedOrte like ChangedOrtsdetails.
                If Not ChangedOrte Then Return False

                Return chkDeleteOrtsdetails.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Sammlung auf Änderungen überprüfen"
        Public ReadOnly Property ChangedSammlung As Boolean
            Get
                Return chkChangedSammlung.Checked
            End Get
        End Property
#End Region

#Region "Eigenschaft Es sollen keine neuen Orte übernommen werden"
        Public ReadOnly Property DisableNewOrte As Boolean
            Get
                ' Read directly from the checkbox, independent of ChangedOrte.
                Return chkDisableNewOrte.Checked
            End Get
        End Property
#End Region

#Region "Atlas nutzen?"
        Public ReadOnly Property UsedAtlas As Boolean
            Get
                ' Inverted checkbox: while "all atlases" is checked, no specific selection is
                ' used. The other Used properties below follow the same rule for their lists.
                Return Not chkAllAtlas.Checked
            End Get
        End Property
#End Region

#Region "Regionen nutzen?"
        Public ReadOnly Property UsedRegionen As Boolean
            Get
                ' Inverse of chkAllRegionen.
                Return Not chkAllRegionen.Checked
            End Get
        End Property
#End Region

#Region "Beobachter nutzen?"
        Public ReadOnly Property UsedBeobachter As Boolean
            Get
                ' Inverse of chkAllBeobachter.
                Return Not chkAllBeobachter.Checked
            End Get
        End Property
#End Region

#Region "Herkünfte nutzen?"
        Public ReadOnly Property UsedHerkunft As Boolean
            Get
                ' Inverse of chkAllHerkunft.
                Return Not chkAllHerkunft.Checked
            End Get
        End Property
#End Region

#Region "Orte nutzen?"
        Public ReadOnly Property UsedOrte As Boolean
            Get
                ' Inverse of chkAllOrte.
                Return Not chkAllOrte.Checked
            End Get
        End Property
#End Region

#Region "Sammlungen nutzen?"
        Public ReadOnly Property UsedSammlung As Boolean
            Get
                ' Inverse of chkAllSammlung.
                Return Not chkAllSammlung.Checked
            End Get
        End Property
#End Region

#Region "Literatur nutzen?"
        Public ReadOnly Property UsedLiteratur As Boolean
            Get
                ' Inverse of chkAllLiteratur.
                Return Not chkAllLiteratur.Checked
            End Get
        End Property
#End Region

#End Region

#Region "Verschiedene Hilfsmethoden/Funktionen"
        ''' <summary>
        ''' Überprüft, ob der im Textfeld angegebene Zugangscode existiert und das Kennwort gültig ist.
        ''' </summary>
        ''' <returns>Fehlernummer/Beschreibung</returns>
        Private Function CheckOnlineStorage() As String
            'Datei-Zugangscode
            If Not Storage.ExistStorage(txt_ID_Storage.Text.Trim) Then
                ' The access code is checked first, so password checks only run for a storage that
                ' exists.
                Return "Der eingegebene Zugangscode ist nicht gültig."
            End If

            'Kennwort bei Bedarf
            If Storage.HasPassword(txt_ID_Storage.Text.Trim) Then
                ' The password is verified only when the storage reports one, so any entered
                ' password is ignored for storages without a password.
                If Not Storage.CheckPassword(txt_ID_Storage.Text.Trim, txt_Storage_Password.Text.Trim) Then
                    Return "Das eingegebene Kennwort ist ungültig."
                End If
            End If

            ' An empty string signals success; any other result is the message to show the user.
            Return ""

        End Function
#End Region

    End Class

End Namespace
