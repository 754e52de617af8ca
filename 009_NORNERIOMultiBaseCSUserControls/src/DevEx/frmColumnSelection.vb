' Styles the inherited column-selection dialog from an application object: assigning a non-null
' application passes its selection colour, alternating row colour, list item size and list item
' font to the base form.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class frmColumnSelection
    Inherits NORNERIO.Standard.Controls.DevEx.frmColumnSelection

#Region " Fields "

    Private _App As clsApplication = Nothing

#End Region

#Region " Properties "

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return Me._App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' A null assignment is ignored, so the previous application and the base styling stay
            ' as they were.
            If value Is Nothing Then Exit Property

            Me._App = value

            MyBase.SelectionBackColor = Me._App.System.SelectionColor
            MyBase.AlternatingRowColor = Me._App.System.AlternatingRowColor
            MyBase.ListItemSize = Me._App.Optionen.ViewSettings.ListItemSize
            MyBase.ListItemFont = Me._App.Optionen.ViewSettings.ListItemFont
        End Set
    End Property

#End Region

End Class
End Namespace
