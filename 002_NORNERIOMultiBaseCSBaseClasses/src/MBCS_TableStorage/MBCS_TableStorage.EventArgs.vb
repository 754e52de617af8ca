' Event-args classes of the asynchronous calls of the web-service proxy MBCS_TableStorage.vb: each
' carries the results of one call (Result, then any ByRef values) as InvokeCompletedEventArgs delivers them.
Namespace MBCS_TableStorage

    ''' <summary>
    ''' Carries the outcome of an asynchronous CreateStorage call; every class in this file has the
    ''' same shape and differs only in the type that Result converts element 0 to.
    ''' </summary>
    Public Class CreateStorageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' The values the proxy got back from the call, kept as passed; only element 0 is ever
        ''' read, so any further entries are not exposed by this class.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly, such as the proxy's completion callback, builds
        ''' it; the base constructor keeps exception, cancelled and userState behind Error,
        ''' Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Throws a TargetInvocationException wrapping Error if the call failed, or an
                ' InvalidOperationException if it was cancelled, so results is indexed only after
                ' a completed call; handlers should test e.Error and e.Cancelled before touching
                ' Result.
                Me.RaiseExceptionIfNecessary()
                ' Element 0 is the service's return value; CType to String passes Nothing through
                ' as Nothing.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Class DeleteStorageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Same pattern, but Result is an Integer, so DeleteStorage handlers get a number rather
        ''' than the String that CreateStorage yields.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType from Object to Integer uses the VB runtime conversion: a Nothing element
                ' becomes 0, so a Result of 0 cannot be told apart from a missing value.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Public Class ExistStorageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Boolean Result; the same runtime conversion turns a Nothing element into False.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' ExportComplete reports its outcome as a Boolean, like ExistStorage, ImportComplete and
    ''' SendDataRows.
    ''' </summary>
    Public Class ExportCompleteCompletedEventArgs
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

    ''' <summary>
    ''' FieldsSQL returns its answer as a String through the same conversion used for CreateStorage.
    ''' </summary>
    Public Class FieldsSQLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Class GetCountDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Integer Result as for DeleteStorage, with Nothing read as 0, so a count of zero and an
        ''' absent value look the same.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Public Class GetCreateDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Date Result; a Nothing element converts to Date's default value (DateTime.MinValue)
        ''' rather than raising an error, so check for that value if the service can return none.
        ''' </summary>
        Public ReadOnly Property Result() As Date
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Date)
            End Get
        End Property
    End Class

    Public Class GetDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' DataSet is a reference type, so CType here is a cast: the element must be a DataSet or
        ''' Nothing, anything else throws InvalidCastException, and Nothing is returned as is.
        ''' </summary>
        Public ReadOnly Property Result() As DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetDataSet and GetData have identical result handling; both hand back the DataSet object
    ''' held in results.
    ''' </summary>
    Public Class GetDataSetCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetDescription's Result is a String, converted the same way as CreateStorage's.
    ''' </summary>
    Public Class GetDescriptionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetGUIDs also exposes its Result as a DataSet rather than as Guid values.
    ''' </summary>
    Public Class GetGUIDsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetIDTableType yields an Integer Result with the same Nothing-to-0 conversion as
    ''' GetCountData.
    ''' </summary>
    Public Class GetIDTableTypeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetUserName, like GetDescription and FieldsSQL, gives a String Result, with Nothing passed
    ''' through unchanged.
    ''' </summary>
    Public Class GetUserNameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' ImportComplete mirrors ExportComplete: a Boolean Result, False when element 0 is Nothing.
    ''' </summary>
    Public Class ImportCompleteCompletedEventArgs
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

    ''' <summary>
    ''' SendDataRows reports a Boolean Result; its handler type is SendDataRowsCompletedEventHandler
    ''' in MBCS_TableStorage.Delegates.vb.
    ''' </summary>
    Public Class SendDataRowsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                ' As in every class here, reading Result on a failed or cancelled call throws
                ' instead of returning False.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

End Namespace
