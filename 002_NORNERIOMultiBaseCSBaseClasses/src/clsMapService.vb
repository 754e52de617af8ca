' Shared state for a partial map-service class: helper objects for general, map-server, projection
' and access routines, a wrapper that supplies a NetTopologySuite geometry factory, a HasError
' event, and a set of fixed GUID string constants. The GUID constants come in pairs, each base
' constant having a matching Caption constant. The only behaviour here is file logging, which
' appends timestamped lines and discards any error.
Imports NORNERIO.MultiBaseCS.Tables
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports NORNERIO.Standard.Components
Imports NetTopologySuite.Algorithm
Imports NORNERIO.Standard.GIS

Partial Public Class clsMapService


    ''' <summary>
    ''' Each clsMapService instance creates its own helper objects when it is constructed; they are
    ''' not shared between instances.
    ''' </summary>
    Private _Func As New clsFunctions
    Private _FuncMapServer As New clsMapServerFunctions
    Private _Proj As New clsProjection
    Private _Acc As New clsAccess

    Public Event HasError As HasErrorEventHandler

    Private _FactoryClass As New clsGeometryFactory

    Private Const cGUID_Default_TK25 As String = "{99DE3669-D42E-4717-ACCB-9039D2524ECA}"
    Private Const cGUID_Default_TK25_Caption As String = "{A3D3DDC0-4598-4E57-A79F-40DF72E33CEC}"
    Private Const cGUID_Default_TK25_Quadrant As String = "{23BB1E53-3830-4A49-A7EA-4ADB45718BE1}"
    Private Const cGUID_Default_TK25_Quadrant_Caption As String = "{A193E1ED-9ED0-4C36-976D-C9C4897321CF}"
    Private Const cGUID_Default_LAEA1 As String = "{0FEC9B88-8A1F-47CC-AFBF-3E110F19278C}"
    Private Const cGUID_Default_LAEA1_Caption As String = "{28D1DF68-3DF4-4984-9980-47ECAB9656CF}"
    Private Const cGUID_Default_LAEA10 As String = "{C9A4A811-C0E1-4C47-9DE9-15036D0C57CB}"
    Private Const cGUID_Default_LAEA10_Caption As String = "{D61DECB1-1ECE-4728-B6A7-720EAC39D827}"
    Private Const cGUID_Default_Land As String = "{C2EFB5E2-4F18-4C30-96A2-CD5B9AB72CFB}"
    Private Const cGUID_Default_LandCaption As String = "{6C7A740C-9A4F-4EA7-8004-C97700936B05}"
    Private Const cGUID_Default_BundeslandProvinz As String = "{BE1FAA3B-364B-4410-8593-FDC6C1388549}"
    Private Const cGUID_Default_BundeslandProvinzCaption As String = "{51E73925-7CBE-43D1-BD5D-7E1CB8BDBEB0}"
    Private Const cGUID_Default_Kreis As String = "{10B78324-4F8C-42DC-85E5-CCE0E474AEEA}"
    Private Const cGUID_Default_KreisCaption As String = "{7FC4D4B1-0FC4-4715-9720-37C406221A6C}"
    Private Const cGUID_Default_Gemeinde As String = "{15590C0F-4A3F-44B2-906A-D4D60919C7A1}"
    Private Const cGUID_Default_GemeindeCaption As String = "{59BB306C-D5A2-4A4A-AEA7-F8DD2D8526B2}"
    Private Const cGUID_Default_KreisfreieStadt As String = "{3C968BEE-A6D2-4853-AF60-B320B7E13749}"
    Private Const cGUID_Default_KreisfreieStadtCaption As String = "{BED259F9-BF38-4B41-A775-6ED102066A24}"


    ''' <summary>
    ''' Reads through _FactoryClass on every access, so code in this class always gets the factory
    ''' held by that wrapper.
    ''' </summary>
    Private ReadOnly Property Factory As GeometryFactory
        Get
            Return _FactoryClass.Factory
        End Get
    End Property
    ''' <summary>
    ''' A blank or whitespace-only path skips logging, and a Nothing path throws on Trim and is
    ''' swallowed by the Catch; any I/O failure is also silently ignored, so logging never reaches
    ''' the caller.
    ''' </summary>
    Private Sub LogToFile(ByVal strData As String, ByVal FilePath As String)
        Try
            If FilePath.Trim = "" Then Exit Sub
            ' True opens the file in append mode and creates it if it does not exist.
            Dim objwriter As New System.IO.StreamWriter(FilePath, True)
            ' Local time in day.month.year 24-hour format, then ": " and the text, ending with a
            ' newline, so each call adds one line.
            objwriter.Write(Now.ToString("dd.MM.yyyy HH:mm:ss") & ": " & strData & vbNewLine)
            objwriter.Close()
            objwriter = Nothing
        Catch ex As Exception

        End Try
    End Sub


End Class
