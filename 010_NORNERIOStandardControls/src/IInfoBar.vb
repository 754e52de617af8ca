' Declares the contract for an info bar: four text properties, plus methods to set a caption and
' text at a row and column, set a panel's width by index, and clear the bar.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Windows.Forms
Imports System.Drawing


Public Interface IInfoBar
#Region "Attribute"
#End Region
#Region "Eigenschaften"

  Property Title As String
  Property TitleDescription As String
  Property Description As String
  Property ToolTipText As String
#End Region
#Region "Methoden"
  Sub SetText(ByVal Row As Integer, ByVal Col As Integer, ByVal Caption As String, ByVal Text As String)
  Sub SetPanelWidth(ByVal Index As Integer, ByVal nWidth As Integer)
  Sub Clear()
#End Region

End Interface
