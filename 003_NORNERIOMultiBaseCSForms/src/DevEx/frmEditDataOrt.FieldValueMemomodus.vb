' Works out, for every selected location, whether one geometry field holds a single shared value,
' and switches the value editor between a one-line row and a taller multi-line memo row.
' GetFieldValue sends the location GUIDs in batches capped by MaxQueryLength and merges the values
' from every batch into one list. It returns that value only when exactly one value is found.
' MemomodusAnwenden reads Mehrzeilig once and then resizes itemWertText, adds or removes a
' separate caption label with empty space under it, and adjusts the root's bottom padding. The
' bottom-padding step reuses the gap that RandEinzeiligMessen recorded while the form was still
' single-line. Inserting and aligning the label depends on the form's handle, because alignment
' measures real control positions after a layout refresh.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
Partial Public Class frmEditDataOrt
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Gets the value that all rows of tblGeometrie share for the locations in _GUID_Ort, ignoring
    ''' deleted rows. It returns "" when two different values turn up, when no rows match, when the
    ''' field has no query below, and when _GUID_Ort is empty, because then the loop never runs.
    ''' </summary>
    Private Function GetFieldValue(ByVal Field As clsEnums.eEditDataFieldOrte) As String
        Dim SQLCommand As String
        Dim SQLOrte As New StringBuilder
        Dim ValueList As New List(Of String)
        Dim DataSet As DataSet

        ' Batching example: with three GUIDs and a limit that is never reached, the query runs
        ' once, at lOrt = 2, with all three GUIDs. The length is checked after appending, so a
        ' batch can pass MaxQueryLength by one GUID before it is sent.
        For lOrt As Integer = 0 To _GUID_Ort.Count - 1
            ' Only the first GUID of a batch goes in without a leading comma; after SQLOrte.Clear
            ' the next GUID starts a new list the same way.
            If SQLOrte.ToString.Trim = "" Then
                SQLOrte.Append(FormatGUID(_GUID_Ort(lOrt), _App.Database.OLEDBConnection, ",", True))
            Else
                SQLOrte.Append("," & FormatGUID(_GUID_Ort(lOrt), _App.Database.OLEDBConnection, ",", True))
            End If

            ' A batch is sent either when its text has grown past the limit or at the last GUID,
            ' so no GUID is left unqueried.
            If SQLOrte.ToString.Length > _App.Database.MaxQueryLength Or lOrt = _GUID_Ort.Count - 1 Then
                Select Case Field
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_GUID_Systemuser
                        ' This query and the Bemerkung query have no DISTINCT, so duplicate rows
                        ' can come back; the Contains checks below still collapse them, and the
                        ' result is the same as with DISTINCT.
                        SQLCommand = "SELECT GUID_User AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_GUID_Betreuer
                        SQLCommand = "SELECT DISTINCT GUID_Betreuer AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_GUID_Paechter
                        SQLCommand = "SELECT DISTINCT GUID_Paechter AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_GUID_Bearbeiter
                        SQLCommand = "SELECT DISTINCT GUID_Bearbeiter AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_GUID_Eigentuemer
                        SQLCommand = "SELECT DISTINCT GUID_Eigentuemer AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_ID_Toleranz
                        SQLCommand = "SELECT DISTINCT ID_Toleranz AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    Case clsEnums.eEditDataFieldOrte.tblORT_ID_Qualitaet
                        SQLCommand = "SELECT DISTINCT ID_Qualitaet AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    Case clsEnums.eEditDataFieldOrte.tblORT_REGION
                        SQLCommand = "SELECT DISTINCT Region AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Hoehe
                        SQLCommand = "SELECT DISTINCT Hoehe AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_BioTop
                        SQLCommand = "SELECT DISTINCT Biotop AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Flag_Service
                        SQLCommand = "SELECT DISTINCT Flag_Service AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Bemerkung
                        SQLCommand = "SELECT Bemerkung AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_Gewaesser
                        SQLCommand = "SELECT DISTINCT Gewaesser AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_ID_Gewaessertyp
                        SQLCommand = "SELECT DISTINCT ID_Gewaessertyp AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Flag_Schutzwuerdigkeit
                        SQLCommand = "SELECT DISTINCT Flag_Schutzwuerdigkeit AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_ID_Kastentyp
                        SQLCommand = "SELECT DISTINCT ID_Kastentyp AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_ID_Landschaftstyp
                        SQLCommand = "SELECT DISTINCT ID_Landschaftstyp AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Nummer
                        SQLCommand = "SELECT DISTINCT Nummer AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Synonyme
                        SQLCommand = "SELECT DISTINCT Synonyme AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_ID_Einzugsgebiet
                        SQLCommand = "SELECT DISTINCT ID_Einzugsgebiet AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_ID_Naturraum
                        SQLCommand = "SELECT DISTINCT ID_Naturraum AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_ID_Status
                        SQLCommand = "SELECT DISTINCT ID_Status AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_ID_Biberrevierdetail
                        SQLCommand = "SELECT DISTINCT ID_Biberrevierdetail AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Flag_FFHZeitraum_3
                        SQLCommand = "SELECT DISTINCT Flag_FFHZeitraum_3 AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Flag_FFHZeitraum_4
                        SQLCommand = "SELECT DISTINCT Flag_FFHZeitraum_4 AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Flag_FFHZeitraum_5
                        SQLCommand = "SELECT DISTINCT Flag_FFHZeitraum_5 AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Flag_FFHZeitraum_6
                        SQLCommand = "SELECT DISTINCT Flag_FFHZeitraum_6 AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case clsEnums.eEditDataFieldOrte.tblORT_GEOM_Flag_FFHZeitraum_7
                        SQLCommand = "SELECT DISTINCT Flag_FFHZeitraum_7 AS Value " _
                                   & "FROM tblGeometrie " _
                                   & "WHERE Flag_Deleted=0 " _
                                   & "AND GUID_Ort IN (" & SQLOrte.ToString & ")"
                        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLCommand, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                    ' Fields without a query here leave DataSet as Nothing, so the batch adds
                    ' nothing to ValueList; if every batch lands here, the method returns "".
                    Case Else
                        DataSet = Nothing
                End Select

                If Not DataSet Is Nothing Then
                    If DataSet.Tables(0).Rows.Count > 0 Then
                        For Each DataRow As DataRow In DataSet.Tables(0).Rows
                            ' Values reading "true" or "false" in any case are stored as "1" and
                            ' "0". Every other value is trimmed but compared with case intact. A
                            ' NULL column turns into "" through ToString and counts as a value of
                            ' its own: rows holding "5" and NULL give {"5", ""} and so return "".
                            Select Case DataRow("Value").ToString.Trim.ToLower
                                Case "true"
                                    If Not ValueList.Contains("1") Then
                                        ValueList.Add("1")
                                    End If
                                Case "false"
                                    If Not ValueList.Contains("0") Then
                                        ValueList.Add("0")
                                    End If
                                Case Else
                                    If Not ValueList.Contains(DataRow("Value").ToString.Trim) Then
                                        ValueList.Add(DataRow("Value").ToString.Trim)
                                    End If
                            End Select

                            ' Stops at the first second distinct value, so no further rows or
                            ' batches are queried.
                            If ValueList.Count > 1 Then
                                Return ""
                            End If
                        Next DataRow
                    End If
                End If

                If ValueList.Count > 1 Then
                    Return ""
                End If

                ' Only the GUID list is reset; ValueList carries on across batches, so values from
                ' different batches are compared with each other too.
                SQLOrte.Clear()
            End If

        Next lOrt

        ' A single stored value of "" (all rows NULL or blank) returns the same "" as mixed
        ' values, so callers cannot tell those two cases apart.
        If ValueList.Count = 1 Then
            Return ValueList.Item(0)
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Bestimmt die Inhalte, die im Textfeld und im Auswahlfeld angezeigt werden.
    ''' </summary>
    ''' <param name="Textfeld">Wahr bei einem Textfeld.</param>
    Private Sub WertfeldZeigen(Textfeld As Boolean)
        ' Exactly one of the two value items is visible at a time: itemWertText for a text value,
        ' itemWert otherwise.
        With Me
            .itemWertText.Visibility = Sichtbarkeit(Textfeld)
            .itemWert.Visibility = Sichtbarkeit(Not Textfeld)
        End With
    End Sub

    ''' <summary>
    ''' Bestimmt, ob ein Layoutelement sichtbar ist.
    ''' </summary>
    ''' <param name="Sichtbar">Wahr, wenn das Layoutelement sichtbar sein soll.</param>
    ''' <returns>Layoutsichtbarkeit.</returns>
    Private Shared Function Sichtbarkeit(ByVal Sichtbar As Boolean) As LayoutVisibility
        ' Only the two states Always and Never are ever produced here.
        If Sichtbar Then Return LayoutVisibility.Always

        Return LayoutVisibility.Never
    End Function

    ''' <summary>
    ''' Sorgt dafür, dass die Benutzeroberfläche an den Inhalt des Formulares angepasst wird.
    ''' </summary>
    Private Sub MemomodusAnwenden()
        ' Read once so that every step below acts on the same answer; the property parses cboField
        ' each time it is read.
        Dim Mehrzeilig As Boolean = Me.Mehrzeilig
        Dim EinzeiligeHoehe As Integer

        txtWertText.IsMultiLine = Mehrzeilig
        ' Height of a one-line row, taken from itemWert's maximum height plus the top spacing of
        ' itemWertText; for example, 24 plus 2 gives 26. It fixes the one-line editor height, the
        ' label height in memo mode, and the estimate in RandUntenAnpassen.
        EinzeiligeHoehe = Me.itemWert.MaxSize.Height + Me.itemWertText.Spacing.Top

        If Mehrzeilig Then
            ' In memo mode the editor gets at least 140 logical units of height, scaled to the
            ' screen DPI (210 pixels at 150 %), and an empty maximum size, which sets no upper
            ' bound, so the row can grow.
            Me.itemWertText.SizeConstraintsType = SizeConstraintsType.Custom
            Me.itemWertText.MinSize = New Size(0, LogicalToDeviceUnits(140))
            Me.itemWertText.MaxSize = Size.Empty
        Else
            ZeileFestlegen(Me.itemWertText, EinzeiligeHoehe)
        End If

        ' In memo mode the item's own caption is hidden; the same text is shown instead by the
        ' separate label that MemoBeschriftungEinfuegen copies from itemWertText.Text.
        Me.itemWertText.TextVisible = Not Mehrzeilig
        ' Before the handle exists, even multi-line mode runs without the separate label.
        ' RandUntenAnpassen then also gets False and only sets the bottom padding back to the top
        ' value.
        If Mehrzeilig AndAlso Me.IsHandleCreated Then
            MemoBeschriftungEinfuegen(EinzeiligeHoehe)
        Else
            MemoBeschriftungEntfernen()
        End If
        RandUntenAnpassen(Mehrzeilig AndAlso Me.IsHandleCreated, EinzeiligeHoehe)

        Me.AutoAcceptButton = Not Mehrzeilig
    End Sub

    ''' <summary>
    ''' Builds the caption label and the empty space under it only on the first call and reuses them
    ''' afterwards. Each call sets the label's height again and realigns it, so a changed one-line
    ''' height is picked up as well.
    ''' </summary>
    Private Sub MemoBeschriftungEinfuegen(ByVal iEinzeilig As Integer)
        If _BeschriftungMemo Is Nothing Then
            ' Makes itemWertText visible before anything is inserted next to it, so the new items
            ' are positioned relative to a shown item.
            WertfeldZeigen(True)

            ' Groups the insertions into one layout update; the Finally block makes sure updates
            ' are turned back on even if adding an item throws.
            Me.LayoutMain.BeginUpdate()
            Try
                _BeschriftungMemo = New SimpleLabelItem With {
                    .Name = "lblWertMemo",
                    .Text = itemWertText.Text,
                    .AllowHotTrack = False
                    }
                ' The label goes to the left of the editor, and the empty space under it fills the
                ' rest of the tall memo row. The label keeps its one-line height at the top, level
                ' with the editor's first line.
                Me.Root.AddItem(_BeschriftungMemo, Me.itemWertText, InsertType.Left)

                _FreiUnterBeschriftungMemo = New EmptySpaceItem With {
                    .Name = "spaceUnterWertMemo",
                    .AllowHotTrack = False
                    }
                Me.Root.AddItem(_FreiUnterBeschriftungMemo, _BeschriftungMemo, InsertType.Bottom)

                ' Copying the editor's spacing and padding puts the label's text on the same
                ' vertical offset as the editor's content.
                _BeschriftungMemo.Spacing = Me.itemWertText.Spacing
                _BeschriftungMemo.Padding = Me.itemWertText.Padding
            Finally
                Me.LayoutMain.EndUpdate()
            End Try
        End If

        ' Stays outside the If so the height is set again even when the label already existed.
        ZeileFestlegen(_BeschriftungMemo, iEinzeilig)

        MemoBeschriftungAusrichten()
    End Sub

    ''' <summary>
    ''' Entfernt die Beschriftung für ein mehrzeiliges Textfeld.
    ''' </summary>
    Private Sub MemoBeschriftungEntfernen()
        ' Does nothing if no label was inserted. Both fields are set to Nothing afterwards, so the
        ' next MemoBeschriftungEinfuegen builds new items.
        If _BeschriftungMemo Is Nothing Then Return

        Me.LayoutMain.BeginUpdate()
        Try
            ' Den leeren Raum als erstes entfernen. Er würde sonst übrigbleiben.
            Me.Root.Remove(_FreiUnterBeschriftungMemo)
            Me.Root.Remove(_BeschriftungMemo)
            ' Each item is disposed only after it has left the layout, and nothing but these two
            ' fields refers to them.
            _FreiUnterBeschriftungMemo.Dispose()
            _BeschriftungMemo.Dispose()

            _FreiUnterBeschriftungMemo = Nothing
            _BeschriftungMemo = Nothing
        Finally
            Me.LayoutMain.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' First sets the root's bottom padding back to its top padding, which is the whole single-line
    ''' case. In multi-line mode it then subtracts the wanted shift and stops at zero: top 10 with a
    ''' shift of 4 gives bottom 6, and a shift of 15 gives 0.
    ''' </summary>
    Private Sub RandUntenAnpassen(ByVal bMehrzeilig As Boolean, ByVal iEinzeilig As Integer)
        Dim Layoutrand As Padding

        Layoutrand = Me.Root.Padding

        RootRandUntenSetzen(Layoutrand.Top)

        If bMehrzeilig Then
            Dim iSolltopSpace As Integer

            ' A negative _RandUntenEinzeilig is treated as not yet measured. A measured value
            ' keeps the same bottom gap under the memo editor that the one-line editor had.
            If _RandUntenEinzeilig >= 0 Then
                iSolltopSpace = Me.Root.MinSize.Height - Me.txtWertText.Bottom - _RandUntenEinzeilig
            Else
                Dim ChildTopSpace As Integer

                ' When nothing was measured, the shift is estimated. The one-line row height minus
                ' spacing and padding gives the content height, for example 26 - 2 - 2 - 2 = 20.
                ' With txtWert 22 pixels high, the shift is 2.
                ChildTopSpace = iEinzeilig - itemWertText.Spacing.Top - itemWertText.Padding.Top - itemWertText.Padding.Bottom

                iSolltopSpace = Me.txtWert.Height - ChildTopSpace
            End If

            RootRandUntenSetzen(Math.Max(0, Layoutrand.Top - iSolltopSpace))
        End If
    End Sub

    ''' <summary>
    ''' Records, only while single-line and once the handle exists, the gap between the bottom of
    ''' the visible value editor and the root's minimum height. RandUntenAnpassen uses it later in
    ''' multi-line mode.
    ''' </summary>
    Private Sub RandEinzeiligMessen()
        If Mehrzeilig OrElse Not Me.IsHandleCreated Then Return

        Dim iEndY As Control

        iEndY = Me.txtWertText
        ' When itemWertText is hidden, the combo-style editor txtWert is the lowest control, so
        ' the gap is measured from it.
        If Not itemWertText.Visible Then iEndY = Me.txtWert

        _RandUntenEinzeilig = Me.Root.MinSize.Height - iEndY.Bottom
    End Sub

    ''' <summary>
    ''' Changes only the root's bottom padding and returns early when it already matches, so Padding
    ''' is only assigned when the value changes.
    ''' </summary>
    Private Sub RootRandUntenSetzen(ByVal iUnten As Integer)
        Dim Layoutrand As Padding

        Layoutrand = Me.Root.Padding
        If Layoutrand.Bottom = iUnten Then Return

        ' The layout Padding type takes left, right, top, bottom in that order, so only the bottom
        ' is replaced here.
        Me.Root.Padding = New Padding(Layoutrand.Left, Layoutrand.Right, Layoutrand.Top, iUnten)
    End Sub

    ''' <summary>
    ''' Sizes the memo label so that txtWertText starts at the same x position as cboField above it.
    ''' It is only called from MemoBeschriftungEinfuegen, after _BeschriftungMemo has been created.
    ''' </summary>
    Private Sub MemoBeschriftungAusrichten()
        If Not Me.IsHandleCreated Then Return

        Dim iVersatz As Integer
        Dim iDiff As Integer
        Dim iDurchlaufe As Integer

        ' Starting width is the field item's left padding plus caption width plus
        ' caption-to-control distance, which is where cboField's editor should begin.
        iVersatz = itemField.Padding.Left + itemField.TextSize.Width + itemField.TextToControlDistance

        ' In manchen Fällen kann es so sein, dass man zwei- bis dreimal anpassen muss.
        For iDurchlaufe = 1 To 3
            ' Setting the minimum and maximum to the same width fixes the label's width while
            ' keeping the heights that ZeileFestlegen set.
            _BeschriftungMemo.MinSize = New Size(iVersatz, _BeschriftungMemo.MinSize.Height)
            _BeschriftungMemo.MaxSize = New Size(iVersatz, _BeschriftungMemo.MaxSize.Height)
            Me.LayoutMain.Refresh()

            ' Measured after the refresh and then corrected. If txtWertText sits at 125 and
            ' cboField at 120, the difference is 5 and the next pass uses a width 5 smaller. After
            ' three passes any remaining difference is left as it is.
            iDiff = Me.txtWertText.Left - Me.cboField.Left
            If iDiff = 0 Then Exit For

            iVersatz -= iDiff
        Next iDurchlaufe
    End Sub

    ''' <summary>
    ''' Fixes an item's height by giving it equal minimum and maximum heights. The width runs from a
    ''' minimum of 1 to a maximum of 0, which sets no width limit. The caption is centred vertically
    ''' in the fixed-height row.
    ''' </summary>
    Private Shared Sub ZeileFestlegen(ByVal oItem As LayoutControlItem, ByVal iHoehe As Integer)
        oItem.SizeConstraintsType = SizeConstraintsType.Custom
        oItem.MinSize = New Size(1, iHoehe)
        oItem.MaxSize = New Size(0, iHoehe)

        oItem.AppearanceItemCaption.Options.UseTextOptions = True
        oItem.AppearanceItemCaption.TextOptions.VAlignment = VertAlignment.Center
    End Sub

    ''' <summary>
    ''' Always True while _MemoModus is set. Otherwise it depends on the selected field: False when
    ''' cboField is not yet there or its value does not parse as an integer, and otherwise the
    ''' result of IsMemoField for that enum value.
    ''' </summary>
    Private ReadOnly Property Mehrzeilig As Boolean
        Get
            Dim Feld As Integer

            If _MemoModus Then Return True

            If cboField Is Nothing Then
                Return False
            End If

            If Not Integer.TryParse(cboField.Value, Feld) Then
                Return False
            End If

            Return IsMemoField(CType(Feld, clsEnums.eEditDataFieldOrte))
        End Get
    End Property

    ''' <summary>
    ''' Restores the form height recorded in _StartHoehe, then clears it so a later close does not
    ''' apply it again; 0 means no height was recorded.
    ''' </summary>
    Private Sub frmEditDataOrt_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If _StartHoehe > 0 Then Me.Height = _StartHoehe
        _StartHoehe = 0
    End Sub

End Class
End Namespace
