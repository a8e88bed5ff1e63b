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
