' Event-args classes of the asynchronous calls of the web-service proxy Reference.vb: each
' carries the results of one call (Result, then any ByRef values) as InvokeCompletedEventArgs delivers them.
Namespace MBCS_Referenz

    ''' <summary>
    ''' Derives from AsyncCompletedEventArgs, so Error, Cancelled and UserState come from the base
    ''' class. The raw return values wait in results until Result is read.
    ''' </summary>
    Public Class AddMissingSpeciesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Keeps a reference to the caller's array, not a copy, so later changes to that array
        ''' still show through Result.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits construction to this assembly, so handlers elsewhere only receive
        ''' instances through the completed events.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                ' Runs before results is indexed. With Error set, the base class throws a
                ' TargetInvocationException that wraps that error; with Cancelled set, it throws
                ' InvalidOperationException. Handlers therefore check e.Error and e.Cancelled
                ' before reading Result.
                Me.RaiseExceptionIfNecessary()
                ' CType maps Nothing to the default of a value type, so an empty element 0 reads
                ' as False, while a boxed 1 would read as True.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class AddSystemLogArtCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' The base constructor keeps userState, which lets a handler tell completions apart when
        ''' the same call was started several times with different state objects.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' Only element 0 is exposed; any later elements of results, such as ByRef values,
                ' cannot be reached through this class.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class CanEditBiotopListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                ' Result is computed on every read rather than cached, so a failed call throws
                ' again each time the property is touched.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class CanEditBiotopListsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer()
            Get
                Me.RaiseExceptionIfNecessary()
                ' Unlike the Boolean results, this is a reference cast. Nothing stays Nothing
                ' instead of becoming an empty array, and an array of another element type raises
                ' InvalidCastException.
                Return CType(Me.results(0), Integer())
            End Get
        End Property
    End Class

    Public Class CanEditBundeslaenderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer()
            Get
                Me.RaiseExceptionIfNecessary()
                ' Returns the very array held in results, so a handler that changes its items
                ' changes what every later read of Result returns.
                Return CType(Me.results(0), Integer())
            End Get
        End Property
    End Class

    Public Class CanEditGroupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' If results is Nothing but neither Error nor Cancelled is set, Result fails with a
        ''' NullReferenceException at the index, because only error and cancellation are checked.
        ''' </summary>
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

    Public Class CanEditGroupsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer()
            Get
                Me.RaiseExceptionIfNecessary()
                ' An empty array and Nothing are different outcomes here. Callers that test only
                ' for Nothing will treat a zero-length result as a value.
                Return CType(Me.results(0), Integer())
            End Get
        End Property
    End Class

    Public Class CanEditKategorieCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType on an Object follows the language's conversion rules, so a boxed string
                ' such as "True" converts as well as a boxed Boolean. A string such as "yes"
                ' throws InvalidCastException.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Built the same way as CanEditKategorieCompletedEventArgs but typed Integer(). The two
    ''' classes share only their base, so one cannot be cast to the other.
    ''' </summary>
    Public Class CanEditKategoriesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), Integer())
            End Get
        End Property
    End Class

    Public Class CanEditReferenzTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' A failed or cancelled call never reaches this cast, so a False returned here
                ' came from element 0 itself.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class CanEditReferenzTablesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' This plural call yields String, not Integer() as the other plural CanEdit
                ' classes do. Nothing stays Nothing, and a boxed number becomes its text, so 12
                ' turns into "12".
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Class CanEditUserRefListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' A False here can come from a real False or from an empty element 0; the two
                ' cannot be told apart through Result.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class CanEditUserRefListsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer()
            Get
                Me.RaiseExceptionIfNecessary()
                ' If element 0 held an array of Long instead of Integer, this cast would throw
                ' InvalidCastException, because arrays are not converted element by element.
                Return CType(Me.results(0), Integer())
            End Get
        End Property
    End Class

    Public Class CloseMissingSpeciesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' The exception check comes first, so an exception stored at construction surfaces
                ' here even when element 0 holds a valid value.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class DeleteArtenImageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' UserState returns the userState given here unchanged; this class never reads it itself.
        ''' </summary>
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

    Public Class GetCheckSumCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Double
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType widens numbers, so a boxed Integer 7 reads as 7.0. An empty element 0
                ' reads as 0.0 and looks the same as a real zero checksum.
                Return CType(Me.results(0), Double)
            End Get
        End Property
    End Class

    Public Class GetCheckSumDataTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' Cast by reference: a DataSet or other object in element 0 raises
                ' InvalidCastException, and Nothing comes back as Nothing.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Class GetCountCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                ' Nothing reads as 0, like a real count of zero. A boxed Long narrows, so 42 stays
                ' 42, but a value above Integer.MaxValue throws OverflowException.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    Public Class GetCountDataTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' The table is the same instance held in results, so rows that one handler adds or
                ' removes are seen by any code that reads Result later.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Class GetDataFromIDListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                ' Each read returns the same DataSet instance, so reading Result twice gives two
                ' references to one object, not two copies.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Public Class GetDataFromIDVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        ''' <summary>
        ''' exception and cancelled go straight to the base class; this class adds no check of its
        ''' own beyond RaiseExceptionIfNecessary.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    Public Class GetDataTableCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                Me.RaiseExceptionIfNecessary()
                ' The result is a raw Byte() array, not a DataTable, whatever the class name says.
                ' It is passed back by reference without any conversion of its contents.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    Public Class GetIDValueListFromIDVersionNotExistsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType to String leaves Nothing as Nothing, so callers must test for Nothing
                ' before using string members on Result.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Class GetLogDataArtenDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' A failed call throws before this cast, so a returned Nothing means element 0
                ' held no table, not that the call failed.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Class GetLogDataArtenRegionenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Only the reference is stored. If the array is Nothing, the constructor still
            ' succeeds, and the failure shows up at the first read of Result.
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Class GetLogDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Class GetMissingSpeciesDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' The cast checks neither columns nor rows, so any DataTable in element 0 is
                ' returned, whatever its schema.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Class GetSystemCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType turns a boxed non-string value into text; a boxed Boolean True, for
                ' example, reads as "True". Result is therefore a String even when element 0 held
                ' another type.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    Public Class IsAdminCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' A cancelled call throws on Result instead of answering False, so a cancellation
                ' is never mistaken for a negative answer. An empty element 0 still reads as
                ' False.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class IsAllowEditArtenCompletedEventArgs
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

    Public Class IsAllowEditArtenExtendedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                ' A numeric element 0 converts by value: 0 reads as False, and any other number,
                ' such as -1 or 2, reads as True.
                Return CType(Me.results(0), Boolean)
            End Get
        End Property
    End Class

    Public Class IsUserCompletedEventArgs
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

    Public Class IsVersionValidCompletedEventArgs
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

    Public Class SetDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                Me.RaiseExceptionIfNecessary()
                ' The result is a DataTable cast by reference, not a success flag, and Nothing
                ' stays Nothing.
                Return CType(Me.results(0), System.Data.DataTable)
            End Get
        End Property
    End Class

    Public Class SetArtenImageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary()
                ' Nothing reads as 0. CType rounds a boxed Double to Integer with banker's
                ' rounding, so 2.5 becomes 2.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

End Namespace
