Imports System.Collections.Generic
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Components
Imports NORNERIO.MultiBaseCS.Forms.Legacy
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports DevExpress.Pdf
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraPdfViewer
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS.Core

Namespace DevEx
	Partial Public Class frmEditBeobachter
		Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region " Variablen "

		' Gemerkte Mindestbreiten der LayoutControlItems (clsLabelCalcedit wird nach erk. Fehlern zu klein, wtf!)

#End Region

#Region " Benutzerdefinierte Subs und Functions "

		''' <summary>
		''' Setzt die Mindestbreite eines Items innerhalb einer Gruppe. Setzt 
		''' nötigenfalls bei nicht ausreichender Gruppen-Mindestbreite diese
		''' </summary>
		''' <param name="Item">Das LayoutControlItem, für welches die Mindestbreite soll</param>
		''' <param name="Gruppe">Die LayoutControlItem enthaltende LayoutControlGroup</param>
		''' <param name="Breite">Die neue Mindestbreite des Items</param>
		Private Sub ItemMindestbreiteSetzen(Item As LayoutControlItem, Gruppe As LayoutControlGroup, Breite As Integer)
			' Erstes Mal: Merken der MinSize im Dictionary und Entfernen des Autosizings
			If Not _ItemBreiten.ContainsKey(Item) Then
				_ItemBreiten(Item) = Item.MinSize.Width
				If Item.SizeConstraintsType <> SizeConstraintsType.Custom Then
					Dim Groesse = Item.MinSize
					' The minimum size is read before switching to custom constraints and written
					' back afterwards, so the item keeps its former minimum.
					Item.SizeConstraintsType = SizeConstraintsType.Custom
					Item.MaxSize = Size.Empty
					Item.MinSize = Groesse
				End If
			End If

			' Each call starts again from the width remembered on first use, so enlargements from
			' earlier calls do not add up.
			Item.MinSize = New Size(_ItemBreiten(Item), Item.MinSize.Height)

			' In einer Schleife wiederholen, da die Breite etwas "Schwingen" kann
			' (erst kleiner, dann ok)
			For i As Integer = 1 To 5
				Dim BreiteAlt = Gruppe.MinSize.Width
				Dim Params As Integer = Breite - BreiteAlt
				' Wenn zu wenig Platz: Vergrößern
				If Params > 0 Then
					' With Breite 300 and a group minimum of 250, the item grows by 50.
					Item.MinSize = New Size(Item.MinSize.Width + Params, Item.MinSize.Height)

					' If the group minimum did not move, enlarging the item further will not help,
					' so the loop stops.
					If Gruppe.MinSize.Width = BreiteAlt Then Exit For
				Else
					Exit For
				End If
			Next

		End Sub

		Private Sub SpaltenbreitenMerken()
			If _Angezeigt AndAlso
				WindowState = FormWindowState.Normal Then
				' Widths are stored only after the window is shown and in the normal state, and
				' never while a column is below its minimum.
				If Not grpLinks.Width < grpLinks.MinSize.Width Then _BreiteLinks = grpLinks.Width
				If grpRechts.Visibility = LayoutVisibility.Always AndAlso
					Not grpRechts.Width < grpRechts.MinSize.Width Then _BreiteRechts = grpRechts.Width
			End If
		End Sub

		Private Sub SpaltenbreitenHerstellen()
			' Spaltenabmessungen herstellen
			Dim Rechts = grpRechts.Visibility = LayoutVisibility.Always
			Dim Normal = WindowState = FormWindowState.Normal

			' A stored width of 0 means nothing was remembered, so the current width is used.
			Dim SpalteLinks = If(_BreiteLinks > 0, _BreiteLinks, grpLinks.Width)
			SpalteLinks = Math.Max(SpalteLinks, grpLinks.MinSize.Width)
			Dim SpalteRechts = 0
			If Rechts Then SpalteRechts = Math.Max(BreiteRechtsSoll(), grpRechts.MinSize.Width)

			For i As Integer = 1 To 3
				Dim DeltaBreite As Integer
				If Rechts Then
					' With targets of 200 and 300 and current widths of 180 and 250, the window
					' grows by 70.
					DeltaBreite = SpalteLinks + SpalteRechts - (grpLinks.Width + grpRechts.Width)
				Else
					' Rechts ausgeblendet: Beim Anzeigen wieder ohne Setzen der Breite einblenden
					' Ticket #3310
					DeltaBreite = SpalteLinks - grpLinks.Width
				End If
				' The window is resized only in the normal state, so a maximized window keeps its
				' size.
				If DeltaBreite <> 0 AndAlso Normal Then
					FensterbreiteSetzen(Width + DeltaBreite)
				End If

				' Nicht immer die Breite setzen, das macht die Spalte ggf. editierbar
				If Rechts AndAlso grpLinks.Width <> SpalteLinks Then grpLinks.Width = SpalteLinks
				' Resizing the window reflows the layout, so this is tried up to three times until
				' the columns match.
				If grpLinks.Width = SpalteLinks AndAlso
					(Not Rechts OrElse (grpRechts.Width = SpalteRechts)) Then Exit For
			Next
		End Sub

		Private Sub FensterbreiteSetzen(Breite As Integer)
			Dim ScreenArea = Screen.FromControl(Me).WorkingArea

			' Breite anpassen
			Width = Math.Min(ScreenArea.Width, Math.Max(MinimumSize.Width, Breite))
			' Links anpassen
			If Me.Right > ScreenArea.Right Then Left = Math.Max(ScreenArea.Left, ScreenArea.Right - Width)
		End Sub

		Private Sub Menu_Clicked(sender As Object, e As EventArgs)
			Dim ID As Object = Nothing
			Dim Item = TryCast(sender, DXMenuItem)
			If Item IsNot Nothing Then
				ID = Item.Tag
			End If
			If clsGlobalFunctions.IsNumber(ID) Then
				' Inputs are saved before the view changes. An unknown numeric tag still saves and
				' refreshes the buttons.
				If _Geladen Then
					WriteDataToBeobachter()
				End If

				Select Case CInt(ID)
					Case 100001
						DisplayMode = eDisplayMode.Details
						RefreshDesign()
					Case 100003
						DisplayMode = eDisplayMode.BirdBase_Gruppenmitglieder
						RefreshDesign()
					Case 100004
						DisplayMode = eDisplayMode.BirdBase_Gruppenzuordnung
						RefreshDesign()
					Case 100002
						DisplayMode = eDisplayMode.BirdBase_Lizenzen
						RefreshDesign()
				End Select
				RefreshButtons()
			End If
		End Sub

		Private Function PersonentypFilter() As String
			' Type 3 is always excluded. Lacking both rights outside ShortBuild gives "NOT
			' (ID_PersonenTyp IN (3,1,2,4,7,8,5))".
			Dim Typen = New List(Of Integer) From {3}

			' Ticket#10321

			' AP
			If Not _App.UserRights.AllowEditBatBaseOrte Then
				Typen.Add(1) ' Naturschutzstelle
				Typen.Add(2) ' Unterer Naturschutzdienst
			End If

			' VP
			If Not _App.UserRights.AllowEditBirdBaseOrte Then
				Typen.Add(4)
				Typen.Add(7)
				Typen.Add(8)

				' Im short Build Melden nur bei Arbeitsgemeinschaft
				If (_App.Version.AppEdition <> clsEnums.eAppEdition.ShortBuild) Then
					Typen.Add(5)
				End If
			End If

			' Unterquery-Where berechnen
			Return $"NOT (ID_PersonenTyp IN ({String.Join(",", Typen)}))"
		End Function

#End Region

	End Class
End Namespace
