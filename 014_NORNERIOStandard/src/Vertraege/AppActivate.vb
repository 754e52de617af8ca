' Holds one shared, read-only description of a SOAP service contract: an endpoint address, an XML
' namespace and four operations. Each operation is given by name, result type and an ordered list
' of named, typed parameters. Nothing here sends a request; the contract and both constants are
' exposed as Friend members for the rest of the assembly. The contract is built once, on first
' use, and the class can neither be instantiated nor derived from.
Namespace Vertraege
    Friend NotInheritable Class AppActivate
        ''' <summary>
        ''' Private and empty so no instance can be created; every member is Shared or Const and is
        ''' reached through the class name.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' This is the endpoint the contract is bound to. As a Const, its value is compiled into
        ''' each place in the assembly that uses it.
        ''' </summary>
        Friend Const Adresse As String = "https://service.vendor.example/AppActivate_V4.asmx"
        ''' <summary>
        ''' Namensraum holds the same text as Adresse, but the two are separate constants, so
        ''' changing one leaves the other unchanged.
        ''' </summary>
        Friend Const Namensraum As String = "https://service.vendor.example/AppActivate_V4.asmx"
#Disable Warning BC42502 ' SOAP-Attributbeschreibung, Die Eigenschaft "ParameterName" kann nicht festgelegt werden. Elemente, deren Name nicht gültig ist (z. B. "a:123"), werden ignoriert.
        ''' <summary>
        ''' Built by the type initializer before Vertrag is first read; ReadOnly fixes the
        ''' reference, not the object's contents. Of the four operations, ImportLicenseData takes
        ''' six strings and GetLicenseData takes only GUID_License, and both have a String result.
        ''' AppActivateEx and AppActivate return Boolean, and AppActivate's ten parameters are
        ''' exactly the first ten of AppActivateEx's thirteen, in the same order, with AppID the
        ''' only Integer. Because the two lists are separate arrays, an edit to a shared parameter
        ''' must be made in both.
        ''' </summary>
        Friend Shared ReadOnly Vertrag As New BaseClasses.clsSoapVertrag(
            Adresse:=Adresse,
            Namensraum:=Namensraum,
             New BaseClasses.clsSoapOperation() {
                New BaseClasses.clsSoapOperation(
                    Name:="ImportLicenseData",
                    ErgebnisTyp:=GetType(String),
                     New BaseClasses.clsSoapParameter() {
                        New BaseClasses.clsSoapParameter(
                            Name:="GUID_License",
                            Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(
                            Name:="DBHost",
                            Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(
                            Name:="DBDataBase",
                            Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(
                            Name:="DBInstance",
                            Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(
                            Name:="DBCheckSumme",
                            Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(
                            Name:="DBCheckSummeCluster",
                            Typ:=GetType(String))
                        }
                        ),
                New BaseClasses.clsSoapOperation(
                    Name:="GetLicenseData",
                    ErgebnisTyp:=GetType(String),
                      New BaseClasses.clsSoapParameter() {
                        New BaseClasses.clsSoapParameter(
                            Name:="GUID_License",
                            Typ:=GetType(String))
                        }
                        ),
                New BaseClasses.clsSoapOperation(
                    Name:="AppActivateEx",
                    ErgebnisTyp:=GetType(Boolean),
                    New BaseClasses.clsSoapParameter() {
                        New BaseClasses.clsSoapParameter(Name:="CDKey", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="Vorname", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="Nachname", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="Organisation", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="AppID", Typ:=GetType(Integer)),
                        New BaseClasses.clsSoapParameter(Name:="IPAdresse", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="Hostname", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="MaschineCode", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="MACAdresse", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="CPUID", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="Domain", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="UserName", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="MachineName", Typ:=GetType(String))
                        }
                        ),
                New BaseClasses.clsSoapOperation(
                    Name:="AppActivate",
                    ErgebnisTyp:=GetType(Boolean),
                     New BaseClasses.clsSoapParameter() {
                        New BaseClasses.clsSoapParameter(Name:="CDKey", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="Vorname", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="Nachname", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="Organisation", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="AppID", Typ:=GetType(Integer)),
                        New BaseClasses.clsSoapParameter(Name:="IPAdresse", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="Hostname", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="MaschineCode", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="MACAdresse", Typ:=GetType(String)),
                        New BaseClasses.clsSoapParameter(Name:="CPUID", Typ:=GetType(String))
                        }
                        )
            })
#Enable Warning BC42502 ' SOAP-Attributbeschreibung, Die Eigenschaft "ParameterName" kann nicht festgelegt werden. Elemente, deren Name nicht gültig ist (z. B. "a:123"), werden ignoriert.
    End Class
End Namespace
