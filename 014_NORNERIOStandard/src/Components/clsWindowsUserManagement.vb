' Answers questions about Windows accounts. Checks on the current user go through WindowsIdentity
' and WindowsPrincipal. Machine and domain group membership goes through AccountManagement
' principal contexts. Name checks and listings of users, groups and computers go through
' System.DirectoryServices. The local machine's join status from clsNetworkInformation picks LDAP
' paths when it is domain-joined and WinNT paths otherwise. Most methods swallow exceptions and
' return False, an empty string or a partly filled Collection. LDAP paths below the domain root
' get their naming context from GetDefaultNamingContext, which reads the server's RootDSE.
Imports System.DirectoryServices.AccountManagement
Imports NORNERIO.Standard.Components.Forms

Namespace Components
    Public Class clsWindowsUserManagement
        Public Function IsCurrentUserAnAdministrator() As Boolean
            Try
                Dim oIdentity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
                Dim oPrincipal As System.Security.Principal.WindowsPrincipal = New System.Security.Principal.WindowsPrincipal(oIdentity)

                ' Any failure while building the principal or checking the role yields False.
                Return oPrincipal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function IsCurrentUserInRole(RoleName As String) As Boolean
            ' If the thread's current principal is not a WindowsPrincipal, this cast throws, and
            ' the exception leaves the method because it sits outside any Try.
            Dim oPrincipal As System.Security.Principal.WindowsPrincipal = CType(System.Threading.Thread.CurrentPrincipal, System.Security.Principal.WindowsPrincipal)
            Dim arAvailableRoles As Array = System.Enum.GetValues(GetType(System.Security.Principal.WindowsBuiltInRole))

            ' RoleName is first compared, trimmed and case-insensitively, with every
            ' WindowsBuiltInRole name. For example, "administrator" matches Administrator and is
            ' checked through the enum's numeric value. Errors for a single role are swallowed.
            For Each oRole As Object In arAvailableRoles
                Try
                    If RoleName.Trim.ToUpper = oRole.ToString.Trim.ToUpper Then
                        Dim bOK As Boolean = oPrincipal.IsInRole(CInt(oRole))

                        If bOK Then
                            Return True
                        End If
                    End If
                Catch
                End Try
            Next oRole

            ' Fallback string check, reached when no built-in name matched or the user is not in
            ' the matched built-in role.
            Return oPrincipal.IsInRole(RoleName)
        End Function

        Public Function IsCurrentUserInGroup(GroupName As String) As Boolean
            ' The Using block disposes the identity after the scan, including on an early Return.
            Using oIdentity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim sGroup As String

            For i As Integer = 0 To oIdentity.Groups.Count - 1
                ' Translate turns each group SID into "DOMAIN\Group" form. A SID that cannot be
                ' translated throws out of this method.
                sGroup = oIdentity.Groups(i).Translate(GetType(System.Security.Principal.NTAccount)).Value

                If sGroup.ToUpper.Trim = GroupName.ToUpper.Trim Then
                    Return True
                End If

                'Test ohne Domain
                Dim sGroupNoDomain As String = sGroup
                ' Example: for "BUILTIN\Administrators", IndexOf gives 9 and Substring(10) leaves
                ' "Administrators". Without a backslash, IndexOf gives -1 and Substring(0) keeps
                ' the whole name. So GroupName matches with or without its prefix.
                Dim posFound As Integer = sGroupNoDomain.IndexOf("\")

                sGroupNoDomain = sGroupNoDomain.Substring(posFound + 1)
                If sGroupNoDomain.Trim.ToUpper = GroupName.Trim.ToUpper Then
                    Return True
                End If
            Next
            End Using

            Return False
        End Function

        Public Function IsComputerUserMemberOf(UserName As String, GroupName As String) As Boolean
            ' The user and the group are both resolved against the local machine's account store,
            ' through two separate contexts.
            Using oUserContext As New PrincipalContext(ContextType.Machine)
            ' FindByIdentity runs outside the Try, so its exceptions propagate. A user that is not
            ' found yields Nothing, and the IsMemberOf call below then fails inside the Try.
            Using oUserPrincipal As UserPrincipal = UserPrincipal.FindByIdentity(oUserContext, UserName)
            Using oPrincipale As New PrincipalContext(ContextType.Machine)

            Try
                ' GroupName is matched as a plain group name.
                Return oUserPrincipal.IsMemberOf(oPrincipale, IdentityType.Name, GroupName)
            Catch
                ' Any failure, including an unknown user or group, reports not a member.
                Return False
            End Try
            End Using
            End Using
            End Using
        End Function

        ''' <summary>
        ''' Lists group names from GetAuthorizationGroups against the machine context of RechnerName. On any
        ''' failure it returns whatever was collected so far, possibly nothing.
        ''' </summary>
        Public Function GetComputerUserMemberOf(RechnerName As String, UserName As String) As Collection
            Dim oColl As New Collection

            Try
                ' The result is a 1-based VB Collection of group name strings. An unknown user
                ' gives Nothing here, so the next line throws and the empty collection is
                ' returned.
                Dim oUser As UserPrincipal = UserPrincipal.FindByIdentity(New PrincipalContext(ContextType.Machine, RechnerName), UserName)
                Dim arGroup As PrincipalSearchResult(Of Principal) = oUser.GetAuthorizationGroups

                For i As Integer = 0 To arGroup.Count - 1
                    oColl.Add(arGroup(i).Name)
                Next
            Catch ex As Exception
            End Try

            Return oColl
        End Function

        Public Function GetDomainUserMemberOf(Domain As String, UserName As String) As Collection
            Dim oColl As New Collection

            Try
                ' The context, user and search result are all disposed. An unknown user or an
                ' unreachable domain leaves the collection empty.
                Using oContext As New PrincipalContext(ContextType.Domain, Domain)
                Using oUser As UserPrincipal = UserPrincipal.FindByIdentity(oContext, UserName)
                Using arGroup As PrincipalSearchResult(Of Principal) = oUser.GetAuthorizationGroups

                For i As Integer = 0 To arGroup.Count - 1
                    oColl.Add(arGroup(i).Name)
                Next
                End Using
                End Using
                End Using
            Catch ex As Exception
            End Try

            Return oColl
        End Function

        ''' <summary>
        ''' Example: "PC01\alice" checks account alice on PC01, and "alice" checks it on this
        ''' machine. "\alice" has its backslash at index 0, so it also takes the local path. For
        ''' "a\b\c", only the first two parts are used. SchemaClassName receives the found entry's
        ''' class.
        ''' </summary>
        Public Function CheckUserName(UserName As String, Optional ByRef SchemaClassName As String = "") As Boolean 'Namensformat=Computername\UserName oder Domain\Username
            Try
                Dim arComputerUser() As String
                Dim sComputerName As String
                Dim sUserName As String

                If UserName.IndexOf("\") > 0 Then
                    arComputerUser = UserName.Split("\"c)
                    sComputerName = arComputerUser(0)
                    sUserName = arComputerUser(1)
                Else
                    sComputerName = System.Environment.MachineName
                    sUserName = UserName.Replace("\", "").Trim
                End If

                If sComputerName = "" Then
                    sComputerName = System.Environment.MachineName
                End If

                Dim oDirect As System.DirectoryServices.DirectoryEntry
                Dim oDirectEntries As System.DirectoryServices.DirectoryEntries
                Dim oDirectEntry As System.DirectoryServices.DirectoryEntry
                ' The provider choice depends on this machine's join status, not on the computer
                ' named in UserName.
                Dim oNetwork As New BaseClasses.clsNetworkInformation(Environment.MachineName)

                Select Case oNetwork.Status
                    Case BaseClasses.clsNetworkInformation.JoinStatus.DomainJoined
                        ' Domain-joined: the search covers only the direct children of the
                        ' CN=Users container on the named server, matched by common name, so
                        ' accounts elsewhere in the directory are not found.
                        oDirect = New System.DirectoryServices.DirectoryEntry("LDAP://" & sComputerName & "/CN=Users," & GetDefaultNamingContext(sComputerName))

                        oDirectEntries = oDirect.Children
                        oDirectEntry = oDirectEntries.Find("CN=" & sUserName)

                        If oDirectEntry Is Nothing Then
                            Return False
                        End If

                        ' Reports the entry's schema class, so the caller can tell a user account
                        ' from a group.
                        SchemaClassName = oDirectEntry.SchemaClassName

                        Return True
                    Case Else
                        ' Every other join status uses the WinNT provider and looks the name up
                        ' among the computer's direct children.
                        oDirect = New System.DirectoryServices.DirectoryEntry("WinNT://" & sComputerName)

                        oDirectEntries = oDirect.Children
                        oDirectEntry = oDirectEntries.Find(sUserName)

                        If oDirectEntry Is Nothing Then
                            Return False
                        End If

                        SchemaClassName = oDirectEntry.SchemaClassName

                        Return True
                End Select
            Catch ex As Exception
                ' Lookup or binding failures, such as an unreachable server, read as "name not
                ' found".
                Return False
            End Try
        End Function

        Public Function GetCurrentUserName() As String
            Try
                Dim oUser As System.Security.Principal.WindowsIdentity = Me.GetCurrentUser()

                ' GetCurrentUser returns Nothing on failure, and the Name access then throws into
                ' the Catch, so the result is an empty string.
                Return oUser.Name
            Catch
                Return ""
            End Try
        End Function

        Public Function GetCurrentUser() As System.Security.Principal.WindowsIdentity
            Try
                Dim windowsIdentity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
                Return windowsIdentity
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Function GetDomains() As Collection
            Dim oColl As New Collection
            Try
                ' The collection holds Domain objects of the current forest, not name strings. A
                ' machine outside any forest ends up with an empty collection.
                Dim arDomains As System.DirectoryServices.ActiveDirectory.DomainCollection = System.DirectoryServices.ActiveDirectory.Forest.GetCurrentForest().Domains

                For i As Integer = 0 To arDomains.Count - 1
                    oColl.Add(arDomains(i))
                Next i
            Catch ex As Exception
            End Try

            Return oColl
        End Function

        Public Function GetAllCurrentDomainComputers() As Collection
            Dim oDirect As System.DirectoryServices.DirectoryEntry
            Dim oDirectEntries As System.DirectoryServices.DirectoryEntries
            Dim oDirectEntry As System.DirectoryServices.DirectoryEntry
            ' Only a domain-joined machine produces results; any other join status returns an
            ' empty collection.
            Dim oNetwork As New BaseClasses.clsNetworkInformation(Environment.MachineName)
            Dim oColl As New Collection

            Try
                Select Case oNetwork.Status
                    Case BaseClasses.clsNetworkInformation.JoinStatus.DomainJoined
                        ' The joined domain's name serves both as the LDAP server and as the
                        ' source of its naming context, and only the CN=Computers container is
                        ' listed.
                        oDirect = New System.DirectoryServices.DirectoryEntry("LDAP://" & oNetwork.DomainName & "/CN=Computers," & GetDefaultNamingContext(oNetwork.DomainName))

                        oDirectEntries = oDirect.Children

                        For Each oDirectEntry In oDirectEntries
                            ' The schema class is compared case-insensitively, and the
                            ' DirectoryEntry objects themselves are collected.
                            If oDirectEntry.SchemaClassName.ToUpper = "COMPUTER" Then
                                oColl.Add(oDirectEntry)
                            End If
                        Next
                End Select
            Catch ex As Exception
            End Try

            Return oColl
        End Function

        Public Function GetAllCurrentWorkgroupComputers() As Collection
            Dim oDirect As System.DirectoryServices.DirectoryEntry
            Dim oDirectEntries As System.DirectoryServices.DirectoryEntries
            Dim oDirectEntry As System.DirectoryServices.DirectoryEntry
            Dim oNetwork As New BaseClasses.clsNetworkInformation(Environment.MachineName)
            Dim oColl As New Collection

            Try
                Select Case oNetwork.Status
                    ' Only a workgroup machine is handled here; a domain-joined machine returns an
                    ' empty collection.
                    Case BaseClasses.clsNetworkInformation.JoinStatus.Workgroup
                        oDirect = New System.DirectoryServices.DirectoryEntry("WinNT://" & oNetwork.DomainName)

                        oDirectEntries = oDirect.Children

                        For Each oDirectEntry In oDirectEntries
                            If oDirectEntry.SchemaClassName.ToUpper = "COMPUTER" Then
                                oColl.Add(oDirectEntry)
                            End If
                        Next
                End Select
            Catch ex As Exception
            End Try

            Return oColl
        End Function

        Public Function GetAllWorkgroupComputers(Workgroup As String) As Collection
            ' Unlike GetAllCurrentWorkgroupComputers, this does not check the join status and
            ' binds straight to the given name.
            Dim oDirect As New System.DirectoryServices.DirectoryEntry("WinNT://" & Workgroup)
            Dim oDirectEntries As System.DirectoryServices.DirectoryEntries
            Dim oDirectEntry As System.DirectoryServices.DirectoryEntry
            Dim oColl As New Collection

            Try
                oDirectEntries = oDirect.Children

                For Each oDirectEntry In oDirectEntries
                    If oDirectEntry.SchemaClassName.ToUpper = "COMPUTER" Then
                        oColl.Add(oDirectEntry)
                    End If
                Next
            Catch ex As Exception
            End Try

            Return oColl
        End Function

        ''' <summary>
        ''' eWindowsUserType.UsersAndGroups takes both users and groups. Other child classes are skipped. A
        ''' failure during enumeration returns the entries collected so far.
        ''' </summary>
        Public Function GetAllLocalUsers(UserType As BaseClasses.Enums.eWindowsUserType) As Collection
            Dim oDirect As New System.DirectoryServices.DirectoryEntry("WinNT://" & System.Environment.MachineName)
            Dim oDirectEntries As System.DirectoryServices.DirectoryEntries
            Dim oDirectEntry As System.DirectoryServices.DirectoryEntry
            Dim oColl As New Collection

            Try
                oDirectEntries = oDirect.Children

                For Each oDirectEntry In oDirectEntries
                    ' Example: with UserType Users, USER entries are added and GROUP entries are
                    ' skipped. With Groups it is the reverse.
                    Select Case oDirectEntry.SchemaClassName.ToUpper
                        Case "USER"
                            Select Case UserType
                                Case BaseClasses.Enums.eWindowsUserType.Users, BaseClasses.Enums.eWindowsUserType.UsersAndGroups
                                    oColl.Add(oDirectEntry)
                            End Select
                        Case "GROUP"
                            Select Case UserType
                                Case BaseClasses.Enums.eWindowsUserType.Groups, BaseClasses.Enums.eWindowsUserType.UsersAndGroups
                                    oColl.Add(oDirectEntry)
                            End Select
                    End Select
                Next
            Catch ex As Exception
            End Try

            Return oColl
        End Function

        ''' <summary>
        ''' Same filtering as GetAllLocalUsers, but against the named computer instead of this
        ''' machine.
        ''' </summary>
        Public Function GetAllComputerUsers(Rechnername As String, UserType As BaseClasses.Enums.eWindowsUserType) As Collection
            Dim oDirect As New System.DirectoryServices.DirectoryEntry("WinNT://" & Rechnername)
            Dim oDirectEntries As System.DirectoryServices.DirectoryEntries
            Dim oDirectEntry As System.DirectoryServices.DirectoryEntry
            Dim oColl As New Collection

            Try
                oDirectEntries = oDirect.Children

                For Each oDirectEntry In oDirectEntries
                    Select Case oDirectEntry.SchemaClassName.ToUpper
                        Case "USER"
                            Select Case UserType
                                Case BaseClasses.Enums.eWindowsUserType.Users, BaseClasses.Enums.eWindowsUserType.UsersAndGroups
                                    oColl.Add(oDirectEntry)
                            End Select
                        Case "GROUP"
                            Select Case UserType
                                Case BaseClasses.Enums.eWindowsUserType.Groups, BaseClasses.Enums.eWindowsUserType.UsersAndGroups
                                    oColl.Add(oDirectEntry)
                            End Select
                    End Select
                Next
            Catch ex As Exception
            End Try

            Return oColl
        End Function

        Public Function GetAllDomainUsers(DomainName As String, UserType As BaseClasses.Enums.eWindowsUserType) As Collection
            ' Only a direct child of the domain root named exactly "CN=Users" is searched. Entries
            ' in other containers or OUs are not returned.
            Dim oDirect As New System.DirectoryServices.DirectoryEntry("LDAP://" & DomainName)
            Dim oDirectEntries As System.DirectoryServices.DirectoryEntries
            Dim oDirectEntry As System.DirectoryServices.DirectoryEntry
            Dim oColl As New Collection

            Try
                oDirectEntries = oDirect.Children

                For Each oDirectEntry In oDirectEntries
                    If oDirectEntry.Name = "CN=Users" Then
                        For Each oItemEntry As System.DirectoryServices.DirectoryEntry In oDirectEntry.Children
                            ' The class name is also trimmed here before matching, which the WinNT
                            ' listings above do not do.
                            Select Case oItemEntry.SchemaClassName.ToUpper.Trim
                                Case "USER"
                                    Select Case UserType
                                        Case BaseClasses.Enums.eWindowsUserType.Users, BaseClasses.Enums.eWindowsUserType.UsersAndGroups
                                            oColl.Add(oItemEntry)
                                    End Select
                                Case "GROUP"
                                    Select Case UserType
                                        Case BaseClasses.Enums.eWindowsUserType.Groups, BaseClasses.Enums.eWindowsUserType.UsersAndGroups
                                            oColl.Add(oItemEntry)
                                    End Select
                            End Select
                        Next
                    End If
                Next
            Catch ex As Exception
            End Try

            Return oColl
        End Function

        Public Function GetAllDomainComputers(DomainName As String) As Collection
            Dim oDirect As New System.DirectoryServices.DirectoryEntry
            Dim oDirectEntries As System.DirectoryServices.DirectoryEntries
            Dim oDirectEntry As System.DirectoryServices.DirectoryEntry
            Dim oColl As New Collection

            Try
                ' The path is set inside the Try, so a failing naming-context lookup also yields
                ' an empty collection.
                oDirect.Path = "LDAP://" & DomainName & "/CN=Computers," & GetDefaultNamingContext(DomainName)
                oDirectEntries = oDirect.Children

                For Each oDirectEntry In oDirectEntries
                    If oDirectEntry.SchemaClassName.ToUpper = "COMPUTER" Then
                        oColl.Add(oDirectEntry)
                    End If
                Next
            Catch ex As Exception
            End Try

            Return oColl
        End Function

        ''' <summary>
        ''' Returns the server's defaultNamingContext, in the DC=...,DC=... form used to complete
        ''' LDAP paths. Failures propagate, and every caller in this class calls it inside a Try.
        ''' The RootDSE entry is disposed after the read.
        ''' </summary>
        Private Function GetDefaultNamingContext(Server As String) As String
            Using oRootDse As New System.DirectoryServices.DirectoryEntry("LDAP://" & Server & "/RootDSE")
                Return CStr(oRootDse.Properties("defaultNamingContext").Value)
            End Using
        End Function
    End Class
End Namespace
