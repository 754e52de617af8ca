' Edits the status and remark of several correction entries at once. Setting Application fills the
' status drop-down list. Setting GUIDs_KorrekturElement then loads the chosen rows in batches,
' keeps only those the user may edit, and shows a status and remark only where all kept rows
' agree. Application must be set first, because RefreshData reads _App.Database without a null
' check. On OK, Store compares the fields with the loaded values, writes only what changed to the
' kept entries, and stamps Date_Changed on the linked tblDaten and tblGeometrie rows.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace DevEx
Public Class frmEditKorrekturElemente

  Private _App As clsApplication = Nothing
  ''' <summary>
  ''' Holds the caller's GUIDs until RefreshData replaces them with the filtered list of editable
  ''' entries, which is the list Store updates.
  ''' </summary>
  Private _GUIDs_KorrekturElement As New List(Of String)
  ''' <summary>
  ''' Status shared by every loaded entry, or empty when they differ; Store compares the edited
  ''' value against it to decide whether to write the column.
  ''' </summary>
  Private _StatusVorher As String = ""
  Private _BemerkungVorher As String = ""

  Public Sub New()

    ' Diese Anruf ist für den Windows Form-Designer erforderlich.
    InitializeComponent()

  End Sub

  ''' <summary>
  ''' Setting this reloads the form at once, so Application must already be assigned.
  ''' </summary>
  Public Property GUIDs_KorrekturElement As List(Of String)
    Set(value As List(Of String))
      _GUIDs_KorrekturElement = value
      Call RefreshData()
    End Set
    Get
      Return _GUIDs_KorrekturElement
    End Get
  End Property

  ''' <summary>
  ''' Setting this configures the status list; assigning Nothing leaves the list unconfigured.
  ''' </summary>
  Public Property Application As clsApplication
    Set(value As clsApplication)
      _App = value
      Call InitForm()
    End Set
    Get
      Return _App
    End Get
  End Property

  ''' <summary>
  ''' Binds txtStatus as a drop-down list to the status dataset, showing only the display column,
  ''' and starts it with no selection.
  ''' </summary>
  Private Sub InitForm()

    Dim DisplayMember As List(Of String) = New List(Of String)

    If _App Is Nothing Then
      Exit Sub
    Else
      DisplayMember.Clear()
      DisplayMember.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus))

      With txtStatus
        .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
        .OwnerForm = Me.ParentForm
        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus,
                                                                False,
                                                                0,
                                                                clsEnums.eAddInType.Unbekannt,
                                                                "",
                                                                ""),
                  _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus),
                  _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.KorrekturElementStatus), DisplayMember)
        .Value = ""
        .Refresh()
      End With

    End If

  End Sub

  ''' <summary>
  ''' Queries the given entries in batches and filters them by lock state and user rights. It then
  ''' finds the status and remark common to all kept rows and shows them with a count in the title.
  ''' </summary>
  Private Sub RefreshData()

    Dim StrSQL As New StringBuilder
    Dim DT As DataSet = Nothing
    Dim tmpGUIDs_KorrekturElement As New List(Of String)
    Dim StrGUIDs As String = ""
    Dim IsStatusSame As Boolean = True
    Dim tmpStatusVorher As String = ""
    Dim tmpBemerkungVorher As String = ""

    Call ClearData()

    For i As Integer = 0 To _GUIDs_KorrekturElement.Count - 1
      If StrSQL.Length > 0 Then StrSQL.Append(",")
      StrSQL.Append(FormatGUID(_GUIDs_KorrekturElement.Item(i), _App.Database.OLEDBConnection, ",", True))
      ' The length check runs after a GUID is appended, so a batch can run past MaxQueryLength by
      ' one GUID. The last index always flushes the rest, so three short GUIDs give one query with
      ' all three.
      If StrSQL.Length > _App.Database.MaxQueryLength OrElse
         i = (_GUIDs_KorrekturElement.Count - 1) Then
        StrGUIDs = StrSQL.ToString
        StrSQL.Clear()
        StrSQL.Append("SELECT " &
                      "tblKorrekturElemente.GUID_KorrekturElement AS GUID_KorrekturElement, tblKorrekturElemente.GUID_Daten AS GUID_Daten, tblKorrekturElemente.GUID_Ort AS GUID_Ort, " &
                      "tblKorrekturElemente.ID_Status AS ID_Status, tblKorrekturElemente.Bemerkung AS Bemerkung, " &
                      "tblDaten.GUID_Herkunft AS GUID_Herkunft, tblDaten.GUID_User AS GUID_User_Daten,  tblGeometrie.GUID_User AS GUID_User_Geometrie " &
                      "FROM tblKorrekturElemente " &
                      "LEFT OUTER JOIN tblDaten ON tblKorrekturElemente.GUID_Daten = tblDaten.GUID_Daten " &
                      "LEFT OUTER JOIN tblGeometrie ON tblKorrekturElemente.GUID_Ort = tblGeometrie.GUID_Ort " &
                      "WHERE ")
        StrSQL.Append("tblKorrekturElemente.GUID_KorrekturElement IN (" & StrGUIDs & ") ")
        ' Only rows of owner 0 or the current owner, and not in status 2, are loaded; Store uses
        ' the same filter.
        StrSQL.Append("AND tblKorrekturElemente.ID_Owner IN (0," & _App.ID_Owner & ") AND tblKorrekturElemente.ID_Status <> " & 2)
        ' Frees the dataset of the previous batch before the next query replaces it.
        DT?.Dispose()
        DT = _App.Database.GetDataset(StrSQL.ToString)
        StrSQL.Clear()

        For Each dr As DataRow In DT.Tables(0).Rows
          ' Without the EditKorrekturItems right no row is kept, so the list ends empty and the
          ' title shows 0.
          If _App.User.EditKorrekturItems = False Then
          Else
            ' A row linked to a data record is skipped when that record is locked or the user
            ' lacks edit rights for its user and origin.
            If GUID_Empty(NZ(dr("GUID_Daten"), "").ToString) = False Then
              If _App.NetObjects.LockItems.Item_Locked(NZ(dr("GUID_Daten"), "").ToString) Then
                Continue For
              Else
                Dim ErrMessage As String = ""
                If _App.User.HasRights(clsEnums.eUserRights.eEdit,
                                        NZ(dr("GUID_User_Daten"), "").ToString,
                                        ErrMessage,
                                        NZ(dr("GUID_Herkunft"), "").ToString) = False Then
                  Continue For
                End If
              End If
            End If
            ' The same check applies to a linked location, using the location edit right and the
            ' geometry's user.
            If GUID_Empty(NZ(dr("GUID_Ort"), "").ToString) = False Then
              If _App.NetObjects.LockItems.Item_Locked(NZ(dr("GUID_Ort"), "").ToString) Then
                Continue For
              Else
                Dim ErrMessage As String = ""
                If _App.User.HasRights(clsEnums.eUserRights.eEditOrt,
                                        NZ(dr("GUID_User_Geometrie"), "").ToString,
                                        ErrMessage,
                                        "") = False Then
                  Continue For
                End If
              End If
            End If

            tmpGUIDs_KorrekturElement.Add(FormatGUID_Std(NZ(dr("GUID_KorrekturElement"), "").ToString))
            ' IsStatusSame only marks the first kept row, which seeds both values. Later rows
            ' blank a value once it differs, and it stays blank. For statuses 1, 1, 3 the result
            ' is "1", then "1", then "". The flag carries across batches.
            If IsStatusSame Then
              tmpStatusVorher = NZ(dr("ID_Status"), "").ToString
              tmpBemerkungVorher = NZ(dr("Bemerkung"), "").ToString
              IsStatusSame = False
            Else
              If tmpStatusVorher <> NZ(dr("ID_Status"), "").ToString Then
                tmpStatusVorher = ""
              End If
              If tmpBemerkungVorher <> NZ(dr("Bemerkung"), "").ToString Then
                tmpBemerkungVorher = ""
              End If
            End If
          End If
        Next
      End If
    Next

    DT?.Dispose()

    ' Replacing the list drops filtered-out entries, so Store never touches rows the user may not
    ' edit.
    _GUIDs_KorrekturElement = tmpGUIDs_KorrekturElement
    _StatusVorher = tmpStatusVorher
    _BemerkungVorher = tmpBemerkungVorher
    txtStatus.Value = tmpStatusVorher
    txtBemerkung.Value = tmpBemerkungVorher
    Me.Root.Text = "Status und Bemerkung für " & tmpGUIDs_KorrekturElement.Count & If(tmpGUIDs_KorrekturElement.Count = 1, " Korrektureintrag", " Korrektureinträge")

  End Sub

  ''' <summary>
  ''' Resets the fields and the baselines so that values from an earlier load do not carry over.
  ''' </summary>
  Private Sub ClearData()
    txtBemerkung.Value = ""
    txtStatus.Value = ""
    _StatusVorher = ""
    _BemerkungVorher = ""
  End Sub

  ''' <summary>
  ''' Builds a SET clause only from fields that differ from the loaded baseline. An empty status
  ''' leaves the column alone, while an emptied remark is written.
  ''' </summary>
  Private Function Store() As Boolean

    Dim StrSQL As New StringBuilder
    Dim StrGUIDs As String = ""
    Dim DateChanged As String = ""
    Dim StatusNew As String = NZ(txtStatus.Value, "").ToString.Trim
    Dim BemerkungNew As String = NZ(txtBemerkung.Value, "").ToString
    Dim SetValues As String = ""

    If StatusNew <> "" Then
      If StatusNew <> _StatusVorher Then
        ' The status is written as a number, taken from the drop-down value.
        SetValues &= "ID_Status=" & CInt(StatusNew) & ", "
      End If
    End If
    If BemerkungNew <> _BemerkungVorher Then
      SetValues &= "Bemerkung=" & FormatValue(BemerkungNew, True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", "
    End If

    ' When nothing changed, no statement runs and the dialog closes as if saved.
    If SetValues = "" Then
      Return True
    Else

      For i As Integer = 0 To _GUIDs_KorrekturElement.Count - 1
        If StrSQL.Length > 0 Then StrSQL.Append(",")
        StrSQL.Append(FormatGUID(_GUIDs_KorrekturElement.Item(i), _App.Database.OLEDBConnection, ",", True))
        ' Uses the same batching rule as RefreshData. Each batch gets a fresh timestamp and three
        ' UPDATEs.
        If StrSQL.Length > _App.Database.MaxQueryLength OrElse
         i = (_GUIDs_KorrekturElement.Count - 1) Then
          StrGUIDs = StrSQL.ToString
          DateChanged = FormatDate(Now, _App.Database.OLEDBConnection, True)
          StrSQL.Clear()
          ' Every SET part ends with ", ", so Date_Changed can follow directly.
          StrSQL.Append("UPDATE tblKorrekturElemente SET " & SetValues)
          StrSQL.Append("Date_Changed=" & DateChanged & " ")
          StrSQL.Append("WHERE ")
          StrSQL.Append("tblKorrekturElemente.GUID_KorrekturElement IN (" & StrGUIDs & ") ")
          StrSQL.Append("AND tblKorrekturElemente.ID_Owner IN (0," & _App.ID_Owner & ") AND tblKorrekturElemente.ID_Status <> " & 2)
          _App.Database.Execute(StrSQL.ToString)
          StrSQL.Clear()

          ' Marks the linked data records as changed. This subquery filters by owner but not by
          ' status.
          StrSQL.Append("UPDATE tblDaten SET Date_Changed=" & DateChanged & " ")
          StrSQL.Append("WHERE ")
          StrSQL.Append("GUID_Daten IN (")
          StrSQL.Append("SELECT GUID_Daten FROM tblKorrekturElemente WHERE GUID_KorrekturElement IN (" & StrGUIDs & ") ")
          StrSQL.Append("AND tblKorrekturElemente.ID_Owner IN (0," & _App.ID_Owner & ")")
          StrSQL.Append(")")
          _App.Database.Execute(StrSQL.ToString)
          StrSQL.Clear()

          ' Marks the linked geometry records as changed in the same way.
          StrSQL.Append("UPDATE tblGeometrie SET Date_Changed=" & DateChanged & " ")
          StrSQL.Append("WHERE ")
          StrSQL.Append("GUID_Ort IN (")
          StrSQL.Append("SELECT GUID_Ort FROM tblKorrekturElemente WHERE GUID_KorrekturElement IN (" & StrGUIDs & ") ")
          StrSQL.Append("AND tblKorrekturElemente.ID_Owner IN (0," & _App.ID_Owner & ")")
          StrSQL.Append(")")
          _App.Database.Execute(StrSQL.ToString)
          StrSQL.Clear()

        End If
      Next

      ' Both paths return True. A failing Execute is not handled here.
      Return True
    End If

  End Function

#Region "Form"

  ''' <summary>
  ''' Puts the cursor on the status field when the dialog opens.
  ''' </summary>
  Private Sub frmEditKorrekturElemente_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    Call Me.txtStatus.Focus()
  End Sub

  Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' The dialog closes with OK only after Store returns True; otherwise it stays open.
  ''' </summary>
  Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

    If Store() = False Then
      Exit Sub
    Else
      Me.DialogResult = DialogResult.OK
      Me.Close()
    End If
  End Sub

#End Region

End Class
End Namespace
