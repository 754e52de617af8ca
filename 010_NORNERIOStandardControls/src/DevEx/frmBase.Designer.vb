Namespace DevEx
Partial Class frmBase

  Protected Overrides Sub Dispose(disposing As Boolean)
    If disposing AndAlso _MenueManager IsNot Nothing Then
      _MenueManager.Dispose()
      _MenueManager = Nothing
    End If
    MyBase.Dispose(disposing)
  End Sub

End Class
End Namespace
