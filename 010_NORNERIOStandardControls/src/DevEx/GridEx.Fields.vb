' Holds the state of GridEx: a GridView, a frmColumnSelection form and a Windows Forms timer, each
' declared WithEvents, plus a column-width switch.
Option Explicit On
Option Infer Off
Option Compare Binary
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Utils
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout.Utils
Imports System.Windows.Forms
Imports DevExpress.Export
Imports System.Globalization.CultureInfo

Namespace DevEx


    Partial Public Class GridEx
        Inherits ctlBase
        Implements ISupportInitialize

#Region "private:"

#Region "Fields:"

        ''' <summary>
        ''' Because the field is WithEvents, methods with Handles _ViewDev clauses are rebound to
        ''' whichever GridView is assigned next.
        ''' </summary>
        Private WithEvents _ViewDev As GridView
#End Region

#Region "properties:"


        ''' <summary>
        ''' Steuerung für die automatische Verteilung der Spalten im Grid.
        ''' </summary>
        <DefaultValue(True)>
        Public Property AutomatischeSpaltenbreiten As Boolean

#End Region


#Region "subs:"

#End Region


#End Region

        ''' <summary>
        ''' Assigning Nothing here also detaches any Handles-bound methods from the previous form.
        ''' </summary>
        Private WithEvents _ColSelection As frmColumnSelection
        ''' <summary>
        ''' A WinForms timer raises Tick on the UI thread, so its handlers can touch the grid
        ''' directly.
        ''' </summary>
        Private WithEvents _TimerSelction As System.Windows.Forms.Timer

#Region "Delegates und Events"


#End Region


    End Class
End Namespace
