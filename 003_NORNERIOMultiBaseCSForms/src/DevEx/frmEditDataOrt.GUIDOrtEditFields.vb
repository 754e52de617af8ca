' Holds the set of location GUIDs the edit form works on and works out which of those locations
' have locked data records or belong to another owner. It also decides which location fields the
' field combo offers and under which caption. Add_GUID_Ort and Clear_GUID_Ort change the selection
' and call ClearData. The two lookup properties query the database in comma-separated batches and
' cache their result in fields that start as Nothing. FillFields builds the combo from the enum,
' filtered by AllowEditField, memo mode and EditDataFieldCaption, and then hands over to
' FillValues.
Imports System.Text

Imports NORNERIO.MultiBaseCS.Assistents.clsClip
Imports NORNERIO.MultiBaseCS.Assistents.clsDaten
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsTools
Imports NORNERIO.MultiBaseCS.Interfaces.DevEx.IEditData
Imports NORNERIO.MultiBaseCS.UserControls.DevEx.clsEditDataControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx.Edit.Memo.Ort
Imports NORNERIO.MultiBaseCS.UserControls.DevEx.Eingabe
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx.FormFooter

Namespace DevEx

#Region "frmEditDataOrt"

  Partial Public Class frmEditDataOrt
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Controls"

#End Region

#Region "private Fields"

    ''' <summary>
    ''' Location GUIDs in standard format, in the order they were added; the same GUID added twice
    ''' is stored twice.
    ''' </summary>
    Private _GUID_Ort As List(Of String) = New List(Of String)

    Private _GUID_Ort_Locked As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Nothing means not yet computed; the first read of GUID_Ort_GUID_Daten_Locked fills it and
    ''' later reads reuse it.
    ''' </summary>
    Private _GUID_Ort_GUID_Daten_Locked As List(Of String) = Nothing

    ''' <summary>
    ''' Nothing means not yet computed; the first read of GUID_Ort_Other_Owner fills it and later
    ''' reads reuse it.
    ''' </summary>
    Private _GUID_Ort_Other_Owner As List(Of String) = Nothing

    Private _GUID_Ort_NoRight As List(Of String) = New List(Of String)

    Private _HasSaved As Boolean = False

    Private _MemoModus As Boolean = False

    Private _StartHoehe As Integer = 0

    Private _RandUntenEinzeilig As Integer = -1

    Private _BerechnungLaeuft As Boolean = False

    Private _BerechnungAbbrechen As Boolean = False

    Private _EditFieldsLocked As Boolean = False

#End Region

#Region "Constructor"

    Public Sub New()
      MyBase.New()

      'Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()

      'Container für Eingabeelement mit Standardhöhe so vorbereiten
      ZeileFestlegen(itemField, cZeileFeld + 3)
      ' Leaves a 3-pixel gap below the field row.
      itemField.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 3)

      ' Each value item loses one pixel of bottom padding, and its row is then set one unit below
      ' cZeileFeld.
      For Each itm As DevExpress.XtraLayout.LayoutControlItem In {itemWert, itemWertText}
        With itm.Padding
          itm.Padding = New DevExpress.XtraLayout.Utils.Padding(.Left, .Right, .Top, .Bottom - 1)
        End With
      Next
      ZeileFestlegen(itemWert, cZeileFeld - 1)

      itemWertText.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 1, 0)

      spaceRest.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

      FormFooter.ProgressVisible = False

      ' Runs after all row heights and paddings above have been set.
      MemomodusAnwenden()

    End Sub

#End Region

