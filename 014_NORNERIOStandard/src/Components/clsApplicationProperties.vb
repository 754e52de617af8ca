' Stores application settings as name/value pairs in an encrypted AppData.dat file, kept either in
' the user's roaming application-data folder or in the shared public folder, under a subfolder
' named after the trimmed application title. GetProperty and SetProperty each load the whole file
' into a Hashtable through GetPropertyTable. SetProperty then changes one entry and rewrites the
' entire file through SetPropertyTable. Names are trimmed and upper-cased before each lookup or
' store, so lookups ignore case and surrounding spaces. Entries are saved as "NAME#value" joined
' by "|", encoded with the TripleDES option of clsCryptography before writing and decoded after
' reading.
Option Explicit On
Option Strict On
Imports NORNERIO.Standard.BaseClasses
Namespace Components
Public Class clsApplicationProperties
    ''' <summary>
    ''' Trimmed in both the constructor and the setter, so it always yields the same folder name.
    ''' </summary>
    Private mAppTitle As String
    ''' <summary>
    ''' Initiiert eine neue Instanz clsApplicationProperties 
    ''' mit der Applikationsbezeichnung AppTitle.
    ''' </summary>
    Public Sub New(ByVal AppTitle As String)
        mAppTitle = AppTitle.Trim
    End Sub
    Public Property AppTitle() As String
        Get
            Return mAppTitle
        End Get
        Set(ByVal Value As String)
            mAppTitle = Value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Any failure is passed on to the caller, so no partial table is returned. A
    ''' missing or undecodable file gives an empty table.
    ''' </summary>
    Private Function GetPropertyTable(ByVal ForCurrentUser As Boolean) As Hashtable
        Dim FCr As New clsCryptography
        Dim ProTab As New Hashtable
        Dim Pfad As String
        Dim Data(1) As Byte
        Dim FF As New clsFileFunctions
        Dim StrData As String
        Dim Arr() As String
        Dim KeyValue() As String
        Try
            ' The per-user branch uses the roaming application-data folder; the other uses
            ' %PUBLIC%, which is shared by all users of the machine. Both create the folder when
            ' it is missing, so even a read leaves the folder behind.
            If ForCurrentUser = True Then
                Pfad = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Example Software\" & mAppTitle
                If System.IO.Directory.Exists(Pfad) = False Then System.IO.Directory.CreateDirectory(Pfad)
                Pfad = Pfad & "\AppData.dat"
            Else
                Pfad = Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\Example Software\" & mAppTitle
                If System.IO.Directory.Exists(Pfad) = False Then System.IO.Directory.CreateDirectory(Pfad)
                Pfad = Pfad & "\AppData.dat"
            End If
            If System.IO.File.Exists(Pfad) = True Then
                If FF.FileToArray(Pfad, Data) = True Then
                    If Data IsNot Nothing Then
                        If FCr.Decode(Data, Data, "ENCRYPTION_KEY_PLACEHOLDER", clsCryptography.ALGO.TripleDES, 4096) = True Then
                            StrData = clsGlobalFunctions.ByteArrayToTextString(Data)
                            ' Decoded text such as "A#1|B#2" splits into "A#1" and "B#2", and each
                            ' of these then splits into key "A" and value "1"; blank pieces are
                            ' skipped.
                            Arr = StrData.Trim.Split(CChar("|"))
                            For j As Integer = 0 To Arr.Count - 1
                                If Arr(j).ToString.Trim <> "" Then
                                    KeyValue = Arr(j).ToString.Trim.Split(CChar("#"))
                                    ' An entry without "#" or a repeated key throws, and no
                                    ' table is returned.
                                    ProTab.Add(KeyValue(0), KeyValue(1))
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Rethrown unchanged; GetProperty and SetProperty catch it.
            Throw
        End Try
        Return ProTab
    End Function

    Private Function SetPropertyTable(ByVal ForCurrentUser As Boolean, ByVal Table As Hashtable) As Boolean
        Dim ProStr As String = ""
        Dim Pfad As String
        Dim Data() As Byte
        Dim FCr As New clsCryptography
        Dim FF As New clsFileFunctions
        Try
            If ForCurrentUser = True Then
                Pfad = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Example Software\" & mAppTitle
                If System.IO.Directory.Exists(Pfad) = False Then System.IO.Directory.CreateDirectory(Pfad)
                Pfad = Pfad & "\AppData.dat"
            Else
                Pfad = Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString & "\Example Software\" & mAppTitle
                If System.IO.Directory.Exists(Pfad) = False Then System.IO.Directory.CreateDirectory(Pfad)
                Pfad = Pfad & "\AppData.dat"
            End If
            ' The old file is removed before writing, with a second attempt through the Visual
            ' Basic FileSystem if it survives the first delete. With an empty table the method
            ' stops right after this step, so no file remains and the next read yields an empty
            ' table.
            If System.IO.File.Exists(Pfad) = True Then
                System.IO.File.Delete(Pfad)
                If System.IO.File.Exists(Pfad) = True Then Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(Pfad)
            End If
            If Table.Count = 0 Then Return True
            For Each PropKey As Object In Table.Keys
                ' For {A:"1", B:"2"} this builds "A#1|B#2|", and the next line cuts the trailing
                ' "|". The order follows the Hashtable's enumeration, not insertion order.
                ProStr = ProStr & PropKey.ToString & "#" & Table.Item(PropKey).ToString & "|"
            Next
            ProStr = ProStr.Substring(0, ProStr.Length - 1)
            Data = clsGlobalFunctions.TextStringToByteArray(ProStr)
            ' If Encode reports failure, nothing is written and the function ends with its default
            ' False, as it does for any caught exception.
            If FCr.Encode(Data, Data, "ENCRYPTION_KEY_PLACEHOLDER", clsCryptography.ALGO.TripleDES, 4096) = True Then
                Return FF.ArrayToFile(Data, System.IO.Path.GetDirectoryName(Pfad), System.IO.Path.GetFileName(Pfad), ".dat")
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Gibt den aktuellen User-Wert einer Applikationseigenschaft zurück.
    ''' </summary>
    ''' <param name="PropertyName">Name der Eigenschaft.</param>
    ''' <param name="StdPropertyValue">Standardwert, welcher gesetzt wird,
    ''' wenn bis dato kein Eintrag für PropertyName hinterlegt war.</param>
    ''' <returns>Wert der Applikationseigenschaft als String; Leerstring bei Fehler.</returns>
    Public Function GetProperty(ByVal PropertyName As String, ByVal StdPropertyValue As String, Optional ByVal ForCurrentUser As Boolean = False) As String
        Dim ProTab As New Hashtable
        Dim Pro As String = ""
        Try
            ProTab = GetPropertyTable(ForCurrentUser)
            ' Keys are stored upper-cased, so "Width " and "width" both look up "WIDTH".
            If ProTab.Item(PropertyName.Trim.ToUpper) IsNot Nothing Then
                Pro = ProTab.Item(PropertyName.Trim.ToUpper).ToString
                Return Pro
            Else
                ' A missing entry is written back with the default so that it exists on the next
                ' read. The result of that write is ignored, and the default is returned either
                ' way.
                SetProperty(PropertyName.Trim.ToUpper, StdPropertyValue, ForCurrentUser)
                Return StdPropertyValue
            End If
        Catch ex As Exception
            ' Any failure, such as a malformed entry in the file, gives an empty string.
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Setzt den Wert einer Applikationseigenschaft.
    ''' </summary>
    ''' <param name="PropertyName">Name der Eigenschaft.</param>
    ''' <param name="PropertyValue">(neuer) Wert der Eigenschaft.</param>
    ''' <returns>True bei Erfolg, sonst False.</returns>
    Public Function SetProperty(ByVal PropertyName As String, ByVal PropertyValue As String, Optional ByVal ForCurrentUser As Boolean = False) As Boolean
        Dim ProTab As New Hashtable
        Dim Pro As String = ""
        Try
            ProTab = GetPropertyTable(ForCurrentUser)
            ' Hashtable.Add throws on an existing key, so a present entry is removed before the
            ' new value is added.
            If ProTab.Item(PropertyName.Trim.ToUpper) IsNot Nothing Then
                Pro = ProTab.Item(PropertyName.Trim.ToUpper).ToString
                ProTab.Remove(PropertyName.Trim.ToUpper)
            End If
            ProTab.Add(PropertyName.Trim.ToUpper, PropertyValue)
            ' The whole table is rewritten, which keeps every other stored entry.
            Return SetPropertyTable(ForCurrentUser, ProTab)
        Catch ex As Exception

        Finally

        End Try
    End Function

End Class
End Namespace
