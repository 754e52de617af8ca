' Holds the database connection and transaction for an application and reads and writes its stored
' version and parameter values. Every read and write goes through a lazily created clsFunctions
' instance, and each call passes along the connection and transaction held here. The connection
' and any transaction should therefore be assigned before any version or parameter property is
' used. Boolean flags are stored as the strings "1" and "0". The DBMS kind comes from the
' connection through a lazily created clsAccess.
Imports System
Imports NORNERIO.Standard.BaseClasses.Enums

'''<summary>
''' Datenbank-Spezifische Properties aus der NORNERIO.MultiBaseCS.Application-Klasse entfernt
''' </summary>
Public Class clsApplication_DataBase_Parameter

    ''' <summary>
    ''' Typed as Object so any connection object can be stored; it is passed unchanged to
    ''' clsFunctions and clsAccess.
    ''' </summary>
    Private _OleDBConnection As Object = Nothing
    ''' <summary>
    ''' Passed with the connection on every call, so replacing it affects all later reads and
    ''' writes.
    ''' </summary>
    Private _OleDBTransaction As Object = Nothing
    Private _Acc As NORNERIO.Standard.Components.clsAccess = Nothing
    Private _Func As clsFunctions = Nothing

    Public ReadOnly Property DBMS() As NORNERIO.Standard.BaseClasses.Enums.eDBMS
      Get
        ' Worked out again from the current connection on each read, so it follows any
        ' reassignment of OleDBConnection.
        Return Access.DBMS(_OleDBConnection)
      End Get
    End Property

    Public Property OleDBTransaction() As Object
      Get
        Return _OleDBTransaction
      End Get
      Set(ByVal value As Object)
        _OleDBTransaction = value
      End Set
    End Property


    Public ReadOnly Property Access() As NORNERIO.Standard.Components.clsAccess
      Get
        ' Created on first access and then reused for the lifetime of this object.
        If _Acc Is Nothing Then _Acc = New NORNERIO.Standard.Components.clsAccess
        Return _Acc
      End Get
    End Property

    Public ReadOnly Property Functions() As clsFunctions
      Get
        If _Func Is Nothing Then _Func = New clsFunctions
        Return _Func
      End Get
    End Property

    Public Property OleDBConnection() As Object
      Get
        Return _OleDBConnection
      End Get
      Set(ByVal value As Object)
        _OleDBConnection = value
      End Set
    End Property

    Public Property TableVersion() As Integer
      'Liefert die Version des DB-Inhaltes
      Get
        Dim Res As String = Functions.GetVersion(_OleDBConnection, _OleDBTransaction, clsEnums.eVersion.Version)
        ' A non-numeric stored value returns Nothing, which becomes 0 for an Integer property.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Res) Then Return CInt(Res) Else Return Nothing
      End Get
      Set(ByVal value As Integer)
        'Setzt die NORNERIO-Version anhand der Daten-Version
        Functions.SetVersion(_OleDBConnection, _OleDBTransaction, clsEnums.eVersion.Version, CStr(value))
      End Set
    End Property

    Public Property StdEPSGDatabase() As String
      Get
        Return Functions.GetVersion(_OleDBConnection, _OleDBTransaction, clsEnums.eVersion.StdEPSG)
      End Get
      Set(ByVal value As String)
        ' Skips the write when the new value matches the stored one, ignoring case and surrounding
        ' spaces. For example, " ABC " matches a stored "abc".
        If value.Trim.ToLower = StdEPSGDatabase.Trim.ToLower Then Return
        Functions.SetVersion(_OleDBConnection, _OleDBTransaction, clsEnums.eVersion.StdEPSG, value)
      End Set
    End Property

    Public Property HasIndexes() As Boolean
      Get
        ' Only a stored "1" forces True. Any other value falls through to the DBMS check below.
        If Functions.GetParameter(_OleDBConnection, _OleDBTransaction, clsEnums.eParameter.HasIndexes).Trim.ToLower = "1" Then Return True
        ' PostgreSQL reports False unless the flag is "1". Every other DBMS reports True, even
        ' when "0" is stored.
        Select Case DBMS
          Case eDBMS.ePostGreSQL : Return False
        End Select
        Return True
      End Get
      Set(ByVal value As Boolean)
        If value Then
          Functions.SetParameter(_OleDBConnection, _OleDBTransaction, clsEnums.eParameter.HasIndexes, "1")
        Else
          Functions.SetParameter(_OleDBConnection, _OleDBTransaction, clsEnums.eParameter.HasIndexes, "0")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Unlike HasIndexes, this flag has no DBMS default: any value other than "1", including an
    ''' empty one, reads as False.
    ''' </summary>
    Public Property HasReferences() As Boolean
      Get
        If Functions.GetParameter(_OleDBConnection, _OleDBTransaction, clsEnums.eParameter.HasReferences).Trim.ToLower = "1" Then Return True
        Return False
      End Get
      Set(ByVal value As Boolean)
        If value Then
          Functions.SetParameter(_OleDBConnection, _OleDBTransaction, clsEnums.eParameter.HasReferences, "1")
        Else
          Functions.SetParameter(_OleDBConnection, _OleDBTransaction, clsEnums.eParameter.HasReferences, "0")
        End If
      End Set
    End Property

    Public Property DataBaseName() As String
      Get
        ' The value is trimmed when read, but the setter stores its value untrimmed.
        Return Functions.GetParameter(_OleDBConnection, _OleDBTransaction, clsEnums.eParameter.DataBaseName).Trim
      End Get
      Set(ByVal value As String)
        Functions.SetParameter(_OleDBConnection, _OleDBTransaction, clsEnums.eParameter.DataBaseName, value)
      End Set
    End Property

    ''' <summary>
    ''' Passes the request through with this object's connection and transaction, so callers can
    ''' reach parameters that have no property of their own.
    ''' </summary>
    Public Function GetParameter(ByVal Parameter As clsEnums.eParameter) As String
      Return Functions.GetParameter(_OleDBConnection, _OleDBTransaction, Parameter)
    End Function

    Public Function SetParameter(ByVal Parameter As clsEnums.eParameter, ByVal Value As String) As Boolean
      Return Functions.SetParameter(_OleDBConnection, _OleDBTransaction, Parameter, Value)
    End Function

    Public Function GetWerbeoLastWorkDate(ByVal IsForExport As Boolean, ByVal PortalID As Integer, ByVal SurveyID As Integer, ByVal Username As String) As Date
      Return Functions.GetWerbeoLastWorkDate(_OleDBConnection, _OleDBTransaction, IsForExport, PortalID, SurveyID, Username)
    End Function

    ''' <summary>
    ''' WorkDate is nullable and is handed on unchanged together with the export flag and the
    ''' portal, survey and user keys.
    ''' </summary>
    Public Function SetWerbeoLastWorkDate(ByVal IsForExport As Boolean, ByVal PortalID As Integer, ByVal SurveyID As Integer, ByVal Username As String, ByVal WorkDate As Date?) As Boolean
      Return Functions.SetWerbeoLastWorkDate(_OleDBConnection, _OleDBTransaction, IsForExport, PortalID, SurveyID, Username, WorkDate)
    End Function

  End Class
