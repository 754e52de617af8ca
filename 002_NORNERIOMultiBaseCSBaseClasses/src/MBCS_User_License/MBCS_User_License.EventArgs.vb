' Event-args classes of the asynchronous calls of the web-service proxy MBCS_User_License.vb: each
' carries the results of one call (Result, then any ByRef values) as InvokeCompletedEventArgs delivers them.
Namespace MBCS_User_License

    ''' <summary>
    ''' Every class here follows the same pattern. The constructor passes exception, cancelled and
    ''' userState to AsyncCompletedEventArgs and keeps the raw results array. Result reads element 0
    ''' only after the base class has checked for an error or a cancellation.
    ''' </summary>
    Public Class ExclusiveUserNameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Result reads only element 0, so any further elements are ignored by this class.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly can create these args. When
        ''' exception is set or cancelled is True, Result throws before it touches results, so the
        ''' array need not hold anything in those cases.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps userState and hands it back to the handler as e.UserState,
            ' which lets one handler tell overlapping calls apart.
            MyBase.New(exception, cancelled, userState)
            ' The assignment keeps a reference to the caller's array, so later changes to that
            ' array show through Result.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' an error is set, otherwise an InvalidOperationException when the call was
                ' cancelled. It must stay before the array read, or a failed call would index an
                ' empty or missing array.
                Me.RaiseExceptionIfNecessary()
                ' CType from Object goes through VB's runtime conversion. A Nothing element stays
                ' Nothing, while a non-string element such as the Integer 5 comes back as "5".
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result here is a System.Data.DataSet, unlike the scalar results of most classes in this
    ''' file.
    ''' </summary>
    Public Class GetUserDatasetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                ' For a reference type such as DataSet, CType is a plain cast. An element of
                ' another type throws InvalidCastException, and Nothing passes through, so a
                ' handler sees Nothing for an empty reply.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Public Class HasImportCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType to Boolean follows VB's runtime rules. Nothing gives False, so an empty
                ' element reads as False rather than as an error, and the string "True" would also
                ' become True.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Unlike HasImport, this call delivers a licence data object rather than a Boolean.
    ''' </summary>
    Public Class HasLicenseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Vertraege.MBCS_User_License_Data
            Get
                Me.RaiseExceptionIfNecessary()
                ' The cast keeps Nothing as Nothing, so a reply without a licence object reaches
                ' the handler as Nothing.
                Return CType(Me.results(0), Vertraege.MBCS_User_License_Data)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Import_CanStart, Import_Renew, Import_Start and Import_Stop differ only in their names; each
    ''' has a Boolean Result with the same False-on-Nothing behaviour.
    ''' </summary>
    Public Class Import_CanStartCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class Import_RenewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class Import_StartCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class Import_StopCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class Licenses_CountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType to Integer gives 0 for Nothing. A Long such as 3000000000 throws
                ' OverflowException, and a Double 2.5 becomes 2 through banker's rounding.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Public Class Licenses_UsedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                ' This uses the same Integer conversion as Licenses_Count, so a 0 here can be a
                ' reported zero or an empty element.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Public Class Licenses_ValidToCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The validity arrives as a String, not a Date, so any parsing is left to the handler.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Class Message_AddCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                ' The Integer conversion here also turns an empty element into 0.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Public Class Messages_GetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String()
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType to String() casts the array reference. An Object() array holding strings
                ' is not converted and throws InvalidCastException, while Nothing passes through.
                Return CType(Me.results(0), String())
            End Get
        End Property
    End Class

    Public Class Session_LogInCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Vertraege.MBCS_Session_License_Data
            Get
                Me.RaiseExceptionIfNecessary()
                ' Session_LogIn is the one session call whose Result is a data object; the cast
                ' leaves Nothing unchanged.
                Return CType(Me.results(0), Vertraege.MBCS_Session_License_Data)
            End Get
        End Property
    End Class

    Public Class Session_LogOffCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' Like the other Boolean results, an empty element reads as False here.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class Session_RenewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

End Namespace
