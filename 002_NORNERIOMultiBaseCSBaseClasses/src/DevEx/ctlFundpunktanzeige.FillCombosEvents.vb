' Populates and wires the controls of a display options page. FillCombos fills the colour, size
' and line-width combo boxes while Laedt is set, so the shared ValueChanged handler ignores those
' assignments; after that, each user change copies every numeric control value into _Options. The
' colour combos share the image list imgFarben, and Farbindex caches each colour's image index in
' _Farbindizes, so both are cleared together before refilling. Validation checks that the three
' period years rise, and after layout the widest caption sets a common caption width and the first
' column width of two groups. clsOptionsEintrag is a small record for one options entry that
' displays as its caption.
Imports System.Collections.Generic
Imports System.ComponentModel

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Partial Public Class ctlFundpunktanzeige
    Inherits ctlOptionsseite

    ''' <summary>
    ''' One handler for all listed controls. After each handled change it copies every option from
    ''' its control, not only the one that changed. Values that IsNumber rejects leave the previous
    ''' option untouched. While Laedt is set, as it is during FillCombos, nothing is copied and no
    ''' change is recorded.
    ''' </summary>
    Private Sub ValueChanged() Handles cboColorTKGitter.ValueChanged, cboLineSize.ValueChanged, cboSize0.ValueChanged, cboColor0.ValueChanged, cboSize256.ValueChanged, cboColor256.ValueChanged, cboSize64.ValueChanged, cboColor64.ValueChanged, cboSize16.ValueChanged, cboColor16.ValueChanged, cboSize4.ValueChanged, cboColor4.ValueChanged, cboSize2.ValueChanged, cboColor2.ValueChanged, cboSize1.ValueChanged, cboColor1.ValueChanged, txtZeitraum1.ValueChanged, txtZeitraum2.ValueChanged, txtZeitraum3.ValueChanged, txtZeitraum4.ValueChanged, cboColorDiagramm.ValueChanged, cboSizeZeitraum1.ValueChanged, cboColorZeitraum1.ValueChanged, cboSizeZeitraum2.ValueChanged, cboColorZeitraum2.ValueChanged, cboSizeZeitraum3.ValueChanged, cboColorZeitraum3.ValueChanged, cboSizeZeitraum4.ValueChanged, cboColorZeitraum4.ValueChanged, cboSizeZeitraum0.ValueChanged, cboColorZeitraum0.ValueChanged
        If Laedt Then Exit Sub

        ' The change is recorded before any copying, so the page counts as changed even when no
        ' value passes IsNumber.
        MerkeAenderung()

        If IsNumber(cboColorTKGitter.Value) Then _Options.TKGitterColor = CType(cboColorTKGitter.Value, eFundpunkte)
        If IsNumber(cboLineSize.Value) Then _Options.TKGitterSize = CInt(cboLineSize.Value)

        ' The year boxes are offset by one: txtZeitraum2 to txtZeitraum4 feed Zeitraum_Jahr_1 to
        ' Zeitraum_Jahr_3, while txtZeitraum1 is derived from txtZeitraum2 and never stored.
        If IsNumber(txtZeitraum2.Value) Then _Options.Zeitraum_Jahr_1 = CInt(Val(txtZeitraum2.Value))
        If IsNumber(txtZeitraum3.Value) Then _Options.Zeitraum_Jahr_2 = CInt(Val(txtZeitraum3.Value))
        If IsNumber(txtZeitraum4.Value) Then _Options.Zeitraum_Jahr_3 = CInt(Val(txtZeitraum4.Value))

        ' Combo keys are the enum values themselves, or positions 0 to 10 for sizes, so a direct
        ' CType back to the enum restores the chosen entry.
        If IsNumber(cboSizeZeitraum0.Value) Then _Options.Zeitraum_PointSize_0 = CType(cboSizeZeitraum0.Value, eFundpunkteSize)
        If IsNumber(cboSizeZeitraum1.Value) Then _Options.Zeitraum_PointSize_1 = CType(cboSizeZeitraum1.Value, eFundpunkteSize)
        If IsNumber(cboSizeZeitraum2.Value) Then _Options.Zeitraum_PointSize_2 = CType(cboSizeZeitraum2.Value, eFundpunkteSize)
        If IsNumber(cboSizeZeitraum3.Value) Then _Options.Zeitraum_PointSize_3 = CType(cboSizeZeitraum3.Value, eFundpunkteSize)
        If IsNumber(cboSizeZeitraum4.Value) Then _Options.Zeitraum_PointSize_4 = CType(cboSizeZeitraum4.Value, eFundpunkteSize)
        If IsNumber(cboColorZeitraum0.Value) Then _Options.Zeitraum_Color_0 = CType(cboColorZeitraum0.Value, eFundpunkte)
        If IsNumber(cboColorZeitraum1.Value) Then _Options.Zeitraum_Color_1 = CType(cboColorZeitraum1.Value, eFundpunkte)
        If IsNumber(cboColorZeitraum2.Value) Then _Options.Zeitraum_Color_2 = CType(cboColorZeitraum2.Value, eFundpunkte)
        If IsNumber(cboColorZeitraum3.Value) Then _Options.Zeitraum_Color_3 = CType(cboColorZeitraum3.Value, eFundpunkte)
        If IsNumber(cboColorZeitraum4.Value) Then _Options.Zeitraum_Color_4 = CType(cboColorZeitraum4.Value, eFundpunkte)

        If IsNumber(cboColor0.Value) Then _Options.PointColor_0 = CType(cboColor0.Value, eFundpunkte)
        If IsNumber(cboColor1.Value) Then _Options.PointColor_1 = CType(cboColor1.Value, eFundpunkte)
        If IsNumber(cboColor2.Value) Then _Options.PointColor_2 = CType(cboColor2.Value, eFundpunkte)
        If IsNumber(cboColor4.Value) Then _Options.PointColor_4 = CType(cboColor4.Value, eFundpunkte)
        If IsNumber(cboColor16.Value) Then _Options.PointColor_16 = CType(cboColor16.Value, eFundpunkte)
        If IsNumber(cboColor64.Value) Then _Options.PointColor_64 = CType(cboColor64.Value, eFundpunkte)
        If IsNumber(cboColor256.Value) Then _Options.PointColor_256 = CType(cboColor256.Value, eFundpunkte)

        If IsNumber(cboSize0.Value) Then _Options.PointSize_0 = CType(cboSize0.Value, eFundpunkteSize)
        If IsNumber(cboSize1.Value) Then _Options.PointSize_1 = CType(cboSize1.Value, eFundpunkteSize)
        If IsNumber(cboSize2.Value) Then _Options.PointSize_2 = CType(cboSize2.Value, eFundpunkteSize)
        If IsNumber(cboSize4.Value) Then _Options.PointSize_4 = CType(cboSize4.Value, eFundpunkteSize)
        If IsNumber(cboSize16.Value) Then _Options.PointSize_16 = CType(cboSize16.Value, eFundpunkteSize)
        If IsNumber(cboSize64.Value) Then _Options.PointSize_64 = CType(cboSize64.Value, eFundpunkteSize)
        If IsNumber(cboSize256.Value) Then _Options.PointSize_256 = CType(cboSize256.Value, eFundpunkteSize)
        If IsNumber(cboColorDiagramm.Value) Then _Options.MapDiagramColor = CType(cboColorDiagramm.Value, eFundpunkte)

    End Sub

    Private Sub FillCombos()
        ' Set first so that the Value assignments below do not run ValueChanged, which would
        ' overwrite _Options with these defaults and record a change; it is cleared at the end.
        Laedt = True

        ' The image list and the key-to-index cache are cleared together. Clearing only one would
        ' let Farbindex return indices that point to missing or different images.
        imgFarben.Images.Clear()
        _Farbindizes.Clear()

        With cboColorTKGitter
            .Clear()
            .Bildsammlung = imgFarben
            ' Each entry stores the colour's enum value as key and an image index from Farbindex.
            ' On a fresh fill, if the images load, Grau gets index 0, Schwarz 1 and Hellblau 2,
            ' because each first request appends an image.
            .AddItem(CInt(eFundpunkte.C_Dark_Grey), "Grau", Farbindex(eFundpunkte.C_Dark_Grey))
            .AddItem(CInt(eFundpunkte.J_Black), "Schwarz", Farbindex(eFundpunkte.J_Black))
            .AddItem(CInt(eFundpunkte.B_Light_Blue), "Hellblau", Farbindex(eFundpunkte.B_Light_Blue))
            .Value = CStr(CInt(eFundpunkte.C_Dark_Grey))
        End With
        ' Key and caption are the same number here, so TKGitterSize receives the width that is
        ' shown.
        With cboLineSize
            .Clear()
            .AddItem(1, "1")
            .AddItem(2, "2")
            .AddItem(3, "3")
            .AddItem(4, "4")
            .AddItem(5, "5")
            .Value = CStr(1)
        End With

        With cboColorDiagramm
            .Clear()
            .Bildsammlung = imgFarben
            .AddItem(CInt(eFundpunkte.J_Black), "Schwarz", Farbindex(eFundpunkte.J_Black))
            .AddItem(CInt(eFundpunkte.A_Dark_Blue), "Blau", Farbindex(eFundpunkte.A_Dark_Blue))
            .Value = CStr(1)
        End With

        ' Only the colour combos use imgFarben; the size combos are plain text lists.
        FillComboPointSize(cboSize0)
        FillComboPointSize(cboSize1)
        FillComboPointSize(cboSize2)
        FillComboPointSize(cboSize4)
        FillComboPointSize(cboSize16)
        FillComboPointSize(cboSize64)
        FillComboPointSize(cboSize256)

        FillComboPointSize(cboSizeZeitraum1)
        FillComboPointSize(cboSizeZeitraum2)
        FillComboPointSize(cboSizeZeitraum3)
        FillComboPointSize(cboSizeZeitraum4)
        FillComboPointSize(cboSizeZeitraum0)

        FillComboPointColor(cboColor0)
        FillComboPointColor(cboColor1)
        FillComboPointColor(cboColor2)
        FillComboPointColor(cboColor4)
        FillComboPointColor(cboColor16)
        FillComboPointColor(cboColor64)
        FillComboPointColor(cboColor256)

        FillComboPointColor(cboColorZeitraum1)
        FillComboPointColor(cboColorZeitraum2)
        FillComboPointColor(cboColorZeitraum3)
        FillComboPointColor(cboColorZeitraum4)
        FillComboPointColor(cboColorZeitraum0)

        ' Set only after every combo has been populated.
        _ControlFilled = True

        Laedt = False
    End Sub

    ''' <summary>
    ''' Keys are positions, not the shown sizes: choosing "24" stores key 7, which ValueChanged
    ''' casts to eFundpunkteSize. Inserting a size in the middle would shift the size that each
    ''' later stored key shows.
    ''' </summary>
    Private Sub FillComboPointSize(ctl As EingabeComboListBox)
        With ctl
            .Clear()
            .AddItem(0, "8")
            .AddItem(1, "10")
            .AddItem(2, "12")
            .AddItem(3, "14")
            .AddItem(4, "16")
            .AddItem(5, "18")
            .AddItem(6, "20")
            .AddItem(7, "24")
            .AddItem(8, "28")
            .AddItem(9, "32")
            .AddItem(10, "36")
            .Value = CStr(0)
        End With
    End Sub

    ''' <summary>
    ''' Returns the imgFarben index for a colour and loads its image only on first use. Example: the
    ''' first request for B_Light_Blue after a clear appends the image at index 0, and later
    ''' requests return 0 from _Farbindizes without loading again.
    ''' </summary>
    Private Function Farbindex(Farbe As eFundpunkte) As Integer
        Dim schluessel As Integer
        Dim resultIndex As Integer = -1

        schluessel = CInt(Farbe)

        If _Farbindizes.TryGetValue(schluessel, resultIndex) Then
            Return resultIndex
        Else
            ' Failures return -1 and are not cached, so a later call tries the load again.
            If App Is Nothing Then Return -1

            ' The colour key is reinterpreted as an eIcons16 value, so this relies on each
            ' eFundpunkte value used here being numerically equal to its icon's value.
            Dim Bild = App.NetObjects.RessourcenFiles.GetImage(CType(schluessel, eIcons16))
            If Bild Is Nothing Then Return -1
            ' The first image added to the emptied list sets ImageSize, and later images are added
            ' at that size.
            If imgFarben.Images.Count = 0 Then imgFarben.ImageSize = Bild.Size
            imgFarben.Images.Add(Bild)
            resultIndex = imgFarben.Images.Count - 1
            _Farbindizes.Add(schluessel, resultIndex)
            Return resultIndex
        End If
    End Function


    ''' <summary>
    ''' The same eleven colours serve both the point and the period combos, with Blau as the
    ''' default. Because of the cache in Farbindex, each image is loaded once per FillCombos, not
    ''' once per combo.
    ''' </summary>
    Private Sub FillComboPointColor(ctl As EingabeComboListBox)
        With ctl
            .Clear()
            .Bildsammlung = imgFarben
            .AddItem(CInt(eFundpunkte.B_Light_Blue), "Hellblau", Farbindex(eFundpunkte.B_Light_Blue))
            .AddItem(CInt(eFundpunkte.A_Dark_Blue), "Blau", Farbindex(eFundpunkte.A_Dark_Blue))
            .AddItem(CInt(eFundpunkte.H_Light_Red), "Hellrot", Farbindex(eFundpunkte.H_Light_Red))
            .AddItem(CInt(eFundpunkte.G_Dark_Red), "Rot", Farbindex(eFundpunkte.G_Dark_Red))
            .AddItem(CInt(eFundpunkte.K_Dark_Violett), "Violett", Farbindex(eFundpunkte.K_Dark_Violett))
            .AddItem(CInt(eFundpunkte.F_Dark_Orange), "Orange", Farbindex(eFundpunkte.F_Dark_Orange))
            .AddItem(CInt(eFundpunkte.E_Dark_Green), "Grün", Farbindex(eFundpunkte.E_Dark_Green))
            .AddItem(CInt(eFundpunkte.I_Sachsen_Green), "Sachsen-Grün", Farbindex(eFundpunkte.I_Sachsen_Green))
            .AddItem(CInt(eFundpunkte.D_Light_Grey), "Hellgrau", Farbindex(eFundpunkte.D_Light_Grey))
            .AddItem(CInt(eFundpunkte.C_Dark_Grey), "Grau", Farbindex(eFundpunkte.C_Dark_Grey))
            .AddItem(CInt(eFundpunkte.J_Black), "Schwarz", Farbindex(eFundpunkte.J_Black))
            .Value = CStr(CInt(eFundpunkte.A_Dark_Blue))
        End With
    End Sub

    ''' <summary>
    ''' Unlike the size combo, these keys are fixed numbers rather than positions, so reordering the
    ''' entries does not change what a stored key means.
    ''' </summary>
    Private Sub FillComboDiagrammSymbol(ctl As EingabeComboListBox)
        With ctl
            .Clear()
            .AddItem(168, "Kreis")
            .AddItem(169, "Viertelkreis")
            .AddItem(170, "Halbkreis")
            .AddItem(171, "Dreiviertelkreis")
            .AddItem(172, "Vollkreis")
            .AddItem(173, "Plus")
            .Value = CStr(168)
        End With
    End Sub

    ''' <summary>
    ''' Keeps txtZeitraum1 one year before txtZeitraum2 and also stores Zeitraum_Jahr_1. It has no
    ''' Laedt check, so it also runs during loading.
    ''' </summary>
    Private Sub txtZeitraum2_ValueChanged() Handles txtZeitraum2.ValueChanged
        Try
            ' Example: 1950 shows 1949. Val yields 0 for empty text or text that does not start
            ' with digits, so such input shows -1.
            txtZeitraum1.Value = CStr(Val(txtZeitraum2.Value) - 1)
            If IsNumber(txtZeitraum2.Value) Then _Options.Zeitraum_Jahr_1 = CInt(Val(txtZeitraum2.Value))
        Catch ex As Exception
            ' Any exception clears the derived box instead of leaving an outdated year in it.
            txtZeitraum1.Value = ""
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the page validates. The rule is Jahr1 &gt; 1 and Jahr1 &lt; Jahr2 &lt; Jahr3.
    ''' e.Cancel is left unchanged, so a failure shows a warning and moves focus to the first year
    ''' box.
    ''' </summary>
    Private Sub Zeitraum_Validating(sender As Object, e As CancelEventArgs) Handles Me.Validating
        Dim Jahr1, Jahr2, Jahr3 As Integer
        ' Static keeps the count for the lifetime of this instance. A passing check resets it.
        Static nCount As Integer = 0
        Const sMeldung As String = "Bitte prüfen Sie die Zeiträume für die Darstellung der Zeitraumkarten."

        Jahr1 = CInt(Val(txtZeitraum2.Value))
        Jahr2 = CInt(Val(txtZeitraum3.Value))
        Jahr3 = CInt(Val(txtZeitraum4.Value))

        Dim CancelQ As Boolean

        ' Example: 1900, 1950, 1940 fails on Jahr3 <= Jahr2, while 1900, 1950, 2000 passes. Empty
        ' boxes give 0 through Val and fail the first test.
        If Jahr1 <= 1 Then CancelQ = True
        If Jahr2 <= Jahr1 Then CancelQ = True
        If Jahr3 <= Jahr1 Then CancelQ = True
        If Jahr3 <= Jahr2 Then CancelQ = True

        If CancelQ Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Zeiträume passen nicht zusammen", sMeldung, "Inkonsistente  Zeiträume", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

            txtZeitraum2.Focus()
            ' The rewrite below happens in the same call as the second consecutive failure.
            nCount += 1
        Else
            nCount = 0
        End If

        ' Once two failed checks in a row have been counted, the years are rewritten to
        ' Jahr1, +10, +20. Example: 1200 becomes 1500, 1510, 1520. 1980 becomes
        ' 1980, 1990, 2000.
        If nCount >= 2 Then
            ' The rewritten years rise strictly and are above 1, so they satisfy the checks above
            ' on the next validation, which then resets the count.
            If Jahr1 < 1500 Then Jahr1 = 1500
            txtZeitraum2.Value = CStr(Jahr1)
            txtZeitraum3.Value = CStr(Jahr1 + 10)
            txtZeitraum4.Value = CStr(Jahr1 + 20)
        End If

    End Sub

    ''' <summary>
    ''' The base layout runs first, so caption alignment works on the final set of layout items.
    ''' </summary>
    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()
        RichteBeschriftungenAus()
    End Sub

    Private Sub RichteBeschriftungenAus()
        If LayoutMain Is Nothing Then Return

        Dim MaxPixel = BreitesteBeschriftung()
        ' A result of 0 means no non-empty caption was found, and the layout is then left as it
        ' is.
        If MaxPixel <= 0 Then Return

        ' Recursive alignment together with a fixed TextSize gives every captioned item the same
        ' caption width. Example: if the widest caption measures 142 px, each visible caption gets
        ' width 142.
        LayoutMain.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignMode.AlignInGroupsRecursive
        For Each Ctl As DevExpress.XtraLayout.BaseLayoutItem In LayoutMain.Items
            Dim Lci = TryCast(Ctl, DevExpress.XtraLayout.LayoutControlItem)
            If Lci Is Nothing Then Continue For

            If Not Lci.TextVisible Then Continue For

            Lci.TextSize = New Drawing.Size(MaxPixel, 0)
        Next

        ' Label controls without an item caption sit in column 0 of the table groups. Making that
        ' column as wide as the widest caption plus the gap lines their text up with the captions
        ' of the other items. Example: 142 px plus a gap of 5 px gives 147.
        Dim Breite = MaxPixel + LayoutMain.OptionsItemText.TextToControlDistance

        SetzeErsteSpalte(grpSymbole, Breite)
        SetzeErsteSpalte(grpZeitraumsymbole, Breite)
    End Sub

    ''' <summary>
    ''' Measures the widest caption in pixels. It counts the visible item captions, plus the text of
    ''' LabelControls whose item caption is hidden, provided they sit in column 0 of a group with
    ''' table columns. It returns 0 when nothing qualifies.
    ''' </summary>
    Private Function BreitesteBeschriftung() As Integer
        Dim Breite As Integer = 0

        For Each Ctl As DevExpress.XtraLayout.BaseLayoutItem In LayoutMain.Items
            Dim Lci = TryCast(Ctl, DevExpress.XtraLayout.LayoutControlItem)
            If Lci Is Nothing Then Continue For

            Dim Bez As String = ""
            If Lci.TextVisible Then
                Bez = Lci.Text
                If Bez Is Nothing Then Bez = ""
            Else
                Dim ctlContainer = TryCast(Lci.Control, DevExpress.XtraEditors.LabelControl)
                If ctlContainer Is Nothing Then Continue For
                If Lci.OptionsTableLayoutItem.ColumnIndex <> 0 Then Continue For

                Dim par = Lci.Parent
                ' Nur Gruppen mit eigenen Spalten berücksichtigen
                If par Is Nothing Then Continue For
                If par.OptionsTableLayoutGroup.ColumnDefinitions.Count = 0 Then Continue For

                Bez = ctlContainer.Text
                If Bez Is Nothing Then Bez = ""

            End If

            ' The ampersand is removed because it marks a mnemonic and is not drawn; captions that
            ' are empty after trimming are skipped.
            Bez = Bez.Replace("&", "").Trim
            If Bez = "" Then Continue For

            ' Measured with this control's Font, so the width follows the font that is in effect.
            Dim PixBreite = TextRenderer.MeasureText(Bez, Me.Font).Width
            If PixBreite > Breite Then
                Breite = PixBreite
            End If
        Next
        Return Breite
    End Function

    ''' <summary>
    ''' Does nothing for a missing group or one without table columns. Otherwise column 0 gets a
    ''' fixed width, which replaces any relative sizing.
    ''' </summary>
    Private Shared Sub SetzeErsteSpalte(ByVal Gruppe As DevExpress.XtraLayout.LayoutControlGroup, ByVal Breite As Integer)
        If Gruppe Is Nothing Then Return
        If Gruppe.OptionsTableLayoutGroup.ColumnDefinitions.Count = 0 Then Return

        With Gruppe.OptionsTableLayoutGroup.ColumnDefinitions(0)
            .SizeType = Windows.Forms.SizeType.Absolute
            .Width = Breite
        End With
    End Sub

End Class

''' <summary>
''' Data holder for one options entry. ToString returns Beschriftung, so lists that show items
''' through ToString display the caption. The string properties start empty rather than Nothing.
''' </summary>
Public Class clsOptionsEintrag
    Public Property Abschnitt As clsOptionen.eOptionSection

    Public Property Seitentitel As String = ""
    Public Property Gruppe As String = ""
    Public Property Beschriftung As String = ""
    Public Property Controlname As String = ""
    Public Property Suchtext As String = ""
    Public Property BeschriftungNormal As String = ""

    Public Overrides Function ToString() As String
        Return Beschriftung
    End Function
End Class
End Namespace
