Imports System.Resources
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
''' <summary>
''' Zeigt ein von einem Web-Service geliefertes Bild an
''' </summary>
Public Class frmShowWMSServiceImage
    ''' <summary>
    ''' Überschrift des Dialogs
    ''' </summary>
    Public Property Heading As String
        Get
            Return Root.Text
        End Get
        Set(value As String)
            ' This is the caption of the layout group, not the window title.
            Root.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Aufrufadresse des WMS-Dienstes
    ''' </summary>
    Public Property URL As String
        Get
            Return txtURL.Text
        End Get
        Set(value As String)
            txtURL.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Legt eine neue Instanz an
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Zeigt das mitgeteilte Bild an
    ''' </summary>
    ''' <param name="Bild">Das anzuzeigende Bild</param>
    Public Sub ZeigeBild(Bild As Image)
        picImage.Image = Bild
        BereichAnzeigen(mitBild:=True)
    End Sub
    ''' <summary>
    ''' Zeigt die mitgeteilte Fehlermeldung an
    ''' </summary>
    ''' <param name="Text">Die anzuzeigende Meldung</param>
    Public Sub ZeigeFehler(Text As String)
        ' A previously shown image stays assigned to picImage, only hidden.
        txtError.Text = Text
        BereichAnzeigen(mitBild:=False)
    End Sub
    ''' <summary>
    ''' Zeigt das Bild bzw. die Fehlermeldung an
    ''' </summary>
    ''' <param name="mitBild">Wenn True wird das Bild angezeigt, ansonsten die Fehlermeldung</param>
    Private Sub BereichAnzeigen(mitBild As Boolean)
        ' Both items are set on every call so that either call switches the view. Until one is
        ' called, the designer shows the image area and hides the error area.
        itemBild.Visibility = If(mitBild, LayoutVisibility.Always, LayoutVisibility.Never)
        itemFehler.Visibility = If(mitBild, LayoutVisibility.Never, LayoutVisibility.Always)
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Closes without setting a DialogResult.
        Close()
    End Sub

End Class
End Namespace
