' A dialog that collects a prompt text, a caption and three info lines, exposed as properties that
' read and write the form's controls directly. The chosen DBMS is turned into a SQL dialect and
' passed, with the entered text, to FilterPromptBuilder.Build to make the AI prompt. That prompt
' is either copied to the clipboard or shown in a message box.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.PromptBuilder

Namespace DevEx
Public Class frmPromptInput

    ''' <summary>
    ''' Ziel-DBMS für den Prompt
    ''' </summary>
    Public Property DBMS As eDBMS

    Private ReadOnly Property DBMSIntern As SqlDialect
        Get
            ' Oracle and SQL Server map to their own dialects, while SQLite and any other value
            ' fall back to PostgreSql.
            Select Case Me.DBMS
                Case eDBMS.eOracle
                    Return SqlDialect.Oracle
                Case eDBMS.eSQLServer
                    Return SqlDialect.SqlServer
                Case eDBMS.eSQLite
                    Return SqlDialect.PostgreSql
                Case Else
                    Return SqlDialect.PostgreSql
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Prompt für die künstlintelligenz generieren
    ''' </summary>
    Private ReadOnly Property KIPrompt As String
        Get
            ' Rebuilt on every read from the current DBMS and memo text, so changing either before
            ' copying or previewing changes the result.
            Return FilterPromptBuilder.Build(Me.DBMSIntern, Me.Value)
        End Get
    End Property

    ''' <summary>
    ''' Titel des Formulars
    ''' </summary>
    Public Property Title As String
        Get
            ' These properties keep no state of their own and pass straight through to the form
            ' text or a control.
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Bezeichnungstext
    ''' </summary>
    Public Property Caption As String
        Get
            Return Me.lblCaption.Text
        End Get
        Set(value As String)
            Me.lblCaption.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Prompttext 
    ''' </summary>
    Public Property Value As String
        Get
            Return Me.memoValue.Text
        End Get
        Set(value As String)
            Me.memoValue.Text = value
        End Set
    End Property

    Public Property InfoLine1 As String
        Get
            Return Me.lblInfoLine1.Text
        End Get
        Set(value As String)
            Me.lblInfoLine1.Text = value
        End Set
    End Property

    Public Property InfoLine2 As String
        Get
            Return Me.lblInfoLine2.Text
        End Get
        Set(value As String)
            Me.lblInfoLine2.Text = value
        End Set
    End Property

    Public Property InfoLine3 As String
        Get
            Return Me.lblInfoLine3.Text
        End Get
        Set(value As String)
            Me.lblInfoLine3.Text = value
        End Set
    End Property

    ''' <summary>
    ''' KI-Prompt in die Zwischenablage kopieren
    ''' </summary>
    Private Sub cmdCopyToClipboard_Click(sender As Object, e As System.EventArgs) Handles cmdCopyToClipboard.Click
        ' Empty memo text copies nothing and leaves the clipboard unchanged; the check is made on
        ' the raw text, not on the built prompt.
        If Me.memoValue.Text.Length > 0 Then
            Clipboard.SetText(Me.KIPrompt)
        End If
    End Sub

    ''' <summary>
    ''' KI-Prompt anzeigen
    ''' </summary>
    Private Sub cmdPreview_Click(sender As Object, e As System.EventArgs)
        ' The message box is owned by this form and shows the full built prompt, not the raw text.
        DevExpress.XtraEditors.XtraMessageBox.Show(Me, Me.KIPrompt, "Vorschau", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub pnlFooter_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlFooter.Paint
        ' Draws a one-pixel dark line along the top edge of the footer; the brush and pen are
        ' disposed after each paint.
        Using br As New SolidBrush(SystemColors.ControlDarkDark), p As New Pen(br, 1)
            e.Graphics.DrawLine(p, New Point(0, 0), New Point(Me.Width, 0))
        End Using
    End Sub
End Class
End Namespace
