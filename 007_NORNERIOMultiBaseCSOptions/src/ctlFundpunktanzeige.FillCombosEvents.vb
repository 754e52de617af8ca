' Fills the option control's drop-down fields with fixed value lists and copies whatever they hold
' back into the shared _Options object. FillCombos has to run first. It sets _NoToDo while
' filling, so the shared ValueChanged handler ignores the default values it assigns, and then it
' marks _ControlFilled. After that, any edit in one of the listed fields runs ValueChanged, which
' sets _HasChanged and re-reads every field into _Options. The year field txtZeitraum2 also has
' its own handler that keeps txtZeitraum1 one below it, and two more handlers look after scrolling
' the panel with the mouse wheel.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Partial Public Class ctlFundpunktanzeige
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region

    ''' <summary>
    ''' One handler serves all fields. Whichever field raised the event, it re-reads every field and
    ''' copies each numeric value into _Options. A field whose value is not numeric, for example an
    ''' empty one, leaves its option as it was. txtZeitraum1 is listed as a source but is never read
    ''' here, so its edits only set _HasChanged.
    ''' </summary>
    Private Sub ValueChanged() Handles cboSize1.ValueChanged, cboSize2.ValueChanged, _
        cboSize4.ValueChanged, cboSize16.ValueChanged, cboSize64.ValueChanged, _
        cboLineSize.ValueChanged, _
        cboSize0.ValueChanged, cboSize256.ValueChanged, cboSizeZeitraum0.ValueChanged, _
        cboSizeZeitraum1.ValueChanged, cboSizeZeitraum2.ValueChanged, cboSizeZeitraum3.ValueChanged, _
        cboSizeZeitraum4.ValueChanged, _
        cboColor0.ValueChanged, cboColorZeitraum0.ValueChanged, cboColorZeitraum1.ValueChanged, _
        cboColorZeitraum2.ValueChanged, cboColorZeitraum3.ValueChanged, cboColorZeitraum4.ValueChanged, _
        cboColor1.ValueChanged, cboColor2.ValueChanged, _
        cboColor4.ValueChanged, cboColor16.ValueChanged, cboColor64.ValueChanged, cboColor256.ValueChanged, _
        cboColorTKGitter.ValueChanged, _
        txtZeitraum1.ValueChanged, txtZeitraum2.ValueChanged, txtZeitraum3.ValueChanged, txtZeitraum4.ValueChanged, _
        cboSizeDiagramm.ValueChanged, cboColorDiagramm.ValueChanged

        ' _NoToDo is true while FillCombos assigns defaults, so those programmatic changes neither
        ' mark the control as changed nor write the defaults into _Options.
        If _NoToDo Then Return
        _HasChanged = True
        ' Colour fields hold eFundpunktFarbe members as their item values, so the numeric value
        ' converts straight back to that enum.
        If IsNumeric(cboColorTKGitter.Value) Then
            _Options.TKGitterColor = CType(cboColorTKGitter.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If

        If IsNumeric(cboLineSize.Value) Then
            _Options.TKGitterSize = CInt(cboLineSize.Value)
        End If

        ' The year fields are shifted by one: txtZeitraum2 feeds Zeitraum_Jahr_1, txtZeitraum3
        ' feeds Zeitraum_Jahr_2 and txtZeitraum4 feeds Zeitraum_Jahr_3.
        If IsNumeric(txtZeitraum2.Value) Then
            _Options.Zeitraum_Jahr_1 = CInt(txtZeitraum2.Value)
        End If
        If IsNumeric(txtZeitraum3.Value) Then
            _Options.Zeitraum_Jahr_2 = CInt(txtZeitraum3.Value)
        End If
        If IsNumeric(txtZeitraum4.Value) Then
            _Options.Zeitraum_Jahr_3 = CInt(txtZeitraum4.Value)
        End If

        ' The five Zeitraum size and colour pairs are indexed 0 to 4 and map one to one onto
        ' Zeitraum_PointSize_n and Zeitraum_Color_n.
        If IsNumeric(cboSizeZeitraum0.Value) Then
            _Options.Zeitraum_PointSize_0 = CInt(cboSizeZeitraum0.Value)
        End If
        If IsNumeric(cboSizeZeitraum1.Value) Then
            _Options.Zeitraum_PointSize_1 = CInt(cboSizeZeitraum1.Value)
        End If
        If IsNumeric(cboSizeZeitraum2.Value) Then
            _Options.Zeitraum_PointSize_2 = CInt(cboSizeZeitraum2.Value)
        End If
        If IsNumeric(cboSizeZeitraum3.Value) Then
            _Options.Zeitraum_PointSize_3 = CInt(cboSizeZeitraum3.Value)
        End If
        If IsNumeric(cboSizeZeitraum4.Value) Then
            _Options.Zeitraum_PointSize_4 = CInt(cboSizeZeitraum4.Value)
        End If

        If IsNumeric(cboColorZeitraum0.Value) Then
            _Options.Zeitraum_Color_0 = CType(cboColorZeitraum0.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboColorZeitraum1.Value) Then
            _Options.Zeitraum_Color_1 = CType(cboColorZeitraum1.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboColorZeitraum2.Value) Then
            _Options.Zeitraum_Color_2 = CType(cboColorZeitraum2.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboColorZeitraum3.Value) Then
            _Options.Zeitraum_Color_3 = CType(cboColorZeitraum3.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboColorZeitraum4.Value) Then
            _Options.Zeitraum_Color_4 = CType(cboColorZeitraum4.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If

        ' The point colour and size fields use the suffixes 0, 1, 2, 4, 16, 64 and 256, and each
        ' one is copied to the option with the same suffix.
        If IsNumeric(cboColor0.Value) Then
            _Options.PointColor_0 = CType(cboColor0.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboColor1.Value) Then
            _Options.PointColor_1 = CType(cboColor1.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboColor2.Value) Then
            _Options.PointColor_2 = CType(cboColor2.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboColor4.Value) Then
            _Options.PointColor_4 = CType(cboColor4.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboColor16.Value) Then
            _Options.PointColor_16 = CType(cboColor16.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboColor64.Value) Then
            _Options.PointColor_64 = CType(cboColor64.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboColor256.Value) Then
            _Options.PointColor_256 = CType(cboColor256.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If

        If IsNumeric(cboSize0.Value) Then
            _Options.PointSize_0 = CInt(cboSize0.Value)
        End If
        If IsNumeric(cboSize1.Value) Then
            _Options.PointSize_1 = CInt(cboSize1.Value)
        End If
        If IsNumeric(cboSize2.Value) Then
            _Options.PointSize_2 = CInt(cboSize2.Value)
        End If
        If IsNumeric(cboSize4.Value) Then
            _Options.PointSize_4 = CInt(cboSize4.Value)
        End If
        If IsNumeric(cboSize16.Value) Then
            _Options.PointSize_16 = CInt(cboSize16.Value)
        End If
        If IsNumeric(cboSize64.Value) Then
            _Options.PointSize_64 = CInt(cboSize64.Value)
        End If
        If IsNumeric(cboSize256.Value) Then
            _Options.PointSize_256 = CInt(cboSize256.Value)
        End If

        ' The diagram fields are read last and go to MapDiagramColor and MapDiagramSize.
        If IsNumeric(cboColorDiagramm.Value) Then
            _Options.MapDiagramColor = CType(cboColorDiagramm.Value, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFundpunktFarbe)
        End If
        If IsNumeric(cboSizeDiagramm.Value) Then
            _Options.MapDiagramSize = CInt(cboSizeDiagramm.Value)
        End If

    End Sub


    ''' <summary>
    ''' Returns True once every field has its item list and default value, and False if any step
    ''' throws; the exception itself is discarded.
    ''' </summary>
    Private Function FillCombos() As Boolean
        Try
            ' Raising the guard before the first Value assignment keeps every default set below
            ' from reaching _Options through ValueChanged.
            _NoToDo = True
            With cboColorTKGitter
                .Clear()
                .IsSorted = False
                .AddItem(eFundpunktFarbe.Hellgrau, "Grau")
                .AddItem(eFundpunktFarbe.Schwarz, "Schwarz")
                .AddItem(eFundpunktFarbe.Blau, "Hellblau")
                ' The defaults here are Hellgrau for cboColorTKGitter, 1 for cboLineSize and Blau
                ' for cboColorDiagramm.
                .Value = eFundpunktFarbe.Hellgrau
            End With
            With cboLineSize
                .Clear()
                .IsSorted = False
                .AddItem(1, "1")
                .AddItem(2, "2")
                .AddItem(3, "3")
                .AddItem(4, "4")
                .AddItem(5, "5")
                .Value = 1
            End With

            With cboColorDiagramm
                .Clear()
                .IsSorted = False
                .AddItem(eFundpunktFarbe.Schwarz, "Schwarz")
                .AddItem(eFundpunktFarbe.Blau, "Blau")
                .Value = eFundpunktFarbe.Blau
            End With

            ' cboSizeDiagramm shares the point-size list, while cboColorDiagramm keeps its own
            ' two-entry list from above.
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
            FillComboPointSize(cboSizeDiagramm)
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
            ' _ControlFilled is reached only when no step above threw.
            _ControlFilled = True
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Finally resets the guard even after a failure, so later user edits are recorded
            ' either way.
            _NoToDo = False
        End Try
    End Function

    ''' <summary>
    ''' Gives a size field fourteen choices from 8 to 50, with the gaps widening from 2 to 4 and
    ''' then 6 as the sizes grow, and preselects 8. Item value and caption are the same number, so
    ''' ValueChanged can read the value with CInt.
    ''' </summary>
    Private Function FillComboPointSize(ByRef ctl As NORNERIO.Standard.Controls.EingabeStyle) As Boolean
        Try
            With ctl
                .Clear()
                .IsSorted = False
                .AddItem(8, "8")
                .AddItem(10, "10")
                .AddItem(12, "12")
                .AddItem(14, "14")
                .AddItem(16, "16")
                .AddItem(18, "18")
                .AddItem(20, "20")
                .AddItem(24, "24")
                .AddItem(28, "28")
                .AddItem(32, "32")
                .AddItem(36, "36")
                .AddItem(40, "40")
                .AddItem(44, "44")
                .AddItem(50, "50")
                .Value = 8
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Gives a colour field eleven eFundpunktFarbe choices: the item value is the enum member and
    ''' the text is its caption. A caption can differ from the member name, for example Hellgrün
    ''' shows as Grün. Blau is preselected.
    ''' </summary>
    Private Function FillComboPointColor(ByRef ctl As NORNERIO.Standard.Controls.EingabeStyle) As Boolean
        Try
            With ctl
                .Clear()
                .IsSorted = False
                .AddItem(eFundpunktFarbe.Hellblau, "Hellblau")
                .AddItem(eFundpunktFarbe.Blau, "Blau")
                .AddItem(eFundpunktFarbe.Hellrot, "Hellrot")
                .AddItem(eFundpunktFarbe.Rot, "Rot")
                .AddItem(eFundpunktFarbe.Violett, "Violett")
                .AddItem(eFundpunktFarbe.Orange, "Orange")
                .AddItem(eFundpunktFarbe.Hellgrün, "Grün")
                .AddItem(eFundpunktFarbe.Sachsen_Grün, "Sachsen-Grün")
                .AddItem(eFundpunktFarbe.Hellgrau, "Hellgrau")
                .AddItem(eFundpunktFarbe.Grau, "Grau")
                .AddItem(eFundpunktFarbe.Schwarz, "Schwarz")
                .Value = eFundpunktFarbe.Blau
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Offers six eMapSymbol entries and preselects Kreis_schwarz. Like the other fill helpers, it
    ''' returns False rather than raising when a step fails.
    ''' </summary>
    Private Function FillComboDiagrammSymbol(ByRef ctl As NORNERIO.Standard.Controls.EingabeStyle) As Boolean
        Try
            With ctl
                .Clear()
                .IsSorted = False
                .AddItem(eMapSymbol.Kreis_schwarz, "Kreis")
                .AddItem(eMapSymbol.Viertelkreis_1, "Viertelkreis")
                .AddItem(eMapSymbol.Halbkreis_1, "Halbkreis")
                .AddItem(eMapSymbol.Dreiviertelkreis_1, "Dreiviertelkreis")
                .AddItem(eMapSymbol.Vollkreis_transparent, "Vollkreis")
                .AddItem(eMapSymbol.Plus, "Plus")
                .Value = eMapSymbol.Kreis_schwarz
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Private Sub GroupPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel
        ' Scrolling is skipped only when an application object exists and its type is
        ' Kommunalsteuer; with no _App the panel scrolls normally.
        If Not _App Is Nothing AndAlso _App.Version.AppType = eAnwendungstyp.Kommunalsteuer Then Return
        ' AutoScrollPosition reads back as negative offsets but is set with positive ones, which
        ' is why both signs are flipped. Only the sign of Delta is used, so each wheel event moves
        ' the panel 50 pixels. Example: when scrolled 200 pixels down, the getter gives Y = -200.
        ' A downward turn (Delta = -120) then gives 200 + 50 = 250, and an upward turn (Delta =
        ' 120) gives 150.
        Dim p As Point = Me.GroupPanel.AutoScrollPosition
        p.X = -p.X
        p.Y = -p.Y - Math.Sign(e.Delta) * 50
        Me.GroupPanel.AutoScrollPosition = p
    End Sub

    ''' <summary>
    ''' VisibleChanged fires on hiding as well, so the panel is selected only when the control
    ''' becomes visible.
    ''' </summary>
    Private Sub SelectPanelForScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Seltsamer Bug: Nach Aufruf der Bodenübersicht ist der Panel mit den Scrollbars nicht mehr selektiert und kann daher auch nicht mehr
        ' gescrollt werden.
        If Me.Visible Then Me.GroupPanel.Select()
    End Sub

    ''' <summary>
    ''' Runs alongside the shared ValueChanged handler for the same event. It derives txtZeitraum1
    ''' as the year just before txtZeitraum2 and stores Zeitraum_Jahr_1, and it does this without
    ''' checking _NoToDo.
    ''' </summary>
    Private Sub txtZeitraum2_ValueChanged() Handles txtZeitraum2.ValueChanged
        Try
            ' Example: "2000" gives Val 2000 and sets txtZeitraum1 to "1999". Val reads
            ' non-numeric text as 0, so "abc" first sets "-1" before CInt below throws.
            txtZeitraum1.Value = CStr(Val(txtZeitraum2.Value) - 1)
            _Options.Zeitraum_Jahr_1 = CInt(txtZeitraum2.Value)

        Catch ex As Exception
            ' A value CInt cannot convert clears txtZeitraum1, and Zeitraum_Jahr_1 keeps its
            ' previous value.
            txtZeitraum1.Value = ""
        End Try
    End Sub

End Class
