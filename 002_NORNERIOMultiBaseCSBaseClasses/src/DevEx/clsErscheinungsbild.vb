' Lets callers pick a DevExpress visual theme by integer index and apply it to the
' application-wide default look and feel. A stored index (the setting named by Registrierungswert)
' is typically passed through Normalisiere and then Anwenden, while Anzahl and Bezeichnung supply
' the display labels. Indices 0 to 8 select an SVG palette through Palette, and 9 to 11 switch to
' the Office 2010 skins. The only shared state is the read-only name array, whose order must match
' the index cases in Anwenden and Palette.
Imports DevExpress.LookAndFeel

Namespace DevEx
Public NotInheritable Class clsErscheinungsbild

    ' Name of the stored setting for the visual theme
    Public Const Registrierungswert As String = "VisualThemeDevEx"

    ' En: Default appearance (used when the value is invalid)
    Public Const Vorgabe As Integer = 5

    ' En: Available appearance names
    Private Shared ReadOnly cNamen As String() = {
        "Standard",
        "Ruhig",
        "Klar",
        "Kontrastreich",
        "Dunkel",
        "Office Weiß",
        "Office Farbig",
        "Office Dunkelgrau",
        "Office Schwarz",
        "Office 2010 Blau",
        "Office 2010 Schwarz",
        "Office 2010 Silber"}

    ''' <summary>
    ''' A private constructor prevents instances, since every member is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property Anzahl As Integer
        Get
            Return cNamen.Length
        End Get
    End Property

    ' Hinweis:
    ' Bewusst Eigenschaft mit Parameter statt Standard-Index-Zugriff.
    ' Standard-Eigenschaften dürfen in Visual Basic nicht Shared sein.
    Public Shared ReadOnly Property Bezeichnung(ByVal Index As Integer) As String
        Get
            ' Out-of-range indices return "" rather than throwing, so Bezeichnung(12) is "" while
            ' Anzahl is 12.
            If Index < 0 Then Return ""
            If Index >= cNamen.Length Then Return ""
            Return cNamen(Index)
        End Get
    End Property

    Public Shared Function Normalisiere(ByVal Wert As Integer) As Integer
        ' For example, -1 and 12 both become 5, while 3 stays 3.
        If Wert < 0 Then Return Vorgabe
        If Wert >= cNamen.Length Then Return Vorgabe
        Return Wert
    End Function

    Public Shared Sub Anwenden(ByVal Index As Integer)
        ' An out-of-range index leaves the current skin unchanged rather than applying Vorgabe.
        If Index < 0 Then Return
        If Index >= cNamen.Length Then Return

        Try
            Select Case Index
                Case 9
                    UserLookAndFeel.Default.SetSkinStyle(SkinStyle.Office2010Blue)
                Case 10
                    UserLookAndFeel.Default.SetSkinStyle(SkinStyle.Office2010Black)
                Case 11
                    UserLookAndFeel.Default.SetSkinStyle(SkinStyle.Office2010Silver)
                Case Else
                    UserLookAndFeel.Default.SetSkinStyle(Palette(Index))
            End Select
        Catch ex As Exception
            ' Ignore errors to avoid breaking UI if theme is missing
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 and any unmatched value fall through to the Default palette.
    ''' </summary>
    Private Shared Function Palette(ByVal Index As Integer) As SvgPaletteStyle
        Select Case Index
            Case 1
                Return SkinSvgPalette.WXICompact.Calmness
            Case 2
                Return SkinSvgPalette.WXICompact.Clearness
            Case 3
                Return SkinSvgPalette.WXICompact.Sharpness
            Case 4
                Return SkinSvgPalette.WXICompact.Darkness
            Case 5
                Return SkinSvgPalette.WXICompact.OfficeWhite
            Case 6
                Return SkinSvgPalette.WXICompact.OfficeColorful
            Case 7
                Return SkinSvgPalette.WXICompact.OfficeDarkGray
            Case 8
                Return SkinSvgPalette.WXICompact.OfficeBlack
            Case Else
                Return SkinSvgPalette.WXICompact.Default
        End Select
    End Function
End Class
End Namespace
