' A modal picker dialog wraps a single-select file manager control, reports the chosen file
' through GUID_File and the dialog result, and saves and restores its window state under the
' application title.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmSearchFile

    ''' <summary>
    ''' Callers read this after the dialog closes; it returns whatever the file manager currently
    ''' holds, so check DialogResult first.
    ''' </summary>
    Public ReadOnly Property GUID_File As String
        Get
            Return Me.FileManager.GUID_File
        End Get
    End Property

    Public ReadOnly Property Application As clsApplication
        Get
            Return Me.FileManager.Application
        End Get
    End Property

    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        Call InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        With Me.FileManager
            .Application = Application
            .IsAllowMultiSelect = False
            ' Double-click raises FileDoubleClick instead, which closes this dialog with OK.
            .IsOpenFileOnDoubleClick = False
            ' Filled with False here, then again with True in Shown once the form is visible.
            Call .FillGrid(False)
        End With
        ' Restores saved window state keyed by the app title, passing 800 by 550, CenterScreen and
        ' Normal with the key.
        Call Application.NetObjects.Controls.RestoreFormStatus(Me, Application.Version.AppTitle, 800, 550, -1, -1, System.Windows.Forms.FormStartPosition.CenterScreen, System.Windows.Forms.FormWindowState.Normal)

    End Sub

    Private Sub FileManager_FileDoubleClick() Handles FileManager.FileDoubleClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close path (OK, Cancel, double-click), so the next RestoreFormStatus picks up
    ''' the saved state.
    ''' </summary>
    Private Sub frmSearchFile_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Call Application.NetObjects.Controls.SaveFormStatus(Me, Application.Version.AppTitle)
    End Sub

    Private Sub frmSearchFile_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call Me.FileManager.FillGrid(True)
    End Sub

End Class
