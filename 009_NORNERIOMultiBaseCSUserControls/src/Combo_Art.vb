' A user control wraps the species combo box cboArt, filled from tblArten by RefreshCombo.
' RefreshCombo builds a SELECT whose columns depend on the current ArtDisplayModus option and on
' the DBMS, adds optional FFH and category filters, and turns each row into a ListViewItem whose
' Tag is ID_Art and whose Text is the display name. A dirty flag skips reloading when nothing
' relevant has changed. Application must be set before RefreshCombo is called, because the query,
' connection and options all come from it. Selection changes raise ArtChanged, except while a
' reload is running.
Imports System.Text
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.STANDARD.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Partial Public Class Combo_Art

    Public Event ArtChanged()

#Region "Properties"
    Public Property EmptyArtText As String = "- keine Auswahl -"

    ''' <summary>
    ''' The dirty flag starts True so the first RefreshCombo loads. Each filter setter sets it only
    ''' on a real change, and it is cleared only after a reload completes.
    ''' </summary>
    Private Property ComboDataChanged As Boolean = True

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
     Public Property Application As clsApplication = Nothing


    Private _IsFFHArtCombo As Boolean = False
    Public Property IsFFHArtCombo() As Boolean
        Get
            Return _IsFFHArtCombo
        End Get
        Set(ByVal Value As Boolean)
            If _IsFFHArtCombo <> Value Then
                _IsFFHArtCombo = Value
                ComboDataChanged = True
            End If
        End Set
    End Property

    Private _Kategorie As eKategorie = 0
    Public Property Kategorie() As eKategorie
        Get
            Return _Kategorie
        End Get
        Set(ByVal Value As eKategorie)
            If _Kategorie <> Value Then
                _Kategorie = Value
                ComboDataChanged = True
            End If
        End Set
    End Property

    Public ReadOnly Property Selected_ID_Art() As Integer
        Get
            Dim lvi As ListViewItem = TryCast(cboArt.SelectedItem, ListViewItem)
            If lvi IsNot Nothing Then
                Return CInt(lvi.Tag)
            Else
                ' Nothing in an Integer property returns 0, the same value as the Tag of the empty
                ' entry.
                Return Nothing
            End If
        End Get
    End Property

