' Plain property classes for a saved map project: a view with centre, zoom, background, data
' layers and grid flags, and a list of layers, each with its source, objects and style.
' Collections and nested objects start out created, so a newly constructed project has no Nothing
' lists.
Imports System.Text.Json

Public Class clsKartenprojekt
    ''' <summary>
    ''' Defaults to 1 unless a loaded value replaces it.
    ''' </summary>
    Public Property Format As Integer = 1
    Public Property Programm As String = ""
    Public Property Gespeichert As DateTime
    Public Property Ansicht As New clsKartenprojektAnsicht()
    Public Property Ebenen As New List(Of clsKartenprojektEbene)()

End Class

Public Class clsKartenprojektAnsicht
    Public Property X As Double
    Public Property Y As Double
    Public Property Zoom As Integer
    Public Property Hintergrund As String = ""
    Public Property Datenlayer As New List(Of String)
    Public Property Raster As Boolean
    Public Property Kachelgrenzen As Boolean
End Class

Public Class clsKartenprojektEbene
    Public Property Schluessel As String = ""
    Public Property Quelle As String = ""
    Public Property Datei As String = ""
    Public Property DateiRelativ As String = ""
    Public Property FeatureSet As String = ""
    Public Property IDs As New List(Of String)

    Public Property Objekte As New List(Of clsKartenprojektObjekt)

    ''' <summary>
    ''' Preset to a new style, but Projekt_Bezeichnung still checks it for Nothing.
    ''' </summary>
    Public Property Stil As New clsKartenprojektStil()
End Class

Public Class clsKartenprojektObjekt
    ''' <summary>
    ''' Geometry as WKT text.
    ''' </summary>
    Public Property WKT As String = ""
    Public Property Name As String = ""
    Public Property Kennung As String = ""
    Public Property Felder As New Dictionary(Of String, String)

End Class
