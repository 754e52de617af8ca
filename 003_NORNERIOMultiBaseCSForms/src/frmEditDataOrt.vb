' Sets one chosen attribute of tblGeometrie to a single new value across a set of place records
' identified by GUIDs. The caller supplies the application object and the GUID list. The Shown
' handler checks rights and fills the field combo. Each change of the combo reloads the value the
' places share into either a free text box or a dropdown list. Applying runs SaveData, which
' leaves out places that are locked, lack rights, have another owner or are otherwise excluded for
' the field, then writes the rest in comma-joined batches through SaveDataEx or the elevation and
' tolerance calculators. The lists of excluded GUIDs are kept as fields so the message after
' saving can count them, and DataSaved is raised after every completed save.
Option Explicit On

Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' The form's state is the GUID list plus several derived GUID lists. Most derived lists are
''' computed lazily from the database and reset to Nothing whenever they must be computed again.
''' </summary>
Public Class frmEditDataOrt

#Region "Declarations"

    ''' <summary>
    ''' Source and module names passed to the application error log by FillValues and SaveData.
    ''' </summary>
    Private Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
    Private Const cErrorModul As String = "frmEditDataOrt"

    ''' <summary>
    ''' Raised at the end of each SaveData run that completes, including runs started from outside
    ''' the form, so listeners can refresh; it is not raised when the save throws.
    ''' </summary>
    Public Event DataSaved()

    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Place GUIDs being edited. Add_GUID_Ort stores them in FormatGUID_Std form. Every query, the
    ''' value display and the save loop work from this list.
    ''' </summary>
    Private _GUID_Ort As List(Of String)
    ''' <summary>
    ''' GUIDs the lock service reports as locked. SaveData fills it and empties it again after a
    ''' save that lifted locks has committed.
    ''' </summary>
    Private _GUID_Ort_Locked As List(Of String)
    ''' <summary>
    ''' Cache behind GUID_Ort_GUID_Daten_Locked. Nothing means the getter must query again; a list,
    ''' even an empty one, is returned as it is.
    ''' </summary>
    Private _GUID_Ort_GUID_Daten_Locked As List(Of String)
    ''' <summary>
    ''' Cache behind GUID_Ort_Other_Owner, following the same rule that Nothing forces a new query.
    ''' </summary>
    Private _GUID_Ort_Other_Owner As List(Of String)
    ''' <summary>
    ''' GUIDs the editable-items service reports as not editable by the current user. SaveData
    ''' refills it on every run.
    ''' </summary>
    Private _GUID_Ort_NoRight As List(Of String)
    ''' <summary>
    ''' Cache behind GUID_Ort_In_Service. Unlike the two caches above, it starts as Nothing, and
    ''' ClearData resets it whenever the GUIDs or the application change.
    ''' </summary>
    Private _GUID_Ort_In_Service As List(Of String)
    ''' <summary>
    ''' Set after the first completed save, so that closing with Cancel still reports OK to the
    ''' caller.
    ''' </summary>
    Private _HasSaved As Boolean
    ''' <summary>
    ''' When True, the combo offers only memo fields and the text box becomes multi-line in a taller
    ''' form. FillFields reads this, so it must be set before the form is shown.
    ''' </summary>
    Private _MemoModus As Boolean
    Private _EditFieldsLocked As Boolean
    ''' <summary>
    ''' Field preselected in the combo when FillFields runs.
    ''' </summary>
    Private _Init_EditDataField As BaseClasses.clsEnums.eEditDataFieldOrte

#End Region

#Region "Properties"

    Public Property MemoModus() As Boolean
        Get
            Return _MemoModus
        End Get
        Set(Value As Boolean)
            _MemoModus = Value
        End Set
    End Property

    Public Property EditFieldsLocked() As Boolean
        Get
            Return _EditFieldsLocked
        End Get
        Set(Value As Boolean)
            _EditFieldsLocked = Value
            ' Stores the flag and also applies it to the combo at once, because FillFields reads
            ' the flag again only when the form is shown.
            cboField.IsReadOnly = Value
        End Set
    End Property

    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            ' A new application object can mean a different database, so the cached in-service
            ' list is dropped.
            ClearData()
        End Set
    End Property

    ''' <summary>
    ''' Builds a comma-separated list of database-formatted GUID literals for an IN clause;
    ''' FillValues only tests whether it is empty. Example: two GUIDs give "a,b", where each part is
    ''' what FormatGUID yields for the current connection.
    ''' </summary>
    Private ReadOnly Property GUID_Ort_SQL() As String
        Get

            Dim SQL As New System.Text.StringBuilder
            ' An empty GUID list returns "" before _App is touched, so FillValues can detect that
            ' no records are selected even without a database.
            If _GUID_Ort.Count = 0 Then Return ""
            ' If formatting throws part-way, the Catch keeps the literals appended so far, and
            ' that shorter list is what the property returns.
            Try
                For Each GUID As String In _GUID_Ort
                    ' The first literal goes in without a leading comma; the builder's own text is
                    ' checked instead of a counter.
                    If SQL.ToString = "" Then
                        SQL.Append(clsGlobalFunctions.FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True))
                    Else
                        SQL.Append("," & clsGlobalFunctions.FormatGUID(GUID, _App.Database.OLEDBConnection, ",", True))
                    End If
                Next
            Catch ex As Exception
            End Try

            Return SQL.ToString

        End Get
    End Property

    Public Property GUID_Ort() As List(Of String)
        Get
            Return _GUID_Ort
        End Get
        Set(value As List(Of String))
            ' The caller's list object itself is kept, not a copy, so later changes the caller
            ' makes to it show up here. The in-service cache is dropped because it was built from
            ' the previous list.
            _GUID_Ort = value
            ClearData()
        End Set
    End Property

    ''' <summary>
    ''' Holds meaningful content only after SaveData, which fills it from the lock service.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_Locked() As List(Of String)
        Get
            Return _GUID_Ort_Locked
        End Get
    End Property

    Public ReadOnly Property GUID_Ort_NoRight() As List(Of String)
        Get
            Return _GUID_Ort_NoRight
        End Get
    End Property

    ''' <summary>
    ''' Takes effect only at the next FillFields, which runs when the form is shown.
    ''' </summary>
    Public Property Init_EditDataField() As BaseClasses.clsEnums.eEditDataFieldOrte
        Get
            Return _Init_EditDataField
        End Get
        Set(Value As BaseClasses.clsEnums.eEditDataFieldOrte)
            _Init_EditDataField = Value
        End Set
    End Property
    Public ReadOnly Property EditDataField() As BaseClasses.clsEnums.eEditDataFieldOrte
        Get
            ' A combo value that is not a number, as when nothing is selected, is reported as None
            ' instead of raising a cast error.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboField.Value) = False Then Return clsEnums.eEditDataFieldOrte.None
            Return CType(CInt(cboField.Value), clsEnums.eEditDataFieldOrte)
        End Get
    End Property

    ''' <summary>
    ''' Returns the GUIDs whose tblGeometrie row is not deleted, has Flag_Service=1 and has a
    ''' Date_Service_Upload. SaveData uses it to keep already uploaded places out of an update that
    ''' turns synchronisation off. The result is cached until ClearData or SaveData sets the field
    ''' back to Nothing.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_In_Service() As List(Of String)
        Get

            Dim SQL As New Text.StringBuilder
            Dim iDs As DataSet
            Dim sGUID_Ort As String
            Dim lstGUID_Ort As New List(Of String)

            If _GUID_Ort_In_Service Is Nothing Then
                ' GUIDs are appended one at a time, and a query runs when the list has grown past
                ' MaxQueryLength or the last GUID has been added. The length test comes after the
                ' append, so a batch can exceed the limit by one GUID. Example: if each literal
                ' plus comma took 40 characters and the limit were 100, the lengths 39, 80 and 121
                ' send three GUIDs in the first query. An empty GUID list runs no query and caches
                ' an empty list.
                For iBlock As Integer = 0 To GUID_Ort.Count - 1
                    If SQL.ToString.Trim = "" Then
                        SQL.Append(clsGlobalFunctions.FormatGUID(GUID_Ort(iBlock), _App.Database.OLEDBConnection, ",", True))
                    Else
                        SQL.Append("," & clsGlobalFunctions.FormatGUID(GUID_Ort(iBlock), _App.Database.OLEDBConnection, ",", True))
                    End If
                    If SQL.Length > _App.Database.MaxQueryLength Or iBlock = GUID_Ort.Count - 1 Then
                        iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, String.Format("SELECT GUID_Ort AS GUID_Item FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN ({0}) AND Flag_Service=1 AND NOT Date_Service_Upload IS NULL", SQL.ToString), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        ' Cleared right after the query, so the next batch starts without a
                        ' leading comma.
                        SQL.Clear()
                        ' An empty result only moves on to the next GUID; the batch has already
                        ' been cleared.
                        If iDs.Tables(0) Is Nothing Then Continue For
                        If iDs.Tables(0).Rows.Count = 0 Then Continue For
                        For Each iRow As DataRow In iDs.Tables(0).Rows
                            sGUID_Ort = clsGlobalFunctions.NZ(iRow("GUID_Item"), "").ToString
                            If sGUID_Ort.Trim = "" Then Continue For
                            ' Normalised to the standard GUID format so that Contains checks in
                            ' SaveData match the entries of _GUID_Ort, which use the same format.
                            sGUID_Ort = clsGlobalFunctions.FormatGUID_Std(sGUID_Ort)
                            ' A GUID returned by more than one batch is kept only once.
                            If lstGUID_Ort.Contains(sGUID_Ort) = False Then lstGUID_Ort.Add(sGUID_Ort)
                        Next
                    End If
                Next
                _GUID_Ort_In_Service = lstGUID_Ort
            End If

            Return _GUID_Ort_In_Service

        End Get
    End Property

    ''' <summary>
    ''' Returns the place GUIDs that have at least one tblDaten row whose GUID_Daten appears in
    ''' tblLockStatus with ID_Entity=1 and ID_Locktype&gt;0. SaveData leaves these places out only
    ''' for fields where CanEditDataWithLockedGUIDDaten is False. Batching and normalisation follow
    ''' GUID_Ort_In_Service.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_GUID_Daten_Locked() As List(Of String)
        Get

            Dim SQL As New Text.StringBuilder
            Dim iDs As DataSet
            Dim sGUID_Ort_GUID_Daten As String
            Dim GUID_Ort_GUID_Daten As New List(Of String)

            ' The constructor sets this field to an empty list, so before the first SaveData the
            ' getter returns that empty list without querying. SaveData sets it to Nothing to
            ' force the lookup.
            If _GUID_Ort_GUID_Daten_Locked Is Nothing Then
                For iBlock As Integer = 0 To GUID_Ort.Count - 1
                    If SQL.ToString.Trim = "" Then
                        SQL.Append(clsGlobalFunctions.FormatGUID(GUID_Ort(iBlock), _App.Database.OLEDBConnection, ",", True))
                    Else
                        SQL.Append("," & clsGlobalFunctions.FormatGUID(GUID_Ort(iBlock), _App.Database.OLEDBConnection, ",", True))
                    End If
                    If SQL.Length > _App.Database.MaxQueryLength Or iBlock = GUID_Ort.Count - 1 Then
                        ' DISTINCT, together with the Contains check below, keeps each place once
                        ' even when it has many locked observation rows.
                        iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, String.Format("SELECT DISTINCT GUID_Ort AS GUID_Item FROM tblDaten WHERE GUID_Ort IN ({0}) AND GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", SQL.ToString), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        SQL.Clear()
                        If iDs.Tables(0) Is Nothing Then Continue For
                        If iDs.Tables(0).Rows.Count = 0 Then Continue For
                        For Each iRow As DataRow In iDs.Tables(0).Rows
                            sGUID_Ort_GUID_Daten = clsGlobalFunctions.NZ(iRow("GUID_Item"), "").ToString
                            If sGUID_Ort_GUID_Daten.Trim = "" Then Continue For
                            sGUID_Ort_GUID_Daten = clsGlobalFunctions.FormatGUID_Std(sGUID_Ort_GUID_Daten)
                            If GUID_Ort_GUID_Daten.Contains(sGUID_Ort_GUID_Daten) = False Then GUID_Ort_GUID_Daten.Add(sGUID_Ort_GUID_Daten)
                        Next
                    End If
                Next
                _GUID_Ort_GUID_Daten_Locked = GUID_Ort_GUID_Daten
            End If

            Return _GUID_Ort_GUID_Daten_Locked

        End Get
    End Property


    ''' <summary>
    ''' Returns GUIDs of non-deleted places whose ID_Owner is above 0 and differs from the current
    ''' user's ID_Owner; places with ID_Owner 0 or below are never included. The cache rules match
    ''' GUID_Ort_GUID_Daten_Locked.
    ''' </summary>
    Public ReadOnly Property GUID_Ort_Other_Owner() As List(Of String)
        Get

            Dim SQL As New Text.StringBuilder
            Dim iDs As DataSet
            Dim sGUID_Ort As String
            Dim lstGUID_Ort As New List(Of String)

            If _GUID_Ort_Other_Owner Is Nothing Then
                For iBlock As Integer = 0 To GUID_Ort.Count - 1
                    If SQL.ToString.Trim = "" Then
                        SQL.Append(clsGlobalFunctions.FormatGUID(GUID_Ort(iBlock), _App.Database.OLEDBConnection, ",", True))
                    Else
                        SQL.Append("," & clsGlobalFunctions.FormatGUID(GUID_Ort(iBlock), _App.Database.OLEDBConnection, ",", True))
                    End If
                    If SQL.Length > _App.Database.MaxQueryLength Or iBlock = GUID_Ort.Count - 1 Then
                        iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ") AND ID_Owner > 0 AND ID_Owner <> " & _App.UserRights.ID_Owner, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                        SQL.Clear()
                        If iDs.Tables(0) Is Nothing Then Continue For
                        If iDs.Tables(0).Rows.Count = 0 Then Continue For
                        For Each iRow As DataRow In iDs.Tables(0).Rows
                            sGUID_Ort = clsGlobalFunctions.NZ(iRow("GUID_Ort"), "").ToString
                            If sGUID_Ort.Trim = "" Then Continue For
                            sGUID_Ort = clsGlobalFunctions.FormatGUID_Std(sGUID_Ort)
                            If lstGUID_Ort.Contains(sGUID_Ort) = False Then lstGUID_Ort.Add(sGUID_Ort)
                        Next
                    End If
                Next
                _GUID_Ort_Other_Owner = lstGUID_Ort
            End If

            Return _GUID_Ort_Other_Owner

        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Every list starts empty except the in-service cache, which stays Nothing so that its first
    ''' read queries the database.
    ''' </summary>
    Public Sub New()

        _App = Nothing
        _GUID_Ort = New List(Of String)
        _GUID_Ort_Locked = New List(Of String)
        _GUID_Ort_GUID_Daten_Locked = New List(Of String)
        _GUID_Ort_Other_Owner = New List(Of String)
        _GUID_Ort_NoRight = New List(Of String)
        _GUID_Ort_In_Service = Nothing
        _HasSaved = False
        _MemoModus = False
        _EditFieldsLocked = False
        _Init_EditDataField = BaseClasses.clsEnums.eEditDataFieldOrte.None

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' SaveData shows the footer progress bar only when more than five places will be written.
        FormFooter.ProgressVisible = False
        ' Keeps the field name readable when EditFieldsLocked turns the combo read-only.
        cboField.TextReadOnlyColor = Color.Black
        ' Hands this character set to the text input; a space is not part of it.
        txtWertText.AllowedChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz-_1234567890ÄÖÜäöüß€$().,;:"

    End Sub

    ''' <summary>
    ''' Stores the GUID in standard format so that later Contains checks against query results,
    ''' which are normalised with FormatGUID_Std too, can match.
    ''' </summary>
    Public Sub Add_GUID_Ort(GUID_Ort As String)
        _GUID_Ort.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
        ClearData()
    End Sub

    Public Sub Clear_GUID_Ort()
        _GUID_Ort.Clear()
        ClearData()
    End Sub

    ''' <summary>
    ''' Only the in-service cache is dropped here; SaveData resets the other derived lists at its
    ''' start.
    ''' </summary>
    Private Sub ClearData()
        _GUID_Ort_In_Service = Nothing
    End Sub

