' Holds one species record as plain settable properties: names in several languages, author, IDs,
' codes, taxon status and a list of integers, plus read-only properties that build display strings
' from them on every read. The display properties fall back through the name fields when the
' preferred one is blank, trimming each value as they go. The three classification flags pass
' ID_Art to clsGlobalFunctions, and DisplayText uses them to decide whether to add the category
' description. clsArtDataBiometric is a separate holder of min/max measurement ranges and flags
' keyed by ID_Art, all defaulting to zero or False.
Imports System.Text
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles.My.Resources
Imports NORNERIO.Standard.RessourcenFiles.Config

Public Class clsArtData

    Public Property Art_Deutsch() As String = ""
    Public Property Art_Wissenschaftlich() As String = ""
    Public Property Art_User() As String = ""
    Public Property Art_English() As String = ""
    Public Property Art_French() As String = ""
    Public Property Art_Spanish() As String = ""
    Public Property Art_German() As String = ""
    Public Property Art_BirdBase() As String = ""

    Public Property Autor() As String = ""
    Public Property Erfassungsname() As String = ""

    Public Property ID_Kategorie() As Integer = 0
    Public Property ID_Art() As Integer = 0
    Public Property ID_Secundum() As Integer = 0
    Public Property ID_Gruppe() As Integer = 0

    Public Property BfN_Code() As String = ""
    Public Property ID_ArtenTyp() As Integer = 0
    Public Property ID_Parent() As Integer = 0

    Public Property Art_Kuerzel_BirdBase() As String = ""

    Public Property FFH() As String = ""
    Public Property BNatSchG() As String = ""

    Public Property SystemCode() As String = ""

    ''' <summary>
    ''' New records start with the valid taxon status unless a caller sets another.
    ''' </summary>
    Public Property ID_TaxaStatus() As clsEnums.eTaxaStatus = clsEnums.eTaxaStatus.TaxaGueltig
    ''' <summary>
    ''' Each instance gets its own empty list, so callers can add to it at once without creating
    ''' one.
    ''' </summary>
    Public Property Bundeslaender() As New List(Of Integer)

#Region "Readonly Property"

    ''' <summary>
    ''' The setter stores the value untrimmed; the getter trims it and falls back to
    ''' Art_Wissenschaftlich when it is blank or whitespace only.
    ''' </summary>
    Public Property Art_Subgenus() As String
        Set(value As String)
            _Art_Subgenus = value
        End Set
        Get
            If _Art_Subgenus.Trim = "" Then Return Art_Wissenschaftlich Else Return _Art_Subgenus.Trim
        End Get
    End Property

    Private _Art_Subgenus As String = ""

    Public ReadOnly Property Art_Wissenschaftlich_Autor() As String
        Get
            ' Example: Art_Wissenschaftlich "Turdus merula " and Autor " L." give "Turdus merula
            ' L.", while a blank Autor gives just "Turdus merula".
            If Autor.Trim = "" Then Return Art_Wissenschaftlich.Trim Else Return Art_Wissenschaftlich.Trim & " " & Autor.Trim
        End Get
    End Property

    Public ReadOnly Property Art_Subgenus_Autor() As String
        Get
            ' Reads the backing field rather than Art_Subgenus, so a blank subgenus falls back to
            ' the scientific name together with its author.
            If _Art_Subgenus.Trim = "" Then Return Art_Wissenschaftlich_Autor

            If Autor.Trim = "" Then Return _Art_Subgenus.Trim

            Return _Art_Subgenus.Trim & " " & Autor.Trim
        End Get
    End Property

    Public ReadOnly Property IsDummyArt() As Boolean
        Get
            Return clsGlobalFunctions.IsDummyArt(ID_Art)
        End Get
    End Property

    Public ReadOnly Property IsNegativNachweis() As Boolean
        Get
            Return clsGlobalFunctions.IsNegativnachweis(ID_Art)
        End Get
    End Property

    Public ReadOnly Property IsNichtKartiert() As Boolean
        Get
            Return clsGlobalFunctions.IsNichtKartiert(ID_Art)
        End Get
    End Property

    ''' <summary>
    ''' Only English, Spanish and French have their own name field; any other language starts from
    ''' an empty text and goes straight into the fallback chain below.
    ''' </summary>
    Public ReadOnly Property DisplayText_Brief(ByVal ID_Sprache As clsEnums.eSprache) As String
        Get
            Dim Text As String = ""

            Select Case ID_Sprache
                Case clsEnums.eSprache.English
                    Text = Art_English.Trim

                Case clsEnums.eSprache.Spanish
                    Text = Art_Spanish.Trim

                Case clsEnums.eSprache.French
                    Text = Art_French.Trim

            End Select

            ' The fallback order is Art_German, Art_Deutsch, Art_BirdBase, then
            ' Art_Wissenschaftlich; the result is empty only if all of them are blank.
            If Text.Trim = "" Then Text = Art_German.Trim
            If Text.Trim = "" Then Text = Art_Deutsch.Trim
            If Text.Trim = "" Then Text = Art_BirdBase.Trim
            If Text.Trim = "" Then Text = Art_Wissenschaftlich.Trim

            Return Text
        End Get
    End Property

    Public ReadOnly Property DisplayText_BirdBase() As String
        Get
            Dim Text As New StringBuilder

            ' Example: a blank Art_BirdBase, Art_Wissenschaftlich "Turdus merula" and Art_German
            ' "Amsel" give "Turdus merula / Amsel".
            If Art_BirdBase.Trim <> "" Then
                Text.Append(Art_BirdBase.Trim)

            ElseIf Art_Wissenschaftlich.Trim <> "" Then
                Text.Append(Art_Wissenschaftlich.Trim)

            End If

            ' Art_German is left out when it equals the scientific name, so that name is not shown
            ' twice; the separator is added only when some text is already present.
            If (Art_German.Trim <> "") And (Art_German.Trim <> Art_Wissenschaftlich.Trim) Then
                If Text.Length > 0 Then
                    Text.Append(" / ")
                End If

                Text.Append(Art_German.Trim)
            End If

            Return Text.ToString
        End Get
    End Property

    Public ReadOnly Property DisplayText() As String
        Get
            Dim Text As String = ""

            If Art_Wissenschaftlich.Trim <> "" Then Text = Art_Wissenschaftlich.Trim
            ' The author is added only after a scientific name, never on its own.
            If Autor.Trim <> "" Then
                If Text.Trim <> "" Then Text &= " " & Autor.Trim
            End If

            ' Art_Deutsch stands alone when there is no scientific name; otherwise it follows
            ' after " / ".
            If (Art_Deutsch.Trim <> "") And (Art_Deutsch.Trim <> Art_Wissenschaftlich.Trim) Then
                If Text.Trim = "" Then
                    Text = Art_Deutsch.Trim
                Else
                    Text &= " / " & Art_Deutsch.Trim
                End If
            End If

            If IsDummyArt OrElse IsNegativNachweis OrElse IsNichtKartiert Then
                ' The description comes from ID_Kategorie cast to eKategorie, not from ID_Art.
                Return Text & " (" & clsEnums.GetEnumDescription(CType(ID_Kategorie, clsEnums.eKategorie)) & ")"
            Else
                Return Text
            End If
        End Get
    End Property

#End Region

End Class


Public Class clsArtDataBiometric

    Public Property ID_Art() As Integer = 0

    Public Property Masse_Min() As Double = 0
    Public Property Masse_Max() As Double = 0

    Public Property Masse_BatBase_Min() As Double = 0
    Public Property Masse_BatBase_Max() As Double = 0

    Public Property Fluegellaenge_Min() As Double = 0
    Public Property Fluegellaenge_Max() As Double = 0

    Public Property Teilfederlaenge_Min() As Double = 0
    Public Property Teilfederlaenge_Max() As Double = 0

    Public Property Unterarmlaenge_Min() As Double = 0
    Public Property Unterarmlaenge_Max() As Double = 0

    Public Property Laenge5Finger_Min() As Double = 0
    Public Property Laenge5Finger_Max() As Double = 0

    Public Property BelegNotwendig() As Boolean = False

    Public Property Masse_Zehntel() As Boolean = False
    Public Property Fluegellaenge_Zehntel() As Boolean = False
    Public Property Teilfederlaenge_Zehntel() As Boolean = False

End Class