#End Region


    Private _IsLoading As Boolean = False
    Private _ArtDisplayModus As eArtDisplayModus = eArtDisplayModus.Art_Wissenschaftlich_Autor
    Private _Dataset As DataSet = Nothing

    Sub New()

        InitializeComponent() 'This call is required by the Designer.

        cboArt.Items.Clear()
        ' Sorted inserts each added item in order of its display text, so the query needs no ORDER
        ' BY. The empty entry lands where its text sorts, not where it was added.
        cboArt.Sorted = True

    End Sub


    Public Sub RefreshCombo()

        Dim SQLStr As New StringBuilder
        Dim FirstRestriction As Boolean = False

        Dim lvi As ListViewItem

        If cboArt.DataSource Is Nothing Then
            ComboDataChanged = True
        End If
        If _ArtDisplayModus <> Application.Optionen.Options.ArtDisplayModus Then
            ComboDataChanged = True
        End If

        If Not ComboDataChanged Then
            Exit Sub
        End If
        ' This stops cboArt_SelectedIndexChanged from raising ArtChanged while the list is cleared
        ' and refilled.
        _IsLoading = True

        cboArt.DataSource = Nothing
        cboArt.Items.Clear()


        ' With no connection the combo stays empty and ComboDataChanged stays True, so the next
        ' call tries again.
        If Application.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        ' Each mode selects only the columns that the row loop below reads for that mode. Art_User
        ' is always selected because a non-blank value overrides the mode.
        Select Case Application.Optionen.Options.ArtDisplayModus
            Case eArtDisplayModus.Art_Wissenschaftlich_Autor

                Select Case Application.Database.DBMS
                    Case eDBMS.ePostGreSQL, eDBMS.eOracle, eDBMS.eSQLite
                        ' The name and author concatenation uses || for the DBMS whose SQL joins text with || and +
                        ' for all others.
                        SQLStr.Append("SELECT ID_Art AS ID_Art, Art_Wissenschaftlich || ' ' || Autor AS Art_Wissenschaftlich, Art_User AS Art_User FROM tblArten ")
                    Case Else
                        SQLStr.Append("SELECT ID_Art AS ID_Art, Art_Wissenschaftlich + ' ' + Autor AS Art_Wissenschaftlich, Art_User AS Art_User FROM tblArten ")
                End Select


            Case eArtDisplayModus.Art_Wissenschaftlich
                SQLStr.Append("SELECT ID_Art AS ID_Art, Art_Wissenschaftlich AS Art_Wissenschaftlich, Art_User AS Art_User FROM tblArten ")

            Case eArtDisplayModus.Art_Subgenus_Autor
                SQLStr.Append("SELECT ID_Art AS ID_Art, Art_Subgenus AS Art_Subgenus, Art_Wissenschaftlich AS Art_Wissenschaftlich, Art_User AS Art_User, Autor AS Autor FROM tblArten ")

            Case eArtDisplayModus.Art_Subgenus
                SQLStr.Append("SELECT ID_Art AS ID_Art, Art_Wissenschaftlich AS Art_Wissenschaftlich, Art_User AS Art_User, Art_Subgenus AS Art_Subgenus FROM tblArten ")

            Case eArtDisplayModus.Art_Deutsch
                SQLStr.Append("SELECT ID_Art AS ID_Art, Art_Deutsch AS Art_Deutsch, Art_User AS Art_User FROM tblArten ")

        End Select

        ' FirstRestriction decides between WHERE and AND. For example, FFH on with Kategorie 3
        ' gives "FROM tblArten WHERE (ID_Art IN (...))AND ID_Kategorie = 3".
        If _IsFFHArtCombo Then
            If Not FirstRestriction Then
                SQLStr.Append("WHERE ")
                FirstRestriction = True
            Else
                SQLStr.Append("AND ")
            End If
            ' The flag column name is built from Application.System.Bundesland. Only species with
            ' a 1 in that column pass.
            SQLStr.Append("(ID_Art IN (SELECT DISTINCT ID_Art FROM tblFFHKBS WHERE Flag_" & Application.System.Bundesland & "=1))")
        End If

        ' A Kategorie of 0 means no category filter.
        If _Kategorie <> 0 Then
            If Not FirstRestriction Then
                SQLStr.Append("WHERE ")
                FirstRestriction = True
            Else
                SQLStr.Append("AND ")
            End If
            SQLStr.Append("ID_Kategorie = " & _Kategorie)
        End If

        ' The previous result set is disposed before it is replaced, so each reload holds only one
        ' DataSet.
        If _Dataset IsNot Nothing Then _Dataset.Dispose()
        _Dataset = Nothing

        Dim strSQLOrig As String = SQLStr.ToString

        ' The SQL text passes through ReplaceFieldAlias with the DBMS of the connection before it
        ' runs.
        strSQLOrig = Application.NetObjects.Access.ReplaceFieldAlias(strSQLOrig, Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection))

        _Dataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strSQLOrig, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        For Each dbRow As DataRow In _Dataset.Tables(0).Rows
            lvi = New ListViewItem

            ' A null ID_Art becomes Tag 0, the same value as the empty entry.
            lvi.Tag = NZ(dbRow("ID_Art"), 0)
            ' A non-blank Art_User always wins. For example, an Art_User of "Amsel" shows "Amsel"
            ' whatever the display mode.
            If NZ(dbRow("Art_User"), "").ToString.Trim <> "" Then
                lvi.Text = NZ(dbRow("Art_User"), "").ToString.Trim
            Else
                Select Case Application.Optionen.Options.ArtDisplayModus
                    Case eArtDisplayModus.Art_Deutsch
                        lvi.Text = NZ(dbRow("Art_Deutsch"), "").ToString.Trim
                    Case eArtDisplayModus.Art_Wissenschaftlich, eArtDisplayModus.Art_Wissenschaftlich_Autor
                        lvi.Text = NZ(dbRow("Art_Wissenschaftlich"), "").ToString.Trim
                    Case eArtDisplayModus.Art_Subgenus
                        If NZ(dbRow("Art_Subgenus"), "").ToString.Trim <> "" Then
                            lvi.Text = NZ(dbRow("Art_Subgenus"), "").ToString.Trim
                        Else
                            lvi.Text = NZ(dbRow("Art_Wissenschaftlich"), "").ToString.Trim
                        End If
                    ' The outer Trim drops the joining space when Autor is blank. For example, a
                    ' blank Art_Subgenus, an Art_Wissenschaftlich of "X" and a blank Autor give
                    ' "X".
                    Case eArtDisplayModus.Art_Subgenus_Autor
                        If NZ(dbRow("Art_Subgenus"), "").ToString.Trim <> "" Then
                            lvi.Text = (NZ(dbRow("Art_Subgenus"), "").ToString.Trim & " " & NZ(dbRow("Autor"), "").ToString.Trim).Trim
                        Else
                            lvi.Text = (NZ(dbRow("Art_Wissenschaftlich"), "").ToString.Trim & " " & NZ(dbRow("Autor"), "").ToString.Trim).Trim
                        End If
                End Select

            End If
            cboArt.Items.Add(lvi)
        Next dbRow

        ' The empty entry has Tag 0 and is selected after every reload. A fresh combo therefore
        ' shows EmptyArtText and Selected_ID_Art returns 0 until the user picks a species.
        lvi = New ListViewItem

        lvi.Tag = 0 '0 ist die Sonderart
        lvi.Text = EmptyArtText
        cboArt.Items.Add(lvi)

        ' Text and Tag are the ListViewItem members shown and used as the value.
        cboArt.DisplayMember = "Text"
        cboArt.ValueMember = "Tag"
        cboArt.SelectedItem = lvi

        _IsLoading = False
        ComboDataChanged = False

    End Sub

    Private Sub cboArt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboArt.SelectedIndexChanged

        ' This suppresses ArtChanged for the selection changes caused inside RefreshCombo,
        ' including selecting the empty entry.
        If _IsLoading Then
            Return
        End If
        RaiseEvent ArtChanged()

    End Sub

    Private Sub cboArt_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles Me.SizeChanged, cboArt.SizeChanged, cboArt.StyleChanged
        ' This keeps the control the same size as the combo, so height changes caused by the
        ' combo's style carry over to the control.
        Me.Size = cboArt.Size
    End Sub
End Class
