' Shows a dialog that asks for a start and end index between 0 and MaxIndex and for two Ja/Nein
' choices, then hands them back to the caller through read properties. The caller sets MaxIndex
' before showing the form. When the form is shown, the index fields are reset to the full range
' and the hint text is built. OK checks that both indexes are filled and that the start does not
' exceed the clamped end, then closes with DialogResult.OK.
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmXMLSplitter

  Private _MaxIndex As Integer = 0

  Public Sub New()

    InitializeComponent()

    ' Both combos get the same Ja/Nein items and default to "1", the value the Boolean properties
    ' test for yes.
    For Each cbo As Standard.Controls.DevEx.EingabeComboListBox In {cboTransaktion, cboOnlyNew}
      With cbo
        .Clear()
        .AddItem(1, "Ja")
        .AddItem(0, "Nein")
        .Value = "1"
      End With
    Next

  End Sub

  ''' <summary>
  ''' Must be set before the form is shown, because RefreshDesign reads it only on Shown.
  ''' </summary>
  Public Property MaxIndex As Integer
    Get
      Return _MaxIndex
    End Get
    Set(value As Integer)
      _MaxIndex = value
    End Set
  End Property

  Public ReadOnly Property Index_Start As Integer
    Get
      Return IndexBegrenzt(txtIndexStart.Value)
    End Get
  End Property
  Public ReadOnly Property Index_Ende As Integer
    Get
      Return IndexBegrenzt(txtIndexEnd.Value)
    End Get
  End Property

  Public ReadOnly Property UseTransaktion As Boolean
    Get
      Return CStr(cboTransaktion.Value) = "1"
    End Get
  End Property

  Public Property OnlyNew As Boolean
    Get
      Return CStr(cboOnlyNew.Value) = "1"
    End Get
    Set(value As Boolean)
      cboOnlyNew.Value = If(value = True, "1", "0")
    End Set
  End Property

  Public Property OnlyNewEnabled As Boolean
    Get
      Return Not cboOnlyNew.IsReadOnly
    End Get
    Set(value As Boolean)
      cboOnlyNew.IsReadOnly = Not value
    End Set
  End Property

  ''' <summary>
  ''' Clamps the text to 0..MaxIndex, and non-numeric text gives 0; with MaxIndex 500, "-3" gives 0
  ''' and "700" gives 500.
  ''' </summary>
  Private Function IndexBegrenzt(sWert As String) As Integer
    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(sWert) Then
      If CInt(sWert) < 0 Then
        Return 0
      ElseIf CInt(sWert) > _MaxIndex Then
        Return _MaxIndex
      Else
        Return CInt(sWert)
      End If

    Else
      Return 0
    End If
  End Function

  Private Sub RefreshDesign()

    Dim sMax As String = ""
    sMax = _MaxIndex.ToString
    ' German grouping starts at four digits, so 12345 shows as "12.345".
    If _MaxIndex >= 1000 Then
      sMax = _MaxIndex.ToString("0,0", System.Globalization.CultureInfo.CreateSpecificCulture("de-DE"))
    End If

    txtIndexStart.Value = 0
    txtIndexEnd.Value = _MaxIndex
    lblHinweis.Text = "Hinweis: Die erste Beobachtung hat den Index 0, die letzte Beobachtung den Index " & sMax & "."
  End Sub

  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

    If txtIndexStart.Value.Trim = "" OrElse txtIndexEnd.Value.Trim = "" Then
      clsTaskDialog.ZeigeMeldung(Me, "Index fehlt", "Bitte geben Sie den Start-Index und den Ende-Index an.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
      If txtIndexStart.Value.Trim = "" Then
        txtIndexStart.Focus()
      Else
        txtIndexEnd.Focus()
      End If
      Exit Sub
    End If

    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtIndexStart.Value) Then
      ' The start is compared raw but the end is clamped: with start 600, end 900 and MaxIndex
      ' 500, the check fails because 600 > 500.
      If CInt(txtIndexStart.Value) > Index_Ende() Then
        clsTaskDialog.ZeigeMeldung(Me, "Ungültiger Index", "Der Start-Index darf nicht größer sein als der Ende-Index." & vbNewLine & vbNewLine & "Der höchste Index dieser Datei ist " & _MaxIndex.ToString("N0", System.Globalization.CultureInfo.CreateSpecificCulture("de-DE")) & "." _
                                   , Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        txtIndexStart.Focus()
        Exit Sub
      End If
    End If

    DialogResult = DialogResult.OK
    Me.Close()

  End Sub

  ''' <summary>
  ''' Runs on Shown rather than in the constructor, so the fields use the MaxIndex the caller set
  ''' after construction.
  ''' </summary>
  Private Sub frmXMLSplitter_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    RefreshDesign()
  End Sub

End Class
End Namespace
