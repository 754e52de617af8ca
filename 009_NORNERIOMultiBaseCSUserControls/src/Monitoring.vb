' Partial designer-generated user control holding the disposal logic, private state, public events
' and context-menu command numbers of the monitoring view. Dispose releases the designer's
' component container before handing off to the base control. The fields keep the current
' application object, observation, location, monitoring data and two data tables that the
' control's other members share. The events let a host react to navigation, observation changes
' and requests to create or edit related records.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True), and only
            ' if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "Declarations"

    Private Const cRegistryName As String = "UserControls.Monitoring"

    Private _App As clsApplication

    Private _Beobachtung As clsBeobachtung
    Private _Ort As clsOrt
    Private _MonitoringDaten As clsMonitoringDaten

    Private _DataTable As DataTable
    Private _DataTableExtented As DataTable

    Private _frmSearchOrte As frmSearchOrte
    Private _Fundpunkt As clsFundpunkt

    Public Event Navigating As NavigatingEventHandler
    Public Event BeobachtungChanged As BeobachtungChangedEventHandler
    Public Event ShowDatensatz As ShowDatensatzEventHandler
    Public Event IsWriteProtectedChanged As IsWriteProtectedChangedEventHandler
    Public Event IsPreserveOrtChanged As IsPreserveOrtChangedEventHandler
    Public Event SaveOrt As SaveOrtEventHandler
    Public Event EditOrt As EditOrtEventHandler

    Public Event CreateBeobachter As CreateBeobachterEventHandler
    Public Event CreateHerkunft As CreateHerkunftEventHandler
    Public Event CreateSammlung As CreateSammlungEventHandler

#Region "Constants - Kontextmenü"

    ''' <summary>
    ''' Numbers are grouped by range: 2000xx for general actions, 5000xx for copy actions and 3000xx
    ''' for list actions. Each value is distinct, so a selected entry can be matched by its number
    ''' alone.
    ''' </summary>
    Private Const cMenu_Allgemein_Copy As Integer = 200001
    Private Const cMenu_Allgemein_Fields As Integer = 200002
    Private Const cMenu_Allgemein_CreateBeobachter As Integer = 200003
    Private Const cMenu_Allgemein_CreateSammlung As Integer = 200004
    Private Const cMenu_Allgemein_CreateHerkunft As Integer = 200005
    ''' <summary>
    ''' The location entries continue at 200018 rather than 200006, so values in between stay free.
    ''' </summary>
    Private Const cMenu_Allgemein_SaveOrt As Integer = 200018
    Private Const cMenu_Allgemein_EditOrt As Integer = 200019
    Private Const cMenu_Allgemein_ClearOrt As Integer = 200020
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
    ''' <summary>
    ''' 500011 and 500012 are skipped, so the quality entry is 500013 and the separator is 500014.
    ''' </summary>
    Private Const cMenu_Allgemein_CopyIDQualitaet As Integer = 500013
    Private Const cMenu_Allgemein_CopySeperator As Integer = 500014

    ''' <summary>
    ''' The plain and extended list delete entries differ only in the last digit: 300001 versus
    ''' 300002.
    ''' </summary>
    Private Const cMenu_List_DeleteItem As Integer = 300001
    Private Const cMenu_List_Extened_DeleteItem As Integer = 300002

#End Region

#End Region

End Class
