''' <summary>
''' Holds the application's fixed values in nested structures that act only as named groups, and
''' none of them has members other than constants. The groups cover trigger names, FFH rating texts,
''' display labels for location and region groups with GUIDs whose names share the same suffixes,
''' general limits and the title, lock-status queries, view names and a grid colour. Every member is
''' a Const, so referencing assemblies compile the value in and need rebuilding when a value
''' changes.
''' </summary>
Public Class clsKonstanten


    ''' <summary>
    ''' Names of database triggers, one general and two each under the V32 and V35 names.
    ''' </summary>
    Public Structure Triggers
        Public Const cTrigger_GisTable As String = "MBTrigger"
        Public Const cTrigger_V32_1 As String = "MBTrigger_V32"
        Public Const cTrigger_V32_2 As String = "MBTrigger_V32_2"
        Public Const cTrigger_V35_1 As String = "MBTrigger_V35_1"
        Public Const cTrigger_V35_2 As String = "MBTrigger_V35_2"
    End Structure

    Public Structure BedeutungFFH

        ''' <summary>
        ''' Rating letters A, B and C map to these German quality texts.
        ''' </summary>
        Public Const Bedeutung_A As String = "hervorragend"
        Public Const Bedeutung_B As String = "gut"
        Public Const Bedeutung_C As String = "mittel bis schlecht"

    End Structure

    Public Structure Bezeichnungen

        ''' <summary>
        ''' Each label has a GUIDs constant with the same name suffix, for example
        ''' cBezeichnung_Orte_Gewaesser and cGUID_Orte_Gewaesser.
        ''' </summary>
        Public Const cBezeichnung_Orte_und_Gebiete As String = "Orte und Gebiete"
        Public Const cBezeichnung_Orte_Private_Orte As String = "Private Orte"
        Public Const cBezeichnung_Orte_Ohne_Zuordnung As String = "Orte ohne Zuordnung"
        Public Const cBezeichnung_Orte_Gewaesser As String = "Gewässer"
        Public Const cBezeichnung_Orte_BatBase As String = "BatBase Beringungsorte"
        Public Const cBezeichnung_Orte_BirdBase As String = "BirdBase Fundorte"
        Public Const cBezeichnung_Orte_Probestellen_Ohne_Zuordnung As String = "- Probestellen ohne Zuordnung -"
        Public Const cBezeichnung_Regionen As String = "Räumliche Einheiten"
        Public Const cBezeichnung_Regionen_Ohne_Zuordnung As String = "Räumliche Einheiten ohne Zuordnung"

        ''' <summary>
        ''' Text put in place of content that an export leaves out. It pairs by name with
        ''' cGUID_ExportRemoved.
        ''' </summary>
        Public Const cBezeichnung_ExportRemoved As String = "[Inhalt beim Export entfernt]"

    End Structure

    Public Structure GUIDs
        ''' <summary>
        ''' GUIDs are kept as braced strings. cGUID_Orte_BatBase has lowercase hex letters, so a
        ''' case-sensitive string comparison can fail where a comparison of Guid values would match.
        ''' </summary>
        Public Const cGUID_Demo_DS As String = "{11111111-1111-1111-1111-111111111111}"
        Public Const cGUID_Orte_und_Gebiete As String = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
        Public Const cGUID_Orte_Private_Orte As String = "{83F70756-78E4-478B-BCB7-15B37E126527}"
        Public Const cGUID_Orte_Ohne_Zuordnung As String = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
        Public Const cGUID_Orte_Gewaesser As String = "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"
        Public Const cGUID_Orte_BatBase As String = "{40E19FA1-9B6C-41f1-B792-DD01C5E46C5C}"
        Public Const cGUID_Orte_Probestellen_Ohne_Zuordnung As String = "{279CA18A-72CD-42F2-9169-01E9916811BB}"
        Public Const cGUID_Orte_Neuer_Ort As String = "{8B18A1A9-AF40-4F97-AE09-693989E9B3C1}"
        Public Const cGUID_Datenbankherkunft_FFH_Beobachtung As String = "{D794C535-0683-41AC-9D8B-5CB0D41686B0}"
        Public Const cGUID_Datenbankherkunft_FFH_Beibeobachtung As String = "{51E6A9E7-2EA6-4BF1-B10A-1EF7900C5AD4}"
        Public Const cGUID_Orte_BatBase_Bonn As String = "{E46A0E41-5E99-46CC-8C83-7C9B268BD7EE}"
        Public Const cGUID_Orte_BirdBase As String = "{6DE607DD-25D7-43A6-A897-A10D8029CFD4}"
        Public Const cGUID_Regionen As String = "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
        Public Const cGUID_Regionen_Ohne_Zuordnung As String = "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
        Public Const cGUID_Regionen_Neue_Region As String = "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
        Public Const cGUID_Parent_Files_Converted As String = "{8CC817F8-04CA-43E7-8D85-66A4ECD041FE}"
        Public Const cGUID_Ringserie_KA As String = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
        Public Const cGUID_Ringserie_RU As String = "{69F15680-980A-45A3-8EA3-497A49FF0F75}"
        Public Const cGUID_Herkunft_Ornitho As String = "{A537A976-8FE5-4EB0-8073-F2460773AF02}"
        Public Const cGUID_Cloud_Application_MultiBaseCS As String = "{A473FE94-6E98-438C-A307-AD06A2821962}"
        Public Const cGUID_Orte_AWZ As String = "{599FD5E4-F320-4320-BB18-B98B34D81E16}"
        Public Const cGUID_ExportRemoved As String = "{B9EE646A-4AC4-496F-A132-85005102F8EC}"
    End Structure

    Public Structure Sonstiges

        ''' <summary>
        ''' An Integer limit, kept as a compile-time constant like the rest.
        ''' </summary>
        Public Const cMaxRecErfasser As Integer = 50000
        Public Const cAppTitle As String = "MultiBaseCS"
    End Structure

    Public Structure SQLs
        ''' <summary>
        ''' The four queries differ only in ID_Entity (1 to 4). Each returns the GUID_Item of rows
        ''' whose ID_Locktype is above 0, so rows with lock type 0 are left out.
        ''' </summary>
        Public Const cSQL_GUID_Locked_Daten As String = "SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0"
        Public Const cSQL_GUID_Locked_Orte As String = "SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0"
        Public Const cSQL_GUID_Locked_Beobachter As String = "SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0"
        Public Const cSQL_GUID_Locked_Herkunft As String = "SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0"
    End Structure


    Public Structure BirdBase
        Public Const cUnbekannteZentrale As String = "ZZZ"
    End Structure

    Public Structure Views
        ''' <summary>
        ''' View names to be put into SQL text, so they must match the database objects exactly.
        ''' </summary>
        Public Const cViewGisDaten As String = "viewGisDaten"
        Public Const cViewArten As String = "viewArten"
        Public Const cViewArtenDetails As String = "viewArtenDetails"
    End Structure

    Public Structure Colors
        ''' <summary>
        ''' Held as a plain Integer because a VB Const cannot be of a Structure type such as Color.
        ''' </summary>
        Public Const cDataGrid_HighlightBackColor As Integer = 13482162
    End Structure

End Class
