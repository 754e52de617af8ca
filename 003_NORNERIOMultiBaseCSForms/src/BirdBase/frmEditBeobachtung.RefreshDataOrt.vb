' Fills the location fields of the observation form from the current place and point, then
' re-checks the tolerance combo against its own value. The place text is the trimmed place name,
' optionally followed by a district or region in brackets. The direction field shows either a
' stored vector or a distance and angle computed from the place's WGS84 position to the chosen
' point. A second routine copies special-mark values from the ringing record into the form.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Namespace BirdBase
Partial Public Class frmEditBeobachtung
    Inherits KryptonForm

#Region "Fields"

#End Region ' Fields

#Region "Methods"

#Region "Ort"

    Private Sub RefreshDataOrt()
        Dim myVector As Double
        Dim myRichtungskorrektur As Double

        myRichtungskorrektur = 0
        txtOrt.Value = ""
        If Valid_Ort IsNot Nothing Then
            Dim mySB As New StringBuilder
            Dim myRegionMapping As clsRegionMappingDaten

            mySB.Append(Valid_Ort.Ortsbezeichnung.Trim)
            If _App.Optionen.BirdBaseSettings.IsShowKreisOnReferenzort = True Then
                If IsDate(txtDatum.Value) Then
                    ' With a valid date, the district mapping for that date is used, falling back
                    ' to a region mapping when no district matches.
                    myRegionMapping = Valid_Ort.FirstRegion_Datum(clsEnums.eRegionTyp.Kreis, CDate(txtDatum.Value))
                    If myRegionMapping Is Nothing Then myRegionMapping = Valid_Ort.FirstRegion_Datum(clsEnums.eRegionTyp.Region, CDate(txtDatum.Value))
                Else
                    ' Without a usable date, the first valid mapping is taken instead, with the
                    ' same district-then-region fallback.
                    myRegionMapping = Valid_Ort.FirstRegion_Valid(clsEnums.eRegionTyp.Kreis)
                    If myRegionMapping Is Nothing Then myRegionMapping = Valid_Ort.FirstRegion_Valid(clsEnums.eRegionTyp.Region)
                End If

                If myRegionMapping IsNot Nothing Then mySB.Append($" ({myRegionMapping.Region})")
            End If
            txtOrt.Value = mySB.ToString
        End If
        ' Covers both no place selected and a place whose name and suffix trim to nothing.
        If txtOrt.Value.Trim = "" Then txtOrt.Value = "- keine Auswahl -"

        txtKoordinaten.Value = ""
        If Valid_Point IsNot Nothing Then txtKoordinaten.Value = Functions.GetKoordinatenText(Valid_Point.X, Valid_Point.Y, _App.Optionen.ViewSettings.Notation, False)

        txtRichtungskorrektur.Value = ""
        If Valid_Ort IsNot Nothing Then
            ' A stored vector with a positive length takes precedence over computing one from the
            ' point.
            If _NewVector_Meter > 0 Then
                txtRichtungskorrektur.Value = Functions.GetVectorText(_NewVector_Meter, _NewVector_Grad, _App.Optionen.BirdBaseSettings.IsShowVectorAsMeter, _App.Optionen.BirdBaseSettings.IsShowVectorAsGrad, False)
            Else
                If Valid_Point IsNot Nothing Then
                    myVector = _App.NetObjects.GISFunctions.GetLengthFromWGS84(Valid_Ort.xWGS84, Valid_Ort.yWGS84, Valid_Point.X, Valid_Point.Y)
                    ' Distances of 1 m or less count as zero and skip the angle, so 0.8 m is shown
                    ' as 0 m at 0 degrees.
                    If myVector > 1 Then
                        myRichtungskorrektur = _App.NetObjects.GISFunctions.GetAngle(Valid_Ort.xWGS84, Valid_Ort.yWGS84, Valid_Point.X, Valid_Point.Y)
                    Else
                        myVector = 0
                    End If
                    ' CInt rounds to whole numbers, so 152.6 m becomes 153.
                    txtRichtungskorrektur.Value = Functions.GetVectorText(CInt(myVector), CInt(myRichtungskorrektur), _App.Optionen.BirdBaseSettings.IsShowVectorAsMeter, _App.Optionen.BirdBaseSettings.IsShowVectorAsGrad, False)
                End If
            End If
        End If

        CheckCombo(txtToleranz, txtToleranz.Value)
    End Sub

    Private Sub CopySonderkennzeichen()
        ' Nothing is copied on a read-only form or when either the observation or the ringing
        ' record is missing.
        If CanEdit = False Then Exit Sub
        If _Beobachtung Is Nothing Then Exit Sub
        If Beringung Is Nothing Then Exit Sub

        ' Dead finds keep their own marks.
        ' set aside (no Totfund find type in this version): If _Beobachtung.ID_FundTyp = clsEnums.eFundTypen.Totfund Then Exit Sub

        CheckCombo(txtSonderkennzeichenArt, CStr(Beringung.ID_ArtSonderkennzeichen))
        CheckCombo(txtSonderkennzeichenInhalt, CStr(Beringung.ID_InhaltSonderkennzeichen))
        txtSonderkennzeichen.Value = Beringung.Sonderkennzeichen
    End Sub

#End Region ' Ort

#End Region ' Methods

End Class
End Namespace
