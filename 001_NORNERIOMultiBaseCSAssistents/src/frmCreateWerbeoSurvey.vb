''' <summary>
''' Modal dialog that collects a survey name and description and reports the user's choice through
''' DialogResult, so callers read both properties after ShowDialog returns OK.
''' </summary>
Public Class frmCreateWerbeoSurvey
#Region "Konstruktor"
	Public Sub New()

		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

	End Sub
#End Region

#Region "Eigenschaften"
	Public Property SurveyName As String
		Get
			' Trimmed only on read, so a value set with surrounding spaces reads back shortened.
			Return txtSurveyName.Value.Trim
		End Get
		Set(value As String)
			txtSurveyName.Value = value
		End Set
	End Property
	Public Property SurveyDescription As String
		Get
			Return txtSurveyDescription.Value.Trim
		End Get
		Set(value As String)
			txtSurveyDescription.Value = value
		End Set
	End Property
#End Region

#Region "Methoden"
	Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
		' Setting DialogResult before closing is what ShowDialog returns to the caller.
		DialogResult = Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
		DialogResult = Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
#End Region

End Class
