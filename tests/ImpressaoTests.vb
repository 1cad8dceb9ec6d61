' Imprimir prints the analysis, header and footer included, to the PDF printer (CUPS-PDF).
Public Class ImpressaoTests
    <Test> Public Sub FrmAnalise_ImprimeCabecalhoLinhasERodape()
        NovaBase("t_imprime")
        Executa("INSERT INTO isi_ELBEREN_Ordem_Cab (NoOrdem, Data, Cliente, Tecnico, Estado) VALUES (1, '2026-12-01', 'C001', 'admin', 0), (2, '2026-12-02', 'C002', 'admin', 1)")
        ' 68 orders: more than one landscape page holds
        Executa("INSERT INTO isi_ELBEREN_Ordem_Cab (NoOrdem, Data, Cliente, Tecnico, Estado) SELECT seq, '2026-12-02', 'C002', 'admin', 1 FROM seq_3_to_68")
        Executa("UPDATE isi_ELBEREN_Ordem_Cab SET DataPrevista = '2026-12-20'")
        Executa("INSERT INTO isi_ELBEREN_Clientes (NoOrdem, Cliente, Nome) VALUES (1, 'C001', 'Ana Sousa'), (2, 'C002', 'Bruno Costa')")
        Dim sPasta = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' The PDFs already in the folder are noted, so that only a file created by this print is
        ' picked up.
        Dim antes = If(IO.Directory.Exists(sPasta), IO.Directory.GetFiles(sPasta, "*.pdf"), New String() {})
        AoAbrir("Print") = Sub(d) d.DialogResult = DialogResult.OK
        Dim f As New FrmAnalise With {.inTipo = 2}
        Abre(f, Sub()
                    f.dtp_PrData.Value = #12/1/2026#
                    f.dtp_UltData.Value = #12/2/2026#
                    f.bt_Atual.PerformClick()
                    f.bt_Imp.PerformClick()
                End Sub)
        Dim sPdf As String = Nothing
        ' The PDF appears some time after printing, so the test polls up to 40 times at
        ' half-second intervals (20 s) for a new, non-empty file.
        For i = 1 To 40
            Threading.Thread.Sleep(500)
            sPdf = If(IO.Directory.Exists(sPasta), IO.Directory.GetFiles(sPasta, "*.pdf").Except(antes).FirstOrDefault(), Nothing)
            If sPdf IsNot Nothing AndAlso New IO.FileInfo(sPdf).Length > 0 Then Exit For
        Next
        Assert.That(sPdf, [Is].Not.Null, "no PDF in " & sPasta)
        ' A further second lets the file finish being written before it is read.
        Threading.Thread.Sleep(1000)
        Dim Pdf = Function(sModo As String)
                      ' pdftotext with "-" as the output name writes the text to standard output,
                      ' which the function returns.
                      Dim p = Process.Start(New ProcessStartInfo("pdftotext", sModo & " """ & sPdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                      Dim s = p.StandardOutput.ReadToEnd()
                      p.WaitForExit()
                      Return s
                  End Function
        Dim sTexto = Pdf("-layout")
        Assert.That(sTexto, Does.Contain("Assistências por Técnico"))
        Assert.That(sTexto, Does.Contain("01-12-2026 a 02-12-2026"))
        Assert.That(sTexto, Does.Contain("Técnico: admin-Administrador - 68 Items"))
        Assert.That(sTexto, Does.Contain("Bruno Costa"))
        ' the footers count the pages printed: 34 lines a page between the margins set, 69 with the group's
        Assert.That(sTexto.Split(ChrW(12)).Count(Function(t) t.Trim() > ""), [Is].EqualTo(3))
        Assert.That(sTexto, Does.Contain("Pág. 1 de 3").And.Contain("Pág. 3 de 3"))
        Assert.That(sTexto, Does.Contain("Data: "))
        ' page 2 is drawn as page 1: footer at the same size, last column (Data Prevista) at the same place, rows with their value
        Dim paginas = Pdf("-bbox").Split(New String() {"<page "}, StringSplitOptions.None).Skip(1).ToArray()
        ' Groups 1, 2 and 3 capture a word's xMin, yMin and yMax.
        Dim Palavra = Function(sPagina As String, sPalavra As String) Text.RegularExpressions.Regex.Match(sPagina, "xMin=""([\d.]+)"" yMin=""([\d.]+)"" xMax=""[\d.]+"" yMax=""([\d.]+)"">" & sPalavra & "<")
        For Each sPalavra In {"Pág.", "Prevista"}
            Dim m1 = Palavra(paginas(0), sPalavra), m2 = Palavra(paginas(1), sPalavra)
            Assert.That(Val(m2.Groups(1).Value), [Is].EqualTo(Val(m1.Groups(1).Value)).Within(0.01), sPalavra)
            ' The word must start at the same x and have the same height on both pages.
            Assert.That(Val(m2.Groups(3).Value) - Val(m2.Groups(2).Value), [Is].EqualTo(Val(m1.Groups(3).Value) - Val(m1.Groups(2).Value)).Within(0.01), sPalavra)
        Next
        Assert.That(paginas(1), Does.Contain(">20-12-2026<"))
    End Sub
End Class
