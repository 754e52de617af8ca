''' <summary>
''' Carries two Boolean flags that callers set and read; the constructor starts both at False.
''' </summary>
Public Class clsApplication_Tags

    Sub New()
        Me.SearchOrte_Reload_Data = False
        Me.BeobachtungenList_ShowInfo_SubQuery = False
    End Sub
    Property SearchOrte_Reload_Data As Boolean
    Property BeobachtungenList_ShowInfo_SubQuery As Boolean

End Class
