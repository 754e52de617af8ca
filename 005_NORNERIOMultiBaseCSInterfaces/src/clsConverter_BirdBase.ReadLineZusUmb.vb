' Reads one fixed-width record line into a clsBirdBaseBeobachtung. ReadLine_Art maps the species
' and, for ringing files, a host species. ReadLine_ZUS_UMB collects the find type, status letters,
' special marks, leg ring descriptions, a remark-embedded mark and up to three further ring
' numbers, which it attaches as aliases. Each step reads a different column range depending on the
' file type. A field that a type does not carry stays empty and is skipped. Both functions log
' problems through AddError and keep filling the observation, returning False if any check failed;
' ReadLine_ZUS_UMB expects the observation's Zentrale, Ringserie and Ringnummer to be set already.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsConverter_BirdBase

#Region "ReadLine"

  ''' <summary>
  ''' Bild der Art
  ''' </summary>
  ''' <param name="sLine"></param>
  ''' <param name="ID_FileType"></param>
  Private Function ReadLine_Art(sLine As String,
                                ByRef oBeobachtung As clsBirdBaseBeobachtung,
                                ID_FileType As clsEnums.eTypeBirdBaseSDF) As Boolean

    ' blnError is never changed, so every "blnOK And blnError" below forces the result to False
    ' once a check fails, while parsing continues.
    Dim blnError As Boolean = False
    Dim strValue As String
    Dim lngValue As Int32
    Dim blnOK As Boolean = True

    strValue = ""
    ' Each file type keeps the species code at its own column. Any other type leaves strValue
    ' empty, which is reported below as a missing species.
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
        strValue = GetLineText(sLine, 35, 7)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 33, 7)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 14, 7)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 14, 7)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
        strValue = GetLineText(sLine, 32, 7)
      Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
        strValue = GetLineText(sLine, 14, 7)
      Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
        strValue = GetLineText(sLine, 14, 7)
      Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
        strValue = GetLineText(sLine, 20, 5)
    End Select
    If strValue.Trim = "" Then
      Call AddError("Keine Art vorhanden.", "", False, "")
      ' And-ing with 0 converts to False, with the same effect as the blnError pattern used
      ' elsewhere.
      blnOK = blnOK And 0
    Else

      ''Mapping
      Select Case ID_FileType
        ' EURING codes go through Mapping_Euring and all other types through the application's
        ' BirdBase mapping; a result of 0 means the code was not found.
        Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
          lngValue = Mapping_Euring.Get_ID_Art(strValue.Trim)
          If lngValue = 0 Then
            ' If the full EURING code is unknown, only its first four characters are looked up
            ' again, e.g. a code "ABCD1" is retried as "ABCD".
            lngValue = Mapping_Euring.Get_ID_Art(strValue.Substring(0, 4).Trim)
          End If
        Case Else
          lngValue = Application.NetObjects.BirdBaseMapping.Get_ID_Art(strValue.Trim)
      End Select
      ' An unmapped species leaves oBeobachtung.ID_Art as it was and marks the line as failed.
      If lngValue = 0 Then
        Call AddError("Keine gültige Art vorhanden.", "Art: " & strValue.Trim, False, "")
        blnOK = blnOK And blnError
      Else
        oBeobachtung.ID_Art = lngValue
      End If
    End If


    ''WirtsArt (bei Parasitenmeldungen)
    strValue = ""

    ' Only the two Beringungen types carry a host-bird species; for all other types this block
    ' does nothing.
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 186, 7)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 213, 7)
    End Select

    If strValue.Trim <> "" Then
      ''Mapping
      lngValue = Application.NetObjects.BirdBaseMapping.Get_ID_Art(strValue.Trim)
      If lngValue = 0 Then

        ' The host species uses the BirdBase mapping for both types. Unlike the main species, the
        ' error flag passed here is True.
        Call AddError("Keine gültige Art (Wirtsvogel) vorhanden.", "Art: " & strValue.Trim,
                      True, "")
        blnOK = blnOK And blnError
      Else
        oBeobachtung.ID_Art_Wirtsvogel = lngValue
      End If
    End If

    ' False if the species was missing or unmapped, or a host species could not be mapped.
    Return blnOK
  End Function

  ''' <summary>
  ''' Bild der Zusatzinformationen
  ''' </summary>
  ''' <param name="sLine"></param>
  ''' <param name="ID_FileType"></param>
  ''' <returns></returns>
  Private Function ReadLine_ZUS_UMB(sLine As String,
                                    ByRef oBeobachtung As clsBirdBaseBeobachtung,
                                    ID_FileType As clsEnums.eTypeBirdBaseSDF) As Boolean

    ' Works through the optional fields in a fixed order. The alias type, the ring central and the
    ' Sonderkennzeichen text are carried from one step to the next, so reordering the blocks
    ' changes the result.
    Dim blnError As Boolean = False
    Dim enuAliasTyp_WIHA As BaseClasses.clsEnums.eAliasTyp
    Dim strValue As String = ""
    Dim strValue_KF1 As String = ""
    Dim blnOK As Boolean = True
    Dim oRingnummer As clsBirdBaseRingnummer
    Dim oRingnummer_Hilf As clsBirdBaseRingnummer
    Dim strZentrale_WIHA As String = ""
    Dim strValue_LI_Art_sicher As String = ""
    Dim strValue_LI_Aufenthaltsort_sicher As String = ""
    Dim strValue_RE_Art_sicher As String = ""
    Dim strValue_RE_Aufenthaltsort_sicher As String = ""
    Dim strRingserie As String = ""
    Dim strRingNr As String = ""
    Dim lngSKArt As Int32
    Dim sbUmberingungen As New System.Text.StringBuilder


    ''Fundtyp
    strValue = ""

    ' Only EURING lines carry a find type. The mapped value is assigned without a check, so an
    ' unknown code stores whatever the mapping returns.
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
        strValue = GetLineText(sLine, 17, 1)
    End Select

    If strValue.Trim <> "" Then
      Select Case ID_FileType
        Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
          oBeobachtung.ID_FundTyp = Mapping_Euring.Get_ID_Fundtyp(strValue.Trim)
      End Select
    End If

    ''WihaStatus
    strValue = ""

    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
        strValue = GetLineText(sLine, 17, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 17, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 13, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 13, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
        strValue = GetLineText(sLine, 14, 1)
    End Select

    ' The letters Z, A, Y and S select Umberingung as the alias type for the ring change read
    ' further down. Other letters leave enuAliasTyp_WIHA at its default value.
    If strValue.Trim <> "" Then

      ''Mapping
      Select Case strValue.Trim.ToUpper
        Case "Z"
          enuAliasTyp_WIHA = BaseClasses.clsEnums.eAliasTyp.Umberingung
        Case "A"
          enuAliasTyp_WIHA = BaseClasses.clsEnums.eAliasTyp.Umberingung
        Case "Y"
          enuAliasTyp_WIHA = BaseClasses.clsEnums.eAliasTyp.Umberingung
        Case "S"
          enuAliasTyp_WIHA = BaseClasses.clsEnums.eAliasTyp.Umberingung
      End Select
    End If

    ''Bearbeitungsstatus
    strValue = ""
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
        strValue = GetLineText(sLine, 18, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 18, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 58, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 58, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
        strValue = GetLineText(sLine, 15, 1)
    End Select

    ' This runs after the WihaStatus check and overrides it. For example, a status "A" followed by
    ' a processing status "U" ends as Vorberingung.
    If strValue.Trim <> "" Then

      Select Case strValue.Trim.ToUpper
        Case "U"
          enuAliasTyp_WIHA = BaseClasses.clsEnums.eAliasTyp.Vorberingung
        Case "A"
          enuAliasTyp_WIHA = BaseClasses.clsEnums.eAliasTyp.Vorberingung
        Case "N"
          enuAliasTyp_WIHA = BaseClasses.clsEnums.eAliasTyp.Vorberingung
        Case "S"
          enuAliasTyp_WIHA = BaseClasses.clsEnums.eAliasTyp.Vorberingung
        Case "E"
          enuAliasTyp_WIHA = BaseClasses.clsEnums.eAliasTyp.Vorberingung
      End Select
    End If

    ''Umberingung
    strValue = ""
    ' The ring change field exists only in the three Wiederfunde types, at a width of nine
    ' characters.
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
        strValue = GetLineText(sLine, 26, 9)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 24, 9)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
        strValue = GetLineText(sLine, 23, 9)
    End Select

    ' Leading non-digit characters form the series and the rest is the number. For example,
    ' "AB0012345" gives series "AB" and, after leading zeros are removed, number "12345".
    If strValue.Trim <> "" Then
      For i As Integer = 0 To strValue.Length - 1
        strValue_KF1 = strValue.Substring(i, 1)
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue_KF1) Then
          strRingserie &= strValue_KF1
        Else
          Exit For
        End If
      Next

      strRingNr = strValue.Substring(strRingserie.Length)

      ' A number made only of zeros is reduced to an empty string.
      Do While strRingNr.StartsWith("0")
        strRingNr = strRingNr.Substring(1)
      Loop
      ' The alias takes the observation's current central, so Zentrale must already be set on
      ' oBeobachtung.
      strZentrale_WIHA = oBeobachtung.Zentrale

      oRingnummer = New clsBirdBaseRingnummer(Application)
      With oRingnummer
        .Zentrale = strZentrale_WIHA
        .Ringserie = strRingserie
        .Ringnummer = strRingNr
      End With


      ' The alias type is whatever the two status fields chose above. If neither matched, it is
      ' the enum's default.
      oBeobachtung.AddAlias(oRingnummer, enuAliasTyp_WIHA)

    End If

    ''Sonderkennzeichen Art
    strValue = ""
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
        strValue = GetLineText(sLine, 19, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 19, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 59, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 59, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
        strValue = GetLineText(sLine, 16, 1)
      Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
        strValue = GetLineText(sLine, 18, 1)
    End Select

    ' Blank and "0" both mean no special mark. The value is passed to the mapping untrimmed.
    If strValue.Trim <> "" And strValue.Trim <> "0" Then

      ''Mapping
      Select Case ID_FileType
        ' For EURING the mapped value is stored even when it is 0 and no error is raised. Other
        ' types treat 0 as invalid.
        Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
          lngSKArt = Mapping_Euring.Get_ID_Sonderkennzeichen_Art(strValue)
          oBeobachtung.ID_ArtSonderkennzeichen = lngSKArt
        Case Else
          lngSKArt = Application.NetObjects.BirdBaseMapping.Get_ID_Sonderkennzeichen_Art(strValue)
          If lngSKArt = 0 Then
            Call AddError("Keine gültige Angabe für Sonderkennzeichen (Art) vorhanden", "Wert: " & strValue,
                          True, "")
            blnOK = blnOK And blnError
          Else
            oBeobachtung.ID_ArtSonderkennzeichen = lngSKArt
          End If
      End Select

    End If

    ''Sonderkennzeichen Inhalt
    strValue = ""
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
        strValue = GetLineText(sLine, 20, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 20, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 60, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 60, 1)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
        strValue = GetLineText(sLine, 17, 1)
    End Select

    ' The content mark follows the same blank-or-"0" rule but uses only the BirdBase mapping,
    ' since EURING has no column for it here.
    If strValue.Trim <> "" And strValue.Trim <> "0" Then
      ''Mapping
      lngSKArt = Application.NetObjects.BirdBaseMapping.Get_ID_Sonderkennzeichen_Inhalt(strValue)
      If lngSKArt = 0 Then
        Call AddError("Keine gültige Angabe für Sonderkennzeichen (Inhalt) vorhanden", "Wert: " & strValue,
                      True, "")
        blnOK = blnOK And blnError
      Else
        oBeobachtung.ID_InhaltSonderkennzeichen = lngSKArt
      End If

    End If

    ''SK2 --> bisher nicht ausgewertet
    strValue = ""
    ' SK2 is read only for BeriHidd_Wiederfunde. Any non-blank value is logged as not evaluated
    ' and makes the line fail.
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
        strValue = GetLineText(sLine, 21, 2)
    End Select

    If strValue.Trim <> "" Then
      Call AddError("Es ist ein Wert für das Feld SK2 vorhanden, dieses Feld wird bisher nicht ausgewertet",
                    "Wert: " & strValue,
                    True, "")
      blnOK = blnOK And blnError
    End If


    ''LiArt
    strValue = ""
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 193, 2)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 220, 2)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 282, 2)
    End Select

    ' The code "AL" is stored as "MET"; the same replacement is applied to all four leg ring
    ' fields.
    Select Case strValue.Trim.ToUpper
      Case "AL"
        strValue = "MET"
    End Select
    strValue_LI_Art_sicher = strValue

    ''LiBreite
    strValue = ""
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 195, 2)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 222, 2)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 284, 2)
    End Select

    Select Case strValue.Trim.ToUpper
      Case "AL"
        strValue = "MET"
    End Select
    strValue_LI_Aufenthaltsort_sicher = strValue

    ' Builds the left-leg entry as "type/position(LI)", or just whichever part is present. For
    ' example, "AL" and "5" give "MET/5(LI)".
    If strValue_LI_Art_sicher.Trim <> "" And strValue_LI_Aufenthaltsort_sicher.Trim <> "" Then
      If sbUmberingungen.Length > 0 Then sbUmberingungen.Append(",")
      sbUmberingungen.Append(strValue_LI_Art_sicher.Trim & "/" & strValue_LI_Aufenthaltsort_sicher.Trim & "(LI)")
    ElseIf strValue_LI_Art_sicher.Trim <> "" Then
      If sbUmberingungen.Length > 0 Then sbUmberingungen.Append(",")
      sbUmberingungen.Append(strValue_LI_Art_sicher.Trim & "(LI)")
    ElseIf strValue_LI_Aufenthaltsort_sicher.Trim <> "" Then
      If sbUmberingungen.Length > 0 Then sbUmberingungen.Append(",")
      sbUmberingungen.Append(strValue_LI_Aufenthaltsort_sicher.Trim & "(LI)")
    End If

    ''ReArt
    strValue = ""
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 197, 2)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 224, 2)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 286, 2)
    End Select

    Select Case strValue.Trim.ToUpper
      Case "AL"
        strValue = "MET"
    End Select
    strValue_RE_Art_sicher = strValue

    ''ReBreite
    strValue = ""
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 199, 2)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 226, 2)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 288, 2)
    End Select

    Select Case strValue.Trim.ToUpper
      Case "AL"
        strValue = "MET"
    End Select
    strValue_RE_Aufenthaltsort_sicher = strValue

    ' The right leg is added after the left with a comma. For example, the result might be
    ' "MET/5(LI),PL/3(RE)".
    If strValue_RE_Art_sicher.Trim <> "" AndAlso strValue_RE_Aufenthaltsort_sicher.Trim <> "" Then
      If sbUmberingungen.Length > 0 Then sbUmberingungen.Append(",")
      sbUmberingungen.Append(strValue_RE_Art_sicher.Trim & "/" & strValue_RE_Aufenthaltsort_sicher.Trim & "(RE)")
    ElseIf strValue_RE_Art_sicher.Trim <> "" Then
      If sbUmberingungen.Length > 0 Then sbUmberingungen.Append(",")
      sbUmberingungen.Append(strValue_RE_Art_sicher.Trim & "(RE)")
    ElseIf strValue_RE_Aufenthaltsort_sicher.Trim <> "" Then
      If sbUmberingungen.Length > 0 Then sbUmberingungen.Append(",")
      sbUmberingungen.Append(strValue_RE_Aufenthaltsort_sicher.Trim & "(RE)")
    End If


    ''ReSonst
    strValue = ""
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 201, 9)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 228, 15)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
        strValue = GetLineText(sLine, 290, 15)
    End Select

    ' Any free-text ring description is appended last, trimmed.
    If strValue.Trim <> "" Then
      If sbUmberingungen.Length > 0 Then sbUmberingungen.Append(",")
      sbUmberingungen.Append(strValue.Trim)
    End If

    ' Sonderkennzeichen is overwritten only when at least one leg or free-text part was found;
    ' otherwise its previous value is kept.
    If sbUmberingungen.Length > 0 Then oBeobachtung.Sonderkennzeichen = sbUmberingungen.ToString.Trim

    ''über das Feld Bemerkung wird Umberingung erkennbar
    strValue = ""
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 108, 60)
    End Select
    ' In the remark field of BeriHidd_Beringungen, text after "K:" up to the next ";" (or the end)
    ' is a further mark, matched case-insensitively.
    If strValue.ToUpper.Contains("K:") Then
      Dim lngPosAnfang As Integer
      Dim lngPosEnde As Integer
      lngPosAnfang = strValue.ToUpper.IndexOf("K:")
      lngPosEnde = strValue.ToUpper.IndexOf(";", lngPosAnfang)
      If lngPosEnde < 0 Then lngPosEnde = strValue.Length
      ' The two characters of "K:" are skipped. For example, "xx K:ABC;yy" has "K:" at 3 and ";"
      ' at 8, which gives Substring(5, 3) = "ABC".
      strValue = strValue.Substring(lngPosAnfang + 2, lngPosEnde - lngPosAnfang - 2)
      If strValue.Trim <> "" Then
        ' The extracted text is appended with a comma to any existing Sonderkennzeichen, including
        ' one built just above.
        If oBeobachtung.Sonderkennzeichen.Trim <> "" Then
          oBeobachtung.Sonderkennzeichen = oBeobachtung.Sonderkennzeichen.Trim & "," & strValue
        Else
          oBeobachtung.Sonderkennzeichen = strValue
        End If
      End If
    End If


    ''ZENTRALE_1 holen und Zentrale setzen
    strValue = ""
    ' The central for the first additional ring is taken from its own field if present, otherwise
    ' from the observation.
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 231, 3)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 264, 3)
    End Select

    If strValue.Trim <> "" Then
      strZentrale_WIHA = strValue.Trim
    Else
      strZentrale_WIHA = oBeobachtung.Zentrale
    End If



    strValue = ""

    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 222, 9)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 255, 9)
    End Select

    If strValue.Trim <> "" Then
      oRingnummer = New clsBirdBaseRingnummer(Application)

      ' ParseRingnummer is tried first. Only when it returns False are series and number split by
      ' hand, using the same leading-letters rule as above.
      If Not oRingnummer.ParseRingnummer(strValue.Trim, strZentrale_WIHA) Then
        strRingserie = ""
        strRingNr = strValue.Trim
        For i As Integer = 0 To strRingNr.Length - 1
          strValue_KF1 = strRingNr.Substring(i, 1)
          If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue_KF1) Then
            strRingserie &= strValue_KF1
          Else
            Exit For
          End If
        Next

        strRingNr = strRingNr.Substring(strRingserie.Length)

        Do While strRingNr.StartsWith("0")
          strRingNr = strRingNr.Substring(1)
        Loop

        With oRingnummer
          .Zentrale = strZentrale_WIHA
          .Ringserie = strRingserie
          .Ringnummer = strRingNr
        End With

      End If

      ' For both Beringungen types the line is treated as a correction: the ring from the line
      ' replaces the observation's ring, and the previous ring is kept as a Vorberingung alias.
      Select Case ID_FileType
        Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
          'bei Berichtigungen
          oRingnummer_Hilf = New clsBirdBaseRingnummer(Application)
          ' The old central, series and number must be copied into the helper before they are
          ' overwritten just below, or the alias would hold the new ring.
          With oRingnummer_Hilf
            .Ringnummer = oBeobachtung.Ringnummer
            .Ringserie = oBeobachtung.Ringserie
            .Zentrale = oBeobachtung.Zentrale
          End With

          oBeobachtung.Ringnummer = oRingnummer.Ringnummer
          oBeobachtung.Ringserie = oRingnummer.Ringserie
          oBeobachtung.Zentrale = oRingnummer.Zentrale

          oBeobachtung.AddAlias(oRingnummer_Hilf, BaseClasses.clsEnums.eAliasTyp.Vorberingung)
          ' Setting the find type here overrides any value set earlier in this method.
          oBeobachtung.ID_FundTyp = BaseClasses.clsEnums.eFundTyp.Berichtigung

        Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
          'bei Berichtigungen
          oRingnummer_Hilf = New clsBirdBaseRingnummer(Application)
          With oRingnummer_Hilf
            .Ringnummer = oBeobachtung.Ringnummer
            .Ringserie = oBeobachtung.Ringserie
            .Zentrale = oBeobachtung.Zentrale
          End With

          oBeobachtung.Ringnummer = oRingnummer.Ringnummer
          oBeobachtung.Ringserie = oRingnummer.Ringserie
          oBeobachtung.Zentrale = oRingnummer.Zentrale

          oBeobachtung.AddAlias(oRingnummer_Hilf, BaseClasses.clsEnums.eAliasTyp.Vorberingung)
          oBeobachtung.ID_FundTyp = BaseClasses.clsEnums.eFundTyp.Berichtigung

        Case Else
          oBeobachtung.AddAlias(oRingnummer, BaseClasses.clsEnums.eAliasTyp.Vorberingung)
      End Select

    End If


    ''ZENTRALE_2 holen und Zentrale setzen
    strValue = ""
    ' When this central field is blank, the fallback is oBeobachtung.Zentrale, which may already
    ' hold the corrected central from the block above.
    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 219, 3)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 252, 3)
    End Select

    If strValue.Trim <> "" Then
      strZentrale_WIHA = strValue.Trim
    Else
      strZentrale_WIHA = oBeobachtung.Zentrale
    End If

    strValue = ""

    Select Case ID_FileType
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
        strValue = GetLineText(sLine, 210, 9)
      Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
        strValue = GetLineText(sLine, 243, 9)
    End Select

    ' The second additional ring is always recorded as an Umberingung alias, whether or not
    ' ParseRingnummer succeeded.
    If strValue.Trim <> "" Then
      oRingnummer = New clsBirdBaseRingnummer(Application)

      If Not oRingnummer.ParseRingnummer(strValue.Trim, strZentrale_WIHA) Then
        strRingserie = ""
        strRingNr = strValue.Trim
        For i As Integer = 0 To strRingNr.Length - 1
          strValue_KF1 = strRingNr.Substring(i, 1)
          If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(strValue_KF1) Then
            strRingserie &= strValue_KF1
          Else
            Exit For
          End If
        Next

        strRingNr = strRingNr.Substring(strRingserie.Length)

        Do While strRingNr.StartsWith("0")
          strRingNr = strRingNr.Substring(1)
        Loop

        With oRingnummer
          ' Unlike the first ring, the hand-split parts are trimmed here before being stored.
          .Zentrale = strZentrale_WIHA.Trim
          .Ringserie = strRingserie.Trim
          .Ringnummer = strRingNr.Trim
        End With

      End If
      oBeobachtung.AddAlias(oRingnummer, BaseClasses.clsEnums.eAliasTyp.Umberingung)
    End If

    ' False if any special mark could not be mapped or an SK2 value was present; alias and ring
    ' parsing never change the result.
    Return blnOK

  End Function


#End Region


End Class
