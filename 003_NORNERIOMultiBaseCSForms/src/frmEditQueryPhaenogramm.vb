' Dialog that lets the user pick a phenogram type from tblArtenPhaenogrammTyp and a seasonal
' window on two track bars, then turns that choice into an SQL condition on species IDs.
' PhaenoValue maps each track bar position to a code of month times ten plus 1, 2 or 3.
' PhaenoValueText shows that code in a label, and GetQuery compares it with Zeitraum_Beginn and
' Zeitraum_Ende. The parameterised constructor must run first, so that Application, FilterEntity
' and the combo box are set before Query, Suchwert_Text or QueryBuilderItem are read. The OK
' button yields DialogResult.OK only when a type is selected.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit

Public Class frmEditQueryPhaenogramm

#Region "Konstanten"

    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    ''' <summary>
    ''' Used as the caption of the error message box in FillFields.
    ''' </summary>
    Private Const cErrorModul As String = "frmEditQueryPhaenogramm"

#End Region

#Region "Eigene Variablen und Properties"

    Private _App As MultiBaseCS.BaseClasses.clsApplication

    Public Property Application() As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As MultiBaseCS.BaseClasses.clsApplication)
            ' Assigning Nothing is ignored, so the previously set application stays in place.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Decides in GetQuery whether the species ID is taken from tblDaten or tblArten.
    ''' </summary>
    Private _FilterEntity As eFilterEntity = 0

    Private Property FilterEntity() As eFilterEntity
        Get
            Return _FilterEntity
        End Get
        Set(ByVal value As eFilterEntity)
            _FilterEntity = value
        End Set
    End Property

    Private ReadOnly Property ID_Phaenogrammtyp() As Integer
        Get
            ' Returns 0 for no selection, for the placeholder item (Tag 0), and for any Tag that
            ' is not an Integer. Callers treat 0 as "no type chosen".
            Dim tmpItem As KryptonListItem = TryCast(cboSuchfeld.SelectedItem, KryptonListItem)
            If tmpItem Is Nothing Then
                Return 0
            Else
                If TypeOf (tmpItem.Tag) Is Integer Then
                    Return CInt(tmpItem.Tag)
                Else
                    Return 0
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Query() As String
        Get
            ' An empty string means no filter; GetQuery is only built once a type is chosen.
            If ID_Phaenogrammtyp = 0 Then
                Return ""
            Else
                Return GetQuery()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Human-readable summary built from the two labels, which the track bar handlers keep in sync.
    ''' Example: "Beginn: Anfang März; Ende: Mitte Mai; nur Hauptzeiten".
    ''' </summary>
    Public ReadOnly Property Suchwert_Text() As String
        Get
            Dim stbText As New StringBuilder
            stbText.Append("Beginn: " & lblBeginnText.Text & "; ")
            stbText.Append("Ende: " & lblEndeText.Text)

            If chkMainTime.Checked Then
                stbText.Append("; nur Hauptzeiten")
            End If
            If chkNoUnsicher.Checked Then
                stbText.Append("; keine unsicheren Daten")
            End If

            Return stbText.ToString.Trim
        End Get
    End Property

    Public ReadOnly Property QueryBuilderItem As BaseClasses.clsQueryBuilderItem
        Get
            ' Returns Nothing when no type is selected, so the caller adds no filter item.
            If ID_Phaenogrammtyp = 0 Then
                Return Nothing
            Else
                Dim itmNew As New BaseClasses.clsQueryBuilderItem
                With itmNew
                    ' Each call creates a new item with a fresh GUID, so reading the property
                    ' twice gives two distinct items.
                    .GUID_Item = clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString)
                    .FieldName = cboSuchfeld.Text
                    .FilterType = BaseClasses.clsFilterFields.eFilterType.Arten_Phänogramm
                    .FilterTypeText = "Phänogrammdaten"
                    .DataType = eDataType.eText
                    .Relation = "="
                    .SearchValues.Clear()
                    ' The readable summary is stored as the single search value, while the
                    ' executable condition goes into Query.
                    .SearchValues.Add(Suchwert_Text)
                    .Query = GetQuery()
                End With
                Return itmNew
            End If
        End Get
    End Property

#End Region

