' Dialog that shows a property grid under a two-row Krypton header: Heading and Description map to
' the primary and secondary header texts, and IsDescriptionVisible toggles the secondary row. OK
' sets DialogResult to OK before closing, so ShowDialog callers receive OK.
Namespace Components.Forms
Public Class frmShowProperties
	Public Sub New()
		InitializeComponent()
	End Sub
	Public Property Heading() As String
		Get
			Return Me.KryptonHeaderGroup.ValuesPrimary.Heading
		End Get
		Set(ByVal Value As String)
			Me.KryptonHeaderGroup.ValuesPrimary.Heading = Value
		End Set
	End Property
	Public Property Description() As String
		Get
			Return Me.KryptonHeaderGroup.ValuesSecondary.Heading
		End Get
		Set(ByVal Value As String)
			Me.KryptonHeaderGroup.ValuesSecondary.Heading = Value
		End Set
	End Property
	Public Property IsDescriptionVisible() As Boolean
		Get
			Return Me.KryptonHeaderGroup.HeaderVisibleSecondary
		End Get
		Set(ByVal Value As Boolean)
			Me.KryptonHeaderGroup.HeaderVisibleSecondary = Value
		End Set
	End Property

	Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	''' <summary>
	''' Disposes the property grid explicitly when the form itself is disposed.
	''' </summary>
	Private Sub frmShowTable_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
		Me.PropertyGridEx.Dispose()
	End Sub
End Class
End Namespace
