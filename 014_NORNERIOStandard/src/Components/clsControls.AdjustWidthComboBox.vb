' Forwards any non-null event sender to Controls.clsFunctions.AdjustWidthComboBox, so it can be
' wired directly as an event handler.
Namespace Components

Partial Public Class clsControls

  Public Sub AdjustWidthComboBox(ByVal sender As Object, ByVal e As System.EventArgs)
    If sender Is Nothing Then Exit Sub
    Controls.clsFunctions.AdjustWidthComboBox(sender)
  End Sub

End Class

End Namespace
