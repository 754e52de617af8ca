' Declares the SOAP contract of a license web service together with two reply types.
' MBCS_User_License_Data and MBCS_Session_License_Data are the structured results of HasLicense
' and Session_LogIn. MBCS_User_License holds one shared, read-only clsSoapVertrag that lists each
' operation by name, result type and its named, typed parameters in a fixed sequence. The contract
' is built once when the type is first used and the class itself cannot be instantiated.
Imports NORNERIO.Standard.BaseClasses

Namespace Vertraege
  ''' <summary>
  ''' XmlType places this type in the service's XML namespace, so the XmlSerializer maps elements of
  ''' that namespace onto it.
  ''' </summary>
  <Serializable(), System.Xml.Serialization.XmlType(Namespace:="https://license.example/MBCS_User_License/v3/MBCS_User_License.asmx")>
  Public Class MBCS_User_License_Data
    ''' <summary>
    ''' Property names must equal the element names in the reply, since the XmlSerializer maps by
    ''' name; renaming one leaves it at its default value.
    ''' </summary>
    Public Property AppRights As String
    Public Property ValidMonth As Integer
    Public Property ValidYear As Integer
    Public Property HasLicense As Boolean
    Public Property ErrorCode As Integer
    Public Property IsUnlimited As Boolean
  End Class

  ''' <summary>
  ''' Same shape as the user data, but with ID_Session and ID_Owner instead of IsUnlimited;
  ''' ID_Session shares its name with the parameter of Session_Renew and Session_LogOff.
  ''' </summary>
  <Serializable(), System.Xml.Serialization.XmlType(Namespace:="https://license.example/MBCS_User_License/v3/MBCS_User_License.asmx")>
  Public Class MBCS_Session_License_Data
    Public Property AppRights As String
    Public Property ValidMonth As Integer
    Public Property ValidYear As Integer
    Public Property HasLicense As Boolean
    Public Property ErrorCode As Integer
    Public Property ID_Session As Integer
    Public Property ID_Owner As Integer
  End Class

  Friend NotInheritable Class MBCS_User_License
    ''' <summary>
    ''' Address and namespace hold the same text but are passed to clsSoapVertrag as separate
    ''' arguments.
    ''' </summary>
    Friend Const Adresse As String = "https://license.example/MBCS_User_License/v3/MBCS_User_License.asmx"
    Friend Const Namensraum As String = "https://license.example/MBCS_User_License/v3/MBCS_User_License.asmx"

    ''' <summary>
    ''' Every operation takes AccessToken first; all but HasLicense take AppType second, while
    ''' HasLicense puts GUID_Application between them. Results range from Boolean and Integer to
    ''' String(), DataSet and the two data classes above.
    ''' </summary>
    Friend Shared ReadOnly Vertrag As New clsSoapVertrag(Adresse, Namensraum,
      New clsSoapOperation("ExclusiveUserName", GetType(String),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("DataBaseName", GetType(String))),
        New clsSoapOperation("Import_Start", GetType(Boolean),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("OSUserName", GetType(String)),
          New clsSoapParameter("DataBaseName", GetType(String))),
        New clsSoapOperation("Import_Stop", GetType(Boolean),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("DataBaseName", GetType(String))),
        New clsSoapOperation("Import_CanStart", GetType(Boolean),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("OSUserName", GetType(String)),
          New clsSoapParameter("DataBaseName", GetType(String))),
        New clsSoapOperation("Import_Renew", GetType(Boolean),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("OSUserName", GetType(String)),
          New clsSoapParameter("DataBaseName", GetType(String))),
        New clsSoapOperation("HasImport", GetType(Boolean),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("DataBaseName", GetType(String))),
        New clsSoapOperation("Messages_Get", GetType(String()),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("DataBaseName", GetType(String))),
        New clsSoapOperation("Message_Add", GetType(Integer),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("DataBaseName", GetType(String)),
          New clsSoapParameter("Message", GetType(String)),
          New clsSoapParameter("ValidMinutes", GetType(Integer))),
        New clsSoapOperation("GetUserDataset", GetType(DataSet),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer))),
        New clsSoapOperation("Session_LogOff", GetType(Boolean),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("ID_Session", GetType(Integer))),
        New clsSoapOperation("Session_Renew", GetType(Boolean),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("ID_Session", GetType(Integer)),
          New clsSoapParameter("DataBaseName", GetType(String)),
          New clsSoapParameter("DataBaseUserName", GetType(String)),
          New clsSoapParameter("IsExclusive", GetType(Boolean))),
        New clsSoapOperation("Session_LogIn", GetType(MBCS_Session_License_Data),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("MaschineName", GetType(String)),
          New clsSoapParameter("OSUserName", GetType(String))),
        New clsSoapOperation("Licenses_Count", GetType(Integer),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer))),
        New clsSoapOperation("Licenses_Used", GetType(Integer),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer))),
        New clsSoapOperation("Licenses_ValidTo", GetType(String),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer))),
        New clsSoapOperation("HasLicense", GetType(MBCS_User_License_Data),
          New clsSoapParameter("AccessToken", GetType(String)),
          New clsSoapParameter("GUID_Application", GetType(String)),
          New clsSoapParameter("AppType", GetType(Integer)),
          New clsSoapParameter("MaschineName", GetType(String))))

    ''' <summary>
    ''' Private, since only the shared contract is used.
    ''' </summary>
    Private Sub New()
    End Sub

  End Class
End Namespace
