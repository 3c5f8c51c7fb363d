' Stand-in for Persia.Number.ConvertToPersian of the Persia library, which no registry serves
' here: it writes the digits 0-9 as the Persian digits, leaving the rest of the text as it is.
Namespace Global.Persia
    Public Class Number
        Public Shared Function ConvertToPersian(ByVal text As String) As String
            Dim result As New Text.StringBuilder(text)
            For n As Integer = 0 To result.Length - 1
                If result(n) >= "0"c AndAlso result(n) <= "9"c Then result(n) = ChrW(&H6F0 + AscW(result(n)) - AscW("0"c))
            Next
            Return result.ToString()
        End Function
    End Class
End Namespace
