''' <summary>
''' Carries an owner ID and five Boolean Allow flags; the constructor starts the ID at 0 and every
''' flag at False, so each flag stays off until a caller sets it.
''' </summary>
Public Class clsApplication_UserRights
    Sub New()
        Me.ID_Owner = 0
        Me.AllowOtherSQLConnection = False
        Me.AllowLockItems = False
        Me.AllowEditFFHOrte = False
        Me.AllowEditBatBaseOrte = False
        Me.AllowEditBirdBaseOrte = False
    End Sub
    Property ID_Owner As Integer
    Property AllowOtherSQLConnection As Boolean
    Property AllowLockItems As Boolean
    Property AllowEditFFHOrte As Boolean
    Property AllowEditBatBaseOrte As Boolean
    Property AllowEditBirdBaseOrte As Boolean

End Class
