' Stand-in for Geral.ini, the maker's INI-file class (not to be had here): reads and writes
' "key=value" lines under "[section]" headings of a plain text file.
Namespace Geral
    Public Class ini
        Public Property FicheiroIni As String = ""

        Private Function Linhas() As List(Of String)
            If FicheiroIni = "" OrElse Not IO.File.Exists(FicheiroIni) Then Return New List(Of String)
            Return IO.File.ReadAllLines(FicheiroIni).ToList()
        End Function

        ' Index of the key's line in the section (-1 if absent) and the section's last line.
        Private Function Procura(ByVal l As List(Of String), ByVal sSeccao As String, ByVal sChave As String, ByRef iFim As Integer) As Integer
            Dim bDentro As Boolean = False
            iFim = -1
            For i As Integer = 0 To l.Count - 1
                Dim t As String = l(i).Trim()
                If t.StartsWith("[") Then
                    bDentro = String.Equals(t.Trim("["c, "]"c), sSeccao, StringComparison.OrdinalIgnoreCase)
                    If bDentro Then iFim = i
                ElseIf bDentro Then
                    If t <> "" Then iFim = i
                    Dim p As Integer = t.IndexOf("="c)
                    If p > 0 AndAlso String.Equals(t.Substring(0, p).Trim(), sChave, StringComparison.OrdinalIgnoreCase) Then Return i
                End If
            Next
            Return -1
        End Function

        Public Function Ler(ByVal sSeccao As String, ByVal sChave As String, ByVal bEncriptado As Boolean) As String
            Dim l = Linhas()
            Dim i As Integer = Procura(l, sSeccao, sChave, 0)
            If i < 0 Then Return ""
            Dim sValor As String = l(i).Substring(l(i).IndexOf("="c) + 1).Trim()
            If bEncriptado Then sValor = New Base().Desencripta(sValor)
            Return sValor
        End Function

        Public Function Escrever(ByVal sSeccao As String, ByVal sChave As String, ByVal sValor As String, ByVal bEncriptado As Boolean) As Boolean
            Dim l = Linhas()
            Dim iFim As Integer
            If bEncriptado Then sValor = New Base().Encripta(sValor)
            Dim i As Integer = Procura(l, sSeccao, sChave, iFim)
            If i >= 0 Then
                l(i) = sChave & "=" & sValor
            ElseIf iFim >= 0 Then
                l.Insert(iFim + 1, sChave & "=" & sValor)
            Else
                l.Add("[" & sSeccao & "]")
                l.Add(sChave & "=" & sValor)
            End If
            IO.File.WriteAllLines(FicheiroIni, l)
            Return True
        End Function
    End Class
End Namespace
