' Builds the column lists of database tables by appending preconfigured clsField objects to the
' class's _Fields collection, each tagged with the name of the table held in _Table. Each private
' helper adds either one column or a fixed group of columns: a GUID key, synchronisation
' timestamps for cloud or non-cloud storage, category and module flags, visibility, deletion,
' deprecation and sort markers, code strings, reference-versioning columns and a four-language
' text set. Most helpers take the same three optional ExcludeIndex switches and copy them onto
' each field they create, so a caller can keep a whole group out of indexing, either in general or
' only for Access or Oracle. Columns reach _Fields in the order the helpers are called and, within
' a helper, in the order its Add calls appear.
Option Explicit On
Option Strict On

Imports NORNERIO.Standard.BaseClasses.DataModel

Namespace NORNERIO.MultiBaseCS.Tables

  Partial Public Class clsFields

#Region "     Eigenschaften"

    ''' <summary>
    ''' Table whose TableName goes into every clsField created below. It must be assigned before any
    ''' helper runs, because each helper dereferences it and a Nothing value would raise a
    ''' NullReferenceException at the first Add.
    ''' </summary>
    Private _Table As clsTable

#End Region

#Region "     Methoden"


#Region "     Addfield-Methoden"

    ''' <summary>
    ''' Adds one Guid column under the given Name. The column is hidden by default and has
    ''' FieldLength 0, because a Guid has a fixed size rather than a configurable length. AllowNull
    ''' and the three exclusion switches are passed straight through to the new field.
    ''' </summary>
    Private Sub AddField_GUID(Name As String,
                          Optional AllowNull As Boolean = False,
                          Optional ExcludeIndex As Boolean = False,
                          Optional ExcludeIndexOnAccess As Boolean = False,
                          Optional ExcludeIndexOnOracle As Boolean = False,
                          Optional IndexName As String = "",
                          Optional Caption As String = "")

      ' A blank or whitespace-only caption falls back to the column name, so Name "ID_Item" with
      ' Caption "  " ends up captioned "ID_Item". Caption must not be Nothing, because Trim is
      ' called on it directly.
      If Caption.Trim = "" Then
        Caption = Name
      End If

      ' IndexName is assigned only when it holds non-blank text; otherwise the field keeps
      ' whatever IndexName clsField gives it on construction. Apart from that, both branches set
      ' identical properties. AddField_Reference differs here, because it assigns empty index
      ' names as they are.
      If IndexName.Trim = "" Then
        Me._Fields.Add(New clsField(Me._Table.TableName, Name, Caption, GetType(System.Guid)) With {
                     .FieldLength = 0,
                     .DefaultVisible = False,
                     .AllowNull = AllowNull,
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })
      Else

        Me._Fields.Add(New clsField(Me._Table.TableName, Name, Caption, GetType(System.Guid)) With {
                     .FieldLength = 0,
                     .DefaultVisible = False,
                     .AllowNull = AllowNull,
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .IndexName = IndexName
        })
      End If

    End Sub

    ''' <summary>
    ''' Adds housekeeping timestamp columns for one of two storage modes chosen by IsCloudDB: four
    ''' columns in cloud mode and six otherwise. Date_Create and Date_Changed appear in both modes,
    ''' so code that reads only those two does not depend on the mode.
    ''' </summary>
    Private Sub AddFields_Cloud(IsCloudDB As Boolean,
                                Optional ExcludeIndex As Boolean = False,
                                Optional ExcludeIndexOnAccess As Boolean = False,
                                Optional ExcludeIndexOnOracle As Boolean = False)

      ' Cloud mode adds Date_Create, Date_Changed, Date_Service and ID_Cloud, in that order.
      If IsCloudDB Then
        Me._Fields.Add(New clsField(Me._Table.TableName, "Date_Create", "Erstelldatum", GetType(System.DateTime)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })
        Me._Fields.Add(New clsField(Me._Table.TableName, "Date_Changed", "Änderungsdatum", GetType(System.DateTime)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })
        ' Date_Service is marked SQLField = False and AllowNull = True, like the two
        ' Date_Service_* columns in the other branch. Its caption is the same text as the caption
        ' of Date_Service_Download.
        Me._Fields.Add(New clsField(Me._Table.TableName, "Date_Service", "Serverdatum_Download", GetType(System.DateTime)) With {
                     .SQLField = False,
                     .AllowNull = True,
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })
        ' ID_Cloud is the only column in this method that ignores the exclusion switches and keeps
        ' clsField's own exclusion defaults. Its default is the string "0", not a number.
        Me._Fields.Add(New clsField(Me._Table.TableName, "ID_Cloud", "ID_Cloud", GetType(System.Int32)) With {
                     .DefaultValue = "0"
        })
      Else
        ' The non-cloud column set starts with Flag_Service, a Boolean whose default "0" is given
        ' as text, as are all DefaultValue settings in this class.
        Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_Service", "Synchronisierung", GetType(System.Boolean)) With {
                     .DefaultValue = "0",
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })
        Me._Fields.Add(New clsField(Me._Table.TableName, "Date_Create", "Erstelldatum", GetType(System.DateTime)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })
        ' Date_Insert exists only in the non-cloud branch, so cloud tables have no such column.
        Me._Fields.Add(New clsField(Me._Table.TableName, "Date_Insert", "Einfügedatum", GetType(System.DateTime)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })
        Me._Fields.Add(New clsField(Me._Table.TableName, "Date_Changed", "Änderungsdatum", GetType(System.DateTime)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })
        ' Here upload and download server dates are two separate nullable columns, both with
        ' SQLField = False. The cloud branch has a single Date_Service instead.
        Me._Fields.Add(New clsField(Me._Table.TableName, "Date_Service_Upload", "Serverdatum_Upload", GetType(System.DateTime)) With {
                     .SQLField = False,
                     .AllowNull = True,
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })
        Me._Fields.Add(New clsField(Me._Table.TableName, "Date_Service_Download", "Serverdatum_Download", GetType(System.DateTime)) With {
                     .SQLField = False,
                     .AllowNull = True,
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })
      End If

    End Sub

    ''' <summary>
    ''' Appends seven Boolean category flags, Flag_1 through Flag_7, whose captions name organism
    ''' groups. Unlike the other Boolean helpers, these set DefaultVisible = True. Column names are
    ''' positional, so changing a caption relabels a column without renaming it.
    ''' </summary>
    Private Sub AddFields_Kategorie(Optional ExcludeIndex As Boolean = False,
                                    Optional ExcludeIndexOnAccess As Boolean = False,
                                    Optional ExcludeIndexOnOracle As Boolean = False)

      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_1", "Amphibien/Reptilien", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .DefaultVisible = True
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_2", "Fische", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .DefaultVisible = True
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_3", "Säugetiere", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .DefaultVisible = True
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_4", "Vögel", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .DefaultVisible = True
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_5", "Wirbellose", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .DefaultVisible = True
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_6", "Pflanzen", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .DefaultVisible = True
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_7", "Pilze", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .DefaultVisible = True
        })

    End Sub

    ''' <summary>
    ''' Appends fifteen Boolean module columns named Modul_1 to Modul_15. The loop counter supplies
    ''' both the name suffix and the Case that picks the caption.
    ''' </summary>
    Private Sub AddFields_Modul(Optional ExcludeIndex As Boolean = False,
                                Optional ExcludeIndexOnAccess As Boolean = False,
                                Optional ExcludeIndexOnOracle As Boolean = False)
      ' The caption is declared outside the loop, but each counter value from 1 to 15 has its own
      ' Case, so no pass reuses the previous caption.
      Dim caption As String = ""

      For i As Integer = 1 To 15

        Select Case i
          Case 1
            caption = "Modul 1"
          Case 2
            caption = "Modul 2"
          Case 3
            caption = "Modul 3"
          Case 4
            caption = "Modul 4"
          Case 5
            caption = "Modul 5"
          Case 6
            caption = "Modul 6"
          Case 7
            caption = "Modul 7"
          Case 8
            caption = "Modul 8"
          Case 9
            caption = "Modul 9"
          Case 10
            caption = "Modul 10"
          Case 11
            caption = "Modul 11"
          Case 12
            caption = "Modul 12"
          ' Positions 13 and 14 carry named captions, while the other positions keep "Modul n".
          ' For i = 13 the field is named Modul_13 and captioned "Modul: BatBase".
          Case 13
            caption = "Modul: BatBase"
          Case 14
            caption = "Modul: BirdBase"
          Case 15
            caption = "Modul 15"
        End Select

        ' The & operator turns the Integer counter into text, which Option Strict permits, so i =
        ' 7 gives the field name "Modul_7".
        Me._Fields.Add(New clsField(Me._Table.TableName, "Modul_" & i, caption, GetType(System.Boolean)) With {
                       .ExcludeIndex = ExcludeIndex,
                       .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                       .ExcludeIndexOnOracle = ExcludeIndexOnOracle
          })
      Next

    End Sub

    ''' <summary>
    ''' Adds the Flag_Visible Boolean with default "1", the opposite of Flag_Service's "0".
    ''' Flag_Deleted and Flag_Deprecated below set no default at all.
    ''' </summary>
    Private Sub AddField_Visible(Optional ExcludeIndex As Boolean = False,
                                 Optional ExcludeIndexOnAccess As Boolean = False,
                                 Optional ExcludeIndexOnOracle As Boolean = False)

      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_Visible", "Sichtbar", GetType(System.Boolean)) With {
                     .DefaultValue = "1",
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })

    End Sub

    ''' <summary>
    ''' Adds Flag_Deleted, captioned "Gelöscht". AddField_Reference also appends a column of exactly
    ''' this name. Since no Add here checks for an existing name, calling both helpers for one table
    ''' puts two Flag_Deleted entries into _Fields.
    ''' </summary>
    Private Sub AddField_Deleted(Optional ExcludeIndex As Boolean = False,
                                 Optional ExcludeIndexOnAccess As Boolean = False,
                                 Optional ExcludeIndexOnOracle As Boolean = False)

      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_Deleted", "Gelöscht", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })

    End Sub

    ''' <summary>
    ''' Adds the Flag_Deprecated Boolean, captioned "Veraltet", with no DefaultValue.
    ''' </summary>
    Private Sub AddField_Deprecated(Optional ExcludeIndex As Boolean = False,
                                    Optional ExcludeIndexOnAccess As Boolean = False,
                                    Optional ExcludeIndexOnOracle As Boolean = False)

      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_Deprecated", "Veraltet", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })

    End Sub

    ''' <summary>
    ''' Adds the Int32 ID_Sort column, captioned "Sortierung". Unlike ID_Cloud, it sets no
    ''' DefaultValue.
    ''' </summary>
    Private Sub AddField_Sort(Optional ExcludeIndex As Boolean = False,
                              Optional ExcludeIndexOnAccess As Boolean = False,
                              Optional ExcludeIndexOnOracle As Boolean = False)

      Me._Fields.Add(New clsField(Me._Table.TableName, "ID_Sort", "Sortierung", GetType(System.Int32)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle
        })

    End Sub

    ''' <summary>
    ''' Adds a Euring text column whose length defaults to 5 characters; a caller can pass a
    ''' different FieldLength.
    ''' </summary>
    Private Sub AddField_Euring(Optional ExcludeIndex As Boolean = False,
                                Optional ExcludeIndexOnAccess As Boolean = False,
                                Optional ExcludeIndexOnOracle As Boolean = False,
                                Optional FieldLength As Integer = 5)

      Me._Fields.Add(New clsField(Me._Table.TableName, "Euring", "Euring", GetType(System.String)) With {
                       .ExcludeIndex = ExcludeIndex,
                       .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                       .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                       .FieldLength = FieldLength
        })

    End Sub

    ''' <summary>
    ''' Follows the same pattern as AddField_Euring for a BirdBase text column, with a default
    ''' length of 10.
    ''' </summary>
    Private Sub AddField_BirdBase(Optional ExcludeIndex As Boolean = False,
                                Optional ExcludeIndexOnAccess As Boolean = False,
                                Optional ExcludeIndexOnOracle As Boolean = False,
                                Optional FieldLength As Integer = 10)

      Me._Fields.Add(New clsField(Me._Table.TableName, "BirdBase", "BirdBase", GetType(System.String)) With {
                       .ExcludeIndex = ExcludeIndex,
                       .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                       .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                       .FieldLength = FieldLength
        })

    End Sub

    ''' <summary>
    ''' Appends four columns for versioned reference data: ID_Version, Flag_Sync, Flag_Deleted and
    ''' Flag_DownloadQuery, each with its own index-name parameter. The index names are assigned
    ''' even when empty, so calling with no arguments sets IndexName to an empty string on all four.
    ''' </summary>
    Private Sub AddField_Reference(Optional ExcludeIndex As Boolean = False,
                                   Optional ExcludeIndexOnAccess As Boolean = False,
                                   Optional ExcludeIndexOnOracle As Boolean = False,
                                   Optional IndexNameIDVersion As String = "",
                                   Optional IndexNameFlagSync As String = "",
                                   Optional IndexNameFlagDeleted As String = "",
                                   Optional IndexNameFlagDownloadQuery As String = "")

      Me._Fields.Add(New clsField(Me._Table.TableName, "ID_Version", "ID_Version", GetType(System.Int32)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .IndexName = IndexNameIDVersion
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_Sync", "Flag_Sync", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .IndexName = IndexNameFlagSync
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_Deleted", "Flag_Deleted", GetType(System.Boolean)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .IndexName = IndexNameFlagDeleted
        })
      ' Flag_DownloadQuery ignores all three exclusion parameters. It always has
      ' ExcludeIndexOnAccess = True and SQLField = False, and its ExcludeIndex and
      ' ExcludeIndexOnOracle stay at clsField's defaults.
      Me._Fields.Add(New clsField(Me._Table.TableName, "Flag_DownloadQuery", "Flag_DownloadQuery", GetType(System.Boolean)) With {
                     .ExcludeIndexOnAccess = True,
                     .SQLField = False,
                     .IndexName = IndexNameFlagDownloadQuery
        })

    End Sub

    ''' <summary>
    ''' Appends four string columns that share sFieldPrefix, one per language in the order German,
    ''' English, French, Spanish, all with the same FieldLength (default 255). For sFieldPrefix
    ''' "Name" this creates Name_German, Name_English, Name_French and Name_Spanish.
    ''' </summary>
    Private Sub AddFields_Sprachen(sFieldPrefix As String,
                                   Optional ExcludeIndex As Boolean = False,
                                   Optional ExcludeIndexOnAccess As Boolean = False,
                                   Optional ExcludeIndexOnOracle As Boolean = False,
                                   Optional FieldLength As Integer = 255)

      ' The constructor receives the column name as its caption argument, but the With initializer
      ' assigns FieldCaption after construction. For prefix "Name" the field therefore ends with
      ' FieldCaption "Name (German)", whatever the constructor made of its third argument.
      Me._Fields.Add(New clsField(Me._Table.TableName, sFieldPrefix & "_German", sFieldPrefix & "_German", GetType(System.String)) With {
                       .ExcludeIndex = ExcludeIndex,
                       .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                       .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                       .FieldLength = FieldLength,
                       .FieldCaption = sFieldPrefix & " (German)"
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, sFieldPrefix & "_English", sFieldPrefix & "_English", GetType(System.String)) With {
                       .ExcludeIndex = ExcludeIndex,
                       .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                       .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                       .FieldLength = FieldLength,
                       .FieldCaption = sFieldPrefix & " (English)"
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, sFieldPrefix & "_French", sFieldPrefix & "_French", GetType(System.String)) With {
                       .ExcludeIndex = ExcludeIndex,
                       .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                       .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                       .FieldLength = FieldLength,
                       .FieldCaption = sFieldPrefix & " (French)"
        })
      Me._Fields.Add(New clsField(Me._Table.TableName, sFieldPrefix & "_Spanish", sFieldPrefix & "_Spanish", GetType(System.String)) With {
                     .ExcludeIndex = ExcludeIndex,
                     .ExcludeIndexOnAccess = ExcludeIndexOnAccess,
                     .ExcludeIndexOnOracle = ExcludeIndexOnOracle,
                     .FieldLength = FieldLength,
                     .FieldCaption = sFieldPrefix & " (Spanish)"
        })

    End Sub


#End Region


#End Region

  End Class

End Namespace
