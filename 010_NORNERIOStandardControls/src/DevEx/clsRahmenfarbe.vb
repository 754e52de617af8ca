' Draws a rounded, anti-aliased border in a chosen color over DevExpress edit controls. Setzen
' keeps one color holder per control and attaches the shared Paint handler on the first color,
' then detaches it when Nothing is passed. Feld_Paint looks the color up again on every paint.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Namespace DevEx

''' <summary>
''' Zeichnet einen farbigen Rahmen um bestimmte Controls herum.
''' </summary>
Public NotInheritable Class clsRahmenfarbe

  ''' <summary>
  ''' Weak keys let entries disappear with their control. Farbe is a class, so a color change
  ''' updates the stored holder in place.
  ''' </summary>
  Private Shared ReadOnly _Farben As New ConditionalWeakTable(Of BaseEdit, Farbe)

  Private Sub New()

  End Sub

  ''' <summary>
  ''' Setzt die Rahmenfarbe des angegebenen Controls.
  ''' </summary>
  Public Shared Sub Setzen(Feld As BaseEdit, Wert? As Color)

    If Feld Is Nothing Then Exit Sub

    Dim Farbe As Farbe = Nothing
    Dim Existiert As Boolean = _Farben.TryGetValue(Feld, Farbe)

    If Wert.HasValue Then
      If Not Existiert Then
        Farbe = New Farbe
        _Farben.Add(Feld, Farbe)
        AddHandler Feld.Paint, AddressOf Feld_Paint
      ElseIf Farbe.Wert.ToArgb = Wert.Value.ToArgb Then
        Exit Sub
      End If
      Farbe.Wert = Wert.Value
    Else
      If Not Existiert Then Exit Sub
      RemoveHandler Feld.Paint, AddressOf Feld_Paint
      _Farben.Remove(Feld)
    End If

    Feld.Invalidate()

  End Sub

  ''' <summary>
  ''' Zeichnet einen farbigen Rahmen um ein Control.
  ''' </summary>
  Private Shared Sub Feld_Paint(sender As Object, e As PaintEventArgs)

    Dim Feld As BaseEdit = TryCast(sender, BaseEdit)
    Dim Farbe As Farbe = Nothing
    If Feld Is Nothing OrElse Not _Farben.TryGetValue(Feld, Farbe) Then Exit Sub

    ' At 100 % scaling the four corner arcs need 6 pixels, so tiny controls get no border.
    If Feld.Width < 8 OrElse Feld.Height < 8 Then Exit Sub

    ' Scales the radius with DPI, e.g. 3 becomes 6 at 200 %.
    Dim Rundung As Integer = Feld.LogicalToDeviceUnits(3)
    ' Subtracting 1 keeps the right and bottom strokes inside the control.
    Dim Rechteck As New Rectangle(0, 0, Feld.Width - 1, Feld.Height - 1)

    Using Pfad As New GraphicsPath()
      Using Stift As New Pen(Farbe.Wert)

        ' Ecken abrunden
        Pfad.AddArc(Rechteck.X, Rechteck.Y, 2 * Rundung, 2 * Rundung, 180, 90)
        Pfad.AddArc(Rechteck.Right - 2 * Rundung, Rechteck.Y, 2 * Rundung, 2 * Rundung, 270, 90)
        Pfad.AddArc(Rechteck.Right - 2 * Rundung, Rechteck.Bottom - 2 * Rundung, 2 * Rundung, 2 * Rundung, 0, 90)
        Pfad.AddArc(Rechteck.X, Rechteck.Bottom - 2 * Rundung, 2 * Rundung, 2 * Rundung, 90, 90)
        Pfad.CloseFigure()

        ' Restores the smoothing mode so later drawing on the same Graphics is unaffected.
        Dim SaveSmoothingMode As SmoothingMode = e.Graphics.SmoothingMode
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        e.Graphics.DrawPath(Stift, Pfad)
        e.Graphics.SmoothingMode = SaveSmoothingMode

      End Using
    End Using

  End Sub

  Private NotInheritable Class Farbe
    Public Wert As Color
  End Class

End Class

End Namespace
