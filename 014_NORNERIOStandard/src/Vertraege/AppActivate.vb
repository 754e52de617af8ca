Namespace Vertraege
    ''' <summary>
    ''' Holds only constants and one shared contract; the private constructor prevents instances, so
    ''' members are used through the class name.
    ''' </summary>
    Friend NotInheritable Class AppActivate
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Endpoint address handed to the contract below as Adresse.
        ''' </summary>
        Friend Const Adresse As String = "https://service.vendor.example/AppActivate_V4.asmx"
        ''' <summary>
        ''' Passed to the contract as the namespace and currently the same string as Adresse, so
        ''' moving the endpoint does not by itself mean the namespace should change too.
        ''' </summary>
        Friend Const Namensraum As String = "https://service.vendor.example/AppActivate_V4.asmx"
#Disable Warning BC42502 ' SOAP-Attributbeschreibung, Die Eigenschaft "ParameterName" kann nicht festgelegt werden. Elemente, deren Name nicht gültig ist (z. B. "a:123"), werden ignoriert.
        ''' <summary>
        ''' Built once when the type is initialised and shared by every caller. ImportLicenseData
        ''' takes six strings and GetLicenseData only the licence GUID, and both return a string.
        ''' AppActivateEx and AppActivate return Boolean. AppActivateEx repeats AppActivate's ten
        ''' parameters in the same order and adds Domain, UserName and MachineName at the end, so
        ''' keep the shared part of both lists aligned when either changes. AppID is the only
        ''' Integer parameter; all others are strings.
        ''' </summary>
        Friend Shared ReadOnly Vertrag As New BaseClasses.clsSoapVertrag(
            Adresse:=Adresse,
            Namensraum:=Namensraum,
             New BaseClasses.clsSoapOperation() {
                New BaseClasses.clsSoapOperation(
                    Name:="ImportLicenseData",
                    Rückgabedatentyp:=GetType(String),
                     New BaseClasses.clsSoapParameter() {
                        New BaseClasses.clsSoapParameter(
                            ParameterName:="GUID_License",
                            Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(
                            ParameterName:="DBHost",
                            Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(
                            ParameterName:="DBDataBase",
                            Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(
                            ParameterName:="DBInstance",
                            Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(
                            ParameterName:="DBCheckSumme",
                            Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(
                            ParameterName:="DBCheckSummeCluster",
                            Parametdatentyp:=GetType(String))
                        }
                        ),
                New BaseClasses.clsSoapOperation(
                    Name:="GetLicenseData",
                    Rückgabedatentyp:=GetType(String),
                      New BaseClasses.clsSoapParameter() {
                        New BaseClasses.clsSoapParameter(
                            ParameterName:="GUID_License",
                            Parametdatentyp:=GetType(String))
                        }
                        ),
                New BaseClasses.clsSoapOperation(
                    Name:="AppActivateEx",
                    Rückgabedatentyp:=GetType(Boolean),
                    Parameter:=New BaseClasses.clsSoapParameter() {
                        New BaseClasses.clsSoapParameter(ParameterName:="CDKey", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="Vorname", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="Nachname", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="Organisation", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="AppID", Parametdatentyp:=GetType(Integer)),
                        New BaseClasses.clsSoapParameter(ParameterName:="IPAdresse", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="Hostname", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="MaschineCode", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="MACAdresse", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="CPUID", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="Domain", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="UserName", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="MachineName", Parametdatentyp:=GetType(String))
                        }
                        ),
                New BaseClasses.clsSoapOperation(
                    Name:="AppActivate",
                    Rückgabedatentyp:=GetType(Boolean),
                     New BaseClasses.clsSoapParameter() {
                        New BaseClasses.clsSoapParameter(ParameterName:="CDKey", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="Vorname", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="Nachname", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="Organisation", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="AppID", Parametdatentyp:=GetType(Integer)),
                        New BaseClasses.clsSoapParameter(ParameterName:="IPAdresse", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="Hostname", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="MaschineCode", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="MACAdresse", Parametdatentyp:=GetType(String)),
                        New BaseClasses.clsSoapParameter(ParameterName:="CPUID", Parametdatentyp:=GetType(String))
                        }
                        )
            })
#Enable Warning BC42502 ' SOAP-Attributbeschreibung, Die Eigenschaft "ParameterName" kann nicht festgelegt werden. Elemente, deren Name nicht gültig ist (z. B. "a:123"), werden ignoriert.
    End Class
End Namespace
