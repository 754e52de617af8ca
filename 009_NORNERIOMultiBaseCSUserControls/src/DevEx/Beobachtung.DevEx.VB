Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.DevEx.clsContextMenu
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Beobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "Const/Var"

    Private Const cBreiteSplitter = 5

    'Cache für Literaturzuordnung


    Private Const cMenu_Allgemein_EditWeitereBeobachter = 200009

    Private Const cMenu_Ort_RasterAssistent = 300001
    Private Const cMenu_Ort_SearchOrt = 300003
    Private Const cMenu_Ort_ShowInMap = 300007
    Private Const cMenu_Ort_Map_ResetMapControl = 300013
    Private Const cMenu_Ort_Map_ChangeDisplayEPSG = 300014
    Private Const cMenu_Ort_MapProperties = 300015
    Private Const cMenu_Ort_CoordsCode = 300017

    Private Const cMenu_Art_SearchArt = 400001

    Private Property TimerMapInterval As Integer

#End Region

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
