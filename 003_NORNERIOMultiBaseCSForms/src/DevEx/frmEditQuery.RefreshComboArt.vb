' Sets up the search-value dropdown to show one display column while keeping the entered search
' text, and puts focus on the search-field combo once the form is shown.
Imports System.Collections.Generic
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms.DropDownStuff
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class frmEditQuery
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Members count up from 1, so Filterliste is 2 and Datum is 3.
    ''' </summary>
    Private Enum eWertfeld
        Auswahl = 1
        Filterliste
        Datum
    End Enum

    Private Sub RefreshComboArt()
        Dim mvalue As String = ""
        Dim coll As List(Of String) = New List(Of String)

        ' Read before the dropdown is reconfigured and written back at the end, so the typed
        ' search text is kept.
        Dim aktuellerSuchwert As String = Me.Suchwerttext

        mvalue = "Art_User_Display"
        coll.Clear()
        coll.Add(mvalue)
        With Me.txtSuchwert
            .VisibleColumns = coll

            If .DisplayMember <> mvalue Then
                .DisplayMember = mvalue
            End If

            If .MustRefresh Then
                .Refresh()
            End If

            .Value = aktuellerSuchwert
        End With
    End Sub

    Private Sub frmEditQuery_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Me.cboSuchfeld.Focus()
    End Sub

End Class
End Namespace
