' Exposes the hit-count label text and provides the place and region search dialogs, which are
' fetched from the application's shared object registry. Each dialog is created and registered
' only when the registry has none yet, so every caller gets the same instance.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Forms.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.PropertyGrid
Imports System.ComponentModel.Design
Imports NORNERIO.MultiBaseCS.Tables.MB5_CS
Imports ComponentFactory.Krypton.Toolkit

Namespace BirdBase
Partial Public Class ctlBirdBaseFilter
    Inherits System.Windows.Forms.UserControl


#Region "Events"


    Public Property TrefferText() As String
        Set(ByVal value As String)
            ' The value is stored trimmed, so the getter returns the trimmed text rather than the
            ' exact string assigned.
            lblTreffer.Text = value.Trim
        End Set
        Get
            TrefferText = lblTreffer.Text
        End Get

    End Property
#End Region


#Region "internal"
    Private ReadOnly Property SearchOrte() As NORNERIO.MultiBaseCS.UserControls.frmSearchOrte

        Get
            ' After the first access the dialog is cached in the field, so the registry is
            ' consulted only once per control.
            If _frmSearchOrte Is Nothing Then
                If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) = False Then
                    Dim frms As New NORNERIO.MultiBaseCS.UserControls.frmSearchOrte(Application, "", "")
                    Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, frms)
                End If
                _frmSearchOrte = Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt)
            End If
            ' These settings are reapplied on every access, overwriting any changes made elsewhere
            ' to the shared instance, so this control always opens it in single-select mode with
            ' this ortstype filter.
            With _frmSearchOrte
                .Include_Regionen = True
                .Include_Ortstypen = True
                .Include_Gliederung = False
                .Include_ID_Ortstypen_Set("28,29")
                .Filter_ID_Ortstypen_Set("28,29")
                .MultiSelect = False
                .Filter_Ortstyp_Enabled = True
                .ParentRegistryName = cRegistryName

            End With

            Return _frmSearchOrte
        End Get
    End Property

    ''' <summary>
    ''' Unlike the place search, this property keeps no local field and looks up the registry on
    ''' every access.
    ''' </summary>
    Private ReadOnly Property SearchRegionen() As NORNERIO.MultiBaseCS.UserControls.frmSearchRegion
        Get
            If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchRegion) = False Then
                Dim frms As New NORNERIO.MultiBaseCS.UserControls.frmSearchRegion(Application)
                Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchRegion, frms)
            End If
            Return Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchRegion)
        End Get
    End Property

#End Region


End Class
End Namespace
