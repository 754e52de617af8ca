Namespace Components

    ' Members the map windows (006) use on clsLog: an error entry in the daily application log.
    Partial Public Class clsLog

        Public Enum eLogType
            Anwender = 1
            [Error] = 2
        End Enum

        ''' <summary>Writes the error of a method to the application log (AddApplicationLog) under the calling assembly's name.</summary>
        Public Shared Sub LogError(Assembly As Reflection.Assembly, Method As Reflection.MethodBase, Title As String, ex As Exception, Optional LogType As eLogType = eLogType.Error, Optional Info As String = "", Optional Description As String = "")
            clsGlobalFunctions.AddApplicationLog(Assembly.GetName.Name, Method.DeclaringType.Name & "." & Title, LogType.ToString & ": " & ex.Message & If(Info <> "", " (" & Info & ")", ""), Description)
        End Sub

    End Class

End Namespace
