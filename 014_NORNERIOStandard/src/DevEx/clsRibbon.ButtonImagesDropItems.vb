Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraBars

Namespace DevEx

	''' <summary>
	''' Members of clsRibbon that the query builder (003 DevEx.frmQueryBuilder) calls: swapping a
	''' button's images, emptying a drop button and adding a drop entry that carries its own tag.
	''' </summary>
	Partial Public Class clsRibbon

		Public Sub ButtonLargeImage(ButtonId As Integer, ImageEnum32 As eIcons32)
			Dim btn As BarButtonItem = GetButton(ButtonId)
			If btn IsNot Nothing Then btn.ImageOptions.LargeImage = _Res.GetImage(ImageEnum32)
		End Sub

		Public Sub ButtonSmallImage(ButtonId As Integer, ImageEnum16 As eIcons16)
			Dim btn As BarButtonItem = GetButton(ButtonId)
			If btn IsNot Nothing Then btn.ImageOptions.Image = _Res.GetImage(ImageEnum16)
		End Sub

		''' <summary>The image of the description line of the button's tooltip.</summary>
		Public WriteOnly Property ButtonToolTipImage(ButtonId As Integer) As System.Drawing.Image
			Set(value As System.Drawing.Image)
				Dim btn As BarButtonItem = GetButton(ButtonId)
				If btn Is Nothing OrElse btn.SuperTip Is Nothing OrElse btn.SuperTip.Items.Count < 2 Then Return
				btn.SuperTip.Items(1).ImageOptions.Image = value
			End Set
		End Property

		Public Sub ClearDropMenuItems(DropButton As BarSubItem)
			For Each link As BarItemLink In DropButton.ItemLinks.ToList()
				_RibbonControl.Items.Remove(link.Item)
			Next
			DropButton.ItemLinks.Clear()
		End Sub

		''' <summary>
		''' The entry carries Tag as given (not a clsRibbonTag), so the click handler tells it
		''' apart from menu commands.
		''' </summary>
		Public Function AddDropButtonItem(DropButton As BarSubItem, Text As String, Image As System.Drawing.Image, Tag As Object, Checked As Boolean,
										  ClickHandler As ItemClickEventHandler, BeginGroup As Boolean) As BarButtonItem
			Dim oItem As New BarButtonItem(_RibbonControl.Manager, Text)
			oItem.Tag = Tag
			oItem.ImageOptions.Image = Image
			oItem.Down = Checked
			If ClickHandler IsNot Nothing Then AddHandler oItem.ItemClick, ClickHandler
			_RibbonControl.Items.Add(oItem)
			DropButton.ItemLinks.Add(oItem).BeginGroup = BeginGroup
			Return oItem
		End Function

	End Class
End Namespace
