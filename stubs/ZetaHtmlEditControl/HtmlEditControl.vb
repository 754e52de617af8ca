' Stand-in for ZetaHtmlEditControl, written from this repository's callers (part 014 frmEditHTML); the HTML is edited as source text.
Namespace ZetaHtmlEditControl.UI.EditControlBases

    ''' <summary>The browser view of frmEditHTML: a Windows Forms WebBrowser.</summary>
    Public Class ExtendedWebBrowser
        Inherits System.Windows.Forms.WebBrowser
    End Class

End Namespace

Namespace ZetaHtmlEditControl.UI

    ''' <summary>The editor with its tool bar; the editing itself is HtmlEditControl.</summary>
    Public Class HtmlEditUserControl
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly _Toolbar As New System.Windows.Forms.ToolStrip With {.Dock = System.Windows.Forms.DockStyle.Top}
        Public ReadOnly Property HtmlEditControl As New HtmlEditControl With {.Dock = System.Windows.Forms.DockStyle.Fill}

        Public Sub New()
            Controls.Add(HtmlEditControl)
            Controls.Add(_Toolbar)
        End Sub

        Public Property IsToolbarVisible As Boolean
            Get
                Return _Toolbar.Visible
            End Get
            Set(value As Boolean)
                _Toolbar.Visible = value
            End Set
        End Property
    End Class

    ''' <summary>Edits the document's HTML in a multi-line text box; DomDocument.body.innerHTML reads it back.</summary>
    Public Class HtmlEditControl
        Inherits System.Windows.Forms.TextBox

        Public Sub New()
            Multiline = True
            ScrollBars = System.Windows.Forms.ScrollBars.Both
        End Sub

        Public Sub SetDocumentText(ByVal Html As String)
            Text = If(Html, "")
        End Sub

        Public ReadOnly Property DomDocument As HtmlDomDocument
            Get
                Return New HtmlDomDocument(Me)
            End Get
        End Property
    End Class

    Public Class HtmlDomDocument
        Public ReadOnly Property body As HtmlDomBody

        Friend Sub New(ByVal Owner As HtmlEditControl)
            body = New HtmlDomBody(Owner)
        End Sub
    End Class

    Public Class HtmlDomBody
        Private ReadOnly _Owner As HtmlEditControl

        Friend Sub New(ByVal Owner As HtmlEditControl)
            _Owner = Owner
        End Sub

        Public Property innerHTML As String
            Get
                Return _Owner.Text
            End Get
            Set(value As String)
                _Owner.Text = value
            End Set
        End Property
    End Class

End Namespace
