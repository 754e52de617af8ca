' Loads one tblFFHKBS row, selected by ID_KBS, into read-only fields and turns some of them into
' display text. The constructor and the Application and ID_KBS setters each call ReadFromDatabase,
' which always starts with ClearData. A missing connection, an ID of 0 or anything other than
' exactly one matching row therefore leaves the defaults in place. The A, B and C getters replace
' empty or placeholder class texts with ranges built from Grenze_A and Grenze_C. Bundesland and
' Flag read a dictionary filled from columns Flag_20001 to Flag_20017. IDs_Required is parsed from
' a comma list.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Public Class clsFFHKBSItem

    ''' <summary>
    ''' Starts as a fresh clsApplication; the constructor replaces it at once.
    ''' </summary>
    Private _App As New clsApplication
    Private _ID_KBS As Integer = 0
    Private _ID_Art As Integer = 0
    Private _Kriterium As String = ""
    Private _Kriterium_Info As String = ""
    Private _Einheit As String = ""
    Private _A As String = ""
    Private _B As String = ""
    Private _C As String = ""
    ''' <summary>
    ''' Keyed 20001 to 20017. After ClearData it holds all 17 keys, each set to False, and
    ''' ReadFromDatabase overwrites them from the row.
    ''' </summary>
    Private _Flags As New Dictionary(Of Integer, Boolean)
    Private _ID_Sort As Integer = 0
    Private _ID_Mapping As Integer = 0
    Private _ID_KBSGruppe As clsEnums.eFFHKBSGruppe = clsEnums.eFFHKBSGruppe.kein
    Private _Flag_Visible As Boolean = True
    Private _JahrVon As Integer = 0
    Private _JahrBis As Integer = 0
    ''' <summary>
    ''' The same list instance is cleared and refilled on each reload, so a caller holding
    ''' IDs_Required sees its contents change.
    ''' </summary>
    Private _IDs_Required As New List(Of Integer)
    Private _IDs_Required_Text As String
    Private _ID_Wichtung As Integer = 0
    Private _ID_DataType As clsEnums.eFFHDataType = clsEnums.eFFHDataType.DT_Text
    Private _Grenze_A As Double = 0
    Private _Grenze_C As Double = 0
    Private _ID_KBS_Prev As Integer = 0
    Private _Flag_Begruendung As Boolean = True
    Private _Description As String = ""

    ''' <summary>
    ''' Assigning an application reloads the row through the new application's database.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ReadFromDatabase()
        End Set
    End Property
    ''' <summary>
    ''' With the Deutschland flag set and ID_Mapping &gt; 0, the result is Deutschland even if the
    ''' system's state flag is set. Otherwise it is the system's state if that flag is set, else
    ''' Deutschland. It indexes _Flags directly, so the key must exist, unlike Flag, which returns
    ''' False for unknown keys.
    ''' </summary>
    Public ReadOnly Property Bundesland As eBundeslaender
        Get
            If _Flags(eBundeslaender.Deutschland) = True And ID_Mapping > 0 Then
                Return eBundeslaender.Deutschland
            Else
                If _Flags(_App.System.Bundesland) Then
                    Return _App.System.Bundesland
                Else
                    Return eBundeslaender.Deutschland
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' Every assignment reloads, even of the same value; assigning 0 leaves the cleared defaults.
    ''' </summary>
    Public Property ID_KBS As Integer
        Get
            Return _ID_KBS
        End Get
        Set(value As Integer)
            _ID_KBS = value
            ReadFromDatabase()
        End Set
    End Property
    Public ReadOnly Property ID_Art As Integer
        Get
            Return _ID_Art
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
    Public ReadOnly Property Description As String
        Get
            Return _Description
        End Get
    End Property
    Public ReadOnly Property Einheit As String
        Get
            Return _Einheit
        End Get
    End Property
    Public ReadOnly Property A As String
        Get
            ' If the trimmed text is empty, "..." or starts with character code 133, and Grenze_A
            ' > 0, the text comes from the limit. For example, Grenze_A 25 gives "> 25 %" for
            ' DT_Prozent and "> 25" for other types. Otherwise an empty or placeholder text gives
            ' "keine Angabe", and any other text is returned untrimmed.
            If (_A.Trim() = "" OrElse _A.Trim() = "..." OrElse Asc(_A.Trim()) = 133) AndAlso _Grenze_A > 0 Then
                Select Case ID_DataType
                    Case clsEnums.eFFHDataType.DT_Prozent : Return "> " & _Grenze_A & " %"
                    Case Else : Return "> " & _Grenze_A
                End Select
            Else
                If _A.Trim.Length = 0 Then
                    Return "keine Angabe"
                Else
                    If _A.Trim() = "..." OrElse Asc(_A) = 133 Then
                        Return "keine Angabe"
                    Else
                        Return _A
                    End If
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property B As String
        Get
            ' Builds a range only when both limits are positive. For example, Grenze_C 10 and
            ' Grenze_A 25 give "10 bis 25 %" for DT_Prozent. Otherwise the same fallback as in A
            ' applies.
            If (_B.Trim() = "" OrElse _B.Trim() = "..." OrElse Asc(_B.Trim()) = 133) AndAlso _Grenze_C > 0 AndAlso _Grenze_A > 0 Then
                Select Case ID_DataType
                    Case clsEnums.eFFHDataType.DT_Prozent : Return _Grenze_C & " bis " & _Grenze_A & " %"
                    Case Else : Return _Grenze_C & " bis " & _Grenze_A
                End Select
            Else
                If _B.Trim.Length = 0 Then
                    Return "keine Angabe"
                Else
                    If _B.Trim() = "..." OrElse Asc(_B) = 133 Then
                        Return "keine Angabe"
                    Else
                        Return _B
                    End If
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property C As String
        Get
            ' Mirrors A but uses Grenze_C and "<". For example, Grenze_C 10 gives "< 10" for
            ' non-percent types.
            If (_C.Trim() = "" OrElse _C.Trim() = "..." OrElse Asc(_C.Trim()) = 133) AndAlso _Grenze_C > 0 Then
                Select Case ID_DataType
                    Case clsEnums.eFFHDataType.DT_Prozent : Return "< " & _Grenze_C & " %"
                    Case Else : Return "< " & _Grenze_C
                End Select
            Else
                If _C.Trim.Length = 0 Then
                    Return "keine Angabe"
                Else
                    If _C.Trim() = "..." OrElse Asc(_C) = 133 Then
                        Return "keine Angabe"
                    Else
                        Return _C
                    End If
                End If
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
    Public ReadOnly Property ID_KBSGruppe As clsEnums.eFFHKBSGruppe
        Get
            Return _ID_KBSGruppe
        End Get
    End Property
    ''' <summary>
    ''' Data type values 6 to 17 take precedence over the group and give "Zusatzinformationen".
    ''' Otherwise the group decides, and kein or an unlisted group gives "".
    ''' </summary>
    Public ReadOnly Property KBSGruppe As String
        Get
            Select Case _ID_DataType
                Case 6 To 17
                    Return "Zusatzinformationen"
                Case Else
                    Select Case _ID_KBSGruppe
                        Case clsEnums.eFFHKBSGruppe.Beeintraechtigungen : Return "Beeinträchtigungen"
                        Case clsEnums.eFFHKBSGruppe.ZustandDerPopulation : Return "Zustand der Population"
                        Case clsEnums.eFFHKBSGruppe.Habitatqualitaet : Return "Habitatqualität"
                        Case Else : Return ""
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Default property, so item(eBundesland) reads the flag stored for that key; a key that is not
    ''' in the dictionary yields False rather than an exception.
    ''' </summary>
    Default Public ReadOnly Property Flag(Bundesland As eBundeslaender) As Boolean
        Get
            If Not _Flags.ContainsKey(Bundesland) Then
                Return False
            Else
                Return _Flags(Bundesland)
            End If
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
    Public ReadOnly Property IDs_Required As List(Of Integer)
        Get
            Return _IDs_Required
        End Get
    End Property
    Public ReadOnly Property ID_DataType As clsEnums.eFFHDataType
        Get
            Return _ID_DataType
        End Get
    End Property
    Public ReadOnly Property ID_Wichtung As Integer
        Get
            Return _ID_Wichtung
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

    ''' <summary>
    ''' Assigns the backing fields directly instead of going through the setters, so the row is
    ''' loaded only once.
    ''' </summary>
    Public Sub New(Application As clsApplication, ID_KBS As Integer)

        _App = Application
        _ID_KBS = ID_KBS

        ReadFromDatabase()

    End Sub

    ''' <summary>
    ''' Resets first, then returns early with the defaults when there is no connection or ID_KBS is
    ''' 0.
    ''' </summary>
    Private Sub ReadFromDatabase()

        ClearData()

        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _ID_KBS = 0 Then Exit Sub

        Dim DS As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFFHKBS WHERE ID_KBS=" & _ID_KBS, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

        ' A row is loaded only when exactly one is found; zero rows keep the cleared values.
        If DS.Tables(0).Rows.Count = 1 Then

            _ID_Art = NZ(DS.Tables(0).Rows(0).Item("ID_Art"), 0)
            _Kriterium = NZ(DS.Tables(0).Rows(0).Item("Kriterium"), "")
            _Kriterium_Info = NZ(DS.Tables(0).Rows(0).Item("Kriterium_Info"), "")
            _Description = NZ(DS.Tables(0).Rows(0).Item("Description"), "")
            _Einheit = NZ(DS.Tables(0).Rows(0).Item("Einheit"), "")
            _A = NZ(DS.Tables(0).Rows(0).Item("A"), "")
            _B = NZ(DS.Tables(0).Rows(0).Item("B"), "")
            _C = NZ(DS.Tables(0).Rows(0).Item("C"), "")

            ' Reads one column per key, named "Flag_" plus the number. Removing before adding
            ' replaces the value that ClearData set.
            For ZP As Integer = 20001 To 20017
                If _Flags.ContainsKey(ZP) Then _Flags.Remove(ZP)
                _Flags.Add(ZP, NZ(DS.Tables(0).Rows(0).Item("Flag_" & ZP), False))
            Next

            _ID_Sort = NZ(DS.Tables(0).Rows(0).Item("ID_Sort"), 0)
            _ID_Mapping = NZ(DS.Tables(0).Rows(0).Item("ID_Mapping"), 0)
            _ID_KBSGruppe = NZ(DS.Tables(0).Rows(0).Item("ID_KBSGruppe"), 0)
            _ID_KBS_Prev = NZ(DS.Tables(0).Rows(0).Item("ID_KBS_Prev"), 0)
            ' A null column becomes False here, although ClearData's default is True.
            _Flag_Visible = NZ(DS.Tables(0).Rows(0).Item("Flag_Visible"), 0)
            _JahrBis = NZ(DS.Tables(0).Rows(0).Item("JahrBis"), 0)
            _JahrVon = NZ(DS.Tables(0).Rows(0).Item("JahrVon"), 0)
            _ID_Wichtung = NZ(DS.Tables(0).Rows(0).Item("ID_Wichtung"), 0)
            ' A null data type falls back to the value 5, whereas ClearData sets DT_Text.
            _ID_DataType = NZ(DS.Tables(0).Rows(0).Item("ID_DataType"), 5)
            _Grenze_A = CDbl_DE(NZ(DS.Tables(0).Rows(0).Item("Grenze_A"), 0))
            _Grenze_C = CDbl_DE(NZ(DS.Tables(0).Rows(0).Item("Grenze_C"), 0))
            ' Null gives False. ClearData also sets False, so the True initializer never survives
            ' the constructor's first load.
            _Flag_Begruendung = NZ(DS.Tables(0).Rows(0).Item("Flag_Begruendung"), 0)

            _IDs_Required.Clear()
            _IDs_Required_Text = NZ(DS.Tables(0).Rows(0).Item("IDs_Required"), "")

            ' Keeps distinct numeric entries in order, skipping blanks and non-numbers: "3,
            ' 7,x,3,,12" yields 3, 7, 12.
            If Not _IDs_Required_Text.Trim = "" Then

                Dim t() As String = _IDs_Required_Text.Split(",")

                For Each IDR As String In t
                    If IDR.Trim = "" Then Continue For
                    If Not IsNumber(IDR.Trim) Then Continue For
                    If _IDs_Required.Contains(CInt(IDR.Trim)) Then Continue For

                    _IDs_Required.Add(CInt(IDR.Trim))
                Next

            End If

        End If

    End Sub
    ''' <summary>
    ''' Resets every loaded value. Flag_Visible returns to True, while Flag_Begruendung becomes
    ''' False.
    ''' </summary>
    Private Sub ClearData()

        For ZP As Integer = 20001 To 20017
            If _Flags.ContainsKey(ZP) Then _Flags.Remove(ZP)
            _Flags.Add(ZP, False)
        Next

        _ID_Art = 0
        _Kriterium = ""
        _Kriterium_Info = ""
        _Description = ""
        _Einheit = ""
        _A = ""
        _B = ""
        _C = ""
        _ID_Sort = 0
        _ID_Mapping = 0
        _ID_KBSGruppe = 0
        _Flag_Visible = True
        _JahrVon = 0
        _JahrBis = 0
        _Flag_Begruendung = False
        _ID_Wichtung = 0
        _ID_DataType = clsEnums.eFFHDataType.DT_Text
        _Grenze_A = 0
        _Grenze_C = 0
        _ID_KBS_Prev = 0

        _IDs_Required.Clear()
        _IDs_Required_Text = ""

    End Sub

End Class
