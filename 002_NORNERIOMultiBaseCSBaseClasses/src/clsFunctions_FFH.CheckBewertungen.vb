' Recomputes automatic FFH habitat-type grades for a set of criterion rows, writes back the grades
' that changed, and rolls them up into partial and yearly summary grades. CheckFFHLRTBewertungen
' walks oDataset.Tables(0) once. For each criterion it grades the measured value against the A and
' C limits with GetFFHBewertung, saves changes through clsFFHLRTBewertung.Store, and feeds graded
' rows into the shared FFHLRTAggregation. It then compares the aggregated species-inventory,
' habitat-structure, impairment and yearly results with the stored summary records, stores or
' deletes them, and copies each outcome into the matching summary row. CheckFFHBewertungen
' validates its keys, loads the dataset for one species, place and year, and passes it on.
Imports NORNERIO.MultiBaseCS.Behandlung.Tables
Imports NORNERIO.MultiBaseCS.Nutzung.Tables

Partial Public Class clsFunctions

  ''' <summary>
  ''' Grades the rows of one habitat type (ID_LRT) at one place and year, updating the table in
  ''' place for display. Grades are 1 (hervorragend), 2 (gut) and 3 (mittel bis schlecht), with 0
  ''' meaning no grade. With OnlyBFN set, only rows whose ID_Mapping is above 0 count toward the
  ''' aggregation. No path returns False.
  ''' </summary>
  Private Function CheckFFHLRTBewertungen(ByVal App As clsApplication, ByRef oDataset As DataSet, ByVal ID_LRT As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer, ByVal OnlyBFN As Boolean) As Boolean


    Dim ID_KBSLRT As Integer
    Dim ID_KBSLRTGruppe As Integer
    Dim ID_Mapping As Integer
    Dim Bewertung, Bewertung_Auto, Bewertung_Gutachterlich, Bewertung_Gutachterlich_Auto As Integer

    Dim Grenze_A, Grenze_C As Double
    Dim GUID_Bewertung As String
    Dim Wert_Double As Double
    Dim ID_DataType As clsEnums.eFFHDataType

    ' These hold the stored grades of the three partial-summary rows, captured during the loop and
    ' compared with the aggregated results afterwards. They stay 0 if the table has no such row.
    Dim Bewertung_ArtenInventar As Integer = 0
    Dim Bewertung_Habitat As Integer = 0
    Dim Bewertung_Beeinträchtigung As Integer = 0

    ' These hold the expert grades of the partial-summary rows, handed to the aggregation once the
    ' loop is done.
    Dim BewertungArteninventarGutachterlich As Integer = 0
    Dim BewertungHabitatGutachterlich As Integer = 0
    Dim BewertungBeeinträchtigungGutachterlich As Integer = 0

    ' These hold the GUIDs of the existing partial-summary records. When GUID_Empty reports one as
    ' empty, a new record is built from its key values instead of loading it.
    Dim GUID_Bewertung_ArtenInventar As String = ""
    Dim GUID_Bewertung_Habitat As String = ""
    Dim GUID_Bewertung_Beeinträchtigung As String = ""

    Dim IDs_Required As String = ""

    Dim Wert_String As String = ""

    ' The table must not already have these columns, because DataColumnCollection.Add rejects a
    ' duplicate name. This means the method cannot run twice on the same table.
    oDataset.Tables(0).Columns.Add("Wert_Text", System.Type.GetType("System.String"))
    oDataset.Tables(0).Columns.Add("Bewertung_Text", System.Type.GetType("System.String"))
    oDataset.Tables(0).Columns.Add("Bewertung_Gutachterlich_Text", System.Type.GetType("System.String"))

    ' The aggregation is instance state, so it is cleared first to keep grades from an earlier
    ' call out of this call's results.
    Me.FFHLRTAggregation.Clear()

    Dim FFHLRTBewertung As clsFFHLRTBewertung
    ' die eigentliche Bewertung und Aggregation durchführen ... 

    For Each Row As DataRow In oDataset.Tables(0).Rows

      ID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_KBSLRT"), 0))
      ID_DataType = CType(Standard.Components.clsGlobalFunctions.NZ(Row("ID_DataType"), 0), clsEnums.eFFHDataType)
      IDs_Required = CStr(Standard.Components.clsGlobalFunctions.NZ(Row("IDs_Required"), ""))

      ' A row without its own IDs_Required list is grouped under its own ID_KBSLRT. For example,
      ' ID_KBSLRT 42 with a blank list aggregates under "42".
      If IDs_Required.Trim = "" Then IDs_Required = ID_KBSLRT.ToString.Trim

      ' Rows with data types 6 to 17 are skipped completely: they are not graded, not aggregated
      ' and get no display text.
      Select Case CInt(ID_DataType)
        Case 6 To 17
          Continue For
      End Select

      ' The three partial-summary rows are only read here, because their grades are recalculated
      ' after the loop. Their ID_DataType is overwritten with 0 in the table. The Case expressions
      ' call GetIDKBSLRT again for every row.
      Select Case ID_KBSLRT
        Case Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar)
          Bewertung_ArtenInventar = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("Bewertung"), 0))
          BewertungArteninventarGutachterlich = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("Bewertung_Gutachterlich"), 0))
          GUID_Bewertung_ArtenInventar = Standard.Components.clsGlobalFunctions.NZ(Row("GUID_Bewertung"), "").ToString()
          Row("ID_DataType") = 0

        Case Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)
          Bewertung_Habitat = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("Bewertung"), 0))
          BewertungHabitatGutachterlich = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("Bewertung_Gutachterlich"), 0))
          GUID_Bewertung_Habitat = Standard.Components.clsGlobalFunctions.NZ(Row("GUID_Bewertung"), "").ToString()
          Row("ID_DataType") = 0

        Case Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
          Bewertung_Beeinträchtigung = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("Bewertung"), 0))
          BewertungBeeinträchtigungGutachterlich = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("Bewertung_Gutachterlich"), 0))
          GUID_Bewertung_Beeinträchtigung = Standard.Components.clsGlobalFunctions.NZ(Row("GUID_Bewertung"), "").ToString()
          Row("ID_DataType") = 0

        Case Else

          ID_KBSLRTGruppe = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_KBSLRTGruppe"), 0))
          ID_Mapping = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_Mapping"), 0))

          Bewertung = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("Bewertung"), 0))
          Bewertung_Gutachterlich = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("Bewertung_Gutachterlich"), 0))

          Grenze_A = CDbl(Standard.Components.clsGlobalFunctions.NZ(Row("Grenze_A"), 0))
          Grenze_C = CDbl(Standard.Components.clsGlobalFunctions.NZ(Row("Grenze_C"), 0))

          ID_DataType = CType(Standard.Components.clsGlobalFunctions.NZ(Row("ID_DataType"), 0), clsEnums.eFFHDataType)
          GUID_Bewertung = Standard.Components.clsGlobalFunctions.NZ(Row("GUID_Bewertung"), "").ToString()
          ' A missing Wert_Double becomes -1, which the checks below treat as "no value", so no
          ' automatic grade is computed.
          Wert_Double = CDbl(Standard.Components.clsGlobalFunctions.NZ(Row("Wert_Double"), -1))

          Wert_String = Standard.Components.clsGlobalFunctions.NZ(Row("B"), "").ToString()

          ' -1 means "not computed", and only values above -1 lead to a write. Both markers are
          ' reset for every row, so one row's result cannot carry over to the next.
          Bewertung_Auto = -1
          Bewertung_Gutachterlich_Auto = -1

          ' A row without a GUID_Bewertung has no stored record to update, so automatic grading is
          ' skipped. Its existing grades still reach the aggregation and the display text below.
          If GUID_Bewertung.Trim <> "" Then
            ' bewerten - das LRT als Ganzes bzw. Teilkomponenten hieraus ... 
            Select Case ID_DataType
              ' Percent values may arrive as whole percent or as a fraction. Anything above 1 is
              ' divided by 100 and clamped to 0..1, so 45 becomes 0.45 and 150 becomes 1, while
              ' exactly 1 is kept as 100 %. The normalised value is written back to the row before
              ' grading. Grading only runs when at least one limit is above 0.
              Case clsEnums.eFFHDataType.DT_Prozent, clsEnums.eFFHDataType.DT_Prozent_Wert_Optional

                If Wert_Double > -1 AndAlso (Grenze_A > 0 OrElse Grenze_C > 0) Then
                  If Wert_Double > 1 Then Wert_Double /= 100
                  If Wert_Double > 1 Then Wert_Double = 1
                  If Wert_Double < 0 Then Wert_Double = 0
                  Row("Wert_Double") = Wert_Double
                  Bewertung_Auto = Me.GetFFHBewertung(Wert_Double, Grenze_A, Grenze_C)
                End If

              Case clsEnums.eFFHDataType.DT_Double, clsEnums.eFFHDataType.DT_Double_Wert_Optional

                If Wert_Double > -1 AndAlso (Grenze_A > 0 OrElse Grenze_C > 0) Then
                  Bewertung_Auto = Me.GetFFHBewertung(Wert_Double, Grenze_A, Grenze_C)
                End If

              Case clsEnums.eFFHDataType.DT_Integer, clsEnums.eFFHDataType.DT_Integer_Wert_Optional

                ' This branch grades from Wert_Long, and only when that value is numeric.
                ' Wert_Double stays at whatever was read above.
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(Row("Wert_Long"), "")) AndAlso (Grenze_A > 0 OrElse Grenze_C > 0) Then
                  Bewertung_Auto = Me.GetFFHBewertung(CInt(Row("Wert_Long")), Grenze_A, Grenze_C)
                End If

              Case Else

                ' For text-valued criteria the only automatic change is the value "entfällt". It
                ' resets a stored grade of 2 on either side to 0, which removes that grade.
                If Wert_String.Trim.ToLower = "entfällt" Then
                  If Bewertung = 2 Then Bewertung_Auto = 0
                  If Bewertung_Gutachterlich = 2 Then Bewertung_Gutachterlich_Auto = 0
                End If

            End Select
            ' Wenn Bewertung_Auto neu berechnet wurde, Datenbank aktualisieren
            If Bewertung_Auto > -1 AndAlso Bewertung_Auto = Bewertung_Gutachterlich Then
              ' An automatic grade that just repeats the expert grade makes the expert grade
              ' redundant, so it is cleared. For example, auto 2 with expert 2 sets the expert
              ' target to 0, and the block below then stores that 0.
              Bewertung_Gutachterlich_Auto = 0
            End If
            ' Only a real change is saved. For example, auto 2 against a stored 3 loads the record
            ' by GUID, sets 2, adds the normalised Wert_Double and stores it. The row and the
            ' local copy are updated so the aggregation and the display text use the new grade.
            If Bewertung_Auto > -1 AndAlso Bewertung_Auto <> Bewertung Then
              FFHLRTBewertung = New clsFFHLRTBewertung(App, GUID_Bewertung)
              FFHLRTBewertung.Bewertung = Bewertung_Auto
              If Wert_Double > -1 Then FFHLRTBewertung.Wert_Double = Wert_Double
              FFHLRTBewertung.Store()
              Row("Bewertung") = Bewertung_Auto
              Bewertung = Bewertung_Auto
            End If
            ' The expert grade gets its own load and store, so one row can be written twice when
            ' both grades change.
            If Bewertung_Gutachterlich_Auto > -1 AndAlso Bewertung_Gutachterlich_Auto <> Bewertung_Gutachterlich Then
              FFHLRTBewertung = New clsFFHLRTBewertung(App, GUID_Bewertung)
              FFHLRTBewertung.Bewertung_Gutachterlich = Bewertung_Gutachterlich_Auto
              FFHLRTBewertung.Store()
              Row("Bewertung_Gutachterlich") = Bewertung_Gutachterlich_Auto
              Bewertung_Gutachterlich = Bewertung_Gutachterlich_Auto
            End If
          End If

          ' Only rows that carry some grade feed the aggregation, keyed by IDs_Required, KBSLRT
          ' group and data type. When OnlyBFN is true, the row also needs an ID_Mapping above 0.
          If Bewertung > 0 OrElse Bewertung_Gutachterlich > 0 Then
            If Not OnlyBFN OrElse ID_Mapping > 0 Then
              Me.FFHLRTAggregation.AddBewertung(IDs_Required, ID_KBSLRTGruppe, ID_DataType, Bewertung, Bewertung_Gutachterlich)
            End If
          End If

          ' Wert_Text is chosen by the row's current ID_DataType code. Codes 1, 18 and 23 show
          ' Wert_Long with its unit, and 2, 19 and 24 show Wert_Double with its unit. Codes 3, 20
          ' and 25 show Wert_Double as a percentage, so 0.5 becomes "50 %". Any other code shows
          ' Wert_String when it is not blank.
          Select Case Standard.Components.clsGlobalFunctions.NZ(Row("ID_DataType"), 0)
            Case 1, 18, 23
              If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(Row("Wert_Long"), "")) Then Row("Wert_Text") = (Standard.Components.clsGlobalFunctions.NZ(Row("Wert_Long"), "").ToString.Trim & " " & Standard.Components.clsGlobalFunctions.NZ(Row("Einheit"), "").ToString.Trim).Trim
            Case 2, 19, 24
              If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(Row("Wert_Double"), "")) Then Row("Wert_Text") = (Standard.Components.clsGlobalFunctions.NZ(Row("Wert_Double"), "").ToString.Trim & " " & Standard.Components.clsGlobalFunctions.NZ(Row("Einheit"), "").ToString.Trim).Trim
            Case 3, 20, 25
              If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(Row("Wert_Double"), "")) Then Row("Wert_Text") = CStr(Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Row("Wert_Double")) * 100) & " %"
            Case Else
              If Standard.Components.clsGlobalFunctions.NZ(Row("Wert_String"), "").ToString.Trim <> "" Then Row("Wert_Text") = Standard.Components.clsGlobalFunctions.NZ(Row("Wert_String"), "").ToString.Trim
          End Select

          ' Grades outside 1..3 leave the new text column unset, so a grade of 0 shows no text.
          Select Case Bewertung
            Case 1
              Row("Bewertung_Text") = "hervorragend"
            Case 2
              Row("Bewertung_Text") = "gut"
            Case 3
              Row("Bewertung_Text") = "mittel bis schlecht"
            Case Else

          End Select

          Select Case Bewertung_Gutachterlich
            Case 1
              Row("Bewertung_Gutachterlich_Text") = "hervorragend"
            Case 2
              Row("Bewertung_Gutachterlich_Text") = "gut"
            Case 3
              Row("Bewertung_Gutachterlich_Text") = "mittel bis schlecht"
            Case Else

          End Select

      End Select

    Next

    ' The expert partial grades go into the aggregation before its ...Auto results are read below.
    Me.FFHLRTAggregation.Gutachterlich_Art = BewertungArteninventarGutachterlich
    Me.FFHLRTAggregation.Gutachterlich_Hab = BewertungHabitatGutachterlich
    Me.FFHLRTAggregation.Gutachterlich_Beein = BewertungBeeinträchtigungGutachterlich

    'Alle Bewertungen speichern ...
    If Me.FFHLRTAggregation.BewertungArteninventarAuto = 0 AndAlso BewertungArteninventarGutachterlich = 0 Then
      ' When neither an automatic nor an expert species-inventory grade remains, the stored
      ' summary record is deleted and its row reset to 0 with empty text. Exit For stops at the
      ' first matching row.
      If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Bewertung_ArtenInventar) Then
        FFHLRTBewertung = New clsFFHLRTBewertung(App, GUID_Bewertung_ArtenInventar)
        FFHLRTBewertung.Delete()
      End If

      For Each Row As DataRow In oDataset.Tables(0).Rows
        ID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_KBSLRT"), 0))
        If ID_KBSLRT = Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar) Then
          Row("Bewertung") = 0
          Row("Bewertung_Text") = ""
          Exit For
        End If
      Next
    ElseIf Bewertung_ArtenInventar <> Me.FFHLRTAggregation.BewertungArteninventarAuto Then
      If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Bewertung_ArtenInventar) Then
        FFHLRTBewertung = New clsFFHLRTBewertung(App, GUID_Bewertung_ArtenInventar)
      Else
        ' With no existing record, a new one is keyed by the summary's ID_KBSLRT, the habitat
        ' type, the place and the year.
        FFHLRTBewertung = New clsFFHLRTBewertung(App, Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar), ID_LRT, GUID_Ort, Jahr)
      End If
      FFHLRTBewertung.Bewertung = Me.FFHLRTAggregation.BewertungArteninventarAuto
      ' This applies the same rule as for single rows: an expert grade equal to the new automatic
      ' grade is cleared before storing.
      If FFHLRTBewertung.Bewertung > 0 AndAlso FFHLRTBewertung.Bewertung = FFHLRTBewertung.Bewertung_Gutachterlich Then
        FFHLRTBewertung.Bewertung_Gutachterlich = 0
      End If
      ' The row's text is set only for grades 1 to 3, so storing a 0 leaves the text as it was.
      FFHLRTBewertung.Store()

      For Each Row As DataRow In oDataset.Tables(0).Rows

        ID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_KBSLRT"), 0))

        If ID_KBSLRT = Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar) Then
          Row("Bewertung") = Me.FFHLRTAggregation.BewertungArteninventarAuto

          Select Case Me.FFHLRTAggregation.BewertungArteninventarAuto
            Case 1 : Row("Bewertung_Text") = "hervorragend"
            Case 2 : Row("Bewertung_Text") = "gut"
            Case 3 : Row("Bewertung_Text") = "mittel bis schlecht"
          End Select

          Exit For
        End If
      Next
    End If

    ' Habitat structures follow the same delete-or-update steps as the species inventory, using
    ' their own stored grade, expert grade and GUID.
    If Me.FFHLRTAggregation.BewertungHabitatAuto = 0 AndAlso BewertungHabitatGutachterlich = 0 Then
      If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Bewertung_Habitat) Then
        FFHLRTBewertung = New clsFFHLRTBewertung(App, GUID_Bewertung_Habitat)
        FFHLRTBewertung.Delete()
      End If

      For Each Row As DataRow In oDataset.Tables(0).Rows
        ID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_KBSLRT"), 0))
        If ID_KBSLRT = Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) Then
          Row("Bewertung") = 0
          Row("Bewertung_Text") = ""
          Exit For
        End If
      Next

    ElseIf Bewertung_Habitat <> Me.FFHLRTAggregation.BewertungHabitatAuto Then
      If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Bewertung_Habitat) Then
        FFHLRTBewertung = New clsFFHLRTBewertung(App, GUID_Bewertung_Habitat)
      Else
        FFHLRTBewertung = New clsFFHLRTBewertung(App, Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen), ID_LRT, GUID_Ort, Jahr)
      End If
      FFHLRTBewertung.Bewertung = Me.FFHLRTAggregation.BewertungHabitatAuto
      If FFHLRTBewertung.Bewertung > 0 AndAlso FFHLRTBewertung.Bewertung = FFHLRTBewertung.Bewertung_Gutachterlich Then
        FFHLRTBewertung.Bewertung_Gutachterlich = 0
      End If
      FFHLRTBewertung.Store()

      For Each Row As DataRow In oDataset.Tables(0).Rows

        ID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_KBSLRT"), 0))

        If ID_KBSLRT = Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen) Then
          Row("Bewertung") = Me.FFHLRTAggregation.BewertungHabitatAuto

          Select Case Me.FFHLRTAggregation.BewertungHabitatAuto
            Case 1 : Row("Bewertung_Text") = "hervorragend"
            Case 2 : Row("Bewertung_Text") = "gut"
            Case 3 : Row("Bewertung_Text") = "mittel bis schlecht"
          End Select

          Exit For
        End If
      Next
    End If

    ' Impairments follow the same delete-or-update steps, using BewertungBeeintraechtigungAuto
    ' from the aggregation.
    If Me.FFHLRTAggregation.BewertungBeeintraechtigungAuto = 0 AndAlso BewertungBeeinträchtigungGutachterlich = 0 Then
      If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Bewertung_Beeinträchtigung) Then
        FFHLRTBewertung = New clsFFHLRTBewertung(App, GUID_Bewertung_Beeinträchtigung)
        FFHLRTBewertung.Delete()
      End If

      For Each Row As DataRow In oDataset.Tables(0).Rows
        ID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_KBSLRT"), 0))
        If ID_KBSLRT = Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) Then
          Row("Bewertung") = 0
          Row("Bewertung_Text") = ""
          Exit For
        End If
      Next
    ElseIf Bewertung_Beeinträchtigung <> Me.FFHLRTAggregation.BewertungBeeintraechtigungAuto Then
      If Not Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Bewertung_Beeinträchtigung) Then
        FFHLRTBewertung = New clsFFHLRTBewertung(App, GUID_Bewertung_Beeinträchtigung)
      Else
        FFHLRTBewertung = New clsFFHLRTBewertung(App, Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen), ID_LRT, GUID_Ort, Jahr)
      End If
      FFHLRTBewertung.Bewertung = Me.FFHLRTAggregation.BewertungBeeintraechtigungAuto
      If FFHLRTBewertung.Bewertung > 0 AndAlso FFHLRTBewertung.Bewertung = FFHLRTBewertung.Bewertung_Gutachterlich Then
        FFHLRTBewertung.Bewertung_Gutachterlich = 0
      End If
      FFHLRTBewertung.Store()
      For Each Row As DataRow In oDataset.Tables(0).Rows
        ID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_KBSLRT"), 0))
        If ID_KBSLRT = Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen) Then
          Row("Bewertung") = Me.FFHLRTAggregation.BewertungBeeintraechtigungAuto

          Select Case Me.FFHLRTAggregation.BewertungBeeintraechtigungAuto
            Case 1 : Row("Bewertung_Text") = "hervorragend"
            Case 2 : Row("Bewertung_Text") = "gut"
            Case 3 : Row("Bewertung_Text") = "mittel bis schlecht"
          End Select

          Exit For
        End If
      Next
    End If

    ' Bewertung ohne Flächenbezug ... 

    FFHLRTBewertung = New clsFFHLRTBewertung(App, Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr), ID_LRT, GUID_Ort, Jahr)

    ' The yearly total is always loaded or created by key rather than by a GUID from the table. A
    ' total of 0 deletes an existing record and clears its row, without checking for an expert
    ' grade.
    If Me.FFHLRTAggregation.BewertungGesamt = 0 Then
      If Not Standard.Components.clsGlobalFunctions.GUID_Empty(FFHLRTBewertung.GUID_Bewertung) Then
        FFHLRTBewertung.Delete()
      End If
      For Each Row As DataRow In oDataset.Tables(0).Rows
        ID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_KBSLRT"), 0))
        If ID_KBSLRT = Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr) Then
          Row("Bewertung") = 0
          Row("Bewertung_Text") = ""
          Exit For
        End If
      Next

    Else
      ' Unlike the partial summaries, a nonzero total is stored on every call, even when it has
      ' not changed.
      FFHLRTBewertung.Bewertung = Me.FFHLRTAggregation.BewertungGesamt
      If FFHLRTBewertung.Bewertung > 0 AndAlso FFHLRTBewertung.Bewertung = FFHLRTBewertung.Bewertung_Gutachterlich Then
        FFHLRTBewertung.Bewertung_Gutachterlich = 0
      End If
      FFHLRTBewertung.Store()
      For Each Row As DataRow In oDataset.Tables(0).Rows
        ID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(Row("ID_KBSLRT"), 0))
        If ID_KBSLRT = Me.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr) Then
          Row("Bewertung") = Me.FFHLRTAggregation.BewertungGesamt

          Select Case Me.FFHLRTAggregation.BewertungGesamt
            Case 1 : Row("Bewertung_Text") = "hervorragend"
            Case 2 : Row("Bewertung_Text") = "gut"
            Case 3 : Row("Bewertung_Text") = "mittel bis schlecht"
          End Select

          Exit For
        End If
      Next
    End If

    Return True

  End Function

  ''' <summary>
  ''' Entry point for one species (ID_Art) at one place and year. It returns False without querying
  ''' when there is no connection or when the year, state, species or place is zero or blank.
  ''' Otherwise it returns the result of the DataSet overload. OnlyBFN defaults to True and
  ''' ID_Projekt to 1.
  ''' </summary>
  Public Function CheckFFHBewertungen(ByVal App As clsApplication, ByVal ID_Art As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer, ByVal Bundesland As Standard.BaseClasses.Enums.eBundeslaender, Optional ByVal OnlyBFN As Boolean = True, Optional ByVal ID_Projekt As Integer = 1) As Boolean

    If App.Database.OLEDBConnection Is Nothing Then Return False
    If Jahr = 0 Then Return False
    If Bundesland = 0 Then Return False
    If ID_Art = 0 Then Return False
    If GUID_Ort.Trim = "" Then Return False

    Dim SQL As String = Me.GetFFHBewertungenSQL(App, ID_Art, GUID_Ort, Jahr, Bundesland, True, False, False, ID_Projekt)
    ' The dataset is loaded with the application's command timeout and its current OLEDB
    ' transaction.
    Dim oDataset As DataSet = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, SQL, App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, False, 0)

    ' The loaded rows pass through CheckFFHBewertungenDataset with the year before they are handed
    ' to the grading overload below.
    Me.CheckFFHBewertungenDataset(oDataset, Jahr)

    Return Me.CheckFFHBewertungen(App, oDataset, ID_Art, GUID_Ort, Jahr, OnlyBFN)

  End Function

End Class
