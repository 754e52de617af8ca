Imports System.Reflection
Imports System.Xml.Linq
Imports NORNERIO.Standard.BaseClasses

''' <summary>
''' The MBCS service configuration (Config.xml), written from the service's calls: the settings of
''' the whole run and one clsMBCSServiceItem per database. Each element is named after the member
''' it sets; a list member takes one element per entry:
''' &lt;MBCS_Service&gt;&lt;Log_LogData&gt;True&lt;/Log_LogData&gt;...&lt;Proxy&gt;&lt;ProxyType&gt;...&lt;/Proxy&gt;
''' &lt;Database&gt;&lt;ConnectionString&gt;...&lt;/ConnectionString&gt;&lt;DoWork_UpdateTableVersion&gt;True&lt;/DoWork_UpdateTableVersion&gt;
''' &lt;UserSQL&gt;...&lt;/UserSQL&gt;&lt;/Database&gt;&lt;/MBCS_Service&gt;
''' </summary>
Public Class clsMBCSServiceItems

    Public Property ServiceItems As New List(Of clsMBCSServiceItem)
    Public Property ProxyProperties As New clsProxyProperties
    Public Property Log_LogData As Boolean = True
    Public Property Log_LogErrors As Boolean = True
    Public Property Error_SendMail As Boolean = False
    Public Property Error_SendMail_EMail As String = ""
    Public Property Error_SendMail_Sender As String = ""
    Public Property Common_Datenpflege As Boolean = False
    Public Property Common_Datenpflege_Indizes As Boolean = False
    Public Property Common_Datenpflege_ReduceTransactionProtokoll As Boolean = False
    Public Property Common_UpdateRefLists As Boolean = False
    Public Property Common_UpdateTableVersion As Boolean = False

    ''' <summary>
    ''' Empties the list and reads it again from XMLFile; False when the file is missing. A file that can't be read
    ''' throws its error to the caller, which logs it.
    ''' </summary>
    Public Function ReadDataFromXML(XMLFile As String) As Boolean
        ServiceItems.Clear()
        If XMLFile.Trim = "" OrElse Not IO.File.Exists(XMLFile) Then Return False
        Try
            For Each oElement In XDocument.Load(XMLFile).Root.Elements
                Select Case oElement.Name.LocalName
                    Case "Database"
                        Dim oItem As New clsMBCSServiceItem
                        SetMembers(oItem, oElement)
                        ServiceItems.Add(oItem)
                    Case "Proxy"
                        SetMembers(ProxyProperties, oElement)
                    Case Else
                        SetMember(Me, oElement)
                End Select
            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Shared Sub SetMembers(Target As Object, Parent As XElement)
        For Each oElement In Parent.Elements
            SetMember(Target, oElement)
        Next
    End Sub

    Private Shared Sub SetMember(Target As Object, oElement As XElement)
        Dim oMember = Target.GetType.GetMember(oElement.Name.LocalName, BindingFlags.Public Or BindingFlags.Instance).FirstOrDefault
        Dim oField = TryCast(oMember, FieldInfo), oProperty = TryCast(oMember, PropertyInfo)
        If oField Is Nothing AndAlso oProperty Is Nothing Then Return
        Dim oType = If(oField IsNot Nothing, oField.FieldType, oProperty.PropertyType)
        If oType.IsGenericType AndAlso oType.GetGenericTypeDefinition Is GetType(List(Of )) Then
            Dim oList = If(oField IsNot Nothing, oField.GetValue(Target), oProperty.GetValue(Target))
            oList.Add(ToValue(oType.GetGenericArguments(0), oElement.Value))
        ElseIf oField IsNot Nothing Then
            oField.SetValue(Target, ToValue(oType, oElement.Value))
        ElseIf oProperty.CanWrite Then
            oProperty.SetValue(Target, ToValue(oType, oElement.Value))
        End If
    End Sub

    Private Shared Function ToValue(oType As Type, sValue As String) As Object
        Dim oBase = If(Nullable.GetUnderlyingType(oType), oType)
        If oBase IsNot oType AndAlso sValue.Trim = "" Then Return Nothing
        If oBase.IsEnum Then Return [Enum].Parse(oBase, sValue.Trim, True)
        Return Convert.ChangeType(sValue, oBase, Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
