Imports System.Windows.Forms
Imports DevExpress.XtraLayout

Namespace DevEx
''' <summary>
''' Ordnet Label-/Control-Paare zeilenweise im Tabellen-Layout einer LayoutControlGroup an.
''' </summary>
Public Class clsZeilenlayout
   Private ReadOnly _Root As DevExpress.XtraLayout.LayoutControlGroup
   Private _Zeile As Integer = 0
   Private Const cAbstandSpalten As Integer = 12 ' Abstand zwischen den Spalten
   Private Const cRandFeld As Integer = 2 ' Abstand links/rechts/unten Zelle zu Control

   Public Sub New(ByVal oRoot As DevExpress.XtraLayout.LayoutControlGroup)
      _Root = oRoot
   End Sub

   ''' <summary>Anzahl der bereits belegten Zeilen.</summary>
   Public ReadOnly Property Zeilen() As Integer
      Get
         Return _Zeile
      End Get
   End Property

   ''' <summary>Setzt den Layout-Zeiger auf Zeile 0. Das Layout-Modell bleibt unverändert.</summary>
   Public Sub Beginne()
      ' Existing rows are reused by the following calls and trimmed in Abschluss.
      _Zeile = 0
   End Sub

   ''' <summary>Weist ein Label-/Control-Paar als Zeile zu (sichtbare Punkte horizontal als Spalten 0/1,
   ''' nur ein sichtbarer Punkt spannt über beide Spalten). Ist nur oRechts sichtbar, erhält es
   ''' den Randabstand statt des Spaltenabstands.</summary>
   Public Sub Zeile(ByVal oLinks As DevExpress.XtraLayout.LayoutControlItem,
                ByVal oRechts As DevExpress.XtraLayout.LayoutControlItem)

      Dim bLinksSichtbar As Boolean = IstSichtbar(oLinks)
      Dim bRechtsSichtbar As Boolean = IstSichtbar(oRechts)

      ' A pair with nothing visible takes no row, and the row counter stays unchanged.
      If Not bLinksSichtbar And Not bRechtsSichtbar Then Exit Sub
      If bLinksSichtbar And bRechtsSichtbar Then
         SetzeFeld(oLinks, 0, 1)
         SetzeFeld(oRechts, 1, 1)
         oRechts.Padding = New DevExpress.XtraLayout.Utils.Padding(cAbstandSpalten, cRandFeld, cRandFeld, cRandFeld)
      ElseIf bLinksSichtbar Then
         SetzeFeld(oLinks, 0, 2)
      Else
         SetzeFeld(oRechts, 0, 2)
         ' Resets the left padding to the edge margin, so a column gap set by an earlier two-item
         ' layout does not carry over.
         oRechts.Padding = New DevExpress.XtraLayout.Utils.Padding(cRandFeld, cRandFeld, cRandFeld, cRandFeld)
      End If
      _Zeile += 1
   End Sub

   ''' <summary>Begrenzt die RowDefinitions auf die belegten Zeilen (mindestens eine) und setzt nicht
   ''' sichtbare Felder auf Zeile 0 zurück.</summary>
   Public Sub Abschluss()
      ' Keeps one row even when no pair was placed, because hidden items still refer to row 0.
      Dim v As Integer = Math.Max(_Zeile, 1)

      Dim oRows As DevExpress.XtraLayout.RowDefinitions = _Root.OptionsTableLayoutGroup.RowDefinitions
      For Each oItem As DevExpress.XtraLayout.BaseLayoutItem In _Root.Items
         ' Hidden items move to row 0 so their RowIndex never points past the rows trimmed below.
         If oItem.Visibility <> DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
            oItem.OptionsTableLayoutItem.RowIndex = 0
         End If
      Next
      While oRows.Count > v
         oRows.RemoveAt(oRows.Count - 1)
      End While
   End Sub

   Private Sub SetzeFeld(ByVal oItem As DevExpress.XtraLayout.LayoutControlItem,
                         ByVal iSpalte As Integer,
                         ByVal iBreite As Integer)
      ' RowIndex is zero-based, so row _Zeile needs _Zeile + 1 definitions; with _Zeile = 2, three
      ' rows must exist.
      StelleZeilenBereit(_Zeile + 1)
      With oItem.OptionsTableLayoutItem
         .ColumnIndex = iSpalte
         .ColumnSpan = iBreite
         .RowIndex = _Zeile
      End With
   End Sub

   ''' <summary>Stellt sicher, dass die RowDefinitions der Root-Gruppe für iAnzahl Zeilen ausreichen.</summary>
   Private Sub StelleZeilenBereit(ByVal iAnzahl As Integer)
      Dim oRows As DevExpress.XtraLayout.RowDefinitions = _Root.OptionsTableLayoutGroup.RowDefinitions
      While oRows.Count < iAnzahl
         oRows.Add(New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize})
      End While
   End Sub

   Private Function IstSichtbar(ByVal oItem As DevExpress.XtraLayout.LayoutControlItem) As Boolean
      ' Nothing counts as hidden, so a pair may pass a single item.
      If oItem Is Nothing Then Return False
      Return oItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
   End Function
End Class
End Namespace
