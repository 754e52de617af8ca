' Translates between external category codes and internal database IDs for fifteen categories,
' each held in its own dictionary keyed by an upper-cased, trimmed code. Assigning Application,
' which the constructor also does, runs InitMapping, which discards every dictionary and rebuilds
' it. Most dictionaries are filled from database queries; the sex, date-accuracy and
' location-accuracy ones are filled from fixed values. Each category has a pair of functions: a
' forward lookup that normalises the code and returns 0 (or Nothing) when it is unknown, and a
' reverse lookup that scans for the first key holding a given ID and returns "" when none does.
Imports NORNERIO.Standard.Components

Public Class clsBirdBaseReferenceMapping

    ''' <summary>
    ''' Source of the Database used by InitMapping; it is only ever replaced through the Application
    ''' property, so the mappings always reflect the last application assigned.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' In every mapping below the key is a code after ToUpper and Trim and the value is an internal
    ''' ID; several keys may share one ID, so reverse lookups give only the first matching key in
    ''' enumeration order.
    ''' </summary>
    Private _Mapping_Arten As Dictionary(Of String, Integer)                               ' (→ IBRA Tab "Species" [125] + IBRA Tab "Ring_Types" [62])
    Private _Mapping_Geschlecht As Dictionary(Of String, clsEnums.eGeschlecht)              ' (→ IBRA Tab "ref_Sex" [3])
    Private _Mapping_Alter As Dictionary(Of String, Integer)                               ' (→ IBRA Tab "Sub_Ages" [22])
    Private _Mapping_BStatus1 As Dictionary(Of String, Integer)                            ' (→ IBRA Tab "Accuracies" [11])
    Private _Mapping_BStatus2 As Dictionary(Of String, Integer)                            ' (→ IBRA Tab "Behaviours" [38])
    Private _Mapping_BStatus3 As Dictionary(Of String, Integer)                            ' (→ IBRA Tab "OtherRingAttachments" [27])
    Private _Mapping_BStatus4 As Dictionary(Of String, Integer)                            ' (→ IBRA Tab "PopulationsSubPopulations" [50])
    Private _Mapping_Fundstatus As Dictionary(Of String, Integer)                          ' (→ IBRA Tab "ref_RingFates" [20])
    Private _Mapping_Fundzustand As Dictionary(Of String, Integer)                         ' (→ IBRA Tab "Conditions" [11])
    Private _Mapping_Fundursache As Dictionary(Of String, Integer)                         ' (→ IBRA Tab "Causes_of_death" [143])
    Private _Mapping_GenauigkeitDatum As Dictionary(Of String, Integer)                    ' (→ IBRA Tab "Checks" [6])
    Private _Mapping_GenauigkeitFundpunkt As Dictionary(Of String, Integer)                ' (→ IBRA Tab "ref_Accuracy" [4])
    Private _Mapping_VerifikationRingNummer As Dictionary(Of String, Integer)              ' (→ IBRA Tab "CheckTypes" [3])
    Private _Mapping_Sonderkennzeichen_Art As Dictionary(Of String, Integer)              ' (→ IBRA Tab "AttachmentCategories" [7])
    Private _Mapping_Sonderkennzeichen_Inhalt As Dictionary(Of String, Integer)           ' (→ IBRA Tab "OtherRingAtt" [234])

    ''' <summary>
    ''' Assigning a value re-queries the database and replaces all dictionaries; assigning Nothing
    ''' makes InitMapping throw a NullReferenceException at _App.Database.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' The field is stored before InitMapping runs because InitMapping reads the database
            ' through _App, not through the new value.
            _App = Value

            Call InitMapping()
        End Set
    End Property


    Sub New(ByVal Application As clsApplication)
        ' Going through the property rather than the field builds the mappings during
        ' construction, so the lookup functions see filled dictionaries unless construction itself
        ' throws.
        MyClass.Application = Application
    End Sub

    ''' <summary>
    ''' Rebuilds every mapping from scratch; the per-category loops all normalise stored codes the
    ''' same way the lookup functions normalise their input, so a code matches regardless of case or
    ''' surrounding spaces.
    ''' </summary>
    Private Sub InitMapping()
        ' All fifteen dictionaries are created empty before any query runs, so if a query or Add
        ' throws part-way, the categories not yet loaded are empty rather than Nothing, and their
        ' lookups return 0 or "".
        _Mapping_Arten = New Dictionary(Of String, Integer)
        _Mapping_Geschlecht = New Dictionary(Of String, clsEnums.eGeschlecht)
        _Mapping_Alter = New Dictionary(Of String, Integer)
        _Mapping_BStatus1 = New Dictionary(Of String, Integer)
        _Mapping_BStatus2 = New Dictionary(Of String, Integer)
        _Mapping_BStatus3 = New Dictionary(Of String, Integer)
        _Mapping_BStatus4 = New Dictionary(Of String, Integer)
        _Mapping_Fundstatus = New Dictionary(Of String, Integer)
        _Mapping_Fundzustand = New Dictionary(Of String, Integer)
        _Mapping_Fundursache = New Dictionary(Of String, Integer)
        _Mapping_Sonderkennzeichen_Art = New Dictionary(Of String, Integer)
        _Mapping_Sonderkennzeichen_Inhalt = New Dictionary(Of String, Integer)
        _Mapping_VerifikationRingNummer = New Dictionary(Of String, Integer)
        _Mapping_GenauigkeitDatum = New Dictionary(Of String, Integer)
        _Mapping_GenauigkeitFundpunkt = New Dictionary(Of String, Integer)

        ' Arten (aktuell → ohne Modul-Entscheidung wg fehlender Abstimmung) (2024-02-01)
        ' → IBRA Tab "Species" [125] (+ IBRA Tab "Ring_Types" [62] nicht vorhanden)
        With _App.Database.GetDataset("SELECT ID_Art AS ID_Art,Art_Kuerzel_BirdBase AS Art_Kuerzel_BirdBase FROM tblArten WHERE NOT Art_Kuerzel_BirdBase IS NULL AND Art_Kuerzel_BirdBase <> ''")
            ' Only the first table of the returned dataset is read; the query already drops rows
            ' whose code is NULL or empty, but a code made only of spaces still passes and trims
            ' to the key "".
            For Each cRow As DataRow In .Tables(0).Rows
                ' The check uses the value normalised as it is stored. It skips a row when that
                ' normalised code already exists, so the first row with a code wins.
                If _Mapping_Arten.ContainsKey(NZ(cRow.Item("Art_Kuerzel_BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                ' Worked case: rows with codes " ab" and "Ab" both normalise to "AB"; the first
                ' row's ID is stored and the second row is skipped by the check above, so
                ' Get_ID_Art("ab") returns the first ID.
                _Mapping_Arten.Add(NZ(cRow.Item("Art_Kuerzel_BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_Art"), 0)))
            Next
        End With

        ' Geschlecht
        ' → IBRA Tab "ref_Sex" [3] 
        _Mapping_Geschlecht.Add("M", clsEnums.eGeschlecht.Maennlich)
        _Mapping_Geschlecht.Add("F", clsEnums.eGeschlecht.Weiblich)

        ' Alter
        ' → IBRA Tab "Sub_Ages" [22] 
        With _App.Database.GetDataset("SELECT ID_Alter AS ID_Alter,Kuerzel AS Kuerzel FROM tblAlter WHERE Modul_14=1")
            For Each cRow As DataRow In .Tables(0).Rows
                ' Unlike the other query loops, this one has no ContainsKey guard: two rows whose
                ' Kuerzel normalise to the same key make Dictionary.Add throw ArgumentException,
                ' which ends InitMapping and leaves every category loaded after this one empty.
                _Mapping_Alter.Add(NZ(cRow.Item("Kuerzel"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_Alter"), 0)))
            Next
        End With

        ' Fundursache
        ' → IBRA Tab "Causes_of_death" [143] 
        With _App.Database.GetDataset("SELECT ID_URef AS ID_URef,BirdBase AS BirdBase FROM tblUserRefList WHERE ID_UF=72")
            ' Same pattern for each tblUserRefList query below: ID_UF selects the list, the first
            ' row per normalised BirdBase code wins, and the query does not filter empty codes, so
            ' a blank code is stored under the key "" and later blank rows are skipped.
            For Each cRow As DataRow In .Tables(0).Rows
                If _Mapping_Fundursache.ContainsKey(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                _Mapping_Fundursache.Add(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_URef"), 0)))
            Next
        End With

        ' BStat1
        ' → IBRA Tab "Accuracies" [11] 
        With _App.Database.GetDataset("SELECT ID_URef AS ID_URef,BirdBase AS BirdBase FROM tblUserRefList WHERE ID_UF=79")
            ' Loaded from the list with ID_UF=79; an ID that appears under two different codes is
            ' kept under both, and Get_BStatCode1 then returns only one of them.
            For Each cRow As DataRow In .Tables(0).Rows
                If _Mapping_BStatus1.ContainsKey(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                _Mapping_BStatus1.Add(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_URef"), 0)))
            Next
        End With


        ' BStat2
        ' → IBRA Tab "Behaviours" [38] 
        ' (odern falsch erfasste Tab "Species"?)
        With _App.Database.GetDataset("SELECT ID_URef AS ID_URef,BirdBase AS BirdBase FROM tblUserRefList WHERE ID_UF=80")
            ' Loaded from the list with ID_UF=80, with the same first-code-wins rule as the loops
            ' above.
            For Each cRow As DataRow In .Tables(0).Rows
                If _Mapping_BStatus2.ContainsKey(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                _Mapping_BStatus2.Add(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_URef"), 0)))
            Next
        End With


        ' BStat3
        ' → IBRA Tab "OtherRingAttachments" [27] 
        With _App.Database.GetDataset("SELECT ID_URef AS ID_URef,BirdBase AS BirdBase FROM tblUserRefList WHERE ID_UF=81")
            ' Loaded from the list with ID_UF=81; duplicates after normalisation are skipped
            ' rather than raising an error.
            For Each cRow As DataRow In .Tables(0).Rows
                If _Mapping_BStatus3.ContainsKey(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                _Mapping_BStatus3.Add(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_URef"), 0)))
            Next
        End With


        ' BStat4
        ' → IBRA Tab "PopulationsSubPopulations" [50] 
        With _App.Database.GetDataset("SELECT ID_URef AS ID_URef,BirdBase AS BirdBase FROM tblUserRefList WHERE ID_UF=82")
            ' Loaded from the list with ID_UF=82, using the shared normalisation so
            ' Get_ID_BStatus_4 finds codes typed in any case.
            For Each cRow As DataRow In .Tables(0).Rows
                If _Mapping_BStatus4.ContainsKey(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                _Mapping_BStatus4.Add(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_URef"), 0)))
            Next
        End With


        ' Fundstatus
        ' → IBRA Tab "ref_RingFates" [20] 
        With _App.Database.GetDataset("SELECT ID_URef AS ID_URef,BirdBase AS BirdBase FROM tblUserRefList WHERE ID_UF=85")
            ' Loaded from the list with ID_UF=85; the order of rows from the query decides which
            ' ID a duplicated code keeps.
            For Each cRow As DataRow In .Tables(0).Rows
                If _Mapping_Fundstatus.ContainsKey(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                _Mapping_Fundstatus.Add(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_URef"), 0)))
            Next
        End With

        ' Fundzustand
        With _App.Database.GetDataset("SELECT ID_URef AS ID_URef,BirdBase AS BirdBase FROM tblUserRefList WHERE ID_UF=73")
            ' Loaded from the list with ID_UF=73, by the same first-code-wins loop.
            For Each cRow As DataRow In .Tables(0).Rows
                If _Mapping_Fundzustand.ContainsKey(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                _Mapping_Fundzustand.Add(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_URef"), 0)))
            Next
        End With


        ' Sonderkennzeichen/Art
        ' → IBRA Tab "AttachmentCategories" [7] 
        With _App.Database.GetDataset("SELECT ID_URef AS ID_URef,BirdBase AS BirdBase FROM tblUserRefList WHERE ID_UF=83")
            ' Loaded from the list with ID_UF=83; keys are compared after ToUpper and Trim, so "a"
            ' and " A " count as one code.
            For Each cRow As DataRow In .Tables(0).Rows
                If _Mapping_Sonderkennzeichen_Art.ContainsKey(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                _Mapping_Sonderkennzeichen_Art.Add(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_URef"), 0)))
            Next
        End With

        ' Sonderkennzeichen/Inhalt
        ' → IBRA Tab "OtherRingAtt" [234] 
        With _App.Database.GetDataset("SELECT ID_URef AS ID_URef,BirdBase AS BirdBase FROM tblUserRefList WHERE ID_UF=84")
            ' Loaded from the list with ID_UF=84, with the same duplicate handling as the other
            ' list loops.
            For Each cRow As DataRow In .Tables(0).Rows
                If _Mapping_Sonderkennzeichen_Inhalt.ContainsKey(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                _Mapping_Sonderkennzeichen_Inhalt.Add(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_URef"), 0)))
            Next
        End With

        ' VerifikationRingNummer
        ' → IBRA Tab "CheckTypes" [3] 
        With _App.Database.GetDataset("SELECT ID_URef AS ID_URef,BirdBase AS BirdBase FROM tblUserRefList WHERE ID_UF=86")
            ' Loaded from the list with ID_UF=86; a blank code in this list would make
            ' Get_ID_VerifikationRing("  ") return its ID instead of 0.
            For Each cRow As DataRow In .Tables(0).Rows
                If _Mapping_VerifikationRingNummer.ContainsKey(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim) = True Then
                    Continue For
                End If

                _Mapping_VerifikationRingNummer.Add(NZ(cRow.Item("BirdBase"), "").ToString.ToUpper.Trim, CInt(NZ(cRow.Item("ID_URef"), 0)))
            Next
        End With

        ' GenauigkeitDatum
        ' → IBRA Tab "Checks" [6] 
        _Mapping_GenauigkeitDatum.Add("1", 288)
        _Mapping_GenauigkeitDatum.Add("2", 289)
        _Mapping_GenauigkeitDatum.Add("3", 290)
        _Mapping_GenauigkeitDatum.Add("4", 291)
        _Mapping_GenauigkeitDatum.Add("5", 292)
        _Mapping_GenauigkeitDatum.Add("6", 293)
        _Mapping_GenauigkeitDatum.Add("7", 294)
        _Mapping_GenauigkeitDatum.Add("8", 295)
        _Mapping_GenauigkeitDatum.Add("9", 296)
        _Mapping_GenauigkeitDatum.Add("10", 297)

        ' GenauigkeitFundpunkt
        ' → IBRA Tab "ref_Accuracy" [4] 
        _Mapping_GenauigkeitFundpunkt.Add("1", 9)
        _Mapping_GenauigkeitFundpunkt.Add("2", 4)
        _Mapping_GenauigkeitFundpunkt.Add("3", 1)
        _Mapping_GenauigkeitFundpunkt.Add("*", 1)

    End Sub


#Region "Arten"

    ''' <summary>
    ''' Returns 0 for a blank code, for a dictionary that is Nothing, and for an unknown code, so
    ''' callers cannot tell these cases apart; a Nothing argument throws at Trim before any check.
    ''' Example: " ab " is looked up as "AB".
    ''' </summary>
    Public Function Get_ID_Art(ByVal Art_Kuerzel_BirdBase As String) As Integer
        If Art_Kuerzel_BirdBase.Trim = "" Then Return 0
        If _Mapping_Arten Is Nothing Then Return 0

        If _Mapping_Arten.ContainsKey(Art_Kuerzel_BirdBase.ToUpper.Trim) = True Then
            Return _Mapping_Arten(Art_Kuerzel_BirdBase.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Linear scan over all keys; an ID of 0 returns "" at once, so a code stored with ID 0 can
    ''' never be found in reverse. With duplicate IDs the first key in enumeration order is
    ''' returned.
    ''' </summary>
    Public Function Get_Art_Kuerzel_BirdBase(ByVal ID_Art As Integer) As String
        If ID_Art = 0 Then Return ""
        If _Mapping_Arten Is Nothing Then Return ""

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_Arten
            If kvp.Value = ID_Art Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "Geschlecht"

    ''' <summary>
    ''' Returning Nothing from a function typed as an enum yields the enum's zero value, so an
    ''' unknown code is indistinguishable from a member whose value is 0, if one exists; a Nothing
    ''' argument throws at ToUpper.
    ''' </summary>
    Public Function Get_ID_Geschlecht(ByVal SEX_ID As String) As clsEnums.eGeschlecht
        If _Mapping_Geschlecht Is Nothing Then Return Nothing

        If _Mapping_Geschlecht.ContainsKey(SEX_ID.ToUpper.Trim) = True Then
            Return _Mapping_Geschlecht(SEX_ID.ToUpper.Trim)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The ContainsValue check and the loop each scan the dictionary, so a known value costs two
    ''' passes; the final "" is reached only if neither finds it.
    ''' </summary>
    Public Function Get_SEX_ID(ByVal ID_Geschlecht As clsEnums.eGeschlecht) As String
        If _Mapping_Geschlecht Is Nothing Then Return ""

        If Not _Mapping_Geschlecht.ContainsValue(ID_Geschlecht) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, clsEnums.eGeschlecht) In _Mapping_Geschlecht
            If kvp.Value = ID_Geschlecht Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "Alter"

    ''' <summary>
    ''' No blank check here: an empty or space-only code is looked up as "", which exists only if a
    ''' stored Kuerzel normalised to "", otherwise the result is 0.
    ''' </summary>
    Public Function Get_ID_Alter(ByVal Alterscode As String) As Integer
        If _Mapping_Alter Is Nothing Then Return 0

        If _Mapping_Alter.ContainsKey(Alterscode.ToUpper.Trim) = True Then
            Return _Mapping_Alter(Alterscode.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reverse lookup by scanning; duplicate keys cannot occur in this map because the loader would
    ''' have thrown, but several codes may still share one ID.
    ''' </summary>
    Public Function Get_Alterscode(ByVal ID_Alter As Integer) As String
        If _Mapping_Alter Is Nothing Then Return ""

        If Not _Mapping_Alter.ContainsValue(ID_Alter) Then
            Return ""
        End If


        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_Alter
            If kvp.Value = ID_Alter Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "BStatCode1"

    ''' <summary>
    ''' Forward lookup with the shared normalisation; for example " x " and "X" return the same ID,
    ''' and an unknown code returns 0.
    ''' </summary>
    Public Function Get_ID_BStatus_1(ByVal BStatCode1 As String) As Integer
        If _Mapping_BStatus1 Is Nothing Then Return 0

        If _Mapping_BStatus1.ContainsKey(BStatCode1.ToUpper.Trim) = True Then
            Return _Mapping_BStatus1(BStatCode1.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the first code mapped to the ID, or "" when no code maps to it.
    ''' </summary>
    Public Function Get_BStatCode1(ByVal ID_BStatus_1 As Integer) As String
        If _Mapping_BStatus1 Is Nothing Then Return ""

        If Not _Mapping_BStatus1.ContainsValue(ID_BStatus_1) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_BStatus1
            If kvp.Value = ID_BStatus_1 Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "BStatCode2"

    ''' <summary>
    ''' Same forward scheme as the first status lookup, applied to the ID_UF=80 list; 0 means not
    ''' found.
    ''' </summary>
    Public Function Get_ID_BStatus_2(ByVal BStatCode2 As String) As Integer
        If _Mapping_BStatus2 Is Nothing Then Return 0

        If _Mapping_BStatus2.ContainsKey(BStatCode2.ToUpper.Trim) = True Then
            Return _Mapping_BStatus2(BStatCode2.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reverse scan of the ID_UF=80 list; the ContainsValue check only returns "" early for IDs
    ''' that are absent.
    ''' </summary>
    Public Function Get_BStatCode2(ByVal ID_BStatus_2 As Integer) As String
        If _Mapping_BStatus2 Is Nothing Then Return ""

        If Not _Mapping_BStatus2.ContainsValue(ID_BStatus_2) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_BStatus2
            If kvp.Value = ID_BStatus_2 Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "BStatCode3"

    ''' <summary>
    ''' Forward lookup over the ID_UF=81 list; a Nothing argument throws at ToUpper rather than
    ''' returning 0.
    ''' </summary>
    Public Function Get_ID_BStatus_3(ByVal BStatCode3 As String) As Integer
        If _Mapping_BStatus3 Is Nothing Then Return 0

        If _Mapping_BStatus3.ContainsKey(BStatCode3.ToUpper.Trim) = True Then
            Return _Mapping_BStatus3(BStatCode3.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' First code holding the ID in the ID_UF=81 list, or "" when none holds it.
    ''' </summary>
    Public Function Get_BStatCode3(ByVal ID_BStatus_3 As Integer) As String
        If _Mapping_BStatus3 Is Nothing Then Return ""

        If Not _Mapping_BStatus3.ContainsValue(ID_BStatus_3) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_BStatus3
            If kvp.Value = ID_BStatus_3 Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "BStatCode4"

    ''' <summary>
    ''' Forward lookup over the ID_UF=82 list with upper-casing and trimming of the input.
    ''' </summary>
    Public Function Get_ID_BStatus_4(ByVal BStatCode4 As String) As Integer
        If _Mapping_BStatus4 Is Nothing Then Return 0

        If _Mapping_BStatus4.ContainsKey(BStatCode4.ToUpper.Trim) = True Then
            Return _Mapping_BStatus4(BStatCode4.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reverse scan of the ID_UF=82 list; where two codes share one ID, only the first enumerated
    ''' is reachable.
    ''' </summary>
    Public Function Get_BStatCode4(ByVal ID_BStatus_4 As Integer) As String
        If _Mapping_BStatus4 Is Nothing Then Return ""

        If Not _Mapping_BStatus4.ContainsValue(ID_BStatus_4) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_BStatus4
            If kvp.Value = ID_BStatus_4 Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "Fundstatus"

    ''' <summary>
    ''' Forward lookup over the ID_UF=85 list; for example "ab " is looked up as "AB" and 0 comes
    ''' back when it is missing.
    ''' </summary>
    Public Function Get_ID_Fundstatus(ByVal FundstatusCode As String) As Integer
        If _Mapping_Fundstatus Is Nothing Then Return 0

        If _Mapping_Fundstatus.ContainsKey(FundstatusCode.ToUpper.Trim) = True Then
            Return _Mapping_Fundstatus(FundstatusCode.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reverse scan of the ID_UF=85 list, returning "" for IDs that no code maps to.
    ''' </summary>
    Public Function Get_FundstatusCode(ByVal ID_Fundstatus As Integer) As String
        If _Mapping_Fundstatus Is Nothing Then Return ""

        If Not _Mapping_Fundstatus.ContainsValue(ID_Fundstatus) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_Fundstatus
            If kvp.Value = ID_Fundstatus Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "Fundzustand"

    ''' <summary>
    ''' Forward lookup over the ID_UF=73 list, normalised like the keys stored by InitMapping.
    ''' </summary>
    Public Function Get_ID_Fundzustand(ByVal FundzustandCode As String) As Integer
        If _Mapping_Fundzustand Is Nothing Then Return 0

        If _Mapping_Fundzustand.ContainsKey(FundzustandCode.ToUpper.Trim) = True Then
            Return _Mapping_Fundzustand(FundzustandCode.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reverse scan of the ID_UF=73 list; an ID shared by several codes yields only one of them.
    ''' </summary>
    Public Function Get_FundzustandCode(ByVal ID_Fundzustand As Integer) As String
        If _Mapping_Fundzustand Is Nothing Then Return ""

        If Not _Mapping_Fundzustand.ContainsValue(ID_Fundzustand) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_Fundzustand
            If kvp.Value = ID_Fundzustand Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "Fundursache"

    ''' <summary>
    ''' Forward lookup over the ID_UF=72 list; input is upper-cased and trimmed to match the stored
    ''' keys.
    ''' </summary>
    Public Function Get_ID_Fundursache(ByVal FundursacheCode As String) As Integer
        If _Mapping_Fundursache Is Nothing Then Return 0

        If _Mapping_Fundursache.ContainsKey(FundursacheCode.ToUpper.Trim) = True Then
            Return _Mapping_Fundursache(FundursacheCode.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reverse scan of the ID_UF=72 list, "" when the ID has no code.
    ''' </summary>
    Public Function Get_FundursacheCode(ByVal ID_Fundursache As Integer) As String
        If _Mapping_Fundursache Is Nothing Then Return ""

        If Not _Mapping_Fundursache.ContainsValue(ID_Fundursache) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_Fundursache
            If kvp.Value = ID_Fundursache Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "Sonderkennzeichen Art"

    ''' <summary>
    ''' Forward lookup over the ID_UF=83 list; 0 is returned both for unknown codes and when the
    ''' dictionary is Nothing.
    ''' </summary>
    Public Function Get_ID_Sonderkennzeichen_Art(ByVal SKArtCode As String) As Integer
        If _Mapping_Sonderkennzeichen_Art Is Nothing Then Return 0

        If _Mapping_Sonderkennzeichen_Art.ContainsKey(SKArtCode.ToUpper.Trim) = True Then
            Return _Mapping_Sonderkennzeichen_Art(SKArtCode.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reverse scan of the ID_UF=83 list, returning the first matching code.
    ''' </summary>
    Public Function Get_SKArtCode(ByVal ID_Sonderkennzeichen_Art As Integer) As String
        If _Mapping_Sonderkennzeichen_Art Is Nothing Then Return ""

        If Not _Mapping_Sonderkennzeichen_Art.ContainsValue(ID_Sonderkennzeichen_Art) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_Sonderkennzeichen_Art
            If kvp.Value = ID_Sonderkennzeichen_Art Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "Sonderkennzeichen Inhalt"

    ''' <summary>
    ''' Forward lookup over the ID_UF=84 list with the shared normalisation.
    ''' </summary>
    Public Function Get_ID_Sonderkennzeichen_Inhalt(ByVal SKInhaltCode As String) As Integer
        If _Mapping_Sonderkennzeichen_Inhalt Is Nothing Then Return 0

        If _Mapping_Sonderkennzeichen_Inhalt.ContainsKey(SKInhaltCode.ToUpper.Trim) = True Then
            Return _Mapping_Sonderkennzeichen_Inhalt(SKInhaltCode.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reverse scan of the ID_UF=84 list; duplicate IDs resolve to the first enumerated code.
    ''' </summary>
    Public Function Get_SKInhaltCode(ByVal ID_Sonderkennzeichen_Inhalt As Integer) As String
        If _Mapping_Sonderkennzeichen_Inhalt Is Nothing Then Return ""

        If Not _Mapping_Sonderkennzeichen_Inhalt.ContainsValue(ID_Sonderkennzeichen_Inhalt) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_Sonderkennzeichen_Inhalt
            If kvp.Value = ID_Sonderkennzeichen_Inhalt Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "VerifikationRing"

    ''' <summary>
    ''' Forward lookup over the ID_UF=86 list; a space-only code trims to "" and matches only a
    ''' stored blank code.
    ''' </summary>
    Public Function Get_ID_VerifikationRing(ByVal VerifikationRingCode As String) As Integer
        If _Mapping_VerifikationRingNummer Is Nothing Then Return 0

        If _Mapping_VerifikationRingNummer.ContainsKey(VerifikationRingCode.ToUpper.Trim) = True Then
            Return _Mapping_VerifikationRingNummer(VerifikationRingCode.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Reverse scan of the ID_UF=86 list, "" when absent.
    ''' </summary>
    Public Function Get_VerifikationRingCode(ByVal ID_VerifikationRing As Integer) As String
        If _Mapping_VerifikationRingNummer Is Nothing Then Return ""

        If Not _Mapping_VerifikationRingNummer.ContainsValue(ID_VerifikationRing) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_VerifikationRingNummer
            If kvp.Value = ID_VerifikationRing Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region


#Region "GenauigkeitDatum"

    ''' <summary>
    ''' Keys are plain strings, so only exact text after trimming matches: " 4 " gives 291, but "04"
    ''' or "4.0" find nothing and give 0.
    ''' </summary>
    Public Function Get_ID_GenauigkeitDatum(ByVal DAG_ID As String) As Integer
        If _Mapping_GenauigkeitDatum Is Nothing Then Return 0

        If _Mapping_GenauigkeitDatum.ContainsKey(DAG_ID.ToUpper.Trim) = True Then
            Return _Mapping_GenauigkeitDatum(DAG_ID.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Inverts the fixed table: any ID from 288 to 297 gives its code, for example 297 gives "10",
    ''' and every other ID gives "".
    ''' </summary>
    Public Function Get_DAG_ID(ByVal ID_GenauigkeitDatum As Integer) As String
        If _Mapping_GenauigkeitDatum Is Nothing Then Return ""

        If Not _Mapping_GenauigkeitDatum.ContainsValue(ID_GenauigkeitDatum) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_GenauigkeitDatum
            If kvp.Value = ID_GenauigkeitDatum Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

#Region "GenauigkeitFundpunkt"

    ''' <summary>
    ''' Traced through the fixed table: "1" gives 9, "2" gives 4, and both "3" and "*" give 1; any
    ''' other code gives 0.
    ''' </summary>
    Public Function Get_ID_Toleranz(ByVal G_ID As String) As Integer
        If _Mapping_GenauigkeitFundpunkt Is Nothing Then Return 0

        If _Mapping_GenauigkeitFundpunkt.ContainsKey(G_ID.ToUpper.Trim) = True Then
            Return _Mapping_GenauigkeitFundpunkt(G_ID.ToUpper.Trim)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Get_G_ID(9) returns "1" and Get_G_ID(4) returns "2"; Get_G_ID(1) returns whichever of "3"
    ''' and "*" comes first in enumeration, so a round trip of "*" may come back as "3".
    ''' </summary>
    Public Function Get_G_ID(ByVal ID_Toleranz As Integer) As String
        If _Mapping_GenauigkeitFundpunkt Is Nothing Then Return ""

        If Not _Mapping_GenauigkeitFundpunkt.ContainsValue(ID_Toleranz) Then
            Return ""
        End If

        For Each kvp As KeyValuePair(Of String, Integer) In _Mapping_GenauigkeitFundpunkt
            If kvp.Value = ID_Toleranz Then Return kvp.Key
        Next

        Return ""
    End Function

#End Region

End Class
