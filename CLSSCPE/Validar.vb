Imports System.Text.RegularExpressions

Public Class Validar

    Public Function ValidaEmail(ByVal email As String) As Boolean
        ' Null is tested as empty text, so it returns False; a match needs one @ and a dot after
        ' it, with no spaces.
        Return Regex.IsMatch(If(email, ""), "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

End Class
