' Resolves which layout control group the form uses as KopfFFHMonitoring, preferring
' _KopfFFHMonitoring and otherwise falling back to RootFFHMonitoring.
Imports System.ComponentModel
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports Microsoft.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo.Broker
Imports NetTopologySuite
Namespace DevEx
Partial Public Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region "PropertyChanged"

    ''' <summary>
    ''' Has no setter, so callers only read the group; it yields Nothing only when both
    ''' _KopfFFHMonitoring and RootFFHMonitoring are Nothing.
    ''' </summary>
    Private ReadOnly Property KopfFFHMonitoring As DevExpress.XtraLayout.LayoutControlGroup

        Get
            ' Nothing is cached here, so each call re-checks both and later assignments take
            ' effect immediately.
            If _KopfFFHMonitoring IsNot Nothing Then
                Return _KopfFFHMonitoring
            Else
                Return RootFFHMonitoring
            End If

        End Get

    End Property

#End Region

#Region "Events"

#End Region


End Class
End Namespace
