' Exposes the import wizard's choices as read-only properties and loads summary information from
' the chosen source into the wizard. Most properties read one checkbox directly. The FFH-related
' ones first pass through ImportFFHData, and the detail options for Beobachtungen and Orte pass
' through their parent checkbox, so a switched-off parent makes them report False or an empty
' list. FilterText builds a condition string whose GUID syntax depends on the import mode.
' RefreshImportDBData reads year ranges and row counts from the database, dataset or online
' storage, then resets the "All" checkboxes, refreshes dependent controls and refills the year
' combos.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Text
Imports Syncfusion.Windows.Forms.Tools
Imports System.ComponentModel
Imports DevExpress.Utils.Animation

Partial Public Class frmAssiImportMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Properties"

    ''' <summary>
    ''' Both flags start False and are recomputed by RefreshImportDBData whenever it gets past its
    ''' mode checks.
    ''' </summary>
    Private _HasFFHData As Boolean = False
    Private _HasData As Boolean = False
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' Import mode used until it is changed; Dataset is the starting value.
    ''' </summary>
    Private _ImportModus As eMBCEImportModus = eMBCEImportModus.Dataset
    Private _Files As New List(Of String)

    ''' <summary>
    ''' Transition animation that InitTransitionManager attaches to WizardControl and registers with
    ''' the transition manager.
    ''' </summary>
    Private transition2 As New Transition

#End Region

    ''' <summary>
    ''' Joins the active conditions into one string, each wrapped in parentheses and separated by "
    ''' AND " only when something already precedes it; with no active filter the result is an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property FilterText As String
        Get
            Dim cFilter As New StringBuilder

            ' A value of 0 or less means no add-in filter; the same holds for the quality filter
            ' below.
            If Filter_ID_AddIn > 0 Then
                If cFilter.Length > 0 Then
                    cFilter.Append(" AND ")
                End If
                cFilter.Append("(tblDaten.ID_AddIn=" & Filter_ID_AddIn & ")")
            End If

            If Filter_ID_Qualitaet > 0 Then
                If cFilter.Length > 0 Then
                    cFilter.Append(" AND ")
                End If
                cFilter.Append("(tblDaten.ID_Qualitaet=" & Filter_ID_Qualitaet & ")")
            End If

            ' GUID syntax differs by source. DataBase mode formats for the open OLE DB connection,
            ' or as a quoted standard GUID when no connection exists. Online always formats for
            ' Oracle. Dataset quotes the standard GUID with its braces removed.
            If Filter_GUID_Herkunft.Trim <> "" Then
                Select Case ImportModus
                    Case eMBCEImportModus.DataBase
                        If DataBase.OLEDBConnection IsNot Nothing Then
                            If cFilter.Length > 0 Then
                                cFilter.Append(" AND ")
                            End If
                            cFilter.Append("(tblDaten.GUID_Herkunft=" & FormatGUID(Filter_GUID_Herkunft, DataBase.OLEDBConnection, ",", True) & ")")
                        Else
                            If cFilter.Length > 0 Then
                                cFilter.Append(" AND ")
                            End If
                            cFilter.Append("(tblDaten.GUID_Herkunft='" & FormatGUID_Std(Filter_GUID_Herkunft) & "')")
                        End If

                    Case eMBCEImportModus.Online
                        If cFilter.Length > 0 Then
                            cFilter.Append(" AND ")
                        End If
                        cFilter.Append("(tblDaten.GUID_Herkunft=" & FormatGUID(Filter_GUID_Herkunft, eDBMS.eOracle, ",", True) & ")")

                    Case eMBCEImportModus.Dataset
                        If cFilter.Length > 0 Then
                            cFilter.Append(" AND ")
                        End If
                        cFilter.Append("(tblDaten.GUID_Herkunft='" & FormatGUID_Std(Filter_GUID_Herkunft).Replace("{", "").Replace("}", "") & "')")

                End Select
            End If

            If Filter_SQL.Trim <> "" Then
                If cFilter.Length > 0 Then
                    cFilter.Append(" AND ")
                End If
                ' The free SQL text is appended unchanged inside its own parentheses.
                cFilter.Append("(" & Filter_SQL & ")")
            End If

            Select Case ImportModus
                Case eMBCEImportModus.Dataset
                    ' Dataset mode strips every "tblDaten." occurrence, including any inside
                    ' Filter_SQL, so the string names bare columns. Example: add-in 3 and SQL
                    ' "tblDaten.Jahr>2000" give "(ID_AddIn=3) AND (Jahr>2000)" here, while the
                    ' other modes keep both prefixes.
                    Return cFilter.ToString.Replace("tblDaten.", "")
                Case Else
                    Return cFilter.ToString
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Upper year of the FFH period. It is 0 when FFH import or the period option is off, or when
    ''' the combo text is not numeric: "2012" gives 2012, "" gives 0.
    ''' </summary>
    Public ReadOnly Property FFHZeitraumEnde As Integer
        Get
            If ImportFFHData = False Then Return 0
            If chkFFHZeitraum.Checked = False Then Return 0
            If IsNumber(cboFFHZeitraumBis.Text) = False Then Return 0
            Return CInt(cboFFHZeitraumBis.Text)
        End Get
    End Property

    ''' <summary>
    ''' Master switch for the FFH options. Without FFH data in the source it is False whatever the
    ''' checkbox shows, and the FFH properties and ID lists below all depend on it.
    ''' </summary>
    Public ReadOnly Property ImportFFHData As Boolean
        Get
            If HasFFHData = False Then Return False
            Return chkImportFFHData.Checked
        End Get
    End Property

    Public ReadOnly Property FFHZeitraum As Boolean
        Get
            If ImportFFHData = False Then Return False
            Return chkFFHZeitraum.Checked
        End Get
    End Property

    Public ReadOnly Property FFHLRT As Boolean
        Get
            If ImportFFHData = False Then Return False
            Return chkFFHLRT.Checked
        End Get
    End Property

    Public ReadOnly Property FFHArten As Boolean
        Get
            If ImportFFHData = False Then Return False
            Return chkFFHArten.Checked
        End Get
    End Property

    ''' <summary>
    ''' Collects distinct numeric IDs from the tags of the lstFFHArten items, where each tag has the
    ''' form "ID_Art=&lt;number&gt;".
    ''' </summary>
    Public ReadOnly Property Filter_ID_FFHArten As List(Of Integer)
        Get

            Dim Item As ListViewItem
            Dim IDArten As List(Of Integer)
            Dim cValue As String

            ' Switched-off options give an empty list, which differs from the single-0 list
            ' returned further down when the option is on but nothing usable is listed.
            If ImportFFHData = False Then Return New List(Of Integer)
            If chkFFHArten.Checked = False Then Return New List(Of Integer)

            IDArten = New List(Of Integer)

            For Each oItem As Object In lstFFHArten.Items
                Item = TryCast(oItem, ListViewItem)
                If Item IsNot Nothing Then
                    ' A tag "ID_Art= 17" becomes 17. Leftovers that are not numeric are skipped,
                    ' and duplicate IDs are added once.
                    cValue = Item.Tag.ToString.Replace("ID_Art=", "").Trim
                    If IsNumber(cValue) Then
                        If IDArten.Contains(CInt(cValue)) = False Then
                            IDArten.Add(CInt(cValue))
                        End If
                    End If
                End If
            Next

            ' An enabled filter with no valid entries returns {0} instead of an empty list.
            If IDArten.Count = 0 Then
                IDArten.Add(0)
            End If

            Return IDArten

        End Get
    End Property

    ''' <summary>
    ''' Same procedure as Filter_ID_FFHArten, reading "ID_LRT=" tags from lstFFHLRT, with the same
    ''' empty and {0} results.
    ''' </summary>
    Public ReadOnly Property Filter_ID_FFHLRT As List(Of Integer)
        Get

            Dim Item As ListViewItem
            Dim IDLRT As List(Of Integer)
            Dim cValue As String

            If ImportFFHData = False Then Return New List(Of Integer)
            If chkFFHLRT.Checked = False Then Return New List(Of Integer)

            IDLRT = New List(Of Integer)

            For Each oItem As Object In lstFFHLRT.Items
                Item = TryCast(oItem, ListViewItem)
                If Item IsNot Nothing Then
                    cValue = Item.Tag.ToString.Replace("ID_LRT=", "").Trim
                    If IsNumber(cValue) Then
                        If IDLRT.Contains(CInt(cValue)) = False Then
                            IDLRT.Add(CInt(cValue))
                        End If
                    End If
                End If
            Next

            If IDLRT.Count = 0 Then
                IDLRT.Add(0)
            End If

            Return IDLRT

        End Get
    End Property

    Public ReadOnly Property ImportDeleted As Boolean
        Get
            Return chkImportDeleted.Checked
        End Get
    End Property


    Public ReadOnly Property SetFlagSyncToTrue As Boolean
        Get
            Return chkSetFlagSyncToTrue.Checked
        End Get
    End Property

    Public ReadOnly Property CheckTargetDBEmpty As Boolean
        Get
            Return chkCheckTargetDBEmpty.Checked
        End Get
    End Property


    Public ReadOnly Property ChangedRegionen As Boolean
        Get
            Return chkChangedRegionen.Checked
        End Get
    End Property

    Public ReadOnly Property ChangedAtlas As Boolean
        Get
            Return chkChangedAtlas.Checked
        End Get
    End Property

    Public ReadOnly Property ChangedAufnahmen As Boolean
        Get
            Return chkChangedAufnahmen.Checked
        End Get
    End Property

    Public ReadOnly Property ChangedBeobachter As Boolean
        Get
            Return chkChangedBeobachter.Checked
        End Get
    End Property

    Public ReadOnly Property ChangedFFHBewertungen As Boolean
        Get
            Return chkChangedFFHBewertung.Checked
        End Get
    End Property

    Public ReadOnly Property ChangedBeobachtungen As Boolean
        Get
            Return chkChangedBeobachtungen.Checked
        End Get
    End Property

    ''' <summary>
    ''' The three detail options for Beobachtungen report False whenever ChangedBeobachtungen is
    ''' off, regardless of their own checkboxes.
    ''' </summary>
    Public ReadOnly Property ChangedDetails As Boolean
        Get
            If ChangedBeobachtungen = False Then Return False
            Return chkChangedDetails.Checked
        End Get
    End Property

    Public ReadOnly Property NewDetails As Boolean
        Get
            If ChangedBeobachtungen = False Then Return False
            Return chkNewDetails.Checked
        End Get
    End Property

    Public ReadOnly Property DeleteDetails As Boolean
        Get
            If ChangedBeobachtungen = False Then Return False
            Return chkDeleteDetails.Checked
        End Get
    End Property

    ''' <summary>
    ''' Reads chkChangedGUIDHerkunft directly, without inverting it.
    ''' </summary>
    Public ReadOnly Property NoChangedGUIDHerkunft As Boolean
        Get
            Return chkChangedGUIDHerkunft.Checked
        End Get
    End Property

    Public ReadOnly Property ChangedHerkunft As Boolean
        Get
            Return chkChangedHerkunft.Checked
        End Get
    End Property

    Public ReadOnly Property ChangedLiteratur As Boolean
        Get
            Return chkChangedLiteratur.Checked
        End Get
    End Property

    Public ReadOnly Property ChangedOrte As Boolean
        Get
            Return chkChangedOrte.Checked
        End Get
    End Property

    ''' <summary>
    ''' The three Ortsdetails options report False whenever ChangedOrte is off, regardless of their
    ''' own checkboxes.
    ''' </summary>
    Public ReadOnly Property ChangedOrtsdetails As Boolean
        Get
            If ChangedOrte = False Then Return False
            Return chkChangedOrtsdetails.Checked
        End Get
    End Property

    Public ReadOnly Property NewOrtsdetails As Boolean
        Get
            If ChangedOrte = False Then Return False
            Return chkNewOrtsdetails.Checked
        End Get
    End Property

    Public ReadOnly Property DeleteOrtsdetails As Boolean
        Get
            If ChangedOrte = False Then Return False
            Return chkDeleteOrtsdetails.Checked
        End Get
    End Property


    Public ReadOnly Property ChangedSammlung As Boolean
        Get
            Return chkChangedSammlung.Checked
        End Get
    End Property

    Public ReadOnly Property DisableNewOrte As Boolean
        Get
            Return chkDisableNewOrte.Checked
        End Get
    End Property

    ''' <summary>
    ''' Each Used* property is the inverse of its "All" checkbox. RefreshImportDBData unchecks all
    ''' seven "All" boxes when the source has data, which makes these properties True.
    ''' </summary>
    Public ReadOnly Property UsedAtlas As Boolean
        Get
            Return Not chkAllAtlas.Checked
        End Get
    End Property

    Public ReadOnly Property UsedRegionen As Boolean
        Get
            Return Not chkAllRegionen.Checked
        End Get
    End Property

    Public ReadOnly Property UsedBeobachter As Boolean
        Get
            Return Not chkAllBeobachter.Checked
        End Get
    End Property

    Public ReadOnly Property UsedHerkunft As Boolean
        Get
            Return Not chkAllHerkunft.Checked
        End Get
    End Property

    Public ReadOnly Property UsedOrte As Boolean
        Get
            Return Not chkAllOrte.Checked
        End Get
    End Property

    Public ReadOnly Property UsedSammlung As Boolean
        Get
            Return Not chkAllSammlung.Checked
        End Get
    End Property

    Public ReadOnly Property UsedLiteratur As Boolean
        Get
            Return Not chkAllLiteratur.Checked
        End Get
    End Property

    ''' <summary>
    ''' Stores the application object, sets German captions on the wizard buttons and shows and
    ''' enables help on the wizard and on all ten pages listed.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        InitializeComponent()
        ' Runs after InitializeComponent because it uses WizardControl and the components
        ' container that the designer code creates.
        InitTransitionManager()

        Me.Application = Application

        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .HelpButton.Text = "&Hilfe"
            .HelpButton.Visible = True
            .HelpButton.Enabled = True
        End With

        Page_ChangedMode.HelpVisible = True
        Page_ExtendedProperties.HelpVisible = True
        Page_FFHDaten.HelpVisible = True
        Page_FFHDaten_Arten.HelpVisible = True
        Page_FFHDaten_LRT.HelpVisible = True
        Page_ImportDataBaseProperties.HelpVisible = True
        Page_ImportFilter.HelpVisible = True
        Page_ImportProperties.HelpVisible = True
        Page_MasterData.HelpVisible = True
        Page_MBCS_Storage.HelpVisible = True

        Page_ChangedMode.HelpEnabled = True
        Page_ExtendedProperties.HelpEnabled = True
        Page_FFHDaten.HelpEnabled = True
        Page_FFHDaten_Arten.HelpEnabled = True
        Page_FFHDaten_LRT.HelpEnabled = True
        Page_ImportDataBaseProperties.HelpEnabled = True
        Page_ImportFilter.HelpEnabled = True
        Page_ImportProperties.HelpEnabled = True
        Page_MasterData.HelpEnabled = True
        Page_MBCS_Storage.HelpEnabled = True

    End Sub

    ''' <summary>
    ''' Creates the transition manager in the form's components container and sets up transition2 on
    ''' WizardControl with empty captions and descriptions, so the waiting indicator shows no text.
    ''' </summary>
    Private Sub InitTransitionManager()

        transitionManager = New TransitionManager(components)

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
        ' After the Add, the transition is looked up again by its control, WizardControl, to set
        ' the ring indicator's alignment on the registered entry.
        transitionManager.Transitions(WizardControl).RingWaitingIndicatorProperties.ContentAlignment = ContentAlignment.MiddleCenter

    End Sub

    ''' <summary>
    ''' Checks the access code and password typed on the storage page. An empty string means
    ''' success; otherwise it returns a German message for the user. The password is checked only
    ''' when the storage has one, and both inputs are trimmed first.
    ''' </summary>
    Private Function CheckOnlineStorage() As String

        If Not Storage.ExistStorage(txt_ID_Storage.Text.Trim) Then
            Return "Der eingegebene Zugangscode ist nicht gültig."
        End If

        If Storage.HasPassword(txt_ID_Storage.Text.Trim) Then
            If Not Storage.CheckPassword(txt_ID_Storage.Text.Trim, txt_Storage_Password.Text.Trim) Then
                Return "Das eingegebene Kennwort ist ungültig."
            End If
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Queries the current source for its FFH year range and whether tblDaten has rows. It then
    ''' sets the "All" checkboxes, refreshes the dependent pages and fills the period combos.
    ''' </summary>
    Private Sub RefreshImportDBData()

        Dim nMinJahr As Integer = 0
        Dim nMaxJahr As Integer = 0
        Dim nMinJahrLRT As Integer = 0
        Dim nMaxJahrLRT As Integer = 0

        ' Each mode needs its source ready, or the method returns before the wait bar appears and
        ' leaves all earlier state unchanged. DataBase mode needs a connection and opens it.
        ' Dataset mode needs the name MultiBaseCS_Datenbank, compared case-insensitively. Online
        ' mode needs a storage ID.
        Select Case ImportModus
            Case eMBCEImportModus.DataBase
                If DataBase Is Nothing Then Return
                If DataBase.OLEDBConnection Is Nothing Then Return
                DataBase.OpenConnection()

            Case eMBCEImportModus.Dataset
                If Dataset.DataSetName.Trim.ToLower <> "MultiBaseCS_Datenbank".ToLower Then Return

            Case eMBCEImportModus.Online
                If MBCSStorage_ID_Storage.Trim = "" Then Return

        End Select

        ShowWaitBar("Importinformationen werden abgerufen...")

        ' DoEvents lets the wait bar and cursor paint before the blocking queries below.
        UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' Reset here so that a source without FFH tables or data rows ends with both flags False.
        _HasFFHData = False
        _HasData = False

        Select Case _ImportModus
            Case eMBCEImportModus.DataBase
                ' A missing table leaves its years at 0; NZ turns a null minimum or maximum from
                ' an empty table into 0.
                If _App.NetObjects.Access.ExistTable(DataBase.OLEDBConnection, "tblFFHBewertung", DataBase.OLEDBTransaction, False) Then
                    nMinJahr = CInt(NZ(_App.NetObjects.Access.DMin(DataBase.OLEDBConnection, "Jahr", "tblFFHBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True), 0))
                    nMaxJahr = CInt(NZ(_App.NetObjects.Access.DMax(DataBase.OLEDBConnection, "Jahr", "tblFFHBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True), 0))
                End If

                If _App.NetObjects.Access.ExistTable(DataBase.OLEDBConnection, "tblFFHLRTBewertung", DataBase.OLEDBTransaction, False) Then
                    nMinJahrLRT = CInt(NZ(_App.NetObjects.Access.DMin(DataBase.OLEDBConnection, "Jahr", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True), 0))
                    nMaxJahrLRT = CInt(NZ(_App.NetObjects.Access.DMax(DataBase.OLEDBConnection, "Jahr", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True), 0))
                End If

                ' The two ranges are merged, and 0 counts as "no value". Example: Bewertung
                ' 2005–2010 and LRT 2003–2012 give 2003–2012; Bewertung missing (0–0) and LRT
                ' 2004–2008 give 2004–2008.
                If nMinJahrLRT > 0 AndAlso (nMinJahr > nMinJahrLRT OrElse nMinJahr = 0) Then nMinJahr = nMinJahrLRT
                If nMaxJahrLRT > 0 AndAlso (nMaxJahr < nMaxJahrLRT OrElse nMaxJahr = 0) Then nMaxJahr = nMaxJahrLRT
                ' FFH data counts as present only when a positive minimum year came from either
                ' table.
                If nMinJahr > 0 Then _HasFFHData = True

                If NZ(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True), 0) > 0 Then _HasData = True

            Case eMBCEImportModus.Dataset
                ' Same merge as the DataBase branch, but on the in-memory tables; a table missing
                ' from the dataset leaves its years at 0.
                If Dataset.ContainsTable("tblFFHBewertung") Then nMinJahr = CInt(NZ(_App.NetObjects.Access.DMin(Dataset.GetTable("tblFFHBewertung"), "Jahr", ""), 0))
                If Dataset.ContainsTable("tblFFHBewertung") Then nMaxJahr = CInt(NZ(_App.NetObjects.Access.DMax(Dataset.GetTable("tblFFHBewertung"), "Jahr", ""), 0))
                If Dataset.ContainsTable("tblFFHLRTBewertung") Then nMinJahrLRT = CInt(NZ(_App.NetObjects.Access.DMin(Dataset.GetTable("tblFFHLRTBewertung"), "Jahr", ""), 0))
                If Dataset.ContainsTable("tblFFHLRTBewertung") Then nMaxJahrLRT = CInt(NZ(_App.NetObjects.Access.DMax(Dataset.GetTable("tblFFHLRTBewertung"), "Jahr", ""), 0))

                If nMinJahrLRT > 0 AndAlso (nMinJahr > nMinJahrLRT OrElse nMinJahr = 0) Then nMinJahr = nMinJahrLRT
                If nMaxJahrLRT > 0 AndAlso (nMaxJahr < nMaxJahrLRT OrElse nMaxJahr = 0) Then nMaxJahr = nMaxJahrLRT
                If nMinJahr > 0 Then _HasFFHData = True

                If Dataset.ContainsTable("tblDaten") Then
                    If NZ(_App.NetObjects.Access.DCount(Dataset.GetTable("tblDaten"), "*"), 0) > 0 Then _HasData = True
                End If

            Case eMBCEImportModus.Online
                ' The online storage returns both ranges directly, and they are merged with the
                ' same rules as the other sources.
                nMinJahr = Storage.GetFFHMinJahr(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword)
                nMaxJahr = Storage.GetFFHMaxJahr(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword)
                nMinJahrLRT = Storage.GetFFHLRTMinJahr(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword)
                nMaxJahrLRT = Storage.GetFFHLRTMaxJahr(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword)

                If nMinJahrLRT > 0 AndAlso (nMinJahr > nMinJahrLRT OrElse nMinJahr = 0) Then nMinJahr = nMinJahrLRT
                If nMaxJahrLRT > 0 AndAlso (nMaxJahr < nMaxJahrLRT OrElse nMaxJahr = 0) Then nMaxJahr = nMaxJahrLRT
                If nMinJahr > 0 Then _HasFFHData = True

                If Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDaten", "") > 0 Then _HasData = True

        End Select

        ' A source with data clears the "All" boxes, so the Used* properties return True; an empty
        ' source checks them all.
        If _HasData Then
            chkAllBeobachter.Checked = False
            chkAllHerkunft.Checked = False
            chkAllAtlas.Checked = False
            chkAllLiteratur.Checked = False
            chkAllOrte.Checked = False
            chkAllRegionen.Checked = False
            chkAllSammlung.Checked = False
        Else
            chkAllBeobachter.Checked = True
            chkAllHerkunft.Checked = True
            chkAllAtlas.Checked = True
            chkAllLiteratur.Checked = True
            chkAllOrte.Checked = True
            chkAllRegionen.Checked = True
            chkAllSammlung.Checked = True
        End If

        ' Called after the checkbox changes so that layout and enabled states reflect the new
        ' values.
        RefreshDesign()
        RefreshEnabled()

        ' Filter combos and the stored SQL filter are loaded only for the Professional and
        ' Enterprise editions; other editions keep their current filter values.
        Select Case _App.Version.AppType
            Case clsEnums.eAppType.Professional, clsEnums.eAppType.Enterprise
                FillFilterCombos()
                txtFilter_SQL.Text = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Filter_SQL", "")
        End Select

        RefreshDataBaseProperties()

        ' Sorting is switched off so the years stay in the loop's ascending order. When no FFH
        ' year was found, both bounds are 0 and each list holds only "0".
        cboFFHZeitraumVon.Sorted = False
        cboFFHZeitraumBis.Sorted = False
        cboFFHZeitraumVon.Items.Clear()
        cboFFHZeitraumBis.Items.Clear()

        Dim nVon, nBis As Integer

        For nJahr As Integer = nMinJahr To nMaxJahr
            cboFFHZeitraumVon.Items.Add(nJahr.ToString)
            cboFFHZeitraumBis.Items.Add(nJahr.ToString)
        Next

        ' Stored period bounds default to the found range. Only the lower bound is raised to
        ' nMinJahr and only the upper bound lowered to nMaxJahr: a stored 1998–2020 against the
        ' range 2003–2012 becomes 2003–2012.
        nBis = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraumBis", CStr(nMaxJahr)))
        nVon = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FFHZeitraumVon", CStr(nMinJahr)))

        If nVon < nMinJahr Then nVon = nMinJahr
        If nBis > nMaxJahr Then nBis = nMaxJahr

        cboFFHZeitraumVon.Text = CStr(nVon)
        cboFFHZeitraumBis.Text = CStr(nBis)

        ' Undoes the wait bar and cursor changes made before the queries.
        CloseWaitBar()

        UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

    End Sub
End Class
