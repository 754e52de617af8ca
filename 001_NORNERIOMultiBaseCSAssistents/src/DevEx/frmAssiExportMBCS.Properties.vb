' Exposes the export wizard's user choices as read-only properties that read the form's
' checkboxes, option buttons, text fields and list views at the moment they are queried. The FFH
' properties pass through ExportFFHData, which is False whenever _HasFFHData is False, so those
' options fall back to False, 0 or an empty list. Document and worker-item options depend on
' _MBCEExportModus, whose setter redraws and re-enables the form. The constructor and the
' Application setter both store _App and then run InitForm, and Storage reads _App.Proxy when it
' is first created, so _App must be set before Storage is touched.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents.DevEx.Functions
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports DevExpress.XtraVerticalGrid.Nodes
Imports DevExpress.XtraWizard
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace DevEx
Partial Public Class frmAssiExportMBCS
    Inherits frmBase

    ''' <summary>
    ''' Creates the storage object lazily on first access and copies the proxy from _App into it.
    ''' The instance is then cached, so a later change to _App or its proxy does not reach it. If
    ''' _App is Nothing at first access, reading _App.Proxy throws a NullReferenceException.
    ''' </summary>
    Private ReadOnly Property Storage As clsStorage
        Get
            If _Storage Is Nothing Then
                _Storage = New clsStorage
                _Storage.Proxy = _App.Proxy.Proxy
            End If
            Return _Storage
        End Get
    End Property

    ''' <summary>
    ''' Gate for every property that uses ExportFFHData. While it is False, the FFH checkboxes are
    ''' ignored and those properties return their "off" values.
    ''' </summary>
    Private _HasFFHData As Boolean = False

    Private _AssiPageModus As eAssiPageModus = eAssiPageModus.ExcludeNone

    Private _MBCEExportModus As eMBCEExportModus = eMBCEExportModus.File
    Public Property MBCEExportModus As eMBCEExportModus
        Get
            Return _MBCEExportModus
        End Get
        Set(value As eMBCEExportModus)
            ' The field is assigned before RefreshDesign and RefreshEnabled, so both refresh calls
            ' see the new mode rather than the old one.
            _MBCEExportModus = value
            RefreshDesign()
            RefreshEnabled()
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Repeats the constructor's last two steps, so replacing the application reinitialises
            ' the form against the new one.
            _App = value
            InitForm()
        End Set
    End Property

    Public ReadOnly Property DataSourceModus As clsEnums.eDataSourceMode
        Get
            ' If neither option is checked, the mode is the active filter.
            If optDataBase.Checked = True Then
                Return clsEnums.eDataSourceMode.DataBase
            ElseIf optNoData.Checked = True Then
                Return clsEnums.eDataSourceMode.EmptyDataBase
            Else
                Return clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 in three cases: FFH export is off, the period checkbox is unchecked, or IsNumber
    ''' rejects the combo value. A result of 0 therefore cannot be told apart from "no period". For
    ''' example, a value of "1990" with both checkboxes on yields 1990. An accepted value is
    ''' converted implicitly to Integer.
    ''' </summary>
    Public ReadOnly Property FFHZeitraumStart As Integer
        Get
            If Me.ExportFFHData = False Then Return 0
            If Me.chkFFHZeitraum.Checked = False Then Return 0
            If clsGlobalFunctions.IsNumber(Me.cboFFHZeitraumVon.Value) = False Then Return 0
            Return Me.cboFFHZeitraumVon.Value
        End Get
    End Property

    ''' <summary>
    ''' Same three zero cases as FFHZeitraumStart, applied to the end-of-period combo.
    ''' </summary>
    Public ReadOnly Property FFHZeitraumEnde As Integer
        Get
            If Me.ExportFFHData = False Then Return 0
            If Me.chkFFHZeitraum.Checked = False Then Return 0
            If clsGlobalFunctions.IsNumber(Me.cboFFHZeitraumBis.Value) = False Then Return 0
            Return Me.cboFFHZeitraumBis.Value
        End Get
    End Property

    ''' <summary>
    ''' Each mode reads a different control. File mode reads a checkbox, while Online mode compares
    ''' a text field against the exact string "1", so "0", "" or " 1" all give False. Any other mode
    ''' is False.
    ''' </summary>
    Public ReadOnly Property ExportDocuments_ToFile As Boolean
        Get
            If _MBCEExportModus = eMBCEExportModus.File Then
                Return Me.chkExportDocuments_Files.Checked
            ElseIf _MBCEExportModus = eMBCEExportModus.Online Then
                Return Me.txtExportDocuments_FilesOnline.Value = "1"
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Outside File mode, the checkbox is ignored even if it is checked.
    ''' </summary>
    Public ReadOnly Property AddWorkerItems As Boolean
        Get
            If _MBCEExportModus = eMBCEExportModus.File Then
                Return Me.chkAddWorkerItems.Checked
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property ExportDocumentsFileName As String
        Get
            ' Reads the field regardless of _MBCEExportModus, unlike ExportDocuments_ToFile.
            Return Me.txtDocuments_FilesOnline.Value
        End Get
    End Property

    Public ReadOnly Property ExportFFHBeobachtungen As Boolean
        Get
            If ExportFFHData = False Then Return False
            Return Me.chkExportFFHBeobachtungen.Checked
        End Get
    End Property

    Public ReadOnly Property ExportFFHSelectedOrte As Boolean
        Get
            If ExportFFHData = False Then Return False
            Return Me.chkExportFFHSelectedOrte.Checked
        End Get
    End Property

    ''' <summary>
    ''' Master switch for the FFH options. Every FFH flag and filter below, except
    ''' FFHBundeslandValue, goes through it.
    ''' </summary>
    Public ReadOnly Property ExportFFHData As Boolean
        Get
            If _HasFFHData = False Then Return False
            Return Me.chkExportFFHData.Checked
        End Get
    End Property

    Public ReadOnly Property FFHZeitraum As Boolean
        Get
            If ExportFFHData = False Then Return False
            Return Me.chkFFHZeitraum.Checked
        End Get
    End Property

    Public ReadOnly Property FFHBundesland As Boolean
        Get
            If ExportFFHData = False Then Return False
            Return Me.chkFFHBundesland.Checked
        End Get
    End Property

    ''' <summary>
    ''' Tests chkFFHBundesland directly rather than ExportFFHData, so it can return a state while
    ''' FFH export is off. Only an unchecked box gives Uninitialized.
    ''' </summary>
    Public ReadOnly Property FFHBundeslandValue As eBundeslaender
        Get
            If Me.chkFFHBundesland.Checked = False Then Return eBundeslaender.Uninitialized
            ' set aside: eBundeslaender has no Netherlands members: If Me.cboBundesland.Bundesland = eBundeslaender.VereinigteNiederlande Then
                ' set aside: eBundeslaender has no Netherlands members: Return eBundeslaender.Niederlande
            ' set aside: eBundeslaender has no Netherlands members: Else
                Return Me.cboBundesland.Bundesland
            ' set aside: eBundeslaender has no Netherlands members: End If
        End Get
    End Property

    Public ReadOnly Property FFHArten As Boolean
        Get
            If ExportFFHData = False Then Return False
            Return Me.chkFFHArten.Checked
        End Get
    End Property

    Public ReadOnly Property FFHLRT As Boolean
        Get
            If ExportFFHData = False Then Return False
            Return Me.chkFFHLRT.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty list when FFH export or the species filter is off. Otherwise it strips
    ''' "ID_Art=" from each item's tag, keeps numeric values and drops duplicates. For example, tags
    ''' "ID_Art=5", "ID_Art=5" and "ID_Art=x" give {5}. Entries that are not ListViewItems are
    ''' skipped.
    ''' </summary>
    Public ReadOnly Property Filter_ID_FFHArten As List(Of Integer)
        Get
            If ExportFFHData = False Then Return New List(Of Integer)
            If Me.chkFFHArten.Checked = False Then Return New List(Of Integer)
            Dim ID_List As New List(Of Integer)
            Dim iNr As Integer
            Dim sNr As String
            Dim item As ListViewItem
            For Each obj As Object In Me.lstFFHArten.Items
                item = TryCast(obj, ListViewItem)
                If item IsNot Nothing Then
                    sNr = item.Tag.ToString.Replace("ID_Art=", "").Trim
                    If clsGlobalFunctions.IsNumber(sNr) Then
                        iNr = sNr
                        If ID_List.Contains(iNr) = False Then ID_List.Add(iNr)
                    End If
                End If
            Next
            ' An active filter with no valid IDs returns {0} instead of an empty list. This keeps
            ' "filter on, nothing selected" distinct from "filter off", which returns an empty
            ' list.
            If ID_List.Count = 0 Then
                ID_List.Add(0)
            End If
            Return ID_List
        End Get
    End Property

    ''' <summary>
    ''' Same parsing and sentinel rules as Filter_ID_FFHArten, using the "ID_LRT=" prefix and the
    ''' lstFFHLRT list.
    ''' </summary>
    Public ReadOnly Property Filter_ID_FFHLRT As List(Of Integer)
        Get
            If ExportFFHData = False Then Return New List(Of Integer)
            If Me.chkFFHLRT.Checked = False Then Return New List(Of Integer)
            Dim ID_List As New List(Of Integer)
            Dim iNr As Integer
            Dim sNr As String
            Dim item As ListViewItem
            For Each obj As Object In Me.lstFFHLRT.Items
                item = TryCast(obj, ListViewItem)
                If item IsNot Nothing Then
                    sNr = item.Tag.ToString.Replace("ID_LRT=", "").Trim
                    If clsGlobalFunctions.IsNumber(sNr) Then
                        iNr = sNr
                        If ID_List.Contains(iNr) = False Then ID_List.Add(iNr)
                    End If
                End If
            Next
            If ID_List.Count = 0 Then
                ID_List.Add(0)
            End If
            Return ID_List
        End Get
    End Property

    Public ReadOnly Property FileName As String
        Get
            Return Me.txtFileName.Value
        End Get
    End Property

    Public ReadOnly Property StorageDescription As String
        Get
            Return Me.txtStorageDescription.Value
        End Get
    End Property

    Public ReadOnly Property StorageUserName As String
        Get
            Return Me.txtStorageUserName.Value
        End Get
    End Property

    Public ReadOnly Property StorageEMail As String
        Get
            Return Me.txtStorageEMail.Value
        End Get
    End Property

    Public ReadOnly Property StoragePassword As String
        Get
            Return Me.txtStoragePassword.Value
        End Get
    End Property

    Public ReadOnly Property ExportDeleted_Beobachtungen As Boolean
        Get
            ' In EmptyDataBase mode this is False even when the checkbox is ticked. Masterdata
            ' deletions in the next property have no such condition.
            Return Me.chkExportDeleted.Checked AndAlso Me.DataSourceModus <> clsEnums.eDataSourceMode.EmptyDataBase
        End Get
    End Property

    Public ReadOnly Property ExportDeleted_Masterdata As Boolean
        Get
            Return Me.chkExportDeletedMasterdata.Checked
        End Get
    End Property

    Public ReadOnly Property ExportKorrekturElemente As Boolean
        Get
            Return Me.chkExportKorrekturElemente.Checked
        End Get
    End Property

    Public ReadOnly Property IsUseVerwendung As Boolean
        Get
