' Fills and formats the coordinate entry fields of the coordinate assistant form. The clipboard
' paste parses text into two decimal-degree values, switches the form to WGS 84 and decimal mode,
' and writes fixed-width text into txtBreite and txtLaenge. Changing the input type stores the
' choice in the registry unless _IsLoading is set, then reapplies the masks from Mask_Breite and
' Mask_Laenge. A shared KeyDown handler lets separator keys move the caret forward in either
' masked box.
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS

Imports NORNERIO.Standard.Controls

Partial Public Class frmAssiKoordinaten
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' cboEingabeTyp.Value holds these values as strings, so Dezimal is stored as "1".
    ''' </summary>
    Private Enum eEingabeModus
        Dezimal = 1
        Grad_Dezimal = 2
        Grad_Minute_Dezimal = 3
        Grad_Minute_Sekunde = 4
    End Enum

    Public Enum Result_frmAssiKoordinaten
        Cancel = 0
        Koordinaten = 1
        GeoGrKoordinaten = 2
        Raster = 3
    End Enum

    'Eingabesicherheit 
    Private Sub cmdInsertCoordsFromClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInsertCoordsFromClipboard.Click
        Dim clsFunc As New Standard.GIS.clsFunctions, _
            strCoord As String, _
            l As Double, _
            b As Double

        Try
            ' Any clipboard exception falls through to the empty Catch, so a failed read leaves
            ' the form unchanged.
            strCoord = My.Computer.Clipboard.GetText()

            ' The form is only changed when parsing succeeds; b goes to txtBreite and l to
            ' txtLaenge.
            If Standard.GIS.clsFunctions.String2Dezimalgrad(strCoord, l, b) Then

                ' The EPSG and input mode are set before the text so the fields take the decimal
                ' layout.
                cboEPSG2.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
                cboEingabeTyp.Value = CStr(eEingabeModus.Dezimal)

                ' Latitude is always 14 characters, with the sign or spaces at the front: -12.25
                ' gives "-12.2500000000", -5.5 gives " -5.5000000000", 7 gives "  7.0000000000".
                If b <= -10 Then
                    txtBreite.Text = Format(Math.Abs(b), "-00.0000000000")
                ElseIf b < 0 Then
                    txtBreite.Text = Format(Math.Abs(b), " -0.0000000000")
                ElseIf b < 10 Then
                    txtBreite.Text = Format(b, "  0.0000000000")
                Else
                    txtBreite.Text = Format(b, " 00.0000000000")

                End If

                ' Longitude is padded to 15 characters in the same way: -123.4 gives
                ' "-123.4000000000" and 45 gives "  45.0000000000".
                If l <= -100 Then
                    txtLaenge.Text = Format(Math.Abs(l), "-000.0000000000")
                ElseIf l <= -10 Then
                    txtLaenge.Text = Format(Math.Abs(l), " -00.0000000000")
                ElseIf l < 0 Then
                    txtLaenge.Text = Format(Math.Abs(l), "  -0.0000000000")
                ElseIf l < 10 Then
                    txtLaenge.Text = Format(l, "   0.0000000000")
                ElseIf l < 100 Then
                    txtLaenge.Text = Format(l, "  00.0000000000")
                Else
                    txtLaenge.Text = Format(l, " 000.0000000000")
                End If
            End If

        Catch ex As Exception
            'Lesen nicht möglich
        End Try

    End Sub

    'Formatierung
    Private Sub cboEingabeTyp_ValueChanged(ByVal Sender As Object) Handles cboEingabeTyp.ValueChanged
        ' This skips the registry save while the form is loading, so initialising the combo does
        ' not overwrite the stored choice.
        If _IsLoading = True Then Exit Sub
        Dim objReg As New clsRegistry
        objReg.Save34uFormSetting(cApplicationName, cRegistryName, "EingabeTyp", cboEingabeTyp.Value)

        ' Both masks are reassigned after each mode change.
        txtBreite.Mask = Mask_Breite
        txtLaenge.Mask = Mask_Laenge
    End Sub

    'Punkt-Interpretation von " Space und Mask
    Private Sub txtBreite_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBreite.KeyDown, txtLaenge.KeyDown
        Dim i As Integer

        Try
            Dim x As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox

            x = CType(sender, ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox)

            ' The search starts one past the caret and tries "°", then "'", then ",", taking the
            ' first kind found. In "12°30'15,5" with the caret at 0, "°" is at 2, so the caret
            ' moves to 3. The handler does not set e.Handled.
            Select Case e.KeyCode
                Case Keys.OemPeriod, Keys.Decimal
                    i = x.SelectionStart
                    Dim x1 As Integer = x.Text.IndexOf("°", i + 1)
                    If x1 > -1 Then
                        x.SelectionStart = x1 + 1
                        Exit Sub
                    End If

                    x1 = x.Text.IndexOf("'", i + 1)
                    If x1 > -1 Then
                        x.SelectionStart = x1 + 1
                        Exit Sub
                    End If

                    x1 = x.Text.IndexOf(",", i + 1)
                    If x1 > -1 Then
                        x.SelectionStart = x1 + 1
                        Exit Sub
                    End If
                ' Space and comma move the caret the same way as the period keys.
                Case Keys.Space, Keys.Oemcomma
                    i = x.SelectionStart
                    Dim x1 As Integer = x.Text.IndexOf("°", i + 1)
                    If x1 > -1 Then
                        x.SelectionStart = x1 + 1
                        Exit Sub
                    End If

                    x1 = x.Text.IndexOf("'", i + 1)
                    If x1 > -1 Then
                        x.SelectionStart = x1 + 1
                        Exit Sub
                    End If

                    x1 = x.Text.IndexOf(",", i + 1)
                    If x1 > -1 Then
                        x.SelectionStart = x1 + 1
                        Exit Sub
                    End If

            End Select
        Catch ex As Exception
        End Try

    End Sub

End Class
