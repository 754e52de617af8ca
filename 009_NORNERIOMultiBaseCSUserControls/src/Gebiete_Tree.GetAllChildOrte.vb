' Gathers location identifiers for a set of starting locations, normalising each one with
' FormatGUID_Std and collecting them in a HashSet so repeated identifiers appear once. Children
' from GetChildOrteList are added first, and the function returns there when OnlyFirstChilds is
' set. Otherwise the results of GetChildParentsOrteList, and then the children of those results,
' are also merged in. A wait cursor and wait bar are shown for the whole run and reset afterwards.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraEditors.DXErrorProvider
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Strukturmerkmale
Imports NORNERIO.MultiBaseCS
Imports DevExpress.Utils.Menu
Imports NORNERIO.MultiBaseCS.Richtlinienpaket
Partial Public Class Gebiete_Tree
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region

#Region "Events"

#End Region

#Region "Functions"

    ''' <summary>
    ''' The starting identifiers always drive the lookups, but they appear in the result only when
    ''' IncludeOrte is True.
    ''' </summary>
    Private Function GetAllChildOrte(GUIDs_Ort As List(Of String), IncludeOrte As Boolean, IncludeDisabled As Boolean, Optional OnlyFirstChilds As Boolean = False) As List(Of String)
        Dim tmpGUIDs_Orte As New HashSet(Of String)
        Dim tmpList As New List(Of String)
        Try
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            RaiseEvent ShowWaitBar("Orte werden zusammengestellt... Bitte warten...")
            ' DoEvents lets the cursor and wait bar repaint before the lookups hold the UI thread.
            System.Windows.Forms.Application.DoEvents()

            If IncludeOrte = True Then
                For Each tmpGuid In GUIDs_Ort
                    tmpGUIDs_Orte.Add(FormatGUID_Std(tmpGuid))
                Next
            End If
            ' tmpList holds normalised copies of the inputs, so the caller's list is never
            ' changed.
            tmpList.Clear()
            For Each tmpGuid In GUIDs_Ort
                tmpList.Add(FormatGUID_Std(tmpGuid))
            Next

            Dim tmpChilds As List(Of String) = _App.NetObjects.Functions.GetChildOrteList(tmpList, Application, "", IncludeDisabled, False)
            For Each tmpGuid In tmpChilds
                tmpGUIDs_Orte.Add(FormatGUID_Std(tmpGuid))
            Next

            ' This early return skips both later lookups.
            If OnlyFirstChilds = True Then
                Return New List(Of String)(tmpGUIDs_Orte)
            End If

            tmpList.Clear()
            For Each tmpGuid In GUIDs_Ort
                tmpList.Add(FormatGUID_Std(tmpGuid))
            Next

            tmpChilds = _App.NetObjects.Functions.GetChildParentsOrteList(tmpList, _App, "", IncludeDisabled, False, True)
            For Each tmpGuid In tmpChilds
                tmpGUIDs_Orte.Add(FormatGUID_Std(tmpGuid))
            Next

            'Klemme die im LR dabei sind, aber übergeordnet sind
            tmpList = _App.NetObjects.Functions.GetChildOrteList(tmpChilds, Application, "", IncludeDisabled, False)
            ' These are children of the GetChildParentsOrteList results, not of the original
            ' inputs.
            For Each tmpGuid In tmpList
                tmpGUIDs_Orte.Add(FormatGUID_Std(tmpGuid))
            Next

            Return New List(Of String)(tmpGUIDs_Orte)
        Catch ex As Exception
            ' Any exception is reported, and the identifiers gathered so far are returned.
            System.Windows.Forms.MessageBox.Show("Die Orte konnten nicht vollständig zusammengestellt werden." & vbCrLf & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return New List(Of String)(tmpGUIDs_Orte)
        Finally
            UseWaitCursor = False
            Cursor = Cursors.Default
            RaiseEvent CloseWaitBar()
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Function

#End Region


End Class
