Imports System
Imports System.Text
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
''' <summary>
''' Class for WinDC operations
''' </summary>
''' <remarks></remarks>
Public Class ADManager

#Region "private variables"
    'server and credentials
    Private Shared adDom As String
    ''' <summary>
    ''' Every path here is this prefix plus a DN or domain; EnumerateOU strips it and
    ''' AddToGroup removes it before writing member values.
    ''' </summary>
    Private Shared connPrefix As String = "LDAP://"
    ''' <summary>
    ''' Left as Nothing, DirectoryEntry binds with the identity of the running process.
    ''' </summary>
    Private Shared userName As String = Nothing
    Private Shared password As String = Nothing

#End Region

    'variables that regard the lastest state of the class
    Private Shared bNoAD As Boolean = False
    ''' <summary>
    ''' Shared, so it holds the last error of any instance; only IsDomainAdmin and ReadAD set it.
    ''' </summary>
    Private Shared sCurError As String
    Private Shared isAuth As Boolean = True

#Region "constructor"
    ''' <summary>
    ''' Runs the initializer function for lazy loading
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'initialize objects
        ReadAD()
    End Sub

#End Region

#Region "properties"

    ''' <summary>
    ''' returns the current AD Domain
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ADDomain()
        Get
            Return adDom
        End Get
    End Property

    ''' <summary>
    ''' Text of the latest error
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastestError()
        Get
            Return sCurError
        End Get
    End Property

#End Region

