' Plain holder of three strings, each defaulting to empty.
Option Strict On

Public Class clsRingnummerData

       Public Property Zentrale As String = ""

       Public Property Ringserie As String = ""


	Public Property Ringnummer As String = ""

End Class
