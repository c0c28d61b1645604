' Licence stand-in: the site decrypts its licence registration (CONTROL_INFO key '0') with this
' class. No decoder is written: it always refuses, so the site runs as the unregistered
' demonstration with its limits in force.
Public Class clsCipher
    Public Shared Function DecryptString128Bit(ByVal strCipherTxt As String, ByVal strKey As String) As String
        Return ""
    End Function
End Class
