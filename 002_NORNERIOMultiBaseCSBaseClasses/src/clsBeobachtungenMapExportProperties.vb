' Holds the settings for exporting an observation map: text, legend and logo files, fonts, text
' colour, element positions and flags for which extras to use. Every property setter writes the
' whole settings set through the shared clsRegistry instance under the MultiBaseCS application and
' this class's registry name. Unchanged values are ignored, so assigning the same value again
' writes nothing. Saving is blocked while _LoadInProgress is True, so the constructor can fill the
' fields from the registry without writing them straight back.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses


Public Partial Class clsBeobachtungenMapExportProperties

  ''' <summary>
  ''' Key under which every setting of this class is saved, together with cAppTitle as the
  ''' application part.
  ''' </summary>
  Const cRegistryName As String = "BaseClasses.clsBeobachtungenMapExportProperties"
  Const cAppTitle As String = "MultiBaseCS"

  Dim _FontColor_Text As Color = Color.Black
  ''' <summary>
  ''' Both fonts are measured in pixels rather than points, so 12 means a text height of 12 pixels
  ''' in the exported image.
  ''' </summary>
  Dim _Font_Text As Font = New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
  Dim _Font_Legende As Font = New Font("Arial", 18, FontStyle.Regular, GraphicsUnit.Pixel)
  Dim _Text As String = ""
  ''' <summary>
  ''' Nothing for a Point structure gives its default value, so each position starts at (0, 0) until
  ''' one is loaded or set.
  ''' </summary>
  Dim _Position_Legend As Point = Nothing
  Dim _Position_Logo As Point = Nothing
  Dim _Position_Text As Point = Nothing
  Dim _MapFile As String = ""
  Dim _LogoFile As String = ""
  Dim _LegendFile As String = ""
  Dim _StdText As String = ""
  Dim _UseText As Boolean = False
  Dim _UseLegende As Boolean = False
  Dim _UseLogo As Boolean = False
  ''' <summary>
  ''' Starts True, so SaveToRegistry does nothing until this flag is cleared.
  ''' </summary>
  Dim _LoadInProgress As Boolean = True
  ''' <summary>
  ''' Created in the constructor before loading, because both loading and saving go through it.
  ''' </summary>
  Dim _Reg As clsRegistry

  <ComponentModel.Browsable(False)> Public Property UseLogo As Boolean
    Get
      UseLogo = _UseLogo
    End Get
    Set(value As Boolean)
      ' The same skip-if-equal check in every non-font setter avoids a registry write when nothing
      ' changes.
      If _UseLogo = value Then Exit Property
      _UseLogo = value
      SaveToRegistry()
    End Set
  End Property
  <ComponentModel.Browsable(False)> Public Property UseLegende As Boolean
    Get
      UseLegende = _UseLegende
    End Get
    Set(value As Boolean)
      If _UseLegende = value Then Exit Property
      _UseLegende = value
      SaveToRegistry()
    End Set
  End Property
  <ComponentModel.Browsable(False)> Public Property UseText As Boolean
    Get
      UseText = _UseText
    End Get
    Set(value As Boolean)
      If _UseText = value Then Exit Property
      _UseText = value
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Beschriftung_Standard As String
    Get
      Beschriftung_Standard = _StdText
    End Get
    Set(ByVal value As String)
      ' The value is trimmed before it is compared and stored, so " A " and "A" count as the same
      ' text. Calling Trim on a value of Nothing throws, so setters of string properties need a
      ' non-Nothing value.
      If _StdText = value.Trim Then Exit Property
      _StdText = value.Trim
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Grundkarte As String
    Get
      Grundkarte = _MapFile
    End Get
    Set(ByVal value As String)
      If _MapFile = value.Trim Then Exit Property
      _MapFile = value.Trim
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Logo As String
    Get
      Logo = _LogoFile
    End Get
    Set(ByVal value As String)
      If _LogoFile = value.Trim Then Exit Property
      _LogoFile = value.Trim
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Beschriftung As String
    Get
      Beschriftung = _Text
    End Get
    Set(ByVal value As String)
      If _Text = value.Trim Then Exit Property
      _Text = value.Trim
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Beschriftung_Farbe As Color
    Get
      Beschriftung_Farbe = _FontColor_Text
    End Get
    Set(ByVal value As Color)
      If _FontColor_Text = value Then Exit Property
      _FontColor_Text = value
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Beschriftung_Schriftart As Font
    Get
      Beschriftung_Schriftart = _Font_Text
    End Get
    Set(ByVal value As Font)
      ' Unlike the other setters, the font setters have no equality check, so assigning a font
      ' always triggers a full save.
      _Font_Text = value
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Legende_Position As Point
    Get
      Legende_Position = _Position_Legend
    End Get
    Set(ByVal value As Point)
      If _Position_Legend = value Then Exit Property
      _Position_Legend = value
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Legende_Schriftart As Font
    Get
      Legende_Schriftart = _Font_Legende
    End Get
    Set(ByVal value As Font)
      _Font_Legende = value
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Legende As String
    Get
      Legende = _LegendFile
    End Get
    Set(ByVal value As String)
      If _LegendFile = value.Trim Then Exit Property
      _LegendFile = value.Trim
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Beschriftung_Position As Point
    Get
      Beschriftung_Position = _Position_Text
    End Get
    Set(ByVal value As Point)
      If _Position_Text = value Then Exit Property
      _Position_Text = value
      SaveToRegistry()
    End Set
  End Property

  <ComponentModel.Browsable(False)> Public Property Logo_Position As Point
    Get
      Logo_Position = _Position_Logo
    End Get
    Set(ByVal value As Point)
      If _Position_Logo = value Then Exit Property
      _Position_Logo = value
      SaveToRegistry()
    End Set
  End Property

  ''' <summary>
  ''' Writes all thirteen settings, not only the one that changed. Any exception is swallowed, so a
  ''' failure stops the remaining writes without notice, while the keys already written stay saved.
  ''' </summary>
  Public Sub SaveToRegistry()
    Try
      If _LoadInProgress Then Exit Sub

      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Font_Text", Standard.Components.clsGlobalFunctions.GetStringFromFont(_Font_Text))
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Font_Legende", Standard.Components.clsGlobalFunctions.GetStringFromFont(_Font_Legende))
      ' The colour is stored as its 32-bit ARGB integer. For example, the default Black becomes
      ' -16777216 (alpha 255, red, green and blue 0).
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "FontColor_Text", _FontColor_Text.ToArgb)
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "LegendFile", _LegendFile.Trim)
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "LogoFile", _LogoFile.Trim)
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "MapFile", _MapFile.Trim)
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "StdText", _StdText.Trim)
      ' Flags are stored as the strings "1" and "0", not as a Boolean.
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "UseLegende", IIf(_UseLegende, "1", "0"))
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "UseLogo", IIf(_UseLogo, "1", "0"))
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "UseText", IIf(_UseText, "1", "0"))
      ' Positions are stored as "X; Y" text. For example, (10, 20) becomes "10; 20", so any reader
      ' of this value must split on the semicolon.
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Position_Legend", _Position_Legend.X & "; " & _Position_Legend.Y)
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Position_Logo", _Position_Logo.X & "; " & _Position_Logo.Y)
      _Reg.Save34uFormSetting(cAppTitle, cRegistryName, "Position_Text", _Position_Text.X & "; " & _Position_Text.Y)
    Catch ex As Exception

    End Try
  End Sub

  Public Sub New()
    _Reg = New clsRegistry()
    ' Loading runs only after _Reg exists, and the load flag still blocks saving while values are
    ' assigned.
    LoadFromRegistry()
  End Sub

End Class