#Region "GUID_Ort"

    Public Sub Add_GUID_Ort(GUID_Ort As String)
      ' Normalizes the GUID so that it compares equal to the GUIDs the lookup properties return.
      _GUID_Ort.Add(FormatGUID_Std(GUID_Ort))
      ClearData()
    End Sub

    Public Sub Clear_GUID_Ort()
      _GUID_Ort.Clear()
      ClearData()
    End Sub

    ''' <summary>
    ''' Returns the locations that have at least one tblDaten record whose GUID_Daten is in
    ''' tblLockStatus with ID_Entity=1 and ID_Locktype&gt;0. With an empty GUID_Ort list the loop
    ''' does not run and an empty list is cached.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_GUID_Daten_Locked As List(Of String)
      Get
        Dim SB As New StringBuilder
        Dim DS As DataSet
        Dim GUID As String
        Dim Liste As New List(Of String)

        If _GUID_Ort_GUID_Daten_Locked Is Nothing Then
          For i As Integer = 0 To GUID_Ort.Count - 1
            ' The first GUID of a batch gets no leading comma, including the first GUID after
            ' SB.Clear.
            If SB.ToString.Trim = "" Then
              SB.Append(FormatGUID(GUID_Ort(i), _App.Database.OLEDBConnection, ",", True))
            Else
              SB.Append("," & FormatGUID(GUID_Ort(i), _App.Database.OLEDBConnection, ",", True))
            End If

            ' A batch is sent as soon as the text passes MaxQueryLength, so one batch can exceed
            ' the limit by one GUID, and the rest is sent at the last index. For example, three
            ' GUIDs that stay under the limit produce a single query at i = 2.
            If SB.Length > _App.Database.MaxQueryLength Or i = GUID_Ort.Count - 1 Then
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Item FROM tblDaten WHERE GUID_Ort IN (" & SB.ToString & ") AND GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
              ' Cleared before the empty-result checks, so a batch that returns nothing does not
              ' carry its GUIDs into the next query; Continue For only skips that batch's rows.
              SB.Clear()

              If DS Is Nothing Then Continue For
              If DS.Tables(0) Is Nothing Then Continue For
              If DS.Tables(0).Rows.Count = 0 Then Continue For

              For Each Row As DataRow In DS.Tables(0).Rows
                GUID = NZ(Row("GUID_Item"), "").ToString
                If GUID.Trim = "" Then Continue For
                GUID = FormatGUID_Std(GUID)
                ' Keeps the list unique across batches.
                If Not Liste.Contains(GUID) Then Liste.Add(GUID)
              Next
            End If
          Next
          ' Once stored, the list is returned on later reads without querying again.
          _GUID_Ort_GUID_Daten_Locked = Liste
        End If

        Return _GUID_Ort_GUID_Daten_Locked
      End Get
    End Property

    ''' <summary>
    ''' Returns the locations that have a non-deleted tblGeometrie row whose ID_Owner is above zero
    ''' and differs from the current user's ID_Owner. Rows with ID_Owner 0 never count as another
    ''' owner.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_Other_Owner As List(Of String)
      Get
        Dim SB As New StringBuilder
        Dim DS As DataSet
        Dim GUID As String
        Dim Liste As New List(Of String)

        If _GUID_Ort_Other_Owner Is Nothing Then
          For i As Integer = 0 To GUID_Ort.Count - 1
            If SB.ToString.Trim = "" Then
              SB.Append(FormatGUID(GUID_Ort(i), _App.Database.OLEDBConnection, ",", True))
            Else
              SB.Append("," & FormatGUID(GUID_Ort(i), _App.Database.OLEDBConnection, ",", True))
            End If

            ' Uses the same batching as GUID_Ort_GUID_Daten_Locked: a batch is sent once it passes
            ' MaxQueryLength, and the remainder is sent at the last index.
            If SB.Length > _App.Database.MaxQueryLength Or i = GUID_Ort.Count - 1 Then
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SB.ToString & ") AND ID_Owner > 0 AND ID_Owner <> " & CStr(_App.UserRights.ID_Owner), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
              SB.Clear()

              If DS Is Nothing Then Continue For
              If DS.Tables(0) Is Nothing Then Continue For
              If DS.Tables(0).Rows.Count = 0 Then Continue For

              For Each Row As DataRow In DS.Tables(0).Rows
                GUID = NZ(Row("GUID_Ort"), "").ToString
                If GUID.Trim = "" Then Continue For
                GUID = FormatGUID_Std(GUID)
                ' Normalized and de-duplicated in the same way as the locked list, so both lists
                ' can be compared with _GUID_Ort entries.
                If Not Liste.Contains(GUID) Then Liste.Add(GUID)
              Next
            End If
          Next
          _GUID_Ort_Other_Owner = Liste
        End If

        Return _GUID_Ort_Other_Owner
      End Get
    End Property

