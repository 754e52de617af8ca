' Describes a SOAP service contract. Its address and namespace constants feed one shared
' clsSoapVertrag listing two operations: CountMeldungen, which returns an Integer for an
' eWorkStatus, and MeldungFromServerByGUID, which returns a DataSet for two strings. The private
' constructor prevents instantiation.
Imports NORNERIO.Standard.BaseClasses

Namespace Vertraege
    Friend NotInheritable Class MBCS_BirdBase
        Private Sub New()
        End Sub

        Friend Const Adresse As String = "https://service.example/MBCS_BirdBase.asmx"
        Friend Const Namensraum As String = "https://service.example/MBCS_BirdBase.asmx"

        Friend Shared ReadOnly Vertrag As New clsSoapVertrag(MBCS_BirdBase.Adresse, MBCS_BirdBase.Namensraum,
                    New clsSoapOperation() { _
                        New clsSoapOperation("CountMeldungen", GetType(Integer), New clsSoapParameter() {New clsSoapParameter("ID_Status", GetType(eWorkStatus))}),
                        New clsSoapOperation("MeldungFromServerByGUID", GetType(DataSet), New clsSoapParameter() {New clsSoapParameter("GUID_Meldung", GetType(String)), New clsSoapParameter("RingnummerText", GetType(String))
                        })
                    })

    End Class
End Namespace
