' Static helpers that bind to Active Directory over LDAP and turn what they find into lists,
' tables and display strings. ConnectToDomain is the entry point for the domain queries: it reads
' a naming context from the root DSE and returns an entry bound to it, with or without explicit
' credentials. GetDomainControllerNames and GetChildNamesByType search or walk from that entry.
' The Join functions flatten a multi-valued property into one separated string, using
' ExtractRdnValue to shorten values. Most failures come back as Nothing, or as an error-prefixed
' string, rather than as exceptions.
Imports System.DirectoryServices
Imports ADQueryLib

Friend Class ActiveDirectoryHelper
#Region "Active Directory LDAP queries functions"
    ''' <summary>
    ''' Returns Nothing on any failure, such as an unreachable server, bad credentials or a missing
    ''' naming-context attribute, so callers must check for Nothing before use.
    ''' </summary>
    Public Shared Function ConnectToDomain(ByVal domain As String, ByVal namingContext As String, _
                               ByVal Username As String, ByVal Password As String) As DirectoryEntry
        Try
            ' A non-empty server name is followed by a slash so that it and the next part form
            ' separate path segments; an empty domain leaves the path serverless.
            If (domain = "") = False Then domain += "/"
            If String.IsNullOrEmpty(Username) = False Then
                ' The root DSE entry is disposed by Using once the naming-context path has been
                ' read, while the returned entry is left open for the caller.
                Using rootDse As New DirectoryEntry(UiStrings.LdapPrefix + domain + UiStrings.RootDse, Username, Password)
                    Return New DirectoryEntry(UiStrings.LdapPrefix + domain + DirectCast(rootDse.Properties(namingContext).Value, String), Username, Password)
                End Using
            Else
                ' With no user name, both entries bind using the process's own identity.
                Using rootDse As New DirectoryEntry(UiStrings.LdapPrefix + domain + UiStrings.RootDse)
                    Return New DirectoryEntry(UiStrings.LdapPrefix + domain + DirectCast(rootDse.Properties(namingContext).Value, String))
                End Using
            End If
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing if the configuration partition cannot be bound, and otherwise a possibly
    ''' empty list of host names.
    ''' </summary>
    Public Shared Function GetDomainControllerNames(ByVal domain As String, _
                              ByVal Username As String, ByVal Password As String) As ArrayList
        Dim configurationEntry As DirectoryEntry = ConnectToDomain(domain, UiStrings.ConfigurationNamingContext, Username, Password)
        If (configurationEntry Is Nothing) Then Return Nothing
        Dim adSearcher As New DirectorySearcher(configurationEntry)
        adSearcher.Filter = UiStrings.DomainControllerFilter
        Dim controllerNames As New ArrayList()
        Using found As SearchResultCollection = adSearcher.FindAll()
            For Each adSearchResult As SearchResult In found
                Dim adDirEntry As DirectoryEntry = adSearchResult.GetDirectoryEntry
                If adDirEntry Is Nothing Then Continue For
                ' The host name is read from each found object's parent, not from the object
                ' itself.
                Dim hostName As String = adDirEntry.Parent.Properties(UiStrings.HostNameProperty).Value.ToString()
                controllerNames.Add(hostName)
            Next
        End Using
        adSearcher.Dispose()
        Return controllerNames
    End Function

    ''' <summary>
    ''' Wraps ADQueryComputer.EnumerateDomains so that any exception becomes Nothing.
    ''' </summary>
    Public Shared Function GetDomains() As ArrayList
        Try
            Return ADQueryComputer.EnumerateDomains
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Walks only the direct children of the domain root, takes the first one whose Name equals
    ''' type, and returns the name property of each of its children. Returns Nothing if no child
    ''' matches or the connection fails, and an empty list if the matching child has no children.
    ''' </summary>
    Public Shared Function GetChildNamesByType(ByVal domain As String, ByVal type As String, _
                               ByVal Username As String, ByVal Password As String) As ArrayList
        Dim domainEntry As DirectoryEntry = ConnectToDomain(domain, UiStrings.DefaultNamingContext, Username, Password)
        If (domainEntry Is Nothing) Then Return Nothing
        Dim adDomainEntry As DirectoryEntry
        Dim adOUEntry As DirectoryEntry
        Dim adReturnArray As New ArrayList()

        For Each adDomainEntry In domainEntry.Children
            If adDomainEntry.Name <> type Then Continue For
            For Each adOUEntry In adDomainEntry.Children
                adReturnArray.Add(DirectCast(adOUEntry.Properties(UiStrings.NameProperty).Value, String))
            Next
            Return adReturnArray
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps each direct child's Name to its Path; an empty adspath uses the parameterless
    ''' DirectoryEntry constructor. Any exception, including Add throwing on a duplicate Name, makes
    ''' the whole call return Nothing.
    ''' </summary>
    Public Shared Function GetChildEntries(ByVal adspath As String) As Hashtable
        Try
            Dim ObjectsHashtable As Hashtable = New Hashtable(1024, 0.5F)
            Dim adExplorerDirectory As DirectoryEntry
            Dim isEmptyPath As Boolean = (adspath = "")
            If (isEmptyPath = False) Then
                adExplorerDirectory = New DirectoryEntry(adspath)
            Else
                adExplorerDirectory = New DirectoryEntry()
            End If

            Dim adDirEntry As DirectoryEntry
            For Each adDirEntry In adExplorerDirectory.Children
                ObjectsHashtable.Add(adDirEntry.Name, adDirEntry.Path)
            Next
            Return ObjectsHashtable
        Catch
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Classifies a string by its first two characters when the third is '=': 1, 2 or 3 for the
    ''' unit, common-name and domain-component keys, and 0 for anything else, including strings
    ''' shorter than three characters.
    ''' </summary>
    Public Shared Function GetObjectKind(ByVal adObject As String) As Integer
        Dim tempString As String
        If adObject.Length >= 3 AndAlso adObject.Chars(2) = "="c Then
            tempString = adObject.Substring(0, 2)
            Select Case tempString
                Case UiStrings.OrganizationalUnitKey
                    Return 1
                Case UiStrings.CommonNameKey
                    Return 2
                Case UiStrings.DomainComponentKey
                    Return 3
                Case Else
                    Return 0
            End Select
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Errors are returned as ErrorPrefix plus the message instead of being thrown, so the result
    ''' can be shown directly. With decorate set, each value goes through ExtractRdnValue first.
    ''' </summary>
    Public Shared Function JoinPropertyValues(ByVal de As DirectoryEntry, ByVal [property] As String, ByVal decorate As Boolean) As String
        Try
            Dim o As Object
            Dim sReturn As String = ""
            Dim oValue As String

            For Each o In de.Properties([property])
                oValue = o.ToString
                If decorate Then
                    sReturn += ExtractRdnValue(oValue) & UiStrings.ValueSeparator
                Else
                    sReturn += oValue & UiStrings.ValueSeparator
                End If
            Next

            ' When the property has no values, an empty string is returned and no trimming is
            ' done.
            If (sReturn = "") = True Then Return ""

            ' The last two characters are cut off, dropping the separator appended after the final
            ' value.
            Return sReturn.Substring(0, sReturn.Length - 2)
        Catch ex As Exception
            Return UiStrings.ErrorPrefix & ex.Message
        End Try
    End Function

    Public Shared Function JoinBooleanValues(ByVal de As DirectoryEntry, ByVal [property] As String) As String
        Try
            Dim sReturn As String = ""
            For Each o As Object In de.Properties([property])
                ' DirectCast unboxes each value; a value that is not Boolean throws
                ' InvalidCastException, which becomes error text.
                Dim b As Boolean = DirectCast(o, Boolean)
                sReturn += If(b = True, UiStrings.TrueText, UiStrings.FalseText) & UiStrings.ValueSeparator
            Next

            If (sReturn = "") = True Then Return ""

            Return sReturn.Substring(0, sReturn.Length - 2)
        Catch ex As Exception
            Return UiStrings.ErrorPrefix & ex.Message
        End Try
    End Function

    Public Shared Function JoinFileTimeValues(ByVal de As DirectoryEntry, ByVal [property] As String) As String
        Try

            Dim o As Object
            Dim sReturn As String = ""
            Dim sInner As String

            For Each o In de.Properties([property])
                ' If a value is not a LargeInteger, oLI is Nothing and the next line throws, so
                ' the whole call returns error text.
                Dim oLI As ActiveDs.LargeInteger = TryCast(o, ActiveDs.LargeInteger)
                ' LowPart is signed 32-bit, so it is masked to its unsigned value before being
                ' added. For example, HighPart 1 and LowPart -1 give 0x1FFFFFFFF = 8589934591;
                ' without the mask the result would be 2^32 - 1.
                Dim l As Long = (CType(oLI.HighPart, Int64) << 32) + (CType(oLI.LowPart, Int64) And &HFFFFFFFFL)
                Try
                    ' FromFileTime throws for out-of-range ticks; those values, and values whose
                    ' text equals ZeroFileTimeText, are shown as a single space.
                    sInner = System.DateTime.FromFileTime(l).ToString
                Catch
                    sInner = " "
                End Try
                If sInner = UiStrings.ZeroFileTimeText Then sInner = " "
                sReturn += sInner & UiStrings.ValueSeparator
            Next

            If (sReturn = "") = True Then Return ""

            Return sReturn.Substring(0, sReturn.Length - 2)
        Catch ex As Exception
            Return UiStrings.ErrorPrefix & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' If s begins with CommonNamePrefix, returns the text from character 3 up to the first comma,
    ''' or to the end if there is no comma. For example, the prefix followed by "Alice,rest" gives
    ''' "Alice". Any other string is returned unchanged.
    ''' </summary>
    Public Shared Function ExtractRdnValue(ByVal s As String) As String
        Dim iIndex1 As Integer = s.IndexOf("="c)
        Dim iIndex2 As Integer = s.IndexOf(","c)
        If s.Length >= 3 AndAlso s.Substring(0, 3) = UiStrings.CommonNamePrefix Then
            If iIndex2 < 0 Then
                Return s.Substring(3)
            Else
                Return s.Substring(3, iIndex2 - 3)
            End If
        Else
            Return s
        End If
    End Function
#End Region
End Class
