' Holds the state of the place-search form: helper objects created on first use, display settings
' kept through the application's registry wrapper, and filter switches that mark the loaded data
' as stale. Most filter setters only set _MustRefresh instead of reloading. MustRefresh also
' reports true while the application tag SearchOrte_Reload_Data is set. Display setters update
' their value and call RefreshDesign, while OnlyUserOrte reloads at once through RefreshData.
' Setting Application stores _App and runs InitForm, so it has to come before any property that
' reads _App.
Imports DevExpress.XtraEditors
Imports System.Linq
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NetTopologySuite.Geometries
Imports DotSpatial.Topology
Imports DotSpatial.Data
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.Standard.Controls
Imports DotSpatial.Controls
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.MultiBaseCS.Tables.Anwendungen

Partial Public Class frmSearchOrte
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region " Member "

    Private WithEvents _SearchTimer As New System.Windows.Forms.Timer

    Private ReadOnly Property NoFilterColumns As List(Of String)
        Get
            Return _NoFilterColumns
        End Get
    End Property

    Private ReadOnly Property Map As clsMap
        Get
            ' Created on the first read and then reused for the life of the form.
            If _Map Is Nothing Then _Map = New clsMap
            Return _Map
        End Get
    End Property

    Private ReadOnly Property FilterOrt As clsSpatialQuery_Orte
        Get
            ' Built on the first read from the current _App, so it needs Application to be set
            ' first.
            If _FilterOrt Is Nothing Then _FilterOrt = New clsSpatialQuery_Orte(_App)
            Return _FilterOrt
        End Get
    End Property

    Private ReadOnly Property MustRefresh As Boolean
        Get
            ' The application-wide reload tag takes priority, so a refresh is reported even when
            ' the local flag is False.
            If _App.Tags.SearchOrte_Reload_Data Then Return True
            Return _MustRefresh
        End Get
    End Property


#End Region


