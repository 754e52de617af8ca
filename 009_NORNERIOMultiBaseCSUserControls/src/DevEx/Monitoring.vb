' Holds the designer-managed part of the Monitoring user control. It covers disposal of the
' designer component container, a fixed registry name, layout row constants, a button key,
' context-menu item IDs and the private state fields of the control. The state fields include
' flags for initialisation, grid loading, painting and state setting. They also hold the current
' application, observation, location, monitoring data, data table and several GUID strings.
' Dispose releases the container only on an explicit dispose and then hands off to the base
' control.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.Extensions
Imports DevExpress.Utils.Menu
Imports System.ComponentModel

Namespace DevEx
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Public Class Monitoring
        Inherits ctlBase

        'Wird vom Windows Form-Designer benötigt.
        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Try/Finally makes MyBase.Dispose run even if disposing the component container
            ' throws, so the base control's cleanup is never skipped.
            Try
                ' When disposing is False (finaliser path), managed components are left alone. The
                ' Nothing check covers a control whose designer never created a container.
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

#Region "Konstanten"

        ''' <summary>
        ''' Fixed string used as this control's registry name. Changing it would make the control
        ''' use a different registry name.
        ''' </summary>
        Private Const cRegistryName As String = "UserControls.Monitoring"

        ' Konstanten zum Positionieren der Fields

        Private Const cZeilenParameterinfos = 8
        Private Const cZeilenMindesthoeheGitter = 4

        ' Konstanten für die Knöpfe
        Private Const cKnopf_AllgemeinMenu = "AllgemeinMenu"

#End Region


#Region "Interne Felder"

        Private _IsInit As Boolean
        Private _IsLoadingGrid As Boolean
        Private _IsPainted As Boolean
        Private _IsZustandSetzen As Boolean

        Private _App As clsApplication

        Private _Beobachtung As clsBeobachtung

        Private _Ort As clsOrt
        Private _MonitoringDaten As clsMonitoringDaten

        Private _DataTable As DataTable

        Private _ID_AddIn_Daten As eAddInType

        Private _DetailModus As eDetailModus

        Private _Beobachtung_New As Boolean

        Private _GUID_Daten As String

        Private _GUID_Daten_Last As String

        Private _GUID_MonitoringDaten_Deleted As List(Of String)

        Private _IsWriteProtected As Boolean
        Private _IsLocked As Boolean

        Private _NavigationInProgress As Boolean
        Private _frmSearchOrte As frmSearchOrte

        Private _Fundpunkt As clsFundpunkt

        Private _GUID_Ort As String

        Private _Flag_Basisort As Boolean

        ''' <summary>
        ''' These ReadOnly menu helper fields have no initialiser here, so they can only be assigned
        ''' in a constructor and cannot be replaced afterwards.
        ''' </summary>
        Private ReadOnly _MenuHelferList As clsContextMenu
        Private _ContextMenu_List As DXPopupMenu

        Private ReadOnly _MenuHelferAllgemein As clsContextMenu

        Private ReadOnly _MenuHelferAddBeobachtung As clsContextMenu

#End Region


#Region "Events"

#End Region


#Region "Konstanten"

        ''' <summary>
        ''' Menu item IDs are grouped by leading digits: 2000xx for general actions, 5000xx for the
        ''' copy-ID/GUID entries and 3000xx for list actions. Every value must stay unique so a
        ''' selected item maps to exactly one constant.
        ''' </summary>
        Private Const cMenu_Allgemein_Copy As Integer = 200001
        Private Const cMenu_Allgemein_Fields As Integer = 200002
        Private Const cMenu_Allgemein_CreateBeobachter As Integer = 200003
        Private Const cMenu_Allgemein_CreateSammlung As Integer = 200004
        Private Const cMenu_Allgemein_CreateHerkunft As Integer = 200005
        Private Const cMenu_Allgemein_SaveOrt As Integer = 200018
        Private Const cMenu_Allgemein_EditOrt As Integer = 200019
        Private Const cMenu_Allgemein_ClearOrt As Integer = 200020

        ''' <summary>
        ''' The copy constants run from 500001 to 500014 with 500011 and 500012 absent. New entries
        ''' must not reuse any value already listed.
        ''' </summary>
        Private Const cMenu_Allgemein_CopyIDDaten As Integer = 500001
        Private Const cMenu_Allgemein_CopyGUIDDaten As Integer = 500002
        Private Const cMenu_Allgemein_CopyGUIDBeobachter As Integer = 500003
        Private Const cMenu_Allgemein_CopyGUIDBestimmer As Integer = 500004
        Private Const cMenu_Allgemein_CopyGUIDSammlung As Integer = 500005
        Private Const cMenu_Allgemein_CopyGUIDHerkunft As Integer = 500006
        Private Const cMenu_Allgemein_CopyGUIDOrt As Integer = 500007
        Private Const cMenu_Allgemein_CopyIDHerausgabe As Integer = 500008
        Private Const cMenu_Allgemein_CopyIDVerwendung As Integer = 500009
        Private Const cMenu_Allgemein_CopyIDToleranz As Integer = 500010
        Private Const cMenu_Allgemein_CopyIDQualitaet As Integer = 500013
        Private Const cMenu_Allgemein_CopySeperator As Integer = 500014

        Private Const cMenu_List_DeleteItem As Integer = 300001

#End Region

    End Class
End Namespace