#Disable Warning BC40000
            Return Me.chkNoIntern.Checked
#Enable Warning BC40000
        End Get
    End Property

    Public ReadOnly Property IsExportBehoerdenintern As Boolean
        Get
            Return Me.chkExportBehoerdenintern.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Literatur As Boolean
        Get
            ' The checkbox is inverted. A checked box means "export all", so the OnlyUsed flag is
            ' False. For example, with chkMasterDataLiteratur unchecked the flag is True and only
            ' used entries are wanted. The six properties below follow the same inversion.
            Return Not Me.chkMasterDataLiteratur.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Atlas As Boolean
        Get
            Return Not Me.chkMasterDataAtlas.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Regionen As Boolean
        Get
            Return Not Me.chkMasterDataRegionen.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Beobachter As Boolean
        Get
            Return Not Me.chkMasterDataBeobachter.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Herkunft As Boolean
        Get
            Return Not Me.chkMasterDataHerkunft.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Orte As Boolean
        Get
            Return Not Me.chkMasterDataOrte.Checked
        End Get
    End Property

    Public ReadOnly Property MasterData_OnlyUsed_Sammlung As Boolean
        Get
            Return Not Me.chkMasterDataSammlung.Checked
        End Get
    End Property

    ''' <summary>
    ''' The four lock-status flags read their checkboxes directly, with no dependence on data-source
    ''' or export mode.
    ''' </summary>
    Public ReadOnly Property LockStatusOrteUndGebiete As Boolean
        Get
            Return Me.chkExportLockStatusOrteUndGebiete.Checked
        End Get
    End Property

    Public ReadOnly Property LockStatusBeobachtungen As Boolean
        Get
            Return Me.chkExportLockStatusBeobachtungen.Checked
        End Get
    End Property

    Public ReadOnly Property LockStatusBeobachter As Boolean
        Get
            Return Me.chkExportLockStatusBeobachter.Checked
        End Get
    End Property

    Public ReadOnly Property LockStatusHerkunft As Boolean
        Get
            Return Me.chkExportLockStatusHerkunft.Checked
        End Get
    End Property

    Public ReadOnly Property RemoveItems_Beobachter As Boolean
        Get
            ' For the ArtenDatenbank app type these fields are never removed, whatever the
            ' checkbox shows. This needs _App to be set; the three properties below follow the
            ' same rule.
            ' set aside: eAppType has no ArtenDatenbank: If _App.Version.AppType = eAppType.ArtenDatenbank Then Return False
            Return Me.chkRemoveItems_Beobachter.Checked
        End Get
    End Property

    Public ReadOnly Property RemoveItems_Bestimmer As Boolean
        Get
            ' set aside: eAppType has no ArtenDatenbank: If _App.Version.AppType = eAppType.ArtenDatenbank Then Return False
            Return Me.chkRemoveItems_Bestimmer.Checked
        End Get
    End Property

    Public ReadOnly Property RemoveItems_Bemerkung As Boolean
        Get
            ' set aside: eAppType has no ArtenDatenbank: If _App.Version.AppType = eAppType.ArtenDatenbank Then Return False
            Return Me.chkRemoveItems_Bemerkung.Checked
        End Get
    End Property

    Public ReadOnly Property RemoveItems_Ortsbezeichnung As Boolean
        Get
            ' set aside: eAppType has no ArtenDatenbank: If _App.Version.AppType = eAppType.ArtenDatenbank Then Return False
            Return Me.chkRemoveItems_Ortsbezeichnung.Checked
        End Get
    End Property

    ''' <summary>
    ''' Splits lstRemoveZusatzfelder by whether IsNumber accepts the item tag. Non-numeric tags land
    ''' here and numeric ones in Remove_Zusatzfelder_IDUF, so each item goes into exactly one of the
    ''' two lists. NZ turns a Nothing tag into "". The loop runs from the last item to the first, so
    ''' the result is in reverse list order.
    ''' </summary>
    Public ReadOnly Property Remove_Zusatzfelder_UserItems As List(Of String)
        Get
            Dim Items As New List(Of String)
            For x As Integer = Me.lstRemoveZusatzfelder.Items.Count - 1 To 0 Step -1
                If clsGlobalFunctions.IsNumber(CType(lstRemoveZusatzfelder.Items(x), ListViewItem).Tag) = False Then
                    Items.Add(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(CType(lstRemoveZusatzfelder.Items(x), ListViewItem).Tag, ""))
                End If
            Next
            Return Items
        End Get
    End Property

    ''' <summary>
    ''' Takes the items with numeric tags and converts each tag implicitly to Integer. For example,
    ''' tags "3", "Foo" and "7" give {7, 3}, reversed by the backward loop, while "Foo" goes to
    ''' Remove_Zusatzfelder_UserItems.
    ''' </summary>
    Public ReadOnly Property Remove_Zusatzfelder_IDUF As List(Of Integer)
        Get
            Dim Items As New List(Of Integer)
            For x As Integer = Me.lstRemoveZusatzfelder.Items.Count - 1 To 0 Step -1
                If clsGlobalFunctions.IsNumber(CType(lstRemoveZusatzfelder.Items(x), ListViewItem).Tag) Then
                    Items.Add(CType(lstRemoveZusatzfelder.Items(x), ListViewItem).Tag)
                End If
            Next
            Return Items
        End Get
    End Property

    Private _FileName_ReplaceConfirmed As String = ""
    Private _Count_All_Beobachter As Integer = 0
    Private _Count_All_Sammlung As Integer = 0
    Private _Count_All_Herkunft As Integer = 0
    Private _Count_All_Atlas As Integer = 0
    Private _Count_All_Orte As Integer = 0
    Private _Count_All_Regionen As Integer = 0
    Private _Count_All_Literatur As Integer = 0

    ''' <summary>
    ''' Controls are built first, then _App is stored before InitForm runs, so InitForm sees both.
    ''' Storage is not created here; it is built on first use.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        InitializeComponent()
        _App = Application
        InitForm()
    End Sub

End Class
End Namespace
