Imports System.Net
Imports System.IO


''' <summary>
''' Bietet Funktionen für Netzwerkzugriffe.
''' </summary>
Public Class clsWeb

    ''' <summary>
    ''' Gibt an, welche Proxy-Einstellungen aktuell genutzt werden.
    ''' </summary>
    Public Property Proxy As New clsProxyProperties

#Region "Funktionen zur Arbeit mit Windows-Tools"
    ''' <summary>
    ''' Erstellt eine neue eMail in Outlook und zeigt diese an. 
    ''' </summary>
    Public Shared Function CreateAndDisplayOutlookMail(Subject As String, ToAdress As String, Body As String, AttachmentPaths As List(Of String)) As Boolean

        'Der Aufruf der Outlook-Funktionen darf ausschließlich per "Late Binding" erfolgen, nur so kann Kompatibilität zu alten
        'Versionen sichergestellt werden.
        Dim oApp As Object
        ' CreateObject raises an exception when Outlook is not registered rather than returning
        ' Nothing. Nothing here catches it, so the caller receives it.
        oApp = CreateObject("Outlook.Application")

        If oApp Is Nothing Then
            Return False
        End If

        ' Item type 0 is olMailItem; with late binding the named constant is not available.
        Dim oMail As Object = oApp.CreateItem(0)

        If oMail Is Nothing Then
            Return False
        End If

        With oMail
            .Subject = Subject
            .To = ToAdress
            .Body = Body

            'Dateianlage hinzufügen.
            For Each s As String In AttachmentPaths
                ' A Nothing list or a Nothing entry throws. Blank and non-existing paths are
                ' skipped silently and the mail still goes ahead, so True does not mean that every
                ' attachment was added.
                If s.Trim <> "" Then
                    If IO.File.Exists(s.Trim) Then
                        .Attachments.Add(s.Trim)
                    End If
                End If
            Next
            .display()

        End With

        Return True
    End Function

    ''' <summary>
    ''' Erstellt eine neue eMail in Outlook und sendet diese ohne anzuzeigen.
    ''' </summary>
    Public Shared Function CreateAndSendOutlookMail(Subject As String, ToAdress As String, Body As String, AttachmentPaths As List(Of String)) As Boolean

        'Der Aufruf der Outlook-Funktionen darf ausschließlich per "Late Binding" erfolgen, nur so kann Kompatibilität zu alten
        'Versionen sichergestellt werden.
        Dim oApp As Object
        oApp = CreateObject("Outlook.Application")

        If oApp Is Nothing Then
            Return False
        End If

        Dim oMail As Object = oApp.CreateItem(0)

        If oMail Is Nothing Then
            Return False
        End If

        With oMail
            .Subject = Subject
            .To = ToAdress
            .Body = Body

            'Dateianlage hinzufügen.
            For Each s As String In AttachmentPaths
                If s.Trim <> "" Then
                    If IO.File.Exists(s.Trim) Then
                        .Attachments.Add(s.Trim)
                    End If
                End If
            Next
            ' True only means Send was called on the item; delivery is left to Outlook.
            .send()

        End With

        Return True
    End Function

    ''' <summary>
    ''' Erstellt eine neue eMail in Outlook und zeigt diese an. 
    ''' </summary>
    Public Shared Function CreateAndDisplayOutlookMail(Subject As String, ToAdress As String, Body As String, AttachmentPath As String) As Boolean
        Dim oPathList As New List(Of String)
        ' An empty path is allowed here because the loop skips it, so this overload also serves
        ' for a mail without attachment.
        oPathList.Add(AttachmentPath)

        If CreateAndDisplayOutlookMail(Subject, ToAdress, Body, oPathList) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Erstellt eine neue eMail in Outlook und sendet diese ohne anzuzeigen.
    ''' </summary>
    Public Shared Function CreateAndSendOutlookMail(Subject As String, ToAdress As String, Body As String, AttachmentPath As String) As Boolean
        Dim oPathList As New List(Of String)
        oPathList.Add(AttachmentPath)

        If CreateAndSendOutlookMail(Subject, ToAdress, Body, oPathList) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "Funktionen zur Änderung von Verhaltensmustern"

    ''' <summary>
    ''' Lädt einen Link herunter und speichert ihn unter dem angegebenen Dateinamen ab.
    ''' </summary>
    Public Function DownloadLinkToFile(Link As String, FileName As String) As Boolean
        Dim remoteFileResponse As WebResponse = Nothing
        Dim remoteFileWriter As FileStream = Nothing
        Try

            If File.Exists(FileName) Then
                File.Delete(FileName)
                ' A file that still exists after Delete ends the download with False, so an old
                ' file is never taken for a fresh one.
                If File.Exists(FileName) Then
                    Return False
                End If
            End If

            Dim remoteFile As WebRequest = WebRequest.Create(Link)
            remoteFile.Proxy = Proxy.Proxy()
            remoteFileResponse = remoteFile.GetResponse()
            Dim remoteFileStream As Stream = remoteFileResponse.GetResponseStream()
            Dim remoteFileReader As New BinaryReader(remoteFileStream)
            remoteFileWriter = New FileStream(FileName, FileMode.Create)
            Dim byteSize As Long

            ' ContentLength is -1 when the server sends no length. Then the loop runs from 1 to
            ' -1, which is zero times, and CopyTo below takes the whole stream instead. With a
            ' length of 3, exactly three bytes are read one at a time.
            byteSize = remoteFileResponse.ContentLength

            ' If the stream ends before ContentLength bytes arrive, ReadByte throws
            ' EndOfStreamException and the method returns False.
            For i As Long = 1 To byteSize
                remoteFileWriter.WriteByte(remoteFileReader.ReadByte())
            Next

            'Ohne Längenangabe den gesamten Datenstrom übernehmen.
            If byteSize < 0 Then remoteFileStream.CopyTo(remoteFileWriter)

            remoteFileWriter.Flush()
            remoteFileWriter.Close()
            remoteFileResponse.Close()

            If File.Exists(FileName) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Every failure, whether DNS, HTTP or file, collapses to False with no detail.
            If remoteFileWriter IsNot Nothing Then remoteFileWriter.Close()
            If remoteFileResponse IsNot Nothing Then remoteFileResponse.Close()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Holt die IP eines Hostnamens.
    ''' </summary>
    Public Function GetIPFromHostname(Hostname As String) As String
        Try

            Dim IPHost As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(Hostname)
            ' Only the first resolved address is returned, and it may be IPv4 or IPv6. An empty
            ' address list throws, which yields "".
            Return IPHost.AddressList(0).ToString

        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Holt den Host eines IPAdresse.
    ''' </summary>
    Public Function GetHostnameFromIP(IPAdresse As String) As String
        Try

            ' Given an address string, GetHostEntry performs a reverse lookup.
            Dim entry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(IPAdresse)
            Return entry.HostName

        Catch ex As Exception
            Return ""
        End Try

    End Function

#End Region

End Class
