' The main window's lists, the order list, the analyses and a pick list.
Public Class ListasTests
    <SetUp> Public Sub Prepara()
        NovaBase("t_listas")
        Executa("INSERT INTO isi_Utilizadores VALUES ('tec2', 'Bruno Técnico', '', '', 0)")
        ' 1: admin's, pending; 2: late (due yesterday, state 1); 3: finished; 4: closed, with lines
        Executa("INSERT INTO isi_ELBEREN_Ordem_Cab (NoOrdem, Data, Equipamento, Cliente, Tecnico, Estado, Prioridade, Trabalhos, DataPrevista, LocalEquip, RefCli, Garantia, Avaria, EstadoEquip, Acessorios, Obs) VALUES " &
                "(1, '2026-12-01', 'NS1', 'C001', 'admin', 0, 1, '', NULL, 'Loja', 'R1', 0, '', '', '', ''), (2, '2026-12-02', 'NS2', 'C002', 'tec2', 1, 2, '', DATE_SUB(CURDATE(), INTERVAL 1 DAY), 'Oficina', 'R2', 0, '', '', '', '')," &
                "(3, '2026-12-03', 'NS1', 'C001', 'tec2', 3, 0, 'SEM REPARAÇÃO', NULL, 'Loja', '', 0, '', '', '', ''), (4, '2026-12-04', 'NS2', 'C002', 'admin', 4, 0, '', NULL, 'Loja', '', 0, '', '', '', ''), (5, '2026-12-05', 'NS2', 'C002', 'admin', 4, 0, '', NULL, 'Loja', '', 0, '', '', '', '')")
        Executa("INSERT INTO isi_ELBEREN_Equipamentos (NS, Descr, Modelo, Marca) VALUES ('NS1', 'Portátil', 'X1', 'M'), ('NS2', 'Impressora', 'P9', 'M')")
        Executa("INSERT INTO isi_ELBEREN_Clientes (NoOrdem, Cliente, Nome) VALUES (1, 'C001', 'Ana Sousa'), (2, 'C002', 'Bruno Costa'), (4, 'C002', 'Bruno Costa')")
        Executa("INSERT INTO isi_ELBEREN_Ordens_Opera (NoOrdem, Descritor, Qtd, PUnitario, Desconto, Faturar, PCusto) VALUES (4, 'MO', 2, 50, 0, -1, 20)")
        Executa("INSERT INTO isi_ELBEREN_Ordens_Mat (NoOrdem, Artigo, Qtd, PUnitario, Desconto, Faturar, PCusto) VALUES (4, 'CABO', 1, 10, 0, -1, 5), (4, 'CABO', 1, 99, 0, 0, 0)")
    End Sub

    ''' <summary>
    ''' Returns the NoOrdem of every record, in the order the grid holds them.
    ''' </summary>
    Private Function Numeros(ByVal g As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl) As Long()
        Return Enumerable.Range(0, g.Table.Records.Count).Select(Function(i) CLng(g.Table.Records(i).GetValue("NoOrdem"))).ToArray()
    End Function

    <Test> Public Sub FrmMain_MostraAsTresListas()
        Dim f As New FrmMain
        Abre(f, Sub()
                    ' admin's orders are 1, 4 and 5. The late list holds order 2, due yesterday in
                    ' state 1. The finished list holds order 3, whose SR shows "Sim"; it is the
                    ' one order with Trabalhos 'SEM REPARAÇÃO'.
                    Assert.That(Numeros(f.Grid_Tecnico), [Is].EqualTo({1L, 4L, 5L}))
                    Assert.That(Numeros(f.Grid_Atrasadas), [Is].EqualTo({2L}))
                    Assert.That(Numeros(f.Grid_Terminadas), [Is].EqualTo({3L}))
                    Assert.That(f.Grid_Terminadas.Table.Records(0).GetValue("SR"), [Is].EqualTo("Sim"))
                    ' State index 0 leaves only order 1, the one order in state 0.
                    f.Cb_Estado.SelectedIndex = 0
                    Assert.That(Numeros(f.Grid_Tecnico), [Is].EqualTo({1L}))
                    ' every menu entry opens its screen
                    Dim abertos As New List(Of String)
                    For Each sTitulo In {"Assistência", "Lista de Assistências", "Assistências por Data", "Assistências por Técnico", "Assistências por Estado", "Assistências Venda/Custo", "Parâmetros", "Utilizadores"}
                        ' Each handler captures its own copy of the title; without it, every
                        ' handler would share the loop variable.
                        Dim t = sTitulo
                        AoAbrir(t) = Sub(j)
                                         abertos.Add(t)
                                         ' Each screen is closed as soon as it opens, so clicking
                                         ' through the menu leaves no windows behind.
                                         j.Close()
                                     End Sub
                    Next
                    For Each m As ToolStripMenuItem In {f.Mn_Nova, f.Mn_Lista, f.Mn_Parametros, f.Mn_Utilizadores}.Concat(f.Mn_Analises.DropDownItems.Cast(Of ToolStripMenuItem))
                        m.PerformClick()
                    Next
                    Assert.That(abertos, Has.Count.EqualTo(8))
                End Sub)
    End Sub

    <Test> Public Sub FrmListaOrdens_FiltraEEscondeSemResultados()
        Dim f As New FrmListaOrdens
        Abre(f, Sub()
                    f.dtp_PrData.Value = #12/1/2026#
                    ' State index 6 returns the orders of every state here.
                    f.Cb_Estado.SelectedIndex = 6
                    f.Bt_Carga.PerformClick()
                    Assert.That(Numeros(f.Grid), [Is].EqualTo({1L, 2L, 3L, 4L, 5L}))
                    ' The lower-case "p9" matches model P9 of NS2, and with tec2 chosen only order
                    ' 2 is left.
                    f.Tb_Modelo.Text = "p9"
                    f.Cb_TecResol.SelectedValue = "tec2"
                    f.Bt_Carga.PerformClick()
                    Assert.That(Numeros(f.Grid), [Is].EqualTo({2L}))
                    Assert.That(f.Grid.Visible, [Is].True)
                    ' The earlier filters stay set, and order 3 is NS1, so nothing matches and the
                    ' grid is hidden.
                    f.Tb_Numero.Text = "3"
                    f.Bt_Carga.PerformClick()
                    Assert.That(f.Grid.Visible, [Is].False)
                End Sub)
    End Sub

    ' A space typed into Número is refused, as a letter is, so Carregar gets a number.
    <Test> Public Sub FrmListaOrdens_NumeroRecusaEspacos()
        Dim f As New FrmListaOrdens
        Abre(f, Sub()
                    ' Each character is sent through OnKeyPress and appended only if the handler
                    ' left it unhandled, as a key press would be; the space is refused.
                    For Each c In "1 2"
                        Dim a As New KeyPressEventArgs(c)
                        Evento(f.Tb_Numero, "OnKeyPress", a)
                        If Not a.Handled Then f.Tb_Numero.AppendText(c)
                    Next
                    Assert.That(f.Tb_Numero.Text, [Is].EqualTo("12"))
                    ' pasted text that is no number loads the list as an empty box does
                    f.Tb_Numero.Text = "1 2"
                    f.dtp_PrData.Value = #12/1/2026#
                    f.Cb_Estado.SelectedIndex = 6
                    f.Bt_Carga.PerformClick()
                    Assert.That(Numeros(f.Grid), [Is].EqualTo({1L, 2L, 3L, 4L, 5L}))
                End Sub)
    End Sub

    ' A header click sorts the list by its column, a second one the other way; a double-click opens the order shown.
    <Test> Public Sub FrmListaOrdens_OrdenaPeloCabecalhoEAbreAMostrada()
        Dim iAberta As Long
        AoAbrir("Assistência") = Sub(j)
                                     iAberta = CType(j, FrmAssistencia).inNumero
                                     j.Close()
                                 End Sub
        Dim f As New FrmListaOrdens
        Abre(f, Sub()
                    f.dtp_PrData.Value = #12/1/2026#
                    f.Cb_Estado.SelectedIndex = 6
                    f.Bt_Carga.PerformClick()
                    ' The grid's first child control is the DataGridView that is sorted and
                    ' double-clicked below.
                    Dim v = CType(f.Grid.Controls(0), DataGridView)
                    ' A row index of -1 makes the click land on the column header.
                    Dim Clica = Sub(sColuna As String) Evento(v, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(v.Columns(sColuna).Index, -1, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)))
                    Dim Mostrados = Function(sColuna As String) v.Rows.Cast(Of DataGridViewRow).Where(Function(l) Not l.IsNewRow).Select(Function(l) l.Cells(sColuna).Value).ToArray()
                    Clica("NoOrdem")
                    ' The first click sorts ascending and the second reverses it, giving 5 down to
                    ' 1.
                    Clica("NoOrdem")
                    Assert.That(Mostrados("NoOrdem"), [Is].EqualTo({5L, 4L, 3L, 2L, 1L}))
                    Clica("Nome")
                    ' Sorting by Nome puts the two orders with no client row, 3 and 5, first.
                    Assert.That(Mostrados("Nome"), [Is].EqualTo(New Object() {DBNull.Value, DBNull.Value, "Ana Sousa", "Bruno Costa", "Bruno Costa"}))
                    v.CurrentCell = v.Rows(2).Cells(0)
                    Evento(v, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 2))
                End Sub)
        Assert.That(iAberta, [Is].EqualTo(1))
    End Sub

    ''' <summary>
    ''' Opens the analysis of the given type from 1 December, adds state index 4 for type 3,
    ''' refreshes, and runs the caller's checks while the form is still open.
    ''' </summary>
    Private Function Analise(ByVal iTipo As Short, ByVal passos As Action(Of FrmAnalise)) As FrmAnalise
        Dim f As New FrmAnalise With {.inTipo = iTipo}
        Abre(f, Sub()
                    f.dtp_PrData.Value = #12/1/2026#
                    If iTipo = 3 Then f.cb_Estado.SelectedIndex = 4
                    f.bt_Atual.PerformClick()
                    passos(f)
                End Sub)
        Return f
    End Function

    <Test> Public Sub FrmAnalise_CadaTipoMostraOsSeusRegistos()
        Analise(1, Sub(f) Assert.That(Numeros(f.Grid), [Is].EqualTo({1L, 2L, 3L, 4L, 5L})))
        Analise(2, Sub(f)
                       Assert.That(f.Grid.TableDescriptor.GroupedColumns(0), [Is].EqualTo("Tecnico"))
                       ' grouped by technician: admin's three, then tec2's two
                       Assert.That(Numeros(f.Grid), [Is].EqualTo({1L, 4L, 5L, 2L, 3L}))
                       Assert.That(f.Bt_Expand.Visible, [Is].True)
                   End Sub)
        Analise(3, Sub(f)
                       Assert.That(f.Grid.TableDescriptor.GroupedColumns(0), [Is].EqualTo("Estado"))
                       Assert.That(Numeros(f.Grid), [Is].EqualTo({4L, 5L}))
                   End Sub)
        Analise(4, Sub(f)
                       Dim r = f.Grid.Table.Records(0)
                       ' 2 × 50 + 10 sold (the unbilled line is not), 40 + 5 + 0 cost
                       Assert.That({r.GetValue("ValorVenda"), r.GetValue("ValorCusto"), r.GetValue("MrgValor"), r.GetValue("PerMrgCusto"), r.GetValue("PerMrgVenda")},
                                   [Is].EqualTo({110D, 45D, 65D, 144.44D, 59.09D}))
                       ' an order with no lines: both percentages 0
                       r = f.Grid.Table.Records(1)
                       ' Both percentages come out as 0 instead of failing on a division by a zero
                       ' value.
                       Assert.That({r.GetValue("PerMrgCusto"), r.GetValue("PerMrgVenda")}, [Is].EqualTo({0D, 0D}))
                   End Sub)
    End Sub

    <Test> Public Sub FrmAnalise_SemRegistosAvisa()
        Dim f As New FrmAnalise With {.inTipo = 1}
        Abre(f, Sub()
                    ' No order falls in January 2020, so refreshing raises the message and hides
                    ' the grid.
                    f.dtp_PrData.Value = #1/1/2020#
                    f.dtp_UltData.Value = #1/2/2020#
                    f.bt_Atual.PerformClick()
                    Assert.That(Mensagens.Last(), Does.Contain("Não existe informação"))
                    Assert.That(f.Grid.Visible, [Is].False)
                End Sub)
    End Sub

    <Test> Public Sub ListaClientes_DevolveOCodigoEscolhido()
        ' Enter picks the client shown first, C001; with Escape instead, ListaClientes returns an
        ' empty string.
        AoAbrir("Lista de Clientes") = Sub(f) Evento(f, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Responde()
        Assert.That(New cl_Listas().ListaClientes(), [Is].EqualTo("C001"))
        AoAbrir("Lista de Clientes") = Sub(f) Evento(f, "OnKeyDown", New KeyEventArgs(Keys.Escape))
        Assert.That(New cl_Listas().ListaClientes(), [Is].EqualTo(""))
    End Sub
End Class
