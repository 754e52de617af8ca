''' <summary>
''' Holds the data of one taxon tree node: category, group and species ids, system code, type,
''' parent id, taxa status and name strings. The constructor zeroes the ids, clears the codes and
''' marks the status as valid. Path appends ID_Art to SystemCode unless ID_Art is 0 or the code
''' already equals or ends with it, so "1.4" with ID_Art 7 gives "1.4.7" while "1.4.7" stays
''' unchanged. A blank German name falls back to the scientific name, and a blank subgenus name does
''' too. The author variants join name and author with a space and trim the result, so a missing
''' author leaves no trailing space. Stored names are kept as given and trimmed only on read.
''' </summary>
Public Class clsArtNodeData


    Public Sub New()
        ID_Kategorie = 0
        ID_Gruppe = 0
        ID_Art = 0
        SystemCode = ""
        ID_ArtenTyp = 0
        ArtenTyp = ""
        ID_Parent = 0
        ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaGueltig
    End Sub

    Public Property Table As Tables.clsTables.eTables
    Public Property ID_Kategorie As Integer
    Public Property ID_Gruppe As Integer
    Public Property ID_Art As Integer
    Public Property SystemCode As String
    Public Property ID_ArtenTyp As Integer
    Public Property ArtenTyp As String
    Public Property ID_Parent As Integer
    Public Property ID_TaxaStatus As clsEnums.eTaxaStatus

    Public ReadOnly Property Path As String
        Get
            If Not (SystemCode = ID_Art.ToString OrElse SystemCode.EndsWith("." & ID_Art.ToString)) And ID_Art <> 0 Then
                Return SystemCode & "." & ID_Art
            Else
                Return SystemCode
            End If
        End Get
    End Property


    Private _Art_Deutsch As String = ""
    Public Property Art_Deutsch As String
        Get
            If _Art_Deutsch.Trim = "" Then
                Return Art_Wissenschaftlich
            Else
                Return _Art_Deutsch
            End If
        End Get
        Set(ByVal value As String)
            _Art_Deutsch = value
        End Set
    End Property

    Private _Art_Wissenschaftlich As String = ""
    Public Property Art_Wissenschaftlich As String
        Get
            Return _Art_Wissenschaftlich.Trim
        End Get
        Set(ByVal value As String)
            _Art_Wissenschaftlich = value
        End Set
    End Property

    Private _Art_Subgenus As String = ""
    ''' <summary>
    ''' Subgenus mit Klammern (ohne Autor)
    ''' </summary>
    Public Property Art_Subgenus As String
        Get
            If _Art_Subgenus.Trim = "" Then
                Return Art_Wissenschaftlich
            Else
                Return _Art_Subgenus.Trim
            End If
        End Get
        Set(ByVal value As String)
            _Art_Subgenus = value
        End Set
    End Property

    Public ReadOnly Property Art_Wissenschaftlich_Autor As String
        Get
            Return (_Art_Wissenschaftlich.Trim & " " & Autor).Trim
        End Get
    End Property

    Public ReadOnly Property Art_Subgenus_Autor As String
        Get
            If _Art_Subgenus.Trim = "" Then
                Return Art_Wissenschaftlich_Autor
            Else
                Return (_Art_Subgenus.Trim & " " & Autor).Trim
            End If
        End Get
    End Property

    Private _Autor As String = ""
    Public Property Autor As String
        Get
            Return _Autor.Trim
        End Get
        Set(ByVal value As String)
            _Autor = value
        End Set
    End Property


End Class