#Region " Eigenschaften"

    Public Property DisplayType As eDisplayType
        Get
            ' With no application there is no registry to read. List is returned and nothing is
            ' cached, so the stored value is loaded on the first read after Application is set.
            If _App Is Nothing Then Return eDisplayType.List
            If Not _DisplayTypeLoaded Then
                ' The setting is stored as text. The default "1" goes through CInt and is then
                ' cast to the enum. It is read from the registry only once and cached after that.
                _DisplayTypeCache = CType(CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayType", CStr(1))), eDisplayType)
                _DisplayTypeLoaded = True
            End If
            Return _DisplayTypeCache
        End Get
        Set(Value As eDisplayType)
            _DisplayTypeCache = Value
            _DisplayTypeLoaded = True
            ' The cache and the registry are updated together before the form is redrawn.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DisplayType", CStr(CInt(Value)))
            RefreshDesign()
        End Set
    End Property


    Public Property IsShowZusatzfelder As Boolean
        Get
            If Not _IsShowZusatzfelderLoaded Then
                ' The value is stored under the key "IsShowDetails". The default "0" becomes False
                ' through CBool.
                _IsShowZusatzfelderCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", CStr(0)))
                _IsShowZusatzfelderLoaded = True
            End If
            Return _IsShowZusatzfelderCache
        End Get
        Set(Value As Boolean)
            _IsShowZusatzfelderCache = Value
            _IsShowZusatzfelderLoaded = True
            ' Written as "1" or "0" so that CBool in the getter reads it back as the same Boolean.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowDetails", CStr(IIf(Value, "1", "0")))
            RefreshDesign()
        End Set
    End Property


    Public Property ParentRegistryName As String
        Get
            Return _ParentForm
        End Get
        Set(Value As String)
            ' An unchanged name returns early without flagging a refresh. Any other value is
            ' trimmed before it is stored.
            If Value = ParentRegistryName Then Return
            _ParentForm = Value.Trim
            _MustRefresh = True
        End Set
    End Property


    Private ReadOnly Property Orte As clsOrte
        Get
            If _Orte Is Nothing Then _Orte = New clsOrte(_App)
            ' Every read copies the dataset type and the three Include flags onto the instance
            ' again, so changes made through those properties reach it without rebuilding it.
            With _Orte
                .DatasetTyp = clsOrte.eDatasetTyp.tblOrte_Ortssuche
                .IncludeGliederung = Include_Gliederung
                .IncludeRegionen = Include_Regionen
                .IncludeOrtstypen = Include_Ortstypen
            End With
            Return _Orte
        End Get
    End Property


    Private ReadOnly Property Include_ID_Ortstyp_IN_SQL As String
        Get
            ' Joins the ids with commas, for example {3, 7, 12} becomes "3,7,12". No comma comes
            ' before the first id.
            Dim str As New System.Text.StringBuilder
            For Each Id As Integer In _Include_ID_Ortstypen
                If str.Length > 0 Then str.Append(",")
                str.Append(Id)
            Next
            Return str.ToString
        End Get
    End Property

    Private ReadOnly Property Filter_ID_Ortstypen As List(Of Integer)
        Get
            ' For the privivio edition the list is cleared and refilled with exactly 28 and 29 on
            ' every read, so anything added earlier is discarded. Other editions get the list
            ' unchanged.
            Select Case _App.Version.AppEdition
                Case clsEnums.eAppEdition.privivio
                    _Filter_ID_Ortstypen.Clear()
                    _Filter_ID_Ortstypen.Add(28)
                    _Filter_ID_Ortstypen.Add(29)
            End Select
            Return _Filter_ID_Ortstypen
        End Get
    End Property

    Private ReadOnly Property Include_ID_Ortstypen As List(Of Integer)
        Get
            Return _Include_ID_Ortstypen
        End Get
    End Property

    Public Property Filter_ID_Ortstyp As Integer
        Get
            Return _Filter_ID_Ortstyp
        End Get
        Set(Value As Integer)
            ' Only a real change flags a refresh. The new value is stored either way.
            If Not BaseClasses.clsGlobalFunctions.Is_Equal(Filter_ID_Ortstyp, Value) Then _MustRefresh = True
            _Filter_ID_Ortstyp = Value
        End Set
    End Property

    Public Property Filter_Ortstyp_Enabled As Boolean
        Get
            Return _Filter_Ortstyp_Enabled
        End Get
        Set(Value As Boolean)
            If Not BaseClasses.clsGlobalFunctions.Is_Equal(Filter_Ortstyp_Enabled, Value) Then _MustRefresh = True
            _Filter_Ortstyp_Enabled = Value
            ' Also enables or disables the place-type combo box so it matches the filter state.
            cboOrtstyp.Enabled = Value
        End Set
    End Property


    Public Property Include_Gliederung As Boolean
        Get
            Return _Include_Gliederung
        End Get
        Set(Value As Boolean)
            ' Setting the same value is a no-op. A change flags a refresh instead of reloading at
            ' once.
            If _Include_Gliederung = Value Then Return
            _MustRefresh = True
            _Include_Gliederung = Value
        End Set
    End Property

    Public Property Include_Ortstypen As Boolean
        Get
            Return _Include_Ortstypen
        End Get
        Set(Value As Boolean)
            If _Include_Ortstypen = Value Then Return
            _MustRefresh = True
            _Include_Ortstypen = Value
        End Set
    End Property

    Public Property Include_Regionen As Boolean
        Get
            Return _Include_Regionen
        End Get
        Set(Value As Boolean)
            If _Include_Regionen = Value Then Return
            _MustRefresh = True
            _Include_Regionen = Value
        End Set
    End Property


    Public Property OnlyUserOrte As Boolean
        Get
            Return chkOnlyUserOrte.Checked
        End Get
        Set(Value As Boolean)
            ' Unlike the filter switches, this reloads the data immediately after the checkbox
            ' changes.
            If chkOnlyUserOrte.Checked = Value Then Return
            chkOnlyUserOrte.Checked = Value
            RefreshData()
        End Set
    End Property


    Public Property IsShowVerknuepfungsmodus As Boolean
        Get
            Return _VerknuepfungsmodusVisible
        End Get
        Set(ByVal Value As Boolean)
            _VerknuepfungsmodusVisible = Value
            RefreshDesign()
        End Set
    End Property


    Public Property Verknuepfungsmodus As clsEnums.eVerknuepfungsmodus
        Get
            ' If neither of these two options is checked, the result falls back to Ortszuordnung.
            If optBasisort.Checked Then Return clsEnums.eVerknuepfungsmodus.Basisort
            If optWerte.Checked Then Return clsEnums.eVerknuepfungsmodus.NurWerte
            Return clsEnums.eVerknuepfungsmodus.Ortszuordnung
        End Get
        Set(Value As clsEnums.eVerknuepfungsmodus)
            ' Any value outside these three cases leaves the radio buttons as they are.
            Select Case Value
                Case clsEnums.eVerknuepfungsmodus.Basisort : optBasisort.Checked = True
                Case clsEnums.eVerknuepfungsmodus.Ortszuordnung : optOrtszuordnung.Checked = True
                Case clsEnums.eVerknuepfungsmodus.NurWerte : optWerte.Checked = True
            End Select
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            ' Every assignment runs InitForm, including assigning the same application again.
            InitForm()
        End Set
    End Property

    Public Property Filter_Suchtext As String
        Get
            Return txtQuery.Text
        End Get
        Set(ByVal value As String)
            ' Surrounding whitespace is removed before the text reaches the box, so the getter
            ' returns the trimmed text.
            txtQuery.Text = value.Trim
        End Set
    End Property


#End Region


End Class
