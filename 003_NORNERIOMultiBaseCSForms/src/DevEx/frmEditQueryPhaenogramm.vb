' A form that lets the user pick a phenogram type from tblArtenPhaenogrammTyp, a start and an end
' slider position and two Ja/Nein options, and turns them into an SQL condition on species IDs.
' The constructor fills the type list from the database through the application object, so the
' application must be set before FillFields runs. PhaenoValue converts each slider position to a
' month-and-third code. PhaenoValueText shows that code in the labels, and GetQuery compares it
' with Zeitraum_Beginn and Zeitraum_Ende. After the form closes, callers read Query, Suchwert_Text
' or QueryBuilderItem; Query yields an empty string and QueryBuilderItem yields Nothing while no
' type is selected.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmEditQueryPhaenogramm

	''' <summary>
	''' Source and module names passed to AddErrorLog when FillFields or the OK handler catches an
	''' exception.
	''' </summary>
	Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
	Private Const cErrorModul As String = "frmEditQueryPhaenogramm"
    ''' <summary>
    ''' Row height, in logical units, for the slider rows and their text rows; Zeilenhoehe_Regler
    ''' scales it to the screen's DPI.
    ''' </summary>
    Private Const cZeilenhoehe_Regler As Integer = 48

    Private _App As clsApplication
    ''' <summary>
    ''' Nothing gives the enum's zero value until the constructor assigns the caller's entity.
    ''' </summary>
    Private _FilterEntity As clsEnums.eFilterEntity = Nothing

    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(value As clsApplication)
            ' Nothing is ignored, so an application that is already set is kept.
            If value Is Nothing Then
                Return
            End If
            _App = value
        End Set
    End Property

    Private Property FilterEntity() As clsEnums.eFilterEntity
        Get
            FilterEntity = _FilterEntity
        End Get
        Set(value As clsEnums.eFilterEntity)
            _FilterEntity = value
        End Set
    End Property

    ''' <summary>
    ''' Yields 0 both when nothing is selected and for the "- keine Auswahl -" entry, whose Tag is
    ''' 0; every caller treats 0 as no type chosen.
    ''' </summary>
    Private ReadOnly Property ID_Phaenogrammtyp() As Integer
        Get
            Dim item As ListItem = TryCast(cboSuchfeld.SelectedItem, ListItem)
            If item Is Nothing Then Return Nothing
            If TypeOf item.Tag Is Integer Then Return CInt(item.Tag)
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Query() As String
        Get
            If ID_Phaenogrammtyp() = 0 Then Return ""
            Return GetQuery()
        End Get
    End Property

    Public ReadOnly Property Suchwert_Text() As String
        Get
            ' Readable summary of the range as shown in the two labels, e.g. "Beginn: Anfang
            ' Januar; Ende: Mitte Februar", with the option suffixes added only when they are set
            ' to Ja.
            Dim strResult = New StringBuilder()
            strResult.Append("Beginn: " & lblBeginnText.Text & "; ")
            strResult.Append("Ende: " & lblEndeText.Text)
            If IstJa(txtMainTime) Then strResult.Append("; nur Hauptzeiten")
            If IstJa(txtNoUnsicher) Then strResult.Append("; keine unsicheren Daten")
            Return strResult.ToString.Trim
        End Get
    End Property

    Public ReadOnly Property QueryBuilderItem() As clsQueryBuilderItem
        Get
            ' Without a chosen type there is no item; otherwise it is a fresh item with a new
            ' GUID, the combo text as field name, the summary text as its single search value and
            ' the generated SQL.
            If ID_Phaenogrammtyp() = 0 Then Return Nothing
            Dim objQueryBuilderItem As New clsQueryBuilderItem
            With objQueryBuilderItem
                .GUID_Item = clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid().ToString)
                .FieldName = cboSuchfeld.Text
                .FilterType = clsFilterFields.eFilterType.phaenogramm
                .FilterTypeText = "Phänogrammdaten"
                .DataType = clsEnums.eDataType.OleDBFieldString
                .Relation = "="
                .SearchValues.Clear()
                .SearchValues.Add(Suchwert_Text)
                .Query = GetQuery()
            End With
            Return objQueryBuilderItem
        End Get
    End Property

	''' <summary>
    ''' Creates a new instance of the <see cref="frmEditQueryPhaenogramm" /> class.
    ''' </summary>
    ''' <param name="Application">The application.</param>
    ''' <param name="FilterEntity">The filter entity.</param>
	''' <param name="FilterFieldCaption">The filter field caption.</param>
    Public Sub New(ByVal Application As clsApplication, ByVal FilterEntity As clsEnums.eFilterEntity, Optional ByVal FilterFieldCaption As String = "")
        InitializeComponent()
        ' Lists and row heights are set up first; FillFields must come after Me.Application
        ' because it reads _App for the connection.
        Zeilenhoehe_Regler()
        JaNeinListenFuellen()
        Me.Application = Application
        Me.FilterEntity = FilterEntity
        Root.Text = "Nach Phänogrammdaten filtern"
        Me.AccessibleName = Root.Text
        FillFields(FilterFieldCaption)
        ' Both sliders start at position 0, which PhaenoValue turns into code 11, Anfang Januar.
        traBeginn.Value = 0
        traEnde.Value = 0
    End Sub

    ''' <summary>
    ''' Builds the layout and the Ja/Nein lists but sets no application or entity and loads no type
    ''' list.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Zeilenhoehe_Regler()
        JaNeinListenFuellen()
    End Sub

    ''' <summary>
    ''' Both option fields get key 1 = Ja and key 2 = Nein, with Nein as the default, so by default
    ''' neither the main-time nor the uncertain-data restriction is added.
    ''' </summary>
    Private Sub JaNeinListenFuellen()
        For Each obj In {txtMainTime, txtNoUnsicher}
            With obj
                .Clear()
                .AddItem(1, "Ja", "", Nothing)
                .AddItem(2, "Nein", "", Nothing)
                .IsButtonVisible = False
                .Value = 2
            End With
        Next
    End Sub

    ''' <summary>
    ''' True only when the field holds key 1, the Ja entry, compared as a string.
    ''' </summary>
    Private Shared Function IstJa(ByVal Feld As Eingabe) As Boolean
        Return Feld.Value = CStr(1)
    End Function

    Private Sub Zeilenhoehe_Regler()
        ' Only the slider items and their text items get the fixed height; LogicalToDeviceUnits
        ' scales it for the current DPI.
        For Each objCurrent As DevExpress.XtraLayout.LayoutControlItem In {itemBeginn, itemBeginnText, itemEnde, itemEndeText}
            clsLayoutZeilen.SetItemHeight(objCurrent,
                                          LogicalToDeviceUnits(cZeilenhoehe_Regler))
        Next
    End Sub

    Private Sub FillFields(Optional ByVal SelectedFilterFieldCaption As String = "")
        Dim objSelectedItem As ListItem = Nothing
        Dim objEmptyItem As ListItem = Nothing
        Try
            ' Without a connection the method returns before touching the list.
            If _App.Database.OLEDBConnection Is Nothing Then Return
            With cboSuchfeld
                .Properties.Items.Clear()
                ' The placeholder with Tag 0 goes in first and stays the selection unless a row
                ' name matches the caption.
                objSelectedItem = New ListItem("- keine Auswahl -")
                objSelectedItem.Tag = 0
                .Properties.Items.Add(objSelectedItem)
                objEmptyItem = objSelectedItem
                Dim strSQL As String = "SELECT * FROM tblArtenPhaenogrammTyp"
                Dim objDataSet As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                For Each objDataRow As DataRow In objDataSet.Tables(0).Rows
                    objSelectedItem = New ListItem(CStr(clsGlobalFunctions.NZ(objDataRow("Phaenogrammtyp"), "")))
                    objSelectedItem.Tag = clsGlobalFunctions.NZ(objDataRow("ID_Phaenogrammtyp"), 0)
                    .Properties.Items.Add(objSelectedItem)
                    ' Names are compared trimmed and case-insensitively; if several rows match,
                    ' the last one read wins.
                    If clsGlobalFunctions.NZ(objDataRow("Phaenogrammtyp"), "").ToString.Trim.ToLower = SelectedFilterFieldCaption.Trim.ToLower Then
                        objEmptyItem = objSelectedItem
                    End If
                Next
                .Properties.Sorted = True
                .Enabled = True
                .Refresh()
                ' Selection goes by item reference, so it is not affected by the reordering from
                ' Sorted.
                .SelectedItem = objEmptyItem
            End With

        Catch objException As Exception
            ' Errors are only logged; the list keeps whatever items were added before the failure.
            _App.AddErrorLog(objException.Message, cErrorSource, cErrorModul, "FillFields", 0, 0, "", False)
        End Try
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Try
            ' Without a type the form closes as Cancel, so a caller that sees OK always has a type
            ' to query.
            If ID_Phaenogrammtyp() = 0 Then
                DialogResult = DialogResult.Cancel
                Me.Close()
                Return
            End If
            DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FormFooter_OKButtonClick", 0, 0, "", False)
        End Try
    End Sub

    Private Sub traEnde_ValueChanged(sender As Object, e As EventArgs) Handles traEnde.ValueChanged
        ' The label shows the text for the slider's code, e.g. position 4 gives 22, Mitte Februar.
        lblEndeText.Text = PhaenoValueText(PhaenoValue(traEnde.Value))
    End Sub

    Private Sub traBeginn_ValueChanged(sender As Object, e As EventArgs) Handles traBeginn.ValueChanged
        lblBeginnText.Text = PhaenoValueText(PhaenoValue(traBeginn.Value))
    End Sub

    ''' <summary>
    ''' Codes outside the 36 month-and-third values give an empty string.
    ''' </summary>
    Private Function PhaenoValueText(ByVal PhaenoValue As Integer) As String
        Try
            Select Case PhaenoValue
                Case 11 : Return "Anfang Januar"
                Case 12 : Return "Mitte Januar"
                Case 13 : Return "Ende Januar"
                Case 21 : Return "Anfang Februar"
                Case 22 : Return "Mitte Februar"
                Case 23 : Return "Ende Februar"
                Case 31 : Return "Anfang März"
                Case 32 : Return "Mitte März"
                Case 33 : Return "Ende März"
                Case 41 : Return "Anfang April"
                Case 42 : Return "Mitte April"
                Case 43 : Return "Ende April"
                Case 51 : Return "Anfang Mai"
                Case 52 : Return "Mitte Mai"
                Case 53 : Return "Ende Mai"
                Case 61 : Return "Anfang Juni"
                Case 62 : Return "Mitte Juni"
                Case 63 : Return "Ende Juni"
                Case 71 : Return "Anfang Juli"
                Case 72 : Return "Mitte Juli"
                Case 73 : Return "Ende Juli"
                Case 81 : Return "Anfang August"
                Case 82 : Return "Mitte August"
                Case 83 : Return "Ende August"
                Case 91 : Return "Anfang September"
                Case 92 : Return "Mitte September"
                Case 93 : Return "Ende September"
                Case 101 : Return "Anfang Oktober"
                Case 102 : Return "Mitte Oktober"
                Case 103 : Return "Ende Oktober"
                Case 111 : Return "Anfang November"
                Case 112 : Return "Mitte November"
                Case 113 : Return "Ende November"
                Case 121 : Return "Anfang Dezember"
                Case 122 : Return "Mitte Dezember"
                Case 123 : Return "Ende Dezember"
                Case Else : Return ""
            End Select
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Function PhaenoValue(ByVal Value As Integer) As Integer
        Try
            ' Three slider steps make up each month. Position 4 gives monat 1 and remainder 1, so
            ' 2*10+2 = 22; position 35 gives 12*10+3 = 123. Math.Floor is needed because / divides
            ' as floating point.
            Dim monat As Integer = CInt(Math.Floor(Value / 3))
            Dim drittel As Integer
            Dim remainder As Integer = Value - monat * 3
            monat += 1
            drittel = remainder + 1
            Return monat * 10 + drittel
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds "ID_Art IN (subquery)", which selects species whose phenogram period of the chosen
    ''' type overlaps the slider range. A period whose Zeitraum_Beginn is greater than its
    ''' Zeitraum_Ende runs over the year end, e.g. 111 to 22 is Anfang November to Mitte Februar.
    ''' Rows with equal begin and end match no branch, because each clause requires Beginn &lt; Ende
    ''' or Beginn &gt; Ende.
    ''' </summary>
    Private Function GetQuery() As String
        Dim strResult As New StringBuilder
        Dim intBeginn As Integer
        Dim intEnde As Integer

        Try
            intBeginn = PhaenoValue(traBeginn.Value)
            intEnde = PhaenoValue(traEnde.Value)

            ' The column prefix depends on the entity: tblDaten for observations, tblArten for
            ' species.
            Select Case FilterEntity
                Case clsEnums.eFilterEntity.Observations : strResult.Append("(tblDaten.ID_Art IN ")
                Case clsEnums.eFilterEntity.Species : strResult.Append("(tblArten.ID_Art IN ")
            End Select
            strResult.Append("(SELECT DISTINCT ID_Art FROM tblArtenPhaenogramm WHERE ID_Phaenogrammtyp=" & ID_Phaenogrammtyp() & " AND (")
            ' For a single point p, a normal period must contain p, and a year-end period must
            ' have p <= Ende or p >= Beginn. E.g. p = 12 matches 111 to 22 through the second
            ' clause.
            If intBeginn = intEnde Then
                strResult.Append("(Zeitraum_Beginn <= " & intBeginn & " AND Zeitraum_Ende >= " & intEnde & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Beginn >= " & intBeginn & " AND Zeitraum_Ende >= " & intEnde & " AND Zeitraum_Beginn > Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Beginn <= " & intBeginn & " AND Zeitraum_Ende <= " & intEnde & " AND Zeitraum_Beginn > Zeitraum_Ende)")
            ElseIf intBeginn < intEnde Then
                ' For a range b < e within the year, normal periods match if they contain b, lie
                ' inside the range or contain e. Year-end periods match if they start by e or end
                ' from b. E.g. b = 31, e = 53 matches 111 to 42 through Zeitraum_Ende >= 31.
                strResult.Append("(Zeitraum_Beginn <= " & intBeginn & " AND Zeitraum_Ende >= " & intBeginn & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Beginn >= " & intBeginn & " AND Zeitraum_Ende <= " & intEnde & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Beginn <= " & intEnde & " AND Zeitraum_Ende >= " & intEnde & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Beginn <= " & intEnde & " AND Zeitraum_Beginn > Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Ende >= " & intBeginn & " AND Zeitraum_Beginn > Zeitraum_Ende)")
            Else
                ' For a range over the year end (b > e, e.g. 111 to 22), a normal period matches
                ' if it contains b or e, spans from e to b, starts from b or ends by e. The last
                ' three clauses together match every year-end period: it starts by b, ends from e,
                ' or lies within both.
                strResult.Append("(Zeitraum_Beginn <= " & intBeginn & " AND Zeitraum_Ende >= " & intBeginn & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Beginn <= " & intEnde & " AND Zeitraum_Ende >= " & intEnde & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Beginn <= " & intEnde & " AND Zeitraum_Ende >= " & intBeginn & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Beginn >= " & intBeginn & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Ende <= " & intEnde & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Beginn <= " & intBeginn & " AND Zeitraum_Beginn > Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Ende >= " & intEnde & " AND Zeitraum_Beginn > Zeitraum_Ende)")
                strResult.Append(" OR (Zeitraum_Beginn >= " & intBeginn & " AND Zeitraum_Ende <= " & intEnde & " AND Zeitraum_Beginn > Zeitraum_Ende)")
            End If
            strResult.Append(")")
            ' Ja on the first option limits the result to main times; Ja on the second excludes
            ' rows flagged uncertain.
            If IstJa(txtMainTime) Then strResult.Append(" AND Flag_Hauptzeit=1")
            If IstJa(txtNoUnsicher) Then strResult.Append(" AND NOT Flag_Unsicher=1")
            ' Closes the subquery and the outer IN group.
            strResult.Append("))")
            Return strResult.ToString
        Catch ex As Exception
            ' Any exception yields an empty string, which callers receive in place of the
            ' condition.
            Return ""
        End Try
    End Function

End Class
End Namespace
