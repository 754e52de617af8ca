Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

''' <summary>
''' One ring (ring number and centre) of the BatBase recapture history: ringing year and period,
''' the years with recaptures and the first non-empty descriptive values.
''' </summary>
Friend Class clsBatBaseWiederfundHistorieData
    Property Ringnummer As String = ""
    Property Zentrale As String = ""
    Property Art_Wissenschaftlich As String = ""
    Property Geschlecht As String = ""
    Property AlterBeiBeringung As String = ""
    Property Beringung As Integer = 0
    Property BeringungZeitraum As eBatBaseZeitraum = eBatBaseZeitraum.Sommer_und_Winter
    Property Wiederfunde As New List(Of Integer)
    Property CoFaktoren As New Dictionary(Of String, String)

    ReadOnly Property GeschlechtCSVText As String
        Get
            Return Geschlecht.Replace("""", """""")
        End Get
    End Property

    ReadOnly Property AlterBeiBeringungCSVText As String
        Get
            Return AlterBeiBeringung.Replace("""", """""")
        End Get
    End Property
End Class
