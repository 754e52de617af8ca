' Supplies the observation list control with a typed view of the shared observation list and a
' catalogue of sample SQL filter conditions. BeispieleAufnehmen fills the SqlSchema it is given
' with one entry per call. Each entry pairs a column name with a ready-made WHERE condition and a
' German explanation, giving the user a template to copy for that column. The method keeps no
' state of its own and only writes into the schema the caller passes in.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
  Partial Public Class Beobachtungen_List
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


#Region "Eigenschaften"

    ''' <summary>
    ''' The shared module-level object is cast on every read rather than cached in a field, so each
    ''' access sees whatever ModulVariablen.Beobachtungen currently refers to. CType throws
    ''' InvalidCastException if that object is not a clsBeobachtungenList, and a Nothing value comes
    ''' back as Nothing.
    ''' </summary>
    Public ReadOnly Property Beobachtungen() As clsBeobachtungenList
      Get
        Return CType(ModulVariablen.Beobachtungen, clsBeobachtungenList)
      End Get
    End Property

#End Region

#Region "Beispiel -Vorprodukt- (zur Übergabe an lstSql)"

    ''' <summary>
    ''' Each call passes three strings: the column the example belongs to, the condition text and
    ''' the explanation shown with it. Entries are added in blocks, grouped by column.
    ''' </summary>
    Private Sub BeispieleAufnehmen(Schema As NORNERIO.Standard.Controls.DevEx.SqlSchema)

      With Schema
        ' LIKE without wildcards acts as an exact comparison, so this matches only rows whose name
        ' is exactly 'Abendsegler'. Case sensitivity depends on the database collation.
        .BeispielHinzufuegen("Art_deutsch", _
                             "Art_deutsch LIKE 'Abendsegler'", _
                             "Findet alle Beobachtungen des Abendseglers.")

        ' A trailing % anchors the match at the start of the text: 'Feld%' matches 'Feldhase' but
        ' not 'Rotfuchs'.
        .BeispielHinzufuegen("Art_deutsch", _
                             "Art_deutsch LIKE 'Feld%'", _
                             "Findet alle Beobachtungen von Arten, deren Artname mit 'Feld' beginnt." & vbNewLine & _
                             "Zum Beispiel 'Feldhamster', 'Feldhase', 'Feldmaus'.")

        ' A leading % lets the text match anywhere in the column. This generally stops the
        ' database from using an index on that column, which is why the description warns against
        ' it.
        .BeispielHinzufuegen("Art_deutsch", _
                             "Art_deutsch LIKE '%fuchs%'", _
                             "Findet alle Beobachtungen von Arten, deren Artname die Zeichenkette 'fuchs' enthält." & vbNewLine & _
                             "Zum Beispiel 'Eisfuchs', 'Rotfuchs', 'Fuchshörnchen'." & vbNewLine & _
                             "Bitte nutzen Sie Platzhalterzeichen am Anfang des Suchbegriffs nur in Ausnahmefällen!")

        .BeispielHinzufuegen("Art_wissenschaftlich", _
                             "Art_wissenschaftlich LIKE 'Myotis myotis'", _
                             "Findet alle Beobachtungen des 'Großen Mausohrs'.")

        .BeispielHinzufuegen("Art_wissenschaftlich", _
                             "Art_wissenschaftlich LIKE 'Myotis%'", _
                             "Findet alle Beobachtungen mit Arten der Gattung 'Myotis'.")

        .BeispielHinzufuegen("Art_wissenschaftlich", _
                             "Art_wissenschaftlich LIKE '%mysta%'", _
                             "Findet alle Beobachtungen von Arten, deren Artname die Zeichenkette 'mysta' enthält." & vbNewLine & _
                             "Bitte nutzen Sie Platzhalterzeichen am Anfang des Suchbegriffs nur in Ausnahmefällen!")

        ' These three entries show the two codes singly and then combined with IN, which is
        ' equivalent to BNatschG = 'BG' OR BNatschG = 'SG'.
        .BeispielHinzufuegen("BNatschG", _
                             "BNatschG LIKE 'BG'", _
                             "besonders geschützt")

        .BeispielHinzufuegen("BNatschG", _
                             "BNatschG LIKE 'SG'", _
                             "streng geschützt")

        .BeispielHinzufuegen("BNatschG", _
                             "BNatschG IN ('BG', 'SG')", _
                             "besonders und streng geschützt")

        ' 'JJJJ-MM-TT' is a placeholder the user replaces with a real date, and style 102 is the
        ' SQL Server yyyy.mm.dd format. The converted value carries the time 00:00, so plain
        ' equality only finds rows stored exactly at midnight.
        .BeispielHinzufuegen("Datum", _
                             "tblDaten.Datum = CONVERT(DATETIME, 'JJJJ-MM-TT', 102)", _
                             "Findet Beobachtungen mit dem angegebenen Datum und der Uhrzeit 00:00")

        .BeispielHinzufuegen("Datum", _
                             "tblDaten.Datum > CONVERT(DATETIME, 'JJJJ-MM-TT', 102)", _
                             "Findet Beobachtungen nach dem angegebenen Datum")

        ' Casting the column to DATE drops its time part. A row at 14:30 on the given day
        ' therefore matches here but not in the uncast comparison above.
        .BeispielHinzufuegen("Datum", _
                             "CAST(tblDaten.Datum AS DATE) = CONVERT(DATETIME, 'JJJJ-MM-TT', 102)", _
                             "Findet Beobachtungen mit dem angegebenen Datum und beliebiger Uhrzeit")

        ' CONVERT is SQL Server syntax, so this entry gives the TO_DATE form with an explicit
        ' day.month.year mask for the other database systems.
        .BeispielHinzufuegen("Datum", _
                             "Datum = TO_DATE('27.05.2021','DD.MM.YYYY')", _
                             "Syntax unter Oracle und PostgreSQL")


        .BeispielHinzufuegen("Ortsbezeichnung", _
                             "Ortsbezeichnung LIKE 'Dresden'", _
                             "Findet alle Beobachtungen mit der Ortsbezeichnung 'Dresden'.")

        .BeispielHinzufuegen("Ortsbezeichnung", _
                             "Ortsbezeichnung LIKE 'Dresden%'", _
                             "Findet alle Beobachtungen, die mit der Ortsbezeichnung 'Dresden' beginnen." & vbNewLine & _
                             "Zum Beispiel 'Dresden, Großer Garten'.")

        .BeispielHinzufuegen("Ortsbezeichnung", _
                             "Ortsbezeichnung LIKE '%Dresden%'", _
                             "Findet alle Beobachtungen, deren Ortsbezeichnung die Zeichenkette 'Dresden' enthält." & vbNewLine & _
                             "Zum Beispiel '01309 Dresden, Großer Garten'." & vbNewLine & _
                             "Bitte nutzen Sie Platzhalterzeichen am Anfang des Suchbegriffs nur in Ausnahmefällen!")

        ' Jahr is compared as a number, so the values have no quotes. The conditions < 2000 and >=
        ' 2000 split the rows without overlap, although rows with a NULL year match neither.
        .BeispielHinzufuegen("Jahr", _
                             "Jahr = 2015", _
                             "Findet alle Beobachtungen im Jahr 2015.")

        .BeispielHinzufuegen("Jahr", _
                             "Jahr < 2000", _
                             "Findet alle Beobachtungen vor dem Jahr 2000.")

        .BeispielHinzufuegen("Jahr", _
                             "Jahr >= 2000", _
                             "Findet alle Beobachtungen ab dem Jahr 2000.")

        .BeispielHinzufuegen("Jahr", _
                             "Jahr IN (2000, 2005, 2010)", _
                             "Findet alle Beobachtungen in den Jahren 2000, 2005 und 2010.")

        ' The numeric codes are written literally. The third argument is the only label the user
        ' sees for each code, so a code and its label must be changed together.
        .BeispielHinzufuegen("ID_Fundtyp", "ID_Fundtyp = 540", "Beringungen")
        .BeispielHinzufuegen("ID_Fundtyp", "ID_Fundtyp = 541", "Umberingungen")
        .BeispielHinzufuegen("ID_Fundtyp", "ID_Fundtyp = 542", "Wiederfunde")

        ' The label prefixes separate codes for the two systems, so one list covers both.
        .BeispielHinzufuegen("ID_Personentyp", "ID_Personentyp = 1", "BatBase: Beringer")
        .BeispielHinzufuegen("ID_Personentyp", "ID_Personentyp = 2", "BatBase: Finder")
        .BeispielHinzufuegen("ID_Personentyp", "ID_Personentyp = 3", "BirdBase: Beringungszentrale")
        .BeispielHinzufuegen("ID_Personentyp", "ID_Personentyp = 4", "BirdBase: Beringer")
        .BeispielHinzufuegen("ID_Personentyp", "ID_Personentyp = 5", "BirdBase: Finder")
        .BeispielHinzufuegen("ID_Personentyp", "ID_Personentyp = 6", "BirdBase: Behörde")
        .BeispielHinzufuegen("ID_Personentyp", "ID_Personentyp = 7", "BirdBase: Beringergruppe")
        .BeispielHinzufuegen("ID_Personentyp", "ID_Personentyp = 8", "BirdBase: EWF-Gruppe")
        ' The same pattern as above: one equality per code, each with its German label.
        .BeispielHinzufuegen("ID_Qualitaet", "ID_Qualitaet = 1", "unsicher")
        .BeispielHinzufuegen("ID_Qualitaet", "ID_Qualitaet = 2", "Geprüft: sicher")
        .BeispielHinzufuegen("ID_Qualitaet", "ID_Qualitaet = 3", "Geprüft: falsch")
        .BeispielHinzufuegen("ID_Qualitaet", "ID_Qualitaet = 4", "Geprüft: plausibel")
        .BeispielHinzufuegen("ID_Qualitaet", "ID_Qualitaet = 5", "nicht geprüft")


      End With

    End Sub

#End Region

  End Class
End Namespace