#End Region

#Region "private Methods"

    ''' <summary>
    ''' Called after every change to _GUID_Ort.
    ''' </summary>
    Private Sub ClearData()
      _GUID_Ort_In_Service = Nothing
    End Sub

#End Region

#Region "public Methods"

    ''' <summary>
    ''' Only Besitzer is restricted: it is offered only when the application type is Viewer. Every
    ''' other field returns True.
    ''' </summary>
    Public Function AllowEditField(Field As eEditDataFieldOrte) As Boolean
      Select Case Field
        Case eEditDataFieldOrte.Besitzer
          With _App.Version
            If .AppType <> eAppType.Viewer Then
              Return False
            End If
          End With
      End Select

      Return True
    End Function

    ''' <summary>
    ''' Fields that fall to Case Else get an empty caption. FillFields skips those, so an enum
    ''' member without a caption here never appears in the combo.
    ''' </summary>
    Public Function EditDataFieldCaption(Field As eEditDataFieldOrte) As String
      Select Case Field
        Case eEditDataFieldOrte.Bemerkung
          Return "Bemerkung"
        Case eEditDataFieldOrte.Besitzer
          Return "Besitzer"
        Case eEditDataFieldOrte.Betreuer
          Return "Betreuer"
        Case eEditDataFieldOrte.Pächter
          Return "Pächter"
        Case eEditDataFieldOrte.Bearbeiter
          Return "Bearbeiter"
        Case eEditDataFieldOrte.Eigentümer
          Return "Eigentümer"
        Case eEditDataFieldOrte.Biotop
          Return "Biotop"
        Case eEditDataFieldOrte.Gewässer
          Return "Gewässer"
        Case eEditDataFieldOrte.Gewässertyp
          Return "Gewässertyp"
        Case eEditDataFieldOrte.Höhe
          Return "Höhe"
        Case eEditDataFieldOrte.Kastentyp
          Return "Kastentyp"
        Case eEditDataFieldOrte.Landschaftstyp
          Return "Landschaftstyp"
        Case eEditDataFieldOrte.Nummer
          Return "Nummer"
        Case eEditDataFieldOrte.Region
          Return "Region"
        Case eEditDataFieldOrte.Synchronisation
          Return "Synchronisation"
        Case eEditDataFieldOrte.Filtermarkierung
          Return "Filtermarkierung"
        Case eEditDataFieldOrte.Synonyme
          Return "Synonyme"
        Case eEditDataFieldOrte.Toleranz
          Return "Toleranz"
        Case eEditDataFieldOrte.Qualität
          Return "Qualität"
        Case eEditDataFieldOrte.Einzugsgebiet
          Return "Einzugsgebiet"
        Case eEditDataFieldOrte.Naturraum
          Return "Naturraum"
        Case eEditDataFieldOrte.Ortsstatus
          Return "Ortsstatus"
        Case eEditDataFieldOrte.Biberrevierdetail
          Return "Biberrevierdetail"
        Case eEditDataFieldOrte.Schutzwürdigkeit
          Return "Schutzwürdigkeit"
        Case eEditDataFieldOrte.Berichtszeitraum2007
          Return "Berichtszeitraum 2007 - 2012"
        Case eEditDataFieldOrte.Berichtszeitraum2013
          Return "Berichtszeitraum 2013 - 2018"
        Case eEditDataFieldOrte.Berichtszeitraum2019
          Return "Berichtszeitraum 2019 - 2024"
        Case eEditDataFieldOrte.Berichtszeitraum2025
          Return "Berichtszeitraum 2025 - 2030"
        Case eEditDataFieldOrte.Berichtszeitraum2031
          Return "Berichtszeitraum 2031 - 2036"
        Case eEditDataFieldOrte.NoSelection
          Return "- Feld auswählen -"
        Case Else
          Return ""
      End Select
    End Function

    ''' <summary>
    ''' Only Qualität returns True.
    ''' </summary>
    Public Function CanDisbaleLockStatus(Field As eEditDataFieldOrte) As Boolean
      Select Case Field
        Case eEditDataFieldOrte.Qualität
          Return True
      End Select
      Return False
    End Function

    ''' <summary>
    ''' Every field not listed below returns True.
    ''' </summary>
    Public Function CanEditDataWithLockedGUIDDaten(Field As eEditDataFieldOrte) As Boolean
      'Felder, die Stammdaten platzieren oder sich ausschliesslich auf Stammdaten beziehen können mit gesperrten GUID_Daten editiert werden
      Select Case Field
        Case eEditDataFieldOrte.Biotop,
             eEditDataFieldOrte.Höhe,
             eEditDataFieldOrte.Region,
             eEditDataFieldOrte.Toleranz
          Return False
      End Select
      Return True
    End Function

    ''' <summary>
    ''' Only Bemerkung counts as a memo field, so in memo mode FillFields offers that field alone.
    ''' </summary>
    Public Function IsMemoField(Field As eEditDataFieldOrte) As Boolean
      Select Case Field
        Case eEditDataFieldOrte.Bemerkung
          Return True
      End Select

      Return False
    End Function

    Private Sub FillFields()
      With cboField
        cboField.SuspendLayout()
        Me.SuspendLayout()

        ' Keyed by caption with case-insensitive culture comparison, so combo entries come out in
        ' alphabetical caption order. If two enum values share a caption, the one enumerated first
        ' wins.
        Dim SL As New SortedList(Of String, Integer)(StringComparer.CurrentCultureIgnoreCase)

        ' Enum.GetValues returns the members sorted by their underlying value.
        For Each Ord As Integer In [Enum].GetValues(GetType(eEditDataFieldOrte))
          Dim value As eEditDataFieldOrte = DirectCast(Ord, eEditDataFieldOrte)

          If Not AllowEditField(value) Then Continue For
          ' NoSelection is left out here because it is added separately as the first entry,
          ' outside the sorted order.
          If value = eEditDataFieldOrte.NoSelection Then Continue For

          If _MemoModus Then
            If Not IsMemoField(value) Then Continue For
          End If

          Dim Txt As String = EditDataFieldCaption(value)

          If Txt = "" Then Continue For
          If SL.ContainsKey(Txt) Then Continue For

          SL.Add(Txt, CInt(value))

        Next

        .Clear()
        ' The placeholder always comes first, ahead of the alphabetical entries.
        .AddItem(CInt(eEditDataFieldOrte.NoSelection), "- Feld auswählen -", "", Nothing)
        For Each Kvp As KeyValuePair(Of String, Integer) In SL
          .AddItem(Kvp.Value, Kvp.Key, "", Nothing)
        Next

        ' Preselects the initial field, and locks the combo when EditFieldsLocked is set.
        .Value = CInt(_Init_EditDataField)
        .IsReadOnly = EditFieldsLocked

      End With
      cboField.ResumeLayout()
      Me.ResumeLayout()


      txtWert.IsReadOnly = True
      txtWertText.IsReadOnly = True

      ' Called last, once the combo holds its initial value and both value boxes are read-only.
      FillValues()

    End Sub

#End Region

  End Class

#End Region

End Namespace
