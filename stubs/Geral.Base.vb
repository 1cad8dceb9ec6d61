' Stand-in for Geral.Base, the maker's helper library (not to be had here): a reversible
' encryption of passwords that keeps their length, so a result fits the 10-character column.
Namespace Geral
    Public Class Base
        Private Function Roda(ByVal sTexto As String, ByVal iSentido As Integer) As String
            Dim sb As New System.Text.StringBuilder
            For i As Integer = 0 To Len(sTexto) - 1
                Dim c As Integer = AscW(sTexto(i))
                ' printable ASCII turns within 32..126; any other character stays as it is
                If c >= 32 And c <= 126 Then c = ((c - 32 + iSentido * (7 + i Mod 11)) Mod 95 + 95) Mod 95 + 32
                sb.Append(ChrW(c))
            Next
            Return sb.ToString()
        End Function

        Public Function Encripta(ByVal sTexto As String) As String
            Return Roda(sTexto, 1)
        End Function

        Public Function Desencripta(ByVal sTexto As String) As String
            Return Roda(sTexto, -1)
        End Function
    End Class
End Namespace
