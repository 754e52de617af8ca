' Wraps the outcome of asynchronous service operations in the storage namespace as one
' event-argument type per operation, each derived from AsyncCompletedEventArgs. Each type receives
' the reply as an object array together with the error, the cancellation flag and the caller's
' state token. It passes the last three to the base class and keeps the array. Reading Result
' first lets the base class throw when the operation failed or was cancelled, then casts the first
' array element to that operation's return type. The types share no state; they differ only in the
' return type of Result.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace MBCS_Storage
	
	''' <summary>
	''' DebuggerStepThrough makes the debugger step over these members instead of into them.
	''' DesignerCategory "code" makes Visual Studio open the class in the code editor rather than a
	''' designer surface.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class HasPasswordCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		''' <summary>
		''' Holds the reply values exactly as passed in. Only element 0 is ever read, so any further
		''' elements go unused, and an empty array makes Result throw IndexOutOfRangeException once
		''' the error and cancel checks pass.
		''' </summary>
		Private results() As Object
		
		''' <summary>
		''' Friend limits construction to the same assembly. The array is kept by reference, so
		''' changes to it after construction are visible through Result.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			' The base class exposes these three values as Error, Cancelled and UserState. A
			' handler should inspect Error or Cancelled before touching Result to avoid an
			' exception.
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' The check runs on every read. Reading Result on a failed or cancelled operation
		''' therefore throws each time, not only the first time.
		''' </summary>
		Public ReadOnly Property Result() As Boolean
			Get
				' Throws TargetInvocationException wrapping Error when an exception was recorded.
				' Otherwise it throws InvalidOperationException when Cancelled is true. When
				' neither applies, it returns and the value below is read.
				Me.RaiseExceptionIfNecessary
				' CType from Object follows Visual Basic conversion rules. A Nothing element
				' becomes False, the string "True" becomes True, and a value that cannot convert
				' throws InvalidCastException.
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class CheckPasswordCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' As with HasPassword, a False result cannot show whether the reply carried false or
		''' carried Nothing. Failures surface only as the exception thrown above.
		''' </summary>
		Public ReadOnly Property Result() As Boolean
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetFFHMinJahrCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' Integer results have the same gating, so a failed call never returns a fallback number;
		''' it throws instead.
		''' </summary>
		Public ReadOnly Property Result() As Integer
			Get
				Me.RaiseExceptionIfNecessary
				' A Nothing element converts to 0, so an absent value reads the same as a genuine
				' zero.
				Return CType(Me.results(0),Integer)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetFFHMaxJahrCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As Integer
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Integer)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetFFHLRTMinJahrCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As Integer
			Get
				' The error and cancel check must stay before the cast. If the cast ran first, a
				' failed call with an empty or null results array would raise an unrelated
				' indexing or null-reference error and hide the real exception in Error.
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Integer)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetFFHLRTMaxJahrCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As Integer
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Integer)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetCreateDateCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' Date is a value type, so Result never returns Nothing here.
		''' </summary>
		Public ReadOnly Property Result() As Date
			Get
				Me.RaiseExceptionIfNecessary
				' A Nothing element converts to the default Date value rather than throwing. A
				' string element is parsed with Visual Basic date conversion, which depends on the
				' current culture.
				Return CType(Me.results(0),Date)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetUserNameCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' Unlike the value-type results, a String result can be Nothing, so callers must allow for
		''' a null reply.
		''' </summary>
		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				' A non-string element, such as a number, is turned into its string form by Visual
				' Basic conversion rather than rejected.
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetDescriptionCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetDataBaseNameCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetCountDataCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' Same Integer handling as the year lookups: Nothing becomes 0, so a zero count may also
		''' mean the reply held no value.
		''' </summary>
		Public ReadOnly Property Result() As Integer
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Integer)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetDataCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' A DataSet is a reference type, so the cast below returns the very instance held in the
		''' array.
		''' </summary>
		Public ReadOnly Property Result() As System.Data.DataSet
			Get
				Me.RaiseExceptionIfNecessary
				' Every read returns that same DataSet, so rows a handler changes or removes are
				' seen by any later reader of this event's Result. Nothing passes through
				' unchanged, and an element of another type throws InvalidCastException.
				Return CType(Me.results(0),System.Data.DataSet)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class FieldsSQLCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' The value is returned as received. Nothing here parses or validates its contents.
		''' </summary>
		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetDataSetCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As System.Data.DataSet
			Get
				Me.RaiseExceptionIfNecessary
				' Same reference behaviour as GetData: callers that need an independent copy must
				' copy the DataSet themselves.
				Return CType(Me.results(0),System.Data.DataSet)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetGUIDsCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As System.Data.DataSet
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),System.Data.DataSet)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetDataset_HerkunftCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As System.Data.DataSet
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),System.Data.DataSet)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class GetIDs_QualitaetCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' The reply arrives as a single String, not a list or array, so any splitting into
		''' separate values happens after Result is read.
		''' </summary>
		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class ExistStorageCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' ExistStorage follows the Boolean rules above. A failed call throws instead of yielding
		''' False, so False means the reply said false or element 0 was Nothing.
		''' </summary>
		Public ReadOnly Property Result() As Boolean
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class ExportCompleteCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As Boolean
			Get
				Me.RaiseExceptionIfNecessary
				' A Boolean outcome of true or false is reported only when the operation completed
				' without Error and without cancellation.
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class ImportCompleteCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As Boolean
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class CreateStorageCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' CreateStorage returns a String, which may be Nothing when the reply carries no value.
		''' Callers should test for that before using it.
		''' </summary>
		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class SendDataRowsToStorageCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' As with the other Boolean results, a value that Visual Basic cannot convert to Boolean
		''' throws InvalidCastException on read.
		''' </summary>
		Public ReadOnly Property Result() As Boolean
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),Boolean)
			End Get
		End Property
	End Class
	
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.DesignerCategoryAttribute("code")>  _
	Public Class DeleteStorageCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' DeleteStorage returns an Integer, so a Nothing element reads as 0. That cannot be told
		''' apart from a reply that actually contained 0.
		''' </summary>
		Public ReadOnly Property Result() As Integer
			Get
				Me.RaiseExceptionIfNecessary
				' Reading Result again repeats both the error check and the conversion, and gives
				' the same number each time while the array is unchanged.
				Return CType(Me.results(0),Integer)
			End Get
		End Property
	End Class
	
End Namespace
