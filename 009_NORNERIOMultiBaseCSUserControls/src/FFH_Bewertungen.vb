' Holds the designer-managed part of a user control: disposal of its component container, a fixed
' name string, references to application and data objects, and integer identifiers for
' context-menu commands. Identifiers fall into blocks by their leading digit: 1xxxxx, 2xxxxx,
' 3xxxxx and 4xxxxx, each counting up from xxxx01.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FFH_Bewertungen
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base class disposal runs even if disposing the container throws.
        Try
            ' The container is released only on an explicit dispose, and the null check covers a
            ' control whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' As a Const, this name is the same for every instance of the control.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.FFH_Bewertungen"

    ''' <summary>
    ''' These fields start as Nothing; nothing shown here assigns them.
    ''' </summary>
    Private _App As clsApplication
    Private _FFHKBSItems As clsFFHKBSItems
    ''' <summary>
    ''' Two separate clsOrt references are kept side by side, one suffixed UG and one TG.
    ''' </summary>
    Private _Ort_UG As clsOrt
    Private _Ort_TF As clsOrt
    Private _ArtData As clsArtData

#Region "Events"
#End Region

#Region "...ContextMenu..."
    ''' <summary>
    ''' Map and edit commands each use a UG/TG pair with consecutive ids.
    ''' </summary>
    Private Const cCMenu_Map_UG As Integer = 100001
    Private Const cCMenu_Map_TG As Integer = 100002

    Private Const cCMenu_Edit_UG As Integer = 200001
    Private Const cCMenu_Edit_TG As Integer = 200002

    ''' <summary>
    ''' UG observation ids run 300001–300010, and TG ids repeat the same order at 300011–300020, so
    ''' each TG id is its UG counterpart plus 10. For example, Kategorie_3 is 300006 for UG and
    ''' 300016 for TG.
    ''' </summary>
    Private Const cCMenu_AddBeobachtung_UG_FFH As Integer = 300001
    Private Const cCMenu_AddBeobachtung_UG_FFH_Negativnachweis As Integer = 300002
    Private Const cCMenu_AddBeobachtung_UG_FFH_NichtKartiert As Integer = 300003
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_1 As Integer = 300004
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_2 As Integer = 300005
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_3 As Integer = 300006
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_4 As Integer = 300007
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_5 As Integer = 300008
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_6 As Integer = 300009
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung_Kategorie_7 As Integer = 300010

    Private Const cCMenu_AddBeobachtung_TG_FFH As Integer = 300011
    Private Const cCMenu_AddBeobachtung_TG_FFH_Negativnachweis As Integer = 300012
    Private Const cCMenu_AddBeobachtung_TG_FFH_NichtKartiert As Integer = 300013
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_1 As Integer = 300014
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_2 As Integer = 300015
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_3 As Integer = 300016
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_4 As Integer = 300017
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_5 As Integer = 300018
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_6 As Integer = 300019
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung_Kategorie_7 As Integer = 300020

    ''' <summary>
    ''' These two ids follow both ten-step blocks, so the plus-10 pairing does not apply to them.
    ''' </summary>
    Private Const cCMenu_AddBeobachtung_UG_Beibeobachtung As Integer = 300021
    Private Const cCMenu_AddBeobachtung_TG_Beibeobachtung As Integer = 300022

    ''' <summary>
    ''' List commands take 400001–400007 in declaration order, with no gaps.
    ''' </summary>
    Private Const cCMenu_List_Edit_Bemerkung As Integer = 400001
    Private Const cCMenu_List_Show_ParameterInfos As Integer = 400002
    Private Const cCMenu_List_Delete_Bewertung As Integer = 400003
    Private Const cCMenu_List_Edit_Gutachterlich_Begruendung As Integer = 400004
    Private Const cCMenu_List_Show_Logs As Integer = 400005
    Private Const cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung As Integer = 400006
    Private Const cCMenu_List_Show_ParameterBewertungsInfo As Integer = 400007

#End Region
End Class
