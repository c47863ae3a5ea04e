Imports System.Text
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Security.Principal
Public Class GroupMembershipSearcher
    ''' <summary>
    ''' Events are raised on the thread that calls GetGroupMembership. SearchCompleted fires once
    ''' for a missing user, once on success and once on error. On a missing user or an error, both
    ''' lists are Nothing.
    ''' </summary>
    Public Event SearchCompleted(ByVal e As SearchCompletedEventArgs)
    Public Event ProgressUpdated(ByVal e As ProgressUpdatedEventArgs)

    Public Event UserFound(ByVal Path As String)

    Private _IsBusy As Boolean = False
    Public Property IsBusy() As Boolean
        Get
            Return _IsBusy
        End Get
        Set(ByVal Value As Boolean)
            _IsBusy = Value
        End Set
    End Property


    ''' <summary>
    ''' Invokes a search for a user and returns results through events.
    ''' </summary>
    ''' <param name="sAMAccountName">Username (not display name)</param>
    Friend Sub GetGroupMembership(ByVal sAMAccountName As String)
        ' The Finally block resets this flag on every path, including the early Exit Sub and any
        ' exception.
        _IsBusy = True
        Try
            Using Entry As DirectoryEntry = New DirectoryEntry(), _
                Searcher As DirectorySearcher = New DirectorySearcher(Entry)

                ' The account name is escaped so that characters such as "*" or "(" in the input
                ' cannot change the filter. Only the user's group links and SID data are loaded.
                Searcher.Filter = "(&(sAMAccountType=805306368)(sAMAccountName=" & EscapeFilterValue(sAMAccountName) & "))"
                ' The same searcher is reused for every group lookup, so memberOf must stay in
                ' PropertiesToLoad or the nested walk will find no parents.
                Searcher.PropertiesToLoad.Add("memberOf")
                Searcher.PropertiesToLoad.Add("objectSid")
                Searcher.PropertiesToLoad.Add("primaryGroupID")

                Dim Results As SearchResult = Searcher.FindOne()
                If Results Is Nothing Then
                    RaiseEvent SearchCompleted(New SearchCompletedEventArgs(Nothing, Nothing, "No user with username " & sAMAccountName & " could be found in the domain"))
                    Exit Sub
                End If

                RaiseEvent UserFound(Results.Path.Replace("LDAP://", String.Empty))

                Dim [Direct] As New List(Of String), [Indirect] As New List(Of String)

                For Each s In Results.Properties("memberOf")
                    Dim NewGroup As String = GetGroupNameFromPath(s)
                    [Direct].Add(NewGroup)
                    ' True keeps the direct group out of the indirect list, so only the groups it
                    ' belongs to are collected there.
                    RecursiveGetGroups(Searcher, [Indirect], NewGroup, True)
                Next

                ' Get the user's primary group (this isn't shown in the memberOf collection in the search
                ' result), and its members.
                Dim PrimaryGroup As String = GetPrimaryGroupName(Searcher, Results)
                ' The primary group goes through the same path as the memberOf groups. If it was
                ' already reached as a parent, the duplicate check ends its walk at once.
                [Direct].Add(PrimaryGroup)
                RecursiveGetGroups(Searcher, [Indirect], PrimaryGroup, True)

                [Direct].Sort()
                [Indirect].Sort()

                RaiseEvent SearchCompleted(New SearchCompletedEventArgs([Direct], [Indirect], String.Empty))
            End Using
        Catch ex As Exception
            RaiseEvent SearchCompleted(New SearchCompletedEventArgs(Nothing, Nothing, ex.Message.Trim()))
        Finally
            _IsBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Recursively resolves the membership of the given group and adds them to CurrentList.
    ''' </summary>
    ''' <param name="SearcherObject">Directory Searcher used to search for the parent groups</param>
    ''' <param name="CurrentList">Current list of groups. All groups that are a member of GroupName will be added to this list.</param>
    ''' <param name="GroupName">Name of the group to resolve membership</param>
    ''' <param name="DoNotAdd">If True, GroupName will not be added to the CurrentList. This is done for the first function call</param>
    ''' <remarks>This functions is implemented in the manner below for the Get Group Membership
    ''' feature and not as generally as that used in the overall search (above) for performance
    ''' reasons. Since a filtered search is returned, we have no assurance that the search or
    ''' subsequent queries will pull the memberOf collection. If we did, a whole other result set
    ''' would be pulled (of parent groups which we wouldn't care about). </remarks>
    Private Sub RecursiveGetGroups(ByVal SearcherObject As DirectorySearcher, ByVal CurrentList As List(Of String), ByVal GroupName As String, ByVal DoNotAdd As Boolean)
        ' This check stops cycles in group nesting and prevents any group from being walked twice.
        If CurrentList.Contains(GroupName) Then
            Return
        End If

        If Not DoNotAdd Then
            CurrentList.Add(GroupName)

            RaiseEvent ProgressUpdated(New ProgressUpdatedEventArgs("Found " & GroupName, String.Empty))
        End If

        ' This overwrites the caller's filter. Callers must not rely on the searcher's filter
        ' after this returns.
        SearcherObject.Filter = "(&(objectClass=Group)(CN=" & EscapeFilterValue(GroupName) & "))"

        Dim Results As SearchResult = SearcherObject.FindOne()

        If Not Results Is Nothing Then
            For Each s In Results.Properties("memberOf")
                RecursiveGetGroups(SearcherObject, CurrentList, GetGroupNameFromPath(s), False)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Determines the primary group of the user.
    ''' </summary>
    ''' <param name="SearcherObject">Directory Searcher to search for primary group</param>
    ''' <param name="User">User to resolve primary group</param>
    ''' <returns>Name of primary group</returns>
    Private Function GetPrimaryGroupName(ByVal SearcherObject As DirectorySearcher, ByVal User As SearchResult) As String
        Try
            ' ADSI can't resolve the "Primary Group" part in the final search result because it's not returned in the user
            ' class as a normal memberOf element (since it's linked by an ID). We need to construct the group's (previously 
            ' represented as security identifier, or SID) domain SID to resolve.

            Using DomainEntry As DirectoryEntry = Domain.GetCurrentDomain().GetDirectoryEntry()

                ' Fortunately the .NET SID class has finally saved us some pain, and even better - .ToString can
                ' take the group's primary group as an argument and construct the entirely new SID for us from
                ' there, which is then used as an LDAP search filter

                Dim SearchResult As SearchResult = Nothing, DomainSID As New SecurityIdentifier(DomainEntry.Properties("objectSid").Value, 0), _
                    PrimaryGroupSID As New SecurityIdentifier(DomainSID.ToString() & "-" & CStr(User.Properties("primaryGroupID")(0))), _
                    SIDStr As StringBuilder = New StringBuilder(), SIDBytes(PrimaryGroupSID.BinaryLength - 1) As Byte

                PrimaryGroupSID.GetBinaryForm(SIDBytes, 0)

                For x = 0 To SIDBytes.Length - 1
                    ' A binary attribute is matched in a filter as one "\XX" per byte. Hex drops
                    ' the leading zero, so a byte of 5 becomes "5" and is padded to "\05".
                    SIDStr.Append("\" & Hex(SIDBytes(x)).PadLeft(2, "0"c))
                Next

                SearcherObject.Filter = "(objectSid=" & SIDStr.ToString() & ")"
                SearchResult = SearcherObject.FindOne()

                If Not SearchResult Is Nothing Then
                    Return GetGroupNameFromPath(SearchResult.Path)
                End If

                Throw New ApplicationException("Failed to locate primary group - no results returned for the LDAP query " & SearcherObject.Filter)
            End Using
        Catch ex As Exception
            ' This also wraps the not-found exception thrown above, so that message arrives
            ' prefixed with "Error getting primary group: ".
            Throw New ApplicationException("Error getting primary group: " & ex.Message.Trim())
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the CN portion of the LDAP distinguished name. 
    ''' </summary>
    ''' <param name="Path">LDAP distinguised name</param>
    ''' <returns>CN portion of LDAP path</returns>
    Private Function GetGroupNameFromPath(ByVal Path As String) As String
        ' Trim all down to the first comma (which begins the other properties)
        Dim RetStr As String = Path.Replace("LDAP://", String.Empty).Remove(0, 3), _
            iFirst As Integer = 0

        ' Note that calling Indexof with a string type performs a worse operation than
        ' doing it by an arbitrary number (which equals the string search range) char by char
        ' in most cases. We assume "Character array search" is always better.
        For x = 0 To RetStr.Length - 1
            ' A comma preceded by a backslash is part of the name, not the start of the next part
            ' of the name.
            If RetStr(x) = ","c AndAlso RetStr(x - 1) <> "\"c Then
                iFirst = x
                Exit For
            End If
        Next
        RetStr = RetStr.Remove(iFirst)

        ' This undoes distinguished-name escaping. For example, "Sales\, East,OU=Teams" becomes
        ' "Sales, East".
        Return RetStr.Replace("\,", ",").Replace("\\", "\").Replace("\+", "+").Replace("\" & Chr(34), Chr(34)).Replace("\<", "<").Replace("\>", ">").Replace("\;", ";")
    End Function

    ''' <summary>
    ''' Escapes the characters that have a special meaning in an LDAP search filter.
    ''' </summary>
    ''' <param name="Value">Value to place in the filter</param>
    ''' <returns>Escaped value</returns>
    Private Function EscapeFilterValue(ByVal Value As String) As String
        If Value Is Nothing Then Return String.Empty
        ' The backslash must be replaced first; otherwise the backslashes added by the later
        ' replacements would be escaped again. For example, "a*b" becomes "a\2ab".
        Return Value.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(Chr(0), "\00")
    End Function


End Class
