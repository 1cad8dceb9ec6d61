''' <summary>
''' Exercises Cl_Dados in two ways: by checking the SQL text its PreparaX_Inserir methods append to
''' a list, with no database involved, and by running such a list through GravaemTransacao against a
''' fresh database and reading the result back. Each Prepara call adds statements to the same list,
''' so one list carries a header, its lines and its customer into a single transaction. The data is
''' then read back through LerOrdens's state, customer, technician and date filters and through the
''' sums of LerAssFatCustos. A last test shows that one failing statement leaves none of the others
''' written. Cabecalho builds header rows on the column layout returned by LerOrdemCab.
''' </summary>
Public Class DadosTests
    Private oDados As New Cl_Dados

    ''' <summary>
    ''' Order -1 is never created, so LerOrdemCab(-1) returns an empty table that still has the
    ''' header's columns; the new row is built on that layout.
    ''' </summary>
    Private Function Cabecalho(ByVal lNumero As Long, ByVal iEstado As Short, ByVal sCliente As String, ByVal sTec As String, ByVal dData As Date, ByVal sTrabalhos As String) As DataTable
        Dim dt = oDados.LerOrdemCab(-1)
        Dim r = dt.NewRow
        r("NoOrdem") = lNumero : r("Data") = dData : r("Equipamento") = "NS1" : r("Cliente") = sCliente : r("Garantia") = 0
        ' Avaria holds single quotes, so every real write also tests that text is escaped.
        r("Avaria") = "Não liga, diz 'erro'" : r("EstadoEquip") = "" : r("LocalEquip") = "Loja" : r("Tecnico") = sTec
        r("Estado") = iEstado : r("Prioridade") = 1 : r("Trabalhos") = sTrabalhos : r("Acessorios") = "" : r("RefCli") = "R1" : r("Obs") = ""
        r("DataPrevista") = DBNull.Value : r("DataEntrega") = DBNull.Value : r("DataTerminada") = DBNull.Value : r("DataEncerrada") = DBNull.Value
        dt.Rows.Add(r)
        Return dt
    End Function

    ' The statement written for a row with quotes in its text and empty dates (no database).
    <Test> Public Sub PreparaOrdemCab_Inserir_EscapaAspasEDatasVazias()
        Dim dt As New DataTable
        For Each c In {"NoOrdem", "Data", "Equipamento", "Cliente", "Garantia", "Avaria", "EstadoEquip", "LocalEquip", "Tecnico", "Estado", "Prioridade",
                       "Trabalhos", "DataPrevista", "DataEntrega", "Acessorios", "RefCli", "Obs", "DataTerminada", "DataEncerrada"}
            dt.Columns.Add(c, GetType(Object))
        Next
        dt.Rows.Add(5, #12/1/2026#, "NS1", "C001", 0, "d'água", "", "", "T1", 0, 1, "", DBNull.Value, DBNull.Value, "", "", "", DBNull.Value, DBNull.Value)
        Dim l As New List(Of String)
        oDados.PreparaOrdemCab_Inserir(dt, l)
        ' Numbers are written without quotes and the date as 'yyyy-MM-dd'.
        Assert.That(l(0), Does.Contain("5,'2026-12-01','NS1','C001',0"))
        Assert.That(l(0), Does.Contain("'d''água'"))
        ' DBNull dates become a bare Null between the quoted empty texts.
        Assert.That(l(0), Does.Contain("'', Null, Null, '', '',''"))
    End Sub

    ' An order, its lines and customer written in one transaction are found by LerOrdens's filters
    ' and summed by LerAssFatCustos, a Faturar of -1 counting once.
    <Test> Public Sub GravaemTransacao_OrdemEncontradaESomada()
        NovaBase("t_dados")
        Dim l As New List(Of String)
        ' Order 1 is in state 4 with a two-line Trabalhos; order 2 is in state 0. That difference
        ' is what filters 0 and 5 tell apart below.
        oDados.PreparaOrdemCab_Inserir(Cabecalho(1, 4, "C001", "admin", #12/10/2026#, "Limpeza" & vbCrLf & "SEM REPARAÇÃO"), l)
        oDados.PreparaOrdemCab_Inserir(Cabecalho(2, 0, "C002", "outro", #12/11/2026#, ""), l)
        Dim op = oDados.LerLinhaOpera(1, 0)
        op.Rows.Add(op.NewRow())
        With op.Rows(0)
            .Item("NoOrdem") = 1 : .Item("Descritor") = "MO" : .Item("Descritivo") = "x" : .Item("Qtd") = 2 : .Item("PUnitario") = 10.5
            .Item("Desconto") = 10 : .Item("Tecnico") = "admin" : .Item("Faturar") = True : .Item("PCusto") = 4 : .Item("Equipamento") = "NS1"
        End With
        oDados.PreparaLinhaOpera_Inserir(op, l)
        Dim ext = oDados.LerLinhaExterno(1, 0)
        ext.Rows.Add(ext.NewRow())
        With ext.Rows(0)
            .Item("NoOrdem") = 1 : .Item("Data") = Now : .Item("Fornec") = "F001" : .Item("Descritor") = "DESL" : .Item("Descritivo") = ""
            .Item("Valor") = 30 : .Item("ValorCusto") = 20 : .Item("Faturar") = False : .Item("Equipamento") = "NS1"
        End With
        oDados.PreparaLinhaExterno_Inserir(ext, l)
        Dim cli = oDados.LerCliente_ATI(1)
        cli.Rows.Add(1, "C001", "Ana Sousa", "", "", "", "", "", "", "", "", "")
        oDados.PreparaCliente_ATI_Inserir(cli, l)
        Assert.That(oDados.GravaemTransacao(l), [Is].True)

        ' Ordens takes state, customer, technician and the date range in that order and returns
        ' the order numbers in the order the rows come back.
        Dim Ordens = Function(e As Short, c As String, t As String, i As String, f As String) oDados.LerOrdens(e, i, f, 0, c, t, "", "", "", "").Rows.Cast(Of DataRow).Select(Function(r) CLng(r("NoOrdem"))).ToArray()
        Assert.That(Ordens(6, "", "", "2026-12-01", "2026-12-31"), [Is].EqualTo({1L, 2L}))
        Assert.That(Ordens(0, "", "", "2026-12-01", "2026-12-31"), [Is].EqualTo({2L}))
        ' The lower-case "c001" still finds C001, so the customer filter does not depend on case.
        Assert.That(Ordens(6, "c001", "", "2026-12-01", "2026-12-31"), [Is].EqualTo({1L}))
        Assert.That(Ordens(6, "", "outro", "2026-12-01", "2026-12-31"), [Is].EqualTo({2L}))
        ' A start date of the 11th drops order 1, which is dated the 10th.
        Assert.That(Ordens(6, "", "", "2026-12-11", "2026-12-31"), [Is].EqualTo({2L}))
        Assert.That(Ordens(5, "", "", "2026-12-01", "2026-12-31"), [Is].EqualTo({1L}))
        Assert.That(oDados.LerOrdens(6, "2026-12-01", "2026-12-31", 0, "", "", "", "", "", "").Rows(0)("Nome"), [Is].EqualTo("Ana Sousa"))

        ' Times are given so the range runs to the end of the 31st; only order 1 has lines, hence
        ' a single row.
        Dim fc = oDados.LerAssFatCustos("2026-12-01 00:00:00", "2026-12-31 23:59:59")
        Assert.That(fc.Rows.Count, [Is].EqualTo(1))
        Assert.That(fc.Rows(0)("ValorVendaOp"), [Is].EqualTo(18.9D))
        Assert.That(fc.Rows(0)("ValorCustoOp"), [Is].EqualTo(8D))
        Assert.That(fc.Rows(0)("ValorVendaExt"), [Is].EqualTo(0D))
        Assert.That(oDados.LerOpera(1).Rows(0)("Faturar"), [Is].EqualTo(True))
    End Sub

    ' A failing statement leaves nothing of the transaction written.
    <Test> Public Sub GravaemTransacao_FalhaNaoGravaNada()
        NovaBase("t_dados")
        Dim l As New List(Of String)
        oDados.PreparaOrdemCab_Inserir(Cabecalho(1, 0, "C001", "admin", Today, ""), l)
        l.Add("INSERT INTO TabelaQueNaoExiste VALUES (1)")
        Assert.That(oDados.GravaemTransacao(l), [Is].False)
        Assert.That(oDados.LerOrdemCab(1).Rows.Count, [Is].EqualTo(0))
    End Sub
End Class