#End Region

#Region "Private Functions - allgemein"

    ''' <summary>
    ''' Besitzer is offered only when the application's AppType has the numeric value 400; every
    ''' other field is allowed. FillFields uses this to filter the combo list.
    ''' </summary>
    Public Function AllowEditField(Field As BaseClasses.clsEnums.eEditDataFieldOrte) As Boolean
        Select Case Field
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Besitzer
                If CInt(_App.Version.AppType) <> 400 Then Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Maps each field to the German caption shown in the combo. Values not listed return an empty
    ''' string.
    ''' </summary>
    Public Function EditDataFieldCaption(Field As BaseClasses.clsEnums.eEditDataFieldOrte) As String

        Select Case Field
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Bemerkung : Return "Bemerkung"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Besitzer : Return "Besitzer"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Betreuer : Return "Betreuer"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Paechter : Return "Pächter"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Bearbeiter : Return "Bearbeiter"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Eigentuemer : Return "Eigentümer"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Biotop : Return "Biotop"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Gewaesser : Return "Gewässer"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Gewaessertyp : Return "Gewässertyp"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe : Return "Höhe"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Kastentyp : Return "Kastentyp"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Landschaftstyp : Return "Landschaftstyp"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Nummer : Return "Nummer"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Region : Return "Region"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Synchronisation : Return "Synchronisation"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Filter : Return "Filtermarkierung"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Synonyme : Return "Synonyme"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz : Return "Toleranz"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Qualitaet : Return "Qualität"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Einzugsgebiet : Return "Einzugsgebiet"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Naturraum : Return "Naturraum"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Ortsstatus : Return "Ortsstatus"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Biberrevierdetail : Return "Biberrevierdetail"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Schutzwuerdigkeit : Return "Schutzwürdigkeit"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_4 : Return "Berichtszeitraum 2013 - 2018"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_5 : Return "Berichtszeitraum 2019 - 2024"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_6 : Return "Berichtszeitraum 2025 - 2030"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_7 : Return "Berichtszeitraum 2031 - 2036"
            Case BaseClasses.clsEnums.eEditDataFieldOrte.None : Return "- Feld auswählen -"
        End Select

        Return ""

    End Function

    ''' <summary>
    ''' Only Flag_FFHZeitraum_4 returns True. For that field SaveData keeps locked places in the
    ''' write list and lifts their locks inside a transaction while writing.
    ''' </summary>
    Public Function CanDisbaleLockStatus(Field As BaseClasses.clsEnums.eEditDataFieldOrte) As Boolean
        Select Case Field
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_4 : Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Nummer, Hoehe and Toleranz return False, so for these fields SaveData skips places that have
    ''' locked observation rows in tblDaten; every other field ignores those locks.
    ''' </summary>
    Public Function CanEditDataWithLockedGUIDDaten(Field As BaseClasses.clsEnums.eEditDataFieldOrte) As Boolean
        Select Case Field
            ' set aside: eEditDataFieldOrte has no Typ field
            ' Case BaseClasses.clsEnums.eEditDataField.Typ : Return False
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Nummer : Return False
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe : Return False
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz : Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Bemerkung is the only memo field, so memo mode offers just Bemerkung, and normal mode offers
    ''' every allowed field except Bemerkung.
    ''' </summary>
    Public Function IsMemoField(Field As BaseClasses.clsEnums.eEditDataFieldOrte) As Boolean
        Select Case Field
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Bemerkung : Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Builds the combo from the enum, sizes the form for the mode, and then loads the value of the
    ''' preselected field.
    ''' </summary>
    Private Sub FillFields()

        cboField.SuspendLayout()
        Me.SuspendLayout()

        ' Memo mode gets a taller form, 275 instead of 174 pixels high, and a multi-line text box;
        ' the width stays 500.
        If MemoModus Then
            txtWertText.IsMultiLine = True
            Me.Size = New Size(500, 275)
        Else
            Me.Size = New Size(500, 174)
            txtWertText.IsMultiLine = False
        End If

        With cboField
            .Clear()
            ' Walks every enum value in declaration order and keeps those that are allowed, are
            ' not None and have a memo flag that matches the mode, so the combo order follows the
            ' enum.
            For Each Item As BaseClasses.clsEnums.eEditDataFieldOrte In [Enum].GetValues(GetType(BaseClasses.clsEnums.eEditDataFieldOrte))
                If AllowEditField(Item) = False Then Continue For
                If Item = BaseClasses.clsEnums.eEditDataFieldOrte.None Then Continue For
                If MemoModus <> IsMemoField(Item) Then Continue For
                .AddItem(CType(Item, Integer), EditDataFieldCaption(Item), "", Nothing)
            Next
            ' None is added last with its placeholder caption, so the combo always has an entry
            ' meaning that no field is chosen.
            .AddItem(CType(BaseClasses.clsEnums.eEditDataFieldOrte.None, Integer), "- Feld auswählen -", "", Nothing)
            .Value = CType(_Init_EditDataField, Integer)
            .IsReadOnly = EditFieldsLocked
        End With

        cboField.ResumeLayout()
        Me.ResumeLayout()

        ' Both inputs start read-only; FillValues unlocks the one that matches the chosen field.
        txtWert.IsReadOnly = True
        txtWertText.IsReadOnly = True

        FillValues()

    End Sub

    ''' <summary>
    ''' Returns the value all selected places share for the field, or "" when they disagree, when
    ''' none has a value, or when the field has no query here. Bemerkung, Gewaesser and Filter fall
    ''' to Case Else, so they always give "". Example: rows "3" and "3" give "3", while rows "3" and
    ''' "5" give "" as soon as the second distinct value is seen.
    ''' </summary>
    Private Function GetFieldValue(Field As BaseClasses.clsEnums.eEditDataFieldOrte) As String
        Dim SQL As New System.Text.StringBuilder
        Dim iLst As New List(Of String)
        Dim iDs As DataSet
        ' Uses the same batching as the GUID list properties: the IN list is sent when it passes
        ' MaxQueryLength or at the last GUID. Distinct values are gathered across all batches in
        ' iLst.
        For iBlock As Integer = 0 To _GUID_Ort.Count - 1
            If SQL.ToString.Trim = "" Then
                SQL.Append(clsGlobalFunctions.FormatGUID(_GUID_Ort(iBlock), _App.Database.OLEDBConnection, ",", True))
            Else
                SQL.Append("," & clsGlobalFunctions.FormatGUID(_GUID_Ort(iBlock), _App.Database.OLEDBConnection, ",", True))
            End If
            If SQL.ToString.Length > _App.Database.MaxQueryLength Or iBlock = _GUID_Ort.Count - 1 Then
                Select Case Field
                    ' Besitzer is selected without DISTINCT; the Contains checks below drop the
                    ' duplicates, so the result is the same.
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Besitzer : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_User AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Betreuer : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Betreuer AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Paechter : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Paechter AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Bearbeiter : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Bearbeiter AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Eigentuemer : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT GUID_Eigentuemer AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT ID_Toleranz AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Qualitaet : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT ID_Qualitaet AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Region : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Region AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Hoehe AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Biotop : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Biotop AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Synchronisation : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Flag_Service AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Gewaesser : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Gewaesser AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Gewaessertyp : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT ID_Gewaessertyp AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Schutzwuerdigkeit : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Flag_Schutzwuerdigkeit AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Kastentyp : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT ID_Kastentyp AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Landschaftstyp : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT ID_Landschaftstyp AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Nummer : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Nummer AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Synonyme : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Synonyme AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Einzugsgebiet : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT ID_Einzugsgebiet AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Naturraum : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT ID_Naturraum AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Ortsstatus : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT ID_Status AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Biberrevierdetail : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT ID_Biberrevierdetail AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_4 : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Flag_FFHZeitraum_4 AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_5 : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Flag_FFHZeitraum_5 AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_6 : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Flag_FFHZeitraum_6 AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_7 : iDs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT Flag_FFHZeitraum_7 AS Value FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & SQL.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                    Case Else : iDs = Nothing
                End Select
                If iDs IsNot Nothing Then
                    If iDs.Tables(0).Rows.Count > 0 Then
                        For Each iRow As DataRow In iDs.Tables(0).Rows
                            ' Boolean columns come back as "True" or "False" and are folded to "1"
                            ' or "0" to match the numeric values the dropdowns use. A NULL reads
                            ' as an empty string, so a mix of NULL and a value counts as two
                            ' values and gives "".
                            Select Case iRow("Value").ToString.Trim.ToLower
                                Case "true" : If iLst.Contains("1") = False Then iLst.Add("1")
                                Case "false" : If iLst.Contains("0") = False Then iLst.Add("0")
                                Case Else : If iLst.Contains(iRow("Value").ToString.Trim) = False Then iLst.Add(iRow("Value").ToString.Trim)
                            End Select
                            ' Returns as soon as a second distinct value appears; no further rows
                            ' or batches are read.
                            If iLst.Count > 1 Then Return ""
                        Next
                    End If
                End If
                If iLst.Count > 1 Then Return ""
                ' The IN list is cleared only after this batch's rows have been checked, so the
                ' next GUID starts a new list.
                SQL.Clear()
            End If
        Next
        ' Exactly one distinct value means all places agree on it.
        If iLst.Count = 1 Then Return iLst(0)
        Return ""
    End Function

    ''' <summary>
    ''' Shows the chosen field's current value for the selected places and switches between the free
    ''' text box and the dropdown. FillFields calls it, and so does every change of the combo made
    ''' while its list is closed.
    ''' </summary>
    Private Sub FillValues()

        Dim sSQL As String = ""
        Dim Value As String = ""
        Dim sID As String = ""
        Dim sText As String = ""
        Dim oLst As New List(Of String)

        Try

            ' The wait cursor and DoEvents let the cursor change show before the database queries
            ' block the UI thread.
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            System.Windows.Forms.Application.DoEvents()
            Me.SuspendLayout()

            txtWert.IsReadOnly = True
            txtWertText.IsReadOnly = True

            ' With no field chosen (a value below 1), no connection or no GUIDs, the text box is
            ' shown empty and the method leaves. Exit Sub inside Try still runs Finally, so layout
            ' and cursor are restored.
            If CDbl(cboField.Value) < 1 Or _App.Database.OLEDBConnection Is Nothing Or GUID_Ort_SQL = "" Then
                txtWertText.Value = ""
                txtWertText.Type = Standard.Controls.Eingabe.eType.Textbox
                txtWertText.Value = ""
                txtWertText.Visible = True
                txtWert.Visible = False
                Exit Sub
            End If

            ' Apply and OK are enabled for every real field. They are disabled again only while
            ' the value popup is open or a save is running.
            FormFooter.ApplyButtonEnabled = True
            FormFooter.OKButtonEnabled = True

            ' The common value feeds both editors below; an empty string means the places disagree
            ' or have no value.
            Value = GetFieldValue(CInt(cboField.Value))

            ' Only Hoehe and Toleranz get the footer help button, which starts the automatic
            ' calculation through FormFooter_HelpButtonClick; for every other field the button is
            ' hidden.
            Select Case CInt(cboField.Value)
                Case BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe
                    With FormFooter
                        .HelpButtonVisible = True
                        .HelpButtonEnabled = True
                        .HelpButtonText = "Höhen berechnen"
                    End With
                Case BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz
                    With FormFooter
                        .HelpButtonVisible = True
                        .HelpButtonEnabled = True
                        .HelpButtonText = "Toleranzen berechnen"
                    End With
                Case Else
                    With FormFooter
                        .HelpButtonVisible = False
                    End With
            End Select

            Select Case CInt(cboField.Value)
                ' Free-text fields are edited in txtWertText, which receives the common value
                ' directly. All other fields use the txtWert dropdown, whose list and value the
                ' next Select sets.
                Case BaseClasses.clsEnums.eEditDataFieldOrte.Bemerkung, BaseClasses.clsEnums.eEditDataFieldOrte.Gewaesser, BaseClasses.clsEnums.eEditDataFieldOrte.Synonyme, BaseClasses.clsEnums.eEditDataFieldOrte.Nummer, BaseClasses.clsEnums.eEditDataFieldOrte.Region, BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe
                    txtWertText.Visible = True
                    txtWertText.IsButtonVisible = False
                    txtWert.Visible = False
                    txtWertText.IsReadOnly = False
                    txtWertText.Value = Value
                Case Else
                    txtWertText.Visible = False
                    txtWert.Visible = True
                    txtWert.IsReadOnly = False
            End Select

            Select Case CInt(cboField.Value)

                ' The four person fields share the Beobachter list. An empty common value becomes
                ' the empty GUID in standard form, which CheckDeleteData later treats as clearing
                ' the field.
                Case BaseClasses.clsEnums.eEditDataFieldOrte.Betreuer, BaseClasses.clsEnums.eEditDataFieldOrte.Bearbeiter, BaseClasses.clsEnums.eEditDataFieldOrte.Eigentuemer, BaseClasses.clsEnums.eEditDataFieldOrte.Paechter

                    If Value.Trim = "" Then
                        sID = System.Guid.Empty.ToString
                        Value = clsGlobalFunctions.FormatGUID_Std(sID)
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    ' A value stored on the records but absent from the list is added to it, so
                    ' the dropdown can still show it. The same step repeats for most list fields
                    ' below.
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                ' Besitzer uses the Benutzer list and passes False as the second StdDataTable
                ' argument, where the other lists pass True.
                Case BaseClasses.clsEnums.eEditDataFieldOrte.Besitzer

                    If Value.Trim = "" Then
                        sID = System.Guid.Empty.ToString
                        Value = clsGlobalFunctions.FormatGUID_Std(sID)
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzer))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Benutzer, False, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzer), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Benutzer), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Benutzer, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Benutzer, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz

                    ' For Toleranz and Qualitaet an empty value becomes "0" before it is looked up
                    ' in the list and, if missing, added.
                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranz, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Qualitaet

                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Region

                    ' For this and the other lookup branches an empty value stays empty, so an
                    ' empty string is looked up and, if missing, added to the list.
                    If Value.Trim = "" Then
                        Value = ""
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Region))
                    With txtWert
                        ' Region, Landschaftstyp, Kastentyp, Gewaessertyp, Biberrevierdetail,
                        ' Einzugsgebiet, Naturraum and Ortsstatus use the DropDown type; the other
                        ' list fields use DropDownList.
                        .Type = Standard.Controls.FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Region, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Region), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Region), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Region, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Region, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Biotop

                    If Value.Trim = "" Then
                        Value = ""
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Biotop, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Biotop), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Biotop, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Landschaftstyp

                    If Value.Trim = "" Then
                        Value = ""
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Landschaftstyp, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Kastentyp

                    If Value.Trim = "" Then
                        Value = ""
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_KastenTyp, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Gewaessertyp

                    If Value.Trim = "" Then
                        Value = ""
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Gewaessertyp, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Biberrevierdetail

                    If Value.Trim = "" Then
                        Value = ""
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Biberrevierdetail))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Biberrevierdetail, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Biberrevierdetail), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Biberrevierdetail), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Biberrevierdetail, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Biberrevierdetail, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                ' Synchronisation has no ContainsValue or AddValue step. The value is forced to an
                ' integer string instead, and anything that is not a number shows as 0. Example:
                ' "1" shows as 1, and "" has already become "0".
                Case BaseClasses.clsEnums.eEditDataFieldOrte.Synchronisation

                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    txtWert.Refresh()
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        txtWert.Value = CStr(0)
                    Else
                        txtWert.Value = CStr(CInt(Value))
                    End If

                ' GetFieldValue has no query for Filter, so Value is always "" here and the
                ' dropdown always starts at 0.
                Case BaseClasses.clsEnums.eEditDataFieldOrte.Filter

                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.JaNein, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    txtWert.Refresh()
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        txtWert.Value = CStr(0)
                    Else
                        txtWert.Value = CStr(CInt(Value))
                    End If

                ' Schutzwuerdigkeit and the flag fields below use the JaNein list with the same
                ' integer normalisation. GetFieldValue has already turned "True" into "1", so CInt
                ' receives a digit.
                Case BaseClasses.clsEnums.eEditDataFieldOrte.Schutzwuerdigkeit

                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.JaNein, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    txtWert.Refresh()
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        txtWert.Value = CStr(0)
                    Else
                        txtWert.Value = CStr(CInt(Value))
                    End If

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_4, BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_5, BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_6, BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_7

                    If Value.Trim = "" Then
                        Value = "0"
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.JaNein, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.JaNein), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    txtWert.Refresh()
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        txtWert.Value = CStr(0)
                    Else
                        txtWert.Value = CStr(CInt(Value))
                    End If

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Einzugsgebiet

                    If Value.Trim = "" Then
                        Value = ""
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Einzugsgebiet))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Einzugsgebiet, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Einzugsgebiet), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Einzugsgebiet), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Einzugsgebiet, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Einzugsgebiet, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Naturraum

                    If Value.Trim = "" Then
                        Value = ""
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Naturraum))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Naturraum, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Naturraum), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Naturraum), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Naturraum, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Naturraum, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

                Case BaseClasses.clsEnums.eEditDataFieldOrte.Ortsstatus

                    If Value.Trim = "" Then
                        Value = ""
                    End If
                    oLst.Clear()
                    oLst.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Ortsstatus))
                    With txtWert
                        .Type = Standard.Controls.FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Ortsstatus, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Ortsstatus), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Ortsstatus), oLst)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                    If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Ortsstatus, Value) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtWert.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Ortsstatus, Value)
                    txtWert.Refresh()
                    txtWert.Value = Value

            End Select

        Catch ex As Exception
            ' Any failure is logged, and the form falls back to an empty, read-only text box so
            ' that no half-configured dropdown can be edited.
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "FillValues", 0, 0, "", False)
            txtWertText.Visible = True
            txtWert.Visible = False
            txtWertText.Value = ""
            txtWert.IsReadOnly = True
            txtWertText.IsReadOnly = True
        Finally
            ' Runs on every exit path, including the early Exit Sub, so layout, wait cursor and
            ' message processing are always restored.
            Me.ResumeLayout(True)
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' Ignores changes while the combo list is dropped down; otherwise it reloads the value display
    ''' for the newly chosen field.
    ''' </summary>
    Private Sub cboDetailField_ValueChanged() Handles cboField.ValueChanged
        If cboField.IsDroppedDown Then Exit Sub
        FillValues()
    End Sub

    ''' <summary>
    ''' Checks the form before a save. It returns False without a message while the value popup is
    ''' open, warns when no field is chosen ("0"), and requires a valid list entry when the dropdown
    ''' editor is active. The text editor is not checked here.
    ''' </summary>
    Private Function CheckDataForApply() As Boolean
        If txtWert.IsPopupOpen Then Return False
        If cboField.Value = "0" Then
            MessageBox.Show("Die Daten konnten nicht gespeichert werden:" & vbCrLf & vbCrLf & "Bitte wählen Sie ein Feld aus der Liste aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' The popup is closed before the check, so the validity test sees the final text.
        txtWert.ClosePopup(False)
        If txtWert.Visible Then
            If txtWert.IsTextValid = False Then
                MessageBox.Show("Die Daten konnten nicht gespeichert werden:" & vbCrLf & vbCrLf & "Bitte wählen Sie einen Wert aus der Liste aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
        If CheckDataForApply() = False Then Exit Sub
        SaveData()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' A dialog that has already saved once reports OK even when closed with Cancel, so the
        ' caller learns that data changed.
        If _HasSaved Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation when the value would clear the field and returns False if the user
    ''' does not answer Yes. For numeric fields, any value that is not a number counts as clearing;
    ''' for other fields, an empty string or the empty GUID does. Any other value passes without a
    ''' prompt. Example: "0" on a numeric field is a number and gets no prompt, although for Hoehe
    ''' SaveDataEx stores NULL for 0.
    ''' </summary>
    Private Function CheckDeleteData(Value As String, IsFieldNumeric As Boolean) As Boolean

        If IsFieldNumeric Then
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                If MessageBox.Show("Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then Return False
                Return True
            End If
        Else
            If Value.Trim = "" Then
                If MessageBox.Show("Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then Return False
                Return True
            End If
            ' A non-empty text value counts as clearing only when it is a GUID equal to the empty
            ' GUID, which is what the person dropdowns hold when nothing is chosen.
            If clsGlobalFunctions.IsGUID(Value.Trim) Then
                If clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    If MessageBox.Show("Möchten Sie die enthaltenen Werte für dieses Feld wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then Return False
                    Return True
                End If
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Writes one field for one batch of places. GUIDs is an already formatted, comma-joined IN
    ''' list, and DateChanged is an already formatted date literal that every UPDATE also stamps
    ''' into Date_Changed. A field with no case here leaves the database untouched.
    ''' </summary>
    Private Sub SaveDataEx(nEditDataField As BaseClasses.clsEnums.eEditDataFieldOrte, Value As String, GUIDs As String, DateChanged As String)

        Dim SQL As String
        Dim SQLTemp As String

        ' The dropdown's no-selection caption is compared without regard to case and treated as an
        ' empty value, which leads to NULL below.
        If Value.Trim.ToLower = "- keine Auswahl -".ToLower Then Value = ""

        Select Case nEditDataField

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Besitzer
                ' Person fields are set to NULL for an empty value or the empty GUID; otherwise
                ' the GUID is written as a database literal.
                If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    SQL = "UPDATE tblGeometrie SET GUID_User=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET GUID_User=" & clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Betreuer
                If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    SQL = "UPDATE tblGeometrie SET GUID_Betreuer=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET GUID_Betreuer=" & clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Paechter
                If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    SQL = "UPDATE tblGeometrie SET GUID_Paechter=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET GUID_Paechter=" & clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Bearbeiter
                If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    SQL = "UPDATE tblGeometrie SET GUID_Bearbeiter=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET GUID_Bearbeiter=" & clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Eigentuemer
                If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    SQL = "UPDATE tblGeometrie SET GUID_Eigentuemer=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET GUID_Eigentuemer=" & clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Bemerkung
                ' Text fields are formatted with eDBMS.eUnbekannt; only Region below passes the
                ' actual DBMS and True as the sixth argument.
                If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    SQL = "UPDATE tblGeometrie SET Bemerkung=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Bemerkung=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Gewaesser
                If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    SQL = "UPDATE tblGeometrie SET Gewaesser=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Gewaesser=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            ' Lookup id fields test only for an empty string; the empty GUID is not mapped to NULL
            ' here.
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Gewaessertyp
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET ID_Gewaessertyp=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET ID_Gewaessertyp=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Einzugsgebiet
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET ID_Einzugsgebiet=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET ID_Einzugsgebiet=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Naturraum
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET ID_Naturraum=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET ID_Naturraum=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Ortsstatus
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET ID_Status=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET ID_Status=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Kastentyp
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET ID_Kastentyp=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET ID_Kastentyp=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Landschaftstyp
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET ID_Landschaftstyp=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET ID_Landschaftstyp=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Biberrevierdetail
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET ID_Biberrevierdetail=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET ID_Biberrevierdetail=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Nummer
                If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    SQL = "UPDATE tblGeometrie SET Nummer=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Nummer=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Synonyme
                If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString) Then
                    SQL = "UPDATE tblGeometrie SET Synonyme=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Synonyme=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            ' Region is written to tblDaten and tblTrash as well, with the same GUID_Ort filter;
            ' the #TABELLE# placeholder is replaced by each table name in turn. A non-empty Region
            ' is then passed to CheckReferenz for the Region list.
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Region
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET Region=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    SQLTemp = "UPDATE #TABELLE# SET Region=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Region=" & clsGlobalFunctions.FormatValue(Value, True, True, "", _App.Database.DBMS, True, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    SQLTemp = "UPDATE #TABELLE# SET Region=" & clsGlobalFunctions.FormatValue(Value, True, True, "", _App.Database.DBMS, True, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLTemp.Replace("#TABELLE#", "tblDaten"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLTemp.Replace("#TABELLE#", "tblTrash"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                If Value.Trim <> "" Then _App.NetObjects.ComboBoxDatasets.CheckReferenz(Value, clsComboBoxDatasets.eComboDatasetTyp.Region)

            ' Biotop, Toleranz and Hoehe follow the same three-table pattern as Region, without
            ' the CheckReferenz step.
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Biotop
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET Biotop=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    SQLTemp = "UPDATE #TABELLE# SET Biotop=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Biotop=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    SQLTemp = "UPDATE #TABELLE# SET Biotop=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLTemp.Replace("#TABELLE#", "tblDaten"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLTemp.Replace("#TABELLE#", "tblTrash"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET ID_Toleranz=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    SQLTemp = "UPDATE #TABELLE# SET ID_Toleranz=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET ID_Toleranz=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    SQLTemp = "UPDATE #TABELLE# SET ID_Toleranz=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLTemp.Replace("#TABELLE#", "tblDaten"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLTemp.Replace("#TABELLE#", "tblTrash"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Qualitaet
                If Value.Trim = "" Then
                    SQL = "UPDATE tblGeometrie SET ID_Qualitaet=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET ID_Qualitaet=" & clsGlobalFunctions.FormatValue(Value, True, True, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe
                ' A Hoehe value that is not a number writes nothing, and "0" stores NULL instead
                ' of zero. Example: an elevation of 0 computed by CalcHoehe is also stored as
                ' NULL.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                If Value.Trim = "0" Then
                    SQL = "UPDATE tblGeometrie SET Hoehe=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    SQLTemp = "UPDATE #TABELLE# SET Hoehe=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    ' Hoehe is formatted with the first two flags set to False, while the text
                    ' fields pass True.
                    SQL = "UPDATE tblGeometrie SET Hoehe=" & clsGlobalFunctions.FormatValue(Value, False, False, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    SQLTemp = "UPDATE #TABELLE# SET Hoehe=" & clsGlobalFunctions.FormatValue(Value, False, False, "", Standard.BaseClasses.Enums.eDBMS.eUnbekannt, False, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLTemp.Replace("#TABELLE#", "tblDaten"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQLTemp.Replace("#TABELLE#", "tblTrash"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Synchronisation
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                ' Turning synchronisation off touches only rows without a Date_Service_Upload, so
                ' already uploaded places keep Flag_Service even if they reach this batch. Any
                ' other number goes through CBool, so every non-zero number writes the database's
                ' true value.
                If Value.Trim = "0" Then
                    SQL = "UPDATE tblGeometrie SET Flag_Service=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ") AND Date_Service_Upload IS NULL"
                Else
                    SQL = "UPDATE tblGeometrie SET Flag_Service=" & CStr(clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection)) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Schutzwuerdigkeit
                ' The flag fields share one rule: a value that is not a number writes nothing, "0"
                ' writes 0, and any other number goes through CBool and FormatBoolean.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                If Value.Trim = "0" Then
                    SQL = "UPDATE tblGeometrie SET Flag_Schutzwuerdigkeit=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Flag_Schutzwuerdigkeit=" & CStr(clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection)) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_4
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                If Value.Trim = "0" Then
                    SQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_4=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_4=" & CStr(clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection)) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_5
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                If Value.Trim = "0" Then
                    SQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_5=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_5=" & CStr(clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection)) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_6
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                If Value.Trim = "0" Then
                    SQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_6=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_6=" & CStr(clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection)) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_7
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                If Value.Trim = "0" Then
                    SQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_7=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                Else
                    SQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_7=" & CStr(clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection)) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                End If
                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

            ' The filter mark is kept in a separate table named by FilterTableOrte. Nothing is
            ' written for Access. Otherwise the batch's existing rows are deleted first, and new
            ' rows are inserted for a non-zero value, so the mark is replaced instead of
            ' duplicated.
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Filter
                Select Case _App.Database.DBMS
                    Case Standard.BaseClasses.Enums.eDBMS.eAccess
                    Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                        SQL = "DELETE FROM " & _App.Database.FilterTableOrte & " WHERE GUID_Ort IN (" & GUIDs & ")"
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                        If Value.Trim <> "0" Then
                            ' SQL Server inserts the whole batch with one INSERT ... SELECT, which
                            ' takes only GUIDs present in tblGeometrie.
                            SQL = "INSERT INTO " & _App.Database.FilterTableOrte & " (GUID_Ort,Flag_Filter) (SELECT GUID_Ort,'True' AS Flag_Filter FROM tblGeometrie WHERE GUID_Ort IN (" & GUIDs & "))"
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                        End If
                    Case Else
                        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
                        SQL = "DELETE FROM " & _App.Database.FilterTableOrte & " WHERE GUID_Ort IN (" & GUIDs & ")"
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                        If Value.Trim <> "0" Then
                            ' Other database systems insert one row per GUID. The IN list is split
                            ' at commas, and each piece is already a formatted literal that can go
                            ' into VALUES directly. GUIDs missing from tblGeometrie are inserted
                            ' here too.
                            Dim tmpGUIDs() As String = GUIDs.Split(","c)
                            For Each sGUID As String In tmpGUIDs
                                If sGUID.Trim = "" Then Continue For
                                SQL = "INSERT INTO " & _App.Database.FilterTableOrte & " (GUID_Ort,Flag_Filter) VALUES (" & sGUID & ",1)"
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                            Next
                        End If
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Saves the chosen value for all editable places and returns True when it completes. A failure
    ''' is logged, rolled back if locks were lifted, and rethrown inside a new exception. It is
    ''' called three ways: with no arguments from Apply or OK, taking field and value from the form;
    ''' from outside with a field above 0 and IsIntern False, taking both from the arguments with no
    ''' prompts and a separate progress window; and from the help button with IsIntern True, taking
    ''' the field from the combo and a marker from NewValue.
    ''' </summary>
    Public Function SaveData(Optional DataField As BaseClasses.clsEnums.eEditDataFieldOrte = BaseClasses.clsEnums.eEditDataFieldOrte.None, Optional ByVal NewValue As String = "", Optional ByVal IsIntern As Boolean = False) As Boolean

        Dim Canceled As Boolean = False
        Dim CalledFromExtern As Boolean = False
        Dim frmProgressInfo As Standard.Components.Forms.frmProgress = Nothing
        Dim GUIDs_Daten_Locked As New List(Of String)
        Dim eField As BaseClasses.clsEnums.eEditDataFieldOrte = BaseClasses.clsEnums.eEditDataFieldOrte.None
        Dim ObjectInfo As String = ""
        Dim SQL As New System.Text.StringBuilder
        Dim DateChanged As String = ""
        Dim Value As String = ""
        Dim CountItems As Integer = 0
        Dim HasNumericValue As Boolean = False
        Dim LocksDisabled As Boolean = False

        Try

            ' The field defaults to the combo selection and is overridden only for external calls.
            eField = EditDataField
            ' Example: SaveData(Hoehe, "CALCHOEHE", True) keeps eField from the combo and leaves
            ' CalledFromExtern False, so the Select on the form path below picks up the marker.
            If DataField > 0 And IsIntern = False Then
                eField = DataField
                CalledFromExtern = True
            End If

            ' Footer buttons are disabled only for saves started from the form; Finally enables
            ' them again.
            If CalledFromExtern = False Then
                FormFooter.ApplyButtonEnabled = False
                FormFooter.OKButtonEnabled = False
                FormFooter.CancelButtonEnabled = False
            Else
                Value = NewValue
            End If

            ' One timestamp is formatted once and used for every batch, so all rows written in a
            ' run get the same Date_Changed.
            DateChanged = clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False)

            If CalledFromExtern = False Then
                Select Case eField

                    ' Dropdown-backed numeric and lookup fields read txtWert and confirm a
                    ' clearing value by the numeric rule.
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Synchronisation, BaseClasses.clsEnums.eEditDataFieldOrte.Biotop, BaseClasses.clsEnums.eEditDataFieldOrte.Kastentyp, BaseClasses.clsEnums.eEditDataFieldOrte.Landschaftstyp, BaseClasses.clsEnums.eEditDataFieldOrte.Gewaessertyp, BaseClasses.clsEnums.eEditDataFieldOrte.Qualitaet, BaseClasses.clsEnums.eEditDataFieldOrte.Einzugsgebiet, BaseClasses.clsEnums.eEditDataFieldOrte.Naturraum, BaseClasses.clsEnums.eEditDataFieldOrte.Ortsstatus, BaseClasses.clsEnums.eEditDataFieldOrte.Biberrevierdetail, BaseClasses.clsEnums.eEditDataFieldOrte.Filter, BaseClasses.clsEnums.eEditDataFieldOrte.Schutzwuerdigkeit, BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_4, BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_5, BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_6, BaseClasses.clsEnums.eEditDataFieldOrte.Flag_FFHZeitraum_7
                        Value = txtWert.Value
                        If CheckDeleteData(Value, True) = False Then Return False

                    ' Person fields read txtWert and ask for confirmation on an empty value or the
                    ' empty GUID.
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Betreuer, BaseClasses.clsEnums.eEditDataFieldOrte.Besitzer, BaseClasses.clsEnums.eEditDataFieldOrte.Paechter, BaseClasses.clsEnums.eEditDataFieldOrte.Eigentuemer, BaseClasses.clsEnums.eEditDataFieldOrte.Bearbeiter
                        Value = txtWert.Value
                        If CheckDeleteData(Value, False) = False Then Return False

                    ' Free-text fields read txtWertText and ask for confirmation on an empty
                    ' value.
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Nummer, BaseClasses.clsEnums.eEditDataFieldOrte.Region, BaseClasses.clsEnums.eEditDataFieldOrte.Gewaesser, BaseClasses.clsEnums.eEditDataFieldOrte.Bemerkung, BaseClasses.clsEnums.eEditDataFieldOrte.Synonyme
                        Value = txtWertText.Value
                        If CheckDeleteData(Value, False) = False Then Return False

                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz
                        ' NewValue "CALCTOLERANZ" skips the input and the confirmation and is
                        ' passed on as the marker for CalcToleranz; the Hoehe branch below does
                        ' the same with "CALCHOEHE".
                        Select Case NewValue
                            Case "CALCTOLERANZ"
                                Value = NewValue
                            Case Else
                                Value = txtWert.Value
                                If CheckDeleteData(Value, True) = False Then Return False
                        End Select

                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe
                        Select Case NewValue
                            Case "CALCHOEHE"
                                Value = NewValue
                            Case Else
                                Value = txtWertText.Value
                                If CheckDeleteData(Value, True) = False Then Return False
                        End Select

                End Select
            Else
                Value = NewValue
            End If

            ' All exclusion lists are reset. The three set to Nothing are queried again the first
            ' time they are read below.
            _GUID_Ort_Locked.Clear()
            _GUID_Ort_NoRight.Clear()
            _GUID_Ort_Other_Owner = Nothing
            _GUID_Ort_GUID_Daten_Locked = Nothing
            _GUID_Ort_In_Service = Nothing

            ' The place GUIDs are handed to the lock service and the editable-items service, which
            ' then report the locked places and the places the user may not edit.
            _App.NetObjects.LockItems.Items(clsEnums.eLockEntity.OrteUndGebiete) = _GUID_Ort
            _App.NetObjects.EditableItems.Items(clsEnums.eEditableEntity.OrteUndGebiete) = _GUID_Ort
            _GUID_Ort_Locked = _App.NetObjects.LockItems.Locked_Items(clsEnums.eLockEntity.OrteUndGebiete)
            _GUID_Ort_NoRight = _App.NetObjects.EditableItems.No_Editable_Items(clsEnums.eLockEntity.OrteUndGebiete)

            ' GUIDs_Daten_Locked collects the places that will be written, with HasNumericValue as
            ' the keep flag. A place is kept only if it is not locked (unless the field may lift
            ' locks), the user has the right to edit it, and it has no other owner.
            For Each sGUID_Ort As String In _GUID_Ort
                HasNumericValue = True
                If CanDisbaleLockStatus(eField) = False Then
                    If GUID_Ort_Locked.Contains(sGUID_Ort) Then HasNumericValue = False
                End If
                If HasNumericValue Then
                    If GUID_Ort_NoRight.Contains(sGUID_Ort) Then HasNumericValue = False
                End If
                If HasNumericValue Then
                    ' This first read of GUID_Ort_Other_Owner runs its query, because the cache
                    ' was set to Nothing above.
                    If GUID_Ort_Other_Owner.Contains(sGUID_Ort) Then HasNumericValue = False
                End If
                If HasNumericValue Then GUIDs_Daten_Locked.Add(sGUID_Ort)
            Next

            ' For Nummer, Hoehe and Toleranz, places with locked observation rows are removed as
            ' well.
            If CanEditDataWithLockedGUIDDaten(eField) = False Then
                For Each GUID_Daten_Locked As String In GUID_Ort_GUID_Daten_Locked
                    If GUIDs_Daten_Locked.Contains(GUID_Daten_Locked) Then GUIDs_Daten_Locked.Remove(GUID_Daten_Locked)
                Next
            End If

            Select Case eField
                ' Turning synchronisation off also leaves out places that were already uploaded;
                ' turning it on writes to every remaining place.
                Case BaseClasses.clsEnums.eEditDataFieldOrte.Synchronisation
                    If Value.Trim.ToLower = "0" Then
                        For Each GUID_In_Serive As String In GUID_Ort_In_Service
                            If GUIDs_Daten_Locked.Contains(GUID_In_Serive) Then GUIDs_Daten_Locked.Remove(GUID_In_Serive)
                        Next
                    End If
            End Select

            ' Progress is shown only for more than five places. An external call gets its own
            ' progress window over the main window, and a form call uses the footer bar. The
            ' maximum is the full GUID count, but steps are taken only for places actually
            ' written.
            If GUIDs_Daten_Locked.Count > 5 Then
                If CalledFromExtern Then
                    frmProgressInfo = New Standard.Components.Forms.frmProgress(False, _App.Version.AppTitle)
                    With frmProgressInfo
                        .Value = 0
                        .MinValue = 0
                        .MaxValue = _GUID_Ort.Count
                        .Increment = 1
                        .Title = _App.Version.AppTitle
                        .InfoText = "Die Daten werden gespeichert... Bitte warten..."
                        .AllowCancel = False
                        .Show(_App.System.MainWindow)
                    End With
                Else
                    With FormFooter
                        .ProgressValue = 0
                        .ProgressMinimum = 0
                        .ProgressMaximum = _GUID_Ort.Count
                        .ProgressStep = 1
                        .ProgressVisible = True
                    End With
                End If
            End If

            ' For Flag_FFHZeitraum_4 the save runs inside a transaction, and the locks of the
            ' locked places are disabled while it runs; for this field the locked places were kept
            ' in the write list above.
            If CanDisbaleLockStatus(eField) Then
                _App.Database.BeginTransaction()
                LocksDisabled = True
                ' The lock service is cleared and given only the locked places before locks are
                ' disabled, so the disable call covers just those places.
                _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.OrteUndGebiete)
                _App.NetObjects.LockItems.Items(clsEnums.eLockEntity.OrteUndGebiete) = _GUID_Ort_Locked
                _App.NetObjects.LockItems.Items_Disable_Lock(clsEnums.eLockEntity.OrteUndGebiete, False)
            End If

            ' Uses the same batching as elsewhere: GUID literals are joined until the list passes
            ' MaxQueryLength or the last place is reached. The batch then goes to CalcHoehe,
            ' CalcToleranz or SaveDataEx, depending on the field and the marker.
            For i As Integer = 0 To GUIDs_Daten_Locked.Count - 1
                If SQL.ToString.Trim = "" Then
                    SQL.Append(clsGlobalFunctions.FormatGUID(GUIDs_Daten_Locked(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    SQL.Append("," & clsGlobalFunctions.FormatGUID(GUIDs_Daten_Locked(i), _App.Database.OLEDBConnection, ",", True))
                End If
                If SQL.Length > _App.Database.MaxQueryLength Or i = GUIDs_Daten_Locked.Count - 1 Then
                    If eField = BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe And Value = "CALCHOEHE" Then
                        CalcHoehe(SQL.ToString, DateChanged, CalledFromExtern, frmProgressInfo)
                    Else
                        If eField = BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz And Value = "CALCTOLERANZ" Then
                            CalcToleranz(SQL.ToString, DateChanged, CalledFromExtern, frmProgressInfo)
                        Else
                            SaveDataEx(eField, Value, SQL.ToString, DateChanged)
                        End If
                    End If
                    SQL.Clear()
                End If
                ' The calculators step the progress once per row themselves, so this loop does not
                ' step for them.
                If eField = BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe And Value = "CALCHOEHE" Then Continue For
                If eField = BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz And Value = "CALCTOLERANZ" Then Continue For
                If CalledFromExtern Then
                    If Not frmProgressInfo Is Nothing Then frmProgressInfo.PerformStep()
                Else
                    If FormFooter.ProgressVisible Then FormFooter.ProgressPerformStep()
                End If
            Next

            ' After all batches the locks are enabled again before the commit, and the locked list
            ' is emptied, so the summary below does not count those places as skipped.
            If CanDisbaleLockStatus(eField) Then
                _App.NetObjects.LockItems.Items_Enable_Lock(clsEnums.eLockEntity.OrteUndGebiete, False)
                _App.Database.CommitTransaction()
                LocksDisabled = False
                _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.OrteUndGebiete)
                _GUID_Ort_Locked.Clear()
            End If

            ' Closes the external progress window if one was opened, and otherwise hides the
            ' footer bar.
            If Not frmProgressInfo Is Nothing Then
                If Not frmProgressInfo Is Nothing Then frmProgressInfo.CloseProgress()
                frmProgressInfo = Nothing
            Else
                FormFooter.ProgressVisible = False
            End If

            If Canceled Then
                MessageBox.Show("Die Daten konnten nicht vollständig gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                RaiseEvent DataSaved()
                _HasSaved = True
                Return True
            End If

            ' CountItems adds up the places that were left out, using the same conditions as the
            ' filter above. A place that appears in more than one list is counted once per list.
            ' Example: 2 places without rights and 1 with another owner give 3, and the warning
            ' has two lines.
            CountItems += GUID_Ort_Locked.Count
            CountItems += GUID_Ort_NoRight.Count
            CountItems += GUID_Ort_Other_Owner.Count
            If CanEditDataWithLockedGUIDDaten(eField) = False Then
                CountItems += GUID_Ort_GUID_Daten_Locked.Count
            End If

            Select Case eField
                Case BaseClasses.clsEnums.eEditDataFieldOrte.Synchronisation
                    If Value.Trim.ToLower = "0" Then
                        CountItems += GUID_Ort_In_Service.Count
                    End If
            End Select

            ' The message names each non-zero category in singular or plural form; the data that
            ' could be written has already been saved by this point.
            If CountItems > 0 Then

                Select Case GUID_Ort_NoRight.Count
                    Case 0
                    Case 1 : ObjectInfo = ObjectInfo & "1 Ort ohne Benutzerberechtigung" & vbCrLf
                    Case Else : ObjectInfo = ObjectInfo & CStr(GUID_Ort_NoRight.Count) & " Orte ohne Benutzerberechtigung" & vbCrLf
                End Select

                Select Case GUID_Ort_Locked.Count
                    Case 0
                    Case 1 : ObjectInfo = ObjectInfo & "1 Ort im Änderungsschutz" & vbCrLf
                    Case Else : ObjectInfo = ObjectInfo & CStr(GUID_Ort_Locked.Count) & " Orte im Änderungsschutz" & vbCrLf
                End Select

                Select Case GUID_Ort_Other_Owner.Count
                    Case 0
                    Case 1 : ObjectInfo = ObjectInfo & "1 offizieller Ort ohne Änderungsrecht" & vbCrLf
                    Case Else : ObjectInfo = ObjectInfo & CStr(GUID_Ort_Other_Owner.Count) & " offizielle Orte ohne Änderungsrechte" & vbCrLf
                End Select

                If CanEditDataWithLockedGUIDDaten(eField) = False Then
                    Select Case GUID_Ort_GUID_Daten_Locked.Count
                        Case 0
                        Case 1 : ObjectInfo = ObjectInfo & "1 Ort mit Beobachtungen im Änderungsschutz" & vbCrLf
                        Case Else : ObjectInfo = ObjectInfo & CStr(GUID_Ort_GUID_Daten_Locked.Count) & " Orte mit Beobachtungen im Änderungsschutz" & vbCrLf
                    End Select
                End If

                Select Case eField
                    Case BaseClasses.clsEnums.eEditDataFieldOrte.Synchronisation
                        If Value.Trim.ToLower = "0" Then
                            Select Case GUID_Ort_In_Service.Count
                                Case 0
                                Case 1 : ObjectInfo = ObjectInfo & "1 Ort wurde bereits synchronisiert" & vbCrLf
                                Case Else : ObjectInfo = ObjectInfo & CStr(GUID_Ort_In_Service.Count) & " Orte wurden bereits synchronisiert" & vbCrLf
                            End Select
                        End If
                End Select

                MessageBox.Show("Die Daten konnten nicht vollständig gespeichert werden:" & vbCrLf & vbCrLf & ObjectInfo, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

            ' This is reached even when places were skipped, so DataSaved fires and True is
            ' returned after any run that completes.
            RaiseEvent DataSaved()
            _HasSaved = True
            Return True

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "SaveData", 0, 0, "", False)
            ' The rollback undoes the lifted locks along with the partial writes.
            If LocksDisabled Then
                _App.Database.RollbackTransaction()
                _App.NetObjects.LockItems.Clear_GUID_Items(clsEnums.eLockEntity.OrteUndGebiete)
            End If
            ' The original error is kept as the inner exception of the new one.
            Throw New Exception("Die Daten konnten nicht erfolgreich gespeichert werden.", ex)
        Finally
            If Not frmProgressInfo Is Nothing Then frmProgressInfo.CloseProgress()
            If CalledFromExtern = False Then
                FormFooter.ApplyButtonEnabled = True
                FormFooter.OKButtonEnabled = True
                FormFooter.CancelButtonEnabled = True
            End If
        End Try

    End Function

    ''' <summary>
    ''' Sets Toleranz from geometry for the places in one batch. Each place's WKB is read, its
    ''' largest distance from the centre is computed with SRID 4326, and the distance is mapped to a
    ''' class that SaveDataEx writes for that place alone.
    ''' </summary>
    Private Sub CalcToleranz(GUIDs As String, DateChanged As String, bExtern As Boolean, oProgress As Standard.Components.Forms.frmProgress)

        Dim ds As DataSet
        Dim ortGeometry As NetTopologySuite.Geometries.Geometry
        Dim MaxDistance As Double = 0
        Dim newValue As Integer = 0

        ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort, WKB AS WKB FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & GUIDs & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        For Each iRow As DataRow In ds.Tables(0).Rows
            ' Progress steps once per row read, before any skip, so skipped rows still advance the
            ' bar.
            If bExtern = True Then oProgress?.PerformStep() Else If FormFooter.ProgressVisible Then FormFooter.ProgressPerformStep()
            If clsGlobalFunctions.NZ(iRow("GUID_Ort").ToString, "") = "" Then Continue For
            ortGeometry = Nothing
            ' Rows whose WKB is empty, or that yield no geometry, are skipped and keep their
            ' stored value.
            If clsGlobalFunctions.NZ(iRow("WKB"), "").ToString.Trim <> "" Then ortGeometry = Standard.GIS.clsFunctions.BinaryToGeometry(CType(iRow("WKB"), Byte()))
            If ortGeometry Is Nothing Then Continue For
            MaxDistance = _App.NetObjects.GISFunctions.GetMaxDistanceToCenter(ortGeometry, 4326)
            ' Distances map to classes by upper bound: up to 100 gives 1, 500 gives 2, 1000 gives
            ' 3, 1375 gives 4, 2750 gives 5, 5500 gives 6, 11000 gives 8, and anything larger
            ' gives 9. Example: 750 gives 3 and 3000 gives 6. This ladder never produces class 7.
            If MaxDistance <= 100 Then
                newValue = 1
            ElseIf MaxDistance <= 500 Then
                newValue = 2
            ElseIf MaxDistance <= 1000 Then
                newValue = 3
            ElseIf MaxDistance <= 1375 Then
                newValue = 4
            ElseIf MaxDistance <= 2750 Then
                newValue = 5
            ElseIf MaxDistance <= 5500 Then
                newValue = 6
            ElseIf MaxDistance <= 11000 Then
                newValue = 8
            Else
                newValue = 9
            End If
            ' Each place is written on its own with a single formatted GUID, through the same
            ' SaveDataEx path that also updates tblDaten and tblTrash.
            SaveDataEx(BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz, CStr(newValue), clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(iRow("GUID_Ort").ToString, ""), _App.Database.OLEDBConnection), DateChanged)
        Next

    End Sub

    ''' <summary>
    ''' Sets Hoehe for one batch by asking MultiBaseCSAPI.GetElevation for each place's WGS84
    ''' coordinates, then writing each place on its own.
    ''' </summary>
    Private Sub CalcHoehe(GUIDs As String, DateChanged As String, bExtern As Boolean, oProgress As Standard.Components.Forms.frmProgress)

        Dim ds As DataSet
        Dim nHoehe As Integer

        ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 As yWGS84 FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & GUIDs & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        For Each iRow As DataRow In ds.Tables(0).Rows
            If bExtern = True Then oProgress?.PerformStep() Else If FormFooter.ProgressVisible Then FormFooter.ProgressPerformStep()
            ' Places where both coordinates are 0 or NULL are skipped; one non-zero coordinate is
            ' enough to query the elevation.
            If CBool(clsGlobalFunctions.NZ(iRow("xWGS84"), 0) = 0 And clsGlobalFunctions.NZ(iRow("yWGS84"), 0) = 0) Then Continue For
            If clsGlobalFunctions.NZ(iRow("GUID_Ort").ToString, "") = "" Then Continue For
            nHoehe = _App.NetObjects.MultiBaseCSAPI.GetElevation(CDbl(clsGlobalFunctions.NZ(iRow("xWGS84"), 0)), CDbl(clsGlobalFunctions.NZ(iRow("yWGS84"), 0)))
            ' Only results above -1000 are written, and lower results leave the stored height
            ' unchanged. A result of 0 ends up as NULL through the Hoehe rule in SaveDataEx.
            If nHoehe > -1000 Then SaveDataEx(BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe, CStr(nHoehe), clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(iRow("GUID_Ort").ToString, ""), _App.Database.OLEDBConnection), DateChanged)
        Next

    End Sub

    ''' <summary>
    ''' Runs the automatic calculation for the current field. The help button is hidden while it
    ''' runs, and the text box is cleared afterwards, because each place now has its own computed
    ''' value.
    ''' </summary>
    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick

        FormFooter.HelpButtonVisible = False
        Select Case CInt(cboField.Value)
            ' IsIntern True makes SaveData take the field from the combo and treat the call as
            ' coming from the form, so the footer buttons are disabled and CALCHOEHE is read as
            ' the marker.
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe : SaveData(BaseClasses.clsEnums.eEditDataFieldOrte.Hoehe, "CALCHOEHE", True) : txtWertText.Value = ""
            Case BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz : SaveData(BaseClasses.clsEnums.eEditDataFieldOrte.Toleranz, "CALCTOLERANZ", True) : txtWertText.Value = ""
        End Select
        FormFooter.HelpButtonVisible = True

    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        If CheckDataForApply() = False Then Exit Sub
        ' SaveData returns True when it completes; compared with Nothing, which is False for a
        ' Boolean, that is not equal, so the dialog goes on to close with OK.
        If SaveData() = Nothing Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub frmEditData_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        Dim Message As String = ""

        ' The right check runs when the form is shown, except for PostgreSQL and Access databases,
        ' where it is skipped. Without the eEditOrt right the user sees a message, and the form
        ' closes before any field is loaded.
        Select Case _App.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
            Case Standard.BaseClasses.Enums.eDBMS.eAccess
            Case Else
                If _App.User.HasRights(clsEnums.eUserRights.eEditOrt, "", Message, "") = False Then
                    If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
                    MessageBox.Show(Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.Close()
                    Exit Sub
                End If
        End Select

        ' Fields and values are loaded only here, so MemoModus, Init_EditDataField, Application
        ' and the GUIDs must be set before the form is shown.
        FillFields()
        cboField.Focus()

    End Sub

    ''' <summary>
    ''' Apply and OK are disabled while the value popup is open and enabled again when it closes,
    ''' which matches the IsPopupOpen check in CheckDataForApply.
    ''' </summary>
    Private Sub txtWert_PopupClosed() Handles txtWert.PopupClosed
        FormFooter.ApplyButtonEnabled = True
        FormFooter.OKButtonEnabled = True
    End Sub

    Private Sub txtWert_PopupOpened() Handles txtWert.PopupOpened
        FormFooter.ApplyButtonEnabled = False
        FormFooter.OKButtonEnabled = False
    End Sub

#End Region

End Class
