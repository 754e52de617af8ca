' Declares the control's public events and the private context menus, column-selection form and
' timer, all WithEvents so Handles clauses can bind their events.
Namespace BirdBase
Partial Public Class ctlBirdBase

#Region "Fields"

    Public Event ShowArtensteckbrief As ShowArtensteckbriefEventHandler
    Public Event RingnummerChanged As RingnummerChangedEventHandler

    Private WithEvents _ContextMenu_DataGridView As New ContextMenuStrip
    Private WithEvents _ContextMenu_Allgemein As New ContextMenuStrip
    Private WithEvents _ContextMenu_Art As New ContextMenuStrip
    Private WithEvents _ContextMenu_Verweise As New ContextMenuStrip
    Private WithEvents _ContextMenu_Alias As New ContextMenuStrip

    ''' <summary>
    ''' Unlike the menus and timer, this field is not created here and stays Nothing until assigned.
    ''' </summary>
    Private WithEvents _ColSelection As UserControls.frmColumnSelection
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread.
    ''' </summary>
    Private WithEvents _Timer_LoadDetails As New System.Windows.Forms.Timer
#End Region
End Class
End Namespace
