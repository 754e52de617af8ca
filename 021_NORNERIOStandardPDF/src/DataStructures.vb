''' <summary>
''' Plain data holders for an invoice-style document: header dates and references, a recipient
''' address, the issuing company's details, and priced line items. Every string property starts
''' empty rather than Nothing. RechnungItem stores only a gross unit price, a quantity and a tax
''' rate, and derives every net, tax and total figure from them on each read.
''' </summary>
Public Class LogoText
    Public Property Rechnungsdatum As String = ""
    Public Property Lieferdatum As String = ""
    Public Property Angebotsdatum As String = ""
    Public Property Bearbeiter As String = ""
    Public Property Aktenzeichen As String = ""
    Public Property Datum As String = ""
    Public Property UmStID As String = ""
End Class

Public Class Adress
    Public Property Anrede As String = ""
    Public Property Vorname As String = ""
    Public Property Nachname As String = ""
    Public Property Firma As String = ""
    Public Property Abteilung As String = ""
    Public Property Adresse As String = ""
    Public Property PLZ As String = ""
    Public Property Ort As String = ""
End Class
Public Class Firma
    Public Property Firma As String = ""
    ''' <summary>The company name under the name the footer uses; the same value as <see cref="Firma"/>.</summary>
    Public Property Name As String
        Get
            Return Firma
        End Get
        Set(value As String)
            Firma = value
        End Set
    End Property
    Public Property Adresse As String = ""
    Public Property PLZ As String = ""
    Public Property Ort As String = ""
    Public Property SteuerNr As String = ""
    Public Property UmStID As String = ""
    Public Property Bank_Name As String = ""
    Public Property Bank_BIC As String = ""
    Public Property Bank_IBAN As String = ""
    Public Property Telefon As String = ""
    Public Property eMail As String = ""
    Public Property Webseite As String = ""
    Public Property Registergericht As String = ""
    Public Property Registernummer As String = ""
    ''' <summary>
    ''' Unlike the string properties, this list has no initializer, so it is Nothing until a caller
    ''' assigns one.
    ''' </summary>
    Public Property Geschaeftsfuehrer As List(Of String)
    Public Property Logo() As Drawing.Image = Nothing
End Class


Public Class RechnungItem
    Public Property Bezeichnung As String = ""
    Public Property Beschreibung As String = ""
    Public Property Anzahl As Double = 0

    ''' <summary>
    ''' A whole percent, for example 19 for 19%.
    ''' </summary>
    Public Property Steuersatz As Integer = 0
    Public Property EinzelBrutto As Double = 0

    Public ReadOnly Property EinzelNetto As Double
        Get
            ' VB's / operator always divides in floating point, so 19 / 100 gives 0.19, not 0.
            ' With a gross price of 119 and a rate of 19, this gives 119 / 1.19 = 100.
            Return EinzelBrutto / (1 + Me.Steuersatz / 100)
        End Get
    End Property
    Public ReadOnly Property EinzelSteuer As Double
        Get
            Return EinzelBrutto - EinzelNetto
        End Get
    End Property

    Public ReadOnly Property GesamtNetto As Double
        Get
            ' The rate is applied to the gross total here, not by multiplying EinzelNetto. With a
            ' price of 119, a quantity of 3 and a rate of 19, the gross total is 357 and the net
            ' total is 300.
            Return GesamtBrutto / (1 + Me.Steuersatz / 100)
        End Get
    End Property

    Public ReadOnly Property GesamtBrutto As Double
        Get
            Return EinzelBrutto * Anzahl
        End Get
    End Property
    Public ReadOnly Property GesamtSteuer As Double
        Get
            Return GesamtBrutto - GesamtNetto
        End Get
    End Property

End Class
