Namespace BirdBase
Partial Class ctlBirdBase
    Inherits System.Windows.Forms.UserControl

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private _frmCreateBeobachtung As frmCreateBeobachtung
    Private _frmSearchRing As frmSearchRing
    Private _frmEditBeobachtung As frmEditBeobachtung
    Private _frmEditOrt As frmEditOrt

    Private _ImageListVerweise As ImageList

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            _frmCreateBeobachtung?.Dispose()
            _frmEditBeobachtung?.Dispose()
            _frmSearchRing?.Dispose()
            _frmEditOrt?.Dispose()

            _ImageListVerweise?.Dispose()

        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
