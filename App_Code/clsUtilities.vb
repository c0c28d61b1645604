Public Class clsUtilities
    Public Shared Function BuildEmailBody(ByVal Layout As String, ByVal bolForEmail As Boolean, ByVal dblTaxAmt As Double, ByVal dblBalDue As Double) As String
        Return Layout
    End Function
    Public Shared Function CalcTaxAmts(ByVal dblAmount As Double, ByVal strTaxCode As String, ByVal strTaxCateg As String) As String(,)
        Return New String(3, 0) {}
    End Function
    Public Shared Sub SendAnEmail(ByVal strTo As String, ByVal strSubject As String, ByVal strTaxAmt As String, ByVal strBalDue As String)
    End Sub
End Class
