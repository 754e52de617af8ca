' Decides which edit fields a bulk edit may apply to a set of selected records, and narrows or
' widens that set of record GUIDs in tblDaten before the edit runs. The CanEditData… and
' MustCheck… functions are fixed lookups on eEditDataField that give a yes/no per field, while the
' GUID helpers work on the selected GUIDs held in GUID_Daten. The GUID helpers share one pattern:
' they join formatted GUIDs into an IN list, run a query once the list grows past MaxQueryLength
' or the last GUID is reached, then collect the rows. They poll SaveDataCancelRequested, call
' DoEvents between items, and several raise the Progress_ events. RemoveGUIDDatenByIDAddIn and
' Update_GUIDs_Daten change GUID_Daten itself, so any step run after them sees the reduced
' selection.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.GIS
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Text
Imports System.Web
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Windows.Forms
Imports System.Drawing
Imports TaskDialogInterop
Imports DotSpatial.Projections
Imports GMap.NET
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NetTopologySuite.IO.Esri
Imports NORNERIO.MultiBaseCS.Interfaces
Imports Syncfusion.Grouping
Imports NORNERIO.Standard.Wagnis
Imports System.Web.Hosting
Imports NORNERIO.Standard.NetTopologySuite
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Triangulate
Partial Public Class clsBeobachtungenEdit

    ''' <summary>
    ''' Works as a whitelist: only the fields named in a Case return True, and every other field
    ''' falls to Case Else and returns False, so a field must be added here before this check lets
    ''' it be edited.
    ''' </summary>
    Public Function CanEditDataWithGUIDGroup(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.Anzahl_Adult
                Return True
            Case clsEnums.eEditDataField.Anzahl
                Return True
            Case clsEnums.eEditDataField.Anzahl_Max
                Return True
            Case clsEnums.eEditDataField.Genauigkeit_Anzahl
                Return True
            Case clsEnums.eEditDataField.Nachweissicherheit
                Return True
            Case clsEnums.eEditDataField.Nachweissicherheit_Erstbewertung
                Return True
            Case clsEnums.eEditDataField.Anzahl_Bluehend
                Return True
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Adult
                Return True
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Gesamt
                Return True
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Juvenil
                Return True
            Case clsEnums.eEditDataField.Anzahl_Juvenil
                Return True
            Case clsEnums.eEditDataField.Anzahl_Maennlich
                Return True
            Case clsEnums.eEditDataField.Anzahl_NichtBluehend
                Return True
            Case clsEnums.eEditDataField.Anzahl_Totfund_Adult
                Return True
            Case clsEnums.eEditDataField.Anzahl_Totfund_Juvenil
                Return True
            Case clsEnums.eEditDataField.Anzahl_Weiblich
                Return True
            Case clsEnums.eEditDataField.Anzahl_Wiederfund_Maennlich
                Return True
            Case clsEnums.eEditDataField.Anzahl_Wiederfund_Weiblich
                Return True
            Case clsEnums.eEditDataField.AnzahlDetails
                Return True
            Case clsEnums.eEditDataField.Art
                Return True
            Case clsEnums.eEditDataField.Negativnachweis
                Return True
            Case clsEnums.eEditDataField.NichtKartiert
                Return True
            Case clsEnums.eEditDataField.Atlas
                Return True
            Case clsEnums.eEditDataField.Besitzer
                Return True
            Case clsEnums.eEditDataField.Bestimmer
                Return True
            Case clsEnums.eEditDataField.Einheit
                Return True
            Case clsEnums.eEditDataField.Merkmal
                Return True
            Case clsEnums.eEditDataField.Nachweistyp
                Return True
            Case clsEnums.eEditDataField.Qualitaet
                Return True
            Case clsEnums.eEditDataField.Quartiertyp
                Return True
            Case clsEnums.eEditDataField.Besatz
                Return True
            Case clsEnums.eEditDataField.Revierstatus
                Return True
            Case clsEnums.eEditDataField.Reproduktion
                Return True
            Case clsEnums.eEditDataField.Sammlung
                Return True
            Case clsEnums.eEditDataField.VerhaltenZustand
                Return True
            Case clsEnums.eEditDataField.Verwendung
                Return True
            Case clsEnums.eEditDataField.Herausgabegenauigkeit
                Return True
            Case clsEnums.eEditDataField.BioTopBatBase
                Return True
            Case clsEnums.eEditDataField.Habitat
                Return True
            Case clsEnums.eEditDataField.Bemerkung
                Return True
            Case clsEnums.eEditDataField.Allochthonie
                Return True
            Case clsEnums.eEditDataField.Filter
                Return True
            Case clsEnums.eEditDataField.Export
                Return True
            Case clsEnums.eEditDataField.Alter
                Return True
            Case clsEnums.eEditDataField.Geschlecht
                Return True
            Case clsEnums.eEditDataField.Fluegellaenge
                Return True
            Case clsEnums.eEditDataField.Teilfederlaenge
                Return True
            Case clsEnums.eEditDataField.Daumenlaenge
                Return True
            Case clsEnums.eEditDataField.Fett
                Return True
            Case clsEnums.eEditDataField.Muskel
                Return True
            Case clsEnums.eEditDataField.Finger5laenge
                Return True
            Case clsEnums.eEditDataField.Unterarmlaenge
                Return True
            Case clsEnums.eEditDataField.Gewicht
                Return True
            Case clsEnums.eEditDataField.Brutstatus
                Return True
            Case clsEnums.eEditDataField.Fundstatus
                Return True
            Case clsEnums.eEditDataField.Fundzustand
                Return True
            Case clsEnums.eEditDataField.Fundursache
                Return True
            Case clsEnums.eEditDataField.B_Status_1
                Return True
            Case clsEnums.eEditDataField.B_Status_3
                Return True
            Case clsEnums.eEditDataField.B_Status_4
                Return True
            Case clsEnums.eEditDataField.VerifikationRingnummer
                Return True
            Case clsEnums.eEditDataField.Bearbeitungsstatus
                Return True
            Case clsEnums.eEditDataField.Sonderkennzeichen
                Return True
            Case clsEnums.eEditDataField.Sonderkennzeichen_Art
                Return True
            Case clsEnums.eEditDataField.Sonderkennzeichen_Inhalt
                Return True
            Case clsEnums.eEditDataField.Beobachtungstyp_Negativ
                Return True
            Case clsEnums.eEditDataField.Beobachtungstyp_NichtKartiert
                Return True
            Case clsEnums.eEditDataField.Beobachtungstyp_Positiv
                Return True
            Case clsEnums.eEditDataField.Gruppenbeobachtung_Einzelbeobachtungen
                Return True
            Case clsEnums.eEditDataField.Gruppenbeobachtung_Gruppe
                Return True
            Case clsEnums.eEditDataField.GeprueftVon
                Return True
            Case clsEnums.eEditDataField.GeprueftAm
                Return True
            Case clsEnums.eEditDataField.GeprueftInfo
                Return True
            Case clsEnums.eEditDataField.GeprueftAll
                Return True
            Case clsEnums.eEditDataField.Substrat
                Return True
            Case clsEnums.eEditDataField.Substratzustand
                Return True
            Case clsEnums.eEditDataField.Deckungsgrad
                Return True
            Case clsEnums.eEditDataField.Traegerbaum
                Return True
            Case clsEnums.eEditDataField.LiteraturMapping
                Return True
            Case clsEnums.eEditDataField.ArtValid
                Return True
            ' Any field not listed above, including values added to eEditDataField later, is
            ' refused here.
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Works the opposite way to CanEditDataWithGUIDGroup: six location fields are blocked and
    ''' every other field, listed or not, is allowed.
    ''' </summary>
    Public Function CanEditDataWithGUIDOrt(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.Ortsbezeichnung
                Return False
            Case clsEnums.eEditDataField.Toleranz
                Return False
            Case clsEnums.eEditDataField.Region
                Return False
            Case clsEnums.eEditDataField.Hoehe
                Return False
            Case clsEnums.eEditDataField.Biotop
                Return False
            Case clsEnums.eEditDataField.Fundpunkt
                Return False
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Only Zusatzmodul depends on ID_AddInType; every other field is allowed whatever add-in type
    ''' is passed, and the optional argument defaults to Unbekannt.
    ''' </summary>
    Public Function CanEditDataWithNoGUIDOrt(ByVal Field As clsEnums.eEditDataField, Optional ByVal ID_AddInType As clsEnums.eAddInType = clsEnums.eAddInType.Unbekannt) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.Zusatzmodul
                Select Case ID_AddInType
                    ' Both ranges are inclusive and are compared as numeric enum values, so types
                    ' 8 through 12 and 16 through 21 pass and 13 to 15 do not.
                    Case CType(8, clsEnums.eAddInType) To CType(12, clsEnums.eAddInType), CType(16, clsEnums.eAddInType) To CType(21, clsEnums.eAddInType)
                        Return True
                    Case Else
                        Return False
                End Select
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Only Zusatzmodul returns True; every other field returns False.
    ''' </summary>
    Public Function CanEditDataWithValidIDArt(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.Zusatzmodul
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Same answer table as CanEditDataWithValidIDArt: Zusatzmodul is the only field allowed.
    ''' </summary>
    Public Function CanEditDataWithValidIDOrtstyp(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.Zusatzmodul
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Art, Negativnachweis and NichtKartiert are refused and every other field is allowed; this is
    ''' the same table as CanEditDataWithMultipleIDAddIn.
    ''' </summary>
    Public Function CanEditDataWithMultipleKategories(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.Art
                Return False
            Case clsEnums.eEditDataField.Negativnachweis
                Return False
            Case clsEnums.eEditDataField.NichtKartiert
                Return False
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' The four fields listed here are exactly the four cases Get_NewValue_ID_Kategories_In_SQL
    ''' handles; that function returns "" at once for any field for which this returns False.
    ''' </summary>
    Public Function MustCheckKategoriesForEditData(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.Nachweistyp
                Return True
            Case clsEnums.eEditDataField.Einheit
                Return True
            Case clsEnums.eEditDataField.VerhaltenZustand
                Return True
            Case clsEnums.eEditDataField.Reproduktion
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Art, Negativnachweis and NichtKartiert are refused and every other field is allowed.
    ''' </summary>
    Public Function CanEditDataWithMultipleIDAddIn(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.Art
                Return False
            Case clsEnums.eEditDataField.Negativnachweis
                Return False
            Case clsEnums.eEditDataField.NichtKartiert
                Return False
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Only the two location-assignment fields cause records to be dropped from GUID_Daten; for
    ''' every other field nothing is removed.
    ''' </summary>
    Private Function RemoveAddInData(ByVal Field As clsEnums.eEditDataField) As Boolean
        Select Case Field
            Case clsEnums.eEditDataField.OrtszuordnungFest
                ' The add-in ID is passed as text because RemoveGUIDDatenByIDAddIn pastes it
                ' verbatim into an SQL IN (...) list, so a comma-separated list of IDs would also
                ' work.
                Me.RemoveGUIDDatenByIDAddIn("14")
            Case clsEnums.eEditDataField.OrtszuordnungBasisort
                Me.RemoveGUIDDatenByIDAddIn("14")
        End Select
        ' Returns True for every field, whether or not anything was removed.
        Return True
    End Function

    ''' <summary>
    ''' Finds which selected records in tblDaten carry one of the given ID_AddIn values and removes
    ''' those GUIDs from GUID_Daten.
    ''' </summary>
    Private Sub RemoveGUIDDatenByIDAddIn(ByVal ID_AddinINSQL As String)
        Dim GUIDs As New List(Of String)
        Dim i As Integer
        Dim rw As DataRow
        Dim sbGUIDPart As New StringBuilder
        Dim SQL As String
        ' A blank or whitespace-only ID list returns before any progress event is raised and
        ' before any query runs.
        If ID_AddinINSQL.Trim = "" Then Exit Sub
        RaiseEvent Progress_SetProgressData("Datensätze mit Erweiterung entfernen", GUID_Daten.Count)
        ' GUIDs are formatted for the OLE DB connection and joined with commas so that several
        ' records are checked with one query.
        For i = 0 To _GUID_Daten.Count - 1
            If Me.SaveDataCancelRequested Then Exit For
            DoEvents()
            If sbGUIDPart.Length = 0 Then
                sbGUIDPart.Append(clsGlobalFunctions.FormatGUID(_GUID_Daten.Item(i), Me.Application.Database.OLEDBConnection, ",", True))
            Else
                sbGUIDPart.Append("," & clsGlobalFunctions.FormatGUID(_GUID_Daten.Item(i), Me.Application.Database.OLEDBConnection, ",", True))
            End If
            ' The batch is flushed only after its length has passed MaxQueryLength, so a query can
            ' exceed the limit by one GUID; for example, with a limit of 100 and 40-character
            ' formatted GUIDs, the batch runs after the third GUID at about 122 characters.
            If sbGUIDPart.Length > Me.Application.Database.MaxQueryLength Or i = GUID_Daten.Count - 1 Then
                SQL = "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE GUID_Daten IN (" & sbGUIDPart.ToString & ") AND ID_AddIn IN (" & ID_AddinINSQL & ")"
                Dim Ds As DataSet = Me.Application.Database.GetDataset(SQL)
                ' The buffer is cleared before the Nothing check, so a failed query does not carry
                ' its GUIDs into the next batch.
                sbGUIDPart.Clear()
                If Ds Is Nothing Then Continue For
                For Each rw In Ds.Tables(0).Rows
                    ' Exit For here leaves only the row loop; the outer loop sees the cancel flag
                    ' at its next pass and stops there.
                    If Me.SaveDataCancelRequested Then Exit For
                    DoEvents()
                    ' NZ turns a NULL GUID_Daten into "", which then goes into GUIDs as an empty
                    ' string.
                    GUIDs.Add(clsGlobalFunctions.NZ(rw("GUID_Daten"), "").ToString)
                Next
            End If
            RaiseEvent Progress_PerformProgressStep()
        Next
        ' Matches are removed only after the indexed loop has finished, because removing items
        ' from _GUID_Daten while looping over it by index would shift later items and skip some.
        For Each CurGUIDAddIn As String In GUIDs
            ' The GUID is normalised with FormatGUID_Std before Remove, so the removal only
            ' matches entries that GUID_Daten holds in that same standard format.
            Me.GUID_Daten.Remove(clsGlobalFunctions.FormatGUID_Std(CurGUIDAddIn))
        Next
    End Sub

    '''<summary>
    ''' Liefert die GUIDs, die zu den Datensätzen gehören, die die gleiche GUID_Group haben
    '''</summary>
    Private Function Get_GUID_Daten_GUID_Group_Extented() As HashSet(Of String)
        ' Works in two passes: it first collects the distinct GUID_Group values of the selected
        ' records, then queries every record in those groups and keeps only the ones not already
        ' selected.
        Dim sbGUIDParts As New StringBuilder
        Dim DsSearch As DataSet
        Dim Value As String
        Dim GUID_Ext As New HashSet(Of String)
        Dim GUID_GroupList As New List(Of String)
        Dim GUID_GroupHash As New HashSet(Of String)
        ' First pass, batched the same way as the other helpers: gather the GUID_Group values of
        ' the selected records.
        For i As Integer = 0 To Me.GUID_Daten.Count - 1
            If Me.SaveDataCancelRequested Then Exit For
            DoEvents()
            If sbGUIDParts.Length = 0 Then
                sbGUIDParts.Append(clsGlobalFunctions.FormatGUID(Me.GUID_Daten(i), Me.Application.Database.OLEDBConnection, ",", True))
            Else
                sbGUIDParts.Append("," & clsGlobalFunctions.FormatGUID(Me.GUID_Daten(i), Me.Application.Database.OLEDBConnection, ",", True))
            End If
            If sbGUIDParts.Length > Me.Application.Database.MaxQueryLength Or i = Me.GUID_Daten.Count - 1 Then
                ' DISTINCT removes duplicates only within one batch; a group that spans two
                ' batches is caught by GUID_GroupHash below.
                DsSearch = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT DISTINCT GUID_Group AS GUID_Group FROM tblDaten WHERE GUID_Daten IN (" & sbGUIDParts.ToString & ") AND NOT GUID_Group IS NULL", Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
                sbGUIDParts.Clear()
                If DsSearch.Tables(0) Is Nothing Then Continue For
                If DsSearch.Tables(0).Rows.Count = 0 Then Continue For
                For Each rwParent As DataRow In DsSearch.Tables(0).Rows
                    If Me.SaveDataCancelRequested Then Exit For
                    DoEvents()
                    Value = clsGlobalFunctions.NZ(rwParent("GUID_Group"), "").ToString
                    If Value.Trim = "" Then Continue For
                    Value = clsGlobalFunctions.FormatGUID_Std(Value)
                    ' HashSet.Add returns False for a group already seen, so each group enters
                    ' GUID_GroupList once; the list gives the second pass an indexed, ordered
                    ' sequence to batch over.
                    If GUID_GroupHash.Add(Value) Then GUID_GroupList.Add(Value)
                Next
            End If
        Next
        'jetzt sind uns die GUID_Group Values bekannt
        'nun werden alle DS abgefragt, die einen Value jeder vorhandenen GUID_Group haben und die nicht schon in GUID_Daten vorhanden sind
        'sie landen in GUID_Ext
        sbGUIDParts.Clear()
        ' After a cancel, the groups found so far are dropped and an empty set is returned.
        If Me.SaveDataCancelRequested Then
            Return GUID_Ext
        End If
        ' Second pass: the group values are batched into IN lists the same way, and every record
        ' belonging to any of those groups is fetched.
        For i As Integer = 0 To GUID_GroupList.Count - 1
            If Me.SaveDataCancelRequested Then Exit For
            DoEvents()
            If sbGUIDParts.Length = 0 Then
                sbGUIDParts.Append(clsGlobalFunctions.FormatGUID(GUID_GroupList.Item(i), Me.Application.Database.OLEDBConnection, ",", True))
            Else
                sbGUIDParts.Append("," & clsGlobalFunctions.FormatGUID(GUID_GroupList.Item(i), Me.Application.Database.OLEDBConnection, ",", True))
            End If
            If sbGUIDParts.Length > Me.Application.Database.MaxQueryLength Or i = GUID_GroupList.Count - 1 Then
                DsSearch = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDaten WHERE GUID_Group IN (" & sbGUIDParts.ToString & ")", Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
                sbGUIDParts.Clear()
                If DsSearch.Tables(0) Is Nothing Then Continue For
                If DsSearch.Tables(0).Rows.Count = 0 Then Continue For
                For Each rwParent As DataRow In DsSearch.Tables(0).Rows
                    If Me.SaveDataCancelRequested Then Exit For
                    DoEvents()
                    Value = clsGlobalFunctions.NZ(rwParent("GUID_Daten"), "").ToString
                    If Value.Trim = "" Then Continue For
                    Value = clsGlobalFunctions.FormatGUID_Std(Value)
                    ' Records already in the selection are skipped, so the result holds only the
                    ' extra group members; for example, if A and B share a group and only A is
                    ' selected, the result is {B}.
                    If Me._GUID_Daten.Contains(Value) Then Continue For 'muss raus
                    GUID_Ext.Add(Value)
                Next
            End If
        Next
        ' The set may also be partial if cancelling happened during the second pass.
        Return GUID_Ext
    End Function

    Private Function Get_GUID_Daten_GUID_Group() As HashSet(Of String)
        'Liefert die GUIDs zu den Datensätzen, die GUID_Group enthalten
        Dim sbGUIDParts As New StringBuilder
        ' Unlike Get_GUID_Daten_GUID_Group_Extented, this returns the selected records that have a
        ' GUID_Group at all, not their group mates; for example, with A grouped and C ungrouped
        ' selected, the result is {A}.
        Dim DsSearch As DataSet
        Dim Value_GUID As String
        Dim GUID_Group As New HashSet(Of String)
        RaiseEvent Progress_SetProgressData("Gruppenbeobachtungen ermitteln", Me.GUID_Daten.Count)
        For niGuid As Integer = 0 To Me.GUID_Daten.Count - 1
            If Me.SaveDataCancelRequested Then Exit For
            DoEvents()
            If sbGUIDParts.Length = 0 Then
                sbGUIDParts.Append(clsGlobalFunctions.FormatGUID(Me.GUID_Daten.Item(niGuid), Me.Application.Database.OLEDBConnection, ",", True))
            Else
                sbGUIDParts.Append("," & clsGlobalFunctions.FormatGUID(Me.GUID_Daten.Item(niGuid), Me.Application.Database.OLEDBConnection, ",", True))
            End If
            If sbGUIDParts.Length > Me.Application.Database.MaxQueryLength Or niGuid = Me.GUID_Daten.Count - 1 Then
                ' The column is aliased GUID_Item, and the row loop below reads it under that
                ' name.
                DsSearch = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT GUID_Daten AS GUID_Item FROM tblDaten WHERE GUID_Daten IN (" & sbGUIDParts.ToString & ") AND NOT GUID_Group IS NULL", Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
                sbGUIDParts.Clear()
                If DsSearch.Tables(0) Is Nothing Then Continue For
                If DsSearch.Tables(0).Rows.Count = 0 Then Continue For
                For Each rwParent As DataRow In DsSearch.Tables(0).Rows
                    If Me.SaveDataCancelRequested Then Exit For
                    DoEvents()
                    Value_GUID = clsGlobalFunctions.NZ(rwParent("GUID_Item"), "").ToString
                    If Value_GUID.Trim = "" Then Continue For
                    Value_GUID = clsGlobalFunctions.FormatGUID_Std(Value_GUID)
                    ' Each GUID is stored in standard format, and the HashSet ignores any
                    ' duplicate.
                    GUID_Group.Add(Value_GUID)
                Next
            End If
            RaiseEvent Progress_PerformProgressStep()
        Next
        Return GUID_Group
    End Function

    Public Function Get_NewValue_ID_Kategories_In_SQL(ByVal DataField As clsEnums.eEditDataField, ByVal NewValue As String) As String
        'Produziert aus einer ID einer Kategorie eienen String, der dne Wert aller zugeordneten IDs hat
        Dim DsDetails As DataSet = Nothing
        Dim rw As DataRow
        Dim sb As New StringBuilder
        Dim i As Integer
        ' Fields outside the four checked categories give "", which callers get back just as they
        ' do for an unknown ID.
        If Me.MustCheckKategoriesForEditData(DataField) = False Then Return ""
        Select Case DataField
            Case clsEnums.eEditDataField.Nachweistyp
                ' The ID is pasted straight into the SQL text, so anything that is not numeric is
                ' refused and gives "" before a query is built.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NewValue) = False Then Return ""
                DsDetails = Me._App.Database.GetDataset("SELECT * FROM tblNachweistyp WHERE ID_Nachweistyp=" & NewValue)
            Case clsEnums.eEditDataField.VerhaltenZustand
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NewValue) = False Then Return ""
                DsDetails = Me._App.Database.GetDataset("SELECT * FROM tblVerhalten WHERE ID_Verhalten=" & NewValue)
            Case clsEnums.eEditDataField.Reproduktion
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NewValue) = False Then Return ""
                DsDetails = Me._App.Database.GetDataset("SELECT * FROM tblReproduktion WHERE ID_Reproduktion=" & NewValue)
            Case clsEnums.eEditDataField.Einheit
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NewValue) = False Then Return ""
                DsDetails = Me._App.Database.GetDataset("SELECT * FROM tblEinheiten WHERE ID_Einheit=" & NewValue)
        End Select
        ' A missing dataset or an ID with no matching row both give "".
        If DsDetails Is Nothing Then Return ""
        If DsDetails.Tables(0).Rows.Count = 0 Then Return ""
        rw = DsDetails.Tables(0).Rows(0)
        ' Reads columns Flag_1 to Flag_7 of the matching row and lists the numbers of those that
        ' are True; for example, if Flag_2 and Flag_5 are True and the rest False, the result is
        ' "2,5", ready for an IN clause.
        For i = 1 To 7
            If CBool(rw("Flag_" & CStr(i))) = True Then
                If sb.Length > 0 Then
                    sb.Append(",")
                End If
                sb.Append(i)
            End If
        Next
        ' If no flag is set, the result is "", the same as for a missing row.
        Return sb.ToString
    End Function

    '''<summary>
    ''' Liefert die ID_AddIn aller Zusatzmodule, die von GUID_Daten belegt sind
    '''</summary>
    Public Function Get_GUID_Daten_ID_AddIn() As List(Of clsEnums.eAddInType)
        ' Collects the distinct ID_AddIn values of the selected records, batched into IN queries
        ' like the other helpers.
        Dim sbFilterGUIDRangeIDParts As New StringBuilder
        Dim DsFilterGUIDRange As DataSet
        Dim Result As New List(Of clsEnums.eAddInType)
        RaiseEvent Progress_SetProgressData("Zusatzmodule überprüfen", GUID_Daten.Count)
        For niGuid As Integer = 0 To GUID_Daten.Count - 1
            If Me.SaveDataCancelRequested Then Exit For
            DoEvents()
            If sbFilterGUIDRangeIDParts.Length = 0 Then
                sbFilterGUIDRangeIDParts.Append(clsGlobalFunctions.FormatGUID(GUID_Daten.Item(niGuid), Me.Application.Database.OLEDBConnection, ",", True))
            Else
                sbFilterGUIDRangeIDParts.Append("," & clsGlobalFunctions.FormatGUID(GUID_Daten.Item(niGuid), Me.Application.Database.OLEDBConnection, ",", True))
            End If
            If sbFilterGUIDRangeIDParts.Length > Me.Application.Database.MaxQueryLength Or niGuid = GUID_Daten.Count - 1 Then
                ' DISTINCT works within one batch only; the Contains check below removes
                ' duplicates across batches.
                DsFilterGUIDRange = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT DISTINCT ID_AddIn AS ID_AddIn FROM tblDaten WHERE GUID_Daten IN (" & sbFilterGUIDRangeIDParts.ToString & ")", Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
                sbFilterGUIDRangeIDParts.Clear()
                If DsFilterGUIDRange.Tables(0) Is Nothing Then Continue For
                If DsFilterGUIDRange.Tables(0).Rows.Count = 0 Then Continue For
                For Each rwParent As DataRow In DsFilterGUIDRange.Tables(0).Rows
                    If Me.SaveDataCancelRequested Then Exit For
                    DoEvents()
                    ' NZ maps a NULL ID_AddIn to 0 before the cast, so records without an add-in
                    ' appear in the result as enum value 0.
                    If Not Result.Contains(CType(clsGlobalFunctions.NZ(rwParent("ID_AddIn"), 0), clsEnums.eAddInType)) Then
                        Result.Add(CType(clsGlobalFunctions.NZ(rwParent("ID_AddIn"), 0), clsEnums.eAddInType))
                    End If
                Next
            End If
            RaiseEvent Progress_PerformProgressStep()
        Next
        Return Result
    End Function

    '''<summary>
    ''' Aktualisiert das Mapping der Daten, die über GUIDs ausgewählt wurden
    '''</summary>
    Private Sub Update_GUIDs_Daten(ByVal DataField As clsEnums.eEditDataField, ByVal NewValue As String)
        ' Only LiteraturMapping is handled; for any other field the Select Case does nothing and
        ' GUID_Daten stays as it is.
        Dim sbGUIDParts As New StringBuilder
        Dim DsSearch As DataSet
        Dim GUID_Daten_New As New List(Of String)
        Dim GUID_Item As String
        Select Case DataField
            Case clsEnums.eEditDataField.LiteraturMapping
                For i As Int32 = 0 To GUID_Daten.Count - 1
                    ' An empty literature GUID leaves the sub at the first pass, before any query
                    ' and with GUID_Daten unchanged; because the test sits inside the loop, an
                    ' empty selection skips it and GUID_Daten is then replaced by an empty list.
                    If clsGlobalFunctions.GUID_Empty(NewValue) Then
                        Exit Sub
                    End If
                    ' Cancelling exits the whole sub, so GUID_Daten keeps its old contents and no
                    ' partial result is assigned.
                    If Me.SaveDataCancelRequested Then Exit Sub
                    DoEvents()
                    If sbGUIDParts.Length = 0 Then
                        sbGUIDParts.Append(clsGlobalFunctions.FormatGUID(GUID_Daten.Item(i), Me.Application.Database.OLEDBConnection, ",", True))
                    Else
                        sbGUIDParts.Append("," & clsGlobalFunctions.FormatGUID(GUID_Daten.Item(i), Me.Application.Database.OLEDBConnection, ",", True))
                    End If
                    If sbGUIDParts.Length > Me.Application.Database.MaxQueryLength Or i = GUID_Daten.Count - 1 Then
                        'Suche die noch nicht gemappten Datensätze
                        DsSearch = Me.Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, "SELECT tblDaten.GUID_Daten AS GUID_Daten, tblLiteraturMapping.ID_Mapping AS ID_Mapping FROM tblDaten LEFT OUTER JOIN tblLiteraturMapping ON tblDaten.GUID_Daten = tblLiteraturMapping.GUID_Daten AND tblLiteraturMapping.GUID_Literatur = " & clsGlobalFunctions.FormatGUID(NewValue, Me._App.Database.OLEDBConnection, ",", True) & " WHERE tblDaten.GUID_Daten IN (" & sbGUIDParts.ToString & ") AND ID_Mapping IS NULL", Me.Application.Database.CommandTimeOut, False, Me.Application.Database.OLEDBTransaction, True, 0)
                        sbGUIDParts.Clear()
                        If DsSearch.Tables(0) Is Nothing Then Continue For
                        If DsSearch.Tables(0).Rows.Count = 0 Then Continue For
                        For Each rwBstDat As DataRow In DsSearch.Tables(0).Rows
                            If Me.SaveDataCancelRequested Then Exit For
                            DoEvents()
                            GUID_Item = clsGlobalFunctions.NZ(rwBstDat("GUID_Daten"), "").ToString
                            If GUID_Item.Trim = "" Then Continue For
                            GUID_Item = clsGlobalFunctions.FormatGUID_Std(GUID_Item)
                            ' List.Contains stops a record that comes back twice from being added
                            ' twice, at the cost of a linear search per row.
                            If GUID_Daten_New.Contains(GUID_Item) = False Then
                                GUID_Daten_New.Add(GUID_Item)
                            End If
                        Next
                    End If
                    RaiseEvent Progress_PerformProgressStep()
                Next
                ' GUID_Daten is replaced by the unmapped records only, so the mapping step that
                ' follows inserts rows just for them and no duplicate mappings are created for
                ' records already linked.
                GUID_Daten = GUID_Daten_New
        End Select

    End Sub

End Class
