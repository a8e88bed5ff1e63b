Imports System.Security.Cryptography

''' <summary>
''' Generates strong passwords from upper and lower case letters and digits, drawn from a
''' cryptographic random source.
''' </summary>
Public Class RandomPassword
#Region "Private Class Variables"
    Private Shared ReadOnly _charGroups As String() = {"ABCDEFGHJKLMNPQRSTUVWXYZ", "abcdefghijkmnopqrstuvwxyz", "23456789"}
    Private _random As RandomNumberGenerator = RandomNumberGenerator.Create()
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Returns a new password of the given length. The first characters take one of each group,
    ''' so a password of three or more characters mixes all of them; the rest come from any group,
    ''' and the whole is shuffled.
    ''' </summary>
    Public Function Generate(ByVal length As Integer) As String
        Dim allChars As String = String.Concat(_charGroups)
        Dim chars(length - 1) As Char
        For i As Integer = 0 To length - 1
            If i < _charGroups.Length Then
                chars(i) = _charGroups(i)(NextIndex(_charGroups(i).Length))
            Else
                chars(i) = allChars(NextIndex(allChars.Length))
            End If
        Next
        For i As Integer = length - 1 To 1 Step -1
            Dim j As Integer = NextIndex(i + 1)
            Dim tmp As Char = chars(i)
            chars(i) = chars(j)
            chars(j) = tmp
        Next
        Return New String(chars)
    End Function
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' A random index below max, without the bias of a plain modulo.
    ''' </summary>
    Private Function NextIndex(ByVal max As Integer) As Integer
        Dim buffer(3) As Byte
        Dim limit As UInteger = UInteger.MaxValue - (UInteger.MaxValue Mod CUInt(max))
        Dim value As UInteger
        Do
            _random.GetBytes(buffer)
            value = BitConverter.ToUInt32(buffer, 0)
        Loop While value >= limit
        Return CInt(value Mod CUInt(max))
    End Function
#End Region
End Class
