Imports System.Runtime.Serialization

''' <summary>
''' Klasse zur Behandlung von ClassExceptions 
''' </summary>
''' <remarks></remarks>
Public Class clsException
    Inherits Exception

    Public Property DebugInfo As String = ""
    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <param name="message">Nachricht</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <param name="message">Nachricht</param>
    ''' <param name="innerException">Originalmeldung</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <param name="message">Nachricht</param>
    ''' <param name="innerException">Originalmeldung</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal message As String, ByVal innerException As Exception,
                   ByVal DebugInfo As String)
        MyBase.New(message, innerException)
        Me.DebugInfo = DebugInfo
    End Sub

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    ''' <param name="info">SerializationInfo</param>
    ''' <param name="context">Kontext</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

End Class