#Region "Konstruktoren"

    Public Sub New(ByVal Application As BaseClasses.clsApplication, ByVal FilterEntity As eFilterEntity, Optional FilterFieldCaption As String = "")
        InitializeComponent()
        Me.Application = Application
        Me.FilterEntity = FilterEntity
        KryptonHeader.Values.Heading = "Nach Phänogrammdaten filtern"
        ' FillFields needs _App, so Me.Application must be assigned before this call.
        FillFields(FilterFieldCaption)
        ' Position 0 maps to code 11 (Anfang Januar), so both ends start at the beginning of
        ' January.
        traBeginn.Value = 0
        traEnde.Value = 0
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Eigene Methoden"

    Private Sub FillFields(Optional SelectedFilterFieldCaption As String = "")
        Dim tmpItem As KryptonListItem = Nothing
        Dim tmpSelectedItem As KryptonListItem = Nothing

        Try
            ' Without an open connection the combo box stays empty and ID_Phaenogrammtyp stays 0.
            If _App.Database.OLEDBConnection Is Nothing = True Then Exit Sub

            With cboSuchfeld

                'Combobox leeren
                .Items.Clear()


                '1. Leeren Eintrag hinzufügen:
                tmpItem = New KryptonListItem("- keine Auswahl -")
                ' Tag 0 marks the placeholder; ID_Phaenogrammtyp reads it as "no type".
                tmpItem.Tag = 0
                .Items.Add(tmpItem)
                ' The placeholder is selected unless a row's name matches the requested caption.
                tmpSelectedItem = tmpItem

                Dim strSQL As String = "SELECT * FROM tblArtenPhaenogrammTyp"

                Dim dtsPhaenogramme As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                'Alle Feldnamen durchlaufen und in Combobox eintragen
                For Each dtrPhaenogramm As DataRow In dtsPhaenogramme.Tables(0).Rows
                    tmpItem = New KryptonListItem(CStr(clsGlobalFunctions.NZ(dtrPhaenogramm("Phaenogrammtyp"), "")))
                    ' The ID must arrive as an Integer, or ID_Phaenogrammtyp will treat the item
                    ' as unselected.
                    tmpItem.Tag = clsGlobalFunctions.NZ(dtrPhaenogramm("ID_Phaenogrammtyp"), 0)
                    .Items.Add(tmpItem)

                    ' Comparison is trimmed and case-insensitive. If several rows match, the last
                    ' one wins.
                    If clsGlobalFunctions.NZ(dtrPhaenogramm("Phaenogrammtyp"), "").ToString.Trim.ToLower = SelectedFilterFieldCaption.Trim.ToLower Then
                        tmpSelectedItem = tmpItem
                    End If
                Next

                ' Sorting reorders the placeholder among the types too. Selection below uses the
                ' item reference, so it is unaffected.
                .Sorted = True


                .Enabled = True
                .DisplayMember = "Text"
                .ValueMember = "Tag"
                .Refresh()

                'Ausgewählter Typ aufgrund Filterfeld auswählen
                .SelectedItem = tmpSelectedItem
            End With

        Catch ex As Exception
            ' Errors are only shown to the user; the combo box keeps whatever was added before the
            ' failure.
            MessageBox.Show(ex.Message, cErrorModul, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Function GetQuery() As String

        Dim strReturn As String
        Dim stbQuery As New StringBuilder
        Dim Beginn As Integer
        Dim Ende As Integer

        Try
            ' Positions are converted to month-and-third codes, so the SQL compares against the
            ' same scale as Zeitraum_Beginn/Zeitraum_Ende.
            Beginn = PhaenoValue(traBeginn.Value)
            Ende = PhaenoValue(traEnde.Value)

            Select Case FilterEntity
                Case eFilterEntity.Beobachtungen
                    stbQuery.Append("(tblDaten.ID_Art IN ")
                Case eFilterEntity.Arten
                    stbQuery.Append("(tblArten.ID_Art IN ")
            End Select

            ' The species filter is an IN subquery on tblArtenPhaenogramm restricted to the
            ' selected type. The opening parenthesis here groups the period clauses that follow.
            stbQuery.Append("(SELECT DISTINCT ID_Art FROM tblArtenPhaenogramm WHERE ID_Phaenogrammtyp=" & ID_Phaenogrammtyp & " AND (")

            ' Rows with Zeitraum_Beginn > Zeitraum_Ende are periods crossing the year end. Each
            ' branch handles normal and crossing rows separately. Example for a point 52: a row
            ' 103–63 matches the second clause, while a row 113–23 matches none.
            If Beginn = Ende Then
                stbQuery.Append("(Zeitraum_Beginn <= " & Beginn & " AND Zeitraum_Ende >= " & Ende & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Beginn >= " & Beginn & " AND Zeitraum_Ende >= " & Ende & " AND Zeitraum_Beginn > Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Beginn <= " & Beginn & " AND Zeitraum_Ende <= " & Ende & " AND Zeitraum_Beginn > Zeitraum_Ende)")
            ElseIf Beginn < Ende Then
                stbQuery.Append("(Zeitraum_Beginn <= " & Beginn & " AND Zeitraum_Ende >= " & Beginn & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Beginn >= " & Beginn & " AND Zeitraum_Ende <= " & Ende & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Beginn <= " & Ende & " AND Zeitraum_Ende >= " & Ende & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Beginn <= " & Ende & " AND Zeitraum_Beginn > Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Ende >= " & Beginn & " AND Zeitraum_Beginn > Zeitraum_Ende)")
            Else
                stbQuery.Append("(Zeitraum_Beginn <= " & Beginn & " AND Zeitraum_Ende >= " & Beginn & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Beginn <= " & Ende & " AND Zeitraum_Ende >= " & Ende & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Beginn <= " & Ende & " AND Zeitraum_Ende >= " & Beginn & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Beginn >= " & Beginn & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Ende <= " & Ende & " AND Zeitraum_Beginn < Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Beginn <= " & Beginn & " AND Zeitraum_Beginn > Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Ende >= " & Ende & " AND Zeitraum_Beginn > Zeitraum_Ende)")
                stbQuery.Append(" OR (Zeitraum_Beginn >= " & Beginn & " AND Zeitraum_Ende <= " & Ende & " AND Zeitraum_Beginn > Zeitraum_Ende)")
            End If

            ' Closes the group of period alternatives, so the flag conditions below apply to all
            ' of them.
            stbQuery.Append(")")

            If chkMainTime.Checked Then
                stbQuery.Append(" AND Flag_Hauptzeit=1")
            End If

            If chkNoUnsicher.Checked Then
                stbQuery.Append(" AND NOT Flag_Unsicher=1")
            End If

            ' Closes the subquery and the outer parenthesis opened by the entity prefix.
            stbQuery.Append("))")

            strReturn = stbQuery.ToString
        Catch ex As Exception
            ' Any failure yields an empty condition, the same as "no filter".
            strReturn = ""
        End Try

        Return strReturn

    End Function

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Try
            ' Without a type the dialog closes as Cancel, so callers never receive an empty Query
            ' after OK.
            If ID_Phaenogrammtyp = 0 Then
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            Else
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub traEnde_ValueChanged(sender As Object, e As EventArgs) Handles traEnde.ValueChanged
        ' Both handlers keep the labels current, and Suchwert_Text reads the labels rather than
        ' the track bars.
        lblEndeText.Text = PhaenoValueText(PhaenoValue(traEnde.Value))
    End Sub

    Private Sub traBeginn_ValueChanged(sender As Object, e As EventArgs) Handles traBeginn.ValueChanged
        lblBeginnText.Text = PhaenoValueText(PhaenoValue(traBeginn.Value))
    End Sub

    Private Function PhaenoValueText(ByVal PhaenoValue As Integer) As String

        Dim Filter As String

        Try
            ' Cases are written as strings but compared against the Integer code. The tens part is
            ' the month (1–12) and the last digit means Anfang/Mitte/Ende, so 123 is Ende
            ' Dezember.
            Select Case PhaenoValue
                Case "11"
                    Filter = "Anfang Januar"
                Case "12"
                    Filter = "Mitte Januar"
                Case "13"
                    Filter = "Ende Januar"
                Case "21"
                    Filter = "Anfang Februar"
                Case "22"
                    Filter = "Mitte Februar"
                Case "23"
                    Filter = "Ende Februar"
                Case "31"
                    Filter = "Anfang März"
                Case "32"
                    Filter = "Mitte März"
                Case "33"
                    Filter = "Ende März"
                Case "41"
                    Filter = "Anfang April"
                Case "42"
                    Filter = "Mitte April"
                Case "43"
                    Filter = "Ende April"
                Case "51"
                    Filter = "Anfang Mai"
                Case "52"
                    Filter = "Mitte Mai"
                Case "53"
                    Filter = "Ende Mai"
                Case "61"
                    Filter = "Anfang Juni"
                Case "62"
                    Filter = "Mitte Juni"
                Case "63"
                    Filter = "Ende Juni"
                Case "71"
                    Filter = "Anfang Juli"
                Case "72"
                    Filter = "Mitte Juli"
                Case "73"
                    Filter = "Ende Juli"
                Case "81"
                    Filter = "Anfang August"
                Case "82"
                    Filter = "Mitte August"
                Case "83"
                    Filter = "Ende August"
                Case "91"
                    Filter = "Anfang September"
                Case "92"
                    Filter = "Mitte September"
                Case "93"
                    Filter = "Ende September"
                Case "101"
                    Filter = "Anfang Oktober"
                Case "102"
                    Filter = "Mitte Oktober"
                Case "103"
                    Filter = "Ende Oktober"
                Case "111"
                    Filter = "Anfang November"
                Case "112"
                    Filter = "Mitte November"
                Case "113"
                    Filter = "Ende November"
                Case "121"
                    Filter = "Anfang Dezember"
                Case "122"
                    Filter = "Mitte Dezember"
                Case "123"
                    Filter = "Ende Dezember"
                ' Codes outside the month grid give an empty label text.
                Case Else
                    Filter = ""
            End Select

        Catch ex As Exception
            Filter = ""
        End Try

        Return Filter

    End Function

    Private Function PhaenoValue(ByVal Value As Integer) As Integer

        Dim Filter As Integer

        Try
            ' Each month has three positions: the quotient picks the month and the remainder picks
            ' the third. Example: position 4 gives Faktor 1, Modulo 1, so (1+1)*10 + (1+1) = 22
            ' (Mitte Februar). Position 35 gives 123.
            Dim Faktor As Integer = Math.Floor(Value / 3)
            Dim Modulo As Integer = Value - Faktor * 3

            Faktor += 1
            Modulo += 1

            Filter = Faktor * 10 + Modulo
        Catch ex As Exception
            ' On failure the code is 0, which PhaenoValueText shows as an empty text.
            Filter = 0
        End Try

        Return Filter

    End Function

#End Region

End Class
