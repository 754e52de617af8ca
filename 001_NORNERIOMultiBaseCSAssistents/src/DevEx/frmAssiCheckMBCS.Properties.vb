' Exposes the choices made in this check wizard as properties that other code reads to learn which
' checks to run and which data source to use. Most properties read a checkbox or text box
' directly. Several depend on IsCheckInternDataBase, so an option can report False in one mode
' even when its checkbox is ticked. Setting IsCheckInternDataBase changes the caption, shows the
' matching data-source page and calls RefreshDesign. Setting Application clears the cached
' database and dataset, and the Storage helper takes its proxy from that application on first use.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraWizard

Namespace DevEx
Partial Public Class frmAssiCheckMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Page Properties"

#End Region

#Region "Page UserChecks"

#End Region

#Region "Page UpdateData"

#End Region

#Region "VARIABELN"

#End Region

#Region "CUSTOM PROPERTIES"

    Public ReadOnly Property User_Checks As List(Of clsUserCheck)
        Get
            Return _UserChecks
        End Get
    End Property

    Public ReadOnly Property Check_CompareDBArten As Boolean
        Get
            Return chkCheckCompareDBArten.Checked
        End Get
    End Property

    Public ReadOnly Property Check_CompareDBBeobachter As Boolean
        Get
            Return chkCheckCompareDBBeobachter.Checked
        End Get
    End Property

    Public ReadOnly Property Check_CompareDBBeobachtungen As Boolean
        Get
            Return chkCheckCompareDBBeobachtungen.Checked
        End Get
    End Property

    Public ReadOnly Property Check_CompareDBExtern As Boolean
        Get
            Return chkCheckCompareDBExtern.Checked
        End Get
    End Property

    Public ReadOnly Property Check_Files As Boolean
        Get
            Return chkCheckFiles.Checked
        End Get
    End Property

    ''' <summary>
    ''' This option only applies in intern mode. In extern mode it returns False whatever the
    ''' checkbox shows.
    ''' </summary>
    Public ReadOnly Property UpdateData_Verwendung As Boolean
        Get
            If Not IsCheckInternDataBase Then
                Return False
            Else
                Return chkUpdateDataVerwendung.Checked
            End If
        End Get
    End Property

    Public ReadOnly Property UpdateData_VerwendungSensibleArten As Boolean
        Get
            If Not IsCheckInternDataBase Then
                Return False
            Else
                Return chkUpdateDataVerwendungSensibleArten.Checked
            End If
        End Get
    End Property

    ''' <summary>
    ''' The connection string is kept in the text box's Tag, not in its text. A Tag of Nothing gives
    ''' an empty string; any other Tag is converted with ToString and trimmed.
    ''' </summary>
    Public ReadOnly Property Check_CompareDBExternConnectionString As String
        Get
            If txtCheckCompareDBExtern.Tag Is Nothing Then
                Return ""
            Else
                Return txtCheckCompareDBExtern.Tag.ToString.Trim
            End If
        End Get
    End Property

    Public ReadOnly Property Check_FilesFolder As String
        Get
            Return txtFilesFolder.Value.Trim
        End Get
    End Property

    Public ReadOnly Property Check_UGsWerkvertrag As Boolean
        Get
            Return _Check_UGsWerkvertrag
        End Get
    End Property

    Public ReadOnly Property Check_OrtstypHabitat As Boolean
        Get
            Return _Check_OrtstypHabitat
        End Get
    End Property

    Public ReadOnly Property Check_InvalidBiometricData As Boolean
        Get
            Return chkCheckInvalidBiometricData.Checked
        End Get
    End Property

    Public ReadOnly Property Check_InvalidRefListValues As Boolean
        Get
            Return chkCheckInvalidRefListValues.Checked
        End Get
    End Property

    ''' <summary>
    ''' When clsGlobalFunctions.IsNumber rejects the text, the buffer falls back to 1000. For
    ''' example, "250" returns 250 and "abc" returns 1000.
    ''' </summary>
    Public ReadOnly Property Check_LocationInBundesland_Puffer As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtPuffer.Value) Then
                Return CInt(txtPuffer.Value)
            Else
                Return 1000
            End If
        End Get
    End Property

    Public ReadOnly Property Check_LocationInBundesland As Boolean
        Get
            Return chkCheckLocationInBundesland.Checked
        End Get
    End Property

    Public ReadOnly Property Datasource_UseAllOrte As Boolean
        Get
            Return chkUseAllOrte.Checked
        End Get
    End Property

    Public ReadOnly Property Check_InvalidOrSynonymSpecies As Boolean
        Get
            Return chkCheckInalidOrSynonymSpecies.Checked
        End Get
    End Property

    ''' <summary>
    ''' This is the reverse of the UpdateData gating: the option is honoured only in extern mode and
    ''' always returns False in intern mode.
    ''' </summary>
    Public ReadOnly Property Check_UpdatedItems As Boolean
        Get
            If IsCheckInternDataBase Then
                Return False
            Else
                Return chkCheckUpdatedItems.Checked
            End If
        End Get
    End Property

    Public ReadOnly Property Check_RequiredFields As Boolean
        Get
            Return chkCheckRequiredFields.Checked
        End Get
    End Property

    Public Property IsCheckInternDataBase As Boolean
        Get
            Return _IsCheckInternDataBase
        End Get
        Set(value As Boolean)
            ' The field is stored before SeiteZeigen and RefreshDesign run, so anything they read
            ' through IsCheckInternDataBase already sees the new mode. The caption switches
            ' between "Beobachtungen prüfen" (intern) and "Datenbank prüfen" (extern).
            _IsCheckInternDataBase = value
            Me.Text = If(value, "Beobachtungen prüfen", "Datenbank prüfen")

            If value Then
                WizardControl.SeiteZeigen(Page_DataSourceMode_Intern)
            Else
                WizardControl.SeiteZeigen(Page_DataSourceMode_Extern)
            End If
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Outside intern mode this returns EmptyDataBase. In intern mode the result depends on
    ''' optDataBase.
    ''' </summary>
    Public ReadOnly Property DatasourceModus_Intern As clsEnums.eDataSourceMode
        Get
            If Not IsCheckInternDataBase Then
                Return clsEnums.eDataSourceMode.EmptyDataBase
            ElseIf optDataBase.Checked Then
                Return clsEnums.eDataSourceMode.database
            Else
                Return clsEnums.eDataSourceMode.DataBase
            End If
        End Get
    End Property

