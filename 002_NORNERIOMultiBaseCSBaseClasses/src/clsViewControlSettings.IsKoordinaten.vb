Partial Public Class clsViewControlSettings
    Private _IsKoordinaten As Boolean?

    ''' <summary>
    ''' Visibility of the MTB, LAEA and X/Y fields: read from the stored settings on first use (visible when
    ''' nothing is stored), written back on each change.
    ''' </summary>
    Public Property IsKoordinaten As Boolean
        Get
            If _IsKoordinaten Is Nothing Then
                If _App Is Nothing Then Return True
                _IsKoordinaten = _App.NetObjects.Registry.Get34uAppSetting(cAppTitle, cSection, "IsKoordinaten", True)
            End If
            Return _IsKoordinaten.Value
        End Get
        Set(value As Boolean)
            _IsKoordinaten = value
            If _App IsNot Nothing Then _App.NetObjects.Registry.Save34uAppSetting(cAppTitle, cSection, "IsKoordinaten", IIf(value, "1", "0"))
        End Set
    End Property
End Class
