' Restores the map export settings from registry keys under cAppTitle and cRegistryName, using
' each field's current value as the default for a missing key. Fonts are stored as strings, the
' text color as an ARGB integer, flags as "1" or "0", and positions as "X; Y" through
' PointFromSetting. An exception stops reading at that field and leaves the later fields at their
' previous values.
Imports NORNERIO.Standard.Components

Partial Public Class clsBeobachtungenMapExportProperties

    ''' <summary>Reads back what SaveToRegistry wrote (the current values are the defaults), then allows saving.</summary>
    Private Sub LoadFromRegistry()
        Try
            _Font_Text = clsGlobalFunctions.GetFontFromString(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Font_Text", clsGlobalFunctions.GetStringFromFont(_Font_Text)))
            _Font_Legende = clsGlobalFunctions.GetFontFromString(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "Font_Legende", clsGlobalFunctions.GetStringFromFont(_Font_Legende)))
            _FontColor_Text = Color.FromArgb(CInt(_Reg.Get34uFormSetting(cAppTitle, cRegistryName, "FontColor_Text", CStr(_FontColor_Text.ToArgb))))
            _LegendFile = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "LegendFile", _LegendFile)
            _LogoFile = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "LogoFile", _LogoFile)
            _MapFile = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "MapFile", _MapFile)
            _StdText = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "StdText", _StdText)
            ' Any stored text other than "1" reads as False.
            _UseLegende = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "UseLegende", IIf(_UseLegende, "1", "0")) = "1"
            _UseLogo = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "UseLogo", IIf(_UseLogo, "1", "0")) = "1"
            _UseText = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, "UseText", IIf(_UseText, "1", "0")) = "1"
            _Position_Legend = PointFromSetting("Position_Legend", _Position_Legend)
            _Position_Logo = PointFromSetting("Position_Logo", _Position_Logo)
            _Position_Text = PointFromSetting("Position_Text", _Position_Text)
        Catch ex As Exception

        End Try
        ' This is outside the Try, so the flag is cleared even when reading failed.
        _LoadInProgress = False
    End Sub

    ''' <summary>A position stored as "X; Y".</summary>
    Private Function PointFromSetting(Key As String, DefaultValue As Point) As Point
        Dim Parts() As String = _Reg.Get34uFormSetting(cAppTitle, cRegistryName, Key, DefaultValue.X & "; " & DefaultValue.Y).Split(";"c)
        ' For example, "12; 40" gives (12, 40). Text without exactly one semicolon returns the
        ' default.
        If Parts.Length <> 2 Then Return DefaultValue
        Return New Point(CInt(Parts(0).Trim), CInt(Parts(1).Trim))
    End Function

End Class
