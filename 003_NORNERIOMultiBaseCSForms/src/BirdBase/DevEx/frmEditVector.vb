' Dialog for entering a distance and a direction. The distance lives in Vector_Meter as whole
' metres and is shown either in metres or in kilometres with a comma decimal, depending on an
' application setting. Edits flow back through the ValueChanged handler, which _LoadInProgress
' mutes while Shown fills the field. The direction is read on demand from the combo text, either
' as a number or as an eRichtung name. OK sets DialogResult.OK only after both fields pass
' validation.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS

Namespace BirdBase.DevEx
	Public Class frmEditVector
		Private Const cAppTitle As String = "MultiBaseCS"

#Region "Felder"

		Private _App As clsApplication = Nothing

		''' <summary>
		''' Während die Werte des Dialogs geladen werden, ist _LoadInProgress
		''' auf True gesetzt. Durch diese Variable werden Events unterdrückt.
		''' </summary>
		Private _LoadInProgress As Boolean = True

#End Region

#Region "Eigenschaften"

		Public Property Vector_Meter As Integer = 0

		''' <summary>
		''' -999 is the value Vector_Grad returns when the text is neither a number nor an eRichtung
		''' name.
		''' </summary>
		Private ReadOnly Property IsVectorGradValid As Boolean
			Get
				If Vector_Grad = -999 Then Return False

				Return True
			End Get
		End Property

		Public Property Vector_Grad As Integer
			Get
				If Not clsGlobalFunctions.IsNumber(txtVectorGrad.Value) Then
					Dim aDirectionValues As Array = System.Enum.GetValues(GetType(clsFunctions.eRichtung))

					For Each iValue As clsFunctions.eRichtung In aDirectionValues
						' Names match case-insensitively and ignore surrounding spaces; the match
						' returns the enum's integer value.
						If txtVectorGrad.Value.Trim.ToLower = iValue.ToString.Trim.ToLower Then Return iValue
					Next

					Return -999
				Else
					Dim iDirectionValue As Integer = CInt(txtVectorGrad.Value)

					' Values above 180 wrap to the negative side, e.g. 270 becomes -180 + 90 =
					' -90; negative values pass through unchanged, and the OK handler rejects
					' those below -180.
					If iDirectionValue > 180 Then iDirectionValue = -180 + (iDirectionValue - 180)

					Return iDirectionValue
				End If
			End Get
			Set(ByVal Value As Integer)
				txtVectorGrad.Value = CStr(Value)
			End Set
		End Property

#End Region

#Region "Konstruktoren"

		Public Sub New(ByVal Application As clsApplication)
			' Aufruf erforderlich.
			InitializeComponent()

			' Initialisierung nach dem Aufruf InitializeComponent() hinzufügen.
			_App = Application

			With txtVectorGrad
				.Clear()

				Dim aDirectionValues As Array = System.Enum.GetValues(GetType(clsFunctions.eRichtung))

				For Each directionValue As clsFunctions.eRichtung In aDirectionValues
					' Each enum member becomes an item whose value is its integer and whose text
					' is its name, so a picked item can be parsed back by name in Vector_Grad.
					.AddItem(CInt(directionValue), directionValue.ToString, "", Nothing)
				Next
			End With
		End Sub

#End Region

		Private Sub RefreshVectorMeter()
			_LoadInProgress = True

			If Not _App.Optionen.BirdBaseSettings.IsShowVectorAsMeter Then
				itemVectorMeter.Text = "&Entfernung (km)"
				txtVectorMeter.AllowedChars = "0123456789,"
				' 1500 m is shown as "1,5"; replacing the dot keeps a comma decimal whatever the
				' current culture, matching AllowedChars.
				txtVectorMeter.Value = (Vector_Meter / 1000).ToString.Replace(".", ",")
			Else
				itemVectorMeter.Text = "&Entfernung (m)"
				txtVectorMeter.AllowedChars = "0123456789"
				txtVectorMeter.Value = CStr(Vector_Meter)
			End If

			_LoadInProgress = False
		End Sub

		Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
			If Not clsGlobalFunctions.IsNumber(txtVectorMeter.Value) Then
				clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Entfernung", "Das Feld für die Entfernung enthält keine gültige Angabe.", cAppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
				Exit Sub
			End If

			If Not Me.IsVectorGradValid Then
				clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Richtung", "Das Feld für die Richtung enthält keine gültige Angabe.", cAppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
				Exit Sub
			End If

			Dim gradZahl As Integer = Vector_Grad

			' This range check runs after the sentinel check, so -999 never reaches it.
			If gradZahl < -180 Or gradZahl > 180 Then
				clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Richtung", "Das Feld für die Richtung enthält keine gültige Angabe.", cAppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
				Exit Sub
			End If

			DialogResult = Windows.Forms.DialogResult.OK
			Me.Close()
		End Sub

		Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
			DialogResult = Windows.Forms.DialogResult.Cancel
			Me.Close()
		End Sub

#Region "Validierungsfunktionen"

		Private Sub txtVectorMeter_ValueChanged(ByVal Sender As Object) Handles txtVectorMeter.ValueChanged
			If _LoadInProgress Then Exit Sub

			If clsGlobalFunctions.IsNumber(txtVectorMeter.Value) Then
				If Not _App.Optionen.BirdBaseSettings.IsShowVectorAsMeter Then
					' "1,5" parses as 1.5 and is stored as 1500 metres; non-numeric text resets
					' the value to 0.
					Vector_Meter = CInt(clsGlobalFunctions.CDbl_DE(txtVectorMeter.Value) * 1000)
				Else
					Vector_Meter = CInt(txtVectorMeter.Value)
				End If
			Else
				Vector_Meter = 0
			End If
		End Sub

#End Region

		Private Sub frmEditVector_Shown(sender As Object, e As EventArgs) Handles Me.Shown
			RefreshVectorMeter()

			' Clears any selection in the direction field, then gives focus to the distance field
			' with its text selected so typing replaces it.
			txtVectorGrad.SelectText(0, 0)
			txtVectorGrad.Refresh()

			txtVectorMeter.Focus()
			txtVectorMeter.SelectAll()
			txtVectorMeter.Focus()
		End Sub

	End Class
End Namespace
