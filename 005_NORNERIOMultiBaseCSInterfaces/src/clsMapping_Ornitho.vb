''' <summary>
''' Translates coded values between Ornitho observation fields and MBCS IDs and display texts, using
''' nine Hashtables filled with fixed entries. The constructor fills every table up front, and each
''' table-backed lookup rebuilds its table first if the field is Nothing. Forward lookups, from an
''' Ornitho code to an MBCS ID or a text, read the table by key with ContainsKey and Item. Reverse
''' lookups, from an MBCS ID or a text to an Ornitho code, confirm the value with ContainsValue and
''' then enumerate entries until one matches. Misses give 0 for Integer results, "0" for the reverse
''' String lookups and "" for detail texts; two further texts come from Select Case blocks rather
''' than tables.
''' </summary>
Public Class clsMapping_Ornitho

    '  -----------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   Hier werden die Wertelisten aufgeführt, die in Wiederholungsfeldern von Ornitho zur Verfügung stehen, also nicht in separaten Tabellen vorliegen
    '   In der Regel mit Key=ID_Art_Ornitho und Value=ID_Art_MBCS

    Private _Mapping_Arten As Hashtable = Nothing
    ''' <summary>
    ''' Ornitho atlas codes of the form "3_n" are the keys and MBCS reproduction IDs are boxed
    ''' Integer values; several codes share one value, so mapping back from an ID is not one-to-one.
    ''' </summary>
    Private _Mapping_Reproduktion As Hashtable = Nothing
    ''' <summary>
    ''' Habitat codes "1_1" to "1_20" are the keys and German habitat texts are the values; the
    ''' texts are the search input of Get_Ornitho_Habitat_ID and the output of
    ''' Get_Detail_Text_Habitat.
    ''' </summary>
    Private _Mapping_Habitat As Hashtable = Nothing
    ''' <summary>
    ''' Codes "4_1" to "4_20" mapped to detail texts; _Mapping_Verhalten and _Mapping_Nachweistyp
    ''' reuse the same "4_n" codes as keys but cover only some of them.
    ''' </summary>
    Private _Mapping_Zusatz As Hashtable = Nothing
    ''' <summary>
    ''' Precision codes "2_1" to "2_5" mapped to MBCS tolerance IDs; "2_1" and "2_2" both hold 1, so
    ''' that ID has two codes.
    ''' </summary>
    Private _Mapping_Toleranz As Hashtable = Nothing
    ''' <summary>
    ''' Short sex codes such as "M" or "FT" mapped to display texts; its lookup trims the argument
    ''' before searching.
    ''' </summary>
    Private _Mapping_Sex As Hashtable = Nothing
    ''' <summary>
    ''' Age codes such as "PULL", "1Y" or "AD" mapped to display texts; its lookup trims the
    ''' argument before searching.
    ''' </summary>
    Private _Mapping_Alter As Hashtable = Nothing

    ''' <summary>
    ''' Only the "4_n" codes that have an MBCS behaviour ID; "4_1" and "4_3" both give 11, and "4_7"
    ''' and "4_17" both give 5.
    ''' </summary>
    Private _Mapping_Verhalten As Hashtable = Nothing
    ''' <summary>
    ''' Holds a single entry, "4_16" to 16, so every other "4_n" code finds nothing here.
    ''' </summary>
    Private _Mapping_Nachweistyp As Hashtable = Nothing





    '  -----------------------------------------------------------------------------------------------------------------------------------------------------------------
    '   Hier werden die Funktionen deklariert, die eine Zuordnung der MBCS_IDs zu OrnithoIDs enthalten
    '   Basis: Excel-Datei

    Public Function Get_Ornitho_Species_ID(ByVal MBCS_ID_Art As Integer) As Integer

        'Prüft, ob MBCS_ID_Art in der Mappingtabelle abgebildet ist und liefert die zugehörige OrnithoSpeciesID zurück

        If (_Mapping_Arten Is Nothing) Then
            ' Shared guard pattern of every table-backed lookup: the constructor has already
            ' filled the field, so Init runs here only if the field is Nothing when the method is
            ' called, and then replaces it with a freshly filled table.
            Init_Mapping_Arten()
        End If

        'Prüfen, ob Value in Table vorhanden ist (ID entspricht MBCS_ID_Art)


        If (MBCS_ID_Art <> 0 AndAlso _Mapping_Arten.ContainsValue(MBCS_ID_Art)) Then

            ' ContainsValue only proves that some entry holds the value and gives no key, so the
            ' enumerator walks the entries to find it. Example: 190 is held by key 6, so the loop
            ' returns 6.
            Dim Arten_Enumerator As System.Collections.IDictionaryEnumerator = _Mapping_Arten.GetEnumerator

            While (Arten_Enumerator.MoveNext)

                ' Current is typed Object and is converted to a DictionaryEntry so that Key and
                ' Value can be read.
                Dim Current_Entry As DictionaryEntry = Arten_Enumerator.Current

                ' Value is an Object, so this comparison is late-bound and relies on Option Strict
                ' Off. Hashtable enumeration follows hash buckets, not the order of the Add calls.
                ' When several keys share a value, the one returned is not fixed by the Init
                ' order. An argument of 0 never reaches this loop, so it yields 0.
                If (Current_Entry.Value = MBCS_ID_Art) Then
                    ' Key is a boxed Integer and is converted to the Integer return type; the
                    ' first matching entry ends the scan.
                    Return (Current_Entry.Key)
                End If

            End While

            ' Reached only if no enumerated entry equals the argument, although ContainsValue
            ' above has already found an equal value.
            Return 0

        Else
            ' Besides MBCS IDs that no key holds, this branch takes 0 because many keys (11, 12,
            ' 13 and more) hold 0; letting 0 through would pair it with whichever of those keys
            ' enumerates first.
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Forward species lookup by direct key access. Example: 6 gives 190 and 55 gives 25742; 11
    ''' gives 0 because its entry holds 0, and 15 also gives 0 because there is no key 15, so the
    ''' two cases look the same to a caller.
    ''' </summary>
    Public Function Get_MBCS_ID_Art(ByVal Ornitho_Species_ID As Integer) As Integer

        'Prüft, ob Ornitho_ID_Art in der Mappingtabelle abgebildet ist und liefert die zugehörige MBCS_ID zurück

        If (_Mapping_Arten Is Nothing) Then
            Init_Mapping_Arten()
        End If

        'Prüfen, ob Key in Table vorhanden ist

        If (_Mapping_Arten.ContainsKey(Ornitho_Species_ID)) Then
            ' Item returns the boxed Integer stored by Init_Mapping_Arten, converted to the
            ' Integer result on return.
            Return _Mapping_Arten.Item(Ornitho_Species_ID)
        Else
            Return 0
        End If

    End Function


    ''' <summary>
    ''' The key match is exact and case-sensitive with no trimming, so "3_5" gives 24 while "3_5 "
    ''' gives 0. Every key in this table also has a label in Get_Detail_Text_Atlas_Code.
    ''' </summary>
    Public Function Get_MBCS_ID_Reproduktion(ByVal Ornitho_Atlas_Code As String) As Integer

        'Prüft, ob Ornitho_Atlas_Code in der Mappingtabelle abgebildet ist und liefert die zugehörige MBCS_ID zurück

        'Init, wenn noch nicht durchgeführt
        If (_Mapping_Reproduktion Is Nothing) Then
            Init_Mapping_Reproduktion()
        End If

        'Prüfen, ob Key in Table vorhanden ist
        If (_Mapping_Reproduktion.ContainsKey(Ornitho_Atlas_Code)) Then
            ' Returns the boxed Integer added in Init_Mapping_Reproduktion, converted to Integer;
            ' no value in this table is 0, so 0 always means the code was not found.
            Return _Mapping_Reproduktion.Item(Ornitho_Atlas_Code)
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Takes a "4_n" code from the same list that Get_Detail_Text_Zusatz labels; only "4_16" yields
    ''' a nonzero ID (16), and every other code, known or not, yields 0.
    ''' </summary>
    Public Function Get_MBCS_ID_Nachweistyp(ByVal Ornitho_Referenz_Zusatz As String) As Integer

        'Prüft, ob Ornitho_Referenz_Zusatz in der Mappingtabelle abgebildet ist und liefert die zugehörige MBCS_ID zurück

        'Init, wenn noch nicht durchgeführt
        If (_Mapping_Nachweistyp Is Nothing) Then
            Init_Mapping_Nachweistyp()
        End If

        'Prüfen, ob Key in Table vorhanden ist
        If (_Mapping_Nachweistyp.ContainsKey(Ornitho_Referenz_Zusatz)) Then
            Return _Mapping_Nachweistyp.Item(Ornitho_Referenz_Zusatz)
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Uses the same "4_n" code space as Zusatz. Example: "4_9" gives 29. Codes without an entry
    ''' here, namely "4_4", "4_5", "4_6", "4_16" and "4_18" to "4_20", return 0 even though they
    ''' have texts.
    ''' </summary>
    Public Function Get_MBCS_ID_Verhalten(ByVal Ornitho_Referenz_Zusatz As String) As Integer

        'Prüft, ob Ornitho_Referenz_Zusatz in der Mappingtabelle abgebildet ist und liefert die zugehörige MBCS_ID zurück

        'Init, wenn noch nicht durchgeführt
        If (_Mapping_Verhalten Is Nothing) Then
            ' The table read here is the same one scanned in reverse by
            ' Get_Ornitho_Code_Verhalten, so both directions change together when an entry
            ' changes.
            Init_Mapping_Verhalten()
        End If

        'Prüfen, ob Key in Table vorhanden ist
        If (_Mapping_Verhalten.ContainsKey(Ornitho_Referenz_Zusatz)) Then
            Return _Mapping_Verhalten.Item(Ornitho_Referenz_Zusatz)
        Else
            Return 0
        End If

    End Function


    ''' <summary>
    ''' Matches the MBCS habitat text against the table values and returns the "1_n" key found.
    ''' Texts are case-sensitive. The return type is String, so the Return 0 lines yield "0".
    ''' </summary>
    Public Function Get_Ornitho_Habitat_ID(ByVal MBCS_Biotop As String) As String

        'Prüft, ob MBCS_Biotop-String in der Mappingtabelle abgebildet ist
        'und liefert die zugehörige OrnithoHabitat-ID zurück

        If (_Mapping_Habitat Is Nothing) Then
            ' Both habitat methods share this table and this guard, so one Init serves the
            ' text-to-code and the code-to-text direction.
            Init_Mapping_Habitat()
        End If

        'Prüfen, ob Value in Table vorhanden ist (Value entspricht MBCS_Biotop-String)

        If (_Mapping_Habitat.ContainsValue(MBCS_Biotop)) Then

            ' ContainsValue above uses exact String equality, so an argument with extra leading or
            ' trailing spaces fails there and the method returns "0" without reaching this loop;
            ' only arguments that already match exactly get here.
            Dim Habitat_Enumerator As System.Collections.IDictionaryEnumerator = _Mapping_Habitat.GetEnumerator

            While (Habitat_Enumerator.MoveNext)

                Dim Current_Entry As DictionaryEntry = Habitat_Enumerator.Current

                ' The comparison is whole-string equality after trimming, so "Grünland" matches
                ' only "1_5" and not "Grünland überschwemmt" ("1_6"). Because the texts are
                ' distinct, at most one key can match.
                If (Current_Entry.Value.ToString.Trim = MBCS_Biotop.Trim) Then
                    ' The key is a String such as "1_10" and is returned unchanged.
                    Return (Current_Entry.Key)
                End If

            End While

            Return 0

        Else
            Return 0
        End If


    End Function

    ''' <summary>
    ''' Forward habitat lookup: "1_9" gives "Mais / Maisstoppel". The argument is not trimmed, so
    ''' the code must match a key exactly, while the stored text is returned trimmed.
    ''' </summary>
    Public Function Get_Detail_Text_Habitat(ByVal Ornitho_Resting_Habitat As String) As String

        'Prüft, ob Ornitho_Habitat_ID in der Mappingtabelle abgebildet ist und liefert das zugehörige Value zurück

        If (_Mapping_Habitat Is Nothing) Then
            Init_Mapping_Habitat()
        End If

        'Prüfen, ob Key in Table vorhanden ist

        If (_Mapping_Habitat.ContainsKey(Ornitho_Resting_Habitat)) Then

            ' Item returns Object, so ToString is needed before Trim can be applied.
            Return (_Mapping_Habitat.Item(Ornitho_Resting_Habitat)).ToString.Trim

        Else
            ' An empty string marks an unknown code here, unlike the "0" that the reverse habitat
            ' lookup gives for an unknown text.
            Return ""
        End If


    End Function

    ''' <summary>
    ''' Reverse of Get_MBCS_ID_Toleranz. The IDs 2, 3 and 9 each have one key ("2_3", "2_4", "2_5");
    ''' 1 is held by both "2_1" and "2_2", and the code returned for it depends on enumeration.
    ''' Unknown IDs give "0" through the String return type.
    ''' </summary>
    Public Function Get_Ornitho_ID_Genauigkeit(ByVal MBCS_ID_Toleranz As Integer) As String

        'Prüft, ob MBCS_Toleranz_ID in der Mappingtabelle abgebildet ist
        'und liefert die zugehörige OrnithoID zurück

        If (_Mapping_Toleranz Is Nothing) Then
            ' Shares the table with Get_MBCS_ID_Toleranz; an entry changed in
            ' Init_Mapping_Toleranz affects both directions.
            Init_Mapping_Toleranz()
        End If

        'Prüfen, ob Value in Table vorhanden ist (Value entspricht MBCS_Toleranz)

        If (_Mapping_Toleranz.ContainsValue(MBCS_ID_Toleranz)) Then

            Dim Toleranz_Enumerator As System.Collections.IDictionaryEnumerator = _Mapping_Toleranz.GetEnumerator

            ' Visits entries until the first whose value equals the argument, using the same
            ' late-bound comparison as the species lookup.
            While (Toleranz_Enumerator.MoveNext)

                Dim Current_Entry As DictionaryEntry = Toleranz_Enumerator.Current

                If (Current_Entry.Value = MBCS_ID_Toleranz) Then
                    ' The key returned is a String such as "2_4", passed back unchanged.
                    Return (Current_Entry.Key)
                End If

            End While

            Return 0

        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Reverse of Get_MBCS_ID_Reproduktion. Example: 9 gives "3_0". Three IDs have two codes each:
    ''' 34 ("3_15", "3_16"), 31 ("3_12", "3_17") and 33 ("3_14", "3_18"); for them the code returned
    ''' depends on enumeration. Unmapped IDs, including 0, give "0".
    ''' </summary>
    Public Function Get_Ornitho_Atlas_Code(ByVal MBCS_ID_Reproduktion As Integer) As String

        'Prüft, ob MBCS_Reproduktion_ID in der Mappingtabelle abgebildet ist
        'und liefert den zugehörigen Ornitho-Atlas-Code zurück

        If (_Mapping_Reproduktion Is Nothing) Then
            Init_Mapping_Reproduktion()
        End If

        'Prüfen, ob Value in Table vorhanden ist (Value entspricht MBCS_Reproduktion)

        If (_Mapping_Reproduktion.ContainsValue(MBCS_ID_Reproduktion)) Then

            ' The scan is needed because the MBCS ID is a value, not a key; ContainsValue has
            ' already established that at least one entry matches.
            Dim Reproduktion_Enumerator As System.Collections.IDictionaryEnumerator = _Mapping_Reproduktion.GetEnumerator

            While (Reproduktion_Enumerator.MoveNext)

                Dim Current_Entry As DictionaryEntry = Reproduktion_Enumerator.Current

                If (Current_Entry.Value = MBCS_ID_Reproduktion) Then
                    Return (Current_Entry.Key)
                End If

            End While

            Return 0

        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Reverse of Get_MBCS_ID_Verhalten. Example: 22 gives "4_8". ID 11 can come back as "4_1" or
    ''' "4_3", and 5 as "4_7" or "4_17", depending on enumeration; unmapped IDs give "0".
    ''' </summary>
    Public Function Get_Ornitho_Code_Verhalten(ByVal MBCS_ID_Verhalten As Integer) As String

        'Prüft, ob MBCS_Verhalten_ID in der Mappingtabelle abgebildet ist
        'und liefert den zugehörigen Ornitho-Code zurück

        If (_Mapping_Verhalten Is Nothing) Then
            Init_Mapping_Verhalten()
        End If

        'Prüfen, ob Value in Table vorhanden ist (Value entspricht MBCS_Verhalten)

        If (_Mapping_Verhalten.ContainsValue(MBCS_ID_Verhalten)) Then

            ' Same scan pattern as the other reverse lookups: the first entry whose value equals
            ' the ID supplies the "4_n" code.
            Dim Verhalten_Enumerator As System.Collections.IDictionaryEnumerator = _Mapping_Verhalten.GetEnumerator

            While (Verhalten_Enumerator.MoveNext)

                Dim Current_Entry As DictionaryEntry = Verhalten_Enumerator.Current

                If (Current_Entry.Value = MBCS_ID_Verhalten) Then
                    Return (Current_Entry.Key)
                End If

            End While

            Return 0

        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' The table has one entry, so only 16 is found and returns "4_16"; every other ID returns "0".
    ''' </summary>
    Public Function Get_Ornitho_Code_Nachweistyp(ByVal MBCS_ID_Nachweistyp As Integer) As String

        'Prüft, ob MBCS_Nachweistyp_ID in der Mappingtabelle abgebildet ist
        'und liefert den zugehörigen Ornitho-Code zurück

        If (_Mapping_Nachweistyp Is Nothing) Then
            Init_Mapping_Nachweistyp()
        End If

        'Prüfen, ob Value in Table vorhanden ist (Value entspricht MBCS_Nachweistyp)

        If (_Mapping_Nachweistyp.ContainsValue(MBCS_ID_Nachweistyp)) Then

            ' With a single entry this loop finishes after one step once ContainsValue has
            ' succeeded.
            Dim Nachweistyp_Enumerator As System.Collections.IDictionaryEnumerator = _Mapping_Nachweistyp.GetEnumerator

            While (Nachweistyp_Enumerator.MoveNext)

                Dim Current_Entry As DictionaryEntry = Nachweistyp_Enumerator.Current

                If (Current_Entry.Value = MBCS_ID_Nachweistyp) Then
                    Return (Current_Entry.Key)
                End If

            End While

            Return 0

        Else
            Return 0
        End If

    End Function






    ''' <summary>
    ''' Forward precision lookup: "2_4" gives 3 and "2_5" gives 9. The match is exact and
    ''' case-sensitive with no trimming, and a miss returns 0; no entry holds 0, so 0 always means
    ''' not found.
    ''' </summary>
    Public Function Get_MBCS_ID_Toleranz(ByVal Ornitho_Precision As String) As Integer

        'Prüft, ob Ornitho_Precision in der Mappingtabelle abgebildet ist und liefert die zugehörige MBCS_ID zurück

        'Init, wenn noch nicht durchgeführt
        If (_Mapping_Toleranz Is Nothing) Then
            Init_Mapping_Toleranz()
        End If

        'Prüfen, ob Key in Table vorhanden ist
        If (_Mapping_Toleranz.ContainsKey(Ornitho_Precision)) Then
            Return _Mapping_Toleranz.Item(Ornitho_Precision)
        Else
            Return 0
        End If


    End Function


    ''' <summary>
    ''' Trims the argument before the lookup, so " M " gives "männlich", but case still matters: "m"
    ''' returns "". The argument must not be Nothing, because Trim is called on it directly.
    ''' </summary>
    Public Function Get_Detail_Text_Sex(ByVal Ornitho_Referenz_Sex As String) As String

        If (_Mapping_Sex Is Nothing) Then
            Init_Mapping_Sex()
        End If

        'Prüfen, ob Key in Table vorhanden ist
        If (_Mapping_Sex.ContainsKey(Ornitho_Referenz_Sex.Trim)) Then
            ' The trimmed argument is the same key that ContainsKey confirmed, so Item finds the
            ' text.
            Return _Mapping_Sex.Item(Ornitho_Referenz_Sex.Trim)
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Works like Get_Detail_Text_Sex with the age table: " 1Y" gives "1. KJ / diesjährig", "1y"
    ''' gives "", and a Nothing argument fails at Trim.
    ''' </summary>
    Public Function Get_Detail_Text_Alter(ByVal Ornitho_Referenz_Alter As String) As String

        If (_Mapping_Alter Is Nothing) Then
            Init_Mapping_Alter()
        End If

        'Prüfen, ob Key in Table vorhanden ist
        If (_Mapping_Alter.ContainsKey(Ornitho_Referenz_Alter.Trim)) Then
            Return _Mapping_Alter.Item(Ornitho_Referenz_Alter.Trim)
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Trims the argument and returns the text for any "4_1" to "4_20" code, for example "4_16"
    ''' gives "Totfund / Rupfung". This is the only table covering all twenty "4_n" codes, so a code
    ''' can have a text here and still have no ID in Verhalten or Nachweistyp.
    ''' </summary>
    Public Function Get_Detail_Text_Zusatz(ByVal Ornitho_Referenz_Zusatz As String) As String

        If (_Mapping_Zusatz Is Nothing) Then
            Init_Mapping_Zusatz()
        End If

        'Prüfen, ob Key in Table vorhanden ist
        If (_Mapping_Zusatz.ContainsKey(Ornitho_Referenz_Zusatz.Trim)) Then
            Return _Mapping_Zusatz.Item(Ornitho_Referenz_Zusatz.Trim)
        Else
            Return ""
        End If

    End Function


    ''' <summary>
    ''' Builds all nine tables at once, so later lookups find their field filled. The call order
    ''' does not matter, since each Init writes only its own field; any exception from Add, such as
    ''' a repeated key, surfaces here and stops the object from being constructed.
    ''' </summary>
    Public Sub New()

        'Mappings aktualisieren
        Init_Mapping_Arten()
        Init_Mapping_Reproduktion()
        Init_Mapping_Habitat()
        Init_Mapping_Toleranz()
        Init_Mapping_Sex()
        Init_Mapping_Alter()
        Init_Mapping_Zusatz()

        Init_Mapping_Verhalten()
        Init_Mapping_Nachweistyp()


    End Sub

    Private Sub Init_Mapping_Sex()

        ' A Hashtable created without a comparer compares String keys with String.Equals, which is
        ' ordinal and case-sensitive; this is what makes the sex, age and code lookups
        ' case-sensitive.
        _Mapping_Sex = New Hashtable


        ' Hashtable.Add throws ArgumentException for a key already present, so every code may
        ' appear only once within an Init method; this holds for all the Init methods below.
        _Mapping_Sex.Add("U", "Geschlecht unbekannt")
        _Mapping_Sex.Add("M", "männlich")
        _Mapping_Sex.Add("F", "weiblich")
        _Mapping_Sex.Add("FT", "weibchenfarbig")

    End Sub

    Private Sub Init_Mapping_Alter()

        ' The key "U" also appears in _Mapping_Sex; the tables are separate objects, so each
        ' lookup returns its own text for it.
        _Mapping_Alter = New Hashtable


        _Mapping_Alter.Add("U", "Alter unbekannt")
        _Mapping_Alter.Add("PULL", "pullus / nicht-flügge")
        _Mapping_Alter.Add("1Y", "1. KJ / diesjährig")
        _Mapping_Alter.Add("2Y", "2. KJ / vorjährig")
        _Mapping_Alter.Add("3Y", "3. KJ")
        _Mapping_Alter.Add("4Y", "4. KJ")
        _Mapping_Alter.Add("5Y", "5. KJ")
        _Mapping_Alter.Add("IMM", "immatur")
        _Mapping_Alter.Add("AD", "adult")

    End Sub

    Private Sub Init_Mapping_Toleranz()

        ' The values are boxed Integers, which the reverse lookup compares with its Integer
        ' argument and the forward lookup converts back on return.
        _Mapping_Toleranz = New Hashtable


        ' The keys are the same five codes that Get_Detail_Text_Toleranz labels with distance
        ' ranges, so a code found here also has a text there.
        _Mapping_Toleranz.Add("2_1", 1)
        _Mapping_Toleranz.Add("2_2", 1)
        _Mapping_Toleranz.Add("2_3", 2)
        _Mapping_Toleranz.Add("2_4", 3)
        _Mapping_Toleranz.Add("2_5", 9)

    End Sub

    Private Sub Init_Mapping_Habitat()

        ' The texts act as lookup keys for Get_Ornitho_Habitat_ID, so they must stay distinct; two
        ' keys with the same text would make the reverse lookup depend on enumeration order.
        _Mapping_Habitat = New Hashtable


        'Info: Wertefolge entspricht der Excel-Liste, nicht der Reihenfolge in MBCS

        _Mapping_Habitat.Add("1_1", "Brache (kein Ackerbrache)")
        _Mapping_Habitat.Add("1_2", "Buhnenfeld")
        _Mapping_Habitat.Add("1_3", "Getreidestoppel")
        _Mapping_Habitat.Add("1_4", "Gewässer")
        _Mapping_Habitat.Add("1_5", "Grünland")
        _Mapping_Habitat.Add("1_6", "Grünland überschwemmt")
        _Mapping_Habitat.Add("1_7", "Kartoffeln / Kartoffelstoppel")
        _Mapping_Habitat.Add("1_8", "Kleegras")
        _Mapping_Habitat.Add("1_9", "Mais / Maisstoppel")
        _Mapping_Habitat.Add("1_10", "Raps / Rapsstoppel")
        _Mapping_Habitat.Add("1_11", "Sommergetreide")
        _Mapping_Habitat.Add("1_12", "Rüben / Rübenstoppel")
        _Mapping_Habitat.Add("1_13", "Salzwiese")
        _Mapping_Habitat.Add("1_14", "Schwarzacker")
        _Mapping_Habitat.Add("1_15", "Watt / Windwatt")
        _Mapping_Habitat.Add("1_16", "Wintergetreide")
        _Mapping_Habitat.Add("1_17", "Sonstiges")
        _Mapping_Habitat.Add("1_18", "Acker überschwemmt")
        _Mapping_Habitat.Add("1_19", "Ackerbrache")
        _Mapping_Habitat.Add("1_20", "Stoppelacker (nicht definiert)")


    End Sub


    Private Sub Init_Mapping_Zusatz()

        _Mapping_Zusatz = New Hashtable


        'Info: Wertefolge entspricht der Excel-Liste, nicht der Reihenfolge in MBCS

        _Mapping_Zusatz.Add("4_1", "rastend / ruhend")
        ' Keys run from "4_1" to "4_20" without gaps; _Mapping_Verhalten and _Mapping_Nachweistyp
        ' use subsets of these codes.
        _Mapping_Zusatz.Add("4_2", "Nahrung suchend")
        _Mapping_Zusatz.Add("4_3", "Schlaf- / Sammelplatz")
        _Mapping_Zusatz.Add("4_4", "Mauserplatz")
        _Mapping_Zusatz.Add("4_5", "Flug zum / vom Schlafplatz")
        _Mapping_Zusatz.Add("4_6", "Flug ins Nahrungsgebiet")
        _Mapping_Zusatz.Add("4_7", "überfliegend (kein / nicht sicherer Zug)")
        _Mapping_Zusatz.Add("4_8", "N ziehend")
        _Mapping_Zusatz.Add("4_9", "NO ziehend")
        _Mapping_Zusatz.Add("4_10", "O ziehend")
        _Mapping_Zusatz.Add("4_11", "SO ziehend")
        _Mapping_Zusatz.Add("4_12", "S ziehend")
        _Mapping_Zusatz.Add("4_13", "SW ziehend")
        _Mapping_Zusatz.Add("4_14", "W ziehend")
        _Mapping_Zusatz.Add("4_15", "NW ziehend")
        _Mapping_Zusatz.Add("4_16", "Totfund / Rupfung")
        _Mapping_Zusatz.Add("4_17", "ziehend (ohne Richtungsangabe)")
        _Mapping_Zusatz.Add("4_18", "Fang zur Beringung")
        _Mapping_Zusatz.Add("4_19", "Nesterzählung")
        _Mapping_Zusatz.Add("4_20", "Gesang")


    End Sub

    ''' <summary>
    ''' Not table-backed and needs no initialisation. Example: "2_3" gives "100–500 m". Select Case
    ''' on strings compares exactly, so a code with surrounding spaces or any unknown code falls to
    ''' Case Else and gives "".
    ''' </summary>
    Public Function Get_Detail_Text_Toleranz(ByVal Ornitho_Toleranz_Code As String) As String

        'Prüft, ob Ornitho_Toleranz_Code bekannt ist und liefert den zugehörigen Detailtext zurück

        Select Case Ornitho_Toleranz_Code

            Case "2_1"
                Return "< 10 m"
            Case "2_2"
                Return "10–100 m"
            Case "2_3"
                Return "100–500 m"
            Case "2_4"
                Return "500–1000 m"
            Case "2_5"
                Return "> 1000 m"
            Case Else
                Return ""
        End Select

    End Function










    ''' <summary>
    ''' Labels exactly the code set that _Mapping_Reproduktion uses as keys. Example: "3_12" gives
    ''' "C11a" and "3_17" gives "C11b", two codes that share MBCS ID 31 in that table. Unknown codes
    ''' give "".
    ''' </summary>
    Public Function Get_Detail_Text_Atlas_Code(ByVal Ornitho_Atlas_Code As String) As String

        'Prüft, ob Ornitho_Atlas-Code bekannt ist und liefert den zugehörigen Detailtext zurück

        Select Case Ornitho_Atlas_Code

            ' "3_0" yields the text "0", a real label and not an empty result, so callers should
            ' test for "" rather than "0" to detect unknown codes here.
            Case "3_0"
                Return "0"
            Case "3_1"
                Return "A0"
            Case "3_2"
                Return "A1"
            Case "3_3"
                Return "A2"
            Case "3_4"
                Return "B3"
            Case "3_5"
                Return "B4"
            Case "3_6"
                Return "B5"
            Case "3_7"
                Return "B6"
            Case "3_8"
                Return "B7"
            Case "3_9"
                Return "B8"
            Case "3_10"
                Return "B9"
            Case "3_11"
                Return "C10"
            Case "3_12"
                Return "C11a"
            Case "3_13"
                Return "C12"
            Case "3_14"
                Return "C13a"
            Case "3_15"
                Return "C14a"
            Case "3_16"
                Return "C14b"
            Case "3_17"
                Return "C11b"
            Case "3_18"
                Return "C13b"
            Case "3_19"
                Return "C15"
            Case "3_20"
                Return "C16"
            ' The codes jump from "3_20" to "3_30", "3_40", "3_50" and "3_99"; any code in these
            ' gaps, such as "3_21", falls to Case Else.
            Case "3_30"
                Return "A"
            Case "3_40"
                Return "B"
            Case "3_50"
                Return "C"
            Case "3_99"
                Return "E99"
            Case Else
                Return ""
        End Select

    End Function

    Private Sub Init_Mapping_Nachweistyp()

        ' Adding more "4_n" codes here would let Get_MBCS_ID_Nachweistyp and
        ' Get_Ornitho_Code_Nachweistyp resolve them; keys must be unique, and a value repeated
        ' across keys would make the reverse lookup depend on enumeration order.
        _Mapping_Nachweistyp = New Hashtable


        'Info: Wertefolge entspricht der Excel-Liste, nicht der Reihenfolge in MBCS

        _Mapping_Nachweistyp.Add("4_16", 16)


    End Sub

    Private Sub Init_Mapping_Verhalten()

        ' Values repeat across keys in this table, so Get_Ornitho_Code_Verhalten cannot recover
        ' the exact code for every ID.
        _Mapping_Verhalten = New Hashtable


        'Info: Wertefolge entspricht der Excel-Liste, nicht der Reihenfolge in MBCS

        _Mapping_Verhalten.Add("4_1", 11)
        _Mapping_Verhalten.Add("4_2", 8)
        _Mapping_Verhalten.Add("4_3", 11)
        _Mapping_Verhalten.Add("4_7", 5)
        ' The eight codes "4_8" to "4_15" map to 22, 29, 28, 27, 26, 25, 24 and 23, each used
        ' once, so these IDs map back to a single code.
        _Mapping_Verhalten.Add("4_8", 22)
        _Mapping_Verhalten.Add("4_9", 29)
        _Mapping_Verhalten.Add("4_10", 28)
        _Mapping_Verhalten.Add("4_11", 27)
        _Mapping_Verhalten.Add("4_12", 26)
        _Mapping_Verhalten.Add("4_13", 25)
        _Mapping_Verhalten.Add("4_14", 24)
        _Mapping_Verhalten.Add("4_15", 23)
        _Mapping_Verhalten.Add("4_17", 5)

    End Sub

    Private Sub Init_Mapping_Reproduktion()

        ' Every key added here has a matching case in Get_Detail_Text_Atlas_Code; keeping the two
        ' in step means every forward result also has a label.
        _Mapping_Reproduktion = New Hashtable


        'Info: Wertefolge entspricht der Excel-Liste, nicht der Reihenfolge in MBCS

        _Mapping_Reproduktion.Add("3_0", 9)
        _Mapping_Reproduktion.Add("3_1", 1)
        _Mapping_Reproduktion.Add("3_2", 21)
        _Mapping_Reproduktion.Add("3_3", 22)
        _Mapping_Reproduktion.Add("3_4", 23)
        _Mapping_Reproduktion.Add("3_5", 24)
        _Mapping_Reproduktion.Add("3_6", 25)
        _Mapping_Reproduktion.Add("3_7", 26)
        _Mapping_Reproduktion.Add("3_8", 27)
        _Mapping_Reproduktion.Add("3_9", 28)
        _Mapping_Reproduktion.Add("3_10", 29)
        _Mapping_Reproduktion.Add("3_11", 30)
        _Mapping_Reproduktion.Add("3_12", 31)
        _Mapping_Reproduktion.Add("3_13", 32)
        _Mapping_Reproduktion.Add("3_14", 33)
        _Mapping_Reproduktion.Add("3_15", 34)
        ' "3_16" repeats the 34 of "3_15", as "3_17" repeats 31 and "3_18" repeats 33, so these
        ' three MBCS IDs each have two codes.
        _Mapping_Reproduktion.Add("3_16", 34)
        _Mapping_Reproduktion.Add("3_17", 31)
        _Mapping_Reproduktion.Add("3_18", 33)
        _Mapping_Reproduktion.Add("3_19", 35)
        _Mapping_Reproduktion.Add("3_20", 36)
        _Mapping_Reproduktion.Add("3_30", 2)
        _Mapping_Reproduktion.Add("3_40", 3)
        _Mapping_Reproduktion.Add("3_50", 4)
        _Mapping_Reproduktion.Add("3_99", 20)

    End Sub

    Private Sub Init_Mapping_Arten()

        ' Keys are Ornitho species IDs and values are MBCS IDs. Many keys hold 0: Get_MBCS_ID_Art
        ' returns 0 for them just as for unknown keys, and Get_Ornitho_Species_ID never maps back
        ' to them. Keys rise with gaps (no 15, 18 or 26), and a missing key also gives 0.
        _Mapping_Arten = New Hashtable

        _Mapping_Arten.Add(1, 183)
        _Mapping_Arten.Add(2, 184)
        _Mapping_Arten.Add(3, 185)
        _Mapping_Arten.Add(4, 186)
        _Mapping_Arten.Add(5, 187)
        _Mapping_Arten.Add(6, 190)
        _Mapping_Arten.Add(7, 191)
        _Mapping_Arten.Add(8, 188)
        _Mapping_Arten.Add(9, 189)
        _Mapping_Arten.Add(10, 192)
        ' First of the entries holding 0; such rows keep the key in the table without a usable
        ' MBCS ID.
        _Mapping_Arten.Add(11, 0)
        _Mapping_Arten.Add(12, 0)
        _Mapping_Arten.Add(13, 0)
        _Mapping_Arten.Add(14, 193)
        _Mapping_Arten.Add(16, 0)
        _Mapping_Arten.Add(17, 0)
        _Mapping_Arten.Add(19, 194)
        _Mapping_Arten.Add(20, 198)
        _Mapping_Arten.Add(21, 0)
        _Mapping_Arten.Add(22, 0)
        _Mapping_Arten.Add(23, 195)
        _Mapping_Arten.Add(24, 196)
        _Mapping_Arten.Add(25, 0)
        _Mapping_Arten.Add(27, 197)
        _Mapping_Arten.Add(28, 0)
        _Mapping_Arten.Add(29, 206)
        _Mapping_Arten.Add(30, 207)
        _Mapping_Arten.Add(31, 202)
        _Mapping_Arten.Add(32, 203)
        _Mapping_Arten.Add(33, 0)
        _Mapping_Arten.Add(34, 204)
        _Mapping_Arten.Add(35, 0)
        _Mapping_Arten.Add(36, 201)
        _Mapping_Arten.Add(37, 200)
        _Mapping_Arten.Add(38, 199)
        _Mapping_Arten.Add(39, 209)
        _Mapping_Arten.Add(41, 208)
        _Mapping_Arten.Add(42, 211)
        _Mapping_Arten.Add(43, 0)
        _Mapping_Arten.Add(44, 210)
        _Mapping_Arten.Add(45, 0)
        _Mapping_Arten.Add(46, 0)
        _Mapping_Arten.Add(48, 0)
        _Mapping_Arten.Add(49, 0)
        _Mapping_Arten.Add(50, 0)
        _Mapping_Arten.Add(51, 0)
        _Mapping_Arten.Add(52, 215)
        _Mapping_Arten.Add(53, 0)
        _Mapping_Arten.Add(54, 213)
        ' Values need not lie near the other IDs: 55 maps to 25742, and the reverse lookup finds
        ' it like any other value.
        _Mapping_Arten.Add(55, 25742)
        _Mapping_Arten.Add(57, 0)
        _Mapping_Arten.Add(58, 224)
        _Mapping_Arten.Add(59, 0)
        _Mapping_Arten.Add(60, 222)
        _Mapping_Arten.Add(61, 220)
        _Mapping_Arten.Add(62, 221)
        _Mapping_Arten.Add(63, 216)
        _Mapping_Arten.Add(64, 217)
        _Mapping_Arten.Add(65, 219)
        _Mapping_Arten.Add(66, 218)
        _Mapping_Arten.Add(67, 0)
        _Mapping_Arten.Add(68, 1042866)
        _Mapping_Arten.Add(69, 223)
        _Mapping_Arten.Add(70, 227)
        _Mapping_Arten.Add(71, 226)
        _Mapping_Arten.Add(72, 0)
        _Mapping_Arten.Add(73, 229)
        _Mapping_Arten.Add(74, 0)
        _Mapping_Arten.Add(75, 0)
        _Mapping_Arten.Add(77, 231)
        _Mapping_Arten.Add(78, 0)
        _Mapping_Arten.Add(79, 0)
        _Mapping_Arten.Add(80, 0)
        _Mapping_Arten.Add(81, 0)
        _Mapping_Arten.Add(82, 232)
        _Mapping_Arten.Add(83, 0)
        _Mapping_Arten.Add(84, 0)
        _Mapping_Arten.Add(86, 238)
        _Mapping_Arten.Add(87, 0)
        _Mapping_Arten.Add(89, 0)
        _Mapping_Arten.Add(90, 0)
        _Mapping_Arten.Add(91, 0)
        _Mapping_Arten.Add(92, 240)
        _Mapping_Arten.Add(93, 0)
        _Mapping_Arten.Add(94, 237)
        _Mapping_Arten.Add(96, 0)
        _Mapping_Arten.Add(97, 0)
        _Mapping_Arten.Add(98, 0)
        _Mapping_Arten.Add(99, 1000002)
        _Mapping_Arten.Add(100, 0)
        _Mapping_Arten.Add(101, 239)
        _Mapping_Arten.Add(102, 1028921)
        _Mapping_Arten.Add(105, 1028920)
        _Mapping_Arten.Add(106, 235)
        _Mapping_Arten.Add(107, 0)
        _Mapping_Arten.Add(108, 1028923)
        _Mapping_Arten.Add(109, 234)
        _Mapping_Arten.Add(110, 233)
        _Mapping_Arten.Add(111, 236)
        _Mapping_Arten.Add(112, 241)
        _Mapping_Arten.Add(114, 0)
        _Mapping_Arten.Add(115, 242)
        _Mapping_Arten.Add(116, 0)
        _Mapping_Arten.Add(118, 243)
        _Mapping_Arten.Add(119, 245)
        _Mapping_Arten.Add(120, 1028919)
        _Mapping_Arten.Add(121, 244)
        _Mapping_Arten.Add(123, 246)
        _Mapping_Arten.Add(124, 0)
        _Mapping_Arten.Add(126, 254)
        _Mapping_Arten.Add(127, 0)
        _Mapping_Arten.Add(128, 253)
        _Mapping_Arten.Add(129, 250)
        _Mapping_Arten.Add(130, 249)
        _Mapping_Arten.Add(131, 247)
        _Mapping_Arten.Add(132, 248)
        _Mapping_Arten.Add(133, 251)
        _Mapping_Arten.Add(134, 252)
        _Mapping_Arten.Add(135, 0)
        _Mapping_Arten.Add(136, 258)
        _Mapping_Arten.Add(137, 1028647)
        _Mapping_Arten.Add(139, 1028922)
        _Mapping_Arten.Add(140, 0)
        _Mapping_Arten.Add(141, 257)
        _Mapping_Arten.Add(142, 256)
        _Mapping_Arten.Add(143, 0)
        _Mapping_Arten.Add(144, 259)
        _Mapping_Arten.Add(145, 262)
        _Mapping_Arten.Add(146, 261)
        _Mapping_Arten.Add(147, 272)
        _Mapping_Arten.Add(148, 273)
        _Mapping_Arten.Add(149, 275)
        _Mapping_Arten.Add(150, 274)
        _Mapping_Arten.Add(151, 276)
        _Mapping_Arten.Add(152, 0)
        _Mapping_Arten.Add(153, 0)
        _Mapping_Arten.Add(154, 280)
        _Mapping_Arten.Add(155, 5003)
        _Mapping_Arten.Add(156, 278)
        _Mapping_Arten.Add(157, 277)
        _Mapping_Arten.Add(158, 263)
        _Mapping_Arten.Add(159, 266)
        _Mapping_Arten.Add(160, 265)
        _Mapping_Arten.Add(161, 264)
        _Mapping_Arten.Add(162, 0)
        _Mapping_Arten.Add(163, 269)
        _Mapping_Arten.Add(164, 270)
        _Mapping_Arten.Add(165, 271)
        _Mapping_Arten.Add(166, 268)
        _Mapping_Arten.Add(167, 0)
        _Mapping_Arten.Add(168, 267)
        _Mapping_Arten.Add(169, 282)
        _Mapping_Arten.Add(170, 0)
        _Mapping_Arten.Add(171, 288)
        _Mapping_Arten.Add(172, 289)
        _Mapping_Arten.Add(173, 290)
        _Mapping_Arten.Add(174, 287)
        _Mapping_Arten.Add(175, 0)
        _Mapping_Arten.Add(176, 286)
        _Mapping_Arten.Add(177, 285)
        _Mapping_Arten.Add(178, 283)
        _Mapping_Arten.Add(179, 284)
        _Mapping_Arten.Add(181, 293)
        _Mapping_Arten.Add(182, 292)
        _Mapping_Arten.Add(183, 0)
        _Mapping_Arten.Add(184, 0)
        _Mapping_Arten.Add(185, 0)
        _Mapping_Arten.Add(186, 1000003)
        _Mapping_Arten.Add(187, 0)
        _Mapping_Arten.Add(188, 294)
        _Mapping_Arten.Add(189, 295)
        _Mapping_Arten.Add(190, 296)
        _Mapping_Arten.Add(192, 0)
        _Mapping_Arten.Add(193, 304)
        _Mapping_Arten.Add(194, 0)
        _Mapping_Arten.Add(195, 0)
        _Mapping_Arten.Add(196, 297)
        _Mapping_Arten.Add(197, 301)
        _Mapping_Arten.Add(198, 299)
        _Mapping_Arten.Add(199, 300)
        _Mapping_Arten.Add(200, 298)
        _Mapping_Arten.Add(202, 302)
        _Mapping_Arten.Add(203, 0)
        _Mapping_Arten.Add(204, 0)
        _Mapping_Arten.Add(205, 303)
        _Mapping_Arten.Add(206, 305)
        _Mapping_Arten.Add(207, 307)
        _Mapping_Arten.Add(209, 308)
        _Mapping_Arten.Add(210, 0)
        _Mapping_Arten.Add(211, 0)
        _Mapping_Arten.Add(213, 323)
        _Mapping_Arten.Add(215, 320)
        _Mapping_Arten.Add(216, 319)
        _Mapping_Arten.Add(217, 316)
        _Mapping_Arten.Add(218, 315)
        _Mapping_Arten.Add(219, 317)
        _Mapping_Arten.Add(221, 318)
        _Mapping_Arten.Add(222, 342)
        _Mapping_Arten.Add(224, 343)
        _Mapping_Arten.Add(225, 340)
        _Mapping_Arten.Add(226, 341)
        _Mapping_Arten.Add(227, 344)
        _Mapping_Arten.Add(228, 345)
        _Mapping_Arten.Add(229, 346)
        _Mapping_Arten.Add(230, 347)
        _Mapping_Arten.Add(231, 348)
        _Mapping_Arten.Add(232, 349)
        _Mapping_Arten.Add(233, 351)
        _Mapping_Arten.Add(234, 1043568)
        _Mapping_Arten.Add(235, 350)
        _Mapping_Arten.Add(236, 352)
        _Mapping_Arten.Add(237, 337)
        _Mapping_Arten.Add(238, 336)
        _Mapping_Arten.Add(239, 335)
        _Mapping_Arten.Add(240, 339)
        _Mapping_Arten.Add(241, 325)
        _Mapping_Arten.Add(242, 324)
        _Mapping_Arten.Add(243, 326)
        _Mapping_Arten.Add(244, 327)
        _Mapping_Arten.Add(245, 328)
        _Mapping_Arten.Add(246, 0)
        _Mapping_Arten.Add(247, 329)
        _Mapping_Arten.Add(248, 0)
        _Mapping_Arten.Add(249, 331)
        _Mapping_Arten.Add(250, 330)
        _Mapping_Arten.Add(251, 332)
        _Mapping_Arten.Add(252, 333)
        _Mapping_Arten.Add(253, 334)
        _Mapping_Arten.Add(254, 309)
        _Mapping_Arten.Add(255, 310)
        _Mapping_Arten.Add(256, 354)
        _Mapping_Arten.Add(257, 353)
        _Mapping_Arten.Add(258, 0)
        _Mapping_Arten.Add(259, 311)
        _Mapping_Arten.Add(260, 312)
        _Mapping_Arten.Add(261, 313)
        _Mapping_Arten.Add(262, 314)
        _Mapping_Arten.Add(263, 358)
        _Mapping_Arten.Add(264, 355)
        _Mapping_Arten.Add(265, 356)
        _Mapping_Arten.Add(266, 357)
        _Mapping_Arten.Add(267, 0)
        _Mapping_Arten.Add(268, 0)
        _Mapping_Arten.Add(269, 0)
        _Mapping_Arten.Add(270, 364)
        _Mapping_Arten.Add(272, 366)
        _Mapping_Arten.Add(273, 25897)
        _Mapping_Arten.Add(274, 367)
        _Mapping_Arten.Add(275, 365)
        _Mapping_Arten.Add(276, 369)
        _Mapping_Arten.Add(277, 1028644)
        _Mapping_Arten.Add(278, 368)
        _Mapping_Arten.Add(279, 1028646)
        _Mapping_Arten.Add(280, 0)
        _Mapping_Arten.Add(281, 359)
        _Mapping_Arten.Add(282, 362)
        _Mapping_Arten.Add(283, 363)
        _Mapping_Arten.Add(284, 0)
        _Mapping_Arten.Add(285, 0)
        _Mapping_Arten.Add(286, 370)
        _Mapping_Arten.Add(287, 0)
        _Mapping_Arten.Add(288, 0)
        _Mapping_Arten.Add(289, 379)
        _Mapping_Arten.Add(290, 378)
        _Mapping_Arten.Add(291, 371)
        _Mapping_Arten.Add(292, 0)
        _Mapping_Arten.Add(293, 374)
        _Mapping_Arten.Add(294, 375)
        _Mapping_Arten.Add(295, 0)
        _Mapping_Arten.Add(296, 0)
        _Mapping_Arten.Add(297, 0)
        _Mapping_Arten.Add(298, 373)
        _Mapping_Arten.Add(299, 384)
        _Mapping_Arten.Add(300, 382)
        _Mapping_Arten.Add(301, 380)
        _Mapping_Arten.Add(302, 383)
        _Mapping_Arten.Add(304, 0)
        _Mapping_Arten.Add(305, 385)
        _Mapping_Arten.Add(308, 386)
        _Mapping_Arten.Add(309, 387)
        _Mapping_Arten.Add(310, 388)
        _Mapping_Arten.Add(311, 390)
        _Mapping_Arten.Add(312, 389)
        _Mapping_Arten.Add(313, 0)
        _Mapping_Arten.Add(314, 391)
        _Mapping_Arten.Add(315, 392)
        _Mapping_Arten.Add(316, 393)
        _Mapping_Arten.Add(317, 394)
        _Mapping_Arten.Add(318, 396)
        _Mapping_Arten.Add(319, 397)
        _Mapping_Arten.Add(320, 398)
        _Mapping_Arten.Add(321, 399)
        _Mapping_Arten.Add(322, 401)
        _Mapping_Arten.Add(323, 402)
        _Mapping_Arten.Add(324, 403)
        _Mapping_Arten.Add(325, 404)
        _Mapping_Arten.Add(326, 406)
        _Mapping_Arten.Add(327, 405)
        _Mapping_Arten.Add(328, 0)
        _Mapping_Arten.Add(329, 407)
        _Mapping_Arten.Add(330, 408)
        _Mapping_Arten.Add(331, 409)
        _Mapping_Arten.Add(332, 410)
        _Mapping_Arten.Add(333, 411)
        _Mapping_Arten.Add(334, 413)
        _Mapping_Arten.Add(335, 412)
        _Mapping_Arten.Add(336, 414)
        _Mapping_Arten.Add(337, 415)
        _Mapping_Arten.Add(338, 417)
        _Mapping_Arten.Add(339, 418)
        _Mapping_Arten.Add(340, 0)
        _Mapping_Arten.Add(341, 420)
        _Mapping_Arten.Add(343, 421)
        _Mapping_Arten.Add(345, 0)
        _Mapping_Arten.Add(347, 422)
        _Mapping_Arten.Add(348, 423)
        _Mapping_Arten.Add(349, 424)
        _Mapping_Arten.Add(350, 425)
        _Mapping_Arten.Add(351, 427)
        _Mapping_Arten.Add(352, 428)
        _Mapping_Arten.Add(353, 0)
        _Mapping_Arten.Add(354, 0)
        _Mapping_Arten.Add(355, 426)
        _Mapping_Arten.Add(356, 512)
        _Mapping_Arten.Add(357, 528)
        _Mapping_Arten.Add(358, 525)
        _Mapping_Arten.Add(359, 0)
        _Mapping_Arten.Add(360, 0)
        _Mapping_Arten.Add(361, 524)
        _Mapping_Arten.Add(362, 523)
        _Mapping_Arten.Add(363, 519)
        _Mapping_Arten.Add(365, 520)
        _Mapping_Arten.Add(366, 518)
        _Mapping_Arten.Add(369, 1027605)
        _Mapping_Arten.Add(370, 506)
        _Mapping_Arten.Add(371, 504)
        _Mapping_Arten.Add(373, 503)
        _Mapping_Arten.Add(374, 502)
        _Mapping_Arten.Add(375, 500)
        _Mapping_Arten.Add(376, 501)
        _Mapping_Arten.Add(377, 499)
        _Mapping_Arten.Add(378, 511)
        _Mapping_Arten.Add(379, 498)
        _Mapping_Arten.Add(380, 507)
        _Mapping_Arten.Add(381, 509)
        _Mapping_Arten.Add(382, 510)
        _Mapping_Arten.Add(383, 508)
        _Mapping_Arten.Add(384, 442)
        _Mapping_Arten.Add(385, 443)
        _Mapping_Arten.Add(386, 446)
        _Mapping_Arten.Add(387, 447)
        _Mapping_Arten.Add(388, 448)
        _Mapping_Arten.Add(389, 449)
        _Mapping_Arten.Add(390, 450)
        _Mapping_Arten.Add(392, 0)
        _Mapping_Arten.Add(394, 452)
        _Mapping_Arten.Add(395, 453)
        _Mapping_Arten.Add(396, 454)
        _Mapping_Arten.Add(397, 0)
        _Mapping_Arten.Add(398, 0)
        _Mapping_Arten.Add(399, 456)
        _Mapping_Arten.Add(400, 25743)
        _Mapping_Arten.Add(401, 0)
        _Mapping_Arten.Add(402, 0)
        _Mapping_Arten.Add(403, 457)
        _Mapping_Arten.Add(405, 0)
        _Mapping_Arten.Add(406, 0)
        _Mapping_Arten.Add(407, 459)
        _Mapping_Arten.Add(408, 460)
        _Mapping_Arten.Add(409, 461)
        _Mapping_Arten.Add(410, 0)
        _Mapping_Arten.Add(412, 464)
        _Mapping_Arten.Add(413, 466)
        _Mapping_Arten.Add(414, 465)
        _Mapping_Arten.Add(415, 467)
        _Mapping_Arten.Add(416, 468)
        _Mapping_Arten.Add(417, 469)
        _Mapping_Arten.Add(418, 470)
        _Mapping_Arten.Add(419, 471)
        _Mapping_Arten.Add(420, 0)
        _Mapping_Arten.Add(421, 476)
        _Mapping_Arten.Add(422, 475)
        _Mapping_Arten.Add(423, 474)
        _Mapping_Arten.Add(424, 0)
        _Mapping_Arten.Add(425, 0)
        _Mapping_Arten.Add(426, 473)
        _Mapping_Arten.Add(427, 472)
        _Mapping_Arten.Add(428, 1028910)
        _Mapping_Arten.Add(429, 477)
        _Mapping_Arten.Add(430, 0)
        _Mapping_Arten.Add(432, 0)
        _Mapping_Arten.Add(433, 484)
        _Mapping_Arten.Add(434, 480)
        _Mapping_Arten.Add(435, 479)
        _Mapping_Arten.Add(436, 483)
        _Mapping_Arten.Add(437, 482)
        _Mapping_Arten.Add(438, 481)
        _Mapping_Arten.Add(439, 0)
        _Mapping_Arten.Add(440, 478)
        _Mapping_Arten.Add(441, 0)
        _Mapping_Arten.Add(442, 0)
        _Mapping_Arten.Add(443, 0)
        _Mapping_Arten.Add(444, 0)
        _Mapping_Arten.Add(445, 491)
        _Mapping_Arten.Add(446, 490)
        _Mapping_Arten.Add(448, 0)
        _Mapping_Arten.Add(449, 488)
        _Mapping_Arten.Add(450, 489)
        _Mapping_Arten.Add(451, 487)
        _Mapping_Arten.Add(452, 486)
        _Mapping_Arten.Add(453, 0)
        _Mapping_Arten.Add(454, 485)
        _Mapping_Arten.Add(455, 492)
        _Mapping_Arten.Add(456, 0)
        _Mapping_Arten.Add(457, 494)
        _Mapping_Arten.Add(458, 497)
        _Mapping_Arten.Add(459, 496)
        _Mapping_Arten.Add(460, 495)
        _Mapping_Arten.Add(461, 444)
        _Mapping_Arten.Add(462, 445)
        _Mapping_Arten.Add(463, 433)
        _Mapping_Arten.Add(464, 430)
        _Mapping_Arten.Add(465, 431)
        _Mapping_Arten.Add(466, 0)
        _Mapping_Arten.Add(467, 432)
        _Mapping_Arten.Add(468, 434)
        _Mapping_Arten.Add(469, 435)
        _Mapping_Arten.Add(470, 0)
        _Mapping_Arten.Add(472, 439)
        _Mapping_Arten.Add(473, 0)
        _Mapping_Arten.Add(474, 438)
        _Mapping_Arten.Add(475, 0)
        _Mapping_Arten.Add(476, 436)
        _Mapping_Arten.Add(477, 0)
        _Mapping_Arten.Add(478, 0)
        _Mapping_Arten.Add(479, 0)
        _Mapping_Arten.Add(480, 0)
        _Mapping_Arten.Add(482, 0)
        _Mapping_Arten.Add(484, 0)
        _Mapping_Arten.Add(485, 441)
        _Mapping_Arten.Add(486, 516)
        _Mapping_Arten.Add(488, 515)
        _Mapping_Arten.Add(489, 517)
        _Mapping_Arten.Add(490, 514)
        _Mapping_Arten.Add(491, 529)
        _Mapping_Arten.Add(492, 530)
        _Mapping_Arten.Add(493, 532)
        _Mapping_Arten.Add(495, 533)
        _Mapping_Arten.Add(496, 0)
        _Mapping_Arten.Add(498, 552)
        _Mapping_Arten.Add(499, 539)
        _Mapping_Arten.Add(500, 540)
        _Mapping_Arten.Add(501, 541)
        _Mapping_Arten.Add(502, 542)
        _Mapping_Arten.Add(503, 543)
        _Mapping_Arten.Add(504, 0)
        _Mapping_Arten.Add(505, 544)
        _Mapping_Arten.Add(506, 545)
        _Mapping_Arten.Add(507, 0)
        _Mapping_Arten.Add(508, 537)
        _Mapping_Arten.Add(511, 551)
        _Mapping_Arten.Add(512, 549)
        _Mapping_Arten.Add(513, 550)
        _Mapping_Arten.Add(515, 547)
        _Mapping_Arten.Add(516, 548)
        _Mapping_Arten.Add(517, 0)
        _Mapping_Arten.Add(518, 535)
        _Mapping_Arten.Add(519, 536)
        _Mapping_Arten.Add(520, 0)
        _Mapping_Arten.Add(521, 556)
        _Mapping_Arten.Add(522, 555)
        _Mapping_Arten.Add(523, 563)
        _Mapping_Arten.Add(524, 0)
        _Mapping_Arten.Add(525, 0)
        _Mapping_Arten.Add(526, 557)
        _Mapping_Arten.Add(527, 559)
        _Mapping_Arten.Add(528, 558)
        _Mapping_Arten.Add(529, 560)
        _Mapping_Arten.Add(530, 561)
        _Mapping_Arten.Add(531, 562)
        _Mapping_Arten.Add(532, 553)
        _Mapping_Arten.Add(533, 0)
        _Mapping_Arten.Add(534, 0)
        _Mapping_Arten.Add(536, 0)
        _Mapping_Arten.Add(537, 1043524)
        _Mapping_Arten.Add(539, 0)
        _Mapping_Arten.Add(543, 0)
        _Mapping_Arten.Add(549, 0)
        _Mapping_Arten.Add(550, 0)
        _Mapping_Arten.Add(566, 0)
        _Mapping_Arten.Add(569, 0)
        _Mapping_Arten.Add(574, 0)
        _Mapping_Arten.Add(576, 0)
        _Mapping_Arten.Add(580, 0)
        _Mapping_Arten.Add(587, 513)
        _Mapping_Arten.Add(588, 0)
        _Mapping_Arten.Add(589, 0)
        _Mapping_Arten.Add(590, 0)
        _Mapping_Arten.Add(591, 0)
        ' Keys continue above 1000 with wide gaps; only a few of these, such as 1001 (531) and
        ' 1074 (338), hold a nonzero value.
        _Mapping_Arten.Add(1001, 531)
        _Mapping_Arten.Add(1006, 0)
        _Mapping_Arten.Add(1007, 0)
        _Mapping_Arten.Add(1008, 0)
        _Mapping_Arten.Add(1009, 0)
        _Mapping_Arten.Add(1011, 0)
        _Mapping_Arten.Add(1016, 0)
        _Mapping_Arten.Add(1017, 0)
        _Mapping_Arten.Add(1018, 0)
        _Mapping_Arten.Add(1020, 0)
        _Mapping_Arten.Add(1022, 0)
        _Mapping_Arten.Add(1023, 0)
        _Mapping_Arten.Add(1025, 0)
        _Mapping_Arten.Add(1026, 0)
        _Mapping_Arten.Add(1027, 0)
        _Mapping_Arten.Add(1036, 0)
        _Mapping_Arten.Add(1037, 0)
        _Mapping_Arten.Add(1042, 0)
        _Mapping_Arten.Add(1044, 0)
        _Mapping_Arten.Add(1059, 0)
        _Mapping_Arten.Add(1061, 0)
        _Mapping_Arten.Add(1065, 0)
        _Mapping_Arten.Add(1068, 0)
        _Mapping_Arten.Add(1069, 0)
        _Mapping_Arten.Add(1070, 0)
        _Mapping_Arten.Add(1071, 0)
        _Mapping_Arten.Add(1073, 0)
        _Mapping_Arten.Add(1074, 338)
        _Mapping_Arten.Add(1077, 0)
        _Mapping_Arten.Add(1078, 0)
        _Mapping_Arten.Add(1079, 0)
        _Mapping_Arten.Add(1081, 0)
        _Mapping_Arten.Add(1082, 0)
        _Mapping_Arten.Add(1083, 0)
        _Mapping_Arten.Add(1084, 0)
        _Mapping_Arten.Add(1087, 0)
        _Mapping_Arten.Add(1088, 0)
        _Mapping_Arten.Add(1092, 0)
        _Mapping_Arten.Add(1093, 0)
        _Mapping_Arten.Add(1094, 0)
        _Mapping_Arten.Add(1096, 0)
        _Mapping_Arten.Add(1098, 0)
        _Mapping_Arten.Add(1099, 0)
        _Mapping_Arten.Add(1100, 0)
        _Mapping_Arten.Add(1102, 0)
        _Mapping_Arten.Add(1104, 0)
        _Mapping_Arten.Add(1106, 0)
        _Mapping_Arten.Add(1107, 0)
        _Mapping_Arten.Add(1111, 0)
        _Mapping_Arten.Add(1116, 0)
        _Mapping_Arten.Add(1117, 0)
        _Mapping_Arten.Add(1121, 0)
        _Mapping_Arten.Add(1127, 0)
        _Mapping_Arten.Add(1128, 0)
        _Mapping_Arten.Add(1130, 0)
        _Mapping_Arten.Add(1133, 0)
        _Mapping_Arten.Add(1135, 381)
        _Mapping_Arten.Add(1145, 0)
        _Mapping_Arten.Add(1146, 0)
        _Mapping_Arten.Add(1149, 0)
        _Mapping_Arten.Add(1150, 0)
        _Mapping_Arten.Add(1152, 0)
        _Mapping_Arten.Add(1155, 0)
        _Mapping_Arten.Add(1156, 0)
        _Mapping_Arten.Add(1159, 0)
        _Mapping_Arten.Add(1162, 0)
        _Mapping_Arten.Add(1163, 0)
        _Mapping_Arten.Add(1167, 400)
        _Mapping_Arten.Add(1172, 0)
        _Mapping_Arten.Add(1174, 522)
        _Mapping_Arten.Add(1178, 0)
        _Mapping_Arten.Add(1179, 0)
        _Mapping_Arten.Add(1196, 0)
        _Mapping_Arten.Add(1197, 0)
        _Mapping_Arten.Add(1198, 0)
        _Mapping_Arten.Add(1199, 0)
        _Mapping_Arten.Add(1200, 0)
        _Mapping_Arten.Add(1204, 0)
        _Mapping_Arten.Add(1205, 0)
        _Mapping_Arten.Add(1210, 0)
        _Mapping_Arten.Add(1214, 0)
        _Mapping_Arten.Add(1215, 0)
        _Mapping_Arten.Add(1216, 0)
        _Mapping_Arten.Add(1242, 0)
        _Mapping_Arten.Add(1244, 0)
        _Mapping_Arten.Add(1246, 0)
        _Mapping_Arten.Add(1247, 0)
        _Mapping_Arten.Add(1254, 0)
        _Mapping_Arten.Add(1259, 0)
        _Mapping_Arten.Add(1260, 0)
        _Mapping_Arten.Add(1262, 0)
        _Mapping_Arten.Add(1266, 0)
        _Mapping_Arten.Add(1267, 0)
        _Mapping_Arten.Add(1270, 0)
        _Mapping_Arten.Add(1291, 0)
        _Mapping_Arten.Add(1306, 0)
        _Mapping_Arten.Add(1319, 0)
        _Mapping_Arten.Add(1320, 212)
        _Mapping_Arten.Add(1321, 0)
        _Mapping_Arten.Add(1330, 0)
        _Mapping_Arten.Add(1336, 1043525)
        _Mapping_Arten.Add(1342, 0)
        _Mapping_Arten.Add(1343, 0)
        _Mapping_Arten.Add(1344, 0)
        _Mapping_Arten.Add(1356, 0)
        _Mapping_Arten.Add(1357, 0)
        _Mapping_Arten.Add(1362, 0)
        _Mapping_Arten.Add(1364, 0)
        _Mapping_Arten.Add(1371, 228)
        _Mapping_Arten.Add(1393, 0)
        _Mapping_Arten.Add(1408, 0)
        _Mapping_Arten.Add(1416, 1028645)
        _Mapping_Arten.Add(1417, 0)
        _Mapping_Arten.Add(1435, 0)
        _Mapping_Arten.Add(1440, 0)
        _Mapping_Arten.Add(1448, 0)
        _Mapping_Arten.Add(1456, 0)
        _Mapping_Arten.Add(1468, 0)
        _Mapping_Arten.Add(1477, 0)
        _Mapping_Arten.Add(1481, 0)
        _Mapping_Arten.Add(1482, 0)
        _Mapping_Arten.Add(1483, 0)
        _Mapping_Arten.Add(1486, 0)
        _Mapping_Arten.Add(1496, 0)
        _Mapping_Arten.Add(1499, 0)
        _Mapping_Arten.Add(1502, 0)
        _Mapping_Arten.Add(1503, 0)
        _Mapping_Arten.Add(1504, 0)
        _Mapping_Arten.Add(1506, 0)
        _Mapping_Arten.Add(1511, 0)
        _Mapping_Arten.Add(1513, 0)
        _Mapping_Arten.Add(1520, 0)
        _Mapping_Arten.Add(1528, 0)
        _Mapping_Arten.Add(1537, 0)
        _Mapping_Arten.Add(1540, 0)
        _Mapping_Arten.Add(1542, 0)
        _Mapping_Arten.Add(1553, 0)
        _Mapping_Arten.Add(1555, 0)
        _Mapping_Arten.Add(1556, 0)
        _Mapping_Arten.Add(1557, 0)
        _Mapping_Arten.Add(1560, 0)
        _Mapping_Arten.Add(1563, 0)
        _Mapping_Arten.Add(1591, 0)
        _Mapping_Arten.Add(1593, 0)
        _Mapping_Arten.Add(1594, 214)
        _Mapping_Arten.Add(1595, 0)
        _Mapping_Arten.Add(1596, 0)
        _Mapping_Arten.Add(1597, 0)
        _Mapping_Arten.Add(1598, 0)
        _Mapping_Arten.Add(1599, 0)
        _Mapping_Arten.Add(1600, 0)
        _Mapping_Arten.Add(1602, 0)
        _Mapping_Arten.Add(1603, 0)
        _Mapping_Arten.Add(1604, 0)
        _Mapping_Arten.Add(1605, 0)
        _Mapping_Arten.Add(1607, 0)
        _Mapping_Arten.Add(1608, 0)
        _Mapping_Arten.Add(1609, 0)
        _Mapping_Arten.Add(1610, 0)
        _Mapping_Arten.Add(1613, 0)
        _Mapping_Arten.Add(1615, 0)
        _Mapping_Arten.Add(1618, 0)
        _Mapping_Arten.Add(1619, 0)
        _Mapping_Arten.Add(1620, 0)
        _Mapping_Arten.Add(1621, 0)
        _Mapping_Arten.Add(1624, 0)
        _Mapping_Arten.Add(1626, 0)
        _Mapping_Arten.Add(1627, 0)
        _Mapping_Arten.Add(1628, 0)
        _Mapping_Arten.Add(1629, 0)
        _Mapping_Arten.Add(1631, 0)
        _Mapping_Arten.Add(1632, 0)
        _Mapping_Arten.Add(1633, 0)
        _Mapping_Arten.Add(1634, 0)
        _Mapping_Arten.Add(1639, 0)
        _Mapping_Arten.Add(1706, 0)
        _Mapping_Arten.Add(1707, 0)
        ' Last entry of the table; a new row may be added anywhere as long as its key is not
        ' already used above, or Add throws when the object is constructed.
        _Mapping_Arten.Add(2000, 0)

    End Sub

End Class
