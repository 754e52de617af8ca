' Holds one log or validation entry for a single field value, tied to its row either by a string
' key or by a row number.
Namespace Components
Public Class clsLogItem
	Public Property RowKey As String = ""
	Public Property RowNum As Integer = 0

	Public Property FieldCaption As String = ""
	Public Property FieldValue As String = ""
	Public Property ErrorMsg As String = ""
	Public Property StatusCode As Integer = 0
	''' <summary>
	''' Defaults to True, so an entry counts as an error unless the caller passes False.
	''' </summary>
	Public Property IsError As Boolean = True

	Public Sub New(sRowKey As String, sFieldCaption As String, sFieldValue As String, sErrorMsg As String, Optional StatusCode As Integer = 0, Optional IsError As Boolean = True)
		Me.RowKey = sRowKey
		RowNum = 0
		FieldCaption = sFieldCaption
		FieldValue = sFieldValue
		ErrorMsg = sErrorMsg
		Me.StatusCode = StatusCode
		Me.IsError = IsError
	End Sub

	''' <summary>
	''' Row-number variant; RowKey is set to "" here, mirroring the key constructor, which sets
	''' RowNum to 0.
	''' </summary>
	Public Sub New(lRowNum As Integer, sFieldCaption As String, sFieldValue As String, sErrorMsg As String, Optional StatusCode As Integer = 0, Optional IsError As Boolean = True)
		RowNum = lRowNum
		RowKey = ""
		FieldCaption = sFieldCaption
		FieldValue = sFieldValue
		ErrorMsg = sErrorMsg
		Me.StatusCode = StatusCode
		Me.IsError = IsError
	End Sub
End Class
End Namespace
