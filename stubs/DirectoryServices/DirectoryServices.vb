' Stand-in for Windows' System.DirectoryServices (ADSI), which this machine lacks: only the members
' GroupMembershipSearcher calls, answering as ADSI does for a serverless bind. Every request goes to
' the LDAP server named by the settings LDAP_HOST and LDAP_PORT (environment variables; default
' localhost:10389, where stubs/ldap/start.sh starts the directory stand-in) through Mono's
' Novell.Directory.Ldap client.
Namespace System.DirectoryServices

    Friend Module LdapServer

        ' ADSI reads these as Byte() from the schema; all other attributes come back as String here.
        Private ReadOnly BinaryAttributes As String() = {"objectSid"}

        Private Connection As LdapConnection

        ''' <summary>
        ''' One connection serves the whole process, as ADSI keeps its bound connection. It is never
        ''' disconnected: the client's Disconnect aborts its reader thread, which can crash Mono.
        ''' </summary>
        Friend Function Connect() As LdapConnection
            If Connection Is Nothing OrElse Not Connection.Connected Then
                Connection = New LdapConnection()
                Connection.Connect(If(Environment.GetEnvironmentVariable("LDAP_HOST"), "localhost"), CInt(If(Environment.GetEnvironmentVariable("LDAP_PORT"), "10389")))
            End If
            Return Connection
        End Function

        ''' <summary>
        ''' The naming context the server's root DSE names; a serverless bind starts there.
        ''' </summary>
        Friend Function NamingContext() As String
            Return Connect().Read("", {"namingContexts"}).getAttribute("namingContexts").StringValueArray(0)
        End Function

        Friend Function Values(ByVal Attribute As LdapAttribute) As Object()
            If Not Array.Exists(BinaryAttributes, Function(n) String.Equals(n, Attribute.Name, StringComparison.OrdinalIgnoreCase)) Then
                Return Attribute.StringValueArray
            End If
            Return Array.ConvertAll(Attribute.ByteValueArray, Function(Raw)
                                                                  Dim Bytes(Raw.Length - 1) As Byte
                                                                  Buffer.BlockCopy(Raw, 0, Bytes, 0, Raw.Length)
                                                                  Return CObj(Bytes)
                                                              End Function)
        End Function

    End Module

    Public Class DirectoryEntry
        Implements IDisposable

        Friend ReadOnly DistinguishedName As String

        Public Sub New()
            Me.New(LdapServer.NamingContext())
        End Sub

        Friend Sub New(ByVal DistinguishedName As String)
            Me.DistinguishedName = DistinguishedName
        End Sub

        Public ReadOnly Property Properties() As PropertyCollection
            Get
                Return New PropertyCollection(LdapServer.Connect().Read(DistinguishedName))
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class DirectorySearcher
        Implements IDisposable

        Private ReadOnly SearchRoot As DirectoryEntry

        Public Property Filter As String = "(objectClass=*)"

        Public ReadOnly Property PropertiesToLoad As New Collections.Specialized.StringCollection()

        Public Sub New(ByVal SearchRoot As DirectoryEntry)
            Me.SearchRoot = SearchRoot
        End Sub

        ''' <summary>
        ''' The first entry below the search root that matches Filter, with PropertiesToLoad (all
        ''' attributes when it is empty), or Nothing.
        ''' </summary>
        Public Function FindOne() As SearchResult
            Dim Attributes As String() = Nothing
            If PropertiesToLoad.Count > 0 Then
                ReDim Attributes(PropertiesToLoad.Count - 1)
                PropertiesToLoad.CopyTo(Attributes, 0)
            End If
            Dim Results As LdapSearchResults = LdapServer.Connect().Search(SearchRoot.DistinguishedName, LdapConnection.SCOPE_SUB, Filter, Attributes, False)
            If Results.hasMore() Then Return New SearchResult(Results.next())
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class SearchResult

        Public ReadOnly Property Path As String
        Public ReadOnly Property Properties As PropertyCollection

        Friend Sub New(ByVal Entry As LdapEntry)
            Path = "LDAP://" & Entry.DN
            Properties = New PropertyCollection(Entry)
        End Sub

    End Class

    Public Class PropertyCollection

        Private ReadOnly Entry As LdapEntry

        Friend Sub New(ByVal Entry As LdapEntry)
            Me.Entry = Entry
        End Sub

        ''' <summary>
        ''' The values of the named attribute; an empty collection when the entry lacks it.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal PropertyName As String) As PropertyValueCollection
            Get
                Dim Attribute As LdapAttribute = Entry.getAttribute(PropertyName)
                Return New PropertyValueCollection(If(Attribute Is Nothing, New Object() {}, LdapServer.Values(Attribute)))
            End Get
        End Property

    End Class

    Public Class PropertyValueCollection
        Inherits Collections.ReadOnlyCollectionBase

        Friend Sub New(ByVal Values As Object())
            InnerList.AddRange(Values)
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Object
            Get
                Return InnerList(Index)
            End Get
        End Property

        ''' <summary>
        ''' Nothing, the single value, or all values as an array, as ADSI gives them.
        ''' </summary>
        Public ReadOnly Property Value As Object
            Get
                If Count = 0 Then Return Nothing
                If Count = 1 Then Return InnerList(0)
                Return InnerList.ToArray()
            End Get
        End Property

    End Class

End Namespace

Namespace System.DirectoryServices.ActiveDirectory

    Public Class Domain

        Private ReadOnly DistinguishedName As String

        Private Sub New(ByVal DistinguishedName As String)
            Me.DistinguishedName = DistinguishedName
        End Sub

        Public Shared Function GetCurrentDomain() As Domain
            Return New Domain(LdapServer.NamingContext())
        End Function

        Public Function GetDirectoryEntry() As DirectoryEntry
            Return New DirectoryEntry(DistinguishedName)
        End Function

    End Class

End Namespace
