' Turns a seven-character hex colour string such as "#1A2B3C" into an opaque Drawing.Color,
' returning the caller's default when the length is not seven.
Option Strict Off
Option Explicit On

Imports NORNERIO.Standard.Components
Imports System.Web.UI
Imports DotSpatial.Controls
Imports DotSpatial.Data
Imports NetTopologySuite.Geometries
Imports DotSpatial.Projections
Imports NetTopologySuite.IO
Imports System.IO.Compression
Imports NORNERIO.MultiBaseCS.Geometry.SpatialExtensions
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses.clsMapService.StyleOption
Imports DotSpatial.Symbology
Imports DevExpress.XtraPrinting
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Drawing
Imports NORNERIO.MultiBaseCS.BaseClasses.clsMapService.Icon
Imports System.Net.Mail
Imports NORNERIO.Standard.Controls
Imports GMap.NET
Imports System.Drawing.Printing
Imports DevExpress.XtraPrintingLinks
Imports System.Runtime.CompilerServices
Imports NORNERIO.Standard.Base
Imports GMap.NET.MapProviders
Imports DevExpress.Utils

Partial Public Class clsMapService

	Private Function ConvertToRbg(ByVal HexColor As String, ByVal DefaultColor As Drawing.Color) As Drawing.Color

		' The length is checked before the "#" is stripped, so "1A2B3C" (six characters) returns
		' the default.
		If HexColor.Length <> 7 Then Return DefaultColor

		HexColor = HexColor.Replace("#", "")

		' Val parses "&H1A" as 26, and an invalid or empty pair gives 0; Option Strict Off lets
		' this number pass through the String variable.
		Dim RedHex As String = Val("&H" & Mid(HexColor, 1, 2))
		Dim GreenHex As String = Val("&H" & Mid(HexColor, 3, 2))
		Dim BlueHex As String = Val("&H" & Mid(HexColor, 5, 2))

		' "#1A2B3C" yields red 26, green 43 and blue 60, with alpha 255.
		Return Drawing.Color.FromArgb(RedHex, GreenHex, BlueHex)

	End Function

End Class