#Region "public functions"

    ''' <summary>
    ''' verifies authticity of credentials for the current AD domain
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsUserAuthenticated() As Boolean
        Dim bOk As Boolean = False
        ' Once ReadAD has failed, bNoAD stays True and this returns False without contacting the
        ' directory.
        If Not bNoAD AndAlso Not String.IsNullOrEmpty(adDom) Then
            Try
                Dim res As DirectoryEntry
                res = New DirectoryEntry(connPrefix & adDom, userName, password)
                Using res
                    res.AuthenticationType = AuthenticationTypes.Secure
                    ' DirectoryEntry binds lazily; reading NativeObject forces the bind, so bad
                    ' credentials or an unreachable domain throw here.
                    Dim nativeObject = res.NativeObject
                End Using
                bOk = True
            Catch ex As Exception
                bOk = False
            End Try
        Else
            bOk = False
        End If

        'save last auth state
        isAuth = bOk

        'returns
        Return bOk
    End Function

    ''' <summary>
    ''' verifies current credentials for the current AD domain
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsDomainAdmin() As Boolean
        Dim bOk As Boolean = False
        If Not String.IsNullOrEmpty(adDom) Then
            Try
                Dim res As DirectoryEntry
                res = New DirectoryEntry(connPrefix & adDom, userName, password)
                Using res
                    res.AuthenticationType = AuthenticationTypes.Secure
                    ' Same bind test as IsUserAuthenticated, but it ignores bNoAD and records the
                    ' failure text in sCurError.
                    Dim nativeObject = res.NativeObject
                End Using
                bOk = True
            Catch ex As Exception
                bOk = False
                sCurError = ex.Message
            End Try
        Else
            bOk = False
        End If

        'returns
        Return bOk
    End Function

    ''' <summary>
    ''' retrieves netbios domains in the forest
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ReadAD() As List(Of String)
        '
        Dim retDomains As List(Of String) = New List(Of String)
        '
        If Not bNoAD Then
            ' Runs on every construction and overwrites the shared adDom, so all instances use the
            ' domain read last.
            Try

                'leggo il dominio attuale
                Dim currentForest As Forest = Forest.GetCurrentForest()

                'retrieves AD Domains
                Dim domainCollection As DomainCollection = currentForest.Domains
                ' The first domain of the forest becomes adDom, which later binds use; the
                ' returned list still holds every domain name.
                If Not domainCollection Is Nothing AndAlso Not domainCollection(0) Is Nothing Then
                    'retrieves the first domain to avoid calls
                    adDom = domainCollection.Item(0).Name
                    'loop in collection
                    For Each resDomain As System.DirectoryServices.ActiveDirectory.Domain In domainCollection
                        retDomains.Add(resDomain.Name)
                    Next
                Else
                    adDom = String.Empty
                End If

            Catch ex As Exception
                'spare values
                bNoAD = True
                ' After any failure the flag stays set, and later calls return an empty list
                ' without retrying.
                sCurError = ex.Message
            End Try
        End If
        '
        'returns
        Return retDomains
    End Function

    ''' <summary>
    ''' enumerates organizationalUnit objects
    ''' </summary>
    ''' <param name="OuDn"></param>
    ''' <param name="schemaFilter"></param>
    ''' <param name="grpFilter"></param>
    ''' <param name="ouFilter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EnumerateOU(ByVal OuDn As String, ByVal schemaFilter As String, ByVal grpFilter As String, ByVal ouFilter As String) As List(Of ADLookup)
        Dim retCollect As New List(Of ADLookup)
        ' Any exception ends the walk silently and returns the entries collected so far.
        Try
            Using entry As New DirectoryEntry(connPrefix & OuDn, userName, password)
                For Each child As DirectoryEntry In entry.Children
                    'initialize control flags
                    Dim addGroup As Boolean = False
                    Dim addOU As Boolean = False
                    ' Each child is disposed after it is read, so no child entry outlives its
                    ' iteration.
                    Using child
                        'evaluates object types
                        If InStr(schemaFilter, child.SchemaClassName) Then
                            'evaluates groups using the filter
                            If grpFilter = "*" Or (child.SchemaClassName = "group" AndAlso InStr(grpFilter, child.Name.Remove(0, 3))) Then
                                addGroup = True
                            End If
                            'evaluates OUs using their filters
                            If ouFilter = "*" Or (child.SchemaClassName = "organizationalUnit" AndAlso InStr(ouFilter, child.Name.Remove(0, 3))) Then
                                addOU = True
                            End If
                            ' Each filter applies to its own class; other classes pass.
                            If (child.SchemaClassName = "group" AndAlso Not addGroup) OrElse (child.SchemaClassName = "organizationalUnit" AndAlso Not addOU) Then Continue For
                            ' InStr above is a substring test, so schemaFilter can list several
                            ' class names in one string.
                            Dim lkp As New ADLookup()
                            lkp.Path = child.Path.Remove(0, connPrefix.Length)
                            ' Drops the 3-character prefix such as "CN=" or "OU="; "OU=Sales"
                            ' gives "Sales".
                            lkp.Name = child.Name.Remove(0, 3)
                            lkp.Type = child.SchemaClassName
                            retCollect.Add(lkp)
                        End If
                    End Using
                Next
            End Using
        Catch ex As Exception
            'bail out
        End Try
        '
        'returns
        Return retCollect
    End Function

    ''' <summary>
    ''' searching for objects in OU is most efficient than browsing LDAP recursively (I hope!)
    ''' </summary>
    ''' <param name="OuDn">the root branch in which to search</param>
    ''' <param name="schemaFilter">string to filter schema types</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindMembersInOU(ByVal OuDn As String, ByVal schemaFilter As String) As List(Of ADUser)
        'returns
        Dim retCollect As New List(Of ADUser)
        Try
            Using entry As New DirectoryEntry(connPrefix & OuDn, userName, password)
                For Each child As DirectoryEntry In entry.Children
                    Using child
                        ' Substring match as in EnumerateOU: a child is accepted when its class
                        ' name appears inside schemaFilter.
                        If InStr(schemaFilter, child.SchemaClassName) Then
                            Dim adu As New ADUser()
                            ' Value is Nothing for an attribute the object does not have, leaving
                            ' the matching ADUser field Nothing.
                            adu.UserName = child.Properties("samAccountName").Value
                            adu.FirstName = child.Properties("givenName").Value
                            adu.LastName = child.Properties("sn").Value
                            adu.Description = child.Properties("description").Value
                            'store results
                            retCollect.Add(adu)
                        End If
                    End Using
                Next
            End Using
        Catch ex As Exception
            'bail out
        End Try

        'returns
        Return retCollect
    End Function

    ''' <summary>
    ''' returns an object DistinguishedName
    ''' </summary>
    ''' <param name="objectCls">object class</param>
    ''' <param name="returnValue">is the object a user or a group?</param>
    ''' <param name="objectName">object name</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetObjectDistinguishedName(ByVal objectCls As objectClass, ByVal returnValue As returnType, _
                                                                    ByVal objectName As String, ByVal LdapDomain As String) As String
        'returns
        Dim resolvedPath As String = String.Empty

        '0.==============================================

        '1.==========================================================
        Dim domainConnection As New System.DirectoryServices.DirectoryEntry(connPrefix & LdapDomain, userName, password)
        Using domainConnection
            Dim resultEntry As DirectoryEntry
            Dim result As SearchResult
            Dim search As New DirectorySearcher(domainConnection)
            ' Escaping stops a name containing *, ( or ) from changing the filter; "a*b" is sent
            ' as "a\2ab".
            Dim safeName As String = EscapeLdapFilterValue(objectName)
            '
            'constructs hierarchical ldap query
            Select Case objectCls
                Case objectClass.user
                    ' Users match on either cn or sAMAccountName; FindOne returns only the first
                    ' hit when both match different objects.
                    search.Filter = "(&(objectClass=user)(|(cn=" & safeName & ")(sAMAccountName=" & safeName & ")))"
                Case objectClass.group
                    search.Filter = "(&(objectClass=group)(|(cn=" & safeName & ")(dn=" & safeName & ")))"
                Case objectClass.computer
                    search.Filter = "(&(objectClass=computer)(|(cn=" & safeName & ")(dn=" & safeName & ")))"
            End Select
            'executes ldap query
            result = search.FindOne()
            'result parse: exception thrown is resolver is not found in the Ldap searching domain
            If result Is Nothing Then
                ' Not found throws rather than returning an empty string; UpdateUserAccount
                ' turns it into its not-found message.
                search.Dispose()
                Throw New NullReferenceException("unable to locate the distinguishedName for the object " & _
                                                     objectName & " in the " & LdapDomain & " domain")
            End If
            '=======================================================

            '3.========================================================================
            resultEntry = result.GetDirectoryEntry()
            'parses results
            If returnValue.Equals(returnType.distinguishedName) Then
                resolvedPath = connPrefix + resultEntry.Properties("distinguishedName").Value
            End If
            'check if key or not
            If returnValue.Equals(returnType.ObjectGUID) Then
                resolvedPath = connPrefix + resultEntry.Guid.ToString()
            End If
            resultEntry.Dispose()
            search.Dispose()
        End Using
        '
        'returns
        Return resolvedPath
    End Function

    ''' <summary>
    ''' escapes the characters that have a meaning inside an LDAP search filter
    ''' </summary>
    ''' <param name="value">the raw value</param>
    ''' <returns>the escaped value</returns>
    ''' <remarks></remarks>
    Private Shared Function EscapeLdapFilterValue(ByVal value As String) As String
        ' Nothing is treated as an empty value instead of throwing.
        If value Is Nothing Then
            Return String.Empty
        End If
        Dim sb As New StringBuilder()
        For Each ch As Char In value
            Select Case ch
                ' All characters are escaped in one pass over the input, so backslashes added for
                ' other characters are never escaped twice; "(x)" becomes "\28x\29".
                Case "\"c
                    sb.Append("\5c")
                Case "*"c
                    sb.Append("\2a")
                Case "("c
                    sb.Append("\28")
                Case ")"c
                    sb.Append("\29")
                Case ControlChars.NullChar
                    sb.Append("\00")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' recursive function: Allows the retrieval of multistring object attributes
    ''' </summary>
    ''' <param name="attrbuteName">attribute name</param>
    ''' <param name="objectDn">object</param>
    ''' <returns>an ArrayList of values</returns>
    ''' <remarks></remarks>
    Public Function AttributeValuesMultiString(ByVal attrbuteName As String, ByVal objectDn As String, ByVal valuesColletion As ArrayList, ByVal recursive As Boolean) As ArrayList
        Dim userEntry As New DirectoryEntry(objectDn)
        Dim PropValueCollection As PropertyValueCollection
        PropValueCollection = userEntry.Properties(attrbuteName)
        For Each propValue As Object In PropValueCollection
            If Not (propValue Is Nothing) Then
                ' Skipping values already collected stops recursion on circular group nesting; the
                ' comparison is case-sensitive.
                If Not valuesColletion.Contains(propValue.ToString()) Then
                    'add record in AL
                    valuesColletion.Add(propValue.ToString())
                    'delve into the nested groups: recursive call
                    If recursive Then
                        ' valuesColletion is shared across the recursion, so the result is one
                        ' flat list of every reachable value.
                        Me.AttributeValuesMultiString(attrbuteName, connPrefix & propValue.ToString(), valuesColletion, True)
                    End If
                End If
            End If
        Next
        'locals
        userEntry.Close()
        userEntry.Dispose()
        'returns
        Return valuesColletion
    End Function

    ''' <summary>
    ''' Allows the retrieval of single-string object attributes
    ''' </summary>
    ''' <param name="attrbuteName">attribute name</param>
    ''' <param name="objectDn">object</param>
    ''' <returns>the string result</returns>
    ''' <remarks></remarks>
    Public Function AttributeValuesSingleString(ByVal attrbuteName As String, ByVal objectDn As String) As String
        ' get object entry
        Dim userEntry As New DirectoryEntry(objectDn)
        ' Throws NullReferenceException when the attribute has no value, because Value is then
        ' Nothing.
        Dim retString As String = userEntry.Properties(attrbuteName).Value.ToString
        ' close extra resorses
        userEntry.Close()
        userEntry.Dispose()
        'returns
        Return retString
    End Function

    ''' <summary>
    ''' Rretrieves all object attributes 
    ''' </summary>
    ''' <param name="objectDn">the object dn to query</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUsedAttributes(ByVal objectDn As String) As List(Of String)
        ' Unlike the AttributeValues methods, this one adds connPrefix itself, so pass a bare DN.
        Dim dirEntry As New DirectoryEntry(connPrefix & objectDn)
        Dim props As New List(Of String)

        ' Properties holds only attributes that have a value on this object, so unset schema
        ' attributes are not listed.
        For Each strPropName As String In dirEntry.Properties.PropertyNames
            props.Add(strPropName)
        Next
        dirEntry.Close()
        dirEntry.Dispose()
        '
        Return props
    End Function

    ''' <summary>
    ''' Retrieves the Groups in which the user is member of 
    ''' </summary>
    ''' <param name="userDn">the user dn to query</param>
    ''' <param name="recursiv">if true, will return values from nested groups recursively</param>
    ''' <returns>ArrayList object with the results</returns>
    ''' <remarks></remarks>
    Public Function Groups(ByVal userDn As String, ByVal recursiv As Boolean) As ArrayList
        Dim alGroups As New ArrayList
        Me.AttributeValuesMultiString("memberOf", userDn, alGroups, recursiv)
        '
        Return alGroups
    End Function


    ''' <summary>
    ''' creates an ADUser account inside an OU
    ''' </summary>
    ''' <param name="ldapPath"></param>
    ''' <param name="adUsr"></param>
    ''' <param name="groupDn"></param>
    ''' <param name="controlEnableFlags"></param>
    ''' <param name="controlDisableFlags"></param>
    ''' <param name="dateExpires"></param>
    ''' <param name="changePassAtFirstLogon"></param>
    ''' <param name="sLogonScript"></param>
    ''' <param name="sHomeFolder"></param>
    ''' <param name="sHomeDrive"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateUserAccount(ByVal ldapPath As String, ByVal adUsr As ADUser, ByVal groupDn As String, _
                                                                ByVal controlEnableFlags As AdsUserFlags, _
                                                                ByVal controlDisableFlags As AdsUserFlags, ByVal dateExpires As Date, _
                                                                ByVal changePassAtFirstLogon As Boolean, ByVal sLogonScript As String, ByVal sHomeFolder As String, _
                                                                ByVal sHomeDrive As String) As String
        'create connection object
        Dim defDirectoryEntry As DirectoryEntry
        Dim userEntry As DirectoryEntry
        Dim objectGUID As String = String.Empty
        'user control property buffers
        Dim accountControl As Integer
        Dim lEnableFlags As Integer
        Dim lDisableFlags As Integer

        'create user entry + use of disposable object
        Try
            defDirectoryEntry = New DirectoryEntry(connPrefix & ldapPath)
            Using defDirectoryEntry
                ' FullName is "First Last", used as the CN; a second account with the same full
                ' name in this OU fails at the first commit.
                userEntry = defDirectoryEntry.Children.Add("CN=" & adUsr.FullName, "user")
                Using userEntry
                    ' set User properties
                    userEntry.Properties("samAccountName").Value = adUsr.UserName
                    userEntry.Properties("userPrincipalName").Value = adUsr.UserName
                    userEntry.Properties("givenName").Value = adUsr.FirstName
                    userEntry.Properties("sn").Value = adUsr.LastName
                    userEntry.Properties("description").Value = adUsr.Description
                    userEntry.Properties("displayName").Value = adUsr.FullName
                    ' The object must exist in the directory before SetPassword, hence this first
                    ' commit.
                    userEntry.CommitChanges()

                    'store GUID and local tests
                    objectGUID = userEntry.Guid.ToString()

                    'password change works only if the object is a not created record
                    Try
                        userEntry.Invoke("SetPassword", New String() {New String(adUsr.PassWord)})
                    Catch intEx As Reflection.TargetInvocationException
                        ' A refused password removes the account again, which is still disabled.
                        defDirectoryEntry.Children.Remove(userEntry)
                        Return String.Format("<!> {0}", intEx.InnerException.Message)
                    End Try
                    ' PwdLastSet of 0 forces a password change at next logon.
                    If changePassAtFirstLogon Then
                        'user must change password at the first login
                        userEntry.Properties("PwdLastSet").Value = 0 'must be zero for default setting
                    End If
                    userEntry.CommitChanges()

                    'add flags if exists: ints for both operations
                    If controlEnableFlags > 0 Then
                        ' Read-modify-write keeps existing bits: 0x202 Or 0x10000 gives 0x10202.
                        ' Zero in either flag argument changes nothing.
                        lEnableFlags = userEntry.Properties("userAccountControl").Value
                        userEntry.Properties("userAccountControl").Value = lEnableFlags Or controlEnableFlags
                    End If

                    ' Disable flags are applied after enable flags, so a flag present in both ends
                    ' up cleared.
                    If controlDisableFlags > 0 Then
                        lDisableFlags = userEntry.Properties("userAccountControl").Value
                        userEntry.Properties("userAccountControl").Value = lDisableFlags And Not (controlDisableFlags)
                    End If

                    'expiration test
                    If dateExpires < Date.MaxValue Then
                        ' Any date below Date.MaxValue sets an expiry; ToShortDateString drops the
                        ' time and uses the current culture's format. Passing Date.MaxValue means
                        ' never expires, written as 0.
                        userEntry.NativeObject.AccountExpirationDate = dateExpires.ToShortDateString()
                    Else
                        'with this method Set expiration never
                        ' in Windows 2000 the correct way
                        userEntry.NativeObject.accountExpires = 0
                    End If

                    'tests logon script string to prevent blanks in UserControl propertyObjects
                    If sLogonScript <> "" Then
                        ' In VB, <> "" treats Nothing as empty, so Nothing and "" both leave
                        ' scriptPath unset; the same holds for homeDirectory.
                        userEntry.Properties("scriptPath").Value = sLogonScript
                    End If

                    'tests home folder string to prevent blanks in UserControl propertyObjects
                    If sHomeFolder <> "" Then
                        userEntry.Properties("homeDirectory").Value = sHomeFolder
                    End If

                    'tests home drive string to prevent blanks in UserControl propertyObjects
                    If Not String.IsNullOrEmpty(sHomeDrive) Then
                        userEntry.Properties("homeDrive").Value = sHomeDrive
                    End If


                    ' Commits the attributes before the final step reads userAccountControl again.
                    userEntry.CommitChanges()

                    'enable account (must be the lastest operation/calculation or Invalid Args error is thrown)
                    accountControl = userEntry.Properties("userAccountControl").Value
                    'change this for a active account on creation
                    userEntry.Properties("userAccountControl").Value = accountControl And Not &H2
                    userEntry.CommitChanges()

                    'if provided, add to group
                    If groupDn <> "" Then
                        ' A failure here comes after the account is committed, so the result is a
                        ' "<!>" message while the account stays in the directory.
                        AddToGroup(userEntry.Path.ToString(), groupDn)
                    End If
                End Using
            End Using

        Catch ex As DirectoryServicesCOMException
            ' Callers tell success from failure by the "<!>" prefix; other exception types
            ' propagate.
            objectGUID = String.Format("<!> {0}", ex.Message)
        End Try

        'returns               
        Return objectGUID
    End Function

    ''' <summary>
    ''' Reset user account password if exists
    ''' </summary>
    ''' <param name="ldapPath">the search domain</param>
    ''' <param name="adUsr">the user</param>
    ''' <param name="groupDn">the target group</param>
    ''' <param name="changePassAtFirstLogon">default on logon settings</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateUserAccount(ByVal ldapPath As String, ByVal adUsr As ADUser, ByVal groupDn As String, _
                                                                                      ByVal changePassAtFirstLogon As Boolean) As String
        Dim objectGUID As String = String.Empty

        Try
            'resolve user DN
            Dim UserDN As String = Me.GetObjectDistinguishedName(objectClass.user, returnType.distinguishedName, adUsr.UserName, ldapPath)
            'bail out if the user cannot be solved
            If Not String.IsNullOrEmpty(UserDN) Then
                Dim userEntry As New DirectoryEntry(UserDN)
                Using userEntry
                    Try
                        'change password: same as CreateUserAccount
                        userEntry.Invoke("SetPassword", New String() {New String(adUsr.PassWord)})
                        If changePassAtFirstLogon Then
                            'user must change password at the first login
                            userEntry.Properties("PwdLastSet").Value = 0 'must be zero for default setting
                        End If
                        userEntry.CommitChanges()

                    Catch intEx As Exception
                        ' Invoke wraps errors from SetPassword in a TargetInvocationException; the
                        ' inner one carries the directory's message.
                        If Not intEx.InnerException Is Nothing Then
                            objectGUID = String.Format("<!> {0}", intEx.InnerException.Message)
                        Else
                            objectGUID = String.Format("<!> {0}", intEx.Message)
                        End If
                    End Try
                End Using
            Else
                objectGUID = String.Format("<!> User {0} not found", adUsr.FullName)
            End If

        Catch ex As DirectoryServicesCOMException
            If Not ex.InnerException Is Nothing Then
                objectGUID = String.Format("<!> {0}", ex.InnerException.Message)
            Else
                objectGUID = String.Format("<!> {0}", ex.Message)
            End If
        Catch ex As NullReferenceException
            objectGUID = String.Format("<!> User {0} not found", adUsr.FullName)
        End Try
        '
        'returns
        Return objectGUID

    End Function

    ''' <summary>
    ''' add a user to an existing group
    ''' </summary>
    ''' <param name="userDn">the user object DN</param>
    ''' <param name="groupDn">the group DN</param>
    ''' <remarks></remarks>
    Public Sub AddToGroup(ByVal userDn As String, ByVal groupDn As String)
        Try
            Dim entry As DirectoryEntry = New DirectoryEntry(connPrefix & groupDn)
            Using entry
                ' Try to open the members attribute of the group, and add the new user.
                Dim droppedDn As String = userDn.Replace(connPrefix, "")
                droppedDn = droppedDn.Replace(adDom & "/", "")
                ' Adding a DN already in member makes CommitChanges throw, and that error reaches
                ' the caller.
                entry.Properties("member").Add(droppedDn)
                entry.CommitChanges()
            End Using

        Catch ex As DirectoryServicesCOMException
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Set the user account control attributes for a new ADUser. - Standard Account
    ''' </summary>
    ''' <param name="ldapPath"></param>
    ''' <remarks></remarks>
    Public Sub SetUserAccountSettings(ByVal ldapPath As String)
        'settings: enabled and password does not expire
        Dim defDirectoryEntry As New DirectoryEntry(connPrefix & ldapPath)
        Dim value As AdsUserFlags
        Using defDirectoryEntry
            ' Assigns the whole value rather than OR-ing: 0x200 Or 0x10000 gives 0x10200, so every
            ' other bit, including disabled, is cleared.
            value = AdsUserFlags.NormalAccount Or AdsUserFlags.PasswordDoesNotExpire
            defDirectoryEntry.Properties("userAccountControl").Value = value
            defDirectoryEntry.CommitChanges()
        End Using
    End Sub


#End Region
End Class
