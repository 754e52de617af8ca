''' <summary>
''' Fehler beim Aufruf einer HTTP-Adresse
''' </summary>
<Serializable>
Public Class HttpAusnahme
    Inherits Exception

    ''' <summary>
    ''' Die aufgerufene Adresse
    ''' </summary>
    Public ReadOnly Property Adresse As String

    Public Sub New(Meldung As String, Adresse As String)
        Me.New(Meldung, Adresse, Nothing)
    End Sub

    Public Sub New(Meldung As String, Adresse As String, Innere As Exception)
        MyBase.New(Meldung, Innere)

        ' Nothing becomes "", so Adresse is never Nothing.
        Me._Adresse = If(Adresse, "")
    End Sub

End Class

''' <summary>
''' Der Web-Server hat mit einem unerwarteten HTTP-Status geantwortet
''' </summary>
<Serializable>
Public Class HttpStatusAusnahme
    Inherits HttpAusnahme

    ''' <summary>
    ''' Der HTTP-Statuscode der Antwort
    ''' </summary>
    Public ReadOnly Property Status As Integer

    ''' <summary>
    ''' Der Textinhalt der Antwort
    ''' </summary>
    Public ReadOnly Property Inhalt As String

    Public Sub New(Meldung As String, Adresse As String, Status As Integer, Inhalt As String)
        MyBase.New(Meldung, Adresse)

        Me._Status = Status
        ' Nothing becomes "", so Inhalt is never Nothing.
        Me._Inhalt = If(Inhalt, "")
    End Sub

End Class

''' <summary>
''' Der Aufruf hat innerhalb der Zeitvorgabe keine Antwort erhalten
''' </summary>
<Serializable>
Public Class HttpZeitueberschreitungAusnahme
    Inherits HttpAusnahme

    ''' <summary>
    ''' Die vorgegebene Zeitüberschreitung in Millisekunden
    ''' </summary>
    Public ReadOnly Property TimeoutMs As Integer

    Public Sub New(Adresse As String, TimeoutMs As Integer, Innere As Exception)
        ' For example, 5000 ms gives "... hat nach 5000 ms keine Antwort erhalten." A Nothing
        ' address is concatenated as empty text.
        MyBase.New("Der Aufruf von " & Adresse & " hat nach " & TimeoutMs & " ms keine Antwort erhalten.", Adresse, Innere)

        Me._TimeoutMs = TimeoutMs
    End Sub

End Class

''' <summary>
''' Fehler beim Aufruf einer SOAP-Operation, entweder technisch oder als
''' Fehlermeldung (Fault) des Dienstes
''' </summary>
<Serializable>
Public Class SoapAusnahme
    Inherits Exception

    ''' <summary>
    ''' Der Name der aufgerufenen Operation
    ''' </summary>
    Public ReadOnly Property Operation As String

    ''' <summary>
    ''' Der HTTP-Statuscode der Antwort
    ''' </summary>
    Public ReadOnly Property HttpStatus As Integer

    ''' <summary>
    ''' VomDienst is True only through the fault constructor. Otherwise all Fault properties are "".
    ''' </summary>
    Public ReadOnly Property VomDienst As Boolean

    Public ReadOnly Property FaultCode As String
    Public ReadOnly Property FaultString As String

    Public ReadOnly Property FaultActor As String
    Public ReadOnly Property FaultDetail As String

    Public Sub New(Meldung As String, Operation As String, HttpStatus As Integer)
        Me.New(Meldung, Operation, HttpStatus, Nothing)
    End Sub

    ''' <summary>
    ''' This constructor is for technical failures where the service sent no fault. Callers can tell
    ''' the two kinds apart through VomDienst.
    ''' </summary>
    Public Sub New(Meldung As String, Operation As String, HttpStatus As Integer, Innere As Exception)
        MyBase.New(Meldung, Innere)

        Me._Operation = If(Operation, "")
        Me._HttpStatus = HttpStatus

        Me._VomDienst = False
        Me._FaultCode = ""
        Me._FaultString = ""
        Me._FaultActor = ""
        Me._FaultDetail = ""
    End Sub

    Public Sub New(Operation As String, HttpStatus As Integer, FaultCode As String, FaultString As String, FaultActor As String, FaultDetail As String)
        ' The exception message is the service's fault string, and there is no inner exception.
        MyBase.New(If(FaultString, ""))

        Me._Operation = If(Operation, "")
        Me._HttpStatus = HttpStatus

        Me._VomDienst = True
        Me._FaultCode = If(FaultCode, "")
        Me._FaultString = If(FaultString, "")
        Me._FaultActor = If(FaultActor, "")
        Me._FaultDetail = If(FaultDetail, "")
    End Sub

End Class

''' <summary>
''' This class adds no data. It exists so catch blocks can treat authorization failures separately
''' from other SOAP errors.
''' </summary>
<Serializable>
Public Class SoapNichtAutorisiertAusnahme
    Inherits SoapAusnahme

    Public Sub New(Meldung As String, Operation As String, HttpStatus As Integer)
        MyBase.New(Meldung, Operation, HttpStatus)
    End Sub

    Public Sub New(Operation As String, HttpStatus As Integer, FaultCode As String, FaultString As String, FaultActor As String, FaultDetail As String)
        MyBase.New(Operation, HttpStatus, FaultCode, FaultString, FaultActor, FaultDetail)
    End Sub

End Class

''' <summary>
''' Der Dienst hat auf eine Operation nicht innerhalb der Zeitvorgabe geantwortet
''' </summary>
<Serializable>
Public Class SoapZeitueberschreitungAusnahme
    Inherits SoapAusnahme

    ''' <summary>
    ''' Die vorgegebene Zeitüberschreitung in Millisekunden
    ''' </summary>
    Public ReadOnly Property TimeoutMs As Integer

    Public Sub New(Operation As String, TimeoutMs As Integer, Innere As Exception)
        ' CInt rounds to even, so 2500 ms shows as 2 seconds, 3500 ms as 4, and 400 ms as 0.
        ' HttpStatus is 0 because no response arrived.
        MyBase.New("Der Dienst hat auf " & Operation & " nicht innerhalb von " & CInt(TimeoutMs / 1000) & " Sekunden geantwortet.", Operation, 0, Innere)

        Me._TimeoutMs = TimeoutMs
    End Sub

End Class
