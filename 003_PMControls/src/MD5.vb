' Computes the MD5 digest of a string's ASCII bytes, where non-ASCII characters become question
' marks, and returns it as 32 lowercase hex characters, two per byte.
Imports System.Security.Cryptography
Public Class MD5
    Function md5Hash(ByVal strHash) As String
        Dim md5Obj As New MD5CryptoServiceProvider()
        Dim bytesToHash() As Byte = System.Text.Encoding.ASCII.GetBytes(strHash)
        Dim Result As String

        Result = ""
        bytesToHash = md5Obj.ComputeHash(bytesToHash)
        For Each b As Byte In bytesToHash
            Result += b.ToString("x2")
        Next
        Return Result
    End Function

End Class
