''' <summary>
''' One quality-check entry. Unset fields keep their defaults: empty string, 0, or Nothing for the
''' date.
''' </summary>
Public Class clsREST_Artenfinder_QSItem

    ''' <summary>
    ''' Datum der Qualitätssicherung
    ''' </summary>
    Public Property datum As DateTime? = Nothing

    ''' <summary>
    ''' neuer Status nach der QS
    ''' </summary>
    Public Property status_aenderung As String = ""

    ''' <summary>
    ''' ID des Experten
    ''' </summary>
    Public Property experte_uid As Integer = 0

    ''' <summary>
    ''' Name des Experten
    ''' </summary>
    Public Property experte_name As String = ""


End Class
