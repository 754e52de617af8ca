''' <summary>
''' Decides for one correction entry, by its ID_KorrekturTyp, whether it may be imported and whether
''' it may be stored. The constructor fills two private lists of eKorrekturTyp values that nothing
''' changes afterwards, and CanImport and CanStore only test membership in them, so each answer
''' depends solely on the type and on these lists. Both lists hold the same BatBase values and most
''' of the same BirdBase values; they differ in a few BirdBase entries.
''' </summary>
Public Class clsKorrekturInformationenItem


    ''' <summary>
    ''' Membership lists for CanImport and CanStore; each instance builds its own copies in the
    ''' constructor, so editing the entries there changes the result for every new instance.
    ''' </summary>
    Private _CanImport_Items As New List(Of clsEnums.eKorrekturTyp)
    Private _CanStore_Items As New List(Of clsEnums.eKorrekturTyp)

    Public Sub New()
        With _CanStore_Items
            .Add(clsEnums.eKorrekturTyp.BirdBase_Wiederfund_Before_Beringung)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Vector_Ort_Over_10000)
            ' BirdBase_Nestgeschwister_Not_Valid is added twice to this list and twice to the
            ' import list; List.Contains returns True either way, so the repeat has no effect on
            ' the result.
            .Add(clsEnums.eKorrekturTyp.BirdBase_Nestgeschwister_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Fluegellaenge_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Gewicht_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Teilfederlaenge_Not_Valid)

            .Add(clsEnums.eKorrekturTyp.BirdBase_Alter_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Art_Changed_Beringung)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Art_Changed_Last)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Brutvogel_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Geschlecht_Changed_Beringung)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Geschlecht_Changed_Last)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Kinder_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Nestgeschwister_Not_Valid)

            .Add(clsEnums.eKorrekturTyp.BirdBase_Partner_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Wiederfund_After_Totfund)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Gewicht_Without_Time)

            .Add(clsEnums.eKorrekturTyp.BirdBase_Jungvogel_Not_Valid)
            ' These three Wiederfund_In_DataBase types are in the store list only, so CanStore is
            ' True for them while CanImport is False.
            .Add(clsEnums.eKorrekturTyp.BirdBase_Wiederfund_In_DataBase)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Wiederfund_In_DataBase_Minutengenau)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Wiederfund_In_DataBase_Near)

            .Add(clsEnums.eKorrekturTyp.BatBase_Art_Changed_Beringung)
            .Add(clsEnums.eKorrekturTyp.BatBase_Art_Changed_Last)
            .Add(clsEnums.eKorrekturTyp.BatBase_Wiederfund_Before_Beringung)
            .Add(clsEnums.eKorrekturTyp.BatBase_Wiederfund_After_Totfund)
            .Add(clsEnums.eKorrekturTyp.BatBase_Masse_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BatBase_Unterarm_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BatBase_5Finger_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BatBase_Geschlecht_Changed_Beringung)
            .Add(clsEnums.eKorrekturTyp.BatBase_Geschlecht_Changed_Last)
            .Add(clsEnums.eKorrekturTyp.BatBase_More_than_One_Beringung)
            .Add(clsEnums.eKorrekturTyp.BatBase_Wiederfund_Without_Beringung)
        End With


        With _CanImport_Items
            .Add(clsEnums.eKorrekturTyp.BirdBase_Wiederfund_Before_Beringung)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Vector_Ort_Over_10000)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Nestgeschwister_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Fluegellaenge_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Gewicht_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Teilfederlaenge_Not_Valid)

            .Add(clsEnums.eKorrekturTyp.BirdBase_Alter_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Art_Changed_Beringung)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Art_Changed_Last)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Brutvogel_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Geschlecht_Changed_Beringung)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Geschlecht_Changed_Last)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Kinder_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Nestgeschwister_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Partner_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Wiederfund_After_Totfund)
            ' Coords_Not_Set and Ort_Not_Set are in the import list only, so for these CanImport
            ' is True and CanStore is False.
            .Add(clsEnums.eKorrekturTyp.BirdBase_Coords_Not_Set)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Ort_Not_Set)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Gewicht_Without_Time)
            .Add(clsEnums.eKorrekturTyp.BirdBase_Jungvogel_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BatBase_Art_Changed_Beringung)
            .Add(clsEnums.eKorrekturTyp.BatBase_Art_Changed_Last)
            .Add(clsEnums.eKorrekturTyp.BatBase_Wiederfund_Before_Beringung)
            .Add(clsEnums.eKorrekturTyp.BatBase_Wiederfund_After_Totfund)
            .Add(clsEnums.eKorrekturTyp.BatBase_Masse_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BatBase_Unterarm_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BatBase_5Finger_Not_Valid)
            .Add(clsEnums.eKorrekturTyp.BatBase_Geschlecht_Changed_Beringung)
            .Add(clsEnums.eKorrekturTyp.BatBase_Geschlecht_Changed_Last)
            .Add(clsEnums.eKorrekturTyp.BatBase_More_than_One_Beringung)
            .Add(clsEnums.eKorrekturTyp.BatBase_Wiederfund_Without_Beringung)

        End With
    End Sub

    Public Property GUID_Daten() As String = ""

    ''' <summary>
    ''' Has no initializer, so until it is set it holds the enum's zero value, and CanImport and
    ''' CanStore report on that value.
    ''' </summary>
    Public Property ID_KorrekturTyp() As clsEnums.eKorrekturTyp
    Public Property Bemerkung() As String = ""

    ''' <summary>
    ''' True exactly when ID_KorrekturTyp is in the import list; for example BirdBase_Ort_Not_Set
    ''' gives True here but False from CanStore.
    ''' </summary>
    Public ReadOnly Property CanImport() As Boolean
        Get
            If _CanImport_Items.Contains(ID_KorrekturTyp) Then
                Return True
            Else
                Return False
            End If
        End Get

    End Property

    ''' <summary>
    ''' True exactly when ID_KorrekturTyp is in the store list; the result is computed on each read,
    ''' so changing ID_KorrekturTyp changes it at once.
    ''' </summary>
    Public ReadOnly Property CanStore() As Boolean
        Get
            If _CanStore_Items.Contains(ID_KorrekturTyp) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

End Class
