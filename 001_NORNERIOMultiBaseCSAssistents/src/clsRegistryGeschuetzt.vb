Imports System.Runtime.CompilerServices
Imports NORNERIO.Standard.BaseClasses

''' <summary>
''' Geschützte Registry-Einträge der Assistenten (Kennwörter, Verbindungen): gespeichert wird nur die verschlüsselte Zeichenfolge.
''' </summary>
Public Module clsRegistryGeschuetzt

    ''' <summary>Liest den verschlüsselten Eintrag; ohne Entschluesseln mit clsGlobalFunctions.Decrypt. Fehlt er, DefaultSetting.</summary>
    <Extension>
    Public Function Get34uFormSettingGeschuetzt(Registry As clsRegistry, AppName As String, FormName As String, Key As String, DefaultSetting As String,
                                                Optional Entschluesseln As Func(Of String, String) = Nothing) As String
        Dim sWert As String = Registry.Get34uFormSetting(AppName, FormName, Key, "")
        If sWert Is Nothing OrElse sWert.Trim = "" Then Return DefaultSetting
        If Entschluesseln Is Nothing Then Return Standard.Components.clsGlobalFunctions.Decrypt(sWert)
        Return Entschluesseln(sWert)
    End Function

    ''' <summary>Speichert den Eintrag verschlüsselt; ein leerer Wert bleibt leer.</summary>
    <Extension>
    Public Function Save34uFormSettingGeschuetzt(Registry As clsRegistry, AppName As String, FormName As String, Key As String, Setting As String) As Boolean
        Dim sWert As String = If(Setting, "")
        If sWert <> "" Then sWert = Standard.Components.clsGlobalFunctions.Encrypt(sWert)
        Return Registry.Save34uFormSetting(AppName, FormName, Key, sWert)
    End Function

End Module
