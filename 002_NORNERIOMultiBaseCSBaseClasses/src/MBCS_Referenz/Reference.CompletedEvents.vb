' Defines seven delegate and event-args pairs for asynchronous web service calls, each carrying
' one finished call's outcome to its handlers. Code in this assembly builds each args object from
' the raw reply array, any error, a cancellation flag and the caller's user state. A handler then
' reads Result, which first rethrows a stored error or cancellation and only then converts the
' first array element to that operation's type. The pairs share no state, and all seven classes
' store and read their data the same way.
Option Strict On
Option Explicit On
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services

Namespace MBCS_Referenz

    ''' <summary>
    ''' Handlers get the typed args, so they can read Result without casting the raw reply
    ''' themselves.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    Public Delegate Sub CanEditSubGroupsCompletedEventHandler(ByVal sender As Object, ByVal e As CanEditSubGroupsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class CanEditSubGroupsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the raw reply values exactly as passed in; only element 0 is ever read.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits construction to this assembly; the array reference is stored as given, so
        ''' later changes to that array show through Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer()
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or an
                ' InvalidOperationException when it was cancelled, so a result is never read from
                ' a failed call.
                Me.RaiseExceptionIfNecessary()
                ' Returns Nothing if element 0 is Nothing; any element that is not an Integer
                ' array throws InvalidCastException, and an empty or null results array fails on
                ' the index.
                Return CType(Me.results(0), Integer())
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    Public Delegate Sub CanEditSubGroupCompletedEventHandler(ByVal sender As Object, ByVal e As CanEditSubGroupCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class CanEditSubGroupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Same layout as the field above; element 0 holds the reply value.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                ' Must run before the conversion, since a failed call may have left results empty
                ' or null.
                Me.RaiseExceptionIfNecessary()
                ' CBool turns a Nothing element into False, so a missing reply reads the same as a
                ' plain "no".
                Return CBool(Me.results(0))
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    Public Delegate Sub GetIDUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetIDUserCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetIDUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The reply is read as a whole number; element 0 of results is its only source.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                ' CInt turns Nothing into 0 and rounds a fractional number to the nearest even
                ' integer, e.g. 2.5 becomes 2 and 3.5 becomes 4.
                Return CInt(Me.results(0))
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    Public Delegate Sub AllowEditArtenCompletedEventHandler(ByVal sender As Object, ByVal e As AllowEditArtenCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class AllowEditArtenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Converts the reply the same way as CanEditSubGroupCompletedEventArgs.Result, including
        ''' False for a Nothing element.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CBool(Me.results(0))
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    Public Delegate Sub GetIDValueListFromIDVersionNotExistsExtCompletedEventHandler(ByVal sender As Object, ByVal e As GetIDValueListFromIDVersionNotExistsExtCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetIDValueListFromIDVersionNotExistsExtCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Rethrows before the string is read, so an error is never mistaken for an empty
                ' reply.
                Me.RaiseExceptionIfNecessary()
                ' CStr leaves a Nothing element as Nothing rather than an empty string, so callers
                ' must check for Nothing themselves.
                Return CStr(Me.results(0))
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    Public Delegate Sub GetCheckSumExtCompletedEventHandler(ByVal sender As Object, ByVal e As GetCheckSumExtCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetCheckSumExtCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Double
            Get
                Me.RaiseExceptionIfNecessary()
                ' CDbl turns Nothing into 0.0; a string element is parsed using the current
                ' culture's number format.
                Return CDbl(Me.results(0))
            End Get
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    Public Delegate Sub SetDataWithVersionCompletedEventHandler(ByVal sender As Object, ByVal e As SetDataWithVersionCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class SetDataWithVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns a table object rather than a scalar, unlike the other result properties in this
        ''' file.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' A Nothing element yields Nothing; an element of any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

End Namespace
