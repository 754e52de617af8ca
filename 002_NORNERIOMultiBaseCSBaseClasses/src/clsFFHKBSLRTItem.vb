' Loads one row of tblFFHKBSLRT, chosen by ID_KBSLRT, into private fields and exposes them as
' read-only properties. A, B, C and Bundesland are worked out from those fields each time they are
' read. ReadFromDatabase always starts with ClearData, so a skipped or failed lookup leaves the
' defaults rather than values from an earlier row. The constructor and the setters of Application
' and ID_KBSLRT each trigger that reload, so changing either one replaces every loaded value. The
' per-state flags are kept in a dictionary keyed by the integers 20001 to 20017 and filled from
' the columns Flag_20001 to Flag_20017.
Imports NORNERIO.Standard.BaseClasses

Public Class clsFFHKBSLRTItem

    ''' <summary>
    ''' The constructor replaces this instance, and ReadFromDatabase reads its Database and
    ''' NetObjects members.
    ''' </summary>
    Private _App As New clsApplication



    Private _ID_KBSLRT As Integer = 0

    Private _ID_LRT As Integer = 0
    Private _Kriterium As String = ""
    Private _Kriterium_Info As String = ""
    Private _Einheit As String = ""
    Private _A As String = ""
    Private _B As String = ""
    Private _C As String = ""
    ''' <summary>
    ''' Holds exactly the keys 20001 to 20017 once ClearData has run, which every construction does.
    ''' ClearData and ReadFromDatabase remove and re-add each key rather than assigning to it, so
    ''' the count stays at 17.
    ''' </summary>
    Private _Flags As New Generic.Dictionary(Of Integer, Boolean)
    Private _ID_Sort As Integer = 0
    Private _ID_Mapping As Integer = 0
    Private _ID_KBSLRTGruppe As clsEnums.eFFHKBSLRTGruppe = 0
    Private _Flag_Visible As Boolean = True
    ''' <summary>
    ''' ClearData sets this to False, so the True initializer never survives construction; an item
    ''' without a loaded row reports False.
    ''' </summary>
    Private _Flag_Begruendung As Boolean = True
    Private _JahrVon As Integer = 0
    Private _JahrBis As Integer = 0
    ''' <summary>
    ''' Parsed from the comma-separated IDs_Required column as distinct integers, while
    ''' IDs_Required_Text returns the unparsed text.
    ''' </summary>
    Private _IDs_Required As New List(Of Integer)
    Private _IDs_Required_Text As String
    Private _ID_DataType As clsEnums.eFFHDataType = clsEnums.eFFHDataType.DT_Text
    ''' <summary>
    ''' A limit of 0 or less counts as absent, and A, B and C then fall back to "keine Angabe" when
    ''' their stored text is empty.
    ''' </summary>
    Private _Grenze_A As Double = 0
    Private _Grenze_C As Double = 0

    Private _ID_KBSLRT_Prev As Integer = 0

    Private _ID_LRTArtenliste As Integer = 0

    Private _Description As String = ""

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Reloads with the new application's connection and the current ID_KBSLRT. All fields
            ' are cleared first, so an application without a connection leaves the item empty.
            ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            ' The dictionary indexer throws for a state that is not a stored key, and only 20001
            ' to 20017 are stored. The federal list (Deutschland) takes priority over the system state only when
            ' ID_Mapping > 0.
            If _Flags(Enums.eBundeslaender.Deutschland) = True AndAlso ID_Mapping > 0 Then
                Return Enums.eBundeslaender.Deutschland
            Else
                ' Also reached when the Deutschland flag is set but ID_Mapping is 0.
                If _Flags(_App.System.Bundesland) = True Then
                    Return _App.System.Bundesland
                Else
                    ' Falls back to Deutschland even when its own flag is False, so Deutschland is
                    ' returned unless the system state's flag is set and the first condition did
                    ' not apply.
                    Return Enums.eBundeslaender.Deutschland
                End If
            End If
        End Get
    End Property
    Public Property ID_KBSLRT As Integer
        Get
            Return _ID_KBSLRT
        End Get
        Set(value As Integer)
            _ID_KBSLRT = value
            ' Same reload as the Application setter; an ID of 0 leaves every field at its
            ' ClearData default.
            ReadFromDatabase()
        End Set
    End Property
    Public ReadOnly Property ID_LRT As Integer
        Get
            Return _ID_LRT
        End Get
    End Property
    Public ReadOnly Property Description As String
        Get
            Return _Description
        End Get
    End Property
    Public ReadOnly Property Kriterium As String
        Get
            Return _Kriterium
        End Get
    End Property
    Public ReadOnly Property Kriterium_Info As String
        Get
            Return _Kriterium_Info
        End Get
    End Property
    Public ReadOnly Property Einheit As String
        Get
            Return _Einheit
        End Get
    End Property
    Public ReadOnly Property A As String
        Get
            ' Stored text counts as empty when it is blank, "..." or starts with character code
            ' 133, and only then is a limit text generated. Example: empty _A with _Grenze_A = 75
            ' gives "> 75 %" for DT_Prozent and "> 75" for any other data type.
            If (_A.Trim = "" OrElse _A.Trim = "..." OrElse Asc(_A) = 133) Then
                If _Grenze_A > 0 Then
                    Select Case ID_DataType
                        Case clsEnums.eFFHDataType.DT_Prozent
                            Return "> " & _Grenze_A & " %"
                        Case Else
                            Return "> " & _Grenze_A
                    End Select
                End If
            End If
            ' Reached when the stored text is usable or no positive limit exists; an empty text
            ' with _Grenze_A = 0 yields "keine Angabe".
            If _A.Trim.Length = 0 OrElse _A.Trim = "..." OrElse Asc(_A) = 133 Then
                Return "keine Angabe"
            Else
                Return _A
            End If
        End Get
    End Property
    Public ReadOnly Property B As String
        Get
            ' B needs both limits above 0 because it spans the range between them: _Grenze_C = 25
            ' and _Grenze_A = 75 with DT_Prozent give "25 bis 75 %". If either limit is 0, an
            ' empty B reads "keine Angabe".
            If (_B.Trim = "" OrElse _B.Trim = "..." OrElse Asc(_B) = 133) Then
                If _Grenze_C > 0 AndAlso _Grenze_A > 0 Then
                    Select Case ID_DataType
                        Case clsEnums.eFFHDataType.DT_Prozent
                            Return _Grenze_C & " bis " & _Grenze_A & " %"
                        Case Else
                            Return _Grenze_C & " bis " & _Grenze_A
                    End Select

                End If
            End If
            If _B.Trim.Length = 0 OrElse _B.Trim = "..." OrElse Asc(_B) = 133 Then
                Return "keine Angabe"
            Else
                Return _B
            End If
        End Get
    End Property
    Public ReadOnly Property C As String
        Get
            ' Mirrors A but uses the lower limit: empty _C with _Grenze_C = 25 gives "< 25", or "<
            ' 25 %" for DT_Prozent.
            If (_C.Trim = "" OrElse _C.Trim = "..." OrElse Asc(_C) = 133) Then
                If _Grenze_C > 0 Then
                    Select Case ID_DataType
                        Case clsEnums.eFFHDataType.DT_Prozent
                            Return "< " & _Grenze_C & " %"
                        Case Else
                            Return "< " & _Grenze_C
                    End Select
                End If
            End If
            If _C.Trim.Length = 0 OrElse _C.Trim = "..." OrElse Asc(_C) = 133 Then
                Return "keine Angabe"
            Else
                Return _C
            End If
        End Get
    End Property
    Public ReadOnly Property ID_Sort As Integer
        Get
            Return _ID_Sort
        End Get
    End Property
    Public ReadOnly Property ID_Mapping As Integer
        Get
            Return _ID_Mapping
        End Get
    End Property
    Public ReadOnly Property ID_KBSLRTGruppe As clsEnums.eFFHKBSLRTGruppe
        Get
            Return _ID_KBSLRTGruppe
        End Get
    End Property
    Public ReadOnly Property KBSLRTGruppe As String
        Get
            ' Every Zusatzinfo data type reports "Zusatzinformationen" whatever _ID_KBSLRTGruppe
            ' holds, so this check has to stay ahead of the group switch.
            Select Case _ID_DataType
                Case clsEnums.eFFHDataType.DT_Zusatzinfo,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_UG,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_TG,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_Integer,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_UG,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_TG,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_Double,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_Double_UG,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_Double_TG,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_UG,
                        clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_TG
                    Return "Zusatzinformationen"
            End Select

            Select Case _ID_KBSLRTGruppe
                Case clsEnums.eFFHKBSLRTGruppe.Beeintraechtigungen
                    Return "Beeinträchtigungen"
                Case clsEnums.eFFHKBSLRTGruppe.Arteninventar
                    Return "Arteninventar"
                Case clsEnums.eFFHKBSLRTGruppe.Habitatstrukturen
                    Return "Habitatstrukturen"
                ' Groups not listed, including the 0 that ClearData sets, give an empty string.
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    Public ReadOnly Property Flag(ByVal Bundesland As Enums.eBundeslaender) As Boolean
        Get
            ' Unlike Bundesland, which indexes _Flags directly, this returns False for a state
            ' that is not among the stored keys.
            If Not _Flags.ContainsKey(Bundesland) Then Return False
            Return _Flags(Bundesland)
        End Get
    End Property
    Public ReadOnly Property Flag_Visible As Boolean
        Get
            Return _Flag_Visible
        End Get
    End Property
    Public ReadOnly Property JahrVon As Integer
        Get
            Return _JahrVon
        End Get
    End Property
    Public ReadOnly Property JahrBis As Integer
        Get
            Return _JahrBis
        End Get
    End Property
    Public ReadOnly Property IDs_Required_Text As String
        Get
            Return _IDs_Required_Text
        End Get
    End Property
    Public ReadOnly Property ID_DataType As clsEnums.eFFHDataType
        Get
            Return _ID_DataType
        End Get
    End Property
    Public ReadOnly Property Flag_Begruendung As Boolean
        Get
            Return _Flag_Begruendung
        End Get
    End Property

    Public ReadOnly Property Grenze_C As Double
        Get
            Return _Grenze_C
        End Get
    End Property

    Public ReadOnly Property Grenze_A As Double
        Get
            Return _Grenze_A
        End Get
    End Property

    Public ReadOnly Property ID_LRTArtenliste As Integer
        Get
            Return _ID_LRTArtenliste
        End Get
    End Property
    Public ReadOnly Property ID_KBSLRT_Prev As Integer
        Get
            Return _ID_KBSLRT_Prev
        End Get
    End Property


    ''' <summary>
    ''' Sets both fields directly rather than through the property setters, so the row is loaded
    ''' once instead of twice.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal ID_KBSLRT As Integer)
        _App = Application
        _ID_KBSLRT = ID_KBSLRT
        ReadFromDatabase()
    End Sub
    Private Sub ReadFromDatabase()
        ClearData()
        ' With no connection or an ID of 0, the method returns right after ClearData and the
        ' defaults stay in place.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _ID_KBSLRT = 0 Then Exit Sub
        Dim DS As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFFHKBSLRT WHERE ID_KBSLRT=" & _ID_KBSLRT, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        ' Zero matching rows, or more than one, are treated like a missing row, and the item keeps
        ' its cleared defaults.
        If DS.Tables(0).Rows.Count = 1 Then
            _ID_LRT = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("ID_LRT"), 0)
            _Kriterium = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Kriterium"), "")
            _Kriterium_Info = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Kriterium_Info"), "")
            _Description = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Description"), "")
            _Einheit = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Einheit"), "")
            _A = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("A"), "")
            _B = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("B"), "")
            _C = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("C"), "")
            ' The row indexer is called for all 17 state columns, so each Flag_ column has to
            ' exist in the table; NULL becomes False.
            For i As Integer = 20001 To 20017
                If _Flags.ContainsKey(i) Then _Flags.Remove(i)
                _Flags.Add(i, NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Flag_" & i), False))
            Next
            _ID_Sort = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("ID_Sort"), 0)
            _ID_Mapping = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("ID_Mapping"), 0)
            _ID_KBSLRTGruppe = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("ID_KBSLRTGruppe"), 0)
            _ID_KBSLRT_Prev = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("ID_KBSLRT_Prev"), 0)
            _ID_LRTArtenliste = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("ID_LRTArtenliste"), 0)

            _Flag_Visible = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Flag_Visible"), 0)
            _JahrBis = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("JahrBis"), 0)
            _JahrVon = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("JahrVon"), 0)
            ' A NULL data type falls back to DT_Text, the same default ClearData sets.
            _ID_DataType = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("ID_DataType"), clsEnums.eFFHDataType.DT_Text)
            _Grenze_A = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Grenze_A"), 0))
            _Grenze_C = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Grenze_C"), 0))
            _Flag_Begruendung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("Flag_Begruendung"), 0)
            _IDs_Required.Clear()
            _IDs_Required_Text = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0)("IDs_Required"), "")
            ' Blank entries, entries IsNumber rejects and repeats are skipped, and first
            ' appearance sets the order. Example: "12, 7,,12" yields 12 and 7.
            If _IDs_Required_Text.Trim <> "" Then
                Dim strArray As String() = _IDs_Required_Text.Split(",")
                For Each s As String In strArray
                    If s.Trim = "" Then
                        Continue For
                    End If
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s.Trim) Then
                        Continue For
                    End If
                    If _IDs_Required.Contains(s.Trim) Then
                        Continue For
                    End If
                    _IDs_Required.Add(CInt(s.Trim))
                Next
            End If
        End If

    End Sub
    Private Sub ClearData()
        ' Resets every state flag to False but keeps all 17 keys, so Flag and Bundesland see a
        ' complete dictionary even when no row is loaded.
        For i As Integer = 20001 To 20017
            If _Flags.ContainsKey(i) Then _Flags.Remove(i)
            _Flags.Add(i, False)
        Next
        _ID_LRT = 0
        _Kriterium = ""
        _Kriterium_Info = ""
        _Description = ""
        _Einheit = ""
        _A = ""
        _B = ""
        _C = ""
        _ID_Sort = 0
        _ID_Mapping = 0
        _ID_KBSLRTGruppe = 0
        _Flag_Visible = True
        _JahrVon = 0
        _JahrBis = 0
        _IDs_Required_Text = ""
        _IDs_Required.Clear()
        _Flag_Begruendung = False
        _ID_KBSLRT_Prev = 0
        _ID_LRTArtenliste = 0

        _ID_DataType = clsEnums.eFFHDataType.DT_Text
        _Grenze_A = 0
        _Grenze_C = 0
    End Sub

End Class
