' Backs the import assistant form with properties. Some setters do more than store a value:
' setting Dataset or DataBase reloads the import database data, setting ImportModus refreshes the
' layout and enabled state, and setting Application clears the database and reinitialises the
' form. The read-only getters take their values from controls and normalise them. Storage is
' created lazily from the application's proxy, so Application must be assigned before Storage is
' first read.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class frmAssiImportMBCS
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    Private WithEvents chkFFHLRT As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Private WithEvents lstFFHArten As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Private WithEvents lstFFHLRT As ComponentFactory.Krypton.Toolkit.KryptonListBox

#Region "Properties"

    Private ReadOnly Property HasFFHData As Boolean
        Get
            ' In file import mode this reads True whatever _HasFFHData holds; in other modes it
            ' returns the stored flag.
            If ImportModus = eMBCEImportModus.Files Then Return True
            Return _HasFFHData
        End Get
    End Property

    Private ReadOnly Property Storage As clsStorage
        Get
            ' The storage object is built on first access and then reused; it reads _App.Proxy, so
            ' it fails if Application has not been set yet.
            If _Storage Is Nothing Then
                _Storage = New clsStorage
                _Storage.Proxy = _App.Proxy.Proxy
            End If
            Return _Storage
        End Get
    End Property

    Public Property Files As List(Of String)
        Get
            Return _Files
        End Get
        Set(value As List(Of String))
            _Files = value
        End Set
    End Property

    Public ReadOnly Property ChangedMode_OnlyNewer As Boolean
        Get
            Return optChangedNewer.Checked
        End Get
    End Property

    Public Property Dataset As clsDataBaseDataset
        Get
            Return _Dataset
        End Get
        Set(value As clsDataBaseDataset)
            _Dataset = value
            ' Each assignment reruns RefreshImportDBData, even when the same dataset is assigned
            ' again.
            RefreshImportDBData()
        End Set
    End Property

    Public Property DataBase As clsApplication_Database
        Get
            Return _DataBase
        End Get
        Set(value As clsApplication_Database)
            _DataBase = value
            RefreshImportDBData()
        End Set
    End Property

    Public Property ImportModus As eMBCEImportModus
        Get
            Return _ImportModus
        End Get
        Set(value As eMBCEImportModus)
            _ImportModus = value
            ' The layout is refreshed before the enabled state, in that order.
            RefreshDesign()
            RefreshEnabled()
        End Set
    End Property

    Public ReadOnly Property MBCSStorage_StoragePassword As String
        Get
            Return txt_Storage_Password.Value
        End Get
    End Property

    Public ReadOnly Property MBCSStorage_ID_Storage As String
        Get
            ' The ID is trimmed and upper-cased, so " ab12 " becomes "AB12"; MBCSStorage_Bemerkung
            ' relies on this normalised form.
            Return txt_ID_Storage.Value.Trim.ToUpper
        End Get
    End Property

    Public ReadOnly Property MBCSStorage_Bemerkung As String
        Get
            ' Each read queries the storage again with the current ID and password; the result is
            ' not cached.
            Return Storage.GetDescription(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword)
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' The database is cleared before InitForm runs, so one chosen under the previous
            ' application is not kept.
            _DataBase = Nothing
            InitForm()
        End Set
    End Property

    Public ReadOnly Property FFHZeitraumStart As Integer
        Get
            ' The getter returns 0 when FFH import is off, the period box is unchecked or the text
            ' is not numeric, so 0 means no start value.
            If (ImportFFHData = False) Then Return 0
            If (chkFFHZeitraum.Checked = False) Then Return 0
            If (Not IsNumber(cboFFHZeitraumVon.Text)) Then Return 0

            Return CInt(cboFFHZeitraumVon.Text)
        End Get
    End Property

    Public ReadOnly Property Filter_ID_AddIn As Integer
        Get
            Dim itm As ListViewItem = cboFilter_ID_AddIn.SelectedItem


            ' The selected item's Tag carries the ID; the getter returns 0 when nothing is
            ' selected or the tag is not numeric.
            If (itm Is Nothing) Then Return 0
            If Not IsNumber(itm.Tag) Then Return 0
            Return CInt(itm.Tag)
        End Get
    End Property

    Public ReadOnly Property Filter_ID_Qualitaet As Integer
        Get
            Dim itm As ListViewItem = cboFilter_ID_Qualitaet.SelectedItem
            If (itm Is Nothing) Then Return 0
            If Not IsNumber(itm.Tag) Then Return 0
            Return CInt(itm.Tag)
        End Get
    End Property

    Public ReadOnly Property Filter_GUID_Herkunft As String
        Get
            Dim itm As ListViewItem = cboFilter_GUID_Herkunft.SelectedItem
            ' The getter returns an empty string when nothing is selected or the tag is blank;
            ' otherwise the tag is passed through FormatGUID_Std.
            If (itm Is Nothing) Then Return ""
            If (itm.Tag.ToString.Trim = "") Then Return ""
            Return FormatGUID_Std(itm.Tag.ToString.Trim)
        End Get
    End Property


    Public ReadOnly Property Filter_SQL As String
        Get
            ' A leading "where " is stripped regardless of case, so "WHERE  x = 1" becomes "x =
            ' 1".
            If (txtFilter_SQL.Text.Trim.ToLower.StartsWith("where ")) Then
                Return txtFilter_SQL.Text.Trim.Substring(6).Trim
            End If
            Return txtFilter_SQL.Text.Trim
        End Get
    End Property

#End Region

End Class
