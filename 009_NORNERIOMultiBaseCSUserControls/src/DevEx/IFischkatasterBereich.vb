' Defines a Friend contract for objects bound to an application and an Aufnahme: editing flags,
' data refresh, form clearing, validation, and writing and storing the Aufnahme.
Namespace DevEx
    Friend Interface IFischkatasterBereich
        Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Property Aufnahme As NORNERIO.MultiBaseCS.BaseClasses.clsAufnahme
        Property CanEdit As Boolean
        Property IsNeueAufnahme As Boolean
        Property HatBeobachtungen As Boolean

        Sub RefreshData(ReloadCombos As Boolean)

        Function WriteDataToAufnahme() As Boolean
        Function StoreAufnahmeDetails() As Boolean
        ''' <summary>
        ''' Errors is passed ByRef, so an implementation may replace the caller's list, not just add
        ''' to it.
        ''' </summary>
        Function CanStore(ByRef Errors As List(Of String)) As Boolean

        Sub ClearForm()

        Sub CloseCombos()

        Sub RefreshPflichtfelder()

    End Interface

End Namespace
