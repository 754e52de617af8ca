''' <summary>
''' Collects progress and results for one import run: a window of data indices, counters for
''' processed, imported and not imported items, and lists of plain and referenced messages. Each
''' WorkStep call raises NumDone and exactly one of NumImported or NumNotImported.
''' </summary>
Public Class clsImportStat

    Public Property UseTransaction As Boolean = True

    Public Property IndexDaten_Max As Integer = 0
    Public Property IndexDaten_Current As Integer = 0

    Public Property IndexDaten_Start As Integer = 0
    Public Property IndexDaten_End As Integer = 0

    Public Property NumToWork As Integer = 0
    Public Property NumDone As Integer = 0

    Public Property NumImported As Integer = 0
    Public Property NumNotImported As Integer = 0

    Public Property Information As New List(Of String)
    Public ReadOnly Property Information_Sorted As List(Of String)
        Get

            ' Sort works in place, so reading this property also reorders Information itself for
            ' all later readers.
            Information.Sort()

            Return Information

        End Get
    End Property

    Public Structure udtExtenedInformation
        Public Referenz As String
        Public Information As String
    End Structure
    Public Property ExtendedInformation As New List(Of udtExtenedInformation)

    Public Sub AddInformation(ByVal Value As String)

        ' The value is trimmed before it is stored, and a Nothing value throws here.
        Information.Add(Value.Trim)

    End Sub

    Public Sub AddExtendedInformation(ByVal Referenz As String, ByVal Value As String)

        ExtendedInformation.Add(New udtExtenedInformation With {.Referenz = Referenz, .Information = Value})

    End Sub

    Public Sub WorkStep(ByVal IsImported As Boolean, Optional ByVal IsDaten As Boolean = False)

        NumDone += 1
        ' Only steps flagged as data advance IndexDaten_Current, so it can fall behind NumDone.
        If IsDaten Then IndexDaten_Current += 1

        If IsImported Then

            NumImported += 1

        Else

            NumNotImported += 1

        End If

    End Sub

End Class
