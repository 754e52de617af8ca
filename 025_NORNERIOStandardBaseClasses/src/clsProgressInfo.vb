Imports System.Drawing

''' <summary>
''' Title, InfoText und die Vorwerte je Vorgang
''' </summary>
''' <remarks>
''' Die Texte Title, InfoText und FooterText sind nie Nothing. Die Vorwerte sind standardmäßig belegt:
''' 0/100/0/1, beim Master ebenso.
''' </remarks>
Public Class clsProgressInfo

    ''' <summary>
    ''' The setters turn Nothing into "", so these texts are never Nothing. The checker's
    ''' Beschreibung trims Info texts without a check.
    ''' </summary>
    Private _Title  As String = ""
    Private _InfoText As String = ""
    Private _FooterText As String = ""
    ''' <summary>
    ''' Setting Nothing gives "" rather than this default question.
    ''' </summary>
    Private _CancelFrage As String = "Möchten Sie den aktuellen Vorgang abbrechen?"

    ''' <summary>
    ''' Titel
    ''' </summary>
    Public Property Title As String
        Get
            Return _Title
        End Get
        Set(ByVal Value As String)
            _Title = If(Value, "")
        End Set
    End Property

    ''' <summary>
    ''' Erklärungstext
    ''' </summary>
    Public Property InfoText As String
        Get
            Return _InfoText
        End Get
        Set(ByVal Value As String)
            _InfoText = If(Value, "")
        End Set
    End Property


    ''' <summary>
    ''' Fußzeilentext
    ''' </summary>
    Public Property FooterText As String
        Get
            Return _FooterText
        End Get
        Set(ByVal Value As String)
            _FooterText = If(Value, "")
        End Set
    End Property

    ''' <summary>
    ''' Die Rückfrage beim Abbrechen
    ''' </summary>
    Public Property CancelFrage As String
        Get
            Return _CancelFrage
        End Get
        Set(ByVal Value As String)
            _CancelFrage = If(Value, "")
        End Set
    End Property


    ''' <summary>
    ''' There is no range check here. Value may lie outside MinValue..MaxValue, and MaxValue
    ''' need not exceed MinValue.
    ''' </summary>
    Public Property MinValue                                          As Integer = 0
    Public Property MaxValue                                          As Integer = 100
    Public Property Value As Integer = 0
    Public Property Increment As Integer = 1
    ''' <summary>
    ''' The master values have their own defaults of 0/100/0/1, independent of the task values.
    ''' </summary>
    Public Property MinValueMaster                                    As Integer = 0
    Public Property MaxValueMaster                                    As Integer = 100
    Public Property ValueMaster                                       As Integer = 0
    Public Property IncrementMaster                                   As Integer = 1

    Public Property IsWithMaster As Boolean = False
    Public Property IsWithLogs As Boolean = False
    Public Property IsShowMarquee As Boolean = False
    Public Property IsShowPercent As Boolean = True
    Public Property IsShowFooterText As Boolean = False
    Public Property IsShowStatusImage As Boolean = False
    Public Property StatusImage As Image = Nothing
    ''' <summary>Ob der Vorgang abgebrochen werden darf</summary>
    Public Property AllowCancel As Boolean = True

    Public Sub New()
    End Sub

End Class
