' Holds one check result: where it was found, what went wrong and how to correct it; every text
' property starts as an empty string.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Public Class clsCheck_MBCS_Item

	Private _ErrorMsgShort As String = ""

	Property CheckGroup As String = ""
	Property TableName As String = ""
	Property KeyFieldName As String = ""
	Property KeyValue As String = ""
	Property ErrorMsg As String = ""
	Property ErrorFieldName As String = ""
	Property ErrorFieldValue As String = ""
	Property KorrekturInfo As String = ""
	Property Type As eCheckMBCSItemType = eCheckMBCSItemType.Fehler

	''' <summary>
	''' Returns the short message trimmed, but falls back to ErrorMsg when it is empty or only
	''' blanks.
	''' </summary>
	Property ErrorMsgShort As String
		Get
			If _ErrorMsgShort.Trim <> "" Then
				Return _ErrorMsgShort.Trim
			Else
				Return ErrorMsg
			End If
		End Get
		Set(value As String)
			_ErrorMsgShort = value
		End Set
	End Property

End Class
