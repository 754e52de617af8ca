' Defines the properties of the observation edit form, most of which lazily create and cache
' helper objects on first access. The map and the place search form are looked up in, or
' registered into, the shared Application.Objects registry, so other components reuse the same
' instances. The edit logic object is created on first use and held in a WithEvents field so that
' its events reach this form.
Imports NORNERIO.MultiBaseCS.Common
Imports System.Data.SqlClient
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Common
Imports Syncfusion.Windows.Forms.Tools
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls

Partial Public Class frmAssiBeobachtungenEdit
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Events"

    Private WithEvents _BeobachtungenEdit As clsBeobachtungenEdit
    Private WithEvents _ContextMenu_Datum As ContextMenuStrip


#End Region

#Region "Properties"

    ''' <summary>
    ''' The setter copies the value onto Page_NewData.BackEnabled, so the new-data page allows going
    ''' back only while select mode is enabled.
    ''' </summary>
    Public Property DataSourceModusSelectEnabled() As Boolean
        Get
            Return _DataSourceModusSelectEnabled
        End Get
        Set(ByVal value As Boolean)
            _DataSourceModusSelectEnabled = value

            If Me.DataSourceModusSelectEnabled = True Then
                Page_NewData.BackEnabled = True
            Else
                Page_NewData.BackEnabled = False
            End If
        End Set
    End Property

    Private ReadOnly Property Map() As clsMap
        Get
            ' A map that another component has already registered is returned unchanged, so the
            ' raster value length below is set only when this form creates the map.
            If Application.Objects.Exists(NORNERIO.MultiBaseCS.BaseClasses.clsApplication_Objects.eObjects.Map) = False Then
                Dim objNewMap As New clsMap

                With objNewMap
                    .Application = Application
                    .Result_RasterValueLength = 5
                End With

                Application.Objects.AddObject(clsApplication_Objects.eObjects.Map, objNewMap)
            End If

            Return Application.Objects.GetObject(NORNERIO.MultiBaseCS.BaseClasses.clsApplication_Objects.eObjects.Map)
        End Get
    End Property

    Private ReadOnly Property SearchOrte() As frmSearchOrte
        Get
            ' The form is fetched from the shared registry once and then cached in _frmSearchOrte,
            ' which skips later registry lookups.
            If _frmSearchOrte Is Nothing Then

                If Application.objects.exists(clsApplication_objects.eObjects.SearchOrte) = False Then
                    Dim frmNewSearchOrte As frmSearchOrte = New frmSearchOrte(Application, "", "")
                    Application.objects.AddObject(clsApplication_objects.eObjects.SearchOrte, frmNewSearchOrte)
                End If

                _frmSearchOrte = Application.objects.GetObject(clsApplication_objects.eObjects.SearchOrte)
            End If

            ' These options are reapplied on every read because the registered instance is shared
            ' and other callers may have changed them.
            With _frmSearchOrte
                .Include_Gliederung = False
                .Include_Regionen = False
                .Include_Ortstypen = False
                .Include_ID_Ortstypen_Set(0)
                .Filter_ID_Ortstypen_Set(0)
                .Filter_Ortstyp_Enabled = True
                .MultiSelect = False
                .ParentRegistryName = cRegistryName
                .IsShowVerknuepfungsmodus = False
            End With

            Return _frmSearchOrte
        End Get
    End Property

    Private Property ID_Kategorie() As Integer
    Private Property ID_AddIn() As Integer

    Private Property New_Fundpunkt() As clsFundpunkt
    Private Property New_Raster() As String

    Private ReadOnly Property BeobachtungenEdit() As clsBeobachtungenEdit
        Get
            ' Application must already be set here, because it is passed to the new object.
            If _BeobachtungenEdit Is Nothing Then _BeobachtungenEdit = New clsBeobachtungenEdit(Application)
            Return _BeobachtungenEdit
        End Get
    End Property


    ''' <summary>
    ''' Must be assigned before Map, SearchOrte or BeobachtungenEdit is read, since each of them
    ''' uses it.
    ''' </summary>
    Public Property Application() As clsApplication

    Public Property IsGroupModus() As Boolean

    Public Property EditDataField_Init() As clsEnums.eEditDataField

#End Region
End Class
