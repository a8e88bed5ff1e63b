Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class MsgStrings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ADUserImport.MsgStrings", GetType(MsgStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to AD-functions disabled: {0}{1}.
        '''</summary>
        Friend Shared ReadOnly Property ADFunctionsDisabled() As String
            Get
                Return ResourceManager.GetString("ADFunctionsDisabled", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to AD-functions disabled. User not authenticated.
        '''</summary>
        Friend Shared ReadOnly Property ADUserNotAuthenticated() As String
            Get
                Return ResourceManager.GetString("ADUserNotAuthenticated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No active directory path selected.
        '''</summary>
        Friend Shared ReadOnly Property NoADSpaceSelected() As String
            Get
                Return ResourceManager.GetString("NoADSpaceSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No password file found.
        '''</summary>
        Friend Shared ReadOnly Property NoDefaultPasswordFileFound() As String
            Get
                Return ResourceManager.GetString("NoDefaultPasswordFileFound", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No password file selected.
        '''</summary>
        Friend Shared ReadOnly Property NoPasswordImportFileSelected() As String
            Get
                Return ResourceManager.GetString("NoPasswordImportFileSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No name pattern selected.
        '''</summary>
        Friend Shared ReadOnly Property NoNamePatternSelected() As String
            Get
                Return ResourceManager.GetString("NoNamePatternSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The password file holds no password.
        '''</summary>
        Friend Shared ReadOnly Property NoPasswordInFile() As String
            Get
                Return ResourceManager.GetString("NoPasswordInFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No password input selected.
        '''</summary>
        Friend Shared ReadOnly Property NoPasswordInputSelected() As String
            Get
                Return ResourceManager.GetString("NoPasswordInputSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No shared password is entered.
        '''</summary>
        Friend Shared ReadOnly Property NoSharedPasswordEntered() As String
            Get
                Return ResourceManager.GetString("NoSharedPasswordEntered", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No user file selected.
        '''</summary>
        Friend Shared ReadOnly Property NoUserImportFileSelected() As String
            Get
                Return ResourceManager.GetString("NoUserImportFileSelected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No username generated.
        '''</summary>
        Friend Shared ReadOnly Property NoUsernameGenerated() As String
            Get
                Return ResourceManager.GetString("NoUsernameGenerated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The prefix and the first letter is longer than the maximum length for a username.
        '''</summary>
        Friend Shared ReadOnly Property PrefixAndTheFirstLongerThanUsername() As String
            Get
                Return ResourceManager.GetString("PrefixAndTheFirstLongerThanUsername", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The prefix, the first name and the first letter in the last name is longer than the maximum length for a username.
        '''</summary>
        Friend Shared ReadOnly Property PrefixAndTwoFirstLongerThanUsername() As String
            Get
                Return ResourceManager.GetString("PrefixAndTwoFirstLongerThanUsername", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The prefix is longer than the maximum length for a username.
        '''</summary>
        Friend Shared ReadOnly Property PrefixLongerThanUsername() As String
            Get
                Return ResourceManager.GetString("PrefixLongerThanUsername", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The username exceeds the maximum length for a username.
        '''</summary>
        Friend Shared ReadOnly Property UsernameExceedMaxLength() As String
            Get
                Return ResourceManager.GetString("UsernameExceedMaxLength", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
