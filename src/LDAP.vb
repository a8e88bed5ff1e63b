Imports System.DirectoryServices
Public Enum objectClass
    user
    group
    computer
End Enum
''' <summary>
''' Chooses whether a lookup returns the distinguished name or the GUID.
''' </summary>
Public Enum returnType
    distinguishedName
    ObjectGUID
End Enum
''' <summary>
''' userAccountControl bits that CreateUserAccount and SetUserAccountSettings set.
''' </summary>
<Flags()> _
Public Enum AdsUserFlags
    NormalAccount = &H200
    PasswordDoesNotExpire = &H10000
End Enum
