''' <summary>
''' Edits one detail value (tblGeometrieDetails) of the places added with Add_GUID_Ort: the detail
''' field (tblGeometrieZusatzinfo) is preselected by ID_Zusatzinfo; OK stores the value for every
''' place, an empty value removes it. Written from its callers (the places' and add-in detail pages).
''' </summary>
Public Class frmEditOrtDetail
    Inherits Form

    Public Property Application As BaseClasses.clsApplication
    Public Property ID_Zusatzinfo As Integer
    Public ReadOnly Property GUID_Ort As New List(Of String)

    Private ReadOnly cboField As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Top}
    Private ReadOnly txtWert As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly cmdOK As New Button With {.Text = "OK", .Dock = DockStyle.Bottom}
    Private ReadOnly cmdCancel As New Button With {.Text = "Abbrechen", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Bottom}

    Public Sub New()
        Text = "Ortsdetail bearbeiten"
        Size = New Size(420, 170)
        StartPosition = FormStartPosition.CenterParent
        ' Docking lays controls out from the last added to the first, so the combo box sits above
        ' the text box and Cancel sits below OK.
        Controls.AddRange(New Control() {txtWert, cboField, cmdOK, cmdCancel})
        AcceptButton = cmdOK : CancelButton = cmdCancel
        AddHandler cmdOK.Click, AddressOf cmdOK_Click
        ' Picking another field reloads its stored value, so any text typed for the previous field
        ' is replaced.
        AddHandler cboField.SelectedIndexChanged, Sub() LoadValue()
    End Sub

    ''' <summary>
    ''' Locking disables only the field choice; the value box stays editable.
    ''' </summary>
    Public Property EditFieldsLocked As Boolean
        Get
            Return Not cboField.Enabled
        End Get
        Set(value As Boolean)
            cboField.Enabled = Not value
        End Set
    End Property

    ''' <summary>The value field's text.</summary>
    Public Property Wert As String
        Get
            Return txtWert.Text
        End Get
        Set(value As String)
            txtWert.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Every GUID is normalised by FormatGUID_Std before it is stored. A GUID added twice still
    ''' ends with one row, because each pass in Store deletes before it inserts.
    ''' </summary>
    Public Sub Add_GUID_Ort(GUID As String)
        GUID_Ort.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID))
    End Sub

    ''' <summary>
    ''' 0 stands for "no field chosen". With 0, LoadValue does nothing and Store returns False.
    ''' </summary>
    Private ReadOnly Property SelectedID As Integer
        Get
            Return If(cboField.SelectedItem Is Nothing, 0, CType(cboField.SelectedItem, KeyValuePair(Of Integer, String)).Key)
        End Get
    End Property

    ''' <summary>Reads the detail fields and selects ID_Zusatzinfo.</summary>
    Public Sub RefreshForm()
        cboField.DisplayMember = "Value"
        ' Clearing first lets RefreshForm run again without duplicating entries.
        cboField.Items.Clear()
        Dim DS As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Zusatzinfo, Kategorie, Kriterium FROM tblGeometrieZusatzinfo ORDER BY Kategorie, Kriterium", 0, False, Application.Database.OLEDBTransaction, True, 0)
        If DS IsNot Nothing AndAlso DS.Tables.Count > 0 Then
            For Each Row As DataRow In DS.Tables(0).Rows
                ' The label joins category and criterion and trims spaces and dashes from both
                ' ends. Kategorie "Boden" with a null Kriterium gives "Boden - ", shown as
                ' "Boden".
                Dim Item As New KeyValuePair(Of Integer, String)(CInt(Row("ID_Zusatzinfo")), (NZ(Row("Kategorie"), "").ToString & " - " & NZ(Row("Kriterium"), "").ToString).Trim(" "c, "-"c))
                cboField.Items.Add(Item)
                ' Selecting the item raises SelectedIndexChanged, which already loads the value. A
                ' Wert set before RefreshForm is therefore overwritten when the field matches.
                If Item.Key = ID_Zusatzinfo Then cboField.SelectedItem = Item
            Next
        End If
        LoadValue()
    End Sub

    Private Function Command(SQL As String, ParamArray Values As Object()) As IDbCommand
        Dim Cnn = DirectCast(Application.Database.OLEDBConnection, IDbConnection)
        If Cnn.State <> ConnectionState.Open Then Cnn.Open()
        Dim Cmd = Cnn.CreateCommand
        If Application.Database.OLEDBTransaction IsNot Nothing Then Cmd.Transaction = DirectCast(Application.Database.OLEDBTransaction, IDbTransaction)
        Dim Positional = TypeOf Cnn Is System.Data.OleDb.OleDbConnection OrElse TypeOf Cnn Is System.Data.Odbc.OdbcConnection
        Dim Names(Values.Length - 1) As Object
        For i = 0 To Values.Length - 1
            Dim P = Cmd.CreateParameter
            P.ParameterName = "p" & i : P.Value = If(Values(i), DBNull.Value)
            Cmd.Parameters.Add(P)
            Names(i) = If(Positional, "?", "@p" & i)
        Next
        Cmd.CommandText = String.Format(SQL, Names)
        Return Cmd
    End Function

    ''' <summary>Shows the value of the first place for the chosen field.</summary>
    Private Sub LoadValue()
        ' Returns quietly when no place was added, no field is chosen or Application is not yet
        ' set.
        If GUID_Ort.Count = 0 OrElse SelectedID = 0 OrElse Application Is Nothing Then Return
        Using Cmd = Command("SELECT Wert FROM tblGeometrieDetails WHERE GUID_Ort = {0} AND ID_Zusatzinfo = {1}", New Guid(GUID_Ort(0)), SelectedID)
            ' A missing row yields Nothing, which NZ turns into an empty box.
            txtWert.Text = NZ(Cmd.ExecuteScalar, "").ToString
        End Using
    End Sub

    ''' <summary>Stores the value for every place.</summary>
    Public Function Store() As Boolean
        ' Returning False keeps the dialog open, because cmdOK_Click sets OK only on success.
        If SelectedID = 0 Then Return False
        For Each sGUID In GUID_Ort
            ' Deleting first leaves at most one fresh row per place and field.
            Using Cmd = Command("DELETE FROM tblGeometrieDetails WHERE GUID_Ort = {0} AND ID_Zusatzinfo = {1}", New Guid(sGUID), SelectedID)
                Cmd.ExecuteNonQuery()
            End Using
            ' A blank or whitespace-only value stops after the delete, which removes the detail.
            If txtWert.Text.Trim = "" Then Continue For
            ' Each inserted row gets a new GUID_Detail and the trimmed text.
            Using Cmd = Command("INSERT INTO tblGeometrieDetails (GUID_Detail, GUID_Ort, ID_Zusatzinfo, Wert) VALUES ({0}, {1}, {2}, {3})", Guid.NewGuid, New Guid(sGUID), SelectedID, txtWert.Text.Trim)
                Cmd.ExecuteNonQuery()
            End Using
        Next
        Return True
    End Function

    Private Sub cmdOK_Click(sender As Object, e As EventArgs)
        If Store() Then DialogResult = DialogResult.OK
    End Sub
End Class
