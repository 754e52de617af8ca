' Declares the filter control's state, a filter-field context menu and the SetFilter event;
' constructing it only runs InitializeComponent.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit
Imports System.Windows.Forms

Partial Public Class ctlListeFilter


    Private _frmSearchOrte As UserControls.frmSearchOrte = Nothing

    ''' <summary>
    ''' WithEvents lets methods handle this menu's events with Handles clauses; the menu is created
    ''' before the constructor body runs.
    ''' </summary>
    Private WithEvents _ContextMenu_FilterFields As New ContextMenuStrip

    Public Event SetFilter As SetFilterEventHandler

    Private _Application As clsApplication = Nothing

    Public Sub New()
        InitializeComponent()
    End Sub


End Class
