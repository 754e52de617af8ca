Imports System.Runtime.CompilerServices
Imports NORNERIO.Standard.BaseClasses

''' <summary>
''' Geschützte Registry-Einträge (Kennwörter): gespeichert wird nur die verschlüsselte Zeichenfolge.
''' </summary>
Public Module clsRegistryGeschuetzt

    ''' <summary>Liest den verschlüsselten Eintrag und gibt ihn durch Entschluesseln zurück; fehlt er, DefaultSetting.</summary>
    <Extension>
    Public Function Get34uFormSettingGeschuetzt(Registry As clsRegistry, AppName As String, FormName As String, Key As String, DefaultSetting As String,
                                                Entschluesseln As Func(Of String, String)) As String
        Dim sWert As String = Registry.Get34uFormSetting(AppName, FormName, Key, "")
        If sWert Is Nothing OrElse sWert.Trim = "" Then Return DefaultSetting
        Return Entschluesseln(sWert)
    End Function

    ''' <summary>Speichert den Eintrag verschlüsselt; ein leerer Wert bleibt leer.</summary>
    <Extension>
    Public Function Save34uFormSettingGeschuetzt(Registry As clsRegistry, AppName As String, FormName As String, Key As String, Setting As String) As Boolean
        Dim sWert As String = If(Setting, "")
        If sWert <> "" Then sWert = Components.clsGlobalFunctions.Encrypt(sWert)
        Return Registry.Save34uFormSetting(AppName, FormName, Key, sWert)
    End Function

End Module