#Region "Extern"

    ''' <summary>
    ''' In intern mode this returns undefiniert. Otherwise, when optFile is checked, a cached
    ''' _DataBase takes precedence over a cached _Dataset. If neither is cached, control falls out
    ''' of the Select and undefiniert is returned. When optFile is not checked, the result is file.
    ''' </summary>
    Private ReadOnly Property DatasourceModus_Extern As clsEnums.eMBCEDataSourceModus
        Get
            If IsCheckInternDataBase Then
                Return clsEnums.eMBCEDataSourceModus.undefiniert
            Else
                Select Case optFile.Checked()
                    Case True
                        If _DataBase IsNot Nothing Then
                            Return clsEnums.eMBCEDataSourceModus.database
                        ElseIf _Dataset IsNot Nothing Then
                            Return clsEnums.eMBCEDataSourceModus.dataset
                        End If
                    Case False
                        Return clsEnums.eMBCEDataSourceModus.file
                End Select
                Return clsEnums.eMBCEDataSourceModus.undefiniert
            End If
        End Get
    End Property

    ''' <summary>
    ''' The storage helper is created lazily on first access and copies its proxy from _App at that
    ''' moment, so Application must already be set. Assigning a new Application later does not
    ''' replace an existing _Storage.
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

    Private ReadOnly Property Dataset As clsDataBaseDataset
        Get
            Return _Dataset
        End Get
    End Property

    Private ReadOnly Property DataBase As clsApplication_Database
        Get
            Return _DataBase
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string unless the file option is selected.
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            If optFile.Checked Then
                Return txtFile.Value.Trim
            Else
                Return ""
            End If
        End Get

    End Property

    ''' <summary>
    ''' The password and the ID below are only returned while optStorage is checked; otherwise both
    ''' are empty.
    ''' </summary>
    Public ReadOnly Property MBCSStorage_StoragePassword As String
        Get
            If optStorage.Checked Then
                Return txt_Storage_Password.Text.Trim
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' The ID is trimmed and uppercased, so " ab12 " becomes "AB12". This normalised value is also
    ''' what GetDescription receives.
    ''' </summary>
    Public ReadOnly Property MBCSStorage_ID_Storage As String
        Get
            If optStorage.Checked Then
                Return txt_ID_Storage.Text.Trim.ToUpper
            Else
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property MBCSStorage_Bemerkung As String
        Get
            If optStorage.Checked Then
                ' GetDescription is called on every read, which creates the Storage helper if
                ' needed and passes the normalised ID and the trimmed password.
                Return Storage.GetDescription(Me.MBCSStorage_ID_Storage, Me.MBCSStorage_StoragePassword)
            Else
                Return ""
            End If
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Clearing the cached database and dataset means DatasourceModus_Extern reports
            ' undefiniert for the optFile case until one of them is loaded again. The Storage
            ' helper is not reset here.
            _DataBase = Nothing
            _Dataset = Nothing
        End Set
    End Property

#End Region

#End Region

End Class
End Namespace
