Namespace Engine

	''' <summary>
	''' Ein Stift für eine Linie in der Tabelle
	''' </summary>
	Public NotInheritable Class PdfGridBorderPen
		Public Property Color As System.Drawing.Color = System.Drawing.Color.Transparent
		Public Property Width As Single = 0

		Public Sub New()

		End Sub

		Public Sub New(Color As System.Drawing.Color, Width As Single)
			Me.Color = Color
			Me.Width = Width
		End Sub

		Public ReadOnly Property IsVisible As Boolean
			Get
				' A pen draws only when it has both some opacity and a positive width, so the
				' default transparent, zero-width pen draws nothing.
				Return Me.Color.A > 0 AndAlso Me.Width > 0
			End Get
		End Property
	End Class

	''' <summary>
	''' Die Liniestifte für alle Seiten einer Zelle.
	''' </summary>
	Public NotInheritable Class PdfGridBorders
		Public Sub New()
			Me.Left = New PdfGridBorderPen()
			Me.Right = New PdfGridBorderPen()
			Me.Top = New PdfGridBorderPen()
			Me.Bottom = New PdfGridBorderPen()
		End Sub

		Public Property Left As PdfGridBorderPen
		Public Property Right As PdfGridBorderPen
		Public Property Top As PdfGridBorderPen
		Public Property Bottom As PdfGridBorderPen

		''' <summary>
		''' Reading All returns only the top pen, even if the other sides differ. Setting it puts
		''' one shared pen instance on all four sides, so later changes to that pen's colour or
		''' width affect every side.
		''' </summary>
		Public Property All As PdfGridBorderPen
			Get
				Return Top
			End Get
			Set(value As PdfGridBorderPen)
				Left = value
				Right = value
				Top = value
				Bottom = value
			End Set
		End Property

		''' <summary>
		''' The copy is shallow and shares its pen instances with the original. Replace a pen on the
		''' copy rather than changing its properties, or the original changes too.
		''' </summary>
		Public Function Clone() As PdfGridBorders
			Dim Target = New PdfGridBorders()
			Target.Left = Me.Left
			Target.Right = Me.Right
			Target.Top = Me.Top
			Target.Bottom = Me.Bottom
			Return Target
		End Function
	End Class

	''' <summary>
	''' Innere Abstände für Zelleninhalte
	''' </summary>
	Public NotInheritable Class PdfPaddings
		''' <summary>
		''' Each side uses this value until it is set explicitly.
		''' </summary>
		Private Const Voreinstellung = 0.5F

		Sub New()
		End Sub

		Sub New(Left As Single, Right As Single, Top As Single, Bottom As Single)
			Me.Left = Left
			Me.Right = Right
			Me.Top = Top
			Me.Bottom = Bottom
		End Sub

		''' <summary>
		''' _Gesetzt stays False until any side is assigned, including through the four-value
		''' constructor, even when the value equals the default. Nothing resets it.
		''' </summary>
		Private _Left As Single = Voreinstellung, _Right As Single = Voreinstellung, _Top As Single = Voreinstellung, _Bottom As Single = Voreinstellung, _Gesetzt As Boolean = False

		Public Property Left As Single
			Get
				Return Me._Left
			End Get
			Set(value As Single)
				Me._Left = value
				Me._Gesetzt = True
			End Set
		End Property

		Public Property Right As Single
			Get
				Return Me._Right
			End Get
			Set(value As Single)
				Me._Right = value
				Me._Gesetzt = True
			End Set
		End Property

		Public Property Top As Single
			Get
				Return Me._Top
			End Get
			Set(value As Single)
				Me._Top = value
				Me._Gesetzt = True
			End Set
		End Property

		Public Property Bottom As Single
			Get
				Return Me._Bottom
			End Get
			Set(value As Single)
				Me._Bottom = value
				Me._Gesetzt = True
			End Set
		End Property

		''' <summary>
		''' Gibt an, ob irgendeine Einstellung in dieses Objekt gab.
		''' Wenn gleich Nothing, wird es ausgelassen, wenn dieses abgerufen wird, dann werden die Voreinstellungen geholt.
		''' </summary>
		Friend ReadOnly Property IstGesetzt As Boolean
			Get
				Return Me._Gesetzt
			End Get
		End Property

		''' <summary>
		''' Alle Abstände auf einen einheitlichen Wert setzen
		''' </summary>
		Public Property All As Single
			Get
				' Reading All returns only the left value.
				Return Me.Left
			End Get
			Set(value As Single)
				Me.Left = value
				Me.Right = value
				Me.Top = value
				Me.Bottom = value
			End Set
		End Property
	End Class

	''' <summary>
	''' Die Ausrichtung des Inhalts
	''' </summary>
	Public NotInheritable Class PdfStringFormat
		Sub New()
		End Sub

		Sub New(Alignment As PdfTextAlignment)
			Me.Alignment = Alignment
		End Sub
		''' <summary>
		''' Die Ausrichtung des Inhalts innerhalb der Zelle
		''' </summary>
		Public Property Alignment As PdfTextAlignment = PdfTextAlignment.Left
	End Class

	''' <summary>
	''' Das Design einer Zelle
	''' </summary>
	Public NotInheritable Class PdfGridCellStyle
		Sub New()
		End Sub
		''' <summary>
		''' Die Schriftart
		''' </summary>
		Public Property Font As PdfFont
		''' <summary>
		''' Die Schriftfarbe
		''' </summary>
		Public Property TextColor As System.Drawing.Color = System.Drawing.Color.Black
		''' <summary>
		''' Die Hintergrundfarbe
		''' </summary>
		Public Property BackColor As System.Drawing.Color = System.Drawing.Color.Transparent
		''' <summary>
		''' Die Ränder
		''' </summary>
		Public Property Borders As PdfGridBorders = New PdfGridBorders()
		''' <summary>
		''' Die Ausrichtung des Inhalts
		''' </summary>
		Public Property Alignment As PdfTextAlignment = PdfTextAlignment.Left
		''' <summary>
		''' Innerer Abstand
		''' </summary>
		Public Property CellPadding As PdfPaddings = New PdfPaddings()
	End Class

	''' <summary>
	''' Das Design der Tabelle
	''' </summary>
	Public NotInheritable Class PdfGridStyle
		Sub New()
		End Sub
		''' <summary>
		''' Die Schriftart
		''' </summary>
		Public Property Font As PdfFont
		''' <summary>
		''' Die Schriftfarbe
		''' </summary>
		Public Property TextColor As System.Drawing.Color = System.Drawing.Color.Black
		''' <summary>
		''' Innerer Abstand
		''' </summary>
		Public Property CellPadding As PdfPaddings = New PdfPaddings()
		''' <summary>
		''' Abstand zwichen den Zellen
		''' </summary>
		Public Property CellSpacing As Single = 0
	End Class

	''' <summary>
	''' Inhalt einer Zelle.
	''' </summary>
	Public NotInheritable Class PdfGridCell
		Sub New()
		End Sub
		Public Property Value As String = ""
		''' <summary>
		''' Style and StringFormat are Nothing until assigned.
		''' </summary>
		Public Property Style As PdfGridCellStyle
		Public Property StringFormat As PdfStringFormat
		Public Property ColumnSpan As Integer = 1
		Public Property Image As System.Drawing.Image
		Public Property ImageWidth As Double = 0
		Public Property ImageHeight As Double = 0
	End Class

	''' <summary>
	''' Inhalt einer Zeile.
	''' </summary>
	Public NotInheritable Class PdfGridRow
		Private ReadOnly _Cells As New List(Of PdfGridCell)
		Public ReadOnly Property Cells As List(Of PdfGridCell)
			Get
				Return Me._Cells
			End Get
		End Property

		Sub New()
		End Sub

		''' <summary>
		''' Every current cell receives the same style instance, so later edits to that style affect
		''' all of them. Cells added afterwards are not styled.
		''' </summary>
		Public Sub ApplyStyle(Style As PdfGridCellStyle)
			For Each Cell In Cells
				Cell.Style = Style
			Next
		End Sub

		''' <summary>
		''' Immer diese Zeile mit der Folgenden auf einer Seite halten
		''' </summary>
		Public Property KeepWithNext As Boolean = False

		Public Property MinHeight As Double = 0
	End Class

	Public NotInheritable Class PdfGridHeaderCollection
		Implements IEnumerable(Of PdfGridRow)

		Private ReadOnly _Rows As New List(Of PdfGridRow)
		Private ReadOnly _Owner As PdfGrid

		Friend Sub New(Owner As PdfGrid)
			Me._Owner = Owner
		End Sub

		Public ReadOnly Property Count As Integer
			Get
				Return Me._Rows.Count
			End Get
		End Property

		Default Public ReadOnly Property Item(Index As Integer) As PdfGridRow
			Get
				Return Me._Rows(Index)
			End Get
		End Property

		''' <summary>
		''' Each new row gets one cell per column as the owner has them at this moment. Columns
		''' added later are not reflected, and a count of zero or less adds nothing.
		''' </summary>
		Public Sub Add(Count As Integer)
			For X = 1 To Count
				Dim Row As New PdfGridRow()
				For Z = 0 To _Owner.Columns.Count - 1
					Row.Cells.Add(New PdfGridCell())
				Next
				Me._Rows.Add(Row)
			Next
		End Sub

		''' <summary>
		''' The row is added as given, with no check that its cell count matches the columns.
		''' </summary>
		Public Sub Add(Row As PdfGridRow)
			Me._Rows.Add(Row)
		End Sub

		Public Sub Clear()
			_Rows.Clear()
		End Sub

		Public Function GetEnumerator() As IEnumerator(Of PdfGridRow) Implements IEnumerable(Of PdfGridRow).GetEnumerator
			Return Me._Rows.GetEnumerator()
		End Function

		Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
			Return Me._Rows.GetEnumerator()
		End Function
	End Class

	''' <summary>
	''' Eine Spalte der Tabelle
	''' </summary>
	Public NotInheritable Class PdfGridColumn
		Public Property Width As Double = 0
	End Class

	''' <summary>
	''' Eine Tabelle.
	''' </summary>
	Public NotInheritable Class PdfGrid
		Private ReadOnly _Rows As New List(Of PdfGridRow)
		Private ReadOnly _Columns As New List(Of PdfGridColumn)
		Sub New()
		End Sub
		Public Property Style As PdfGridStyle = New PdfGridStyle()

		Public Property AllowRowBreakAcrossPages As Boolean = False

		''' <summary>
		''' Gibt an, ob die erste Zeile als Überschrift gedruckt werden soll.
		''' </summary>
		Public Property RepeatHeader As Boolean = False
		''' <summary>
		''' Zusätzliche Steigerung der Zeilenabstände
		''' </summary>
		Public Property RowExtra As Double = 1.2

		Private _Headers As PdfGridHeaderCollection

		Public ReadOnly Property Rows As List(Of PdfGridRow)
			Get
				Return Me._Rows
			End Get
		End Property

		Public ReadOnly Property Headers As PdfGridHeaderCollection
			Get
				' The collection is created on first access, so Headers never returns Nothing.
				If _Headers Is Nothing Then
					_Headers = New PdfGridHeaderCollection(Me)
				End If
				Return Me._Headers
			End Get
		End Property

		Public ReadOnly Property Columns As List(Of PdfGridColumn)
			Get
				Return Me._Columns
			End Get
		End Property

		Public ReadOnly Property ColumnCount As Integer
			Get
				Return Me._Columns.Count
			End Get
		End Property

		''' <summary>
		''' New columns have width 0, so the total stays 0 until widths are assigned.
		''' </summary>
		Public ReadOnly Property TotalWidth As Double
			Get
				Dim Summe As Double = 0
				For Each Column In Me._Columns
					Summe += Column.Width
				Next
				Return Summe
			End Get
		End Property

		Public WriteOnly Property DataSource As DataTable
			Set(value As DataTable)
				' Rows, columns and headers are emptied before the Nothing check, so assigning
				' Nothing leaves an empty grid. Style and the other settings are kept.
				Me._Rows.Clear()
				Me._Columns.Clear()
				Me.Headers.Clear()
				If value Is Nothing Then Return
				For Z = 0 To value.Columns.Count - 1
					' Generated columns have width 0 and need widths set afterwards.
					Me._Columns.Add(New PdfGridColumn())
				Next
				' The column names become exactly one header row.
				Dim HeaderRow = New PdfGridRow()
				For Z = 0 To value.Columns.Count - 1
					HeaderRow.Cells.Add(New PdfGridCell() With {.Value = value.Columns(Z).ColumnName})
				Next
				Me.Headers.Add(HeaderRow)
				For Each Row As DataRow In value.Rows
					Dim TargetRow = New PdfGridRow()
					For Z = 0 To value.Columns.Count - 1
						Dim Cell = New PdfGridCell()
						' Database nulls come back from the DataRow as DBNull rather than Nothing
						' and are converted through ToString.
						Cell.Value = If(Row(Z) Is Nothing, "", Row(Z).ToString())
						TargetRow.Cells.Add(Cell)
					Next
					Me._Rows.Add(TargetRow)
				Next
			End Set
		End Property

		''' <summary>
		''' Existing rows and header rows keep their current cells, and all column widths reset to
		''' 0.
		''' </summary>
		Public Sub SetColumnCount(Count As Integer)
			Me._Columns.Clear()
			For X = 1 To Count
				_Columns.Add(New PdfGridColumn())
			Next
		End Sub

		Public Function AddRow() As PdfGridRow
			Dim Row = New PdfGridRow()
			' The cell count is fixed to the column count at the time of the call.
			For Z = 0 To _Columns.Count - 1
				Row.Cells.Add(New PdfGridCell())
			Next
			Me._Rows.Add(Row)
			Return Row
		End Function
	End Class

End Namespace
