' The service order, opened as the program opens it; its messages are answered by the test.
Public Class AssistenciaTests
    ''' <summary>
    ''' Reads saved orders straight from the database, so the assertions check what the form
    ''' actually wrote rather than what it displays.
    ''' </summary>
    Private oDados As New Cl_Dados

    <SetUp> Public Sub Prepara()
        NovaBase("t_assist")
        Executa("INSERT INTO isi_ELBEREN_Parametros (Numero,Setor,Arm,TpDocCI,SerieCI,ClienteCF,CLMail,CLTel,TipoPreco,Detalhe,Barras) VALUES (1,'S1','A1','CI','2026','CF','1','2',0,0,0)")
    End Sub

    ''' <summary>
    ''' Adds a row to the grid's bound DataTable from alternating name and value arguments, so even
    ''' positions are column names and odd positions their values; an odd count would read past the
    ''' end, and columns left unnamed keep the table's defaults.
    ''' </summary>
    Private Sub Linha(ByVal g As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl, ParamArray campos() As Object)
        Dim dt = CType(g.DataSource, DataTable)
        Dim r = dt.NewRow()
        For i = 0 To campos.Length - 1 Step 2
            r(CStr(campos(i))) = campos(i + 1)
        Next
        dt.Rows.Add(r)
    End Sub

    ' Typing in a box then leaving it, as the user does.
    Private Sub Escreve(ByVal f As Form, ByVal tb As TextBox, ByVal sTexto As String, ByVal seguinte As Control)
        ' The text is set directly, and the key press then raises the form's KeyPress handling for
        ' it; its character is only a placeholder.
        tb.Focus()
        tb.Text = sTexto
        Evento(tb, "OnKeyPress", New KeyPressEventArgs("x"c))
        seguinte.Focus()
    End Sub

    ''' <summary>A new order with a client, an equipment and a line of each kind.</summary>
    Private Function NovaOrdem(Optional ByVal dQtdMat As Decimal = 1) As Long
        Dim f As New FrmAssistencia With {.bNovaOrdem = True, .inNumero = 0}
        Abre(f, Sub()
                    Escreve(f, f.Tb_Cliente, "C001", f.tb_Equip)
                    Escreve(f, f.tb_Equip, "NS-77", f.Tb_Avaria)
                    f.tb_DescrEquip.Text = "Portátil"
                    f.Tb_Marca.Text = "Marca X"
                    f.Tb_Avaria.Text = "Não liga"
                    f.Cb_TecResol.SelectedValue = "admin"
                    f.cb_Prior.SelectedIndex = 2
                    Linha(f.Grid_Opera, "Descritor", "MO", "Descritivo", "Diagnóstico", "Qtd", 2, "PUnitario", 10.5, "Desconto", 10, "Tecnico", "admin", "Faturar", True, "PCusto", 4)
                    Linha(f.Grid_Materiais, "Arm", "A1", "Artigo", "DISCO1T", "Qtd", dQtdMat, "Unidade", "UN", "PUnitario", 100, "Desconto", 0, "Faturar", True, "PCusto", 60)
                    Linha(f.Grid_Externo, "Fornec", "F001", "Descritor", "DESL", "Descritivo", "Transporte", "Valor", 30, "ValorCusto", 20, "Faturar", True)
                    f.Bt_Conf.PerformClick()
                End Sub)
        ' The new order's number is taken as the highest number stored, so this relies on no other
        ' order being saved during the test.
        Return CLng(oDados.LerMaxOrdem().Rows(0)("MaxOrdem"))
    End Function

    <Test> Public Sub NovaOrdem_GravaComNumeroSeguinteELeDeVolta()
        ' Seeding order 41 forces the next number to be 42, the highest existing number plus one.
        Executa("INSERT INTO isi_ELBEREN_Ordem_Cab (NoOrdem, Data, Estado) VALUES (41, NOW(), 0)")
        Assert.That(NovaOrdem(), [Is].EqualTo(42))
        Assert.That(Mensagens, Has.Some.Contains("Foi criada a Assistência Número 42"))
        Dim cab = oDados.LerOrdemCab(42).Rows(0)
        Assert.That(cab("Cliente"), [Is].EqualTo("C001"))
        Assert.That(cab("Tecnico"), [Is].EqualTo("admin"))
        Assert.That(cab("Estado"), [Is].EqualTo(0))
        Assert.That(cab("Prioridade"), [Is].EqualTo(2))
        Assert.That(oDados.LerEquipamento("NS-77").Rows(0)("Marca"), [Is].EqualTo("Marca X"))
        Assert.That(oDados.LerCliente_ATI(42).Rows(0)("eMail"), [Is].EqualTo("ana.oficina@example.com"))
        ' A sum of 3 shows one line of each kind reached its table.
        Assert.That(oDados.LerOpera(42).Rows.Count + oDados.LerMaterial(42).Rows.Count + oDados.LerServExterno(42).Rows.Count, [Is].EqualTo(3))

        Dim f As New FrmAssistencia With {.bNovaOrdem = False, .inNumero = 42}
        Abre(f, Sub()
                    Assert.That(f.Tb_NomeCli.Text, [Is].EqualTo("Ana Sousa"))
                    Assert.That(f.Desc_CPostal.Text, [Is].EqualTo("LISBOA"))
                    Assert.That(f.tb_DescrEquip.Text, [Is].EqualTo("Portátil"))
                    Assert.That(f.Cb_TecResol.SelectedValue, [Is].EqualTo("admin"))
                    Assert.That(f.Grid_Materiais.Table.Records(0).GetValue("Nome"), [Is].EqualTo("Disco 1TB"))
                    ' 2 × 10.5 × 0.9 + 100 + 30 sold; 8 + 60 + 20 cost
                    Dim v = Function(t As TextBox) Decimal.Parse(t.Text)
                    ' Cost side: labour 8, material 60, external 20, giving a total cost of 88.
                    Assert.That({v(f.Tb_Mao), v(f.Tb_Mat), v(f.Tb_SerExterno), v(f.Tb_TotalCusto)}, [Is].EqualTo({8D, 60D, 20D, 88D}))
                    ' Sold side: 18.9 + 100 + 30 = 148.9; the VAT of 34.25 equals 148.9 × 0.23 =
                    ' 34.247 rounded to cents, and the total is 148.9 + 34.25 = 183.15.
                    Assert.That({v(f.Tb_ValorInt), v(f.Tb_IvaInt), v(f.Tb_TotalInt)}, [Is].EqualTo({148.9D, 34.25D, 183.15D}))
                    ' Margin 148.9 − 88 = 60.9; as a share of cost 60.9 / 88 = 69.2%, and as a
                    ' share of the sale 60.9 / 148.9 = 40.9%.
                    Assert.That({v(f.Tb_MrgValor), v(f.Tb_MrgCusto), v(f.Tb_MrgVenda)}, [Is].EqualTo({60.9D, 69.2D, 40.9D}))
                    ' a line changed is counted again, one removed leaves the totals and is deleted on saving
                    CType(f.Grid_Externo.DataSource, DataTable).Rows(0)("Faturar") = False
                    ' Unticking Faturar takes the external 30 out of the sale: 148.9 − 30 = 118.9.
                    Assert.That(v(f.Tb_ValorInt), [Is].EqualTo(118.9D))
                    ' The unbilled line also leaves the cost used for the margin: (118.9 − 68) /
                    ' 68 = 50.9 / 68 = 74.85%, with 68 being 8 + 60.
                    Assert.That(v(f.Tb_MrgCusto), [Is].EqualTo(74.85D))
                    CType(f.Grid_Opera.DataSource, DataTable).Rows(0).Delete()
                    ' A row in the Deleted state no longer counts, so labour drops to 0 before
                    ' anything is saved.
                    Assert.That(v(f.Tb_Mao), [Is].EqualTo(0D))
                    f.Bt_Conf.PerformClick()
                End Sub)
        ' Saving removes the deleted labour line from the database and stores the external line
        ' with Faturar False.
        Assert.That(oDados.LerOpera(42).Rows.Count, [Is].EqualTo(0))
        Assert.That(oDados.LerServExterno(42).Rows(0)("Faturar"), [Is].False)
    End Sub

    ''' <summary>
    ''' The answers are queued before the form opens, because the timer in Apoio hands them out in
    ''' order, one to each message box that closing raises.
    ''' </summary>
    Private Sub Encerra(ByVal lNumero As Long, ByVal iEstado As Integer, ParamArray respostas() As DialogResult)
        For Each r In respostas : Apoio.Respostas.Enqueue(r) : Next
        Dim f As New FrmAssistencia With {.bNovaOrdem = False, .inNumero = lNumero}
        Abre(f, Sub()
                    f.cb_Estado.SelectedIndex = iEstado
                    f.Bt_Encerrar.PerformClick()
                End Sub)
    End Sub

    <Test> Public Sub Terminada_TestaStockECriaConsumos()
        Dim lNumero = NovaOrdem(3)
        Encerra(lNumero, 3, DialogResult.Yes)
        Assert.That(Mensagens.Last(), Does.Contain("DISCO1T - Armazém A1"))
        ' After the failed stock check the order is still at state 0.
        Assert.That(oDados.LerOrdemCab(lNumero).Rows(0)("Estado"), [Is].EqualTo(0))

        Executa("UPDATE ArtArm SET Stock=3 WHERE Artigo='DISCO1T'")
        Encerra(lNumero, 3, DialogResult.Yes, DialogResult.No)
        Assert.That(oDados.LerOrdemCab(lNumero).Rows(0)("Estado"), [Is].EqualTo(3))
        ' The consumption document reference reads type/series/number/sector, here document 1 of
        ' series 2026.
        Assert.That(oDados.LerMaterial(lNumero).Rows(0)("DocConsumo"), [Is].EqualTo("CI/2026/1/S1"))
        Assert.That(Sql("SELECT Artigo, Qtd FROM isi_SDK_Documentos WHERE TpDoc='CI' AND Numero=1").Rows(0)("Qtd"), [Is].EqualTo(3D))
        ' The stub's Inserir took the 3 units out of stock: 3 − 3 = 0.
        Assert.That(oDados.LerArtArm("DISCO1T", "A1").Rows(0)("Stock"), [Is].EqualTo(0D))

        ' removing the line deletes its consumption document (the order is ended again: Yes)
        Respostas.Enqueue(DialogResult.Yes)
        Dim f As New FrmAssistencia With {.bNovaOrdem = False, .inNumero = lNumero}
        Abre(f, Sub()
                    Dim dt = CType(f.Grid_Materiais.DataSource, DataTable)
                    dt.Rows(0).Delete()
                    ' a line never saved, removed after it, leaves the other's document to delete
                    Linha(f.Grid_Materiais, "Arm", "A1", "Artigo", "CABO", "Qtd", 1)
                    ' Deleting a row still in the Added state removes it from the table outright,
                    ' so only the DISCO1T row stays pending as Deleted, and saving must still find
                    ' it.
                    dt.Select("Artigo='CABO'")(0).Delete()
                    f.Bt_Conf.PerformClick()
                End Sub)
        Assert.That(oDados.LerMaterial(lNumero).Rows.Count, [Is].EqualTo(0))
        Assert.That(Sql("SELECT * FROM isi_SDK_Documentos").Rows.Count, [Is].EqualTo(0))
        ' The stub's Delete puts the 3 units back: 0 + 3 = 3.
        Assert.That(oDados.LerArtArm("DISCO1T", "A1").Rows(0)("Stock"), [Is].EqualTo(3D))
    End Sub

    <Test> Public Sub SemReparacao_GuardaEstado3EOTexto()
        Dim lNumero = NovaOrdem()
        ' Picking index 4 is saved as state 3, with the text appended to Trabalhos, as the
        ' assertions below check.
        Encerra(lNumero, 4, DialogResult.No)
        Dim cab = oDados.LerOrdemCab(lNumero).Rows(0)
        Assert.That(cab("Estado"), [Is].EqualTo(3))
        Assert.That(cab("Trabalhos").ToString(), Does.EndWith("SEM REPARAÇÃO"))
        Assert.That(oDados.LerOrdens(5, "2000-01-01", "2099-01-01", 0, "", "", "", "", "", "").Rows.Count, [Is].EqualTo(1))
    End Sub

    <Test> Public Sub Anular_ApagaAOrdemEAsLinhas()
        Dim lNumero = NovaOrdem()
        Encerra(lNumero, 3, DialogResult.Yes, DialogResult.No)
        ' Stock of 2 less the 1 unit consumed leaves 1; cancelling the order must bring it back to
        ' 2.
        Assert.That(oDados.LerArtArm("DISCO1T", "A1").Rows(0)("Stock"), [Is].EqualTo(1D))
        Respostas.Enqueue(DialogResult.Yes)
        Dim f As New FrmAssistencia With {.bNovaOrdem = False, .inNumero = lNumero}
        Abre(f, Sub() f.bt_Anular.PerformClick())
        Assert.That(oDados.LerOrdemCab(lNumero).Rows.Count, [Is].EqualTo(0))
        Assert.That(oDados.LerCliente_ATI(lNumero).Rows.Count, [Is].EqualTo(0))
        Assert.That(oDados.LerOpera(lNumero).Rows.Count + oDados.LerMaterial(lNumero).Rows.Count + oDados.LerServExterno(lNumero).Rows.Count, [Is].EqualTo(0))
        ' the consumption document goes too, and its stock returns
        Assert.That(Sql("SELECT * FROM isi_SDK_Documentos").Rows.Count, [Is].EqualTo(0))
        Assert.That(oDados.LerArtArm("DISCO1T", "A1").Rows(0)("Stock"), [Is].EqualTo(2D))
    End Sub

    ' A delete the database refuses is told; the order keeps its client.
    <Test> Public Sub Anular_FalhaAvisaEGuardaOCliente()
        Dim lNumero = NovaOrdem()
        ' The trigger makes every delete on the order header fail, so the cancellation errors part
        ' way and the order's client row has to survive.
        Executa("CREATE TRIGGER recusa BEFORE DELETE ON isi_ELBEREN_Ordem_Cab FOR EACH ROW SIGNAL SQLSTATE '45000'")
        Respostas.Enqueue(DialogResult.Yes)
        Dim f As New FrmAssistencia With {.bNovaOrdem = False, .inNumero = lNumero}
        Abre(f, Sub() f.bt_Anular.PerformClick())
        Assert.That(Mensagens.Last(), Does.Contain("Erro na anulação"))
        Assert.That(oDados.LerCliente_ATI(lNumero).Rows.Count, [Is].EqualTo(1))
    End Sub

    ' The walk-in client's details typed by hand stay when the client box is passed again.
    <Test> Public Sub ConsumidorFinal_DadosEscritosFicam()
        Dim f As New FrmAssistencia With {.bNovaOrdem = True, .inNumero = 0}
        Abre(f, Sub()
                    Escreve(f, f.Tb_Cliente, "CF", f.Tb_NomeCli)
                    Assert.That(Mensagens.Last(), Does.Contain("Consumidor Final"))
                    f.Tb_NomeCli.Text = "João Lopes"
                    ' Passing through the client box again reruns its leave handling, which must
                    ' not overwrite the name typed by hand.
                    f.Tb_Cliente.Focus()
                    f.Tb_NomeCli.Focus()
                    Assert.That(f.Tb_NomeCli.Text, [Is].EqualTo("João Lopes"))
                End Sub)
    End Sub

    ''' <summary>
    ''' Reaches the DataGridView that the grid holds as its first child, so tests can drive cell
    ''' editing and mouse or key input directly; the cast throws if that child is anything else.
    ''' </summary>
    Private Function Vista(ByVal g As Syncfusion.Windows.Forms.Grid.Grouping.GridGroupingControl) As DataGridView
        Return CType(g.Controls(0), DataGridView)
    End Function

    ' A cost still being typed when another line changes counts once in the totals.
    <Test> Public Sub Totais_ContamUmaVezACelulaEmEdicao()
        Dim f As New FrmAssistencia With {.bNovaOrdem = True, .inNumero = 0}
        Abre(f, Sub()
                    Linha(f.Grid_Materiais, "Arm", "A1", "Artigo", "CABO", "Qtd", 1, "PUnitario", 100, "Desconto", 0, "Faturar", True, "PCusto", 60)
                    ' Selecting the materials tab shows its grid, so one of its cells can become
                    ' current and enter edit mode.
                    f.Painel.SelectedTab = f.TabPageAdv2
                    Dim v = Vista(f.Grid_Materiais)
                    v.Focus()
                    v.CurrentCell = v.Rows(0).Cells("PCusto")
                    v.BeginEdit(True)
                    ' The 120 sits only in the editing control and is not yet committed; the
                    ' expected totals 120 + 20 = 140 show it replaces the committed 60 and is not
                    ' added to it.
                    v.EditingControl.Text = "120"
                    Linha(f.Grid_Externo, "Fornec", "F001", "Descritor", "DESL", "Valor", 30, "ValorCusto", 20, "Faturar", True)
                    Assert.That({f.Tb_Mat.Text, f.Tb_SerExterno.Text, f.Tb_TotalCusto.Text}.Select(Function(t) Decimal.Parse(t)), [Is].EqualTo({120D, 20D, 140D}))
                End Sub)
    End Sub

    ' A line picked by its row header and removed with Delete is deleted on saving.
    <Test> Public Sub LinhaApagadaNaGrelha_ApagaSeAoGravar()
        Dim lNumero = NovaOrdem()
        Dim f As New FrmAssistencia With {.bNovaOrdem = False, .inNumero = lNumero}
        Abre(f, Sub()
                    Dim v = Vista(f.Grid_Opera)
                    v.Focus()
                    Dim b = v.GetRowDisplayRectangle(0, False)
                    ' A left click 5 pixels from the left edge and halfway down row 0 falls on the
                    ' row header and selects the whole row; Delete then removes it from the grid.
                    Evento(v, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, b.Top + b.Height \ 2, 0))
                    Evento(v, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                    Assert.That(f.Grid_Opera.Table.Records.Count, [Is].EqualTo(0))
                    f.Bt_Conf.PerformClick()
                End Sub)
        Assert.That(oDados.LerOpera(lNumero).Rows.Count, [Is].EqualTo(0))
    End Sub

    ' A reopened order saved unchanged keeps its dates.
    <Test> Public Sub OrdemReaberta_GuardaAsDatas()
        Dim lNumero = NovaOrdem()
        ' Dates are written straight to the database, so only a save that round-trips them
        ' unchanged passes.
        Executa("UPDATE isi_ELBEREN_Ordem_Cab SET DataPrevista='2026-12-20', DataEntrega='2026-12-22' WHERE NoOrdem=" & lNumero)
        Dim f As New FrmAssistencia With {.bNovaOrdem = False, .inNumero = lNumero}
        Abre(f, Sub() f.Bt_Conf.PerformClick())
        Dim cab = oDados.LerOrdemCab(lNumero).Rows(0)
        Assert.That({cab("DataPrevista"), cab("DataEntrega")}, [Is].EqualTo({#12/20/2026#, #12/22/2026#}))
    End Sub

    <Test> Public Sub NIFInvalidoETecnicoVazio_SaoRecusados()
        Dim lNumero = NovaOrdem()
        Dim f As New FrmAssistencia With {.bNovaOrdem = False, .inNumero = lNumero}
        Abre(f, Sub()
                    f.Tb_NIF.Focus()
                    f.Tb_NIF.Text = "123456780"
                    f.Tb_Morada.Focus()
                    Assert.That(Mensagens.Last(), Does.Contain("NIF inválido"))
                    ' A rejected NIF keeps focus in the box; a valid one lets focus move on to
                    ' Tb_Morada.
                    Assert.That(f.ActiveControl, [Is].SameAs(f.Tb_NIF))
                    f.Tb_NIF.Text = "123456789"
                    f.Tb_Morada.Focus()
                    Assert.That(f.ActiveControl, [Is].SameAs(f.Tb_Morada))
                    f.Cb_TecResol.SelectedValue = ""
                    f.Bt_Conf.PerformClick()
                    Assert.That(Mensagens.Last(), Does.Contain("Técnico"))
                End Sub)
        ' The save refused for the empty technician left the stored technician unchanged.
        Assert.That(oDados.LerOrdemCab(lNumero).Rows(0)("Tecnico"), [Is].EqualTo("admin"))
    End Sub
End Class
