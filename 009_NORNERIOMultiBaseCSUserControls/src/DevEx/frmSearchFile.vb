' A dialog for choosing one file, built around an embedded FileManager control that holds the
' selection and the application instance. The constructor configures the control for single
' selection and fills the grid with False. It fills the grid again with True once the form is
' shown. A double click or OK closes the dialog with OK, and Cancel closes it with Cancel. The
' form's saved status is restored on construction and saved on closing.
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
''' -----------------------------------------------------------------------------
''' Project	 : NORNERIO.MultiBaseCS.UserControls
''' Class	 : NORNERIO.MultiBaseCS.UserControls.DevEx.frmSearchFile
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Formular zum Auswählen eines Dokumentes oder Bildes
''' </summary>
''' -----------------------------------------------------------------------------
Public Class frmSearchFile

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' GUID des ausgewählten Dokumentes
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property GUID_File As String
        Get
            ' Callers read this after ShowDialog returns OK; it comes straight from the
            ' FileManager's current selection.
            Return FileManager.GUID_File
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Anwendungsinstanz (z.B. hilfreich für das Drucken)
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Application As clsApplication
        Get
            ' This is only available because the constructor assigns the application to
            ' FileManager.
            Return FileManager.Application
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Sprachübliche Konstruktormethode
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal Application As clsApplication)
        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Code nach InitializeComponent hinzufügen
        With FileManager
            .Application = Application
            .IsAllowMultiSelect = False
            ' With opening disabled, a double click raises FileDoubleClick instead, and the
            ' handler below treats it as confirming the choice.
            .IsOpenFileOnDoubleClick = False
            .FillGrid(False)
        End With
        ' Paired with SaveFormStatus in the Closing handler; both are keyed by the application
        ' title.
        Application.NetObjects.Controls.RestoreFormStatus(Me, Application.Version.AppTitle)
    End Sub

    Private Sub FileManager_FileDoubleClick() Handles FileManager.FileDoubleClick
        ' DialogResult is set before Close so that a caller of ShowDialog sees OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub frmSearchFile_Closing(ByVal sender As Object, e As ComponentModel.CancelEventArgs) Handles MyClass.Closing
        ' Runs on every close path, whether OK, Cancel, double click or the window's close box.
        Application.NetObjects.Controls.SaveFormStatus(Me, Application.Version.AppTitle)
    End Sub

    Private Sub frmSearchFile_Shown(sender As Object, e As EventArgs) Handles MyClass.Shown
        ' A second FillGrid call, this time with True, once the form is visible, following the
        ' False call in the constructor.
        FileManager.FillGrid(True)
    End Sub

End Class
End Namespace
