Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' List of saved SQL statements (tblUserSQL) to load into the observation filter (ctlListe).
''' The list search itself is DevEx.frmListSearch; this adds what the callers set and read:
''' the user ids and the choice to append the statement instead of replacing the filter.
''' </summary>
Public Class frmListSearchSQL
    Inherits NORNERIO.Standard.Components.Forms.DevEx.frmListSearch

    Public Property Application As clsApplication
    Public Property IDUser As Integer
    Public Property IDUserOffizell As Object

    Private ReadOnly chkAppend As New CheckBox With {.Text = "An den vorhandenen Filter anhängen", .Dock = DockStyle.Bottom, .Visible = False}

    Public Sub New(AppHelpPath As String, HelpTopicId As String)
        MyBase.New(AppHelpPath, HelpTopicId)
        Controls.Add(chkAppend)
    End Sub

    Public Property IsShowAppendItem As Boolean
        Get
            Return chkAppend.Visible
        End Get
        Set(value As Boolean)
            chkAppend.Visible = value
        End Set
    End Property

    Public ReadOnly Property AppendItem As Boolean
        Get
            Return chkAppend.Checked
        End Get
    End Property

End Class
