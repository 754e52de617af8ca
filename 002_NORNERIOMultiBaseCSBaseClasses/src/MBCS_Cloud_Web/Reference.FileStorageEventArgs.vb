' Carries the outcome of asynchronous web-service calls back to the code that started them, with
' one handler delegate and usually one argument class per call, in two namespaces. Each argument
' class receives the raw result array together with the error, the cancellation flag and the user
' state of the finished call. It passes the last three to AsyncCompletedEventArgs and keeps the
' array. Its Result property checks that state before casting the first array element to the
' call's return type, so a handler should read Error or Cancelled first if it wants to avoid an
' exception. AddServiceLog has no return value and uses AsyncCompletedEventArgs directly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_Cloud_Web
    
    ''' <summary>
    ''' Handler signature for the FileFromServer completion. Its argument class is declared further
    ''' down this namespace, which is allowed because declaration order inside a Visual Basic
    ''' namespace does not matter.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub FileFromServerCompletedEventHandler(ByVal sender As Object, ByVal e As FileFromServerCompletedEventArgs)
    
    '''<summary>
    '''Bei den Argumenten der FileToServerCompleted-Ereignisse handelt es sich um die Rückgaben der FileToServer-Methode.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FileToServerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw return values of the finished call. Result reads only index 0, so any further
        ''' elements are never used by this class.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly can build these arguments. When the call
        ''' failed, Result throws before results is touched, so the array's content does not matter
        ''' in that case.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores exception, cancelled and userState, which back the Error,
            ' Cancelled and UserState properties and the check made in Result.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException wrapping Error when the call failed, or an
                ' InvalidOperationException when it was cancelled, so the cast below runs only for
                ' a successful call.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off this is a runtime conversion. A Nothing element yields
                ' Nothing, while a missing or empty array raises NullReferenceException or
                ' IndexOutOfRangeException here.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub FileToServerCompletedEventHandler(ByVal sender As Object, ByVal e As FileToServerCompletedEventArgs)
    
    '''<summary>
    '''Bei den Argumenten der CheckDataBaseDatesWebCompleted-Ereignisse handelt es sich um die Rückgaben der CheckDataBaseDatesWeb-Methode.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckDataBaseDatesWebCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as in FileToServerCompletedEventArgs: index 0 carries the string returned by
        ''' CheckDataBaseDatesWeb.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The same conversion rules apply as in FileToServerCompletedEventArgs.Result,
                ' including Nothing passing through unchanged.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub CheckDataBaseDatesWebCompletedEventHandler(ByVal sender As Object, ByVal e As CheckDataBaseDatesWebCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209")>  _
    Public Delegate Sub AddServiceLogCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<summary>
    '''Bei den Argumenten der FileFromServerCompleted-Ereignisse handelt es sich um die Rückgaben der FileFromServer-Methode.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.34209"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FileFromServerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 carries the byte array returned by FileFromServer.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' This is a reference conversion, so every reader of Result gets the same array
                ' instance held in results, and a change made by one handler is seen by the
                ' others.
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
End Namespace

Namespace MBCS_Storage
    
    ''' <summary>
    ''' Handler for the DeleteStoragePublic completion, declared ahead of its argument class. Its
    ''' Result is an Integer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>  _
    Public Delegate Sub DeleteStoragePublicCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteStoragePublicCompletedEventArgs)
    
    '''<summary>
    '''Bei den Argumenten der ExportCompletePublicCompleted-Ereignisse handelt es sich um die Rückgaben der ExportCompletePublic-Methode.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ExportCompletePublicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' For ExportCompletePublic, index 0 holds a boxed Boolean.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A boxed Boolean is unboxed. If the element is Nothing, the Option Strict Off
                ' conversion yields False instead of throwing, so a missing value looks the same
                ' as a false answer.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>  _
    Public Delegate Sub ExportCompletePublicCompletedEventHandler(ByVal sender As Object, ByVal e As ExportCompletePublicCompletedEventArgs)
    
    '''<summary>
    '''Bei den Argumenten der CreateStoragePublicCompleted-Ereignisse handelt es sich um die Rückgaben der CreateStoragePublic-Methode.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CreateStoragePublicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 carries the string returned by CreateStoragePublic.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns Nothing when the element is Nothing. Any other non-string element is
                ' converted by the Visual Basic runtime; for example, a boxed Integer 5 becomes
                ' "5".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>  _
    Public Delegate Sub CreateStoragePublicCompletedEventHandler(ByVal sender As Object, ByVal e As CreateStoragePublicCompletedEventArgs)
    
    '''<summary>
    '''Bei den Argumenten der DeleteStoragePublicCompleted-Ereignisse handelt es sich um die Rückgaben der DeleteStoragePublic-Methode.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DeleteStoragePublicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 carries the Integer returned by DeleteStoragePublic.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to 0, so a missing value cannot be told apart from a
                ' real zero. A boxed Double is rounded to even; for example, 2.5 becomes 2 and 3.5
                ' becomes 4.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>  _
    Public Delegate Sub CheckLoginDataCompletedEventHandler(ByVal sender As Object, ByVal e As CheckLoginDataCompletedEventArgs)
    
    '''<summary>
    '''Bei den Argumenten der GetPublicUsersCompleted-Ereignisse handelt es sich um die Rückgaben der GetPublicUsers-Methode.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetPublicUsersCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 carries the DataSet returned by GetPublicUsers.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' A reference cast: a DataSet element is returned as it is and Nothing stays
                ' Nothing, while an element of any other type throws InvalidCastException.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>  _
    Public Delegate Sub GetPublicUsersCompletedEventHandler(ByVal sender As Object, ByVal e As GetPublicUsersCompletedEventArgs)
    
    '''<summary>
    '''Bei den Argumenten der IsPublicCompleted-Ereignisse handelt es sich um die Rückgaben der IsPublic-Methode.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class IsPublicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 carries the boxed Boolean returned by IsPublic.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Same rule as ExportCompletePublicCompletedEventArgs.Result: a Nothing element
                ' reads as False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408")>  _
    Public Delegate Sub IsPublicCompletedEventHandler(ByVal sender As Object, ByVal e As IsPublicCompletedEventArgs)
    
    '''<summary>
    '''Bei den Argumenten der CheckLoginDataCompleted-Ereignisse handelt es sich um die Rückgaben der CheckLoginData-Methode.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CheckLoginDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Index 0 carries the string returned by CheckLoginData.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' As with the other string results, Nothing passes through unchanged, and a
                ' handler that reads this after a failed or cancelled call gets the exception from
                ' the line above instead of a value.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
End Namespace
