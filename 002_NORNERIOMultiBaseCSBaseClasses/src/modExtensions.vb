' Each method is an extension that passes its receiver and arguments unchanged to the same-named
' function of clsGlobalFunctions, aliased as G, and returns that result, so all formatting rules
' live there. The optional defaults declared here are the ones a caller gets when omitting
' arguments.
Imports System.Runtime.CompilerServices
Imports G = NORNERIO.Standard.Components.clsGlobalFunctions

''' <summary>The value.FormatX(...) calls of the data classes, handed on to 014's clsGlobalFunctions.</summary>
Namespace Extensions

Public Module modExtensions

    <Extension()>
    Public Function FormatGUID(sGUID As String, Connection As Object, Optional Seperator As String = ",", Optional SetNULLValue As Boolean = True) As String
        Return G.FormatGUID(sGUID, Connection, Seperator, SetNULLValue)
    End Function

    <Extension()>
    Public Function FormatGUID_Std(sGUID As String) As String
        Return G.FormatGUID_Std(sGUID)
    End Function

    <Extension()>
    Public Function GUID_Empty(sGUID As String) As Boolean
        Return G.GUID_Empty(sGUID)
    End Function

    <Extension()>
    Public Function FormatValue(Value As Integer, Optional UseAsText As Boolean = True, Optional SetNullValue As Boolean = True, Optional ValueToSetAsNull As String = "") As String
        Return G.FormatValue(Value, UseAsText, SetNullValue, ValueToSetAsNull)
    End Function

    ''' <summary>
    ''' Nothing as the DBMS default becomes the enum's zero value, so that is what G receives when
    ''' the caller leaves DBMS out.
    ''' </summary>
    <Extension()>
    Public Function FormatValue(Value As String, Optional UseAsText As Boolean = True, Optional SetNullValue As Boolean = True, Optional ValueToSetAsNull As String = "", Optional DBMS As NORNERIO.Standard.BaseClasses.Enums.eDBMS = Nothing, Optional IsUnicodeField As Boolean = False, Optional IsAllowSelect As Boolean = False) As String
        Return G.FormatValue(Value, UseAsText, SetNullValue, ValueToSetAsNull, DBMS, IsUnicodeField, IsAllowSelect)
    End Function

    ''' <summary>
    ''' The nullable overload lets a Date? value call FormatDate without testing HasValue first, and
    ''' G decides how an empty value is written. A plain Date receiver binds to the overload below
    ''' instead.
    ''' </summary>
    <Extension()>
    Public Function FormatDate(Datum As Date?, Connection As Object, Optional UseAsDateTime As Boolean = False) As String
        Return G.FormatDate(Datum, Connection, UseAsDateTime)
    End Function

    <Extension()>
    Public Function FormatDate(Datum As Date, Connection As Object, Optional UseAsDateTime As Boolean = False) As String
        Return G.FormatDate(Datum, Connection, UseAsDateTime)
    End Function

    <Extension()>
    Public Function FormatBoolean(Value As Boolean, Connection As Object) As String
        Return G.FormatBoolean(Value, Connection)
    End Function

End Module

End Namespace
